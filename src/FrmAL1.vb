''' <summary>
''' Lists ACC_A account rows in a grid filtered by code, name, kind, KindR, two check boxes and an
''' optional extra filter, and lets the user pick a row, open it for editing, add a new one, or
''' toggle a per-row "X" mark in [Select]. Flex_Ref is the single reload path: it rebuilds the
''' query, refills the shared DataTable DT and reapplies column layout. Every query branches on
''' DatabaseType between the SqlClient objects and the OleDb objects. Load clears every [Select]
''' mark, keeps Is_SP False while controls are filled so their change events don't query, then runs
''' one refresh. The caller reads the result from DialogResult: OK, Yes or Cancel.
''' </summary>
Public Class FrmAL1
    ''' <summary>
    ''' Ek keeps the Users_Check(10) value from Load so FormClosing can restore it; Xi holds the
    ''' grid width change during a resize; Ni is the [Number] of the row sent for editing, which
    ''' Write_DG re-reads.
    ''' </summary>
    Dim Ek As Boolean, Xi As Integer, Ni As Integer
    ''' <summary>
    ''' DT is reused by every refresh; TSFilter holds extra SQL text from the filter dialog; S1 is
    ''' the WHERE suffix rebuilt on each refresh.
    ''' </summary>
    Dim DT As New DataTable, TSFilter As String, S1 As String

    ''' <summary>
    ''' Re-reads the record whose [Number] is Ni and copies it into cells 1–8 of the current row, so
    ''' an edit shows without reloading the grid; this relies on the current row still being the
    ''' edited one and on Flex_Ref's column order.
    ''' </summary>
    Private Sub Write_DG()
        On Error Resume Next
        If DatabaseType = True Then
            ' Reuses the command object last built by Flex_Ref, whose parameters were cleared
            ' there, so only the text changes.
            GSQLCmd.CommandText = "SELECT * FROM [ACC_A] Where [Number] = " & Ni
            GDR = GSQLCmd.ExecuteReader
            GDR.Read()
            DG(1, DG.CurrentRow.Index).Value = GDR.Item("Code")
            DG(2, DG.CurrentRow.Index).Value = GDR.Item("Name")
            DG(3, DG.CurrentRow.Index).Value = GDR.Item("SNoName")
            DG(4, DG.CurrentRow.Index).Value = GDR.Item("Rased")
            DG(5, DG.CurrentRow.Index).Value = GDR.Item("RMoney")
            DG(6, DG.CurrentRow.Index).Value = GDR.Item("SRased")
            DG(7, DG.CurrentRow.Index).Value = GDR.Item("KindR")
            DG(8, DG.CurrentRow.Index).Value = GDR.Item("Select")
            ' The reader must be closed before the shared connection runs another command.
            GDR.Close()
        Else
            AccessCmd.CommandText = "SELECT * FROM [ACC_A] Where [Number] = " & Ni
            AccessDR = AccessCmd.ExecuteReader
            AccessDR.Read()
            DG(1, DG.CurrentRow.Index).Value = AccessDR.Item("Code")
            DG(2, DG.CurrentRow.Index).Value = AccessDR.Item("Name")
            DG(3, DG.CurrentRow.Index).Value = AccessDR.Item("SNoName")
            DG(4, DG.CurrentRow.Index).Value = AccessDR.Item("Rased")
            DG(5, DG.CurrentRow.Index).Value = AccessDR.Item("RMoney")
            DG(6, DG.CurrentRow.Index).Value = AccessDR.Item("SRased")
            DG(7, DG.CurrentRow.Index).Value = AccessDR.Item("KindR")
            DG(8, DG.CurrentRow.Index).Value = AccessDR.Item("Select")
            AccessDR.Close()
        End If
    End Sub
    ''' <summary>
    ''' P05 depends only on permission 3; P03 needs rows, and P04 needs rows plus permission 2.
    ''' </summary>
    Private Sub S_Enabled()
        On Error Resume Next
        P05.Enabled = Users_CheckL(3)
        If DG.RowCount > 0 Then
            P03.Enabled = True
            P04.Enabled = Users_CheckL(2)
        Else
            P03.Enabled = False
            P04.Enabled = False
        End If
    End Sub
    Private Sub Flex_Ref()
        On Error Resume Next
        ' Is_SP is False during Load, so text changes fired while controls are filled don't run
        ' queries.
        If Is_SP = False Then Exit Sub
        Me.Cursor = Cursors.WaitCursor
        ' Starting again from SSP(0) each time stops the check-box clauses from piling up.
        S1 = SSP(0)

        ' Detaching the grid before DT.Clear avoids the grid reacting to rows being removed.
        DG.DataBindings.Clear()
        DG.DataMember = ""
        DG.ClearSelection()
        DG.DataSource = Nothing
        DT.Clear()

        ' The SP literal differs by provider: a quoted string for SQL Server, a bare boolean for
        ' the OleDb branch.
        If CheckBox1.Checked = True And DatabaseType = True Then S1 = S1 & " And [SP] = 'True'"
        If CheckBox1.Checked = True And DatabaseType = False Then S1 = S1 & " And [SP] = True"
        If CheckBox2.Checked = True Then S1 = S1 & " And [Rased] <> 0"
        ' Query errors from here go to ErrQ and are shown to the user.
        On Error GoTo ErrQ

        If DatabaseType = True Then
            ' Code, name and KindR match anywhere in the value, but Kind only as a prefix: Kind
            ' "12" becomes "12%", matching "123" but not "512".
            GSQLCmd = New SqlClient.SqlCommand("SELECT [Number], [Code], [Name], [SNoName], [Rased], [RMoney], [SRased], [KindR], [Select] FROM ACC_A Where [Code] Like @Code And [Name] Like @Name And [Kind] Like @Kind And [KindR] Like @KindR" & S1 & TSFilter & " Order By [Code]", GSQLConnection)
            GSQLCmd.Parameters.AddWithValue("@Code", "%" & SCode.Text & "%")
            GSQLCmd.Parameters.AddWithValue("@Name", "%" & SName.Text & "%")
            GSQLCmd.Parameters.AddWithValue("@Kind", Kind.Text & "%")
            GSQLCmd.Parameters.AddWithValue("@KindR", "%" & KindR.Text & "%")
            GDR = GSQLCmd.ExecuteReader()
            DT.Load(GDR)
            DG.DataSource = DT
            GDR.Close()
            ' Clearing parameters lets Write_DG and P05 reuse this command with plain text.
            GSQLCmd.Parameters.Clear()
            S_Enabled()
        Else
            ' OleDb binds "?" markers by position, so the parameters must be added in this exact
            ' order; their names are ignored.
            AccessCmd = New OleDb.OleDbCommand("SELECT [Number], [Code], [Name], [SNoName], [Rased], [RMoney], [SRased], [KindR], [Select] FROM ACC_A Where [Code] Like ? And [Name] Like ? And [Kind] Like ? And [KindR] Like ?" & S1 & TSFilter & " Order By [Code]", AccessConnection)
            AccessCmd.Parameters.AddWithValue("@Code", "%" & SCode.Text & "%")
            AccessCmd.Parameters.AddWithValue("@Name", "%" & SName.Text & "%")
            AccessCmd.Parameters.AddWithValue("@Kind", Kind.Text & "%")
            AccessCmd.Parameters.AddWithValue("@KindR", "%" & KindR.Text & "%")
            AccessDR = AccessCmd.ExecuteReader()
            DT.Load(AccessDR)
            DG.DataSource = DT
            AccessDR.Close()
            AccessCmd.Parameters.Clear()
            S_Enabled()
        End If
        ' Layout errors are skipped; the indexes assume the select list order, with [Number] at
        ' column 0 hidden.
        On Error Resume Next

        DG.Columns(1).HeaderText = "رمز الحساب" : DG.Columns(2).HeaderText = "إسم الحساب" : DG.Columns(3).HeaderText = "نوعه"
        DG.Columns(4).HeaderText = "الرصيد" : DG.Columns(5).HeaderText = "العملة" : DG.Columns(6).HeaderText = "نوعه"
        DG.Columns(7).HeaderText = "الرصيد الخاص" : DG.Columns(8).HeaderText = "#"
        DG.Columns(0).Visible = False : DG.Columns(1).Width = 80 : DG.Columns(3).Width = 55 : DG.Columns(4).Width = 100
        DG.Columns(5).Width = 45 : DG.Columns(6).Width = 40 : DG.Columns(7).Width = 180 : DG.Columns(8).Width = 20
        ' The two balance-type columns show only with permission 6.
        DG.Columns(4).Visible = Users_CheckL(6) : DG.Columns(6).Visible = Users_CheckL(6)
        DG.Columns(2).AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill

        If DG.RowCount > 0 Then TQty.Text = "عدد الحسابات : " & DG.Rows.Count Else TQty.Text = "عدد الحسابات : 0"

        Me.Cursor = Cursors.Default
        Exit Sub
