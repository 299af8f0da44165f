''' <summary>
''' A form for reading and editing the five stage texts of one Ship_A row, picked by its Number. On
''' load it appends the ACC_W row for tCity to the S1–S5 labels and calls Read_Text for each Stage
''' box. It then copies T_NumRec into NumRec and calls Fill_Card to load that row. Every read shares
''' DS and clears it afterward. Saving writes all five boxes back with an update keyed on NumRec.
''' </summary>
Public Class FrmBM4
    Dim Ok As Boolean
    Dim DS As New DataSet
    ''' <summary>
    ''' The Ship_A key used by both the select in Fill_Card and the update in SS_Save, so it must be
    ''' set before either runs.
    ''' </summary>
    Dim NumRec As Integer
    Dim Adapt As New SqlClient.SqlDataAdapter
    Dim AAdapt As New OleDb.OleDbDataAdapter

    Private Sub Fill_Card()
        ' With errors resumed, a failed Fill goes on to the Err check below, which disables saving
        ' and empties DS before leaving.
        On Error Resume Next
        If DatabaseType = True Then
            Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [Ship_A] Where [Number] = " & NumRec, GSQLConnection)
            Adapt.Fill(DS, "Ship_A")
            Adapt.Dispose()
        Else
            AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [Ship_A] Where [Number] = " & NumRec, AccessConnection)
            AAdapt.Fill(DS, "Ship_A")
            AAdapt.Dispose()
        End If
        If Err.Number <> 0 Then
            MsgBox(Err.Description, MsgBoxStyle.Critical, STitle)
            CmdSave.Enabled = False
            DS.Clear()
            Exit Sub
        End If
        ' When no row matches, the boxes keep their earlier text.
        If DS.Tables("Ship_A").Rows.Count > 0 Then
            Stage1.Text = DS.Tables("Ship_A").Rows(0)("Stage1").ToString()
            Stage2.Text = DS.Tables("Ship_A").Rows(0)("Stage2").ToString()
            Stage3.Text = DS.Tables("Ship_A").Rows(0)("Stage3").ToString()
            Stage4.Text = DS.Tables("Ship_A").Rows(0)("Stage4").ToString()
            Stage5.Text = DS.Tables("Ship_A").Rows(0)("Stage5").ToString()
        End If
        ' This is reached only on a successful load, since the error branch exits first.
        Call Majed()
        ' Clearing removes the rows but keeps the Ship_A table in DS for the next Fill.
        DS.Clear()
    End Sub
    Private Sub SS_Save()
        On Error Resume Next
        Me.Cursor = Cursors.WaitCursor
        Open_Net()
        ' Single quotes are doubled so that each value stays inside its SQL literal, e.g. O'Neil
        ' becomes O''Neil, and the Where clause limits the write to row NumRec.
        Call Data_UpDate("Ship_A", "[Stage1] = '" & Replace(Stage1.Text, "'", "''") & "', [Stage2] = '" & Replace(Stage2.Text, "'", "''") & "', [Stage3] = '" & Replace(Stage3.Text, "'", "''") & "', [Stage4] = '" & Replace(Stage4.Text, "'", "''") & "', [Stage5] = '" & Replace(Stage5.Text, "'", "''") & "'", " Where [Number] = " & NumRec)
        Close_Net()
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub S_Save()
        Call SS_Save()
        Stage1.Focus()
    End Sub
    Private Sub Majed()
        CmdSave.Enabled = New_Edit(2)
    End Sub
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Call S_Save()
    End Sub
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Dim resp As Integer
        ' The prompt shows only when saving is enabled and Users_Check(3) is True: Cancel keeps
        ' the form open, No closes it, and Yes saves and then closes.
        If CmdSave.Enabled = True And Users_Check(3) = True Then
            resp = MsgBox("هل تريد حفظ المعلومات قبل الإغلاق ؟", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, STitle)
            If resp = MsgBoxResult.Cancel Then Exit Sub
            Ok = True
            Me.Cursor = Cursors.WaitCursor
            If resp = MsgBoxResult.Yes Then Call S_Save()
            Me.Cursor = Cursors.Default
            If Ok = True Then Me.Close()
        Else
            Me.Close()
        End If
    End Sub

    Private Sub FrmBM4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If DatabaseType = True Then
            Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_W] Where [City] = @City", GSQLConnection)
            Adapt.SelectCommand.Parameters.AddWithValue("@City", tCity)
            Adapt.Fill(DS, "ACC_W")

        Else
            ' OleDb binds ? placeholders by position, so the parameter name here does not match
            ' anything.
            AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_W] Where [City] = ?", AccessConnection)
            AAdapt.SelectCommand.Parameters.AddWithValue("@City", tCity)
            AAdapt.Fill(DS, "ACC_W")

        End If
        If DS.Tables("ACC_W").Rows.Count > 0 Then
            ' Appending keeps each label's existing text as a prefix to the stored value.
            S1.Text = S1.Text & DS.Tables("ACC_W").Rows(0)("Stage1").ToString()
            S2.Text = S2.Text & DS.Tables("ACC_W").Rows(0)("Stage2").ToString()
            S3.Text = S3.Text & DS.Tables("ACC_W").Rows(0)("Stage3").ToString()
            S4.Text = S4.Text & DS.Tables("ACC_W").Rows(0)("Stage4").ToString()
            S5.Text = S5.Text & DS.Tables("ACC_W").Rows(0)("Stage5").ToString()
        End If
        ' Emptying ACC_W keeps these rows from mixing with those of a later load into the shared
        ' DS.
        DS.Tables("ACC_W").Clear()

        Call Read_Text(Stage1, "Ship_A", "Stage1")
        Call Read_Text(Stage2, "Ship_A", "Stage2")
        Call Read_Text(Stage3, "Ship_A", "Stage3")
        Call Read_Text(Stage4, "Ship_A", "Stage4")
        Call Read_Text(Stage5, "Ship_A", "Stage5")

        NumRec = T_NumRec
        Call Fill_Card()
    End Sub

    Private Sub Stage1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Stage1.KeyDown, Stage4.KeyDown, Stage3.KeyDown, Stage2.KeyDown
        ' Enter acts like Tab in Stage1–Stage4, but not in Stage5, which is not in this handler.
        If e.KeyCode = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub
    Private Sub Stage1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Stage5.KeyPress, Stage4.KeyPress, Stage3.KeyPress, Stage2.KeyPress, Stage1.KeyPress
        ' Apostrophes typed into any of the five boxes are dropped.
        If e.KeyChar = "'" Then e.Handled = True
    End Sub
End Class
