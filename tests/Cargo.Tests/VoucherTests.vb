Imports System.IO
Imports System.Reflection

' Q1-Q6: vouchers. Each test makes a company database from the shipped template through the
' program's own File › Open › إنشاء (FrmOpen, FrmNew), logs in through FrmPass and opens the job
' from FrmMain's menu in multi-window mode (Constants.Check10), so the forms stay reachable.
Public Class VoucherTests

#Region "Helpers"
    Private Shared Main As FrmMain

    ' A new company database on the chosen engine, opened and logged in as its owner.
    Private Shared Sub Company(ByVal Sql As Boolean)
        Main = TestEnv.NewCompany(Sql)
        Assert.Equal("owner", Users_UserName)
        Assert.True(Main.MenuQ1.Enabled)
    End Sub

    Private Shared Function Bal(ByVal Code As String) As String
        Dim R = Rows("SELECT [Maden], [Daen], [Rased], [SRased] FROM [ACC_A] Where [Code] = '" & Code & "'").Rows(0)
        Return R("Maden") & "/" & R("Daen") & "/" & R("Rased") & R("SRased")
    End Function

    ' Types Text into a cell of a voucher grid as the grid's overlay editor does (Enter writes it).
    Private Shared Sub TypeCell(ByVal f As Form, ByVal DG As DataGridView, ByVal Col As Integer, ByVal Row As Integer, ByVal Text As String)
        DG.CurrentCell = DG(Col, Row)
        If TypeOf f Is FrmQA4 Then Invoke(f, "Activation_Item") Else Invoke(f, "Activation_Item", CByte(2))
        Dim T1 = DirectCast(f.GetType.GetField("_Text1", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(f), TextBox)
        T1.Text = Text
        Invoke(f, "Text1_KeyDown", T1, New KeyEventArgs(Keys.Enter))
    End Sub

    Private Shared Function Count(ByVal S As String) As Integer
        Return Rows(S).Rows.Count
    End Function

    ' Sets fields of account Code (its credit limit Sol) as the account card (FrmAN1) would.
    Private Shared Sub SetAccount(ByVal Code As String, ByVal SSet As String)
        Data_UpDate("ACC_A", SSet, " Where [Code] = '" & Code & "'")
    End Sub

    Private Shared ReadOnly Zero As String = "0/0/0"

#End Region

    ' Q1: a journal voucher through MenuQ1 › FrmQA1 › FrmQN1: refused while unbalanced, posted,
    ' re-posted after an edit, printed, and deleted with its posting reversed.
    <Theory, InlineData(False), InlineData(True)>
    Public Sub Q1_JournalVoucher_PostsRepostsPrintsDeletes(ByVal IsSql As Boolean)
        Company(IsSql)
        Dim QA = Job(Of FrmQA1)(Main.MenuQ1)
        Dim QN = Job(Of FrmQN1)(QA.P05)
        TypeCell(QN, QN.DG, 0, 0, "100") : TypeCell(QN, QN.DG, 2, 0, "11")
        TypeCell(QN, QN.DG, 1, 1, "60") : TypeCell(QN, QN.DG, 2, 1, "21")
        QN.CmdSave.PerformClick()
        Assert.Contains("دون مساواة المجاميع", TestEnv.Boxes.Last)
        Assert.Equal(0, Count("SELECT * FROM [ACC_D]"))
        TypeCell(QN, QN.DG, 1, 2, "40") : TypeCell(QN, QN.DG, 2, 2, "31")
        Assert.Equal("الأرباح والخسائر", QN.DG(3, 2).Value)
        TestEnv.AnswerWith(DialogResult.Yes)
        QN.CmdSave.PerformClick()
        Assert.Contains("هل تريد ترحيل السند", TestEnv.Boxes.Last)
        Dim D = Rows("SELECT * FROM [ACC_D]").Rows(0)
        Assert.Equal("100/100/0/مرحل", D("Maden") & "/" & D("Daen") & "/" & D("Code") & "/" & D("SSend"))
        Assert.Equal(3, Count("SELECT * FROM [ACC_E] Where [Number] = " & D("Number")))
        Assert.Equal("100/0/100مدين", Bal("11"))
        Assert.Equal("100/0/100مدين", Bal("1"))
        Assert.Equal("0/60/60دائن", Bal("21"))
        Assert.Equal("0/40/40دائن", Bal("31"))
        QN.Close()

        QA.P06.PerformClick()
        Assert.Equal(1, QA.DG.RowCount)
        QN = Job(Of FrmQN1)(QA.P04)
        Assert.Equal("11", QN.DG(2, 0).Value)
        TypeCell(QN, QN.DG, 0, 0, "150") : TypeCell(QN, QN.DG, 1, 1, "110")
        QN.CmdSave.PerformClick()
        Assert.Equal("150/0/150مدين", Bal("11"))
        Assert.Equal("0/110/110دائن", Bal("21"))
        Assert.Equal("0/40/40دائن", Bal("31"))
        Assert.Equal(3, Count("SELECT * FROM [ACC_E]"))
        Dim P = Report(Sub() QN.CmdPrint.PerformClick())
        Assert.Contains("Report3.rpt", P)
        Assert.Contains("سند قيد	150	150	0", P)
        Assert.Contains("31	الأرباح والخسائر	0	40", P)
        QN.Close()

        QA.P06.PerformClick()
        QA.DG.Rows(0).Selected = True
        QA.P03.PerformClick()
        Assert.Equal(0, Count("SELECT * FROM [ACC_D]") + Count("SELECT * FROM [ACC_E]"))
        For Each C In {"1", "11", "2", "21", "3", "31"}
            Assert.Equal(Zero, Bal(C))
        Next
        QA.Close()
    End Sub


    ' Q1 rules: the credit-limit warning of Make_HR, a free number already used, lines exported to
    ' and imported from a spreadsheet (FrmExcel).
    <Fact>
    Public Sub Q1_CreditLimit_DuplicateNumber_SpreadsheetLines()
        Company(False)
        SetAccount("11", "[Sol] = 50")
        Dim QN = Job(Of FrmQN1)(Job(Of FrmQA1)(Main.MenuQ1).P05)
        TypeCell(QN, QN.DG, 0, 0, "80") : TypeCell(QN, QN.DG, 2, 0, "11")
        TypeCell(QN, QN.DG, 1, 1, "80") : TypeCell(QN, QN.DG, 2, 1, "21")
        TestEnv.AnswerWith(DialogResult.Yes)
        QN.CmdSave.PerformClick()
        Assert.Contains("تجاوز الحساب 11 - الصندوق اعتماده المخصص", TestEnv.Boxes.Last)
        Assert.Equal("80/0/80مدين", Bal("11"))

        Dim X = Path.Combine(Application.StartupPath, "Data", "Q" & Date.Now.Ticks & ".xlsx")
        SaveAs(X)
        QN.CmdXls1.PerformClick()
        Assert.Contains("تمت عملية التصدير بنجاح", TestEnv.Boxes.Last)
        Assert.Contains("0" & vbTab & "80" & vbTab & "21" & vbTab & "الحوالات", File.ReadAllText(X))

        TestEnv.AnswerWith(DialogResult.No)
        QN.CmdNew.PerformClick()
        Assert.Equal("", QN.DG(2, 0).Value & "")
        File.WriteAllText(X, "مدين	دائن	رمز	إسم	بيان" & vbLf & "25		21	الحوالات	أ" & vbLf & "	25	31	الأرباح والخسائر	ب" & vbLf)
        OnForm("FrmExcel", Sub(f)
                               Dim E = DirectCast(f, FrmExcel)
                               E.FileName.Text = X : E.Sheet.Text = "Sheet1"
                               E.CmdRead.PerformClick()
                               E.CmdYes.PerformClick()
                           End Sub)
        QN.CmdXls.PerformClick()
        Assert.Equal("21 31", QN.DG(2, 1).Value & " " & QN.DG(2, 2).Value)
        Assert.Equal("25", QN.Maden.Text)
        Assert.Equal("0", QN.Betwen.Text)
        QN.SNumRec.Text = "1"
        TestEnv.AnswerWith(DialogResult.Yes)
        QN.CmdSave.PerformClick()
        Assert.Contains("رقم السند المدخل موجود مسبقاً", TestEnv.Boxes.Last)
        Assert.Equal(1, Count("SELECT * FROM [ACC_D]"))
        QN.CmdSave.PerformClick()
        Assert.Equal("2", Rows("SELECT [NumRec] FROM [ACC_D] Where [Number] = 2").Rows(0)(0))
        Assert.Equal("25/80/55دائن", Bal("21"))
        Assert.Equal("0/25/25دائن", Bal("31"))
    End Sub

    ' Q2: FrmQA1's P02 numbers NumB, FrmQA2's P02 numbers the cash vouchers' NumRec, both by date.
    <Fact>
    Public Sub Q2_Renumber_FollowsDates()
        Company(False)
        Dim QA = Job(Of FrmQA1)(Main.MenuQ1)
        For Each Back In {0, 3}
            Dim QN = Job(Of FrmQN1)(QA.P05)
            QN.SDate.Value = Now.Date.AddDays(-Back)
            TypeCell(QN, QN.DG, 0, 0, "5") : TypeCell(QN, QN.DG, 2, 0, "11")
            TypeCell(QN, QN.DG, 1, 1, "5") : TypeCell(QN, QN.DG, 2, 1, "21")
            TestEnv.AnswerWith(DialogResult.No)
            QN.CmdSave.PerformClick()
            QN.Close()
        Next
        Assert.Equal("1 2", Col("SELECT [NumB] FROM [ACC_D] Order By [Number]"))
        QA.P06.PerformClick()
        TestEnv.AnswerWith(DialogResult.Yes)
        QA.P02.PerformClick()
        Assert.Contains("ترقيم لا يمكنك الرجوع عنه", TestEnv.Boxes.Last)
        Assert.Equal("2 1", Col("SELECT [NumB] FROM [ACC_D] Order By [Number]"))
        Assert.Equal("1", QA.DG(1, 0).Value & "")
        QA.Close()

        Dim QA2 = Job(Of FrmQA2)(Main.MenuQ2)
        For Each Back In {0, 3}
            Dim QN = Job(Of FrmQN2)(QA2.P05)
            QN.SDate.Value = Now.Date.AddDays(-Back)
            TypeCell(QN, QN.DG, 0, 0, "5") : TypeCell(QN, QN.DG, 2, 0, "21")
            TestEnv.AnswerWith(DialogResult.No)
            QN.CmdSave.PerformClick()
            QN.Close()
        Next
        Assert.Equal("1 2", Col("SELECT [NumRec] FROM [ACC_D] Where [Code] = 1 Order By [Number]"))
        QA2.P06.PerformClick()
        TestEnv.AnswerWith(DialogResult.Yes)
        QA2.P02.PerformClick()
        Assert.Equal("2 1", Col("SELECT [NumRec] FROM [ACC_D] Where [Code] = 1 Order By [Number]"))
        QA2.Close()
    End Sub

    ' Q3: a daily cash voucher through MenuQ2 › FrmQA2 › FrmQN2: refused without a cash account,
    ' every line posted against the cash account, re-posted after an edit, printed, its journal
    ' view and back (CmdMaster both ways), deleted with the posting reversed.
    <Theory, InlineData(False), InlineData(True)>
    Public Sub Q3_CashVoucher_PostsAgainstCash(ByVal IsSql As Boolean)
        Company(IsSql)
        Dim QA = Job(Of FrmQA2)(Main.MenuQ2)
        Dim QN = Job(Of FrmQN2)(QA.P05)
        Assert.Equal("الصندوق", QN.NameD.Text)
        QN.CodeD.Text = ""
        TypeCell(QN, QN.DG, 0, 0, "70") : TypeCell(QN, QN.DG, 2, 0, "21")
        TypeCell(QN, QN.DG, 1, 1, "30") : TypeCell(QN, QN.DG, 2, 1, "31")
        QN.CmdSave.PerformClick()
        Assert.Contains("دون إدخال الحساب النقدي", TestEnv.Boxes.Last)
        Assert.Equal(0, Count("SELECT * FROM [ACC_D]"))
        QN.CodeD.Text = "11"
        TestEnv.AnswerWith(DialogResult.Yes)
        QN.CmdSave.PerformClick()
        Assert.Equal("1/سند نقدي/11/70/30", Col("SELECT [Code], [NoInv], [CodeD], [Maden], [Daen] FROM [ACC_D]"))
        Assert.Equal("70/30/40مدين", Bal("11"))
        Assert.Equal("0/70/70دائن", Bal("21"))
        Assert.Equal("30/0/30مدين", Bal("31"))
        TypeCell(QN, QN.DG, 0, 0, "90")
        QN.CmdSave.PerformClick()
        Assert.Equal("90/30/60مدين", Bal("11"))
        Assert.Equal("0/90/90دائن", Bal("21"))
        Assert.Equal(2, Count("SELECT * FROM [ACC_E]"))
        Assert.Contains("21	الحوالات	0	90", Report(Sub() QN.CmdPrint.PerformClick()))

        Dim J = Job(Of FrmQN1)(QN.CmdMaster)
        Assert.True(J.CmdMaster.Visible And Not J.CmdSave.Visible)
        Assert.Equal("سند نقدي", J.CmdMaster.Text)
        Assert.Equal("11 21 31", String.Join(" ", Enumerable.Range(0, 3).Select(Function(R) J.DG(2, R).Value)))
        QN.Close()
        QN = Job(Of FrmQN2)(J.CmdMaster)
        Assert.Equal("90", QN.Maden.Text)
        ' A second voucher after جديد keeps the cash account it shows.
        TestEnv.AnswerWith(DialogResult.No)
        QN.CmdNew.PerformClick()
        ' An account in another currency, replaced by one in the voucher's, leaves no rate behind.
        Data_Insert("ACC_Y", "[Money], [RMoney], [PMoney], [SolM], [SolN], [SolO]", "'دينار', 'JD', 'فلس', 3, 3, 1000")
        Data_UpDate("ACC_A", "[Money] = 'دينار'", " Where [Code] = '31'")
        TypeCell(QN, QN.DG, 2, 0, "31")
        Assert.Equal("دينار", QN.DG(5, 0).Value)
        Data_UpDate("ACC_A", "[Money] = 'دولار'", " Where [Code] = '31'")
        TypeCell(QN, QN.DG, 1, 0, "30") : TypeCell(QN, QN.DG, 2, 0, "41")
        TypeCell(QN, QN.DG, 0, 1, "10") : TypeCell(QN, QN.DG, 2, 1, "31")
        TestEnv.AnswerWith(DialogResult.Yes)
        QN.CmdSave.PerformClick()
        Assert.Equal("100/60/40مدين", Bal("11"))
        QN.Close() : J.Close()

        QA.P06.PerformClick()
        QA.DG.SelectAll()
        QA.P03.PerformClick()
        Assert.Equal(0, Count("SELECT * FROM [ACC_D]") + Count("SELECT * FROM [ACC_E]"))
        For Each C In {"11", "21", "31"}
            Assert.Equal(Zero, Bal(C))
        Next
        QA.Close()
    End Sub

    ' Q4: a receipt and a payment slip through MenuQ3 › FrmQA3 › FrmQN3: refused without a counter
    ' account, posted, the slip printed with its amount in words (Report.mdb), the list printed,
    ' both deleted with the posting reversed.
    <Theory, InlineData(False), InlineData(True)>
    Public Sub Q4_PaymentReceiptSlips(ByVal IsSql As Boolean)
        Company(IsSql)
        Dim QA = Job(Of FrmQA3)(Main.MenuQ3)
        QA.NoInv.SelectedIndex = 1
        Dim QN = Job(Of FrmQN3)(QA.P05)
        Assert.Equal("إيصال قبض", QN.NoInv.Text)
        Assert.Equal("الصندوق", QN.NameD.Text)
        QN.Amount.Text = "125.5"
        QN.CmdSave.PerformClick()
        Assert.Contains("دون إدخال الحساب المقابل", TestEnv.Boxes.Last)
        QN.SCode.Text = "21"
        TestEnv.AnswerWith(DialogResult.Yes)
        QN.CmdSave.PerformClick()
        Assert.Equal("2/إيصال قبض/11/125.5/0", Col("SELECT [Code], [NoInv], [CodeD], [Maden], [Daen] FROM [ACC_D]"))
        Assert.Equal("125.5/0/125.5مدين", Bal("11"))
        Assert.Equal("0/125.5/125.5دائن", Bal("21"))
        Dim P = Report(Sub() QN.CmdPrint.PerformClick())
        Assert.Contains("Report6.rpt", P)
        Assert.Contains("مئة وخمسة وعشرون	خمسون	دولار	سنت", P)

        TestEnv.AnswerWith(DialogResult.No)
        QN.CmdNew.PerformClick()
        QN.NoInv.Text = "إيصال دفع" : QN.SCode.Text = "31" : QN.Amount.Text = "40"
        TestEnv.AnswerWith(DialogResult.Yes)
        QN.CmdSave.PerformClick()
        Assert.Equal("125.5/40/85.5مدين", Bal("11"))
        Assert.Equal("40/0/40مدين", Bal("31"))
        QN.Close()

        QA.NoInv.SelectedIndex = 0
        Assert.Equal(2, QA.DG.RowCount)
        P = Report(Sub() QA.P10.PerformClick())
        Assert.Contains("إيصال دفع", P)
        QA.DG.SelectAll()
        QA.P03.PerformClick()
        Assert.Equal(0, Count("SELECT * FROM [ACC_D]") + Count("SELECT * FROM [ACC_E]"))
        For Each C In {"11", "21", "31"}
            Assert.Equal(Zero, Bal(C))
        Next
        QA.Close()
    End Sub

    ' Q5: MenuQ4 › FrmQA4 lists the sub-accounts with a balance; "=" settles a debit and a credit
    ' balance against a counter account in one journal voucher, which is posted when the user posts
    ' without asking (Constants.Check12) and listed with the journal vouchers.
    <Theory, InlineData(False), InlineData(True)>
    Public Sub Q5_Settlement_ZeroesBalances(ByVal IsSql As Boolean)
        Company(IsSql)
        Dim QN = Job(Of FrmQN1)(Job(Of FrmQA1)(Main.MenuQ1).P05)
        TypeCell(QN, QN.DG, 0, 0, "100") : TypeCell(QN, QN.DG, 2, 0, "11")
        TypeCell(QN, QN.DG, 1, 1, "100") : TypeCell(QN, QN.DG, 2, 1, "21")
        TestEnv.AnswerWith(DialogResult.Yes)
        QN.CmdSave.PerformClick()
        QN.Close() : Top(Of FrmQA1).Close()
        Users_Check(12) = True
        Dim QA = Job(Of FrmQA4)(Main.MenuQ4)
        Assert.Equal("11 21", String.Join(" ", Enumerable.Range(0, QA.DG.RowCount).Select(Function(R) QA.DG(1, R).Value)))
        ' A counter code typed in row 0 and not found opens the picker when row 1 is clicked; the
        ' pick goes into row 0.
        QA.DG.CurrentCell = QA.DG(7, 0) : Invoke(QA, "Activation_Item")
        DirectCast(QA.GetType.GetField("_Text1", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(QA), TextBox).Text = "39"
        OnForm("FrmAL1", Sub(f)
                             Dim P = DirectCast(f, FrmAL1)
                             P.SCode.Text = "31"
                             P.DG.CurrentCell = P.DG(1, 0)
                             P.P03.PerformClick()
                         End Sub)
        QA.DG.CurrentCell = QA.DG(7, 1)
        Invoke(QA, "DG_CellClick", QA.DG, New DataGridViewCellEventArgs(7, 1))
        Assert.Equal("31/", QA.DG(7, 0).Value & "/" & QA.DG(7, 1).Value)
        For R = 0 To 1
            TypeCell(QA, QA.DG, 6, R, "=") : TypeCell(QA, QA.DG, 7, R, "31")
            Assert.Equal("الأرباح والخسائر", QA.DG(8, R).Value)
            Assert.Equal("0", QA.DG(11, R).Value & "")
        Next
        QA.CmdSave.PerformClick()
        Assert.Contains("هل أنت متأكد من حفظ التسوية", TestEnv.Boxes.Last)
        For Each C In {"11", "21", "31"}
            Assert.Equal("100/100/0", Bal(C))
        Next
        Assert.Equal(0, QA.DG.RowCount)
        Assert.Equal(4, Count("SELECT * FROM [ACC_E] Where [Number] = 2"))
        Assert.Equal("200/200", Col("SELECT [Maden], [Daen] FROM [ACC_D] Where [Number] = 2"))
        Dim L = Job(Of FrmQA1)(Main.MenuQ1)
        Assert.Equal(2, L.DG.RowCount)
        Assert.Equal("مجموع مدين : 300", L.TMaden.Text)
        L.Close() : QA.Close()
    End Sub

    ' Q6: MenuQ5 › FrmQA5 (empty until refreshed) lists the day's lines of every voucher type with both totals, leaves out
    ' an unticked type, and a double click opens the line's own voucher.
    <Theory, InlineData(False), InlineData(True)>
    Public Sub Q6_DayBook_TotalsAndDrillDown(ByVal IsSql As Boolean)
        Company(IsSql)
        TestEnv.AnswerWith(DialogResult.Yes)
        Dim QN = Job(Of FrmQN1)(Job(Of FrmQA1)(Main.MenuQ1).P05)
        TypeCell(QN, QN.DG, 0, 0, "100") : TypeCell(QN, QN.DG, 2, 0, "11")
        TypeCell(QN, QN.DG, 1, 1, "100") : TypeCell(QN, QN.DG, 2, 1, "21")
        QN.CmdSave.PerformClick()
        QN.Close() : Top(Of FrmQA1).Close()
        Dim QC = Job(Of FrmQN2)(Job(Of FrmQA2)(Main.MenuQ2).P05)
        TypeCell(QC, QC.DG, 0, 0, "70") : TypeCell(QC, QC.DG, 2, 0, "21")
        QC.CmdSave.PerformClick()
        QC.Close() : Top(Of FrmQA2).Close()

        Dim DB = Job(Of FrmQA5)(Main.MenuQ5)
        Assert.Equal("عدد الحركات : 0", DB.TQty.Text) ' opens empty until refreshed
        DB.P07.PerformClick()
        Assert.Equal("عدد الحركات : 3", DB.TQty.Text)
        Assert.Equal("مجموع مدين : 170", DB.Maden.Text)
        Assert.Equal("مجموع دائن : 170", DB.Daen.Text)
        Assert.Equal("سند قيد سند قيد سند نقدي", String.Join(" ", Enumerable.Range(0, 3).Select(Function(R) DB.DG(4, R).Value)))
        DB.DG.CurrentCell = DB.DG(1, 2)
        Invoke(DB, "DG_CellDoubleClick", DB.DG, New DataGridViewCellEventArgs(1, 2))
        Until(Function() Top(Of FrmQN2)() IsNot Nothing)
        Assert.Equal("70", Top(Of FrmQN2).Maden.Text)
        Top(Of FrmQN2).Close()
        DB.List1.SetItemChecked(1, False)
        DB.P07.PerformClick()
        Assert.Equal("عدد الحركات : 2", DB.TQty.Text)
        DB.Close()
    End Sub

End Class
