''' <summary>
''' Edits one balance value stored in the ACC_Z table, keyed by its Number column. On load the
''' record number comes from T_NumRec, Fill_Card reads that row through whichever provider
''' DatabaseType selects, and Majed enables the buttons from permission flags. S_Save adds an empty
''' row when the number is zero, then writes the value, user name and date, and reports failure
''' through the shared Ok field. New and Exit may offer to save first and go on only while Ok is
''' still True; Escape, F9 and F10 press them by focusing the button and sending Enter.
''' </summary>
Public Class FrmCN7
    ''' <summary>
    ''' Zero means no row exists yet, so the next save creates one.
    ''' </summary>
    Dim NumRec As Long = 0
    ''' <summary>
    ''' Callers set this True before calling S_Save and read it afterwards; S_Save sets it False on
    ''' every failure path.
    ''' </summary>
    Dim Ok As Boolean = False
    '
    Private Sub Fill_Card()
        ' The field is cleared and the caption reset first, so when no row matches they keep their
        ' new-card state.
        On Error Resume Next
        '
        Ras.Text = ""
        Me.Text = "بطاقة الأرصدة الخاصة / جديد"
        If DatabaseType = True Then
            GSQLCmd.CommandText = "SELECT * FROM ACC_Z Where [Number] = " & NumRec
            GDR = GSQLCmd.ExecuteReader
            GDR.Read()
            If GDR.HasRows = True Then
                Ras.Text = GDR!Ras
                Me.Text = "بطاقة الأرصدة الخاصة / " & GDR!UserName & " - " & GDR!LastDate
            End If
            GDR.Close()
        Else
            AccessCmd.CommandText = "SELECT * FROM ACC_Z Where [Number] = " & NumRec
            AccessDR = AccessCmd.ExecuteReader
            AccessDR.Read()
            If AccessDR.HasRows = True Then
                Ras.Text = AccessDR!Ras
                Me.Text = "بطاقة الأرصدة الخاصة / " & AccessDR!UserName & " - " & AccessDR!LastDate
            End If
            AccessDR.Close()
        End If
        ' Runs on every refill, so button states follow the current flags after New as well as
        ' after Load.
        Call Majed()
    End Sub
    Private Sub Majed()
        Me.CmdSave.Enabled = New_Edit(4)
        Me.CmdNew.Enabled = Users_CheckL(145)
    End Sub
    Private Sub S_Save()
        ' Errors do not stop the method; the Err.Number checks below are what detect a failed
        ' connection, insert or update.
        On Error Resume Next
        If Ras.Text.Trim = "" Then
            MsgBox("! أدخل الرصيد الخاص أولاً", MsgBoxStyle.Exclamation, STitle)
            Ras.Focus()
            Ras.SelectAll()
            Ok = False
            Exit Sub
        Else
            Call Open_Net()
            If NumRec = 0 Then
                ' The returned number is kept, so later saves update this same row instead of
                ' adding another.
                NumRec = Add_Rec_Empty(9, "ACC_Z")
                If NumRec = 0 Then Close_Net() : Ok = False : Exit Sub
            End If
            '
            If Err.Number = 0 Then Call Data_UpDate("ACC_Z", "[Ras] = '" & Replace(Ras.Text, "'", "''") & "', [UserName] = '" & Replace(Users_UserName, "'", "''") & "', [LastDate] = '" & Format(Now.Date, S_Date) & "'", " Where [Number] = " & NumRec)
            ' Any error left from the earlier steps closes the connection and stops before Is_Save
            ' is set.
            If Err.Number <> 0 Then
                MsgBox(Err.Description, MsgBoxStyle.Critical, STitle)
                Call Close_Net()
                Ok = False
                Exit Sub
            End If
            Is_Save(4) = True
            Call Close_Net()
            Ras.Focus()
        End If
    End Sub
    Private Sub CmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdNew.Click
        Dim S As Integer
        ' Set before the prompt, so skipping the prompt or choosing No still goes on to the new
        ' card.
        Ok = True
        If CmdSave.Enabled = True And Users_Check(0) = True Then
            ' Style values AbortRetryIgnore (2) Or OkCancel (1) give 3, which is YesNoCancel, so
            ' only Yes, No and Cancel can come back.
            S = MsgBox("هل تريد الحفظ فبل إنشاء بطاقة رصيد جديدة ؟", MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question Or MsgBoxStyle.OkCancel, STitle)
            If S = MsgBoxResult.Cancel Then
                Exit Sub
            End If
            Me.Cursor = Cursors.WaitCursor
            If S = MsgBoxResult.Yes Then
                Call S_Save()
            End If
        End If
        ' False here only if the save above failed, which keeps the unsaved value on screen.
        If Ok = True Then
            New_Edit(4) = True
            ' Resetting the number makes Fill_Card show an empty card and makes the next save
            ' insert a row.
            NumRec = 0
            Call Fill_Card()
            Ras.Focus()
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Me.Cursor = Cursors.WaitCursor
        Call S_Save()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Dim S As Integer
        If CmdSave.Enabled = True And Users_Check(3) = True Then
            S = MsgBox("هل تريد الحفظ فبل إغلاق البطاقة ؟", MsgBoxStyle.AbortRetryIgnore Or MsgBoxStyle.Question Or MsgBoxStyle.OkCancel, STitle)
            If S = MsgBoxResult.Cancel Then
                Exit Sub
            End If
            ' Yes saves and closes only on success; No closes without saving.
            Ok = True
            Me.Cursor = Cursors.WaitCursor
            If S = MsgBoxResult.Yes Then
                Call S_Save()
            End If
            Me.Cursor = Cursors.Default
            If Ok = True Then
                Me.Close()
            End If
        Else
            Me.Close()
        End If

    End Sub

    Private Sub FrmCN7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            CmdExit.Focus()
            ' Pressing through the button keeps one path, so the same save prompt and permission
            ' checks apply.
            SendKeys.Send("{Enter}")
        ElseIf e.KeyCode = Keys.F9 And CmdNew.Enabled = True Then
            CmdNew.Focus()
            SendKeys.Send("{Enter}")
        ElseIf e.KeyCode = Keys.F10 And CmdSave.Enabled = True Then
            CmdSave.Focus()
            SendKeys.Send("{Enter}")
        End If
    End Sub

    Private Sub FrmCN7_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Me.NumRec = T_NumRec
        Call Fill_Card()
    End Sub

    Private Sub Ras_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Ras.KeyDown
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub

    Private Sub Ras_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Ras.KeyPress
        ' Blocking the apostrophe here, along with the quote doubling in S_Save, keeps the typed
        ' text from breaking the update statement.
        If e.KeyChar = "'"c Then
            e.Handled = True
        End If
    End Sub
End Class
