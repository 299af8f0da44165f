' Stand-in for SQL Server Management Objects (Microsoft.SqlServer.Management.Smo and .Common).
' NuGet serves the real library (Microsoft.SqlServer.SqlManagementObjects), but it works only
' against a running SQL Server through Microsoft.Data.SqlClient, and there is none here: the SQL
' Server databases are the data engine stand-in's SQLite files, registered by catalog name
' (stubs/DataEngine.vb). Only the members Module5.vb and frmLServer.vb call. A full backup is a
' copy of the catalog's file in the device file; a restore checks that the backup file is a
' readable database and copies it over the catalog's file.
Namespace Global.Microsoft.SqlServer.Management.Common

    Public Class ServerConnection
        Public ReadOnly SqlConnectionObject As System.Data.SqlClient.SqlConnection
        Public Sub New(ByVal Connection As System.Data.SqlClient.SqlConnection)
            SqlConnectionObject = Connection
        End Sub
    End Class
End Namespace

Namespace Global.Microsoft.SqlServer.Management.Smo

    Public Enum BackupActionType
        Database = 0
    End Enum

    Public Enum RestoreActionType
        Database = 0
    End Enum

    Public Enum BackupTruncateLogType
        Truncate = 0
    End Enum

    Public Enum DeviceType
        File = 2
    End Enum

    Public Class Database
        Public ReadOnly Property Name As String
        Friend Sub New(ByVal DbName As String)
            Name = DbName
        End Sub
    End Class

    ' The server is always this machine: its databases are the catalogs of the register.
    Public Class Server
        Friend ReadOnly Detached As New Dictionary(Of String, String)(StringComparer.OrdinalIgnoreCase)

        Public Sub New(ByVal Connection As Microsoft.SqlServer.Management.Common.ServerConnection)
        End Sub

        Public ReadOnly Property Databases As IEnumerable(Of Database)
            Get
                Return DataEngine.Engine.Catalogs.Select(Function(N) New Database(N)).ToList
            End Get
        End Property

        ' No other sessions exist here to be ended.
        Public Sub KillAllProcesses(ByVal DatabaseName As String)
        End Sub

        ' Takes the catalog off the register; its file stays, and a restore through this server
        ' puts the database back into that file.
        Public Sub DetachDatabase(ByVal DatabaseName As String, ByVal UpdateStatistics As Boolean)
            Dim F As String = DataEngine.Engine.CatalogFile(DatabaseName)
            If F Is Nothing Then Throw New InvalidOperationException("Database '" & DatabaseName & "' does not exist.")
            Detached(DatabaseName) = F
            DataEngine.Engine.Unregister(DatabaseName)
        End Sub
    End Class

    Public Class BackupDeviceItem
        Public Property Name As String
        Public Property DeviceType As DeviceType
        Public Sub New(ByVal Name As String, ByVal DeviceType As DeviceType)
            Me.Name = Name
            Me.DeviceType = DeviceType
        End Sub
    End Class

    Public Class BackupDeviceList
        Inherits List(Of BackupDeviceItem)

        ' The one file device, as a path of this machine.
        Friend Function FilePath() As String
            If Count <> 1 OrElse Item(0).DeviceType <> DeviceType.File Then Throw New NotSupportedException("One file device is supported.")
            Return DataEngine.Engine.ResolvePath(Item(0).Name)
        End Function
    End Class

    Public Class Backup
        Public Property Action As BackupActionType
        Public Property BackupSetDescription As String
        Public Property BackupSetName As String
        Public Property Checksum As Boolean
        Public Property Database As String
        Public ReadOnly Property Devices As New BackupDeviceList
        Public Property Incremental As Boolean
        Public Property LogTruncation As BackupTruncateLogType

        Public Sub SqlBackup(ByVal Srv As Server)
            Dim F As String = DataEngine.Engine.CatalogFile(Database)
            If F Is Nothing Then Throw New InvalidOperationException("Database '" & Database & "' does not exist.")
            System.IO.File.Copy(F, Devices.FilePath, True)
        End Sub
    End Class

    Public Class Restore
        Public Property Action As RestoreActionType
        Public Property Checksum As Boolean
        Public Property ContinueAfterError As Boolean
        Public Property Database As String
        Public ReadOnly Property Devices As New BackupDeviceList
        Public Property [Partial] As Boolean
        Public Property ReplaceDatabase As Boolean

        ' True when the backup file opens as a database that passes SQLite's integrity check.
        Public Function SqlVerify(ByVal Srv As Server) As Boolean
            Dim F As String = Devices.FilePath
            If Not System.IO.File.Exists(F) Then Return False
            Try
                Using Con As New Mono.Data.Sqlite.SqliteConnection("Data Source=" & F & ";Read Only=True")
                    Con.Open()
                    Using Cmd As New Mono.Data.Sqlite.SqliteCommand("PRAGMA integrity_check", Con)
                        Return CStr(Cmd.ExecuteScalar) = "ok"
                    End Using
                End Using
            Catch ex As Mono.Data.Sqlite.SqliteException
                Return False
            End Try
        End Function

        ' Into the catalog's registered file, or the file it had before this server detached it.
        Public Sub SqlRestore(ByVal Srv As Server)
            Dim F As String = DataEngine.Engine.CatalogFile(Database)
            If F IsNot Nothing AndAlso Not ReplaceDatabase Then Throw New InvalidOperationException("Database '" & Database & "' already exists.")
            If F Is Nothing AndAlso Not Srv.Detached.TryGetValue(Database, F) Then Throw New InvalidOperationException("No file is known for database '" & Database & "'.")
            System.IO.File.Copy(Devices.FilePath, F, True)
            DataEngine.Engine.Register(Database, F)
        End Sub
    End Class
End Namespace
