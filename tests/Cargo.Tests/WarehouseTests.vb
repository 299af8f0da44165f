Imports System.IO
Imports System.Reflection

' R1-R3 reports and W1-W5 warehouses. Each test makes a company database through File › Open ›
' إنشاء (FrmOpen, FrmNew), logs in through FrmPass, lays in a city with its five stages, two posted
' consignments and their packing data with the program's own Add_Rec_Empty, Data_UpDate and
' Data_Insert (as FrmCN6, FrmBN2 and FrmBN1 save them), then opens the job from FrmMain's menu in
' multi-window mode (Constants.Check10), so the forms stay reachable.
Public Class WarehouseTests

#Region "Helpers"
    Private Shared Main As FrmMain
    ' The city's stages Stage1-5 (ACC_W).
    Private Shared ReadOnly St() As String = {"مستودع الانطلاق", "محمل", "ترانزيت", "مستودع الوصول", "مفرغ"}

    ' A new company database on the chosen engine, opened and logged in as its owner, with the
    ' city's stages, consignments 101 and 102 (Ship_A 1, 2) and three packing cards:
    ' Ship_E 1 (101, parcels 1..5: 3 shoes of 10 kg, 2 bags of 5 kg, freight 30),
    ' Ship_E 2 (101, parcels 6..9: 4 bags of 8 kg, freight 20, transfer 100),
    ' Ship_E 3 (102, parcels 1..6: 6 tea of 2.5 kg, freight 15).
    Private Shared Sub Company(ByVal Sql As Boolean)
        Main = TestEnv.NewCompany(Sql)

        ' The SQL Server catalog gets no cities from the template (FrmNew copies ACC_A, ACC_Y,
        ' Constants, List): add the user's city as FrmCN6 does.
        If Count("SELECT * FROM [ACC_W] Where [City] = '" & Users_City & "'") = 0 Then Data_UpDate("ACC_W", "[City] = '" & Users_City & "'", " Where [Number] = " & Add_Rec_Empty(17, "ACC_W"))
        Data_UpDate("ACC_W", String.Join(", ", St.Select(Function(s, i) "[Stage" & i + 1 & "] = '" & s & "'")), " Where [City] = '" & Users_City & "'")
        For Each N In {"101", "102"}
            Data_UpDate("Ship_A", "[NumErs] = '" & N & "', [City] = '" & Users_City & "', [Date] = '" & Today() & "', [Locked] = 'X'", " Where [Number] = " & Add_Rec_Empty(1, "Ship_A"))
        Next
        Packing(1, 1, "مرسل أول", "زبون أ", 30, 0, "3 أحذية 10", "2 حقائب 5")
        Packing(1, 6, "مرسل أول", "زبون ب", 20, 100, "4 حقائب 8")
        Packing(2, 1, "مرسل ثان", "زبون أ", 15, 0, "6 شاي 2.5")
    End Sub

    Private Shared Function Today() As String
        Return Format(Now.Date, S_Date)
    End Function

    ' A packing card as FrmBN1 saves it: its Ship_F lines "count goods kg" numbered on from First,
    ' all at the city's first stage, then the Ship_E header with the totals.
    Private Shared Sub Packing(ByVal Inv As Integer, ByVal First As Integer, ByVal F As String, ByVal T As String, ByVal Sum01 As Integer, ByVal Sum03 As Integer, ParamArray Lines() As String)
        Dim N = Add_Rec_Empty(5, "Ship_E"), Tard = First, Kg As Double = 0
        For i = 0 To Lines.Length - 1
            Dim L = Lines(i).Split(" "c), C = CInt(L(0)), K = CDbl(L(2))
            Data_Insert("Ship_F", "[Number], [NumP], [NumInv], [NumErs], [NumTrd], [FrmTrd], [ToTrd], [DescA], [TypeA], [KgOne], [SKgOne], [SNum], [First], [Num_G], [Stock]",
                        N & ", " & i + 1 & ", " & Inv & ", '" & 100 + Inv & "', " & C & ", " & Tard & ", " & Tard + C - 1 & ", '" & L(1) & "', '', " & K & ", " & C * K & ", " & C & ", 1, 0, '" & St(0) & "'")
            Tard += C : Kg += C * K
        Next
        Data_UpDate("Ship_E", "[NumB] = " & N & ", [NumRec] = '" & N & "', [NumInv] = " & Inv & ", [Code] = 1, [Date] = '" & Today() & "', [City] = '" & Users_City & "', [NumErs] = '" & 100 + Inv &
                    "', [FNameA] = '" & F & "', [TNameA] = '" & T & "', [NumTard] = " & Tard - First & ", [FromTard] = " & First & ", [ToTard] = " & Tard - 1 & ", [KgAll] = " & Kg &
                    ", [Sum01] = " & Sum01 & ", [Sum02] = 0, [Sum03] = " & Sum03 & ", [Sum07] = " & Sum01 & ", [Sum08] = 0, [Sum09] = 0, [Goods] = '" & Lines(0).Split(" "c)(1) & "', [Note] = '', [Locked] = 'X'", " Where [Number] = " & N)
    End Sub

    Private Shared Function Count(ByVal S As String) As Integer
        Return Rows(S).Rows.Count
    End Function

    ' The Stock of every parcel line, in Ship_F order.
    Private Shared Function Stocks() As String
        Return Col("SELECT [Stock] FROM [Ship_F] Order By [Id]")
    End Function

    ' The grid's rows as text, with the given columns.
    Private Shared Function Grid(ByVal DG As DataGridView, ParamArray Cols() As Integer) As String
        Return String.Join(" ", DG.Rows.Cast(Of DataGridViewRow).Where(Function(R) R.Cells(Cols(0)).Value & "" <> "").Select(Function(R) String.Join("/", Cols.Select(Function(c) R.Cells(c).Value & ""))))
    End Function

    ' Types Text into a cell of a parcel grid (FrmEN2, FrmEA3-5) as its overlay editor does: F2 on
    ' the cell, the text, Enter. Row -1 is the grid's last (blank) row.
    Private Shared Sub TypeCell(ByVal f As Form, ByVal Col As Integer, ByVal Row As Integer, ByVal Text As String)
        Dim DG = DirectCast(f.GetType.GetField("_DG", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), DataGridView)
        DG.CurrentCell = DG(Col, If(Row < 0, DG.RowCount - 1, Row))
        If TypeOf f Is FrmEN2 Then Invoke(f, "Activation_Item") Else Invoke(f, "Activation_Item", CByte(2))
        Dim T1 = DirectCast(f.GetType.GetField("_Text1", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), TextBox)
        T1.Text = Text
        Invoke(f, "Text1_KeyDown", T1, New KeyEventArgs(Keys.Enter))
    End Sub

    ' Ticks the choice box of DG2's row I in FrmIA3 as a click on it does.
    Private Shared Sub Tick(ByVal F As FrmIA3, ByVal I As Integer)
        F.DG2.CurrentCell = F.DG2(0, I)
        Invoke(F, "DG2_CellClick", F.DG2, New DataGridViewCellEventArgs(0, I))
    End Sub
