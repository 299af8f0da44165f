' Lists the database entries stored in the Files table of DataBase.Mdb in the application folder,
' filtered by the current DatabaseType, and lets the user open, rename, repoint, add, delete or
' mark one as default. Each edit opens the Mdb through Open_DatabaseAccess, runs a single
' statement on the shared Cmd, and closes it again, so no Mdb connection stays open between
' events. Opening an entry runs GeneralConnection, then a row-count check on ACC_D, then FrmPass,
' and only then closes the form. The shared globals PassGo and DataName carry results between
' these routines and other forms, and DataName is cleared after failed opens and after most other
' actions.
Imports System.Data.OleDb

Public Class FrmOpen
    ''' <summary>
    ''' DataSet1 is kept for the life of the form and is cleared and refilled on every refresh.
    ''' </summary>
    Dim DataSet1 As New DataSet, DataRc As New OleDbDataAdapter

    ''' <summary>
    ''' Rebuilds DG from scratch. Because of On Error Resume Next, a failing step such as a missing
    ''' column index is skipped and the rest still runs. The column layout assumes Files returns at
    ''' least five columns: 0 is the Id used in every WHERE clause, 1 is the name, 2 is the file,
    ''' and 3 is the default flag, which is the only editable one.
    ''' </summary>
    Private Sub Ref_Flex()
        On Error Resume Next
        DG.DataBindings.Clear()
        DG.DataMember = ""
        DG.ClearSelection()
        DG.DataSource = Nothing
        DataSet1.Clear()
        PassGo = Open_DatabaseAccess(Cn, (Application.StartupPath & "\DataBase.Mdb"))
        ' DatabaseType is concatenated in its string form, True or False, so only entries of the
        ' selected kind are listed.
        DataRc = New OleDbDataAdapter("Select * From [Files] Where [SType] = " & DatabaseType, Cn)
        DataRc.Fill(DataSet1, "Files")
        CLose_DataBaseAccess(Cn)
        DG.DataSource = DataSet1
        DG.DataMember = "Files"
        DG.Columns(0).Visible = False
        DG.Columns(4).Visible = False
        DG.Columns(1).HeaderText = "قاعدة البيانات"
        DG.Columns(2).HeaderText = "ملف قاعدة البيانات"
        DG.Columns(3).HeaderText = "افتراضي"
        DG.Columns(1).Width = 260
        DG.Columns(3).Width = 70
        DG.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        DG.Columns(1).ReadOnly = True
        DG.Columns(2).ReadOnly = True
        DG.Columns(3).ReadOnly = False
        DG.Columns(2).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
        ' When rows exist, New and Delete depend on Users_CheckL(0). With no rows, New is always
        ' enabled so that a first entry can be created.
        If DG.RowCount > 0 Then
            CmdOk.Enabled = True : CmdEdit.Enabled = True
            CmdNew.Enabled = Users_CheckL(0) : CmdDel.Enabled = Users_CheckL(0)
        Else
            CmdOk.Enabled = False : CmdEdit.Enabled = False
            CmdNew.Enabled = True : CmdDel.Enabled = False
        End If
        DG.Focus() : CmdServer.Visible = DatabaseType
    End Sub

    ''' <summary>
    ''' Copies the current row's name and file into the globals NameData and DataName.
    ''' GeneralConnection must then leave PassGo True, otherwise DataName is cleared and nothing
    ''' else runs.
    ''' </summary>
    Private Sub Open_Database()
        If DG.RowCount = 0 Then Exit Sub
        Dim DTM As DataTable
        DG.Focus()
        NameData = DG.Item(1, DG.CurrentRow.Index).Value
        DataName = DG.Item(2, DG.CurrentRow.Index).Value
        GeneralConnection(DataName, True)
        If PassGo = False Then DataName = "" : Exit Sub
        ' Only when Get_Flash_Serial returns an empty string, ACC_D is counted. For example, 100
        ' rows passes, but 101 rows fails unless the registry check below matches.
        If Get_Flash_Serial() = "" Then
            DTM = New DataTable
            If DatabaseType = True Then
                'SQL Server
                GDR = Nothing : GSQLCmd.CommandType = CommandType.Text
                GSQLCmd.CommandText = "SELECT * FROM ACC_D" : GDR = GSQLCmd.ExecuteReader
                DTM.Load(GDR) : GDR.Close()
            Else
                'Access
                AccessDR = Nothing : AccessCmd.CommandType = CommandType.Text
                AccessCmd.CommandText = "SELECT * FROM ACC_D" : AccessDR = AccessCmd.ExecuteReader
                DTM.Load(AccessDR) : AccessDR.Close()
            End If
            If DTM.Rows.Count > 100 Then
                PassGo = False
            Else : PassGo = True
            End If
            DTM.Clear()
            If PassGo = False Then
                ' If the value is missing, the registry read returns "0", which is compared with
                ' Get_Serial(MacAddress()).
                If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\" & STitle, "Num", "0") = Get_Serial(MacAddress()) Then PassGo = True
            End If
        End If
        ' FrmPass can set PassGo back to False. In that case both global connections are closed
        ' whichever type was used.
        If PassGo = True Then
            FrmPass.ShowDialog(Me)
            If PassGo = False Then
                DataName = ""
                'SQL Server
                GSQLConnection.Close()
                'Access
                AccessConnection.Close()
                Exit Sub
            End If
            ' Backup_Dealy runs before the form closes, with DataName still set for the caller.
            Backup_Dealy()
            Me.Close()
            Exit Sub
        Else
            MsgBox("من فضلك ، أدخل دارة الحماية", MsgBoxStyle.Exclamation, STitle)
            DataName = ""
            'SQL Server
            GSQLConnection.Close()
            'Access
            AccessConnection.Close()
        End If
    End Sub

    Private Sub FrmOpen_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        If DatabaseType = True Then Option1.Checked = True Else Option2.Checked = True
        Ref_Flex()
    End Sub

    ''' <summary>
    ''' A double-click on column 1 renames the entry. InputBox returns an empty string on Cancel, so
    ''' nothing is written. Single quotes are doubled before the name is placed in the SQL text, and
    ''' the cell is updated directly without reloading.
    ''' </summary>
    Private Sub DG_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DG.DoubleClick
        If DG.RowCount > 0 AndAlso DG.CurrentCell.ColumnIndex = 1 Then
            Dim TX As String
            TX = DG.Item(1, DG.CurrentRow.Index).Value
            TX = InputBox("... تعديل إسم قاعدة البيانات", STitle, TX)
            If TX <> "" Then
                PassGo = Open_DatabaseAccess(Cn, (Application.StartupPath & "\DataBase.Mdb"))
                Cmd.Connection = Cn
                Cmd.CommandText = "UPDATE [Files] SET DataName = '" & Replace(TX, "'", "''") & "' Where [Id] = " & DG.Item(0, DG.CurrentRow.Index).Value
                Cmd.ExecuteNonQuery() : CLose_DataBaseAccess(Cn)
                DG.Item(1, DG.CurrentRow.Index).Value = TX
            End If
        ElseIf DG.RowCount > 0 AndAlso DG.CurrentCell.ColumnIndex = 3 Then
            ' A double-click on column 3 flips the flag and writes its new True or False value
            ' back for that Id.
            If DG.Item(3, DG.CurrentRow.Index).Value = True Then
                DG.Item(3, DG.CurrentRow.Index).Value = False
            Else
                DG.Item(3, DG.CurrentRow.Index).Value = True
            End If
            PassGo = Open_DatabaseAccess(Cn, (Application.StartupPath & "\DataBase.Mdb"))
            Cmd.Connection = Cn
            Cmd.CommandText = "UPDATE [Files] SET [Type] = " & DG.Item(3, DG.CurrentRow.Index).Value & " Where [Id] = " & DG.Item(0, DG.CurrentRow.Index).Value
            Cmd.ExecuteNonQuery() : CLose_DataBaseAccess(Cn)
        End If
    End Sub

    Private Sub DG_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DG.KeyDown
        ' The key press is suppressed so that Enter does not move DG to another row before
        ' Open_Database reads CurrentRow.
        If e.KeyCode = Keys.Enter Then
            e.SuppressKeyPress = True : Open_Database()
        End If
    End Sub

    Private Sub CmdServer_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdServer.Click
        ' DataName is cleared after FrmServer closes.
        FrmServer.ShowDialog(Me) : DataName = ""
    End Sub

    Private Sub CmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOk.Click
        Open_Database()
    End Sub

    Private Sub CmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEdit.Click
        ' Errors are not raised here. Err.Clear followed by the Err.Number test makes PassGo False
        ' when the UPDATE fails, and then the cell keeps its old file name.
        On Error Resume Next
        If DatabaseType = True Then
            If FrmLServer.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
                ' In SQL Server mode, the file column stores the upper-cased name that was picked
                ' in FrmLServer.List1.
                DataName = UCase(FrmLServer.List1.Text)
                Err.Clear()
                PassGo = Open_DatabaseAccess(Cn, (Application.StartupPath & "\DataBase.Mdb"))
                Cmd.Connection = Cn
                Cmd.CommandText = "UPDATE [Files] SET FileName = '" & Replace(DataName, "'", "''") & "' Where [Id] = " & DG.Item(0, DG.CurrentRow.Index).Value
                Cmd.ExecuteNonQuery() : PassGo = PassGo And Err.Number = 0 : CLose_DataBaseAccess(Cn)
                If PassGo Then DG.Item(2, DG.CurrentRow.Index).Value = DataName
            End If
        Else
            FrmMain.OpenFileDialog1.Filter = "Database Access Files (*.DAT) | *.DAT"
            FrmMain.OpenFileDialog1.FileName = ""
            FrmMain.OpenFileDialog1.Title = "استعراض ..."
            FrmMain.OpenFileDialog1.InitialDirectory = Application.StartupPath & "\Data"
            FrmMain.OpenFileDialog1.ValidateNames = False
            FrmMain.OpenFileDialog1.ShowDialog()
            ' SafeFileName stays empty when the dialog is cancelled, so nothing is written.
            ' Otherwise the full path is stored in upper case.
            If FrmMain.OpenFileDialog1.SafeFileName <> "" Then
                DataName = UCase(FrmMain.OpenFileDialog1.FileName)
                Err.Clear()
                PassGo = Open_DatabaseAccess(Cn, (Application.StartupPath & "\DataBase.Mdb"))
                Cmd.Connection = Cn
                Cmd.CommandText = "UPDATE [Files] SET FileName = '" & Replace(DataName, "'", "''") & "' Where [Id] = " & DG.Item(0, DG.CurrentRow.Index).Value
                Cmd.ExecuteNonQuery() : PassGo = PassGo And Err.Number = 0 : CLose_DataBaseAccess(Cn)
                If PassGo Then DG.Item(2, DG.CurrentRow.Index).Value = DataName
            End If
        End If
        ' DataName was only borrowed to hold the new file name, so it is cleared here.
        DataName = ""
    End Sub

    Private Sub CmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdNew.Click
        ' FrmNew may add rows, so the list is reloaded afterwards.
        FrmNew.ShowDialog(Me) : DataName = "" : Ref_Flex()
    End Sub

    Private Sub CmdDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDel.Click
        If MsgBox("هل أنت متأكد من الحذف ؟", MsgBoxStyle.Critical + MsgBoxStyle.YesNo, STitle) = MsgBoxResult.Yes Then
            ' GSQLConnection is closed before the entry is removed.
            GSQLConnection.Close() : DG.Focus()
            PassGo = Open_DatabaseAccess(Cn, (Application.StartupPath & "\DataBase.Mdb"))
            Cmd.Connection = Cn
            Cmd.CommandText = "Delete From [Files] Where [Id] = " & DG.Item(0, DG.CurrentRow.Index).Value
            Cmd.ExecuteNonQuery() : CLose_DataBaseAccess(Cn)
            DataName = "" : Ref_Flex()
        End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        DataName = "" : Me.Close()
    End Sub

    Private Sub Option1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Option1.CheckedChanged, Option2.CheckedChanged
        ' This handler serves both radio buttons. Switching between them raises it for each, and
        ' setting a button in FrmOpen_Load raises it too. The UPDATE has no WHERE clause, so it
        ' sets SType on every row of ConnectionToServer before the list is reloaded.
        DatabaseType = Option1.Checked
        PassGo = Open_DatabaseAccess(Cn, (Application.StartupPath & "\DataBase.Mdb"))
        Cmd.Connection = Cn : Cmd.CommandText = "UPDATE ConnectionToServer SET [SType] = " & DatabaseType : Cmd.ExecuteNonQuery() : Cn.Close()
        Ref_Flex()
    End Sub
End Class
