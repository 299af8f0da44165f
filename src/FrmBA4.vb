Imports System.Data.OleDb
Imports System.Data.SqlClient

Public Class FrmBA4
    ''' <summary>
    ''' Scratch value for the resize handler: it first holds GroupBox1's old width, then the change
    ''' in width that is applied to the other controls.
    ''' </summary>
    Private Xi As Integer
    ''' <summary>
    ''' When True, Reading_Record ignores the tree selection. Tree1_AfterSelect sets it False; F5,
    ''' P07 and Enter in a search box set it back to True before reloading.
    ''' </summary>
    Private FT As Boolean = True
    ''' <summary>
    ''' DT is the grid's data source and is refilled by each Flex_Ref. DT1 holds every ACC_B row and
    ''' is used only to build the tree.
    ''' </summary>
    Private DT As New DataTable
    Private DT1 As New DataTable
    ''' <summary>
    ''' Parallel lists that are never shown: entry i of the field, caption and width lists describes
    ''' the same grid column.
    ''' </summary>
    Dim Width_List As New ListBox, Field_List As New ListBox
    ''' <summary>
    ''' TSFilter holds the text taken from FrmFilter. SWhere is the last clause Reading_Record
    ''' built, which P10 reuses. STable is the column list placed after [Number] in the grid query.
    ''' </summary>
    Dim Caption1_List As New ListBox, Caption2_List As New ListBox, TSFilter As String, SWhere, STable As String
    ''' <summary>
    ''' Builds a WHERE clause into S1 with one Like '%text%' test per search box. Single quotes are
    ''' doubled so a typed quote stays literal text. An empty box gives '%%'. With FT False, the
    ''' selected node's leading number narrows the rows to that account and the rows whose CodeR
    ''' names it. For example, node "105 - X" adds " And ([CodeR] = '105' Or [Code] = '105')".
    ''' </summary>
    Private Sub Reading_Record(ByRef S1 As String)
        On Error Resume Next
        S1 = ""
        If FT = False Then
            S1 = Val(Tree1.SelectedNode.Text)
            S1 = " And ([CodeR] = '" & S1 & "' Or [Code] = '" & S1 & "')"
        End If
        S1 = " Where [Code] Like '%" & Replace(SCode.Text, "'", "''") & "%' And [NameA] Like '%" & Replace(SName.Text, "'", "''") & "%' And [AddrA] Like '%" & Replace(AddrA.Text, "'", "''") & "%' And [Phone1] Like '%" & Replace(Phone1.Text, "'", "''") & "%' And [Phone2] Like '%" & Replace(Phone2.Text, "'", "''") & "%' And [Phone3] Like '%" & Replace(Phone3.Text, "'", "''") & "%'" & S1
        If Is_SP = False Then S1 = S1 & " And [Number] = 0"
    End Sub
    ''' <summary>
    ''' Index 0 of every list is seeded for the [Number] column that Flex_Ref always selects first,
    ''' with width "0". Read_Records then receives STable and the lists, so the lists line up with
    ''' the grid's columns.
    ''' </summary>
    Private Sub Get_Fields()
        On Error Resume Next
        Field_List.Items.Clear()
        Width_List.Items.Clear()
        Caption1_List.Items.Clear()
        Caption2_List.Items.Clear()
        Field_List.Items.Add("Number")
        Width_List.Items.Add("0")
        Caption1_List.Items.Add("")
        Caption2_List.Items.Add("")
        Read_Records(STable, Field_List, Caption1_List, Caption2_List, Width_List, 2)
    End Sub
    ''' <summary>
    ''' Column setup is loaded before sizing. Setting Width and Height raises SizeChanged, which
    ''' lays out the controls to fit inside the main window with a 20-pixel margin.
    ''' </summary>
    Private Sub Auto_Size()
        On Error Resume Next
        Get_Fields()
        Me.Top = 20
        Me.Left = 20
        Me.Width = FrmMain.ToolStrip1.Width - 40
        Me.Height = FrmMain.Height - 40
    End Sub
    ''' <summary>
    ''' Grows or shrinks the controls by the change in GroupBox1's width. For example, if the box
    ''' was 900 wide and the form becomes 1040, the box becomes 1000 and Xi = 100. DG, SName and
    ''' SubTotal then widen by 100, and Label1, SCode and Label2 shift right by 100.
    ''' </summary>
    Private Sub FrmBA4_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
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
        ' The grid and the tree share the height left under the toolbar, group box and subtotal
        ' bar, less a 62-pixel margin.
        DG.Height = Me.Height - ToolStrip1.Height - GroupBox1.Height - SubTotal.Height - 62
        Tree1.Height = Me.Height - ToolStrip1.Height - GroupBox1.Height - SubTotal.Height - 62

        TQty.Width = SubTotal.Width / 3
    End Sub
    ''' <summary>
    ''' Sets buttons from permission indexes. Row-dependent actions are enabled only while the grid
    ''' has rows.
    ''' </summary>
    Private Sub S_Enabled()
        On Error Resume Next
        P05.Enabled = Users_CheckL(13)
        If DG.RowCount > 0 Then
            P03.Enabled = Users_CheckL(14)
            P04.Enabled = Users_CheckL(12)
            P06.Enabled = Users_CheckL(15)
            P09.Enabled = Users_CheckL(15)
            P10.Enabled = Users_CheckL(15)
        Else
            P03.Enabled = False
            P04.Enabled = False
            P06.Enabled = False
            P08.Enabled = False
            P09.Enabled = False
            P10.Enabled = False
        End If
        ' Runs after the branch, so P08 follows Users_CheckL(0) whether or not the grid has rows.
        P08.Enabled = Users_CheckL(0)
        NewAC.Enabled = Users_CheckL(13)
        EditAC.Enabled = Users_CheckL(12)
        DeleteAC.Enabled = Users_CheckL(14)
    End Sub
    ''' <summary>
    ''' Reloads all ACC_B rows ordered by Code and rebuilds the tree from each row's Mos level (1 to
    ''' 9). Each row attaches to the most recent node one level up, so the Code order must put every
    ''' parent before its children. A row whose parent level has not yet appeared goes under a
    ''' placeholder node that is never added to the tree, so it stays hidden. Mos values outside 1
    ''' to 9 are skipped.
    ''' </summary>
    Private Sub Tree_Ref()
        On Error Resume Next
        Dim NS1 As New TreeNode, NS2 As New TreeNode, NS3 As New TreeNode, NS4 As New TreeNode, NS5 As New TreeNode
        Dim NS6 As New TreeNode, NS7 As New TreeNode, NS8 As New TreeNode, NS9 As New TreeNode
        If DatabaseType Then
            GSQLCmd = New SqlCommand("SELECT * FROM [ACC_B] Order By [Code]", GSQLConnection)
            GDR = GSQLCmd.ExecuteReader
            ' Cleared before Load so a refresh replaces the rows instead of adding to them.
            DT1.Clear()
            DT1.Load(GDR)
            GDR.Close()
        Else
            AccessCmd = New OleDbCommand("SELECT * FROM [ACC_B] Order By [Code]", AccessConnection)
            AccessDR = AccessCmd.ExecuteReader
            DT1.Clear()
            DT1.Load(AccessDR)
            AccessDR.Close()
        End If
        ' BeginUpdate and EndUpdate hold back repainting while all the nodes are replaced.
        Tree1.BeginUpdate()
        Tree1.Nodes.Clear()
        For J As Integer = 0 To DT1.Rows.Count - 1
            Select Case DT1.Rows(J).Item("Mos").ToString
                Case 1
                    ' The node text "Code - NameA" is a contract with the rest of the class: Val
                    ' on the node text reads the leading Code back out.
                    NS1 = New TreeNode(DT1.Rows(J).Item("Code").ToString & " - " & DT1.Rows(J).Item("NameA").ToString)
                    Tree1.Nodes.Add(NS1)
                Case 2
                    NS2 = New TreeNode(DT1.Rows(J).Item("Code").ToString & " - " & DT1.Rows(J).Item("NameA").ToString)
                    NS1.Nodes.Add(NS2)
                Case 3
                    NS3 = New TreeNode(DT1.Rows(J).Item("Code").ToString & " - " & DT1.Rows(J).Item("NameA").ToString)
                    NS2.Nodes.Add(NS3)
                Case 4
                    NS4 = New TreeNode(DT1.Rows(J).Item("Code").ToString & " - " & DT1.Rows(J).Item("NameA").ToString)
                    NS3.Nodes.Add(NS4)
                Case 5
                    NS5 = New TreeNode(DT1.Rows(J).Item("Code").ToString & " - " & DT1.Rows(J).Item("NameA").ToString)
                    NS4.Nodes.Add(NS5)
                Case 6
                    NS6 = New TreeNode(DT1.Rows(J).Item("Code").ToString & " - " & DT1.Rows(J).Item("NameA").ToString)
                    NS5.Nodes.Add(NS6)
                Case 7
                    NS7 = New TreeNode(DT1.Rows(J).Item("Code").ToString & " - " & DT1.Rows(J).Item("NameA").ToString)
                    NS6.Nodes.Add(NS7)
                Case 8
                    NS8 = New TreeNode(DT1.Rows(J).Item("Code").ToString & " - " & DT1.Rows(J).Item("NameA").ToString)
                    NS7.Nodes.Add(NS8)
                Case 9
                    NS9 = New TreeNode(DT1.Rows(J).Item("Code").ToString & " - " & DT1.Rows(J).Item("NameA").ToString)
                    NS8.Nodes.Add(NS9)
            End Select
        Next
        Tree1.EndUpdate()
    End Sub
    ''' <summary>
    ''' Reloads the grid with [Number] plus the STable columns, filtered by the search boxes, the
    ''' tree (when FT is False) and TSFilter. It returns at once while Is_SP is False. The new
    ''' clause is stored in SWhere so that P10 reports the same rows.
    ''' </summary>
    Private Sub Flex_Ref()
        On Error Resume Next
        If Is_SP = False Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        Reading_Record(SWhere)
        ' The grid is detached before DT is cleared, then rebound after Load.
        DG.DataBindings.Clear()
        DG.DataMember = ""
        DG.ClearSelection()
        DG.DataSource = Nothing
        DT.Clear()
        If DatabaseType Then
            ' TSFilter is joined straight after SWhere, so it must read as a continuation of that
            ' WHERE clause.
            GSQLCmd = New SqlCommand("SELECT [Number], " & STable & " FROM ACC_B" & SWhere & TSFilter & " Order By [Code]", GSQLConnection)
            GDR = GSQLCmd.ExecuteReader
            DT.Load(GDR)
            DG.DataSource = DT
            GDR.Close()
            S_Enabled()
        Else
            AccessCmd = New OleDbCommand("SELECT [Number], " & STable & " FROM ACC_B" & SWhere & TSFilter & " Order By [Code]", AccessConnection)
            AccessDR = AccessCmd.ExecuteReader
            DT.Load(AccessDR)
            DG.DataSource = DT
            AccessDR.Close()
            S_Enabled()
        End If
        ' Applies captions and widths from the parallel lists, which is why Get_Fields must run
        ' before the first load.
        Flex_Size_Caption(DG, Field_List, Caption2_List, Width_List)

        If DG.RowCount > 0 Then TQty.Text = "عدد الزبائن : " & (DG.Rows.Count) Else TQty.Text = "عدد الزبائن : 0"
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Sets grid-wide colors on each formatting call, giving alternating light green and white
    ''' rows.
    ''' </summary>
    Private Sub DG_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DG.CellFormatting
        DG.DefaultCellStyle.BackColor = Color.LightGreen
        DG.AlternatingRowsDefaultCellStyle.BackColor = Color.White
    End Sub
    ''' <summary>
    ''' Esc closes the form. F5 rebuilds the tree and reloads the grid without the tree filter.
    ''' </summary>
    Private Sub FrmBA4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        ElseIf e.KeyCode = Keys.F5 Then
            Call Tree_Ref()
            FT = True : Flex_Ref()
        End If
    End Sub

    ''' <summary>
    ''' Is_SP is held False while sizing and building the tree, so any Flex_Ref reached during setup
    ''' returns. The grid is loaded once, at the end.
    ''' </summary>
    Private Sub FrmBA4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Is_SP = False
        TSFilter = ""
        Auto_Size()
        Tree_Ref()
        Is_SP = True
        Flex_Ref()
    End Sub
    Private Sub FrmBA4_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        DT.Clear()
        DT1.Clear()
    End Sub
    Private Sub P01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P01.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' T_NumRec = 2 is handed to FrmFilter through the shared variable. After the modal dialog,
    ''' PassGo decides whether SFilter is kept in TSFilter, where it then applies to later reloads
    ''' and to P10.
    ''' </summary>
    Private Sub P02_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P02.Click
        T_NumRec = 2
        FrmFilter.ShowDialog(Me)
        If PassGo Then
            TSFilter = SFilter
            Call Flex_Ref()
        End If
    End Sub
    ''' <summary>
    ''' Deletes the selected grid rows. A confirmation box appears only when Users_Check(1) is true;
    ''' otherwise the answer is taken as 6, the Yes result.
    ''' </summary>
    Private Sub P03_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P03.Click
        On Error Resume Next
        If Users_Check(1) Then
            T_NumRec = MsgBox("هل أنت متأكد من الحذف ؟", MsgBoxStyle.Critical + MsgBoxStyle.YesNo, STitle)
        Else
            T_NumRec = 6
        End If
        If T_NumRec = 6 Then
            Me.Cursor = Cursors.WaitCursor
            Call Open_Net()
            ' Each row is checked twice before it is deleted. First, no ACC_B row may name its
            ' code (grid column 1) as CodeR. Second, no ACC_E row may use it as CCode. Only when
            ' both checks pass is it deleted by Number (grid column 0).
            For Each Row As System.Windows.Forms.DataGridViewRow In DG.SelectedRows
                PassGo = True
                If DatabaseType Then
                    GSQLCmd.CommandText = "SELECT * FROM [ACC_B] Where [CodeR] = @CodeR"
                    GSQLCmd.Parameters.Clear()
                    GSQLCmd.Parameters.AddWithValue("@CodeR", DG.Item(1, Row.Index).Value.ToString)
                    GDR = GSQLCmd.ExecuteReader
                    ' HasRows tells whether the query returned any row, so one match is enough to
                    ' block the delete.
                    GDR.Read()
                    If GDR.HasRows Then
                        PassGo = False
                    End If
                    GDR.Close()
                    GSQLCmd.Parameters.Clear()
                Else
                    AccessCmd.CommandText = "SELECT * FROM [ACC_B] Where [CodeR] = ?"
                    AccessCmd.Parameters.Clear()
                    AccessCmd.Parameters.AddWithValue("@CodeR", DG.Item(1, Row.Index).Value.ToString)
                    AccessDR = AccessCmd.ExecuteReader
                    AccessDR.Read()
                    If AccessDR.HasRows Then
                        PassGo = False
                    End If
                    AccessDR.Close()
                    AccessCmd.Parameters.Clear()
                End If
                If PassGo Then
                    If DatabaseType Then
                        GSQLCmd.CommandText = "SELECT * FROM ACC_E Where [CCode] = @CCode"
                        GSQLCmd.Parameters.Clear()
                        GSQLCmd.Parameters.AddWithValue("@CCode", DG.Item(1, Row.Index).Value.ToString)
                        GDR = GSQLCmd.ExecuteReader
                        GDR.Read()
                        If GDR.HasRows Then PassGo = False
                        GDR.Close()
                        GSQLCmd.Parameters.Clear()
                    Else
                        AccessCmd.CommandText = "SELECT * FROM ACC_E Where [CCode] = ?"
                        AccessCmd.Parameters.Clear()
                        AccessCmd.Parameters.AddWithValue("@CCode", DG.Item(1, Row.Index).Value.ToString)
                        AccessDR = AccessCmd.ExecuteReader
                        AccessDR.Read()
                        If AccessDR.HasRows Then PassGo = False
                        AccessDR.Close()
                        AccessCmd.Parameters.Clear()
                    End If
                    If PassGo Then
                        Data_Delete("ACC_B", " Where [Number] = " & DG.Item(0, Row.Index).Value)
                        DG.Rows.RemoveAt(Row.Index)
                    Else
                        MsgBox("لا تستطيع حذف زبون مرتبط بعمليات حسابية", MsgBoxStyle.Exclamation, STitle)
                    End If
                Else
                    MsgBox("لا تستطيع حذف الزبون لوجود زبائن تابعة له", MsgBoxStyle.Exclamation, STitle)

                End If
                ' Lets the form repaint between rows while a long selection is processed.
                Application.DoEvents()
            Next
            Me.Cursor = Cursors.Default
            S_Enabled()
            Close_Net()
            If DG.RowCount > 0 Then
                TQty.Text = "عدد الزبائن : " & (DG.Rows.Count)
            Else
                TQty.Text = "عدد الزبائن : 0"
            End If
        End If
    End Sub

    ''' <summary>
    ''' Opens FrmBN4 for the current row: T_NumRec carries its Number and New_Edit(1) follows P04's
    ''' enabled state. When Users_Check(10) shows the form modelessly, Show returns at once, so
    ''' Is_Save(1) is read before the user acts.
    ''' </summary>
    Private Sub P04_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles P04.Click, DG.MouseDoubleClick
        On Error Resume Next
        If DG.RowCount = 0 Then Exit Sub
        Dim Fa As New FrmBN4
        tCodeR = ""
        DG.Focus()
        New_Edit(1) = P04.Enabled
        Is_Save(1) = False
        T_NumRec = Val(DG.Item(0, DG.CurrentRow.Index).Value)
        If Users_Check(10) Then Fa.Show(Me) Else Fa.ShowDialog(Me)
        If Is_Save(1) Then Flex_Ref()
    End Sub
    ''' <summary>
    ''' Opens FrmBN4 for a new record (T_NumRec = 0). tCodeR is taken from the CodeR of the current
    ''' grid row and stays empty when the grid is empty.
    ''' </summary>
    Private Sub P05_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P05.Click
        On Error Resume Next
        Dim Fa As New FrmBN4
        tCodeR = ""
        T_NumRec = 0
        If DG.RowCount > 0 Then
            DG.Focus()
            If DatabaseType Then
                GSQLCmd.CommandText = "SELECT * FROM [ACC_B] Where [Number] = " & DG.Item(0, DG.CurrentRow.Index).Value
                GDR = GSQLCmd.ExecuteReader
                GDR.Read()
                If GDR.HasRows Then tCodeR = GDR("CodeR")
                GDR.Close()
            Else
                AccessCmd.CommandText = "SELECT * FROM [ACC_B] Where [Number] = " & DG.Item(0, DG.CurrentRow.Index).Value
                AccessDR = AccessCmd.ExecuteReader
                AccessDR.Read()
                If AccessDR.HasRows Then tCodeR = AccessDR("CodeR")
                AccessDR.Close()
            End If
        End If
        Is_Save(1) = False : New_Edit(1) = True
        If Users_Check(10) Then Fa.Show(Me) Else Fa.ShowDialog(Me)

        If Is_Save(1) Then Flex_Ref()
    End Sub
    ''' <summary>
    ''' Header and Footer are set before printing so the printout carries the title and the count
    ''' shown in TQty.
    ''' </summary>
    Private Sub P06_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles P06.Click
        Header = "* قائمة بطاقات الزبائن *"
        Footer = TQty.Text
        ClassPrinter.Print_DataGridView(DG)
    End Sub
    ''' <summary>
    ''' Does the same as F5: rebuilds the tree and reloads the grid without the tree filter.
    ''' </summary>
    Private Sub P07_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles P07.Click
        Call Tree_Ref()
        FT = True : Flex_Ref()
    End Sub

    ''' <summary>
    ''' After FrmFixed reports PassGo, the column setup is read again before reloading, because
    ''' Flex_Ref selects whatever STable now lists.
    ''' </summary>
    Private Sub P08_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles P08.Click
        T_NumRec = 2
        FrmFixed.ShowDialog(Me)

        If PassGo Then

            Get_Fields()
            Flex_Ref()
        End If
    End Sub

    Private Sub P09_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles P09.Click
        FrmMain.SaveFileDialog1.Filter = "Excel 2007 Workbook (*.xlsx) | *.xlsx|Excel 97-2003 Workbook (*.xls) | *.xls"
        ' FileName is cleared first, so a cancelled dialog leaves it empty and no export runs.
        ' FilterIndex 1 means .xlsx and 2 means .xls.
        FrmMain.SaveFileDialog1.FileName = ""
        FrmMain.SaveFileDialog1.Title = "Save As ..."
        FrmMain.SaveFileDialog1.InitialDirectory = ""
        FrmMain.SaveFileDialog1.ValidateNames = False
        FrmMain.SaveFileDialog1.ShowDialog()
        Me.Cursor = Cursors.WaitCursor
        If FrmMain.SaveFileDialog1.FileName <> "" Then Create_Excel_File(FrmMain.SaveFileDialog1.FileName, DG, FrmMain.SaveFileDialog1.FilterIndex)
        Me.Cursor = Cursors.Default

    End Sub

    ''' <summary>
    ''' Selects all columns with the clause from the last Flex_Ref plus TSFilter, and fills them
    ''' into a DataSet table named ACC_B for report 2.
    ''' </summary>
    Private Sub P10_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles P10.Click
        Dim DS As New DataSet
        Dim SQLDa As New SqlDataAdapter, AccDa As New OleDbDataAdapter
        If DatabaseType Then SQLDa = New SqlDataAdapter("SELECT * FROM ACC_B" & SWhere & TSFilter & " Order By [Code]", GSQLConnection) : SQLDa.Fill(DS, "ACC_B") Else AccDa = New OleDbDataAdapter("SELECT * FROM ACC_B" & SWhere & TSFilter & " Order By [Code]", AccessConnection) : AccDa.Fill(DS, "ACC_B")
        ClassReport.Print_Crystal(DS, 2, True)
        DS.Clear()
    End Sub


    ''' <summary>
    ''' Enter in any search box reloads with the tree filter off.
    ''' </summary>
    Private Sub SCode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SCode.KeyDown, SName.KeyDown, AddrA.KeyDown, Phone1.KeyDown, Phone2.KeyDown, Phone3.KeyDown
        If e.KeyCode = Keys.Enter Then
            FT = True : Call Flex_Ref()
        End If
    End Sub
    ''' <summary>
    ''' Selecting a node limits the grid to that account and the rows whose CodeR names it.
    ''' </summary>
    Private Sub Tree1_AfterSelect(ByVal sender As Object, ByVal e As System.Windows.Forms.TreeViewEventArgs) Handles Tree1.AfterSelect
        FT = False : Flex_Ref()
    End Sub
    Private Sub DG_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DG.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Enter And DG.RowCount > 0 Then
            e.SuppressKeyPress = True
            Dim Fa As New FrmBN4
            T_NumRec = Val(DG.Item(0, DG.CurrentRow.Index).Value)
            tCodeR = ""
            New_Edit(1) = P04.Enabled
            Is_Save(1) = False
            If Users_Check(10) Then Fa.Show(Me) Else Fa.ShowDialog(Me)
            If Is_Save(1) Then Flex_Ref()
        End If
    End Sub
    ''' <summary>
    ''' A right-click first selects the node under the cursor, so the menu actions work on it. A
    ''' click on empty space keeps the previous selection.
    ''' </summary>
    Private Sub Tree1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Tree1.MouseDown
        If e.Button = Windows.Forms.MouseButtons.Right Then
            Dim HitNode As TreeNode = Tree1.GetNodeAt(e.X, e.Y)
            If HitNode IsNot Nothing Then Tree1.SelectedNode = HitNode
            PopMnu.Show(MousePosition.X, MousePosition.Y)
        End If
    End Sub
    ''' <summary>
    ''' Opens FrmBN4 for a new account placed by the selected node. If that node's row has NoName
    ''' set, its own Code becomes tCodeR; otherwise its CodeR does. With no node selected, the
    ''' lookup is for Code '' and tCodeR stays empty unless a row has an empty Code.
    ''' </summary>
    Private Sub NewAC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles NewAC.Click
        On Error Resume Next
        Dim Fa As New FrmBN4
        tCodeR = ""
        New_Edit(1) = True
        T_NumRec = 0
        If DatabaseType Then
            GSQLCmd.CommandText = "SELECT * FROM [ACC_B] Where [Code] = '" & If(Tree1.SelectedNode Is Nothing, "", CStr(Val(Tree1.SelectedNode.Text))) & "'"
            GDR = GSQLCmd.ExecuteReader
            GDR.Read()
            If GDR.HasRows Then If GDR("NoName") Then tCodeR = GDR("Code") Else tCodeR = GDR("CodeR")
            GDR.Close()
            Is_Save(1) = False
        Else
            AccessCmd.CommandText = "SELECT * FROM [ACC_B] Where [Code] = '" & If(Tree1.SelectedNode Is Nothing, "", CStr(Val(Tree1.SelectedNode.Text))) & "'"
            AccessDR = AccessCmd.ExecuteReader
            AccessDR.Read()
            If AccessDR.HasRows Then If AccessDR("NoName") Then tCodeR = AccessDR("Code") Else tCodeR = AccessDR("CodeR")
            AccessDR.Close()
            Is_Save(1) = False
        End If
        If Users_Check(10) Then Fa.Show(Me) Else Fa.ShowDialog(Me)
        If Is_Save(1) Then Flex_Ref()
    End Sub
    ''' <summary>
    ''' Edits the account behind the selected node by looking up its Number from the node's code. It
    ''' stops if no row matches, leaving T_NumRec at 0.
    ''' </summary>
    Private Sub EditAC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditAC.Click
        On Error Resume Next
        If DG.RowCount = 0 Or Tree1.SelectedNode Is Nothing Then Exit Sub
        Dim Fa As New FrmBN4
        tCodeR = ""
        New_Edit(1) = P04.Enabled : T_NumRec = 0
        If DatabaseType Then
            GSQLCmd.CommandText = "SELECT * FROM [ACC_B] Where [Code] = '" & Val(Tree1.SelectedNode.Text) & "'"
            GDR = GSQLCmd.ExecuteReader
            GDR.Read()
            If GDR.HasRows Then T_NumRec = GDR("Number")
            GDR.Close()
            Is_Save(1) = False
        Else
            AccessCmd.CommandText = "SELECT * FROM [ACC_B] Where [Code] = '" & Val(Tree1.SelectedNode.Text) & "'"
            AccessDR = AccessCmd.ExecuteReader
            AccessDR.Read()
            If AccessDR.HasRows Then T_NumRec = AccessDR("Number")
            AccessDR.Close()
            Is_Save(1) = False
        End If
        If T_NumRec = 0 Then Exit Sub
        If Users_Check(10) Then Fa.Show(Me) Else Fa.ShowDialog(Me)
        If Is_Save(1) Then Flex_Ref()
    End Sub
    ''' <summary>
    ''' Deletes the account behind the selected node. It is blocked if any ACC_E row uses the code
    ''' as CCode, checked first, or if any ACC_B row names it as CodeR. On success the node is
    ''' removed from the tree directly, while the grid keeps its rows until the next reload.
    ''' </summary>
    Private Sub DeleteAC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DeleteAC.Click
        On Error Resume Next
        If Tree1.SelectedNode Is Nothing Then Exit Sub
        If Users_Check(1) Then
            T_NumRec = MsgBox("هل أنت متأكد من الحذف ؟", MsgBoxStyle.Critical + MsgBoxStyle.YesNo, STitle)
        Else
            T_NumRec = 6
        End If
        If T_NumRec = 6 Then
            Me.Cursor = Cursors.WaitCursor
            Call Open_Net()
            PassGo = True
            If PassGo Then
                If DatabaseType Then
                    GSQLCmd.CommandText = "SELECT * FROM ACC_E Where [CCode] = '" & Val(Tree1.SelectedNode.Text) & "'"
                    GDR = GSQLCmd.ExecuteReader
                    GDR.Read()
                    If GDR.HasRows Then PassGo = False
                    GDR.Close()
                Else
                    AccessCmd.CommandText = "SELECT * FROM ACC_E Where [CCode] = '" & Val(Tree1.SelectedNode.Text) & "'"
                    AccessDR = AccessCmd.ExecuteReader
                    AccessDR.Read()
                    If AccessDR.HasRows Then PassGo = False
                    AccessDR.Close()
                End If
            End If
            If PassGo Then
                If DatabaseType Then
                    GSQLCmd.CommandText = "SELECT * FROM [ACC_B] Where [CodeR] = '" & Val(Tree1.SelectedNode.Text) & "'"
                    GDR = GSQLCmd.ExecuteReader
                    GDR.Read()
                    If GDR.HasRows Then PassGo = False
                    GDR.Close()
                Else
                    AccessCmd.CommandText = "SELECT * FROM [ACC_B] Where [CodeR] = '" & Val(Tree1.SelectedNode.Text) & "'"
                    AccessDR = AccessCmd.ExecuteReader
                    AccessDR.Read()
                    If AccessDR.HasRows Then PassGo = False
                    AccessDR.Close()
                End If
                If PassGo Then
                    Data_Delete("ACC_B", " Where [Code] = '" & Val(Tree1.SelectedNode.Text) & "'")
                    Tree1.SelectedNode.Remove()
                Else
                    MsgBox("لا تستطيع حذف الزبون لوجود زبائن تابعة له", MsgBoxStyle.Exclamation, STitle)

                End If
            Else
                MsgBox("لا تستطيع حذف زبون مرتبط بعمليات حسابية", MsgBoxStyle.Exclamation, STitle)

            End If
            Me.Cursor = Cursors.Default
            Call Close_Net()
        End If
    End Sub

End Class