' Closes any open reader and clears parameters so the next refresh starts clean; DT was already
' cleared, so the grid stays empty.
ErrQ:
        MsgBox(Err.Description, MsgBoxStyle.Critical)
        If GDR IsNot Nothing AndAlso Not GDR.IsClosed Then GDR.Close()
        If AccessDR IsNot Nothing AndAlso Not AccessDR.IsClosed Then AccessDR.Close()
        If DatabaseType Then GSQLCmd.Parameters.Clear() Else AccessCmd.Parameters.Clear()
        Me.Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Gives rows alternating yellow and white backgrounds.
    ''' </summary>
    Private Sub DG_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DG.CellFormatting
        DG.DefaultCellStyle.BackColor = Color.Yellow
        DG.AlternatingRowsDefaultCellStyle.BackColor = Color.White
    End Sub
    Private Sub FrmAL1_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        On Error Resume Next
        GroupBox1.Width = Me.Width - 40
        ' Xi becomes the width change: a grid going from 500 to 560 gives Xi = 60, so the labels
        ' and SCode shift 60 right and SName and SubTotal grow by 60.
        Xi = DG.Width : DG.Width = GroupBox1.Width : Xi = DG.Width - Xi
        Label1.Left = Label1.Left + Xi : SCode.Left = SCode.Left + Xi : Label2.Left = Label2.Left + Xi : SName.Width = SName.Width + Xi
        SubTotal.Width = SubTotal.Width + Xi
        ' The grid takes the height left after the toolbar, group box and totals bar, less a
        ' 62-pixel margin.
        DG.Height = Me.Height - ToolStrip1.Height - GroupBox1.Height - SubTotal.Height - 62
        TQty.Width = SubTotal.Width / 3
    End Sub
    Private Sub FrmAL1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Escape Then DialogResult = Windows.Forms.DialogResult.Cancel : Close() : Exit Sub
        If e.KeyCode = Keys.F5 Then Flex_Ref() : Exit Sub
    End Sub
    Private Sub FrmAL1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' An empty WHERE argument clears the mark on every ACC_A row before listing.
        Data_UpDate("ACC_A", "[Select] = ''", "")
        Is_SP = False
        Read_Ras(KindR)
        ' Setting SCode and SName fires TextChanged, but Is_SP is still False, so no query runs
        ' until the refresh below.
        TSFilter = "" : Ek = Users_Check(10) : Users_Check(10) = False : SCode.Text = tCode : SName.Text = tName
        Is_SP = True
        Flex_Ref()
    End Sub

    Private Sub FrmAL1_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Users_Check(10) = Ek
    End Sub

    Private Sub P01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P01.Click
        DialogResult = Windows.Forms.DialogResult.Cancel : Close()
    End Sub

    Private Sub P02_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P02.Click
        ' The extra filter is applied only when the dialog sets PassGo.
        T_NumRec = 1
        FrmFilter.ShowDialog(Me)
        If PassGo = True Then
            TSFilter = SFilter : Flex_Ref()
        End If

    End Sub
    Private Sub P03_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P03.Click
        If DG.RowCount > 0 Then
            ' Yes lets the caller tell this button apart from Enter or double-click, which return
            ' OK.
            DialogResult = Windows.Forms.DialogResult.Yes : DG.Focus() : Close()
        End If
    End Sub
    Private Sub P04_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P04.Click
        On Error Resume Next
        Dim FrmAN1 As New FrmAN1 : tCodeR = ""
        DG.Focus() : New_Edit(0) = P04.Enabled : Is_Save(0) = False
        ' Column 0 holds [Number]; it goes to T_NumRec for FrmAN1 and to Ni for Write_DG.
        T_NumRec = Val(DG(0, DG.CurrentRow.Index).Value) : Ni = T_NumRec
        FrmAN1.ShowDialog(Me)
        If Is_Save(0) = True Then
            ' Only the edited row is re-read, keeping the grid position.
            Write_DG()
        End If

    End Sub
    Private Sub P05_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P05.Click
        On Error Resume Next
        ' T_NumRec 0 opens FrmAN1 for a new record.
        Dim FrmAN1 As New FrmAN1 : tCodeR = "" : T_NumRec = 0

        If DG.RowCount > 0 Then
            DG.Focus()
            If DatabaseType = True Then
                GSQLCmd.CommandText = "SELECT * FROM [ACC_A] Where [Number] = " & DG(0, DG.CurrentRow.Index).Value
                GDR = GSQLCmd.ExecuteReader
                GDR.Read()
                ' HasRows guards against the current row having been deleted, leaving tCodeR
                ' empty.
                If GDR.HasRows Then tCodeR = GDR("CodeR")
                GDR.Close()
            Else
                AccessCmd.CommandText = "SELECT * FROM [ACC_A] Where [Number] = " & DG(0, DG.CurrentRow.Index).Value
                AccessDR = AccessCmd.ExecuteReader
                AccessDR.Read()
                If AccessDR.HasRows Then tCodeR = AccessDR("CodeR")
                AccessDR.Close()
            End If
        End If
        Is_Save(0) = False : New_Edit(0) = True : FrmAN1.ShowDialog(Me)
        ' A full refresh places the new row in code order.
        If Is_Save(0) = True Then Flex_Ref()
    End Sub
    Private Sub P06_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) _
    Handles P06.Click
        Flex_Ref()
    End Sub

    ''' <summary>
    ''' Each keystroke in any filter box reruns the query.
    ''' </summary>
    Private Sub SCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SName.TextChanged, SCode.TextChanged, Kind.TextChanged, KindR.TextChanged
        Flex_Ref()
    End Sub

    Private Sub CheckBox1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CheckBox1.CheckedChanged, CheckBox2.CheckedChanged
        Flex_Ref()
    End Sub

    Private Sub SCode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SCode.KeyDown, SName.KeyDown, Kind.KeyDown, KindR.KeyDown
        If e.KeyCode = Keys.Enter Then DG.Focus()
    End Sub

    Private Sub DG_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DG.KeyDown
        ' SuppressKeyPress stops the grid moving to the next row before the form closes.
        If e.KeyCode = Keys.Enter And DG.RowCount > 0 Then e.SuppressKeyPress = True : DialogResult = Windows.Forms.DialogResult.OK : Close()
    End Sub

    Private Sub DG_MouseDoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles DG.MouseDoubleClick
        If DG.RowCount > 0 Then DialogResult = Windows.Forms.DialogResult.OK : Close()
    End Sub

    Private Sub DG_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles DG.Click
        On Error Resume Next
        If DG.RowCount = 0 Then Exit Sub
        ' Toggles the last column ([Select]) between "" and "X", writing the database first and
        ' then the cell so no reload is needed: an empty cell makes the row "X", and clicking
        ' again clears it.
        If DG(DG.ColumnCount - 1, DG.CurrentRow.Index).Value = "" Then Data_UpDate("ACC_A", "[Select] = 'X'", " Where [Number] = " & Val(DG(0, DG.CurrentRow.Index).Value)) : DG(DG.ColumnCount - 1, DG.CurrentRow.Index).Value = "X" Else Data_UpDate("ACC_A", "[Select] = ''", " Where [Number] = " & Val(DG(0, DG.CurrentRow.Index).Value)) : DG(DG.ColumnCount - 1, DG.CurrentRow.Index).Value = ""
    End Sub
End Class
