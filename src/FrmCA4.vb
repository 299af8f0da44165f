Imports System.Data.SqlClient

''' <summary>
''' Currency list (ACC_Y), opened from MenuC4. There is no currency card, so the grid itself is
''' edited: P05 adds a row, P04 saves the added and changed rows, P03 deletes. A currency named by an
''' account (ACC_A.Money) or by the settings (Constants.Money, Money1-3) cannot be deleted or
''' renamed, because those rows find their rate by the currency name.
''' </summary>
Public Class FrmCA4
    ''' <summary>
    ''' Holds the loaded ACC_Y rows and stays bound to DG. Its row states (Added, Modified, Deleted)
    ''' decide what P04 writes, what P03 removes and whether closing asks to save.
    ''' </summary>
    Private DT As New DataTable
    ''' <summary>
    ''' Rights 139-142 of "جدول العملات": 140 edit, 141 new, 142 delete.
    ''' </summary>
    Private Sub S_Enabled()
        On Error Resume Next
        ' P04 only needs one of the two rights, because a save can hold only new rows, only edited
        ' rows, or both.
        P05.Enabled = Users_CheckL(141)
        P04.Enabled = Users_CheckL(140) Or Users_CheckL(141)
        ' P03, print (P06) and Excel export (P09) are switched on only while the grid shows at
        ' least one row.
        If DG.RowCount > 0 Then
            P03.Enabled = Users_CheckL(142)
            P06.Enabled = True
            P09.Enabled = True
        Else
            P03.Enabled = False
            P06.Enabled = False
            P09.Enabled = False
        End If
    End Sub
    Private Sub Flex_Ref()
        On Error Resume Next
        Me.Cursor = Cursors.WaitCursor
        ' The grid is unbound before DT is emptied, and rebound after the reload.
        DG.DataBindings.Clear()
        DG.DataMember = ""
        DG.ClearSelection()
        DG.DataSource = Nothing
        ' Clearing DT throws away any unsaved edits. F5 and P07 reload through here without asking
        ' first.
        DT.Clear()
        ' Column 0 Number (hidden), 1 Money, 2 RMoney, 3 PMoney, 4 SolM, 5 SolN, 6 SolO.
        If DatabaseType Then
            GSQLCmd = New SqlCommand("SELECT [Number], [Money], [RMoney], [PMoney], [SolM], [SolN], [SolO] FROM ACC_Y Order By [Number]", GSQLConnection)
            GDR = GSQLCmd.ExecuteReader()
            DT.Load(GDR)
            GDR.Close()
        Else
            AccessCmd = New OleDb.OleDbCommand("SELECT [Number], [Money], [RMoney], [PMoney], [SolM], [SolN], [SolO] FROM ACC_Y Order By [Number]", AccessConnection)
            AccessDR = AccessCmd.ExecuteReader
            DT.Load(AccessDR)
            AccessDR.Close()
        End If
        ' Rows added in the grid have no Number until they are saved.
        For Each C As DataColumn In DT.Columns
            C.AllowDBNull = True
            C.ReadOnly = False
        Next
        ' Columns are bound in SELECT order, so the header and visibility lines below depend on
        ' that order.
        DG.DataSource = DT
        S_Enabled()
        DG.Columns(1).HeaderText = "إسم العملة"
        DG.Columns(2).HeaderText = "رمزها"
        DG.Columns(3).HeaderText = "إسم الجزء"
        DG.Columns(4).HeaderText = "سعر التعادل"
        DG.Columns(5).HeaderText = "سعر التعادل 2"
        DG.Columns(6).HeaderText = "أجزاء الوحدة"
        DG.Columns(0).Visible = False
        DG.Columns(1).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' True when an account or a user's settings name this currency.
    ''' </summary>
    Private Function In_Use(ByVal M As String) As Boolean
        ' The result starts False and is set True only when a query returns a row. Both queries
        ' always run, even after the first one finds a match.
        On Error Resume Next
        For Each Q As String In New String() {"SELECT [Number] FROM ACC_A Where [Money] = @M", _
                "SELECT [Number] FROM Constants Where [Money] = @M Or [Money1] = @M Or [Money2] = @M Or [Money3] = @M"}
            If DatabaseType Then
                GSQLCmd = New SqlCommand(Q, GSQLConnection)
                GSQLCmd.Parameters.AddWithValue("@M", M)
                GDR = GSQLCmd.ExecuteReader
                GDR.Read()
                If GDR.HasRows Then In_Use = True
                GDR.Close()
                GSQLCmd.Parameters.Clear()
            Else
                ' Each @M becomes ?, and the loop adds one value per @ in the query. The account
                ' query splits into 2 parts, giving 1 value. The Constants query splits into 5
                ' parts, giving 4 values.
                AccessCmd = New OleDb.OleDbCommand(Q.Replace("@M", "?"), AccessConnection)
                ' Jet binds by position: one value for each ?.
                For I As Integer = 1 To Q.Split("@"c).Length - 1
                    AccessCmd.Parameters.AddWithValue("@M", M)
                Next
                AccessDR = AccessCmd.ExecuteReader
                AccessDR.Read()
                If AccessDR.HasRows Then In_Use = True
                AccessDR.Close()
                AccessCmd.Parameters.Clear()
            End If
        Next
    End Function
    ''' <summary>
    ''' Writes one grid row into the ACC_Y row numbered N.
    ''' </summary>
    Private Sub Save_Row(ByVal R As DataRow, ByVal N As Long)
        ' V and P are parallel arrays: V(I) is bound to P(I). Both loops run from 0 to 8, so a new
        ' column must be added to V, P and S together. Val turns empty or non-numeric text into 0.
        ' CInt rounds the parts count, so "2.7" is stored as 3.
        Dim V() As Object = {R("Money").ToString.Trim, R("RMoney").ToString, R("PMoney").ToString, Val(R("SolM").ToString), _
            Val(R("SolN").ToString), CInt(Val(R("SolO").ToString)), Users_UserName, Now.Date, N}
        Dim P() As String = {"@Money", "@RMoney", "@PMoney", "@SolM", "@SolN", "@SolO", "@UserName", "@LastDate", "@Number"}
        Dim S As String = "UPDATE [ACC_Y] SET [Money] = @Money, [RMoney] = @RMoney, [PMoney] = @PMoney, [SolM] = @SolM, [SolN] = @SolN, [SolO] = @SolO, [UserName] = @UserName, [LastDate] = @LastDate Where [Number] = @Number"
        If DatabaseType Then
            GSQLCmd = New SqlCommand(S, GSQLConnection)
            For I As Integer = 0 To 8
                GSQLCmd.Parameters.AddWithValue(P(I), V(I))
            Next
            ' If no ACC_Y row has Number N, the UPDATE changes nothing and no error is raised.
            GSQLCmd.ExecuteNonQuery()
            GSQLCmd.Parameters.Clear()
        Else
            ' Jet binds by position, in the order of P.
            AccessCmd = New OleDb.OleDbCommand(System.Text.RegularExpressions.Regex.Replace(S, "@\w+", "?"), AccessConnection)
            For I As Integer = 0 To 8
                AccessCmd.Parameters.AddWithValue(P(I), V(I))
            Next
            AccessCmd.ExecuteNonQuery()
            AccessCmd.Parameters.Clear()
        End If
    End Sub
    ''' <summary>
    ''' Both styles are reset on every cell-formatting event, which gives alternating cyan and white
    ''' rows.
    ''' </summary>
    Private Sub DG_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DG.CellFormatting
        DG.DefaultCellStyle.BackColor = Color.Cyan
        DG.AlternatingRowsDefaultCellStyle.BackColor = Color.White
    End Sub
    ''' <summary>
    ''' Saved rows need the edit right, rows added in this session the new right.
    ''' </summary>
    Private Sub DG_CellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles DG.CellBeginEdit
        ' The row state picks the right to check. A saved row that has already been edited is
        ' still Modified, so it still needs right 140.
        If CType(DG.Rows(e.RowIndex).DataBoundItem, DataRowView).Row.RowState = DataRowState.Added Then
            e.Cancel = Not Users_CheckL(141)
        Else
            e.Cancel = Not Users_CheckL(140)
        End If
    End Sub
    Private Sub DG_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DG.DataError
        ' This one message is shown for every grid data error, such as a typed value that does not
        ' fit its column's type.
        MsgBox("! أدخل رقماً صحيحاً", MsgBoxStyle.Exclamation, STitle)
        e.Cancel = True
    End Sub
    Private Sub FrmCA4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' Escape does not close the list while a cell is being edited. F5 reloads without the save
        ' prompt that closing gives.
        If e.KeyCode = Keys.Escape And Not DG.IsCurrentCellInEditMode Then
            Me.Close()
        ElseIf e.KeyCode = Keys.F5 Then
            Flex_Ref()
        End If
    End Sub
    Private Sub FrmCA4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Flex_Ref()
    End Sub
    Private Sub FrmCA4_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Commits the cell being typed into, so GetChanges below sees it.
        DG.EndEdit()
        ' Asks only when saving is allowed, Users_Check(3) is true and changes are pending.
        ' Otherwise closing drops the changes without asking.
        If P04.Enabled And Users_Check(3) And DT.GetChanges() IsNot Nothing Then
            Dim awal As Integer = MsgBox("هل تريد الحفظ فبل إغلاق القائمة ؟", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton1, STitle)
            If awal = MsgBoxResult.Cancel Then e.Cancel = True : Exit Sub
            If awal = MsgBoxResult.Yes Then
                ' After a successful save, P04 reloads DT, so GetChanges returns Nothing and the
                ' form closes.
                P04_Click(P04, EventArgs.Empty)
                ' A refused row keeps the list open.
                If DT.GetChanges() IsNot Nothing Then e.Cancel = True : Exit Sub
            End If
        End If
        DT.Clear()
    End Sub
    Private Sub P01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P01.Click
        Me.Close()
    End Sub
    Private Sub P03_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P03.Click
        On Error Resume Next
        Dim R As DataRow
        ' 6 is MsgBoxResult.Yes. When Users_Check(1) is false, no question is asked and the delete
        ' goes ahead.
        If Users_Check(1) Then T_NumRec = MsgBox("هل أنت متأكد من الحذف ؟", MsgBoxStyle.YesNo + MsgBoxStyle.Critical, STitle) Else T_NumRec = 6
        If T_NumRec = 6 Then
            Me.Cursor = Cursors.WaitCursor
            Open_Net()
            ' The rows are taken first: deleting a bound row takes it out of the grid.
            For Each R In DG.SelectedRows.Cast(Of DataGridViewRow).Select(Function(X) CType(X.DataBoundItem, DataRowView).Row).ToList
                If R.RowState = DataRowState.Added Then
                    ' Never saved: only the grid row goes.
                    R.Delete()
                ElseIf In_Use(R("Money", DataRowVersion.Original).ToString) Then
                    MsgBox("لا تستطيع حذف العملة لأنها مرتبطة بجداول أخرى", MsgBoxStyle.Exclamation, STitle)
                Else
                    Data_Delete("ACC_Y", " Where [Number] = " & Val(R("Number", DataRowVersion.Original).ToString))
                    ' Delete followed by AcceptChanges takes the row out of DT altogether, so it
                    ' is no longer a pending change for P04 or for the closing prompt.
                    R.Delete()
                    R.AcceptChanges()
                End If
                ' Pending window messages are handled between rows.
                Application.DoEvents()
            Next
            Me.Cursor = Cursors.Default
            S_Enabled()
            Close_Net()
        End If
    End Sub
    ''' <summary>
    ''' Checks every added or changed row first, so nothing is written while one of them is wrong,
    ''' then writes them: an added row gets its ACC_Y row from Add_Rec_Empty.
    ''' </summary>
    Private Sub P04_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles P04.Click
        On Error Resume Next
        Dim R As DataRow, M As String, Msg As String, N As Integer
        ' Commits the cell under edit, so its value takes part in the checks.
        DG.EndEdit()
        For I As Integer = 0 To DT.Rows.Count - 1
            R = DT.Rows(I)
            If R.RowState = DataRowState.Added Or R.RowState = DataRowState.Modified Then
                M = R("Money").ToString.Trim
                Msg = ""
                N = 0
                ' N counts every row whose trimmed name equals M, including R itself, so N > 1
                ' means a duplicate. For example, " USD" and "USD" give N = 2 for both rows.
                ' RowState is tested first with AndAlso, because reading a field of a deleted row
                ' throws.
                For Each R2 As DataRow In DT.Rows
                    If R2.RowState <> DataRowState.Deleted AndAlso R2("Money").ToString.Trim = M Then N += 1
                Next
                If M = "" Then
                    Msg = "! أدخل إسم العملة أولاً"
                ElseIf N > 1 Then
                    Msg = "! إسم العملة موجود مسبقاً"
                ElseIf Val(R("SolM").ToString) <= 0 Then
                    Msg = "! أدخل سعر التعادل أولاً"
                ElseIf R.RowState = DataRowState.Modified AndAlso R("Money", DataRowVersion.Original).ToString <> M AndAlso In_Use(R("Money", DataRowVersion.Original).ToString) Then
                    Msg = "لا تستطيع تغيير إسم العملة لأنها مرتبطة بجداول أخرى"
                End If
                If Msg <> "" Then
                    MsgBox(Msg, MsgBoxStyle.Exclamation, STitle)
                    ' The current cell moves to the name column of the refused row. The loop then
                    ' exits before the write pass, so nothing is written.
                    For Each dr As DataGridViewRow In DG.Rows
                        If CType(dr.DataBoundItem, DataRowView).Row Is R Then DG.CurrentCell = dr.Cells(1)
                    Next
                    Exit Sub
                End If
            End If
        Next
        Me.Cursor = Cursors.WaitCursor
        Open_Net()
        For I As Integer = 0 To DT.Rows.Count - 1
            R = DT.Rows(I)
            If R.RowState = DataRowState.Added Then
                ' The number returned by Add_Rec_Empty is used as the Number in the UPDATE that
                ' fills the row.
                Save_Row(R, Add_Rec_Empty(16, "ACC_Y"))
            ElseIf R.RowState = DataRowState.Modified Then
                ' Edited rows keep the Number they were loaded with.
                Save_Row(R, Val(R("Number").ToString))
            End If
        Next
        Close_Net()
        ' The user's own currency may have a new rate.
        Get_Money(Users_Money)
        ' The reload resets every row state, leaving no pending changes.
        Flex_Ref()
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub P05_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P05.Click
        On Error Resume Next
        ' The new row starts with every field null, which the AllowDBNull loop in Flex_Ref
        ' permits. It stays Added until P04 saves it.
        DT.Rows.Add(DT.NewRow())
        S_Enabled()
        ' Puts the caret in the name column of the new row and starts editing it.
        DG.CurrentCell = DG.Item(1, DG.RowCount - 1)
        DG.Focus()
        DG.BeginEdit(True)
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
            ' Filter index 1 is .xlsx and 2 is .xls. FilterIndex is passed to Create_Excel_File to
            ' choose the format.
            .SaveFileDialog1.Filter = "Excel 2007 Workbook (*.xlsx) | *.xlsx|Excel 97-2003 Workbook (*.xls) | *.xls"
            ' FileName is emptied first, so a cancelled dialog leaves it empty and no file is
            ' created.
            .SaveFileDialog1.FileName = ""
            .SaveFileDialog1.Title = "Save As ..."
            .SaveFileDialog1.InitialDirectory = ""
            .SaveFileDialog1.ValidateNames = False
            .SaveFileDialog1.ShowDialog()
            Me.Cursor = Cursors.WaitCursor
            If .SaveFileDialog1.FileName <> "" Then Create_Excel_File(.SaveFileDialog1.FileName, DG, .SaveFileDialog1.FilterIndex)
            Me.Cursor = Cursors.Default
        End With
    End Sub
End Class
