''' <summary>
''' Lets the user back up the database to a .BAK file or restore it from one, using the save and
''' open dialogs that belong to FrmMain. Both handlers choose the dialog filter from DatabaseType,
''' then hand the chosen path to Database_BackUp or Database_Restore. The connection string is read
''' when the form loads, before either button can be used. After a SQL Server restore, the handler
''' closes both connections and ends the whole program; otherwise only this form closes.
''' </summary>
Public Class FrmImp1

    Private Sub FrmImp1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Read_SrvrConnectionString()
        Label1.Text = "Select Backup or Restore Button ..."
    End Sub

    Private Sub CmdCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Me.Close()
    End Sub

    Private Sub CmdBackup_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdBackup.Click
        Dim CancelSave As Boolean = False
        ' Clearing the shared dialog's file name keeps a path from an earlier use out of the
        ' dialog.
        FrmMain.SaveFileDialog1.FileName = ""
        ' True selects the SQL Server label and False the Access label; both filters accept only
        ' .BAK files.
        If DatabaseType = True Then
            FrmMain.SaveFileDialog1.Filter = "SQL Server Database Backup Files (*.BAK) | *.BAK"
        Else
            FrmMain.SaveFileDialog1.Filter = "Database Access Backup Files (*.BAK) | *.BAK"
        End If
        If FrmMain.SaveFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Me.Cursor = Cursors.WaitCursor
            ' Any file already at the chosen path is deleted before Database_BackUp runs.
            If System.IO.File.Exists(FrmMain.SaveFileDialog1.FileName) Then
                System.IO.File.Delete(FrmMain.SaveFileDialog1.FileName)
            End If
            Label1.Text = "Database Backup ..."
            ' Repaints at once so the status text shows before the blocking call starts.
            Me.Update()
            ' This call runs on the UI thread, so the cursor and label reset only after it
            ' returns.
            Call Database_BackUp(FrmMain.SaveFileDialog1.FileName)
            Me.Cursor = Cursors.Default
            Label1.Text = "Select Backup or Restore Button ..."
            If CancelSave = False Then
                MessageBox.Show("تمت عملية إنشاء النسخة الإحتياطية بنجاح", STitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                Me.Close()
            End If
        End If
    End Sub

    Private Sub CmdRestore_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdRestore.Click
        Dim CancelSave As Boolean = False
        FrmMain.OpenFileDialog1.FileName = ""
        If DatabaseType = True Then
            FrmMain.OpenFileDialog1.Filter = "SQL Server Database Backup Files (*.BAK) | *.BAK"
        Else
            FrmMain.OpenFileDialog1.Filter = "Database Access Backup Files (*.BAK) | *.BAK"
        End If
        If FrmMain.OpenFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then
            Me.Cursor = Cursors.WaitCursor
            Label1.Text = "Database Restore ..."
            Me.Update()
            Call Database_Restore(FrmMain.OpenFileDialog1.FileName)
            Me.Cursor = Cursors.Default
            Label1.Text = "Select Backup or Restore Button ..."
            If CancelSave = False Then
                MessageBox.Show("تمت عملية استعادة النسخة الإحتياطية بنجاح", STitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If
            ' For SQL Server, both connections are closed and End stops the application, so the
            ' user must reopen it. For Access, only this form closes.
            If CancelSave = False And DatabaseType = True Then
                MessageBox.Show("سيتم إغلاق البرنامج بسبب قطع الإتصال مع قاعدة البيانات ، قم بإعادة فتح البرنامج من جديد", STitle, MessageBoxButtons.OK, MessageBoxIcon.Information)
                GSQLConnection.Close()
                AccessConnection.Close()
                End
            Else
                If CancelSave = False And DatabaseType = False Then
                    Me.Close()
                End If
            End If
        End If
    End Sub

End Class
