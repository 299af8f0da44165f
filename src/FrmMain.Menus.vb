' Handles the main form's menu, toolbar and panel events. Most handlers create a new child form
' and show it either modeless or modal, depending on Users_Check(10). Others show a shared form
' instance modally, call backup routines or launch the calculator. The repair-and-compact handler
' empties scratch tables in the report and temp databases, then compacts the main Access file
' (when DatabaseType is False), the report file and the temp file through the JRO engine, and
' reopens the shared connection afterwards. Entering and leaving the panel or label pauses and
' resumes Timer2.
Imports ADODB
Imports System.IO
Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Repairs and compacts the databases after a Yes/No confirmation. The ADO connection dbTemp is
    ''' reused for two files in turn: first it empties the report tables, then the temp tables.
    ''' Every connection must be closed before its file is compacted, because JRO CompactDatabase
    ''' cannot work on a file that is held open. Any error along the way is reported in a message
    ''' box. The main connection is reopened if the error left it closed.
    ''' </summary>
    Private Sub MenuF4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuF4.Click
        Dim ex As Exception
        ' This runs before the prompt, so it happens whether or not the user confirms.
        Close_Net()
        If MsgBox("هل أنت متأكد من الإصلاح والضغط ؟", MsgBoxStyle.Question + MsgBoxStyle.YesNo, STitle) = MsgBoxResult.Yes Then
            Cursor = Cursors.WaitCursor
            Try
                ' State 1 is adStateOpen. Closing first keeps Open from raising an error on a
                ' connection that is already open.
                If dbTemp.State = 1 Then dbTemp.Close()
                ' Jet 4.0 provider with empty user name and password, opening Report.mdb in the
                ' Report folder under the executable's directory.
                dbTemp.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Report\Report.mdb", "", "")
                ' Only rows are deleted and the tables remain, so the compaction below has the
                ' freed space to reclaim.
                dbTemp.Execute("Delete * From [ACC_A]")
                dbTemp.Execute("Delete * From [ACC_B]")
                dbTemp.Execute("Delete * From [ACC_D]")
                dbTemp.Execute("Delete * From [ACC_E]")
                dbTemp.Execute("Delete * From [Constants]")
                dbTemp.Execute("Delete * From [FrmAN2]")
                dbTemp.Execute("Delete * From [Phones]")
                dbTemp.Execute("Delete * From [Print1]")
                dbTemp.Execute("Delete * From [Save]")
                dbTemp.Execute("Delete * From [Ship_A]")
                dbTemp.Execute("Delete * From [Ship_B]")
                dbTemp.Execute("Delete * From [Ship_C]")
                dbTemp.Execute("Delete * From [Ship_D]")
                dbTemp.Execute("Delete * From [Ship_E]")
                dbTemp.Execute("Delete * From [Ship_F]")
                dbTemp.Execute("Delete * From [Ship_G]")
                dbTemp.Execute("Delete * From [Temp]")
                If dbTemp.State = 1 Then dbTemp.Close()
                ' The same connection object now points at Temp.mdb, and Delete_Temp_Tables is
                ' called while it is open there.
                dbTemp.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Temp\Temp.mdb", "", "")
                Delete_Temp_Tables()
                dbTemp.Execute("Delete * From [Save]")
                dbTemp.Execute("Delete * From [Ship_A]")
                dbTemp.Execute("Delete * From [Ship_F]")
                dbTemp.Execute("Delete * From [Temp]")
                ' The connection must be released here, or compacting Temp.mdb further down would
                ' fail on a locked file.
                dbTemp.Close()
                ' Late-bound COM object. Its CompactDatabase calls are resolved at run time, so a
                ' missing JRO registration fails only when this line runs.
                Dim Engin As Object = CreateObject("JRO.JetEngine")
                ' The main database file at DataName is compacted only in this branch. The shared
                ' AccessConnection is closed first so that Jet can open the file exclusively.
                If DatabaseType = False Then
                    AccessConnection.Close()
                    ' CompactDatabase will not overwrite an existing destination, so a leftover
                    ' file from an earlier failed run is removed first.
                    If (File.Exists(Application.StartupPath & "\Compact_db1.mdb")) = True Then
                        File.Delete(Application.StartupPath & "\Compact_db1.mdb")
                    End If
                    ' Compaction cannot write in place. The file is therefore compacted into a
                    ' scratch copy, the original is deleted, and the copy is compacted back to the
                    ' original path.
                    Engin.CompactDatabase("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DataName, "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Compact_db1.mdb")
                    File.Delete(DataName)
                    ' If this second compaction fails, the original is already deleted and
                    ' Compact_db1.mdb holds the only copy of the data.
                    Engin.CompactDatabase("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Compact_db1.mdb", "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & DataName)
                    File.Delete(Application.StartupPath & "\Compact_db1.mdb")
                    ' Reopens the shared connection on the compacted file, so the rest of the
                    ' program keeps working after the repair.
                    GeneralConnection(DataName, False)
                End If
                ' The same leftover-file rule applies to the report folder's scratch copy.
                If (File.Exists(Application.StartupPath & "\Report\Compact_db1.mdb")) = True Then
                    File.Delete(Application.StartupPath & "\Report\Compact_db1.mdb")
                End If
                ' The report database takes a shorter route than the main file: it is compacted
                ' once into a scratch file, the original is deleted, and the scratch file is
                ' renamed into its place.
                Engin.CompactDatabase("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Report\Report.mdb", "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Report\Compact_db1.mdb")
                File.Delete(Application.StartupPath & "\Report\Report.mdb")
                ' RenameFile takes only the new file name, not a path, so the file stays in the
                ' Report folder.
                My.Computer.FileSystem.RenameFile(Application.StartupPath & "\Report\Compact_db1.mdb", "Report.mdb")
                If (File.Exists(Application.StartupPath & "\Temp\Compact_db1.mdb")) = True Then
                    File.Delete(Application.StartupPath & "\Temp\Compact_db1.mdb")
                End If
                ' Temp.mdb goes through the same compact, delete and rename sequence as
                ' Report.mdb.
                Engin.CompactDatabase("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Temp\Temp.mdb", "Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Temp\Compact_db1.mdb")
                File.Delete(Application.StartupPath & "\Temp\Temp.mdb")
                My.Computer.FileSystem.RenameFile(Application.StartupPath & "\Temp\Compact_db1.mdb", "Temp.mdb")
            Catch ex
                MessageBox.Show(ex.Message, "Error", MessageBoxButtons.OK, MessageBoxIcon.Error)
                ' State 0 is adStateClosed. This covers a failure after AccessConnection was
                ' closed but before GeneralConnection reopened it.
                If DatabaseType = False AndAlso AccessConnection.State = 0 Then GeneralConnection(DataName, False)
            End Try
            ' This sits outside the Try, so the wait cursor is cleared on both the success and the
            ' error paths.
            Cursor = Cursors.Default
        End If
    End Sub

    Private Sub MenuF5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuF5.Click

        ' Shows the default instance of FrmImp1 modally, so this handler waits until that form
        ' closes.
        FrmImp1.ShowDialog(Me)

    End Sub

    Private Sub MenuF6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuF6.Click

        ' Delegates the whole backup to BackUp_Database.
        Call BackUp_Database()

    End Sub

    Private Sub MenuF7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuF7.Click

        FrmImp2.ShowDialog(Me)

    End Sub

    ''' <summary>
    ''' Handles both the menu item and the toolbar button. A No answer leaves the application
    ''' running.
    ''' </summary>
    Private Sub MenuExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuExit.Click, ToolExit.Click

        If MsgBox("هل أنت متأكد من الخروج ؟", MsgBoxStyle.Question + MsgBoxStyle.YesNo, STitle) = MsgBoxResult.Yes Then
            ' An empty DataName means no database is loaded, so Backup_Dealy is skipped in that
            ' case.
            If DataName <> "" Then
                Call Backup_Dealy()
            End If
            ' Closes the main form only after any backup call has returned.
            Me.Close()
        End If


    End Sub

    Private Sub MenuA1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolA1.Click, MenuA1.Click

        Dim NewForm As New FrmAA1
        If Users_Check(10) Then
            NewForm.Show(Me)
        Else
            NewForm.ShowDialog(Me)
        End If

    End Sub

    Private Sub MenuA2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolA2.Click, MenuA2.Click

        Dim NewForm As New FrmAA2
        If Users_Check(10) Then
            ' tCode is cleared before either Show or ShowDialog, so FrmAA2 opens without a
            ' carried-over code.
            tCode = ""
            NewForm.Show(Me)
        Else
            tCode = ""
            NewForm.ShowDialog(Me)
        End If

    End Sub

    Private Sub MenuA3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuA3.Click

        Dim NewForm As New FrmAA3
        If Users_Check(10) Then
            NewForm.Show(Me)
        Else
            NewForm.ShowDialog(Me)
        End If

    End Sub

    Private Sub MenuA4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuA4.Click

        Dim NewForm As New FrmAA4
        If Users_Check(10) Then
            NewForm.Show(Me)
        Else
            NewForm.ShowDialog(Me)
        End If

    End Sub

    Private Sub MenuA51_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuA51.Click

        Dim NewForm As New FrmAA51
        If Users_Check(10) Then
            NewForm.Show(Me)
        Else
            NewForm.ShowDialog(Me)
        End If

    End Sub

    Private Sub MenuA52_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuA52.Click

        Dim NewForm As New FrmAA52
        If Users_Check(10) Then
            NewForm.Show(Me)
        Else
            NewForm.ShowDialog(Me)
        End If

    End Sub

    Private Sub MenuA53_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuA53.Click

        Dim NewForm As New FrmAA53
        If Users_Check(10) Then
            NewForm.Show(Me)
        Else
            NewForm.ShowDialog(Me)
        End If

    End Sub

    ''' <summary>
    ''' Wired to both the toolbar button and the menu item, so either one opens FrmBA1 under the
    ''' same Users_Check(10) rule.
    ''' </summary>
    Private Sub MenuB1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolB1.Click, MenuB1.Click

        Dim NewForm As New FrmBA1
        If Users_Check(10) Then
            NewForm.Show(Me)
        Else
            NewForm.ShowDialog(Me)
        End If

    End Sub

    Private Sub MenuB2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolB2.Click, MenuB2.Click

        Dim NewForm As New FrmBA2
        If Users_Check(10) Then
            NewForm.Show(Me)
        Else
            NewForm.ShowDialog(Me)
        End If

    End Sub

    Private Sub MenuB3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuB3.Click, ToolB3.Click

        Dim NewForm As New FrmBA3
        If Users_Check(10) Then
            NewForm.Show(Me)
        Else
            NewForm.ShowDialog(Me)
        End If

    End Sub

    Private Sub MenuB4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToolB4.Click, MenuB4.Click

        Dim NewForm As New FrmBA4
        If Users_Check(10) Then
            NewForm.Show(Me)
        Else
            NewForm.ShowDialog(Me)
        End If

    End Sub

    Private Sub MenuB5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuB5.Click

        Dim NewForm As New FrmBA5
        If Users_Check(10) Then
            NewForm.Show(Me)
        Else
            NewForm.ShowDialog(Me)
        End If

    End Sub

    Private Sub MenuB6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuB6.Click

        Dim NewForm As New FrmBA6
        If Users_Check(10) Then
            NewForm.Show(Me)
        Else
            NewForm.ShowDialog(Me)
        End If

    End Sub

    ''' <summary>
    ''' Unlike the A and B handlers, this one has no Users_Check branch. The shared default instance
    ''' is always shown modally.
    ''' </summary>
    Private Sub MenuC1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuC1.Click

        FrmCN1.ShowDialog(Me)

    End Sub

    Private Sub MenuC2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuC2.Click

        FrmCN2.ShowDialog(Me)
        ' ShowDialog blocks, so Majeda and then UnMajeda run only after FrmCN2 has closed, in that
        ' order.
        Call Majeda()
        Call UnMajeda()

    End Sub

    Private Sub MenuC4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuC4.Click

        ' The C4 to C7 handlers each show a shared default instance modally, with no Users_Check
        ' branch.
        FrmCA4.ShowDialog(Me)

    End Sub

    Private Sub MenuC5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuC5.Click

        FrmCA5.ShowDialog(Me)

    End Sub

    Private Sub MenuC6_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuC6.Click

        FrmCA6.ShowDialog(Me)

    End Sub

    Private Sub MenuC7_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuC7.Click

        FrmCA7.ShowDialog(Me)

    End Sub

    ''' <summary>
    ''' Opens FrmEA1 from either the menu or the toolbar, modeless or modal according to
    ''' Users_Check(10).
    ''' </summary>
    Private Sub MenuS1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuS1.Click, ToolS1.Click

        Dim NewForm As New FrmEA1
        If Users_Check(10) Then
            NewForm.Show(Me)
        Else
            NewForm.ShowDialog(Me)
        End If

    End Sub

    Private Sub MenuS2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuS2.Click, ToolS2.Click

        Dim NewForm As New FrmEA2
        If Users_Check(10) Then
            NewForm.Show(Me)
        Else
            NewForm.ShowDialog(Me)
        End If

    End Sub

    Private Sub MenuS3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuS3.Click

        Dim NewForm As New FrmEA3
        If Users_Check(10) Then
            NewForm.Show(Me)
        Else
            NewForm.ShowDialog(Me)
        End If

    End Sub

    Private Sub MenuS4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuS4.Click

        Dim NewForm As New FrmEA4
        If Users_Check(10) Then
            NewForm.Show(Me)
        Else
            NewForm.ShowDialog(Me)
        End If

    End Sub

    Private Sub MenuS5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuS5.Click

        Dim NewForm As New FrmEA5
        If Users_Check(10) Then
            NewForm.Show(Me)
        Else
            NewForm.ShowDialog(Me)
        End If

    End Sub

    Private Sub MenuI1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuI1.Click

        Dim NewForm As New FrmIA1
        If Users_Check(10) Then
            NewForm.Show(Me)
        Else
            NewForm.ShowDialog(Me)
        End If

    End Sub

    Private Sub MenuI2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuI2.Click

        Dim NewForm As New FrmIA2
        If Users_Check(10) Then
            NewForm.Show(Me)
        Else
            NewForm.ShowDialog(Me)
        End If

    End Sub

    Private Sub MenuI3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuI3.Click, ToolI3.Click

        Dim NewForm As New FrmIA3
        If Users_Check(10) Then
            NewForm.Show(Me)
        Else
            NewForm.ShowDialog(Me)
        End If

    End Sub

    ''' <summary>
    ''' Q1 to Q3 are bound to both menu and toolbar, while Q4 and Q5 are menu-only. All follow the
    ''' Users_Check(10) choice of Show or ShowDialog.
    ''' </summary>
    Private Sub MenuQ1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuQ1.Click, ToolQ1.Click

        Dim NewForm As New FrmQA1
        If Users_Check(10) Then
            NewForm.Show(Me)
        Else
            NewForm.ShowDialog(Me)
        End If

    End Sub

    Private Sub MenuQ2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuQ2.Click, ToolQ2.Click

        Dim NewForm As New FrmQA2
        If Users_Check(10) Then
            NewForm.Show(Me)
        Else
            NewForm.ShowDialog(Me)
        End If

    End Sub

    Private Sub MenuQ3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuQ3.Click, ToolQ3.Click

        Dim NewForm As New FrmQA3
        If Users_Check(10) Then
            NewForm.Show(Me)
        Else
            NewForm.ShowDialog(Me)
        End If

    End Sub

    Private Sub MenuQ4_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuQ4.Click

        Dim NewForm As New FrmQA4
        If Users_Check(10) Then
            NewForm.Show(Me)
        Else
            NewForm.ShowDialog(Me)
        End If

    End Sub

    Private Sub MenuQ5_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuQ5.Click

        Dim NewForm As New FrmQA5
        If Users_Check(10) Then
            NewForm.Show(Me)
        Else
            NewForm.ShowDialog(Me)
        End If

    End Sub

    Private Sub MenuZ1_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuZ1.Click

        ' Shell starts the Windows calculator minimized with focus and returns at once without
        ' waiting for it to exit.
        Shell("Calc.exe", AppWinStyle.MinimizedFocus)

    End Sub

    Private Sub MenuZ2_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuZ2.Click

        ' Shows the default instance of FrmStr modally.
        FrmStr.ShowDialog(Me)

    End Sub

    Private Sub MenuZ3_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MenuZ3.Click

        FrmAbout.ShowDialog(Me)

    End Sub

    ''' <summary>
    ''' Double-clicking either the panel or its label opens FrmPanel, but only once a database is
    ''' loaded.
    ''' </summary>
    Private Sub Panel1_MouseDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Panel1.MouseDoubleClick, Label1.MouseDoubleClick

        If DataName = "" Then Exit Sub

        Dim NewForm As New FrmPanel
        NewForm.ShowDialog(Me)
        ' This is set only after the modal FrmPanel has closed.
        Panel_Open = True


    End Sub

    Private Sub Panel1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.MouseEnter

        ' Timer2 is paused while the pointer is over the panel and restarted when the pointer
        ' leaves.
        Timer2.Stop()

    End Sub

    Private Sub Panel1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Panel1.MouseLeave

        Timer2.Start()

    End Sub

    ''' <summary>
    ''' The label repeats the panel's stop and start. Moving onto the label raises the panel's leave
    ''' event, and this handler stops the timer again so it stays paused over the label too.
    ''' </summary>
    Private Sub Label1_MouseEnter(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.MouseEnter

        Timer2.Stop()

    End Sub

    Private Sub Label1_MouseLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles Label1.MouseLeave

        Timer2.Start()

    End Sub

End Class
