Imports System.IO
Imports System.Reflection

' A1-A7: the accounts menu. Each test makes a company database through File › Open › إنشاء,
' logs in through FrmPass and opens the job from FrmMain's menu in multi-window mode (Check10).
' Books() gives it a few accounts and vouchers, for setup only, the way the voucher forms store
' them (Add_Rec_Empty, Data_UpDate, Data_Insert, Make_HR).
Public Class AccountsTests

#Region "Helpers"
    Private Shared Main As FrmMain

    Private Shared Function Top(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T).LastOrDefault(Function(f) f.Visible)
    End Function

    ' Clicks a menu item or button and returns the modeless form it opens.
    Private Shared Function Job(Of T As Form)(ByVal Item As Object) As T
        Dim Old = Top(Of T)()
        Item.PerformClick()
        Until(Function() Top(Of T)() IsNot Nothing AndAlso Top(Of T)() IsNot Old)
        TestEnv.Pump(200)
        Return Top(Of T)()
    End Function

    ' A new company database on the chosen engine, opened and logged in as its owner.
    Private Shared Sub Company(ByVal Sql As Boolean)
        Main = TestEnv.NewCompany(Sql)
        Assert.True(Main.MenuA1.Enabled)
    End Sub

    ' A grid's visible columns Cols (by header) as "a/b" per row, rows joined by " ".
    Private Shared Function Grid(ByVal DG As DataGridView, ParamArray Cols() As String) As String
        Return String.Join(" ", DG.Rows.Cast(Of DataGridViewRow).Select(Function(R) Cells(R, Cols)))
    End Function

    Private Shared Function Cells(ByVal R As DataGridViewRow, ByVal Cols() As String) As String
        Return String.Join("/", Cols.Select(Function(H) Convert.ToString(R.Cells(R.DataGridView.Columns.Cast(Of DataGridViewColumn).First(Function(C) C.HeaderText = H AndAlso C.Visible).Index).Value)))
    End Function

    ' The row of account Code.
    Private Shared Function Line(ByVal DG As DataGridView, ByVal Code As String, ParamArray Cols() As String) As String
        Return Cells(DG.Rows.Cast(Of DataGridViewRow).First(Function(R) Cells(R, {"رمز الحساب"}) = Code), Cols)
    End Function

    Private Shared Function Num(ByVal Code As String) As Integer
        Return CInt(Rows("SELECT [Number] FROM [ACC_A] Where [Code] = '" & Code & "'").Rows(0)(0))
    End Function

    Private Shared Function AName(ByVal Code As String) As String
        Return CStr(Rows("SELECT [Name] FROM [ACC_A] Where [Code] = '" & Code & "'").Rows(0)(0))
    End Function

    ' Setup: an account as the card stores it.
    Private Shared Sub Account(ByVal Code As String, ByVal Name As String, ByVal CodeR As String, ByVal Main As Boolean, ByVal Kh As String, ByVal Money As String, ByVal RMoney As String)
        Dim N = Add_Rec_Empty(10, "ACC_A")
        Data_UpDate("ACC_A", "[Code] = '" & Code & "', [Name] = '" & Name & "', [CodeR] = '" & CodeR & "', [NameR] = '', [Mos] = " & If(CodeR = "", 1, 2) & ", [NoName] = " & Change_To_String(Main) & ", [SNoName] = '" & If(Main, "رئيسي", "فرعي") & "', [NameKh] = '" & Kh & "', [Maden] = 0, [Daen] = 0, [Sol] = 0, [Bak] = 0, [Rased] = 0, [SRased] = '', [Money] = '" & Money & "', [RMoney] = '" & RMoney & "', [Kind] = 'بلا', [KindR] = '', [Date] = '01/01/2024', [Select] = ''", " Where [Number] = " & N)
    End Sub

    ' Setup: a voucher (Code 0 journal, 1 cash against CodeD) with lines code, debit, credit,
    ' currency, rate, posted with Make_HR as the voucher forms do.
    Private Shared Sub Voucher(ByVal D As Date, ByVal Kind As Integer, ByVal CodeD As String, ByVal Posted As Boolean, ParamArray L() As Object)
        Dim N = Add_Rec_Empty(12, "ACC_D"), Tot As Double = 0
        For i = 0 To L.Length - 1 Step 5 : Tot += CDbl(L(i + 1)) * CDbl(L(i + 4)) : Next
        Data_UpDate("ACC_D", "[Date] = '" & Format(D, S_Date) & "', [NumB] = " & N & ", [NumRec] = '" & N & "', [NumInv] = 0, [Code] = " & Kind & ", [NoInv] = '" & If(Kind = 0, "سند قيد", "سند نقدي") & "', [Maden] = " & Tot & ", [Daen] = " & Tot & ", [Money] = 'دولار', [RMoney] = '$', [SolM] = 1, [NumCodeD] = " & If(CodeD = "", 0, Num(CodeD)) & ", [CodeD] = '" & CodeD & "', [SSend] = '" & If(Posted, "مرحل", "") & "'", " Where [Number] = " & N)
        For i = 0 To L.Length - 1 Step 5
            Dim C = CStr(L(i)), M = CDbl(L(i + 1)), Dn = CDbl(L(i + 2)), Mo = CStr(L(i + 3)), So = CDbl(L(i + 4))
            Data_Insert("ACC_E", "[Number], [Num], [Money], [RMoney], [SolM], [NumCode], [Code], [Name], [Maden], [Daen], [Note], [Abeer], [Date]",
                N & ", " & (i \ 5 + 1) & ", '" & Mo & "', '" & If(So = 1, "$", "JD") & "', " & So & ", " & Num(C) & ", '" & C & "', '" & AName(C) & "', " & M & ", " & Dn & ", 'ب" & N & "', " & Change_To_String(False) & ", '" & Format(D, S_Date) & "'")
            Make_HR(M + Dn, So, Mo, M <> 0, C)
            If CodeD <> "" Then Make_HR(M + Dn, So, Mo, M = 0, CodeD)
        Next
    End Sub

    ' The template's chart plus a bank in dinars (rate 3) and expenses 5 > 51, 55; five vouchers
    ' of 2024, the April one not posted.
    Private Shared Sub Books()
        Data_Insert("ACC_Y", "[Money], [RMoney], [PMoney], [SolM], [SolN], [SolO]", "'دينار', 'JD', 'فلس', 3, 3, 1000")
        Account("12", "البنك", "1", False, "الميزانية", "دينار", "JD")
        Account("5", "المصاريف", "", True, "الأرباح والخسائر", "دولار", "$")
        Account("51", "الرواتب", "5", False, "الأرباح والخسائر", "دولار", "$")
        Account("55", "الإيجارات", "5", False, "الأرباح والخسائر", "دولار", "$")
        Voucher(#2/10/2024#, 1, "11", True, "41", 0, 500, "دولار", 1)
        Voucher(#3/5/2024#, 0, "", True, "51", 120, 0, "دولار", 1, "21", 0, 120, "دولار", 1)
        Voucher(#4/1/2024#, 1, "11", False, "55", 50, 0, "دولار", 1)
        Voucher(#5/1/2024#, 0, "", True, "12", 100, 0, "دينار", 3, "21", 0, 300, "دولار", 1)
        Voucher(#6/15/2024#, 0, "", True, "55", 80, 0, "دولار", 1, "11", 0, 80, "دولار", 1)
    End Sub

    ' Opens a criteria form from Item, lets Setup fill it, presses its CmdOk and returns the result.
    Private Shared Function Run(Of C As Form, R As Form)(ByVal Item As Object, ByVal Setup As Action(Of C)) As R
        Dim A = Job(Of C)(Item)
        A.GetType.GetProperty("FDate", BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(A).Value = #1/1/2024#
        A.GetType.GetProperty("TDate", BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(A).Value = #12/31/2024#
        Setup(A)
        Return Job(Of R)(A.GetType.GetProperty("CmdOk", BindingFlags.NonPublic Or BindingFlags.Public Or BindingFlags.Instance).GetValue(A))
    End Function
#End Region

    ' A1: a main account and a sub account made on the card (FrmAN1) from the chart (FrmAA1); a
    ' sub account without a parent is refused; the tree shows both; postings reach both.
    <Theory, InlineData(False), InlineData(True)>
    Public Sub A1_Chart_NewMainAndSubAccount(ByVal IsSql As Boolean)
        Company(IsSql)
        Dim L = Job(Of FrmAA1)(Main.MenuA1)
        L.P07.PerformClick()
        L.DG.CurrentCell = L.DG(1, 0)
        Dim C = Job(Of FrmAN1)(L.P05)
        Assert.Equal("5/True", C.SCode.Text & "/" & C.Option1.Checked)
        C.SName.Text = "المصاريف" : C.NameKh.Text = "الأرباح والخسائر"
        C.CmdSave.PerformClick()
        TestEnv.AnswerWith(DialogResult.No)
        C.CmdNew.PerformClick()
        C.Option2.Checked = True : C.CodeR.Text = "" : C.SCode.Text = "51" : C.SName.Text = "الرواتب"
        C.CmdSave.PerformClick()
        Assert.Contains("لا تستطيع إدخال حساب فرعي دون حساب رئيسي", TestEnv.Boxes.Last)
        C.CodeR.Text = "5"
        Assert.Equal("المصاريف", C.NameR.Text)
        C.CmdSave.PerformClick()
        C.CmdExit.PerformClick()
        Assert.Equal("5/المصاريف//1/True/رئيسي/الأرباح والخسائر 51/الرواتب/5/2/False/فرعي/الأرباح والخسائر",
                     Col("SELECT [Code], [Name], [CodeR], [Mos], [NoName], [SNoName], [NameKh] FROM [ACC_A] Where [Code] Like '5%' Order By [Code]"))
        L.P07.PerformClick()
        Assert.Equal(10, L.DG.RowCount)
        Dim T = L.Tree1.Nodes.Cast(Of TreeNode).Last
        Assert.Equal("5 - المصاريف/51 - الرواتب", T.Text & "/" & T.Nodes(0).Text)
        L.Close()
        Voucher(#3/5/2024#, 0, "", True, "51", 120, 0, "دولار", 1, "21", 0, 120, "دولار", 1)
        Assert.Equal("5/120 51/120", Col("SELECT [Code], [Maden] FROM [ACC_A] Where [Code] Like '5%' Order By [Code]"))
    End Sub

    ' A1 card rules: a new code is carried to the vouchers' counter account, the voucher lines and
    ' the settings that use the account; the type of an account with movements or with sub
    ' accounts cannot change; a code already used is refused and a new one proposed.
    <Fact>
    Public Sub A1_Card_CodeCarried_TypeLocked_DuplicateCode()
        Company(False)
        Books()
        Dim L = Job(Of FrmAA1)(Main.MenuA1)
        L.P07.PerformClick()
        L.DG.CurrentCell = L.DG(1, L.DG.Rows.Cast(Of DataGridViewRow).First(Function(R) R.Cells(1).Value = "11").Index)
        Dim C = Job(Of FrmAN1)(L.P04)
        Assert.Equal("الصندوق/370/مدين", C.SName.Text & "/" & C.Rased.Text & "/" & C.SRased.Text)
        C.SCode.Text = "13" : C.SName.Text = "الخزينة"
        C.CmdSave.PerformClick()
        Assert.Equal("1/13/الخزينة 3/13/الخزينة", Col("SELECT [Number], [CodeD], [NameD] FROM [ACC_D] Where [NumCodeD] = 2 Order By [Number]"))
        Assert.Equal("5/13/الخزينة", Col("SELECT [Number], [Code], [Name] FROM [ACC_E] Where [NumCode] = 2"))
        Assert.Equal("13/الخزينة/2", Col("SELECT [Code1], [Name1], [NumCode1] FROM [Constants]"))
        C.Option1.Checked = True
        C.CmdSave.PerformClick()
        Assert.Contains("لا تستطيع تعديل نوع الحساب لوجود حركة حسابية له", TestEnv.Boxes.Last)
        C.Option2.Checked = True : C.SCode.Text = "12"
        C.CmdSave.PerformClick()
        Assert.Contains("رمز الحساب المدخل موجود مسبقاً", TestEnv.Boxes.Last)
        Assert.Equal("14/13", C.SCode.Text & "/" & Col("SELECT [Code] FROM [ACC_A] Where [Number] = 2"))
        TestEnv.AnswerWith(DialogResult.No)
        C.CmdExit.PerformClick()
        L.DG.CurrentCell = L.DG(1, L.DG.Rows.Cast(Of DataGridViewRow).First(Function(R) R.Cells(1).Value = "5").Index)
        C = Job(Of FrmAN1)(L.P04)
        C.Option2.Checked = True : C.CodeR.Text = "1" : C.SCode.Text = "15"
        C.CmdSave.PerformClick()
        Assert.Contains("لا تستطيع تعديل نوع الحساب لوجود حسابات فرعية تابعة له", TestEnv.Boxes.Last)
        Assert.Equal("5/True", Col("SELECT [Code], [NoName] FROM [ACC_A] Where [Name] = 'المصاريف'"))
        C.Close() : L.Close()
    End Sub

    ' A1 list: delete is refused for an account with movements and for a main account with sub
    ' accounts, an unused one goes; the filter (FrmFilter) narrows the list and its totals; the
    ' list goes to a spreadsheet.
    <Fact>
    Public Sub A1_List_DeleteRefused_Filter_Excel()
        Company(False)
        Books()
        Account("53", "أخرى", "5", False, "الأرباح والخسائر", "دولار", "$")
        Dim L = Job(Of FrmAA1)(Main.MenuA1)
        L.P07.PerformClick()
        TestEnv.AnswerWith(DialogResult.Yes)
        For Each Code In {"55", "5", "53"}
            L.DG.ClearSelection()
            L.DG.Rows.Cast(Of DataGridViewRow).First(Function(R) R.Cells(1).Value = Code).Selected = True
            L.P03.PerformClick()
        Next
        Assert.Contains(TestEnv.Boxes, Function(B) B.Contains("لا تستطيع حذف حساب مرتبط بعمليات حسابية"))
        Assert.Contains(TestEnv.Boxes, Function(B) B.Contains("لا تستطيع حذف الحساب لوجود حسابات تابعة له"))
        Assert.Equal("5 51 55", Col("SELECT [Code] FROM [ACC_A] Where [Code] Like '5%' Order By [Code]"))
        OnForm("FrmFilter", Sub(f)
                                Dim F1 = DirectCast(f, FrmFilter)
                                F1.List1.SetItemChecked(4, True) : F1.List1.SelectedIndex = 4
                                F1.ComboBox1.Text = "أكبر >" : F1.Text1.Text = "300"
                                F1.OK_Button.PerformClick()
                            End Sub)
        L.P02.PerformClick()
        Assert.Equal(" And [Rased] > 300", SFilter)
        Assert.Equal("1/670 11/370 2/420 21/420 4/500 41/500", Grid(L.DG, "رمز الحساب", "الرصيد"))
        Assert.Equal("عدد الحسابات : 6/الأرصدة المدينة : 370/الأرصدة الدائنة : 920", L.TQty.Text & "/" & L.Maden.Text & "/" & L.Daen.Text)
        Dim X = Path.Combine(Application.StartupPath, "Data", "A" & Date.Now.Ticks & ".xlsx")
        SaveAs(X)
        L.P09.PerformClick()
        Assert.Contains("تمت عملية التصدير بنجاح", TestEnv.Boxes.Last)
        Assert.Contains("21" & vbTab & "الحوالات" & vbTab & "فرعي", File.ReadAllText(X))
        L.Close()
    End Sub

    ' A2: the statement of the cash box from March: the balance brought forward, each line with its
    ' running balance, the totals; the reconciliation (P10) dates the account and marks its lines of
    ' the period (ACC_D/ACC_E.Velverio); P12 reports the statement through Report.mdb.
    <Theory, InlineData(False), InlineData(True)>
    Public Sub A2_Statement_Reconcile_Report(ByVal IsSql As Boolean)
        Company(IsSql)
        Books()
        Dim R = Run(Of FrmAA2, FrmAN2)(Main.MenuA2, Sub(A)
                                                     A.SCode.Text = "11"
                                                     A.FDate.Value = #3/1/2024#
                                                     A.Check4.Checked = True
                                                 End Sub)
        Assert.Equal("0/رصيد مدور/500/0/500/مدين 3/الإيجارات / ب3/0/50/450/مدين 5/ب5/0/80/370/مدين",
                     Grid(R.DG, "رقم السند", "البيان", "مدين", "دائن", "الرصيد", "نوعه"))
        Assert.Equal("مجموع مدين : 500/مجموع دائن : 130/الرصيد : 370 مدين", R.Maden.Text & "/" & R.Daen.Text & "/" & R.Rased.Text)
        TestEnv.AnswerWith(DialogResult.Yes)
        R.P10.PerformClick()
        Assert.Contains("مطابقة رصيد", TestEnv.Boxes.Last)
        Assert.Equal(#12/31/2024#, CDate(Rows("SELECT [Date] FROM [ACC_A] Where [Code] = '11'").Rows(0)(0)))
        Assert.Equal("3", Col("SELECT [Number] FROM [ACC_D] Where [Velverio] = " & Change_To_String(True)))
        Assert.Equal("5/2", Col("SELECT [Number], [Num] FROM [ACC_E] Where [Velverio] = " & Change_To_String(True)))
        Dim T = Report(Sub() R.P12.PerformClick())
        Assert.Contains("Report9.rpt", T)
        Assert.Contains("الحساب : 11 - الصندوق", T)
        Assert.Contains("سند قيد" & vbTab & "0" & vbTab, T)
        Assert.Contains(vbTab & "370" & vbTab & "مدين" & vbTab, T)
        R.Close()
    End Sub

    ' A2 rules: a main account leaves OK off; F4 picks the account in FrmAL1; a dinar account in
    ' its currency, in dollars (rate 3) and in mixed currencies; Check1 starts at the last
    ' reconciliation; a line opens its voucher by kind; Check2 reads the previous year's database
    ' named in Constants.DataBase into the second grid.
    <Fact>
    Public Sub A2_Picker_Currencies_LastReconcile_DrillDown_Archive()
        Company(False)
        Books()
        Dim A = Job(Of FrmAA2)(Main.MenuA2)
        A.SCode.Text = "1"
        Assert.False(A.CmdOk.Enabled)
        OnForm("FrmAL1", Sub(f)
                             Dim P = DirectCast(f, FrmAL1)
                             P.SName.Text = "البن"
                             P.DG.CurrentCell = P.DG(1, 0)
                             P.P03.PerformClick()
                         End Sub)
        Invoke(A, "SCode_KeyDown", A.SCode, New KeyEventArgs(Keys.F4))
        Assert.Equal("12/البنك/دينار/True", A.SCode.Text & "/" & A.SName.Text & "/" & A.SMoney.Text & "/" & A.CmdOk.Enabled)
        Dim Seen As New List(Of String)
        For Each M In {"دينار", "دولار", "مختلفة"}
            A.SMoney.Text = M
            A.FDate.Value = #1/1/2024# : A.TDate.Value = #12/31/2024#
            Dim R = Job(Of FrmAN2)(A.CmdOk)
            Seen.Add(Grid(R.DG, "مدين", "الرصيد", "العملة") & " " & R.Maden.Text)
            R.Close()
        Next
        Assert.Equal({"100/100/JD مجموع مدين : 300", "300/300/$ مجموع مدين : 300", "100/300/JD مجموع مدين : 300"}, Seen)

        Data_UpDate("ACC_A", "[Date] = '05/01/2024'", " Where [Code] = '21'")
        A.SCode.Text = "21" : A.Check1.Checked = True
        Dim R2 = Job(Of FrmAN2)(A.CmdOk)
        Assert.Equal(#5/1/2024#, A.FDate.Value.Date)
        Assert.Equal("0/120/120/دائن 4/300/420/دائن", Grid(R2.DG, "رقم السند", "دائن", "الرصيد", "نوعه"))
        R2.Close()

        A.SCode.Text = "11" : A.Check1.Checked = False : A.Check4.Checked = True : A.FDate.Value = #1/1/2024#
        Dim R3 = Job(Of FrmAN2)(A.CmdOk)
        Assert.Equal("1/سند نقدي 3/سند نقدي 5/سند قيد", Grid(R3.DG, "رقم السند", "نوع السند"))
        R3.DG.CurrentCell = R3.DG(1, 1)
        Invoke(R3, "Open_Form")
        Until(Function() Top(Of FrmQN2)() IsNot Nothing)
        Assert.Equal(3, T_NumRec)
        R3.DG.CurrentCell = R3.DG(1, 2)
        Invoke(R3, "Open_Form")
        Until(Function() Top(Of FrmQN1)() IsNot Nothing)
        Assert.Equal(5, T_NumRec)
        TestEnv.AnswerWith(DialogResult.No)
        Top(Of FrmQN1)().Close() : Top(Of FrmQN2)().Close() : R3.Close()

        Dim Old = Path.Combine(Application.StartupPath, "Data", "O" & Date.Now.Ticks & ".DAT")
        File.Copy(DataName, Old)
        Data_UpDate("ACC_E", "[Maden] = 0, [Daen] = 0")
        Data_UpDate("Constants", "[DataBase] = '" & Old & "'")
        Users_DataBase = Old ' as Read_Constants reads it at the next login
        A.SCode.Text = "21" : A.Check2.Checked = True : A.Check3.Checked = True
        Dim R4 = Job(Of FrmAN2)(A.CmdOk)
        Assert.True(R4.OldDG.Visible)
        Assert.Equal("0/120/120 0/300/420", Grid(R4.OldDG, "مدين", "دائن", "الرصيد"))
        Assert.Equal("0/0/0 0/0/0", Grid(R4.DG, "مدين", "دائن", "الرصيد"))
        R4.Close() : A.Close()
    End Sub

    ' A3: the trial balance of 2024 with the main accounts: posted lines only, each account's sums
    ' and net balance, the main accounts summed from their sub accounts, the totals from the sub
    ' accounts only.
    <Theory, InlineData(False), InlineData(True)>
    Public Sub A3_TrialBalance(ByVal IsSql As Boolean)
        Company(IsSql)
        Books()
        Dim R = Run(Of FrmAA3, FrmAN3)(Main.MenuA3, Sub(A) Assert.True(A.Check2.Checked))
        Assert.Equal("1/800/80/720/0 11/500/80/420/0 12/300/0/300/0 2/0/420/0/420 21/0/420/0/420 4/0/500/0/500 41/0/500/0/500 5/200/0/200/0 51/120/0/120/0 55/80/0/80/0",
                     Grid(R.DG, "رمز الحساب", "مجموع مدين", "مجموع دائن", "رصيد مدين", "رصيد دائن"))
        Assert.Equal("مجموع مدين : 1000/مجموع دائن : 1000/رصيد مدين : 920/رصيد دائن : 920", R.Maden.Text & "/" & R.Daen.Text & "/" & R.RMaden.Text & "/" & R.RDaen.Text)
        R.Close()
    End Sub

    ' A3 rules: a code range without main accounts and with unposted vouchers; mixed currencies keep
    ' the dinar account in dinars, its parent and the totals in dollars.
    <Fact>
    Public Sub A3_Range_Unposted_Mixed()
        Company(False)
        Books()
        Dim R = Run(Of FrmAA3, FrmAN3)(Main.MenuA3, Sub(A)
                                                     A.Code1.Text = "11" : A.Code2.Text = "41"
                                                     A.Check2.Checked = False : A.Check3.Checked = True
                                                 End Sub)
        Assert.Equal("11/500/130 12/300/0 21/0/420 41/0/500", Grid(R.DG, "رمز الحساب", "مجموع مدين", "مجموع دائن"))
        R.Close()
        R = Run(Of FrmAA3, FrmAN3)(Main.MenuA3, Sub(A) A.SMoney.Text = "مختلفة")
        Assert.Equal("100/JD 800/$", Line(R.DG, "12", "مجموع مدين", "العملة") & " " & Line(R.DG, "1", "مجموع مدين", "العملة"))
        Assert.Equal("مجموع مدين : 1000", R.Maden.Text)
        R.Close()
    End Sub

    ' A4: profit and loss, then the balance sheet with the period's net profit as its own line.
    <Theory, InlineData(False), InlineData(True)>
    Public Sub A4_FinalAccounts(ByVal IsSql As Boolean)
        Company(IsSql)
        Books()
        Dim R = Run(Of FrmAA4, FrmAN4)(Main.MenuA4, Sub(A) A.SNameKh.Text = "الأرباح والخسائر")
        Assert.Equal("4/0/500 41/0/500 5/200/0 51/120/0 55/80/0", Grid(R.DG, "رمز الحساب", "رصيد مدين", "رصيد دائن"))
        Assert.Equal("مجموع مدين : 200/مجموع دائن : 500/صافي الربح : 300", R.Maden.Text & "/" & R.Daen.Text & "/" & R.Betwen.Text)
        R.Close()
        R = Run(Of FrmAA4, FrmAN4)(Main.MenuA4, Sub(A) A.SNameKh.Text = "الميزانية")
        Assert.Equal("الميزانية - خلال الفترة من 1/1/2024 ولغاية 12/31/2024", R.Text)
        Assert.Equal("1/720/0 11/420/0 12/300/0 2/0/420 21/0/420 31/0/300", Grid(R.DG, "رمز الحساب", "رصيد مدين", "رصيد دائن"))
        Assert.Equal("صافي الربح", Line(R.DG, "31", "إسم الحساب"))
        Assert.Equal("مجموع مدين : 800/مجموع دائن : 800", R.Maden.Text & "/" & R.Daen.Text)
        R.Close()
    End Sub

    ' A5: accounts with at most one movement from May, main accounts summed.
    <Theory, InlineData(False), InlineData(True)>
    Public Sub A5_DormantAccounts(ByVal IsSql As Boolean)
        Company(IsSql)
        Books()
        Dim R = Run(Of FrmAA51, FrmAN51)(Main.MenuA51, Sub(A)
                                                         A.FDate.Value = #5/1/2024# : A.Text1.Text = "1"
                                                     End Sub)
        Assert.Equal("1/300/80/2 11/0/80/1 12/300/0/1 2/0/300/1 21/0/300/1 5/80/0/1 55/80/0/1", Grid(R.DG, "رمز الحساب", "مجموع مدين", "مجموع دائن", "الحركات"))
        Assert.Equal("مجموع مدين : 380/مجموع دائن : 380", R.Maden.Text & "/" & R.Daen.Text)
        R.Close()
    End Sub

    ' A6: accounts with more than one movement in the year.
    <Theory, InlineData(False), InlineData(True)>
    Public Sub A6_MostActiveAccounts(ByVal IsSql As Boolean)
        Company(IsSql)
        Books()
        Dim R = Run(Of FrmAA52, FrmAN52)(Main.MenuA52, Sub(A) A.Text1.Text = "1")
        Assert.Equal("2/0/420/2 21/0/420/2", Grid(R.DG, "رمز الحساب", "مجموع مدين", "مجموع دائن", "الحركات"))
        R.Close()
    End Sub

    ' A7: the annual trial balance, each account's debit and credit by month.
    <Theory, InlineData(False), InlineData(True)>
    Public Sub A7_AnnualTrialBalance(ByVal IsSql As Boolean)
        Company(IsSql)
        Books()
        Dim R = Run(Of FrmAA53, FrmAN53)(Main.MenuA53, Sub(A)
                                                       End Sub)
        Assert.Equal("1/500/0/0/0/300/0/0/80 11/500/0/0/0/0/0/0/80 12/0/0/0/0/300/0/0/0 2/0/0/0/120/0/300/0/0 21/0/0/0/120/0/300/0/0 " &
                     "4/0/500/0/0/0/0/0/0 41/0/500/0/0/0/0/0/0 5/0/0/120/0/0/0/80/0 51/0/0/120/0/0/0/0/0 55/0/0/0/0/0/0/80/0",
                     Grid(R.DG, "رمز الحساب", "مدين 2", "دائن 2", "مدين 3", "دائن 3", "مدين 5", "دائن 5", "مدين 6", "دائن 6"))
        Assert.Equal("مجموع مدين : 1000/مجموع دائن : 1000", R.Maden.Text & "/" & R.Daen.Text)
        R.Close()
        ' A range that leaves out the main account above its first account still ends.
        R = Run(Of FrmAA53, FrmAN53)(Main.MenuA53, Sub(A)
                                                   A.Code1.Text = "11" : A.Code2.Text = "41"
                                               End Sub)
        Assert.Equal("11/500/0 12/0/0 2/0/0 21/0/0 4/0/500 41/0/500", Grid(R.DG, "رمز الحساب", "مدين 2", "دائن 2"))
        R.Close()
    End Sub
End Class
