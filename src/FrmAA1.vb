Imports System.Data.OleDb
Imports System.Data.SqlClient

Public Class FrmAA1
    ''' <summary>
    ''' Used only by the resize handler: it first holds the old GroupBox1 width, then the change in
    ''' width.
    ''' </summary>
    Dim Xi As Integer

    ''' <summary>
    ''' Writes the full WHERE clause into S1 (ByRef), always starting with " Where", so later code
    ''' can safely append " And ..." conditions. The tree condition is built first, then placed
    ''' after the text filters.
    ''' </summary>
    Private Sub Reading_Record(ByRef S1 As String)
        On Error Resume Next
        S1 = ""
        If Not FT Then
            ' Val reads only the leading number of the node text "Code - Name", so "1203 - X"
            ' gives 1203.
            S1 = Val(Tree1.SelectedNode.Text)
            ' Matches the selected account itself (Code) and its direct children (CodeR), not
            ' deeper descendants.
            S1 = " And ([CodeR] = '" & S1 & "' Or [Code] = '" & S1 & "')"
        End If
        ' Each box becomes a Like '%text%' test with single quotes doubled, so an empty box still
        ' matches every non-null value of that column.
        S1 = " Where [Code] Like '%" & Replace(SCode.Text, "'", "''") & "%' And [Name] Like '%" & Replace(SName.Text, "'", "''") & "%' And [Kind] Like '%" & Replace(Kind.Text, "'", "''") & "%' And [KindR] Like '%" & Replace(KindR.Text, "'", "''") & "%'" & S1
        ' SSP(0) is appended unchanged, so it must be empty or begin with a connective such as "
        ' And".
        S1 = S1 & SSP(0)
        ' The SP flag is compared as the text 'True' on the SQL Server branch and as a boolean on
        ' the Access branch.
        If CheckBox1.Checked And MdlConnection.DatabaseType Then S1 = S1 & " And [SP] = 'True'"
        If CheckBox1.Checked And Not MdlConnection.DatabaseType Then S1 = S1 & " And [SP] = True"
        If CheckBox2.Checked Then S1 = S1 & " And [Rased] <> 0"
        If CheckBox3.Checked Then S1 = S1 & " And [Select] = 'X'"
        ' Adds a Number = 0 condition whenever Is_SP is False.
        If Not Is_SP Then S1 = S1 & " And [Number] = 0"
    End Sub

    ''' <summary>
    ''' True means the tree selection is ignored by Reading_Record; only Tree1_AfterSelect sets it
    ''' False, and every other filter change resets it to True.
    ''' </summary>
    Dim FT As Boolean = True

    ''' <summary>
    ''' Rebuilds four lists that stay aligned by index: field name, width and two captions.
    ''' Flex_Size_Caption later applies them to DG columns in the same order.
    ''' </summary>
    Private Sub Get_Fields()
        On Error Resume Next
        Field_List.Items.Clear()
        Width_List.Items.Clear()
        Caption1_List.Items.Clear()
        Caption2_List.Items.Clear()
        ' Entry 0 matches the [Number] column that Flex_Ref always selects first. Its width of 0
        ' hides it, while code elsewhere still reads it as grid column 0.
        Field_List.Items.Add("Number") : Width_List.Items.Add("0") : Caption1_List.Items.Add("") : Caption2_List.Items.Add("")
        ' STable goes in with the lists and is later used as the SELECT column list in Flex_Ref.
        Call Read_Records(STable, Field_List, Caption1_List, Caption2_List, Width_List, 1)
        ' When Users_CheckL(6) is False, the five listed columns get width 0 and are hidden.
        ' Flex_Ref hides the Maden and Daen totals under the same flag.
        If Not Users_CheckL(6) Then
            For I = 0 To Field_List.Items.Count - 1
                If Field_List.Items(I) = "Maden" Or Field_List.Items(I) = "Daen" Or Field_List.Items(I) = "Bak" Or Field_List.Items(I) = "Rased" Or Field_List.Items(I) = "Srased" Then Width_List.Items(I) = 0
            Next
        End If
    End Sub

    ''' <summary>
    ''' Field lists are loaded here, so this must run before the first Flex_Ref. The form is then
    ''' fitted inside the main window with a 20-pixel margin.
    ''' </summary>
    Private Sub Auto_Size()
        On Error Resume Next
        Get_Fields()
        Me.Top = 20
        Me.Left = 20
        Me.Width = FrmMain.ToolStrip1.Width - 40
        Me.Height = FrmMain.Height - 40
        CheckBox1.Visible = Users_CheckL(7)
    End Sub

    ''' <summary>
    ''' Applies the change in group width to the controls instead of recomputing absolute positions.
    ''' Example: GroupBox1 goes from 800 to 900, so Xi becomes 100, DG grows by 100, and Label1,
    ''' SCode and Label2 shift right by 100.
    ''' </summary>
    Private Sub FrmAA1_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        On Error Resume Next
        Xi = GroupBox1.Width
        GroupBox1.Width = Me.Width - 40
        Xi = GroupBox1.Width - Xi
        DG.Width = DG.Width + Xi
        Label1.Left = Label1.Left + Xi
        SCode.Left = SCode.Left + Xi
        Label2.Left = Label2.Left + Xi
        SName.Width = SName.Width + Xi
        SubTotal.Width = SubTotal.Width + Xi
        ' DG and Tree1 share the same height: the form height minus the toolstrip, filter group,
        ' totals strip and a fixed 62-pixel allowance.
        DG.Height = Me.Height - ToolStrip1.Height - GroupBox1.Height - SubTotal.Height - 62
        Tree1.Height = Me.Height - ToolStrip1.Height - GroupBox1.Height - SubTotal.Height - 62
        ' The count, Daen and Maden labels each take a third of the SubTotal width.
        TQty.Width = SubTotal.Width / 3 : Daen.Width = SubTotal.Width / 3 : Maden.Width = SubTotal.Width / 3
    End Sub

    ''' <summary>
    ''' Sets the toolbar and tree-menu buttons from the Users_CheckL flags. Row-dependent buttons
    ''' are turned on only when the grid has rows.
    ''' </summary>
    Private Sub S_Enabled()
        On Error Resume Next
        P05.Enabled = Users_CheckL(3)
        If DG.RowCount > 0 Then
            P03.Enabled = Users_CheckL(4)
            P04.Enabled = Users_CheckL(2)
            P06.Enabled = Users_CheckL(5)
            P09.Enabled = Users_CheckL(5)
            P10.Enabled = Users_CheckL(5)
            P11.Enabled = Users_CheckL(153)
        Else
            P03.Enabled = False
            P04.Enabled = False
            P06.Enabled = False
            P08.Enabled = False
            P09.Enabled = False
            P10.Enabled = False
            P11.Enabled = False
        End If
        ' This runs after both branches, so P08 depends only on Users_CheckL(0), even when the
        ' grid is empty.
        P08.Enabled = Users_CheckL(0)
        MoveAC.Enabled = Users_CheckL(153)
        NewAC.Enabled = Users_CheckL(3)
        EditAC.Enabled = Users_CheckL(2)
        DeleteAC.Enabled = Users_CheckL(4)
    End Sub

    ''' <summary>
    ''' Rebuilds Tree1 from every ACC_A row, ignoring all filters. Column Mos gives the depth (1 to
    ''' 9), and each node is attached under the most recent node one level up.
    ''' </summary>
    Private Sub Tree_Ref()
        On Error Resume Next
        Dim tLev1 As New TreeNode()
        Dim tLev2 As New TreeNode()
        Dim tLev3 As New TreeNode()
        Dim tLev4 As New TreeNode()
        Dim tLev5 As New TreeNode()
        Dim tLev6 As New TreeNode()
        Dim tLev7 As New TreeNode()
        Dim tLev8 As New TreeNode()
        Dim tLev9 As New TreeNode()
        ' Rows are sorted by Code because the nesting depends on each parent row arriving before
        ' its children. A level-2 row seen before any level-1 row would be attached to the
        ' unattached placeholder tLev1.
        If MdlConnection.DatabaseType Then
            GSQLCmd = New SqlClient.SqlCommand("SELECT * FROM [ACC_A] Order By [Code]", GSQLConnection)
            GDR = GSQLCmd.ExecuteReader
            DT1.Clear()
            DT1.Load(GDR)
            GDR.Close()
        Else
            AccessCmd = New OleDb.OleDbCommand("SELECT * FROM [ACC_A] Order By [Code]", AccessConnection)
            AccessDR = AccessCmd.ExecuteReader
            DT1.Clear()
            DT1.Load(AccessDR)
            AccessDR.Close()
        End If
        ' BeginUpdate and EndUpdate stop the tree from repainting once per added node.
        Tree1.BeginUpdate()
        Tree1.Nodes.Clear()
        For i As Integer = 0 To DT1.Rows.Count - 1
            ' The text value of Mos is converted for comparison with the integer cases. Values
            ' outside 1 to 9 add no node.
            Select Case DT1.Rows(i)("Mos").ToString
                Case 1
                    ' The "Code - Name" text is parsed back with Val by the tree actions and by
                    ' Reading_Record.
                    tLev1 = New TreeNode(DT1.Rows(i)("Code").ToString & " - " & DT1.Rows(i)("Name").ToString)
                    Tree1.Nodes.Add(tLev1)
                Case 2
                    tLev2 = New TreeNode(DT1.Rows(i)("Code").ToString & " - " & DT1.Rows(i)("Name").ToString)
                    tLev1.Nodes.Add(tLev2)
                Case 3
                    tLev3 = New TreeNode(DT1.Rows(i)("Code").ToString & " - " & DT1.Rows(i)("Name").ToString)
                    tLev2.Nodes.Add(tLev3)
                Case 4
                    tLev4 = New TreeNode(DT1.Rows(i)("Code").ToString & " - " & DT1.Rows(i)("Name").ToString)
                    tLev3.Nodes.Add(tLev4)
                Case 5
                    tLev5 = New TreeNode(DT1.Rows(i)("Code").ToString & " - " & DT1.Rows(i)("Name").ToString)
                    tLev4.Nodes.Add(tLev5)
                Case 6
                    tLev6 = New TreeNode(DT1.Rows(i)("Code").ToString & " - " & DT1.Rows(i)("Name").ToString)
                    tLev5.Nodes.Add(tLev6)
                Case 7
                    tLev7 = New TreeNode(DT1.Rows(i)("Code").ToString & " - " & DT1.Rows(i)("Name").ToString)
                    tLev6.Nodes.Add(tLev7)
                Case 8
                    tLev8 = New TreeNode(DT1.Rows(i)("Code").ToString & " - " & DT1.Rows(i)("Name").ToString)
                    tLev7.Nodes.Add(tLev8)
                Case 9
                    tLev9 = New TreeNode(DT1.Rows(i)("Code").ToString & " - " & DT1.Rows(i)("Name").ToString)
                    tLev8.Nodes.Add(tLev9)
            End Select
        Next
        Tree1.EndUpdate()
    End Sub

    ''' <summary>
    ''' Reloads DG with the current filters, re-enables the buttons, reapplies column sizes and
    ''' captions, and recomputes the count and the two sums.
    ''' </summary>
    Private Sub Flex_Ref()
        On Error Resume Next
        ' While Load holds Is_SP False, control events fired during setup (such as KindR being
        ' filled) cannot trigger a query.
        If Not Is_SP Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        Call Reading_Record(SWhere)
        ' The grid is detached from DT before DT is cleared and reloaded, then bound again after
        ' the load.
        DG.DataBindings.Clear()
        DG.DataMember = ""
        DG.ClearSelection()
        DG.DataSource = Nothing
        DT.Clear()
        If MdlConnection.DatabaseType Then
            ' [Number] is selected first, so grid column 0 is always the record number. Edit,
            ' delete and select-mark code read it from there.
            GSQLCmd = New SqlClient.SqlCommand("SELECT [Number], " & STable & " FROM ACC_A" & SWhere & TSFilter & " Order By [Code]", GSQLConnection)
            GDR = GSQLCmd.ExecuteReader
            DT.Load(GDR)
            DG.DataSource = DT
            GDR.Close()
            S_Enabled()
        Else
            AccessCmd = New OleDb.OleDbCommand("SELECT [Number], " & STable & " FROM ACC_A" & SWhere & TSFilter & " Order By [Code]", AccessConnection)
            AccessDR = AccessCmd.ExecuteReader
            DT.Load(AccessDR)
            DG.DataSource = DT
            AccessDR.Close()
            S_Enabled()
        End If
        ' Widths and captions are applied by list index, matching the column order of STable with
        ' Number at index 0.
        Call Flex_Size_Caption(DG, Field_List, Caption2_List, Width_List)
        If DG.RowCount > 0 Then
            TQty.Text = "عدد الحسابات : " & DG.Rows.Count
            If MdlConnection.DatabaseType Then
                ' Uses the same SWhere and TSFilter as the grid query, plus fixed SRased and
                ' SNoName text values, so the sum covers the grid's rows of that kind. SUM over no
                ' rows returns NULL, which is shown as 0.
                GSQLCmd.CommandText = "Select Sum([Rased]) AS SMaden From [ACC_A]" & SWhere & TSFilter & " And [SRased] = 'مدين' And [SNoName] = 'فرعي'"
                GDR = GSQLCmd.ExecuteReader
                GDR.Read()
                ' Rounded to Users_Digits decimal places.
                Maden.Text = "الأرصدة المدينة : " & Math.Round(If(IsDBNull(GDR.Item("SMaden")), 0, GDR.Item("SMaden")), Users_Digits)
                GDR.Close()
                GSQLCmd.CommandText = "Select Sum([Rased]) AS SDaen From [ACC_A]" & SWhere & TSFilter & " And [SRased] = 'دائن' And [SNoName] = 'فرعي'"
                GDR = GSQLCmd.ExecuteReader
                GDR.Read()
                Daen.Text = "الأرصدة الدائنة : " & Math.Round(If(IsDBNull(GDR.Item("SDaen")), 0, GDR.Item("SDaen")), Users_Digits)
                GDR.Close()
            Else
                AccessCmd.CommandText = "Select Sum([Rased]) AS SMaden From [ACC_A]" & SWhere & TSFilter & " And [SRased] = 'مدين' And [SNoName] = 'فرعي'"
                AccessDR = AccessCmd.ExecuteReader
                AccessDR.Read()
                Maden.Text = "الأرصدة المدينة : " & Math.Round(If(IsDBNull(AccessDR.Item("SMaden")), 0, AccessDR.Item("SMaden")), Users_Digits)
                AccessDR.Close()
                AccessCmd.CommandText = "Select Sum([Rased]) AS SDaen From [ACC_A]" & SWhere & TSFilter & " And [SRased] = 'دائن' And [SNoName] = 'فرعي'"
                AccessDR = AccessCmd.ExecuteReader
                AccessDR.Read()
                Daen.Text = "الأرصدة الدائنة : " & Math.Round(If(IsDBNull(AccessDR.Item("SDaen")), 0, AccessDR.Item("SDaen")), Users_Digits)
                AccessDR.Close()
            End If
        Else
            TQty.Text = "عدد الحسابات : 0"
            Maden.Text = "الأرصدة المدينة : 0"
            Daen.Text = "الأرصدة الدائنة : 0"
        End If
        ' Matches Get_Fields: without Users_CheckL(6), both totals are hidden together with the
        ' hidden columns.
        If Not Users_CheckL(6) Then
            Maden.Visible = False : Daen.Visible = False
        Else
            Maden.Visible = True : Daen.Visible = True
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Runs on every cell format and reapplies grid-wide colours, giving yellow rows that alternate
    ''' with white ones.
    ''' </summary>
    Private Sub DG_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DG.CellFormatting
        DG.DefaultCellStyle.BackColor = Color.Yellow
        DG.AlternatingRowsDefaultCellStyle.BackColor = Color.White
    End Sub

    Private Sub FrmAA1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        ElseIf e.KeyCode = Keys.F5 Then
            ' F5 works like P07: it rebuilds the tree, drops the tree filter and reloads the grid.
            Call Tree_Ref()
            FT = True
            Flex_Ref()
        End If
    End Sub

    ''' <summary>
    ''' Index-aligned lists used only as data stores for field names, widths and captions.
    ''' </summary>
    Dim Width_List As New ListBox, Field_List As New ListBox
    Dim Caption1_List As New ListBox, Caption2_List As New ListBox
    ''' <summary>
    ''' TSFilter comes from the filter dialog and SWhere from Reading_Record. Both are reused by the
    ''' totals, the delete recount and the report, so they always reflect the last refresh.
    ''' </summary>
    Dim TSFilter As String, SWhere As String, STable As String

    ''' <summary>
    ''' DT backs the grid; DT1 holds the unfiltered rows used to build the tree.
    ''' </summary>
    Dim DT As New DataTable, DT1 As New DataTable

    Private Sub FrmAA1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Clears the Select mark on every ACC_A row, so marks made by DG_Click last only for one
        ' opening of the form.
        Call Data_UpDate("ACC_A", "[Select] = ''", "")
        ' Is_SP stays False until the controls are filled, then is set True just before the first
        ' grid load.
        Is_SP = False
        Call Read_Ras(KindR)
        TSFilter = ""
        Call Auto_Size()
        Call Tree_Ref()
        Is_SP = True
        Call Flex_Ref()
    End Sub

    Private Sub FrmAA1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        DT.Clear()
        DT1.Clear()
    End Sub

    Private Sub P01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P01.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' T_NumRec = 1 is passed to FrmFilter through the global. When the dialog sets PassGo, its
    ''' SFilter becomes TSFilter; it is appended right after SWhere, so it must be empty or begin
    ''' with " And".
    ''' </summary>
    Private Sub P02_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P02.Click
        T_NumRec = 1
        FrmFilter.ShowDialog(Me)
        If PassGo Then
            TSFilter = SFilter
            Call Flex_Ref()
        End If
    End Sub

    ''' <summary>
    ''' Deletes each selected grid row only if no ACC_D_E row refers to its code and no ACC_A row
    ''' names it as CodeR. A blocked row shows its own message, and the loop continues with the next
    ''' row.
    ''' </summary>
    Private Sub P03_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P03.Click
        On Error Resume Next
        If Users_Check(1) Then
            ' T_NumRec is reused to hold the MsgBox answer. Without Users_Check(1), no question is
            ' asked and the answer counts as Yes.
            T_NumRec = MsgBox("هل أنت متأكد من الحذف ؟", MsgBoxStyle.Critical + MsgBoxStyle.YesNo, STitle)
        Else
            T_NumRec = vbYes
        End If
        If T_NumRec = vbYes Then
            Me.Cursor = Cursors.WaitCursor
            Call Open_Net()
            For Each Row As DataGridViewRow In DG.SelectedRows
                PassGo = True
                ' Grid column 1 is taken as the account code, which relies on the first field from
                ' Read_Records being the code column.
                Dim RowCode As String = Convert.ToString(DG.Item(1, Row.Index).Value)
                If PassGo Then
                    If MdlConnection.DatabaseType Then
                        GSQLCmd.CommandText = "SELECT * FROM ACC_D_E Where [CodeD] = @Code OR E_Code = @Code"
                        GSQLCmd.Parameters.Clear()
                        GSQLCmd.Parameters.AddWithValue("@Code", RowCode)
                        GDR = GSQLCmd.ExecuteReader
                        GDR.Read()
                        If GDR.HasRows Then PassGo = False
                        GDR.Close()
                        GSQLCmd.Parameters.Clear()
                    Else
                        ' OleDb parameters are positional, so the same value is added twice, in
                        ' the order of the two ? marks; the names are ignored.
                        AccessCmd.CommandText = "SELECT * FROM ACC_D_E Where [CodeD] = ? OR E_Code = ?"
                        AccessCmd.Parameters.Clear()
                        AccessCmd.Parameters.AddWithValue("@CodeD", RowCode)
                        AccessCmd.Parameters.AddWithValue("@E_Code", RowCode)
                        AccessDR = AccessCmd.ExecuteReader
                        AccessDR.Read()
                        If AccessDR.HasRows Then PassGo = False
                        AccessDR.Close()
                        AccessCmd.Parameters.Clear()
                    End If
                End If
                If PassGo Then
                    If MdlConnection.DatabaseType Then
                        GSQLCmd.CommandText = "SELECT * FROM [ACC_A] Where [CodeR] = @CodeR"
                        GSQLCmd.Parameters.Clear()
                        GSQLCmd.Parameters.AddWithValue("@CodeR", RowCode)
                        GDR = GSQLCmd.ExecuteReader
                        GDR.Read()
                        If GDR.HasRows Then PassGo = False
                        GDR.Close()
                        GSQLCmd.Parameters.Clear()
                    Else
                        AccessCmd.CommandText = "SELECT * FROM [ACC_A] Where [CodeR] = ?"
                        AccessCmd.Parameters.Clear()
                        AccessCmd.Parameters.AddWithValue("@CodeR", RowCode)
                        AccessDR = AccessCmd.ExecuteReader
                        AccessDR.Read()
                        If AccessDR.HasRows Then PassGo = False
                        AccessDR.Close()
                        AccessCmd.Parameters.Clear()
                    End If
                    If PassGo Then
                        ' Deletes by the Number in column 0, then removes the grid row directly
                        ' instead of reloading.
                        Call Data_Delete("ACC_A", " Where [Number] = " & DG.Item(0, Row.Index).Value)
                        DG.Rows.RemoveAt(Row.Index)
                    Else
                        MsgBox("لا تستطيع حذف الحساب لوجود حسابات تابعة له", MsgBoxStyle.Exclamation, STitle)
                    End If
                Else
                    MsgBox("لا تستطيع حذف حساب مرتبط بعمليات حسابية", MsgBoxStyle.Exclamation, STitle)
                End If
                ' DoEvents lets the form repaint between rows while the wait cursor is shown.
                System.Windows.Forms.Application.DoEvents()
            Next
            Me.Cursor = Cursors.Default
            S_Enabled()
            Call Close_Net()
            ' Recomputes the count and sums after the deletions, reusing SWhere and TSFilter from
            ' the last Flex_Ref rather than reloading the grid.
            If DG.RowCount > 0 Then
                TQty.Text = "عدد الحسابات : " & DG.Rows.Count
                If MdlConnection.DatabaseType Then
                    GSQLCmd.CommandText = "Select Sum([Rased]) AS SMaden From [ACC_A]" & SWhere & TSFilter & " And [SRased] = 'مدين' And [SNoName] = 'فرعي'"
                    GDR = GSQLCmd.ExecuteReader
                    GDR.Read()
                    Maden.Text = "الأرصدة المدينة : " & Math.Round(If(IsDBNull(GDR.Item("SMaden")), 0, GDR.Item("SMaden")), Users_Digits)
                    GDR.Close()
                    GSQLCmd.CommandText = "Select Sum([Rased]) AS SDaen From [ACC_A]" & SWhere & TSFilter & " And [SRased] = 'دائن' And [SNoName] = 'فرعي'"
                    GDR = GSQLCmd.ExecuteReader
                    GDR.Read()
                    Daen.Text = "الأرصدة الدائنة : " & Math.Round(If(IsDBNull(GDR.Item("SDaen")), 0, GDR.Item("SDaen")), Users_Digits)
                    GDR.Close()
                Else
                    AccessCmd.CommandText = "Select Sum([Rased]) AS SMaden From [ACC_A]" & SWhere & TSFilter & " And [SRased] = 'مدين' And [SNoName] = 'فرعي'"
                    AccessDR = AccessCmd.ExecuteReader
                    AccessDR.Read()
                    Maden.Text = "الأرصدة المدينة : " & Math.Round(If(IsDBNull(AccessDR.Item("SMaden")), 0, AccessDR.Item("SMaden")), Users_Digits)
                    AccessDR.Close()
                    AccessCmd.CommandText = "Select Sum([Rased]) AS SDaen From [ACC_A]" & SWhere & TSFilter & " And [SRased] = 'دائن' And [SNoName] = 'فرعي'"
                    AccessDR = AccessCmd.ExecuteReader
                    AccessDR.Read()
                    Daen.Text = "الأرصدة الدائنة : " & Math.Round(If(IsDBNull(AccessDR.Item("SDaen")), 0, AccessDR.Item("SDaen")), Users_Digits)
                    AccessDR.Close()
                End If
            Else
                TQty.Text = "عدد الحسابات : 0"
                Maden.Text = "الأرصدة المدينة : 0"
                Daen.Text = "الأرصدة الدائنة : 0"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens FrmAN1 for the current row: T_NumRec carries its Number, and New_Edit(0) takes P04's
    ''' enabled state. Is_Save(0) is read as soon as the show call returns; with ShowDialog that
    ''' happens after the editor closes.
    ''' </summary>
    Private Sub P04_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P04.Click, DG.MouseDoubleClick
        On Error Resume Next
        If DG.RowCount = 0 Then Exit Sub
        Dim FrmAN As New FrmAN1
        tCodeR = ""
        DG.Focus()
        New_Edit(0) = P04.Enabled
        Is_Save(0) = False
        T_NumRec = Val(DG.Item(0, DG.CurrentRow.Index).Value)
        If Users_Check(10) Then
            FrmAN.Show(Me)
        Else
            FrmAN.ShowDialog(Me)
        End If
        If Is_Save(0) Then Call Flex_Ref()
    End Sub

    ''' <summary>
    ''' Opens FrmAN1 for a new record (T_NumRec = 0). tCodeR is preset to the current row's CodeR,
    ''' so the new account starts with the same parent as the selected one.
    ''' </summary>
    Private Sub P05_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles P05.Click
        On Error Resume Next
        Dim FrmAN As New FrmAN1
        tCodeR = ""
        T_NumRec = 0
        If DG.RowCount > 0 Then
            DG.Focus()
            If MdlConnection.DatabaseType Then
                GSQLCmd.CommandText = "SELECT * FROM [ACC_A] Where [Number] = " & DG.Item(0, DG.CurrentRow.Index).Value
                GDR = GSQLCmd.ExecuteReader
                GDR.Read()
                If GDR.HasRows Then tCodeR = GDR.Item("CodeR")
                GDR.Close()
            Else
                AccessCmd.CommandText = "SELECT * FROM [ACC_A] Where [Number] = " & DG.Item(0, DG.CurrentRow.Index).Value
                AccessDR = AccessCmd.ExecuteReader
                AccessDR.Read()
                If AccessDR.HasRows Then tCodeR = AccessDR.Item("CodeR")
                AccessDR.Close()
            End If
        End If
        Is_Save(0) = False
        New_Edit(0) = True
        If Users_Check(10) Then
            FrmAN.Show(Me)
        Else
            FrmAN.ShowDialog(Me)
        End If
        If Is_Save(0) Then Call Flex_Ref()
    End Sub

    Private Sub P06_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles P06.Click
        ' Header and Footer are globals read by Print_DataGridView. The footer repeats the count
        ' and the two totals currently shown.
        Header = "* قائمة بطاقات الحسابات *"
        Footer = (TQty.Text & "    " & Maden.Text & "    " & Daen.Text)
        Call ClassPrinter.Print_DataGridView(DG)
    End Sub

    Private Sub P07_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles P07.Click
        Call Tree_Ref()
        FT = True
        Call Flex_Ref()
    End Sub

    ''' <summary>
    ''' FrmFixed can change the field setup. When PassGo comes back True, the field lists are
    ''' rebuilt before reloading, so the columns and captions stay aligned.
    ''' </summary>
    Private Sub P08_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles P08.Click
        T_NumRec = 1
        FrmFixed.ShowDialog(Me)
        If PassGo Then
            Call Get_Fields()
            Call Flex_Ref()
        End If
    End Sub

    Private Sub P09_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P09.Click
        FrmMain.SaveFileDialog1.Filter = "Excel 2007 Workbook (*.xlsx) | *.xlsx|Excel 97-2003 Workbook (*.xls) | *.xls"
        ' FileName is cleared first, so cancelling the dialog leaves it empty and nothing is
        ' written. FilterIndex 1 selects .xlsx and 2 selects .xls.
        FrmMain.SaveFileDialog1.FileName = ""
        FrmMain.SaveFileDialog1.Title = "Save As ..."
        FrmMain.SaveFileDialog1.InitialDirectory = ""
        FrmMain.SaveFileDialog1.ValidateNames = False
        FrmMain.SaveFileDialog1.ShowDialog()
        Me.Cursor = Cursors.WaitCursor
        If FrmMain.SaveFileDialog1.FileName <> "" Then Call Create_Excel_File(FrmMain.SaveFileDialog1.FileName, DG, FrmMain.SaveFileDialog1.FilterIndex)
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Fills a DataSet table named ACC_A with every column of the rows matching the last grid
    ''' filter, ordered by Code, and passes it to report 1.
    ''' </summary>
    Private Sub P10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P10.Click
        Dim DS As New DataSet, DA1 As New SqlDataAdapter, DA As New OleDbDataAdapter
        If MdlConnection.DatabaseType Then
            DA1 = New SqlClient.SqlDataAdapter("SELECT * FROM ACC_A" & SWhere & TSFilter & " Order By [Code]", GSQLConnection)
            DA1.Fill(DS, "ACC_A")
        Else
            DA = New System.Data.OleDb.OleDbDataAdapter("SELECT * FROM ACC_A" & SWhere & TSFilter & " Order By [Code]", AccessConnection)
            DA.Fill(DS, "ACC_A")
        End If
        Call ClassReport.Print_Crystal(DS, 1, True)
        DS.Clear()
    End Sub

    ''' <summary>
    ''' Looks up the Code of the current grid row by its Number, puts it in tCode, and opens FrmAA2;
    ''' the grid is not reloaded afterwards.
    ''' </summary>
    Private Sub P11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P11.Click
        On Error Resume Next
        If DG.RowCount > 0 Then
            Dim FrmAND As New FrmAA2 : DG.Focus()
            If MdlConnection.DatabaseType Then
                GSQLCmd.CommandText = "SELECT * FROM [ACC_A] Where [Number] = " & DG.Item(0, DG.CurrentRow.Index).Value
                GDR = GSQLCmd.ExecuteReader
                GDR.Read()
                If GDR.HasRows Then tCode = GDR.Item("Code")
                GDR.Close()
            Else
                AccessCmd.CommandText = "SELECT * FROM [ACC_A] Where [Number] = " & DG.Item(0, DG.CurrentRow.Index).Value
                AccessDR = AccessCmd.ExecuteReader
                AccessDR.Read()
                If AccessDR.HasRows Then tCode = AccessDR.Item("Code")
                AccessDR.Close()
            End If
            If Users_Check(10) Then
                FrmAND.Show(Me)
            Else
                FrmAND.ShowDialog(Me)
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enter in any of the four filter boxes reloads the grid without the tree filter.
    ''' </summary>
    Private Sub SCode_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SCode.KeyDown, SName.KeyDown, KindR.KeyDown, Kind.KeyDown
        If e.KeyCode = Keys.Enter Then
            FT = True
            Call Flex_Ref()
        End If
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged, CheckBox2.CheckedChanged, CheckBox3.CheckedChanged
        FT = True
        Call Flex_Ref()
    End Sub

    ''' <summary>
    ''' Also checks Is_SP, because filling KindR during Load raises this event before the first real
    ''' load.
    ''' </summary>
    Private Sub Kind_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Kind.SelectedIndexChanged, KindR.SelectedIndexChanged
        If Not Is_SP Then Exit Sub
        FT = True
        Call Flex_Ref()
    End Sub

    ''' <summary>
    ''' The only place that turns the tree filter on: the grid then shows the selected account and
    ''' its direct children.
    ''' </summary>
    Private Sub Tree1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles Tree1.AfterSelect
        FT = False
        Call Flex_Ref()
    End Sub

    ''' <summary>
    ''' Enter opens the editor like P04. SuppressKeyPress stops the grid's own Enter handling, which
    ''' would move to the next row.
    ''' </summary>
    Private Sub DG_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DG.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Return And DG.RowCount > 0 Then
            e.SuppressKeyPress = True
            Dim FrmAN As New FrmAN1
            T_NumRec = Val(DG.Item(0, DG.CurrentRow.Index).Value)
            tCodeR = ""
            New_Edit(0) = P04.Enabled
            Is_Save(0) = False
            If Users_Check(10) Then
                FrmAN.Show(Me)
            Else
                FrmAN.ShowDialog(Me)
            End If
            If Is_Save(0) Then Call Flex_Ref()
        End If
    End Sub

    ''' <summary>
    ''' Toggles the Select mark of the clicked row in the database and in the grid cell at the same
    ''' time, so no reload is needed. The last grid column is taken to be [Select]; CheckBox3 then
    ''' shows only marked rows.
    ''' </summary>
    Private Sub DG_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DG.Click
        On Error Resume Next
        If DG.RowCount = 0 Then Exit Sub
        If DG.Item(DG.ColumnCount - 1, DG.CurrentRow.Index).Value = "" Then
            Call Data_UpDate("ACC_A", "[Select] = 'X'", " Where [Number] = " & Val(DG.Item(0, DG.CurrentRow.Index).Value))
            DG.Item(DG.ColumnCount - 1, DG.CurrentRow.Index).Value = "X"
        Else
            Call Data_UpDate("ACC_A", "[Select] = ''", " Where [Number] = " & Val(DG.Item(0, DG.CurrentRow.Index).Value))
            DG.Item(DG.ColumnCount - 1, DG.CurrentRow.Index).Value = ""
        End If
    End Sub

    Private Sub Tree1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Tree1.MouseDown
        ' MousePosition is in screen coordinates, which PopMnu.Show expects here. A right-click
        ' does not change SelectedNode, so the menu acts on the node already selected.
        If e.Button = Windows.Forms.MouseButtons.Right Then PopMnu.Show(MousePosition.X, MousePosition.Y)
    End Sub

    ''' <summary>
    ''' Opens FrmAN1 for a new account placed by the selected tree node. If that node's NoName is
    ''' true, the new account goes under it; otherwise it goes under the node's own parent (CodeR).
    ''' </summary>
    Private Sub NewAC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NewAC.Click
        On Error Resume Next
        Dim FrmAN As New FrmAN1
        tCodeR = "" : New_Edit(0) = True : T_NumRec = 0
        If MdlConnection.DatabaseType Then
            ' With no node selected, the lookup uses an empty code; when it finds no row, tCodeR
            ' stays "".
            GSQLCmd.CommandText = "SELECT * FROM [ACC_A] Where [Code] = '" & If(Tree1.SelectedNode Is Nothing, "", CStr(Val(Tree1.SelectedNode.Text))) & "'"
            GDR = GSQLCmd.ExecuteReader
            GDR.Read()
            If GDR.HasRows Then
                If GDR.Item("NoName") Then
                    tCodeR = GDR.Item("Code")
                Else
                    tCodeR = GDR.Item("CodeR")
                End If
            End If
            GDR.Close()
            Is_Save(0) = False
        Else
            AccessCmd.CommandText = "SELECT * FROM [ACC_A] Where [Code] = '" & If(Tree1.SelectedNode Is Nothing, "", CStr(Val(Tree1.SelectedNode.Text))) & "'"
            AccessDR = AccessCmd.ExecuteReader
            AccessDR.Read()
            If AccessDR.HasRows Then
                If AccessDR.Item("NoName") Then
                    tCodeR = AccessDR.Item("Code")
                Else
                    tCodeR = AccessDR.Item("CodeR")
                End If
            End If
            AccessDR.Close()
            Is_Save(0) = False
        End If
        If Users_Check(10) Then
            FrmAN.Show(Me)
        Else
            FrmAN.ShowDialog(Me)
        End If
        If Is_Save(0) Then Call Flex_Ref()
    End Sub

    ''' <summary>
    ''' Finds the Number of the selected node's account. If no row has that code, T_NumRec stays 0
    ''' and the method exits rather than opening the editor in new mode.
    ''' </summary>
    Private Sub EditAC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditAC.Click
        On Error Resume Next
        If DG.RowCount = 0 OrElse Tree1.SelectedNode Is Nothing Then Exit Sub
        Dim FrmAN As New FrmAN1
        tCodeR = "" : New_Edit(0) = P04.Enabled : T_NumRec = 0
        If MdlConnection.DatabaseType Then
            GSQLCmd.CommandText = "SELECT * FROM [ACC_A] Where [Code] = '" & Val(Tree1.SelectedNode.Text) & "'"
            GDR = GSQLCmd.ExecuteReader
            GDR.Read()
            If GDR.HasRows Then T_NumRec = GDR.Item("Number")
            GDR.Close()
            Is_Save(0) = False
        Else
            AccessCmd.CommandText = "SELECT * FROM [ACC_A] Where [Code] = '" & Val(Tree1.SelectedNode.Text) & "'"
            AccessDR = AccessCmd.ExecuteReader
            AccessDR.Read()
            If AccessDR.HasRows Then T_NumRec = AccessDR.Item("Number")
            AccessDR.Close()
            Is_Save(0) = False
        End If
        If T_NumRec = 0 Then Exit Sub
        If Users_Check(10) Then
            FrmAN.Show(Me)
        Else
            FrmAN.ShowDialog(Me)
        End If
        If Is_Save(0) Then Call Flex_Ref()
    End Sub

    ''' <summary>
    ''' Deletes the selected tree node's account using the same two checks as P03 (no ACC_D_E
    ''' reference, no child through CodeR). It deletes by Code, removes the node and leaves the grid
    ''' unchanged until the next refresh.
    ''' </summary>
    Private Sub DeleteAC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles DeleteAC.Click
        On Error Resume Next
        If Tree1.SelectedNode Is Nothing Then Exit Sub
        If Users_Check(1) Then
            T_NumRec = MsgBox("هل أنت متأكد من الحذف ؟", MsgBoxStyle.Critical + MsgBoxStyle.YesNo, STitle)
        Else
            T_NumRec = vbYes
        End If
        If T_NumRec = vbYes Then
            Me.Cursor = Cursors.WaitCursor
            Call Open_Net()
            PassGo = True
            If PassGo Then
                If MdlConnection.DatabaseType Then
                    GSQLCmd.CommandText = "SELECT * FROM ACC_D_E Where [CodeD] = '" & Val(Tree1.SelectedNode.Text) & "' OR E_Code = '" & Val(Tree1.SelectedNode.Text) & "'"
                    GDR = GSQLCmd.ExecuteReader
                    GDR.Read()
                    If GDR.HasRows Then PassGo = False
                    GDR.Close()
                Else
                    AccessCmd.CommandText = "SELECT * FROM ACC_D_E Where [CodeD] = '" & Val(Tree1.SelectedNode.Text) & "' OR E_Code = '" & Val(Tree1.SelectedNode.Text) & "'"
                    AccessDR = AccessCmd.ExecuteReader
                    AccessDR.Read()
                    If AccessDR.HasRows Then PassGo = False
                    AccessDR.Close()
                End If
            End If
            If PassGo Then
                If MdlConnection.DatabaseType Then
                    GSQLCmd.CommandText = "SELECT * FROM [ACC_A] Where [CodeR] = '" & Val(Tree1.SelectedNode.Text) & "'"
                    GDR = GSQLCmd.ExecuteReader
                    GDR.Read()
                    If GDR.HasRows Then PassGo = False
                    GDR.Close()
                Else
                    AccessCmd.CommandText = "SELECT * FROM [ACC_A] Where [CodeR] = '" & Val(Tree1.SelectedNode.Text) & "'"
                    AccessDR = AccessCmd.ExecuteReader
                    AccessDR.Read()
                    If AccessDR.HasRows Then PassGo = False
                    AccessDR.Close()
                End If
                If PassGo Then
                    Call Data_Delete("ACC_A", " Where [Code] = '" & Val(Tree1.SelectedNode.Text) & "'")
                    Tree1.SelectedNode.Remove()
                Else
                    MsgBox("لا تستطيع حذف الحساب لوجود حسابات تابعة له", MsgBoxStyle.Exclamation, STitle)
                End If
            Else
                MsgBox("لا تستطيع حذف حساب مرتبط بعمليات حسابية", MsgBoxStyle.Exclamation, STitle)
            End If
            Me.Cursor = Cursors.Default
            Call Close_Net()
        End If
    End Sub

    ''' <summary>
    ''' Sends the selected node's Code to FrmAA2 through tCode, the same way P11 does for a grid
    ''' row. tCode keeps its old value if no row matches.
    ''' </summary>
    Private Sub MoveAC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveAC.Click
        If Tree1.SelectedNode Is Nothing Then Exit Sub
        Dim FrmAND As New FrmAA2
        If MdlConnection.DatabaseType Then
            GSQLCmd.CommandText = "SELECT * FROM [ACC_A] Where [Code] = '" & Val(Tree1.SelectedNode.Text) & "'"
            GDR = GSQLCmd.ExecuteReader
            GDR.Read()
            If GDR.HasRows Then tCode = GDR.Item("Code")
            GDR.Close()
        Else
            AccessCmd.CommandText = "SELECT * FROM [ACC_A] Where [Code] = '" & Val(Tree1.SelectedNode.Text) & "'"
            AccessDR = AccessCmd.ExecuteReader
            AccessDR.Read()
            If AccessDR.HasRows Then tCode = AccessDR.Item("Code")
            AccessDR.Close()
        End If
        If Users_Check(10) Then
            FrmAND.Show(Me)
        Else
            FrmAND.ShowDialog(Me)
        End If
    End Sub
End Class
