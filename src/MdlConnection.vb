Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports System.Management
Imports Microsoft.VisualBasic
Imports Microsoft.Win32
''' <summary>
''' Holds the program's shared state and services. This includes the signed-in user's rights and
''' currency settings, and one shared connection, command and reader for each SQL Server and Access
''' database in use. It also holds routines that choose and open those connections and derive the
''' machine and removable-drive serial strings. Because each command object is shared, only one
''' reader can be open on it at a time, so every routine closes its reader before returning.
''' </summary>
Module MdlConnection
    '////////////////////حقوق المستخدمين///////////////////////////////
    Public Footer As String = ""
    Public Header As String = ""

    ''' <summary>
    ''' Number of the Constants row that Read_Constants loads for the current user.
    ''' </summary>
    Public Users_Number As Long = 0
    Public Users_UserName As String = ""
    Public Users_CheckL(169) As Boolean
    ''' <summary>
    ''' Forty flags, indexes 0 to 39, filled by Read_Constants from columns Check0 through Check39.
    ''' </summary>
    Public Users_Check(39) As Boolean
    ''' <summary>
    ''' Main currency name. Get_Money looks this up in ACC_Y to fill Users_RmzMoney and Users_SolM.
    ''' </summary>
    Public Users_Money As String = ""
    Public Users_RmzMoney As String = ""
    ''' <summary>
    ''' Defaults to 1, and Get_Money resets it to 1 whenever its lookup fails.
    ''' </summary>
    Public Users_SolM As Double = 1
    Public Users_Money1 As String = ""
    Public Users_RmzMoney1 As String = ""
    Public Users_SolM1 As Double = 1
    Public Users_Money2 As String = ""
    Public Users_RmzMoney2 As String = ""
    Public Users_SolM2 As Double = 1
    Public Users_Money3 As String = ""
    Public Users_RmzMoney3 As String = ""
    Public Users_SolM3 As Double = 1
    Public Users_City As String = ""
    Public Users_Code1 As String = "", Users_Name1 As String = ""
    Public Users_Code2 As String = "", Users_Name2 As String = ""
    Public Users_Code3 As String = "", Users_Name3 As String = ""
    Public Users_Code4 As String = "", Users_Name4 As String = ""
    Public Users_NumCode1 As Long = 0
    Public Users_NumCode2 As Long = 0
    Public Users_NumCode3 As Long = 0
    Public Users_NumCode4 As Long = 0
    Public Users_Title1 As String = "", Users_Title2 As String = "", Users_Title3 As String = ""
    ''' <summary>
    ''' Default of 2 until Read_Constants overwrites it from the Digits column.
    ''' </summary>
    Public Users_Digits As Byte = 2
    Public Users_DataBase As String = ""
    Public DataName As String = ""
    Public NameData As String = ""
    ''' <summary>
    ''' GeneralConnection only changes this object's ConnectionString and reopens it. GSQLCmd,
    ''' created from it here, therefore stays bound without being reassigned.
    ''' </summary>
    Public GSQLConnection As New SqlClient.SqlConnection
    Public GSQLCmd As SqlCommand = GSQLConnection.CreateCommand
    Public GDR As SqlClient.SqlDataReader = Nothing

    ''' <summary>
    ''' GeneralConnection replaces this object with a new one, so AccessCmd is pointed at it again
    ''' after every open.
    ''' </summary>
    Public AccessConnection As New OleDbConnection
    Public AccessCmd As OleDbCommand = AccessConnection.CreateCommand
    Public AccessDR As OleDbDataReader = Nothing

    ''' <summary>
    ''' Mirrors the main SQL set so that OldGeneralConnection can keep a second database open beside
    ''' the main one.
    ''' </summary>
    Public OldGSQLConnection As New SqlClient.SqlConnection
    Public OldGSQLCmd As SqlCommand = OldGSQLConnection.CreateCommand
    Public OldGDR As SqlClient.SqlDataReader = Nothing

    Public OldAccessConnection As New OleDbConnection
    Public OldAccessCmd As OleDbCommand = OldAccessConnection.CreateCommand
    Public OldAccessDR As OleDbDataReader = Nothing

    ''' <summary>
    ''' Four elements, indexes 0 to 3.
    ''' </summary>
    Public SSP(3) As String
    Public MSolM As Double = 0

    ''' <summary>
    ''' Is_Save and New_Edit each have 31 elements, indexes 0 to 30.
    ''' </summary>
    Public F_Date As Date, T_Date As Date, Is_Save(30) As Boolean, New_Edit(30) As Boolean
    Public Is_SP As Boolean
    Public PassGo As Boolean
    Public Is_Eng As Boolean

    Public LPass As Boolean = False
    Public S_Date As String = "MM/dd/yyyy"
    Public R_Date As String = "MM/dd/yyyy"
    ''' <summary>
    ''' Used as the caption of every message box here and as the UserName value that marks a
    ''' compatible database in the Constants table.
    ''' </summary>
    Public STitle As String = "AL FENRITEC.NET FOR CARGO", gStr As String
    Public tCode As String, tName As String, tNoInv As String, tWhere As String, tNumErs As String
    Public TTi As String, TTi1 As String, gStr1 As String, SFilter As String
    Public tCity As String, tMoney As String, tCodeR As String
    '=====================================

    Public T_NumRec As Integer
    Public tNumInv As Integer

    Public NumP As Integer
    Public FoFo As Integer
    Public Type_Code As Integer
    '============== كارت مادة ==================
    Public CardG_Maden As Double = 0
    Public CardG_Daen As Double = 0
    Public CardG_Code As String = ""
    Public CardG_Name As String = ""
    Public CardG_Type As String = ""
    Public CardG_Mensure As String = ""
    Public CardG_Color As String = ""
    Public CardG_Note As String = ""
    Public CardG_Money As String = ""
    Public CardG_RMoney As String = ""
    Public CardG_Lines As String = ""
    Public CardG_Desc As String = ""
    Public CardG_SolM As Double = 0
    Public CardG_Qty As Double = 0
    Public CardG_UPrice As Double = 0
    Public CardG_Total As Double = 0
    Public CardG_Kg1 As Double = 0
    Public CardG_Kg2 As Double = 0
    Public CardG_Tard As Double = 0
    Public CardG_Date1 As Date = Date.Now
    Public CardG_Date2 As Date = Date.Now
    '========================================

    Public ReportCon As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Report\Report.mdb")
    ''' <summary>
    ''' Bound to the Report.mdb file in the Report folder under the startup path.
    ''' </summary>
    Public OleCmd As OleDbCommand = ReportCon.CreateCommand
    Public DataReportAdapter As OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Declared without a type, so the field is typed Object and reached late-bound.
    ''' </summary>
    Public DataReportSet = New DataSet()
    '===============================================================================================
    Public TempCon As New OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Temp\Temp.mdb")
    ''' <summary>
    ''' Bound to the Temp.mdb file in the Temp folder under the startup path.
    ''' </summary>
    Public TempOleCmd As OleDbCommand = TempCon.CreateCommand
    Public DataTempAdapter As OleDb.OleDbDataAdapter
    Public DataTempSet = New DataSet()

    Public dbTemp As New ADODB.Connection
    ''' <summary>
    ''' Arabic words for one through ten. Element i names the value i+1.
    ''' </summary>
    Public aWords1() As String = {"واحد", "إثنان", "ثلاثة", "أربعة", "خمسة", "ستة", "سبعة", "ثمانية", "تسعة", "عشرة"}
    ''' <summary>
    ''' Arabic words for eleven through nineteen. Element i names the value i+11.
    ''' </summary>
    Public aWords2() As String = {"إحدى عشر", "إثنا عشر", "ثلاثة عشر", "أربعة عشر", "خمسة عشر", "ستة عشر", "سبعة عشر", "ثمانية عشر", "تسعة عشر"}
    ''' <summary>
    ''' Arabic tens from ten to ninety. Element i names (i+1)×10.
    ''' </summary>
    Public aWords3() As String = {"عشرة", "عشرون", "ثلاثون", "أربعون", "خمسون", "ستون", "سبعون", "ثمانون", "تسعون"}
    Public aWords4() As String = {"مئة", "مئتان", "ثلاثمائة", "أربعمائة", "خمسمائة", "ستمائة", "سبعمائة", "ثمانمائة", "تسعمائة"}
    ''' <summary>
    ''' Arabic thousands with ten entries, from one thousand to ten thousand.
    ''' </summary>
    Public aWords5() As String = {"ألف", "ألفان", "ثلاثة آلاف", "أربعة آلاف", "خمسة آلاف", "ستة آلاف", "سبعة آلاف", "ثمانية آلاف", "تسعة آلاف", "عشرة آلاف"}
    ''' <summary>
    ''' Arabic millions with ten entries, from one million to ten million.
    ''' </summary>
    Public aWords6() As String = {"مليون", "مليونين", "ثلاثة ملايين", "أربعة ملايين", "خمسة ملايين", "ستة ملايين", "سبعة ملايين", "ثمانية ملايين", "تسعة ملايين", "عشرة ملايين"}
    Public eWords1() As String = {"One", "Two", "Three", "Four", "Five", "Six", "Seven", "Eight", "Nine", "Ten"}
    Public eWords2() As String = {"Eleven", "Twelve", "Thirteen", "Fourteen", "Fifteen", "Sixteen", "Seventeen", "Eighteen", "Nineteen"}
    Public eWords3() As String = {"Ten", "Twenty", "Thirty", "Fourty", "Fifty", "Sixty", "Seventy", "Eighty", "Ninety"}
    Public eWords4() As String = {"One hundred", "Two hundred", "Three hundred", "Four hundred", "Five hundred", "Six hundred", "Seven hundred", "Eight hundred", "Nine hundred"}
    Public eWords5() As String = {"One thousand", "Two thousand", "Three thousand", "Four thousand", "Five thousand", "Six thousand", "Seven thousand", "Eight thousand", "Nine thousand", "Ten thousand"}
    ''' <summary>
    ''' English millions with nine entries, from one million to nine million.
    ''' </summary>
    Public eWords6() As String = {"One million", "Two million", "Three million", "Four million", "Five million", "Six million", "Seven million", "Eight million", "Nine million"}

    '==========================================================
    Public Flash_Driver As String = ""
    ''' <summary>
    ''' Accepted removable-drive serials. Get_Flash_Serial compares each drive's Make_Flash_Serial
    ''' output against every entry here.
    ''' </summary>
    Public Flash() As String = {"5368575850495472", "4957756868755571", "4955505457705554", "5868517258725250", "5257576872567451", "5155687250545570", "6853715868505774", "5253745171525550", "5049755749535551", "4955686872534949", "5668506849725158", "5057515658495575", "5168755851547170", "5868517150517255", "5657537049715174", "7571555271717068", "5151575175535553", "5351587057727250", "5455707070545070", "5751725455745158", "5749746871725050", "5468745253567249", "5274497053704955", "5249517454725374", "7071535271585452", "7257547057515070", "6871564971685372", "4971575472535554", "6871757154537457", "5168547052525570", "7471565752755368", "4955577555515472", "7257685156505749", "5555755157535875", "5171495571717151", "7057514971565849", "7074527072537458", "7551545674555452", "5755565372755849", "5857577152544971", "5274705158585870", "5355727175545555", "5574755657577455", "5855505275527257", "7271517555717155", "7251537151576853", "7468555751547074", "7153567549545472", "5171585649745457", "7471687151537153", "7468714956575351", "5654577154565152", "5349687258745574", "5250535351534954", "5670545270557554", "5872757251585474"}

    ''' <summary>
    ''' True selects SQL Server and False selects Access. GetConnection sets it from the SType
    ''' column.
    ''' </summary>
    Public DatabaseType As Boolean = True
    ''' <summary>
    ''' GetConnection sets at most one of these three flags. Read_SrvrConnectionString,
    ''' CreateDatabase and AttachDatabase test them in the order local, IP address, name.
    ''' </summary>
    Public LocalComputer As Boolean = False
    Public ServerByIPAddress As Boolean = False
    Public ServerByName As Boolean = False
    Public SrvrConnectionString As String = ""
    Public ServerIPAddress As String
    Public ServerName As String
    ''' <summary>
    ''' Connection to the local settings file, DataBase.Mdb. Open_DatabaseAccess replaces it through
    ''' its ByRef parameter.
    ''' </summary>
    Public WithEvents Cn As New OleDb.OleDbConnection
    Public WithEvents Cmd As New OleDb.OleDbCommand
    Public DR As OleDb.OleDbDataReader
    '=================================================================
    Public Function GenerateArchitecture()
        Dim Architecture
        Dim Registro As RegistryKey = My.Computer.Registry.LocalMachine
        Dim SubRegistro As RegistryKey = Registro.OpenSubKey("Hardware\Description\System\CentralProcessor\0")
        Architecture = SubRegistro.GetValue("Identifier").ToString
        If Architecture.Contains("x86") Then
            Return "32"
        Else
            Return "64"
        End If
    End Function

    ''' <summary>
    ''' Builds the server part of the SQL connection string, ending in ";" so that callers can
    ''' append "Initial Catalog=...;". The local case uses the machine name as the default instance.
    ''' The other two cases target the SQLExpress named instance, and the IP form forces TCP/IP
    ''' through DBMSSOCN. If no flag is set, the previous string is kept unchanged.
    ''' </summary>
    Public Sub Read_SrvrConnectionString()

        If LocalComputer Then
            SrvrConnectionString = "Data Source=" & My.Computer.Name & ";Integrated Security=SSPI;"

        ElseIf ServerByIPAddress Then
            SrvrConnectionString = "Data Source=" & ServerIPAddress & "\SQLExpress;Network Library=DBMSSOCN;Integrated Security=SSPI;"

        ElseIf ServerByName Then
            SrvrConnectionString = "Data Source=" & ServerName & "\SQLExpress;Integrated Security=SSPI;"
        End If
    End Sub

    ''' <summary>
    ''' Reads the server settings from the first row of ConnectionToServer in DataBase.Mdb under the
    ''' startup path, then rebuilds SrvrConnectionString. Any error is shown in a message box, and
    ''' the flags keep whatever values had been set before the failure.
    ''' </summary>
    Public Sub GetConnection()
        Try
            ' This PassGo value is overwritten by GeneralConnection, which calls this routine
            ' first.
            PassGo = Open_DatabaseAccess(Cn, Application.StartupPath & "\DataBase.Mdb")
            Cmd.CommandText = "SELECT * FROM ConnectionToServer"
            Cmd.Connection = Cn
            DR = Cmd.ExecuteReader
            ' The server flags and values are cleared before reading, so settings from an earlier
            ' call cannot carry over into a local or differently configured row.
            ServerByIPAddress = False
            ServerIPAddress = ""
            ServerByName = False
            ServerName = ""
            ' Only the first row is read, so the table is expected to hold a single settings row.
            DR.Read()
            DatabaseType = DR("SType")
            If DR("OnLocalComputer") = True Then
                LocalComputer = True
            Else
                LocalComputer = False
            End If

            If Not LocalComputer Then
                ' For a non-local server, a non-empty ServerIPAddress takes priority, and
                ' ServerName is read only when the IP column is empty.
                If DR("ServerIPAddress") <> "" Then
                    ServerByName = False
                    ServerByIPAddress = True
                    ServerIPAddress = DR("ServerIPAddress")
                Else
                    ServerByIPAddress = False
                    ServerByName = True
                    ServerName = DR("ServerName")
                End If
            End If
            DR.Close()

            '============================================
            Read_SrvrConnectionString()

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, STitle)
        Finally
            ' The settings connection is closed whether the read succeeded or failed.
            If Cn IsNot Nothing Then Cn.Close()
        End Try
    End Sub

    ''' <summary>
    ''' Re-reads the server settings, closes both main connections, then opens exactly one of them
    ''' according to DatabaseType. GStr is a catalog name for SQL Server and a file path for Access.
    ''' With Oky set, the database must contain a Constants row whose UserName equals STitle, or
    ''' PassGo becomes False. An exception also sets PassGo to False, but its message is shown only
    ''' when Oky is set.
    ''' </summary>
    Public Sub GeneralConnection(ByVal GStr As String, Optional ByVal Oky As Boolean = False)

        GetConnection()
        Try
            GSQLConnection.Close()
            AccessConnection.Close()

            If DatabaseType = True Then
                ' Example: a prefix of "Data Source=PC1;Integrated Security=SSPI;" with GStr "Acc"
                ' gives "...Integrated Security=SSPI;Initial Catalog=Acc;".
                GSQLConnection.ConnectionString = SrvrConnectionString & "Initial Catalog=" & GStr & ";"
                GSQLConnection.Open()
                GDR = Nothing
                PassGo = True
                GSQLCmd.CommandType = CommandType.Text
                If Oky = True Then
                    GSQLCmd.CommandText = "SELECT * FROM Constants Where [UserName] = '" & STitle & "'"
                    GDR = GSQLCmd.ExecuteReader
                    GDR.Read()
                    ' HasRows reports whether the query returned any row, so a database with no
                    ' matching Constants row is rejected here.
                    If GDR.HasRows = False Then
                        PassGo = False
                        MsgBox("قاعدة البيانات غير متوافقة مع هذا البرنامج", MsgBoxStyle.Information, STitle)
                    End If
                    GDR.Close()
                End If
            Else
                AccessConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:DataBase Password=YOUR_DB_PASSWORD;Data Source=" & GStr & ";")
                AccessConnection.Open()
                AccessDR = Nothing
                PassGo = True
                AccessCmd.CommandType = CommandType.Text
                ' Required because the line that creates the connection replaced the object
                ' AccessCmd was bound to.
                AccessCmd.Connection = AccessConnection
                If Oky = True Then
                    AccessCmd.CommandText = "SELECT * FROM Constants Where [UserName] = '" & STitle & "'"
                    AccessDR = AccessCmd.ExecuteReader
                    AccessDR.Read()
                    If AccessDR.HasRows = False Then
                        PassGo = False
                        MsgBox("قاعدة البيانات غير متوافقة مع هذا البرنامج", MsgBoxStyle.Information, STitle)
                    End If
                    AccessDR.Close()
                End If
            End If
        Catch ex As Exception
            If Oky = True Then
                MsgBox(ex.Message, MsgBoxStyle.OkOnly, STitle)
            End If
            PassGo = False
        End Try
    End Sub

    ''' <summary>
    ''' Works like GeneralConnection but on the Old connection set. It does not call GetConnection,
    ''' so it relies on DatabaseType and SrvrConnectionString left by an earlier call. It writes the
    ''' same PassGo flag as GeneralConnection.
    ''' </summary>
    Public Sub OldGeneralConnection(ByVal GStr As String, ByVal Oky As Boolean)

        Try
            OldGSQLConnection.Close()
            OldAccessConnection.Close()

            If DatabaseType = True Then
                OldGSQLConnection.ConnectionString = SrvrConnectionString & "Initial Catalog=" & GStr & ";"
                OldGSQLConnection.Open()
                OldGDR = Nothing
                PassGo = True
                OldGSQLCmd.CommandType = CommandType.Text
                If Oky = True Then
                    OldGSQLCmd.CommandText = "SELECT * FROM Constants Where [UserName] = '" & STitle & "'"
                    OldGDR = OldGSQLCmd.ExecuteReader
                    OldGDR.Read()
                    If OldGDR.HasRows = False Then
                        PassGo = False
                        MsgBox("قاعدة البيانات غير متوافقة مع هذا البرنامج", MsgBoxStyle.Information, STitle)
                    End If
                    OldGDR.Close()
                End If
            Else
                OldAccessConnection = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:DataBase Password=YOUR_DB_PASSWORD;Data Source=" & GStr & ";")
                OldAccessConnection.Open()
                OldAccessDR = Nothing
                PassGo = True
                OldAccessCmd.CommandType = CommandType.Text
                OldAccessCmd.Connection = OldAccessConnection
                If Oky = True Then
                    OldAccessCmd.CommandText = "SELECT * FROM Constants Where [UserName] = '" & STitle & "'"
                    OldAccessDR = OldAccessCmd.ExecuteReader
                    OldAccessDR.Read()
                    If OldAccessDR.HasRows = False Then
                        PassGo = False
                        MsgBox("قاعدة البيانات غير متوافقة مع هذا البرنامج", MsgBoxStyle.Information, STitle)
                    End If
                    OldAccessDR.Close()
                End If
            End If
        Catch ex As Exception
            If Oky = True Then
                MsgBox(ex.Message, MsgBoxStyle.OkOnly, STitle)
            End If
            PassGo = False
        End Try
    End Sub

    ''' <summary>
    ''' Creates a new SQL Server database from the master catalog, with its data file and log file
    ''' placed in Folder. Returns True when the connection is still open after the statement runs,
    ''' and False after an error, which is shown in full. Any other case falls through to the
    ''' default False.
    ''' </summary>
    Public Function CreateDatabase(ByVal SFile As String, ByVal Folder As String) As Boolean

        Dim SrvName As String = ""

        If LocalComputer Then
            SrvName = My.Computer.Name
        ElseIf ServerByIPAddress Then
            ' The Network Library setting rides inside the server name, so it lands in the
            ' connection string built below.
            SrvName = ServerIPAddress & "\SQLExpress;Network Library=DBMSSOCN"
        ElseIf ServerByName Then
            SrvName = ServerName & "\SQLExpress"
        End If


        Dim Connecter As New SqlConnection("Data Source=" & SrvName & ";Initial Catalog=Master;Integrated Security=SSPI;")

        ' Brackets are doubled inside bracketed names, and single quotes are doubled inside the
        ' file-path literals. Folder is joined directly to SFile, so it must end with a path
        ' separator. Example: Folder "D:\Data\" with SFile "Acc" gives the files D:\Data\Acc.MDF
        ' and D:\Data\Acc_Log.ldf.
        Dim creatDatabase As New SqlCommand("CREATE DATABASE [" & Replace(SFile, "]", "]]") & "] ON PRIMARY " & _
        "(NAME = [" & Replace(SFile, "]", "]]") & "], FILENAME = '" & Replace(Folder & SFile, "'", "''") & ".MDF') " & _
        "LOG ON (NAME = [" & Replace(SFile, "]", "]]") & "_Log], FILENAME = '" & Replace(Folder & SFile, "'", "''") & "_Log.ldf') ", Connecter)

        Try
            Connecter.Open()
            creatDatabase.ExecuteNonQuery()
            If Connecter.State = ConnectionState.Open Then
                Connecter.Close()
                Return True
            End If
        Catch ex As Exception
            Connecter.Close()
            MessageBox.Show(ex.ToString)
            Return False
        End Try
    End Function
    ''' <summary>
    ''' Same server selection and file naming as CreateDatabase, but FOR ATTACH registers existing
    ''' .MDF and _Log.ldf files instead of creating new ones.
    ''' </summary>
    Public Function AttachDatabase(ByVal SFile As String, ByVal Folder As String) As Boolean

        Dim SrvName As String = ""

        If LocalComputer Then
            SrvName = My.Computer.Name
        ElseIf ServerByIPAddress Then
            SrvName = ServerIPAddress & "\SQLExpress;Network Library=DBMSSOCN"
        ElseIf ServerByName Then
            SrvName = ServerName & "\SQLExpress"
        End If


        Dim Connecter As New SqlConnection("Data Source=" & SrvName & ";Initial Catalog=Master;Integrated Security=SSPI;")

        Dim creatDatabase As New SqlCommand("CREATE DATABASE [" & Replace(SFile, "]", "]]") & "] ON PRIMARY " & _
        "(NAME = [" & Replace(SFile, "]", "]]") & "], FILENAME = '" & Replace(Folder & SFile, "'", "''") & ".MDF') " & _
        "LOG ON (NAME = [" & Replace(SFile, "]", "]]") & "_Log], FILENAME = '" & Replace(Folder & SFile, "'", "''") & "_Log.ldf') FOR ATTACH ", Connecter)
        Try
            Connecter.Open()
            creatDatabase.ExecuteNonQuery()
            If Connecter.State = ConnectionState.Open Then
                Connecter.Close()
                Return True
            End If
        Catch ex As Exception
            Connecter.Close()
            MessageBox.Show(ex.ToString)
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Closes whatever connection the caller's variable holds, then replaces it with a new Jet
    ''' connection to SFileName and opens it. Because the parameter is ByRef, the caller's variable
    ''' ends up pointing to the new connection. Any error jumps to L0, which returns False and sets
    ''' the caller's variable to Nothing.
    ''' </summary>
    Public Function Open_DatabaseAccess(ByRef DataName As OleDb.OleDbConnection, ByVal SFileName As String) As Boolean

        On Error GoTo L0
        CLose_DataBaseAccess(DataName)
        DataName = New OleDb.OleDbConnection("Provider=Microsoft.Jet.OLEDB.4.0;Jet OLEDB:DataBase Password=YOUR_DB_PASSWORD;Data Source=" & SFileName & ";")
        DataName.Open()
        If DataName Is Nothing AndAlso DataName.State = ConnectionState.Closed Then
        Else
            Return True
        End If

