''' <summary>
''' Shows the movements of one account between F_Date and T_Date, read from a temporary table in
''' Temp.mdb whose name comes from MdlConnection.TTi. A second table, MdlConnection.TTi1, is shown
''' in OldDG only when PassGo was True at load. Get_Fields builds four parallel lists that describe
''' the columns, and Flex_Ref splices STable into the SELECT, binds both grids, and fills the debit,
''' credit and balance labels. Index records which grid was clicked last, and the print, Excel and
''' report buttons act on that grid. The form's NumCode is captured from T_NumRec at load, and
''' closing the form drops the temporary tables it read.
''' </summary>
Public Class FrmAN2
    ''' <summary>
    ''' 0 selects DG and 1 selects OldDG for P06, P09 and P12. It stays 0 until a cell in OldDG is
    ''' clicked.
    ''' </summary>
    Dim Index As Byte = 0
    Dim DataSet1 As New DataSet
    Dim DataSet2 As New DataSet
    ''' <summary>
    ''' Both are set once in Load and must still name existing tables in Temp.mdb, because
    ''' FormClosing drops them by these names.
    ''' </summary>
    Dim TableName As String = "", TableName1 As String = ""
    Dim i As Integer, Xi As Integer, NumCode As Integer
    ''' <summary>
    ''' Field_List, Width_List and the caption lists are always appended together, so position n
    ''' means the same column in each. TSFilter is pasted straight after "Where [Number] &gt; 0", so
    ''' it must be empty or start with its own connector such as " And ...".
    ''' </summary>
    Dim Width_List As New ListBox, Field_List As New ListBox, TSFilter As String
    Dim STable As String, LastCol As Integer, LastRow As Integer
    Dim Caption1_List As New ListBox, Caption2_List As New ListBox
    Dim DataRc As New OleDb.OleDbDataAdapter

    ''' <summary>
    ''' The column order here matches the SELECT in Flex_Ref: [Number] first, the STable columns
    ''' next, and [NumInv] and [Code] last. Open_Form reads the last two columns by position, so
    ''' this order must not change.
    ''' </summary>
    Private Sub Get_Fields()
        On Error Resume Next
        Field_List.Items.Clear()
        Width_List.Items.Clear()
        Caption1_List.Items.Clear()
        Caption2_List.Items.Clear()

        ' Fixed columns get width "0" and empty captions, unlike the configurable ones
        ' Read_Records adds.
        Field_List.Items.Add("Number") : Width_List.Items.Add("0") : Caption1_List.Items.Add("") : Caption2_List.Items.Add("")

        Read_Records(STable, Field_List, Caption1_List, Caption2_List, Width_List, 13)

        Field_List.Items.Add("NumInv") : Width_List.Items.Add("0") : Caption1_List.Items.Add("") : Caption2_List.Items.Add("")
        Field_List.Items.Add("Code") : Width_List.Items.Add("0") : Caption1_List.Items.Add("") : Caption2_List.Items.Add("")
    End Sub

    ''' <summary>
    ''' Get_Fields runs here because Load calls Auto_Size before the first Flex_Ref. The form is
    ''' sized relative to FrmMain with a 20 px margin.
    ''' </summary>
    Private Sub Auto_Size()
        On Error Resume Next
        Call Get_Fields()
        Me.Top = 20 : Me.Left = 20 : Me.Width = FrmMain.ToolStrip1.Width - 40 : Me.Height = FrmMain.Height - 40
    End Sub

    ''' <summary>
    ''' Xi is the change in GroupBox1's width. For example, if GroupBox1 goes from 960 to 1060 after
    ''' the form grows, Xi = 100: DG, OldDG and SubTotal widen by 100, and SName and SMoney move
    ''' right by 100.
    ''' </summary>
    Private Sub FrmAN2_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        On Error Resume Next
        Xi = GroupBox1.Width : GroupBox1.Width = Me.Width - 40 : Xi = GroupBox1.Width - Xi
        DG.Width += Xi : OldDG.Width += Xi
        SName.Left += Xi : SMoney.Left += Xi
        SubTotal.Width += Xi

        ' When OldDG is shown, DG sits 10 px below it. That gap is why the height constant is 72
        ' here instead of 62.
        If OldDG.Visible = True Then
            DG.Height = Me.Height - ToolStrip1.Height - GroupBox1.Height - SubTotal.Height - OldDG.Height - 72
            DG.Top = OldDG.Top + OldDG.Height + 10
        Else
            DG.Height = Me.Height - ToolStrip1.Height - GroupBox1.Height - SubTotal.Height - 62
        End If

        ' The three labels each take a third of SubTotal. The Double result is converted to an
        ' Integer, so 601 / 3 gives 200.
        Maden.Width = SubTotal.Width / 3 : Daen.Width = SubTotal.Width / 3 : Rased.Width = SubTotal.Width / 3
    End Sub

    ''' <summary>
    ''' Buttons that need rows are disabled when DG is empty. Otherwise each one follows its
    ''' Users_CheckL permission.
    ''' </summary>
    Private Sub S_Enabled()
        On Error Resume Next
        If DG.RowCount > 0 Then
            P04.Enabled = Users_CheckL(2) : P06.Enabled = Users_CheckL(154) : P09.Enabled = Users_CheckL(154)
            P10.Enabled = Users_CheckL(2) : P12.Enabled = Users_CheckL(154)
        Else
            P04.Enabled = False : P12.Enabled = False : P06.Enabled = False
            P08.Enabled = False : P09.Enabled = False : P10.Enabled = False
        End If
        ' This runs after both branches, so P08 depends only on Users_CheckL(0) and never on the
        ' row count.
        P08.Enabled = Users_CheckL(0)
    End Sub

    ''' <summary>
    ''' Both tables are filled into the same DataSet1 under their own names after it is cleared, and
    ''' both use the same TSFilter. With On Error Resume Next, a failing step is skipped and the
    ''' rest still runs. Any error is then reported once at the end.
    ''' </summary>
    Private Sub Flex_Ref()
        On Error Resume Next
        Me.Cursor = Cursors.WaitCursor : DataSet1.Clear() : TempCon.Open()

        If OldDG.Visible = True Then
            ' The old binding is removed before the refill, so the grid is rebound from scratch to
            ' the refreshed table.
            OldDG.DataBindings.Clear() : OldDG.DataMember = ""
            OldDG.ClearSelection() : OldDG.DataSource = Nothing
            DataRc = New OleDb.OleDbDataAdapter("SELECT [Number], " & STable & ", [NumInv], [Code] " & _
                "FROM [" & TableName1 & "] Where [Number] > 0" & TSFilter & " Order By [Number]", TempCon)
            DataRc.Fill(DataSet1, TableName1)
            OldDG.DataSource = DataSet1
            OldDG.DataMember = TableName1

            Flex_Size_Caption(OldDG, Field_List, Caption2_List, Width_List)
        End If

        DG.DataBindings.Clear() : DG.DataMember = ""
        DG.ClearSelection() : DG.DataSource = Nothing
        DataRc = New OleDb.OleDbDataAdapter("SELECT [Number], " & STable & ", [NumInv], [Code] " & _
            "FROM [" & TableName & "] Where [Number] > 0" & TSFilter & " Order By [Number]", TempCon)
        DataRc.Fill(DataSet1, TableName)
        DG.DataSource = DataSet1
        DG.DataMember = TableName

        Call S_Enabled()
        Flex_Size_Caption(DG, Field_List, Caption2_List, Width_List)
        ' The balance label takes Rased and SRased from the last row in [Number] order, not from a
        ' sum.
        If DG.RowCount > 0 Then
            Rased.Text = "الرصيد : " & DataSet1.Tables(TableName).Rows(DataSet1.Tables(TableName).Rows.Count - 1)("Rased").ToString & _
                " " & DataSet1.Tables(TableName).Rows(DataSet1.Tables(TableName).Rows.Count - 1)("SRased").ToString

            ' The totals come from a separate aggregate query that weights each Maden and Daen by
            ' SolM. It uses the same filter, so the totals match the rows shown.
            DataRc = New OleDb.OleDbDataAdapter("Select Sum([Maden] * [SolM]) AS SMaden, " & _
                "Sum([Daen] * [SolM]) AS SDaen FROM [" & TableName & "] Where [Number] > 0" & TSFilter, TempCon)
            DataRc.Fill(DataSet2, TableName)
            ' Val turns an empty result (a Sum over no rows gives DBNull, whose text is empty)
            ' into 0. The value is then rounded to Users_Digits places.
            Maden.Text = "مجموع مدين : " & _
                Math.Round(Val(DataSet2.Tables(TableName).Rows(0)("SMaden").ToString), Users_Digits)
            Daen.Text = "مجموع دائن : " & _
                Math.Round(Val(DataSet2.Tables(TableName).Rows(0)("SDaen").ToString), Users_Digits)
            ' DataSet2 is cleared so the next refresh reads a fresh Rows(0) rather than an
            ' appended row.
            DataSet2.Clear()
        Else : Rased.Text = "الرصيد : 0" : Maden.Text = "مجموع مدين : 0" : Daen.Text = "مجموع دائن : 0"
        End If
        TempCon.Close() : Me.Cursor = Cursors.Default
        If Err.Number <> 0 Then MsgBox(Err.Description, MsgBoxStyle.Critical, STitle)
    End Sub

    Private Sub FrmAN2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape closes the form and F5 repeats Flex_Ref.
        If e.KeyCode = Keys.Escape Then Me.Close() : Exit Sub
        If e.KeyCode = Keys.F5 Then Flex_Ref() : Exit Sub
    End Sub

    Private Sub FrmAN2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The order matters. OldDG.Visible and the table names must be set before Auto_Size and
        ' Flex_Ref, which read them. NumCode is copied from T_NumRec before P02, P08 or Open_Form
        ' overwrite that shared value.
        OldDG.Visible = PassGo : TSFilter = "" : TableName = MdlConnection.TTi : TableName1 = MdlConnection.TTi1 : Call Auto_Size()
        SMoney.Text = SMoney.Text & tCodeR : AMoney.Text = AMoney.Text & tMoney : NumCode = T_NumRec : Call Flex_Ref()
        SName.Text = SName.Text & MdlConnection.tCode & " - " & MdlConnection.tName
        Me.Text = "حركة حساب محدد - خلال الفترة من " & F_Date & " ولغاية " & T_Date
    End Sub

    Private Sub FrmAN2_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' dbTemp is closed first if open (State 1), then reopened on Temp.mdb so the temporary
        ' tables can be dropped.
        If dbTemp.State = 1 Then dbTemp.Close()
        dbTemp.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Temp\Temp.mdb")
        dbTemp.Execute("Drop table [" & TableName & "]")
        ' TableName1 is dropped only when OldDG is visible, mirroring the PassGo choice made at
        ' load.
        If OldDG.Visible = True Then dbTemp.Execute("Drop table [" & TableName1 & "]")

        dbTemp.Close() : DataSet1.Clear()
    End Sub

    Private Sub P01_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P01.Click
        Me.Close()
    End Sub

    Private Sub P02_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P02.Click
        ' T_NumRec is set to 13 before the dialog. TSFilter is replaced by SFilter only when
        ' PassGo is True after the dialog closes.
        T_NumRec = 13 : FrmFilter.ShowDialog(Me) : If PassGo = True Then TSFilter = SFilter : Flex_Ref()
    End Sub

    Private Sub P04_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P04.Click
        On Error Resume Next
        ' T_NumRec is reset to NumCode, and New_Edit(0) takes P04's enabled state. Users_Check(10)
        ' chooses a modeless window over a modal one.
        Dim Frm As New FrmAN1 : tCodeR = "" : New_Edit(0) = P04.Enabled : Is_Save(0) = False
        T_NumRec = NumCode : If Users_Check(10) = True Then Frm.Show(Me) Else Frm.ShowDialog(Me)
    End Sub

    Private Sub P06_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P06.Click
        ' The header names the account and period. Only DG's printout gets the totals footer.
        Header = "كشف " & SName.Text & " - خلال الفترة من " & F_Date & " ولغاية " & T_Date
        If Index = 0 Then
            Footer = Maden.Text & "   " & Daen.Text & "   " & Rased.Text
            ClassPrinter.Print_DataGridView(DG)
        ElseIf Index = 1 Then
            Footer = "" : ClassPrinter.Print_DataGridView(OldDG)
        End If
    End Sub

    Private Sub P07_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P07.Click
        Flex_Ref()
    End Sub

    Private Sub P08_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P08.Click
        ' Get_Fields is rebuilt before Flex_Ref so the column list and captions match whatever
        ' FrmFixed changed.
        T_NumRec = 13 : FrmFixed.ShowDialog(Me) : If PassGo = True Then Call Get_Fields() : Call Flex_Ref()
    End Sub

    Private Sub P09_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P09.Click
        ' FilterIndex 1 is .xlsx and 2 is .xls, and it is passed on as chosen.
        FrmMain.SaveFileDialog1.Filter = "Excel 2007 Workbook (*.xlsx) | *.xlsx|Excel 97-2003 Workbook (*.xls) | *.xls"
        FrmMain.SaveFileDialog1.FileName = "" : FrmMain.SaveFileDialog1.Title = "Save As ..." : FrmMain.SaveFileDialog1.InitialDirectory = ""
        FrmMain.SaveFileDialog1.ValidateNames = False : FrmMain.SaveFileDialog1.ShowDialog()

        Me.Cursor = Cursors.WaitCursor
        ' The dialog's result is not read. Because FileName was cleared beforehand, an empty name
        ' here means nothing was chosen.
        If FrmMain.SaveFileDialog1.FileName <> "" Then
            If Index = 0 Then
                Create_Excel_File(FrmMain.SaveFileDialog1.FileName, DG, FrmMain.SaveFileDialog1.FilterIndex)
            ElseIf Index = 1 Then
                Create_Excel_File(FrmMain.SaveFileDialog1.FileName, OldDG, FrmMain.SaveFileDialog1.FilterIndex)
            End If
        End If
        Me.Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' After confirmation, T_Date is written into ACC_A.[Date] for NumCode. Rows in ACC_D (matched
    ''' on NumCodeD) and ACC_E (matched on NumCode) dated from F_Date to T_Date inclusive get
    ''' Velverio set.
    ''' </summary>
    Private Sub P10_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P10.Click
        On Error Resume Next
        If MsgBox("مطابقة رصيد " & SName.Text & " بتاريخ : " & T_Date & Chr(13) & _
                  "فهل أنت متأكد من المطابقة ؟", MsgBoxStyle.YesNo + MsgBoxStyle.Question, STitle) = MsgBoxResult.Yes Then
            Me.Cursor = Cursors.WaitCursor : Open_Net()
            Data_UpDate("ACC_A", "[Date] = '" & Format(T_Date, S_Date) & "'", " Where [Number] = " & NumCode)
            ' When DatabaseType is True, dates and the flag are quoted strings. Otherwise dates
            ' use # delimiters and True is a bare keyword, as Jet SQL expects.
            If DatabaseType = True Then
                Data_UpDate("ACC_D", "[Velverio] = 'True'", " Where [Date] >= '" & Format(F_Date, R_Date) & _
                    "' And [Date] <= '" & Format(T_Date, R_Date) & "' And [NumCodeD] = " & NumCode)
                Data_UpDate("ACC_E", "[Velverio] = 'True'", " Where [Date] >= '" & Format(F_Date, R_Date) & _
                    "' And [Date] <= '" & Format(T_Date, R_Date) & "' And [NumCode] = " & NumCode)
            Else
                Data_UpDate("ACC_D", "[Velverio] = True", " Where [Date] >= #" & Format(F_Date, R_Date) & _
                    "# And [Date] <= #" & Format(T_Date, R_Date) & "# And [NumCodeD] = " & NumCode)
                Data_UpDate("ACC_E", "[Velverio] = True", " Where [Date] >= #" & Format(F_Date, R_Date) & _
                    "# And [Date] <= #" & Format(T_Date, R_Date) & "# And [NumCode] = " & NumCode)
            End If
            Me.Cursor = Cursors.Default : Close_Net()
        End If
    End Sub

    ''' <summary>
    ''' Builds the report data in Report.mdb. It empties ACC_A, [Save] and FrmAN2 there, writes one
    ''' [Save] row of header texts and copies the account's ACC_A row. It then appends the selected
    ''' grid's rows and loads all three tables into DataReportSet for report 9.
    ''' </summary>
    Private Sub P12_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles P12.Click
        On Error Resume Next
        Dim MyData As New DataSet, DataRc1 As OleDb.OleDbDataAdapter, DataRc2 As SqlClient.SqlDataAdapter
        Dim Rs As New ADODB.Recordset : DataRc2 = New SqlClient.SqlDataAdapter : DataRc1 = New OleDb.OleDbDataAdapter
        If dbTemp.State = 1 Then dbTemp.Close()

        dbTemp.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Report\Report.mdb")
        dbTemp.Execute("Delete * From ACC_A") : dbTemp.Execute("Delete * From [Save]") : dbTemp.Execute("Delete * From FrmAN2")

        ' A [Save] row is added only when Open_Rec returns 0, and its texts are taken from the
        ' labels as currently displayed.
        If Open_Rec(dbTemp, Rs, "Select * From [Save]") = 0 Then
            Rs.AddNew()
            Rs.Fields("FDate").Value = F_Date : Rs.Fields("TDate").Value = T_Date
            Rs.Fields("SMoney").Value = SMoney.Text : Rs.Fields("AMoney").Value = AMoney.Text
            Rs.Fields("SName").Value = SName.Text : Rs.Fields("Text01").Value = Maden.Text
            Rs.Fields("Text02").Value = Daen.Text : Rs.Fields("Text03").Value = Rased.Text : Rs.Update()
        End If

        ' The account row is read from SQL Server or Access according to DatabaseType, always
        ' filtered on [Number] = NumCode.
        If DatabaseType = True Then
            DataRc2 = New SqlClient.SqlDataAdapter("SELECT * FROM ACC_A Where [Number] = " & NumCode, GSQLConnection)
            DataRc2.Fill(MyData, "ACC_A")
        Else
            DataRc1 = New OleDb.OleDbDataAdapter("SELECT * FROM ACC_A Where [Number] = " & NumCode, AccessConnection)
            DataRc1.Fill(MyData, "ACC_A")
        End If

        ' Every field is copied as text from the first ACC_A row returned for NumCode.
        If Open_Rec(dbTemp, Rs, "Select * From ACC_A") = 0 Then
            Rs.AddNew()
            Rs.Fields("Number").Value = NumCode : Rs.Fields("Code").Value = MyData.Tables("ACC_A").Rows(0)("Code").ToString
            Rs.Fields("Name").Value = MyData.Tables("ACC_A").Rows(0)("Name").ToString : Rs.Fields("CodeR").Value = MyData.Tables("ACC_A").Rows(0)("CodeR").ToString
            Rs.Fields("NameR").Value = MyData.Tables("ACC_A").Rows(0)("NameR").ToString : Rs.Fields("Maden").Value = MyData.Tables("ACC_A").Rows(0)("Maden").ToString
            Rs.Fields("Daen").Value = MyData.Tables("ACC_A").Rows(0)("Daen").ToString : Rs.Fields("Sol").Value = MyData.Tables("ACC_A").Rows(0)("Sol").ToString
            Rs.Fields("Bak").Value = MyData.Tables("ACC_A").Rows(0)("Bak").ToString : Rs.Fields("Rased").Value = MyData.Tables("ACC_A").Rows(0)("Rased").ToString
            Rs.Fields("SRased").Value = MyData.Tables("ACC_A").Rows(0)("SRased").ToString : Rs.Fields("Money").Value = MyData.Tables("ACC_A").Rows(0)("Money").ToString
            Rs.Fields("RMoney").Value = MyData.Tables("ACC_A").Rows(0)("RMoney").ToString : Rs.Fields("Kind").Value = MyData.Tables("ACC_A").Rows(0)("Kind").ToString
            Rs.Fields("KindR").Value = MyData.Tables("ACC_A").Rows(0)("KindR").ToString : Rs.Fields("Note").Value = MyData.Tables("ACC_A").Rows(0)("Note").ToString
            Rs.Fields("Nationality").Value = MyData.Tables("ACC_A").Rows(0)("Nationality").ToString : Rs.Fields("Phone1").Value = MyData.Tables("ACC_A").Rows(0)("Phone1").ToString
            Rs.Fields("Phone2").Value = MyData.Tables("ACC_A").Rows(0)("Phone2").ToString : Rs.Fields("Phone3").Value = MyData.Tables("ACC_A").Rows(0)("Phone3").ToString
            Rs.Fields("Fax").Value = MyData.Tables("ACC_A").Rows(0)("Fax").ToString : Rs.Fields("Identity").Value = MyData.Tables("ACC_A").Rows(0)("Identity").ToString
            Rs.Fields("EMail").Value = MyData.Tables("ACC_A").Rows(0)("EMail").ToString : Rs.Fields("Web").Value = MyData.Tables("ACC_A").Rows(0)("Web").ToString
            Rs.Fields("Addr1").Value = MyData.Tables("ACC_A").Rows(0)("Addr1").ToString : Rs.Fields("Addr2").Value = MyData.Tables("ACC_A").Rows(0)("Addr2").ToString
            Rs.Fields("Addr3").Value = MyData.Tables("ACC_A").Rows(0)("Addr3").ToString : Rs.Fields("Addr4").Value = MyData.Tables("ACC_A").Rows(0)("Addr4").ToString
            Rs.Fields("Addr5").Value = MyData.Tables("ACC_A").Rows(0)("Addr5").ToString : Rs.Fields("Addr6").Value = MyData.Tables("ACC_A").Rows(0)("Addr6").ToString
            Rs.Update()
        End If
        Rs.Close() : MyData.Clear() : dbTemp.Close() : dbTemp.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Temp\Temp.mdb")

        ' Jet's INSERT INTO ... IN copies from the temporary table straight into Report.mdb. The
        ' filter and order are the same as on screen, so the report matches the grid chosen by
        ' Index.
        If Index = 1 Then
            dbTemp.Execute("INSERT INTO FrmAN2 IN '" & Application.StartupPath & "\Report\Report.mdb' SELECT * FROM" & _
                           " [" & TableName1 & "] Where [Number] > 0" & TSFilter & " Order By [Number]")
        Else
            dbTemp.Execute("INSERT INTO FrmAN2 IN '" & Application.StartupPath & "\Report\Report.mdb' SELECT * FROM" & _
                           " [" & TableName & "] Where [Number] > 0" & TSFilter & " Order By [Number]")
        End If
        dbTemp.Close() : ReportCon.Open()

        DataReportAdapter = New OleDb.OleDbDataAdapter("SELECT * FROM ACC_A", ReportCon) : DataReportAdapter.Fill(DataReportSet, "ACC_A")
        DataReportAdapter = New OleDb.OleDbDataAdapter("SELECT * FROM [FrmAN2]", ReportCon) : DataReportAdapter.Fill(DataReportSet, "FrmAN2")
        DataReportAdapter = New OleDb.OleDbDataAdapter("SELECT * FROM [Save]", ReportCon) : DataReportAdapter.Fill(DataReportSet, "Save")

        ' DataReportSet is cleared after printing so the next report does not append to old rows.
        ReportCon.Close() : ClassReport.Print_Crystal(DataReportSet, 9, False) : DataReportSet.Clear()
    End Sub

    ''' <summary>
    ''' Reads the last two column values of DG's current row. The last one, put into tNumInv, picks
    ''' which form opens: 0 to 3 open FrmQN1, FrmQN2, FrmQN3 or FrmBN1, and any other value opens
    ''' nothing. Each case resets its own Is_Save and New_Edit slot from its permission check.
    ''' </summary>
    Private Sub Open_Form()
        On Error Resume Next
        tNumInv = DG(DG.ColumnCount - 1, DG.CurrentRow.Index).Value : T_NumRec = DG(DG.ColumnCount - 2, DG.CurrentRow.Index).Value
        Select Case tNumInv
            Case 0
                Dim Frm0 As New FrmQN1
                Is_Save(10) = False : New_Edit(10) = Users_CheckL(22)
                If Users_Check(10) = True Then Frm0.Show(Me) Else Frm0.ShowDialog(Me)
            Case 1
                Dim Frm1 As New FrmQN2
                Is_Save(11) = False : New_Edit(11) = Users_CheckL(22)
                If Users_Check(10) = True Then Frm1.Show(Me) Else Frm1.ShowDialog(Me)
            Case 2
                Dim Frm2 As New FrmQN3
                Is_Save(12) = False : New_Edit(12) = Users_CheckL(32)
                If Users_Check(10) = True Then Frm2.Show(Me) Else Frm2.ShowDialog(Me)
            Case 3
                Dim Frm3 As New FrmBN1
                Is_Save(7) = False : New_Edit(7) = Users_CheckL(42)
                If Users_Check(10) = True Then Frm3.Show(Me) Else Frm3.ShowDialog(Me)
        End Select
    End Sub

    Private Sub DG_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DG.KeyDown
        ' SuppressKeyPress stops Enter from moving to the next row, so Open_Form reads the row the
        ' user was on.
        If e.KeyCode = Keys.Return And DG.RowCount > 0 Then e.SuppressKeyPress = True : Call Open_Form()
    End Sub

    Private Sub DG_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG.CellDoubleClick
        If DG.RowCount > 0 Then Call Open_Form()
    End Sub

    Private Sub DG_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG.CellClick
        ' Index follows the grid clicked last, and OldDG's handler below sets it to 1.
        Index = 0
    End Sub

    Private Sub OldDG_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles OldDG.CellClick
        Index = 1
    End Sub

    ''' <summary>
    ''' One handler serves both grids and applies the same two colours to both every time any cell
    ''' is formatted.
    ''' </summary>
    Private Sub DG_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DG.CellFormatting, OldDG.CellFormatting
        DG.DefaultCellStyle.BackColor = Color.PaleTurquoise : OldDG.DefaultCellStyle.BackColor = Color.PaleTurquoise
        DG.AlternatingRowsDefaultCellStyle.BackColor = Color.White : OldDG.AlternatingRowsDefaultCellStyle.BackColor = Color.White
    End Sub
End Class
