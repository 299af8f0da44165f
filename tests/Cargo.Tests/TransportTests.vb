Imports System.IO
Imports System.Reflection

' T1-T11: packing data and parcels, shipping invoices with their dialogs, goods-receipt notices,
' customer cards, trade items, parcel copy and bulk change. Each test makes a company database
' through File › Open › إنشاء on the engine given (Access .DAT or SQL Server catalog), logs in as
' its owner and opens the job from FrmMain's menu in multi-window mode (Constants.Check10).
Public Class TransportTests
    Implements IDisposable

    ''' <summary>
    ''' Read anew on each use rather than kept in a field, so every access reaches the form that
    ''' My.Forms currently holds for FrmMain.
    ''' </summary>
    Private ReadOnly Property Main As FrmMain
        Get
            Return Cargo.My.MyProject.Forms.FrmMain
        End Get
    End Property
    ''' <summary>
    ''' This test class keeps its own queue of form class names and one-shot actions, apart from
    ''' TestEnv's queue. Each entry is removed when it first matches a shown form, so queuing the
    ''' same name twice answers two successive openings in order.
    ''' </summary>
    Private ReadOnly Pending As New List(Of KeyValuePair(Of String, Action(Of Form)))
    ''' <summary>
    ''' Holds modal dialogs that an action answered, plus each FrmRep the timer clicked through.
    ''' They are disposed on the first tick after they stop being visible, and being in this list
    ''' also stops a still-visible FrmRep from being clicked a second time.
    ''' </summary>
    Private ReadOnly Modals As New List(Of Form)
    ''' <summary>
    ''' Collects the Report_File of each FrmRep the timer answers, in the order they appear, so a
    ''' test can check the most recent one with Reports.Last.
    ''' </summary>
    Private ReadOnly Reports As New List(Of String)
    ''' <summary>
    ''' Ticks only while the message loop runs (Pump, Until or a modal dialog's own loop). It runs
    ''' beside TestEnv's box timer, which answers the message boxes, while this one answers the
    ''' program's forms.
    ''' </summary>
    Private WithEvents Tm As New Timer With {.Interval = 60}

    ''' <summary>
    ''' xUnit builds a new instance for each test, so every test starts on freshly copied data files
    ''' with this timer already running.
    ''' </summary>
    Public Sub New()
        TestEnv.Fresh()
        Tm.Start()
    End Sub

    ''' <summary>
    ''' The timer is disposed first so that no queued action fires on a form being torn down.
    ''' FrmMain is only hidden, because the next test's Company calls Show on it again.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Tm.Dispose()
        For Each F As Form In Application.OpenForms.Cast(Of Form).ToList
            If Not TypeOf F Is FrmMain Then F.Close() : F.Dispose()
        Next
        Main.Hide()
    End Sub

    ' Runs the dialogs the job opens (by class name); FrmRep is answered with OK and the viewer it
    ' opens is closed. Modal dialogs are disposed once closed: the program leaves them to the
    ' finalizer, where Mono lays out their (closed) owner and aborts the process.
    Private Sub Tm_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Tm.Tick
        ' This must come before the scan below: a dialog that an action has just closed is
        ' invisible here and gets disposed on the UI thread instead of being left to the
        ' finalizer.
        For Each F In Modals.Where(Function(M) Not M.Visible).ToList
            F.Dispose() : Modals.Remove(F)
        Next
        For Each F As Form In Application.OpenForms.Cast(Of Form).ToList
            ' BeginInvoke needs a window handle, and a form that is not yet shown should not take
            ' its action early, so such forms wait for a later tick.
            If Not F.Visible OrElse Not F.IsHandleCreated Then Continue For
            ' The match uses the exact runtime class name, so a form of a derived class would not
            ' match its base class's entry.
            Dim I = Pending.FindIndex(Function(P) P.Key = F.GetType.Name)
            If I >= 0 Then
                Dim A = Pending(I).Value, G = F
                ' The entry is removed before the action is posted, so a later tick cannot run the
                ' same action again while the form is still open.
                Pending.RemoveAt(I)
                If F.Modal Then Modals.Add(F)
                ' Posting the action instead of calling it lets the tick return first. For a modal
                ' form, the action then runs inside that form's ShowDialog loop, so it can fill in
                ' the form and click it while the program's call is still waiting.
                F.BeginInvoke(Sub() A(G))
            ElseIf TypeOf F Is FrmRep AndAlso Not Modals.Contains(F) Then
                Reports.Add(DirectCast(F, FrmRep).Report_File) : Modals.Add(F)
                DirectCast(F, FrmRep).OK_Button.PerformClick()
            ElseIf TypeOf F Is FrmReport Then
                F.Close()
            End If
        Next
    End Sub

    ''' <summary>
    ''' Actions queued here are only run by Tm_Tick. An action that opens a further dialog has to
    ''' queue that dialog's entry before the click that opens it, because the click blocks until the
    ''' dialog closes.
    ''' </summary>
    Private Sub OnForm(ByVal Name As String, ByVal Act As Action(Of Form))
        Pending.Add(New KeyValuePair(Of String, Action(Of Form))(Name, Act))
    End Sub

    ' A new company database on the chosen engine, opened and logged in as its owner, with the
    ' destination دبي (first stage مستودع دمشق) and three customers: 1 (main), 11 and 12.
    Private Sub Company(ByVal Sql As Boolean)
        ' This follows the same steps as TestEnv.NewCompany, but keeps the forms on this class's
        ' own queue and adds the rights grant and the seed data.
        Main.Show()
        ' The first tick of FrmMain's clock opens the default database; it must be past.
        Until(Function() Not CBool(GetType(FrmMain).GetField("Def_Open", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Main)))
        Directory.CreateDirectory(Path.Combine(Application.StartupPath, "Data"))
        ' Clock ticks make the file or catalog name unique, so the two engine runs of a theory,
        ' and repeated runs, do not collide.
        Dim Name = "T" & Date.Now.Ticks
        Dim Opened = False
        ' Any confirmation the program asks for while it creates the company is answered Yes;
        ' AnswerWith resets this to OK once the company is set up.
        TestEnv.AnswerWith(DialogResult.Yes)
        OnForm("FrmOpen", Sub(F)
                              Dim O = DirectCast(F, FrmOpen)
                              If Sql Then O.Option1.Checked = True Else O.Option2.Checked = True
                              OnForm("FrmNew", Sub(N)
                                                   Dim W = DirectCast(N, FrmNew)
                                                   W.SName.Text = "شركة" : W.SFile.Text = Name
                                                   W.UserName.Text = "owner" : W.Pass.Text = "pw"
                                                   W.OK_Button.PerformClick()
                                               End Sub)
                              ' CmdNew opens FrmNew as a modal dialog, so its action, queued just
                              ' above, runs while this click is blocked; control comes back here
                              ' only after FrmNew closes.
                              O.CmdNew.PerformClick()
                              ' FrmNew's SQL Server branch leaves the owner without rights
                              ' (Add_Rec_Empty); grant them as FrmCN2 would.
                              If Sql Then
                                  GeneralConnection(Name)
                                  ' Sets [Code] and every numbered rights column from 1 to 169 to
                                  ' 'True' for user Number 1, so the joined text looks like
                                  ' "[Code] = 'True', [1] = 'True', …, [169] = 'True'".
                                  Data_UpDate("Users", "[Code] = 'True'" & String.Concat(Enumerable.Range(1, 169).Select(Function(I) ", [" & I & "] = 'True'")), " Where [Number] = 1")
                              End If
                              OnForm("FrmPass", Sub(P)
                                                    Dim W = DirectCast(P, FrmPass)
                                                    W.UserName.Text = "owner" : W.PassWord.Text = "pw"
                                                    W.OK_Button.PerformClick()
                                                End Sub)
                              ' FrmPass is queued before this click, for the same reason as FrmNew
                              ' above. Opened is set only after the login dialog has closed and
                              ' CmdOk has returned.
                              O.CmdOk.PerformClick()
                              Opened = True
                          End Sub)
        ' The FrmOpen action does the whole open and login inside the dialog's loop. Until then
        ' pumps until that action has finished.
        Main.MenuF2.PerformClick()
        Until(Function() Opened)
        Assert.Equal(Sql, DatabaseType)
        ' MenuB1 being enabled shows that the login took effect with the owner's rights.
        Assert.True(Main.MenuB1.Enabled)
        Users_Check(10) = True
        ' Change_To_String gives the values written to [NoName]: the True form for main customer 1
        ' and the False form for sub customers 11 and 12.
        Dim F0 = Change_To_String(False), F1 = Change_To_String(True)
        ' The destination row is inserted only when ACC_W is empty, but its first stage is set in
        ' either case, so T4's check of S1 holds for both engines.
        If Rows("SELECT * FROM [ACC_W]").Rows.Count = 0 Then Data_Insert("ACC_W", "[City], [RCity], [Money], [RMoney], [SolM]", "'دبي', 'DXB', 'دولار', '$', 1")
        Data_UpDate("ACC_W", "[Stage1] = 'مستودع دمشق'", " Where [City] = 'دبي'")
        ' Each tuple holds Code, NameA, NameE, CodeR, NameR, Mos, NoName, SNoName, AddrA and
        ' Phone1. Mos is 1 for the main customer and 2 for the subs under CodeR '1'; Phone2 and
        ' Phone3 are appended empty below.
        For Each C In {"'1', 'شركة النور', 'Al Nour', '', '', 1, " & F1 & ", 'رئيسي', 'دمشق', '011'",
                       "'11', 'مؤسسة الخليج', 'Gulf Est', '1', 'شركة النور', 2, " & F0 & ", 'فرعي', 'دبي', '04-222'",
                       "'12', 'محمد الأحمد', 'Mohammad', '1', 'شركة النور', 2, " & F0 & ", 'فرعي', 'حلب', '021-333'"}
            Data_Insert("ACC_B", "[Code], [NameA], [NameE], [CodeR], [NameR], [Mos], [NoName], [SNoName], [AddrA], [Phone1], [Phone2], [Phone3]", C & ", '', ''")
        Next
        ' Clearing the boxes here means that a test's Assert.Contains sees only the messages
        ' raised by its own steps.
        TestEnv.Boxes.Clear()
    End Sub

    ' Consignment NumErs (Ship_A, trip account 41) with invoice lines (Desc, NumTrd, Num, KgAll)
    ' of model 1; returns its Number.
    Private Shared Function Consignment(ByVal NumErs As String, ParamArray Lines() As String) As Integer
        ' This works straight on the database with no form open. Add_Rec_Empty returns the new
        ' Ship_A Number, which keys both the header update and the Ship_B lines.
        Dim N = Add_Rec_Empty(1, "Ship_A")
        Data_UpDate("Ship_A", "[NumErs] = '" & NumErs & "', [City] = 'دبي', [Date] = '" & Format(Now.Date, S_Date) & "', [Money] = 'دولار', [RMoney] = '$', [SolM] = 1, [Code1] = '41', [NumCode1] = 8, [Customer] = '', [FNameA] = '', [TNameA] = '', [Note1] = '', [Text10] = '', [Locked] = '', [Note4] = '', [UserName] = 'owner'", " Where [Number] = " & N)
        ' Each line reads "DescA|DescE|NumTrd|Num|KgAll", and NumP counts from 1. For example,
        ' "ألبسة|Clothes|3|30|60" gives 3 parcels, count 30, KgAll and KgS of 60, unit price 2 and
        ' SolAll 30 × 2 = 60.
        For I = 0 To Lines.Length - 1
            Dim L = Lines(I).Split("|"c)
            Data_Insert("Ship_B", "[Number], [NumP], [Code], [DescA], [DescE], [TypeA], [NumTrd], [Num], [KgAll], [KgS], [SolOne], [SolAll], [Lines]", N & ", " & (I + 1) & ", 1, '" & L(0) & "', '" & L(1) & "', 'كرتونة', " & L(2) & ", " & L(3) & ", " & L(4) & ", " & L(4) & ", 2, " & L(3) * 2 & ", '62'")
        Next
        Return N
    End Function

    ''' <summary>
    ''' Only the first row is returned; a query that returns no rows fails here with an index error,
    ''' which also fails the test.
    ''' </summary>
    Private Shared Function Row(ByVal S As String) As DataRow
        Return Rows(S).Rows(0)
    End Function

    Private Shared Function Rased(ByVal Code As String) As Double
        ' Through ToString and Val, a null balance reads as 0, so an account with no postings
        ' compares equal to 0.0.
        Return Val(Row("SELECT [Rased] FROM [ACC_A] Where [Code] = '" & Code & "'")(0).ToString)
    End Function

    ' A parcel line of FrmBN1: Same (with the line above), parcels, description, unit, count, weight.
    Private Shared Sub AddLine(ByVal B As FrmBN1, ByVal Same As Boolean, ByVal NumTrd As String, ByVal Desc As String, ByVal Num As String, ByVal KgOne As String)
        ' Rows.Add returns the index of the new row, which is inserted before the grid's blank
        ' new-row line; that is why tests subtract 1 from RowCount.
        Dim R = B.DG.Rows(B.DG.Rows.Add())
        R.Cells("Same").Value = Same
        ' A Same line leaves NumTrd empty, because it shares the parcel range of the line above
        ' it.
        If NumTrd <> "" Then R.Cells("NumTrd").Value = NumTrd
        R.Cells("DescA").Value = Desc : R.Cells("TypeA").Value = "كرتونة" : R.Cells("Num").Value = Num : R.Cells("KgOne").Value = KgOne
    End Sub

    ' Types V into cell (C, R) of FrmBN2's line grid through its editors (a list for 2, 3, 5, 11).
    Private Shared Sub Cell2(ByVal B As FrmBN2, ByVal C As Integer, ByVal R As Integer, ByVal V As String)
        ' A short pump lets the previous edit's handlers finish before the current cell moves.
        TestEnv.Pump(30)
        B.DG.CurrentCell = B.DG(C, R)
        ' Columns 2, 3, 5 and 11 are edited through ACombo1 and every other column through Text1.
        ' Each path raises the editor's KeyDown with Enter, as a user finishing the edit would.
        If C = 2 Or C = 3 Or C = 5 Or C = 11 Then
            Invoke(B, "Activation_Item", CByte(1)) : B.ACombo1.Text = V
            Invoke(B, "ACombo1_KeyDown", B.ACombo1, New KeyEventArgs(Keys.Enter))
        Else
            Invoke(B, "Activation_Item", CByte(2)) : B.Text1.Text = V
            Invoke(B, "Text1_KeyDown", B.Text1, New KeyEventArgs(Keys.Enter))
        End If
    End Sub

    ' Types V into cell (C, R) of FrmBN5's grid G (1 sub-items, 2 city prices) through its editors.
    Private Shared Sub Cell5(ByVal B As FrmBN5, ByVal G As Integer, ByVal C As Integer, ByVal R As Integer, ByVal V As String)
        Dim DG As DataGridView = If(G = 1, B.DG1, B.DG2)
        TestEnv.Pump(30)
        DG.CurrentCell = DG(C, R)
        ' Column 0 of the price grid is edited through the City box, which is filled from ACC_W
        ' first so that the typed city can be found.
        If G = 2 And C = 0 Then
            Read_Text(B.City, "ACC_W", "City")
            Invoke(B, "Activation_Item", CByte(2), CByte(1)) : B.City.Text = V
            Invoke(B, "City_KeyDown", B.City, New KeyEventArgs(Keys.Enter))
        Else
            Dim E As TextBox = If(G = 1, B.Text1, B.Text2)
            ' The second argument to Activation_Item picks the editor: 1 for the City box and 2
            ' for a grid's text box; the first argument is the grid number.
            Invoke(B, "Activation_Item", CByte(G), CByte(2)) : E.Text = V
            Invoke(B, If(G = 1, "Text1_KeyDown", "Text2_KeyDown"), E, New KeyEventArgs(Keys.Enter))
        End If
    End Sub

    ' FrmBA1 from the menu, on consignment NumErs of دبي.
    Private Function PackingList(ByVal NumErs As String) As FrmBA1
        Main.MenuB1.PerformClick()
        Until(Function() Top(Of FrmBA1)() IsNot Nothing)
        Dim L = Top(Of FrmBA1)()
        ' Typing the consignment number makes the list show that consignment's statements, and the
        ' pump lets that refresh finish before the form is used.
        L.NumErs.Text = NumErs
        TestEnv.Pump()
        Return L
    End Function

    ' FrmBN2 of consignment N opened from FrmBA2 (P04), invoice model 1.
    Private Function Invoice(ByVal N As Integer) As FrmBN2
        Main.MenuB2.PerformClick()
        Until(Function() Top(Of FrmBA2)() IsNot Nothing)
        Dim L = Top(Of FrmBA2)()
        L.Code1.Checked = True
        ' The grid's column 0 holds consignment Numbers, so the row whose value equals N is made
        ' current; First fails if that consignment is not listed.
        L.DG.CurrentCell = L.DG(1, Enumerable.Range(0, L.DG.RowCount).First(Function(I) Val(L.DG(0, I).Value) = N))
        L.P04.PerformClick()
        TestEnv.Pump()
        Return Top(Of FrmBN2)()
    End Function

    ' A packing statement of consignment NumInv saved through FrmBN1 (sender 11, consignee 12).
    Private Function Statement(ByVal L As FrmBA1, ByVal ParamArray Lines() As String) As Integer
        L.P05.PerformClick()
        TestEnv.Pump()
        Dim B = Top(Of FrmBN1)()
        B.F_Code.Text = "11" : B.T_Code.Text = "12"
        For Each S In Lines
            Dim P = S.Split("|"c)
            ' Each line reads "S|NumTrd|Desc|Num|KgOne", where S is "+" for a line that shares the
            ' parcels above (Same) and anything else starts new parcels; for example,
            ' "+||أحذية|5|5".
            AddLine(B, P(0) = "+", P(1), P(2), P(3), P(4))
        Next
        ' A services charge of 5 is always entered, so every statement this helper saves carries a
        ' posted charge.
        B.Sum02.Text = "5"
        B.CmdSave.PerformClick()
        TestEnv.Pump()
        B.Close()
        ' The highest Ship_E Number is taken to be the statement just saved, and Integer
        ' conversion of the returned value is left to VB.
        Return Row("SELECT Max([Number]) FROM [Ship_E]")(0)
    End Function

    '------------------------------------------------------------------ T1

    <Theory, InlineData(False), InlineData(True)>
    Public Sub T1_PackingStatement_SavesParcelsAndVoucher_EditReposts_DeleteReverses(ByVal Sql As Boolean)
        Company(Sql)
        Dim NA = Consignment("100")
        Dim L = PackingList("100")
        Assert.True(L.P05.Enabled)
        L.P05.PerformClick()
        TestEnv.Pump()
        Dim B = Top(Of FrmBN1)()
        ' The first statement of a consignment starts at parcel 1.
        Assert.Equal("1", B.FromTard.Text)
        B.F_Code.Text = "11"
        Assert.Equal("مؤسسة الخليج", B.FNameA.Text)
        AddLine(B, False, "3", "ألبسة", "10", "20")
        AddLine(B, True, "", "أحذية", "5", "5")
        AddLine(B, False, "2", "عطور", "12", "7")
        B.SolKg.Text = "2" : B.Sum02.Text = "22" : B.Sum03.Text = "50"
        ' The expected values trace as follows: parcels 1–3 plus 2 more give ToTard 5. Each of
        ' parcels 1–3 weighs 20 + 5 = 25 and each of parcels 4–5 weighs 7, so KgAll is 75 + 14 =
        ' 89. At 2 per kilo, Sum01 is 178, and Sum04 is 178 + 22 = 200; the transfers of 50 are
        ' kept apart.
        Assert.Equal({"5", "89", "178", "200"}, {B.ToTard.Text, B.KgAll.Text, B.Sum01.Text, B.Sum04.Text})
        B.CmdSave.PerformClick()
        Assert.Contains("لا تستطيع الحفظ دون إدخال إسم المرسل إليه", TestEnv.Boxes)
        ' The refused save must leave no statement row behind.
        Assert.Equal(0, Rows("SELECT * FROM [Ship_E]").Rows.Count)
        B.TNameA.Text = "محمد الأحمد"
        ' Typing the consignee's name finds and fills in their code.
        Assert.Equal("12", B.T_Code.Text)
        B.CmdSave.PerformClick()
        Assert.True(Is_Save(7))

        Dim E = Row("SELECT * FROM [Ship_E]")
        ' The statement is expected to record account 21 as Code2 and trip account 41 as Code3,
        ' next to the parcel range and the totals.
        Assert.Equal({"1", NA.ToString, "100", "1", "5", "5", "89", "200", "21", "41"}, {"FromTard", "NumInv", "NumErs", "Code", "ToTard", "NumTard", "KgAll", "Sum04", "Code2", "Code3"}.Select(Function(C) E(C).ToString))
        Dim F = Rows("SELECT [FrmTrd], [ToTrd], [First], [KgAll], [Stock] FROM [Ship_F] Order By [NumP]")
        ' The Same line gets its own Ship_F row on the same range 1–3, with First 0 and weight 0,
        ' because its 5 kg is counted in the first row's 25.
        Assert.Equal({"1-3-1-25", "1-3-0-0", "4-5-1-7"}, F.Rows.Cast(Of DataRow).Select(Function(R) String.Join("-", R.ItemArray.Take(4))))
        Assert.Equal("مستودع دمشق", F.Rows(0)("Stock"))
        ' Voucher: debtor 11 against freight 41 (200) and transfers 21 (50), on customer 12.
        Dim V = Rows("SELECT [Code], [Maden], [Daen], [CCode] FROM [ACC_E] Where [Number] = " & E("Num_G").ToString & " Order By [Num]")
        Assert.Equal({"11-200-0-12", "41-0-200-12", "11-50-0-12", "21-0-50-12"}, V.Rows.Cast(Of DataRow).Select(Function(R) String.Join("-", R.ItemArray)))
        ' Customer 11 owes 200 + 50 = 250, while accounts 41 and 21 hold 200 and 50 on the
        ' opposite side.
        Assert.Equal({250.0, 200, 50}, {Rased("11"), Rased("41"), Rased("21")})

        ' Edit from the list: services 22 -> 32; the voucher is posted again, not twice.
        B.Close()
        L.P07.PerformClick()
        L.DG.CurrentCell = L.DG(1, 0)
        L.P04.PerformClick()
        TestEnv.Pump()
        B = Top(Of FrmBN1)()
        ' Reopening the statement must bring back all three lines and the Same flag of the second
        ' one.
        Assert.Equal(3, B.DG.RowCount - 1)
        Assert.True(CBool(B.DG.Rows(1).Cells("Same").Value))
        B.Sum02.Text = "32"
        B.CmdSave.PerformClick()
        ' Services of 32 give Sum04 178 + 32 = 210, so account 11 holds 210 + 50 = 260 and account
        ' 41 holds 210.
        Assert.Equal({260.0, 210, 50}, {Rased("11"), Rased("41"), Rased("21")})
        ' Still four voucher lines: the edit replaced the earlier posting instead of adding a
        ' second one.
        Assert.Equal(4, Rows("SELECT * FROM [ACC_E]").Rows.Count)
        B.Close()

        ' Delete from the list: the voucher is reversed and removed with the parcels.
        L.P07.PerformClick()
        ' Only the first row is selected, so exactly that statement is deleted.
        L.DG.ClearSelection() : L.DG.Rows(0).Selected = True
        L.P03.PerformClick()
        Assert.Equal(0, L.DG.RowCount)
        For Each T In {"Ship_E", "Ship_F", "ACC_D", "ACC_E"}
            Assert.Equal(0, Rows("SELECT * FROM [" & T & "]").Rows.Count)
        Next
        ' All balances returning to zero shows the reversal matched the edited amounts.
        Assert.Equal({0.0, 0, 0}, {Rased("11"), Rased("41"), Rased("21")})
    End Sub

    ' The parcel numbers of a consignment run on across its statements; the card refuses a line
    ' without parcels and a statement number already taken; P10 renumbers after a gap, keeping
    ' the items of one parcel range together; printing writes the weight and amounts in words.
    <Fact>
    Public Sub T1_Parcels_RunOn_Refusals_Renumber_Print()
        Company(False)
        Consignment("100")
        Dim L = PackingList("100")
        ' The first statement takes parcels 1–2, so the next one should start at 3.
        Dim First = Statement(L, "-|2|ألبسة|4|10")
        L.P05.PerformClick()
        TestEnv.Pump()
        Dim B = Top(Of FrmBN1)()
        Assert.Equal("3", B.FromTard.Text)
        B.F_Code.Text = "11" : B.T_Code.Text = "12"
        ' A line with 0 parcels is refused on save, and the message names its line number.
        AddLine(B, False, "0", "عطور", "6", "3")
        B.CmdSave.PerformClick()
        Assert.Contains("لا تستطيع الحفظ دون إدخال عدد الطرود في السطر 1", TestEnv.Boxes)
        B.DG.Rows(0).Cells("NumTrd").Value = "3"
        AddLine(B, True, "", "صابون", "2", "1.5")
        ' Statement number 1 is already used by First; the save changes it to 2 and asks for
        ' another save.
        B.SNumRec.Text = "1"
        B.CmdSave.PerformClick()
        Assert.Contains("رقم البيان المدخل موجود مسبقاً ، سيتم تغييره أوتوماتيكياً ، قم بالحفظ من جديد", TestEnv.Boxes)
        Assert.Equal("2", B.SNumRec.Text)
        B.CmdSave.PerformClick()
        Assert.Equal("3-5", String.Join("-", Row("SELECT [FromTard], [ToTard] FROM [Ship_E] Where [NumRec] = '2'").ItemArray))

        B.CmdPrint.PerformClick()
        Assert.Equal("Report52.rpt", Reports.Last)
        Dim T = Row("SELECT * FROM [Temp]")
        ' The printed weight is 3 parcels × (3 + 1.5) = 13.5 kg in words, next to 3 parcels in
        ' words.
        Assert.Equal({"ثلاثة عشر كغ و" & "خمسمائة غرام", "ثلاثة طرد"}, {T("Text01").ToString, T("Text02").ToString})
        B.Close()

        ' Shifting the second statement's parcels by 10 leaves them at 13–15, a gap after parcel
        ' 2, for the renumbering to close.
        Data_UpDate("Ship_F", "[FrmTrd] = [FrmTrd] + 10, [ToTrd] = [ToTrd] + 10", " Where [Number] <> " & First)
        L.P07.PerformClick()
        L.P10.PerformClick()
        Dim F = Rows("SELECT [FrmTrd], [ToTrd] FROM [Ship_F] Order By [Number], [NumP]")
        ' Both rows of the shifted range, the line and its Same line, come back together as 3–5,
        ' directly after First's 1–2.
        Assert.Equal({"1-2", "3-5", "3-5"}, F.Rows.Cast(Of DataRow).Select(Function(R) R(0) & "-" & R(1)))
        Assert.Equal("3-5-3", String.Join("-", Row("SELECT [FromTard], [ToTard], [NumTard] FROM [Ship_E] Where [NumRec] = '2'").ItemArray))
    End Sub

    '------------------------------------------------------------------ T2 - T4, T11

    <Theory, InlineData(False), InlineData(True)>
    Public Sub T2_Invoice_SavesHeaderAndLines_OptionsTotals_PrintsWords_RenumbersClash(ByVal Sql As Boolean)
        Company(Sql)
        Main.MenuB2.PerformClick()
        Until(Function() Top(Of FrmBA2)() IsNot Nothing)
        Dim L = Top(Of FrmBA2)()
        Data_Insert("Items1", "[Code], [Desc], [DescE], [Price]", "'6203', 'ألبسة', 'Clothes', 4")
        L.P05.PerformClick()
        TestEnv.Pump()
        Dim B = Top(Of FrmBN2)()
        Assert.Equal({"1", "41", "الإرساليات"}, {B.NumErs.Text, B.Code1.Text, B.Name1.Text})
        B.NumErs.Text = "100" : B.Customer.Text = "شركة النور" : B.FNameA.Text = "شركة النور" : B.TNameA.Text = "مؤسسة الخليج"
        Cell2(B, 1, 0, "ألبسة") : Cell2(B, 5, 0, "كرتونة") : Cell2(B, 4, 0, "30") : Cell2(B, 6, 0, "60") : Cell2(B, 7, 0, "55") : Cell2(B, 9, 0, "3")
        Cell2(B, 1, 1, "عطور") : Cell2(B, 4, 1, "24") : Cell2(B, 8, 1, "10") : Cell2(B, 6, 1, "14") : Cell2(B, 7, 1, "14") : Cell2(B, 9, 1, "2")
        ' Choosing ألبسة takes price 4 and the English name Clothes from the Items1 row inserted
        ' above.
        Assert.Equal({"4", "Clothes"}, {B.DG(8, 0).Value.ToString, B.DG(12, 0).Value.ToString})
        ' Total price = quantity x unit price on every line; net weight 90% on the current line.
        OnForm("InvoiceOptions", Sub(F) DirectCast(F, InvoiceOptions).BtnOK.PerformClick())
        B.CmdSum1.PerformClick()
        B.DG.CurrentCell = B.DG(0, 1)
        OnForm("InvoiceOptions", Sub(F)
                                     Dim O = DirectCast(F, InvoiceOptions)
                                     O.Check1.Checked = False : O.KgNet.Text = "90" : O.BtnOK.PerformClick()
                                 End Sub)
        B.CmdSum2.PerformClick()
        ' A line copied onto itself keeps its total price (column 0), not its quantity.
        B.DG.CurrentCell = B.DG(0, 0) : B.CmdCopy.PerformClick() : B.CmdPast.PerformClick()
        Assert.Equal({"360", "5", "74", "68"}, {B.SolAll.Text, B.NumTard.Text, B.KgAll.Text, B.KgNet.Text})
        B.Code1.Text = ""
        B.CmdSave.PerformClick()
        ' Without the trip account the save is refused, so the cleared field has to be set back
        ' before the next save.
        Assert.Contains("لا تستطيع الحفظ دون إدخال حساب الرحلة", TestEnv.Boxes)
        B.Code1.Text = "41"
        B.CmdSave.PerformClick()
        Dim A = Row("SELECT * FROM [Ship_A]")
        Assert.Equal({"100", "دبي", "360", "5", "74", "68", "41"}, {"NumErs", "City", "SolAll", "NumTard", "KgAll", "KgNet", "Code1"}.Select(Function(C) A(C).ToString))
        Dim S = Rows("SELECT [DescA], [DescE], [TypeA], [Num], [SolOne], [SolAll], [KgS] FROM [Ship_B] Order By [NumP]")
        Assert.Equal({"ألبسة|Clothes|كرتونة|30|4|120|55", "عطور|||24|10|240|13"}, S.Rows.Cast(Of DataRow).Select(Function(R) String.Join("|", R.ItemArray)))
        B.CmdPrint.PerformClick()
        Assert.Equal("Report54.rpt", Reports.Last)
        Dim T = Row("SELECT * FROM [Temp]")
        ' These columns hold the words for 74 kg, for 5 parcels and for 360 dollars in Arabic,
        ' then the amount in English.
        Assert.Equal({"أربعة وسبعون كغ", "خمسة طرد", "ثلاثمائة وستون دولار", "Three hundred and Sixty $"}, {"Text01", "Text03", "Text04", "Text08"}.Select(Function(C) T(C).ToString))

        ' A new consignment offers the next number; a number taken is replaced, then it saves.
        B.CmdNew.PerformClick()
        ' The next consignment number follows the highest one saved so far, which is 100.
        Assert.Equal("101", B.NumErs.Text)
        B.NumErs.Text = "100"
        Cell2(B, 1, 0, "عطور") : Cell2(B, 9, 0, "1")
        B.CmdSave.PerformClick()
        Assert.Contains("رقم الإرسالية المدخل موجود مسبقاً ، سيتم تغييره أوتوماتيكياً ، قم بالحفظ من جديد", TestEnv.Boxes)
        ' Number 100 is taken, so the save replaces it with 101, and only the second save stores
        ' the row.
        Assert.Equal("101", B.NumErs.Text)
        B.CmdSave.PerformClick()
        Assert.Equal({"100", "101"}, Rows("SELECT [NumErs] FROM [Ship_A] Order By [Number]").Rows.Cast(Of DataRow).Select(Function(R) R(0).ToString))
    End Sub

    ' CmdImp gathers the parcel lines of the consignment's statements (by description and unit)
    ' into invoice lines; a consignment with statements cannot be deleted, another goes with its
    ' lines, certificate and driver-invoice lines.
    <Fact>
    Public Sub T2_CollectParcels_DeleteOnlyWithoutStatements()
        Company(False)
        Data_Insert("Items1", "[Code], [Desc], [DescE], [Price]", "'6203', 'ألبسة', 'Clothes', 4")
        ' An Items2 sub-item named like the Items1 heading is inserted for the import to match.
        Data_Insert("Items2", "[Number], [Num], [Code], [Item], [ItemE], [Price], [Type]", "1, 1, '', 'ألبسة', 'Clothes', 4, ''")
        Dim NA = Consignment("100"), NB = Consignment("101", "عطور|Perfumes|1|5|3")
        ' Certificate and driver-invoice lines are given to NB so the test can check that they are
        ' deleted along with it.
        Data_Insert("Ship_C", "[Number], [NumP], [Code], [DescA]", NB & ", 1, 1, 'عطور'")
        Data_Insert("Ship_D", "[Number], [NumP], [Code], [DescA]", NB & ", 1, 1, 'عطور'")
        Dim L = PackingList("100")
        Statement(L, "-|2|ألبسة|10|15", "+||ألبسة|5|5", "-|1|عطور|6|3")
        Statement(L, "-|3|ألبسة|10|20")
        L.Close()
        Dim B = Invoice(NA)
        B.CmdImp.PerformClick()
        ' The expected count of 60 is 2 × 10 + 2 × 5 + 3 × 10 and the weight of 100 is 2 × (15 +
        ' 5) + 3 × 20, both over 2 + 3 = 5 parcels. The total is expected to be 400 at price 4.
        Assert.Equal("ألبسة|60|كرتونة|100|100|4|5|400", String.Join("|", {1, 4, 5, 6, 7, 8, 9, 0}.Select(Function(C) B.DG(C, 0).Value)))
        Assert.Equal("عطور|6|كرتونة|3|3||1|", String.Join("|", {1, 4, 5, 6, 7, 8, 9, 0}.Select(Function(C) B.DG(C, 1).Value)))
        ' Both lines together give 5 + 1 = 6 parcels and 100 + 3 = 103 kg.
        Assert.Equal({"6", "103"}, {B.NumTard.Text, B.KgAll.Text})
        B.Close()
        Dim LA = Top(Of FrmBA2)()
        ' Both consignments are sent to the delete. The one with statements must survive and the
        ' other must go.
        For Each N In {NA, NB}
            LA.DG.ClearSelection()
            LA.DG.Rows(Enumerable.Range(0, LA.DG.RowCount).First(Function(I) Val(LA.DG(0, I).Value) = N)).Selected = True
            LA.P03.PerformClick()
        Next
        Assert.Contains("لا تستطيع حذف الإرسالية لارتباطها مع بيانات تعبئة تابعة لها", TestEnv.Boxes)
        Assert.Equal(NA.ToString, Row("SELECT [Number] FROM [Ship_A]")(0).ToString)
        For Each Tb In {"Ship_B", "Ship_C", "Ship_D"}
            Assert.Equal(0, Rows("SELECT * FROM [" & Tb & "] Where [Number] = " & NB).Rows.Count)
        Next
    End Sub

    <Fact>
    Public Sub T3_DriverInvoice_TakesInvoiceLines_BalanceInWords_Saves()
        Company(False)
        Dim NA = Consignment("100", "ألبسة|Clothes|3|30|60", "عطور|Perfumes|2|24|14")
        Dim B = Invoice(NA)
        OnForm("FrmBM3", Sub(F)
                             Dim O = DirectCast(F, FrmBM3)
                             O.CmdImp1.PerformClick()
                             Assert.Equal({"5", "74"}, {O.NumTard.Text, O.KgAll.Text})
                             O.Txt01.Text = "أحمد" : O.Txt02.Text = "123" : O.Txt03.Text = "500" : O.Txt04.Text = "200" : O.Note4.Text = "ملاحظة"
                             ' The balance 300 is 500 − 200, shown in Arabic words with the
                             ' currency name.
                             Assert.Equal({"300", "ثلاثمائة جنيه مصري"}, {O.Txt05.Text, O.STxt05.Text})
                             O.CmdSave.PerformClick()
                             O.CmdPrint.PerformClick()
                             O.Close()
                         End Sub)
        ' CmdBM3 opens FrmBM3, and the action queued above fills, saves, prints and closes it
        ' before this call returns.
        B.CmdBM3.PerformClick()
        Assert.Equal("ملاحظة", B.Note4.Text)
        Assert.Equal("Report56.rpt", Reports.Last)
        ' The driver-invoice lines copy the description, parcels and weight of the two consignment
        ' lines.
        Assert.Equal({"ألبسة|3|60", "عطور|2|14"}, Rows("SELECT [DescA], [NumTrd], [KgAll] FROM [Ship_D] Order By [NumP]").Rows.Cast(Of DataRow).Select(Function(R) String.Join("|", R.ItemArray)))
        Assert.Equal("أحمد|500|200|300|ملاحظة", String.Join("|", Row("SELECT [Txt01], [Txt03], [Txt04], [Txt05], [Note4] FROM [Ship_A]").ItemArray))
        Assert.Equal("أربعة وسبعون كغ", Row("SELECT [Text01] FROM [Temp]")(0).ToString)
    End Sub

    <Fact>
    Public Sub T4_RouteStages_SavedOnConsignment()
        Company(False)
        Dim B = Invoice(Consignment("100"))
        OnForm("FrmBM4", Sub(F)
                             Dim O = DirectCast(F, FrmBM4)
                             ' S1 shows the first stage that Company set on the destination.
                             Assert.EndsWith("مستودع دمشق", O.S1.Text)
                             O.Stage1.Text = "مستودع دمشق" : O.Stage2.Text = "الحدود" : O.Stage5.Text = "تم التسليم"
                             O.CmdSave.PerformClick()
                             O.Close()
                         End Sub)
        B.CmdXml.PerformClick()
        ' Stages left empty in the dialog are saved as empty fields.
        Assert.Equal("مستودع دمشق|الحدود|||تم التسليم", String.Join("|", Row("SELECT [Stage1], [Stage2], [Stage3], [Stage4], [Stage5] FROM [Ship_A]").ItemArray))
    End Sub

    <Fact>
    Public Sub T11_Certificate_TakesInvoiceLines_SavesLinesAndNote()
        Company(False)
        Dim B = Invoice(Consignment("100", "ألبسة|Clothes|3|30|60", "عطور|Perfumes|2|24|14"))
        OnForm("FrmBM2", Sub(F)
                             Dim O = DirectCast(F, FrmBM2)
                             ' Before the import the grid has only its blank new row.
                             Assert.Equal(1, O.DG.RowCount)
                             O.CmdImp1.PerformClick()
                             Assert.Equal({"5", "74"}, {O.NumTard.Text, O.KgAll.Text})
                             O.DG.Rows(1).Cells("Notes").Value = "منشأ سوري"
                             O.DG.Rows(0).Cells("Num").Value = "40"
                             O.Note4.Text = "نشهد بأن البضاعة من منشأ سوري"
                             O.CmdSave.PerformClick()
                             O.Close()
                         End Sub)
        B.CmdBM2.PerformClick()
        Assert.Equal("نشهد بأن البضاعة من منشأ سوري", B.Note4.Text)
        ' Changing the count to 40 recomputes that line at unit price 2, giving 80; the other line
        ' stays at 24 × 2 = 48 and keeps its note.
        Assert.Equal({"ألبسة|Clothes|3|40|80|", "عطور|Perfumes|2|24|48|منشأ سوري"}, Rows("SELECT [DescA], [DescE], [NumTrd], [Num], [SolAll], [Notes] FROM [Ship_C] Order By [NumP]").Rows.Cast(Of DataRow).Select(Function(R) String.Join("|", R.ItemArray)))
        Assert.Equal(B.Note4.Text, Row("SELECT [Note4] FROM [Ship_A]")(0).ToString)
    End Sub

    '------------------------------------------------------------------ T5 - T10

    <Theory, InlineData(False), InlineData(True)>
    Public Sub T5_Notice_SavesChargesAndParties_PrintsWords_PackingContinues(ByVal Sql As Boolean)
        Company(Sql)
        Dim NA = Consignment("100")
        Main.MenuB3.PerformClick()
        Until(Function() Top(Of FrmBA3)() IsNot Nothing)
        Dim L = Top(Of FrmBA3)()
        L.P05.PerformClick()
        TestEnv.Pump()
        Dim B = Top(Of FrmBN3)()
        ' The first notice of the company is numbered 1.
        Assert.Equal("1", B.SNumRec.Text)
        B.NumErs.Text = "100" : B.F_Code.Text = "11"
        ' The sender's code fills in the name, address and phone from customer card 11.
        Assert.Equal({"مؤسسة الخليج", "دبي", "04-222"}, {B.FNameA.Text, B.FAddrA.Text, B.FPhone.Text})
        B.NumTard.Text = "2" : B.KgAll.Text = "30.5" : B.SolKg.Text = "2" : B.Sum02.Text = "5" : B.Sum03.Text = "20"
        B.CmdSave.PerformClick()
        Assert.Contains("لا تستطيع الحفظ دون إدخال إسم المرسل إليه", TestEnv.Boxes)
        B.TNameA.Text = "محمد الأحمد"
        ' Freight is 30.5 × 2 = 61, and with services of 5 the total is 66; the consignee's code
        ' and phone follow from the typed name.
        Assert.Equal({"12", "021-333", "61", "66"}, {B.T_Code.Text, B.TPhone.Text, B.Sum01.Text, B.Sum04.Text})
        B.CmdSave.PerformClick()
        Assert.True(Is_Save(9))
        Dim E = Row("SELECT * FROM [Ship_E]")
        Assert.Equal({"1", NA.ToString, "1", "11", "12", "2", "30.5", "61", "66", "20"}, {"NumRec", "NumInv", "Code", "FCode", "TCode", "NumTard", "KgAll", "Sum01", "Sum04", "Sum03"}.Select(Function(C) E(C).ToString))
        B.CmdPrint.PerformClick()
        Assert.Equal("Report60.rpt", Reports.Last)
        Dim T = Row("SELECT * FROM [Temp]")
        Assert.Equal({"ثلاثون كغ وخمسمائة غرام", "إثنان طرد", "عشرون دولار", "ستة وستون دولار"}, {"Text01", "Text02", "Text03", "Text04"}.Select(Function(C) T(C).ToString))

        ' Its packing statement (CmdMaster): the same row, parcels numbered, charges posted.
        B.CmdMaster.PerformClick()
        TestEnv.Pump()
        Dim P = Top(Of FrmBN1)()
        Assert.Equal({"1", "1", "محمد الأحمد"}, {P.SNumRec.Text, P.FromTard.Text, P.TNameA.Text})
        AddLine(P, False, "2", "ألبسة", "12", "15.25")
        P.CmdSave.PerformClick()
        P.Close()
        Assert.Equal(1, Rows("SELECT * FROM [Ship_E]").Rows.Count)
        ' The notice and its statement share one Ship_E row, which now covers parcels 1–2.
        Assert.Equal("1-2-2", String.Join("-", Row("SELECT [FromTard], [ToTard], [NumTard] FROM [Ship_E]").ItemArray))
        ' Account 11 holds 66 + 20 = 86, split between 66 on account 41 and 20 on account 21.
        Assert.Equal({86.0, 66, 20}, {Rased("11"), Rased("41"), Rased("21")})

        ' A second notice under a number already given is refused and renumbered.
        B.CmdNew.PerformClick()
        B.SNumRec.Text = "1" : B.F_Code.Text = "11" : B.T_Code.Text = "12"
        B.CmdSave.PerformClick()
        Assert.Contains("رقم الإشعار المدخل موجود مسبقاً ، سيتم تغييره أوتوماتيكياً ، قم بالحفظ من جديد", TestEnv.Boxes)
        Assert.Equal("2", B.SNumRec.Text)
        ' The refused save adds no row.
        Assert.Equal(1, Rows("SELECT * FROM [Ship_E]").Rows.Count)
    End Sub

    ' Main and sub customers; a rename reaches the packing data; a customer with sub-customers
    ' or with posted charges (ACC_E.CCode) stays, another goes from the tree's menu.
    <Theory, InlineData(False), InlineData(True)>
    Public Sub T6_Customers_SubNeedsMain_RenameCarried_DeleteRules(ByVal Sql As Boolean)
        Company(Sql)
        Consignment("100")
        ' This statement gives customers 11 and 12 packing data and a posting, for the rename and
        ' delete checks below.
        Statement(PackingList("100"), "-|1|ألبسة|1|2")
        Top(Of FrmBA1)().Close()
        Main.MenuB4.PerformClick()
        Until(Function() Top(Of FrmBA4)() IsNot Nothing)
        Dim L = Top(Of FrmBA4)()
        Assert.Equal(3, L.DG.RowCount)
        L.Tree1.SelectedNode = L.Tree1.Nodes(0)
        L.NewAC.PerformClick()
        TestEnv.Pump()
        Dim B = Top(Of FrmBN4)()
        ' With main customer 1 selected, a new customer is offered as its sub, with the next free
        ' code after 11 and 12, which is 13.
        Assert.Equal({"1", "13", "شركة النور"}, {B.CodeR.Text, B.SCode.Text, B.NameR.Text})
        B.NameA.Text = "زبون جديد" : B.CodeR.Text = ""
        B.CmdSave.PerformClick()
        Assert.Contains("لا تستطيع إدخال زبون فرعي دون زبون رئيسي", TestEnv.Boxes)
        B.CodeR.Text = "1" : B.SCode.Text = "13"
        B.CmdSave.PerformClick()
        B.Close()
        Assert.Equal("13|زبون جديد|1|2", String.Join("|", Row("SELECT [Code], [NameA], [CodeR], [Mos] FROM [ACC_B] Where [Code] = '13'").ItemArray))

        L.P07.PerformClick()
        ' Row 1 of the list is expected to be customer 11, whose new name must reach Ship_E.
        L.DG.CurrentCell = L.DG(1, 1)
        L.P04.PerformClick()
        TestEnv.Pump()
        B = Top(Of FrmBN4)()
        B.NameA.Text = "مؤسسة الخليج للتجارة"
        B.CmdSave.PerformClick()
        B.Close()
        Assert.Equal("11|مؤسسة الخليج للتجارة", String.Join("|", Row("SELECT [FCode], [FNameA] FROM [Ship_E]").ItemArray))

        L.P07.PerformClick()
        L.DG.ClearSelection() : L.DG.Rows(0).Selected = True
        L.P03.PerformClick()
        Assert.Contains("لا تستطيع حذف الزبون لوجود زبائن تابعة له", TestEnv.Boxes)
        ' Two sub nodes are sent to delete; the final check expects 13 gone, while a customer with
        ' postings is refused.
        For Each K In {1, 2}
            L.Tree1.SelectedNode = L.Tree1.Nodes(0).Nodes(K)
            L.DeleteAC.PerformClick()
        Next
        Assert.Contains("لا تستطيع حذف زبون مرتبط بعمليات حسابية", TestEnv.Boxes)
        Assert.Equal({"1", "11", "12"}, Rows("SELECT [Code] FROM [ACC_B] Order By [Code]").Rows.Cast(Of DataRow).Select(Function(R) R(0).ToString))
    End Sub

    ' A heading with sub-items and a price per destination; the goods type is required; the list
    ' deletes a heading with its sub-items.
    <Theory, InlineData(False), InlineData(True)>
    Public Sub T7_TradeItems_HeadingSubItemsCityPrices_Delete(ByVal Sql As Boolean)
        Company(Sql)
        Main.MenuB5.PerformClick()
        Until(Function() Top(Of FrmBA5)() IsNot Nothing)
        Dim L = Top(Of FrmBA5)()
        L.P05.PerformClick()
        TestEnv.Pump()
        Dim B = Top(Of FrmBN5)()
        B.SCode.Text = "6203" : B.Price.Text = "4"
        B.CmdSave.PerformClick()
        ' The save without a goods type is refused and leaves nothing to check later.
        Assert.Contains("لا تستطيع الحفظ دون إدخال نوع البضاعة", TestEnv.Boxes)
        B.Desc.Text = "ألبسة" : B.DescE.Text = "Clothes"
        Cell5(B, 1, 0, 0, "62031") : Cell5(B, 1, 1, 0, "قطعة") : Cell5(B, 1, 2, 0, "قمصان") : Cell5(B, 1, 3, 0, "Shirts") : Cell5(B, 1, 4, 0, "4.5")
        Cell5(B, 1, 2, 1, "بناطيل") : Cell5(B, 1, 4, 1, "6")
        ' Price grid columns: 0 city, 1 price, 2 unit.
        Cell5(B, 2, 0, 0, "دبي") : Cell5(B, 2, 1, 0, "3") : Cell5(B, 2, 2, 0, "كغ")
        B.CmdSave.PerformClick()
        ' A second heading with no code and no English name is saved too; its single Items2 row
        ' mirrors the heading.
        B.CmdNew.PerformClick()
        B.Desc.Text = "عطور" : B.Price.Text = "10"
        B.CmdSave.PerformClick()
        B.Close()
        Assert.Equal({"6203|ألبسة|Clothes|4", "|عطور||10"}, Rows("SELECT [Code], [Desc], [DescE], [Price] FROM [Items1] Order By [Number]").Rows.Cast(Of DataRow).Select(Function(R) String.Join("|", R.ItemArray)))
        Assert.Equal({"1|62031|قمصان|Shirts|4.5|قطعة", "1||بناطيل||6|", "2||عطور||10|"}, Rows("SELECT [Number], [Code], [Item], [ItemE], [Price], [Type] FROM [Items2] Order By [Number], [Num]").Rows.Cast(Of DataRow).Select(Function(R) String.Join("|", R.ItemArray)))
        Assert.Equal("1|دبي|3|كغ", String.Join("|", Row("SELECT [Number], [City], [Price], [Type] FROM [Items3]").ItemArray))
        ' The list is reloaded directly so that it shows the rows just saved from FrmBN5.
        Invoke(L, "Flex_Ref")
        Assert.Equal(3, L.DG.RowCount)
        ' The row whose column 0 is 2, the second heading, is the one deleted.
        L.DG.ClearSelection() : L.DG.Rows(Enumerable.Range(0, 3).First(Function(I) Val(L.DG(0, I).Value) = 2)).Selected = True
        L.P03.PerformClick()
        Assert.Equal(0, Rows("SELECT * FROM [Items2] Where [Number] = 2").Rows.Count)
        Assert.Equal(1, Rows("SELECT * FROM [Items1]").Rows.Count)
    End Sub

    <Fact>
    Public Sub T8_CopyParcels_ToOtherConsignment_NotToItself()
        Company(False)
        Consignment("100") : Dim NB = Consignment("101")
        Statement(PackingList("100"), "-|2|ألبسة|10|15", "+||أحذية|5|5", "-|1|عطور|6|3")
        Top(Of FrmBA1)().Close()
        Main.MenuB6.PerformClick()
        Until(Function() Top(Of FrmBA6)() IsNot Nothing)
        Dim F = Top(Of FrmBA6)()
        F.FNumErs.Text = "100" : F.TNumErs.Text = "100" : F.FromT.Text = "1" : F.ToT.Text = "2"
        ' Copying onto the source consignment is blocked by keeping CmdOk disabled.
        Assert.False(F.CmdOk.Enabled)
        F.TNumErs.Text = "101"
        Assert.True(F.CmdOk.Enabled)
        F.CmdOk.PerformClick()
        Dim E = Row("SELECT * FROM [Ship_E] Where [NumInv] = " & NB)
        ' Parcels 1–2 carry 2 × (15 + 5) = 40 kg, and the new statement takes the sender and
        ' renumbers the copied parcels from 1.
        Assert.Equal({"101", "مؤسسة الخليج", "2", "1", "2", "40"}, {"NumErs", "FNameA", "NumTard", "FromTard", "ToTard", "KgAll"}.Select(Function(C) E(C).ToString))
        Assert.Equal({"ألبسة|1|2|1", "أحذية|1|2|0"}, Rows("SELECT [DescA], [FrmTrd], [ToTrd], [First] FROM [Ship_F] Where [NumInv] = " & NB & " Order By [NumP]").Rows.Cast(Of DataRow).Select(Function(R) String.Join("|", R.ItemArray)))
    End Sub

    ' P13 changes a field of the listed statements only: a value added to the services (balance
    ' follows), a price per kilo and an extra weight (freight = price x (weight + extra weight);
    ' balance and commission follow).
    <Fact>
    Public Sub T9_BulkChange_ListedStatementsOnly_RecomputesTotals()
        Company(False)
        Consignment("100") : Consignment("101")
        Dim L = PackingList("101")
        Dim Other = Statement(L, "-|1|ألبسة|1|10")
        ' Only statements of consignment 100 are listed from here on, so Other stays outside the
        ' bulk change.
        L.NumErs.Text = "100"
        TestEnv.Pump()
        Statement(L, "-|1|ألبسة|1|10") : Statement(L, "-|2|عطور|1|5")
        ' The blank Where clause gives every statement, Other included, the same starting charges.
        Data_UpDate("Ship_E", "[KgO] = 1, [Sum01] = 7, [Sum02] = 3, [Sum04] = 10, [Sum05] = 10, [Sum06] = 0.7", "")
        L.P07.PerformClick()
        Assert.Equal(2, L.DG.RowCount)
        For Each Change In {"الخدمات|= الحقل + قيمة|5", "سعر الكيلو|= قيمة ثابتة|2", "وزن إضافي|= قيمة ثابتة|2"}
            Dim C = Change.Split("|"c)
            OnForm("FrmChange", Sub(F)
                                    Dim O = DirectCast(F, FrmChange)
                                    ' The field is chosen by its Arabic label in List1.
                                    O.List1.SelectedIndex = O.List1.Items.IndexOf(C(0))
                                    O.ComboBox1.Text = C(1) : O.Text1.Text = C(2)
                                    O.OK_Button.PerformClick()
                                End Sub)
            L.P13.PerformClick()
        Next
        ' Services become 3 + 5 = 8. Each listed statement weighs 10 kg (1 × 10, or 2 × 5), so
        ' freight is 2 × (10 + 2) = 24 and the total is 24 + 8 = 32. The commission of 2.4 keeps
        ' the 10% ratio that 0.7 had to 7.
        Assert.Equal({"2|24|8|32|2.4", "2|24|8|32|2.4"}, Rows("SELECT [SolKg], [Sum01], [Sum02], [Sum04], [Sum06] FROM [Ship_E] Where [NumErs] = '100'").Rows.Cast(Of DataRow).Select(Function(R) String.Join("|", R.ItemArray)))
        ' Other keeps every value, including SolKg 0.
        Assert.Equal("0|7|3|10", String.Join("|", Row("SELECT [SolKg], [Sum01], [Sum02], [Sum04] FROM [Ship_E] Where [Number] = " & Other).ItemArray))
    End Sub

    ' The item lines of all statements of a consignment, edited in place: the other language
    ' and the price follow; Arabic or English by FrmBA1's interface choice.
    <Fact>
    Public Sub T10_ItemDetails_EditsParcelLines_GoodsFollow()
        Company(False)
        Data_Insert("Items2", "[Number], [Num], [Code], [Item], [ItemE], [Price], [Type]", "1, 1, '', 'قمصان', 'Shirts', 4, ''")
        Consignment("100")
        Dim L = PackingList("100")
        Statement(L, "-|2|ألبسة|10|15", "+||أحذية|5|5")
        Statement(L, "-|1|عطور|6|3")
        L.P07.PerformClick()
        L.P11.PerformClick()
        TestEnv.Pump()
        Dim M = Top(Of FrmBM1)()
        ' One grid row per parcel line across both statements.
        Assert.Equal(3, M.DG.RowCount)
        Assert.Contains("عدد الطرود : 3", M.Total.Text)
        M.DG.Rows(0).Cells("DescA").Value = "قمصان"
        M.DG.Rows(0).Cells("SolOne").Value = "2"
        ' Entering قمصان takes its English name from the Items2 row inserted above, and the total
        ' price follows the new unit price.
        Assert.Equal({"Shirts", "60"}, {M.DG.Rows(0).Cells("DescE").Value.ToString, M.DG.Rows(0).Cells("SolAll").Value.ToString})
        M.CmdSave.PerformClick()
        M.Close()
        Assert.True(Is_Save(7))
        Assert.Equal("قمصان|Shirts|2|60", String.Join("|", Row("SELECT [DescA], [DescE], [SolOne], [SolAll] FROM [Ship_F] Where [NumP] = 1 Order By [Number]").ItemArray))
        ' The first statement's Goods is expected to list its descriptions joined by " - ".
        Assert.Equal("أحذية - قمصان", Row("SELECT [Goods] FROM [Ship_E] Order By [Number]")(0).ToString)
        ' Check1 makes the next FrmBM1 show the English column and labels.
        L.Check1.Checked = True
        L.P11.PerformClick()
        TestEnv.Pump()
        M = Top(Of FrmBM1)()
        Assert.True(M.DG.Columns("DescE").Visible And Not M.DG.Columns("DescA").Visible)
        Assert.StartsWith("Boxes : 3", M.Total.Text)
    End Sub
End Class
