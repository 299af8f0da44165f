' Stand-in for ADODB (Microsoft ActiveX Data Objects, a COM library that is not here), used by the
' code on Jet files (Temp.mdb, Report.mdb, backup and export files). Connection opens the file
' through the data engine stand-in (stubs/DataEngine.vb); Recordset is a keyset over the rows of
' one table, read at Open, written back row by row (AddNew/Update inserts, Update after changes
' updates, Delete deletes) and refreshed from the table, so counters and defaults show at once.
' Only the members the code calls.
Imports Mono.Data.Sqlite

Namespace Global.ADODB

    Public Enum ObjectStateEnum
        adStateClosed = 0
        adStateOpen = 1
    End Enum

    Public Enum ConnectOptionEnum
        adConnectUnspecified = -1
    End Enum

    Public Enum CursorTypeEnum
        adOpenKeyset = 1
    End Enum

    Public Enum LockTypeEnum
        adLockOptimistic = 3
    End Enum

    Public Enum AffectEnum
        adAffectCurrent = 1
    End Enum

    Public Class Connection
        Friend Sqlite As SqliteConnection

        Public ReadOnly Property State As Integer
            Get
                Return If(Sqlite Is Nothing, ObjectStateEnum.adStateClosed, ObjectStateEnum.adStateOpen)
            End Get
        End Property

        ''' <summary>
        ''' UserID, Password and Options are ignored here, and the connection string goes straight
        ''' to the data engine; ADO passes the user and password on to the provider.
        ''' </summary>
        Public Sub Open(ByVal ConnectionString As String, Optional ByVal UserID As String = "", Optional ByVal Password As String = "", Optional ByVal Options As Integer = -1)
            If Sqlite IsNot Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is open.")
            Sqlite = DataEngine.Engine.OpenJet(ConnectionString)
        End Sub

        Friend Function Opened() As SqliteConnection
            If Sqlite Is Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
            Return Sqlite
        End Function

        ''' <summary>
        ''' Runs the command and always returns Nothing, whereas ADO's Execute returns a Recordset
        ''' object.
        ''' </summary>
        Public Function Execute(ByVal CommandText As String) As _Recordset
            DataEngine.Engine.Execute(Opened, CommandText, Nothing, True)
            Return Nothing
        End Function

        Public Sub Close()
            ' Closing a connection that is already closed returns quietly here; ADO raises an
            ' error for it.
            If Sqlite Is Nothing Then Return
            Sqlite.Dispose()
            Sqlite = Nothing
        End Sub
    End Class

    Public Class _Recordset
        Private Con As SqliteConnection
        Private R As DataEngine.Result
        Private Pos As Integer
        Private Pending As Boolean
        Private ReadOnly Changed As New List(Of Integer)

        Public ReadOnly Property State As Integer
            Get
                Return If(R Is Nothing, ObjectStateEnum.adStateClosed, ObjectStateEnum.adStateOpen)
            End Get
        End Property

        ''' <summary>
        ''' CursorType, LockType and Options are ignored: every recordset is read whole at Open as a
        ''' keyset and can be written only when the engine gives it a table.
        ''' </summary>
        Public Sub Open(ByVal Source As Object, ByVal ActiveConnection As Object, ByVal CursorType As CursorTypeEnum, ByVal LockType As LockTypeEnum, Optional ByVal Options As Integer = -1)
            If R IsNot Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is open.")
            Con = CType(ActiveConnection, Connection).Opened
            R = DataEngine.Engine.QueryKeyed(Con, CStr(Source))
            Pos = 0
            Pending = False
            Changed.Clear()
        End Sub

        ''' <summary>
        ''' Throws away an unsaved AddNew or edit without error, and closing twice does nothing; ADO
        ''' raises an error in both cases.
        ''' </summary>
        Public Sub Close()
            R = Nothing
            Pending = False
        End Sub

        Private ReadOnly Property Rows As List(Of Object())
            Get
                If R Is Nothing Then Throw New InvalidOperationException("Operation is not allowed when the object is closed.")
                Return R.Rows
            End Get
        End Property

        Public ReadOnly Property RecordCount As Integer
            Get
                Return Rows.Where(Function(X) X IsNot Nothing).Count
            End Get
        End Property

        Public ReadOnly Property EOF As Boolean
            Get
                Return Pos >= Rows.Count OrElse RecordCount = 0
            End Get
        End Property

        Public ReadOnly Property BOF As Boolean
            Get
                Return Pos < 0 OrElse RecordCount = 0
            End Get
        End Property

        Public ReadOnly Property Fields As Fields
            Get
                Return New Fields(Me)
            End Get
        End Property

        Private Sub NoCurrent()
            Throw New InvalidOperationException("Either BOF or EOF is True, or the current record has been deleted. Requested operation requires a current record.")
        End Sub

        Private Function Current() As Object()
            If Pos < 0 OrElse Pos >= Rows.Count OrElse Rows(Pos) Is Nothing Then NoCurrent()
            Return Rows(Pos)
        End Function

        Friend Function Ordinal(ByVal Index As Object) As Integer
            If TypeOf Index Is String Then Return R.Ordinal(CStr(Index))
            Return CInt(Index)
        End Function

        Friend Function GetValue(ByVal I As Integer) As Object
            Return Current()(I)
        End Function

        ' The value as the column's type, as Jet converts what is assigned to a field.
        Friend Sub SetValue(ByVal I As Integer, ByVal Value As Object)
            Dim Row() As Object = Current()
            Dim Kind As Type = R.Types(I)
            If Value Is Nothing OrElse TypeOf Value Is DBNull OrElse (TypeOf Value Is String AndAlso CStr(Value).Trim = "" AndAlso Kind IsNot GetType(String)) Then
                Value = DBNull.Value
            ElseIf Kind Is GetType(String) Then
                Value = CStr(Value)
            ElseIf Kind Is GetType(Boolean) Then
                Value = CBool(Value)
            ElseIf Kind Is GetType(Date) Then
                Value = CDate(Value)
            ElseIf Kind IsNot Nothing Then
                Value = Convert.ChangeType(CDbl(Value), Kind)
            End If
            Row(I) = Value
            If Not Changed.Contains(I) Then Changed.Add(I)
            Pending = True
        End Sub

        Private Shared Function Name(ByVal N As String) As String
            Return "[" & N.Replace("]", "]]") & "]"
        End Function

        Public Sub AddNew()
            Update()
            Dim Row(R.Names.Count - 1) As Object
            For I As Integer = 0 To Row.Length - 1
                Row(I) = DBNull.Value
            Next
            Rows.Add(Row)
            If R.RowIds IsNot Nothing Then R.RowIds.Add(-1)
            Pos = Rows.Count - 1
            Pending = True
        End Sub

        ' Writes the new or changed current row to its table and reads it back.
        Public Sub Update()
            If R Is Nothing OrElse Not Pending Then Return
            If R.Table Is Nothing Then Throw New InvalidOperationException("Current Recordset does not support updating.")
            Dim Row() As Object = Current()
            Dim Values As List(Of Object) = Changed.Select(Function(I) Row(I)).ToList
            Dim Id As Long = R.RowIds(Pos)
            If Id = -1 Then
                If Changed.Count = 0 Then
                    DataEngine.Engine.Run(Con, "INSERT INTO " & R.Table & " DEFAULT VALUES")
                Else
                    DataEngine.Engine.Run(Con, "INSERT INTO " & R.Table & " (" & String.Join(", ", Changed.Select(Function(I) Name(R.Names(I)))) & ") VALUES (" &
                                          String.Join(", ", Changed.Select(Function(I, K) "@p" & K)) & ")", Values.ToArray)
                End If
                Using Cmd As New SqliteCommand("SELECT last_insert_rowid()", Con)
                    Id = CLng(Cmd.ExecuteScalar)
                End Using
            ElseIf Changed.Count > 0 Then
                Values.Add(Id)
                DataEngine.Engine.Run(Con, "UPDATE " & R.Table & " SET " & String.Join(", ", Changed.Select(Function(I, K) Name(R.Names(I)) & " = @p" & K)) &
                                      " WHERE rowid = @p" & Changed.Count, Values.ToArray)
            End If
            Dim Back As DataEngine.Result = DataEngine.Engine.QueryKeyed(Con, "SELECT * FROM " & R.Table & " WHERE rowid = " & Id)
            If Back.Rows.Count = 1 Then Rows(Pos) = Back.Rows(0)
            R.RowIds(Pos) = Id
            Pending = False
            Changed.Clear()
        End Sub

        ''' <summary>
        ''' AffectRecords is ignored, and only the current record is deleted.
        ''' </summary>
        Public Sub Delete(Optional ByVal AffectRecords As AffectEnum = AffectEnum.adAffectCurrent)
            Current()
            If R.Table Is Nothing Then Throw New InvalidOperationException("Current Recordset does not support updating.")
            If R.RowIds(Pos) <> -1 Then DataEngine.Engine.Run(Con, "DELETE FROM " & R.Table & " WHERE rowid = @p0", R.RowIds(Pos))
            Rows(Pos) = Nothing
            Pending = False
            Changed.Clear()
        End Sub

        Public Sub MoveFirst()
            Update()
            If RecordCount = 0 Then NoCurrent()
            Pos = 0
            While Rows(Pos) Is Nothing : Pos += 1 : End While
        End Sub

        Public Sub MoveLast()
            Update()
            If RecordCount = 0 Then NoCurrent()
            Pos = Rows.Count - 1
            While Rows(Pos) Is Nothing : Pos -= 1 : End While
        End Sub

        Public Sub MoveNext()
            Update()
            If EOF Then NoCurrent()
            Pos += 1
            While Pos < Rows.Count AndAlso Rows(Pos) Is Nothing : Pos += 1 : End While
        End Sub

        Public Sub MovePrevious()
            Update()
            If BOF Then NoCurrent()
            Pos -= 1
            While Pos >= 0 AndAlso Rows(Pos) Is Nothing : Pos -= 1 : End While
        End Sub
    End Class

    Public Class Recordset
        Inherits _Recordset
    End Class

    Public Class RecordsetClass
        Inherits Recordset
    End Class

    Public Class Fields
        Private ReadOnly Rs As _Recordset

        Friend Sub New(ByVal Owner As _Recordset)
            Rs = Owner
        End Sub

        Default Public ReadOnly Property Item(ByVal Index As Object) As Field
            Get
                Return New Field(Rs, Rs.Ordinal(Index))
            End Get
        End Property
    End Class

    Public Class Field
        Private ReadOnly Rs As _Recordset
        Private ReadOnly I As Integer

        Friend Sub New(ByVal Owner As _Recordset, ByVal Ordinal As Integer)
            Rs = Owner
            I = Ordinal
        End Sub

        Public Property Value As Object
            Get
                Return Rs.GetValue(I)
            End Get
            Set(ByVal V As Object)
                Rs.SetValue(I, V)
            End Set
        End Property
    End Class
End Namespace
