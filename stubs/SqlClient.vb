' Stand-in for System.Data.SqlClient (SQL Server): there is no SQL Server here, and Mono's own
' client refuses the program's connection strings. The server is always this machine and every
' catalog is a SQLite file of the data engine stand-in (stubs/DataEngine.vb), which also carries
' the statements, parameters (@name, by name) and typed rows. Only the members the code calls.
Imports System.Data.Common

Namespace Global.System.Data.SqlClient

    Public Class SqlConnection
        Inherits Global.DataEngine.EngineConnection

        Public Sub New()
        End Sub

        Public Sub New(ByVal ConnectionString As String)
            Me.ConnectionString = ConnectionString
        End Sub

        Protected Overrides Function OpenCore(ByVal ConnectionString As String) As Global.Mono.Data.Sqlite.SqliteConnection
            Return Global.DataEngine.Engine.OpenServer(ConnectionString)
        End Function

        Public Shadows Function CreateCommand() As SqlCommand
            Return New SqlCommand("", Me)
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return CreateCommand()
        End Function
    End Class

    Public Class SqlCommand
        Inherits Global.DataEngine.EngineCommand

        Public Sub New()
        End Sub

        Public Sub New(ByVal CommandText As String, ByVal Connection As SqlConnection)
            Me.CommandText = CommandText
            Me.Connection = Connection
        End Sub

        Protected Overrides ReadOnly Property Positional As Boolean
            Get
                Return False
            End Get
        End Property

        Protected Overrides Function NewReader(ByVal R As Global.DataEngine.Result) As DbDataReader
            Return New SqlDataReader(R)
        End Function

        Public Shadows Function ExecuteReader() As SqlDataReader
            Return CType(MyBase.ExecuteReader(), SqlDataReader)
        End Function
    End Class

    Public Class SqlDataReader
        Inherits Global.DataEngine.ResultReader

        Friend Sub New(ByVal R As Global.DataEngine.Result)
            MyBase.New(R)
        End Sub
    End Class

    Public Class SqlDataAdapter
        Inherits DbDataAdapter

        Public Sub New()
        End Sub

        Public Sub New(ByVal SelectCommandText As String, ByVal SelectConnection As SqlConnection)
            SelectCommand = New SqlCommand(SelectCommandText, SelectConnection)
        End Sub

        Public Shadows Property SelectCommand As SqlCommand
            Get
                Return CType(MyBase.SelectCommand, SqlCommand)
            End Get
            Set(ByVal Value As SqlCommand)
                MyBase.SelectCommand = Value
            End Set
        End Property
    End Class
End Namespace
