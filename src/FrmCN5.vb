''' <summary>
''' Shows and edits one note row of table ACC_X, keyed by Number, holding the note with the user
''' name and date of the last save. On load the record number comes from T_NumRec, Fill_Card reads
''' the row through the SQL or the Access reader, depending on DatabaseType, and then Majed sets
''' which buttons are enabled. S_Save creates a row when the card is unsaved and then updates it.
''' CmdNew_Click and CmdExit_Click set Ok to True before an optional save and read it afterwards.
''' Escape, F9 and F10 drive the Exit, New and Save buttons.
''' </summary>
Public Class FrmCN5
    ''' <summary>
    ''' NumRec 0 means an unsaved card. S_Save sets Ok to False when the note is empty or the save fails, which
    ''' stops New and Exit from moving on.
    ''' </summary>
    Dim NumRec As Long = 0, Ok As Boolean = False

    ''' <summary>
    ''' The note and caption are reset to the new-card state first, so a NumRec of 0 or a number
    ''' with no matching row leaves an empty card.
    ''' </summary>
    Private Sub Fill_Card()
        On Error Resume Next
        Note.Text = ""
        Me.Text = "بطاقة الاختصارات الخاصة / جديد"

        If DatabaseType = True Then ' True = SQL , False = Access
            GSQLCmd.CommandText = "SELECT * FROM ACC_X Where [Number] = " & NumRec
            GDR = GSQLCmd.ExecuteReader()
            ' Read moves to the first row so its fields can be read; HasRows tells whether the
            ' query matched anything.
            GDR.Read()

            If GDR.HasRows = True Then
                Note.Text = GDR("Note")
                Me.Text = "بطاقة الاختصارات الخاصة / " & GDR("UserName") & " - " & GDR("LastDate")
            End If
            GDR.Close()
        Else
            AccessCmd.CommandText = "SELECT * FROM ACC_X Where [Number] = " & NumRec
            AccessDR = AccessCmd.ExecuteReader()
            AccessDR.Read()

            If AccessDR.HasRows = True Then
                Note.Text = AccessDR("Note")
                Me.Text = "بطاقة الاختصارات الخاصة / " & AccessDR("UserName") & " - " & AccessDR("LastDate")
            End If
            AccessDR.Close()
        End If
        ' Button states are refreshed after every fill, including the fill that New triggers.
        Call Majed()
    End Sub

    Private Sub Majed()
        CmdSave.Enabled = New_Edit(6)
        CmdNew.Enabled = Users_CheckL(149)
    End Sub

    Private Sub S_Save()
        On Error Resume Next
        If Note.Text.Trim = "" Then
            MsgBox("! أدخل الاختصار الخاص أولاً", MsgBoxStyle.Exclamation, STitle)
            Note.Focus()
            Note.SelectAll()
            Ok = False
        Else
            Open_Net()
            ' An unsaved card gets a row first, so the update below has a Number to target; a
            ' returned 0 means no row was made.
            If NumRec = 0 Then NumRec = Add_Rec_Empty(18, "ACC_X")
            If NumRec = 0 Then Close_Net() : Ok = False : Exit Sub
            ' Errors resume silently, so Err.Number gates each step. Quotes are doubled to keep
            ' the text inside the SQL literal, so O'Neil is stored from O''Neil.
            If Err.Number = 0 Then Call Data_UpDate("ACC_X", "[Note] = '" & Note.Text.Replace("'", "''") & "', " & _
                    "[UserName] = '" & Users_UserName.Replace("'", "''") & "', " & _
                    "[LastDate] = '" & Format(Now.Date, S_Date) & "'", " Where [Number] = " & NumRec)
            ' Any error from Open_Net, the insert or the update ends here.
            If Err.Number <> 0 Then
                MsgBox(Err.Description, MsgBoxStyle.Critical, STitle)
                Ok = False
            Else
                Is_Save(6) = True
            End If
            Close_Net()
            Note.Focus()
        End If
    End Sub

    Private Sub CmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdNew.Click
        Dim awal As Integer
        Ok = True
        ' With no save prompt, the card is replaced at once. Cancel keeps the current card, and No
        ' discards it because Ok stays True.
        If CmdSave.Enabled = True And Users_Check(0) = True Then
            awal = MsgBox("هل تريد الحفظ فبل إنشاء بطاقة اختصار جديدة ؟", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton1, STitle)
            If awal = MsgBoxResult.Cancel Then Exit Sub
            Me.Cursor = Cursors.WaitCursor
            If awal = MsgBoxResult.Yes Then Call S_Save()
        End If
        If Ok = True Then
            New_Edit(6) = True
            ' Clearing NumRec makes the next save insert a fresh row.
            NumRec = 0
            Fill_Card()
            Note.Focus()
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Me.Cursor = Cursors.WaitCursor
        Call S_Save()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        ' When the save is unavailable or Users_Check(3) is False, the form closes without asking.
        If CmdSave.Enabled = True And Users_Check(3) = True Then
            Dim awal As Integer = MsgBox("هل تريد الحفظ فبل إغلاق البطاقة ؟", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton1, STitle)
            If awal = MsgBoxResult.Cancel Then Exit Sub

            Ok = True
            Me.Cursor = Cursors.WaitCursor
            If awal = MsgBoxResult.Yes Then Call S_Save()
            Me.Cursor = Cursors.Default
            If Ok = True Then Me.Close()
        Else
            Me.Close()
        End If
    End Sub

    Private Sub FrmCN5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Each key focuses a button and sends Enter, so the button's own click handler runs; F9
        ' and F10 are ignored while their button is disabled.
        If e.KeyCode = Keys.Escape Then
            CmdExit.Focus()
            SendKeys.Send("{Enter}")
        ElseIf e.KeyCode = Keys.F9 And CmdNew.Enabled = True Then
            CmdNew.Focus()
            SendKeys.Send("{Enter}")
        ElseIf e.KeyCode = Keys.F10 And CmdSave.Enabled = True Then
            CmdSave.Focus()
            SendKeys.Send("{Enter}")
        End If
    End Sub

    Private Sub FrmCN5_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        NumRec = T_NumRec
        Call Fill_Card()
    End Sub

    Private Sub Note_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Note.KeyDown
        ' Enter moves focus to the next control instead of acting in the note box.
        If e.KeyCode = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub Note_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Note.KeyPress
        ' Typed apostrophes are dropped; pasted ones are still doubled by S_Save.
        If e.KeyChar = Chr(39) Then e.Handled = True
    End Sub

End Class
