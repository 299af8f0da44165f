' Builds a statement for one account into a temporary Access table and then opens FrmAN2 to show
' it. SCode_TextChanged looks up the account and sets its name, number, currency and DDT. MoveAC
' then loads the account's entries from ACC_D_E, where the account appears as E_Code, as CodeD, or
' as both. It works out an opening balance from the rows ordered before the period and writes one
' row per entry through Add_To_Ti. Add_To_Ti shares the running total Rased, the counter CN, the
' table DT2 and the recordset TDataRc with MoveAC. When Check2 is ticked, the same is repeated for
' each database named in the chain of Constants rows, and the rows go into a second table.
Imports System.Data.OleDb
Public Class FrmAA2
    ''' <summary>
    ''' Filled from the account's Date column on lookup. When Check1 is ticked, MoveAC copies it
    ''' into FDate as the start of the period.
    ''' </summary>
    Dim DDT As Date
    Dim DS As New DataSet
    ''' <summary>
    ''' Rased is the running balance carried from row to row, expressed in the currency chosen in
    ''' SMoney. R1 holds the E_SolM factor of the row being converted.
    ''' </summary>
    Dim Rased, R1 As Double

    ''' <summary>
    ''' DT2 holds the entries inside the FDate–TDate range. DT1 holds the same account's entries
    ''' with no date limit and is used only to build the opening balance. Both are cleared after
    ''' use, so each Load starts empty.
    ''' </summary>
    Dim DT1, DT2 As New DataTable
    ''' <summary>
    ''' Filter fragments added to the WHERE clauses in MoveAC. S1 applies to the CodeD side, S2 to
    ''' the E_Code side, and S3 to all rows.
    ''' </summary>
    Dim S1, S2, S3 As String
    ''' <summary>
    ''' NumCode is the account's Number from ACC_A and is written into every output row. CN numbers
    ''' the rows written to the temporary table and is shown in the title as progress.
    ''' </summary>
    Dim NumCode, CN As Integer
    Dim Adapt As New SqlClient.SqlDataAdapter
    ''' <summary>
    ''' Hidden lists kept index-aligned with SMoney, so the same SelectedIndex gives the RMoney text
    ''' and the SolM factor for the chosen currency.
    ''' </summary>
    Dim LRMoney, LSolM As New ListBox
    ''' <summary>
    ''' Open on the temporary table while Add_To_Ti appends rows. MoveAC opens and closes it around
    ''' each batch.
    ''' </summary>
    Dim TDataRc As New ADODB.Recordset
    Dim AAdapt As New OleDb.OleDbDataAdapter

    ''' <summary>
    ''' Appends one row to TDataRc and updates Rased. Sam 0 writes the opening balance from Rased
    ''' alone. Sam 1 and 5 write DT2 row X as seen from its E_Code side. Sam 4 writes it from the
    ''' CodeD side, with Maden and Daen swapped. Amounts arrive as strings and are turned into
    ''' numbers by VB's implicit conversion.
    ''' </summary>
    Private Sub Add_To_Ti(ByVal Sam As Byte, ByVal X As Integer, ByVal Old As Boolean)
        ' Any failing statement, such as a missing column or non-numeric text, is skipped, and the
        ' remaining fields are still set and the row is still updated.
        On Error Resume Next

        With TDataRc
            ' Opening-balance row with no source entry. Its date is FDate, and the balance goes
            ' into Maden when positive or into Daen as an absolute value when negative. For
            ' example, Rased = -250 gives Daen 250 and Rased 250 with the second label.
            If Sam = 0 Then
                .AddNew()
                CN = CN + 1
                .Fields("Number").Value = CN
                .Fields("NumRec").Value = 0
                .Fields("NumInv").Value = 0
                .Fields("RecInv").Value = ""
                .Fields("NoInv").Value = ""
                .Fields("Code").Value = 20
                .Fields("Date").Value = FDate.Value
                .Fields("Maden").Value = 0
                .Fields("Daen").Value = 0
                .Fields("Rased").Value = 0
                .Fields("SRased").Value = ""
                If Rased > 0 Then
                    .Fields("SRased").Value = "مدين"
                    .Fields("Maden").Value = Math.Round(Rased, Users_Digits)
                    .Fields("Rased").Value = Math.Round(Rased, Users_Digits)
                End If
                If Rased < 0 Then
                    .Fields("SRased").Value = "دائن"
                    .Fields("Daen").Value = Math.Round(Math.Abs(Rased), Users_Digits)
                    .Fields("Rased").Value = Math.Round(Math.Abs(Rased), Users_Digits)
                End If
                .Fields("Money").Value = SMoney.Text
                .Fields("RMoney").Value = RMoney.Text
                .Fields("SolM").Value = Val(SolM.Text)
                .Fields("CodeA").Value = SCode.Text
                .Fields("NameA").Value = SName.Text
                .Fields("NumCodeA").Value = NumCode
                .Fields("NoteA").Value = "رصيد مدور"
                .Fields("SSend").Value = ""
                .Update()
                Me.Text = "حركة حساب محدد ..." & CN
            End If
            ' Because Maden minus Daen is added to Rased, the Rased field stored on each row is
            ' the balance after that row, not the row's own amount.
            If Sam = 1 Or Sam = 5 Then
                .AddNew()
                CN = CN + 1
                .Fields("Number").Value = CN
                .Fields("NumRec").Value = DT2.Rows(X).Item("NumB").ToString
                ' An entry whose NumInv is 0 falls back to its own Number, so the NumInv column is
                ' filled on every row.
                If DT2.Rows(X).Item("NumInv").ToString = 0 Then
                    .Fields("NumInv").Value = DT2.Rows(X).Item("Number").ToString
                Else
                    .Fields("NumInv").Value = DT2.Rows(X).Item("NumInv").ToString
                End If
                .Fields("RecInv").Value = DT2.Rows(X).Item("NumRec").ToString
                .Fields("NoInv").Value = DT2.Rows(X).Item("NoInv").ToString
                .Fields("Code").Value = DT2.Rows(X).Item("Code").ToString
                .Fields("Date").Value = DT2.Rows(X).Item("E_Date").ToString
                ' When the entry's currency text equals SMoney, its amounts are copied unchanged
                ' and the row takes the form's currency fields.
                If DT2.Rows(X).Item("E_Money").ToString = SMoney.Text Then
                    Rased = Rased + DT2.Rows(X).Item("E_Maden").ToString - DT2.Rows(X).Item("E_Daen").ToString
                    .Fields("Maden").Value = DT2.Rows(X).Item("E_Maden").ToString
                    .Fields("Daen").Value = DT2.Rows(X).Item("E_Daen").ToString
                    .Fields("Money").Value = SMoney.Text
                    .Fields("RMoney").Value = RMoney.Text
                    .Fields("SolM").Value = Val(SolM.Text)
                Else
                    ' Otherwise the amounts are rescaled by the entry's E_SolM over the form's
                    ' SolM. For example, Maden 100 with E_SolM 3.75 and SolM 1 adds 375 to Rased.
                    ' SolM_TextChanged keeps SolM from staying 0.
                    R1 = DT2.Rows(X).Item("E_SolM").ToString
                    Rased = Rased + (DT2.Rows(X).Item("E_Maden").ToString - DT2.Rows(X).Item("E_Daen").ToString) * R1 / Val(SolM.Text)
                    ' When SMoney holds the extra item added in Load, the row keeps its original
                    ' amounts and currency fields, but Rased still moves by the converted value so
                    ' the balance stays in one scale.
                    If SMoney.Text = "مختلفة" Then
                        .Fields("Maden").Value = DT2.Rows(X).Item("E_Maden").ToString
                        .Fields("Daen").Value = DT2.Rows(X).Item("E_Daen").ToString
                        .Fields("Money").Value = DT2.Rows(X).Item("E_Money").ToString
                        .Fields("RMoney").Value = DT2.Rows(X).Item("E_RMoney").ToString
                        .Fields("SolM").Value = DT2.Rows(X).Item("E_SolM").ToString
                    Else
                        .Fields("Maden").Value = Math.Round(DT2.Rows(X).Item("E_Maden").ToString * R1 / Val(SolM.Text), Users_Digits)
                        .Fields("Daen").Value = Math.Round(DT2.Rows(X).Item("E_Daen").ToString * R1 / Val(SolM.Text), Users_Digits)
                        .Fields("Money").Value = SMoney.Text
                        .Fields("RMoney").Value = RMoney.Text
                        .Fields("SolM").Value = Val(SolM.Text)
                    End If
                End If
                ' Reset first so that a zero balance leaves Rased 0 and SRased empty. Only a
                ' nonzero balance picks a label, and the value is stored unsigned.
                .Fields("Rased").Value = 0
                .Fields("SRased").Value = ""
                If Rased > 0 Then
                    .Fields("SRased").Value = "مدين"
                    .Fields("Rased").Value = Math.Round(Rased, Users_Digits)
                End If
                If Rased < 0 Then
                    .Fields("SRased").Value = "دائن"
                    .Fields("Rased").Value = Math.Round(Math.Abs(Rased), Users_Digits)
                End If
                .Fields("CodeA").Value = SCode.Text
                .Fields("NameA").Value = SName.Text
                .Fields("NumCodeA").Value = NumCode
                ' Sam 5 is used only for entries with the account on both sides. It prefixes the
                ' Name column so the paired rows can be told apart.
                If Sam = 1 Then
                    .Fields("NoteA").Value = DT2.Rows(X).Item("E_Note").ToString
                Else
                    If Sam = 5 Then
                        .Fields("NoteA").Value = DT2.Rows(X).Item("Name").ToString & _
                        " / " & DT2.Rows(X).Item("E_Note").ToString
                    End If
                End If
                .Fields("SSend").Value = DT2.Rows(X).Item("SSend").ToString

                .Update()
                Me.Text = "حركة حساب محدد ..." & CN
            End If
            ' Mirror of the Sam 1 branch for entries where the account is CodeD. Here Daen minus
            ' Maden moves the balance. For example, E_Maden 0 and E_Daen 40 adds 40 to Rased and
            ' shows 40 under Maden.
            If Sam = 4 Then
                .AddNew()
                CN = CN + 1
                .Fields("Number").Value = CN
                .Fields("NumRec").Value = DT2.Rows(X).Item("NumB").ToString
                If DT2.Rows(X).Item("NumInv").ToString = 0 Then
                    .Fields("NumInv").Value = DT2.Rows(X).Item("Number").ToString
                Else
                    .Fields("NumInv").Value = DT2.Rows(X).Item("NumInv").ToString
                End If
                .Fields("RecInv").Value = DT2.Rows(X).Item("NumRec").ToString
                .Fields("NoInv").Value = DT2.Rows(X).Item("NoInv").ToString
                .Fields("Code").Value = DT2.Rows(X).Item("Code").ToString
                .Fields("Date").Value = DT2.Rows(X).Item("E_Date").ToString
                If DT2.Rows(X).Item("E_Money").ToString = SMoney.Text Then
                    Rased = Rased + DT2.Rows(X).Item("E_Daen").ToString - _
                    DT2.Rows(X).Item("E_Maden").ToString
                    .Fields("Maden").Value = DT2.Rows(X).Item("E_Daen").ToString
                    .Fields("Daen").Value = DT2.Rows(X).Item("E_Maden").ToString
                    .Fields("Money").Value = SMoney.Text
                    .Fields("RMoney").Value = RMoney.Text
                    .Fields("SolM").Value = Val(SolM.Text)
                Else
                    R1 = DT2.Rows(X).Item("E_SolM").ToString
                    Rased = Rased + (DT2.Rows(X).Item("E_Daen").ToString - _
                    DT2.Rows(X).Item("E_Maden").ToString) * R1 / Val(SolM.Text)
                    If SMoney.Text = "مختلفة" Then
                        .Fields("Maden").Value = DT2.Rows(X).Item("E_Daen").ToString
                        .Fields("Daen").Value = DT2.Rows(X).Item("E_Maden").ToString
                        .Fields("Money").Value = DT2.Rows(X).Item("E_Money").ToString
                        .Fields("RMoney").Value = DT2.Rows(X).Item("E_RMoney").ToString
                        .Fields("SolM").Value = DT2.Rows(X).Item("E_SolM").ToString
                    Else
                        .Fields("Maden").Value = Math.Round(DT2.Rows(X).Item("E_Daen").ToString * _
                        R1 / Val(SolM.Text), Users_Digits)
                        .Fields("Daen").Value = Math.Round(DT2.Rows(X).Item("E_Maden").ToString * _
                        R1 / Val(SolM.Text), Users_Digits)
                        .Fields("Money").Value = SMoney.Text
                        .Fields("RMoney").Value = RMoney.Text
                        .Fields("SolM").Value = Val(SolM.Text)
                    End If
                End If
                .Fields("Rased").Value = 0
                .Fields("SRased").Value = ""
                If Rased > 0 Then
                    .Fields("SRased").Value = "مدين"
                    .Fields("Rased").Value = Math.Round(Rased, Users_Digits)
                End If
                If Rased < 0 Then
                    .Fields("SRased").Value = "دائن"
                    .Fields("Rased").Value = Math.Round(Math.Abs(Rased), Users_Digits)
                End If
                .Fields("CodeA").Value = SCode.Text
                .Fields("NameA").Value = SName.Text
                .Fields("NumCodeA").Value = NumCode
                ' Both the CodeD-only and the both-sides cases reach this branch, so this note
                ' always carries the Name prefix.
                .Fields("NoteA").Value = DT2.Rows(X).Item("Name").ToString & " / " & _
                DT2.Rows(X).Item("E_Note").ToString
                .Fields("SSend").Value = DT2.Rows(X).Item("SSend").ToString

                .Update()
                Me.Text = "حركة حساب محدد ..." & CN
            End If

        End With

    End Sub

    ''' <summary>
    ''' Fills the temporary table for the current account and period, and, when Check2 is ticked, a
    ''' second table from the chained databases. Every error is skipped under On Error Resume Next,
    ''' so a failed query leaves its DataTable empty and the loops simply do less.
    ''' </summary>
    Private Sub MoveAC()
        On Error Resume Next
        Dim I, K, M, N, F As Integer

        Cursor = Cursors.WaitCursor
        ' Closing first lets a repeated run open the same file without an already-open error.
        If dbTemp.State = ADODB.ObjectStateEnum.adStateOpen Then dbTemp.Close()
        dbTemp.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Temp\Temp.mdb")
        TTi = Get_TableName()
        Create_Tables(TTi, 1)

        S1 = ""
        S2 = ""
        S3 = ""
        ' Counters and filters are reset each run, because they are fields and would otherwise
        ' carry over from the previous statement.
        CN = 0
        Rased = 0
        ' With Check1 ticked, the period starts at the account's Date, and rows flagged Abeer on
        ' the account's side are left out. The literal is quoted for SqlClient and bare for
        ' Access, following DatabaseType.
        If Check1.Checked = True Then
            FDate.Value = DDT
            If DatabaseType = True Then
                S1 = " And [Abeer] = 'False'"
            Else
                S1 = " And [Abeer] = False"
            End If
            If DatabaseType = True Then
                S2 = " And E_Abeer = 'False'"
            Else
                S2 = " And E_Abeer = False"
            End If
        End If

        ' Unless Check3 is ticked, entries whose Maden and Daen add up to zero are dropped.
        If Check3.Checked = False Then
            S3 = S3 & " And (E_Maden + E_Daen) <> 0"
        End If

        ' Unless Check4 is ticked, only rows with that SSend value are read.
        If Check4.Checked = False Then
            S3 = S3 & " And [SSend] = 'مرحل'"
        End If

        ' Every unticked document type in either list removes rows with that NoInv. Add_List1
        ' leaves the List2 types unticked when they are not permitted.
        For I = 0 To List1.Items.Count - 1
            If Not List1.GetItemChecked(I) Then S3 = S3 & " And [NoInv] <> '" & List1.Items(I) & "'"
        Next I

        For I = 0 To List2.Items.Count - 1
            If Not List2.GetItemChecked(I) Then S3 = S3 & " And [NoInv] <> '" & List2.Items(I) & "'"
        Next I

        ' The table name from Get_TableName is opened here, so Add_To_Ti appends into it.
        Open_Rec(dbTemp, TDataRc, "Select * From [" & TTi & "]")

        ' SqlClient accepts the named @Code twice in one command, so a single parameter serves
        ' both sides of the OR.
        If DatabaseType = True Then
            GSQLCmd = New SqlClient.SqlCommand("Select * From ACC_D_E WHERE E_Date >= '" & _
            Format(FDate.Value, R_Date) & "' And E_Date <= '" & _
            Format(TDate.Value, R_Date) & "' And (([CodeD] = @Code" & _
            S1 & ") OR (E_Code = @Code" & S2 & "))" & S3 & _
            " Order By [E_Date], [NumB], [Number], [Num]", GSQLConnection)
            GSQLCmd.Parameters.AddWithValue("@Code", SCode.Text)
            GDR = GSQLCmd.ExecuteReader
            DT2.Load(GDR)
            GDR.Close()
        Else
            AccessCmd = New OleDb.OleDbCommand("Select * From ACC_D_E WHERE E_Date >= #" & _
            Format(FDate.Value, R_Date) & "# And E_Date <= #" & _
            Format(TDate.Value, R_Date) & "# And (([CodeD] = ?" & _
            S1 & ") OR (E_Code = ?" & S2 & "))" & S3 & _
            " Order By [E_Date], [NumB], [Number], [Num]", AccessConnection)
            ' OleDb matches ? markers by position, so the code is added twice, in the order CodeD
            ' then E_Code. The names given here play no part.
            AccessCmd.Parameters.AddWithValue("@CodeD", SCode.Text)
            AccessCmd.Parameters.AddWithValue("@E_Code", SCode.Text)
            AccessDR = AccessCmd.ExecuteReader
            DT2.Load(AccessDR)
            AccessDR.Close()
        End If

        ' Same filter and ordering as the period query but without dates. Sharing the ORDER BY is
        ' what lets the opening-balance loop stop at the period's first row.
        If DatabaseType = True Then
            GSQLCmd = New SqlClient.SqlCommand("Select * From ACC_D_E WHERE (([CodeD] = @Code" & _
            S1 & ") OR (E_Code = @Code" & S2 & "))" & _
            S3 & " Order By [E_Date], [NumB], [Number], [Num]", GSQLConnection)
            GSQLCmd.Parameters.AddWithValue("@Code", SCode.Text)
            GDR = GSQLCmd.ExecuteReader
            DT1.Load(GDR)
            GDR.Close()
        Else
            AccessCmd = New OleDb.OleDbCommand("Select * From ACC_D_E WHERE (([CodeD] = ?" & _
            S1 & ") OR (E_Code = ?" & S2 & "))" & _
            S3 & " Order By [E_Date], [NumB], [Number], [Num]", AccessConnection)
            AccessCmd.Parameters.AddWithValue("@CodeD", SCode.Text)
            AccessCmd.Parameters.AddWithValue("@E_Code", SCode.Text)
            AccessDR = AccessCmd.ExecuteReader
            DT1.Load(AccessDR)
            AccessDR.Close()
        End If

        ' With rows in the period, every DT1 row ordered before DT2's first row counts toward the
        ' opening balance. The loop leaves at the first row whose Number matches that row.
        If DT2.Rows.Count > 0 Then
            For K = 0 To DT1.Rows.Count - 1
                If DT1.Rows(K).Item("Number").ToString <> DT2.Rows(0).Item("Number").ToString Then
                    If DT1.Rows(K).Item("E_Code").ToString = SCode.Text And (DT1.Rows(K).Item("CodeD").ToString <> SCode.Text) Then
                        If DT1.Rows(K).Item("E_Money").ToString = SMoney.Text Then
                            Rased = Rased + DT1.Rows(K).Item("E_Maden").ToString - _
                            DT1.Rows(K).Item("E_Daen").ToString
                        Else
                            R1 = DT1.Rows(K).Item("E_SolM").ToString
                            Rased = Rased + (DT1.Rows(K).Item("E_Maden").ToString - _
                            DT1.Rows(K).Item("E_Daen").ToString) * R1 / Val(SolM.Text)
                        End If
                    Else
                        ' Rows carrying the account on both sides match neither test and add
                        ' nothing. Their Sam 4 and Sam 5 effects would cancel anyway, for example
                        ' +40 and −40.
                        If DT1.Rows(K).Item("E_Code").ToString <> SCode.Text And _
                        DT1.Rows(K).Item("CodeD").ToString = SCode.Text Then
                            If DT1.Rows(K).Item("E_Money") = SMoney.Text Then
                                Rased = Rased + DT1.Rows(K).Item("E_Daen").ToString - _
                                DT1.Rows(K).Item("E_Maden").ToString
                            Else
                                R1 = DT1.Rows(K).Item("E_SolM").ToString
                                Rased = Rased + (DT1.Rows(K).Item("E_Daen").ToString - _
                                DT1.Rows(K).Item("E_Maden").ToString) * R1 / Val(SolM.Text)
                            End If
                        End If
                    End If
                Else
                    Exit For
                End If
                Application.DoEvents()
            Next K
        Else
            ' With no rows in the period, the opening balance covers every entry dated up to
            ' TDate. Because DT1 is sorted by E_Date, the first later date ends the loop.
            If DT1.Rows.Count > 0 Then
                For K = 0 To DT1.Rows.Count - 1
                    If CDate(DT1.Rows(K).Item("E_Date").ToString) <= TDate.Value Then
                        If DT1.Rows(K).Item("E_Code").ToString = SCode.Text And (DT1.Rows(K).Item("CodeD").ToString <> SCode.Text) Then
                            If DT1.Rows(K).Item("E_Money").ToString = SMoney.Text Then
                                Rased = Rased + DT1.Rows(K).Item("E_Maden").ToString - _
                                DT1.Rows(K).Item("E_Daen").ToString
                            Else
                                R1 = DT1.Rows(K).Item("E_SolM").ToString
                                Rased = Rased + (DT1.Rows(K).Item("E_Maden").ToString - _
                                DT1.Rows(K).Item("E_Daen").ToString) * R1 / Val(SolM.Text)
                            End If
                        Else
                            If DT1.Rows(K).Item("E_Code").ToString <> SCode.Text And _
                            DT1.Rows(K).Item("CodeD").ToString = SCode.Text Then
                                If DT1.Rows(K).Item("E_Money").ToString = SMoney.Text Then
                                    Rased = Rased + DT1.Rows(K).Item("E_Daen").ToString - _
                                    DT1.Rows(K).Item("E_Maden").ToString
                                Else
                                    R1 = DT1.Rows(K).Item("E_SolM").ToString
                                    Rased = Rased + (DT1.Rows(K).Item("E_Daen").ToString - _
                                    DT1.Rows(K).Item("E_Maden").ToString) * R1 / Val(SolM.Text)
                                End If
                            End If
                        End If
                    Else
                        Exit For
                    End If
                    Application.DoEvents()
                Next K
            End If
        End If
        ' The opening balance is complete, so the full history is dropped. The row is written only
        ' when it is nonzero, and Nothing passes 0 as X.
        DT1.Clear()
        '===============================================
        If Rased <> 0 Then Add_To_Ti(0, Nothing, False)

        ' Each period row is dispatched by which side carries the account. A row with the account
        ' on both sides yields two rows, Sam 4 then Sam 5.
        For M = 0 To DT2.Rows.Count - 1
            If DT2.Rows(M).Item("E_Code").ToString = SCode.Text And _
            (DT2.Rows(M).Item("CodeD").ToString <> SCode.Text) Then
                Add_To_Ti(1, M, False)
            Else
                If DT2.Rows(M).Item("E_Code").ToString <> SCode.Text And _
                DT2.Rows(M).Item("CodeD").ToString = SCode.Text Then
                    Add_To_Ti(4, M, False)
                Else
                    If DT2.Rows(M).Item("E_Code").ToString = SCode.Text And _
                    DT2.Rows(M).Item("CodeD").ToString = SCode.Text Then
                        Add_To_Ti(4, M, False)
                        Add_To_Ti(5, M, False)
                    End If
                End If
            End If
            Application.DoEvents()
        Next M

        DT2.Clear()
        TDataRc.Close()

        ' Each database in the chain is read in full, with no date range, into TTi1. CN and Rased
        ' restart at zero per database, so balances do not carry from one database to the next.
        If Check2.Checked = True Then
            F = 0

            Dim Old_DB As String = Users_DataBase
            While Old_DB <> ""
                CN = 0
                Rased = 0
                ' PassGo is read right after this call to decide whether the database can be
                ' queried. CmdOk_Click later overwrites it with Check2.
                OldGeneralConnection(Old_DB, False)
                If PassGo = True Then
                    ' TTi1 is created only on the first successful pass. Later databases append to
                    ' the same table.
                    If F = 0 Then
                        TTi1 = Get_TableName()
                        Create_Tables(TTi1, 1)
                    End If
                    Open_Rec(dbTemp, TDataRc, "Select * From [" & TTi1 & "]")

                    If DatabaseType = True Then
                        OldGSQLCmd = New SqlClient.SqlCommand("Select * From ACC_D_E WHERE (([CodeD] = @Code" & _
                        S1 & ") OR (E_Code = @Code" & S2 & "))" & S3 & _
                        " Order By [E_Date], [NumB], [Number], [Num]", OldGSQLConnection)
                        OldGSQLCmd.Parameters.AddWithValue("@Code", SCode.Text)
                        OldGDR = OldGSQLCmd.ExecuteReader
                        DT2.Load(OldGDR)
                        OldGDR.Close()
                    Else
                        OldAccessCmd = New OleDb.OleDbCommand("Select * From ACC_D_E WHERE (([CodeD] = ?" & _
                        S1 & ") OR (E_Code = ?" & S2 & "))" & S3 & _
                        " Order By [E_Date], [NumB], [Number], [Num]", OldAccessConnection)
                        OldAccessCmd.Parameters.AddWithValue("@CodeD", SCode.Text)
                        OldAccessCmd.Parameters.AddWithValue("@E_Code", SCode.Text)
                        OldAccessDR = OldAccessCmd.ExecuteReader
                        DT2.Load(OldAccessDR)
                        OldAccessDR.Close()
                    End If

                    For N = 0 To DT2.Rows.Count - 1
                        If DT2.Rows(N).Item("E_Code").ToString = SCode.Text And (DT2.Rows(N).Item("CodeD").ToString <> SCode.Text) Then
                            Add_To_Ti(1, N, True)
                        Else
                            If DT2.Rows(N).Item("E_Code").ToString <> SCode.Text And _
                            DT2.Rows(N).Item("CodeD").ToString = SCode.Text Then
                                Add_To_Ti(4, N, True)
                            Else
                                If DT2.Rows(N).Item("E_Code").ToString = SCode.Text And _
                                DT2.Rows(N).Item("CodeD").ToString = SCode.Text Then
                                    Add_To_Ti(4, N, True)
                                    Add_To_Ti(5, N, True)
                                End If
                            End If
                        End If
                        Application.DoEvents()
                    Next N

                    DT2.Clear()
                    TDataRc.Close()
                    F = F + 1
                    Old_DB = ""

                    ' The next database name comes from that database's own Constants row. The
                    ' loop ends when no further name is read or the connection fails.
                    If DatabaseType = True Then
                        ' The filter parameters are cleared before the command is reused for the
                        ' Constants query.
                        OldGSQLCmd.Parameters.Clear()
                        OldGSQLCmd.CommandText = "SELECT * FROM [Constants]"
                        OldGDR = OldGSQLCmd.ExecuteReader
                        OldGDR.Read()
                        Old_DB = OldGDR.Item("DataBase")
                        OldGDR.Close()
                    Else
                        OldAccessCmd.Parameters.Clear()
                        OldAccessCmd.CommandText = "SELECT * FROM [Constants]"
                        OldAccessDR = OldAccessCmd.ExecuteReader
                        OldAccessDR.Read()
                        Old_DB = OldAccessDR.Item("DataBase")
                        OldAccessDR.Close()
                    End If

                Else
                    Old_DB = ""
                    ' A failed connection before any archive was read lowers F, so F ends above
                    ' zero only when at least one archive was read.
                    If F = 0 Then F = F - 1
                End If
                ' Both connection types are closed whatever DatabaseType is, so the next
                ' OldGeneralConnection call starts from closed connections.
                OldGSQLConnection.Close()
                OldAccessConnection.Close()
            End While

            ' Rows from different databases were numbered per pass, so once at least one database
            ' was read the whole table is renumbered 1, 2, 3… in Date then Number order.
            If F > 0 Then
                CN = 1
                Open_Rec(dbTemp, TDataRc, "Select * From [" & TTi1 & "] Order By [Date], [Number]")
                While TDataRc.EOF = False
                    TDataRc.Fields("Number").Value = CN
                    TDataRc.Update()
                    TDataRc.MoveNext()
                    Application.DoEvents()
                    CN = CN + 1
                End While
                TDataRc.Close()
            Else
                ' With nothing read, Check2 is cleared, and CmdOk_Click passes that on through
                ' PassGo.
                Check2.Checked = False
            End If
        End If

        dbTemp.Close()
        Cursor = Cursors.Default

    End Sub
    ''' <summary>
    ''' List1 gets only the document types permitted by Users_CheckL, all ticked. List2 gets all
    ''' five, ticked only when permitted. MoveAC excludes every unticked type from either list.
    ''' </summary>
    Private Sub Add_List1()
        On Error Resume Next

        List1.Items.Clear()
        List2.Items.Clear()
        If Users_CheckL(21) = True Then
            List1.Items.Add("سند قيد", True)
            List1.Items.Add("سند نقدي", True)
            List2.Items.Add("سند قيد", True)
            List2.Items.Add("سند نقدي", True)
        Else
            List2.Items.Add("سند قيد", False)
            List2.Items.Add("سند نقدي", False)
        End If
        If Users_CheckL(31) = True Then
            List1.Items.Add("إيصال قبض", True)
            List1.Items.Add("إيصال دفع", True)
            List2.Items.Add("إيصال قبض", True)
            List2.Items.Add("إيصال دفع", True)
        Else
            List2.Items.Add("إيصال قبض", False)
            List2.Items.Add("إيصال دفع", False)
        End If
        If Users_CheckL(41) = True Then
            List1.Items.Add("بيان تعبئة", True)
            List2.Items.Add("بيان تعبئة", True)
        Else
            List2.Items.Add("بيان تعبئة", False)
        End If
        ' If List1 ended up empty, this assignment fails and On Error Resume Next skips it.
        List1.SelectedIndex = 0
        List2.SelectedIndex = 0

    End Sub

    ''' <summary>
    ''' The order matters. The extra SMoney item is added after Read_Money and matched by "" and "1"
    ''' in the hidden lists to keep indexes aligned. SCode is set last so its TextChanged lookup
    ''' overrides the default currency with the account's.
    ''' </summary>
    Private Sub FrmAA2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Get_Dates(FDate.Value, TDate.Value, "ACC_E")
        Add_List1()
        Read_Money(SMoney, LRMoney, LSolM)
        SMoney.Items.Add("مختلفة")
        LRMoney.Items.Add("")
        LSolM.Items.Add("1")
        SMoney.Text = Users_Money
        SName.Text = ""
        NumCode = Nothing
        SCode.Text = tCode

    End Sub

    ''' <summary>
    ''' MoveAC runs before the viewer opens. Its results are passed to FrmAN2 only through shared
    ''' variables (tCode, tName, tCodeR, T_NumRec, F_Date, T_Date, PassGo), so they are set before
    ''' Show. Users_Check(10) picks a modeless or a modal window.
    ''' </summary>
    Private Sub CmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOk.Click
        Dim F As New FrmAN2
        MoveAC()
        Me.Text = "حركة حساب محدد ..."
        tCode = SCode.Text
        tName = SName.Text
        tCodeR = SMoney.Text
        T_NumRec = NumCode
        F_Date = FDate.Value
        T_Date = TDate.Value
        PassGo = Check2.Checked
        If Users_Check(10) = True Then
            F.Show(Me)
        Else
            F.ShowDialog(Me)
        End If

    End Sub

    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Runs on every change of the code, including the one set in Load and the one picked via F4.
    ''' It enables CmdOk only when an ACC_A row matches.
    ''' </summary>
    Private Sub SCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SCode.TextChanged
        On Error Resume Next

        If SCode.Text <> "" Then
            If DatabaseType = True Then
                Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_A]" & _
                " Where [Code] = @Code And [NoName] = 'False'" & SSP(0), GSQLConnection)
                Adapt.SelectCommand.Parameters.AddWithValue("@Code", SCode.Text)
                ' Fill appends to the shared ACC_A table, which is why it is cleared after each
                ' lookup so Rows(0) is always the current account.
                Adapt.Fill(DS, "ACC_A")
            Else
                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [ACC_A]" & _
                " Where [Code] = ? And [NoName] = False" & SSP(0), AccessConnection)
                AAdapt.SelectCommand.Parameters.AddWithValue("@Code", SCode.Text)
                AAdapt.Fill(DS, "ACC_A")
            End If
            If DS.Tables("ACC_A").Rows.Count > 0 Then
                SName.Text = (DS.Tables("ACC_A").Rows(0).Item("Name").ToString)
                NumCode = Val(DS.Tables("ACC_A").Rows(0).Item("Number").ToString)
                tMoney = DS.Tables("ACC_A").Rows(0).Item("Money").ToString
                ' Setting the currency text can select the matching SMoney item, which refreshes
                ' SolM and RMoney through SMoney_SelectedIndexChanged.
                SMoney.Text = DS.Tables("ACC_A").Rows(0).Item("Money").ToString
                DDT = DS.Tables("ACC_A").Rows(0).Item("Date").ToString
                CmdOk.Enabled = True
            Else
                SName.Text = ""
                NumCode = Nothing
                SMoney.Text = Users_Money
                CmdOk.Enabled = False
            End If
            DS.Tables("ACC_A").Clear()
        Else
            SName.Text = ""
            NumCode = Nothing
            SMoney.Text = Users_Money
            CmdOk.Enabled = False
        End If

    End Sub

    ''' <summary>
    ''' F4 opens the FrmAL1 picker when Users_CheckL(1) allows it. DialogResult 1 (OK) or 6 (Yes)
    ''' takes column 1 of the chosen row as the code, which triggers the lookup.
    ''' </summary>
    Private Sub SCode_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SCode.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.F4 And Users_CheckL(1) = True Then
            Dim Frm As New FrmAL1
            Dim R As Integer
            tCode = SCode.Text
            tName = SName.Text
            R = Frm.ShowDialog(Me)
            If R = 1 Or R = 6 Then
                SCode.Text = Frm.DG.Item(1, Frm.DG.CurrentRow.Index).Value
            End If
            Frm.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Copies the factor and RMoney text from the hidden lists at the same index.
    ''' </summary>
    Private Sub SMoney_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SMoney.SelectedIndexChanged
        LRMoney.SelectedIndex = SMoney.SelectedIndex
        LSolM.SelectedIndex = SMoney.SelectedIndex
        SolM.Text = LSolM.Text
        RMoney.Text = LRMoney.Text
    End Sub

    ''' <summary>
    ''' Replaces a blank or zero factor with 1 once focus has left. Without this, the R1 /
    ''' Val(SolM.Text) conversions would divide by zero.
    ''' </summary>
    Private Sub SolM_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SolM.TextChanged, SolM.LostFocus
        If Val(SolM.Text) = 0 And Not SolM.Focused Then SolM.Text = 1
    End Sub

    ''' <summary>
    ''' The start date is hidden while Check1 is ticked, because MoveAC then takes it from DDT.
    ''' </summary>
    Private Sub Check16_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Check1.CheckedChanged
        FDate.Visible = Not Check1.Checked
    End Sub

End Class
