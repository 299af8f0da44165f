' Lists rows of the ACC_D_E table in the grid DG, filtered by a date range, two checked lists of
' document types, the SMoney combo and several text boxes, and opens the matching entry form for a
' chosen row. Reading_Record builds the WHERE text into SWhere, and Flex_Ref runs it against SQL
' Server or Access, depending on DatabaseType, then shows a row count and debit and credit totals.
' Get_Fields builds parallel column lists with a Number column first and a Num column last.
' Open_Form, P04 and P11 rely on that layout to find the current row again. Load keeps Is_SP False
' until setup ends, so change events do not refresh early.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Public Class FrmQA5
    ''' <summary>
    ''' Holds the GroupBox1 width before a resize, then the change in width that every moved control
    ''' is shifted by.
    ''' </summary>
    Dim Xi As Integer
    ''' <summary>
    ''' One table is reused by every refresh: it is cleared and reloaded, never replaced.
    ''' </summary>
    Dim DT As New DataTable
    Dim Ok As Boolean = False
    ''' <summary>
    ''' Four parallel lists: item i of each describes the same grid column (field name, width, two
    ''' captions).
    ''' </summary>
    Private Width_List, Field_List, Caption1_List, Caption2_List As New ListBox
    ''' <summary>
    ''' TSFilter is extra SQL from FrmFilter, appended right after SWhere; STable is inserted
    ''' between [Number] and [Num] in the SELECT.
    ''' </summary>
    Dim TSFilter, SWhere, STable As String

    ''' <summary>
    ''' Overwrites SS with a full WHERE clause. Date literals use single quotes for SQL Server and #
    ''' for Access.
    ''' </summary>
    Private Sub Reading_Record(ByRef SS As String)
        On Error Resume Next
        Dim I As Integer
        Dim J As Integer
        If DatabaseType = True Then
            SS = " Where E_Date Between '" & Format(FDate.Value, R_Date) & "'" & _
                                " And '" & Format(TDate.Value, R_Date) & "'"
        Else
            SS = " Where E_Date Between #" & Format(FDate.Value, R_Date) & "#" & _
                                " And #" & Format(TDate.Value, R_Date) & "#"
        End If
        '----------------------------
        For I = 0 To List1.Items.Count - 1
            ' Each unchecked type adds a NoInv <> clause, so only checked types stay in the
            ' result.
            If List1.GetItemChecked(I) = False Then
                SS = SS & " And [NoInv] <> '" & List1.Items(I) & "'"
            End If
        Next I
        '-----------------------------------------
        For J = 0 To List2.Items.Count - 1
            If List2.GetItemChecked(J) = False Then
                SS = SS & " And [NoInv] <> '" & List2.Items(J) & "'"
            End If
        Next J

        ' Rows whose debit plus credit is zero are dropped. Each text box becomes LIKE '%text%'
        ' with quotes doubled, so an empty box matches any non-NULL value, while rows holding NULL
        ' in that column fail the LIKE.
        SS = SS & " And (E_Maden + E_Daen) <> 0 And [CodeD] Like '%" & CodeD.Text.Replace("'", "''") & "%'" & " And E_Code Like '%" & SCode.Text.Replace("'", "''") & "%'" & _
                           " And [NameD] Like '%" & NameD.Text.Replace("'", "''") & "%'" & _
                           " And [Name] Like '%" & SName.Text.Replace("'", "''") & "%'" & _
                           " And E_Money Like '%" & SMoney.Text.Replace("'", "''") & "%'" & _
                           " And [NumRec] Like '%" & SNumRec.Text.Replace("'", "''") & "%'" & _
                           " And E_Note Like '%" & E_Note.Text.Replace("'", "''") & "%'" & _
                           " And Note Like '%" & Note.Text.Replace("'", "''") & "%'"
        ' Is_SP is False only while FrmQA5_Load runs, so the first query keeps only rows with
        ' Number = 0.
        If Is_SP = False Then
            SS = SS & " And [Number] = 0"
        End If
    End Sub

    ''' <summary>
    ''' The list order must match the SELECT in Flex_Ref ([Number], STable, [Num]), because other
    ''' methods read column 0 and the last column. Both ends get width 0 and empty captions.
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
        ' Read_Records adds the middle columns; the same number 15 is put into T_NumRec before
        ' FrmFilter and FrmFixed open.
        Read_Records(STable, Field_List, Caption1_List, Caption2_List, Width_List, 15)
        Field_List.Items.Add("Num")
        Width_List.Items.Add("0")
        Caption1_List.Items.Add("")
        Caption2_List.Items.Add("")
    End Sub
    '-------------------------------------------------------------------------
    Private Sub Auto_Size()
        ' Get_Fields runs before the form is resized and before Flex_Ref, so the column lists
        ' exist when the grid is first loaded.
        On Error Resume Next
        Get_Fields()
        Me.Top = 20
        Me.Left = 20
        Me.Width = FrmMain.ToolStrip1.Width - 40
        Me.Height = FrmMain.Height - 40
    End Sub

    Private Sub FrmQA5_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        On Error Resume Next
        ' Example: GroupBox1 goes from 900 to 1100 when the form is 1140 wide, so Xi = 200; the
        ' controls below shift right by 200 and the wide boxes grow by 200.
        Xi = GroupBox1.Width
        GroupBox1.Width = Me.Width - 40
        Xi = GroupBox1.Width - Xi
        DG.Width = DG.Width + Xi
        Label3.Left = Label3.Left + Xi
        FDate.Left = FDate.Left + Xi
        Label4.Left = Label4.Left + Xi
        TDate.Left = TDate.Left + Xi
        Label2.Left = Label2.Left + Xi
        SMoney.Left = SMoney.Left + Xi
        Label6.Left = Label6.Left + Xi
        SNumRec.Left = SNumRec.Left + Xi
        Label1.Left = Label1.Left + Xi
        SCode.Left = SCode.Left + Xi
        SName.Width = SName.Width + Xi
        Label11.Left = Label11.Left + Xi
        CodeD.Left = CodeD.Left + Xi
        NameD.Width = NameD.Width + Xi
        Label12.Left = Label12.Left + Xi
        E_Note.Width = E_Note.Width + Xi
        Label5.Left = Label5.Left + Xi
        Note.Width = Note.Width + Xi
        SubTotal.Width = SubTotal.Width + Xi

        ' The grid takes the height left after the toolbar, group box and totals strip, less a
        ' 62-pixel margin.
        DG.Height = Me.Height - ToolStrip1.Height - GroupBox1.Height - SubTotal.Height - 62
        ' The three total labels share SubTotal equally, e.g. a width of 900 gives 300 each.
        TQty.Width = System.Math.Round(SubTotal.Width / 3)
        Daen.Width = System.Math.Round(SubTotal.Width / 3)
        Maden.Width = System.Math.Round(SubTotal.Width / 3)
    End Sub
    '-----------------
    Private Sub S_Enabled()
        ' The action buttons are enabled only when rows exist and the matching permission check
        ' passes.
        On Error Resume Next
        If DG.RowCount > 0 Then
            P04.Enabled = Users_CheckL(2)
            P06.Enabled = Users_CheckL(152)
            P09.Enabled = Users_CheckL(152)
            P10.Enabled = Users_CheckL(152)
            P11.Enabled = Users_CheckL(153)
        Else
            P04.Enabled = False
            P06.Enabled = False
            P08.Enabled = False
            P09.Enabled = False
            P10.Enabled = False
            P11.Enabled = False
        End If
        ' Runs after the If, so P08 follows Users_CheckL(0) even when the grid is empty.
        P08.Enabled = Users_CheckL(0)
    End Sub
    '-----------------------------------------------------------------------------
    Private Sub Flex_Ref()
        ' SWhere is rebuilt first, so every refresh picks up the current dates, lists and text
        ' boxes.
        On Error Resume Next
        Me.Cursor = Cursors.WaitCursor
        Reading_Record(SWhere)
        ' The grid is unbound before DT.Clear and rebound after Load, so it never shows a
        ' half-filled table.
        DG.DataBindings.Clear()
        DG.DataMember = ""
        DG.ClearSelection()
        DG.DataSource = Nothing
        DT.Clear()
        If DatabaseType = True Then
            ' Ordering by date, then NumB, Number and Num keeps the lines of one entry together in
            ' date order.
            GSQLCmd = New SqlCommand("SELECT [Number], " & STable & ", [Num]" & _
                              " FROM ACC_D_E" & _
                              SWhere & TSFilter & _
                              " Order By [E_Date], [NumB], [Number], [Num]", GSQLConnection)
            GDR = GSQLCmd.ExecuteReader
            DT.Load(GDR)
            DG.DataSource = DT
            ' The reader is closed before the same command object is reused for the totals query.
            GDR.Close()
            ' Called after binding so that RowCount reflects the new rows.
            S_Enabled()
        Else
            AccessCmd = New OleDbCommand("SELECT [Number], " & STable & ", [Num]" & _
                              " FROM ACC_D_E" & _
                              SWhere & TSFilter & _
                              " Order By [E_Date], [NumB], [Number], [Num]", AccessConnection)
            AccessDR = AccessCmd.ExecuteReader
            DT.Load(AccessDR)
            DG.DataSource = DT
            AccessDR.Close()
            S_Enabled()
        End If
        ' Applies the field, caption and width lists from Get_Fields to the grid columns.
        Flex_Size_Caption(DG, Field_List, Caption2_List, Width_List)
        If DG.RowCount > 0 Then
            TQty.Text = "عدد الحركات : " & DG.Rows.Count
            If DatabaseType = True Then
                ' Rows with Code 1 or 2 count both sides. Example: E_Maden 0, E_Daen 50, E_SolM 2
                ' gives SMaden 100 and SDaen 100 for Code 1, but SMaden 0 and SDaen 100 for Code
                ' 0.
                GSQLCmd.CommandText = "Select Sum(([E_Maden] * [E_SolM]) + (CASE [Code] WHEN 1 THEN E_Daen WHEN 2 THEN E_Daen ELSE 0 END * [E_SolM])) AS SMaden, Sum(([E_Daen] * [E_SolM]) + (CASE [Code] WHEN 1 THEN E_Maden WHEN 2 THEN E_Maden ELSE 0 END * [E_SolM])) AS SDaen" & _
                                      " From ACC_D_E" & _
                                      SWhere & TSFilter
                GDR = GSQLCmd.ExecuteReader
                GDR.Read()
                ' Rounded to Users_Digits places, e.g. 12.3456 with 2 digits shows 12.35.
                Maden.Text = "مجموع مدين : " & Math.Round(GDR("SMaden"), Users_Digits)
                Daen.Text = "مجموع دائن : " & Math.Round(GDR("SDaen"), Users_Digits)
                GDR.Close()
            Else
                AccessCmd.CommandText = "Select Sum(([E_Maden] * [E_SolM]) + (IIf ([Code] = 1 Or [Code] = 2, E_Daen, 0) * [E_SolM])) AS SMaden, Sum(([E_Daen] * [E_SolM]) + (IIf ([Code] = 1 Or [Code] = 2, E_Maden, 0) * [E_SolM])) AS SDaen" & _
                                        " From ACC_D_E" & _
                                        SWhere & TSFilter
                AccessDR = AccessCmd.ExecuteReader
                AccessDR.Read()
                Maden.Text = "مجموع مدين : " & Math.Round(AccessDR("SMaden"), Users_Digits)
                Daen.Text = "مجموع دائن : " & Math.Round(AccessDR("SDaen"), Users_Digits)
                AccessDR.Close()
            End If
        Else
            ' With no rows the totals query is skipped and zeros are shown directly.
            TQty.Text = "عدد الحركات : 0"
            Maden.Text = "مجموع مدين : 0"
            Daen.Text = "مجموع دائن : 0"
        End If
        Me.Cursor = Cursors.Default
    End Sub
    '---------------------------------------------------------------
    Private Sub DG_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DG.CellFormatting
        ' Re-applies the alternating yellow and white row colours each time a cell is formatted.
        DG.DefaultCellStyle.BackColor = Color.Yellow
        DG.AlternatingRowsDefaultCellStyle.BackColor = Color.White
    End Sub
    '---------------------------------------------------------------------------------
    Private Sub Add_List1()
        ' List1 gets only the types the user is permitted, all checked. List2 always gets all five
        ' types, checked only when permitted. Example: if Users_CheckL(31) is False, the two
        ' receipt items in List2 are unchecked and add two NoInv <> clauses.
        On Error Resume Next
        List1.Items.Clear()
        List2.Items.Clear()
        If Users_CheckL(21) = True Then
            List1.Items.Add("سند قيد", True)
            List1.Items.Add("سند نقدي", True)
            List2.Items.Add("سند قيد", True)
            List2.Items.Add("سند نقدي", True)
        Else
            List2.Items.Add("سند قيد", False)
            List2.Items.Add("سند نقدي", False)
        End If
        If Users_CheckL(31) = True Then
            List1.Items.Add("إيصال قبض", True)
            List1.Items.Add("إيصال دفع", True)
            List2.Items.Add("إيصال قبض", True)
            List2.Items.Add("إيصال دفع", True)
        Else
            List2.Items.Add("إيصال قبض", False)
            List2.Items.Add("إيصال دفع", False)
        End If
        If Users_CheckL(41) = True Then
            List1.Items.Add("بيان تعبئة", True)
            List2.Items.Add("بيان تعبئة", True)
        Else
            List2.Items.Add("بيان تعبئة", False)
        End If
        ' Setting the selection raises List1_SelectedValueChanged, which returns at once while
        ' Is_SP is False. If List1 is empty, the error raised here is skipped by On Error Resume
        ' Next.
        List1.SelectedIndex = 0
        List2.SelectedIndex = 0
    End Sub
    '----------------------------------------------------------------------------
    Private Sub FrmQA5_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape closes the form and F5 reruns the query.
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        ElseIf e.KeyCode = Keys.F5 Then
            Flex_Ref()
        End If
    End Sub
    '-------------------------------------------------------------------------------------------------
    Private Sub FrmQA5_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Is_SP stays False during setup, so the list and combo changes below do not trigger
        ' Flex_Ref.
        Is_SP = False
        TDate.Value = Now.Date
        ' The default range is one month back to today; Get_Dates may replace it when
        ' Users_Check(6) is True.
        FDate.Value = DateAdd("M", -1, Now.Date)
        If Users_Check(6) = True Then Get_Dates(FDate.Value, TDate.Value, "ACC_E")
        Add_List1()
        Read_SMoney(SMoney)
        ' The empty item lets SMoney match every value, since the LIKE becomes '%%'.
        SMoney.Items.Add("")
        TSFilter = ""
        Auto_Size()
        Flex_Ref()
        ' From here on, selection and combo changes refresh the grid.
        Is_SP = True
    End Sub
    '------------------------------------------------------------------------------------------
    Private Sub FrmQA5_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Empties the shared table when the form closes.
        DT.Clear()
    End Sub
    '--------------------------------------------
    Private Sub P01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P01.Click
        Me.Close()
    End Sub
    '-------------------------------------------------------------------------------------------------------
    Private Sub P02_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P02.Click
        ' FrmFilter is opened with T_NumRec = 15. When PassGo is True afterwards, SFilter becomes
        ' TSFilter and the grid is requeried.
        T_NumRec = 15
        FrmFilter.ShowDialog(Me)
        If PassGo = True Then
            TSFilter = SFilter
            Flex_Ref()
        End If
    End Sub
    '----------------------
    Private Sub P04_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P04.Click
        On Error Resume Next
        ' The current row is found again by Number (column 0) and Num (last column). The NumCode
        ' it reads goes into T_NumRec before FrmAN1 opens.
        If DG.RowCount = 0 Then Exit Sub
        Dim Form As New FrmAN1
        tCodeR = ""
        DG.Focus()
        ' Passes whether P04 was enabled into slot 0 of New_Edit.
        New_Edit(0) = P04.Enabled
        If DatabaseType = True Then
            GSQLCmd.CommandText = "SELECT * FROM [ACC_D_E] Where [Number] = " & Val(DG(0, DG.CurrentRow.Index).Value) & " And [Num] = " & Val(DG(DG.ColumnCount - 1, DG.CurrentRow.Index).Value)
            GDR = GSQLCmd.ExecuteReader
            GDR.Read()
            ' If no row matches, T_NumRec keeps its previous value.
            If GDR.HasRows = True Then T_NumRec = GDR("NumCode")
            GDR.Close()
            Is_Save(0) = False
        Else
            AccessCmd.CommandText = "SELECT * FROM [ACC_D_E] Where [Number] = " & Val(DG(0, DG.CurrentRow.Index).Value) & " And [Num] = " & Val(DG(DG.ColumnCount - 1, DG.CurrentRow.Index).Value)
            AccessDR = AccessCmd.ExecuteReader
            AccessDR.Read()
            If AccessDR.HasRows = True Then T_NumRec = AccessDR("NumCode")
            AccessDR.Close()
            Is_Save(0) = False
        End If
        ' Users_Check(10) selects a modeless window; otherwise the form opens modally.
        If Users_Check(10) = True Then
            Form.Show(Me)
        Else
            Form.ShowDialog(Me)
        End If
    End Sub
    '---------------
    Private Sub P06_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P06.Click
        ' The footer copies the current total labels, so the printout matches the last refresh.
        Header = "الحركة اليومية للحسابات - خلال الفترة من " & FDate.Value & " ولغاية " & TDate.Value
        Footer = TQty.Text & "    " & Maden.Text & "    " & Daen.Text
        Print_DataGridView(DG)
    End Sub
    '--------------------------------------------------------------------------------------------
    Private Sub P07_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P07.Click
        Flex_Ref()
    End Sub
    '-----------------------------------------------------------------------------------------
    Private Sub P08_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P08.Click
        ' After FrmFixed returns with PassGo True, the column lists are rebuilt before the grid is
        ' reloaded.
        T_NumRec = 15
        FrmFixed.ShowDialog(Me)
        If PassGo = True Then
            Get_Fields()
            Flex_Ref()
        End If
    End Sub
    '--------------------
    Private Sub P09_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P09.Click
        FrmMain.SaveFileDialog1.Filter = "Excel 2007 Workbook (*.xlsx) | *.xlsx|" & _
                                        "Excel 97-2003 Workbook (*.xls) | *.xls"
        ' FileName is cleared first, so a cancelled dialog leaves it empty and nothing is
        ' exported.
        FrmMain.SaveFileDialog1.FileName = ""
        FrmMain.SaveFileDialog1.Title = "Save As ..."
        FrmMain.SaveFileDialog1.InitialDirectory = ""
        FrmMain.SaveFileDialog1.ValidateNames = False
        FrmMain.SaveFileDialog1.ShowDialog()
        Me.Cursor = Cursors.WaitCursor

        If FrmMain.SaveFileDialog1.FileName <> "" Then
            ' FilterIndex is 1 for .xlsx and 2 for .xls, in the order of the Filter string.
            Create_Excel_File(FrmMain.SaveFileDialog1.FileName, DG, FrmMain.SaveFileDialog1.FilterIndex)
        End If
        Me.Cursor = Cursors.Default
    End Sub
    '-------------------------------------------------------------
    Private Sub P11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P11.Click
        ' Reads E_Code of the current row into tCode, then opens FrmAA2.
        If DG.RowCount > 0 Then
            Dim Form As New FrmAA2
            DG.Focus()
            If DatabaseType = True Then
                GSQLCmd.CommandText = "SELECT * FROM [ACC_D_E] Where [Number] = " & Val(DG(0, DG.CurrentRow.Index).Value) & " And [Num] = " & Val(DG(DG.ColumnCount - 1, DG.CurrentRow.Index).Value)
                GDR = GSQLCmd.ExecuteReader
                GDR.Read()
                If GDR.HasRows = True Then
                    tCode = GDR("E_Code")
                End If
                GDR.Close()
            Else
                AccessCmd.CommandText = "SELECT * FROM [ACC_D_E] Where [Number] = " & Val(DG(0, DG.CurrentRow.Index).Value) & " And [Num] = " & Val(DG(DG.ColumnCount - 1, DG.CurrentRow.Index).Value)
                AccessDR = AccessCmd.ExecuteReader
                AccessDR.Read()
                If AccessDR.HasRows = True Then
                    tCode = AccessDR("E_Code")
                End If
                AccessDR.Close()
            End If
            If Users_Check(10) = True Then
                Form.Show(Me)
            Else
                Form.ShowDialog(Me)
            End If

        End If
    End Sub

    Private Sub List1_SelectedValueChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles List1.SelectedValueChanged
            ' Selection changes refresh only after Load has finished.
            If Is_SP = False Then Exit Sub
            Flex_Ref()
    End Sub

    Private Sub SMoney_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SMoney.SelectedIndexChanged
        If Is_SP = False Then Exit Sub
        Flex_Ref()
    End Sub

    Private Sub SName_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SName.KeyDown, SNumRec.KeyDown, FDate.KeyDown, TDate.KeyDown, SCode.KeyDown, CodeD.KeyDown, NameD.KeyDown, E_Note.KeyDown, Note.KeyDown
        ' Enter in any filter box or date picker reruns the query.
        If e.KeyCode = Keys.Enter Then Flex_Ref()
    End Sub

    Private Sub DG_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DG.KeyDown
        If e.KeyCode = Keys.Enter And DG.RowCount > 0 Then
            ' Suppressing the key stops the grid moving to the next row, so Open_Form uses the row
            ' the user pressed Enter on.
            e.SuppressKeyPress = True
            Open_Form()
        End If
    End Sub

    Private Sub DG_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG.CellDoubleClick
        If DG.RowCount > 0 Then Open_Form()
    End Sub

    Private Sub Open_Form()
        ' Re-reads the current row by Number and Num. Code picks the form to open and NumInv goes
        ' into T_NumRec. If no row matches, both keep their previous values.
        On Error Resume Next
        If DatabaseType = True Then
            GSQLCmd.CommandText = "SELECT * FROM [ACC_D_E] Where [Number] = " & Val(DG(0, DG.CurrentRow.Index).Value) & " And [Num] = " & Val(DG(DG.ColumnCount - 1, DG.CurrentRow.Index).Value)
            GDR = GSQLCmd.ExecuteReader
            GDR.Read()
            If GDR.HasRows = True Then
                tNumInv = GDR("Code")
                T_NumRec = GDR("NumInv")
            End If
            GDR.Close()
        Else
            AccessCmd.CommandText = "SELECT * FROM [ACC_D_E] Where [Number] = " & Val(DG(0, DG.CurrentRow.Index).Value) & " And [Num] = " & Val(DG(DG.ColumnCount - 1, DG.CurrentRow.Index).Value)
            AccessDR = AccessCmd.ExecuteReader
            AccessDR.Read()
            If AccessDR.HasRows = True Then
                tNumInv = AccessDR("Code")
                T_NumRec = AccessDR("NumInv")
            End If
            AccessDR.Close()
        End If
        ' For Code 0 to 2, T_NumRec is replaced by the row's Number. Code 3 keeps NumInv. Any
        ' other Code opens nothing.
        Select Case tNumInv
            Case 0
                Dim Form As New FrmQN1
                ' Each case resets its own Is_Save slot and sets the same New_Edit slot from a
                ' permission check before the form opens.
                Is_Save(10) = False
                New_Edit(10) = Users_CheckL(22)
                T_NumRec = Val(DG(0, DG.CurrentRow.Index).Value)
                If Users_Check(10) = True Then
                    Form.Show(Me)
                Else
                    Form.ShowDialog(Me)
                End If
            Case 1
                Dim Form As New FrmQN2
                Is_Save(11) = False
                New_Edit(11) = Users_CheckL(22)
                T_NumRec = Val(DG(0, DG.CurrentRow.Index).Value)
                If Users_Check(10) = True Then
                    Form.Show(Me)
                Else
                    Form.ShowDialog(Me)
                End If
            Case 2
                Dim Form As New FrmQN3
                Is_Save(12) = False
                New_Edit(12) = Users_CheckL(32)
                T_NumRec = Val(DG(0, DG.CurrentRow.Index).Value)
                If Users_Check(10) = True Then
                    Form.Show(Me)
                Else
                    Form.ShowDialog(Me)
                End If
            Case 3
                Dim Form As New FrmBN1
                Is_Save(7) = False
                New_Edit(7) = Users_CheckL(42)
                If Users_Check(10) = True Then
                    Form.Show(Me)
                Else
                    Form.ShowDialog(Me)
                End If
        End Select
    End Sub
End Class
