Imports System.Data.SqlClient
Imports System.Data.OleDb

Public Class FrmBL4
#Region "عامة"
    ''' <summary>
    ''' Ek holds the value of Users_Check(10) as it was at load, so that FormClosing can put it back
    ''' after the form has set it False for its own lifetime.
    ''' </summary>
    Dim Ek As Boolean
    ''' <summary>
    ''' Xi is scratch space for the width change in SizeChanged. Ni is the Number of the record last
    ''' opened for editing, and Write_DG reads it.
    ''' </summary>
    Dim Xi, Ni As Integer
    ''' <summary>
    ''' DT stays the grid's data source across refreshes. Flex_Ref empties and reloads it rather
    ''' than creating a new table.
    ''' </summary>
    Dim DT As New DataTable
    ''' <summary>
    ''' TSFilter is appended verbatim after the two Like conditions, so it must be empty or start
    ''' with its own connector, such as " And ...".
    ''' </summary>
    Dim TSFilter As String
    ''' <summary>
    ''' Rereads the ACC_B record whose Number equals Ni and copies seven fields into columns 1 to 7
    ''' of the current row only, in the order of Flex_Ref's select list. Hidden column 0 is left as
    ''' it is.
    ''' </summary>
    Private Sub Write_DG()
        On Error Resume Next
        ' DatabaseType True uses the shared SQL Server command and reader, and False uses the
        ' OleDb ones. The two branches are otherwise identical.
        If DatabaseType Then
            GSQLCmd.CommandText = "SELECT * FROM [ACC_B] Where [Number] = " & Ni
            GDR = GSQLCmd.ExecuteReader
            ' Read is not checked. If no record matches, the cell assignments raise errors, On
            ' Error Resume Next skips them, and the row keeps its old values.
            GDR.Read()
            DG.Item(1, DG.CurrentRow.Index).Value = GDR("Code")
            DG.Item(2, DG.CurrentRow.Index).Value = GDR("NameA")
            DG.Item(3, DG.CurrentRow.Index).Value = GDR("SNoName")
            DG.Item(4, DG.CurrentRow.Index).Value = GDR("Phone1")
            DG.Item(5, DG.CurrentRow.Index).Value = GDR("Phone2")
            DG.Item(6, DG.CurrentRow.Index).Value = GDR("Phone3")
            DG.Item(7, DG.CurrentRow.Index).Value = GDR("AddrA")
            GDR.Close()
        Else
            AccessCmd.CommandText = "SELECT * FROM [ACC_B] Where [Number] = " & Ni
            AccessDR = AccessCmd.ExecuteReader
            AccessDR.Read()
            DG.Item(1, DG.CurrentRow.Index).Value = AccessDR("Code")
            DG.Item(2, DG.CurrentRow.Index).Value = AccessDR("NameA")
            DG.Item(3, DG.CurrentRow.Index).Value = AccessDR("SNoName")
            DG.Item(4, DG.CurrentRow.Index).Value = AccessDR("Phone1")
            DG.Item(5, DG.CurrentRow.Index).Value = AccessDR("Phone2")
            DG.Item(6, DG.CurrentRow.Index).Value = AccessDR("Phone3")
            DG.Item(7, DG.CurrentRow.Index).Value = AccessDR("AddrA")
            AccessDR.Close()
        End If
    End Sub
    ''' <summary>
    ''' P05 follows Users_CheckL(13) whatever the row count. P03 and P04 need at least one row, and
    ''' P04 also needs Users_CheckL(12).
    ''' </summary>
    Private Sub S_Enabled()
        On Error Resume Next
        P05.Enabled = Users_CheckL(13)
        If DG.RowCount > 0 Then
            P03.Enabled = True
            P04.Enabled = Users_CheckL(12)
        Else
            P03.Enabled = False
            P04.Enabled = False
        End If
    End Sub
    Private Sub Flex_Ref()
        On Error Resume Next
        ' Load sets Is_SP False while it fills SCode and SName, so their TextChanged handlers do
        ' not each run a query. It then sets Is_SP True and refreshes once.
        If Not Is_SP Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        ' The grid is unbound and DT emptied first because DT.Load on a table without a key
        ' appends rows; without this, the new results would pile onto the old ones.
        DG.DataBindings.Clear()
        DG.DataMember = ""
        DG.ClearSelection()
        DG.DataSource = Nothing
        DT.Clear()
        Dim QErr As String = ""
        ' Clearing Err means any error seen below comes from this query, not from earlier code.
        Err.Clear()
        If DatabaseType Then
            ' Both boxes match as substrings. For example, SCode "12" becomes "%12%", which
            ' matches a code such as "A120". Empty boxes give "%%", which matches every non-null
            ' value.
            GSQLCmd = New SqlCommand("SELECT [Number], [Code], [NameA], [SNoName], [Phone1], [Phone2], [Phone3], [AddrA] FROM ACC_B Where [Code] Like @Code And [NameA] Like @NameA" & TSFilter & " Order By [Code]", GSQLConnection)
            GSQLCmd.Parameters.AddWithValue("@Code", "%" & SCode.Text & "%")
            GSQLCmd.Parameters.AddWithValue("@NameA", "%" & SName.Text & "%")
            GDR = GSQLCmd.ExecuteReader
            ' The table is loaded only if ExecuteReader raised no error. Any error text is
            ' captured in QErr after the reader and parameters are cleaned up.
            If Err.Number = 0 Then DT.Load(GDR)
            DG.DataSource = DT
            GDR.Close()
            GSQLCmd.Parameters.Clear()
            If Err.Number <> 0 Then QErr = Err.Description
            S_Enabled()
        Else
            AccessCmd = New OleDbCommand("SELECT [Number], [Code], [NameA], [SNoName], [Phone1], [Phone2], [Phone3], [AddrA] FROM ACC_B Where [Code] Like ? And [NameA] Like ?" & TSFilter & " Order By [Code]", AccessConnection)
            AccessCmd.Parameters.AddWithValue("?", "%" & SCode.Text & "%")
            AccessCmd.Parameters.AddWithValue("?", "%" & SName.Text & "%")
            AccessDR = AccessCmd.ExecuteReader
            If Err.Number = 0 Then DT.Load(AccessDR)
            DG.DataSource = DT
            AccessDR.Close()
            AccessCmd.Parameters.Clear()
            If Err.Number <> 0 Then QErr = Err.Description
            S_Enabled()
        End If
        ' After any error the grid is left empty, and the message appears only once the cursor is
        ' back to normal.
        If QErr <> "" Then DT.Clear()

        DG.Columns(1).HeaderText = "رمز الزبون"
        DG.Columns(2).HeaderText = "إسم الزبون"
        DG.Columns(3).HeaderText = "نوع الزبون"
        DG.Columns(4).HeaderText = "رقم الهاتف"
        DG.Columns(5).HeaderText = "رقم الجوال"
        DG.Columns(6).HeaderText = "رقم الفاكس"
        DG.Columns(7).HeaderText = "العنوان"
        ' Column 0 is Number. It is hidden but still read by P04 and P05 to identify the record.
        ' Column 2 takes whatever width is left over.
        DG.Columns(0).Visible = False
        DG.Columns(1).Width = 75
        DG.Columns(3).Width = 55
        DG.Columns(4).Width = 110
        DG.Columns(5).Width = 110
        DG.Columns(6).Width = 110
        DG.Columns(7).Width = 200

        DG.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

        ' For example, three matching rows give the label text followed by ": 3".
        If DG.RowCount > 0 Then
            TQty.Text = "عدد الزبون : " & DG.Rows.Count
        Else
            TQty.Text = "عدد الزبون : 0"
        End If
        Me.Cursor = Cursors.Default
        If QErr <> "" Then MsgBox(QErr, MsgBoxStyle.Critical)
    End Sub
    ''' <summary>
    ''' Resets the shared default and alternating styles on every formatting call, which gives rows
    ''' alternating light green and white.
    ''' </summary>
    Private Sub DG_CellFormatting(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DG.CellFormatting
        DG.DefaultCellStyle.BackColor = Color.LightGreen
        DG.AlternatingRowsDefaultCellStyle.BackColor = Color.White
    End Sub

    Private Sub FrmBL4_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        On Error Resume Next
        ' Xi becomes the grid's width change. For example, if the form grows by 100, GroupBox1 and
        ' DG grow by 100 and Xi = 100. Label1, SCode and Label2 then shift right by 100, and SName
        ' and SubTotal widen by 100.
        GroupBox1.Width = Me.Width - 40
        Xi = DG.Width
        DG.Width = GroupBox1.Width
        Xi = DG.Width - Xi

        Label1.Left = Label1.Left + Xi
        SCode.Left = SCode.Left + Xi
        Label2.Left = Label2.Left + Xi
        SName.Width = SName.Width + Xi

        SubTotal.Width = SubTotal.Width + Xi

        ' The grid's height is what remains after the toolbar, the search group, SubTotal and a
        ' fixed 62.
        DG.Height = Me.Height - ToolStrip1.Height - GroupBox1.Height - SubTotal.Height - 62
        ' TQty gets a third of SubTotal's width. The division result is converted back to Integer.
        TQty.Width = SubTotal.Width / 3
    End Sub
    Private Sub FrmBL4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.DialogResult = Windows.Forms.DialogResult.Cancel
            Me.Close()
            Return
        End If
        If e.KeyCode = Keys.F5 Then Call Flex_Ref()
    End Sub
    Private Sub FrmBL4_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Users_Check(10) is saved in Ek and forced False while this form is open.
        Is_SP = False
        TSFilter = ""
        Ek = Users_Check(10)
        Users_Check(10) = False
        ' The search boxes start from tCode and tName. Flex_Ref runs once with both values set.
        SCode.Text = tCode
        SName.Text = tName
        Is_SP = True

        Call Flex_Ref()
    End Sub
    Private Sub FrmBL4_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Users_Check(10) = Ek
    End Sub
    Private Sub P01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P01.Click
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub P02_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P02.Click
        ' T_NumRec = 2 is set before FrmFilter opens. Only when PassGo is set does SFilter replace
        ' TSFilter and the grid reload; otherwise the previous filter stays.
        T_NumRec = 2
        FrmFilter.ShowDialog(Me)
        If Not PassGo Then Exit Sub
        TSFilter = SFilter
        Call Flex_Ref()
    End Sub
    Private Sub P03_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P03.Click
        If DG.RowCount > 0 Then
            ' P03 closes with Yes, while Enter or a double-click in the grid closes with OK, so
            ' the caller can tell how a row was chosen.
            Me.DialogResult = Windows.Forms.DialogResult.Yes
            DG.Focus()
            Me.Close()
        End If
    End Sub
    Private Sub P04_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P04.Click
        On Error Resume Next
        Dim I As New FrmBN4
        tCodeR = ""
        DG.Focus()

        ' New_Edit(1) copies P04.Enabled. T_NumRec and Ni take the Number from hidden column 0, so
        ' Write_DG rereads the same record, and only that row is refreshed once Is_Save(1) shows a
        ' save.
        New_Edit(1) = P04.Enabled
        Is_Save(1) = False
        T_NumRec = Val(DG.Item(0, DG.CurrentRow.Index).Value)
        Ni = T_NumRec
        I.ShowDialog(Me)
        If Is_Save(1) Then Call Write_DG()
    End Sub
    Private Sub P05_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P05.Click
        On Error Resume Next

        Dim I As New FrmBN4
        tCodeR = ""
        ' T_NumRec 0 and New_Edit(1) True mark a new record. If a row exists, tCodeR takes the
        ' current record's CodeR; otherwise it stays empty.
        T_NumRec = 0
        If DG.RowCount > 0 Then
            DG.Focus()
            If DatabaseType Then
                GSQLCmd.CommandText = "SELECT * FROM [ACC_B] Where [Number] = " & DG.Item(0, DG.CurrentRow.Index).Value
                GDR = GSQLCmd.ExecuteReader
                GDR.Read()
                If GDR.HasRows() Then
                    tCodeR = GDR("CodeR")
                End If
                GDR.Close()
            Else
                AccessCmd.CommandText = "SELECT * FROM [ACC_B] Where [Number] = " & DG.Item(0, DG.CurrentRow.Index).Value
                AccessDR = AccessCmd.ExecuteReader
                AccessDR.Read()
                If AccessDR.HasRows() Then
                    tCodeR = AccessDR("CodeR")
                End If
                AccessDR.Close()
            End If
        End If
        Is_Save(1) = False
        New_Edit(1) = True
        I.ShowDialog(Me)
        ' After a save the whole grid is reloaded, because the new record is not yet among the
        ' loaded rows.
        If Is_Save(1) Then Call Flex_Ref()

    End Sub
    Private Sub P06_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P06.Click
        Call Flex_Ref()
    End Sub
    ''' <summary>
    ''' Every change in either box reruns the full query.
    ''' </summary>
    Private Sub SCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SName.TextChanged, SCode.TextChanged
        Call Flex_Ref()
    End Sub
    Private Sub SCode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SName.KeyDown, SCode.KeyDown
        ' Enter in a search box only moves focus to the grid, where a second Enter selects the
        ' row.
        If e.KeyCode = Keys.Enter Then DG.Focus()
    End Sub
    Private Sub DG_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DG.KeyDown
        If e.KeyCode = Keys.Enter And DG.RowCount > 0 Then
            ' SuppressKeyPress keeps the grid from moving to the next row before closing, so the
            ' current row stays the chosen one.
            e.SuppressKeyPress = True
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub
    Private Sub DG_MouseDoubleClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DG.MouseDoubleClick
        If DG.RowCount > 0 Then
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()
        End If
    End Sub
#End Region

End Class
