Imports System.IO
Imports System.Reflection

' S2 reminders and the shared dialogs the list forms open: FrmPass (login), FrmPanel (ticker
' editor), FrmFixed (column set-up, P08), FrmRep/FrmReport (report, P10), ClassPrinter (P06) and
' FrmExcel (CmdXls of the vouchers). Each test makes a company database through File › Open ›
' إنشاء, logs in through FrmPass and works from FrmMain in multi-window mode (Check10).
Public Class DialogTests

#Region "Helpers"
    Private Shared Main As FrmMain

    ' A new company database on the chosen engine, opened and logged in as its owner.
    Private Shared Sub Company(ByVal Sql As Boolean)
        Main = TestEnv.NewCompany(Sql)
    End Sub

    ' FrmAA1's visible headers in display order.
    Private Shared Function Heads(ByVal DG As DataGridView) As String
        Return String.Join("|", DG.Columns.Cast(Of DataGridViewColumn).Where(Function(C) C.Visible).OrderBy(Function(C) C.DisplayIndex).Select(Function(C) C.HeaderText))
    End Function

    ' Opens the ticker's editor as a double-click on FrmMain's ticker does, runs Act on it, closes it.
    Private Shared Sub Reminders(ByVal Act As Action(Of FrmPanel))
        Dim Done = False
        OnForm("FrmPanel", Sub(f)
                               Act(DirectCast(f, FrmPanel))
                               DirectCast(f, FrmPanel).CmdExit.PerformClick()
                               Done = True
                           End Sub)
        GetType(Control).GetMethod("OnMouseDoubleClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(Main.Panel1, {New MouseEventArgs(MouseButtons.Left, 2, 5, 5, 0)})
        Until(Function() Done)
    End Sub

    Private Shared Sub Card(ByVal P As FrmPanel, ByVal D As String, ByVal Days As Integer, ByVal Alert As Integer, ByVal SAlert As String)
        P.CmdNew.PerformClick()
        P.Desc.Text = D : P.PType.Text = "نوع" : P.SDate.Value = Now.Date.AddDays(Days) : P.Alert.Value = Alert : P.SAlert.Text = SAlert
        P.CmdSave.PerformClick()
    End Sub

    ' A click on the editor's row whose Desc is D.
    Private Shared Sub Pick(ByVal P As FrmPanel, ByVal D As String)
        Dim R = P.DG.Rows.Cast(Of DataGridViewRow).First(Function(X) X.Cells(1).Value = D).Index
        GetType(DataGridView).GetMethod("OnCellClick", BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(P.DG, {New DataGridViewCellEventArgs(1, R)})
    End Sub
#End Region

    ' S2: a double-click on the ticker opens FrmPanel; two reminders are saved, FrmMain rebuilds
    ' the ticker on close and shows the one due today only.
    <Theory, InlineData(False), InlineData(True)>
    Public Sub S2_Reminders_SavedAndTickerRebuilt(ByVal IsSql As Boolean)
        Company(IsSql)
        Reminders(Sub(P)
                      Card(P, "إيجار O'Neil", 0, 0, "")
                      Card(P, "رخصة", 0, 1, "")
                  End Sub)
        Assert.Equal("إيجار O'Neil/0/ رخصة/1/", Col("SELECT [Desc], [Alert], [SAlert] FROM [Panel] Order By [Number]"))
        Until(Function() Main.Label1.Text.Contains("إيجار O'Neil"))
        Assert.DoesNotContain("رخصة", Main.Label1.Text)
    End Sub

    ' FrmPanel: an empty Desc is refused; a picked row is edited in place; Delete asks, then
    ' removes. The ticker's rules: "قبل" shows a row Alert days ahead or less, "بعد" one at least
    ' Alert days away, "" only when the day gap equals Alert.
    <Fact>
    Public Sub S2_Panel_EmptyRefused_EditDelete_TickerRules()
        Company(False)
        Dim Refused = ""
        Reminders(Sub(P)
                      P.CmdSave.PerformClick()
                      Refused = TestEnv.Boxes.Last & P.DG.RowCount
                      Card(P, "قبل-ظاهر", 0, 0, "قبل")
                      Card(P, "بعد-مخفي", 0, 1, "بعد")
                      Card(P, "بعد-ظاهر", 0, 0, "بعد")
                      Card(P, "محذوف", 0, 0, "")
                      Pick(P, "قبل-ظاهر")
                      P.Desc.Text = "قبل-معدل" : P.CmdSave.PerformClick()
                      Pick(P, "محذوف")
                      TestEnv.AnswerWith(DialogResult.Yes)
                      P.CmdDel.PerformClick()
                      TestEnv.AnswerWith(DialogResult.OK)
                  End Sub)
        Assert.Equal("! أدخل البيان أولاً0", Refused)
        Assert.Equal("قبل-معدل بعد-مخفي بعد-ظاهر", Col("SELECT [Desc] FROM [Panel] Order By [Number]"))
        Main.Label1.Text = "" ' a tick may have shown the cards while the editor was open
        Until(Function() Main.Label1.Text.Contains("بعد-ظاهر"))
        Assert.Contains("قبل-معدل", Main.Label1.Text)
        Assert.DoesNotContain("بعد-مخفي", Main.Label1.Text)
        Assert.DoesNotContain("محذوف", Main.Label1.Text)
    End Sub

    ' FrmPass: a wrong password is refused and the window stays; a user without the owner flag
    ' and without rights 7 and 26 gets those rights off and the two [SP] filters.
    <Fact>
    Public Sub Login_WrongPasswordRefused_NonOwnerRights()
        Company(False)
        Dim N = Add_Rec_Empty(2, "Users")
        Data_UpDate("Users", "[UserName] = 'clerk', [PassWord] = 'c1', [Code] = False, [7] = False, [26] = False, [36] = True, [50] = False", " Where [Number] = " & N)
        Add_Rec_Empty(4, "Constants")
        Dim Still = False
        OnForm("FrmPass", Sub(f)
                              Dim p = DirectCast(f, FrmPass)
                              p.UserName.Text = "clerk" : p.PassWord.Text = "owner-pw"
                              p.OK_Button.PerformClick()
                              Still = p.Visible And Not PassGo
                              p.PassWord.Text = "c1" : p.OK_Button.PerformClick()
                          End Sub)
        PassGo = True
        Cargo.My.MyProject.Forms.FrmPass.ShowDialog(Main)
        Assert.True(Still)
        Assert.Contains("كلمة المرور غير صحيحة", TestEnv.Boxes(TestEnv.Boxes.Count - 1))
        Assert.True(PassGo)
        Assert.Equal(N, Users_Number)
        Assert.False(Users_CheckL(0))
        Assert.False(Users_CheckL(7)) : Assert.True(Users_CheckL(36)) : Assert.False(Users_CheckL(50)) : Assert.True(Users_CheckL(1))
        Assert.Equal({" And [SP] = False", " And [SP] = False", ""}, {SSP(0), SSP(1), SSP(2)})
        ' Cancel leaves PassGo False.
        OnForm("FrmPass", Sub(f) DirectCast(f, FrmPass).Cancel_Button.PerformClick())
        PassGo = True
        Cargo.My.MyProject.Forms.FrmPass.ShowDialog(Main)
        Assert.False(PassGo)
    End Sub

    ' P08 of the chart of accounts: a header renamed, a column hidden and one moved up in FrmFixed
    ' are saved to List and seen in FrmAA1's grid (the new order once the list is reopened).
    <Theory, InlineData(False), InlineData(True)>
    Public Sub ColumnSetup_SavedAndSeenInGrid(ByVal IsSql As Boolean)
        Company(IsSql)
        Assert.True(Users_CheckL(0))
        Dim A = Job(Of FrmAA1)(Main.MenuA1)
        OnForm("FrmFixed", Sub(f)
                               Dim x = DirectCast(f, FrmFixed)
                               x.DG(2, 1).Value = "اسم الحساب الكامل"
                               x.DG(3, 2).Value = "0"
                               x.DG.CurrentCell = x.DG(1, 4) : x.CmdUp.PerformClick()
                               x.OK_Button.PerformClick()
                           End Sub)
        A.P08.PerformClick()
        Assert.True(PassGo)
        Assert.Equal("2/Name/اسم الحساب الكامل/220 3/SNoName/نوعه/0 4/Rased/الرصيد/100 5/NameKh/الحساب الختامي/110", Col("SELECT [Serial_Number], [Field_Name], [Field_Caption2], [Field_Width] FROM [List] Where [Table_Number] = 1 And [Serial_Number] Between 2 And 5 Order By [Serial_Number]"))
        Assert.Equal("الرصيد", A.DG.Columns("Rased").HeaderText)
        Assert.Equal("الحساب الختامي", A.DG.Columns("NameKh").HeaderText)
        Assert.False(A.DG.Columns("SNoName").Visible)
        A.Close()
        A = Job(Of FrmAA1)(Main.MenuA1)
        Assert.StartsWith("رمز الحساب|اسم الحساب الكامل|الرصيد|الحساب الختامي|العملة", Heads(A.DG))
        A.Close()
    End Sub

    ' FrmFixed: Cancel writes nothing and leaves PassGo False; "الافتراضي" restores every header
    ' and width from Def_Field_*; Up on the first row changes nothing.
    <Fact>
    Public Sub ColumnSetup_CancelWritesNothing_DefaultsRestored()
        Company(False)
        Data_UpDate("List", "[Field_Caption2] = 'x', [Field_Width] = 0", " Where [Table_Number] = 1 And [Serial_Number] < 3")
        Dim Before = Col("SELECT * FROM [List] Where [Table_Number] = 1 Order By [Id]")
        OnForm("FrmFixed", Sub(f)
                               Dim x = DirectCast(f, FrmFixed)
                               x.DG.CurrentCell = x.DG(1, 0) : x.CmdUp.PerformClick()
                               x.DG(2, 3).Value = "y"
                               x.Cancel_Button.PerformClick()
                           End Sub)
        T_NumRec = 1 : PassGo = True
        Cargo.My.MyProject.Forms.FrmFixed.ShowDialog(Main)
        Assert.False(PassGo)
        Assert.Equal(Before, Col("SELECT * FROM [List] Where [Table_Number] = 1 Order By [Id]"))
        OnForm("FrmFixed", Sub(f)
                               Dim x = DirectCast(f, FrmFixed)
                               x.DG.CurrentCell = x.DG(1, 0) : x.CmdUp.PerformClick()
                               x.CmdDef.PerformClick()
                               x.OK_Button.PerformClick()
                           End Sub)
        Cargo.My.MyProject.Forms.FrmFixed.ShowDialog(Main)
        Assert.True(PassGo)
        Assert.Equal("", Col("SELECT [Id] FROM [List] Where [Table_Number] = 1 And ([Field_Caption2] <> [Def_Field_Caption2] Or [Field_Width] <> [Def_Field_Width] Or [Serial_Number] <> [Id])"))
        Assert.Equal("رمز الحساب/80", Col("SELECT [Field_Caption2], [Field_Width] FROM [List] Where [Id] = 1"))
    End Sub

    ' P10 of the chart of accounts: the report chosen in FrmRep (preview, header on) is shown in
    ' FrmReport's viewer and the header choice is stored in the user's Constants.Check39.
    <Theory, InlineData(False), InlineData(True)>
    Public Sub Report_ChosenAndShown(ByVal IsSql As Boolean)
        Company(IsSql)
        Dim A = Job(Of FrmAA1)(Main.MenuA1)
        Assert.Equal("False", Col("SELECT [Check39] FROM [Constants] Where [Number] = " & Users_Number))
        OnForm("FrmRep", Sub(f)
                             Dim r = DirectCast(f, FrmRep)
                             r.Option1.Checked = True : r.Check1.Checked = True
                             r.OK_Button.PerformClick()
                         End Sub)
        A.P10.PerformClick()
        Until(Function() Top(Of FrmReport)() IsNot Nothing)
        Dim V = Top(Of FrmReport)()
        Assert.StartsWith("قائمة بطاقات الحسابات", V.Text)
        Dim Doc = DirectCast(V.CrystalReportViewer1.ReportSource, CrystalDecisions.CrystalReports.Engine.ReportDocument)
        Assert.EndsWith("Report1.rpt", Doc.FileName)
        Assert.Equal("True", Col("SELECT [Check39] FROM [Constants] Where [Number] = " & Users_Number))
        V.Close() : A.Close()
    End Sub

    ' FrmRep: Cancel writes nothing and shows nothing; "PDF" exports to the chosen file; the
    ' defaults follow Check28/Check29; unknown numbers get a plain title.
    <Fact>
    Public Sub Report_CancelWritesNothing_PdfExported_Defaults()
        Company(False)
        Dim A = Job(Of FrmAA1)(Main.MenuA1)
        OnForm("FrmRep", Sub(f) DirectCast(f, FrmRep).Check1.Checked = True)
        OnForm("FrmRep", Sub(f) DirectCast(f, FrmRep).Cancel_Button.PerformClick())
        A.P10.PerformClick()
        TestEnv.Pump(300)
        Assert.Equal("False", Col("SELECT [Check39] FROM [Constants]"))
        Assert.Null(Top(Of FrmReport)())
        Assert.Contains("الصندوق", Report(Sub() A.P10.PerformClick()))
        Assert.Null(Top(Of FrmReport)())
        A.Close()
        Users_Check(28) = False : Users_Check(29) = True
        Dim R2 As New FrmRep(200)
        Assert.Equal({"تقرير رقم 200", "Report200.rpt"}, {R2.Report_Name, R2.Report_File})
        Assert.False(R2.Check1.Checked) : Assert.True(R2.Option2.Checked)
    End Sub

    ' P06 of the chart of accounts: with no printer the grid's pages are shown as images.
    ' ClassPrinter pages a long grid.
    <Fact>
    Public Sub Print_GridShownAsPages()
        Company(False)
        Dim A = Job(Of FrmAA1)(Main.MenuA1)
        Dim Pages = -1
        OnForm("Form", Sub(f)
                           Pages = f.Controls(0).Controls.Count
                           f.Close()
                       End Sub)
        A.P06.PerformClick()
        Assert.Equal(1, Pages)
        Assert.Contains("عدد الحسابات : 2", Footer)
        Assert.Equal("* قائمة بطاقات الحسابات *", Header)
        For i = 1 To 150 : CType(A.DG.DataSource, DataTable).Rows.Add(i, "1" & i, "حساب " & i) : Next
        OnForm("Form", Sub(f)
                           Pages = f.Controls(0).Controls.Count
                           f.Close()
                       End Sub)
        A.P06.PerformClick()
        Assert.True(Pages >= 3, "pages " & Pages)
        A.Close()
    End Sub

    ' CmdXls of a journal voucher: lines written to a file by the program's own export (CmdXls1's
    ' Create_Excel_File) are read in FrmExcel and added to a new voucher, which saves them.
    <Fact>
    Public Sub ExcelImport_LinesAddedAndSaved()
        Company(False)
        Dim L = Job(Of FrmQA1)(Main.MenuQ1)
        Dim Q1 = Job(Of FrmQN1)(L.P05)
        Dim Lines = {"250,,11,الصندوق,أجور", ",250,41,الإرساليات,أجور", "40,,11,الصندوق,حوالة", ",40,21,الحوالات,حوالة"}
        For r = 0 To 3
            For c = 0 To 4 : Q1.DG(c, r).Value = Lines(r).Split(","c)(c) : Next
        Next
        Dim Xls = Path.Combine(Application.StartupPath, "Data", "X" & Date.Now.Ticks & ".xls")
        Create_Excel_File(Xls, Q1.DG, 1)
        L.P05.PerformClick()
        Until(Function() Top(Of FrmQN1)() IsNot Q1)
        Dim Q2 = Top(Of FrmQN1)()
        Dim Read = 0
        OnForm("FrmExcel", Sub(f)
                               Dim x = DirectCast(f, FrmExcel)
                               x.FileName.Text = Xls : x.CmdRead.PerformClick()
                               Read = x.DG.RowCount
                               x.CmdYes.PerformClick()
                           End Sub)
        Q2.CmdXls.PerformClick()
        Assert.Equal(4, Read)
        For r = 0 To 3
            Assert.Equal(Lines(r), String.Join(",", Enumerable.Range(0, 5).Select(Function(c) Q2.DG(c, r + 1).Value & "")))
        Next
        Assert.Equal("290", Q2.Maden.Text)
        TestEnv.AnswerWith(DialogResult.Yes)
        Q2.CmdSave.PerformClick()
        Assert.Equal("11/250/0 41/0/250 11/40/0 21/0/40", Col("SELECT [Code], [Maden], [Daen] FROM [ACC_E] Order By [Num]"))
        Q1.Close() : Q2.Close() : L.Close()
    End Sub

    ' FrmExcel: no file name and a missing sheet are refused with their messages and leave Yes
    ' off; Cancel returns Cancel and the voucher gets no lines.
    <Fact>
    Public Sub ExcelImport_NoFile_BadSheet_Cancel()
        Company(False)
        Dim Xls = Path.Combine(Application.StartupPath, "Data", "Y" & Date.Now.Ticks & ".xls")
        File.WriteAllText(Xls, "مدين" & vbTab & "دائن" & vbCrLf & "5" & vbTab & "0" & vbCrLf)
        Dim X As New FrmExcel, Seen As New List(Of String)
        OnForm("FrmExcel", Sub(fm)
                               X.CmdRead.PerformClick()
                               Seen.Add(TestEnv.Boxes.Last & X.CmdYes.Enabled)
                               X.FileName.Text = Xls : X.Sheet.Text = "ورقة1" : X.CmdRead.PerformClick()
                               Seen.Add(TestEnv.Boxes.Last & X.CmdYes.Enabled)
                               X.Sheet.Text = "Sheet1" : X.CmdRead.PerformClick()
                               Seen.Add(X.DG.Columns(1).HeaderText & "/" & X.DG(1, 0).Value & X.CmdYes.Enabled)
                               X.Cancel_Button.PerformClick()
                           End Sub)
        Assert.Equal(DialogResult.Cancel, X.ShowDialog(Main))
        Assert.Equal({"! حدد ملف الإكسل أولاًFalse", "خطأ في عملية قراءة الملفFalse", "دائن/0True"}, Seen)
        Dim L = Job(Of FrmQA1)(Main.MenuQ1)
        Dim Q = Job(Of FrmQN1)(L.P05)
        OnForm("FrmExcel", Sub(fm) DirectCast(fm, FrmExcel).Cancel_Button.PerformClick())
        Q.CmdXls.PerformClick()
        Assert.Equal(50, Q.DG.RowCount)
        Q.Close() : L.Close()
    End Sub
End Class
