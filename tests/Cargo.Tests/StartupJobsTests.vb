Imports System.IO
Imports System.Reflection
Imports Mono.Data.Sqlite

' S1 start, S3 exit and the database files jobs F1-F4, through FrmMain's menus and the real
' dialogs. Company databases live in a fresh folder per test; the dialogs the code opens modally
' are answered from timers (OnForm), message boxes by TestEnv.
Public Class StartupJobsTests

    ' FrmMain as the program runs it, except that closing it does not End the test process: the
    ' close is recorded instead of raised to FrmMain's FormClosing handler.
    Private Class Main
        Inherits FrmMain
        ''' <summary>
        ''' Set in place of the base closing logic; the exit tests read it to tell whether an exit
        ''' request got past the confirmation question.
        ''' </summary>
        Public Closed As Boolean
        ''' <summary>
        ''' MyBase.OnFormClosing is not called, so no FormClosing subscriber runs, FrmMain's own
        ''' handler included, and the form stays open for the test's Using block to dispose.
        ''' </summary>
        Protected Overrides Sub OnFormClosing(ByVal e As FormClosingEventArgs)
            Closed = True
        End Sub
        ''' <summary>
        ''' Runs when each test's Using block ends. It stops both timers so no tick fires on a
        ''' disposed form, and it resets the connections and DataName, which outlive the form, so
        ''' the next test starts with no database open.
        ''' </summary>
        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            Timer1.Stop() : Timer2.Stop()
            GSQLConnection.Close() : AccessConnection.Close() : DataName = ""
            MyBase.Dispose(disposing)
        End Sub
    End Class

    ''' <summary>
    ''' The program's settings database beside the executable, holding the Files list and the
    ''' ConnectionToServer row; the tests open it as a SQLite file through Exec.
    ''' </summary>
    Private ReadOnly Mdb As String = Application.StartupPath & "/DataBase.Mdb"
    ''' <summary>
    ''' xUnit builds a new class instance for each test, so every test gets its own temporary
    ''' folder, such as sj3F2A9C1B.
    ''' </summary>
    Private ReadOnly Home As String = Path.Combine(Path.GetTempPath, "sj" & Uniq())

    Public Sub New()
        Directory.CreateDirectory(Home)
    End Sub

    ''' <summary>
    ''' The "N" format gives 32 hex digits without hyphens; the first 8, upper-cased, give names
    ''' like 3F2A9C1B that keep files and catalogs of different tests apart.
    ''' </summary>
    Private Shared Function Uniq() As String
        Return Guid.NewGuid.ToString("N").Substring(0, 8).ToUpper
    End Function

    ' Runs a statement on a database file directly and returns the first value.
    Private Function Exec(ByVal file As String, ByVal sql As String, ByVal ParamArray v() As Object) As Object
        ' The paths the helpers build carry a backslash before the file name, the form stored in
        ' Files; it is turned into "/" before being used as the data source.
        Using c As New SqliteConnection("Data Source=" & file.Replace("\", "/"))
            c.Open()
            Using cmd As New SqliteCommand(sql, c)
                ' Values bind by position as @p0, @p1 and so on, so the SQL text must use those
                ' names; two values bind @p0 and @p1.
                For i As Integer = 0 To v.Length - 1 : cmd.Parameters.AddWithValue("@p" & i, v(i)) : Next
                ' Gives the first column of the first row, or Nothing when there is none; for
                ' UPDATE and INSERT the result is simply ignored.
                Return cmd.ExecuteScalar()
            End Using
        End Using
    End Function

    ' A company database made from the shipped template, its owner (Users row 1) set, as its
    ' path is written in Files ("<folder>\<name>.DAT").
    Private Function NewAccess(ByVal user As String, ByVal pass As String) As String
        Dim name As String = "A" & Uniq()
        ' Each company database starts as a copy of the template, with all its tables and starter
        ' rows.
        File.Copy(Application.StartupPath & "/Data.dat", Path.Combine(Home, name & ".DAT"))
        ' With no WHERE clause every Users row changes; the template holds a single Users row, as
        ' the count checks in the registration test show.
        Exec(Home & "/" & name & ".DAT", "UPDATE Users SET UserName = @p0, PassWord = @p1", user, pass)
        ' The file was written through Path.Combine, but the returned path uses a backslash before
        ' the file name, the form the status bar and Files assertions compare against.
        Return Home & "\" & name & ".DAT"
    End Function

    ' A SQL Server catalog on the server (the template's tables and rows); returns its name.
    Private Function NewSql(ByVal user As String, ByVal pass As String) As String
        ' The "catalog" is a SQLite copy of the template named <cat>.MDF in the test folder.
        Dim cat As String = "S" & Uniq(), f As String = Path.Combine(Home, cat & ".MDF")
        File.Copy(Application.StartupPath & "/Data.dat", f)
        Exec(f, "UPDATE Users SET UserName = @p0, PassWord = @p1", user, pass)
        ' Registering the name with DataEngine.Engine is what lets the server list and the SQL
        ' Server opens in these tests find it by catalog name.
        DataEngine.Engine.Register(cat, f)
        Return cat
    End Function

    ''' <summary>
    ''' Adds one Files row. def sets Type to 1, the entry opened at start, and sql sets SType to 1,
    ''' a SQL Server entry. Register("Main Co", db, True, False) stores Type 1 and SType 0.
    ''' </summary>
    Private Sub Register(ByVal name As String, ByVal file As String, ByVal def As Boolean, ByVal sql As Boolean)
        Exec(Mdb, "INSERT INTO Files (DataName, FileName, Type, SType) VALUES (@p0, @p1, @p2, @p3)", name, file, If(def, 1, 0), If(sql, 1, 0))
    End Sub

    ''' <summary>
    ''' A recursive CTE counts x from 1 to n and inserts one ACC_D row per value, so n = 3 gives
    ''' NumB 1, 2 and 3, each with Maden 1. The tests use 100 as a size that opens and 101 as one
    ''' refused without a USB key.
    ''' </summary>
    Private Sub AccD(ByVal file As String, ByVal n As Integer)
        Exec(file, "WITH RECURSIVE c(x) AS (SELECT 1 UNION ALL SELECT x + 1 FROM c WHERE x < @p0) INSERT INTO ACC_D (NumB, Maden) SELECT x, 1 FROM c", n)
    End Sub

    ' Today's automatic backup of a company database file.
    Private Function Bak(ByVal db As String) As String
        ' The folder must exist: File.Delete on a path whose directory is missing throws, and the
        ' exit test deletes this file first.
        Directory.CreateDirectory(Application.StartupPath & "/BackUp")
        ' Path.GetFileNameWithoutExtension does not treat "\" as a separator on every platform,
        ' hence the Replace. For ...\A1B2C3D4.DAT the result is BackUp/A1B2C3D4_ followed by day,
        ' month and four-digit year, then .BAK.
        Return Application.StartupPath & "/BackUp/" & Path.GetFileNameWithoutExtension(db.Replace("\", "/")) & "_" & Format(Now, "ddMMyyyy") & ".BAK"
    End Function

    ' Once a visible form of type T (matching, if given) is open, runs Act on it.
    Private Sub OnForm(Of T As Form)(ByVal Act As Action(Of T), Optional ByVal Match As Func(Of T, Boolean) = Nothing)
        ' A WinForms timer ticks on the UI thread, even inside a modal dialog's message loop; that
        ' is how dialogs the code opens with ShowDialog get answered.
        Dim tm As New Timer With {.Interval = 100}
        AddHandler tm.Tick, Sub()
                                ' Only visible forms count. Match narrows the choice further, for
                                ' example to the exact type Form.
                                Dim f As T = Application.OpenForms.OfType(Of T).FirstOrDefault(Function(x) x.Visible AndAlso (Match Is Nothing OrElse Match(x)))
                                If f Is Nothing Then Return
                                ' Disposed before Act runs, so the action fires once even if Act
                                ' itself opens another modal loop that keeps pumping ticks.
                                tm.Dispose()
                                Act(f)
                            End Sub
        ' Must be armed before the code that opens the dialog runs. It polls every 100 ms with no
        ' limit, so a handler whose form never appears stays armed for a later one.
        tm.Start()
    End Sub

    Private Sub Login(ByVal pass As String)
        OnForm(Of FrmPass)(Sub(p)
                               p.PassWord.Text = pass
                               p.OK_Button.PerformClick()
                           End Sub)
    End Sub

    ' The program's start: the main window shown, and its first clock tick (the default open) run.
    Private Function Start() As Main
        ' A Main, not a FrmMain, so an accepted exit does not end the test process.
        Dim f As New Main, ticked As Boolean
        ' The first Timer1 tick marks the point where start-up has run; the wait below ends there.
        AddHandler f.Timer1.Tick, Sub() ticked = True
        f.Show()
        ' At most ten seconds. DoEvents keeps messages flowing so Timer1 and any OnForm timers
        ' fire, and the nested dialogs they answer run inside this loop.
        Dim t As Date = Date.Now.AddSeconds(10)
        Do Until ticked OrElse Date.Now > t
            Application.DoEvents() : Threading.Thread.Sleep(10)
        Loop
        ' Returned even after a timeout, so the assertions report the state actually reached.
        Return f
    End Function

    Private Sub Handler(ByVal f As Form, ByVal name As String, ByVal sender As Object)
        ' Calls a private handler by name with (sender, EventArgs.Empty), for events such as a
        ' grid double-click that have no PerformClick. A wrong name makes GetMethod return Nothing
        ' and Invoke throw.
        f.GetType.GetMethod(name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(f, {sender, EventArgs.Empty})
    End Sub

    <Fact>
    Public Sub S1_Start_OpensDefaultDatabase_LogsIn_BacksUp_ShowsDueReminders()
        TestEnv.Fresh()
        Dim db As String = NewAccess("owner", "pw")
        ' Check2 = 1 on this database is what precedes today's backup file being checked below.
        Exec(db, "UPDATE Constants SET Check2 = 1")
        ' Exactly 100 ACC_D rows; one more is refused without a USB key in the next test.
        AccD(db, 100)
        ' Three reminders: one 3 days ahead with alert 7 should show, "Far" has alert 0, and "Next
        ' year" lies beyond its 7-day alert, so only the first appears.
        Exec(db, "INSERT INTO Panel ([Desc], [Type], [Alert], [SAlert], [Date]) VALUES ('Renew licence', 'Office', 7, 'قبل', @p0), ('Far', 'X', 0, '', @p0), ('Next year', 'X', 7, 'قبل', @p1)", Format(Now.AddDays(3), "yyyy-MM-dd 00:00:00"), Format(Now.AddYears(1), "yyyy-MM-dd 00:00:00"))
        ' A non-default entry listed first, so the start must pick the row with Type 1 and not
        ' simply the first row.
        Register("Other", NewAccess("x", "x"), False, False)
        Register("Main Co", db, True, False)
        ' A wrong password is refused and the user tries again.
        OnForm(Of FrmPass)(Sub(p)
                               ' The same dialog is used twice, so a wrong password must leave
                               ' FrmPass open for the second try.
                               p.PassWord.Text = "bad" : p.OK_Button.PerformClick()
                               p.PassWord.Text = "pw" : p.OK_Button.PerformClick()
                           End Sub)
        Using f As Main = Start()
            Assert.Contains(TestEnv.Boxes, Function(b) b.Contains("غير صحيحة"))
            ' Access entries show "Database Access - " followed by the path exactly as stored in
            ' Files.
            Assert.Equal("Database Access - " & db, f.SP1.Text)
            Assert.Equal("Main Co", f.SP7.Text)
            Assert.Contains("< owner >", f.Text)
            Assert.True(f.MenuA1.Enabled AndAlso f.MenuF1.Enabled AndAlso f.ToolS2.Enabled)
            Assert.True(File.Exists(Bak(db)))
            Assert.Contains("Renew licence", f.Label1.Text)
            ' Three days remain because the reminder was dated 3 days ahead.
            Assert.Contains(" متبقي 3 يوم", f.Label1.Text)
            Assert.DoesNotContain("Far", f.Label1.Text)
            Assert.DoesNotContain("Next year", f.Label1.Text)
        End Using
    End Sub

    <Fact>
    Public Sub S1_Start_RefusesOverTrialOrForeignDatabase_AndCancelledLogin()
        TestEnv.Fresh()
        ' asked records whether FrmPass was ever shown.
        Dim db As String = NewAccess("u", "p"), asked As Boolean
        ' 101 rows, one past the size opened in the start test.
        AccD(db, 101)
        Register("Big", db, True, False)
        OnForm(Of FrmPass)(Sub(p)
                               asked = True
                               p.Cancel_Button.PerformClick()
                           End Sub)
        ' 101 rows of ACC_D and no USB key: no login, nothing opened.
        Using f As Main = Start()
            ' The refusal comes before any login is asked.
            Assert.False(asked)
            Assert.Equal("", DataName)
            Assert.Equal("Ready", f.SP1.Text)
        End Using
        ' A database without this program's Constants row.
        Exec(db, "DELETE FROM ACC_D")
        ' A Constants.UserName other than STitle makes the start reject the file as not this
        ' program's.
        Exec(db, "UPDATE Constants SET UserName = 'x'")
        Using f As Main = Start()
            Assert.Contains(TestEnv.Boxes, Function(b) b.Contains("غير متوافقة"))
            Assert.False(asked)
        End Using
        ' Login cancelled: the database is closed again and the menus stay locked.
        Exec(db, "UPDATE Constants SET UserName = @p0", STitle)
        ' The FrmPass handler armed above is still polling, because neither earlier start showed
        ' the dialog; it answers this start with Cancel.
        Using f As Main = Start()
            Assert.True(asked)
            Assert.Equal("", DataName)
            Assert.Equal(ConnectionState.Closed, AccessConnection.State)
            Assert.False(f.MenuA1.Enabled)
            Assert.Equal("Ready", f.SP1.Text)
        End Using
    End Sub

    <Fact>
    Public Sub S3_Exit_AsksFirst_BacksUpOpenDatabase_AndCloses()
        TestEnv.Fresh()
        Dim db As String = NewAccess("u", "p")
        Exec(db, "UPDATE Constants SET Check2 = 1")
        Register("Co", db, True, False)
        Login("p")
        Using f As Main = Start()
            ' Removes the backup the start may have made, so the exit's backup is what gets
            ' measured.
            File.Delete(Bak(db))
            ' The confirmation is answered No: the form stays open and no backup is written.
            TestEnv.AnswerWith(DialogResult.No)
            f.MenuExit.PerformClick()
            Assert.False(f.Closed)
            Assert.False(File.Exists(Bak(db)))
            TestEnv.AnswerWith(DialogResult.Yes)
            ' The toolbar exit takes the same path as the menu exit; answered Yes, it backs up and
            ' closes.
            f.ToolExit.PerformClick()
            Assert.True(f.Closed)
            Assert.True(File.Exists(Bak(db)))
        End Using
        ' One confirmation box for each exit attempt.
        Assert.Equal(2, TestEnv.Boxes.Where(Function(b) b.Contains("الخروج")).Count)
    End Sub

    <Fact>
    Public Sub F1_NewAccessDatabase_FromTemplate_WithOwner_IsListed()
        TestEnv.Fresh()
        ' Every message box during creation is answered Yes.
        TestEnv.AnswerWith(DialogResult.Yes)
        ' okEarly starts True, so a handler that never ran fails the check below.
        Dim okEarly As Boolean = True, rows As Integer
        OnForm(Of FrmOpen)(Sub(o)
                               ' CmdNew opens FrmNew modally; the FrmNew handler fills and
                               ' confirms it, and after the call returns rows counts the refreshed
                               ' list.
                               o.CmdNew.PerformClick()
                               rows = o.DG.RowCount
                               o.CmdCancel.PerformClick()
                           End Sub)
        OnForm(Of FrmNew)(Sub(n)
                              n.Folder.Text = Home & "\"
                              n.SName.Text = "First Co"
                              ' OK stays disabled while the file name and owner are still empty.
                              okEarly = n.OK_Button.Enabled
                              n.SFile.Text = "FIRST" : n.UserName.Text = "admin" : n.Pass.Text = "123"
                              n.OK_Button.PerformClick()
                          End Sub)
        Using f As Main = Start()
            f.MenuF2.PerformClick()
        End Using
        Assert.False(okEarly)
        Assert.Equal(1, rows)
        ' The owner row gets Code 1.
        Assert.Equal("admin|123|1", Exec(Home & "/FIRST.DAT", "SELECT UserName || '|' || PassWord || '|' || Code FROM Users WHERE Number = 1"))
        ' Type and SType concatenate to "00": not default, Access.
        Assert.Equal("First Co|" & Home & "\FIRST.DAT|00", Exec(Mdb, "SELECT DataName || '|' || FileName || '|' || Type || SType FROM Files"))
    End Sub

    <Fact>
    Public Sub F1_NewSqlDatabase_TablesStarterRowsAndOwner()
        TestEnv.Fresh()
        TestEnv.AnswerWith(DialogResult.Yes)
        ' SType 1 in ConnectionToServer switches the program to SQL Server databases.
        Exec(Mdb, "UPDATE ConnectionToServer SET SType = 1")
        Dim cat As String = "N" & Uniq()
        OnForm(Of FrmOpen)(Sub(o)
                               o.CmdNew.PerformClick()
                               o.CmdCancel.PerformClick()
                           End Sub)
        OnForm(Of FrmNew)(Sub(n)
                              n.Folder.Text = Home & "\"
                              n.SName.Text = "Sql Co" : n.SFile.Text = cat : n.UserName.Text = "boss" : n.Pass.Text = "x"
                              n.OK_Button.PerformClick()
                          End Sub)
        Using f As Main = Start()
            f.MenuF2.PerformClick()
        End Using
        Dim m As String = Home & "/" & cat & ".MDF", t As String = Application.StartupPath & "/Data.dat"
        ' Table and view counts must match the template's.
        For Each q As String In {"SELECT count(*) FROM ACC_A", "SELECT count(*) FROM ACC_Y", "SELECT count(*) FROM List", "SELECT count(*) FROM sqlite_master WHERE type = 'view'"}
            Assert.Equal(Exec(t, q), Exec(m, q))
        Next
        ' STitle in Constants is the value the start checks for compatibility.
        Assert.Equal(STitle, Exec(m, "SELECT UserName FROM Constants WHERE Number = 1"))
        ' The owner row: his login, and the owner flag and rights like the template's owner.
        Assert.Equal("boss|x|1|1|1", Exec(m, "SELECT UserName || '|' || PassWord || '|' || Code || '|' || [1] || '|' || [169] FROM Users WHERE Number = 1"))
        ' For SQL Server entries FileName is the bare catalog name, and the flags read "01".
        Assert.Equal("Sql Co|" & cat & "|01", Exec(Mdb, "SELECT DataName || '|' || FileName || '|' || Type || SType FROM Files"))
    End Sub

    ' An existing .DAT, a catalog picked from the server's list, and an .MDF left in the folder are
    ' registered as they are: nothing is rebuilt or overwritten.
    <Fact>
    Public Sub F1_ExistingDatabases_AreRegistered_NotRebuilt()
        TestEnv.Fresh()
        TestEnv.AnswerWith(DialogResult.Yes)
        ' FrmNew is shown directly here, not through the start and FrmOpen, so GetConnection is
        ' called first, and again after SType changes.
        GetConnection()
        ' SFile takes the file name without extension, so FrmNew finds the existing .DAT in the
        ' folder.
        Dim db As String = NewAccess("keep", "k"), name As String = Path.GetFileNameWithoutExtension(db.Replace("\", "/"))
        Dim n As New FrmNew
        n.Show()
        n.Folder.Text = Home & "\" : n.SName.Text = "Old" : n.SFile.Text = name : n.UserName.Text = "new" : n.Pass.Text = "n"
        n.OK_Button.PerformClick()
        ' The owner stays "keep" although a new user and password were entered.
        Assert.Equal("keep", Exec(db, "SELECT UserName FROM Users WHERE Number = 1"))
        Exec(Mdb, "UPDATE ConnectionToServer SET SType = 1")
        GetConnection()
        Dim cat As String = NewSql("sq", "s"), att As String = "T" & Uniq()
        ' A plain copy not registered with the engine; FrmNew attaches it, and the check below
        ' finds it in Engine.Catalogs.
        File.Copy(Application.StartupPath & "/Data.dat", Path.Combine(Home, att & ".MDF"))
        OnForm(Of FrmLServer)(Sub(l)
                                  l.List1.SelectedItem = cat
                                  l.OK_Button.PerformClick()
                              End Sub)
        n = New FrmNew
        n.Show()
        n.Folder.Text = Home & "\" : n.SName.Text = "Listed"
        ' CmdEdit1 opens the server list, and the FrmLServer handler above picks cat.
        n.CmdEdit1.PerformClick()
        n.OK_Button.PerformClick()
        n = New FrmNew
        n.Show()
        n.Folder.Text = Home & "\" : n.SName.Text = "Attached" : n.SFile.Text = att
        n.OK_Button.PerformClick()
        For Each c As String In {cat, att}
            ' One Users row and one Constants row, as in the template, show that nothing was added
            ' or rebuilt.
            Assert.Equal(1L, Exec(Path.Combine(Home, c & ".MDF"), "SELECT count(*) FROM Users"))
            Assert.Equal(1L, Exec(Path.Combine(Home, c & ".MDF"), "SELECT count(*) FROM Constants"))
        Next
        Assert.Contains(att, DataEngine.Engine.Catalogs)
        Assert.Equal("Old|" & db & "|0;Listed|" & cat & "|1;Attached|" & att & "|1", Exec(Mdb, "SELECT group_concat(DataName || '|' || FileName || '|' || SType, ';') FROM Files"))
    End Sub

    <Fact>
    Public Sub F2_OpensChosenSqlDatabase_AfterLogin()
        TestEnv.Fresh()
        Exec(Mdb, "UPDATE ConnectionToServer SET SType = 1")
        Dim c1 As String = NewSql("a", "a"), c2 As String = NewSql("sqluser", "pw")
        Register("One", c1, False, True)
        Register("Two", c2, False, True)
        OnForm(Of FrmOpen)(Sub(o)
                               ' The indexer takes (column, row): column 1 of row 1 is the second
                               ' entry, "Two".
                               o.DG.CurrentCell = o.DG(1, 1)
                               o.CmdOk.PerformClick()
                           End Sub)
        ' The password of c2's owner.
        Login("pw")
        Using f As Main = Start()
            f.MenuF2.PerformClick()
            ' SQL Server entries show "SQL Server 2008 - " followed by the catalog.
            Assert.Equal("SQL Server 2008 - " & c2, f.SP1.Text)
            Assert.Equal("Two", f.SP7.Text)
            Assert.Contains("< sqluser >", f.Text)
            Assert.True(f.MenuA1.Enabled)
        End Using
    End Sub

    <Fact>
    Public Sub F2_List_RenameDefaultLicenceDelete_EngineSwitchRepoint()
        TestEnv.Fresh()
        GetConnection()
        Users_CheckL(0) = True ' an owner has logged in before: New and Delete are on
        Dim a As String = NewAccess("u", "p"), b As String = NewAccess("u", "p")
        ' Beta goes over the size allowed without a USB key.
        AccD(b, 101)
        Register("Alpha", a, False, False)
        Register("Beta", b, False, False)
        Dim c1 As String = NewSql("u", "p"), c2 As String = NewSql("u", "p")
        ' Only c1 is listed; c2 is the target of the later re-point.
        Register("Gamma", c1, False, True)
        Dim o As New FrmOpen
        o.Show()
        ' Double-click on the name renames (InputBox), on "افتراضي" toggles the default.
        OnForm(Of Form)(Sub(x)
                            ' The match requires the exact type Form, which skips FrmOpen and
                            ' other derived forms.
                            x.Controls.OfType(Of TextBox).First.Text = "Alpha 2"
                            x.Controls.OfType(Of Button).First(Function(k) k.Text = "OK").PerformClick()
                            End Sub, Function(x) x.GetType Is GetType(Form))
                            ' Column 1 of row 0 is Alpha's name cell.
                            o.DG.CurrentCell = o.DG(1, 0)
                            Handler(o, "DG_DoubleClick", o.DG)
                            ' Column 3 of row 1 is Beta's default cell, so Beta's Type goes from 0
                            ' to 1.
                            o.DG.CurrentCell = o.DG(3, 1)
                            Handler(o, "DG_DoubleClick", o.DG)
                            Assert.Equal("Alpha 2|0;Beta|1", Exec(Mdb, "SELECT group_concat(DataName || '|' || Type, ';') FROM Files WHERE SType = 0"))
                            ' Over the trial limit without a USB key: refused, the list stays open.
                            o.CmdOk.PerformClick()
                            Assert.Contains(TestEnv.Boxes, Function(x) x.Contains("دارة الحماية"))
                            Assert.Equal("", DataName)
                            Assert.True(o.Visible)
                            ' Delete asks first and removes only the list entry.
                            o.DG.CurrentCell = o.DG(1, 0)
                            TestEnv.AnswerWith(DialogResult.No)
                            o.CmdDel.PerformClick()
                            TestEnv.AnswerWith(DialogResult.Yes)
                            o.CmdDel.PerformClick()
                            Assert.Equal("Beta", Exec(Mdb, "SELECT group_concat(DataName) FROM Files WHERE SType = 0"))
                            Assert.True(File.Exists(a.Replace("\", "/")))
                            ' The engine switch is saved and lists the SQL Server entries, which browse re-points.
                            o.Option1.Checked = True
                            Assert.True(Exec(Mdb, "SELECT SType FROM ConnectionToServer"))
                            ' After the switch the grid shows only the one SQL Server entry,
                            ' Gamma.
                            Assert.Equal(1, o.DG.RowCount)
                            Assert.True(o.CmdServer.Visible)
                            OnForm(Of FrmLServer)(Sub(l)
                            l.List1.SelectedItem = c2
                            l.OK_Button.PerformClick()
                        End Sub)
        o.CmdEdit.PerformClick()
        ' Gamma's FileName now names c2.
        Assert.Equal(c2, Exec(Mdb, "SELECT FileName FROM Files WHERE SType = 1"))
        o.CmdCancel.PerformClick()
        Assert.Equal("", DataName)
    End Sub

    <Fact>
    Public Sub F3_ServerSettings_SavedAfterTest_CancelKeepsThem()
        TestEnv.Fresh()
        Exec(Mdb, "UPDATE ConnectionToServer SET SType = 1")
        GetConnection()
        Dim o As New FrmOpen, row As String = "SELECT OnLocalComputer || '|' || OnComputerServer || '|' || ServerIPAddress || '|' || ServerName FROM ConnectionToServer"
        o.Show()
        OnForm(Of FrmServer)(Sub(s)
                                 s.RdoServerComputer.Checked = True : s.RdoServerIPAddress.Checked = True
                                 s.TxtServerIPAddess.Text = "127.0.0.1"
                                 s.OK_Button.PerformClick()
                             End Sub)
        o.CmdServer.PerformClick()
        ' Server on another computer by IP address: the name field stays empty.
        Assert.Equal("0|1|127.0.0.1|", Exec(Mdb, row))
        ' The connection string targets the SQLExpress instance at that address.
        Assert.StartsWith("Data Source=127.0.0.1\SQLExpress;", SrvrConnectionString)
        OnForm(Of FrmServer)(Sub(s)
                                 s.RdoServerName.Checked = True : s.TxtServerName.Text = "HOSTB"
                                 s.Cancel_Button.PerformClick()
                             End Sub)
        o.CmdServer.PerformClick()
        ' Cancel leaves the saved row as it was.
        Assert.Equal("0|1|127.0.0.1|", Exec(Mdb, row))
        OnForm(Of FrmServer)(Sub(s)
                                 s.RdoLocalComputer.Checked = True
                                 s.OK_Button.PerformClick()
                             End Sub)
        o.CmdServer.PerformClick()
        ' The local choice clears both the address and the name.
        Assert.Equal("1|0||", Exec(Mdb, row))
        Assert.True(LocalComputer)
        o.Close()
    End Sub

    <Fact>
    Public Sub F4_Close_ClosesConnection_LocksMenus()
        TestEnv.Fresh()
        ' A default entry, so the start opens it and Login answers its password dialog.
        Register("Co", NewAccess("u", "p"), True, False)
        Login("p")
        Using f As Main = Start()
            Assert.True(f.MenuA1.Enabled)
            ' MenuF3 closes the open database.
            f.MenuF3.PerformClick()
            Assert.False(f.MenuA1.Enabled)
            Assert.Equal("Ready", f.SP1.Text)
            Assert.Equal("", DataName)
            Assert.Equal(ConnectionState.Closed, AccessConnection.State)
        End Using
    End Sub
End Class
