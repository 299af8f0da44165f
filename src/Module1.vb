''' <summary>
''' Shared data and text helpers called from the forms: writes to the open company database, the
''' empty row a new record starts from, the grid columns of the List table, the literals the
''' hand-written SQL takes for bit columns, amounts in words, and the keys the grid editors
''' replay. DatabaseType True selects SQL Server (GSQLConnection), False the Access file
''' (AccessConnection).
''' </summary>
Module Module1

#Region "Write"

    ''' <summary>
    ''' Runs one statement on the open company database with its values as parameters @P0, @P1 …
    ''' (for the Access file they become the positional ? marks).
    ''' </summary>
    Public Sub Data_Run(ByVal SQL As String, ByVal ParamArray Values() As Object)
        Try
            If DatabaseType = True Then
                Dim C As New SqlClient.SqlCommand(SQL, GSQLConnection)
                For I As Integer = 0 To Values.Length - 1 : C.Parameters.AddWithValue("@P" & I, Values(I)) : Next
                C.ExecuteNonQuery()
            Else
                Dim C As New OleDb.OleDbCommand(Text.RegularExpressions.Regex.Replace(SQL, "@P\d+", "?"), AccessConnection)
                For I As Integer = 0 To Values.Length - 1 : C.Parameters.AddWithValue("@P" & I, Values(I)) : Next
                C.ExecuteNonQuery()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, STitle)
        End Try
    End Sub

    ''' <summary>
    ''' Fills table T of DS from SQL with its values as parameters, as Data_Run takes them, after
    ''' emptying the rows it held; returns the table.
    ''' </summary>
    Public Function Data_Fill(ByVal DS As DataSet, ByVal T As String, ByVal SQL As String, ByVal ParamArray Values() As Object) As DataTable
        If DS.Tables.Contains(T) Then DS.Tables(T).Clear()
        If DatabaseType = True Then
            Dim A As New SqlClient.SqlDataAdapter(SQL, GSQLConnection)
            For I As Integer = 0 To Values.Length - 1 : A.SelectCommand.Parameters.AddWithValue("@P" & I, Values(I)) : Next
            A.Fill(DS, T)
        Else
            Dim A As New OleDb.OleDbDataAdapter(Text.RegularExpressions.Regex.Replace(SQL, "@P\d+", "?"), AccessConnection)
            For I As Integer = 0 To Values.Length - 1 : A.SelectCommand.Parameters.AddWithValue("@P" & I, Values(I)) : Next
            A.Fill(DS, T)
        End If
        Return DS.Tables(T)
    End Function


    ''' <summary>
    ''' SWhere is the whole condition with its keyword, e.g. " Where [Number] = 5". Without it
    ''' every row of STable is changed (FrmNDoc zeroes all ACC_A balances this way).
    ''' </summary>
    Public Sub Data_UpDate(ByVal STable As String, ByVal SSet As String, Optional ByVal SWhere As String = "")
        Run_Sql("UPDATE [" & STable & "] SET " & SSet & SWhere)
    End Sub

    ''' <summary>
    ''' Without SWhere the whole table is emptied (FrmNDoc.vb, new financial year).
    ''' </summary>
    Public Sub Data_Delete(ByVal STable As String, Optional ByVal SWhere As String = "")
        Run_Sql("DELETE FROM [" & STable & "]" & SWhere)
    End Sub

    ''' <summary>
    ''' SFields is the bracketed column list and SValues the matching literals, both as the caller
    ''' wrote them.
    ''' </summary>
    Public Sub Data_Insert(ByVal STable As String, ByVal SFields As String, ByVal SValues As String)
        Run_Sql("INSERT INTO [" & STable & "] (" & SFields & ") Values (" & SValues & ")")
    End Sub

    ''' <summary>
    ''' Report\Report.mdb is always an Access file; the caller (ClassReport) opens ReportCon first.
    ''' </summary>
    Public Sub Data_Report_UpDate(ByVal STable As String, ByVal SSet As String, ByVal SWhere As String)
        Try
            OleCmd.CommandText = "UPDATE [" & STable & "] SET " & SSet & SWhere
            OleCmd.ExecuteNonQuery()
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, STitle)
        End Try
    End Sub

    ''' <summary>
    ''' Runs one statement on the open company database. A failure is shown and the caller goes
    ''' on, as its own On Error Resume Next would do.
    ''' </summary>
    Private Sub Run_Sql(ByVal S As String)
        Try
            If DatabaseType = True Then
                GSQLCmd = New SqlClient.SqlCommand(S, GSQLConnection)
                GSQLCmd.ExecuteNonQuery()
            Else
                AccessCmd = New OleDb.OleDbCommand(S, AccessConnection)
                AccessCmd.ExecuteNonQuery()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, STitle)
        End Try
    End Sub

    ''' <summary>
    ''' Adds an empty row to STable and returns its Number (the IDENTITY/AutoNumber key), which the
    ''' caller then fills with Data_UpDate(..., " Where [Number] = n"). TableNo names the table and
    ''' picks the bit NOT NULL columns Module3 creates without a default: they get False here or
    ''' the INSERT is refused; a Users row gets every right but Net, since FrmNew's SQL Server
    ''' owner keeps them (FrmCN2 and FrmAN4 set their own). Others get one nullable column NULL,
    ''' since Access has no DEFAULT VALUES. Returns 0 if the row could not be added.
    ''' </summary>
    Public Function Add_Rec_Empty(ByVal TableNo As Integer, ByVal STable As String) As Integer
        Dim F As New List(Of String), SValues As String, I As Integer
        Select Case TableNo
            Case 2 ' Users
                F.Add("Net") : F.Add("Code")
                For I = 1 To 169 : F.Add(Trim(Str(I))) : Next
            Case 4 ' Constants
                For I = 0 To 39 : F.Add("Check" & Trim(Str(I))) : Next
            Case 10 ' ACC_A
                F.Add("NoName") : F.Add("SP")
            Case 12 ' ACC_D
                F.Add("Abeer") : F.Add("SP") : F.Add("Audit") : F.Add("Send")
            Case 19 ' ACC_B
                F.Add("NoName")
        End Select
        If F.Count = 0 Then
            ' Items1 (3) has no UserName column; Ship_A/E/G and ACC_W/X/Y/Z have.
            F.Add(If(TableNo = 3, "Code", "UserName"))
            SValues = "NULL"
        Else
            SValues = String.Join(", ", F.Select(Function(X) Change_To_String(TableNo = 2 And X <> "Net")))
        End If
        ' ACC_D's text columns that the lists match with Like '%…%' start empty, not NULL (FrmQA5).
        If TableNo = 12 Then F.AddRange({"CodeD", "NameD", "Note"}) : SValues &= ", '', '', ''"
        ' A new account's balances start at 0, not NULL: Make_HR adds to them (CDbl of their text).
        If TableNo = 10 Then F.AddRange({"Maden", "Daen", "Rased"}) : SValues &= ", 0, 0, 0"
        ' A new user's Constants row (FrmCN2) is read back by FrmCN1 into its boxes: text and numbers
        ' start empty, not NULL.
        If TableNo = 4 Then
            F.AddRange(Split("Money Money1 RMoney1 Money2 RMoney2 Money3 RMoney3 City Code1 Name1 Code2 Name2 Code3 Name3 Code4 Name4 Title1 Title2 Title3 DataBase SolM1 SolM2 SolM3 NumCode1 NumCode2 NumCode3 NumCode4 Digits"))
            SValues &= Replace(Space(20), " ", ", ''") & Replace(Space(8), " ", ", 0")
        End If
        Dim S As String = "INSERT INTO [" & STable & "] ([" & String.Join("], [", F) & "]) Values (" & SValues & ")"
        Try
            If DatabaseType = True Then
                GSQLCmd = New SqlClient.SqlCommand(S, GSQLConnection)
                GSQLCmd.ExecuteNonQuery()
                GSQLCmd.CommandText = "SELECT Max([Number]) FROM [" & STable & "]"
                Return CInt(GSQLCmd.ExecuteScalar)
            Else
                AccessCmd = New OleDb.OleDbCommand(S, AccessConnection)
                AccessCmd.ExecuteNonQuery()
                AccessCmd.CommandText = "SELECT Max([Number]) FROM [" & STable & "]"
                Return CInt(AccessCmd.ExecuteScalar)
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, STitle)
            Return 0
        End Try
    End Function

#End Region

#Region "Grid columns (List table)"

    ''' <summary>
    ''' Appends the List rows of table ListNo, in Serial_Number order, to the four lists (the
    ''' callers clear them first and may put their own Number column in front), and returns in
    ''' STable the column list "[f1], [f2], ..." that the callers put after "SELECT [Number], ".
    ''' Smaden and Sdaen of list 15 (FrmQA5, ACC_D_E) are not columns: they become the same
    ''' expression FrmFilter compares for them.
    ''' </summary>
    Public Sub Read_Records(ByRef STable As String, ByVal Field_List As ListBox, ByVal Caption1_List As ListBox, ByVal Caption2_List As ListBox, ByVal Width_List As ListBox, ByVal ListNo As Integer)
        Dim DT As New DataTable, SField As String, SCol As String
        STable = ""
        Try
            If DatabaseType = True Then
                GSQLCmd = New SqlClient.SqlCommand("SELECT * FROM [List] Where [Table_Number] = @Table_Number Order By [Serial_Number]", GSQLConnection)
                GSQLCmd.Parameters.AddWithValue("@Table_Number", ListNo)
                GDR = GSQLCmd.ExecuteReader
                DT.Load(GDR)
                GDR.Close() : GSQLCmd.Parameters.Clear()
            Else
                AccessCmd = New OleDb.OleDbCommand("SELECT * FROM [List] Where [Table_Number] = ? Order By [Serial_Number]", AccessConnection)
                AccessCmd.Parameters.AddWithValue("?", ListNo)
                AccessDR = AccessCmd.ExecuteReader
                DT.Load(AccessDR)
                AccessDR.Close() : AccessCmd.Parameters.Clear()
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, STitle)
        End Try
        For Each R As DataRow In DT.Rows
            SField = R("Field_Name").ToString
            Field_List.Items.Add(SField)
            Caption1_List.Items.Add(R("Field_Caption1").ToString)
            Caption2_List.Items.Add(R("Field_Caption2").ToString)
            Width_List.Items.Add(CInt(Val(R("Field_Width").ToString)))
            If ListNo = 15 And (SField = "Smaden" Or SField = "Sdaen") Then
                SCol = If(SField = "Smaden", "E_Daen", "E_Maden")
                If DatabaseType = True Then
                    SCol = "CASE [Code] WHEN 1 THEN " & SCol & " WHEN 2 THEN " & SCol & " ELSE 0 END AS " & SField
                Else
                    SCol = "IIf ([Code] = 1 Or [Code] = 2, " & SCol & ", 0) AS " & SField
                End If
            Else
                SCol = "[" & SField & "]"
            End If
            STable = If(STable = "", SCol, STable & ", " & SCol)
        Next
    End Sub

    ''' <summary>
    ''' Gives grid column I the header Caption2_List(I) and the width Width_List(I), column I being
    ''' the I-th field of the SELECT built from Field_List. Width 0 hides the column and width 1
    ''' lets it fill the rest of the grid, as the forms' own DG_Size read the same lists.
    ''' A bound grid keeps the columns of its first load (the forms' DT.Clear keeps them), so
    ''' there the field's column is found by name and shown at place I (FrmFixed's new order;
    ''' Mono's grid ignores such a move, so there the new order shows when the list is reopened).
    ''' </summary>
    Public Sub Flex_Size_Caption(ByVal DG As DataGridView, ByVal Field_List As ListBox, ByVal Caption2_List As ListBox, ByVal Width_List As ListBox)
        On Error Resume Next
        Dim W As Integer, C As DataGridViewColumn
        For I As Integer = 0 To Math.Min(DG.ColumnCount, Field_List.Items.Count) - 1
            C = DG.Columns(I)
            If DG.DataSource IsNot Nothing AndAlso DG.Columns.Contains(Field_List.Items(I).ToString) Then C = DG.Columns(Field_List.Items(I).ToString) : C.DisplayIndex = I
            C.HeaderText = Caption2_List.Items(I).ToString
            W = Val(Width_List.Items(I).ToString)
            C.Visible = (W <> 0)
            If W = 1 Then
                C.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
            ElseIf W > 1 Then
                C.Width = W
            End If
        Next
    End Sub

