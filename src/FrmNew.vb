' Creates and registers a new company data file, either as a SQL Server database (.MDF) or as an
' Access-style .DAT file, depending on the global DatabaseType flag. The form collects a display
' name, a file name, a folder, and the first user's name and password. OK is enabled only while
' both names are filled in. For a new SQL Server database, OK copies the seed rows from the
' DATA.DAT template table by table. For a new .DAT file, it compacts the Data.dat template into
' the new path. In both cases it then records the entry in the Files table of DataBase.Mdb.
Imports VB = Microsoft.VisualBasic
Imports System.Data
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Math
Imports System.IO

Public Class FrmNew
    Dim DS As New DataSet
    Dim Str As String = ""
    Dim AAdapt As New OleDbDataAdapter

    Private Sub FrmNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The default folder ends in a backslash, the same convention CmdFolder_Click keeps, so
        ' that Folder.Text & SFile.Text forms a valid path.
        Folder.Text = Application.StartupPath & "\Data\"
        SName.Text = ""
        SFile.Text = ""
        UserName.Text = ""
        Pass.Text = ""
        OK_Button.Enabled = False

        DataName = ""
        ' Choosing a server database from a list only applies in SQL Server mode.
        CmdEdit1.Enabled = DatabaseType
    End Sub

    Private Sub CmdFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFolder.Click
        ' If the dialog fails or is cancelled, the error is ignored and Folder.Text keeps its
        ' previous value.
        On Error Resume Next
        FrmMain.FolderBrowserDialog1.ShowDialog()
        If FrmMain.FolderBrowserDialog1.SelectedPath <> "" Then
            ' Mid(path, Len(path), 1) is the last character of the path. A drive root such as
            ' "C:\" already ends in a backslash and is kept as is, while "D:\Books" becomes
            ' "D:\Books\".
            If Mid(FrmMain.FolderBrowserDialog1.SelectedPath, Len(FrmMain.FolderBrowserDialog1.SelectedPath), 1) = "\" Then
                Folder.Text = FrmMain.FolderBrowserDialog1.SelectedPath
            Else
                Folder.Text = FrmMain.FolderBrowserDialog1.SelectedPath & "\"
            End If
        End If
    End Sub

    Private Sub CmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEdit.Click
        On Error Resume Next
        If DatabaseType Then
            FrmMain.OpenFileDialog1.Filter = "SQL Server Files (*.MDF) | *.MDF"
            FrmMain.OpenFileDialog1.FileName = ""
            FrmMain.OpenFileDialog1.Title = "استعراض ..."
            FrmMain.OpenFileDialog1.InitialDirectory = Application.StartupPath & "\Data"
            FrmMain.OpenFileDialog1.ValidateNames = False
            FrmMain.OpenFileDialog1.ShowDialog()
            If FrmMain.OpenFileDialog1.SafeFileName <> "" Then
                ' The last four characters of the chosen name are dropped to remove the extension,
                ' so "shop.mdf" gives "SHOP". Cutting the bare name off the full path leaves the
                ' directory with its trailing backslash, so "C:\Data\shop.mdf" gives "C:\DATA\".
                SFile.Text = UCase(Mid(FrmMain.OpenFileDialog1.SafeFileName, 1, Len(FrmMain.OpenFileDialog1.SafeFileName) - 4))
                Folder.Text = UCase(Mid(FrmMain.OpenFileDialog1.FileName, 1, FrmMain.OpenFileDialog1.FileName.Length - FrmMain.OpenFileDialog1.SafeFileName.Length))
            End If
        Else
            ' This branch does the same as the SQL Server one, but for .DAT files.
            FrmMain.OpenFileDialog1.Filter = "Database Access Files (*.DAT) | *.DAT"
            FrmMain.OpenFileDialog1.FileName = ""
            FrmMain.OpenFileDialog1.Title = "استعراض ..."
            FrmMain.OpenFileDialog1.InitialDirectory = Application.StartupPath & "\Data"
            FrmMain.OpenFileDialog1.ValidateNames = False
            FrmMain.OpenFileDialog1.ShowDialog()
            If FrmMain.OpenFileDialog1.SafeFileName <> "" Then
                SFile.Text = UCase(Mid(FrmMain.OpenFileDialog1.SafeFileName, 1, Len(FrmMain.OpenFileDialog1.SafeFileName) - 4))
                Folder.Text = UCase(Mid(FrmMain.OpenFileDialog1.FileName, 1, FrmMain.OpenFileDialog1.FileName.Length - FrmMain.OpenFileDialog1.SafeFileName.Length))
            End If
        End If
    End Sub

    Private Sub CmdEdit1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEdit1.Click
        ' The chosen server database name is upper-cased to match the file names set by
        ' CmdEdit_Click.
        If FrmLServer.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then SFile.Text = UCase(FrmLServer.List1.Text)
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' DataName is cleared both on cancel and on a successful create.
        DataName = ""

        Me.Close()
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' Any runtime error in the create sequence jumps to ErrHandler, which shows the message
        ' and leaves the form open.
        On Error GoTo ErrHandler
        Dim NewPass As Boolean = False
        If MsgBox("هل أنت متأكد من الإنشاء ؟", MsgBoxStyle.Question + MsgBoxStyle.YesNo, STitle) = MsgBoxResult.Yes Then
            Cursor = Cursors.WaitCursor

            '*********************************************************************************************
            If DatabaseType Then

                ' PassGo is the global result flag of GeneralConnection; the retry loops below
                ' rely on it becoming True once a connection succeeds.
                Call GeneralConnection(SFile.Text, False)

                If Not PassGo Then
                    ' Dir returns an empty string when no file matches. With no .MDF file, a fresh
                    ' database is created and NewPass marks it for seeding; an existing .MDF file
                    ' is attached instead.
                    If Dir(Folder.Text & SFile.Text & ".MDF", FileAttribute.Normal) = "" Then
                        PassGo = CreateDatabase(SFile.Text, Folder.Text)
                        NewPass = True
                    Else
                        PassGo = AttachDatabase(SFile.Text, Folder.Text)
                    End If

                    If PassGo Then
                        PassGo = False
                        ' This loop retries GeneralConnection until it reports success, which
                        ' gives a newly created or attached database time to come online. It has
                        ' no retry limit.
                        While Not PassGo
                            Call GeneralConnection(SFile.Text, False)
                        End While

                        ' Tables are created only for a brand-new database. An attached one is
                        ' assumed to have them already.
                        If NewPass Then Call Create_Tables_Data()
                    End If
                End If

                ' Reaching here with PassGo False means the connection, creation or attach failed,
                ' so nothing is registered.
                If Not PassGo Then
                    Me.Cursor = Cursors.Default
                    Exit Sub
                End If

                PassGo = Open_DatabaseAccess(Cn, Application.StartupPath & "\DataBase.Mdb")
                Cmd.Connection = Cn
                Cmd.CommandType = CommandType.Text
                ' Type False and SType True mark a SQL Server entry. FileName holds only the
                ' database name, with no folder.
                Cmd.CommandText = "INSERT INTO [Files] ([DataName], [FileName], [Type], [SType]) Values (?, ?, False, True)"
                Cmd.Parameters.Clear()
                Cmd.Parameters.AddWithValue("@DataName", SName.Text)
                Cmd.Parameters.AddWithValue("@FileName", SFile.Text)
                Cmd.ExecuteNonQuery()
                Cmd.Parameters.Clear()
                Cn.Close()

                If NewPass Then
                    PassGo = Open_DatabaseAccess(Cn, Application.StartupPath & "\DATA.DAT")
                    Cmd.Connection = Cn
                    Cmd.CommandType = CommandType.Text
                    Cmd.CommandText = "Select * From [ACC_A] Order By [Number]"
                    ' Each template row is rewritten as a literal INSERT on the SQL Server
                    ' command. Text values are wrapped in quotes, numeric columns are inserted
                    ' bare, and dates are formatted with S_Date.
                    DR = Cmd.ExecuteReader
                    While DR.Read

                        ' A template value that contains an apostrophe would end its quoted
                        ' literal early, since these values are not escaped.
                        GSQLCmd.CommandText = "INSERT INTO [ACC_A] ([Code], [Name], [CodeR], [NameR], [Mos], [NoName], [SNoName], [NameKh], [Maden], [Daen], [Sol], [Bak], [Rased], [SRased], [Money], [RMoney], [Kind], [KindR], [Date], [Note], [Nationality], [Phone1], [Phone2], [Phone3], [Fax], [Identity], [EMail], [Web], [Addr1], [Addr2], [Addr3], [Addr4], [Addr5], [Addr6], [SP], [Select], [UserName], [LastDate]) Values ('" & DR.Item("Code") & "', '" & DR.Item("Name") & "', '" & DR.Item("CodeR") & "', '" & DR.Item("NameR") & "', " & DR.Item("Mos") & ", '" & DR.Item("NoName") & "', '" & DR.Item("SNoName") & "', '" & DR.Item("NameKh") & "', " & DR.Item("Maden") & ", " & DR.Item("Daen") & ", " & DR.Item("Sol") & ", " & DR.Item("Bak") & ", " & DR.Item("Rased") & ", '" & DR.Item("SRased") & "', '" & DR.Item("Money") & "', '" & DR.Item("RMoney") & "', '" & DR.Item("Kind") & "', '" & DR.Item("KindR") & "', '" & Format(DR.Item("Date"), S_Date) & "', '" & DR.Item("Note") & "', '" & DR.Item("Nationality") & "', '" & DR.Item("Phone1") & "', '" & DR.Item("Phone2") & "', '" & DR.Item("Phone3") & "', '" & DR.Item("Fax") & "', '" & DR.Item("Identity") & "', '" & DR.Item("EMail") & "', '" & DR.Item("Web") & "', '" & DR.Item("Addr1") & "', '" & DR.Item("Addr2") & "', '" & DR.Item("Addr3") & "', '" & DR.Item("Addr4") & "', '" & DR.Item("Addr5") & "', '" & DR.Item("Addr6") & "', '" & DR.Item("SP") & "', '" & DR.Item("Select") & "', '" & DR.Item("UserName") & "', '" & Format(DR.Item("LastDate"), S_Date) & "')"
                        GSQLCmd.ExecuteNonQuery()

                    End While
                    DR.Close()

                    Cmd.CommandText = "Select * From [ACC_Y] Order By [Number]"
                    DR = Cmd.ExecuteReader
                    While DR.Read

                        GSQLCmd.CommandText = "INSERT INTO [ACC_Y] ([Money], [RMoney], [PMoney], [SolM], [SolN], [SolO], [UserName], [LastDate]) Values ('" & DR.Item("Money") & "', " & "'" & DR.Item("RMoney") & "', '" & DR.Item("PMoney") & "', " & DR.Item("SolM") & ", " & DR.Item("SolN") & ", " & DR.Item("SolO") & ", '" & DR.Item("UserName") & "', '" & Format(DR.Item("LastDate"), S_Date) & "')"
                        GSQLCmd.ExecuteNonQuery()

                    End While
                    DR.Close()

                    ' Add_Rec_Empty returns the Number of the newly added Users row, and that
                    ' Number targets the credential update below. Apostrophes are doubled there so
                    ' they stay inside the quoted literals.
                    T_NumRec = Add_Rec_Empty(2, "Users")

                    Call Data_UpDate("Users", "[UserName] = '" & Replace(UserName.Text, "'", "''") & "', [Password] = '" & Replace(Pass.Text, "'", "''") & "'", " Where [Number] = " & T_NumRec)

                    Cmd.CommandText = "Select * From [Constants]"
                    DR = Cmd.ExecuteReader
                    ' Only the first Constants row is read and copied. Its UserName column is
                    ' filled from STitle instead of the template value.
                    DR.Read()
                    GSQLCmd.CommandText = "INSERT INTO [Constants] ([Check0], [Check1], [Check2], [Check3], [Check4], [Check5], [Check6], [Check7], [Check8], [Check9], [Check10], [Check11], [Check12], [Check13], [Check14], [Check15], [Check16], [Check17], [Check18], [Check19], [Check20], [Check21], [Check22], [Check23], [Check24], [Check25], [Check26], [Check27], [Check28], [Check29], [Check30], [Check31], [Check32], [Check33], [Check34], [Check35], [Check36], [Check37], [Check38], [Check39], [Money], [Money1], [RMoney1], [SolM1], [Money2], [RMoney2], [SolM2], [Money3], [RMoney3], [SolM3], [City], [Code1], [Name1], [Code2], [Name2], [Code3], [Name3], [Code4], [Name4], [NumCode1], [NumCode2], [NumCode3], [NumCode4], [UserName], [Title1], [Title2], [Title3], [Digits], [DataBase]) Values ('" & DR.Item("Check0") & "', '" & DR.Item("Check1") & "', '" & DR.Item("Check2") & "', '" & DR.Item("Check3") & "', '" & DR.Item("Check4") & "', '" & DR.Item("Check5") & "', '" & DR.Item("Check6") & "', '" & DR.Item("Check7") & "', '" & DR.Item("Check8") & "', '" & DR.Item("Check9") & "', '" & DR.Item("Check10") & "', '" & DR.Item("Check11") & "', '" & DR.Item("Check12") & "', '" & DR.Item("Check13") & "', '" & DR.Item("Check14") & "', '" & DR.Item("Check15") & "', '" & DR.Item("Check16") & "', '" & DR.Item("Check17") & "', '" & DR.Item("Check18") & "', '" & DR.Item("Check19") & "', '" & DR.Item("Check20") & "', '" & DR.Item("Check21") & "', '" & DR.Item("Check22") & "', '" & DR.Item("Check23") & "', '" & DR.Item("Check24") & "', '" & DR.Item("Check25") & "', '" & DR.Item("Check26") & "', '" & DR.Item("Check27") & "', '" & DR.Item("Check28") & "', '" & DR.Item("Check29") & "', '" & DR.Item("Check30") & "', '" & DR.Item("Check31") & "', '" & DR.Item("Check32") & "', '" & DR.Item("Check33") & "', '" & DR.Item("Check34") & "', '" & DR.Item("Check35") & "', '" & DR.Item("Check36") & "', '" & DR.Item("Check37") & "', '" & DR.Item("Check38") & "', '" & DR.Item("Check39") & "', '" & DR.Item("Money") & "', '" & DR.Item("Money1") & "', '" & DR.Item("RMoney1") & "', " & DR.Item("SolM1") & ", '" & DR.Item("Money2") & "', '" & DR.Item("RMoney2") & "', " & DR.Item("SolM2") & ", '" & DR.Item("Money3") & "', '" & DR.Item("RMoney3") & "', " & DR.Item("SolM3") & ", '" & DR.Item("City") & "', '" & DR.Item("Code1") & "', '" & DR.Item("Name1") & "', '" & DR.Item("Code2") & "', '" & DR.Item("Name2") & "', '" & DR.Item("Code3") & "', '" & DR.Item("Name3") & "', '" & DR.Item("Code4") & "', '" & DR.Item("Name4") & "', " & DR.Item("NumCode1") & ", " & DR.Item("NumCode2") & ", " & DR.Item("NumCode3") & ", " & DR.Item("NumCode4") & ", '" & STitle & "', '" & DR.Item("Title1") & "', '" & DR.Item("Title2") & "', '" & DR.Item("Title3") & "', " & DR.Item("Digits") & ", '" & DR.Item("DataBase") & "')"
                    GSQLCmd.ExecuteNonQuery()
                    DR.Close()

                    ' Ordering by table and then serial number inserts the List rows in the same
                    ' sequence as the template.
                    Cmd.CommandText = "Select * From [List] Order By [Table_Number], [Serial_Number]"
                    DR = Cmd.ExecuteReader
                    While DR.Read
                        GSQLCmd.CommandText = "INSERT INTO [List] ([Table_Number], [Serial_Number], [Field_Name], [Field_Caption1], [Field_Caption2], [Field_Width], [Def_Field_Caption2], [Def_Field_Width], [Field_Type]) Values (" & DR.Item("Table_Number") & ", " & DR.Item("Serial_Number") & ", '" & DR.Item("Field_Name") & "', '" & DR.Item("Field_Caption1") & "', '" & DR.Item("Field_Caption2") & "', " & DR.Item("Field_Width") & ", '" & DR.Item("Def_Field_Caption2") & "', " & DR.Item("Def_Field_Width") & ", '" & DR.Item("Field_Type") & "')"
                        GSQLCmd.ExecuteNonQuery()

                    End While
                    DR.Close()

                    DS.Clear()
                    Cn.Close()
                End If

                ' The SQL Server connection opened by GeneralConnection is closed whether or not
                ' the database was seeded.
                GSQLConnection.Close()
            Else

                '*********************************************************************************************
                If Not File.Exists(Folder.Text & SFile.Text & ".DAT") Then
                    Dim JetEngine
                    JetEngine = CreateObject("JRO.JetEngine")

                    ' JRO's CompactDatabase writes a compacted copy of the source to a destination
                    ' that must not exist yet, which the File.Exists test guards. The new file
                    ' therefore starts as a copy of the Data.dat template.
                    JetEngine.CompactDatabase("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Data.dat", _
                            "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Folder.Text & SFile.Text & ".DAT")
                    PassGo = False
                    While Not PassGo
                        Call GeneralConnection(Folder.Text & SFile.Text & ".DAT", False)
                    End While

                    ' The copied template's Users row with Number 1 receives the entered name and
                    ' password.
                    Call Data_UpDate("Users", "[UserName] = '" & Replace(UserName.Text, "'", "''") & "', [Password] = '" & Replace(Pass.Text, "'", "''") & "'", " Where [Number] = 1")
                    AccessConnection.Close()
                End If

                PassGo = Open_DatabaseAccess(Cn, Application.StartupPath & "\DataBase.Mdb")
                Cmd.Connection = Cn
                Cmd.CommandType = CommandType.Text
                ' SType False marks a .DAT entry. Unlike the SQL Server branch, FileName stores
                ' the full path including the extension.
                Cmd.CommandText = "INSERT INTO [Files] ([DataName], [FileName], [Type], [SType]) Values (?, ?, False, False)"
                Cmd.Parameters.Clear()
                Cmd.Parameters.AddWithValue("@DataName", SName.Text)
                Cmd.Parameters.AddWithValue("@FileName", Folder.Text & SFile.Text & ".DAT")
                Cmd.ExecuteNonQuery()
                Cmd.Parameters.Clear()
                Cn.Close()
            End If
            '*********************************************************************************************

            Me.Cursor = Cursors.Default
            DataName = ""
            Me.Close()
        End If
        Exit Sub
ErrHandler:
        Me.Cursor = Cursors.Default
        ' The cursor is reset before the message so that the form remains usable after a failure.
        MsgBox(Err.Description, MsgBoxStyle.Critical, STitle)
    End Sub

    Private Sub SName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SName.TextChanged
        ' OK is enabled only when both the display name and the file name are non-blank after
        ' trimming. The same test runs from both TextChanged handlers, so an edit in either box
        ' re-evaluates it.
        If (Trim(SName.Text) = "" Or Trim(SFile.Text) = "") Then
            OK_Button.Enabled = False
        Else
            OK_Button.Enabled = True
        End If
    End Sub

    Private Sub SFile_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SFile.TextChanged
        If (Trim(SName.Text) = "" Or Trim(SFile.Text) = "") Then
            OK_Button.Enabled = False
        Else
            OK_Button.Enabled = True
        End If
    End Sub

    Private Sub SName_KeyPress(ByVal sender As Object, _
                        ByVal e As System.Windows.Forms.KeyPressEventArgs) _
                        Handles SName.KeyPress, UserName.KeyPress, Pass.KeyPress, _
                        SFile.KeyPress
        ' A typed apostrophe is swallowed in all four boxes so these values cannot break the
        ' quoted SQL literals they are placed into. Text pasted into a box is not filtered by this
        ' handler.
        If e.KeyChar = "'" Then e.Handled = True
    End Sub

End Class
