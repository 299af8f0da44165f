' Builds a temporary trial-balance table of low-activity accounts in an Access file and then opens
' FrmAN51 to show it. CmdOk_Click runs Mezan, which recreates the temp table and can pre-seed it
' with zero-balance NoName accounts. Mezan then loads ledger totals grouped per account twice,
' once by entry account and once by counter account, and passes each batch to Add_to_Mezan to add
' into the temp rows. The form's date range, voucher-type lists, code range and currency choice
' shape every query. The fields DT1, TDataRc, S1 and S2 are shared between the two procedures and
' reused across passes.
#Region "Imports"
Imports System.Data.SqlClient
Imports System.Data.OleDb
Imports ADODB
#End Region


Public Class FrmAA51

    ''' <summary>
    ''' Running count of processed rows, shown in the title bar as progress; Mezan resets it to 0 on
    ''' each run.
    ''' </summary>
    Private CN As Integer
    Private Ok As Boolean
    ''' <summary>
    ''' Set by Mezan's error handler so CmdOk_Click can skip opening the report after a failed
    ''' build.
    ''' </summary>
    Private MezanFailed As Boolean
    ''' <summary>
    ''' S1 holds the account-code range filter and is rebuilt for each query's code column. S2 holds
    ''' the posting-status and voucher-type exclusions shared by both ledger passes.
    ''' </summary>
    Private S1, S2 As String

    ''' <summary>
    ''' Reused buffer for each query's rows; it is cleared after every pass so later Load calls do
    ''' not mix with earlier rows.
    ''' </summary>
    Private DT1 As New DataTable
    ''' <summary>
    ''' Hidden lists kept index-aligned with SMoney, so the item at position i in LRMoney and LSolM
    ''' belongs to currency i in SMoney.
    ''' </summary>
    Private LRMoney As New ListBox
    Private LSolM As New ListBox

    ''' <summary>
    ''' Cursor over the temp table; Open_Rec repositions it for each lookup by Code.
    ''' </summary>
    Private TDataRc As New ADODB.Recordset

    ' Add Some Fields To Temp Database From Access
    Private Sub Add_to_Mezan()
        ' With Resume Next, a failing statement is skipped and the loop carries on, so errors here
        ' never reach Mezan's handler.
        On Error Resume Next
        Dim I As Integer
        For I = 0 To DT1.Rows.Count - 1
            Ok = True
            ' Rechecks the code range on the client side. Codes are compared as text, not as
            ' numbers, so "9" counts as greater than "10"; with both boxes empty every row passes.
            If Code1.Text <> "" And Code2.Text = "" Then
                If DT1.Rows(I).Item("SCode").ToString < Code1.Text Then
                    Ok = False
                End If
            ElseIf Code1.Text = "" And Code2.Text <> "" Then
                If DT1.Rows(I).Item("SCode").ToString > Code2.Text Then
                    Ok = False
                End If
            ElseIf Code1.Text <> "" And Code2.Text <> "" Then
                If DT1.Rows(I).Item("SCode").ToString < Code1.Text Then
                    Ok = False
                End If
                If DT1.Rows(I).Item("SCode").ToString > Code2.Text Then
                    Ok = False
                End If
            End If
            If Ok Then
                ' A result of 0 means the account has no temp row yet, so one is created with zero
                ' totals. Otherwise the existing row found by this lookup is updated below.
                If Open_Rec(dbTemp, TDataRc, "Select * From [" & TTi & "] Where [Code] = '" & Replace(DT1.Rows(I).Item("SCode").ToString, "'", "''") & "'") = 0 Then
                    TDataRc.AddNew()
                    TDataRc.Fields("NoName").Value = False
                    TDataRc.Fields("Number").Value = DT1.Rows(I).Item("SNumCode").ToString
                    TDataRc.Fields("Code").Value = DT1.Rows(I).Item("SCode").ToString
                    TDataRc.Fields("Name").Value = DT1.Rows(I).Item("SName").ToString
                    TDataRc.Fields("CodeR").Value = DT1.Rows(I).Item("SCodeR").ToString
                    TDataRc.Fields("Maden").Value = 0
                    TDataRc.Fields("Daen").Value = 0
                    ' In mixed-currency mode each account keeps its own currency and rate. In
                    ' single-currency mode every new row takes the chosen currency and the rate
                    ' from LSolM.
                    If SMoney.Text = "مختلفة" Then
                        TDataRc.Fields("Money").Value = DT1.Rows(I).Item("SMoney").ToString
                        TDataRc.Fields("RMoney").Value = DT1.Rows(I).Item("SRMoney").ToString
                        TDataRc.Fields("SolM").Value = DT1.Rows(I).Item("SSolM").ToString
                    Else
                        TDataRc.Fields("Money").Value = SMoney.Text
                        TDataRc.Fields("RMoney").Value = RMoney.Text
                        TDataRc.Fields("SolM").Value = Val(LSolM.Text)
                    End If
                    TDataRc.Fields("Moving").Value = 0
                End If
                If SMoney.Text = "مختلفة" Then
                    ' Converts only when the entry's currency differs from the row's. Example:
                    ' SMaden 200 with entry rate S_SolM 3 and account rate SSolM 1.5 adds
                    ' 200*3/1.5 = 400. Same currency adds the raw sum.
                    If TDataRc.Fields("Money").Value <> DT1.Rows(I).Item("S_Money").ToString Then
                        TDataRc.Fields("Maden").Value = Math.Round(TDataRc.Fields("Maden").Value + (Val(DT1.Rows(I).Item("SMaden").ToString) * Val(DT1.Rows(I).Item("S_SolM").ToString) / Val(DT1.Rows(I).Item("SSolM").ToString)), Users_Digits)
                        TDataRc.Fields("Daen").Value = Math.Round(TDataRc.Fields("Daen").Value + (Val(DT1.Rows(I).Item("SDaen").ToString) * Val(DT1.Rows(I).Item("S_SolM").ToString) / Val(DT1.Rows(I).Item("SSolM").ToString)), Users_Digits)
                    Else
                        TDataRc.Fields("Maden").Value = Math.Round(TDataRc.Fields("Maden").Value + Val(DT1.Rows(I).Item("SMaden").ToString), Users_Digits)
                        TDataRc.Fields("Daen").Value = Math.Round(TDataRc.Fields("Daen").Value + Val(DT1.Rows(I).Item("SDaen").ToString), Users_Digits)
                    End If
                Else
                    TDataRc.Fields("Maden").Value = Math.Round(TDataRc.Fields("Maden").Value + Val(DT1.Rows(I).Item("SMaden").ToString), Users_Digits)
                    TDataRc.Fields("Daen").Value = Math.Round(TDataRc.Fields("Daen").Value + Val(DT1.Rows(I).Item("SDaen").ToString), Users_Digits)
                End If
                TDataRc.Fields("RMaden").Value = 0
                TDataRc.Fields("RDaen").Value = 0
                ' Recomputes the net balance from the running totals, so at most one of RMaden or
                ' RDaen is nonzero. Example: Maden 150 and Daen 100 give RMaden 50 and RDaen 0.
                ' Equal totals leave both at 0.
                If TDataRc.Fields("Maden").Value > TDataRc.Fields("Daen").Value Then
                    TDataRc.Fields("RMaden").Value = Math.Round(TDataRc.Fields("Maden").Value - TDataRc.Fields("Daen").Value, Users_Digits)
                ElseIf TDataRc.Fields("Maden").Value < TDataRc.Fields("Daen").Value Then
                    TDataRc.Fields("RDaen").Value = Math.Round(TDataRc.Fields("Daen").Value - TDataRc.Fields("Maden").Value, Users_Digits)
                End If
                ' Moving counts entries, using the grouped Count from the query, not amounts.
                TDataRc.Fields("Moving").Value = TDataRc.Fields("Moving").Value + Val(DT1.Rows(I).Item("Cnumber").ToString)
                TDataRc.Update()
                ' When Check2 is on, the same amounts and count are added to each parent up the
                ' CodeR chain. The walk ends at the first parent code not found in the temp table,
                ' so only parents already seeded get totals.
                If Check2.Checked Then
                    tCode = DT1.Rows(I).Item("SCodeR").ToString
                    Do
                        ' For parents, the mixed-currency conversion divides by the parent row's
                        ' own stored SolM rather than the row's SSolM column.
                        If Open_Rec(dbTemp, TDataRc, "Select * From [" & TTi & "] Where [Code] = '" & Replace(tCode, "'", "''") & "'") > 0 Then
                            If SMoney.Text = "مختلفة" Then
                                If TDataRc.Fields("Money").Value <> DT1.Rows(I).Item("S_Money").ToString Then
                                    TDataRc.Fields("Maden").Value = Math.Round(TDataRc.Fields("Maden").Value + (Val(DT1.Rows(I).Item("SMaden").ToString) * Val(DT1.Rows(I).Item("S_SolM").ToString) / TDataRc.Fields("SolM").Value), Users_Digits)
                                    TDataRc.Fields("Daen").Value = Math.Round(TDataRc.Fields("Daen").Value + (Val(DT1.Rows(I).Item("SDaen").ToString) * Val(DT1.Rows(I).Item("S_SolM").ToString) / TDataRc.Fields("SolM").Value), Users_Digits)
                                Else
                                    TDataRc.Fields("Maden").Value = Math.Round(TDataRc.Fields("Maden").Value + Val(DT1.Rows(I).Item("SMaden").ToString), Users_Digits)
                                    TDataRc.Fields("Daen").Value = Math.Round(TDataRc.Fields("Daen").Value + Val(DT1.Rows(I).Item("SDaen").ToString), Users_Digits)
                                End If
                            Else
                                TDataRc.Fields("Maden").Value = Math.Round(TDataRc.Fields("Maden").Value + Val(DT1.Rows(I).Item("SMaden").ToString), Users_Digits)
                                TDataRc.Fields("Daen").Value = Math.Round(TDataRc.Fields("Daen").Value + Val(DT1.Rows(I).Item("SDaen").ToString), Users_Digits)
                            End If
                            TDataRc.Fields("RMaden").Value = 0
                            TDataRc.Fields("RDaen").Value = 0
                            If TDataRc.Fields("Maden").Value > TDataRc.Fields("Daen").Value Then
                                TDataRc.Fields("RMaden").Value = Math.Round(TDataRc.Fields("Maden").Value - TDataRc.Fields("Daen").Value, Users_Digits)
                            ElseIf TDataRc.Fields("Maden").Value < TDataRc.Fields("Daen").Value Then
                                TDataRc.Fields("RDaen").Value = Math.Round(TDataRc.Fields("Daen").Value - TDataRc.Fields("Maden").Value, Users_Digits)
                            End If
                            TDataRc.Fields("Moving").Value = TDataRc.Fields("Moving").Value + Val(DT1.Rows(I).Item("Cnumber").ToString)
                            TDataRc.Update()
                            ' Moves one level up. A parent whose CodeR is empty also ends the
                            ' loop.
                            tCode = TDataRc.Fields("CodeR").Value
                        Else
                            tCode = ""
                        End If
                        Application.DoEvents()
                        CN = CN + 1
                        MyBase.Text = "الحسابات الجامدة ..." & CN
                    Loop Until tCode = ""
                End If
            End If
            Application.DoEvents()
            CN = CN + 1
            MyBase.Text = "الحسابات الجامدة ..." & CN
        Next
    End Sub
    ' Some Code For Mezan
    Private Sub Mezan()
        ' Any error jumps to MezanErr, which flags the failure and closes the temp connection and
        ' recordset.
        On Error GoTo MezanErr
        MezanFailed = False
        Dim I As Integer
        S1 = ""
        S2 = ""
        CN = 0
        Me.Cursor = Cursors.WaitCursor
        ' The value 1 is ADO's open state. Closing first lets the temp database be reopened
        ' cleanly on repeated runs.
        If dbTemp.State = 1 Then dbTemp.Close()
        dbTemp.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Temp\Temp.mdb", "", "", ADODB.ConnectOptionEnum.adConnectUnspecified)
        ' Add Tables to Temp Base 
        TTi = Get_TableName()
        ' TTi is a fresh table name from Get_TableName and is later read by the report form; each
        ' run builds a new table.
        Create_Tables(TTi, 5)
        ' Open Recorset 
        Open_Rec(dbTemp, TDataRc, "Select * From [" & TTi & "]")
        ' Read All Account Not Selected
        If Check2.Checked Then
            ' The same code range as the ledger passes, applied here to the account table's Code
            ' column.
            If Code1.Text <> "" And Code2.Text = "" Then
                S1 = " And [Code] >= '" & Replace(Code1.Text, "'", "''") & "'"
            ElseIf Code1.Text = "" And Code2.Text <> "" Then
                S1 = " And [Code] <= '" & Replace(Code2.Text, "'", "''") & "'"
            ElseIf Code1.Text <> "" And Code2.Text <> "" Then
                S1 = " And [Code] >= '" & Replace(Code1.Text, "'", "''") & "' And [Code] <= '" & Replace(Code2.Text, "'", "''") & "'"
            End If
            If DatabaseType Then
                ' Selects NoName accounts joined to ACC_Y for their currency rate. They are
                ' inserted with zero totals so they can appear in the result and act as roll-up
                ' parents.
                GSQLCmd = New SqlCommand("Select ACC_A.Number AS SNumber, ACC_A.Code AS SCode, ACC_A.Name AS SName, ACC_A.CodeR AS SCodeR, ACC_A.Money AS SMoney, ACC_A.RMoney AS SRMoney, ACC_Y.SolM AS SSolM FROM ACC_Y INNER JOIN ACC_A ON ACC_Y.Money = ACC_A.Money WHERE [NoName] = 'True'" & S1 & SSP(0), GSQLConnection)
                GDR = GSQLCmd.ExecuteReader
                DT1.Load(GDR)
                GDR.Close()
            Else
                AccessCmd = New OleDbCommand("Select ACC_A.Number AS SNumber, ACC_A.Code AS SCode, ACC_A.Name AS SName, ACC_A.CodeR AS SCodeR, ACC_A.Money AS SMoney, ACC_A.RMoney AS SRMoney, ACC_Y.SolM AS SSolM FROM ACC_Y INNER JOIN ACC_A ON ACC_Y.Money = ACC_A.Money WHERE [NoName] = True" & S1 & SSP(0), AccessConnection)
                AccessDR = AccessCmd.ExecuteReader
                DT1.Load(AccessDR)
                AccessDR.Close()
            End If
            ' Each seeded row gets zero Maden, Daen and Moving. Later passes add to these rows
            ' instead of creating duplicates, because Add_to_Mezan looks rows up by Code first.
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
                If SMoney.Text = "مختلفة" Then
                    TDataRc.Fields("Money").Value = DT1.Rows(I).Item("SMoney").ToString
                    TDataRc.Fields("RMoney").Value = DT1.Rows(I).Item("SRMoney").ToString
                    TDataRc.Fields("SolM").Value = DT1.Rows(I).Item("SSolM").ToString
                Else
                    TDataRc.Fields("Money").Value = SMoney.Text
                    TDataRc.Fields("RMoney").Value = RMoney.Text
                    TDataRc.Fields("SolM").Value = Val(LSolM.Text)
                End If
                TDataRc.Fields("Moving").Value = 0
                MyBase.Text = "الحسابات الجامدة ..." & CN
                TDataRc.Update()
                Application.DoEvents()
            Next
            DT1.Clear()
        End If
        ' With Check3 cleared, only entries whose SSend equals the given status literal are
        ' counted.
        If Check3.Checked = False Then
            S2 = S2 & " And [SSend] = 'مرحل'"
        End If
        ' Each unchecked voucher type in either list adds an exclusion on NoInv. Types the user
        ' lacks rights to are added to List2 unchecked, so they are always excluded.
        For I = 0 To List1.Items.Count - 1
            If List1.GetItemChecked(I) = False Then
                S2 = S2 & " And [NoInv] <> '" & List1.Items(I) & "'"
            End If
        Next I
        For I = 0 To List2.Items.Count - 1
            If List2.GetItemChecked(I) = False Then
                S2 = S2 & " And [NoInv] <> '" & List2.Items(I) & "'"
            End If
        Next I
        ' The first pass filters on E_Code, the account the entry is posted to.
        If Code1.Text <> "" And Code2.Text = "" Then
            S1 = " And E_Code >= '" & Replace(Code1.Text, "'", "''") & "'"
        ElseIf Code1.Text = "" And Code2.Text <> "" Then
            S1 = " And E_Code <= '" & Replace(Code2.Text, "'", "''") & "'"
        ElseIf Code1.Text <> "" And Code2.Text <> "" Then
            S1 = " And E_Code >= '" & Replace(Code1.Text, "'", "''") & "' And E_Code <= '" & Replace(Code2.Text, "'", "''") & "'"
        Else
            S1 = ""
        End If
        If DatabaseType Then
            If SMoney.Text = "مختلفة" Then
                ' Mixed mode groups by the entry's currency and rate too, so one account can yield
                ' several rows that Add_to_Mezan converts separately. The HAVING clause keeps
                ' accounts with at most Text1's count of entries; an empty Text1 gives 0 and so no
                ' groups.
                GSQLCmd = New SqlCommand("Select ACC_D_E.E_Money AS S_Money, ACC_D_E.E_RMoney AS SR_Money, ACC_D_E.E_SolM AS S_SolM, ACC_D_E.NumCode AS SNumCode, ACC_D_E.E_Code AS SCode, ACC_D_E.Name AS SName, ACC_A.CodeR AS SCodeR, Sum(ACC_D_E.E_Maden) AS SMaden, Sum(ACC_D_E.E_Daen) AS SDaen, ACC_A.Money AS SMoney, ACC_A.RMoney AS SRMoney, ACC_Y.SolM AS SSolM, Count(ACC_D_E.Number) AS Cnumber FROM ACC_Y INNER JOIN (ACC_A INNER JOIN ACC_D_E ON ACC_A.Code = ACC_D_E.E_Code) ON ACC_Y.Money = ACC_A.Money WHERE E_Date >= '" & Format(FDate.Value, R_Date) & "' And E_Date <= '" & Format(TDate.Value, R_Date) & "'" & S1 & S2 & " GROUP BY ACC_D_E.E_Money, ACC_D_E.E_RMoney, ACC_D_E.E_SolM, ACC_D_E.NumCode, ACC_D_E.E_Code, ACC_D_E.Name, ACC_A.CodeR, ACC_Y.SolM, ACC_A.Money, ACC_A.RMoney Having Count(ACC_D_E.Number) <= " & Val(Text1.Text), GSQLConnection)
            Else
                ' Single-currency mode converts in SQL by multiplying by the entry's rate and
                ' dividing by the chosen currency's rate.
                GSQLCmd = New SqlCommand("Select ACC_D_E.NumCode AS SNumCode, ACC_D_E.E_Code AS SCode, ACC_D_E.Name AS SName, ACC_A.CodeR AS SCodeR, Sum(ACC_D_E.E_Maden * ACC_D_E.E_SolM / " & Val(LSolM.Text) & ") AS SMaden, Sum(ACC_D_E.E_Daen * ACC_D_E.E_SolM / " & Val(LSolM.Text) & ") AS SDaen, ACC_A.Money AS SMoney, ACC_A.RMoney AS SRMoney, Count(ACC_D_E.Number) AS Cnumber FROM ACC_A INNER JOIN ACC_D_E ON ACC_A.Code = ACC_D_E.E_Code WHERE E_Date >= '" & Format(FDate.Value, R_Date) & "' And E_Date <= '" & Format(TDate.Value, R_Date) & "'" & S1 & S2 & " GROUP BY ACC_D_E.NumCode, ACC_D_E.E_Code, ACC_D_E.Name, ACC_A.CodeR, ACC_A.Money, ACC_A.RMoney Having Count(ACC_D_E.Number) <= " & Val(Text1.Text), GSQLConnection)
            End If
            GDR = GSQLCmd.ExecuteReader
            DT1.Load(GDR)
            GDR.Close()
        Else
            If SMoney.Text = "مختلفة" Then
                AccessCmd = New OleDbCommand("Select ACC_D_E.E_Money AS S_Money, ACC_D_E.E_RMoney AS SR_Money, ACC_D_E.E_SolM AS S_SolM, ACC_D_E.NumCode AS SNumCode, ACC_D_E.E_Code AS SCode, ACC_D_E.Name AS SName, ACC_A.CodeR AS SCodeR, Sum(ACC_D_E.E_Maden) AS SMaden, Sum(ACC_D_E.E_Daen) AS SDaen, ACC_A.Money AS SMoney, ACC_A.RMoney AS SRMoney, ACC_Y.SolM AS SSolM, Count(ACC_D_E.Number) AS Cnumber FROM ACC_Y INNER JOIN (ACC_A INNER JOIN ACC_D_E ON ACC_A.Code = ACC_D_E.E_Code) ON ACC_Y.Money = ACC_A.Money WHERE E_Date >= #" & Format(FDate.Value, R_Date) & "# And E_Date <= #" & Format(TDate.Value, R_Date) & "#" & S1 & S2 & " GROUP BY ACC_D_E.E_Money, ACC_D_E.E_RMoney, ACC_D_E.E_SolM, ACC_D_E.NumCode, ACC_D_E.E_Code, ACC_D_E.Name, ACC_A.CodeR, ACC_Y.SolM, ACC_A.Money, ACC_A.RMoney Having Count(ACC_D_E.Number) <= " & Val(Text1.Text), AccessConnection)
            Else
                AccessCmd = New OleDbCommand("Select ACC_D_E.NumCode AS SNumCode, ACC_D_E.E_Code AS SCode, ACC_D_E.Name AS SName, ACC_A.CodeR AS SCodeR, Sum(ACC_D_E.E_Maden * ACC_D_E.E_SolM / " & Val(LSolM.Text) & ") AS SMaden, Sum(ACC_D_E.E_Daen * ACC_D_E.E_SolM / " & Val(LSolM.Text) & ") AS SDaen, ACC_A.Money AS SMoney, ACC_A.RMoney AS SRMoney, Count(ACC_D_E.Number) AS Cnumber FROM ACC_A INNER JOIN ACC_D_E ON ACC_A.Code = ACC_D_E.E_Code WHERE E_Date >= #" & Format(FDate.Value, R_Date) & "# And E_Date <= #" & Format(TDate.Value, R_Date) & "#" & S1 & S2 & " GROUP BY ACC_D_E.NumCode, ACC_D_E.E_Code, ACC_D_E.Name, ACC_A.CodeR, ACC_A.Money, ACC_A.RMoney Having Count(ACC_D_E.Number) <= " & Val(Text1.Text), AccessConnection)
            End If
            AccessDR = AccessCmd.ExecuteReader
            DT1.Load(AccessDR)
            AccessDR.Close()
        End If
        ' Adds the entry-side totals. DT1 must be cleared before the counter-account pass loads
        ' into it.
        Add_to_Mezan()
        DT1.Clear()
        If Code1.Text <> "" And Code2.Text = "" Then
            S1 = " And CodeD >= '" & Replace(Code1.Text, "'", "''") & "'"
        ElseIf Code1.Text = "" And Code2.Text <> "" Then
            S1 = " And CodeD <= '" & Replace(Code2.Text, "'", "''") & "'"
        ElseIf Code1.Text <> "" And Code2.Text <> "" Then
            S1 = " And CodeD >= '" & Replace(Code1.Text, "'", "''") & "' And CodeD <= '" & Replace(Code2.Text, "'", "''") & "'"
        Else
            S1 = ""
        End If
        If DatabaseType Then
            If SMoney.Text = "مختلفة" Then
                ' Counter-account pass on CodeD, with the Maden and Daen aliases swapped, so an
                ' entry's debit is added as credit to the counter account and its credit as debit.
                GSQLCmd = New SqlCommand("Select ACC_D_E.E_Money AS S_Money, ACC_D_E.E_RMoney AS SR_Money, ACC_D_E.E_SolM AS S_SolM, ACC_D_E.NumCodeD AS SNumCode, ACC_D_E.CodeD AS SCode, ACC_D_E.NameD AS SName, ACC_A.CodeR AS SCodeR, Sum(ACC_D_E.E_Maden) AS SDaen, Sum(ACC_D_E.E_Daen) AS SMaden, ACC_A.Money AS SMoney, ACC_A.RMoney AS SRMoney, ACC_Y.SolM AS SSolM, Count(ACC_D_E.Number) AS Cnumber FROM ACC_Y INNER JOIN (ACC_A INNER JOIN ACC_D_E ON ACC_A.Code = ACC_D_E.CodeD) ON ACC_Y.Money = ACC_A.Money WHERE E_Date >= '" & Format(FDate.Value, R_Date) & "' And E_Date <= '" & Format(TDate.Value, R_Date) & "'" & S1 & S2 & " GROUP BY ACC_D_E.E_Money, ACC_D_E.E_RMoney, ACC_D_E.E_SolM, ACC_D_E.NumCodeD, ACC_D_E.CodeD, ACC_D_E.NameD, ACC_A.CodeR, ACC_Y.SolM, ACC_A.Money, ACC_A.RMoney Having Count(ACC_D_E.Number) <= " & Val(Text1.Text), GSQLConnection)
            Else
                GSQLCmd = New SqlCommand("Select ACC_D_E.NumCodeD AS SNumCode, ACC_D_E.CodeD AS SCode, ACC_D_E.NameD AS SName, ACC_A.CodeR AS SCodeR, Sum(ACC_D_E.E_Maden * ACC_D_E.E_SolM / " & Val(LSolM.Text) & ") AS SDaen, Sum(ACC_D_E.E_Daen * ACC_D_E.E_SolM / " & Val(LSolM.Text) & ") AS SMaden, ACC_A.Money AS SMoney, ACC_A.RMoney AS SRMoney, Count(ACC_D_E.Number) AS Cnumber FROM ACC_A INNER JOIN ACC_D_E ON ACC_A.Code = ACC_D_E.CodeD WHERE E_Date >= '" & Format(FDate.Value, R_Date) & "' And E_Date <= '" & Format(TDate.Value, R_Date) & "'" & S1 & S2 & " GROUP BY ACC_D_E.NumCodeD, ACC_D_E.CodeD, ACC_D_E.NameD, ACC_A.CodeR, ACC_A.Money, ACC_A.RMoney Having Count(ACC_D_E.Number) <= " & Val(Text1.Text), GSQLConnection)
            End If
            GDR = GSQLCmd.ExecuteReader
            DT1.Load(GDR)
            GDR.Close()
        Else
            If SMoney.Text = "مختلفة" Then
                AccessCmd = New OleDbCommand("Select ACC_D_E.E_Money AS S_Money, ACC_D_E.E_RMoney AS SR_Money, ACC_D_E.E_SolM AS S_SolM, ACC_D_E.NumCodeD AS SNumCode, ACC_D_E.CodeD AS SCode, ACC_D_E.NameD AS SName, ACC_A.CodeR AS SCodeR, Sum(ACC_D_E.E_Maden) AS SDaen, Sum(ACC_D_E.E_Daen) AS SMaden, ACC_A.Money AS SMoney, ACC_A.RMoney AS SRMoney, ACC_Y.SolM AS SSolM, Count(ACC_D_E.Number) AS Cnumber FROM ACC_Y INNER JOIN (ACC_A INNER JOIN ACC_D_E ON ACC_A.Code = ACC_D_E.CodeD) ON ACC_Y.Money = ACC_A.Money WHERE E_Date >= #" & Format(FDate.Value, R_Date) & "# And E_Date <= #" & Format(TDate.Value, R_Date) & "#" & S1 & S2 & " GROUP BY ACC_D_E.E_Money, ACC_D_E.E_RMoney, ACC_D_E.E_SolM, ACC_D_E.NumCodeD, ACC_D_E.CodeD, ACC_D_E.NameD, ACC_A.CodeR, ACC_Y.SolM, ACC_A.Money, ACC_A.RMoney Having Count(ACC_D_E.Number) <= " & Val(Text1.Text), AccessConnection)
            Else
                AccessCmd = New OleDbCommand("Select ACC_D_E.NumCodeD AS SNumCode, ACC_D_E.CodeD AS SCode, ACC_D_E.NameD AS SName, ACC_A.CodeR AS SCodeR, Sum(ACC_D_E.E_Maden * ACC_D_E.E_SolM / " & Val(LSolM.Text) & ") AS SDaen, Sum(ACC_D_E.E_Daen * ACC_D_E.E_SolM / " & Val(LSolM.Text) & ") AS SMaden, ACC_A.Money AS SMoney, ACC_A.RMoney AS SRMoney, Count(ACC_D_E.Number) AS Cnumber FROM ACC_A INNER JOIN ACC_D_E ON ACC_A.Code = ACC_D_E.CodeD WHERE E_Date >= #" & Format(FDate.Value, R_Date) & "# And E_Date <= #" & Format(TDate.Value, R_Date) & "#" & S1 & S2 & " GROUP BY ACC_D_E.NumCodeD, ACC_D_E.CodeD, ACC_D_E.NameD, ACC_A.CodeR, ACC_A.Money, ACC_A.RMoney Having Count(ACC_D_E.Number) <= " & Val(Text1.Text), AccessConnection)
            End If
            AccessDR = AccessCmd.ExecuteReader
            DT1.Load(AccessDR)
            AccessDR.Close()
        End If
        ' Adds the counter-side totals to the same temp rows, so an account that appears on both
        ' sides accumulates both.
        Add_to_Mezan()
        DT1.Clear()
        ' Unless Check1 is ticked, rows left with zero debit and credit are removed, including
        ' seeded accounts that had no activity.
        If Check1.Checked = False Then
            dbTemp.Execute("Delete From [" & TTi & "] Where [Maden] = 0 And [Daen] = 0")
        End If
        TDataRc.Close()
        Me.Cursor = Cursors.Default
        dbTemp.Close()
        MyBase.Text = "الحسابات الجامدة ..."
        Exit Sub
' Reached only through On Error. The cleanup ignores further errors, since the recordset or
' connection may already be closed.
MezanErr:
        MezanFailed = True
        MsgBox(Err.Description, MsgBoxStyle.Critical)
        Resume MezanClean
MezanClean:
        On Error Resume Next
        DT1.Clear()
        TDataRc.Close()
        dbTemp.Close()
        Me.Cursor = Cursors.Default
        MyBase.Text = "الحسابات الجامدة ..."
    End Sub

    Private Sub Add_List1()
        On Error Resume Next
        List1.Items.Clear()
        List2.Items.Clear()
        ' Each permission adds checked types to both lists. Without the permission, the types go
        ' only into List2 and are unchecked, which excludes them from the queries.
        If Users_CheckL(21) Then
            List1.Items.Add("سند قيد", True)
            List1.Items.Add("سند نقدي", True)
            List2.Items.Add("سند قيد", True)
            List2.Items.Add("سند نقدي", True)
        Else
            List2.Items.Add("سند قيد", False)
            List2.Items.Add("سند نقدي", False)
        End If
        If Users_CheckL(31) Then
            List1.Items.Add("إيصال قبض", True)
            List1.Items.Add("إيصال دفع", True)
            List2.Items.Add("إيصال قبض", True)
            List2.Items.Add("إيصال دفع", True)
        Else
            List2.Items.Add("إيصال قبض", False)
            List2.Items.Add("إيصال دفع", False)
        End If
        If Users_CheckL(41) Then
            List1.Items.Add("بيان تعبئة", True)
            List2.Items.Add("بيان تعبئة", True)
        Else
            List2.Items.Add("بيان تعبئة", False)
        End If
        List1.SelectedIndex = 0
        List2.SelectedIndex = 0
    End Sub

    ''' <summary>
    ''' SMoney is filled by Read_Money along with the two hidden lists, then a mixed-currency entry
    ''' is appended to all three at the same index.
    ''' </summary>
    Private Sub FrmAA51_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Get_Dates(FDate.Value, TDate.Value, "ACC_E")
        Add_List1()

        Read_Money(SMoney, LRMoney, LSolM)
        SMoney.Items.Add("مختلفة")
        LRMoney.Items.Add("")
        ' Gives the mixed entry a rate of 1 and an empty secondary currency, which keeps the three
        ' lists aligned for SMoney_SelectedIndexChanged.
        LSolM.Items.Add("1")
        SMoney.Text = Users_Money
    End Sub

    Private Sub CmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOk.Click
        Dim F As New FrmAN51()
        ' Some Code For Mezan
        CmdOk.Enabled = False
        ' The button stays disabled during the build so a second click cannot start another run on
        ' the same shared fields.
        Mezan()
        CmdOk.Enabled = True
        If MezanFailed Then Exit Sub
        ' Sura The Current Money 
        tCodeR = SMoney.Text
        ' Sure The NotesDate for Moving
        F_Date = Me.FDate.Value
        ' The chosen currency and the date range are stored in shared variables before the report
        ' form opens.
        T_Date = Me.TDate.Value
        ' Show The Mezan
        If Users_Check(10) Then
            ' Users_Check(10) decides whether the report opens modeless or modal.
            F.Show(Me)
        Else
            F.ShowDialog(Me)
        End If
    End Sub

    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Close()
    End Sub

    Private Sub Code1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Code1.KeyDown
        On Error Resume Next
        ' F4 opens the FrmAL1 picker only when Users_CheckL(1) allows it. tCode passes the current
        ' text to the picker, and column 1 of the selected grid row becomes the code.
        If e.KeyCode = Keys.F4 And Users_CheckL(1) Then
            Dim F As New FrmAL1
            tCode = Me.Code1.Text
            Dim Res As DialogResult = F.ShowDialog(Me)
            If Res = DialogResult.OK Or Res = DialogResult.Yes Then
                Me.Code1.Text = F.DG.Item(1, F.DG.CurrentRow.Index).Value
            End If
            F.Dispose()
        End If
    End Sub

    Private Sub Code2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Code2.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.F4 And Users_CheckL(1) Then
            Dim F As New FrmAL1
            tCode = Me.Code2.Text
            Dim Res As DialogResult = F.ShowDialog(Me)
            If Res = DialogResult.OK Or Res = DialogResult.Yes Then
                Me.Code2.Text = F.DG.Item(1, F.DG.CurrentRow.Index).Value
            End If
            F.Dispose()
        End If
    End Sub

    Private Sub SMoney_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SMoney.SelectedIndexChanged
        ' Copies the selected index to the hidden lists so LSolM.Text and RMoney reflect the
        ' chosen currency. Choosing the mixed entry gives rate "1" and a blank RMoney.
        LRMoney.SelectedIndex = SMoney.SelectedIndex
        LSolM.SelectedIndex = SMoney.SelectedIndex
        RMoney.Text = LRMoney.Text
    End Sub
End Class
