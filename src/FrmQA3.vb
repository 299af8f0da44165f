''' <summary>
''' Lists records of the ACC_D_E source that have Code 2 and fall in a date range, filtered by the
''' search boxes, check boxes and user rights, and lets the user open, add, delete, renumber, print
''' and export them. Reading_Record builds the WHERE clause into SWhere, and TSFilter adds the
''' condition returned by the filter dialog. Flex_Ref runs both into the grid and then fills the
''' count and money totals. Get_Fields must run before Flex_Ref, because the grid's column list
''' STable comes from it. Every query is built twice: once for SQL Server through SqlClient and once
''' for Access through OleDb, chosen by DatabaseType.
''' </summary>
Public Class FrmQA3
    ''' <summary>
    ''' Holds the group box width before a resize and then the difference, which SizeChanged adds to
    ''' the other controls.
    ''' </summary>
    Private Xi As Integer
    ''' <summary>
    ''' DT is the grid's data source. DS is a scratch set shared by delete, print and renumber, and
    ''' each of them clears it afterwards so the next Fill does not append to old rows.
    ''' </summary>
    Private DT As New DataTable, DS As New DataSet
    ''' <summary>
    ''' These four lists run in parallel with Caption1_List and Caption2_List: entry N of each
    ''' describes grid column N.
    ''' </summary>
    Private Width_List As New ListBox, Field_List As New ListBox
    Private Adapt As New SqlClient.SqlDataAdapter
    Private Caption1_List As New ListBox, Caption2_List As New ListBox
    ''' <summary>
    ''' TSFilter is the extra condition from FrmFilter, added after SWhere in every query. It starts
    ''' empty on load.
    ''' </summary>
    Private AAdapt As New OleDb.OleDbDataAdapter, TSFilter As String
    ''' <summary>
    ''' SWhere keeps the last clause Reading_Record built, so the totals and the report reuse the
    ''' same filter as the grid. STable is used as the column list after [Number] in the grid
    ''' SELECT.
    ''' </summary>
    Private SWhere As String, STable As String

    ''' <summary>
    ''' Writes the WHERE clause into S1 by reference. The form always passes SWhere, so each refresh
    ''' replaces it.
    ''' </summary>
    Private Sub Reading_Record(ByRef S1 As String)
        On Error Resume Next

        ' SQL Server takes quoted date literals and Access takes #-delimited ones. Both use the
        ' R_Date format string.
        If DatabaseType Then
            S1 = " Where [Date] Between '" & Format(FDate.Value, R_Date) & "' And '" & Format(TDate.Value, R_Date) & "' And [Code] = 2"
        Else
            S1 = " Where [Date] Between #" & Format(FDate.Value, R_Date) & "# And #" & Format(TDate.Value, R_Date) & "# And [Code] = 2"
        End If

        ' Each box becomes a LIKE '%text%' match, so an empty box places no limit on the column
        ' beyond the column's own value. Doubling single quotes keeps a typed apostrophe inside
        ' the literal.
        S1 = S1 & " And E_Code Like '%" & Replace(SCode.Text, "'", "''") & "%' And [Name] Like '%" & Replace(SName.Text, "'", "''") & "%' And [CodeD] Like '%" & Replace(CodeD.Text, "'", "''") & "%' And [NameD] Like '%" & Replace(NameD.Text, "'", "''") & "%' And [NoInv] Like '%" & Replace(NoInv.Text, "'", "''") & "%' And [NumRec] Like '%" & Replace(SNumRec.Text, "'", "''") & "%' And [E_Note] Like '%" & Replace(Note.Text, "'", "''") & "%'"

        S1 = S1 & SSP(2)

        ' When the user lacks right 37 only unsent rows appear, and when the user lacks right 38
        ' only sent rows appear. Lacking both adds [Send] = False And [Send] = True, so no row can
        ' match.
        If Not Users_CheckL(37) And DatabaseType Then S1 = S1 & " And [Send] = 'False'"
        If Not Users_CheckL(37) And Not DatabaseType Then S1 = S1 & " And [Send] = False"

        If Not Users_CheckL(38) And DatabaseType Then S1 = S1 & " And [Send] = 'True'"
        If Not Users_CheckL(38) And Not DatabaseType Then S1 = S1 & " And [Send] = True"

        If Not Users_CheckL(39) And DatabaseType Then S1 = S1 & " And [Audit] = 'False'"
        If Not Users_CheckL(39) And Not DatabaseType Then S1 = S1 & " And [Audit] = False"

        ' The check boxes only narrow the result further. Ticking both CheckBox1 and CheckBox2
        ' likewise yields an empty list.
        If CheckBox1.Checked And DatabaseType Then S1 = S1 & " And [Send] = 'True'"
        If CheckBox1.Checked And Not DatabaseType Then S1 = S1 & " And [Send] = True"


        If CheckBox2.Checked And DatabaseType Then S1 = S1 & " And [Send] = 'False'"
        If CheckBox2.Checked And Not DatabaseType Then S1 = S1 & " And [Send] = False"


        If CheckBox3.Checked And DatabaseType Then S1 = S1 & " And [Audit] = 'True'"
        If CheckBox3.Checked And Not DatabaseType Then S1 = S1 & " And [Audit] = True"

        If CheckBox4.Checked And DatabaseType Then S1 = S1 & " And [Audit] = 'False'"
        If CheckBox4.Checked And Not DatabaseType Then S1 = S1 & " And [Audit] = False"


        If CheckBox5.Checked And DatabaseType Then S1 = S1 & " And [SP] = 'True'"
        If CheckBox5.Checked And Not DatabaseType Then S1 = S1 & " And [SP] = True"

        ' While Is_SP is False, only rows with [Number] = 0 pass.
        If Not Is_SP Then S1 = S1 & " And [Number] = 0"
    End Sub

    ''' <summary>
    ''' Resets the four parallel lists and seeds entry 0 for the hidden Number column, with width 0
    ''' and empty captions. Read_Records then appends the configured columns for list 9.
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

        Read_Records(STable, Field_List, Caption1_List, Caption2_List, Width_List, 9)
    End Sub

    ''' <summary>
    ''' Loads the column setup, then places the form 20 pixels inside the main window and shows
    ''' CheckBox5 only to users with right 36.
    ''' </summary>
    Private Sub Auto_Size()
        On Error Resume Next

        Get_Fields()

        Me.Top = 20
        Me.Left = 20
        Me.Width = FrmMain.ToolStrip1.Width - 40
        Me.Height = FrmMain.Height - 40

        CheckBox5.Visible = Users_CheckL(36)
    End Sub

    Private Sub FrmQA3_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.SizeChanged
        On Error Resume Next

        ' Example: if the group box grows from 960 to 1060 pixels, Xi becomes 100. The grid and
        ' the text boxes widen by 100 and the right-hand labels and pickers shift right by 100.
        Xi = GroupBox1.Width
        GroupBox1.Width = Me.Width - 40
        Xi = GroupBox1.Width - Xi
        DG.Width = DG.Width + Xi
        Label3.Left = Label3.Left + Xi
        FDate.Left = FDate.Left + Xi
        Label4.Left = Label4.Left + Xi
        TDate.Left = TDate.Left + Xi
        Label1.Left = Label1.Left + Xi
        SCode.Left = SCode.Left + Xi
        SName.Width = SName.Width + Xi
        Label2.Left = Label2.Left + Xi
        CodeD.Left = CodeD.Left + Xi
        NameD.Width = NameD.Width + Xi
        Label6.Left = Label6.Left + Xi
        Note.Width = Note.Width + Xi
        SubTotal.Width = SubTotal.Width + Xi

        ' The grid takes the height left after the tool strip, the group box and the totals strip,
        ' minus a 62-pixel margin.
        DG.Height = Me.Height - ToolStrip1.Height - GroupBox1.Height - SubTotal.Height - 62

        ' The three total labels share the totals strip in equal thirds.
        TQty.Width = SubTotal.Width / 3
        Daen.Width = SubTotal.Width / 3
        Maden.Width = SubTotal.Width / 3
    End Sub

    ''' <summary>
    ''' Sets the buttons from the user's rights. Row-dependent buttons stay off when the grid is
    ''' empty.
    ''' </summary>
    Private Sub S_Enabled()
        On Error Resume Next

        P05.Enabled = Users_CheckL(33)

        If DG.RowCount > 0 Then
            P03.Enabled = Users_CheckL(34)
            P04.Enabled = Users_CheckL(32)
            P06.Enabled = Users_CheckL(35)
            P09.Enabled = Users_CheckL(35)
            P10.Enabled = Users_CheckL(35)
            P11.Enabled = Users_CheckL(0)
        Else
            P03.Enabled = False
            P04.Enabled = False
            P06.Enabled = False
            P08.Enabled = False
            P09.Enabled = False
            P10.Enabled = False
            P11.Enabled = False
        End If

        ' Runs after both branches, so P08 follows right 0 even when the grid is empty.
        P08.Enabled = Users_CheckL(0)

        ' Without an NoInv value, both adding (P05) and renumbering (P11) are disabled.
        If NoInv.Text = "" Then
            P05.Enabled = False
            P11.Enabled = False
        End If
    End Sub

    Private Sub Flex_Ref()
        On Error Resume Next

        Cursor = Cursors.WaitCursor

        Reading_Record(SWhere)

        ' The grid is detached before DT.Clear, so clearing the table does not drive a bound grid
        ' through the emptying.
        DG.DataBindings.Clear()
        DG.DataMember = ""
        DG.ClearSelection()
        DG.DataSource = Nothing
        DT.Clear()

        If DatabaseType Then
            ' [Number] is always selected first, so grid column 0 holds the record number that
            ' edit and delete read.
            GSQLCmd = New SqlClient.SqlCommand("SELECT [Number], " & STable & " FROM ACC_D_E" & SWhere & TSFilter & " Order By [Date], [NumB]", GSQLConnection)
            GDR = GSQLCmd.ExecuteReader
            DT.Load(GDR)
            DG.DataSource = DT
            GDR.Close()
            ' Called after the load, so button states match the new row count.
            S_Enabled()
        Else
            AccessCmd = New OleDb.OleDbCommand("SELECT [Number], " & STable & " FROM ACC_D_E" & SWhere & TSFilter & " Order By [Date], [NumB]", AccessConnection)
            AccessDR = AccessCmd.ExecuteReader
            DT.Load(AccessDR)
            DG.DataSource = DT
            AccessDR.Close()
            S_Enabled()
        End If

        Flex_Size_Caption(DG, Field_List, Caption2_List, Width_List)

        If DG.RowCount > 0 Then
            TQty.Text = "عدد الإيصالات : " & DG.Rows.Count

            If DatabaseType Then
                ' Each amount is weighted by SolM before summing. For example, Maden 100 with SolM
                ' 1.5 adds 150. The same WHERE as the grid keeps the totals consistent with the
                ' listed rows.
                GSQLCmd.CommandText = "Select Sum([Maden] * [SolM]) AS SMaden, Sum([Daen] * [SolM]) AS SDaen From [ACC_D_E]" & SWhere & TSFilter
                GDR = GSQLCmd.ExecuteReader
                GDR.Read()

                ' The sums are rounded to Users_Digits decimals.
                Maden.Text = "مجموع المقبوضات : " & Math.Round(GDR("SMaden"), Users_Digits)

                Daen.Text = "مجموع المدفوعات : " & Math.Round(GDR("SDaen"), Users_Digits)

                GDR.Close()
            Else
                AccessCmd.CommandText = "Select Sum([Maden] * [SolM]) AS SMaden, Sum([Daen] * [SolM]) AS SDaen From [ACC_D_E]" & SWhere & TSFilter
                AccessDR = AccessCmd.ExecuteReader
                AccessDR.Read()

                Maden.Text = "مجموع المقبوضات : " & Math.Round(AccessDR("SMaden"), Users_Digits)

                Daen.Text = "مجموع المدفوعات : " & Math.Round(AccessDR("SDaen"), Users_Digits)

                AccessDR.Close()
            End If
        Else
            TQty.Text = "عدد الإيصالات : 0"
            Maden.Text = "مجموع المقبوضات : 0"
            Daen.Text = "مجموع المدفوعات : 0"
        End If

        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Runs for every cell and sets pink for normal rows and white for alternating rows.
    ''' </summary>
    Private Sub DG_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DG.CellFormatting
        DG.DefaultCellStyle.BackColor = Color.LightPink
        DG.AlternatingRowsDefaultCellStyle.BackColor = Color.White
    End Sub

    ''' <summary>
    ''' Escape closes the form and F5 reloads the list.
    ''' </summary>
    Private Sub FrmQA3_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Escape Then
            Me.Close()
        ElseIf e.KeyCode = Keys.F5 Then
            Flex_Ref()
        End If
    End Sub

    Private Sub FrmQA3_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Is_SP is False during setup and set True just before the first refresh.
        ' NoInv_SelectedIndexChanged checks it, so changes made while loading do not trigger
        ' queries.
        Is_SP = False
        TDate.Value = Now.Date
        ' The default range runs from one month before today to today. With right 6, Get_Dates
        ' replaces both ends.
        FDate.Value = DateAdd("M", -1, Now.Date)
        If Users_Check(6) Then Get_Dates(FDate.Value, TDate.Value, "ACC_D")
        TSFilter = ""
        Auto_Size()
        Is_SP = True
        Flex_Ref()
    End Sub

    Private Sub FrmQA3_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        DT.Clear()
    End Sub

    Private Sub P01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P01.Click
        Me.Close()
    End Sub

    Private Sub P02_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P02.Click
        ' 9 is the same list number passed to Read_Records. PassGo tells whether the dialog was
        ' accepted, and only then is SFilter taken.
        T_NumRec = 9
        FrmFilter.ShowDialog(Me)
        If PassGo Then
            TSFilter = SFilter
            Flex_Ref()
        End If
    End Sub

    Private Sub P03_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P03.Click
        On Error Resume Next

        ' 16 shows the critical icon. 6 is the Yes result, and users without right 1 skip the
        ' question and count as having answered Yes.
        If Users_Check(1) Then
            T_NumRec = MsgBox("هل أنت متأكد من الحذف ؟", MsgBoxStyle.YesNo + 16, STitle)
        Else
            T_NumRec = 6
        End If

        If T_NumRec = 6 Then
            Dim DR As DataGridViewRow
            Dim Loaded As Boolean

            Cursor = Cursors.WaitCursor
            Open_Net()

            For Each DR In DG.SelectedRows
                ' The error state is reset for each row, so Loaded reflects only this row's
                ' fetches.
                Err.Clear()
                If DatabaseType Then
                    Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_D] Where [Number] = " & DG.Item(0, DR.Index).Value, GSQLConnection)
                    Adapt.Fill(DS, "ACC_D")
                Else
                    AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_D] Where [Number] = " & DG.Item(0, DR.Index).Value, AccessConnection)
                    AAdapt.Fill(DS, "ACC_D")
                End If

                Loaded = (Err.Number = 0)

                ' For records whose SSend holds the compared marker, the ledger effects are
                ' reversed before deletion.
                If Loaded AndAlso DS.Tables("ACC_D").Rows(0).Item("SSend").ToString = "مرحل" Then
                    Dim I As Integer

                    If DatabaseType Then
                        Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_E] Where [Number] = " & DG.Item(0, DR.Index).Value, GSQLConnection)
                        Adapt.Fill(DS, "ACC_E")
                    Else
                        AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_E] Where [Number] = " & DG.Item(0, DR.Index).Value, AccessConnection)
                        AAdapt.Fill(DS, "ACC_E")
                    End If

                    If Err.Number <> 0 Then Loaded = False

                    ' When loading failed, the upper bound is -1 and the loop body never runs.
                    For I = 0 To If(Loaded, DS.Tables("ACC_E").Rows.Count - 1, -1)
                        If Val(DS.Tables("ACC_E").Rows(I).Item("Maden").ToString) <> 0 Then
                            ' Each line is reversed with its amount negated on both sides. A debit
                            ' of 50 calls Make_HR(-50, …, True, line Code) and Make_HR(-50, …,
                            ' False, header CodeD). A credit line swaps the True and False sides.
                            Make_HR(-Val(DS.Tables("ACC_E").Rows(I).Item("Maden").ToString), Val(DS.Tables("ACC_E").Rows(I).Item("SolM").ToString), DS.Tables("ACC_E").Rows(I).Item("Money").ToString, True, DS.Tables("ACC_E").Rows(I).Item("Code").ToString)
                            Make_HR(-Val(DS.Tables("ACC_E").Rows(I).Item("Maden").ToString), Val(DS.Tables("ACC_E").Rows(I).Item("SolM").ToString), DS.Tables("ACC_E").Rows(I).Item("Money").ToString, False, DS.Tables("ACC_D").Rows(0).Item("CodeD").ToString)
                        Else
                            Make_HR(-Val(DS.Tables("ACC_E").Rows(I).Item("Daen").ToString), Val(DS.Tables("ACC_E").Rows(I).Item("SolM").ToString), DS.Tables("ACC_E").Rows(I).Item("Money").ToString, False, DS.Tables("ACC_E").Rows(I).Item("Code").ToString)
                            Make_HR(-Val(DS.Tables("ACC_E").Rows(I).Item("Daen").ToString), Val(DS.Tables("ACC_E").Rows(I).Item("SolM").ToString), DS.Tables("ACC_E").Rows(I).Item("Money").ToString, True, DS.Tables("ACC_D").Rows(0).Item("CodeD").ToString)
                        End If
                        If Err.Number <> 0 Then Exit For
                        System.Windows.Forms.Application.DoEvents()
                    Next
                    ' Any error during reversal cancels the delete for this row and shows the
                    ' message.
                    If Err.Number <> 0 Then Loaded = False : MsgBox(Err.Description, vbCritical, STitle)
                End If

                If Loaded Then
                    ' The header and its lines are deleted only when the load and every reversal
                    ' succeeded.
                    Data_Delete("ACC_D", " Where [Number] = " & DG.Item(0, DR.Index).Value)
                    Data_Delete("ACC_E", " Where [Number] = " & DG.Item(0, DR.Index).Value)
                End If

                ' Clearing DS makes Rows(0) of ACC_D refer to the next row's header on the next
                ' pass.
                DS.Clear()

                If Loaded Then DG.Rows.RemoveAt(DR.Index)

                System.Windows.Forms.Application.DoEvents()
            Next

            Cursor = Cursors.Default
            S_Enabled()
            Close_Net()

            If DG.RowCount > 0 Then
                TQty.Text = "عدد الإيصالات : " & DG.Rows.Count

                If DatabaseType Then
                    ' Reuses the command object created by Flex_Ref, with the saved SWhere and
                    ' TSFilter, to recompute the totals after the deletions.
                    GSQLCmd.CommandText = "Select Sum([Maden] * [SolM]) AS SMaden, Sum([Daen] * [SolM]) AS SDaen From [ACC_D_E]" & SWhere & TSFilter
                    GDR = GSQLCmd.ExecuteReader
                    GDR.Read()

                    Maden.Text = "مجموع المقبوضات : " & Math.Round(GDR("SMaden"), Users_Digits)

                    Daen.Text = "مجموع المدفوعات : " & Math.Round(GDR("SDaen"), Users_Digits)

                    GDR.Close()
                Else
                    AccessCmd.CommandText = "Select Sum([Maden] * [SolM]) AS SMaden, Sum([Daen] * [SolM]) AS SDaen From [ACC_D_E]" & SWhere & TSFilter
                    AccessDR = AccessCmd.ExecuteReader
                    AccessDR.Read()

                    Maden.Text = "مجموع المقبوضات : " & Math.Round(AccessDR("SMaden"), Users_Digits)

                    Daen.Text = "مجموع المدفوعات : " & Math.Round(AccessDR("SDaen"), Users_Digits)

                    AccessDR.Close()
                End If
            Else
                TQty.Text = "عدد الإيصالات : 0"
                Maden.Text = "مجموع المقبوضات : 0"
                Daen.Text = "مجموع المدفوعات : 0"
            End If
        End If
    End Sub

    ''' <summary>
    ''' A double-click on the grid runs the same code as P04.
    ''' </summary>
    Private Sub P04_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P04.Click, DG.MouseDoubleClick
        On Error Resume Next

        If DG.RowCount = 0 Then Exit Sub

        Dim S As New FrmQN3

        DG.Focus()

        ' Edit mode follows the P04 right. T_NumRec and tNoInv are the globals through which
        ' FrmQN3 gets the record number and the current NoInv.
        New_Edit(12) = P04.Enabled
        Is_Save(12) = False
        tNoInv = NoInv.Text

        T_NumRec = Val(DG.Item(0, DG.CurrentRow.Index).Value)
        ' With right 10 the editor opens modeless and the Is_Save check below runs immediately.
        ' Otherwise it runs after the dialog closes.
        If Users_Check(10) Then
            S.Show(Me)
        Else
            S.ShowDialog(Me)
        End If

        If Is_Save(12) Then Flex_Ref()
    End Sub

    Private Sub P05_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P05.Click
        On Error Resume Next
        Dim S As New FrmQN3

        New_Edit(12) = True
        tNoInv = NoInv.Text

        ' 0 is passed in T_NumRec instead of a grid record number, with New_Edit(12) forced True.
        T_NumRec = 0
        Is_Save(12) = False

        If Users_Check(10) Then
            S.Show(Me)
        Else
            S.ShowDialog(Me)
        End If

        If Is_Save(12) Then Flex_Ref()
    End Sub

    Private Sub P06_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles P06.Click
        ' Header and Footer are globals set before printing, and the footer repeats the three
        ' total labels.
        Header = "* قائمة إيصالات الدفع والقبض *"
        Footer = TQty.Text & "    " & Maden.Text & "    " & Daen.Text

        Print_DataGridView(DG)
    End Sub

    Private Sub P07_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P07.Click
        Flex_Ref()
    End Sub

    Private Sub P08_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P08.Click
        T_NumRec = 9
        ' After the column setup for list 9 is accepted, Get_Fields reloads STable and the lists
        ' before the query, because the selected columns may have changed.
        FrmFixed.ShowDialog(Me)
        If PassGo Then
            Get_Fields()
            Flex_Ref()
        End If
    End Sub

    Private Sub P09_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles P09.Click
        FrmMain.SaveFileDialog1.Filter = "Excel 2007 Workbook (*.xlsx) | *.xlsx|Excel 97-2003 Workbook (*.xls) | *.xls"
        ' The file name is reset first, so a cancelled dialog leaves it empty and no file is
        ' written.
        FrmMain.SaveFileDialog1.FileName = ""
        FrmMain.SaveFileDialog1.Title = "Save As ..."
        FrmMain.SaveFileDialog1.InitialDirectory = ""
        FrmMain.SaveFileDialog1.ValidateNames = False
        FrmMain.SaveFileDialog1.ShowDialog()

        Cursor = Cursors.WaitCursor
        ' FilterIndex 1 means .xlsx and 2 means .xls, matching the order in the filter string.
        If FrmMain.SaveFileDialog1.FileName <> "" Then Create_Excel_File(FrmMain.SaveFileDialog1.FileName, DG, FrmMain.SaveFileDialog1.FilterIndex)
        Cursor = Cursors.Default
    End Sub

    Private Sub P10_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles P10.Click
        If DatabaseType Then
            ' Loads every column of the filtered rows for report 5, in the same order as the grid.
            Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_D_E]" & SWhere & TSFilter & " Order By [Date], [NumB]", GSQLConnection)
            Adapt.Fill(DS, "ACC_D_E")
        Else
            AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_D_E]" & SWhere & TSFilter & " Order By [Date], [NumB]", AccessConnection)
            AAdapt.Fill(DS, "ACC_D_E")
        End If

        Print_Crystal(DS, 5, True)

        DS.Clear()
    End Sub

    Private Sub P11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P11.Click
        On Error Resume Next

        ' 32 shows the question icon.
        If MsgBox("إنتبه ! أنت على وشك ترقيم لا يمكنك الرجوع عنه ، فهل أنت متأكد من الترقيم ؟", MsgBoxStyle.YesNo + 32, STitle) = MsgBoxResult.Yes Then
            Dim I As Integer

            Cursor = Cursors.WaitCursor

            Open_Net()

            If DatabaseType Then
                ' Renumbering covers all Code 2 records with this NoInv, whatever the dates,
                ' search boxes or filter, ordered by date and then by record number.
                Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_D] Where [Code] = 2 And [NoInv] = '" & Replace(NoInv.Text, "'", "''") & "' Order By [Date], [Number]", GSQLConnection)
                Adapt.Fill(DS, "ACC_D")
            Else
                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_D] Where [Code] = 2 And [NoInv] = '" & Replace(NoInv.Text, "'", "''") & "' Order By [Date], [Number]", AccessConnection)
                AAdapt.Fill(DS, "ACC_D")
            End If

            For I = 0 To DS.Tables("ACC_D").Rows.Count - 1
                ' Rows get NumRec 1, 2, 3… in that order. For example, three records become 1, 2
                ' and 3.
                Data_UpDate("ACC_D", "[NumRec] = '" & I + 1 & "'", " Where [Number] = " & DS.Tables("ACC_D").Rows(I).Item("Number").ToString)
                System.Windows.Forms.Application.DoEvents()
            Next

            Cursor = Cursors.Default
            Close_Net()
            DS.Clear()

            Flex_Ref()
        End If
    End Sub

    Private Sub NoInv_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NoInv.SelectedIndexChanged
        If Not Is_SP Then Exit Sub
        Flex_Ref()
    End Sub

    ''' <summary>
    ''' Enter in any search box or date picker reloads the list.
    ''' </summary>
    Private Sub SName_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NameD.KeyDown, CodeD.KeyDown, TDate.KeyDown, FDate.KeyDown, Note.KeyDown, SCode.KeyDown, SName.KeyDown, SNumRec.KeyDown, TDate.KeyDown, FDate.KeyDown
        If e.KeyCode = Keys.Enter Then Flex_Ref()
    End Sub

    Private Sub DG_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DG.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Enter And DG.RowCount > 0 Then
            ' Suppressing the key stops the grid from moving to the next row before the editor
            ' opens for the current one.
            e.SuppressKeyPress = True

            Dim S As New FrmQN3

            New_Edit(12) = P04.Enabled
            Is_Save(12) = False
            tNoInv = NoInv.Text

            T_NumRec = Val(DG.Item(0, DG.CurrentRow.Index).Value)
            If Users_Check(10) Then
                S.Show(Me)
            Else
                S.ShowDialog(Me)
            End If

            If Is_Save(12) Then Flex_Ref()
        End If
    End Sub
End Class
