' Stand-in for JRO.JetEngine (Jet and Replication Objects, a COM component that is not here),
' created by the code through CreateObject("JRO.JetEngine"). CompactDatabase writes a compacted
' copy (SQLite VACUUM INTO) of the source database file at the target file, and fails when the
' source is missing or the target exists, as JRO does. Both are Jet connection strings; only
' their Data Source is used.
Namespace Global.JRO

    <System.Runtime.InteropServices.ProgId("JRO.JetEngine")>
    Public Class JetEngine

        Public Sub CompactDatabase(ByVal SourceConnection As String, ByVal DestConnection As String)
            Dim Dest As String = DataEngine.Engine.ResolvePath(DataSource(DestConnection))
            Using Con As Mono.Data.Sqlite.SqliteConnection = DataEngine.Engine.OpenJet(SourceConnection)
                If System.IO.File.Exists(Dest) Then Throw New System.IO.IOException("Database already exists: '" & Dest & "'.")
                Using Cmd As New Mono.Data.Sqlite.SqliteCommand("VACUUM INTO @Dest", Con)
                    Cmd.Parameters.AddWithValue("@Dest", Dest)
                    Cmd.ExecuteNonQuery()
                End Using
            End Using
        End Sub

        Private Shared Function DataSource(ByVal ConnectionString As String) As String
            Dim B As New System.Data.Common.DbConnectionStringBuilder With {.ConnectionString = ConnectionString}
            Return CStr(B("Data Source"))
        End Function
    End Class
End Namespace
