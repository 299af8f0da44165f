Imports System.Data.SqlClient
Imports System.Data.OleDb

''' <summary>
''' Criteria of the final accounts (MenuA4). Builds a scratch table TTi in Temp\Temp.mdb
''' (Create_Tables layout 3) of the accounts whose closing account ACC_A.NameKh is the chosen one,
''' as FrmAA3 does for the trial balance, then opens FrmAN4 on it with tName = closing account,
''' CardG_Money/CardG_RMoney/CardG_SolM = currency and F_Date/T_Date = period. The balance sheet
''' also gets a row Number 0, the period's net profit or loss, which FrmAN4's roll-over (P03)
''' carries to the profit and loss account Users_Code2.
''' </summary>
Public Class FrmAA4
    Dim S1 As String, S2 As String
    Dim CN As Integer
    Dim KhName As String
    Dim DT1 As New DataTable
    Dim LRMoney As New ListBox, LSolM As New ListBox
    Dim TDataRc As New ADODB.Recordset

    ''' <summary>
    ''' Adds the amounts of row R to the record open in TDataRc and recomputes its one-sided net
    ''' balance (RMaden or RDaen). In mixed mode an entry in another currency is converted by entry
    ''' rate / Divisor, the rate of the record's own currency.
    ''' </summary>
    Private Sub Add_Amounts(ByVal R As DataRow, ByVal Divisor As Double)
        If SMoney.Text = "مختلفة" AndAlso TDataRc.Fields("Money").Value <> R.Item("S_Money").ToString Then
            TDataRc.Fields("Maden").Value = Math.Round(TDataRc.Fields("Maden").Value + Val(R.Item("SMaden").ToString) * Val(R.Item("S_SolM").ToString) / Divisor, Users_Digits)
            TDataRc.Fields("Daen").Value = Math.Round(TDataRc.Fields("Daen").Value + Val(R.Item("SDaen").ToString) * Val(R.Item("S_SolM").ToString) / Divisor, Users_Digits)
        Else
            TDataRc.Fields("Maden").Value = Math.Round(TDataRc.Fields("Maden").Value + Val(R.Item("SMaden").ToString), Users_Digits)
            TDataRc.Fields("Daen").Value = Math.Round(TDataRc.Fields("Daen").Value + Val(R.Item("SDaen").ToString), Users_Digits)
        End If
        TDataRc.Fields("RMaden").Value = 0
        TDataRc.Fields("RDaen").Value = 0
        If TDataRc.Fields("Maden").Value > TDataRc.Fields("Daen").Value Then
            TDataRc.Fields("RMaden").Value = Math.Round(TDataRc.Fields("Maden").Value - TDataRc.Fields("Daen").Value, Users_Digits)
        ElseIf TDataRc.Fields("Maden").Value < TDataRc.Fields("Daen").Value Then
            TDataRc.Fields("RDaen").Value = Math.Round(TDataRc.Fields("Daen").Value - TDataRc.Fields("Maden").Value, Users_Digits)
        End If
        TDataRc.Update()
    End Sub
    ''' <summary>
    ''' New records take the account's own currency in mixed mode, else the chosen one.
    ''' </summary>
    Private Sub Set_Money(ByVal R As DataRow)
        If SMoney.Text = "مختلفة" Then
            TDataRc.Fields("Money").Value = R.Item("SMoney").ToString
            TDataRc.Fields("RMoney").Value = R.Item("SRMoney").ToString
            TDataRc.Fields("SolM").Value = Val(R.Item("SSolM").ToString)
        Else
            TDataRc.Fields("Money").Value = SMoney.Text
            TDataRc.Fields("RMoney").Value = RMoney.Text
            TDataRc.Fields("SolM").Value = Val(LSolM.Text)
        End If
    End Sub
    ''' <summary>
    ''' Adds each grouped row of DT1 to its account's record (made on first sight) and, with Check2,
    ''' to every main account up the CodeR chain that Mezan seeded.
    ''' </summary>
    Private Sub Add_to_Mezan()
        On Error Resume Next
        For Each R As DataRow In DT1.Rows
            If Open_Rec(dbTemp, TDataRc, "Select * From [" & TTi & "] Where [Code] = '" & Replace(R.Item("SCode").ToString, "'", "''") & "'") = 0 Then
                TDataRc.AddNew()
                TDataRc.Fields("NoName").Value = False
                TDataRc.Fields("Number").Value = R.Item("SNumCode").ToString
                TDataRc.Fields("Code").Value = R.Item("SCode").ToString
                TDataRc.Fields("Name").Value = R.Item("SName").ToString
                TDataRc.Fields("CodeR").Value = R.Item("SCodeR").ToString
                TDataRc.Fields("NameKh").Value = KhName
                TDataRc.Fields("Maden").Value = 0
                TDataRc.Fields("Daen").Value = 0
                Set_Money(R)
            End If
            Add_Amounts(R, Val(R.Item("SSolM").ToString))
            If Check2.Checked Then
                tCode = R.Item("SCodeR").ToString
                Do While tCode <> ""
                    If Open_Rec(dbTemp, TDataRc, "Select * From [" & TTi & "] Where [Code] = '" & Replace(tCode, "'", "''") & "'") > 0 Then
                        Add_Amounts(R, TDataRc.Fields("SolM").Value)
                        tCode = TDataRc.Fields("CodeR").Value.ToString
                    Else
                        tCode = ""
                    End If
                    CN = CN + 1
                    Me.Text = "الحسابات الختامية ..." & CN
                    Application.DoEvents()
                Loop
            End If
            CN = CN + 1
            Me.Text = "الحسابات الختامية ..." & CN
            Application.DoEvents()
        Next
    End Sub
    ''' <summary>
    ''' Gives Cmd one value for each @name in its text, in the order they appear (Jet binds by
    ''' position); SQL Server takes each name once.
    ''' </summary>
    Private Sub Add_Params(ByVal Cmd As System.Data.Common.DbCommand)
        Dim P As System.Data.Common.DbParameter
        For Each M As System.Text.RegularExpressions.Match In System.Text.RegularExpressions.Regex.Matches(Cmd.CommandText, "@\w+")
            If DatabaseType AndAlso Cmd.Parameters.Contains(M.Value) Then Continue For
            P = Cmd.CreateParameter()
            P.ParameterName = M.Value
            Select Case M.Value
                Case "@NoName" : P.Value = True
                Case "@Rate" : P.Value = Val(LSolM.Text)
                Case "@FDate" : P.Value = FDate.Value.Date
                Case "@TDate" : P.Value = TDate.Value.Date
                Case "@NameKh" : P.Value = KhName
            End Select
            Cmd.Parameters.Add(P)
        Next
    End Sub
    Private Sub Read_DT1(ByVal SQ As String)
        If DatabaseType Then
            GSQLCmd = New SqlCommand(SQ, GSQLConnection)
            Add_Params(GSQLCmd)
            GDR = GSQLCmd.ExecuteReader
            DT1.Load(GDR)
            GDR.Close()
        Else
            AccessCmd = New OleDbCommand(SQ, AccessConnection)
            Add_Params(AccessCmd)
            AccessDR = AccessCmd.ExecuteReader
            DT1.Load(AccessDR)
            AccessDR.Close()
        End If
    End Sub
    ''' <summary>
    ''' One pass over the posted lines, grouped by the account in column SCol of ACC_D_E: E_Code
    ''' (the line's account) or CodeD (the voucher's counter account, whose debit and credit are
    ''' swapped by naming the sums SDaen and SMaden). In single-currency mode the SQL converts every
    ''' amount into the chosen currency (amount * E_SolM / rate); in mixed mode it keeps the entry
    ''' currency and rate for Add_Amounts.
    ''' </summary>
    Private Sub Read_Pass(ByVal SCol As String, ByVal SMaden As String, ByVal SDaen As String)
        Dim SQ As String, SG As String = ""
        If SMoney.Text = "مختلفة" Then
            SQ = "Select ACC_D_E.E_Money AS S_Money, ACC_D_E.E_SolM AS S_SolM, Sum(ACC_D_E.E_Maden) AS " & SMaden & ", Sum(ACC_D_E.E_Daen) AS " & SDaen
            SG = "ACC_D_E.E_Money, ACC_D_E.E_SolM, "
        Else
            SQ = "Select Sum(ACC_D_E.E_Maden * ACC_D_E.E_SolM / @Rate) AS " & SMaden & ", Sum(ACC_D_E.E_Daen * ACC_D_E.E_SolM / @Rate) AS " & SDaen
        End If
        Read_DT1(SQ & ", ACC_A.Number AS SNumCode, ACC_A.Code AS SCode, ACC_A.Name AS SName, ACC_A.CodeR AS SCodeR, ACC_A.Money AS SMoney, ACC_A.RMoney AS SRMoney, ACC_Y.SolM AS SSolM" & _
            " FROM ACC_Y INNER JOIN (ACC_A INNER JOIN ACC_D_E ON ACC_A.Code = ACC_D_E." & SCol & ") ON ACC_Y.Money = ACC_A.Money" & _
            " WHERE ACC_D_E.E_Date >= @FDate And ACC_D_E.E_Date <= @TDate" & S1 & S2 & _
            " GROUP BY " & SG & "ACC_A.Number, ACC_A.Code, ACC_A.Name, ACC_A.CodeR, ACC_A.Money, ACC_A.RMoney, ACC_Y.SolM")
    End Sub
    ''' <summary>
    ''' Row Number 0 of the balance sheet: both passes over the profit and loss accounts, summed
    ''' (mixed mode converts into the user's currency), the difference on the debit side for a loss
    ''' and on the credit side for a profit.
    ''' </summary>
    Private Sub Add_Net()
        On Error Resume Next
        Dim SM As Double = 0, SD As Double = 0, K As Double = 1
        KhName = "الأرباح والخسائر"
        Read_Pass("E_Code", "SMaden", "SDaen")
        Read_Pass("CodeD", "SDaen", "SMaden")
        For Each R As DataRow In DT1.Rows
            If SMoney.Text = "مختلفة" Then K = Val(R.Item("S_SolM").ToString) / Users_SolM
            SM = SM + Val(R.Item("SMaden").ToString) * K
            SD = SD + Val(R.Item("SDaen").ToString) * K
        Next
        DT1.Clear()
        KhName = SNameKh.Text
        SM = Math.Round(SM - SD, Users_Digits)
        If SM = 0 Then Exit Sub
        TDataRc.AddNew()
        TDataRc.Fields("NoName").Value = False
        TDataRc.Fields("Number").Value = 0
        TDataRc.Fields("Code").Value = Users_Code2
        If SM < 0 Then TDataRc.Fields("Name").Value = "صافي الربح" Else TDataRc.Fields("Name").Value = "صافي الخسارة"
        TDataRc.Fields("CodeR").Value = ""
        TDataRc.Fields("NameKh").Value = KhName
        TDataRc.Fields("Maden").Value = Math.Max(SM, 0)
        TDataRc.Fields("Daen").Value = Math.Max(-SM, 0)
        TDataRc.Fields("RMaden").Value = Math.Max(SM, 0)
        TDataRc.Fields("RDaen").Value = Math.Max(-SM, 0)
        If SMoney.Text = "مختلفة" Then
            TDataRc.Fields("Money").Value = Users_Money
            TDataRc.Fields("RMoney").Value = Users_RmzMoney
            TDataRc.Fields("SolM").Value = Users_SolM
        Else
            TDataRc.Fields("Money").Value = SMoney.Text
            TDataRc.Fields("RMoney").Value = RMoney.Text
            TDataRc.Fields("SolM").Value = Val(LSolM.Text)
        End If
        TDataRc.Update()
    End Sub
    Private Sub Mezan()
        On Error Resume Next
        S1 = ""
        S2 = ""
        CN = 0
        Me.Cursor = Cursors.WaitCursor
        If dbTemp.State = 1 Then dbTemp.Close()
        dbTemp.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Temp\Temp.mdb", "", "", ADODB.ConnectOptionEnum.adConnectUnspecified)
        TTi = Get_TableName()
        Create_Tables(TTi, 3)
        Open_Rec(dbTemp, TDataRc, "Select * From [" & TTi & "]")
        ' Only the accounts closed into the chosen closing account (both passes join ACC_A).
        KhName = SNameKh.Text
        S1 = " And ACC_A.NameKh = @NameKh"
        ' With Check2 the main accounts come first with zero totals, so the roll-up has a record
        ' for every parent. NoName True keeps them out of FrmAN4's totals.
        If Check2.Checked Then
            Read_DT1("Select ACC_A.Number AS SNumber, ACC_A.Code AS SCode, ACC_A.Name AS SName, ACC_A.CodeR AS SCodeR, ACC_A.Money AS SMoney, ACC_A.RMoney AS SRMoney, ACC_Y.SolM AS SSolM FROM ACC_Y INNER JOIN ACC_A ON ACC_Y.Money = ACC_A.Money WHERE ACC_A.NoName = @NoName" & S1 & SSP(0))
            For Each R As DataRow In DT1.Rows
                TDataRc.AddNew()
                TDataRc.Fields("NoName").Value = True
                TDataRc.Fields("Number").Value = R.Item("SNumber").ToString
                TDataRc.Fields("Code").Value = R.Item("SCode").ToString
                TDataRc.Fields("Name").Value = R.Item("SName").ToString
                TDataRc.Fields("CodeR").Value = R.Item("SCodeR").ToString
                TDataRc.Fields("NameKh").Value = KhName
                TDataRc.Fields("Maden").Value = 0
                TDataRc.Fields("Daen").Value = 0
                TDataRc.Fields("RMaden").Value = 0
                TDataRc.Fields("RDaen").Value = 0
                Set_Money(R)
                TDataRc.Update()
                CN = CN + 1
                Me.Text = "الحسابات الختامية ..." & CN
                Application.DoEvents()
            Next
            DT1.Clear()
        End If
        ' Unposted vouchers only with Check3; a voucher type unchecked in either list is left out.
        If Not Check3.Checked Then S2 = S2 & " And ACC_D_E.SSend = 'مرحل'"
        For I As Integer = 0 To List1.Items.Count - 1
            If Not List1.GetItemChecked(I) Then S2 = S2 & " And ACC_D_E.NoInv <> '" & List1.Items(I) & "'"
        Next
        For I As Integer = 0 To List2.Items.Count - 1
            If Not List2.GetItemChecked(I) Then S2 = S2 & " And ACC_D_E.NoInv <> '" & List2.Items(I) & "'"
        Next
        Read_Pass("E_Code", "SMaden", "SDaen")
        Add_to_Mezan()
        DT1.Clear()
        Read_Pass("CodeD", "SDaen", "SMaden")
        Add_to_Mezan()
        DT1.Clear()
        If SNameKh.Text = "الميزانية" Then Add_Net()
        ' Without Check1 the accounts with no movement go, main accounts included.
        If Not Check1.Checked Then dbTemp.Execute("Delete From [" & TTi & "] Where [Maden] = 0 And [Daen] = 0")
        TDataRc.Close()
        Me.Cursor = Cursors.Default
        dbTemp.Close()
        Me.Text = "الحسابات الختامية ..."
    End Sub
    ''' <summary>
    ''' List1 shows the voucher types the user may read, all checked; the hidden List2 holds every
    ''' type, unchecked where the right is missing, so those types stay out.
    ''' </summary>
    Private Sub Add_List1()
        On Error Resume Next
        List1.Items.Clear()
        List2.Items.Clear()
        For Each T As String() In New String()() {New String() {"21", "سند قيد", "سند نقدي"}, New String() {"31", "إيصال قبض", "إيصال دفع"}, New String() {"41", "بيان تعبئة"}}
            For I As Integer = 1 To T.Length - 1
                If Users_CheckL(CInt(T(0))) Then List1.Items.Add(T(I), True)
                List2.Items.Add(T(I), Users_CheckL(CInt(T(0))))
            Next
        Next
        List1.SelectedIndex = 0
    End Sub
    Private Sub FrmAA4_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Get_Dates(FDate.Value, TDate.Value, "ACC_E")
        Add_List1()
        ' The extra "مختلفة" (mixed) entry keeps the three lists index-aligned.
        Read_Money(SMoney, LRMoney, LSolM)
        SMoney.Items.Add("مختلفة")
        LRMoney.Items.Add("")
        LSolM.Items.Add("1")
        SMoney.Text = Users_Money
        SNameKh.SelectedIndex = 0
    End Sub
    Private Sub CmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOk.Click
        Dim F As New FrmAN4
        CmdOk.Enabled = False
        Mezan()
        CmdOk.Enabled = True
        tName = SNameKh.Text
        CardG_Money = SMoney.Text
        CardG_RMoney = RMoney.Text
        CardG_SolM = Val(LSolM.Text)
        F_Date = FDate.Value
        T_Date = TDate.Value
        If Users_Check(10) Then F.Show(Me) Else F.ShowDialog(Me)
    End Sub
    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Me.Close()
    End Sub
    Private Sub SMoney_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SMoney.SelectedIndexChanged
        LRMoney.SelectedIndex = SMoney.SelectedIndex
        LSolM.SelectedIndex = SMoney.SelectedIndex
        RMoney.Text = LRMoney.Text
    End Sub
End Class
