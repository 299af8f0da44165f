' Stand-in for the two database engines the program talks to, SQL Server (System.Data.SqlClient,
' stubs/SqlClient.vb) and Microsoft Jet (System.Data.OleDb, stubs/OleDb.vb; ADODB, stubs/ADODB.vb),
' neither of which exists here. This is the part both providers share: every database is a SQLite
' file (Mono.Data.Sqlite), the Jet and T-SQL statements the program writes are translated into
' SQLite, and rows are read back with the .NET types Jet and SQL Server give (Boolean for bit and
' yes/no columns, Date for date columns). Dates are stored as 'yyyy-MM-dd HH:mm:ss' text and
' Booleans as 1/0, so ranges, ORDER BY and bit tests work. Readers take all their rows at once, so
' the several connections the program keeps open on one file never wait for each other.
Imports System.Data.Common
Imports System.Globalization
Imports System.IO
Imports System.Text.RegularExpressions
Imports Mono.Data.Sqlite

Namespace Global.DataEngine

    Public Module Engine

        ' The SQL Server catalog register: "name<TAB>file" lines, beside the program.
        Private ReadOnly Property CatalogList As String
            Get
                Return Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "SqlServer.catalogs")
            End Get
        End Property

        ' The path as this machine spells it: "\" becomes "/" and every component that exists is
        ' matched without regard to case (DATA.DAT finds Data.dat). The rest stays as given, so
        ' the path of a file yet to be made comes back too.
        Public Function ResolvePath(ByVal FilePath As String) As String
            If String.IsNullOrEmpty(FilePath) Then Return FilePath
            Dim P As String = FilePath.Replace("\"c, "/"c)
            Dim Rooted As Boolean = P.StartsWith("/")
            Dim Probe As String = If(Rooted, "/", Directory.GetCurrentDirectory)
            Dim Parts As New List(Of String)
            For Each Part As String In P.Split("/"c)
                If Part = "" Then Continue For
                If Part <> "." AndAlso Part <> ".." AndAlso Directory.Exists(Probe) Then
                    Dim Names = Directory.GetFileSystemEntries(Probe).Select(Function(E) Path.GetFileName(E)).ToList
                    If Not Names.Contains(Part) Then
                        Dim Found As String = Names.FirstOrDefault(Function(N) String.Equals(N, Part, StringComparison.OrdinalIgnoreCase))
                        If Found IsNot Nothing Then Part = Found
                    End If
                End If
                Probe = Path.Combine(Probe, Part)
                Parts.Add(Part)
            Next
            Return If(Rooted, "/", "") & String.Join("/", Parts)
        End Function

        Private Function Keyword(ByVal ConnectionString As String, ByVal ParamArray Names() As String) As String
            Dim B As New DbConnectionStringBuilder With {.ConnectionString = ConnectionString}
            For Each N As String In Names
                If B.ContainsKey(N) Then Return CStr(B(N)).Trim
            Next
            Return ""
        End Function

        Private Function OpenFile(ByVal FilePath As String) As SqliteConnection
            Dim B As New DbConnectionStringBuilder
            B("Data Source") = FilePath
            Dim Con As New SqliteConnection(B.ConnectionString)
            Con.Open()
            ' SQLite waits up to 30 seconds for a lock held by another connection, whatever
            ' CommandTimeout the calling command carries.
            Using Cmd As New SqliteCommand("PRAGMA busy_timeout = 30000", Con)
                Cmd.ExecuteNonQuery()
            End Using
            Return Con
        End Function

        ' Jet: Data Source names the database file; Provider and the password are not needed.
        Public Function OpenJet(ByVal ConnectionString As String) As SqliteConnection
            Dim Source As String = Keyword(ConnectionString, "Data Source")
            Dim F As String = ResolvePath(Source)
            ' A missing file raises FileNotFoundException here, where OleDbConnection.Open raises
            ' OleDbException, so handlers that catch OleDbException will not see this failure.
            If Source = "" OrElse Not File.Exists(F) Then Throw New FileNotFoundException("Could not find file '" & Source & "'.", Source)
            Return OpenFile(F)
        End Function

        ' SQL Server: the server is always this machine, so only Initial Catalog counts. Master
        ' (or no catalog) is a connection that holds no tables, for CREATE DATABASE.
        Public Function OpenServer(ByVal ConnectionString As String) As SqliteConnection
            Dim Catalog As String = Keyword(ConnectionString, "Initial Catalog", "Database")
            If Catalog = "" OrElse String.Equals(Catalog, "master", StringComparison.OrdinalIgnoreCase) Then Return OpenFile(":memory:")
            Dim F As String = CatalogFile(Catalog)
            ' An unknown catalog raises InvalidOperationException here, where SqlConnection.Open
            ' raises SqlException.
            If F Is Nothing OrElse Not File.Exists(F) Then Throw New InvalidOperationException("Cannot open database """ & Catalog & """ requested by the login. The login failed.")
            Return OpenFile(F)
        End Function

        Private Function ReadCatalogs() As List(Of String())
            Dim L As New List(Of String())
            If File.Exists(CatalogList) Then
                For Each Line As String In File.ReadAllLines(CatalogList, Text.Encoding.UTF8)
                    Dim F() As String = Line.Split(ControlChars.Tab)
                    If F.Length = 2 Then L.Add(F)
                Next
            End If
            Return L
        End Function

        Private Sub WriteCatalogs(ByVal L As List(Of String()))
            File.WriteAllLines(CatalogList, L.Select(Function(F) F(0) & ControlChars.Tab & F(1)), New Text.UTF8Encoding(False))
        End Sub

        Public Sub Register(ByVal Catalog As String, ByVal FilePath As String)
            Dim L = ReadCatalogs()
            L.RemoveAll(Function(F) String.Equals(F(0), Catalog, StringComparison.OrdinalIgnoreCase))
            L.Add({Catalog, ResolvePath(FilePath)})
            WriteCatalogs(L)
        End Sub

        Public Sub Unregister(ByVal Catalog As String)
            Dim L = ReadCatalogs()
            L.RemoveAll(Function(F) String.Equals(F(0), Catalog, StringComparison.OrdinalIgnoreCase))
            WriteCatalogs(L)
        End Sub

        ' The file registered for the catalog, or Nothing.
        Public Function CatalogFile(ByVal Catalog As String) As String
            Return ReadCatalogs().Where(Function(F) String.Equals(F(0), Catalog, StringComparison.OrdinalIgnoreCase)).Select(Function(F) F(1)).FirstOrDefault
        End Function

        Public Function Catalogs() As List(Of String)
            Return ReadCatalogs().Select(Function(F) F(0)).ToList
        End Function

        ' CREATE DATABASE [n] ON PRIMARY (NAME = ..., FILENAME = '<path>.MDF') LOG ON (...) [FOR ATTACH]
        Private Sub CreateDatabase(ByVal Sql As String)
            Dim N As Match = Regex.Match(Sql, "^\s*CREATE\s+DATABASE\s+(\[(?:[^\]]|\]\])+\]|\w+)", RegexOptions.IgnoreCase)
            Dim F As Match = Regex.Match(Sql, "FILENAME\s*=\s*'((?:[^']|'')*)'", RegexOptions.IgnoreCase)
            ' Syntax, duplicate-name and file errors are raised as InvalidOperationException,
            ' FileNotFoundException or IOException, where SqlClient raises SqlException for each
            ' of them.
            If Not N.Success OrElse Not F.Success Then Throw New InvalidOperationException("Incorrect syntax near 'DATABASE'.")
            Dim Name As String = N.Groups(1).Value
            If Name.StartsWith("[") Then Name = Name.Substring(1, Name.Length - 2).Replace("]]", "]")
            Dim FileName As String = F.Groups(1).Value.Replace("''", "'")
            Dim FilePath As String = ResolvePath(FileName)
            If CatalogFile(Name) IsNot Nothing Then Throw New InvalidOperationException("Database '" & Name & "' already exists. Choose a different database name.")
            If Regex.IsMatch(Sql, "\bFOR\s+ATTACH\s*$", RegexOptions.IgnoreCase) Then
                If Not File.Exists(FilePath) Then Throw New FileNotFoundException("Unable to open the physical file """ & FileName & """.", FileName)
            Else
                If File.Exists(FilePath) Then Throw New IOException("Cannot create file '" & FileName & "' because it already exists.")
                ' Only the data file is made; the LOG ON clause and any sizes are ignored, where
                ' SQL Server also creates the log file.
                Using Con As SqliteConnection = OpenFile(FilePath)
                    Using Cmd As New SqliteCommand("PRAGMA user_version = 1", Con)
                        Cmd.ExecuteNonQuery()
                    End Using
                End Using
            End If
            Register(Name, FilePath)
        End Sub

        '------------------------------------------------------------------ dialect

        ' Splits SQL into tokens: blanks, 'strings', [names], #dates#, words, @names, single marks.
        Private Function Tokens(ByVal Sql As String) As List(Of String)
            Dim L As New List(Of String)
            Dim I As Integer = 0, N As Integer = Sql.Length
            While I < N
                Dim C As Char = Sql(I), J As Integer = I + 1
                If Char.IsWhiteSpace(C) Then
                    While J < N AndAlso Char.IsWhiteSpace(Sql(J)) : J += 1 : End While
                ElseIf C = "'"c OrElse C = "["c Then
                    Dim E As Char = If(C = "["c, "]"c, "'"c)
                    Do
                        While J < N AndAlso Sql(J) <> E : J += 1 : End While
                        J += 1
                        If J < N AndAlso Sql(J) = E Then J += 1 Else Exit Do
                    Loop
                ElseIf C = "#"c Then
                    Dim K As Integer = Sql.IndexOf("#"c, J)
                    If K > 0 AndAlso UsDate(Sql.Substring(J, K - J)).HasValue Then J = K + 1
                ElseIf Char.IsLetterOrDigit(C) OrElse C = "_"c OrElse C = "@"c Then
                    While J < N AndAlso (Char.IsLetterOrDigit(Sql(J)) OrElse Sql(J) = "_"c) : J += 1 : End While
                End If
                J = Math.Min(J, N)
                L.Add(Sql.Substring(I, J - I))
                I = J
            End While
            Return L
        End Function

        Private Function NextWord(ByVal T As List(Of String), ByVal I As Integer) As Integer
            I += 1
            While I < T.Count AndAlso T(I).Trim = "" : I += 1 : End While
            Return I
        End Function

        Private Function Word(ByVal T As List(Of String), ByVal I As Integer) As String
            Return If(I < T.Count, T(I).ToUpperInvariant, "")
        End Function

        Private Function Closing(ByVal T As List(Of String), ByVal Open As Integer) As Integer
            Dim Depth As Integer = 0
            For I As Integer = Open To T.Count - 1
                If T(I) = "(" Then Depth += 1
                If T(I) = ")" Then Depth -= 1 : If Depth = 0 Then Return I
            Next
            Return T.Count - 1
        End Function

        ' Month-first date as the code writes it with Format(d, "MM/dd/yyyy").
        Private Function UsDate(ByVal S As String) As Date?
            Dim M As Match = Regex.Match(S.Trim, "^(\d{1,2})/(\d{1,2})/(\d{4})(?:\s+(\d{1,2}):(\d{2})(?::(\d{2}))?\s*([AaPp][Mm])?)?$")
            If Not M.Success Then Return Nothing
            Dim H As Integer = If(M.Groups(4).Success, CInt(M.Groups(4).Value), 0)
            If M.Groups(7).Success Then H = (H Mod 12) + If(M.Groups(7).Value.ToUpperInvariant = "PM", 12, 0)
            Try
                Return New Date(CInt(M.Groups(3).Value), CInt(M.Groups(1).Value), CInt(M.Groups(2).Value), H,
                                If(M.Groups(5).Success, CInt(M.Groups(5).Value), 0), If(M.Groups(6).Success, CInt(M.Groups(6).Value), 0))
            Catch ex As ArgumentOutOfRangeException
                Return Nothing
            End Try
        End Function

        Public Function Iso(ByVal D As Date) As String
            Return D.ToString("yyyy-MM-dd HH:mm:ss", CultureInfo.InvariantCulture)
        End Function

        ' Jet and T-SQL as the program writes them -> SQLite.
        Public Function Translate(ByVal Sql As String) As String
            Dim T As List(Of String) = Tokens(Sql)
            Dim O As New List(Of String)
            Dim MonthEnds As New HashSet(Of Integer)
            Dim I As Integer = 0
            While I < T.Count
                Dim S As String = T(I), U As String = S.ToUpperInvariant
                If S.Length > 2 AndAlso S.StartsWith("#") Then
                    O.Add("'" & Iso(UsDate(S.Substring(1, S.Length - 2)).Value) & "'")
                ElseIf S.StartsWith("'") AndAlso S.Length > 1 AndAlso S.EndsWith("'") Then
                    Dim Inner As String = S.Substring(1, S.Length - 2)
                    Dim D As Date? = UsDate(Inner)
                    If D.HasValue Then
                        O.Add("'" & Iso(D.Value) & "'")
                    ElseIf Inner.Equals("True", StringComparison.OrdinalIgnoreCase) Then
                        O.Add("1")
                    ElseIf Inner.Equals("False", StringComparison.OrdinalIgnoreCase) Then
                        O.Add("0")
                    Else
                        O.Add(S)
                    End If
                ElseIf U = "TRUE" Then
                    O.Add("1")
                ElseIf U = "FALSE" Then
                    O.Add("0")
                ElseIf U = "DELETE" AndAlso Word(T, NextWord(T, I)) = "*" Then
                    O.Add(S)
                    I = NextWord(T, I)
                ElseIf U = "MONTH" AndAlso Word(T, NextWord(T, I)) = "(" Then
                    I = NextWord(T, I)
                    MonthEnds.Add(Closing(T, I))
                    O.Add("CAST(strftime('%m', ")
                ElseIf S = ")" AndAlso MonthEnds.Contains(I) Then
                    O.Add(") AS INTEGER)")
                Else
                    O.Add(S)
                End If
                I += 1
            End While

            Dim First As Integer = NextWord(O, -1)
            Dim Second As Integer = NextWord(O, First)
            If Word(O, First) = "CREATE" AndAlso Word(O, Second) = "TABLE" Then Return CreateTable(O)
            ' INSERT INTO t IN '<file>' SELECT ... : the other file is attached while the statement runs.
            Dim Into As Integer = NextWord(O, Second), InWord As Integer = NextWord(O, Into), Source As Integer = NextWord(O, InWord)
            If Word(O, First) = "INSERT" AndAlso Word(O, Second) = "INTO" AndAlso Word(O, InWord) = "IN" AndAlso Word(O, Source).StartsWith("'") Then
                Dim F As String = ResolvePath(O(Source).Substring(1, O(Source).Length - 2).Replace("''", "'"))
                Return "ATTACH DATABASE '" & F.Replace("'", "''") & "' AS [__ext];" & vbLf &
                       "INSERT INTO [__ext]." & O(Into) & String.Concat(O.Skip(Source + 1))
            End If
            Return String.Concat(O)
        End Function

        ' T-SQL column types stay (readers type values by them); the IDENTITY column becomes
        ' SQLite's own counter; NOT NULL columns get a neutral default so empty rows can be added.
        Private Function CreateTable(ByVal O As List(Of String)) As String
            Dim Open As Integer = O.IndexOf("(")
            If Open < 0 Then Return String.Concat(O)
            Dim Close As Integer = Closing(O, Open)
            Dim Defs As New List(Of List(Of String)) From {New List(Of String)}
            Dim Depth As Integer = 0
            For I As Integer = Open + 1 To Close - 1
                If O(I) = "(" Then Depth += 1
                If O(I) = ")" Then Depth -= 1
                If O(I) = "," AndAlso Depth = 0 Then Defs.Add(New List(Of String)) Else Defs.Last.Add(O(I))
            Next
            Dim Cols As New List(Of String)
            For Each D As List(Of String) In Defs
                Dim W As List(Of String) = D.Where(Function(X) X.Trim <> "").Select(Function(X) X.ToUpperInvariant).ToList
                If W.Count < 2 OrElse {"PRIMARY", "CONSTRAINT", "UNIQUE", "FOREIGN", "CHECK"}.Contains(W(0)) Then
                    Cols.Add(String.Concat(D).Trim)
                ElseIf W.Contains("IDENTITY") OrElse W(1) = "COUNTER" OrElse W(1) = "AUTOINCREMENT" Then
                    Cols.Add(D.First(Function(X) X.Trim <> "") & " INTEGER PRIMARY KEY AUTOINCREMENT")
                Else
                    Dim Text As String = Regex.Replace(String.Concat(D), "\s+NOT\s+FOR\s+REPLICATION\b", "", RegexOptions.IgnoreCase).Trim
                    Dim Kind As Type = KindOf(W(1))
                    If Regex.IsMatch(Text, "\bNOT\s+NULL\b", RegexOptions.IgnoreCase) AndAlso Not W.Contains("DEFAULT") Then
                        If Kind Is GetType(String) Then Text &= " DEFAULT ''" Else If Kind IsNot GetType(Date) Then Text &= " DEFAULT 0"
                    End If
                    ' SQLite's NOCASE folds only ASCII letters, so 'É' and 'é' compare unequal
                    ' here, unlike under SQL Server's default case-insensitive collation or in
                    ' Jet.
                    If Kind Is GetType(String) AndAlso Not W.Contains("COLLATE") Then Text &= " COLLATE NOCASE"
                    Cols.Add(Text)
                End If
            Next
            Return String.Concat(O.Take(Open + 1)) & String.Join(", ", Cols) & String.Concat(O.Skip(Close))
        End Function

        '------------------------------------------------------------------ values

        ' The .NET type a column declared so gives; Nothing when there is no declared type.
        Public Function KindOf(ByVal Decl As String) As Type
            Dim T As String = If(Decl, "").ToLowerInvariant
            If T.Contains("(") Then T = T.Substring(0, T.IndexOf("("))
            T = T.Trim
            If T.Contains(" ") Then T = T.Substring(0, T.IndexOf(" "))
            Select Case T
                Case "" : Return Nothing
                Case "bit", "yesno", "boolean", "bool", "logical" : Return GetType(Boolean)
                ' A SQL Server time column comes back as Date here, where SqlClient gives
                ' TimeSpan.
                Case "date", "datetime", "smalldatetime", "datetime2", "time" : Return GetType(Date)
                Case "tinyint", "byte" : Return GetType(Byte)
                Case "smallint", "short" : Return GetType(Short)
                Case "int", "long", "counter", "autoincrement" : Return GetType(Integer)
                ' INTEGER comes back as Long here, while SQL Server and Jet both treat it as a
                ' 32-bit column that SqlClient and OleDb return as Integer.
                Case "integer", "bigint" : Return GetType(Long)
                ' money, smallmoney, decimal, numeric and currency come back as Double here, not
                ' Decimal as the real providers give them; real and single also lose their Single
                ' type, so rounding can differ.
                Case "float", "real", "double", "money", "smallmoney", "decimal", "numeric", "currency", "single" : Return GetType(Double)
                ' Every other declared type comes back as String, including uniqueidentifier,
                ' which SqlClient returns as Guid.
                Case Else : Return GetType(String)
            End Select
        End Function

        ' A value as SQLite stores it: dates as ISO text, Booleans as 1/0.
        Public Function ToDb(ByVal V As Object) As Object
            If V Is Nothing OrElse TypeOf V Is DBNull Then Return DBNull.Value
            If TypeOf V Is Boolean Then Return If(CBool(V), 1L, 0L)
            If TypeOf V Is Date Then Return Iso(CDate(V))
            ' A month-first date string, as SQL Server and Jet read it into a date column.
            If TypeOf V Is String Then Return If(UsDate(CStr(V)).HasValue, CObj(Iso(UsDate(CStr(V)).Value)), V)
            If TypeOf V Is Char Then Return V.ToString
            If TypeOf V Is Double OrElse TypeOf V Is Single OrElse TypeOf V Is Decimal Then Return Convert.ToDouble(V)
            If TypeOf V Is [Enum] OrElse TypeOf V Is IConvertible AndAlso IsNumeric(V) Then Return Convert.ToInt64(V)
            Return V.ToString
        End Function

        Private Function ParseDate(ByVal S As String) As Object
            Dim D As Date
            If Date.TryParseExact(S.Trim, {"yyyy-MM-dd HH:mm:ss", "yyyy-MM-dd", "yyyy-MM-dd HH:mm", "yyyy-MM-dd HH:mm:ss.FFFFFFF", "yyyy-MM-ddTHH:mm:ss", "yyyy-MM-ddTHH:mm:ss.FFFFFFF"},
                                  CultureInfo.InvariantCulture, DateTimeStyles.None, D) Then Return D
            Dim U As Date? = UsDate(S)
            If U.HasValue Then Return U.Value
            Return DBNull.Value
        End Function

        ' A stored value as the column's type.
        Public Function FromDb(ByVal V As Object, ByVal Kind As Type) As Object
            If V Is Nothing OrElse TypeOf V Is DBNull Then Return DBNull.Value
            If Kind Is Nothing OrElse V.GetType Is Kind Then Return V
            Try
                If Kind Is GetType(String) Then Return Convert.ToString(V, CultureInfo.InvariantCulture)
                If Kind Is GetType(Date) Then
                    If TypeOf V Is String Then Return ParseDate(CStr(V))
                    Return DBNull.Value
                End If
                Dim N As Double
                If TypeOf V Is String Then
                    If Not Double.TryParse(CStr(V), NumberStyles.Float, CultureInfo.InvariantCulture, N) Then
                        If Kind Is GetType(Boolean) Then Return CStr(V).Trim.Equals("True", StringComparison.OrdinalIgnoreCase)
                        Return DBNull.Value
                    End If
                Else
                    N = Convert.ToDouble(V)
                End If
                If Kind Is GetType(Boolean) Then Return N <> 0
                Return Convert.ChangeType(N, Kind, CultureInfo.InvariantCulture)
            Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is OverflowException OrElse TypeOf ex Is FormatException
                Return DBNull.Value
            End Try
        End Function

        Private Function ReadValue(ByVal R As SqliteDataReader, ByVal I As Integer, ByVal Kind As Type) As Object
            If R.IsDBNull(I) Then Return DBNull.Value
            Dim V As Object
            Try
                ' Mono.Data.Sqlite parses some date types itself and fails on odd text: take the text.
                If Kind Is GetType(Date) Then V = R.GetString(I) Else V = R.GetValue(I)
            Catch ex As Exception When TypeOf ex Is InvalidCastException OrElse TypeOf ex Is FormatException
                Try
                    V = If(Kind Is GetType(Date), R.GetValue(I), R.GetString(I))
                Catch ex2 As Exception When TypeOf ex2 Is InvalidCastException OrElse TypeOf ex2 Is FormatException
                    Return DBNull.Value
                End Try
            End Try
            Return FromDb(V, Kind)
        End Function

        '------------------------------------------------------------------ running statements

        ' Binds ? (in order) and @name (by name; with Jet, in order when the name is not given).
        Private Function Prepare(ByVal Con As SqliteConnection, ByVal Sql As String, ByVal Params As IEnumerable, ByVal Positional As Boolean) As SqliteCommand
            Dim Cmd As New SqliteCommand(Con)
            Dim Given As List(Of DbParameter) = If(Params Is Nothing, New List(Of DbParameter), Params.Cast(Of DbParameter).ToList)
            Dim T As List(Of String) = Tokens(Sql)
            Dim Used As Integer = 0, N As Integer = 0
            For I As Integer = 0 To T.Count - 1
                If T(I) = "?" OrElse (T(I).Length > 1 AndAlso T(I).StartsWith("@")) Then
                    Dim P As DbParameter = Nothing
                    ' A ? still binds in order when Positional is False, where SqlClient accepts
                    ' only @name markers. With Jet, a given name is matched before order is used,
                    ' where OleDb ignores names and binds every marker by position.
                    If T(I) <> "?" Then P = Given.FirstOrDefault(Function(X) String.Equals(X.ParameterName.TrimStart("@"c), T(I).Substring(1), StringComparison.OrdinalIgnoreCase))
                    If P Is Nothing AndAlso (T(I) = "?" OrElse Positional) Then
                        ' Missing values raise InvalidOperationException here, where OleDb raises
                        ' OleDbException and SqlClient raises SqlException.
                        If Used >= Given.Count Then Throw New InvalidOperationException("No value given for one or more required parameters.")
                        P = Given(Used)
                        Used += 1
                    End If
                    If P Is Nothing Then Throw New InvalidOperationException("Must declare the scalar variable """ & T(I) & """.")
                    T(I) = "@p" & N
                    Cmd.Parameters.Add(New SqliteParameter(T(I), ToDb(P.Value)))
                    N += 1
                End If
            Next
            Cmd.CommandText = String.Concat(T)
            Return Cmd
        End Function

        ' Runs SQLite text with @p0, @p1 ... bound to Values in order.
        Friend Function Run(ByVal Con As SqliteConnection, ByVal Sql As String, ByVal ParamArray Values() As Object) As Integer
            Using Cmd As New SqliteCommand(Sql, Con)
                For I As Integer = 0 To Values.Length - 1
                    Cmd.Parameters.Add(New SqliteParameter("@p" & I, ToDb(Values(I))))
                Next
                Return Cmd.ExecuteNonQuery
            End Using
        End Function

        ' A statement that returns no rows; the result is the number of rows it changed.
        Public Function Execute(ByVal Con As SqliteConnection, ByVal Sql As String, ByVal Params As IEnumerable, ByVal Positional As Boolean) As Integer
            If Regex.IsMatch(Sql, "^\s*CREATE\s+DATABASE\b", RegexOptions.IgnoreCase) Then
                CreateDatabase(Sql)
                Return -1
            End If
            Dim T As String = Translate(Sql)
            If Not T.StartsWith("ATTACH DATABASE ") Then
                Using Cmd As SqliteCommand = Prepare(Con, T, Params, Positional)
                    Return Cmd.ExecuteNonQuery
                End Using
            End If
            Dim Split As Integer = T.IndexOf(";" & vbLf)
            Dim F As String = T.Substring(17, T.IndexOf("' AS [__ext]") - 17).Replace("''", "'")
            If Not File.Exists(F) Then Throw New FileNotFoundException("Could not find file '" & F & "'.", F)
            Run(Con, T.Substring(0, Split))
            Try
                ' Jet fills the other table's columns by name from SELECT *.
                Dim Body As List(Of String) = Tokens(T.Substring(Split + 2))
                Dim Sel As Integer = Body.FindIndex(Function(X) X.ToUpperInvariant = "SELECT")
                Dim Query As String = String.Concat(Body.Skip(Sel))
                Dim Names As New List(Of String)
                Using Cmd As SqliteCommand = Prepare(Con, Query, Params, Positional)
                    Using R As SqliteDataReader = Cmd.ExecuteReader
                        For I As Integer = 0 To R.FieldCount - 1
                            Names.Add("[" & R.GetName(I).Replace("]", "]]") & "]")
                        Next
                    End Using
                End Using
                Using Cmd As SqliteCommand = Prepare(Con, String.Concat(Body.Take(Sel)) & "(" & String.Join(", ", Names) & ") " & Query, Params, Positional)
                    Return Cmd.ExecuteNonQuery
                End Using
            Finally
                Run(Con, "DETACH DATABASE [__ext]")
            End Try
        End Function

        ' A statement's rows, read at once, typed by the columns' declared types.
        Public Function Query(ByVal Con As SqliteConnection, ByVal Sql As String, ByVal Params As IEnumerable, ByVal Positional As Boolean) As Result
            Using Cmd As SqliteCommand = Prepare(Con, Translate(Sql), Params, Positional)
                Return Materialise(Cmd, False)
            End Using
        End Function

        ' As Query, with the rowid of each row of the one table the SELECT reads (ADODB updates by
        ' it); Result.Table is Nothing when the rows cannot be written back.
        Friend Function QueryKeyed(ByVal Con As SqliteConnection, ByVal Sql As String) As Result
            Dim T As List(Of String) = Tokens(Translate(Sql))
            Dim Sel As Integer = NextWord(T, -1), From As Integer = T.FindIndex(Function(X) X.ToUpperInvariant = "FROM")
            If Word(T, Sel) = "SELECT" AndAlso From > 0 AndAlso Not T.Any(Function(X) X.ToUpperInvariant = "JOIN") Then
                Dim Keyed As New List(Of String)(T)
                Keyed.Insert(Sel + 1, " rowid AS [__rid],")
                Try
                    Using Cmd As New SqliteCommand(String.Concat(Keyed), Con)
                        Dim R As Result = Materialise(Cmd, True)
                        R.Table = T(NextWord(T, From))
                        Return R
                    End Using
                Catch ex As SqliteException
                End Try
            End If
            Using Cmd As New SqliteCommand(String.Concat(T), Con)
                Return Materialise(Cmd, False)
            End Using
        End Function

        Private ReadOnly IsoText As New Regex("^\d{4}-\d{2}-\d{2} \d{2}:\d{2}:\d{2}$")

        Private Function Materialise(ByVal Cmd As SqliteCommand, ByVal Keyed As Boolean) As Result
            Dim Res As New Result
            Dim Skip As Integer = If(Keyed, 1, 0)
            Using R As SqliteDataReader = Cmd.ExecuteReader
                Res.Affected = R.RecordsAffected
                For I As Integer = Skip To R.FieldCount - 1
                    Res.Names.Add(R.GetName(I))
                    Res.Decls.Add(R.GetDataTypeName(I))
                    Res.Types.Add(KindOf(Res.Decls.Last))
                Next
                If Keyed Then Res.RowIds = New List(Of Long)
                While R.Read
                    Dim Row(Res.Names.Count - 1) As Object
                    For I As Integer = 0 To Row.Length - 1
                        Row(I) = ReadValue(R, I + Skip, Res.Types(I))
                    Next
                    Res.Rows.Add(Row)
                    If Keyed Then Res.RowIds.Add(R.GetInt64(0))
                End While
            End Using
            ' Columns without a declared type (sums, counts, CASE ...) take the type of their values.
            For C As Integer = 0 To Res.Types.Count - 1
                If Res.Types(C) IsNot Nothing Then Continue For
                Dim Values = Res.Rows.Select(Function(Row) Row(C)).Where(Function(V) Not TypeOf V Is DBNull).ToList
                Dim Kinds = Values.Select(Function(V) V.GetType).Distinct.ToList
                Dim Kind As Type = GetType(String)
                If Kinds.Count = 1 Then Kind = Kinds(0)
                If Kinds.Count = 2 AndAlso Kinds.Contains(GetType(Long)) AndAlso Kinds.Contains(GetType(Double)) Then Kind = GetType(Double)
                If Kinds.Count > 1 AndAlso Kind Is GetType(String) Then Kind = GetType(Object)
                If Kind Is GetType(String) AndAlso Values.Count > 0 AndAlso Values.All(Function(V) IsoText.IsMatch(CStr(V))) Then Kind = GetType(Date)
                Res.Types(C) = Kind
                If Kind Is GetType(Double) OrElse Kind Is GetType(Date) Then
                    For Each Row As Object() In Res.Rows
                        Row(C) = FromDb(Row(C), Kind)
                    Next
                End If
            Next
            Return Res
        End Function
    End Module

    ' The rows of one statement.
    Public Class Result
        Public ReadOnly Names As New List(Of String)
        Public ReadOnly Decls As New List(Of String)
        Public ReadOnly Types As New List(Of Type)
        Public ReadOnly Rows As New List(Of Object())
        Public RowIds As List(Of Long)
        Public Table As String
        Public Affected As Integer = -1

        Public Function Ordinal(ByVal Name As String) As Integer
            Dim I As Integer = Names.FindIndex(Function(N) String.Equals(N, Name, StringComparison.OrdinalIgnoreCase))
            If I < 0 Then Throw New IndexOutOfRangeException(Name)
            Return I
        End Function
    End Class

    '---------------------------------------------------------------------- ADO.NET shared parts

    ' Reader over rows already read.
    Public MustInherit Class ResultReader
        Inherits DbDataReader

        Private ReadOnly Res As Result
        Private Pos As Integer = -1
        Private Closed As Boolean

        Protected Sub New(ByVal R As Result)
            Res = R
        End Sub

        Private ReadOnly Property Row As Object()
            Get
                If Closed OrElse Pos < 0 OrElse Pos >= Res.Rows.Count Then Throw New InvalidOperationException("Invalid attempt to read when no data is present.")
                Return Res.Rows(Pos)
            End Get
        End Property

        Public Overrides Function Read() As Boolean
            If Closed Then Throw New InvalidOperationException("Invalid attempt to call Read when reader is closed.")
            If Pos < Res.Rows.Count Then Pos += 1
            Return Pos < Res.Rows.Count
        End Function

        Default Public Overrides ReadOnly Property Item(ByVal Ordinal As Integer) As Object
            Get
                Return Row(Ordinal)
            End Get
        End Property

        Default Public Overrides ReadOnly Property Item(ByVal Name As String) As Object
            Get
                Return Row(Res.Ordinal(Name))
            End Get
        End Property

        Public Overrides ReadOnly Property HasRows As Boolean
            Get
                Return Res.Rows.Count > 0
            End Get
        End Property

        Public Overrides ReadOnly Property FieldCount As Integer
            Get
                Return Res.Names.Count
            End Get
        End Property

        Public Overrides ReadOnly Property IsClosed As Boolean
            Get
                Return Closed
            End Get
        End Property

        Public Overrides ReadOnly Property RecordsAffected As Integer
            Get
                Return Res.Affected
            End Get
        End Property

        Public Overrides ReadOnly Property Depth As Integer
            Get
                Return 0
            End Get
        End Property

        Public Overrides Sub Close()
            Closed = True
        End Sub

        ''' <summary>
        ''' Only the first result set of a batch is read, so a second statement's rows cannot be
        ''' reached as they can with SqlDataReader.NextResult.
        ''' </summary>
        Public Overrides Function NextResult() As Boolean
            Return False
        End Function

        Public Overrides Function GetName(ByVal Ordinal As Integer) As String
            Return Res.Names(Ordinal)
        End Function

        Public Overrides Function GetOrdinal(ByVal Name As String) As Integer
            Return Res.Ordinal(Name)
        End Function

        Public Overrides Function GetFieldType(ByVal Ordinal As Integer) As Type
            Return Res.Types(Ordinal)
        End Function

        Public Overrides Function GetDataTypeName(ByVal Ordinal As Integer) As String
            Return If(Res.Decls(Ordinal) = "", Res.Types(Ordinal).Name, Res.Decls(Ordinal))
        End Function

        Public Overrides Function GetValue(ByVal Ordinal As Integer) As Object
            Return Row(Ordinal)
        End Function

        Public Overrides Function GetValues(ByVal Values() As Object) As Integer
            Dim N As Integer = Math.Min(Values.Length, Res.Names.Count)
            Array.Copy(Row, Values, N)
            Return N
        End Function

        Public Overrides Function IsDBNull(ByVal Ordinal As Integer) As Boolean
            Return TypeOf Row(Ordinal) Is DBNull
        End Function

        ' No key information: DataTable.Load and Fill then take the columns as they come.
        Public Overrides Function GetSchemaTable() As DataTable
            Return Nothing
        End Function

        Public Overrides Function GetEnumerator() As IEnumerator
            Return New DbEnumerator(Me)
        End Function

        ''' <summary>
        ''' Each getter converts with Convert, so GetInt32 on a column holding the text "12" gives
        ''' 12 here, where the real readers throw InvalidCastException when the stored type differs.
        ''' </summary>
        Public Overrides Function GetBoolean(ByVal Ordinal As Integer) As Boolean
            Return Convert.ToBoolean(Row(Ordinal))
        End Function

        Public Overrides Function GetByte(ByVal Ordinal As Integer) As Byte
            Return Convert.ToByte(Row(Ordinal))
        End Function

        ''' <summary>
        ''' GetBytes, GetChars and GetGuid throw NotSupportedException, where the real readers read
        ''' binary, character and GUID columns.
        ''' </summary>
        Public Overrides Function GetBytes(ByVal Ordinal As Integer, ByVal DataOffset As Long, ByVal Buffer() As Byte, ByVal BufferOffset As Integer, ByVal Length As Integer) As Long
            Throw New NotSupportedException
        End Function

        Public Overrides Function GetChar(ByVal Ordinal As Integer) As Char
            Return Convert.ToChar(Row(Ordinal))
        End Function

        Public Overrides Function GetChars(ByVal Ordinal As Integer, ByVal DataOffset As Long, ByVal Buffer() As Char, ByVal BufferOffset As Integer, ByVal Length As Integer) As Long
            Throw New NotSupportedException
        End Function

        Public Overrides Function GetDateTime(ByVal Ordinal As Integer) As Date
            Return Convert.ToDateTime(Row(Ordinal))
        End Function

        Public Overrides Function GetDecimal(ByVal Ordinal As Integer) As Decimal
            Return Convert.ToDecimal(Row(Ordinal))
        End Function

        Public Overrides Function GetDouble(ByVal Ordinal As Integer) As Double
            Return Convert.ToDouble(Row(Ordinal))
        End Function

        Public Overrides Function GetFloat(ByVal Ordinal As Integer) As Single
            Return Convert.ToSingle(Row(Ordinal))
        End Function

        Public Overrides Function GetGuid(ByVal Ordinal As Integer) As Guid
            Throw New NotSupportedException
        End Function

        Public Overrides Function GetInt16(ByVal Ordinal As Integer) As Short
            Return Convert.ToInt16(Row(Ordinal))
        End Function

        Public Overrides Function GetInt32(ByVal Ordinal As Integer) As Integer
            Return Convert.ToInt32(Row(Ordinal))
        End Function

        Public Overrides Function GetInt64(ByVal Ordinal As Integer) As Long
            Return Convert.ToInt64(Row(Ordinal))
        End Function

        Public Overrides Function GetString(ByVal Ordinal As Integer) As String
            Return Convert.ToString(Row(Ordinal))
        End Function
    End Class

    ' Connection: opens its SQLite file through the provider's rule (OpenCore).
    Public MustInherit Class EngineConnection
        Inherits DbConnection

        Friend Sqlite As SqliteConnection
        Private Text As String = ""

        Protected MustOverride Function OpenCore(ByVal ConnectionString As String) As SqliteConnection

        Public Overrides Property ConnectionString As String
            Get
                Return Text
            End Get
            Set(ByVal Value As String)
                Text = If(Value, "")
            End Set
        End Property

        Public Overrides Sub Open()
            If Sqlite IsNot Nothing Then Throw New InvalidOperationException("The connection was not closed. The connection's current state is open.")
            Sqlite = OpenCore(Text)
            OnStateChange(New StateChangeEventArgs(ConnectionState.Closed, ConnectionState.Open))
        End Sub

        Public Overrides Sub Close()
            If Sqlite Is Nothing Then Return
            Sqlite.Dispose()
            Sqlite = Nothing
            OnStateChange(New StateChangeEventArgs(ConnectionState.Open, ConnectionState.Closed))
        End Sub

        Public Overrides ReadOnly Property State As ConnectionState
            Get
                Return If(Sqlite Is Nothing, ConnectionState.Closed, ConnectionState.Open)
            End Get
        End Property

        ''' <summary>
        ''' This is always empty, where SqlConnection.Database gives the current catalog name.
        ''' </summary>
        Public Overrides ReadOnly Property Database As String
            Get
                Return ""
            End Get
        End Property

        ''' <summary>
        ''' This is always empty, where the real connections give the server name or the database
        ''' file path.
        ''' </summary>
        Public Overrides ReadOnly Property DataSource As String
            Get
                Return ""
            End Get
        End Property

        ''' <summary>
        ''' This is always empty, where an open SqlConnection or OleDbConnection reports the
        ''' engine's version string.
        ''' </summary>
        Public Overrides ReadOnly Property ServerVersion As String
            Get
                Return ""
            End Get
        End Property

        ''' <summary>
        ''' This throws, where SqlConnection.ChangeDatabase switches the open connection to the
        ''' named catalog.
        ''' </summary>
        Public Overrides Sub ChangeDatabase(ByVal DatabaseName As String)
            Throw New NotSupportedException
        End Sub

        ''' <summary>
        ''' This throws, where SqlConnection and OleDbConnection start a transaction, so
        ''' BeginTransaction cannot be used on this connection.
        ''' </summary>
        Protected Overrides Function BeginDbTransaction(ByVal IsolationLevel As IsolationLevel) As DbTransaction
            Throw New NotSupportedException
        End Function

        Protected Overrides Sub Dispose(ByVal Disposing As Boolean)
            If Disposing Then Close()
            MyBase.Dispose(Disposing)
        End Sub
    End Class

    ' Command: Jet binds ? in order (Positional), SQL Server binds @name by name.
    Public MustInherit Class EngineCommand
        Inherits DbCommand

        Private ReadOnly Params As New EngineParameters
        Private Con As DbConnection
        Protected MustOverride ReadOnly Property Positional As Boolean
        Protected MustOverride Function NewReader(ByVal R As Result) As DbDataReader

        Public Overrides Property CommandText As String = ""
        ''' <summary>
        ''' The timeout is stored but never read, so a long statement is not stopped after it, as it
        ''' would be by SqlCommand and OleDbCommand.
        ''' </summary>
        Public Overrides Property CommandTimeout As Integer = 30
        ''' <summary>
        ''' CommandType is never read, so StoredProcedure and TableDirect text runs as a plain
        ''' statement instead of calling the procedure or reading the whole table.
        ''' </summary>
        Public Overrides Property CommandType As CommandType = CommandType.Text
        Public Overrides Property DesignTimeVisible As Boolean
        Public Overrides Property UpdatedRowSource As UpdateRowSource

        Public Shadows ReadOnly Property Parameters As EngineParameters
            Get
                Return Params
            End Get
        End Property

        Protected Overrides ReadOnly Property DbParameterCollection As DbParameterCollection
            Get
                Return Params
            End Get
        End Property

        Protected Overrides Property DbConnection As DbConnection
            Get
                Return Con
            End Get
            Set(ByVal Value As DbConnection)
                Con = Value
            End Set
        End Property

        ''' <summary>
        ''' A transaction assigned here is kept but never used; every statement runs on its own.
        ''' </summary>
        Protected Overrides Property DbTransaction As DbTransaction

        Private Function Open(ByVal Action As String) As SqliteConnection
            Dim C As EngineConnection = TryCast(Con, EngineConnection)
            If C Is Nothing OrElse C.Sqlite Is Nothing Then Throw New InvalidOperationException(Action & " requires an open and available Connection. The connection's current state is closed.")
            Return C.Sqlite
        End Function

        Public Overrides Function ExecuteNonQuery() As Integer
            Return Engine.Execute(Open("ExecuteNonQuery"), CommandText, Params, Positional)
        End Function

        ''' <summary>
        ''' Behavior is ignored, so CommandBehavior.CloseConnection does not close the connection
        ''' when the reader closes, as it does with SqlClient and OleDb.
        ''' </summary>
        Protected Overrides Function ExecuteDbDataReader(ByVal Behavior As CommandBehavior) As DbDataReader
            Return NewReader(Engine.Query(Open("ExecuteReader"), CommandText, Params, Positional))
        End Function

        Public Overrides Function ExecuteScalar() As Object
            Dim R As Result = Engine.Query(Open("ExecuteScalar"), CommandText, Params, Positional)
            Return If(R.Rows.Count > 0 AndAlso R.Names.Count > 0, R.Rows(0)(0), Nothing)
        End Function

        Protected Overrides Function CreateDbParameter() As DbParameter
            Return New EngineParameter
        End Function

        ''' <summary>
        ''' Cancel does nothing, where SqlCommand.Cancel tries to stop a running statement.
        ''' </summary>
        Public Overrides Sub Cancel()
        End Sub

        Public Overrides Sub Prepare()
        End Sub
    End Class

    Public Class EngineParameter
        Inherits DbParameter

        Public Overrides Property DbType As DbType = DbType.Object
        ''' <summary>
        ''' Only Value is read when binding, so Output and ReturnValue parameters never receive a
        ''' value back as they do with SqlClient.
        ''' </summary>
        Public Overrides Property Direction As ParameterDirection = ParameterDirection.Input
        Public Overrides Property IsNullable As Boolean
        Public Overrides Property ParameterName As String = ""
        Public Overrides Property Size As Integer
        Public Overrides Property SourceColumn As String = ""
        Public Overrides Property SourceColumnNullMapping As Boolean
        Public Overrides Property SourceVersion As DataRowVersion = DataRowVersion.Current
        Public Overrides Property Value As Object

        Public Overrides Sub ResetDbType()
            DbType = DbType.Object
        End Sub
    End Class

    Public Class EngineParameters
        Inherits DbParameterCollection

        Private ReadOnly L As New List(Of DbParameter)

        Public Function AddWithValue(ByVal ParameterName As String, ByVal Value As Object) As DbParameter
            Dim P As New EngineParameter With {.ParameterName = ParameterName, .Value = Value}
            L.Add(P)
            Return P
        End Function

        ''' <summary>
        ''' Nothing is added without complaint, where SqlParameterCollection.Add throws
        ''' ArgumentNullException.
        ''' </summary>
        Public Overrides Function Add(ByVal Value As Object) As Integer
            L.Add(CType(Value, DbParameter))
            Return L.Count - 1
        End Function

        Public Overrides Sub AddRange(ByVal Values As Array)
            For Each V As Object In Values
                Add(V)
            Next
        End Sub

        Public Overrides Sub Clear()
            L.Clear()
        End Sub

        Public Overrides ReadOnly Property Count As Integer
            Get
                Return L.Count
            End Get
        End Property

        Public Overrides ReadOnly Property SyncRoot As Object
            Get
                Return L
            End Get
        End Property

        Public Overrides Function Contains(ByVal Value As Object) As Boolean
            Return L.Contains(TryCast(Value, DbParameter))
        End Function

        Public Overrides Function Contains(ByVal Value As String) As Boolean
            Return IndexOf(Value) >= 0
        End Function

        Public Overrides Sub CopyTo(ByVal Target As Array, ByVal Index As Integer)
            CType(L, ICollection).CopyTo(Target, Index)
        End Sub

        Public Overrides Function GetEnumerator() As IEnumerator
            Return L.GetEnumerator
        End Function

        Protected Overrides Function GetParameter(ByVal Index As Integer) As DbParameter
            Return L(Index)
        End Function

        ''' <summary>
        ''' For an unknown name, IndexOf gives -1 and the list throws ArgumentOutOfRangeException,
        ''' here and in RemoveAt and SetParameter by name, where SqlParameterCollection throws
        ''' IndexOutOfRangeException.
        ''' </summary>
        Protected Overrides Function GetParameter(ByVal ParameterName As String) As DbParameter
            Return L(IndexOf(ParameterName))
        End Function

        Public Overrides Function IndexOf(ByVal Value As Object) As Integer
            Return L.IndexOf(TryCast(Value, DbParameter))
        End Function

        Public Overrides Function IndexOf(ByVal ParameterName As String) As Integer
            Return L.FindIndex(Function(P) String.Equals(P.ParameterName, ParameterName, StringComparison.OrdinalIgnoreCase))
        End Function

        Public Overrides Sub Insert(ByVal Index As Integer, ByVal Value As Object)
            L.Insert(Index, CType(Value, DbParameter))
        End Sub

        Public Overrides Sub Remove(ByVal Value As Object)
            L.Remove(CType(Value, DbParameter))
        End Sub

        Public Overrides Sub RemoveAt(ByVal Index As Integer)
            L.RemoveAt(Index)
        End Sub

        Public Overrides Sub RemoveAt(ByVal ParameterName As String)
            L.RemoveAt(IndexOf(ParameterName))
        End Sub

        Protected Overrides Sub SetParameter(ByVal Index As Integer, ByVal Value As DbParameter)
            L(Index) = Value
        End Sub

        Protected Overrides Sub SetParameter(ByVal ParameterName As String, ByVal Value As DbParameter)
            L(IndexOf(ParameterName)) = Value
        End Sub

        Public Overrides ReadOnly Property IsFixedSize As Boolean
            Get
                Return False
            End Get
        End Property

        Public Overrides ReadOnly Property IsReadOnly As Boolean
            Get
                Return False
            End Get
        End Property

        Public Overrides ReadOnly Property IsSynchronized As Boolean
            Get
                Return False
            End Get
        End Property
    End Class
End Namespace
