''' <summary>
''' Import of lines from a spreadsheet file (CmdXls of FrmQN1, FrmQN2 and FrmBN2): the chosen
''' sheet is read into DG by MdlExcel.Reading_Excel_File (first row = headers). "Yes" closes with
''' DialogResult.Yes and the caller copies DG's columns, in order, onto its visible grid columns.
''' </summary>
Public Class FrmExcel

    Private Sub CmdEdit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdEdit.Click
        FrmMain.OpenFileDialog1.Filter = "Excel Workbook (*.xlsx;*.xls) | *.xlsx;*.xls"
        FrmMain.OpenFileDialog1.FileName = "" : FrmMain.OpenFileDialog1.Title = "Open ..." : FrmMain.OpenFileDialog1.InitialDirectory = ""
        If FrmMain.OpenFileDialog1.ShowDialog(Me) = Windows.Forms.DialogResult.OK Then FileName.Text = FrmMain.OpenFileDialog1.FileName
    End Sub

    Private Sub CmdRead_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdRead.Click
        If FileName.Text.Trim = "" Or Not IO.File.Exists(FileName.Text) Then
            MsgBox("! حدد ملف الإكسل أولاً", MsgBoxStyle.Exclamation, STitle)
            Exit Sub
        End If
        Me.Cursor = Cursors.WaitCursor
        DG.Rows.Clear() : DG.Columns.Clear()
        Reading_Excel_File(FileName.Text, Sheet.Text, DG)
        CmdYes.Enabled = (DG.RowCount > 0)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub CmdYes_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdYes.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Yes
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
