Imports System.Data.SqlClient
Imports System.Data.OleDb

Public Class FrmAA52
    ''' <summary>
    ''' CN is the progress counter shown after the window title. Mezan resets it to 0, and both the
    ''' account-list insert loop and Add_to_Mezan increment it, so the number keeps rising across
    ''' every pass of one run.
    ''' </summary>
    Dim CN As Integer
    ''' <summary>
    ''' Per-row flag used only in Add_to_Mezan. It is set True at the start of each DT1 row and
    ''' cleared when that row's SCode falls outside the Code1/Code2 range.
    ''' </summary>
    Dim Ok As Boolean
    ''' <summary>
    ''' S1 holds the code-range condition for the query being built and is rebuilt before each
    ''' query. S2 holds the posting-status and document-type exclusions; it is built once per run
    ''' and appended unchanged to both movement queries.
    ''' </summary>
    Dim S1, S2 As String
    ''' <summary>
    ''' DT1 is the hand-off between Mezan and Add_to_Mezan. Mezan loads each query result into it,
    ''' Add_to_Mezan reads every row, and Mezan clears it after each pass so the next Load does not
    ''' add to rows from the previous query.
    ''' </summary>
    Dim DT1 As New DataTable
    ''' <summary>
    ''' These two lists are never shown. SMoney_SelectedIndexChanged sets their SelectedIndex to
    ''' SMoney's, so item n of each list belongs to item n of SMoney. Load appends one item to each
    ''' of the three lists to keep that pairing.
    ''' </summary>
    Dim LRMoney, LSolM As New ListBox
    ''' <summary>
    ''' TDataRc is the single recordset reused for every read and write against the temporary table.
    ''' Each Open_Rec call repositions it, so after the parent walk in Add_to_Mezan it no longer
    ''' points at the row the walk started from.
    ''' </summary>
    Dim TDataRc As New ADODB.Recordset
    '============================================ Add_to_Mezan
    Private Sub Add_to_Mezan()
        ' Add_to_Mezan merges DT1 rows into the temporary table. It adds a row per new code,
        ' accumulates Maden, Daen and Moving, and recomputes the net RMaden/RDaen pair. With
        ' Check2 ticked it repeats the accumulation up the CodeR chain. Because of Resume Next, a
        ' failing statement is skipped and the loop carries on with the next statement.
        On Error Resume Next

        For i = 0 To DT1.Rows.Count - 1
            Ok = True
            ' This range test repeats the one already applied in the SQL, but compares codes as
            ' strings. With Code1 "12", SCode "115" sorts before "12" and is skipped, while "13"
            ' passes. An empty bound leaves that side of the range open.
            If Code1.Text <> "" And Code2.Text = "" Then
                If DT1.Rows(i)("SCode").ToString < Code1.Text Then Ok = False
            ElseIf Code1.Text = "" And Code2.Text <> "" Then
                If DT1.Rows(i)("SCode").ToString > Code2.Text Then Ok = False
            ElseIf Code1.Text <> "" And Code2.Text <> "" Then
                If DT1.Rows(i)("SCode").ToString < Code1.Text Then Ok = False
                If DT1.Rows(i)("SCode").ToString > Code2.Text Then Ok = False
            End If
            If Ok = True Then

                ' When Open_Rec returns 0 for this code, a new row is started with zero totals.
                ' Otherwise TDataRc stays on the existing row and the amounts below are added to
                ' it. As a result, an account that appears in both passes or in several currency
                ' groups ends up in a single row.
                If Open_Rec(dbTemp, TDataRc, "Select * From [" & TTi & "] Where [Code] = '" & DT1.Rows(i)("SCode").ToString & "'") = 0 Then
                    CType(TDataRc, ADODB._Recordset).AddNew()
                    ' NoName False marks rows that come from movement data, as opposed to the rows
                    ' Mezan pre-inserts with NoName True.
                    CType(TDataRc, ADODB._Recordset).Fields("NoName").Value = False
                    CType(TDataRc, ADODB._Recordset).Fields("Number").Value = DT1.Rows(i)("SNumCode").ToString
                    CType(TDataRc, ADODB._Recordset).Fields("Code").Value = DT1.Rows(i)("SCode").ToString
                    CType(TDataRc, ADODB._Recordset).Fields("Name").Value = DT1.Rows(i)("SName").ToString
                    CType(TDataRc, ADODB._Recordset).Fields("CodeR").Value = DT1.Rows(i)("SCodeR").ToString

                    CType(TDataRc, ADODB._Recordset).Fields("Maden").Value = 0
                    CType(TDataRc, ADODB._Recordset).Fields("Daen").Value = 0

                    ' For the special last SMoney entry, each row keeps the account's own currency
                    ' fields from the query. Otherwise every row is stamped with the selected
                    ' currency, the RMoney text and the value of LSolM.
                    If SMoney.Text = "مختلفة" Then
                        CType(TDataRc, ADODB._Recordset).Fields("Money").Value = DT1.Rows(i)("SMoney").ToString
                        CType(TDataRc, ADODB._Recordset).Fields("RMoney").Value = DT1.Rows(i)("SRMoney").ToString
                        CType(TDataRc, ADODB._Recordset).Fields("SolM").Value = DT1.Rows(i)("SSolM").ToString
                    Else
                        CType(TDataRc, ADODB._Recordset).Fields("Money").Value = SMoney.Text
                        CType(TDataRc, ADODB._Recordset).Fields("RMoney").Value = RMoney.Text
                        CType(TDataRc, ADODB._Recordset).Fields("SolM").Value = Val(LSolM.Text)
                    End If
                    CType(TDataRc, ADODB._Recordset).Fields("Moving").Value = 0
                End If


                ' For the special entry, the query returns raw sums per entry currency. When the
                ' row's Money differs from S_Money, the sums are rescaled by S_SolM / SSolM:
                ' SMaden 100, S_SolM 3.75 and SSolM 1 add 375. A matching currency is added
                ' unchanged. For a chosen currency, the SQL has already divided by LSolM, so the
                ' sums are added directly.
                If SMoney.Text = "مختلفة" Then
                    If CType(TDataRc, ADODB._Recordset).Fields("Money").Value <> DT1.Rows(i)("S_Money").ToString Then
                        CType(TDataRc, ADODB._Recordset).Fields("Maden").Value = Math.Round(CType(TDataRc, ADODB._Recordset).Fields("Maden").Value + Val(DT1.Rows(i)("SMaden").ToString) * Val(DT1.Rows(i)("S_SolM").ToString) / Val(DT1.Rows(i)("SSolM").ToString), Users_Digits)
                        CType(TDataRc, ADODB._Recordset).Fields("Daen").Value = Math.Round(CType(TDataRc, ADODB._Recordset).Fields("Daen").Value + Val(DT1.Rows(i)("SDaen").ToString) * Val(DT1.Rows(i)("S_SolM").ToString) / Val(DT1.Rows(i)("SSolM").ToString), Users_Digits)
                    Else
                        CType(TDataRc, ADODB._Recordset).Fields("Maden").Value = Math.Round(CType(TDataRc, ADODB._Recordset).Fields("Maden").Value + Val(DT1.Rows(i)("SMaden").ToString), Users_Digits)
                        CType(TDataRc, ADODB._Recordset).Fields("Daen").Value = Math.Round(CType(TDataRc, ADODB._Recordset).Fields("Daen").Value + Val(DT1.Rows(i)("SDaen").ToString), Users_Digits)
                    End If
                Else
                    CType(TDataRc, ADODB._Recordset).Fields("Maden").Value = Math.Round(CType(TDataRc, ADODB._Recordset).Fields("Maden").Value + Val(DT1.Rows(i)("SMaden").ToString), Users_Digits)
                    CType(TDataRc, ADODB._Recordset).Fields("Daen").Value = Math.Round(CType(TDataRc, ADODB._Recordset).Fields("Daen").Value + Val(DT1.Rows(i)("SDaen").ToString), Users_Digits)
                End If

                ' Both net fields are zeroed first, then only the larger side receives the
                ' difference. Maden 500 and Daen 200 give RMaden 300 and RDaen 0; equal totals
                ' leave both at 0.
                CType(TDataRc, ADODB._Recordset).Fields("RMaden").Value = 0
                CType(TDataRc, ADODB._Recordset).Fields("RDaen").Value = 0

                If CType(TDataRc, ADODB._Recordset).Fields("Maden").Value > CType(TDataRc, ADODB._Recordset).Fields("Daen").Value Then
                    CType(TDataRc, ADODB._Recordset).Fields("RMaden").Value = Math.Round(CType(TDataRc, ADODB._Recordset).Fields("Maden").Value - CType(TDataRc, ADODB._Recordset).Fields("Daen").Value, Users_Digits)
                ElseIf CType(TDataRc, ADODB._Recordset).Fields("Maden").Value < CType(TDataRc, ADODB._Recordset).Fields("Daen").Value Then
                    CType(TDataRc, ADODB._Recordset).Fields("RDaen").Value = Math.Round(CType(TDataRc, ADODB._Recordset).Fields("Daen").Value - CType(TDataRc, ADODB._Recordset).Fields("Maden").Value, Users_Digits)
                End If
                ' Moving adds Cnumber, the entry count the query returned for this group. An
                ' account split over several currency groups, or reached in both passes, therefore
                ' ends with the total count.
                CType(TDataRc, ADODB._Recordset).Fields("Moving").Value = CType(TDataRc, ADODB._Recordset).Fields("Moving").Value + Val(DT1.Rows(i)("Cnumber").ToString)

                ' The new or changed row is committed before TDataRc is reopened, either for the
                ' parent walk or for the next DT1 row.
                CType(TDataRc, ADODB._Recordset).Update()


                '============================================ Add_to_Mezan

                If Check2.Checked = True Then
                    ' Parent roll-up starts from this row's SCodeR. Each ancestor found in the
                    ' temporary table gets the same amounts and count added, then tCode moves to
                    ' that ancestor's CodeR. The walk ends at the first code with no row or at an
                    ' empty CodeR, so it reaches only ancestors that Mezan pre-inserted.
                    tCode = DT1.Rows(i)("SCodeR").ToString
                    Do While True
                        If Open_Rec(dbTemp, TDataRc, "Select * From [" & TTi & "] Where [Code] = '" & tCode & "'") > 0 Then

                            If SMoney.Text = "مختلفة" Then
                                ' At this level the divisor is the ancestor row's own SolM rather
                                ' than the DT1 row's SSolM. Each ancestor therefore converts the
                                ' amounts into the currency stored on that ancestor.
                                If CType(TDataRc, ADODB._Recordset).Fields("Money").Value <> DT1.Rows(i)("S_Money").ToString Then
                                    CType(TDataRc, ADODB._Recordset).Fields("Maden").Value = Math.Round(CType(TDataRc, ADODB._Recordset).Fields("Maden").Value + Val(DT1.Rows(i)("SMaden").ToString) * Val(DT1.Rows(i)("S_SolM").ToString) / CType(TDataRc, ADODB._Recordset).Fields("SolM").Value, Users_Digits)
                                    CType(TDataRc, ADODB._Recordset).Fields("Daen").Value = Math.Round(CType(TDataRc, ADODB._Recordset).Fields("Daen").Value + Val(DT1.Rows(i)("SDaen").ToString) * Val(DT1.Rows(i)("S_SolM").ToString) / CType(TDataRc, ADODB._Recordset).Fields("SolM").Value, Users_Digits)
                                Else
                                    CType(TDataRc, ADODB._Recordset).Fields("Maden").Value = Math.Round(CType(TDataRc, ADODB._Recordset).Fields("Maden").Value + Val(DT1.Rows(i)("SMaden").ToString), Users_Digits)
                                    CType(TDataRc, ADODB._Recordset).Fields("Daen").Value = Math.Round(CType(TDataRc, ADODB._Recordset).Fields("Daen").Value + Val(DT1.Rows(i)("SDaen").ToString), Users_Digits)
                                End If
                            Else
                                CType(TDataRc, ADODB._Recordset).Fields("Maden").Value = Math.Round(CType(TDataRc, ADODB._Recordset).Fields("Maden").Value + Val(DT1.Rows(i)("SMaden").ToString), Users_Digits)
                                CType(TDataRc, ADODB._Recordset).Fields("Daen").Value = Math.Round(CType(TDataRc, ADODB._Recordset).Fields("Daen").Value + Val(DT1.Rows(i)("SDaen").ToString), Users_Digits)
                            End If

                            ' Netting works the same way as for the account row: only the larger
                            ' of Maden and Daen leaves a difference in RMaden or RDaen.
                            CType(TDataRc, ADODB._Recordset).Fields("RMaden").Value = 0
                            CType(TDataRc, ADODB._Recordset).Fields("RDaen").Value = 0

                            If CType(TDataRc, ADODB._Recordset).Fields("Maden").Value > CType(TDataRc, ADODB._Recordset).Fields("Daen").Value Then
                                CType(TDataRc, ADODB._Recordset).Fields("RMaden").Value = Math.Round(CType(TDataRc, ADODB._Recordset).Fields("Maden").Value - CType(TDataRc, ADODB._Recordset).Fields("Daen").Value, Users_Digits)
                            ElseIf CType(TDataRc, ADODB._Recordset).Fields("Maden").Value < CType(TDataRc, ADODB._Recordset).Fields("Daen").Value Then
                                CType(TDataRc, ADODB._Recordset).Fields("RDaen").Value = Math.Round(CType(TDataRc, ADODB._Recordset).Fields("Daen").Value - CType(TDataRc, ADODB._Recordset).Fields("Maden").Value, Users_Digits)
                            End If
                            CType(TDataRc, ADODB._Recordset).Fields("Moving").Value = CType(TDataRc, ADODB._Recordset).Fields("Moving").Value + Val(DT1.Rows(i)("Cnumber").ToString)
                            CType(TDataRc, ADODB._Recordset).Update()
                            '============================================
                            tCode = CType(TDataRc, ADODB._Recordset).Fields("CodeR").Value
                        Else
                            Exit Do
                        End If
                        ' DoEvents lets the title counter repaint and keeps the window responsive
                        ' during long walks. CN counts each ancestor visited.
                        System.Windows.Forms.Application.DoEvents()
                        CN += 1
                        Me.Text = "الحسابات الأكثر حركة ..." & CN
                        '============================================
                        If tCode = "" Then Exit Do
                    Loop
                End If
            End If
            '============================================
            System.Windows.Forms.Application.DoEvents()
            ' The counter advances once per DT1 row, including rows rejected by the range test.
            CN += 1
            Me.Text = "الحسابات الأكثر حركة ..." & CN
        Next
    End Sub
    '============================================ Add_Code_Parameters
    Private Sub Add_Code_Parameters(ByVal Cmd As System.Data.Common.DbCommand)
        ' Only non-empty bounds are bound, matching S1 fragments that refer only to those bounds,
        ' so no placeholder is left without a value. Taking a DbCommand lets the same code serve
        ' SqlCommand and OleDbCommand. OleDb binds by position, and @Code1 is always added before
        ' @Code2, the order in which they appear in S1.
        Dim Prm As System.Data.Common.DbParameter
        If Code1.Text <> "" Then
            Prm = Cmd.CreateParameter()
            Prm.ParameterName = "@Code1"
            Prm.Value = Code1.Text
            Cmd.Parameters.Add(Prm)
        End If
        If Code2.Text <> "" Then
            Prm = Cmd.CreateParameter()
            Prm.ParameterName = "@Code2"
            Prm.Value = Code2.Text
            Cmd.Parameters.Add(Prm)
        End If
    End Sub
    '============================================ Mezan
    Private Sub Mezan()
        ' Mezan builds the report into a fresh temporary table. With Check2 ticked, it first
        ' inserts zero rows for NoName accounts. It then runs one movement query for the E_Code
        ' side and one for the CodeD side, passing each through Add_to_Mezan. Any error jumps to
        ' Mezan_Err, which restores the UI and rethrows.
        On Error GoTo Mezan_Err
        ' This reset stops condition fragments and the counter from a previous click from carrying
        ' into this run.
        S1 = "" : S2 = "" : CN = 0

        Me.Cursor = Cursors.WaitCursor
        ' State 1 is ADO's open state. Closing first lets Open be called again on repeated runs
        ' without an already-open error.
        If dbTemp.State = 1 Then dbTemp.Close()
        ' The Jet provider opens Temp.mdb in the Temp folder under the application's startup path,
        ' so that file must exist there.
        dbTemp.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" &
                    System.Windows.Forms.Application.StartupPath & "\Temp\Temp.mdb")
        ' TTi receives the name from Get_TableName and Create_Tables is called with it. TDataRc is
        ' then opened over that table so the AddNew calls below have a recordset to write to.
        TTi = Get_TableName()
        Create_Tables(TTi, 5)
        Open_Rec(dbTemp, TDataRc, "Select * From [" & TTi & "]")

        '============================================ 1
        If Check2.Checked = True Then

            ' These are the same three cases as in Add_to_Mezan, applied to ACC_A.Code. With both
            ' codes empty, S1 stays "" and every NoName account qualifies.
            If Code1.Text <> "" And Code2.Text = "" Then
                S1 = " And [Code] >= @Code1"
            ElseIf Code1.Text = "" And Code2.Text <> "" Then
                S1 = " And [Code] <= @Code2"
            ElseIf Code1.Text <> "" And Code2.Text <> "" Then
                S1 = " And [Code] >= @Code1 And [Code] <= @Code2"
            End If

            ' DatabaseType True selects the SqlClient connection, which compares NoName with the
            ' quoted 'True'; the Access branch uses the bare boolean True. Both branches fetch
            ' NoName accounts joined to ACC_Y on Money to get their SolM.
            If DatabaseType = True Then
                '============================================ SQL Server
                GSQLCmd = New SqlCommand("Select ACC_A.Number AS SNumber, " &
                                         "ACC_A.Code AS SCode, " &
                                         "ACC_A.Name AS SName, " &
                                         "ACC_A.CodeR AS SCodeR, " &
                                         "ACC_A.Money AS SMoney, " &
                                         "ACC_A.RMoney AS SRMoney, " &
                                         "ACC_Y.SolM AS SSolM " &
                                         "FROM ACC_Y " &
                                         "INNER JOIN ACC_A ON ACC_Y.Money = ACC_A.Money " &
                                         "WHERE [NoName] = 'True'" & S1 & SSP(0), GSQLConnection)
                Add_Code_Parameters(GSQLCmd)
                GDR = GSQLCmd.ExecuteReader
                DT1.Load(GDR)
                GDR.Close()
                '============================================ Access
            Else
                AccessCmd = New OleDbCommand("Select ACC_A.Number AS SNumber, " &
                                             "ACC_A.Code AS SCode, " &
                                             "ACC_A.Name AS SName, " &
                                             "ACC_A.CodeR AS SCodeR, " &
                                             "ACC_A.Money AS SMoney, " &
                                             "ACC_A.RMoney AS SRMoney, " &
                                             "ACC_Y.SolM AS SSolM " &
                                             "FROM ACC_Y " &
                                             "INNER JOIN ACC_A ON ACC_Y.Money = ACC_A.Money " &
                                             "WHERE [NoName] = True" & S1 & SSP(0), AccessConnection)
                Add_Code_Parameters(AccessCmd)
                AccessDR = AccessCmd.ExecuteReader
                DT1.Load(AccessDR)
                AccessDR.Close()
            End If
            '==========================================================
            For i = 0 To DT1.Rows.Count - 1

                ' Each NoName account gets a zero row with NoName True and Moving 0. These rows
                ' are what the CodeR walk in Add_to_Mezan finds and adds into. The number is read
                ' here from SNumber, whereas Add_to_Mezan reads SNumCode.
                CType(TDataRc, ADODB._Recordset).AddNew()
                CN += 1
                CType(TDataRc, ADODB._Recordset).Fields("NoName").Value = True
                CType(TDataRc, ADODB._Recordset).Fields("Number").Value = DT1.Rows(i)("SNumber").ToString
                CType(TDataRc, ADODB._Recordset).Fields("Code").Value = DT1.Rows(i)("SCode").ToString
                CType(TDataRc, ADODB._Recordset).Fields("Name").Value = DT1.Rows(i)("SName").ToString
                CType(TDataRc, ADODB._Recordset).Fields("CodeR").Value = DT1.Rows(i)("SCodeR").ToString

                CType(TDataRc, ADODB._Recordset).Fields("Maden").Value = 0
                CType(TDataRc, ADODB._Recordset).Fields("Daen").Value = 0
                CType(TDataRc, ADODB._Recordset).Fields("RMaden").Value = 0
                CType(TDataRc, ADODB._Recordset).Fields("RDaen").Value = 0

                ' Currency fields are stamped the same way as for new rows in Add_to_Mezan:
                ' per-account values for the special entry, otherwise the selected currency.
                If SMoney.Text = "مختلفة" Then
                    CType(TDataRc, ADODB._Recordset).Fields("Money").Value = DT1.Rows(i)("SMoney").ToString
                    CType(TDataRc, ADODB._Recordset).Fields("RMoney").Value = DT1.Rows(i)("SRMoney").ToString
                    CType(TDataRc, ADODB._Recordset).Fields("SolM").Value = DT1.Rows(i)("SSolM").ToString
                Else
                    CType(TDataRc, ADODB._Recordset).Fields("Money").Value = SMoney.Text
                    CType(TDataRc, ADODB._Recordset).Fields("RMoney").Value = RMoney.Text
                    CType(TDataRc, ADODB._Recordset).Fields("SolM").Value = Val(LSolM.Text)
                End If
                CType(TDataRc, ADODB._Recordset).Fields("Moving").Value = 0
                Me.Text = "الحسابات الأكثر حركة ..." & CN

                CType(TDataRc, ADODB._Recordset).Update()
                System.Windows.Forms.Application.DoEvents()

            Next
            ' Clearing drops the account rows so that Add_to_Mezan later walks only movement rows.
            DT1.Clear()
        End If

        '============================================ 2 S2
        If Check3.Checked = False Then
            ' With Check3 unticked, only entries whose SSend equals the fixed status text are
            ' counted. With Check3 ticked, entries of every status are included.
            S2 = S2 & " And [SSend] = 'مرحل'"
        End If

        ' Every document type left unticked in List1 or List2 adds a NoInv <> condition, so
        ' unticked types are excluded. A text unticked in both lists simply repeats the same
        ' condition.
        For b = 0 To List1.Items.Count - 1
            If List1.GetItemChecked(b) = False Then
                S2 = S2 & " And [NoInv] <> '" & List1.Items(b) & "'"
            End If
        Next
        For b = 0 To List2.Items.Count - 1
            If List2.GetItemChecked(b) = False Then
                S2 = S2 & " And [NoInv] <> '" & List2.Items(b) & "'"
            End If
        Next
        '============================================ 3 S1

        '======================= Maden
        If Code1.Text <> "" And Code2.Text = "" Then
            ' S1 is rebuilt against E_Code for the first movement pass. The Else branch clears any
            ' [Code] condition left over from the account-list query.
            S1 = " And E_Code >= @Code1"
        ElseIf Code1.Text = "" And Code2.Text <> "" Then
            S1 = " And E_Code <= @Code2"
        ElseIf Code1.Text <> "" And Code2.Text <> "" Then
            S1 = " And E_Code >= @Code1 And E_Code <= @Code2"
        Else
            S1 = ""
        End If

        ' SQL Server uses quoted date strings, while Access uses # delimiters; both are formatted
        ' with R_Date. For the special entry, the query also groups by entry currency and returns
        ' raw sums plus SolM values for Add_to_Mezan to convert. Otherwise it converts inside SUM:
        ' E_Maden 100, E_SolM 3.75 and LSolM 1 give 375. HAVING keeps only groups with more
        ' entries than Text1, so "5" needs at least 6 and an empty box needs 1.
        If DatabaseType = True Then
            '============================================ SQL Server
            If SMoney.Text = "مختلفة" Then
                '================== 1
                GSQLCmd = New SqlCommand("Select ACC_D_E.E_Money AS S_Money, " &
                                         "ACC_D_E.E_RMoney AS SR_Money, " &
                                         "ACC_D_E.E_SolM AS S_SolM, " &
                                         "ACC_D_E.NumCode AS SNumCode, " &
                                         "ACC_D_E.E_Code AS SCode, " &
                                         "ACC_D_E.Name AS SName, " &
                                         "ACC_A.CodeR AS SCodeR, " &
                                         "Sum(ACC_D_E.E_Maden) AS SMaden, " &
                                         "Sum(ACC_D_E.E_Daen) AS SDaen, " &
                                         "ACC_A.Money AS SMoney, " &
                                         "ACC_A.RMoney AS SRMoney, " &
                                         "ACC_Y.SolM AS SSolM, " &
                                         "Count(ACC_D_E.Number) AS Cnumber " &
                                         "FROM ACC_Y INNER JOIN " &
                                         "(ACC_A INNER JOIN ACC_D_E ON ACC_A.Code = ACC_D_E.E_Code) " &
                                         "ON ACC_Y.Money = ACC_A.Money " &
                                         "WHERE E_Date >= '" & Format(FDate.Value, R_Date) &
                                         "' And E_Date <= '" & Format(TDate.Value, R_Date) &
                                         "'" & S1 & S2 & " GROUP BY " &
                                         "ACC_D_E.E_Money, ACC_D_E.E_RMoney, " &
                                         "ACC_D_E.E_SolM, ACC_D_E.NumCode, " &
                                         "ACC_D_E.E_Code, ACC_D_E.Name, " &
                                         "ACC_A.CodeR, ACC_Y.SolM, " &
                                         "ACC_A.Money, " &
                                         "ACC_A.RMoney Having " &
                                         "Count(ACC_D_E.Number) > " & Val(Text1.Text), GSQLConnection)
            Else
                '================== 2
                GSQLCmd = New SqlCommand("Select ACC_D_E.NumCode AS SNumCode, " &
                                         "ACC_D_E.E_Code AS SCode, " &
                                         "ACC_D_E.Name AS SName, " &
                                         "ACC_A.CodeR AS SCodeR, " &
                                         "Sum(ACC_D_E.E_Maden * ACC_D_E.E_SolM / " & Val(LSolM.Text) & ") AS SMaden, " &
                                         "Sum(ACC_D_E.E_Daen * ACC_D_E.E_SolM / " & Val(LSolM.Text) & ") AS SDaen, " &
                                         "ACC_A.Money AS SMoney, " &
                                         "ACC_A.RMoney AS SRMoney, " &
                                         "Count(ACC_D_E.Number) AS Cnumber " &
                                         "FROM ACC_A " &
                                         "INNER JOIN ACC_D_E ON ACC_A.Code = ACC_D_E.E_Code " &
                                         "WHERE E_Date >= '" & Format(FDate.Value, R_Date) &
                                         "' And E_Date <= '" & Format(TDate.Value, R_Date) &
                                         "'" & S1 & S2 & " GROUP BY " &
                                         "ACC_D_E.NumCode, ACC_D_E.E_Code, " &
                                         "ACC_D_E.Name, ACC_A.CodeR, " &
                                         "ACC_A.Money, " &
                                         "ACC_A.RMoney Having " &
                                         "Count(ACC_D_E.Number) > " & Val(Text1.Text), GSQLConnection)
            End If
            ' Parameters are attached after the command text is built, so they match exactly the
            ' placeholders that S1 inserted.
            Add_Code_Parameters(GSQLCmd)
            GDR = GSQLCmd.ExecuteReader
            DT1.Load(GDR)
            GDR.Close()
            '============================================ Access
        Else
            ' The Access branch builds the same two shapes as the SQL Server branch, differing
            ' only in date delimiters and connection.
            If SMoney.Text = "مختلفة" Then
                '================== 1
                AccessCmd = New OleDbCommand("Select ACC_D_E.E_Money AS S_Money, " &
                                             "ACC_D_E.E_RMoney AS SR_Money, " &
                                             "ACC_D_E.E_SolM AS S_SolM, " &
                                             "ACC_D_E.NumCode AS SNumCode, " &
                                             "ACC_D_E.E_Code AS SCode, " &
                                             "ACC_D_E.Name AS SName, " &
                                             "ACC_A.CodeR AS SCodeR, " &
                                             "Sum(ACC_D_E.E_Maden) AS SMaden, " &
                                             "Sum(ACC_D_E.E_Daen) AS SDaen, " &
                                             "ACC_A.Money AS SMoney, " &
                                             "ACC_A.RMoney AS SRMoney, " &
                                             "ACC_Y.SolM AS SSolM, " &
                                             "Count(ACC_D_E.Number) AS Cnumber " &
                                             "FROM ACC_Y INNER JOIN " &
                                             "(ACC_A INNER JOIN ACC_D_E ON ACC_A.Code = ACC_D_E.E_Code) " &
                                             "ON ACC_Y.Money = ACC_A.Money " &
                                             "WHERE E_Date >= #" & Format(FDate.Value, R_Date) &
                                             "# And E_Date <= #" & Format(TDate.Value, R_Date) &
                                             "#" & S1 & S2 & " GROUP BY " &
                                             "ACC_D_E.E_Money, ACC_D_E.E_RMoney, " &
                                             "ACC_D_E.E_SolM, ACC_D_E.NumCode, " &
                                             "ACC_D_E.E_Code, ACC_D_E.Name, " &
                                             "ACC_A.CodeR, ACC_Y.SolM, " &
                                             "ACC_A.Money, " &
                                             "ACC_A.RMoney Having " &
                                             "Count(ACC_D_E.Number) > " & Val(Text1.Text), AccessConnection)
            Else
                '================== 2
                AccessCmd = New OleDbCommand("Select ACC_D_E.NumCode AS SNumCode, " &
                                             "ACC_D_E.E_Code AS SCode, " &
                                             "ACC_D_E.Name AS SName, " &
                                             "ACC_A.CodeR AS SCodeR, " &
                                             "Sum(ACC_D_E.E_Maden * ACC_D_E.E_SolM / " & Val(LSolM.Text) & ") AS SMaden, " &
                                             "Sum(ACC_D_E.E_Daen * ACC_D_E.E_SolM / " & Val(LSolM.Text) & ") AS SDaen, " &
                                             "ACC_A.Money AS SMoney, " &
                                             "ACC_A.RMoney AS SRMoney, " &
                                             "Count(ACC_D_E.Number) AS Cnumber " &
                                             "FROM ACC_A " &
                                             "INNER JOIN ACC_D_E ON ACC_A.Code = ACC_D_E.E_Code " &
                                             "WHERE E_Date >= #" & Format(FDate.Value, R_Date) &
                                             "# And E_Date <= #" & Format(TDate.Value, R_Date) &
                                             "#" & S1 & S2 & " GROUP BY " &
                                             "ACC_D_E.NumCode, ACC_D_E.E_Code, " &
                                             "ACC_D_E.Name, ACC_A.CodeR, " &
                                             "ACC_A.Money, " &
                                             "ACC_A.RMoney Having " &
                                             "Count(ACC_D_E.Number) > " & Val(Text1.Text), AccessConnection)
            End If
            '==========================================================
            Add_Code_Parameters(AccessCmd)
            ' Load adds these rows to DT1, which is empty at this point whether or not the
            ' account-list step ran.
            AccessDR = AccessCmd.ExecuteReader
            DT1.Load(AccessDR)
            AccessDR.Close()
        End If

        ' In the first pass, each entry counts for its E_Code account with Maden and Daen as
        ' stored.
        Add_to_Mezan()
        DT1.Clear()

        '======================= Daen
        If Code1.Text <> "" And Code2.Text = "" Then
            ' S1 is rebuilt against CodeD so the code range now filters the accounts on the other
            ' side of each entry.
            S1 = " And CodeD >= @Code1"
        ElseIf Code1.Text = "" And Code2.Text <> "" Then
            S1 = " And CodeD <= @Code2"
        ElseIf Code1.Text <> "" And Code2.Text <> "" Then
            S1 = " And CodeD >= @Code1 And CodeD <= @Code2"
        Else
            S1 = ""
        End If

        ' In the second pass, the aliases swap the sums: Sum(E_Maden) becomes SDaen and
        ' Sum(E_Daen) becomes SMaden. An entry with E_Maden 100 thus adds 100 to Maden of its
        ' E_Code account in pass one and 100 to Daen of its CodeD account here. Grouping and
        ' HAVING work as in pass one, but on CodeD.
        If DatabaseType = True Then
            '============================================ SQL Server
            If SMoney.Text = "مختلفة" Then
                '================== 3
                GSQLCmd = New SqlCommand("Select ACC_D_E.E_Money AS S_Money, " &
                                         "ACC_D_E.E_RMoney AS SR_Money, " &
                                         "ACC_D_E.E_SolM AS S_SolM, " &
                                         "ACC_D_E.NumCodeD AS SNumCode, " &
                                         "ACC_D_E.CodeD AS SCode, " &
                                         "ACC_D_E.NameD AS SName, " &
                                         "ACC_A.CodeR AS SCodeR, " &
                                         "Sum(ACC_D_E.E_Maden) AS SDaen, " &
                                         "Sum(ACC_D_E.E_Daen) AS SMaden, " &
                                         "ACC_A.Money AS SMoney, " &
                                         "ACC_A.RMoney AS SRMoney, " &
                                         "ACC_Y.SolM AS SSolM, " &
                                         "Count(ACC_D_E.Number) AS Cnumber " &
                                         "FROM ACC_Y INNER JOIN " &
                                         "(ACC_A INNER JOIN ACC_D_E ON ACC_A.Code = ACC_D_E.CodeD) " &
                                         "ON ACC_Y.Money = ACC_A.Money " &
                                         "WHERE E_Date >= '" & Format(FDate.Value, R_Date) &
                                         "' And E_Date <= '" & Format(TDate.Value, R_Date) &
                                         "'" & S1 & S2 & " GROUP BY " &
                                         "ACC_D_E.E_Money, ACC_D_E.E_RMoney, " &
                                         "ACC_D_E.E_SolM, ACC_D_E.NumCodeD, " &
                                         "ACC_D_E.CodeD, ACC_D_E.NameD, " &
                                         "ACC_A.CodeR, ACC_Y.SolM, " &
                                         "ACC_A.Money, " &
                                         "ACC_A.RMoney Having " &
                                         "Count(ACC_D_E.Number) > " & Val(Text1.Text), GSQLConnection)
                '============================================
            Else
                '================== 4
                GSQLCmd = New SqlCommand("Select ACC_D_E.NumCodeD AS SNumCode, " &
                                         "ACC_D_E.CodeD AS SCode, " &
                                         "ACC_D_E.NameD AS SName, " &
                                         "ACC_A.CodeR AS SCodeR, " &
                                         "Sum(ACC_D_E.E_Maden * ACC_D_E.E_SolM / " & Val(LSolM.Text) & ") AS SDaen, " &
                                         "Sum(ACC_D_E.E_Daen * ACC_D_E.E_SolM / " & Val(LSolM.Text) & ") AS SMaden, " &
                                         "ACC_A.Money AS SMoney, " &
                                         "ACC_A.RMoney AS SRMoney, " &
                                         "Count(ACC_D_E.Number) AS Cnumber " &
                                         "FROM ACC_A " &
                                         "INNER JOIN ACC_D_E ON ACC_A.Code = ACC_D_E.CodeD " &
                                         "WHERE E_Date >= '" & Format(FDate.Value, R_Date) &
                                         "' And E_Date <= '" & Format(TDate.Value, R_Date) &
                                         "'" & S1 & S2 & " GROUP BY " &
                                         "ACC_D_E.NumCodeD, ACC_D_E.CodeD, " &
                                         "ACC_D_E.NameD, ACC_A.CodeR, " &
                                         "ACC_A.Money, " &
                                         "ACC_A.RMoney Having " &
                                         "Count(ACC_D_E.Number) > " & Val(Text1.Text), GSQLConnection)
            End If
            ' Binding uses the CodeD form of S1 built just above.
            Add_Code_Parameters(GSQLCmd)
            GDR = GSQLCmd.ExecuteReader
            DT1.Load(GDR)
            GDR.Close()
            '============================================ Access
        Else
            If SMoney.Text = "مختلفة" Then
                '================== 3
                AccessCmd = New OleDbCommand("Select ACC_D_E.E_Money AS S_Money, " &
                                             "ACC_D_E.E_RMoney AS SR_Money, " &
                                             "ACC_D_E.E_SolM AS S_SolM, " &
                                             "ACC_D_E.NumCodeD AS SNumCode, " &
                                             "ACC_D_E.CodeD AS SCode, " &
                                             "ACC_D_E.NameD AS SName, " &
                                             "ACC_A.CodeR AS SCodeR, " &
                                             "Sum(ACC_D_E.E_Maden) AS SDaen, " &
                                             "Sum(ACC_D_E.E_Daen) AS SMaden, " &
                                             "ACC_A.Money AS SMoney, " &
                                             "ACC_A.RMoney AS SRMoney, " &
                                             "ACC_Y.SolM AS SSolM, " &
                                             "Count(ACC_D_E.Number) AS Cnumber " &
                                             "FROM ACC_Y INNER JOIN " &
                                             "(ACC_A INNER JOIN ACC_D_E ON ACC_A.Code = ACC_D_E.CodeD) " &
                                             "ON ACC_Y.Money = ACC_A.Money " &
                                             "WHERE E_Date >= #" & Format(FDate.Value, R_Date) &
                                             "# And E_Date <= #" & Format(TDate.Value, R_Date) &
                                             "#" & S1 & S2 & " GROUP BY " &
                                             "ACC_D_E.E_Money, ACC_D_E.E_RMoney, " &
                                             "ACC_D_E.E_SolM, ACC_D_E.NumCodeD, " &
                                             "ACC_D_E.CodeD, ACC_D_E.NameD, " &
                                             "ACC_A.CodeR, ACC_Y.SolM, " &
                                             "ACC_A.Money, " &
                                             "ACC_A.RMoney Having " &
                                             "Count(ACC_D_E.Number) > " & Val(Text1.Text), AccessConnection)
                '============================================
            Else
                '================== 4
                AccessCmd = New OleDbCommand("Select ACC_D_E.NumCodeD AS SNumCode, " &
                                             "ACC_D_E.CodeD AS SCode, " &
                                             "ACC_D_E.NameD AS SName, " &
                                             "ACC_A.CodeR AS SCodeR, " &
                                             "Sum(ACC_D_E.E_Maden * ACC_D_E.E_SolM / " & Val(LSolM.Text) & ") AS SDaen, " &
                                             "Sum(ACC_D_E.E_Daen * ACC_D_E.E_SolM / " & Val(LSolM.Text) & ") AS SMaden, " &
                                             "ACC_A.Money AS SMoney, " &
                                             "ACC_A.RMoney AS SRMoney, " &
                                             "Count(ACC_D_E.Number) AS Cnumber " &
                                             "FROM ACC_A INNER JOIN ACC_D_E ON ACC_A.Code = ACC_D_E.CodeD " &
                                             "WHERE E_Date >= #" & Format(FDate.Value, R_Date) &
                                             "# And E_Date <= #" & Format(TDate.Value, R_Date) &
                                             "#" & S1 & S2 & " GROUP BY " &
                                             "ACC_D_E.NumCodeD, ACC_D_E.CodeD, " &
                                             "ACC_D_E.NameD, ACC_A.CodeR, " &
                                             "ACC_A.Money, " &
                                             "ACC_A.RMoney Having " &
                                             "Count(ACC_D_E.Number) > " & Val(Text1.Text), AccessConnection)
            End If
            ' Binding uses the CodeD form of S1 built just above.
            Add_Code_Parameters(AccessCmd)
            AccessDR = AccessCmd.ExecuteReader
            DT1.Load(AccessDR)
            AccessDR.Close()
        End If
        '============================================ Add_to_Mezan
        Add_to_Mezan()
        ' Clearing leaves DT1 empty, so the next click starts without stale rows.
        DT1.Clear()
        '========================================

        If Check1.Checked = False Then
            ' With Check1 unticked, rows whose Maden and Daen are both 0 are removed. This
            ' includes pre-inserted NoName rows that no movement reached.
            dbTemp.Execute("Delete From [" & TTi & "] Where [Maden] = 0 And [Daen] = 0")
        End If

        ' On the normal exit, the recordset and connection are closed and the cursor and title are
        ' restored. Exit Sub keeps execution out of the handler below.
        CType(TDataRc, ADODB._Recordset).Close()
        Me.Cursor = Cursors.Default
        dbTemp.Close()
        Me.Text = "الحسابات الأكثر حركة ..."
        Exit Sub
Mezan_Err:
        ' The handler restores the cursor and title that the normal path would have reset.
        ' Err.GetException then turns the error into an exception that CmdOk_Click's Catch shows.
        Me.Cursor = Cursors.Default
        Me.Text = "الحسابات الأكثر حركة ..."
        Throw Err.GetException()
    End Sub
    '============================================ Add_List1
    Private Sub Add_List1()
        ' Both checked lists are filled from the same five document types, gated in groups by
        ' Users_CheckL(21), (31) and (41). A granted group goes into both lists ticked. A refused
        ' group goes only into List2, unticked, which Mezan turns into an exclusion. List2
        ' therefore always holds five items, while List1 holds between none and five.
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

        ' Resume Next lets the method finish even when List1 received no items to select.
        List1.SelectedIndex = 0
        List2.SelectedIndex = 0
    End Sub
    '============================================
    Private Sub FrmAA52_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' Get_Dates is called with both pickers' values and "ACC_E" before the lists and
        ' currencies are filled.
        Get_Dates(FDate.Value, TDate.Value, "ACC_E")
        Add_List1()
        Read_Money(SMoney, LRMoney, LSolM)
        ' The special entry is appended last to SMoney, with "" and "1" appended to LRMoney and
        ' LSolM at the same position. Choosing it therefore gives an empty RMoney and an LSolM
        ' value of 1.
        SMoney.Items.Add("مختلفة")
        LRMoney.Items.Add("")
        LSolM.Items.Add("1")
        ' The currency box is preset from Users_Money.
        SMoney.Text = Users_Money
    End Sub
    '============================================ CmdOk
    Private Sub CmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOk.Click
        ' The report form is created here but shown only if Mezan succeeds.
        Dim tFrmR As New FrmAN52

        ' The button stays disabled while Mezan runs, because its DoEvents calls still process
        ' clicks. Finally re-enables the button even when the Catch leaves through Exit Sub.
        CmdOk.Enabled = False
        Try
            Mezan()
        Catch ex As Exception
            MsgBox(ex.Message)
            Exit Sub
        Finally
            CmdOk.Enabled = True
        End Try

        ' The selected currency and both dates are copied to tCodeR, F_Date and T_Date before the
        ' report form opens.
        tCodeR = SMoney.Text
        F_Date = FDate.Value
        T_Date = TDate.Value

        ' Users_Check(10) chooses between a modeless Show and a modal ShowDialog for the report.
        If Users_Check(10) = True Then
            tFrmR.Show(Me)
        Else
            tFrmR.ShowDialog(Me)
        End If
    End Sub
    '============================================ CmdCancel
    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        ' This closes only this form; any modeless report it opened is handled separately.
        Me.Close()
    End Sub
    '============================================ Code1_KeyDown
    Private Sub Code1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Code1.KeyDown
        ' F4 with Users_CheckL(1) opens FrmAL1 with tCode preset to the current text. On OK or
        ' Yes, column 1 of the grid's current row becomes Code1. Resume Next skips the copy if
        ' reading the row fails.
        On Error Resume Next
        If e.KeyCode = Keys.F4 And Users_CheckL(1) = True Then
            Dim FrmSearch = New FrmAL1, Rslt As Integer
            tCode = Code1.Text
            Rslt = FrmSearch.ShowDialog(Me)
            If Rslt = DialogResult.OK Or Rslt = DialogResult.Yes Then
                Code1.Text = FrmSearch.DG.Item(1, FrmSearch.DG.CurrentRow.Index).Value
            End If
            ' Dispose is required because a form shown with ShowDialog is not disposed when it
            ' closes.
            FrmSearch.Dispose()
        End If
    End Sub
    '============================================ Code2_KeyDown
    Private Sub Code2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Code2.KeyDown
        ' F4 works the same way as for Code1, filling the upper bound of the range.
        On Error Resume Next
        If e.KeyCode = Keys.F4 And Users_CheckL(1) = True Then
            Dim FrmSearch = New FrmAL1, Rslt As Integer
            tCode = Code2.Text
            Rslt = FrmSearch.ShowDialog(Me)
            If Rslt = DialogResult.OK Or Rslt = DialogResult.Yes Then
                Code2.Text = FrmSearch.DG.Item(1, FrmSearch.DG.CurrentRow.Index).Value
            End If
            FrmSearch.Dispose()
        End If
    End Sub
    '============================================ SMoney_SelectedIndexChanged
    Private Sub SMoney_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SMoney.SelectedIndexChanged
        ' The two hidden lists are kept on SMoney's index so that RMoney and the LSolM value used
        ' by Mezan belong to the chosen currency.
        LRMoney.SelectedIndex = SMoney.SelectedIndex
        LSolM.SelectedIndex = SMoney.SelectedIndex
        RMoney.Text = LRMoney.Text
    End Sub
End Class