#End Region

#Region "Literals"

    ''' <summary>
    ''' A bit value as the hand-written SQL takes it: 'True'/'False' for SQL Server, bare
    ''' True/False for Access (the same rule FrmFilter and FrmCN2 follow).
    ''' </summary>
    Public Function Change_To_String(ByVal B As Boolean) As String
        If DatabaseType = True Then
            Return "'" & B & "'"
        Else
            Return B.ToString
        End If
    End Function

    ''' <summary>
    ''' A check box kept in a text column: "X" when ticked, "" when not (FrmBN3.Card reads back "X",
    ''' FrmIA3 filters on [Text02] = '' / &lt;&gt; '').
    ''' </summary>
    Public Function Change_To_Char(ByVal B As Boolean) As String
        Return If(B, "X", "")
    End Function

#End Region

#Region "Amount in words"

    ''' <summary>
    ''' An amount in Arabic words from aWords1-6, e.g. "125" gives "مئة وخمسة وعشرون". The callers
    ''' split off the fraction themselves and pass it scaled (grams, the currency's fraction), so
    ''' SRound True (every caller) rounds the value to a whole number first, e.g. Val(".345") * 1000;
    ''' False drops the fraction. Zero gives "".
    ''' </summary>
    Public Function NumberToArWord(ByVal SNumber As String, ByVal SRound As Boolean) As String
        Return Ar_Words(Whole_Number(SNumber, SRound))
    End Function

    ''' <summary>
    ''' The same in English from eWords1-6, e.g. "1250" gives "One thousand, Two hundred and Fifty".
    ''' </summary>
    Public Function NumberToEnWord(ByVal SNumber As String, ByVal SRound As Boolean) As String
        Return En_Words(Whole_Number(SNumber, SRound))
    End Function

    Private Function Whole_Number(ByVal SNumber As String, ByVal SRound As Boolean) As Long
        Dim N As Double = Math.Abs(Val(SNumber))
        If SRound = True Then Return CLng(Math.Round(N, MidpointRounding.AwayFromZero)) Else Return CLng(Fix(N))
    End Function

    Private Function Ar_Words(ByVal N As Long) As String
        Dim G As Long, S As String = ""
        If N >= 1000000 Then
            G = N \ 1000000 : N = N Mod 1000000
            S = If(G <= 10, aWords6(G - 1), Ar_Words(G) & " مليون")
        End If
        If N >= 1000 Then
            G = N \ 1000 : N = N Mod 1000
            S = If(S = "", "", S & " و") & If(G <= 10, aWords5(G - 1), Ar_Words(G) & " ألف")
        End If
        If N >= 100 Then
            S = If(S = "", "", S & " و") & aWords4(N \ 100 - 1)
            N = N Mod 100
        End If
        If N > 0 Then
            If S <> "" Then S = S & " و"
            If N <= 10 Then
                S = S & aWords1(N - 1)
            ElseIf N < 20 Then
                S = S & aWords2(N - 11)
            ElseIf N Mod 10 = 0 Then
                S = S & aWords3(N \ 10 - 1)
            Else
                ' Arabic puts the units before the tens: 25 = "خمسة وعشرون".
                S = S & aWords1(N Mod 10 - 1) & " و" & aWords3(N \ 10 - 1)
            End If
        End If
        Return S
    End Function

    Private Function En_Words(ByVal N As Long) As String
        Dim G As Long, S As String = ""
        If N >= 1000000 Then
            G = N \ 1000000 : N = N Mod 1000000
            S = If(G <= 9, eWords6(G - 1), En_Words(G) & " million")
        End If
        If N >= 1000 Then
            G = N \ 1000 : N = N Mod 1000
            S = If(S = "", "", S & ", ") & If(G <= 10, eWords5(G - 1), En_Words(G) & " thousand")
        End If
        If N >= 100 Then
            S = If(S = "", "", S & ", ") & eWords4(N \ 100 - 1)
            N = N Mod 100
        End If
        If N > 0 Then
            If S <> "" Then S = S & " and "
            If N <= 10 Then
                S = S & eWords1(N - 1)
            ElseIf N < 20 Then
                S = S & eWords2(N - 11)
            Else
                S = S & eWords3(N \ 10 - 1) & If(N Mod 10 = 0, "", " " & eWords1(N Mod 10 - 1))
            End If
        End If
        Return S
    End Function

#End Region

#Region "Grid editors"

    ''' <summary>
    ''' The SendKeys text that types KeyCode as itself: a character SendKeys reads as a modifier or
    ''' grouping (+ ^ % ~ ( ) { } [ ]) is wrapped in braces.
    ''' </summary>
    Public Function SendKeyText(ByVal KeyCode As Char) As String
        If "+^%~(){}[]".IndexOf(KeyCode) >= 0 Then Return "{" & KeyCode & "}"
        Return KeyCode
    End Function

#End Region

End Module
