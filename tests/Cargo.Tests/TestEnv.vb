Imports System.IO
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Test helpers: a fresh copy of the shipped data files beside the program for each test, and
' answers to the program's message boxes.
Public Module TestEnv
    Public Boxes As New List(Of String)
    Private ReadOnly Pending As New List(Of KeyValuePair(Of String, Action(Of Form)))
    Private Answer As DialogResult = DialogResult.OK
    Private WithEvents BoxTimer As Timer

    ' The folder the program's data files are built into (src/bin/Debug).
    Public Function BuiltData() As String
        Dim d As New DirectoryInfo(Path.GetDirectoryName(GetType(TestEnv).Assembly.Location))
        Do While d IsNot Nothing
            Dim p = Path.Combine(d.FullName, "src", "bin", "Debug")
            If File.Exists(Path.Combine(p, "DataBase.Mdb")) Then Return p
            d = d.Parent
        Loop
        Throw New FileNotFoundException("src/bin/Debug/DataBase.Mdb")
    End Function

    ' Lays fresh copies of the data files where the program looks for them (Application.StartupPath)
    ' and starts answering message boxes with OK.
    Public Sub Fresh()
        If Not Leaving Then AddHandler AppDomain.CurrentDomain.ProcessExit, AddressOf LeaveNow : Leaving = True
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("en-US")
        Dim src = BuiltData(), dst = Application.StartupPath
        For Each f In {"DataBase.Mdb", "Data.dat", "Backup.dat", "back.jpg", "Report/Report.mdb", "Temp/Temp.mdb"}
            Directory.CreateDirectory(Path.GetDirectoryName(Path.Combine(dst, f)))
            File.Copy(Path.Combine(src, f), Path.Combine(dst, f), True)
        Next
        Directory.CreateDirectory(Path.Combine(dst, "Data"))
        Directory.CreateDirectory(Path.Combine(dst, "BackUp"))
        ' The engine is read again from the fresh DataBase.Mdb, and the next FrmOpen is a new one
        ' that shows it: a kept FrmOpen whose option is already set raises no CheckedChanged, so
        ' the file would keep the other engine.
        GetConnection()
        Cargo.My.MyProject.Forms.FrmOpen = Nothing
        Boxes.Clear()
        Pending.Clear()
        Answer = DialogResult.OK
        ' A new timer each time: it ticks on the thread that runs this test.
        If BoxTimer IsNot Nothing Then BoxTimer.Dispose()
        BoxTimer = New Timer With {.Interval = 50}
        BoxTimer.Start()
    End Sub

    ' At the end of the run Mono's System.Drawing collects and finalizes the fonts left over, and
    ' libgdiplus can free one twice and abort the test host after every test has passed. The host
    ' leaves at once instead; this handler is added before any form is made, so it runs first.
    Private Leaving As Boolean
    Private Declare Sub ExitNow Lib "libc" Alias "_exit" (ByVal Code As Integer)

    Private Sub LeaveNow(ByVal sender As Object, ByVal e As EventArgs)
        ExitNow(0)
    End Sub

    ' The button the next message boxes are answered with (Yes, No, OK, Cancel).
    Public Sub AnswerWith(ByVal r As DialogResult)
        Answer = r
    End Sub

    Private Sub BoxTimer_Tick(ByVal sender As Object, ByVal e As EventArgs) Handles BoxTimer.Tick
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            If f.GetType.Name <> "MessageBoxForm" Then Continue For
            Dim t = f.GetType.GetField("msgbox_text", BindingFlags.NonPublic Or BindingFlags.Instance)
            Boxes.Add(If(t Is Nothing, f.Text, CStr(t.GetValue(f))))
            Dim pick As Button = Nothing
            For Each b In f.Controls.OfType(Of Button)()
                If b.DialogResult = Answer OrElse b.Text = Answer.ToString OrElse pick Is Nothing Then pick = b
            Next
            If pick IsNot Nothing Then pick.PerformClick() Else f.Close()
        Next
        For Each f As Form In Application.OpenForms.Cast(Of Form).ToList
            Dim i = Pending.FindIndex(Function(p) p.Key = f.GetType.Name)
            If i >= 0 AndAlso f.Visible AndAlso f.IsHandleCreated Then
                Dim a = Pending(i).Value
                Pending.RemoveAt(i)
                f.BeginInvoke(Sub() a(f))
            End If
        Next
    End Sub

    ' Runs Act once on the next shown form whose class is Name (a modal dialog the program opens).
    Public Sub OnForm(ByVal Name As String, ByVal Act As Action(Of Form))
        Pending.Add(New KeyValuePair(Of String, Action(Of Form))(Name, Act))
    End Sub

    ' Answers the next file dialog (FrmMain.SaveFileDialog1 / OpenFileDialog1) with FileName.
    Public Sub SaveAs(ByVal FileName As String)
        OnForm("DialogForm", Sub(f)
                                 Cargo.My.MyProject.Forms.FrmMain.SaveFileDialog1.FileName = FileName
                                 f.DialogResult = DialogResult.OK
                             End Sub)
    End Sub

    ' Answers FrmRep with "PDF" and the file dialog with a new file, runs Print, and returns the
    ' text of the exported report (its tables).
    Public Function Report(ByVal Print As Action) As String
        Dim F = Path.Combine(Application.StartupPath, "Data", "R" & Date.Now.Ticks & ".pdf")
        OnForm("FrmRep", Sub(r)
                             DirectCast(r, FrmRep).Option3.Checked = True
                             SaveAs(F)
                             DirectCast(r, FrmRep).OK_Button.PerformClick()
                         End Sub)
        Print()
        Assert.Contains("تم تصدير التقرير بنجاح", TestEnv.Boxes.Last)
        Return File.ReadAllText(F)
    End Function

    ' Pumps until Cond holds, or fails after ms.
    Public Sub Until(ByVal Cond As Func(Of Boolean), Optional ByVal ms As Integer = 15000)
        Dim t = Date.Now.AddMilliseconds(ms)
        Do Until Cond() OrElse Date.Now > t
            Pump(50)
        Loop
        Assert.True(Cond(), "timed out")
    End Sub

    Public Function Top(Of T As Form)() As T
        Return Application.OpenForms.OfType(Of T).LastOrDefault
    End Function

    ' Clicks a menu item or button and returns the modeless form it opens.
    Public Function Job(Of T As Form)(ByVal Item As Object) As T
        Item.PerformClick()
        Until(Function() Top(Of T)() IsNot Nothing)
        Pump(200)
        Return Top(Of T)()
    End Function

    ' A new company database on the chosen engine made through File › Open › إنشاء, opened and
    ' logged into as its owner, in multi-window mode (Constants.Check10); returns FrmMain.
    Public Function NewCompany(ByVal Sql As Boolean) As FrmMain
        Fresh()
        Dim Main = Cargo.My.MyProject.Forms.FrmMain
        Main.Show()
        ' FrmMain's first clock tick looks for a default database; wait for it to pass.
        Until(Function() Not CBool(GetType(FrmMain).GetField("Def_Open", BindingFlags.NonPublic Or BindingFlags.Instance).GetValue(Main)))
        Dim Name = "C" & Date.Now.Ticks, Opened = False
        AnswerWith(DialogResult.Yes)
        OnForm("FrmOpen", Sub(f)
                              Dim o = DirectCast(f, FrmOpen)
                              If Sql Then o.Option1.Checked = True Else o.Option2.Checked = True
                              OnForm("FrmNew", Sub(n)
                                                   Dim w = DirectCast(n, FrmNew)
                                                   w.SName.Text = "شركة" : w.SFile.Text = Name
                                                   w.UserName.Text = "owner" : w.Pass.Text = "pw"
                                                   w.OK_Button.PerformClick()
                                               End Sub)
                              o.CmdNew.PerformClick()
                              OnForm("FrmPass", Sub(p)
                                                    Dim w = DirectCast(p, FrmPass)
                                                    w.UserName.Text = "owner" : w.PassWord.Text = "pw"
                                                    w.OK_Button.PerformClick()
                                                End Sub)
                              o.CmdOk.PerformClick()
                              Opened = True
                          End Sub)
        Main.MenuF2.PerformClick()
        Until(Function() Opened)
        Assert.Equal(Sql, DatabaseType)
        Users_Check(10) = True
        AnswerWith(DialogResult.OK)
        Return Main
    End Function

    ' Calls a non-public method of a form (an event handler the test raises).
    Public Function Invoke(ByVal o As Object, ByVal Name As String, ParamArray Args() As Object) As Object
        Return o.GetType.GetMethod(Name, BindingFlags.NonPublic Or BindingFlags.Instance).Invoke(o, Args)
    End Function

    ' The rows of S on Cn, by default the open company database.
    Public Function Rows(ByVal S As String, Optional ByVal Cn As Common.DbConnection = Nothing) As DataTable
        Dim DT As New DataTable
        If Cn Is Nothing Then Cn = If(DatabaseType, CType(GSQLConnection, Common.DbConnection), AccessConnection)
        Dim C = Cn.CreateCommand
        C.CommandText = S
        DT.Load(C.ExecuteReader)
        Return DT
    End Function

    ' S's rows as text: fields joined by "/", rows by " ".
    Public Function Col(ByVal S As String, Optional ByVal Cn As Common.DbConnection = Nothing) As String
        Return String.Join(" ", Rows(S, Cn).Rows.Cast(Of DataRow).Select(Function(R) String.Join("/", R.ItemArray)))
    End Function

    ' Lets the message loop run for a while (timers, modal dialogs).
    Public Sub Pump(Optional ByVal ms As Integer = 300)
        Dim t = Date.Now.AddMilliseconds(ms)
        Do While Date.Now < t
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub
End Module
