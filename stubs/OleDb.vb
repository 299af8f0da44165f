' Stand-in for System.Data.OleDb with the Jet 4.0 provider: there is no Jet engine here, and
' Mono's OleDb is not implemented (a constructed connection kills the process when collected).
' Every .mdb/.dat file is a SQLite file of the data engine stand-in (stubs/DataEngine.vb), which
' also carries the statements, parameters (? in order) and typed rows. Only the members the code
' calls.
Imports System.Data.Common

Namespace Global.System.Data.OleDb

    Public Class OleDbConnection
        Inherits Global.DataEngine.EngineConnection

        Public Sub New()
        End Sub

        Public Sub New(ByVal ConnectionString As String)
            Me.ConnectionString = ConnectionString
        End Sub

        Protected Overrides Function OpenCore(ByVal ConnectionString As String) As Global.Mono.Data.Sqlite.SqliteConnection
            Return Global.DataEngine.Engine.OpenJet(ConnectionString)
        End Function

        Public Shadows Function CreateCommand() As OleDbCommand
            Return New OleDbCommand("", Me)
        End Function

        Protected Overrides Function CreateDbCommand() As DbCommand
            Return CreateCommand()
        End Function
    End Class

    Public Class OleDbCommand
        Inherits Global.DataEngine.EngineCommand

        Public Sub New()
        End Sub

        Public Sub New(ByVal CommandText As String, ByVal Connection As OleDbConnection)
            Me.CommandText = CommandText
            Me.Connection = Connection
        End Sub

        Protected Overrides ReadOnly Property Positional As Boolean
            Get
                Return True
            End Get
        End Property

        Protected Overrides Function NewReader(ByVal R As Global.DataEngine.Result) As DbDataReader
            Return New OleDbDataReader(R)
        End Function

        Public Shadows Function ExecuteReader() As OleDbDataReader
            Return CType(MyBase.ExecuteReader(), OleDbDataReader)
        End Function
    End Class

    Public Class OleDbDataReader
        Inherits Global.DataEngine.ResultReader

        Friend Sub New(ByVal R As Global.DataEngine.Result)
            MyBase.New(R)
        End Sub
    End Class

    Public Class OleDbDataAdapter
        Inherits DbDataAdapter

        Public Sub New()
        End Sub

        Public Sub New(ByVal SelectCommandText As String, ByVal SelectConnection As OleDbConnection)
            SelectCommand = New OleDbCommand(SelectCommandText, SelectConnection)
        End Sub

        Public Shadows Property SelectCommand As OleDbCommand
            Get
                Return CType(MyBase.SelectCommand, OleDbCommand)
            End Get
            Set(ByVal Value As OleDbCommand)
                MyBase.SelectCommand = Value
            End Set
        End Property
    End Class
End Namespace
