' Shows the rows of the ACC_W table in the grid DG and lets the user add, edit, delete, print and
' export them to Excel. Rows are read into the shared DataTable DT by Flex_Ref, using SqlClient
' when DatabaseType is true and OleDb otherwise. Adding or editing opens FrmCN6 modally after
' setting T_NumRec, New_Edit(3) and Is_Save(3). When FrmCN6 leaves Is_Save(3) true, the form
' reloads the grid after an add, or refreshes just the current row after an edit.
Imports System.Data.Sql
Imports System.Data.SqlClient

Public Class FrmCA6
    ''' <summary>
    ''' Ni holds the Number of the row sent to FrmCN6 for editing, so that Write_DG can read the
    ''' same record back afterwards.
    ''' </summary>
    Private Xi, Ni As Integer
    ''' <summary>
    ''' DT stays bound to DG between loads, and it is cleared rather than replaced on each reload.
    ''' </summary>
    Private DT As New DataTable
    ''' <summary>
    ''' Re-reads the single ACC_W record Ni and copies its fields into the current grid row, so an
    ''' edit shows without a full reload. It reuses the command object set up by Flex_Ref. Any error
    ''' leaves the row as it was.
    ''' </summary>
    Private Sub Write_DG()
        On Error Resume Next
        If DatabaseType Then
            GSQLCmd.CommandText = "SELECT * FROM [ACC_W] Where [Number] = " & Ni
            GDR = GSQLCmd.ExecuteReader
            GDR.Read()
            DG.Item(1, DG.CurrentRow.Index).Value = GDR.Item("City")
            DG.Item(2, DG.CurrentRow.Index).Value = GDR.Item("RCity")
            DG.Item(3, DG.CurrentRow.Index).Value = GDR.Item("Money")
            DG.Item(4, DG.CurrentRow.Index).Value = GDR.Item("RMoney")
            DG.Item(5, DG.CurrentRow.Index).Value = GDR.Item("SolM")
            GDR.Close()
        Else
            AccessCmd.CommandText = "SELECT * FROM [ACC_W] Where [Number] = " & Ni
            AccessDR = AccessCmd.ExecuteReader
            AccessDR.Read()
            DG.Item(1, DG.CurrentRow.Index).Value = AccessDR.Item("City")
            DG.Item(2, DG.CurrentRow.Index).Value = AccessDR.Item("RCity")
            DG.Item(3, DG.CurrentRow.Index).Value = AccessDR.Item("Money")
            DG.Item(4, DG.CurrentRow.Index).Value = AccessDR.Item("RMoney")
            DG.Item(5, DG.CurrentRow.Index).Value = AccessDR.Item("SolM")
            AccessDR.Close()
        End If
    End Sub
    ''' <summary>
    ''' Add depends only on permission. Delete and edit also need at least one row, and print and
    ''' export need only rows.
    ''' </summary>
    Private Sub S_Enabled()
        On Error Resume Next
        P05.Enabled = Users_CheckL(137)
        If DG.RowCount > 0 Then
            P03.Enabled = Users_CheckL(138)
            P04.Enabled = Users_CheckL(136)
            P06.Enabled = True
            P09.Enabled = True
        Else
            P03.Enabled = False
            P04.Enabled = False
            P06.Enabled = False
            P09.Enabled = False
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the grid from ACC_W sorted by City, then resets the button states and the column
    ''' layout.
    ''' </summary>
    Private Sub Flex_Ref()
        On Error Resume Next
        Me.Cursor = Cursors.WaitCursor
        DG.DataBindings.Clear()
        DG.DataMember = ""
        DG.ClearSelection()
        DG.DataSource = Nothing
        ' Clearing DT before Load stops the old rows from being merged with the new ones.
        DT.Clear()
        If DatabaseType Then
            GSQLCmd = New SqlCommand("SELECT [Number], [City], [RCity], [Money], [RMoney], [SolM] FROM ACC_W Order By [City]", GSQLConnection)
            GDR = GSQLCmd.ExecuteReader()
            DT.Load(GDR)
            DG.DataSource = DT
            GDR.Close()
        Else
            AccessCmd = New OleDb.OleDbCommand("SELECT [Number], [City], [RCity], [Money], [RMoney], [SolM] FROM ACC_W Order By [City]", AccessConnection)
            AccessDR = AccessCmd.ExecuteReader
            DT.Load(AccessDR)
            DG.DataSource = DT
            AccessDR.Close()
        End If
        ' Column settings come after the DataSource is set, because the grid's columns exist only
        ' once it is bound. The indices follow the SELECT order: 0 Number, 1 City, 2 RCity, 3
        ' Money, 4 RMoney, 5 SolM.
        S_Enabled()
        DG.Columns(1).HeaderText = "المدينة الوجهة"
        DG.Columns(2).HeaderText = "رمزها"
        DG.Columns(3).HeaderText = "إسم العملة"
        DG.Columns(4).HeaderText = "رمزها"
        DG.Columns(5).HeaderText = "سعر التعادل"
        ' Number is hidden but still read from column 0 for edits and deletes.
        DG.Columns(0).Visible = False
        DG.Columns(2).Width = 60
        DG.Columns(3).Width = 150
        DG.Columns(4).Width = 60
        DG.Columns(5).Width = 120
        DG.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub DG_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DG.CellFormatting
        DG.DefaultCellStyle.BackColor = Color.Cyan
        DG.AlternatingRowsDefaultCellStyle.BackColor = Color.White
    End Sub
    Private Sub FrmCA6_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        ElseIf e.KeyCode = Keys.F5 Then
            Flex_Ref()
        End If
    End Sub
    Private Sub FrmCA6_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Flex_Ref()
    End Sub
    Private Sub FrmCA6_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        DT.Clear()
    End Sub
    Private Sub P01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P01.Click
        Me.Close()
    End Sub
    Private Sub P03_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P03.Click
        On Error Resume Next
        ' If Users_Check(1) is false the question is skipped and T_NumRec is set to 6, the MsgBox
        ' value for Yes, so the delete goes ahead without asking.
        If Users_Check(1) Then T_NumRec = MsgBox("هل أنت متأكد من الحذف ؟", MsgBoxStyle.YesNo + MsgBoxStyle.Critical, STitle) Else T_NumRec = 6
        If T_NumRec = 6 Then
            Me.Cursor = Cursors.WaitCursor
            Open_Net()
            ' Each selected row is handled on its own, so some rows can be deleted while others
            ' are refused.
            For Each dr As DataGridViewRow In DG.SelectedRows
                PassGo = True
                If PassGo Then
                    If DatabaseType Then
                        GSQLCmd.Parameters.Clear()
                        ' A destination city still referenced in Ship_A blocks its deletion.
                        ' HasRows is true as soon as one matching row exists.
                        GSQLCmd.CommandText = "SELECT * FROM Ship_A Where [City] = @City"
                        GSQLCmd.Parameters.AddWithValue("@City", DG.Item(1, dr.Index).Value)
                        GDR = GSQLCmd.ExecuteReader
                        GDR.Read()
                        If GDR.HasRows Then PassGo = False
                        GDR.Close()
                        GSQLCmd.Parameters.Clear()
                    Else
                        AccessCmd.Parameters.Clear()
                        AccessCmd.CommandText = "SELECT * FROM Ship_A Where [City] = ?"
                        AccessCmd.Parameters.AddWithValue("@City", DG.Item(1, dr.Index).Value)
                        AccessDR = AccessCmd.ExecuteReader
                        AccessDR.Read()
                        If AccessDR.HasRows Then PassGo = False
                        AccessDR.Close()
                        AccessCmd.Parameters.Clear()
                    End If
                End If
                If PassGo Then
                    Data_Delete("ACC_W", " Where [Number] = " & DG.Item(0, dr.Index).Value)
                    ' Deleting the bound DataRow takes the row out of DT and the grid without a
                    ' reload.
                    CType(dr.DataBoundItem, DataRowView).Row.Delete()
                Else
                    MsgBox("لا تستطيع حذف المدينة الوجهة لأنها مرتبطة بجداول أخرى", MsgBoxStyle.Exclamation, STitle)
                End If
                ' Keeps the form responsive while many selected rows are processed.
                Application.DoEvents()
            Next
            Me.Cursor = Cursors.Default
            S_Enabled()
            Close_Net()
        End If
    End Sub
    ''' <summary>
    ''' Also handles a double-click on the grid. Edit mode for FrmCN6 follows P04.Enabled, so a user
    ''' who cannot edit opens the record with New_Edit(3) set to false.
    ''' </summary>
    Private Sub P04_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles P04.Click, DG.MouseDoubleClick
        On Error Resume Next
        If DG.RowCount = 0 Then Exit Sub
        DG.Focus()
        New_Edit(3) = P04.Enabled
        ' Is_Save(3) is reset first, so only a save made in this FrmCN6 session triggers the row
        ' refresh.
        Is_Save(3) = False
        T_NumRec = Val(DG.Item(0, DG.CurrentRow.Index).Value)
        Ni = T_NumRec
        FrmCN6.ShowDialog(Me)
        If Is_Save(3) Then Write_DG()
    End Sub
    Private Sub P05_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P05.Click
        On Error Resume Next
        ' T_NumRec = 0 tells FrmCN6 there is no existing record. A whole reload is needed because
        ' the new row's place in the City order is unknown.
        T_NumRec = 0
        Is_Save(3) = False
        New_Edit(3) = True
        FrmCN6.ShowDialog(Me)
        If Is_Save(3) Then Flex_Ref()
    End Sub
    Private Sub P06_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P06.Click
        ' Empty header and footer for the shared print routine.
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
            ' FileName is reset first so that a cancelled dialog leaves it empty and the export is
            ' skipped.
            .SaveFileDialog1.FileName = ""
            .SaveFileDialog1.Title = "Save As ..."
            .SaveFileDialog1.InitialDirectory = ""
            .SaveFileDialog1.ValidateNames = False
            .SaveFileDialog1.ShowDialog()
            Me.Cursor = Cursors.WaitCursor
            If .SaveFileDialog1.FileName <> "" Then
                ' FilterIndex is 1 for .xlsx and 2 for .xls, following the order of the Filter
                ' string.
                Create_Excel_File(.SaveFileDialog1.FileName, DG, .SaveFileDialog1.FilterIndex)
            End If
            Me.Cursor = Cursors.Default
        End With
    End Sub
    ''' <summary>
    ''' Enter on the grid opens the current row exactly as P04 does.
    ''' </summary>
    Private Sub DG_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DG.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Enter And DG.RowCount > 0 Then
            ' Stops the grid from also moving to the next row on Enter.
            e.SuppressKeyPress = True
            New_Edit(3) = P04.Enabled
            Is_Save(3) = False
            T_NumRec = Val(DG.Item(0, DG.CurrentRow.Index).Value)
            Ni = T_NumRec
            FrmCN6.ShowDialog(Me)
            If Is_Save(3) Then Write_DG()
        End If
    End Sub
End Class
