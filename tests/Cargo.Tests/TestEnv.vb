Imports System.IO
Imports System.Reflection

<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' Test helpers: a fresh copy of the shipped data files beside the program for each test, and
' answers to the program's message boxes.
Public Module TestEnv
    Public Boxes As New List(Of String)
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
    End Sub

    ' Lets the message loop run for a while (timers, modal dialogs).
    Public Sub Pump(Optional ByVal ms As Integer = 300)
        Dim t = Date.Now.AddMilliseconds(ms)
        Do While Date.Now < t
            Application.DoEvents()
            Threading.Thread.Sleep(10)
        Loop
    End Sub
End Module
