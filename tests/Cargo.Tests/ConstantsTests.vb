Imports System.IO
Imports System.Reflection

' C1-C6 (constants menu) and Z1-Z3 (services menu). Each test makes a company database on the
' chosen engine through File › Open › إنشاء (FrmOpen, FrmNew), logs in as its owner through FrmPass
' and runs the job from FrmMain's menu; the modal forms are driven from a timer.
Public Class ConstantsTests
    Implements IDisposable

#Region "Helpers"
    ''' <summary>
    ''' Queue of (form class name, body) pairs waiting for a form of that class to open. Run adds an
    ''' entry and the timer tick takes it off. The field is shared, like Tm, Main and Failure, so
    ''' its contents carry from one test to the next until Company clears them.
    ''' </summary>
    Private Shared ReadOnly Pending As New List(Of KeyValuePair(Of String, Action(Of Form)))
    ''' <summary>
    ''' A WinForms timer ticks on the UI thread, so it still fires while a modal dialog's message
    ''' loop is pumping. That is how bodies reach forms that block the Click call that opened them.
    ''' </summary>
    Private Shared WithEvents Tm As Timer
    Private Shared Main As FrmMain
    ''' <summary>
    ''' Holds the first exception thrown by any body, so that Run can rethrow it on the test's own
    ''' call path once Click returns.
    ''' </summary>
    Private Shared Failure As Exception

    ''' <summary>
    ''' On each tick, every open form is matched by class name against the queue, and the first
    ''' waiting body for it is posted onto that form.
    ''' </summary>
    Private Shared Sub Tm_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Tm.Tick
        ' The open forms are copied with ToList because bodies open and close forms, and that
        ' would change Application.OpenForms during the loop.
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            Dim i = Pending.FindIndex(Function(p) p.Key = f.GetType.Name)
            ' A form that is not yet visible or has no handle keeps its entry for a later tick.
            ' BeginInvoke needs the handle, and a body should only act on a form that is up.
            If i < 0 OrElse Not f.Visible OrElse Not f.IsHandleCreated Then Continue For
            Dim a = Pending(i).Value
            ' The entry is removed before the body runs, so a later tick cannot start the same
            ' body again while the form is still open.
            Pending.RemoveAt(i)
            ' BeginInvoke delays the body until this tick handler returns. A body that opens its
            ' own modal form then pumps a fresh loop in which the timer keeps ticking for the
            ' inner form.
            f.BeginInvoke(Sub()
                              Try
                                  a(f)
                              Catch ex As Exception
                                  ' Only the first failure is kept. Closing the form ends its
                                  ' ShowDialog, so the blocked Click returns and Run rethrows. In
                                  ' nested Runs, the inner rethrow lands in the outer body, is
                                  ' caught here again and closes the outer form too, until the
                                  ' exception reaches the test.
                                  If Failure Is Nothing Then Failure = ex
                                  f.Close()
                              End Try
                          End Sub)
        Next
    End Sub

    ' FrmMain is left hidden, never closed (its FormClosing ends the process).
    Public Sub Dispose() Implements IDisposable.Dispose
        ' Called after each test. The timer is stopped so no body fires while the next test sets
        ' up.
        If Tm IsNot Nothing Then Tm.Stop()
        If Main IsNot Nothing Then Main.Hide()
    End Sub

    ' Click shows a form of class T modally ("Form": the InputBox); Body runs on it and closes it.
    Private Shared Sub Run(Of T As Form)(ByVal Click As Action, ByVal Body As Action(Of T))
        ' The flag is set from inside the body and read after Click returns. It is the only proof
        ' that a form of class T actually appeared.
        Dim Shown = False
        Pending.Add(New KeyValuePair(Of String, Action(Of Form))(GetType(T).Name, Sub(f)
                                                                                       Shown = True
                                                                                       Body(DirectCast(f, T))
                                                                                   End Sub))
        ' Click returns only after the modal form closes. Body must therefore close it, or trigger
        ' something that closes it; otherwise the test blocks here.
        Click()
        If Failure IsNot Nothing Then
            Dim ex = Failure : Failure = Nothing
            ' Failure is cleared before rethrowing so the next Run starts clean.
            ' ExceptionDispatchInfo keeps the body's original stack trace instead of pointing at
            ' this line.
            Runtime.ExceptionServices.ExceptionDispatchInfo.Capture(ex).Throw()
        End If
        ' If Click returned without a T ever showing, for example because a menu was disabled, the
        ' entry stays unmatched and this fails with the class name.
        Assert.True(Shown, GetType(T).Name & " not shown")
    End Sub

    ' A new company database on the chosen engine, opened and logged in as its owner.
    Private Shared Sub Company(ByVal Sql As Boolean)
        ' Each test begins with a fresh environment, a new timer, FrmMain shown, and a new company
        ' created and logged into through FrmOpen, FrmNew and FrmPass. Globals such as
        ' DatabaseType and Users_UserName then describe that company.
        TestEnv.Fresh()
        ' Entries and failures left over from an earlier test would otherwise be matched against
        ' this test's forms.
        Pending.Clear() : Failure = Nothing
        If Tm IsNot Nothing Then Tm.Dispose()
        ' 60 ms between ticks keeps the wait before each body short.
        Tm = New Timer With {.Interval = 60}
        Tm.Start()
        ' The My.Forms default instance is used so that program code referring to FrmMain works on
        ' the same form the tests drive.
        Main = Cargo.My.MyProject.Forms.FrmMain
        Main.Show()
        ' FrmMain's first Timer1 tick (the default database) passes before a database is opened.
        Dim DefOpen = GetType(FrmMain).GetField("Def_Open", BindingFlags.NonPublic Or BindingFlags.Instance)
        ' Def_Open is a private instance field, so it is read by reflection. The menu is not used
        ' until it turns False, meaning FrmMain has finished its start-up open.
        Until(Function() Not CBool(DefOpen.GetValue(Main)))
        ' The Data folder under the program's startup path is made to exist before a company is
        ' created.
        Directory.CreateDirectory(Path.Combine(Application.StartupPath, "Data"))
        TestEnv.AnswerWith(DialogResult.Yes)
        ' The FrmOpen body does not close FrmOpen itself. Run returns only once the login through
        ' CmdOk has ended the form.
        Run(Of FrmOpen)(AddressOf Main.MenuF2.PerformClick, Sub(o)
                                                                ' Both set, so the engine is written into the fresh DataBase.Mdb even when
                                                                ' this FrmOpen shows it checked from an earlier test.
                                                                o.Option2.Checked = True : o.Option1.Checked = Sql
                                                                Run(Of FrmNew)(AddressOf o.CmdNew.PerformClick, Sub(n)
                                                                                                                    ' SFile comes from the clock's ticks, so every call
                                                                                                                    ' names a new company file and never reopens one
                                                                                                                    ' from an earlier test.
                                                                                                                    n.SName.Text = "شركة" : n.SFile.Text = "K" & Date.Now.Ticks
                                                                                                                    n.UserName.Text = "owner" : n.Pass.Text = "pw"
                                                                                                                    n.OK_Button.PerformClick()
                                                                                                                End Sub)
                                                                ' The login happens while FrmOpen is still up, on
                                                                ' the company FrmNew just made.
                                                                LogIn(o, "owner", "pw")
                                                            End Sub)
        ' These globals confirm that the chosen engine and the owner are in effect after the
        ' login.
        Assert.Equal(Sql, DatabaseType)
        Assert.Equal("owner", Users_UserName)
    End Sub

    ''' <summary>
    ''' FrmOpen's CmdOk shows FrmPass modally; the body types the credentials and confirms.
    ''' </summary>
    Private Shared Sub LogIn(ByVal o As FrmOpen, ByVal User As String, ByVal Pass As String)
        Run(Of FrmPass)(AddressOf o.CmdOk.PerformClick, Sub(p)
                                                            p.UserName.Text = User : p.PassWord.Text = Pass
                                                            p.OK_Button.PerformClick()
                                                        End Sub)
    End Sub

    Private Shared Sub Exec(ByVal S As String)
        ' Both operands are DbConnection only after the cast, which lets If pick the connection by
        ' engine. The same SQL text then runs on either engine, straight to the database and past
        ' the forms.
        Dim C = If(DatabaseType, CType(GSQLConnection, Common.DbConnection), AccessConnection).CreateCommand
        C.CommandText = S
        C.ExecuteNonQuery()
    End Sub

    ' Each row as its columns joined with "|".
    Private Shared Function Col(ByVal S As String) As String()
        ' For example, a row with Money دولار and SolM 1 becomes "دولار|1". A DBNull turns into an
        ' empty string and a Boolean into True or False.
        Return Rows(S).Rows.Cast(Of DataRow).Select(Function(r) String.Join("|", r.ItemArray)).ToArray
    End Function

    ' Column 1 of a list grid, top to bottom.
    Private Shared Function Shown(ByVal DG As DataGridView) As String()
        ' Column 1 holds the name each list shows. A cell with no value would throw here.
        Return DG.Rows.Cast(Of DataGridViewRow).Select(Function(r) r.Cells(1).Value.ToString).ToArray
    End Function

    ''' <summary>
    ''' Clears the grid's selection, then selects every row whose column-1 text is among Texts. With
    ''' "القاهرة" and "بيروت", both rows end up selected, and whichever comes first in the grid
    ''' becomes current.
    ''' </summary>
    Private Shared Sub Pick(ByVal DG As DataGridView, ByVal ParamArray Texts() As String)
        DG.ClearSelection()
        For Each r As DataGridViewRow In DG.Rows
            If Not Texts.Contains(r.Cells(1).Value.ToString) Then Continue For
            ' Moving the current cell clears the selection, so only the first row is made current.
            If DG.SelectedRows.Count = 0 Then DG.CurrentCell = r.Cells(1)
            r.Selected = True
        Next
    End Sub

    ' FrmCN2: a new investor without the cities delete right (138) and the currencies read right (139).
    Private Shared Sub AddUser(ByVal c As FrmCN2, ByVal Name As String, ByVal Pass As String)
        ' A new user is added on FrmCN2. The check boxes apply to the item selected in List1, so
        ' each index is set before its check box changes.
        c.CmdNew.PerformClick()
        c.UserName.Text = Name : c.NewPass.Text = Pass : c.Check0.Checked = False
        c.List1.SelectedIndex = 9 : c.Check4.Checked = False
        c.List1.SelectedIndex = 10 : c.Check1.Checked = False
        c.CmdSave.PerformClick()
    End Sub
#End Region

    ''' <summary>
    ''' Runs once per engine. The first FrmCN1 round saves settings, the globals and the Constants
    ''' row are then read, and a second round checks the form reloads what was saved.
    ''' </summary>
    <Theory, InlineData(False), InlineData(True)>
    Public Sub C1_Settings_SavedReadBackAndTakenIntoEffect(ByVal Sql As Boolean)
        Company(Sql)
        ' The switch's current value is read first so the test can flip it whatever it starts as.
        Dim Multi = Users_Check(10)
        Run(Of FrmCN1)(AddressOf Main.MenuC1.PerformClick, Sub(c)
                                                               Assert.Equal("owner", c.Users_List.Text)
                                                               c.Check10.Checked = Not Multi
                                                               ' Code1 is the existing account 11, whose name fills
                                                               ' Name1. Code2 names no account, so Name2 stays
                                                               ' empty.
                                                               c.Code1.Text = "11" : c.Code2.Text = "99999" ' no such account
                                                               Assert.Equal("الصندوق", c.Name1.Text)
                                                               Assert.Equal("", c.Name2.Text)
                                                               c.Title1.Text = "شركة الشحن" : c.Digits.Text = "3"
                                                               c.Money1.SelectedIndex = 0 : c.SolM1.Text = "1.5"
                                                               c.CmdSave.PerformClick()
                                                               c.Close()
                                                           End Sub)
        ' The own row is read again at once.
        Assert.Equal(Not Multi, Users_Check(10))
        ' Saving resolves code 11 to its key 2, the same key Z2 later rebuilds for that account.
        Assert.Equal(2, CInt(Users_NumCode1))
        Assert.Equal(3, CInt(Users_Digits))
        Assert.Equal("شركة الشحن", Users_Title1)
        ' Row 1 of Constants is the owner's. Code2 is stored as typed, but with no account behind
        ' it its key stays 0.
        Dim R = Rows("SELECT * FROM [Constants] Where [Number] = 1").Rows(0)
        Assert.Equal("99999", R("Code2").ToString)
        Assert.Equal(0, CInt(R("NumCode2")))
        Assert.Equal(1.5, CDbl(R("SolM1")))
        ' The form is opened again to show the saved values are read back, including the account
        ' name found from Code1.
        Run(Of FrmCN1)(AddressOf Main.MenuC1.PerformClick, Sub(c)
                                                               Assert.Equal(Not Multi, c.Check10.Checked)
                                                               Assert.Equal("الصندوق", c.Name1.Text)
                                                               Assert.Equal("شركة الشحن", c.Title1.Text)
                                                               Assert.Equal("3", c.Digits.Text)
                                                               Assert.Equal("1.5", c.SolM1.Text)
                                                               c.Close()
                                                           End Sub)
    End Sub

    ' A new investor's Constants row opens in FrmCN1; saving it leaves the owner's settings alone.
    <Fact>
    Public Sub C1_AnotherUsersRow_SavedWithoutTouchingOwnSettings()
        ' Runs on Access only. The second user is added first so FrmCN1's user list has another
        ' row to pick.
        Company(False)
        Run(Of FrmCN2)(AddressOf Main.MenuC2.PerformClick, Sub(c)
                                                               AddUser(c, "ali", "111")
                                                               c.Close()
                                                           End Sub)
        Dim Multi = Users_Check(10)
        Run(Of FrmCN1)(AddressOf Main.MenuC1.PerformClick, Sub(c)
                                                               ' Index 1 is the user just added. Its own Constants
                                                               ' row is loaded in place of the owner's.
                                                               c.Users_List.SelectedIndex = 1
                                                               Assert.Equal("ali", c.Users_List.Text)
                                                               c.Check10.Checked = Not Multi : c.Title2.Text = "فرع"
                                                               c.CmdSave.PerformClick()
                                                               c.Close()
                                                           End Sub)
        ' The owner's globals keep their values, so saving another user's row does not reload
        ' them.
        Assert.Equal(Multi, Users_Check(10))
        Assert.Equal("", Users_Title2)
        ' Rows are ordered by Number: the owner's Title2 stays empty and only the second row holds
        ' the new title.
        Assert.Equal(New String() {"", "فرع"}, Col("SELECT [Title2] FROM [Constants] Order By [Number]"))
        ' The second row started equal to the owner's switch, so the flipped value shows the save
        ' reached that row alone.
        Assert.Equal(New String() {Multi.ToString, (Not Multi).ToString}, Col("SELECT [Check10] FROM [Constants] Order By [Number]"))
    End Sub

    <Theory, InlineData(False), InlineData(True)>
    Public Sub C2_Users_NewPasswordDelete_MenusFollowRights(ByVal Sql As Boolean)
        Company(Sql)
        ' Reads the user list's items as text, in the order the form shows them.
        Dim Names = Function(c As FrmCN2) c.Users_List.Items.Cast(Of Object).Select(Function(x) x.ToString).ToArray
        Run(Of FrmCN2)(AddressOf Main.MenuC2.PerformClick, Sub(c)
                                                               AddUser(c, "ali", "111")
                                                               AddUser(c, "sara", "333")
                                                               Assert.Equal(New String() {"owner", "ali", "sara"}, Names(c))
                                                               c.Users_List.SelectedIndex = 1
                                                               ' A wrong old password keeps NewPass disabled.
                                                               ' Typing the right one enables it, so a password
                                                               ' changes only after the current one is entered.
                                                               c.OldPass.Text = "999"
                                                               Assert.False(c.NewPass.Enabled)
                                                               c.OldPass.Text = "111"
                                                               Assert.True(c.NewPass.Enabled)
                                                               c.NewPass.Text = "222"
                                                               c.CmdSave.PerformClick()
                                                               ' Deleting the logged-in owner is refused with a
                                                               ' message. Deleting the third user works.
                                                               c.Users_List.SelectedIndex = 0 : c.CmdDel.PerformClick() ' oneself: refused
                                                               c.Users_List.SelectedIndex = 2 : c.CmdDel.PerformClick()
                                                               Assert.Equal(New String() {"owner", "ali"}, Names(c))
                                                               ' The owner gives up reading the special abbreviations (147).
                                                               c.Users_List.SelectedIndex = 0
                                                               ' List index 12 is the owner's own right, and it is
                                                               ' saved for the user who is logged in.
                                                               c.List1.SelectedIndex = 12 : c.Check1.Checked = False
                                                               c.CmdSave.PerformClick()
                                                               c.Close()
                                                           End Sub)
        Assert.Contains("! لا تستطيع حذف هذا المستثمر", TestEnv.Boxes)
        ' The menus follow the owner's rights as soon as they are saved. The abbreviations menu
        ' goes off, while the currencies menu, whose right was kept, stays on.
        Assert.False(Main.MenuC5.Enabled)
        Assert.True(Main.MenuC4.Enabled)
        Dim U = Rows("SELECT * FROM [Users] Order By [Number]")
        Assert.Equal(2, U.Rows.Count)
        ' The second user's row shows the changed password 222, Code off, right 135 kept, and
        ' rights 138 and 139 off as AddUser set them.
        Assert.Equal("ali|222|False|True|False|False", String.Join("|", {"UserName", "PassWord", "Code", "135", "138", "139"}.Select(Function(n) U.Rows(1)(n).ToString)))
        Assert.False(CBool(U.Rows(0)("147")))
        ' Each user has his Constants row; the new one starts from the owner's switches.
        Dim K = Rows("SELECT * FROM [Constants] Order By [Number]")
        ' The deleted third user left no Constants row behind; only Numbers 1 and 2 remain.
        Assert.Equal(New String() {"1", "2"}, K.Rows.Cast(Of DataRow).Select(Function(r) r("Number").ToString).ToArray)
        ' All forty switches Check0 to Check39 are compared between the two rows.
        For i = 0 To 39
            Assert.Equal(K.Rows(0)("Check" & i), K.Rows(1)("Check" & i))
        Next
    End Sub

    ' A new investor logs in with his own password and rights: no owner menus, no currencies, no
    ' city deletes.
    <Fact>
    Public Sub C2_NewUser_LogsInWithHisRights()
        ' Access only. The user is added while the owner is logged in, and the test then logs in
        ' again through FrmOpen without creating anything.
        Company(False)
        Run(Of FrmCN2)(AddressOf Main.MenuC2.PerformClick, Sub(c)
                                                               AddUser(c, "ali", "111")
                                                               c.Close()
                                                           End Sub)
        Run(Of FrmOpen)(AddressOf Main.MenuF2.PerformClick, Sub(o) LogIn(o, "ali", "111"))
        ' The new user holds Number 2, after the owner.
        Assert.Equal(2, CInt(Users_Number))
        Assert.False(Main.MenuC2.Enabled)
        Assert.False(Main.MenuZ2.Enabled)
        Assert.False(Main.MenuC4.Enabled)
        ' The cities list itself stays reachable; only its delete right was taken away.
        Assert.True(Main.MenuC6.Enabled)
        Run(Of FrmCA6)(AddressOf Main.MenuC6.PerformClick, Sub(l)
                                                               ' At least one city is present in a new company.
                                                               Assert.True(l.DG.RowCount > 0)
                                                               Assert.True(l.P05.Enabled)
                                                               ' P05 (new) stays on and P03 (delete) goes off,
                                                               ' following right 138.
                                                               Assert.False(l.P03.Enabled)
                                                               l.Close()
                                                           End Sub)
    End Sub

    <Theory, InlineData(False), InlineData(True)>
    Public Sub C3_Currencies_NewEditDelete(ByVal Sql As Boolean)
        Company(Sql)
        ' Adds a row with P05 and commits the edit, then fills the last row. Column 1 is the name,
        ' 2 its first letter, 3 the fraction name, 4 the rate and 6 the value 100.
        Dim Add = Sub(l As FrmCA4, M As String, Rate As Double)
                      l.P05.PerformClick() : l.DG.EndEdit()
                      Dim r = l.DG.Rows(l.DG.RowCount - 1)
                      r.Cells(1).Value = M : r.Cells(2).Value = M.Substring(0, 1) : r.Cells(3).Value = "سنت" : r.Cells(4).Value = Rate : r.Cells(6).Value = 100
                  End Sub
        Run(Of FrmCA4)(AddressOf Main.MenuC4.PerformClick, Sub(l)
                                                               Add(l, "يورو", 1.1)
                                                               Add(l, "يورو", 3.75)
                                                               ' Two new rows share a name, so the whole save is
                                                               ' refused and ACC_Y still holds only its first
                                                               ' currency.
                                                               l.P04.PerformClick() ' the same name twice: nothing written
                                                               Assert.Equal(New String() {"دولار"}, Col("SELECT [Money] FROM [ACC_Y]"))
                                                               ' Row 2 is the second new row. After the rename both
                                                               ' new rows save, at rates 1.1 and 3.75.
                                                               l.DG.Rows(2).Cells(1).Value = "ريال"
                                                               l.P04.PerformClick()
                                                               ' The first currency is used by accounts and
                                                               ' settings, so its delete is refused. The unused one
                                                               ' is deleted.
                                                               Pick(l.DG, "دولار") : l.P03.PerformClick() ' named by accounts and settings
                                                               Pick(l.DG, "يورو") : l.P03.PerformClick()
                                                               Assert.Equal(New String() {"دولار", "ريال"}, Shown(l.DG))
                                                               ' Editing the rate of the renamed row and saving
                                                               ' updates it in place, from 3.75 to 3.8.
                                                               Pick(l.DG, "ريال") : l.DG.CurrentRow.Cells(4).Value = 3.8
                                                               l.P04.PerformClick()
                                                               l.Close()
                                                           End Sub)
        Assert.Contains("! إسم العملة موجود مسبقاً", TestEnv.Boxes)
        Assert.Contains("لا تستطيع حذف العملة لأنها مرتبطة بجداول أخرى", TestEnv.Boxes)
        ' Ordered by Number, only the original currency at rate 1 and the renamed one at 3.8
        ' remain.
        Assert.Equal(New String() {"دولار|1", "ريال|3.8"}, Col("SELECT [Money], [SolM] FROM [ACC_Y] Order By [Number]"))
    End Sub

    ' Rows the list refuses: no name, no rate, a used currency renamed. Nothing is written and the
    ' list stays open while a refused row waits.
    <Fact>
    Public Sub C3_Currencies_WrongRowsRefused()
        Company(False)
        Run(Of FrmCA4)(AddressOf Main.MenuC4.PerformClick, Sub(l)
                                                               ' A new row gets a rate but no name, so the save is
                                                               ' refused with the name message.
                                                               l.P05.PerformClick() : l.DG.EndEdit()
                                                               l.DG.Rows(1).Cells(4).Value = 2
                                                               l.P04.PerformClick()
                                                               ' The name is filled and the rate set to 0, and the
                                                               ' rate message refuses the save.
                                                               l.DG.Rows(1).Cells(1).Value = "ليرة" : l.DG.Rows(1).Cells(4).Value = 0
                                                               l.P04.PerformClick()
                                                               ' The unsaved row is deleted from the grid. Deleting
                                                               ' it raises none of the messages checked below.
                                                               Pick(l.DG, "ليرة") : l.P03.PerformClick()
                                                               ' The used currency is renamed. The Close attempt
                                                               ' that follows is refused with the rename message,
                                                               ' and the form stays open.
                                                               l.DG.Rows(0).Cells(1).Value = "دولار أمريكي"
                                                               l.Close()
                                                               Assert.True(l.Visible)
                                                               ' Rejecting the table's changes removes the waiting
                                                               ' row, and the second Close then goes through.
                                                               CType(l.DG.DataSource, DataTable).RejectChanges()
                                                               l.Close()
                                                           End Sub)
        ' Filtering on the currency and rate words leaves exactly three messages, in the order the
        ' steps raised them.
        Assert.Equal(New String() {"! أدخل إسم العملة أولاً", "! أدخل سعر التعادل أولاً", "لا تستطيع تغيير إسم العملة لأنها مرتبطة بجداول أخرى"}, TestEnv.Boxes.Where(Function(b) b.Contains("العملة") Or b.Contains("التعادل")).ToArray)
        Assert.Equal(New String() {"دولار"}, Col("SELECT [Money] FROM [ACC_Y]"))
    End Sub

    <Theory, InlineData(False), InlineData(True)>
    Public Sub C4_Abbreviations_CardsAndList(ByVal Sql As Boolean)
        Company(Sql)
        ' Abbreviations are added through FrmCN5 cards opened from the FrmCA5 list, where new,
        ' edit and delete are P05, P04 and P03.
        Run(Of FrmCA5)(AddressOf Main.MenuC5.PerformClick, Sub(l)
                                                               Run(Of FrmCN5)(AddressOf l.P05.PerformClick, Sub(c)
                                                                                                                c.Note.Text = "تم الاستلام نقداً" : c.CmdSave.PerformClick()
                                                                                                                c.CmdNew.PerformClick()
                                                                                                                c.Note.Text = "أجور شحن" : c.CmdSave.PerformClick()
                                                                                                                c.CmdNew.PerformClick()
                                                                                                                ' Saving an empty note is refused with a message,
                                                                                                                ' and the card stays ready for the next text.
                                                                                                                c.CmdSave.PerformClick() ' empty
                                                                                                                c.Note.Text = "رسوم جمركية" : c.CmdSave.PerformClick()
                                                                                                                c.Close()
                                                                                                            End Sub)
                                                               ' The grid lists the notes sorted by text, not in
                                                               ' the order they were entered.
                                                               Assert.Equal(New String() {"أجور شحن", "تم الاستلام نقداً", "رسوم جمركية"}, Shown(l.DG))
                                                               Pick(l.DG, "أجور شحن")
                                                               ' P04 opens the card on the picked row, and saving
                                                               ' it replaces the note in place.
                                                               Run(Of FrmCN5)(AddressOf l.P04.PerformClick, Sub(c)
                                                                                                                Assert.Equal("أجور شحن", c.Note.Text)
                                                                                                                c.Note.Text = "أجور شحن جوي" : c.CmdSave.PerformClick()
                                                                                                                c.Close()
                                                                                                            End Sub)
                                                               Pick(l.DG, "تم الاستلام نقداً") : l.P03.PerformClick()
                                                               Assert.Equal(New String() {"أجور شحن جوي", "رسوم جمركية"}, Shown(l.DG))
                                                               l.Close()
                                                           End Sub)
        Assert.Contains("! أدخل الاختصار الخاص أولاً", TestEnv.Boxes)
        Assert.Equal(New String() {"أجور شحن جوي", "رسوم جمركية"}, Col("SELECT [Note] FROM [ACC_X] Order By [Note]"))
        ' Every saved abbreviation records the user who was logged in.
        Assert.Equal(New String() {"owner"}, Col("SELECT DISTINCT [UserName] FROM [ACC_X]"))
    End Sub

    ' A city named by a consignment stays; the list shows what ACC_W holds after every delete.
    <Theory, InlineData(False), InlineData(True)>
    Public Sub C5_Cities_CardsEditDelete_UsedCityKept(ByVal Sql As Boolean)
        Company(Sql)
        ' Reads ACC_W's cities in sorted order, to compare with the grid after each change.
        Dim Table = Function() Col("SELECT [City] FROM [ACC_W] Order By [City]")
        Run(Of FrmCA6)(AddressOf Main.MenuC6.PerformClick, Sub(l)
                                                               Run(Of FrmCN6)(AddressOf l.P05.PerformClick, Sub(c)
                                                                                                                For Each City In {"بيروت", "دمشق", "القاهرة"}
                                                                                                                    ' The first card opens empty. Every later city needs
                                                                                                                    ' CmdNew, or its save would overwrite the card just
                                                                                                                    ' saved.
                                                                                                                    If City <> "بيروت" Then c.CmdNew.PerformClick()
                                                                                                                    c.City.Text = City : c.RCity.Text = City.Substring(0, 2) : c.Stage1.Text = "جمرك " & City
                                                                                                                    c.CmdSave.PerformClick()
                                                                                                                Next
                                                                                                                c.Close()
                                                                                                            End Sub)
                                                               ' The grid matches the table, including the city a
                                                               ' new company starts with.
                                                               Assert.Equal(Table(), Shown(l.DG))
                                                               Pick(l.DG, "دمشق")
                                                               Run(Of FrmCN6)(AddressOf l.P04.PerformClick, Sub(c)
                                                                                                                Assert.Equal("جمرك دمشق", c.Stage1.Text)
                                                                                                                ' The name of another existing city is refused. The
                                                                                                                ' card keeps its edits for the next save.
                                                                                                                c.City.Text = "بيروت" : c.CmdSave.PerformClick() ' taken
                                                                                                                c.City.Text = "دمشق الشام" : c.SolM.Text = ""
                                                                                                                ' Clearing SolM puts 1 back at once, so the field is
                                                                                                                ' never left empty.
                                                                                                                Assert.Equal("1", c.SolM.Text)
                                                                                                                c.SolM.Text = "2.5" : c.CmdSave.PerformClick()
                                                                                                                c.Close()
                                                                                                            End Sub)
                                                               ' After the card is saved, the list's current row
                                                               ' shows the new name.
                                                               Assert.Equal("دمشق الشام", l.DG.CurrentRow.Cells(1).Value)
                                                               ' A consignment row naming this city is written
                                                               ' straight to the database, so the city counts as
                                                               ' used.
                                                               Exec("INSERT INTO [Ship_A] ([Number], [City]) VALUES (1, 'القاهرة')")
                                                               ' With two rows picked, the unused city is deleted
                                                               ' and the used one is refused with the message.
                                                               Pick(l.DG, "القاهرة", "بيروت") : l.P03.PerformClick()
                                                               Assert.Equal(Table(), Shown(l.DG))
                                                               ' A second delete of the used city alone is refused
                                                               ' again; the check below counts both refusals.
                                                               Pick(l.DG, "القاهرة") : l.P03.PerformClick()
                                                               Assert.Equal(Table(), Shown(l.DG))
                                                               l.Close()
                                                           End Sub)
        Assert.Contains("المدينة الوجهة موجودة مسبقاً", TestEnv.Boxes)
        Assert.Equal(2, TestEnv.Boxes.Where(Function(b) b = "لا تستطيع حذف المدينة الوجهة لأنها مرتبطة بجداول أخرى").Count)
        ' The starting city is filtered out, so the result does not depend on it.
        Assert.Equal("القاهرة|دمشق الشام", String.Join("|", Table().Where(Function(x) x <> "دبي")))
        ' RCity keeps its first two letters from the old name, because the rename changed only
        ' City.
        Assert.Equal(New String() {"دم|2.5|جمرك دمشق|owner"}, Col("SELECT [RCity], [SolM], [Stage1], [UserName] FROM [ACC_W] Where [City] = 'دمشق الشام'"))
    End Sub

    ' A special balance named by an account (ACC_A.KindR) stays.
    <Theory, InlineData(False), InlineData(True)>
    Public Sub C6_SpecialBalances_CardsEditDelete_UsedKept(ByVal Sql As Boolean)
        Company(Sql)
        ' Special balances follow the same card-and-list pattern, with FrmCN7 cards kept in ACC_Z.
        Run(Of FrmCA7)(AddressOf Main.MenuC7.PerformClick, Sub(l)
                                                               Run(Of FrmCN7)(AddressOf l.P05.PerformClick, Sub(c)
                                                                                                                c.Ras.Text = "عملاء مميزون" : c.CmdSave.PerformClick()
                                                                                                                c.CmdNew.PerformClick()
                                                                                                                ' Saving an empty card is refused with a message.
                                                                                                                c.CmdSave.PerformClick() ' empty
                                                                                                                c.Ras.Text = "موردون" : c.CmdSave.PerformClick()
                                                                                                                c.CmdNew.PerformClick()
                                                                                                                c.Ras.Text = "وكلاء" : c.CmdSave.PerformClick()
                                                                                                                c.Close()
                                                                                                            End Sub)
                                                               Pick(l.DG, "موردون")
                                                               Run(Of FrmCN7)(AddressOf l.P04.PerformClick, Sub(c)
                                                                                                                c.Ras.Text = "موردون محليون" : c.CmdSave.PerformClick()
                                                                                                                c.Close()
                                                                                                            End Sub)
                                                               Assert.Equal(New String() {"عملاء مميزون", "موردون محليون", "وكلاء"}, Shown(l.DG))
                                                               ' Account 11 is pointed at this balance through
                                                               ' KindR, so its delete should be refused.
                                                               Exec("UPDATE [ACC_A] SET [KindR] = 'عملاء مميزون' Where [Code] = '11'")
                                                               Pick(l.DG, "عملاء مميزون") : l.P03.PerformClick()
                                                               Pick(l.DG, "موردون محليون") : l.P03.PerformClick()
                                                               ' The used balance stays and the unused one is gone.
                                                               Assert.Equal(New String() {"عملاء مميزون", "وكلاء"}, Shown(l.DG))
                                                               l.Close()
                                                           End Sub)
        Assert.Contains("! أدخل الرصيد الخاص أولاً", TestEnv.Boxes)
        Assert.Contains("لا تستطيع حذف الرصيد الخاص لأنه مرتبط بجداول أخرى", TestEnv.Boxes)
        Assert.Equal(New String() {"عملاء مميزون", "وكلاء"}, Col("SELECT [Ras] FROM [ACC_Z] Order By [Ras]"))
    End Sub

    ''' <summary>
    ''' Reads one /proc/&lt;pid&gt;/stat line split at spaces: field 0 is the pid, 1 the command in
    ''' brackets, 2 the state and 3 the parent pid.
    ''' </summary>
    Private Shared Function Stat(ByVal F As String) As String()
        Try
            Return File.ReadAllText(F).Split(" "c)
        Catch ex As IOException ' ended meanwhile
            ' Four empty fields fail every filter in Mine, so a process that has vanished is just
            ' skipped.
            Return {"", "", "", ""}
        End Try
    End Function

    ' Started from the program's folder (README: cd bin/Debug), the calculator stand-in beside
    ' Cargo.exe runs as a child process.
    <Fact>
    Public Sub Z1_Calculator_Started()
        Company(False)
        Dim Dir = Environment.CurrentDirectory
        ' The working directory is switched to the built program's folder and put back in Finally,
        ' so later tests see the old one.
        Environment.CurrentDirectory = TestEnv.BuiltData()
        ' Children of this process running xcalc ("pid (comm) state ppid ..." in /proc/<pid>/stat).
        Dim Me_ = Process.GetCurrentProcess.Id.ToString
        ' Only numbered /proc entries are processes, and index 6 of "/proc/<n>/stat" is the first
        ' character of n. A match must be xcalc, a child of this process and not a zombie.
        Dim Mine = Function() Directory.GetDirectories("/proc").Select(Function(d) Path.Combine(d, "stat")).Where(Function(f) Char.IsDigit(f(6))).Select(AddressOf Stat).Where(Function(x) x(1) = "(xcalc)" AndAlso x(3) = Me_ AndAlso x(2) <> "Z").Select(Function(x) CInt(x(0))).ToList
        Try
            Main.MenuZ1.PerformClick()
            ' Waits until exactly one such child is running after the menu click.
            Until(Function() Mine().Count = 1)
        Finally
            Environment.CurrentDirectory = Dir
            ' Every matching child is killed, so none outlives the test.
            For Each p In Mine() : Process.GetProcessById(p).Kill() : Next
        End Try
    End Sub

    ' Posted lines are replayed into the accounts and their parents; unposted ones are not. Keys
    ' are re-linked from the codes first. Cancel changes nothing.
    <Theory, InlineData(False), InlineData(True)>
    Public Sub Z2_RebuildBalances(ByVal Sql As Boolean)
        ' Vouchers are written straight into ACC_D and ACC_E with wrong keys and wrong stored
        ' balances, and Z2 must rebuild both.
        Company(Sql)
        ' Two posted vouchers (cash from the box 11 to 41; 31 against 21) and an unposted one, with
        ' stale keys.
        Dim D = "INSERT INTO [ACC_D] ([Number], [Date], [Code], [Maden], [Daen], [Money], [SolM], [NumCodeD], [CodeD], [SSend], [Abeer], [SP], [Audit], [Send]) VALUES "
        ' Voucher 1 is posted: its header puts 500 on the box, code 11 in CodeD, and its line
        ' credits 41 with 500 under a wrong key, 99.
        Exec(D & "(1, '2024-02-10', 1, 0, 500, 'دولار', 1, 0, '11', 'مرحل', 0, 0, 0, 1)")
        ' Voucher 2 is posted with no header code: 31 is debited and 21 credited with 120.
        Exec(D & "(2, '2024-03-05', 0, 120, 120, 'دولار', 1, 0, '', 'مرحل', 0, 0, 0, 1)")
        ' Voucher 3 is not posted (Send 0). Its 50 on 31 must stay out of the balances.
        Exec(D & "(3, '2024-04-01', 1, 50, 0, 'دولار', 1, 0, '11', '', 0, 0, 0, 0)")
        Dim E = "INSERT INTO [ACC_E] ([Number], [Num], [Money], [SolM], [NumCode], [Code], [Maden], [Daen], [Abeer]) VALUES "
        Exec(E & "(1, 1, 'دولار', 1, 99, '41', 0, 500, 0)")
        Exec(E & "(2, 1, 'دولار', 1, 6, '31', 120, 0, 0)")
        Exec(E & "(2, 2, 'دولار', 1, 4, '21', 0, 120, 0)")
        Exec(E & "(3, 1, 'دولار', 1, 6, '31', 50, 0, 0)")
        ' Every account gets bad totals first, so the result shows the rebuild cleared them
        ' instead of adding to them.
        Exec("UPDATE [ACC_A] SET [Maden] = 999, [Rased] = 7, [SRased] = 'x'")
        ' The owner's settings key is zeroed to show it is linked again from code 11.
        Exec("UPDATE [Constants] SET [NumCode1] = 0")
        Dim Bal = Function() Col("SELECT [Code], [Maden], [Daen], [Rased], [SRased] FROM [ACC_A] Order By [Code]")
        Dim Before = Bal()
        ' Cancel must leave every balance as it was.
        Run(Of FrmStr)(AddressOf Main.MenuZ2.PerformClick, Sub(f) f.CmdCancel.PerformClick())
        Assert.Equal(Before, Bal())
        Run(Of FrmStr)(AddressOf Main.MenuZ2.PerformClick, Sub(f) f.CmdOk.PerformClick())
        ' Worked result: 11 gets debit 500 against 41's credit 500, and 31's debit 120 matches
        ' 21's credit 120. Each parent (1 to 4) repeats its child, and 31 stays at 120 because the
        ' unposted 50 is left out.
        Assert.Equal(New String() {"1|500|0|500|مدين", "11|500|0|500|مدين", "2|0|120|120|دائن", "21|0|120|120|دائن", "3|120|0|120|مدين", "31|120|0|120|مدين", "4|0|500|500|دائن", "41|0|500|500|دائن"}, Bal())
        ' Keys are re-linked from codes on all vouchers, posted or not: '11' gives 2 and the empty
        ' code gives 0.
        Assert.Equal(New String() {"2", "0", "2"}, Col("SELECT [NumCodeD] FROM [ACC_D] Order By [Number]"))
        ' Line keys follow the codes: 41 gives 8 (replacing 99), 31 gives 6 and 21 gives 4.
        Assert.Equal(New String() {"8", "6", "4", "6"}, Col("SELECT [NumCode] FROM [ACC_E] Order By [Number], [Num]"))
        Assert.Equal(New String() {"2"}, Col("SELECT [NumCode1] FROM [Constants]"))
    End Sub

    ' The about box shows this machine's Computer ID; a wrong registration ID is refused and
    ' nothing is written to the registry.
    <Fact>
    Public Sub Z3_About_WrongRegistrationIdRefused()
        Company(False)
        ' The program's registry key under the current user; its Num value is read before and
        ' after the test.
        Dim Key = "HKEY_CURRENT_USER\Software\" & STitle
        Dim Before = My.Computer.Registry.GetValue(Key, "Num", Nothing)
        Run(Of FrmAbout)(AddressOf Main.MenuZ3.PerformClick, Sub(a)
                                                                 Assert.Matches("^Computer ID : \d+$", a.LabelVersion.Text)
                                                                 ' The Computer ID shown is exactly what MacAddress
                                                                 ' returns, and it holds only digits.
                                                                 Assert.Equal("Computer ID : " & MacAddress(), a.LabelVersion.Text)
                                                                 Assert.True(a.CmdReg.Visible)
                                                                 ' The registration prompt is a plain Form, so it is
                                                                 ' queued under the name "Form". The body fills its
                                                                 ' only TextBox and presses the button labelled OK.
                                                                 Run(Of Form)(AddressOf a.CmdReg.PerformClick, Sub(b)
                                                                                                                   b.Controls.OfType(Of TextBox).Single.Text = "123456789"
                                                                                                                   b.Controls.OfType(Of Button).First(Function(x) x.Text = "OK").PerformClick()
                                                                                                               End Sub)
                                                                 ' After the refusal the label still shows 0 and the
                                                                 ' register button stays visible.
                                                                 Assert.Equal("Registration ID : 0", a.LabelCopyright.Text)
                                                                 Assert.True(a.CmdReg.Visible)
                                                                 a.Close()
                                                             End Sub)
        Assert.Contains("Incorrect Registration ID !", TestEnv.Boxes)
        ' The Num value is unchanged, so a refused ID writes nothing to the registry.
        Assert.Equal(Before, My.Computer.Registry.GetValue(Key, "Num", Nothing))
    End Sub
End Class