#End Region

    ' R1: MenuI1 › FrmIA1 fills Print1 with one row per sender (then per consignee) of consignment
    ' 101, with its parcel ranges, and prints report 61.
    <Theory, InlineData(False), InlineData(True)>
    Public Sub R1_ReceivablesSummary_PerSenderAndConsignee(ByVal IsSql As Boolean)
        Company(IsSql)
        Dim F = Job(Of FrmIA1)(Main.MenuI1)
        F.NumErs.Text = "999"
        Assert.False(F.CmdOk.Enabled)
        F.NumErs.SelectedIndex = 0
        Assert.True(F.CmdOk.Enabled)
        F.Option1.Checked = True
        Dim P = Report(Sub() F.CmdOk.PerformClick())
        Assert.Contains("Report61.rpt", P)
        Assert.Contains("مرسل أول", P)
        Assert.Equal("101/مرسل أول/9/72/50/100/1..5 - 6..9", Col("SELECT [NumErs], [FNameA], [NumTard], [KgAll], [Sum1], [Sum3], [NTard] FROM [Print1]"))
        F.Option2.Checked = True
        Report(Sub() F.CmdOk.PerformClick())
        Assert.Equal("زبون أ/5/40/30/0/1..5 زبون ب/4/32/20/100/6..9", Col("SELECT [FNameA], [NumTard], [KgAll], [Sum1], [Sum3], [NTard] FROM [Print1] Order By [Number]"))
        F.Close()
    End Sub

    ' R2: MenuI2 › FrmIA2 copies consignment 101 and its parcel lines into Temp.mdb, joins lines of
    ' the same goods whose ranges follow each other (bags 4..5 and 6..9), prints report 62.
    <Theory, InlineData(False), InlineData(True)>
    Public Sub R2_CollectedGoods_JoinsFollowingRanges(ByVal IsSql As Boolean)
        Company(IsSql)
        Dim F = Job(Of FrmIA2)(Main.MenuI2)
        F.NumErs.SelectedIndex = 0
        Dim P = Report(Sub() F.CmdOk.PerformClick())
        Assert.Contains("Report62.rpt", P)
        TempCon.Open()
        Try
            Assert.Equal("1/101", Col("SELECT [Number], [NumErs] FROM [Ship_A]", TempCon))
            Assert.Equal("أحذية/1/3/3/30 حقائب/4/9/6/42", Col("SELECT [DescA], [FrmTrd], [ToTrd], [SNum], [SKgOne] FROM [Ship_F] Order By [FrmTrd]", TempCon))
        Finally
            TempCon.Close()
        End Try
        F.Close()
    End Sub

    ' R3: MenuI3 › FrmIA3: the waybills and parcel lines of the city with their totals, a delivery
    ' receipt made from the two chosen lines of waybill 1 (Ship_G, Num_G, then FrmEN2), the three
    ' statements 63-65.
    <Theory, InlineData(False), InlineData(True)>
    Public Sub R3_Statements_ReceiptFromChosenParcels(ByVal IsSql As Boolean)
        Company(IsSql)
        Dim F = Job(Of FrmIA3)(Main.MenuI3)
        F.P07.PerformClick()
        Assert.Equal(3, F.DG1.RowCount)
        Assert.Equal("عدد الطرود : 15 الوزن القائم : 87 أجور الشحن : 65 الحوالات : 100", F.TTard.Text & " " & F.TKg.Text & " " & F.TSum1.Text & " " & F.TSum3.Text)
        F.Code2.Checked = True
        F.P07.PerformClick()
        Assert.Equal(4, F.DG2.RowCount)
        Tick(F, 0) : Tick(F, 1)
        TestEnv.AnswerWith(DialogResult.Yes)
        F.P05.PerformClick()
        Until(Function() Top(Of FrmEN2)() IsNot Nothing)
        Dim EN = Top(Of FrmEN2)()
        Assert.Equal("1/زبون أ/5/40/30/30/1..5", Col("SELECT [NumB], [Name], [NumTard], [KgAll], [Sum01], [Sum04], [STard] FROM [Ship_G]"))
        Assert.Equal("1 1 0 0", Col("SELECT [Num_G] FROM [Ship_F] Order By [Id]"))
        Assert.Equal("101/1/3 101/4/5", Grid(EN.DG, 0, 1, 2))
        EN.Close()
        TestEnv.AnswerWith(DialogResult.OK)
        For Each P In {New KeyValuePair(Of Object, String)(F.P12, "63"), New KeyValuePair(Of Object, String)(F.P11, "64"), New KeyValuePair(Of Object, String)(F.P03, "65")}
            Dim T = Report(Sub() P.Key.PerformClick())
            Assert.Contains("Report" & P.Value & ".rpt", T)
            Assert.Contains("مرسل ثان", T)
        Next
        F.Close()
    End Sub

    ' R3 rules: a delivered line cannot be chosen again; the delivered / not delivered filters
    ' (Check1, Check2) split the lines.
    <Fact>
    Public Sub R3_DeliveredLines_NotChosenAgain_FilteredApart()
        Company(False)
        Dim F = Job(Of FrmIA3)(Main.MenuI3)
        F.Code2.Checked = True
        Tick(F, 2)
        TestEnv.AnswerWith(DialogResult.Yes)
        F.P05.PerformClick()
        Until(Function() Top(Of FrmEN2)() IsNot Nothing)
        Top(Of FrmEN2)().Close()
        Tick(F, 2)
        Assert.False(CBool(If(F.DG2(0, 2).Value, False)))
        F.Check1.Checked = True
        Assert.Equal(1, F.DG2.RowCount)
        F.Check1.Checked = False : F.Check2.Checked = True
        Assert.Equal(3, F.DG2.RowCount)
        Assert.Equal("عدد الطرود : 11", F.TTard.Text)
        F.Close()
    End Sub

    ' W1: MenuS1 › FrmEA1: parcels and weights per consignee, goods, consignment; the lines of a
    ' delivery receipt no longer count as in stock; the stage filter.
    <Theory, InlineData(False), InlineData(True)>
    Public Sub W1_StockTake_DeliveredParcelsLeaveStock(ByVal IsSql As Boolean)
        Company(IsSql)
        ' Waybill 1 delivered: its lines linked to a receipt, as FrmEN2 saves them.
        Data_UpDate("Ship_F", "[Num_G] = 1", " Where [Number] = 1")
        Dim F = Job(Of FrmEA1)(Main.MenuS1)
        F.P07.PerformClick()
        Assert.Equal("زبون أ/11/6/15 زبون ب/4/4/32", Grid(F.DG, 1, 4, 6, 7))
        Assert.Equal("عدد الطرود : 15 الطرود المتبقية : 10 الوزن المتبقي : 47", F.SumTard.Text & " " & F.BTard.Text & " " & F.BKgAll.Text)
        F.Code2.Checked = True
        Assert.Equal("حقائب/6/4 شاي/6/6", Grid(F.DG, 1, 3, 5))
        F.Code3.Checked = True
        Assert.Equal("102/زبون أ/6/0 101/زبون ب/4/100", Grid(F.DG, 1, 2, 4, 7))
        F.Stock.SelectedIndex = 2
        Assert.Equal(0, F.DG.RowCount)
        F.Close()
    End Sub

    ' W2: MenuS2 › FrmEA2 › new FrmEN2: waybill 101 and parcel 7 typed in, saved (Ship_G, Num_G),
    ' printed (report 66), listed, out of stock (FrmEA1), deleted from the list (parcels released).
    <Theory, InlineData(False), InlineData(True)>
    Public Sub W2_DeliveryReceipt_SavedListedDeleted(ByVal IsSql As Boolean)
        Company(IsSql)
        Dim A = Job(Of FrmEA2)(Main.MenuS2)
        Dim EN = Job(Of FrmEN2)(A.P05)
        TypeCell(EN, 0, 0, "101") : TypeCell(EN, 1, 0, "7")
        Assert.Equal("101/6/9/حقائب", Grid(EN.DG, 0, 1, 2, 4))
        Assert.Equal("4/32/20/100", EN.NumTard.Text & "/" & EN.KgAll.Text & "/" & EN.Sum01.Text & "/" & EN.Sum03.Text)
        EN.SName.Text = "زبون ب" : EN.Name1.Text = "المستلم"
        EN.CmdSave.PerformClick()
        Assert.Equal("1/زبون ب/المستلم/4/32/20/100/6..9", Col("SELECT [NumB], [Name], [SName], [NumTard], [KgAll], [Sum01], [Sum03], [STard] FROM [Ship_G]"))
        Assert.Equal("0 0 1 0", Col("SELECT [Num_G] FROM [Ship_F] Order By [Id]"))
        Dim P = Report(Sub() EN.CmdPrint.PerformClick())
        Assert.Contains("Report66.rpt", P)
        Assert.Contains("المستلم", P)
        EN.Close()

        Dim E = Job(Of FrmEA1)(Main.MenuS1)
        E.P07.PerformClick()
        Assert.Equal("زبون أ", Grid(E.DG, 1))
        E.Close()

        A.P07.PerformClick()
        Assert.Equal("1/زبون ب", Grid(A.DG, 2, 4))
        A.DG.Rows(0).Selected = True
        TestEnv.AnswerWith(DialogResult.Yes)
        A.P03.PerformClick()
        Assert.Equal(0, Count("SELECT * FROM [Ship_G]"))
        Assert.Equal("0 0 0 0", Col("SELECT [Num_G] FROM [Ship_F] Order By [Id]"))
        A.Close()
    End Sub

    ' W2 rules: an unknown waybill is not taken; a receipt number already used is refused and
    ' replaced by the next; a line removed with F8 is released at the next save; the list's
    ' period follows the receipts when the user's settings ask for the whole period.
    <Fact>
    Public Sub W2_UnknownWaybill_UsedNumber_RemovedLine_WholePeriod()
        Company(False)
        Dim EN = Job(Of FrmEN2)(Job(Of FrmEA2)(Main.MenuS2).P05)
        TypeCell(EN, 0, 0, "999")
        Assert.Equal("", EN.DG(0, 0).Value & "")
        TypeCell(EN, 0, 0, "101") : TypeCell(EN, 1, 0, "2")
        TypeCell(EN, 0, 1, "101") : TypeCell(EN, 1, 1, "5")
        EN.CmdSave.PerformClick()
        Assert.Equal("1/5/1..5", Col("SELECT [NumRec], [NumTard], [STard] FROM [Ship_G]"))
        ' Overlapping parcel ranges join into one.
        Assert.Equal("1..8", Check_STard("1..5 - 3..8"))

        TestEnv.AnswerWith(DialogResult.No)
        EN.CmdNew.PerformClick()
        EN.SNumRec.Text = "1"
        TypeCell(EN, 0, 0, "102") : TypeCell(EN, 1, 0, "3")
        EN.CmdSave.PerformClick()
        Assert.Contains("رقم الإيصال المدخل موجود مسبقاً", TestEnv.Boxes.Last)
        Assert.Equal("2", EN.SNumRec.Text)
        EN.CmdSave.PerformClick()
        Assert.Equal("1/5 2/6", Col("SELECT [NumRec], [NumTard] FROM [Ship_G] Order By [Number]"))
        EN.Close()

        T_NumRec = 1 : New_Edit(13) = True
        EN = New FrmEN2
        EN.Show()
        TestEnv.Pump(200)
        EN.DG.CurrentCell = EN.DG(0, 1)
        Invoke(EN, "DG_KeyDown", EN.DG, New KeyEventArgs(Keys.F8))
        EN.CmdSave.PerformClick()
        Assert.Equal("1 0 0 2", Col("SELECT [Num_G] FROM [Ship_F] Order By [Id]"))
        Assert.Equal("3/30/1..3", Col("SELECT [NumTard], [KgAll], [STard] FROM [Ship_G] Where [Number] = 1"))
        EN.Close()

        ' With "the whole period in lists" (Constants.Check6) the list starts at the oldest receipt.
        Data_UpDate("Ship_G", "[Date] = '" & Format(Now.Date.AddMonths(-3), S_Date) & "'", " Where [Number] = 1")
        Data_UpDate("Ship_G", "[Date] = '" & Today() & "'", " Where [Number] = 2")
        Users_Check(6) = True
        Dim A = Job(Of FrmEA2)(Main.MenuS2)
        Users_Check(6) = False
        Assert.Equal(Now.Date.AddMonths(-3), A.FDate.Value.Date)
        A.P07.PerformClick()
        Assert.Equal(2, A.DG.RowCount)
        A.Close()
    End Sub

    ' W3: MenuS3 › FrmEA3 on consignment 101: scanned parcels 2 and 7 (a parcel not in it refused)
    ' move from Stage1 to Stage2 with the trip data and loading date stamped on Ship_A; report
    ' 67; the rest listed as not loaded; loading undone.
    <Theory, InlineData(False), InlineData(True)>
    Public Sub W3_LoadingTable_ScannedParcelsLoaded(ByVal IsSql As Boolean)
        Company(IsSql)
        Dim F = Job(Of FrmEA3)(Main.MenuS3)
        F.NumErs.SelectedIndex = 0
        TypeCell(F, 0, -1, "2")
        TypeCell(F, 0, -1, "50")
        Assert.Contains("هذا الطرد مرفوض", TestEnv.Boxes.Last)
        TypeCell(F, 0, -1, "7")
        Assert.Equal("عدد الطرود = 7", F.TQty.Text)
        F.Txt13.Text = "T-77"
        F.P02.PerformClick()
        Assert.Equal(String.Join(" ", St(1), St(0), St(1), St(0)), Stocks())
        Assert.Equal("T-77/" & Format(Now.Date, "dd/MM/yyyy"), Col("SELECT [Txt13], [Stage2] FROM [Ship_A] Where [Number] = 1"))
        Dim P = Report(Sub() F.P12.PerformClick())
        Assert.Contains("Report67.rpt", P)
        Assert.Contains("T-77", P)
        F.P07.PerformClick()
        Assert.Equal("4/5", Grid(F.DG, 0, 1))
        TestEnv.AnswerWith(DialogResult.Yes)
        F.P10.PerformClick()
        Assert.Equal(String.Join(" ", St(0), St(0), St(0), St(0)), Stocks())
        F.Close()
    End Sub

    ' W4: MenuS4 › FrmEA4 on consignment 101 loaded (Stage2): all moved to Stage3 and stamped;
    ' parcel 5 scanned and moved on to Stage4; report 68; Stage4 undone back to Stage2.
    <Theory, InlineData(False), InlineData(True)>
    Public Sub W4_GoodsMovement_MovesBetweenStages(ByVal IsSql As Boolean)
        Company(IsSql)
        Data_UpDate("Ship_F", "[Stock] = '" & St(1) & "'", " Where [NumInv] = 1")
        Dim F = Job(Of FrmEA4)(Main.MenuS4)
        F.NumErs.SelectedIndex = 0
        F.Stock.SelectedIndex = 0
        F.P07.PerformClick()
        Assert.Equal("1/3 4/5 6/9", Grid(F.DG, 0, 1))
        F.P02.PerformClick()
        Assert.Equal(String.Join(" ", St(2), St(2), St(2), St(0)), Stocks())
        F.Stock.SelectedIndex = 1
        TypeCell(F, 0, -1, "60")
        Assert.Contains("هذا الطرد مرفوض", TestEnv.Boxes.Last)
        TypeCell(F, 0, -1, "5")
        F.P02.PerformClick()
        Assert.Equal(String.Join(" ", St(2), St(3), St(2), St(0)), Stocks())
        Dim D = Format(Now.Date, "dd/MM/yyyy")
        Assert.Equal(D & "/" & D, Col("SELECT [Stage3], [Stage4] FROM [Ship_A] Where [Number] = 1"))
        Dim P = Report(Sub() F.P12.PerformClick())
        Assert.Contains("Report68.rpt", P)
        Assert.Contains(St(3), P)
        TestEnv.AnswerWith(DialogResult.Yes)
        F.P10.PerformClick()
        Assert.Equal(String.Join(" ", St(2), St(1), St(2), St(0)), Stocks())
        F.Close()
    End Sub

    ' W5: MenuS5 › FrmEA5 on consignment 101 at Stage4: parcel 8 scanned (one not in it refused),
    ' the rest listed, all unloaded to Stage5 and stamped; report 69; unloading undone to Stage4.
    <Theory, InlineData(False), InlineData(True)>
    Public Sub W5_UnloadingTable_UnloadsToLastStage(ByVal IsSql As Boolean)
        Company(IsSql)
        Data_UpDate("Ship_F", "[Stock] = '" & St(3) & "'", " Where [NumInv] = 1")
        Dim F = Job(Of FrmEA5)(Main.MenuS5)
        F.NumErs.SelectedIndex = 0
        TypeCell(F, 0, -1, "8")
        TypeCell(F, 0, -1, "99")
        Assert.Contains("هذا الطرد مرفوض", TestEnv.Boxes.Last)
        F.P02.PerformClick()
        Assert.Equal(String.Join(" ", St(3), St(3), St(4), St(0)), Stocks())
        F.P07.PerformClick()
        Assert.Equal("1/3 4/5", Grid(F.DG, 0, 1))
        F.P02.PerformClick()
        Assert.Equal(String.Join(" ", St(4), St(4), St(4), St(0)), Stocks())
        Assert.Equal(Format(Now.Date, "dd/MM/yyyy"), Col("SELECT [Stage5] FROM [Ship_A] Where [Number] = 1"))
        Dim P = Report(Sub() F.P12.PerformClick())
        Assert.Contains("Report69.rpt", P)
        TestEnv.AnswerWith(DialogResult.Yes)
        F.P10.PerformClick()
        Assert.Equal(String.Join(" ", St(3), St(3), St(3), St(0)), Stocks())
        F.Close()
    End Sub
End Class
