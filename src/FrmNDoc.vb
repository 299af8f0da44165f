' Lets the user create a new company database from the current one, either as a SQL Server MDF
' file or as an Access-format DAT file, depending on the shared DatabaseType flag. The user picks
' a folder and file name and gives it a display name, and OK is enabled only when both names are
' filled in. OK checks that the target does not already exist and asks for confirmation. It then
' builds the new database and registers it in the Files table of DataBase.Mdb. Throughout, the
' shared connection is switched back to DataName so the rest of the program keeps working against
' the open database.
Imports System.Data.OleDb
Imports Cargo.MdlConnection
Public Class FrmNDoc
    ''' <summary>
    ''' Separate connection, opened only to write the new entry into DataBase.Mdb, so the shared
    ''' data connection is not disturbed.
    ''' </summary>
    Dim DataC As New OleDbConnection
    Private Sub FrmNew_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Keeps a trailing backslash so the file name and extension can be appended directly when
        ' paths are built in OK_Button_Click.
        Folder.Text = Application.StartupPath + "\Data\"
        SName.Text = ""
        SFile.Text = ""
        OK_Button.Enabled = False
    End Sub

    Private Sub CmdFolder_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFolder.Click
        On Error Resume Next
        Dim St As String
        FrmMain.FolderBrowserDialog1.ShowDialog()
        St = FrmMain.FolderBrowserDialog1.SelectedPath
        If St <> "" Then
            ' Normalises to a trailing backslash: "D:\Backup" becomes "D:\Backup\", while a drive
            ' root such as "D:\" is kept as returned.
            If Mid(St, Len(St), 1) = "\" Then
                Folder.Text = St
            Else
                Folder.Text = St & "\"
            End If
        End If
    End Sub

    Private Sub CmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEdit.Click
        On Error Resume Next
        Dim SFolder, SFileName As String
        ' Both branches differ only in the file filter; the chosen file's name and folder fill the
        ' two text boxes.
        If DatabaseType = True Then
            FrmMain.OpenFileDialog1.Filter = "SQL Server Files (*.MDF) | *.MDF"
            FrmMain.OpenFileDialog1.FileName = ""
            FrmMain.OpenFileDialog1.Title = "استعراض ..."
            FrmMain.OpenFileDialog1.InitialDirectory = Application.StartupPath & "\Data"
            FrmMain.OpenFileDialog1.ValidateNames = False
            FrmMain.OpenFileDialog1.ShowDialog()
            SFileName = FrmMain.OpenFileDialog1.SafeFileName
            If SFileName <> "" Then
                ' Drops the four-character extension, so "sales.mdf" becomes "SALES".
                SFile.Text = UCase(Mid(SFileName, 1, Len(SFileName) - 4))
                SFolder = FrmMain.OpenFileDialog1.FileName
                ' Folder is the full path minus the bare file name: "C:\App\Data\sales.mdf" less
                ' "sales.mdf" gives "C:\APP\DATA\", trailing backslash included.
                Folder.Text = UCase(Mid(SFolder, 1, SFolder.Length - SFileName.Length))
            End If
        Else
            FrmMain.OpenFileDialog1.Filter = "Database Access Files (*.DAT) | *.DAT"
            FrmMain.OpenFileDialog1.FileName = ""
            FrmMain.OpenFileDialog1.Title = "استعراض ..."
            FrmMain.OpenFileDialog1.InitialDirectory = Application.StartupPath & "\Data"
            FrmMain.OpenFileDialog1.ValidateNames = False
            FrmMain.OpenFileDialog1.ShowDialog()
            SFileName = FrmMain.OpenFileDialog1.SafeFileName
            If SFileName <> "" Then
                SFile.Text = UCase(Mid(SFileName, 1, Len(SFileName) - 4))
                SFolder = FrmMain.OpenFileDialog1.FileName
                Folder.Text = UCase(Mid(SFolder, 1, SFolder.Length - SFileName.Length))
            End If
        End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' No, rather than Cancel, is what callers see when the user backs out.
        Me.DialogResult = Windows.Forms.DialogResult.No
        Me.Close()
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        ' With On Error Resume Next, failing lines are skipped silently; only the two compaction
        ' steps check Err explicitly.
        On Error Resume Next
        Dim Acc As Object
        Me.Cursor = Cursors.WaitCursor
        If DatabaseType = True Then
            If Dir(Folder.Text + SFile.Text + ".MDF") <> "" Then
                MsgBox("قاعدة البيانات موجودة مسبقاً ، رجاء إنشاء قاعدة بيانات جديدة", MsgBoxStyle.Exclamation + MsgBoxStyle.SystemModal, STitle)
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        Else
            If Dir(Folder.Text + SFile.Text + ".DAT") <> "" Then
                MsgBox("قاعدة البيانات موجودة مسبقاً ، رجاء إنشاء قاعدة بيانات جديدة", MsgBoxStyle.Exclamation + MsgBoxStyle.SystemModal, STitle)
                Me.Cursor = Cursors.Default
                Exit Sub
            End If
        End If
        GeneralConnection(SFile.Text)
        If PassGo = True Then
            MsgBox("قاعدة البيانات موجودة مسبقاً ، رجاء إنشاء قاعدة بيانات جديدة", MsgBoxStyle.Exclamation + MsgBoxStyle.SystemModal, STitle)
            GeneralConnection(DataName)
            Me.Cursor = Cursors.Default
            Exit Sub
        End If
        GeneralConnection(DataName)
        If MsgBox("هل أنت متأكد من التدوير ؟", vbYesNo + vbQuestion + vbSystemModal, STitle) = vbYes Then
            If DatabaseType = True Then
                If CreateDatabase(SFile.Text, Folder.Text) = True Then
                    PassGo = False
                    ' Repeats GeneralConnection on the new database until it reports success
                    ' through PassGo. Create_Tables_Data then runs against that connection.
                    Do Until PassGo = True
                        GeneralConnection(SFile.Text)
                    Loop
                    Create_Tables_Data()
                    PassGo = Open_DatabaseAccess(DataC, Application.StartupPath + "\DataBase.Mdb")
                    Cmd.Connection = DataC
                    Cmd.CommandType = CommandType.Text
                    ' SQL Server entries store only the bare file name with SType True; the Access
                    ' branch stores the full path with SType False.
                    Cmd.CommandText = "INSERT INTO [Files] ([DataName], [FileName], [Type], [SType]) Values (?, ?, False, True)"
                    Cmd.Parameters.Clear()
                    Cmd.Parameters.AddWithValue("@DataName", SName.Text)
                    Cmd.Parameters.AddWithValue("@FileName", SFile.Text)
                    Cmd.ExecuteNonQuery()
                    Cmd.Parameters.Clear()
                    DataC.Close()
                    ' Closes the connection to the new database before switching back to DataName.
                    GSQLConnection.Close()
                    Me.Cursor = Cursors.Default
                    GeneralConnection(DataName)
                    Me.DialogResult = Windows.Forms.DialogResult.OK
                    Close()
                End If
            Else
                ' The current database must be closed, because Jet compaction needs exclusive
                ' access to its source file.
                AccessConnection.Close()
                Acc = CreateObject("JRO.JetEngine")
                Err.Clear()
                ' Copies the current database into the new DAT file by compacting it;
                ' CompactDatabase will not overwrite an existing destination, which the Dir check
                ' above rules out.
                Acc.CompactDatabase("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DataName, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Folder.Text & SFile.Text & ".DAT")
                If Err.Number <> 0 Then
                    MsgBox(Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.SystemModal, STitle)
                    Me.Cursor = Cursors.Default
                    GeneralConnection(DataName)
                    Exit Sub
                End If
                PassGo = False
                Do Until PassGo = True
                    GeneralConnection(Folder.Text + SFile.Text + ".DAT")
                Loop
                ' Clears the transaction tables in the new copy and, below, zeroes the per-row
                ' totals in ACC_A, so the new file keeps its master data but starts with no
                ' movements.
                Data_Delete("ACC_D")
                Data_Delete("ACC_E")
                Data_Delete("Ship_A")
                Data_Delete("Ship_B")
                Data_Delete("Ship_C")
                Data_Delete("Ship_D")
                Data_Delete("Ship_E")
                Data_Delete("Ship_F")
                Data_Delete("Ship_G")
                Data_UpDate("ACC_A", "[Rased] = 0, [SRased] = '', [Maden] = 0, [Daen] = 0, [Bak] = 0")
                AccessConnection.Close()
                Acc = CreateObject("JRO.JetEngine")
                ' The temporary file must not exist, or the next compaction fails.
                If IO.File.Exists(Application.StartupPath & "\Compact_db1.mdb") Then
                    IO.File.Delete(Application.StartupPath & "\Compact_db1.mdb")
                End If
                Err.Clear()
                ' Compacts the emptied file into a temporary copy, deletes the target, and
                ' compacts the copy back under the target name, reclaiming the space freed by the
                ' deletions.
                Acc.CompactDatabase("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Folder.Text & SFile.Text & ".DAT", "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Compact_db1.mdb")
                If Err.Number <> 0 Then
                    MsgBox(Err.Description, MsgBoxStyle.Critical + MsgBoxStyle.SystemModal, STitle)
                    Me.Cursor = Cursors.Default
                    GeneralConnection(DataName)
                    Exit Sub
                End If
                IO.File.Delete(Folder.Text & SFile.Text & ".DAT")
                Acc.CompactDatabase("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Compact_db1.mdb", "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Folder.Text & SFile.Text & ".DAT")
                IO.File.Delete(Application.StartupPath & "\Compact_db1.mdb")
                PassGo = Open_DatabaseAccess(DataC, Application.StartupPath + "\DataBase.Mdb")
                Cmd.Connection = DataC
                Cmd.CommandType = CommandType.Text
                Cmd.CommandText = "INSERT INTO [Files] ([DataName], [FileName], [Type], [SType]) Values (?, ?, False, False)"
                Cmd.Parameters.Clear()
                Cmd.Parameters.AddWithValue("@DataName", SName.Text)
                Cmd.Parameters.AddWithValue("@FileName", Folder.Text & SFile.Text & ".DAT")
                Cmd.ExecuteNonQuery()
                Cmd.Parameters.Clear()
                DataC.Close()
                Me.Cursor = Cursors.Default
                GeneralConnection(DataName)
                Me.DialogResult = Windows.Forms.DialogResult.OK
                Close()
            End If

        End If
        ' Reached when the user answers No, or when CreateDatabase returns False and the form
        ' stays open.
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub SName_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SName.TextChanged
        ' OK is enabled only when both the display name and the file name are non-blank after
        ' trimming; SFile_TextChanged applies the same rule.
        If Trim(SName.Text) = "" Or Trim(SFile.Text) = "" Then
            OK_Button.Enabled = False
        Else
            OK_Button.Enabled = True
        End If
    End Sub

    Private Sub SFile_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SFile.TextChanged
        If Trim(SName.Text) = "" Or Trim(SFile.Text) = "" Then
            OK_Button.Enabled = False
        Else
            OK_Button.Enabled = True
        End If
    End Sub

    Private Sub SName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SFile.KeyPress, SName.KeyPress
        ' Chr(39) is the single quote; key presses for it are discarded in both the name and the
        ' file box.
        If CStr(e.KeyChar) = Chr(39) Then e.Handled = True
    End Sub
End Class
