Imports System.IO
Imports System.Reflection
Imports Mono.Data.Sqlite

' F5-F9: repair and compact, backup and restore, copy to an Access file, export and import of
' consignments, year-end roll-over. Each test makes its company databases as the program does
' (File › Open › إنشاء, then open and log in), fills them with a few consignments, customers and
' vouchers, runs the job from FrmMain's menu and reads the files it wrote.
Public Class FileJobsTests
    Implements IDisposable

    ' Three consignments (E-01 packed, with a freight voucher), two customers, two cities, two
    ' posted vouchers, two goods. Balances as the vouchers posted them.
    Private Const Seed As String =
        "INSERT INTO ACC_W (City,RCity,Money,RMoney,SolM,UserName,LastDate) SELECT 'دبي','DXB','دولار','$',1,'admin','2026-01-01 00:00:00' WHERE NOT EXISTS (SELECT 1 FROM ACC_W WHERE City='دبي');" &
        "INSERT INTO ACC_W (City,RCity,Money,RMoney,SolM,UserName,LastDate) VALUES ('بيروت','BEY','دولار','$',1,'admin','2026-01-05 00:00:00');" &
        "INSERT INTO ACC_B (Code,NameA,NameE,Mos,SNoName,NoName,UserName,LastDate) VALUES ('1','سامر خليل','Samer',1,'رئيسي',0,'admin','2026-01-05 00:00:00'),('2','ليلى حسن','Laila',1,'رئيسي',0,'admin','2026-01-05 00:00:00');" &
        "INSERT INTO Ship_A (NumRec,Date,City,NumErs,FNameA,TNameA,Money,SolM,NumTard,KgAll,NumCode1,Code1,Name1,NumCode2,Code2,Name2,UserName,LastDate) VALUES " &
        "(1,'2026-01-10 00:00:00','دبي','E-01','سامر خليل','ليلى حسن','دولار',1,3,120.5,2,'11','الصندوق',8,'41','الإرساليات','admin','2026-01-10 00:00:00')," &
        "(2,'2026-01-11 00:00:00','بيروت','E-02','ليلى حسن','سامر خليل','دولار',1,2,40,2,'11','الصندوق',8,'41','الإرساليات','admin','2026-01-11 00:00:00')," &
        "(3,'2026-01-12 00:00:00','دبي','E-03','سامر خليل','ليلى حسن','دولار',1,1,10,2,'11','الصندوق',8,'41','الإرساليات','admin','2026-01-12 00:00:00');" &
        "INSERT INTO Ship_B (Number,NumP,Code,DescA,NumTrd,Num,SolOne,SolAll,KgAll) VALUES (1,1,1,'ملابس',2,20,5,100,80),(1,2,1,'أحذية',1,10,20,200,40.5),(2,1,1,'كتب',2,30,5,150,40);" &
        "INSERT INTO ACC_D (Date,NumB,NumRec,NumInv,Code,NoInv,Maden,Daen,Betwen,Money,RMoney,SolM,Send,SSend,UserName,LastDate) VALUES " &
        "('2026-01-10 00:00:00',1,'1',1,3,'بيان تعبئة',300,300,0,'دولار','$',1,1,'مرحل','admin','2026-01-10 00:00:00'),('2026-01-10 00:00:00',1,'2',0,1,'سند قيد',50,50,0,'دولار','$',1,1,'مرحل','admin','2026-01-10 00:00:00');" &
        "INSERT INTO ACC_E (Number,Num,Money,RMoney,SolM,NumCode,Code,Name,Maden,Daen,Note,Date) VALUES (1,1,'دولار','$',1,2,'11','الصندوق',300,0,'شحن','2026-01-10 00:00:00')," &
        "(1,2,'دولار','$',1,8,'41','الإرساليات',0,300,'شحن','2026-01-10 00:00:00'),(2,1,'دولار','$',1,2,'11','الصندوق',50,0,'حوالة','2026-01-10 00:00:00'),(2,2,'دولار','$',1,4,'21','الحوالات',0,50,'حوالة','2026-01-10 00:00:00');" &
        "INSERT INTO Ship_E (NumB,NumRec,NumInv,Num_G,Code,Date,City,NumErs,FCode,FNameA,TCode,TNameA,OCode,Money1,SolM1,NumTard,FromTard,ToTard,KgAll,NumCode1,Code1,Name1,NumCode2,Code2,Name2,UserName,LastDate) VALUES " &
        "(1,'1',1,1,1,'2026-01-10 00:00:00','دبي','E-01','1','سامر خليل','2','ليلى حسن','','دولار',1,3,1,3,120.5,2,'11','الصندوق',8,'41','الإرساليات','admin','2026-01-10 00:00:00');" &
        "INSERT INTO Ship_F (Number,NumP,NumInv,NumErs,NumTrd,FrmTrd,ToTrd,DescA,Num,KgOne,KgAll,First,SolOne,SolAll) VALUES (1,1,1,'E-01',2,1,2,'ملابس',20,4,80,1,5,100),(1,2,1,'E-01',1,3,3,'أحذية',10,4.05,40.5,1,20,200);" &
        "INSERT INTO Items1 (Code,Desc,DescE,Price) VALUES ('I1','ملابس','Clothes',5),('I2','أحذية','Shoes',20);" &
        "INSERT INTO Items2 (Number,Num,Code,Item,Price,Type) VALUES (1,1,'I1a','قمصان',4,'قطعة'),(1,2,'I1b','سراويل',6,'قطعة');" &
        "INSERT INTO Items3 (Number,Num,City,Price,Type) VALUES (1,1,'دبي',3,'كغ');" &
        "UPDATE ACC_A SET Maden=350, Daen=0, Rased=350 WHERE Code IN ('1','11'); UPDATE ACC_A SET Maden=0, Daen=50, Rased=50 WHERE Code IN ('2','21');" &
        "UPDATE ACC_A SET Maden=0, Daen=300, Rased=300 WHERE Code IN ('4','41');"

    Private Shared Seq As Integer
    Private ReadOnly Main As FrmMain
    ' What to do with each dialog the job opens, by class name, and the files to answer the
    ' program's file dialogs with, in order.
    Private ReadOnly Handlers As New Dictionary(Of String, Action(Of Form))
    Private ReadOnly Files As New Queue(Of String)
    Private ReadOnly Active As New HashSet(Of Form), Closed As New List(Of Form)
    Private ReadOnly Deadline As Date = Date.Now.AddMinutes(3)
    Private WithEvents Tick As New Timer With {.Interval = 100}

    Public Sub New()
        TestEnv.Fresh()
        TestEnv.AnswerWith(DialogResult.Yes)
        Directory.CreateDirectory(Path.Combine(Application.StartupPath, "Data"))
        Directory.CreateDirectory(Path.Combine(Application.StartupPath, "BackUp"))
        Main = Cargo.My.MyProject.Forms.FrmMain
        Main.Show()
        ' FrmMain's first Timer1 tick opens the default database and logs in (S1); it must be
        ' over before a job runs, or it opens the job's database a second time.
        Dim First As FieldInfo = GetType(FrmMain).GetField("Def_Open", BindingFlags.NonPublic Or BindingFlags.Instance)
        Do While CBool(First.GetValue(Main)) And Date.Now < Deadline
            TestEnv.Pump(100)
        Loop
        Tick.Start()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        Tick.Dispose()
        Main.Hide()
    End Sub

    Private Sub Tick_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles Tick.Tick
        ' A closed dialog the program made with New is disposed here: Mono's finalizer of an
        ' undisposed modal form aborts the process.
        For Each O As Form In Closed.ToList
            Closed.Remove(O)
            If Not IsDefault(O) Then O.Dispose()
        Next
        For Each D As FileDialog In {Main.SaveFileDialog1, Main.OpenFileDialog1}
            Dim F As Form = GetType(FileDialog).GetField("form", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(D)
            If F Is Nothing OrElse Not F.Visible OrElse Not Shown(F) Then Continue For
            Dim Box As ComboBox = GetType(FileDialog).GetField("fileNameComboBox", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(D)
            Dim Btn As Button = GetType(FileDialog).GetField(If(Files.Count > 0, "openSaveButton", "cancelButton"), BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(D)
            If Files.Count > 0 Then Box.Text = Files.Dequeue()
            F.BeginInvoke(New Action(AddressOf Btn.PerformClick))
        Next
        For Each F As Form In Application.OpenForms.Cast(Of Form).ToList
            If Date.Now > Deadline AndAlso Not TypeOf F Is FrmMain Then F.Close() : Continue For
            If Not F.Visible OrElse Not Handlers.ContainsKey(F.GetType.Name) OrElse Not Shown(F) Then Continue For
            Dim Form As Form = F
            F.BeginInvoke(New Action(Sub() Handlers(Form.GetType.Name).Invoke(Form)))
        Next
    End Sub

    ' True the first time a form is seen on screen since it was last hidden.
    Private Function Shown(ByVal F As Form) As Boolean
        If Active.Contains(F) Then Return False
        Active.Add(F)
        AddHandler F.VisibleChanged, AddressOf Hidden
        Return True
    End Function

    Private Sub Hidden(ByVal sender As Object, ByVal e As EventArgs)
        Dim F As Form = sender
        If F.Visible Then Return
        RemoveHandler F.VisibleChanged, AddressOf Hidden
        Active.Remove(F)
        Closed.Add(F)
    End Sub

    ' True for the My.Forms instance of its class (FrmOpen, FrmNDoc, ...), which the program reads
    ' again after it closes.
    Private Shared Function IsDefault(ByVal F As Object) As Boolean
        Dim M As FieldInfo = GetType(Cargo.My.MyProject.MyForms).GetField("m_" & F.GetType.Name, BindingFlags.Public Or BindingFlags.NonPublic Or BindingFlags.Instance)
        Return M Is Nothing OrElse M.GetValue(Cargo.My.MyProject.Forms) Is F
    End Function

    ' Answers the next Yes/No boxes with No. Mono's message box gives its No button
    ' DialogResult.Cancel (and Yes none), so TestEnv.AnswerWith(No) would press Yes.
    Private Shared Sub No()
        TestEnv.AnswerWith(DialogResult.Cancel)
    End Sub

    '------------------------------------------------------------------ data

    Private Shared Sub Run(ByVal F As String, ByVal S As String)
        Using C As New SqliteConnection("Data Source=" & F)
            C.Open()
            Using Cmd As New SqliteCommand(S, C)
                Cmd.ExecuteNonQuery()
            End Using
        End Using
    End Sub

    ' The rows of S in file F, fields joined by "|", rows by ";".
    Private Shared Function Q(ByVal F As String, ByVal S As String) As String
        Dim L As New List(Of String)
        Using C As New SqliteConnection("Data Source=" & F)
            C.Open()
            Using Cmd As New SqliteCommand(S, C), R As SqliteDataReader = Cmd.ExecuteReader
                While R.Read
                    L.Add(String.Join("|", Enumerable.Range(0, R.FieldCount).Select(Function(I) Convert.ToString(R.GetValue(I), Globalization.CultureInfo.InvariantCulture))))
                End While
            End Using
        End Using
        Return String.Join(";", L)
    End Function

    Private Shared Function Count(ByVal F As String, ByVal Table As String) As Integer
        Return CInt(Q(F, "SELECT count(*) FROM [" & Table & "]"))
    End Function

    ' A new company database of either engine, made through File › Open › إنشاء with owner
    ' admin/1, filled with Fill, then opened from the same list and logged into. Returns its file.
    Private Function Company(ByVal Sql As Boolean, Optional ByVal Fill As String = Seed) As String
        Seq += 1
        Dim Name As String = "FJ" & Date.Now.ToString("HHmmssfff") & Seq
        Dim F As String = Path.Combine(Application.StartupPath, "Data", Name & If(Sql, ".MDF", ".DAT"))
        Handlers("FrmNew") = Sub(X)
                                 Dim N As FrmNew = X
                                 N.SName.Text = "شركة " & Name : N.SFile.Text = Name
                                 N.UserName.Text = "admin" : N.Pass.Text = "1"
                                 N.OK_Button.PerformClick()
                             End Sub
        Handlers("FrmPass") = Sub(X)
                                  DirectCast(X, FrmPass).PassWord.Text = "1"
                                  DirectCast(X, FrmPass).OK_Button.PerformClick()
                              End Sub
        Handlers("FrmOpen") = Sub(X)
                                  Dim O As FrmOpen = X
                                  If Sql Then O.Option1.Checked = True Else O.Option2.Checked = True
                                  O.CmdNew.PerformClick()
                                  Run(F, Fill)
                                  O.DG.CurrentCell = O.DG.Item(1, O.DG.RowCount - 1)
                                  O.CmdOk.PerformClick()
                              End Sub
        Main.MenuF2.PerformClick()
        Assert.True(File.Exists(F), F)
        Assert.Equal(Sql, DatabaseType)
        Assert.Equal(If(Sql, Name, F.Replace("/Data/", "\Data\")), DataName.Replace("/Data/", "\Data\"))
        Assert.True(Main.MenuF7.Enabled)
        Return F
    End Function

    ' A row count of the open company database through the program's shared command, as FrmPass,
    ' Open_Net and most lists read it.
    Private Shared Function Live(ByVal Table As String) As Integer
        Dim Cmd As Object = If(DatabaseType, CObj(GSQLCmd), CObj(AccessCmd))
        Cmd.CommandText = "SELECT count(*) FROM [" & Table & "]"
        Return CInt(Cmd.ExecuteScalar())
    End Function

    '------------------------------------------------------------------ F5

    ' Access: the scratch tables of Report.mdb and Temp.mdb are emptied, the per-run tables listed
    ' in Temp are dropped, and all three files are compacted; the company file keeps its rows and
    ' is open again.
    <Fact>
    Public Sub MenuF4_EmptiesScratchDbs_CompactsCompanyFile()
        Dim F As String = Company(False)
        Dim Rep As String = Path.Combine(Application.StartupPath, "Report", "Report.mdb"), Tmp As String = Path.Combine(Application.StartupPath, "Temp", "Temp.mdb")
        Run(Rep, "INSERT INTO ACC_A (Code) VALUES ('1'),('2'); INSERT INTO Ship_A (NumErs) VALUES ('R1'); INSERT INTO FrmAN2 DEFAULT VALUES;")
        Run(Tmp, "INSERT INTO Temp DEFAULT VALUES; INSERT INTO Temp DEFAULT VALUES; CREATE TABLE [1] (a int); CREATE TABLE [2] (a int); INSERT INTO Save (CodeA) VALUES ('x'); INSERT INTO Ship_F (NumErs) VALUES ('T');")
        Run(F, "WITH RECURSIVE c(x) AS (SELECT 1 UNION ALL SELECT x+1 FROM c WHERE x<2000) INSERT INTO ACC_X (Note) SELECT hex(randomblob(100)) FROM c; DELETE FROM ACC_X;")
        Dim Size As Long = New FileInfo(F).Length
        Main.MenuF4.PerformClick()
        Assert.True(New FileInfo(F).Length < Size / 2)
        Assert.Equal("0|0|0", Q(Rep, "SELECT (SELECT count(*) FROM ACC_A), (SELECT count(*) FROM Ship_A), (SELECT count(*) FROM FrmAN2)"))
        Assert.Equal("0|0|0|0", Q(Tmp, "SELECT (SELECT count(*) FROM Temp), (SELECT count(*) FROM Save), (SELECT count(*) FROM Ship_F), (SELECT count(*) FROM sqlite_master WHERE name IN ('1','2'))"))
        Assert.Equal(3, Live("Ship_A"))
        Assert.DoesNotContain(TestEnv.Boxes, Function(B) B.Contains("Exception") Or B.Contains("SQLite"))
    End Sub

    ' SQL Server: No leaves everything; Yes empties the scratch files but leaves the catalog
    ' uncompacted.
    <Fact>
    Public Sub MenuF4_No_ChangesNothing_Yes_LeavesSqlCatalog()
        Dim F As String = Company(True)
        Dim Rep As String = Path.Combine(Application.StartupPath, "Report", "Report.mdb")
        Run(Rep, "INSERT INTO Ship_A (NumErs) VALUES ('R1');")
        Run(F, "WITH RECURSIVE c(x) AS (SELECT 1 UNION ALL SELECT x+1 FROM c WHERE x<2000) INSERT INTO ACC_X (Note) SELECT hex(randomblob(100)) FROM c; DELETE FROM ACC_X;")
        Dim Size As Long = New FileInfo(F).Length
        No()
        Main.MenuF4.PerformClick()
        Assert.Equal(1, Count(Rep, "Ship_A"))
        TestEnv.AnswerWith(DialogResult.Yes)
        Main.MenuF4.PerformClick()
        Assert.Equal(0, Count(Rep, "Ship_A"))
        Assert.Equal(Size, New FileInfo(F).Length)
        Assert.Equal(3, Live("Ship_A"))
    End Sub
    '------------------------------------------------------------------ F6

    ' Access: a .BAK of the company file, then a restore of it over the live file undoes what was
    ' changed after the backup and leaves the program connected to it.
    <Fact>
    Public Sub MenuF5_Access_BackupThenRestore()
        Dim F As String = Company(False), Bak As String = Path.Combine(Application.StartupPath, "Data", "fj1.BAK")
        File.Delete(Bak)
        Handlers("FrmImp1") = Sub(X) DirectCast(X, FrmImp1).CmdBackup.PerformClick()
        Files.Enqueue(Bak)
        Main.MenuF5.PerformClick()
        Assert.Contains("تمت عملية إنشاء النسخة الإحتياطية بنجاح", TestEnv.Boxes)
        Assert.Equal(3, Count(Bak, "Ship_A"))
        Run(F, "DELETE FROM Ship_A WHERE NumErs = 'E-03'; INSERT INTO ACC_B (Code, NameA) VALUES ('9', 'x');")
        Handlers("FrmImp1") = Sub(X) DirectCast(X, FrmImp1).CmdRestore.PerformClick()
        Files.Enqueue(Bak)
        Main.MenuF5.PerformClick()
        Assert.Contains("تمت عملية استعادة النسخة الإحتياطية بنجاح", TestEnv.Boxes)
        Assert.Equal("3|2", Q(F, "SELECT (SELECT count(*) FROM Ship_A), (SELECT count(*) FROM ACC_B)"))
        Assert.Equal(3, Live("Ship_A"))
        ' A file that is no backup fails and leaves the company file as it was.
        Dim Junk As String = Path.Combine(Application.StartupPath, "Data", "junk1.BAK")
        File.WriteAllText(Junk, "not a backup")
        Assert.True(Database_Restore(Junk))
        Assert.Equal(3, Count(F, "Ship_A"))
    End Sub
    ' SQL Server: the .BAK from FrmImp1, restored over the catalog (FrmImp1 would then end the
    ' program, so Database_Restore is called as it calls it). A file that is no backup is refused
    ' without touching the catalog.
    <Fact>
    Public Sub MenuF5_Sql_Backup_RestoreOverCatalog_RefusesNonBackup()
        Dim F As String = Company(True), Bak As String = Path.Combine(Application.StartupPath, "Data", "fj2.BAK")
        File.Delete(Bak)
        Handlers("FrmImp1") = Sub(X) DirectCast(X, FrmImp1).CmdBackup.PerformClick()
        Files.Enqueue(Bak)
        Main.MenuF5.PerformClick()
        Assert.Equal(3, Count(Bak, "Ship_A"))
        Run(F, "DELETE FROM Ship_A WHERE NumErs = 'E-03';")
        Dim Junk As String = Path.Combine(Application.StartupPath, "Data", "junk.BAK")
        File.WriteAllText(Junk, "not a backup")
        Assert.False(Database_Restore(Junk))
        Assert.Equal(2, Count(F, "Ship_A"))
        Assert.False(Database_Restore(Bak))
        Assert.Equal(3, Count(F, "Ship_A"))
        GeneralConnection(DataName, True)
        Assert.True(PassGo)
        Assert.Equal(3, Live("Ship_A"))
    End Sub
    ' The daily backup: written at login when Constants.Check2 is on, named after the file
    ' (Access: folder and extension dropped) or the catalog and today's date, at most once a day;
    ' nothing with Check2 off.
    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub DailyBackup_AtLogin_OncePerDay_OnlyWithCheck2(ByVal Sql As Boolean)
        Dim F As String = Company(Sql, Seed & "UPDATE Constants SET Check2 = 1;")
        Dim Daily As String = Path.Combine(Application.StartupPath, "BackUp", Path.GetFileNameWithoutExtension(F) & "_" & Date.Now.ToString("ddMMyyyy") & ".BAK")
        Assert.True(File.Exists(Daily))
        Assert.Equal(3, Count(Daily, "Ship_A"))
        Run(F, "DELETE FROM Ship_A WHERE NumErs = 'E-03';")
        Backup_Dealy()
        Assert.Equal(3, Count(Daily, "Ship_A"))
        File.Delete(Daily)
        Users_Check(2) = False
        Backup_Dealy()
        Assert.False(File.Exists(Daily))
    End Sub

    '------------------------------------------------------------------ F7

    ' Every table into a new Access file made from Backup.dat, row by row with its values.
    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub MenuF6_CopiesEveryTableToAccessFile(ByVal Sql As Boolean)
        Dim F As String = Company(Sql), Copy As String = Path.Combine(Application.StartupPath, "Data", "fjcopy" & Date.Now.Ticks)
        ' A file in a folder that does not exist: the failure is shown, not success.
        Files.Enqueue(Path.Combine(Application.StartupPath, "Data", "nodir", "x"))
        Main.MenuF6.PerformClick()
        Assert.DoesNotContain("تمت عملية نسخة قاعدة البيانات بنجاح", TestEnv.Boxes)
        Files.Enqueue(Copy)
        Main.MenuF6.PerformClick()
        Assert.Contains("تمت عملية نسخة قاعدة البيانات بنجاح", TestEnv.Boxes)
        Copy &= ".MDB"
        For Each T As String In {"ACC_A", "ACC_B", "ACC_D", "ACC_E", "ACC_W", "ACC_Y", "Constants", "Items1", "Items2", "Items3", "List", "Ship_A", "Ship_B", "Ship_E", "Ship_F", "Users"}
            Assert.True(Count(F, T) = Count(Copy, T), T)
        Next
        Dim S As String = "SELECT Number, NumErs, KgAll, NumCode2, CAST(Date AS TEXT) FROM Ship_A ORDER BY Number"
        Assert.Equal(Q(F, S), Q(Copy, S))
        S = "SELECT Number, Code, Maden, Daen, Send, SSend FROM ACC_D ORDER BY Number"
        Assert.Equal(Q(F, S), Q(Copy, S))
        Assert.Equal("admin|1|1", Q(Copy, "SELECT UserName, Code + 0, [169] + 0 FROM Users"))
    End Sub

    '------------------------------------------------------------------ F8

    ' The checked consignments with their lines, packing, freight voucher, cards, cities and the
    ' goods go into a new .MDB; imported into a database of the other engine that has customer 1
    ' and Dubai already, they come in once with their references renumbered, customers and
    ' cities looked up by name so none is doubled, and a second import adds nothing.
    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub MenuF7_ExportChecked_ImportMergesOnce(ByVal Sql As Boolean)
        Company(Sql)
        Dim Exp As String = Path.Combine(Application.StartupPath, "Data", "fjexp" & Date.Now.Ticks & ".MDB")
        Handlers("FrmImp2") = Sub(X)
                                  Dim I As FrmImp2 = X
                                  I.RadioButton1.Checked = True : I.Check2.Checked = True
                                  For K As Integer = 0 To I.NumErs.Items.Count - 1
                                      I.NumErs.SetItemChecked(K, I.NumErs.Items(K) <> "E-03")
                                  Next
                                  I.CmdOk.PerformClick()
                              End Sub
        Files.Enqueue(Exp)
        Main.MenuF7.PerformClick()
        Assert.Contains("تمت عملية التصدير بنجاح", TestEnv.Boxes)
        Assert.Equal("E-01;E-02", Q(Exp, "SELECT NumErs FROM Ship_A ORDER BY Number"))
        Assert.Equal("3|1|2|1|2|2|2|2|2", Q(Exp, "SELECT (SELECT count(*) FROM Ship_B), (SELECT count(*) FROM Ship_E), (SELECT count(*) FROM Ship_F), (SELECT count(*) FROM ACC_D), (SELECT count(*) FROM ACC_E)," &
                                          " (SELECT count(*) FROM ACC_A), (SELECT count(*) FROM ACC_B), (SELECT count(*) FROM ACC_W), (SELECT count(*) FROM Items1)"))

        Dim T As String = Company(Not Sql, "INSERT INTO ACC_W (City) SELECT 'دبي' WHERE NOT EXISTS (SELECT 1 FROM ACC_W WHERE City='دبي');" &
                                          "INSERT INTO ACC_B (Code,NameA,Mos,NoName,LastDate) VALUES ('1','سامر خليل',1,0,'2026-01-05 00:00:00');")
        Handlers("FrmImp2") = Sub(X)
                                  Dim I As FrmImp2 = X
                                  I.RadioButton2.Checked = True : I.Check2.Checked = True
                                  I.CmdEdit.PerformClick()
                                  I.CmdOk.PerformClick()
                              End Sub
        For Round As Integer = 1 To 2
            Files.Enqueue(Exp)
            Main.MenuF7.PerformClick()
            Assert.Contains("تمت عملية الإستيراد بنجاح", TestEnv.Boxes)
            Assert.Equal("E-01|11|41;E-02|11|41", Q(T, "SELECT A.NumErs, C1.Code, C2.Code FROM Ship_A A JOIN ACC_A C1 ON C1.Number = A.NumCode1 JOIN ACC_A C2 ON C2.Number = A.NumCode2 ORDER BY A.Number"))
            Assert.Equal("ملابس;أحذية;كتب", Q(T, "SELECT B.DescA FROM Ship_B B JOIN Ship_A A ON A.Number = B.Number ORDER BY A.Number, B.NumP"))
            Assert.Equal("E-01|E-01|بيان تعبئة|2", Q(T, "SELECT E.NumErs, A.NumErs, D.NoInv, (SELECT count(*) FROM Ship_F WHERE Number = E.Number) FROM Ship_E E JOIN Ship_A A ON A.Number = E.NumInv JOIN ACC_D D ON D.Number = E.Num_G"))
            Assert.Equal("11|300|0;41|0|300", Q(T, "SELECT Code, Maden, Daen FROM ACC_E ORDER BY Num"))
            Assert.Equal("1|سامر خليل;2|ليلى حسن", Q(T, "SELECT Code, NameA FROM ACC_B ORDER BY Code"))
            Assert.Equal("بيروت;دبي", Q(T, "SELECT City FROM ACC_W ORDER BY City"))
        Next
        Assert.Equal("300|0", Q(T, "SELECT Maden, Daen FROM ACC_A WHERE Code = '11'"))
    End Sub

    ' A file that is no database is refused before anything is imported.
    <Fact>
    Public Sub MenuF7_Import_RefusesFileThatIsNoDatabase()
        Company(False)
        Dim Junk As String = Path.Combine(Application.StartupPath, "Data", "junk.MDB")
        File.WriteAllText(Junk, "not a database")
        Dim Ok As Boolean = True
        Handlers("FrmImp2") = Sub(X)
                                  Dim I As FrmImp2 = X
                                  I.RadioButton2.Checked = True
                                  I.CmdEdit.PerformClick()
                                  Ok = I.CmdOk.Enabled
                                  I.CmdCancel.PerformClick()
                              End Sub
        Files.Enqueue(Junk)
        Main.MenuF7.PerformClick()
        Assert.False(Ok)
        Assert.Equal(3, Live("Ship_A"))
        ' An export into a folder that does not exist shows the failure, not success.
        Handlers("FrmImp2") = Sub(X)
                                  Dim I As FrmImp2 = X
                                  I.RadioButton1.Checked = True : I.Check2.Checked = True
                                  Ok = I.CmdOk.Enabled
                                  I.CmdOk.PerformClick()
                                  I.Close()
                              End Sub
        Files.Enqueue(Path.Combine(Application.StartupPath, "Data", "nodir", "x.MDB"))
        Main.MenuF7.PerformClick()
        Assert.True(Ok)
        Assert.DoesNotContain("تمت عملية التصدير بنجاح", TestEnv.Boxes)
    End Sub

    '------------------------------------------------------------------ F9

    ' Accounts › final accounts › balance sheet › تدوير: a new database, registered in Files, with
    ' the chart and cards, no movements, the closing balances (net profit carried to the profit
    ' and loss account, parents summed once) and one opening entry of them; the old database stays
    ' open and unchanged.
    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub RollOver_NewYearWithChartBalancesAndOpeningEntry(ByVal Sql As Boolean)
        Dim F As String = Company(Sql), Old As String = DataName, Name As String = "FJY" & Date.Now.ToString("HHmmssfff")
        Dim N As String = Path.Combine(Application.StartupPath, "Data", Name & If(Sql, ".MDF", ".DAT"))
        RollOver(Name)
        Assert.Contains("تمت عملية تدوير القيود بنجاح", TestEnv.Boxes)
        Assert.Equal("شركة " & Name & "|" & If(Sql, Name, N.Replace("/Data/", "\Data\")), Q(Path.Combine(Application.StartupPath, "DataBase.Mdb"), "SELECT DataName, replace(FileName, '/Data/', '\Data\') FROM Files ORDER BY Id DESC LIMIT 1"))
        Assert.Equal("1|350|0;11|350|0;2|0|50;21|0|50;3|0|300;31|0|300;4|0|0;41|0|0", Q(N, "SELECT Code, Maden, Daen FROM ACC_A ORDER BY Code"))
        Assert.Equal("1|قيد افتتاحي|1|مرحل", Q(N, "SELECT NumB, NumRec, Send + 0, SSend FROM ACC_D"))
        Assert.Equal("11|350|0|رصيد مدور;21|0|50|رصيد مدور;31|0|300|رصيد مدور", Q(N, "SELECT E.Code, E.Maden, E.Daen, E.Note FROM ACC_E E JOIN ACC_D D ON D.Number = E.Number ORDER BY E.Num"))
        Assert.Equal("0|0|2|1|1", Q(N, "SELECT (SELECT count(*) FROM Ship_A), (SELECT count(*) FROM Ship_E), (SELECT count(*) FROM ACC_B), (SELECT count(*) FROM Users), (SELECT count(*) FROM Constants)"))
        Assert.Equal(Old, DataName)
        Assert.Equal(3, Live("Ship_A"))
        Assert.Equal("350", Q(F, "SELECT Maden FROM ACC_A WHERE Code = '1'"))
    End Sub

    ' FrmAA4 (balance sheet) → FrmAN4 → تدوير → FrmNDoc with Name, then all closed.
    Private Sub RollOver(ByVal Name As String)
        Handlers("FrmAA4") = Sub(X)
                                 DirectCast(X, FrmAA4).SNameKh.Text = "الميزانية"
                                 DirectCast(X, FrmAA4).CmdOk.PerformClick()
                                 DirectCast(X, FrmAA4).CmdCancel.PerformClick()
                             End Sub
        Handlers("FrmAN4") = Sub(X)
                                 DirectCast(X, FrmAN4).P03.PerformClick()
                                 DirectCast(X, FrmAN4).P01.PerformClick()
                             End Sub
        Handlers("FrmNDoc") = Sub(X)
                                  Dim D As FrmNDoc = X
                                  D.SName.Text = "شركة " & Name : D.SFile.Text = Name
                                  D.OK_Button.PerformClick()
                                  If D.Visible Then D.Cancel_Button.PerformClick()
                              End Sub
        Main.MenuA4.PerformClick()
        Dim T As Date = Date.Now.AddSeconds(60)
        Do While Application.OpenForms.Cast(Of Form).Any(Function(X) X.Visible AndAlso X IsNot Main) AndAlso Date.Now < T
            TestEnv.Pump(100)
        Loop
    End Sub

    ' Refused without a carried profit and loss account, and for a name whose file exists; the
    ' refusals and answering No leave the old database connected and nothing new registered.
    <Fact>
    Public Sub RollOver_Refusals_LeaveOldDatabaseOpen()
        Dim F As String = Company(False), X As String = "FJX" & Date.Now.ToString("HHmmssfff")
        Dim Code2 As String = Users_Code2
        Users_Code2 = "99"
        RollOver(X)
        Assert.Contains("لا تستطيع التدوير لعدم وجود حساب الأرباح والخسائر المدورة", TestEnv.Boxes)
        Users_Code2 = Code2
        RollOver(Path.GetFileNameWithoutExtension(F))
        Assert.Contains("قاعدة البيانات موجودة مسبقاً ، رجاء إنشاء قاعدة بيانات جديدة", TestEnv.Boxes)
        No()
        RollOver(X)
        Assert.Contains("هل أنت متأكد من التدوير ؟", TestEnv.Boxes)
        Assert.False(File.Exists(Path.Combine(Application.StartupPath, "Data", X & ".DAT")))
        Assert.Equal("1", Q(Path.Combine(Application.StartupPath, "DataBase.Mdb"), "SELECT count(*) FROM Files"))
        Assert.Equal(3, Live("Ship_A"))
    End Sub
End Class
