' Runs the main window: menus and toolbar buttons stay disabled until a database is open, and are
' then enabled one by one from the user's rights. Timer1 drives the rest after load. It updates
' the status bar, does the one-time automatic open of the default database (a protection check,
' then the login form), and, whenever Panel_Open is set, reads the [Panel] table into a scrolling
' alert line that Timer2 moves across Panel1. The New, Open and Close handlers each close both
' connections, clear DataName and call Majeda first. Only a non-empty DataName after a successful
' open leads on to Open_AC and UnMajeda.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Drawing.Printing
Imports System.Runtime.InteropServices
Imports System.IO.File
Imports System.Security.Cryptography
Imports System.Threading
Imports System.Drawing.Drawing2D

Partial Public Class FrmMain
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Puts the window into its no-database state. MenuF2 is not touched here, so Open stays usable
    ''' while everything else is off.
    ''' </summary>
    Private Sub Majeda()
        MenuF1.Enabled = False
        MenuF3.Enabled = False
        MenuF4.Enabled = False
        MenuF5.Enabled = False
        MenuF6.Enabled = False
        MenuF7.Enabled = False
        MenuC1.Enabled = False
        MenuC2.Enabled = False
        MenuC4.Enabled = False
        MenuC5.Enabled = False
        MenuC6.Enabled = False
        MenuC7.Enabled = False
        MenuA1.Enabled = False
        MenuA2.Enabled = False
        MenuA3.Enabled = False
        MenuA4.Enabled = False
        MenuA5.Enabled = False
        MenuB1.Enabled = False
        MenuB2.Enabled = False
        MenuB3.Enabled = False
        MenuB4.Enabled = False
        MenuB5.Enabled = False
        MenuB6.Enabled = False
        MenuQ1.Enabled = False
        MenuQ2.Enabled = False
        MenuQ3.Enabled = False
        MenuQ4.Enabled = False
        MenuQ5.Enabled = False
        MenuS1.Enabled = False
        MenuS2.Enabled = False
        MenuS3.Enabled = False
        MenuS4.Enabled = False
        MenuS5.Enabled = False
        MenuI1.Enabled = False
        MenuI2.Enabled = False
        MenuI3.Enabled = False
        MenuZ2.Enabled = False

        ToolA1.Enabled = False
        ToolA2.Enabled = False
        ToolB1.Enabled = False
        ToolB2.Enabled = False
        ToolB3.Enabled = False
        ToolB4.Enabled = False
        ToolI3.Enabled = False
        ToolQ1.Enabled = False
        ToolQ2.Enabled = False
        ToolQ3.Enabled = False
        ToolS1.Enabled = False
        ToolS2.Enabled = False

        SP1.Text = "Ready"
        SP7.Text = ""
        Me.Text = "مجموعة البرامج المطورة - برنامج الشحن الدولي"
    End Sub
    ''' <summary>
    ''' Enables each item from Users_CheckL with a fixed index. A menu and its toolbar twin share an
    ''' index (MenuA1 and ToolA1 both use 1), so they always agree. Several items share one index,
    ''' such as MenuF5 to MenuF7 on 169, so they switch together.
    ''' </summary>
    Private Sub UnMajeda()
        MenuF1.Enabled = Users_CheckL(0)
        MenuF2.Enabled = True
        MenuF3.Enabled = True
        MenuF4.Enabled = True
        MenuF5.Enabled = Users_CheckL(169)
        MenuF6.Enabled = Users_CheckL(169)
        MenuF7.Enabled = Users_CheckL(169)
        MenuC1.Enabled = Users_CheckL(167)
        MenuC2.Enabled = Users_CheckL(0)
        MenuC4.Enabled = Users_CheckL(139)
        MenuC5.Enabled = Users_CheckL(147)
        MenuC6.Enabled = Users_CheckL(135)
        MenuC7.Enabled = Users_CheckL(143)
        MenuA1.Enabled = Users_CheckL(1)
        MenuA2.Enabled = Users_CheckL(153)
        MenuA3.Enabled = Users_CheckL(157)
        MenuA4.Enabled = Users_CheckL(159)
        MenuA5.Enabled = Users_CheckL(155)
        MenuB1.Enabled = Users_CheckL(41)
        MenuB2.Enabled = Users_CheckL(51)
        MenuB3.Enabled = Users_CheckL(61)
        MenuB4.Enabled = Users_CheckL(11)
        MenuB5.Enabled = Users_CheckL(71)
        MenuB6.Enabled = Users_CheckL(42)
        MenuQ1.Enabled = Users_CheckL(21)
        MenuQ2.Enabled = Users_CheckL(21)
        MenuQ3.Enabled = Users_CheckL(31)
        MenuQ4.Enabled = Users_CheckL(21)
        MenuQ5.Enabled = Users_CheckL(151)
        MenuS1.Enabled = Users_CheckL(161)
        MenuS2.Enabled = Users_CheckL(81)
        MenuS3.Enabled = Users_CheckL(91)
        MenuS4.Enabled = Users_CheckL(101)
        MenuS5.Enabled = Users_CheckL(111)
        MenuI1.Enabled = Users_CheckL(163)
        MenuI2.Enabled = Users_CheckL(163)
        MenuI3.Enabled = Users_CheckL(163)
        MenuZ2.Enabled = Users_CheckL(0)

        ToolA1.Enabled = Users_CheckL(1)
        ToolA2.Enabled = Users_CheckL(153)
        ToolB1.Enabled = Users_CheckL(41)
        ToolB2.Enabled = Users_CheckL(51)
        ToolB3.Enabled = Users_CheckL(61)
        ToolB4.Enabled = Users_CheckL(11)
        ToolQ1.Enabled = Users_CheckL(21)
        ToolQ2.Enabled = Users_CheckL(21)
        ToolQ3.Enabled = Users_CheckL(31)
        ToolS1.Enabled = Users_CheckL(161)
        ToolS2.Enabled = Users_CheckL(81)
        ToolI3.Enabled = Users_CheckL(163)

        ' True selects the SQL Server path and False the Access path. The same flag picks the
        ' command objects in Timer1_Tick.
        If DatabaseType = True Then
            SP1.Text = "SQL Server 2008 - " & DataName
            SP7.Text = NameData
        Else
            SP1.Text = "Database Access - " & DataName
            SP7.Text = NameData
        End If
        Me.Text = "مجموعة البرامج المطورة - برنامج الشحن الدولي" & " < " & Users_UserName & " > - " & NameData
    End Sub
    ''' <summary>
    ''' Called only after DataName is set. The alerts are not read here: setting Panel_Open leaves
    ''' that to the next Timer1 tick.
    ''' </summary>
    Private Sub Open_AC()
        On Error Resume Next
        ' With an empty DataName, the menus stay in the state Majeda left them.
        If DataName = "" Then Exit Sub
        Call UnMajeda()
        Panel_Open = True
    End Sub
#Region "Events"
    ''' <summary>
    ''' Lock-key indicators turn black when the key is on and grey when it is off. The clock fields
    ''' are refreshed on every tick.
    ''' </summary>
    Private Sub Timer1_Tick(sender As System.Object, e As System.EventArgs) Handles Timer1.Tick
        If My.Computer.Keyboard.CapsLock = True Then
            SP2.ForeColor = Color.Black
        Else
            SP2.ForeColor = Color.LightSlateGray
        End If
        If My.Computer.Keyboard.NumLock = True Then
            SP3.ForeColor = Color.Black
        Else
            SP3.ForeColor = Color.LightSlateGray
        End If
        If My.Computer.Keyboard.ScrollLock = True Then
            SP4.ForeColor = Color.Black
        Else
            SP4.ForeColor = Color.LightSlateGray
        End If
        SP5.Text = Format(Now, "T")
        SP6.Text = Format(Now, "dd/MM/yyyy")
        ' Set while the default open runs. A tick that comes in meanwhile (the login and its
        ' messages keep the clock running) leaves the alerts alone, so none of a database that is
        ' not yet logged in is read.
        Static Opening As Boolean
        ' Def_Open is set outside this file and triggers the automatic open of the default
        ' database.
        If Def_Open = True Then
            Opening = True
            ' DataBase.Mdb in the startup folder holds the [Files] list that names the default
            ' database.
            PassGo = Open_DatabaseAccess(Cn, Application.StartupPath & "\DataBase.Mdb")
            ' The Boolean is concatenated as True or False, so only the default row for the
            ' current database type is chosen.
            Cmd.CommandText = "Select * From [Files] Where [Type] = True And [SType] = " & DatabaseType
            Cmd.Connection = Cn
            DR = Cmd.ExecuteReader
            ' Cleared before any check can fail, so the automatic open is tried only once.
            Def_Open = False
            If DR.HasRows = True Then
                DR.Read()
                DataName = DR("FileName")
                NameData = DR("DataName")
            End If
            DR.Close()
            Cn.Close()
            ' Reset so that the test below sees True only if GeneralConnection sets it.
            PassGo = False
            If DataName <> "" Then
                GeneralConnection(DataName, True)
                If PassGo = True Then
                    ' Without the protection device, a database whose ACC_D table has more than
                    ' 100 rows is let through only if the registry value Num matches
                    ' Get_Serial(MacAddress). With 100 rows or fewer it passes.
                    If Get_Flash_Serial() = "" Then
                        Dim Acc_D As New DataTable
                        If DatabaseType = True Then
                            GDR = Nothing
                            GSQLCmd.CommandType = CommandType.Text
                            GSQLCmd.CommandText = "SELECT * FROM ACC_D"
                            GDR = GSQLCmd.ExecuteReader
                            Acc_D.Load(GDR)
                            GDR.Close()
                        Else
                            AccessDR = Nothing
                            AccessCmd.CommandType = CommandType.Text
                            AccessCmd.CommandText = "SELECT * FROM ACC_D"
                            AccessDR = AccessCmd.ExecuteReader
                            Acc_D.Load(AccessDR)
                            AccessDR.Close()
                        End If
                        If Acc_D.Rows.Count > 100 Then
                            PassGo = False
                        Else
                            PassGo = True
                        End If
                        Acc_D.Clear()
                        If PassGo = False Then
                            ' The value is read from HKEY_CURRENT_USER\Software under STitle. If
                            ' it is absent, "0" is returned.
                            If My.Computer.Registry.GetValue("HKEY_CURRENT_USER\Software\" & STitle, "Num", "0") = Get_Serial(MacAddress) Then
                                PassGo = True
                            End If
                        End If
                    End If
                    If PassGo = True Then
                        ' FrmPass is modal and reports its result through PassGo. Backup_Dealy
                        ' runs only after a passed login.
                        FrmPass.ShowDialog(Me)
                        If PassGo = False Then
                            ' Clearing DataName keeps Open_AC from running below, so the menus
                            ' stay disabled.
                            DataName = ""
                            GSQLConnection.Close()
                            AccessConnection.Close()
                        Else
                            Backup_Dealy()
                        End If
                    Else
                        DataName = ""
                        GSQLConnection.Close()
                        AccessConnection.Close()
                    End If
                Else
                    DataName = ""
                End If
            End If
            If DataName <> "" Then Call Open_AC()
            Opening = False
        End If
        ' Panel_Open is set by Open_AC or by a change of day, so the alerts are rebuilt once per
        ' open and once per day.
        If Panel_Open = True And DataName <> "" And Not Opening Then
            If DatabaseType = True Then
                Adapt = New SqlDataAdapter("SELECT * FROM [Panel]", GSQLConnection)
                Adapt.Fill(DS, "Panel")
                Label1.Text = ""
                Panel_Open = False
            Else
                AAdapt = New OleDbDataAdapter("SELECT * FROM [Panel]", AccessConnection)
                AAdapt.Fill(DS, "Panel")
                Label1.Text = ""
                Panel_Open = False
            End If
            For i As Integer = 0 To DS.Tables("Panel").Rows.Count - 1
                ' N is the number of days from today to the alert date. A date five days ahead
                ' gives N = 5, also across the new year; an earlier date gives a negative N.
                Dim N As Integer = (CDate(DS.Tables("Panel").Rows(i).Item("Date").ToString).Date - Now.Date).Days
                ' Val turns empty or non-numeric text into 0.
                Dim NN As Integer = Val(DS.Tables("Panel").Rows(i).Item("Alert").ToString)
                Dim NNN As String = DS.Tables("Panel").Rows(i).Item("SAlert").ToString
                Select Case NNN
                    Case "قبل"
                        ' "قبل" rows show when the date is at most NN days ahead. With NN = 7, a
                        ' date 5 days ahead (N = 5) shows. So does any past date, because a
                        ' negative N is always below a non-negative NN.
                        If NN >= N Then
                            If Label1.Text = "" Then
                                Label1.Text = "'' " & DS.Tables("Panel").Rows(i).Item("Desc").ToString & " '' - " & DS.Tables("Panel").Rows(i).Item("Type").ToString & " : " & CDate(DS.Tables("Panel").Rows(i).Item("Date").ToString) & " متبقي " & N & " يوم"
                            Else
                                ' Further alerts are joined with spaces and a separator mark into
                                ' one line.
                                Label1.Text = Label1.Text & Space(10) & " ^_^ " & Space(10) & "'' " & DS.Tables("Panel").Rows(i).Item("Desc").ToString & " '' - " & DS.Tables("Panel").Rows(i).Item("Type").ToString & " : " & CDate(DS.Tables("Panel").Rows(i).Item("Date").ToString) & " متبقي " & N & " يوم"
                            End If
                        End If
                    Case "بعد"
                        ' "بعد" rows compare against the distance in days either way. With NN = 3,
                        ' a date 4 days ago (N = -4) shows, and so does a date 4 days ahead.
                        If NN <= Math.Abs(N) Then
                            If Label1.Text = "" Then
                                Label1.Text = "'' " & DS.Tables("Panel").Rows(i).Item("Desc").ToString & " '' - " & DS.Tables("Panel").Rows(i).Item("Type").ToString & " : " & CDate(DS.Tables("Panel").Rows(i).Item("Date").ToString) & " متبقي " & N & " يوم"
                            Else
                                Label1.Text = Label1.Text & Space(10) & " ^_^ " & Space(10) & "'' " & DS.Tables("Panel").Rows(i).Item("Desc").ToString & " '' - " & DS.Tables("Panel").Rows(i).Item("Type").ToString & " : " & CDate(DS.Tables("Panel").Rows(i).Item("Date").ToString) & " متبقي " & N & " يوم"
                            End If
                        End If
                    Case ""
                        ' Rows with no SAlert show only on the exact day. With NN = 0 that is the
                        ' date itself. The text carries no day count.
                        If NN = N Then
                            If Label1.Text = "" Then
                                Label1.Text = "'' " & DS.Tables("Panel").Rows(i).Item("Desc").ToString & " '' - " & DS.Tables("Panel").Rows(i).Item("Type").ToString & " : " & CDate(DS.Tables("Panel").Rows(i).Item("Date").ToString)
                            Else
                                Label1.Text = Label1.Text & Space(10) & " ^_^ " & Space(10) & "'' " & DS.Tables("Panel").Rows(i).Item("Desc").ToString & " '' - " & DS.Tables("Panel").Rows(i).Item("Type").ToString & " : " & CDate(DS.Tables("Panel").Rows(i).Item("Date").ToString)
                            End If
                        End If
                End Select
            Next i
            ' Emptying DS keeps the next Fill from adding the rows a second time.
            DS.Clear()
            ' The label starts fully off the left edge so that Timer2 scrolls it in.
            Label1.Left = -Label1.Width
            If Label1.Text <> "" Then Timer2.Enabled = True
        End If
        ' On the first tick of a new day the alerts are rebuilt and scrolling stops until then.
        If SDate <> Now.Date Then
            SDate = Now.Date
            Panel_Open = True
            Timer2.Enabled = False
        End If
    End Sub

    Private Sub Timer2_Tick(sender As System.Object, e As System.EventArgs) Handles Timer2.Tick
        If Label1.Text <> "" Then
            ' Once the label has moved past the right edge it wraps back to the left. Each tick
            ' moves it one pixel.
            If Label1.Left >= Panel1.Width Then Label1.Left = -Label1.Width
            Label1.Left = Label1.Left + 1
        End If
    End Sub

    Private Sub FrmMain_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Timer1 is started last, so the automatic open and the alerts begin only after the menus
        ' are disabled.
        DataName = ""
        GetConnection()
        Call Majeda()
        ' An empty flash serial means the protection device is absent. The user is warned, but
        ' loading goes on.
        If Get_Flash_Serial() = "" Then
            MsgBox("من فضلك ، أدخل دارة الحماية", MsgBoxStyle.Exclamation, STitle)
        End If
        Timer1.Enabled = True
    End Sub

    Private Sub FrmMain_SizeChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.SizeChanged
        ' The image file is loaded again from the startup folder on every size change.
        Me.BackgroundImage = Image.FromFile(Application.StartupPath & "/back.jpg")
    End Sub

    ''' <summary>
    ''' Closes both connections and then ends the whole application, not just this form.
    ''' </summary>
    Private Sub FrmMain_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        GSQLConnection.Close()
        AccessConnection.Close()
        End
    End Sub
