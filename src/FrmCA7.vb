Imports System.Data.SqlClient

''' <summary>
''' List of the special balances (ACC_Z.Ras), opened from MenuC7. New and edit open the card FrmCN7
''' through T_NumRec, New_Edit(4) and Is_Save(4), the way FrmCA6 opens FrmCN6. Accounts name their
''' special balance in ACC_A.KindR, so a balance in use cannot be deleted.
''' </summary>
Public Class FrmCA7
    ''' <summary>
    ''' Record number of the row last opened in FrmCN7. Open_Card sets it and Write_DG reads it back
    ''' after a saved edit.
    ''' </summary>
    Private Ni As Integer
    ''' <summary>
    ''' Backing table of DG. Flex_Ref reloads it and a delete removes rows from it directly, so a
    ''' blocked delete leaves its row in place.
    ''' </summary>
    Private DT As New DataTable
    ''' <summary>
    ''' Rewrites only the current grid row from ACC_Z after an edit, so the list keeps its position.
    ''' </summary>
    Private Sub Write_DG()
        ' If the balance no longer exists, the failed Item read is skipped and the cell keeps its
        ' old text. The reader is closed either way.
        On Error Resume Next
        If DatabaseType Then
            GSQLCmd.CommandText = "SELECT * FROM [ACC_Z] Where [Number] = " & Ni
            GDR = GSQLCmd.ExecuteReader
            GDR.Read()
            ' Only the visible Ras cell is rewritten, so the list is not put back into Ras order
            ' until a refresh.
            DG.Item(1, DG.CurrentRow.Index).Value = GDR.Item("Ras")
            GDR.Close()
        Else
            AccessCmd.CommandText = "SELECT * FROM [ACC_Z] Where [Number] = " & Ni
            AccessDR = AccessCmd.ExecuteReader
            AccessDR.Read()
            DG.Item(1, DG.CurrentRow.Index).Value = AccessDR.Item("Ras")
            AccessDR.Close()
        End If
    End Sub
    ''' <summary>
    ''' Rights 143-146 of "جدول الأرصدة الخاصة": 144 edit, 145 new, 146 delete.
    ''' </summary>
    Private Sub S_Enabled()
        On Error Resume Next
        ' New depends only on right 145, so an empty list still allows adding the first balance.
        P05.Enabled = Users_CheckL(145)
        ' Delete, edit, print and export need at least one row, so an empty grid disables them
        ' whatever the rights.
        If DG.RowCount > 0 Then
            P03.Enabled = Users_CheckL(146)
            P04.Enabled = Users_CheckL(144)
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
        ' DT is cleared first so that Load replaces the previous rows instead of appending to
        ' them.
        DT.Clear()
        ' Column 0 Number (hidden), 1 Ras.
        If DatabaseType Then
            GSQLCmd = New SqlCommand("SELECT [Number], [Ras] FROM ACC_Z Order By [Ras]", GSQLConnection)
            GDR = GSQLCmd.ExecuteReader()
            DT.Load(GDR)
            DG.DataSource = DT
            GDR.Close()
        Else
            AccessCmd = New OleDb.OleDbCommand("SELECT [Number], [Ras] FROM ACC_Z Order By [Ras]", AccessConnection)
            AccessDR = AccessCmd.ExecuteReader
            DT.Load(AccessDR)
            DG.DataSource = DT
            AccessDR.Close()
        End If
        S_Enabled()
        DG.Columns(1).HeaderText = "الرصيد الخاص"
        ' Column 0 is hidden but kept, because P03 and Open_Card take the record number from it.
        DG.Columns(0).Visible = False
        DG.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub DG_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DG.CellFormatting
        DG.DefaultCellStyle.BackColor = Color.Cyan
        DG.AlternatingRowsDefaultCellStyle.BackColor = Color.White
    End Sub
    Private Sub FrmCA7_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        ElseIf e.KeyCode = Keys.F5 Then
            Flex_Ref()
        End If
    End Sub
    Private Sub FrmCA7_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Flex_Ref()
    End Sub
    Private Sub FrmCA7_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        DT.Clear()
    End Sub
    Private Sub P01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P01.Click
        Me.Close()
    End Sub
    Private Sub P03_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P03.Click
        On Error Resume Next
        ' T_NumRec temporarily holds the MsgBox answer, where 6 is MsgBoxResult.Yes. When
        ' Users_Check(1) is False it is set to 6, so the delete runs without a question.
        If Users_Check(1) Then T_NumRec = MsgBox("هل أنت متأكد من الحذف ؟", MsgBoxStyle.YesNo + MsgBoxStyle.Critical, STitle) Else T_NumRec = 6
        If T_NumRec = 6 Then
            Me.Cursor = Cursors.WaitCursor
            Open_Net()
            ' Each selected row is checked and deleted on its own. A blocked row does not stop the
            ' loop over the rest.
            For Each dr As DataGridViewRow In DG.SelectedRows
                ' An account whose KindR names this balance blocks the delete.
                PassGo = True
                If DatabaseType Then
                    GSQLCmd.Parameters.Clear()
                    GSQLCmd.CommandText = "SELECT * FROM ACC_A Where [KindR] = @KindR"
                    ' Accounts are matched by the balance text in column 1, not by its number,
                    ' because KindR holds that text.
                    GSQLCmd.Parameters.AddWithValue("@KindR", DG.Item(1, dr.Index).Value)
                    GDR = GSQLCmd.ExecuteReader
                    GDR.Read()
                    ' HasRows depends only on the reader having found any row, so one matching
                    ' account is enough to block the delete.
                    If GDR.HasRows Then PassGo = False
                    GDR.Close()
                    ' The parameters are cleared again so the shared GSQLCmd does not carry @KindR
                    ' into later commands that only set CommandText.
                    GSQLCmd.Parameters.Clear()
                Else
                    AccessCmd.Parameters.Clear()
                    AccessCmd.CommandText = "SELECT * FROM ACC_A Where [KindR] = ?"
                    ' OleDb binds by position, so the name is ignored and this value fills the
                    ' single "?".
                    AccessCmd.Parameters.AddWithValue("@KindR", DG.Item(1, dr.Index).Value)
                    AccessDR = AccessCmd.ExecuteReader
                    AccessDR.Read()
                    If AccessDR.HasRows Then PassGo = False
                    AccessDR.Close()
                    AccessCmd.Parameters.Clear()
                End If
                If PassGo Then
                    Data_Delete("ACC_Z", " Where [Number] = " & Val(DG.Item(0, dr.Index).Value))
                    ' The bound row is deleted in the table (under Mono, grid RemoveAt leaves the table as it was).
                    CType(dr.DataBoundItem, DataRowView).Row.Delete()
                Else
                    ' One message is shown per blocked row, and that row stays in the grid and in
                    ' ACC_Z.
                    MsgBox("لا تستطيع حذف الرصيد الخاص لأنه مرتبط بجداول أخرى", MsgBoxStyle.Exclamation, STitle)
                End If
                Application.DoEvents()
            Next
            Me.Cursor = Cursors.Default
            ' If every row was deleted, this disables the row-dependent buttons.
            S_Enabled()
            Close_Net()
        End If
    End Sub
    ''' <summary>
    ''' Opens the current row in FrmCN7; the card saves only if the edit button is enabled.
    ''' </summary>
    Private Sub Open_Card()
        On Error Resume Next
        ' This also covers the double-click and Enter paths, which call Open_Card too.
        If DG.RowCount = 0 Then Exit Sub
        DG.Focus()
        ' The card receives the edit right as its save permission.
        New_Edit(4) = P04.Enabled
        Is_Save(4) = False
        ' Val of the hidden number cell gives the record to open. Ni keeps a copy because T_NumRec
        ' is shared with P03 and P05.
        T_NumRec = Val(DG.Item(0, DG.CurrentRow.Index).Value)
        Ni = T_NumRec
        FrmCN7.ShowDialog(Me)
        ' Only a saved edit refreshes the current row, so the grid position is kept.
        If Is_Save(4) Then Write_DG()
    End Sub
    Private Sub P04_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles P04.Click, DG.MouseDoubleClick
        Open_Card()
    End Sub
    Private Sub P05_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P05.Click
        On Error Resume Next
        ' Zero with New_Edit(4) True hands FrmCN7 a new record.
        T_NumRec = 0
        Is_Save(4) = False
        New_Edit(4) = True
        FrmCN7.ShowDialog(Me)
        ' A saved new balance triggers a full reload, since its number and place in the Ras order
        ' are only known from the database.
        If Is_Save(4) Then Flex_Ref()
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
            ' FileName is empty only when the dialog was cancelled. FilterIndex passes 1 for .xlsx
            ' or 2 for .xls.
            If .SaveFileDialog1.FileName <> "" Then Create_Excel_File(.SaveFileDialog1.FileName, DG, .SaveFileDialog1.FilterIndex)
            Me.Cursor = Cursors.Default
        End With
    End Sub
    Private Sub DG_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DG.KeyDown
        ' Enter is swallowed so the grid does not step to the next row before the card opens on
        ' the current one.
        If e.KeyCode = Keys.Enter And DG.RowCount > 0 Then
            e.SuppressKeyPress = True
            Open_Card()
        End If
    End Sub
End Class
