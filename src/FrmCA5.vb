Imports System.Data.SqlClient

''' <summary>
''' List of the special abbreviations (ACC_X.Note), opened from MenuC5. New and edit open the card
''' FrmCN5 through T_NumRec, New_Edit(6) and Is_Save(6), the way FrmCA6 opens FrmCN6. The notes are
''' only copied as text into vouchers (Read_Text), so nothing blocks a delete.
''' </summary>
Public Class FrmCA5
    ''' <summary>
    ''' Record number of the row last opened in FrmCN5. Open_Card sets it and Write_DG reads it
    ''' back, so it only means something for the edit just made.
    ''' </summary>
    Private Ni As Integer
    ''' <summary>
    ''' Backing table of DG, reused on every refresh. Flex_Ref reloads it, and a delete marks its
    ''' rows deleted, so the grid drops them without a reload.
    ''' </summary>
    Private DT As New DataTable
    ''' <summary>
    ''' Rewrites only the current grid row from ACC_X after an edit, so the list keeps its position.
    ''' </summary>
    Private Sub Write_DG()
        ' If the record has gone, Read finds nothing and the Item read fails and is skipped. The
        ' cell then keeps its old text, and the reader is still closed.
        On Error Resume Next
        ' DatabaseType True selects the SQL Server objects (GSQLCmd, GDR) and False selects the
        ' OleDb ones. Both branches run the same query.
        If DatabaseType Then
            GSQLCmd.CommandText = "SELECT * FROM [ACC_X] Where [Number] = " & Ni
            GDR = GSQLCmd.ExecuteReader
            GDR.Read()
            ' Only the text of the visible Note cell changes, so the list is not re-sorted by Note
            ' until F5 or P07.
            DG.Item(1, DG.CurrentRow.Index).Value = GDR.Item("Note")
            GDR.Close()
        Else
            AccessCmd.CommandText = "SELECT * FROM [ACC_X] Where [Number] = " & Ni
            AccessDR = AccessCmd.ExecuteReader
            AccessDR.Read()
            DG.Item(1, DG.CurrentRow.Index).Value = AccessDR.Item("Note")
            AccessDR.Close()
        End If
    End Sub
    ''' <summary>
    ''' Rights 147-150 of "جدول الإختصارات الخاصة": 148 edit, 149 new, 150 delete.
    ''' </summary>
    Private Sub S_Enabled()
        On Error Resume Next
        ' The new-record right does not depend on the row count, so an empty list can still get
        ' its first note.
        P05.Enabled = Users_CheckL(149)
        ' Delete, edit, print and export all need at least one row, so an empty grid disables them
        ' whatever the rights.
        If DG.RowCount > 0 Then
            P03.Enabled = Users_CheckL(150)
            P04.Enabled = Users_CheckL(148)
            P06.Enabled = True
            P09.Enabled = True
        Else
            P03.Enabled = False
            P04.Enabled = False
            P06.Enabled = False
            P09.Enabled = False
        End If
    End Sub
    Private Sub Flex_Ref()
        On Error Resume Next
        Me.Cursor = Cursors.WaitCursor
        DG.DataBindings.Clear()
        DG.DataMember = ""
        DG.ClearSelection()
        DG.DataSource = Nothing
        ' DT is cleared before Load so the fresh rows replace the old ones instead of being
        ' appended to them.
        DT.Clear()
        ' Column 0 Number (hidden), 1 Note.
        If DatabaseType Then
            GSQLCmd = New SqlCommand("SELECT [Number], [Note] FROM ACC_X Order By [Note]", GSQLConnection)
            GDR = GSQLCmd.ExecuteReader()
            DT.Load(GDR)
            DG.DataSource = DT
            GDR.Close()
        Else
            AccessCmd = New OleDb.OleDbCommand("SELECT [Number], [Note] FROM ACC_X Order By [Note]", AccessConnection)
            AccessDR = AccessCmd.ExecuteReader
            DT.Load(AccessDR)
            DG.DataSource = DT
            AccessDR.Close()
        End If
        ' Runs after the load so the buttons follow the new row count.
        S_Enabled()
        DG.Columns(1).HeaderText = "الاختصار الخاص"
        ' Column 0 stays in the grid, only hidden, because P03 and Open_Card read the record
        ' number from DG.Item(0, ...).
        DG.Columns(0).Visible = False
        DG.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub DG_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DG.CellFormatting
        DG.DefaultCellStyle.BackColor = Color.Cyan
        DG.AlternatingRowsDefaultCellStyle.BackColor = Color.White
    End Sub
    Private Sub FrmCA5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        ElseIf e.KeyCode = Keys.F5 Then
            ' F5 reloads the whole list, like P07.
            Flex_Ref()
        End If
    End Sub
    Private Sub FrmCA5_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Flex_Ref()
    End Sub
    Private Sub FrmCA5_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        DT.Clear()
    End Sub
    Private Sub P01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P01.Click
        Me.Close()
    End Sub
    Private Sub P03_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P03.Click
        On Error Resume Next
        ' 6 is the value of MsgBoxResult.Yes, and here T_NumRec holds the answer. When
        ' Users_Check(1) is False it is set to 6 directly, so the delete goes ahead without
        ' asking.
        If Users_Check(1) Then T_NumRec = MsgBox("هل أنت متأكد من الحذف ؟", MsgBoxStyle.YesNo + MsgBoxStyle.Critical, STitle) Else T_NumRec = 6
        If T_NumRec = 6 Then
            Me.Cursor = Cursors.WaitCursor
            Open_Net()
            ' Every selected row is deleted, not only the current one. The number in hidden column
            ' 0 picks the record, and Val turns an empty cell into 0.
            For Each dr As DataGridViewRow In DG.SelectedRows
                Data_Delete("ACC_X", " Where [Number] = " & Val(DG.Item(0, dr.Index).Value))
                ' The bound row is deleted in the table (under Mono, grid RemoveAt leaves the table as it was).
                CType(dr.DataBoundItem, DataRowView).Row.Delete()
                Application.DoEvents()
            Next
            Me.Cursor = Cursors.Default
            ' After the last row is deleted this disables delete, edit, print and export.
            S_Enabled()
            Close_Net()
        End If
    End Sub
    ''' <summary>
    ''' Opens the current row in FrmCN5; the card saves only if the edit button is enabled.
    ''' </summary>
    Private Sub Open_Card()
        On Error Resume Next
        ' This guards the double-click and Enter paths as well as P04, since all of them end here.
        If DG.RowCount = 0 Then Exit Sub
        DG.Focus()
        New_Edit(6) = P04.Enabled
        Is_Save(6) = False
        ' Ni keeps its own copy for Write_DG, because T_NumRec is the shared hand-off value that
        ' P03 and P05 also overwrite.
        T_NumRec = Val(DG.Item(0, DG.CurrentRow.Index).Value)
        Ni = T_NumRec
        FrmCN5.ShowDialog(Me)
        ' Only a saved edit touches the grid, and only in the current row, so the position and
        ' selection stay.
        If Is_Save(6) Then Write_DG()
    End Sub
    Private Sub P04_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles P04.Click, DG.MouseDoubleClick
        Open_Card()
    End Sub
    Private Sub P05_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P05.Click
        On Error Resume Next
        ' A zero record number together with New_Edit(6) True is the new-record hand-off to
        ' FrmCN5.
        T_NumRec = 0
        Is_Save(6) = False
        New_Edit(6) = True
        FrmCN5.ShowDialog(Me)
        ' A new note needs a full reload, because its number and its place in the Note order are
        ' not known here.
        If Is_Save(6) Then Flex_Ref()
    End Sub
    Private Sub P06_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P06.Click
        Header = ""
        Footer = ""
        Print_DataGridView(DG)
    End Sub
    Private Sub P07_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P07.Click
        Flex_Ref()
    End Sub
    Private Sub P09_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P09.Click
        With FrmMain
            .SaveFileDialog1.Filter = "Excel 2007 Workbook (*.xlsx) | *.xlsx|Excel 97-2003 Workbook (*.xls) | *.xls"
            .SaveFileDialog1.FileName = ""
            .SaveFileDialog1.Title = "Save As ..."
            .SaveFileDialog1.InitialDirectory = ""
            .SaveFileDialog1.ValidateNames = False
            .SaveFileDialog1.ShowDialog()
            Me.Cursor = Cursors.WaitCursor
            ' FileName was reset to "" before the dialog, so an empty name means it was cancelled.
            ' FilterIndex 1 or 2 passes the chosen format to Create_Excel_File.
            If .SaveFileDialog1.FileName <> "" Then Create_Excel_File(.SaveFileDialog1.FileName, DG, .SaveFileDialog1.FilterIndex)
            Me.Cursor = Cursors.Default
        End With
    End Sub
    Private Sub DG_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DG.KeyDown
        ' SuppressKeyPress stops the grid moving to the next row on Enter, so the card opens on
        ' the row the user was on.
        If e.KeyCode = Keys.Enter And DG.RowCount > 0 Then
            e.SuppressKeyPress = True
            Open_Card()
        End If
    End Sub
End Class
