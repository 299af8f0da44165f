' Builds per-account totals for a date range into a freshly created table in a local Access file,
' then hands off to FrmAN53. Mezan optionally seeds one zeroed row per account, then runs two
' grouped queries over ACC_D_E: one keyed on E_Code and one on CodeD with the two sums swapped.
' Each result is loaded into the shared DT1 and passed to Add_to_Mezan. Add_to_Mezan adds the
' amounts into yearly and monthly Maden/Daen columns through the shared TDataRc recordset,
' recomputes the net columns, and can roll the same amounts up the CodeR chain. Load must fill
' SMoney, LRMoney and LSolM in parallel, because later code relies on their indexes lining up.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Public Class FrmAA53
    ''' <summary>
    ''' Set for each DT1 row in Add_to_Mezan: True only when SCode falls inside the range typed into
    ''' Code1/Code2.
    ''' </summary>
    Dim Ok As Boolean
    ''' <summary>
    ''' S1 holds the code-range WHERE fragment and is rebuilt before each query. S2 builds up the
    ''' posting and invoice-type filters once per Mezan run, and both entry queries reuse it.
    ''' </summary>
    Dim S1 As String, S2 As String
    ''' <summary>
    ''' CN is a running count of processed rows and parent steps, shown in the title bar. MM is the
    ''' month (1-12) of the current DT1 row and picks which numbered monthly columns are updated.
    ''' </summary>
    Dim CN As Integer, MM As Integer
    ''' <summary>
    ''' Reused for every query: it is loaded from a reader, consumed, then cleared, so the next Load
    ''' does not add to leftover rows.
    ''' </summary>
    Dim DT1 As New DataTable
    ''' <summary>
    ''' Hidden lists filled by Read_Money alongside SMoney. Their SelectedIndex is kept equal to
    ''' SMoney's, so LRMoney.Text and LSolM.Text always belong to the selected SMoney entry.
    ''' </summary>
    Dim LRMoney As New ListBox, LSolM As New ListBox
    ''' <summary>
    ''' Shared recordset over the temporary table. OPEN_REC reopens it for each code lookup, so any
    ''' pending changes must be written with Update before the next lookup.
    ''' </summary>
    Dim TDataRc As New ADODB.Recordset

    ''' <summary>
    ''' For each DT1 row inside the code range, finds or creates the temp row for SCode and adds
    ''' SMaden/SDaen to its totals and to month MM. It then recomputes the net columns and, when
    ''' Check2 is set, repeats the additions on each CodeR ancestor already present in the temp
    ''' table.
    ''' </summary>
    Private Sub Add_to_Mezan()
        ' With On Error Resume Next, a failing field access or query skips only that statement and
        ' the loop goes on with the next one.
        On Error Resume Next
        Dim I As Integer
        Dim XXcc As Integer
        For I = 0 To DT1.Rows.Count - 1
            Ok = True
            MM = DT1.Rows(I).Item("MMonth").ToString
            ' These are string comparisons, not numeric ones. With Code1 "100" and Code2 "199",
            ' SCode "150" passes and "2" fails because "2" > "199" as text, while "1000" passes.
            If Code1.Text <> "" And Code2.Text = "" Then
                If DT1.Rows(I).Item("SCode").ToString < Code1.Text Then Ok = False
            ElseIf Code1.Text = "" And Code2.Text <> "" Then
                If DT1.Rows(I).Item("SCode").ToString > Code2.Text Then Ok = False
            ElseIf Code1.Text <> "" And Code2.Text <> "" Then
                If DT1.Rows(I).Item("SCode").ToString < Code1.Text Then Ok = False
                If DT1.Rows(I).Item("SCode").ToString > Code2.Text Then Ok = False
            End If
            If Ok = True Then
                ' A result of 0 from OPEN_REC means no temp row has this Code, so a new one is
                ' added. An existing row is edited in place, which merges all months and
                ' currencies for that code.
                If OPEN_REC(dbTemp, TDataRc, "Select * From [" & TTi & "] Where [Code] = '" & Replace(DT1.Rows(I).Item("SCode").ToString, "'", "''") & "'") = 0 Then
                    TDataRc.AddNew()
                    ' False marks rows created from entry data. Rows seeded by Mezan carry True.
                    TDataRc.Fields("NoName").Value = False
                    TDataRc.Fields("Number").Value = DT1.Rows(I).Item("SNumCode").ToString
                    TDataRc.Fields("Code").Value = DT1.Rows(I).Item("SCode").ToString
                    TDataRc.Fields("Name").Value = DT1.Rows(I).Item("SName").ToString
                    TDataRc.Fields("CodeR").Value = DT1.Rows(I).Item("SCodeR").ToString
                    TDataRc.Fields("Maden").Value = 0
                    TDataRc.Fields("Daen").Value = 0
                    ' All twelve months are zeroed because the additions below read each field's
                    ' current value before adding to it.
                    For XXcc = 1 To 12
                        TDataRc.Fields("Maden" & XXcc).Value = 0
                        TDataRc.Fields("Daen" & XXcc).Value = 0
                        TDataRc.Fields("RMaden" & XXcc).Value = 0
                        TDataRc.Fields("RDaen" & XXcc).Value = 0
                    Next
                    ' For the extra entry appended to SMoney in Load, each row keeps its own
                    ' account's currency and factor. For any other selection, every row takes the
                    ' chosen currency, the RMoney text and the LSolM factor.
                    If SMoney.Text = "مختلفة" Then
                        TDataRc.Fields("Money").Value = DT1.Rows(I).Item("SMoney").ToString
                        TDataRc.Fields("RMoney").Value = DT1.Rows(I).Item("SRMoney").ToString
                        TDataRc.Fields("SolM").Value = DT1.Rows(I).Item("SSolM").ToString
                    Else
                        TDataRc.Fields("Money").Value = SMoney.Text
                        TDataRc.Fields("RMoney").Value = RMoney.Text
                        TDataRc.Fields("SolM").Value = Val(LSolM.Text)
                    End If
                End If
                If SMoney.Text = "مختلفة" Then
                    ' This applies only to the extra SMoney entry, whose queries return S_Money
                    ' and S_SolM. An entry group in another currency is scaled by S_SolM / SSolM:
                    ' SMaden 100, S_SolM 3.75, SSolM 1 adds 375. Otherwise the sums are added
                    ' unchanged, because the single-currency queries already converted them in
                    ' SQL.
                    If TDataRc.Fields("Money").Value <> DT1.Rows(I).Item("S_Money").ToString Then
                        TDataRc.Fields("Maden").Value = Math.Round(TDataRc.Fields("Maden").Value + (Val(DT1.Rows(I).Item("SMaden").ToString) * Val(DT1.Rows(I).Item("S_SolM").ToString) / Val(DT1.Rows(I).Item("SSolM").ToString)), Users_Digits)
                        TDataRc.Fields("Daen").Value = Math.Round(TDataRc.Fields("Daen").Value + (Val(DT1.Rows(I).Item("SDaen").ToString) * Val(DT1.Rows(I).Item("S_SolM").ToString) / Val(DT1.Rows(I).Item("SSolM").ToString)), Users_Digits)
                        TDataRc.Fields("Maden" & MM).Value = Math.Round(TDataRc.Fields("Maden" & MM).Value + (Val(DT1.Rows(I).Item("SMaden").ToString) * Val(DT1.Rows(I).Item("S_SolM").ToString) / Val(DT1.Rows(I).Item("SSolM").ToString)), Users_Digits)
                        TDataRc.Fields("Daen" & MM).Value = Math.Round(TDataRc.Fields("Daen" & MM).Value + (Val(DT1.Rows(I).Item("SDaen").ToString) * Val(DT1.Rows(I).Item("S_SolM").ToString) / Val(DT1.Rows(I).Item("SSolM").ToString)), Users_Digits)
                    Else
                        TDataRc.Fields("Maden").Value = Math.Round(TDataRc.Fields("Maden").Value + Val(DT1.Rows(I).Item("SMaden").ToString), Users_Digits)
                        TDataRc.Fields("Daen").Value = Math.Round(TDataRc.Fields("Daen").Value + Val(DT1.Rows(I).Item("SDaen").ToString), Users_Digits)
                        TDataRc.Fields("Maden" & MM).Value = Math.Round(TDataRc.Fields("Maden" & MM).Value + Val(DT1.Rows(I).Item("SMaden").ToString), Users_Digits)
                        TDataRc.Fields("Daen" & MM).Value = Math.Round(TDataRc.Fields("Daen" & MM).Value + Val(DT1.Rows(I).Item("SDaen").ToString), Users_Digits)
                    End If
                Else
                    TDataRc.Fields("Maden").Value = Math.Round(TDataRc.Fields("Maden").Value + Val(DT1.Rows(I).Item("SMaden").ToString), Users_Digits)
                    TDataRc.Fields("Daen").Value = Math.Round(TDataRc.Fields("Daen").Value + Val(DT1.Rows(I).Item("SDaen").ToString), Users_Digits)
                    TDataRc.Fields("Maden" & MM).Value = Math.Round(TDataRc.Fields("Maden" & MM).Value + Val(DT1.Rows(I).Item("SMaden").ToString), Users_Digits)
                    TDataRc.Fields("Daen" & MM).Value = Math.Round(TDataRc.Fields("Daen" & MM).Value + Val(DT1.Rows(I).Item("SDaen").ToString), Users_Digits)
                End If
                ' All four net fields are reset first, then only the larger side gets the
                ' difference. Maden 500 and Daen 200 give RMaden 300 and RDaen 0; equal sides
                ' leave both at 0. Only month MM's net is recomputed, since only that month
                ' changed.
                TDataRc.Fields("RMaden").Value = 0
                TDataRc.Fields("RDaen").Value = 0
                TDataRc.Fields("RMaden" & MM).Value = 0
                TDataRc.Fields("RDaen" & MM).Value = 0
                If TDataRc.Fields("Maden").Value > TDataRc.Fields("Daen").Value Then
                    TDataRc.Fields("RMaden").Value = Math.Round(TDataRc.Fields("Maden").Value - TDataRc.Fields("Daen").Value, Users_Digits)
                ElseIf TDataRc.Fields("Maden").Value < TDataRc.Fields("Daen").Value Then
                    TDataRc.Fields("RDaen").Value = Math.Round(TDataRc.Fields("Daen").Value - TDataRc.Fields("Maden").Value, Users_Digits)
                End If
                If TDataRc.Fields("Maden" & MM).Value > TDataRc.Fields("Daen" & MM).Value Then
                    TDataRc.Fields("RMaden" & MM).Value = Math.Round(TDataRc.Fields("Maden" & MM).Value - TDataRc.Fields("Daen" & MM).Value, Users_Digits)
                ElseIf TDataRc.Fields("Maden" & MM).Value < TDataRc.Fields("Daen" & MM).Value Then
                    TDataRc.Fields("RDaen" & MM).Value = Math.Round(TDataRc.Fields("Daen" & MM).Value - TDataRc.Fields("Maden" & MM).Value, Users_Digits)
                End If
                ' Written now because the parent lookup below reopens TDataRc and would otherwise
                ' lose this row's changes.
                TDataRc.Update()

                ' Roll-up starts at the row's SCodeR. Each ancestor found in the temp table gets
                ' the same amounts, and then its own CodeR becomes the next code. The walk stops
                ' at the first code with no temp row. Ancestors are therefore only reached if rows
                ' exist for them, such as the ones Mezan seeds when Check2 is set.
                If Check2.Checked Then
                    tCode = DT1.Rows(I).Item("SCodeR").ToString
                    Do
                        If OPEN_REC(dbTemp, TDataRc, "Select * From [" & TTi & "] Where [Code] = '" & Replace(tCode, "'", "''") & "'") > 0 Then

                            If SMoney.Text = "مختلفة" Then
                                If TDataRc.Fields("Money").Value <> DT1.Rows(I).Item("S_Money").ToString Then
                                    ' Here the divisor is the ancestor row's own SolM field, and
                                    ' the currency test uses the ancestor's Money, so each level
                                    ' converts into its own currency.
                                    TDataRc.Fields("Maden").Value = Math.Round(TDataRc.Fields("Maden").Value + (Val(DT1.Rows(I).Item("SMaden").ToString) * Val(DT1.Rows(I).Item("S_SolM").ToString) / TDataRc.Fields("SolM").Value), Users_Digits)
                                    TDataRc.Fields("Daen").Value = Math.Round(TDataRc.Fields("Daen").Value + (Val(DT1.Rows(I).Item("SDaen").ToString) * Val(DT1.Rows(I).Item("S_SolM").ToString) / TDataRc.Fields("SolM").Value), Users_Digits)
                                    TDataRc.Fields("Maden" & MM).Value = Math.Round(TDataRc.Fields("Maden" & MM).Value + (Val(DT1.Rows(I).Item("SMaden").ToString) * Val(DT1.Rows(I).Item("S_SolM").ToString) / TDataRc.Fields("SolM").Value), Users_Digits)
                                    TDataRc.Fields("Daen" & MM).Value = Math.Round(TDataRc.Fields("Daen" & MM).Value + (Val(DT1.Rows(I).Item("SDaen").ToString) * Val(DT1.Rows(I).Item("S_SolM").ToString) / TDataRc.Fields("SolM").Value), Users_Digits)
                                Else
                                    TDataRc.Fields("Maden").Value = Math.Round(TDataRc.Fields("Maden").Value + Val(DT1.Rows(I).Item("SMaden").ToString), Users_Digits)
                                    TDataRc.Fields("Daen").Value = Math.Round(TDataRc.Fields("Daen").Value + Val(DT1.Rows(I).Item("SDaen").ToString), Users_Digits)
                                    TDataRc.Fields("Maden" & MM).Value = Math.Round(TDataRc.Fields("Maden" & MM).Value + Val(DT1.Rows(I).Item("SMaden").ToString), Users_Digits)
                                    TDataRc.Fields("Daen" & MM).Value = Math.Round(TDataRc.Fields("Daen" & MM).Value + Val(DT1.Rows(I).Item("SDaen").ToString), Users_Digits)
                                End If
                            Else
                                TDataRc.Fields("Maden").Value = Math.Round(TDataRc.Fields("Maden").Value + Val(DT1.Rows(I).Item("SMaden").ToString), Users_Digits)
                                TDataRc.Fields("Daen").Value = Math.Round(TDataRc.Fields("Daen").Value + Val(DT1.Rows(I).Item("SDaen").ToString), Users_Digits)
                                TDataRc.Fields("Maden" & MM).Value = Math.Round(TDataRc.Fields("Maden" & MM).Value + Val(DT1.Rows(I).Item("SMaden").ToString), Users_Digits)
                                TDataRc.Fields("Daen" & MM).Value = Math.Round(TDataRc.Fields("Daen" & MM).Value + Val(DT1.Rows(I).Item("SDaen").ToString), Users_Digits)
                            End If
                            TDataRc.Fields("RMaden").Value = 0
                            TDataRc.Fields("RDaen").Value = 0
                            TDataRc.Fields("RMaden" & MM).Value = 0
                            TDataRc.Fields("RDaen" & MM).Value = 0
                            If TDataRc.Fields("Maden").Value > TDataRc.Fields("Daen").Value Then
                                TDataRc.Fields("RMaden").Value = Math.Round(TDataRc.Fields("Maden").Value - TDataRc.Fields("Daen").Value, Users_Digits)
                            ElseIf TDataRc.Fields("Maden").Value < TDataRc.Fields("Daen").Value Then
                                TDataRc.Fields("RDaen").Value = Math.Round(TDataRc.Fields("Daen").Value - TDataRc.Fields("Maden").Value, Users_Digits)
                            End If
                            If TDataRc.Fields("Maden" & MM).Value > TDataRc.Fields("Daen" & MM).Value Then
                                TDataRc.Fields("RMaden" & MM).Value = Math.Round(TDataRc.Fields("Maden" & MM).Value - TDataRc.Fields("Daen" & MM).Value, Users_Digits)
                            ElseIf TDataRc.Fields("Maden" & MM).Value < TDataRc.Fields("Daen" & MM).Value Then
                                TDataRc.Fields("RDaen" & MM).Value = Math.Round(TDataRc.Fields("Daen" & MM).Value - TDataRc.Fields("Maden" & MM).Value, Users_Digits)
                            End If
                            TDataRc.Update()
                            ' Moves one level up. An empty CodeR ends the loop on the next test.
                            tCode = TDataRc.Fields("CodeR").Value
                        Else
                            tCode = ""
                        End If
                        ' Keeps the form responsive and the title counter moving during long runs.
                        ' CN also advances once per ancestor step.
                        Application.DoEvents()
                        CN = CN + 1
                        Me.Text = "ميزان مراجعة سنوي ..." & CN
                    Loop Until tCode = ""
                End If
            End If
            Application.DoEvents()
            CN = CN + 1
            Me.Text = "ميزان مراجعة سنوي ..." & CN
        Next

    End Sub
    Private Sub Add_CodeParams(ByVal Cmd As System.Data.Common.DbCommand)
        Dim P As System.Data.Common.DbParameter
        If Code1.Text <> "" Then
            P = Cmd.CreateParameter()
            P.ParameterName = "@Code1"
            P.Value = Code1.Text
            Cmd.Parameters.Add(P)
        End If
        If Code2.Text <> "" Then
            P = Cmd.CreateParameter()
            P.ParameterName = "@Code2"
            P.Value = Code2.Text
            Cmd.Parameters.Add(P)
        End If
    End Sub
    ''' <summary>
    ''' Rebuilds the temp table from scratch on every call: it seeds the optional account rows, runs
    ''' the E_Code pass, runs the CodeD pass, and removes zero rows unless Check1 is set.
    ''' </summary>
    Private Sub Mezan()
        On Error Resume Next
        Dim I As Integer, XXdd As Integer, i1 As Integer
        ' Shared state is reset because the form can run Mezan again on each OK click.
        S1 = ""
        S2 = ""
        CN = 0
        Me.Cursor = Cursors.WaitCursor
        ' An open ADODB connection (State 1) is closed first, because opening an already-open
        ' connection fails.
        If dbTemp.State = 1 Then dbTemp.Close()
        dbTemp.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Temp\Temp.mdb")
        ' A new table name is fetched on each run and the table is created before any recordset is
        ' opened on it.
        TTi = Get_TableName()
        Create_Tables(TTi, 4)
        ' Opens the recordset over the whole new table so that the seeding loop can call AddNew
        ' without a lookup.
        OPEN_REC(dbTemp, TDataRc, "Select * From [" & TTi & "]")

        ' When Check2 is set, every account with NoName True in the code range is written as a
        ' zeroed row first. This gives roll-up targets to Add_to_Mezan and lists accounts with no
        ' activity.
        If Check2.Checked Then

            '********************** Add Year Accounts ******************************
            If Code1.Text <> "" And Code2.Text = "" Then
                S1 = " And [Code] >= @Code1"
            ElseIf Code1.Text = "" And Code2.Text <> "" Then
                S1 = " And [Code] <= @Code2"
            ElseIf Code1.Text <> "" And Code2.Text <> "" Then
                S1 = " And [Code] >= @Code1 And [Code] <= @Code2"
            End If
            ' DatabaseType True uses SqlClient, where the flag is compared as the string 'True'.
            ' Otherwise the query runs on the Access connection with a boolean literal.
            If DatabaseType = True Then
                GSQLCmd = New SqlCommand("Select ACC_A.Number AS SNumber, ACC_A.Code AS SCode, ACC_A.Name AS SName, ACC_A.CodeR AS SCodeR, ACC_A.Money AS SMoney, ACC_A.RMoney AS SRMoney, ACC_Y.SolM AS SSolM FROM ACC_Y INNER JOIN ACC_A ON ACC_Y.Money = ACC_A.Money WHERE [NoName] = 'True'" & S1 & SSP(0) _
                                         , GSQLConnection)
                Add_CodeParams(GSQLCmd)
                GDR = GSQLCmd.ExecuteReader()
                DT1.Load(GDR)
                GDR.Close()
            Else
                AccessCmd = New OleDb.OleDbCommand("Select ACC_A.Number AS SNumber, ACC_A.Code AS SCode, ACC_A.Name AS SName, ACC_A.CodeR AS SCodeR, ACC_A.Money AS SMoney, ACC_A.RMoney AS SRMoney, ACC_Y.SolM AS SSolM FROM ACC_Y INNER JOIN ACC_A ON ACC_Y.Money = ACC_A.Money WHERE [NoName] = True" & S1 & SSP(0) _
                                        , AccessConnection)
                Add_CodeParams(AccessCmd)
                AccessDR = AccessCmd.ExecuteReader()
                DT1.Load(AccessDR)
                AccessDR.Close()
            End If
            ' Each seeded row starts with all yearly, monthly and net fields at 0, so the later
            ' additions start from a known value.
            For I = 0 To DT1.Rows.Count - 1
                TDataRc.AddNew()
                CN = CN + 1
                TDataRc.Fields("NoName").Value = True
                TDataRc.Fields("Number").Value = DT1.Rows(I).Item("SNumber").ToString
                TDataRc.Fields("Code").Value = DT1.Rows(I).Item("SCode").ToString
                TDataRc.Fields("Name").Value = DT1.Rows(I).Item("SName").ToString
                TDataRc.Fields("CodeR").Value = DT1.Rows(I).Item("SCodeR").ToString
                TDataRc.Fields("Maden").Value = 0
                TDataRc.Fields("Daen").Value = 0
                TDataRc.Fields("RMaden").Value = 0
                TDataRc.Fields("RDaen").Value = 0
                For XXdd = 1 To 12
                    TDataRc.Fields("Maden" & XXdd).Value = 0
                    TDataRc.Fields("Daen" & XXdd).Value = 0
                    TDataRc.Fields("RMaden" & XXdd).Value = 0
                    TDataRc.Fields("RDaen" & XXdd).Value = 0
                Next
                ' Chooses currency, RMoney and factor by the same rule Add_to_Mezan uses for new
                ' rows.
                If SMoney.Text = "مختلفة" Then
                    TDataRc.Fields("Money").Value = DT1.Rows(I).Item("SMoney").ToString
                    TDataRc.Fields("RMoney").Value = DT1.Rows(I).Item("SRMoney").ToString
                    TDataRc.Fields("SolM").Value = DT1.Rows(I).Item("SSolM").ToString
                Else
                    TDataRc.Fields("Money").Value = SMoney.Text
                    TDataRc.Fields("RMoney").Value = RMoney.Text
                    TDataRc.Fields("SolM").Value = Val(LSolM.Text)
                End If
                Me.Text = "ميزان مراجعة سنوي ..." & CN
                TDataRc.Update()
                Application.DoEvents()
            Next
            DT1.Clear()
        End If
        '*************Add Invoices *********************

        If Not Check3.Checked Then S2 = S2 & " And [SSend] = 'مرحل'"
        ' Each unchecked item in either list excludes entries whose NoInv equals that item's text.
        ' An item unchecked in List1 or in List2 is therefore excluded even if it is checked in
        ' the other list.
        For i1 = 0 To List1.Items.Count - 1
            If List1.GetItemChecked(i1) = False Then S2 = S2 & " And [NoInv] <> '" & List1.Items(i1) & "'"
        Next
        For i1 = 0 To List2.Items.Count - 1
            If List2.GetItemChecked(i1) = False Then S2 = S2 & " And [NoInv] <> '" & List2.Items(i1) & "'"
        Next

        ' In the first pass the range applies to E_Code, the account each entry row is recorded
        ' under.
        If Code1.Text <> "" And Code2.Text = "" Then
            S1 = " And E_Code >= @Code1"
        ElseIf Code1.Text = "" And Code2.Text <> "" Then
            S1 = " And E_Code <= @Code2"
        ElseIf Code1.Text <> "" And Code2.Text <> "" Then
            S1 = " And E_Code >= @Code1 And E_Code <= @Code2"
        Else
            S1 = ""
        End If
        If DatabaseType = True Then
            ' In the extra-entry mode, rows are grouped by entry currency as well, so Add_to_Mezan
            ' converts each currency group separately. The other mode converts in SQL: E_Maden
            ' 100, E_SolM 3.75, LSolM 1 sums to 375. Both modes group by month, so each DT1 row
            ' feeds a single MM. SQL Server takes quoted dates and Access takes #-delimited ones,
            ' both formatted with R_Date.
            If SMoney.Text = "مختلفة" Then
                GSQLCmd = New SqlCommand("Select ACC_D_E.E_Money AS S_Money, ACC_D_E.E_RMoney AS SR_Money, ACC_D_E.E_SolM AS S_SolM, ACC_D_E.NumCode AS SNumCode, ACC_D_E.E_Code AS SCode, ACC_D_E.Name AS SName, ACC_A.CodeR AS SCodeR, Sum(ACC_D_E.E_Maden) AS SMaden, Sum(ACC_D_E.E_Daen) AS SDaen, ACC_A.Money AS SMoney, ACC_A.RMoney AS SRMoney, ACC_Y.SolM AS SSolM, Month(ACC_D_E.E_Date) AS MMonth FROM ACC_Y INNER JOIN (ACC_A INNER JOIN ACC_D_E ON ACC_A.Code = ACC_D_E.E_Code) ON ACC_Y.Money = ACC_A.Money WHERE E_Date >= '" & Format(FDate.Value, R_Date) & "' And E_Date <= '" & Format(TDate.Value, R_Date) & "'" & S1 & S2 & " GROUP BY ACC_D_E.E_Money, ACC_D_E.E_RMoney, ACC_D_E.E_SolM, ACC_D_E.NumCode, ACC_D_E.E_Code, ACC_D_E.Name, ACC_A.CodeR, ACC_Y.SolM, ACC_A.Money, ACC_A.RMoney, Month(ACC_D_E.E_Date)" _
                                        , GSQLConnection)
            Else
                GSQLCmd = New SqlCommand("Select ACC_D_E.NumCode AS SNumCode, ACC_D_E.E_Code AS SCode, ACC_D_E.Name AS SName, ACC_A.CodeR AS SCodeR, Sum(ACC_D_E.E_Maden * ACC_D_E.E_SolM / " & Val(LSolM.Text) & ") AS SMaden, Sum(ACC_D_E.E_Daen * ACC_D_E.E_SolM / " & Val(LSolM.Text) & ") AS SDaen, ACC_A.Money AS SMoney, ACC_A.RMoney AS SRMoney, Month(ACC_D_E.E_Date) AS MMonth FROM ACC_A INNER JOIN ACC_D_E ON ACC_A.Code = ACC_D_E.E_Code WHERE E_Date >= '" & Format(FDate.Value, R_Date) & "' And E_Date <= '" & Format(TDate.Value, R_Date) & "'" & S1 & S2 & " GROUP BY ACC_D_E.NumCode, ACC_D_E.E_Code, ACC_D_E.Name, ACC_A.CodeR, ACC_A.Money, ACC_A.RMoney, Month(ACC_D_E.E_Date)" _
                                        , GSQLConnection)
            End If
            Add_CodeParams(GSQLCmd)
            GDR = GSQLCmd.ExecuteReader()
            DT1.Load(GDR)
            GDR.Close()
        Else
            If SMoney.Text = "مختلفة" Then
                AccessCmd = New OleDb.OleDbCommand("Select ACC_D_E.E_Money AS S_Money, ACC_D_E.E_RMoney AS SR_Money, ACC_D_E.E_SolM AS S_SolM, ACC_D_E.NumCode AS SNumCode, ACC_D_E.E_Code AS SCode, ACC_D_E.Name AS SName, ACC_A.CodeR AS SCodeR, Sum(ACC_D_E.E_Maden) AS SMaden, Sum(ACC_D_E.E_Daen) AS SDaen, ACC_A.Money AS SMoney, ACC_A.RMoney AS SRMoney, ACC_Y.SolM AS SSolM, Month(ACC_D_E.E_Date) AS MMonth FROM ACC_Y INNER JOIN (ACC_A INNER JOIN ACC_D_E ON ACC_A.Code = ACC_D_E.E_Code) ON ACC_Y.Money = ACC_A.Money WHERE E_Date >= #" & Format(FDate.Value, R_Date) & "# And E_Date <= #" & Format(TDate.Value, R_Date) & "#" & S1 & S2 & " GROUP BY ACC_D_E.E_Money, ACC_D_E.E_RMoney, ACC_D_E.E_SolM, ACC_D_E.NumCode, ACC_D_E.E_Code, ACC_D_E.Name, ACC_A.CodeR, ACC_Y.SolM, ACC_A.Money, ACC_A.RMoney, Month(ACC_D_E.E_Date)" _
                                        , AccessConnection)
            Else
                AccessCmd = New OleDb.OleDbCommand("Select ACC_D_E.NumCode AS SNumCode, ACC_D_E.E_Code AS SCode, ACC_D_E.Name AS SName, ACC_A.CodeR AS SCodeR, Sum(ACC_D_E.E_Maden * ACC_D_E.E_SolM / " & Val(LSolM.Text) & ") AS SMaden, Sum(ACC_D_E.E_Daen * ACC_D_E.E_SolM / " & Val(LSolM.Text) & ") AS SDaen, ACC_A.Money AS SMoney, ACC_A.RMoney AS SRMoney, Month(ACC_D_E.E_Date) AS MMonth FROM ACC_A INNER JOIN ACC_D_E ON ACC_A.Code = ACC_D_E.E_Code WHERE E_Date >= #" & Format(FDate.Value, R_Date) & "# And E_Date <= #" & Format(TDate.Value, R_Date) & "#" & S1 & S2 & " GROUP BY ACC_D_E.NumCode, ACC_D_E.E_Code, ACC_D_E.Name, ACC_A.CodeR, ACC_A.Money, ACC_A.RMoney, Month(ACC_D_E.E_Date)" _
                                        , AccessConnection)
            End If
            Add_CodeParams(AccessCmd)
            AccessDR = AccessCmd.ExecuteReader()
            DT1.Load(AccessDR)
            AccessDR.Close()
        End If
        ' The first pass adds the amounts to the E_Code accounts.
        Add_to_Mezan()
        DT1.Clear()


        '******************* NumCodeD

        If Code1.Text <> "" And Code2.Text = "" Then
            ' In the second pass the range applies to CodeD instead.
            S1 = " And CodeD >= @Code1"
        ElseIf Code1.Text = "" And Code2.Text <> "" Then
            S1 = " And CodeD <= @Code2"
        ElseIf Code1.Text <> "" And Code2.Text <> "" Then
            S1 = " And CodeD >= @Code1 And CodeD <= @Code2"
        Else
            S1 = ""
        End If
        If DatabaseType = True Then
            If SMoney.Text = "مختلفة" Then
                ' Sum(E_Maden) is aliased SDaen and Sum(E_Daen) is aliased SMaden, so the CodeD
                ' account receives the opposite side. For an entry with E_Maden 100, E_Code A and
                ' CodeD B, the first pass adds 100 to A's Maden and this pass adds 100 to B's
                ' Daen.
                GSQLCmd = New SqlCommand("Select ACC_D_E.E_Money AS S_Money, ACC_D_E.E_RMoney AS SR_Money, ACC_D_E.E_SolM AS S_SolM, ACC_D_E.NumCodeD AS SNumCode, ACC_D_E.CodeD AS SCode, ACC_D_E.NameD AS SName, ACC_A.CodeR AS SCodeR, Sum(ACC_D_E.E_Maden) AS SDaen, Sum(ACC_D_E.E_Daen) AS SMaden, ACC_A.Money AS SMoney, ACC_A.RMoney AS SRMoney, ACC_Y.SolM AS SSolM, Month(ACC_D_E.E_Date) AS MMonth FROM ACC_Y INNER JOIN (ACC_A INNER JOIN ACC_D_E ON ACC_A.Code = ACC_D_E.CodeD) ON ACC_Y.Money = ACC_A.Money WHERE E_Date >= '" & Format(FDate.Value, R_Date) & "' And E_Date <= '" & Format(TDate.Value, R_Date) & "'" & S1 & S2 & " GROUP BY ACC_D_E.E_Money, ACC_D_E.E_RMoney, ACC_D_E.E_SolM, ACC_D_E.NumCodeD, ACC_D_E.CodeD, ACC_D_E.NameD, ACC_A.CodeR, ACC_Y.SolM, ACC_A.Money, ACC_A.RMoney, Month(ACC_D_E.E_Date)" _
                                         , GSQLConnection)
            Else
                GSQLCmd = New SqlCommand("Select ACC_D_E.NumCodeD AS SNumCode, ACC_D_E.CodeD AS SCode, ACC_D_E.NameD AS SName, ACC_A.CodeR AS SCodeR, Sum(ACC_D_E.E_Maden * ACC_D_E.E_SolM / " & Val(LSolM.Text) & ") AS SDaen, Sum(ACC_D_E.E_Daen * ACC_D_E.E_SolM / " & Val(LSolM.Text) & ") AS SMaden, ACC_A.Money AS SMoney, ACC_A.RMoney AS SRMoney, Month(ACC_D_E.E_Date) AS MMonth FROM ACC_A INNER JOIN ACC_D_E ON ACC_A.Code = ACC_D_E.CodeD WHERE E_Date >= '" & Format(FDate.Value, R_Date) & "' And E_Date <= '" & Format(TDate.Value, R_Date) & "'" & S1 & S2 & " GROUP BY ACC_D_E.NumCodeD, ACC_D_E.CodeD, ACC_D_E.NameD, ACC_A.CodeR, ACC_A.Money, ACC_A.RMoney, Month(ACC_D_E.E_Date)" _
                                         , GSQLConnection)
            End If
            Add_CodeParams(GSQLCmd)
            GDR = GSQLCmd.ExecuteReader()
            DT1.Load(GDR)
            GDR.Close()
        Else
            If SMoney.Text = "مختلفة" Then
                AccessCmd = New OleDb.OleDbCommand("Select ACC_D_E.E_Money AS S_Money, ACC_D_E.E_RMoney AS SR_Money, ACC_D_E.E_SolM AS S_SolM, ACC_D_E.NumCodeD AS SNumCode, ACC_D_E.CodeD AS SCode, ACC_D_E.NameD AS SName, ACC_A.CodeR AS SCodeR, Sum(ACC_D_E.E_Maden) AS SDaen, Sum(ACC_D_E.E_Daen) AS SMaden, ACC_A.Money AS SMoney, ACC_A.RMoney AS SRMoney, ACC_Y.SolM AS SSolM, Month(ACC_D_E.E_Date) AS MMonth FROM ACC_Y INNER JOIN (ACC_A INNER JOIN ACC_D_E ON ACC_A.Code = ACC_D_E.CodeD) ON ACC_Y.Money = ACC_A.Money WHERE E_Date >= #" & Format(FDate.Value, R_Date) & "# And E_Date <= #" & Format(TDate.Value, R_Date) & "#" & S1 & S2 & " GROUP BY ACC_D_E.E_Money, ACC_D_E.E_RMoney, ACC_D_E.E_SolM, ACC_D_E.NumCodeD, ACC_D_E.CodeD, ACC_D_E.NameD, ACC_A.CodeR, ACC_Y.SolM, ACC_A.Money, ACC_A.RMoney, Month(ACC_D_E.E_Date)" _
                                         , AccessConnection)
            Else
                AccessCmd = New OleDb.OleDbCommand("Select ACC_D_E.NumCodeD AS SNumCode, ACC_D_E.CodeD AS SCode, ACC_D_E.NameD AS SName, ACC_A.CodeR AS SCodeR, Sum(ACC_D_E.E_Maden * ACC_D_E.E_SolM / " & Val(LSolM.Text) & ") AS SDaen, Sum(ACC_D_E.E_Daen * ACC_D_E.E_SolM / " & Val(LSolM.Text) & ") AS SMaden, ACC_A.Money AS SMoney, ACC_A.RMoney AS SRMoney, Month(ACC_D_E.E_Date) AS MMonth FROM ACC_A INNER JOIN ACC_D_E ON ACC_A.Code = ACC_D_E.CodeD WHERE E_Date >= #" & Format(FDate.Value, R_Date) & "# And E_Date <= #" & Format(TDate.Value, R_Date) & "#" & S1 & S2 & " GROUP BY ACC_D_E.NumCodeD, ACC_D_E.CodeD, ACC_D_E.NameD, ACC_A.CodeR, ACC_A.Money, ACC_A.RMoney, Month(ACC_D_E.E_Date)" _
                                         , AccessConnection)
            End If
            Add_CodeParams(AccessCmd)
            AccessDR = AccessCmd.ExecuteReader()
            DT1.Load(AccessDR)
            AccessDR.Close()
        End If
        ' Runs the same accumulation with the swapped sides, including the roll-up when Check2 is
        ' set.
        Add_to_Mezan()
        DT1.Clear()

        ' Unless Check1 is set, rows with both yearly totals at 0 are removed, including seeded
        ' accounts that had no activity.
        If Check1.Checked = False Then dbTemp.Execute("Delete From [" & TTi & "] Where [Maden] = 0 And [Daen] = 0")

        ' The recordset is closed before its connection, and the cursor and title are restored
        ' once the table is complete.
        TDataRc.Close()
        Me.Cursor = Cursors.Default
        dbTemp.Close()
        Me.Text = "ميزان مراجعة سنوي ..."
    End Sub
    ''' <summary>
    ''' List1 receives only the voucher types the user is permitted (flags 21, 31, 41), all checked.
    ''' List2 always receives every type, checked only when permitted. Unpermitted types therefore
    ''' start unchecked and are excluded by the S2 filter in Mezan.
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
        ' If List1 received no items, setting index 0 raises an error, and On Error Resume Next
        ' skips that statement.
        List1.SelectedIndex = 0
        List2.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' The extra SMoney entry is appended together with "" and "1" in the hidden lists, so indexes
    ''' stay aligned and that entry's factor is 1. Setting SMoney.Text last selects the matching
    ''' item, which raises SelectedIndexChanged and syncs RMoney.
    ''' </summary>
    Private Sub FrmAA53_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Get_Dates(FDate.Value, TDate.Value, "ACC_E")
        Add_List1()
        Read_Money(SMoney, LRMoney, LSolM)
        SMoney.Items.Add("مختلفة")
        LRMoney.Items.Add("")
        LSolM.Items.Add("1")
        SMoney.Text = Users_Money
    End Sub

    ''' <summary>
    ''' The button stays disabled while Mezan runs, since DoEvents would otherwise allow a second
    ''' click. The selected currency and dates are copied into globals before FrmAN53 opens.
    ''' Users_Check(10) chooses a modeless or a modal display.
    ''' </summary>
    Private Sub CmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOk.Click
        Dim FrmN As New FrmAN53
        CmdOk.Enabled = False
        Mezan()
        CmdOk.Enabled = True
        tCodeR = SMoney.Text
        F_Date = FDate.Value
        T_Date = TDate.Value
        If Users_Check(10) = True Then FrmN.Show(Me) Else FrmN.ShowDialog(Me)
    End Sub

    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' F4 opens the FrmAL1 picker when permission 1 is set. tCode is set to the current text before
    ''' the dialog opens. On OK or Yes, column 1 of the picker's current grid row becomes the code.
    ''' Dispose is called explicitly because a form shown with ShowDialog is not disposed when it
    ''' closes.
    ''' </summary>
    Private Sub Code1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Code1.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.F4 And Users_CheckL(1) = True Then
            Dim FAL1 As New FrmAL1, Fr As Integer, C1 As String
            tCode = Code1.Text
            Fr = FAL1.ShowDialog(Me)
            If Fr = DialogResult.OK Or Fr = DialogResult.Yes Then
                C1 = FAL1.DG.Item(1, FAL1.DG.CurrentRow.Index).Value
                Code1.Text = C1
            End If
            FAL1.Dispose()
        End If
    End Sub
    ''' <summary>
    ''' Same picker flow as Code1_KeyDown, writing the chosen code to Code2 instead.
    ''' </summary>
    Private Sub Code2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Code2.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.F4 And Users_CheckL(1) = True Then
            Dim FAL1 As New FrmAL1, Fr As Integer, C1 As String
            tCode = Code2.Text
            Fr = FAL1.ShowDialog(Me)
            If Fr = DialogResult.OK Or Fr = DialogResult.Yes Then
                C1 = FAL1.DG.Item(1, FAL1.DG.CurrentRow.Index).Value
                Code2.Text = C1
            End If
            FAL1.Dispose()
        End If
    End Sub

    ''' <summary>
    ''' Keeps the hidden lists on the same index as SMoney, so LSolM.Text is the factor used by
    ''' Mezan and RMoney shows the paired value.
    ''' </summary>
    Private Sub SMoney_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SMoney.SelectedIndexChanged
        LRMoney.SelectedIndex = SMoney.SelectedIndex
        LSolM.SelectedIndex = SMoney.SelectedIndex
        RMoney.Text = LRMoney.Text
    End Sub
End Class
