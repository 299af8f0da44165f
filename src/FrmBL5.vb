''' <summary>
''' Lists rows from the Items1_2 view, filtered by four text boxes, so the user can pick one, delete
''' selected rows from Items1 and Items2, or open FrmBN5 to edit or add a record. Picking with Enter
''' or double-click closes with OK, and P02 closes with Yes. The caller passes the starting filter
''' through the globals tCode and Type_Code. Load saves Users_Check(10) in Ek and clears it, and
''' FormClosing puts it back. Is_SP stops queries from running while Load fills the filter boxes.
''' The dialog for FrmBN5 gets its record through T_NumRec, New_Edit(8) and Is_Save(8).
''' </summary>
Public Class FrmBL5
    Private Ek As Boolean
    ''' <summary>
    ''' One table is reused by every refresh and is cleared before each reload.
    ''' </summary>
    Private DT As New DataTable

    ''' <summary>
    ''' P05 depends only on Users_CheckL(73). P02 to P04 need at least one row, and P03 and P04 are
    ''' also limited by Users_CheckL(74) and (72).
    ''' </summary>
    Private Sub S_Enabled()
        On Error Resume Next
        P05.Enabled = Users_CheckL(73)
        If DG.RowCount > 0 Then
            P02.Enabled = True
            P03.Enabled = Users_CheckL(74)
            P04.Enabled = Users_CheckL(72)
        Else
            P02.Enabled = False
            P03.Enabled = False
            P04.Enabled = False
        End If
    End Sub

    Private Sub Flex_Ref()
        On Error Resume Next
        ' Is_SP is False while Load sets the filter boxes, so their TextChanged events do not
        ' query until Load turns it on and refreshes once.
        If Is_SP = False Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        ' The grid is detached from DT before DT.Clear, so the grid is not bound to a table while
        ' it is being emptied.
        DG.DataBindings.Clear()
        DG.DataMember = ""
        DG.ClearSelection()
        DG.DataSource = Nothing
        DT.Clear()

        If DatabaseType = True Then
            GSQLCmd = New SqlClient.SqlCommand("SELECT [Number], [Num], [Code], [Desc], [Price], [Code2], [Type], [Item], [Price2]" & _
                                               " FROM Items1_2" & _
                                               " Where [Desc] Like @Desc And [Item] Like @Item And [Code2] Like @Code2" & _
                                               " And [Type] Like @Type Order By [Code], [Desc], [Item]", GSQLConnection)
            ' Each filter is wrapped in %, so an empty box matches any text and "ab" becomes
            ' "%ab%", a match anywhere in the column.
            GSQLCmd.Parameters.AddWithValue("@Desc", "%" & Desc.Text & "%")
            GSQLCmd.Parameters.AddWithValue("@Item", "%" & Item.Text & "%")
            GSQLCmd.Parameters.AddWithValue("@Code2", "%" & SCode.Text & "%")
            GSQLCmd.Parameters.AddWithValue("@Type", "%" & SType.Text & "%")
            GDR = GSQLCmd.ExecuteReader
            DT.Load(GDR)
            DG.DataSource = DT
            GDR.Close()
            S_Enabled()
        Else
            ' OleDb binds "?" placeholders by position, so the parameters must be added in the
            ' Where order Desc, Item, Code2, Type, whatever their names.
            AccessCmd = New OleDb.OleDbCommand("SELECT [Number], [Num], [Code], [Desc], [Price], [Code2], [Type], [Item], [Price2]" & _
                                               " FROM Items1_2" & _
                                               " Where [Desc] Like ? And [Item] Like ? And [Code2] Like ?" & _
                                               " And [Type] Like ? Order By [Code], [Desc], [Item]", AccessConnection)
            AccessCmd.Parameters.AddWithValue("@Desc", "%" & Desc.Text & "%")
            AccessCmd.Parameters.AddWithValue("@Item", "%" & Item.Text & "%")
            AccessCmd.Parameters.AddWithValue("@Code2", "%" & SCode.Text & "%")
            AccessCmd.Parameters.AddWithValue("@Type", "%" & SType.Text & "%")
            AccessDR = AccessCmd.ExecuteReader
            DT.Load(AccessDR)
            DG.DataSource = DT
            AccessDR.Close()
            S_Enabled()
        End If

        ' Column indexes follow the SELECT order. Number and Num (0, 1) are hidden, and Desc (3)
        ' fills the leftover width.
        DG.Columns(2).HeaderText = "البند الرئيسي"
        DG.Columns(3).HeaderText = "نوع البضاعة"
        DG.Columns(4).HeaderText = "السعر بالدولار"
        DG.Columns(5).HeaderText = "البند الفرعي"
        DG.Columns(6).HeaderText = "رمز الصنف"
        DG.Columns(7).HeaderText = "الصنف التجاري"
        DG.Columns(8).HeaderText = "السعر بالدولار"
        DG.Columns(0).Visible = False
        DG.Columns(1).Visible = False
        DG.Columns(2).Width = 80
        DG.Columns(4).Width = 60
        DG.Columns(5).Width = 80
        DG.Columns(6).Width = 50
        DG.Columns(7).Width = 180
        DG.Columns(8).Width = 60
        DG.Columns(3).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        If DG.RowCount > 0 Then
            TQty.Text = "عدد الأصناف : " & DG.Rows.Count
        Else
            TQty.Text = "عدد الأصناف : 0"
        End If
        ' The count label takes one third of SubTotal's width.
        TQty.Width = SubTotal.Width / 3

        Me.Cursor = Cursors.Default
    End Sub

    Private Sub DG_CellFormatting( _
    ByVal sender As Object, _
    ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs _
) Handles DG.CellFormatting
        DG.DefaultCellStyle.BackColor = Color.Cyan
        DG.AlternatingRowsDefaultCellStyle.BackColor = Color.White
    End Sub

    Private Sub FrmBL5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
        ElseIf e.KeyCode = Keys.F5 Then
            Call Flex_Ref()
        End If
    End Sub

    Private Sub FrmBL5_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.Load
        Is_SP = False
        ' Users_Check(10) stays False while this form is open and is restored from Ek on closing.
        Ek = Users_Check(10)
        Users_Check(10) = False
        ' When Type_Code is 3, tCode becomes the Item filter, and otherwise the Desc filter.
        If Type_Code = 3 Then Item.Text = tCode
        If Type_Code <> 3 Then Desc.Text = tCode
        Is_SP = True
        Call Flex_Ref()
    End Sub

    Private Sub FrmBL5_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Users_Check(10) = Ek
    End Sub

    Private Sub P01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P01.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub P02_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P02.Click
        If DG.RowCount > 0 Then
            Me.DialogResult = Windows.Forms.DialogResult.Yes
            DG.Focus()
            Me.Close()
        End If
    End Sub

    Private Sub P03_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles P03.Click
        On Error Resume Next
        ' A confirmation is asked only when Users_Check(1) is True. Otherwise deletion goes ahead
        ' without a prompt.
        If Users_Check(1) = True Then
            T_NumRec = MsgBox("هل أنت متأكد من الحذف ؟", MsgBoxStyle.Critical + MsgBoxStyle.YesNo, STitle)
        Else
            T_NumRec = vbYes
        End If
        If T_NumRec = vbYes Then
            Me.Cursor = Cursors.WaitCursor
            Call Open_Net()
            Dim DGRow As DataGridViewRow
            ' For each selected row, the Number in column 0 is put into the Where text for both
            ' Items1 and Items2, and then the grid row is removed. Flex_Ref reloads the list
            ' afterwards.
            For Each DGRow In DG.SelectedRows
                Call Data_Delete("Items1", " Where [Number] = " & DG.Item(0, DGRow.Index).Value)
                Call Data_Delete("Items2", " Where [Number] = " & DG.Item(0, DGRow.Index).Value)
                DG.Rows.RemoveAt(DGRow.Index)
                Application.DoEvents()
            Next
            Me.Cursor = Cursors.Default
            Call Close_Net()
            Call Flex_Ref()
        End If
    End Sub

    Private Sub P04_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles P04.Click
        On Error Resume Next
        Dim F As New FrmBN5
        DG.Focus()
        ' T_NumRec carries the current row's Number to FrmBN5, and Val gives 0 for a non-numeric
        ' value. Is_Save(8) is reset before the dialog opens.
        New_Edit(8) = P04.Enabled
        T_NumRec = Val(DG.Item(0, DG.CurrentRow.Index).Value)
        Is_Save(8) = False
        F.ShowDialog(Me)
    End Sub

    Private Sub P05_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles P05.Click
        On Error Resume Next
        Dim F As New FrmBN5
        ' A T_NumRec of 0 together with New_Edit(8) True asks FrmBN5 for a new record.
        New_Edit(8) = True
        T_NumRec = 0
        Is_Save(8) = False
        F.ShowDialog(Me)
    End Sub

    Private Sub P06_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles P06.Click
        Call Flex_Ref()
    End Sub

    ''' <summary>
    ''' One handler serves all four filter boxes, so every keystroke reruns the query.
    ''' </summary>
    Private Sub Desc_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Desc.TextChanged, Item.TextChanged, SType.TextChanged, SCode.TextChanged
        Call Flex_Ref()
    End Sub

    Private Sub DG_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DG.KeyDown
        If e.KeyCode = Keys.Enter And DG.RowCount > 0 Then
            ' The Enter key is suppressed so the grid does not handle it before the form closes
            ' with OK.
            e.SuppressKeyPress = True
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub

    Private Sub DG_MouseDoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DG.MouseDoubleClick
        If DG.RowCount > 0 Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub
End Class
