Imports System.Data.SqlClient
Imports System.Data.OleDb
''' <summary>
''' Lists Ship_E packing records in the grid DG, filtered by date range, the FNameA and TNameA text,
''' City, NumErs, the two checkboxes and an extra filter from FrmFilter. Flex_Ref is the central
''' refresh: it rebuilds the WHERE clause with Reading_Record, queries SQL Server or Access
''' depending on DatabaseType, rebinds DT and resets the buttons through S_Enabled. The buttons and
''' editor forms exchange data through shared globals such as T_NumRec, tCity, tNumErs, New_Edit(7)
''' and Is_Save(7). Is_SP stays False during Load so that filling City does not trigger a refresh.
''' DS is reused as scratch by the delete, renumber and report actions and is cleared after each
''' one.
''' </summary>
Public Class FrmBA1
    ''' <summary>
    ''' Scratch value for SizeChanged, which uses it to hold how much GroupBox1's width changed.
    ''' </summary>
    Dim Xi As Integer
    ''' <summary>
    ''' Shared by P03, P10 and P12, which fill named tables into it and clear it afterwards, so
    ''' stale rows do not carry into the next use.
    ''' </summary>
    Dim DS As New DataSet ' Represents an in-memory cache of data.
    Dim DT As New DataTable
    ''' <summary>
    ''' Hidden list kept index-aligned with NumErs; its Text is the invoice number for the selected
    ''' NumErs, and 0 disables the invoice-dependent buttons.
    ''' </summary>
    Dim NumInv As New ComboBox
    ''' <summary>
    ''' Width_List, Field_List and the two caption lists are parallel: entry i describes grid column
    ''' i, and entry 0 is the hidden [Number] key.
    ''' </summary>
    Dim Width_List As New ListBox
    Dim Field_List As New ListBox
    Dim Text10_List As New ListBox
    Dim Adapt As New SqlDataAdapter
    Dim Caption1_List As New ListBox
    Dim Caption2_List As New ListBox
    Dim AAdapt As New OleDbDataAdapter
    ''' <summary>
    ''' Extra condition text returned by FrmFilter through SFilter, appended after SWhere in every
    ''' query on this form.
    ''' </summary>
    Dim TSFilter As String
    ''' <summary>
    ''' WHERE clause from the last Flex_Ref, reused by the report (P12) and passed to FrmChange
    ''' (P13) so they act on the rows shown.
    ''' </summary>
    Dim SWhere As String
    ''' <summary>
    ''' Inserted after "[Number]," as the column list of Flex_Ref's SELECT.
    ''' </summary>
    Dim STable As String
    ''' <summary>
    ''' Builds the WHERE clause into S1 from the filter controls. Quotes in user text are doubled so
    ''' names like O'Brien stay inside the string literal.
    ''' </summary>
    Private Sub Reading_Record(ByRef S1 As String)
        On Error Resume Next
        ' SQL Server takes dates as quoted strings, while Access needs #...# date literals; the
        ' remaining conditions are the same for both.
        If DatabaseType Then
            S1 = " Where [Date] Between '" & Format(FDate.Value, R_Date) & "' And '" & Format(TDate.Value, R_Date) & "' And [FNameA] Like '%" & Replace(FNameA.Text, "'", "''") & "%' And [TNameA] Like '%" & Replace(TNameA.Text, "'", "''") & "%'"
        Else
            S1 = " Where [Date] Between #" & Format(FDate.Value, R_Date) & "# And #" & Format(TDate.Value, R_Date) & "# And [FNameA] Like '%" & Replace(FNameA.Text, "'", "''") & "%' And [TNameA] Like '%" & Replace(TNameA.Text, "'", "''") & "%'"
        End If
        ' Rows with FromTard 0 are never listed.
        S1 = S1 & " And [FromTard] <> 0"
        If Text02.Checked Then S1 = S1 & " And [Text02] <> ''"
        If Text03.Checked Then S1 = S1 & " And [Text03] <> ''"
        If City.Text <> "" Then S1 = S1 & " And [City] = '" & Replace(City.Text, "'", "''") & "'"
        If NumErs.Text <> "" Then S1 = S1 & " And [NumErs] = '" & Replace(NumErs.Text, "'", "''") & "'"
        ' Is_SP is False only during Load, so the first refresh is limited to rows whose [Number]
        ' is 0.
        If Not Is_SP Then S1 = S1 & " And [Number] = 0"
    End Sub
    ''' <summary>
    ''' Rebuilds the column description lists before Read_Records adds the rest of the columns for
    ''' this form's index 7.
    ''' </summary>
    Private Sub Get_Fields()
        On Error Resume Next
        Field_List.Items.Clear()
        Width_List.Items.Clear()
        Caption1_List.Items.Clear()
        Caption2_List.Items.Clear()
        ' [Number] always comes first with width 0, so it is fetched as the row key but not shown;
        ' P03, P04 and DG_KeyDown read it from column 0.
        Field_List.Items.Add("Number") : Width_List.Items.Add("0")
        Caption1_List.Items.Add("") : Caption2_List.Items.Add("")
        Read_Records(STable, Field_List, Caption1_List, Caption2_List, Width_List, 7)
    End Sub
    ''' <summary>
    ''' Loads the column layout and fits the form to the main window's toolbar width and height,
    ''' with a 20-pixel margin.
    ''' </summary>
    Private Sub Auto_Size()
        On Error Resume Next
        Get_Fields()
        Top = 20 : Left = 20
        Width = FrmMain.ToolStrip1.Width - 40
        Height = FrmMain.Height - 40
    End Sub
    Private Sub FrmBA1_SizeChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        On Error Resume Next
        Xi = GroupBox1.Width
        GroupBox1.Width = Me.Width - 40
        ' Xi becomes the width change, for example +100 when the form widens by 100. DG, SubTotal
        ' and the right-hand labels then move or grow by 100, while the paired inputs move and
        ' grow by 50 each.
        Xi = GroupBox1.Width - Xi
        DG.Width = DG.Width + Xi
        Label4.Left = Label4.Left + Xi
        FNameA.Left = CInt(FNameA.Left + (Xi / 2)) : FNameA.Width = CInt(FNameA.Width + (Xi / 2))
        Label5.Left = Label5.Left + Xi
        TNameA.Left = CInt(TNameA.Left + (Xi / 2)) : TNameA.Width = CInt(TNameA.Width + (Xi / 2))
        Label1.Left = CInt(Label1.Left + (Xi / 2)) : NumErs.Width = CInt(NumErs.Width + (Xi / 2))
        Label2.Left = CInt(Label2.Left + (Xi / 2)) : City.Width = CInt(City.Width + (Xi / 2))
        SubTotal.Width = SubTotal.Width + Xi
        ' DG takes whatever height is left below the toolbar and filter group and above SubTotal.
        DG.Height = Me.Height - ToolStrip1.Height - GroupBox1.Height - SubTotal.Height - 62
        TQty.Width = CInt(SubTotal.Width / 3)
    End Sub
    ''' <summary>
    ''' Enables each button from the user's permission flags. Row-dependent buttons are turned off
    ''' when the grid is empty.
    ''' </summary>
    Private Sub S_Enabled()
        On Error Resume Next
        P05.Enabled = Users_CheckL(43)
        If DG.RowCount > 0 Then
            P03.Enabled = Users_CheckL(44) : P04.Enabled = Users_CheckL(42) : P06.Enabled = Users_CheckL(45)
            P09.Enabled = Users_CheckL(45) : P10.Enabled = Users_CheckL(0) : P11.Enabled = Users_CheckL(46)
            P12.Enabled = Users_CheckL(45) : P13.Enabled = Users_CheckL(42)
        Else
            P03.Enabled = False : P04.Enabled = False : P06.Enabled = False : P08.Enabled = False
            P09.Enabled = False : P10.Enabled = False : P11.Enabled = False : P12.Enabled = False
            P13.Enabled = False
        End If
        ' P08 is set after the branch, so it follows Users_CheckL(0) even when the grid is empty.
        P08.Enabled = Users_CheckL(0)
        ' In a single-line If, all three assignments depend on the condition, so without an
        ' invoice number, adding, renumbering and P11 are blocked.
        If Val(NumInv.Text) = 0 Then P05.Enabled = False : P10.Enabled = False : P11.Enabled = False
    End Sub
    ''' <summary>
    ''' Under On Error Resume Next, a failing query leaves DT empty and continues to the button and
    ''' caption updates.
    ''' </summary>
    Private Sub Flex_Ref()
        On Error Resume Next
        Cursor = Cursors.WaitCursor
        Call Reading_Record(SWhere)
        ' Unbinds and empties the grid before loading, so DT.Load does not add rows on top of the
        ' previous result.
        DG.DataBindings.Clear() : DG.DataMember = "" : DG.ClearSelection() : DG.DataSource = Nothing : DT.Clear()
        If DatabaseType Then
            ' Order By City, NumErs, FromTard is the same order P10 uses when it renumbers.
            GSQLCmd = New SqlCommand("SELECT [Number], " & STable & " FROM Ship_E" & SWhere & TSFilter & " Order By [City], [NumErs], [FromTard]", GSQLConnection)
            GDR = GSQLCmd.ExecuteReader
            DT.Load(GDR)
            DG.DataSource = DT
            GDR.Close()
            S_Enabled()
        Else
            AccessCmd = New OleDbCommand("SELECT [Number], " & STable & " FROM Ship_E" & SWhere & TSFilter & " Order By [City], [NumErs], [FromTard]", AccessConnection)
            AccessDR = AccessCmd.ExecuteReader
            DT.Load(AccessDR)
            DG.DataSource = DT
            AccessDR.Close()
            S_Enabled()
        End If

        ' Applies the stored widths and captions to the new columns and shows the row count in
        ' TQty.
        Flex_Size_Caption(DG, Field_List, Caption2_List, Width_List) : If DG.RowCount > 0 Then TQty.Text = "عدد بيانات التعبئة : " & DG.Rows.Count Else TQty.Text = "عدد بيانات التعبئة : 0"
        Cursor = Cursors.Default
    End Sub
    ''' <summary>
    ''' Reapplies the alternating white and blue row colours on every formatting event.
    ''' </summary>
    Private Sub DG_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DG.CellFormatting
        DG.DefaultCellStyle.BackColor = Color.LightSteelBlue : DG.AlternatingRowsDefaultCellStyle.BackColor = Color.White
    End Sub
    Private Sub FrmBA1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape closes the form; F5 refreshes.
        If e.KeyCode = Keys.Escape Then Me.Close() Else If e.KeyCode = Keys.F5 Then Call Flex_Ref()
    End Sub
    Private Sub FrmBA1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Is_SP is turned off before City is filled so that City_TextChanged returns without
        ' querying. Auto_Size must run before the first Flex_Ref so that STable and the column
        ' lists exist.
        Is_SP = False : TDate.Value = Now.Date : Call Read_Text(City, "ACC_W", "City") : Call Auto_Size() : City.Text = Users_City
        Call Read_NumErs(NumErs, NumInv, Text10_List, City.Text)
        ' The default range is the last month; if Users_Check(6) is set, Get_Dates may replace
        ' both dates from Ship_E.
        FDate.Value = DateAdd("M", -1, Now.Date)
        If Users_Check(6) Then Call Get_Dates(FDate.Value, TDate.Value, "Ship_E")
        TSFilter = ""
        Call Flex_Ref()
        ' From here on, changing City or the Is_SP test in Reading_Record behaves normally.
        Is_SP = True
    End Sub
    Private Sub FrmBA1_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        DT.Clear()
    End Sub
    Private Sub P01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P01.Click
        Me.Close()
    End Sub
    Private Sub P02_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P02.Click
        ' 7 is this form's index, also used for Read_Records, New_Edit and Is_Save.
        T_NumRec = 7
        FrmFilter.ShowDialog(Me)
        ' Both the filter assignment and the refresh run only when FrmFilter set PassGo.
        If PassGo Then TSFilter = SFilter : Call Flex_Ref()
    End Sub
    Private Sub P03_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P03.Click
        On Error GoTo ErrH
        ' T_NumRec holds the dialog result here (6 means Yes). Users without flag 1 skip the
        ' question and go straight to deletion.
        If Users_Check(1) Then T_NumRec = MsgBox("هل أنت متأكد من الحذف ؟", MsgBoxStyle.YesNo + MsgBoxStyle.Critical, STitle) Else T_NumRec = 6
        If T_NumRec = 6 Then
            Cursor = Cursors.WaitCursor : Call Open_Net()
            For Each Rw As DataGridViewRow In DG.SelectedRows
                ' Column 0 is the hidden [Number] key.
                T_NumRec = DG(0, Rw.Index).Value
                If DatabaseType Then
                    Adapt = New SqlDataAdapter("SELECT * FROM [Ship_E] Where [Number] = " & T_NumRec, GSQLConnection) : Adapt.Fill(DS, "Ship_E")
                Else
                    AAdapt = New OleDbDataAdapter("SELECT * FROM [Ship_E] Where [Number] = " & T_NumRec, AccessConnection) : AAdapt.Fill(DS, "Ship_E")
                End If
                ' Num_G of the Ship_E row links it to its accounting entry. Rows(0) is this record
                ' only because DS is cleared at the end of each pass.
                tNumInv = Val(DS.Tables("Ship_E").Rows(0)("Num_G").ToString)
                If DatabaseType Then
                    Adapt = New SqlDataAdapter("SELECT * FROM [ACC_E] Where [Number] = " & tNumInv & " Order By [Num]", GSQLConnection) : Adapt.Fill(DS, "ACC_E")
                Else
                    AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_E] Where [Number] = " & tNumInv & " Order By [Num]", AccessConnection) : AAdapt.Fill(DS, "ACC_E")
                End If
                For Row = 0 To DS.Tables("ACC_E").Rows.Count - 1
                    ' Val used as a condition: a non-zero Maden is reversed as a debit, otherwise
                    ' Daen is reversed as a credit, each with a negated amount passed to Make_HR.
                    If Val(DS.Tables("ACC_E").Rows(Row)("Maden").ToString) Then
                        Call Make_HR(-Val(DS.Tables("ACC_E").Rows(Row)("Maden").ToString), Val(DS.Tables("ACC_E").Rows(Row)("SolM").ToString), DS.Tables("ACC_E").Rows(Row)("Money").ToString, True, DS.Tables("ACC_E").Rows(Row)("Code").ToString)
                    Else : Call Make_HR(-Val(DS.Tables("ACC_E").Rows(Row)("Daen").ToString), Val(DS.Tables("ACC_E").Rows(Row)("SolM").ToString), DS.Tables("ACC_E").Rows(Row)("Money").ToString, False, DS.Tables("ACC_E").Rows(Row)("Code").ToString)
                    End If
                Next
                ' Accounting detail and header go first, then the shipment header and its Ship_F
                ' lines, all keyed by the two numbers read above.
                Call Data_Delete("ACC_D", " Where [Number] = " & tNumInv) : Call Data_Delete("ACC_E", " Where [Number] = " & tNumInv)
                Call Data_Delete("Ship_E", " Where [Number] = " & T_NumRec) : Call Data_Delete("Ship_F", " Where [Number] = " & T_NumRec)
                ' Removes the row from the grid without a full requery; DoEvents lets the grid
                ' repaint between records.
                DS.Clear() : DG.Rows.RemoveAt(Rw.Index) : Application.DoEvents()
            Next
            Cursor = Cursors.Default : Call Close_Net()
            If DG.RowCount > 0 Then TQty.Text = "عدد بيانات التعبئة : " & DG.Rows.Count Else TQty.Text = "عدد بيانات التعبئة : 0"
        End If
        Exit Sub
ErrH:
        ' On any failure, deletions already done stay done; only the scratch data, cursor and
        ' connection are reset.
        DS.Clear() : Cursor = Cursors.Default : Call Close_Net()
        MsgBox(Err.Description, MsgBoxStyle.Critical, STitle)
    End Sub
    ''' <summary>
    ''' Also handles double-click on the grid. Opens FrmBN1 for the current row, with editing
    ''' allowed only if P04 is enabled.
    ''' </summary>
    Private Sub P04_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P04.Click, DG.MouseDoubleClick
        On Error Resume Next
        If DG.RowCount = 0 Then Exit Sub
        Dim RR As New FrmBN1
        tCity = City.Text : tNumErs = NumErs.Text : DG.Focus()
        New_Edit(7) = P04.Enabled : Is_Eng = Check1.Checked
        ' T_NumRec passes the record key to FrmBN1, and Is_Save(7) is cleared so a save can be
        ' detected afterwards.
        Is_Save(7) = False : T_NumRec = Val(DG(0, DG.CurrentRow.Index).Value)
        ' Show returns at once in the modeless case, so the Is_Save check below runs before the
        ' editor closes; after ShowDialog it reflects what FrmBN1 did.
        If Users_Check(10) Then RR.Show(Me) Else RR.ShowDialog(Me)
        If Is_Save(7) Then Call Flex_Ref()
    End Sub
    Private Sub P05_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P05.Click
        On Error Resume Next
        Dim RR As New FrmBN1
        Is_Eng = Check1.Checked : Is_Save(7) = False : tCity = City.Text : New_Edit(7) = True
        ' T_NumRec 0 tells FrmBN1 this is a new record.
        T_NumRec = 0 : tNumErs = NumErs.Text
        If Users_Check(10) Then RR.Show(Me) Else RR.ShowDialog(Me)
        If Is_Save(7) Then Call Flex_Ref()
    End Sub
    Private Sub P06_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P06.Click
        Header = "* قائمة بيانات التعبئة والمفردات *" : Footer = TQty.Text
        ClassPrinter.Print_DataGridView(DG)
    End Sub
    Private Sub P07_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P07.Click
        Call Flex_Ref()
    End Sub
    Private Sub P08_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P08.Click
        T_NumRec = 7
        FrmFixed.ShowDialog(Me)
        ' After FrmFixed changes the column setup, the lists are reloaded before requerying, since
        ' Flex_Ref depends on them.
        If PassGo Then Call Get_Fields() : Call Flex_Ref()
    End Sub
    Private Sub P09_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P09.Click
        FrmMain.SaveFileDialog1.Filter = "Excel 2007 Workbook (*.xlsx) | *.xlsx|Excel 97-2003 Workbook (*.xls) | *.xls" : FrmMain.SaveFileDialog1.FileName = "" : FrmMain.SaveFileDialog1.Title = "Save As ..." : FrmMain.SaveFileDialog1.InitialDirectory = "" : FrmMain.SaveFileDialog1.ValidateNames = False : FrmMain.SaveFileDialog1.ShowDialog()
        ' An empty FileName means the dialog was cancelled. FilterIndex 1 selects .xlsx and 2
        ' selects .xls.
        Cursor = Cursors.WaitCursor : If FrmMain.SaveFileDialog1.FileName <> "" Then Call Create_Excel_File(FrmMain.SaveFileDialog1.FileName, DG, FrmMain.SaveFileDialog1.FilterIndex)
        Cursor = Cursors.Default
    End Sub
    Private Sub P10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P10.Click
        On Error GoTo ErrH
        If MsgBox("إنتبه ! أنت على وشك ترقيم لا يمكنك الرجوع عنه ، فهل أنت متأكد من الترقيم ؟", MsgBoxStyle.YesNo + MsgBoxStyle.Question, STitle) = vbYes Then
            Cursor = Cursors.WaitCursor : Call Open_Net()
            ' NumTard is the next free number and runs on across every Ship_E row of the invoice.
            Dim NumTard1 As Long = 1, NumTard2 As Long = 1
            Dim NumTard As Long = 1, OldPos As Long = 1, Sh_Num As Long = 1
            If DatabaseType Then
                Adapt = New SqlDataAdapter("SELECT * FROM [Ship_E] Where [NumInv] = " & NumInv.Text & " Order By [City], [NumErs], [FromTard]", GSQLConnection) : Adapt.Fill(DS, "Ship_E")
            Else
                AAdapt = New OleDbDataAdapter("SELECT * FROM [Ship_E] Where [NumInv] = " & NumInv.Text & " Order By [City], [NumErs], [FromTard]", AccessConnection) : AAdapt.Fill(DS, "Ship_E")
            End If
            ' Ship_E rows are processed in the grid's order (City, NumErs, FromTard), so numbering
            ' follows the listed order.
            For Row = 0 To DS.Tables("Ship_E").Rows.Count - 1
                If DatabaseType Then
                    Adapt = New SqlDataAdapter("SELECT * FROM [Ship_F] Where [Number] = " & DS.Tables("Ship_E").Rows(Row)("Number").ToString & " Order By [FrmTrd], [KgAll] DESC", GSQLConnection) : Adapt.Fill(DS, "Ship_F")
                    NumTard1 = NumTard
                Else
                    AAdapt = New OleDbDataAdapter("SELECT * FROM [Ship_F] Where [Number] = " & DS.Tables("Ship_E").Rows(Row)("Number").ToString & " Order By [FrmTrd], [KgAll] DESC", AccessConnection) : AAdapt.Fill(DS, "Ship_F")
                    NumTard1 = NumTard
                End If
                For Pp = 0 To DS.Tables("Ship_F").Rows.Count - 1
                    ' Each line takes NumTrd consecutive numbers: starting at 1 with NumTrd 3
                    ' gives FrmTrd 1 and ToTrd 3, and the next line starts at 4.
                    NumTard2 = Val(DS.Tables("Ship_F").Rows(Pp)("NumTrd").ToString) + NumTard - 1 : Data_UpDate("Ship_F", "[FrmTrd] = " & NumTard & ", [ToTrd] = " & NumTard2, " Where [Number] = " & DS.Tables("Ship_F").Rows(Pp)("Number").ToString & " And [NumP] = " & DS.Tables("Ship_F").Rows(Pp)("NumP").ToString)
                    OldPos = NumTard : NumTard = NumTard2 + 1
                    ' If the next line has KgAll 0, it restarts at this line's start and shares
                    ' its range: after 1 to 3, a zero-weight line with NumTrd 2 gets 1 to 2.
                    If Pp < DS.Tables("Ship_F").Rows.Count - 1 Then If Val(DS.Tables("Ship_F").Rows(Pp + 1)("KgAll").ToString) = 0 Then NumTard = OldPos
                Next
                Sh_Num = NumTard2 : DS.Tables("Ship_F").Clear()
                Data_UpDate("Ship_E", "[NumTard] = " & (Sh_Num - NumTard1) + 1 & ", [FromTard] = " & NumTard1 & ", [ToTard] = " & Sh_Num, " Where [Number] = " & DS.Tables("Ship_E").Rows(Row)("Number").ToString)
            Next
            ' Requeries so the grid shows the new FromTard values and order.
            DS.Clear() : Cursor = Cursors.Default : Call Close_Net() : Call Flex_Ref()
        End If
        Exit Sub
ErrH:
        DS.Clear() : Cursor = Cursors.Default : Call Close_Net()
        MsgBox(Err.Description, MsgBoxStyle.Critical, STitle)
        ' Updates made before the error are kept, so the grid is reloaded to show them.
        Call Flex_Ref()
    End Sub
    Private Sub P11_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P11.Click
        On Error Resume Next
        Dim RR As New FrmBM1
        ' FrmBM1 gets the current invoice number; no refresh follows, because Is_Save(7) is not
        ' checked.
        New_Edit(7) = P04.Enabled : tCity = City.Text : tNumInv = NumInv.Text
        Is_Eng = Check1.Checked : Is_Save(7) = False
        If Users_Check(10) Then RR.Show(Me) Else RR.ShowDialog(Me)
    End Sub
    Private Sub P12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P12.Click
        On Error Resume Next
        If DatabaseType Then
            ' With no invoice selected, every Ship_A row goes to the report.
            If Val(NumInv.Text) <> 0 Then
                Adapt = New SqlDataAdapter("SELECT * FROM [Ship_A] Where [Number] = " & NumInv.Text, GSQLConnection)
            Else
                Adapt = New SqlDataAdapter("SELECT * FROM [Ship_A]", GSQLConnection)
            End If
            Adapt.Fill(DS, "Ship_A")
            ' Uses the same WHERE and filter as the grid but selects all columns, so the report
            ' covers exactly the listed rows.
            Adapt = New SqlDataAdapter("SELECT * FROM [Ship_E]" & SWhere & TSFilter & " Order By [City], [NumErs], [FromTard]", GSQLConnection)
            Adapt.Fill(DS, "Ship_E")
        Else
            If Val(NumInv.Text) <> 0 Then
                AAdapt = New OleDbDataAdapter("SELECT * FROM [Ship_A] Where [Number] = " & NumInv.Text, AccessConnection)
            Else
                AAdapt = New OleDbDataAdapter("SELECT * FROM [Ship_A]", AccessConnection)
            End If
            AAdapt.Fill(DS, "Ship_A")
            AAdapt = New OleDbDataAdapter("SELECT * FROM [Ship_E]" & SWhere & TSFilter & " Order By [City], [NumErs], [FromTard]", AccessConnection)
            AAdapt.Fill(DS, "Ship_E")
        End If
        ' Report 51 is printed from DS, which is then cleared for the next action.
        Call ClassReport.Print_Crystal(DS, 51, True) : DS.Clear()
    End Sub
    Private Sub P13_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P13.Click
        ' FrmChange receives the current row selection as SFilter and returns Yes when the grid
        ' needs reloading.
        Dim RR As New FrmChange : SFilter = SWhere & TSFilter
        If RR.ShowDialog(Me) = Windows.Forms.DialogResult.Yes Then Call Flex_Ref()
    End Sub
    Private Sub Check1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check1.CheckedChanged
        ' The caption switches between English and Arabic interface; Is_Eng carries this choice to
        ' the editor forms.
        If Check1.Checked Then Check1.Text = "واجهة بالإنكليزية" Else Check1.Text = "واجهة بالعربية"
    End Sub
    Private Sub City_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles City.TextChanged
        ' Ignored during Load. Otherwise reloads the NumErs, NumInv and Text10 lists for the new
        ' city and requeries.
        If Not Is_SP Then Exit Sub
        Call Read_NumErs(NumErs, NumInv, Text10_List, City.Text) : Text10.Text = Text10_List.Text : Call Flex_Ref()
    End Sub
    Private Sub NumErs_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles NumErs.TextChanged
        ' Keeps NumInv and Text10_List on the same index as NumErs, so NumInv.Text is the invoice
        ' of the chosen NumErs. Unlike City, this handler is not guarded by Is_SP.
        NumInv.SelectedIndex = NumErs.SelectedIndex : Text10_List.SelectedIndex = NumErs.SelectedIndex : Text10.Text = Text10_List.Text : Call Flex_Ref()
    End Sub
    Private Sub FNameA_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FNameA.KeyDown, TNameA.KeyDown, TDate.KeyDown, FDate.KeyDown
        ' Enter in any name or date filter applies it.
        If e.KeyCode = Keys.Enter Then Call Flex_Ref()
    End Sub
    Private Sub Text02_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text02.CheckedChanged, Text03.CheckedChanged
        Call Flex_Ref()
    End Sub
    Private Sub DG_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DG.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Enter And DG.RowCount > 0 Then
            ' SuppressKeyPress keeps the grid from moving to the next row; then FrmBN1 opens
            ' exactly as in P04_Click.
            e.SuppressKeyPress = True : Dim RR As New FrmBN1
            Is_Eng = Check1.Checked : tCity = City.Text : tNumErs = NumErs.Text
            New_Edit(7) = P04.Enabled : Is_Save(7) = False
            T_NumRec = Val(DG(0, DG.CurrentRow.Index).Value)
            If Users_Check(10) Then RR.Show(Me) Else RR.ShowDialog(Me)
            If Is_Save(7) Then Call Flex_Ref()
        End If
    End Sub
End Class