#End Region

#Region "New"
    ''' <summary>
    ''' Unlike Open, this does not call Open_AC after the dialog, so the menus stay disabled until a
    ''' database is opened.
    ''' </summary>
    Private Sub MenuF1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuF1.Click
        GSQLConnection.Close()
        AccessConnection.Close()
        DataName = ""
        Call Majeda()
        FrmNew.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' FrmOpen is expected to set DataName. If it stays empty, the window keeps its no-database
    ''' state.
    ''' </summary>
    Private Sub MenuF2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuF2.Click, ToolF2.Click
        GSQLConnection.Close()
        AccessConnection.Close()
        Call Majeda()
        DataName = ""
        FrmOpen.ShowDialog(Me)
        If DataName <> "" Then Call Open_AC()
    End Sub

    ''' <summary>
    ''' Closes the current database and returns the window to the state it has before any open.
    ''' </summary>
    Private Sub MenuF3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MenuF3.Click
        GSQLConnection.Close()
        AccessConnection.Close()
        DataName = ""
        Call Majeda()
    End Sub

#End Region

    ''' <summary>
    ''' Each row of [Temp] names, in its Number field, a table in dbTemp that is dropped. Under
    ''' Resume Next, a drop that fails is skipped and the loop moves on.
    ''' </summary>
    Private Sub Delete_Temp_Tables()
        On Error Resume Next
        Dim dbR1 As New ADODB.Recordset
        Call Open_Rec(dbTemp, dbR1, "Select * From [Temp]")
        ' A recordset that did not open would fail the loop test, and Resume Next would then run
        ' the body again and again.
        If dbR1.State <> 1 Then Exit Sub
        While dbR1.EOF = False
            dbTemp.Execute("Drop table [" & dbR1.Fields("Number").Value & "]")
            dbR1.MoveNext()
        End While
        dbR1.Close()
    End Sub
End Class