' Reached only through an error, because the successful path returns True first.
L0:
        Open_DatabaseAccess = False
        CLose_DataBaseAccess(DataName)
    End Function

    ''' <summary>
    ''' Errors are ignored, so passing Nothing or an already closed connection is harmless. The
    ''' caller's variable is always left as Nothing.
    ''' </summary>
    Public Sub CLose_DataBaseAccess(ByRef DataName As OleDb.OleDbConnection)

        On Error Resume Next
        DataName.Close()
        DataName = Nothing
    End Sub

    ''' <summary>
    ''' Opens STable on TData with a keyset cursor and optimistic locking, closing the recordset
    ''' first if its State is 1, which is open. Returns RecordCount while the recordset is open and
    ''' 0 when the open fails. A keyset cursor supplies a real count, whereas a forward-only cursor
    ''' would report -1.
    ''' </summary>
    Public Function Open_Rec(ByVal TData As ADODB.Connection, ByRef DataRc As ADODB.Recordset, ByVal STable As String) As Integer
        Try
            If DataRc.State = 1 Then DataRc.Close()
            DataRc.Open(STable, TData, ADODB.CursorTypeEnum.adOpenKeyset, ADODB.LockTypeEnum.adLockOptimistic)

        Catch ex As Exception
            Open_Rec = 0
        Finally
            If DataRc.State = 1 Then Open_Rec = DataRc.RecordCount
        End Try
    End Function

    ''' <summary>
    ''' Repeatedly reads the Net flag of the first Users row until it is False, then sets Net to
    ''' True through Data_UpDate, acting as a wait-then-claim flag that Close_Net releases. Any
    ''' error leaves the routine at once without setting the flag. The SQL branch writes the string
    ''' 'True', while Access takes its Boolean literal.
    ''' </summary>
    Public Sub Open_Net()

        On Error Resume Next
        Dim NT As Boolean = True

        If DatabaseType = True Then
            GSQLCmd.CommandText = "SELECT * FROM [Users]"
            Do While NT
                GDR = GSQLCmd.ExecuteReader
                GDR.Read()
                NT = GDR("Net")
                GDR.Close()
                If Err.Number <> 0 Then Exit Sub
            Loop
            Data_UpDate("Users", "[Net] = 'True'", "")
        Else
            AccessCmd.CommandText = "SELECT * FROM [Users]"
            Do While NT
                AccessDR = AccessCmd.ExecuteReader
                AccessDR.Read()
                NT = AccessDR("Net")
                AccessDR.Close()
                If Err.Number <> 0 Then Exit Sub
            Loop
            Data_UpDate("Users", "[Net] = True", "")
        End If
    End Sub

    ''' <summary>
    ''' Clears the Net flag so that a caller waiting in Open_Net can continue.
    ''' </summary>
    Public Sub Close_Net()
        If DatabaseType = True Then
            Data_UpDate("Users", "[Net] = 'False'", "")
        Else
            Data_UpDate("Users", "[Net] = False", "")
        End If
    End Sub

    ''' <summary>
    ''' Looks up the currency SMoney in ACC_Y and copies its RMoney and SolM into the main user
    ''' fields, doubling single quotes in the value. If any step fails, such as no matching row, the
    ''' symbol is reset to "" and the rate to 1.
    ''' </summary>
    Public Sub Get_Money(ByVal SMoney As String)
        On Error Resume Next
        If DatabaseType = True Then
            GSQLCmd.CommandText = "SELECT * FROM [ACC_Y] Where [Money] = '" & Replace(SMoney, "'", "''") & "'"
            GDR = GSQLCmd.ExecuteReader
            GDR.Read()
            Users_RmzMoney = GDR("RMoney")
            Users_SolM = GDR("SolM")
            GDR.Close()
        Else
            AccessCmd.CommandText = "SELECT * FROM [ACC_Y] Where [Money] = '" & Replace(SMoney, "'", "''") & "'"
            AccessDR = AccessCmd.ExecuteReader
            AccessDR.Read()
            Users_RmzMoney = AccessDR("RMoney")
            Users_SolM = AccessDR("SolM")
            AccessDR.Close()
        End If
        If Err.Number <> 0 Then
            Users_RmzMoney = ""
            Users_SolM = 1
        End If
    End Sub

    ''' <summary>
    ''' Loads the Constants row for Users_Number into the Users_ fields, then refreshes the main
    ''' currency symbol and rate through Get_Money. Errors are skipped, so a missing or failing
    ''' column leaves its field at its previous value while the remaining fields still load.
    ''' </summary>
    Public Sub Read_Constants()

        On Error Resume Next
        Dim X As Integer
        If DatabaseType = True Then
            GSQLCmd.CommandText = "SELECT * FROM [Constants] Where [Number] = " & Users_Number
            GDR = GSQLCmd.ExecuteReader
            GDR.Read()
            For X = 0 To 39
                ' Str puts a leading space before positive numbers, for example Str(5) gives " 5",
                ' so Trim is needed to form "Check5".
                Users_Check(X) = GDR("Check" & Trim(Str(X)))
            Next
            Users_Money = GDR("Money")
            Users_Money1 = GDR("Money1")
            Users_RmzMoney1 = GDR("RMoney1")
            Users_SolM1 = GDR("SolM1")
            Users_Money2 = GDR("Money2")
            Users_RmzMoney2 = GDR("RMoney2")
            Users_SolM2 = GDR("SolM2")
            Users_Money3 = GDR("Money3")
            Users_RmzMoney3 = GDR("RMoney3")
            Users_SolM3 = GDR("SolM3")
            Users_City = GDR("City")
            Users_Code1 = GDR("Code1")
            Users_Name1 = GDR("Name1")
            Users_Code2 = GDR("Code2")
            Users_Name2 = GDR("Name2")
            Users_Code3 = GDR("Code3")
            Users_Name3 = GDR("Name3")
            Users_Code4 = GDR("Code4")
            Users_Name4 = GDR("Name4")
            Users_NumCode1 = GDR("NumCode1")
            Users_NumCode2 = GDR("NumCode2")
            Users_NumCode3 = GDR("NumCode3")
            Users_NumCode4 = GDR("NumCode4")
            Users_Title1 = GDR("Title1")
            Users_Title2 = GDR("Title2")
            Users_Title3 = GDR("Title3")
            Users_Digits = GDR("Digits")
            Users_DataBase = GDR("DataBase")
            GDR.Close()
        Else
            AccessCmd.CommandText = "SELECT * FROM [Constants] Where [Number] = " & Users_Number
            AccessDR = AccessCmd.ExecuteReader
            AccessDR.Read()
            For X = 0 To 39
                Users_Check(X) = AccessDR("Check" & Trim(Str(X)))
            Next
            Users_Money = AccessDR("Money")
            Users_Money1 = AccessDR("Money1")
            Users_RmzMoney1 = AccessDR("RMoney1")
            Users_SolM1 = AccessDR("SolM1")
            Users_Money2 = AccessDR("Money2")
            Users_RmzMoney2 = AccessDR("RMoney2")
            Users_SolM2 = AccessDR("SolM2")
            Users_Money3 = AccessDR("Money3")
            Users_RmzMoney3 = AccessDR("RMoney3")
            Users_SolM3 = AccessDR("SolM3")
            Users_City = AccessDR("City")
            Users_Code1 = AccessDR("Code1")
            Users_Name1 = AccessDR("Name1")
            Users_Code2 = AccessDR("Code2")
            Users_Name2 = AccessDR("Name2")
            Users_Code3 = AccessDR("Code3")
            Users_Name3 = AccessDR("Name3")
            Users_Code4 = AccessDR("Code4")
            Users_Name4 = AccessDR("Name4")
            Users_NumCode1 = AccessDR("NumCode1")
            Users_NumCode2 = AccessDR("NumCode2")
            Users_NumCode3 = AccessDR("NumCode3")
            Users_NumCode4 = AccessDR("NumCode4")
            Users_Title1 = AccessDR("Title1")
            Users_Title2 = AccessDR("Title2")
            Users_Title3 = AccessDR("Title3")
            Users_Digits = AccessDR("Digits")
            Users_DataBase = AccessDR("DataBase")
            AccessDR.Close()
        End If
        ' Runs after either branch, using the Money value just loaded.
        Get_Money(Users_Money)
    End Sub

    ''' <summary>
    ''' Rounds up to the next whole number only when the first decimal digit is non-zero, and
    ''' otherwise truncates. Example: 12.34 becomes 123.4, then 123, whose last digit 3 is non-zero,
    ''' so the result is 13. Example: 12.05 becomes 120.5, then 120, whose last digit is 0, so the
    ''' result is 12. Digits after the first decimal place are ignored.
    ''' </summary>
    Public Function Int_Rod(ByVal Number As Double) As Double
        On Error Resume Next
        Dim Dec As Double = Number * 10
        Dec = Int(Dec)
        Dim tNo As String = Trim(Str(Dec))
        tNo = Mid(tNo, Len(tNo), 1)
        If Val(tNo) <> 0 Then Number += 1
        Return Int(Number)
    End Function

    ''' <summary>
    ''' Turns each character into two digits, so the output is twice as long as the input. Example:
    ''' "7" has code 55, and (55²)\55+1 = 56. Then 56² + 2525 = 5661, whose first two digits give
    ''' "56".
    ''' </summary>
    Public Function Make_Flash_Serial(ByVal StrMACAddress As String) As String

        Dim StrX2 As Integer
        Dim NewM As String
        Dim SV As Integer
        NewM = ""
        For SV = 1 To Len(StrMACAddress)
            StrX2 = (Asc(Mid(StrMACAddress, SV, 1)) ^ 2) \ Asc(Mid(StrMACAddress, SV, 1)) + 1
            StrX2 = (StrX2 ^ 2) + 2525
            NewM = NewM & Mid(StrX2, 1, 2)
        Next SV
        Return NewM

    End Function

    ''' <summary>
    ''' Queries WMI for removable disks, where DriveType is 2, and derives each disk's serial from
    ''' its VolumeSerialNumber with colons removed. On the first match with an entry in Flash, it
    ''' records the drive's DeviceID in Flash_Driver and returns the derived serial. When nothing
    ''' matches, or any error occurs, Flash_Driver is cleared and "" is returned.
    ''' </summary>
    Public Function Get_Flash_Serial() As String
        Try

            Dim RESULT As Boolean = False

            Dim NewSerial As String = ""

            Dim Str As String = "SELECT * FROM Win32_LogicalDisk Where DriveType = 2"
            Dim WMI As New ManagementObjectSearcher(Str)
            For Each Obj As ManagementObject In WMI.Get
                NewSerial = Make_Flash_Serial(Obj("VolumeSerialNumber").ToString.Replace(":", ""))
                For Each index As String In Flash
                    If index = NewSerial Then
                        Flash_Driver = Obj("DeviceID").ToString
                        RESULT = True
                        Exit For
                    End If
                Next
                ' The inner Exit For leaves only the Flash loop, so RESULT is needed to stop
                ' scanning further disks.
                If RESULT Then Exit For
            Next

            If RESULT Then
                Return NewSerial
            Else
                Flash_Driver = ""
                Return ""
            End If
        Catch ex As Exception
            Flash_Driver = ""
            Return ""
        End Try
    End Function

    ''' <summary>
    ''' Keeps each character whose Val is non-zero, which covers the digits 1 to 9. Any other
    ''' character, including "0" and letters, is replaced by the first digit of its character code,
    ''' so the output is as long as the input. Example: "A0B5" gives "6" (A is 65), "4" (0 is 48),
    ''' "6" (B is 66) and "5", forming "6465".
    ''' </summary>
    Public Function Make_MacAddress(ByVal StrMACAddress As String) As String
        Dim StrX2 As Integer, SV As Integer

        Dim NewM As String
        NewM = ""
        For SV = 1 To Len(StrMACAddress)

            If Val(Mid(StrMACAddress, SV, 1)) <> 0 Then
                NewM = NewM & Mid(StrMACAddress, SV, 1)
            Else
                StrX2 = Asc(Mid(StrMACAddress, SV, 1))
                NewM = NewM & Mid(StrX2, 1, 1)
            End If
        Next SV
        Return NewM
    End Function

    ''' <summary>
    ''' Reads the SerialNumber of every Win32_BaseBoard instance through late-bound WMI and joins
    ''' them. The ":" separators added between multiple boards are stripped again before
    ''' Make_MacAddress encodes the result.
    ''' </summary>
    Public Function MacAddress() As String

        Dim SerialBoard As String = ""
        Dim OWMI As Object = GetObject("WinMgmts:")
        Dim OObjs As Object = OWMI.InstancesOf("Win32_BaseBoard")
        For Each Obj In OObjs
            SerialBoard += Obj.SerialNumber.ToString
            If OObjs.Count > 1 Then SerialBoard += ":"
        Next
        Return Make_MacAddress(SerialBoard.Replace(":", ""))
    End Function

    ''' <summary>
    ''' Uses the same per-character formula as Make_Flash_Serial but keeps only the second digit,
    ''' giving one digit per character. Example: "7" gives 5661 and therefore "6". SV is a Byte, so
    ''' the input must stay within 255 characters.
    ''' </summary>
    Public Function Ascii_Str(ByVal SS As String) As String
        Dim StrX As Long, SV As Byte
        Dim NewM As String
        NewM = ""

        For SV = 1 To Len(SS)
            StrX = (Asc(Mid(SS, SV, 1)) ^ 2) \ Asc(Mid(SS, SV, 1)) + 1
            StrX = (StrX ^ 2) + 2525
            NewM = NewM & Mid(StrX, 2, 1)
        Next SV
        Return NewM
    End Function

    ''' <summary>
    ''' Mixes Code_Str into a digit string of the same length in two passes. Characters that are not
    ''' digits count as 0 through Val. Worked example with "12": Ascii_Str gives "01", so the first
    ''' pass yields 1+0 = 1 and 2+1 = 3, giving "13". The reversed input is "21", and the second
    ''' pass yields 2+1+1 = 4 and 1+3+2 = 6, giving "46".
    ''' </summary>
    Public Function Get_Serial(ByVal Code_Str As String) As String

        Dim AsciiStr As String = "", NewCode As String = "", S As String = ""

        AsciiStr = Ascii_Str(Code_Str)

        Dim A As Integer, B As Integer, C As Integer
        For I As Integer = 1 To Len(Code_Str)
            A = Val(Mid(Code_Str, I, 1))
            B = Val(Mid(AsciiStr, I, 1))
            C = A + B
            ' Each sum lies between 0 and 18, and for two-digit sums the second character is the
            ' units digit. For example, 14 contributes "4".
            If C <= 9 Then
                NewCode = NewCode & C
            Else
                NewCode = NewCode & Mid(Trim(Str(C)), 2, 1)
            End If
        Next

        AsciiStr = ""
        ' Builds the reverse of Code_Str, which the second pass pairs with NewCode.
        For I As Integer = Len(Code_Str) To 1 Step -1
            AsciiStr = AsciiStr & Mid(Code_Str, I, 1)
        Next

        Dim A1 As Integer, B1 As Integer, C1 As Integer

        For I As Integer = 1 To Len(Code_Str)
            A1 = Val(Mid(AsciiStr, I, 1))
            B1 = Val(Mid(NewCode, I, 1))
            C1 = A1 + B1 + I
            If C1 <= 9 Then
                S = S & C1
            Else
                S = S & Mid(Trim(Str(C1)), 2, 1)
            End If
        Next

        Return S

    End Function

End Module
