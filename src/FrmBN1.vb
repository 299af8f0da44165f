''' <summary>
''' بيان التعبئة (packing data card, slot 7 of Is_Save/New_Edit): one Ship_E row with its parcel
''' lines in Ship_F, and its charges posted as a voucher in ACC_D/ACC_E (Code 3, NoInv "بيان
''' تعبئة", NumInv = Ship_E.Number, linked back by Ship_E.Num_G). FrmBA1, FrmBN3, FrmIA3, FrmAN2,
''' FrmQA5 and FrmQN1 open it with T_NumRec = Ship_E.Number (0 = new), tCity, tNumErs, Is_Eng and
''' New_Edit(7) set; it sets Is_Save(7) when it saves.
''' Parcel lines: FrmTrd..ToTrd are numbered on from FromTard; a line ticked "مع السابق" is another
''' item in the same parcels as the line above (same range, First 0, KgAll 0), the first line of a
''' range carries First 1 and KgAll = the weight of one parcel; SKgOne = KgOne * NumTrd, SNum =
''' Num * NumTrd, SolAll by weight when PType is "" or "كغ", else by count (as FrmBA6 and FrmBA1's
''' renumbering read them).
''' </summary>
Public Class FrmBN1
    ''' <summary>
    ''' Holds the result of the checks and the duplicate-number test in S_Save. CmdNew and CmdExit
    ''' read it after calling S_Save to decide whether to go on.
    ''' </summary>
    Dim Ok As Boolean
    ''' <summary>
    ''' Set while Fill_Card loads the card and while Sum_Lines or the grid handler write values. The
    ''' TextChanged, CheckedChanged and lookup handlers return at once while it is set, so loaded
    ''' values are not overwritten.
    ''' </summary>
    Dim Busy As Boolean
    Dim DS As New DataSet
    ''' <summary>
    ''' A hidden list kept at the same index as NumErs. Its text is the Ship_A Number of the chosen
    ''' consignment, read into NumInv.
    ''' </summary>
    Dim LNumInv As New ComboBox
    ''' <summary>
    ''' A hidden list kept at the same index as NumErs. The chosen item is copied into Text10.
    ''' </summary>
    Dim Text10_List As New ListBox
    ''' <summary>
    ''' Hidden lists kept at the same index as Money1 and Money2, holding the symbol and rate of
    ''' each currency.
    ''' </summary>
    Dim LRMoney1 As New ListBox, LSolM1 As New ListBox
    Dim LRMoney2 As New ListBox, LSolM2 As New ListBox
    ''' <summary>
    ''' NumRec is Ship_E.Number (0 for a new card), NumInv is the consignment's Ship_A Number, NumB
    ''' is the serial shown in the title, and Num_G is the ACC_D voucher (0 when there is none).
    ''' </summary>
    Dim NumRec As Integer, NumInv As Integer, NumB As Integer, Num_G As Integer
    ''' <summary>
    ''' Holds the ACC_A Number for SCode1 to SCode3 at index 1 to 3; index 0 is unused. A value of 0
    ''' means no matching posting account, and S_Save rejects a charge that needs that account.
    ''' </summary>
    Dim NumCode(3) As Long
    ''' <summary>
    ''' The destination's first stage, given as Stock to grid lines when they are first used.
    ''' </summary>
    Dim Stage1 As String = ""
    ' Ship_E columns the card does not show; written back as read, so none stays NULL.
    Dim KgO, Sum05, Sum06, Sum10 As Double, Text01, Text05 As String
    ''' <summary>
    ''' The Ship_E fields, in the same order as the boxes that Party returns, six for each party.
    ''' Fill_Card and SS_Save pair field and box by index, so both lists must change together.
    ''' </summary>
    Const PartyF As String = "FCode,FNameA,FAddrA,FPhone,FNameE,FAddrE,TCode,TNameA,TAddrA,TPhone,TNameE,TAddrE,OCode,ONameA,OAddrA,OPhone,ONameE,OAddrE"

    Private Function Party() As TextBox()
        ' Index K * 6 is the code of party K (0 sender, 1 consignee, 2 third party) and K * 6 + 1
        ' is its Arabic name.
        Return {F_Code, FNameA, FAddrA, FPhone, FNameE, FAddrE, T_Code, TNameA, TAddrA, TPhone, TNameE, TAddrE, O_Code, ONameA, OAddrA, OPhone, ONameE, OAddrE}
    End Function

#Region "Data"
    ''' <summary>UPDATE STable SET each field of F (comma list) to V, Where [Number] = N.</summary>
    Private Sub Set_Row(ByVal STable As String, ByVal F As String, ByVal V As List(Of Object), ByVal N As Integer)
        ' F "A,B" becomes "[A] = @P0, [B] = @P1 Where [Number] = @P2". V must hold the values in
        ' F's order. N is appended to the caller's list itself.
        Dim S() As String = Split(F, ",")
        For I As Integer = 0 To S.Length - 1 : S(I) = "[" & S(I) & "] = @P" & I : Next
        V.Add(N)
        Data_Run("UPDATE [" & STable & "] SET " & Join(S, ", ") & " Where [Number] = @P" & S.Length, V.ToArray)
    End Sub

    Private Sub Add_Row(ByVal STable As String, ByVal F As String, ByVal V As List(Of Object))
        ' F "A,B" becomes "INSERT INTO [T] ([A], [B]) Values (@P0, @P1)". V must hold exactly one
        ' value per field, in order.
        Dim S() As String = Split(F, ","), P(S.Length - 1) As String
        For I As Integer = 0 To S.Length - 1 : P(I) = "@P" & I : Next
        Data_Run("INSERT INTO [" & STable & "] ([" & Join(S, "], [") & "]) Values (" & Join(P, ", ") & ")", V.ToArray)
    End Sub

    Private Function Cell(ByVal Rw As DataGridViewRow, ByVal C As String) As Double
        Return Val(Rw.Cells(C).Value & "")
    End Function

    Private Function Used(ByVal Rw As DataGridViewRow) As Boolean
        ' A line counts only if it has a description or a parcel count. Lines with only prices or
        ' weights are skipped in totals, numbering and saving.
        Return Not Rw.IsNewRow AndAlso (Rw.Cells("DescA").Value & "" <> "" Or Rw.Cells("DescE").Value & "" <> "" Or Cell(Rw, "NumTrd") <> 0)
    End Function
#End Region

#Region "Card"
    Private Sub Set_Grid()
        ' Users_Check(9) shows the dimension columns S1 to S3, Users_Check(19) the specification
        ' and size, and Users_Check(20) the pricing columns.
        DG.Columns("S1").Visible = Users_Check(9) : DG.Columns("S2").Visible = Users_Check(9) : DG.Columns("S3").Visible = Users_Check(9)
        DG.Columns("Quality").Visible = Users_Check(19) : DG.Columns("SSize").Visible = Users_Check(19)
        DG.Columns("SolOne").Visible = Users_Check(20) : DG.Columns("PType").Visible = Users_Check(20) : DG.Columns("SolAll").Visible = Users_Check(20)
        If Is_Eng Then
            ' English interface (FrmBA1's Check1): English headers, English texts first.
            DG.RightToLeft = Windows.Forms.RightToLeft.No
            ' Header texts are set by column index, so this array must follow DG's column order.
            Dim H() As String = {"Same Boxes", "From", "To", "Boxes", "الوصف", "Description", "الوحدة", "Unit", "Quantity", "Box Weight", "Length", "Width", "Height", "Specification", "Size", "Unit Price", "Pricing", "Total Price", "Weight", "Stage"}
            For I As Integer = 0 To H.Length - 1 : DG.Columns(I).HeaderText = H(I) : Next
            ' Moving the English columns to the display positions of the Arabic ones shifts the
            ' Arabic columns after them.
            DG.Columns("DescE").DisplayIndex = DG.Columns("DescA").DisplayIndex
            DG.Columns("TypeE").DisplayIndex = DG.Columns("TypeA").DisplayIndex
        End If
    End Sub

    ''' <summary>
    ''' Loads the Ship_E row NumRec and its Ship_F lines, or an empty card for tCity/tNumErs when
    ''' NumRec is 0 or not found.
    ''' </summary>
    Private Sub Fill_Card()
        On Error Resume Next
        ' Busy stays set until the whole card is loaded, so the party, account, currency and sum
        ' handlers do not react to each value as it is set.
        Busy = True
        Dim R As DataRow = Nothing, F() As String = Split(PartyF, ","), B() As TextBox = Party()
        Dim T As DataTable = Data_Fill(DS, "Ship_E", "SELECT * FROM [Ship_E] Where [Number] = @P0", NumRec)
        ' An id that is not found is treated as a new card from here on.
        If T.Rows.Count > 0 Then R = T.Rows(0) Else NumRec = 0
        For Each C As TextBox In B : C.Text = "" : Next
        SDate.Value = Now.Date : Note.Text = "" : Text04.Text = "" : Sum02.Text = 0 : Sum03.Text = 0 : SolKg.Text = 0
        Text02.Checked = False : Text03.Checked = False : Code2.Checked = True
        KgO = 0 : Sum05 = 0 : Sum06 = 0 : Sum10 = 0 : Text01 = "" : Text05 = "" : Num_G = 0
        If R Is Nothing Then
            ' NumInv is taken from the hidden list, which NumErs_TextChanged keeps in step with
            ' the consignment shown.
            City.Text = tCity : NumErs.Text = tNumErs : NumInv = Val(LNumInv.Text)
            Money1.Text = Users_Money1 : SolM1.Text = Users_SolM1 : RMoney1.Text = Users_RmzMoney1 : Sum01.Text = 0
            SCode1.Text = Users_Code1 : SCode2.Text = Users_Code4 : SCode3.Text = Users_Code3
            Dim Tard As String = ""
            ' Tard, filled by this call, becomes the first parcel number of the new statement.
            Read_NumRec_Ship_E(SNumRec.Text, Tard, NumB, NumInv)
            FromTard.Text = Tard
            Text = "بيان التعبئة / " & Users_UserName & " - جديد"
        Else
            City.Text = R("City").ToString : NumErs.Text = R("NumErs").ToString : NumInv = Val(R("NumInv").ToString)
            NumB = Val(R("NumB").ToString) : Num_G = Val(R("Num_G").ToString) : SNumRec.Text = R("NumRec").ToString
            SDate.Value = R("Date")
            ' Each party box gets the Ship_E field at the same index of PartyF.
            For I As Integer = 0 To F.Length - 1 : B(I).Text = R(F(I)).ToString : Next
            ' Code 1 or any other value keeps Code2, which was checked above. SS_Save turns the
            ' options back into these same numbers.
            Select Case Val(R("Code").ToString)
                Case 0 : Code1.Checked = True
                Case 2 : Code3.Checked = True
                Case 3 : Code4.Checked = True
            End Select
            Money1.Text = R("Money1").ToString : SolM1.Text = R("SolM1").ToString : RMoney1.Text = R("RMoney1").ToString
            Money2.Text = R("Money2").ToString : SolM2.Text = R("SolM2").ToString : RMoney2.Text = R("RMoney2").ToString
            FromTard.Text = R("FromTard").ToString
            ' A receipt notice (FrmBN3) has no parcels yet: they are numbered on after the last ones.
            If Val(FromTard.Text) = 0 Then
                Dim Tard As String = "", SN As String = "", NB As Integer
                Read_NumRec_Ship_E(SN, Tard, NB, NumInv)
                FromTard.Text = Tard
            End If
            SolKg.Text = Val(R("SolKg").ToString) : Sum01.Text = Val(R("Sum01").ToString) : Sum02.Text = Val(R("Sum02").ToString) : Sum03.Text = Val(R("Sum03").ToString)
            Text02.Checked = (R("Text02").ToString = "X") : Text03.Checked = (R("Text03").ToString = "X")
            Text04.Text = R("Text04").ToString : Note.Text = R("Note").ToString
            ' A receipt notice has no accounts yet: the settings' cash, consignments and transfers accounts.
            SCode1.Text = If(R("Code1").ToString = "", Users_Code1, R("Code1").ToString)
            ' Ship_E keeps the transfers account in Code2 and the shipping office (freight) in Code3 (FrmChange).
            SCode2.Text = If(R("Code3").ToString = "", Users_Code4, R("Code3").ToString)
            SCode3.Text = If(R("Code2").ToString = "", Users_Code3, R("Code2").ToString)
            KgO = Val(R("KgO").ToString) : Sum05 = Val(R("Sum05").ToString) : Sum06 = Val(R("Sum06").ToString)
            Sum10 = Val(R("Sum10").ToString) : Text01 = R("Text01").ToString : Text05 = R("Text05").ToString
            Text = "بيان التعبئة / " & R("UserName").ToString & " - " & NumB
        End If
        ' Lines: a line whose range starts where the line above starts is an item of the same parcels.
        DG.Rows.Clear()
        Dim L As DataTable = Data_Fill(DS, "Ship_F", "SELECT * FROM [Ship_F] Where [Number] = @P0 Order By [NumP]", NumRec)
        For I As Integer = 0 To L.Rows.Count - 1
            Dim Rw As DataGridViewRow = DG.Rows(DG.Rows.Add())
            For Each C As DataGridViewColumn In DG.Columns
                If L.Columns.Contains(C.Name) Then Rw.Cells(C.Index).Value = L.Rows(I)(C.Name).ToString
            Next
            ' The tick is set only for a line after the first, with First 0 and the same FrmTrd as
            ' the line above, which is the layout SS_Save writes.
            Rw.Cells("Same").Value = (I > 0 AndAlso Val(L.Rows(I)("First").ToString) = 0 AndAlso L.Rows(I)("FrmTrd").ToString = L.Rows(I - 1)("FrmTrd").ToString)
        Next
        DS.Clear()
        ' Account names and NumCode are read while Busy is still set, so SCode_TextChanged does
        ' not repeat the lookups.
        For I As Integer = 1 To 3 : Read_Account(I) : Next
        Busy = False
        ' Busy must be cleared first because Sum_Lines returns at once while it is set. A new card
        ' then gets its Money2 defaults, and both cards get Sum04 and Sum09 worked out from the
        ' loaded amounts.
        Sum_Lines()
        If R Is Nothing Then Code_CheckedChanged(Nothing, Nothing)
        Sum01_TextChanged(Nothing, Nothing)
        Majed()
    End Sub

    ''' <summary>
    ''' Numbers the parcel ranges on from FromTard and works out the line and card totals.
    ''' </summary>
    Private Sub Sum_Lines()
        If Busy Then Exit Sub
        Busy = True
        Dim Cur As Integer = Val(FromTard.Text), N As Integer = 0, K As Double = 0, KV As Double = 0, Prev As DataGridViewRow = Nothing
        Dim G As New List(Of String)
        ' A missing or zero FromTard starts the numbering at parcel 1.
        If Cur <= 0 Then Cur = 1
        For Each Rw As DataGridViewRow In DG.Rows
            If Not Used(Rw) Then Continue For
            ' An empty checkbox cell reads as False. A tick on the first used line is ignored
            ' because Prev is still Nothing.
            If CBool(If(Rw.Cells("Same").Value, False)) And Prev IsNot Nothing Then
                ' A ticked line takes the parcel count of the line above. Its own typed count is
                ' replaced, and it adds nothing to N or Cur.
                Rw.Cells("NumTrd").Value = Prev.Cells("NumTrd").Value
                Rw.Cells("FrmTrd").Value = Prev.Cells("FrmTrd").Value
                Rw.Cells("ToTrd").Value = Prev.Cells("ToTrd").Value
            Else
                Rw.Cells("FrmTrd").Value = Cur
                Rw.Cells("ToTrd").Value = Cur + Cell(Rw, "NumTrd") - 1
                Cur += Cell(Rw, "NumTrd") : N += Cell(Rw, "NumTrd")
            End If
            Dim NT As Double = Cell(Rw, "NumTrd")
            ' SKgOne is the weight of this item over all its parcels. Shared lines use the count
            ' copied from the line above.
            Rw.Cells("SKgOne").Value = Math.Round(Cell(Rw, "KgOne") * NT, Users_Digits)
            If Rw.Cells("PType").Value & "" = "" Or Rw.Cells("PType").Value & "" = "كغ" Then
                Rw.Cells("SolAll").Value = Math.Round(Cell(Rw, "KgOne") * NT * Cell(Rw, "SolOne"), Users_Digits)
            Else
                Rw.Cells("SolAll").Value = Math.Round(Cell(Rw, "Num") * NT * Cell(Rw, "SolOne"), Users_Digits)
            End If
            ' The weight of every line is added, shared lines included, because each item adds
            ' weight to the parcels it shares.
            K += Cell(Rw, "KgOne") * NT
            ' Dimensional weight is length * width * height / 6000 per parcel, times the parcels:
            ' 50 * 40 * 30 / 6000 = 10, and over 3 parcels gives 30.
            KV += Cell(Rw, "S1") * Cell(Rw, "S2") * Cell(Rw, "S3") / 6000 * NT
            ' Goods lists each Arabic description once, in grid order, joined with " - ".
            If Rw.Cells("DescA").Value & "" <> "" And Not G.Contains(Rw.Cells("DescA").Value & "") Then G.Add(Rw.Cells("DescA").Value & "")
            Prev = Rw
        Next
        NumTard.Text = N
        ' ToTard is the last parcel number given out, or 0 when no parcels are counted.
        ToTard.Text = If(N > 0, Cur - 1, 0)
        KgAll.Text = Math.Round(K, Users_Digits)
        KgS.Text = Math.Round(KV, Users_Digits)
        Goods.Text = Join(G.ToArray, " - ")
        Busy = False
        ' Freight follows the weight only when a price per kilo is given; else it is typed in.
        If Val(SolKg.Text) <> 0 Then SolKg_TextChanged(Nothing, Nothing)
    End Sub

    Private Sub Majed()
        ' Print also needs a saved statement, because the report reads Ship_E and Ship_F by
        ' NumRec.
        CmdSave.Enabled = New_Edit(7)
        CmdNew.Enabled = Users_CheckL(43)
        CmdPrint.Enabled = Users_CheckL(45) And NumRec <> 0
        CmdDel.Enabled = New_Edit(7)
        DG.ReadOnly = Not New_Edit(7)
    End Sub

    ''' <summary>Account code SCode1..3 (ACC_A, posting accounts only) to its name and Number.</summary>
    Private Sub Read_Account(ByVal I As Integer)
        Dim C() As TextBox = {Nothing, SCode1, SCode2, SCode3}, N() As TextBox = {Nothing, Name1, Name2, Name3}
        ' The index and name are cleared first, so an empty code or a code that is not found
        ' leaves NumCode 0 and an empty name.
        NumCode(I) = 0 : N(I).Text = ""
        If C(I).Text = "" Then Exit Sub
        ' Only rows with NoName False are matched.
        Dim T As DataTable = Data_Fill(DS, "ACC_A", "SELECT [Number], [Name] FROM [ACC_A] Where [Code] = @P0 And [NoName] = @P1", C(I).Text, False)
        If T.Rows.Count > 0 Then NumCode(I) = Val(T.Rows(0)("Number").ToString) : N(I).Text = T.Rows(0)("Name").ToString
    End Sub

    ''' <summary>
    ''' Fills a party (code, NameA, AddrA, phones, NameE, AddrE) from ACC_B by its code, or by its
    ''' exact Arabic name while no code is entered, as FrmBN3 does.
    ''' </summary>
    Private Sub Read_Party(ByVal K As Integer, ByVal ByCode As Boolean)
        If Busy Then Exit Sub
        ' Each party gets its own table name, ACC_B0 to ACC_B2, in DS.
        Dim B() As TextBox = Party(), P As Integer = K * 6, T As DataTable
        If ByCode Then
            If B(P).Text = "" Then Exit Sub
            T = Data_Fill(DS, "ACC_B" & K, "SELECT * FROM [ACC_B] Where [Code] = @P0 And [NoName] = @P1", B(P).Text, False)
        Else
            ' The name is used only while the code box is empty. Setting the code at the end
            ' raises this handler again by code, which reloads the same customer.
            If B(P + 1).Text = "" Or B(P).Text <> "" Then Exit Sub
            T = Data_Fill(DS, "ACC_B" & K, "SELECT * FROM [ACC_B] Where [NameA] = @P0 And [NoName] = @P1", B(P + 1).Text, False)
        End If
        If T.Rows.Count = 0 Then Exit Sub
        Dim R As DataRow = T.Rows(0), Ph As New List(Of String)
        For Each F As String In {"Phone1", "Phone2", "Phone3"}
            If R(F).ToString <> "" Then Ph.Add(R(F).ToString)
        Next
        Dim V() As String = {R("Code").ToString, R("NameA").ToString, R("AddrA").ToString, Join(Ph.ToArray, " - "), R("NameE").ToString, R("AddrE").ToString}
        ' The boxes after the code are overwritten. Up to three phones are joined with " - ".
        For I As Integer = 1 To 5 : B(P + I).Text = V(I) : Next
        If Not ByCode Then B(P).Text = V(0)
    End Sub

    ''' <summary>
    ''' The other language of a description typed in the grid from the trade items (Items2), and,
    ''' with Constants.Check11, its price and pricing unit for the destination (Items3).
    ''' </summary>
    Private Sub Read_Item(ByVal Rw As DataGridViewRow, ByVal Col As String)
        Dim S As String = Rw.Cells(Col).Value & "", Other As String = If(Col = "DescA", "DescE", "DescA")
        If S = "" Then Exit Sub
        Dim T As DataTable = Data_Fill(DS, "Items2", "SELECT * FROM [Items2] Where [" & If(Col = "DescA", "Item", "ItemE") & "] = @P0", S)
        If T.Rows.Count = 0 Then Exit Sub
        Dim Num As Integer = Val(T.Rows(0)("Number").ToString), Price As String = T.Rows(0)("Price").ToString
        ' The other language is filled only when its cell is empty, so a text the user typed is
        ' kept.
        If Rw.Cells(Other).Value & "" = "" Then Rw.Cells(Other).Value = T.Rows(0)(If(Col = "DescA", "ItemE", "Item")).ToString
        ' With Users_Check(11), an Items3 price for this item and destination sets SolOne and
        ' PType. Without one, the Items2 price goes to SolOne and PType is left as it is.
        If Users_Check(11) Then
            Dim P As DataTable = Data_Fill(DS, "Items3", "SELECT * FROM [Items3] Where [Number] = @P0 And [City] = @P1", Num, City.Text)
            If P.Rows.Count > 0 Then
                Rw.Cells("SolOne").Value = P.Rows(0)("Price").ToString : Rw.Cells("PType").Value = P.Rows(0)("Type").ToString
            Else
                Rw.Cells("SolOne").Value = Price
            End If
        End If
    End Sub

    ''' <summary>Ok is False when another row already has the statement number.</summary>
    Private Sub Is_Older()
        ' Rows with the card's own NumRec are excluded, so saving the statement again passes. A
        ' new card, with NumRec 0, is compared with every row.
        Ok = Data_Fill(DS, "Older", "SELECT [Number] FROM [Ship_E] Where [NumRec] = @P0 And [Number] <> @P1", SNumRec.Text, NumRec).Rows.Count = 0
    End Sub
#End Region

#Region "Save"
    ''' <summary>
    ''' Reverses and deletes the voucher lines posted before (as FrmBA1's delete does) and posts
    ''' the charges again: the debtor account (حـ / الذمة) against the freight account for Sum04 in
    ''' the user's currency, and against the transfers account for the transfer Sum03 in Money1.
    ''' The lines carry in CCode the customer who bears the charges (FrmBA4 keeps such a customer).
    ''' With nothing to post the voucher is removed and Num_G becomes 0.
    ''' </summary>
    Private Sub Post_Voucher()
        If Num_G > 0 Then
            For Each R As DataRow In Data_Fill(DS, "ACC_E", "SELECT * FROM [ACC_E] Where [Number] = @P0 Order By [Num]", Num_G).Rows
                If Val(R("Maden").ToString) <> 0 Then
                    ' Make_HR is called for each old line with its Maden or Daen negated, the
                    ' counterpart of the calls made when lines are posted at the end of this
                    ' method.
                    Make_HR(-Val(R("Maden").ToString), Val(R("SolM").ToString), R("Money").ToString, True, R("Code").ToString)
                Else
                    Make_HR(-Val(R("Daen").ToString), Val(R("SolM").ToString), R("Money").ToString, False, R("Code").ToString)
                End If
            Next
            Data_Run("DELETE FROM [ACC_E] Where [Number] = @P0", Num_G)
        End If
        Dim SNote As String = "بيان تعبئة رقم " & SNumRec.Text & " - " & NumErs.Text & " / " & City.Text
        Dim Acc() As TextBox = {Nothing, SCode1, SCode2, SCode3}, Nm() As TextBox = {Nothing, Name1, Name2, Name3}
        Dim L As New List(Of Object())
        ' CCode follows the paying party: the sender for Code1, the consignee for Code2, the third
        ' party for Code3, and empty for Code4.
        Dim CC As String = If(Code1.Checked, F_Code.Text, If(Code2.Checked, T_Code.Text, If(Code3.Checked, O_Code.Text, "")))
        If Val(Sum04.Text) <> 0 Then
            L.Add({1, Val(Sum04.Text), 0, Users_Money, Users_RmzMoney, Users_SolM, "أجور شحن " & SNote})
            L.Add({2, 0, Val(Sum04.Text), Users_Money, Users_RmzMoney, Users_SolM, "أجور شحن " & SNote})
        End If
        If Val(Sum03.Text) <> 0 Then
            L.Add({1, Val(Sum03.Text), 0, Money1.Text, RMoney1.Text, Val(SolM1.Text), "حوالة " & SNote})
            L.Add({3, 0, Val(Sum03.Text), Money1.Text, RMoney1.Text, Val(SolM1.Text), "حوالة " & SNote})
        End If
        ' With no charges, the header goes too and Ship_E is saved with Num_G 0.
        If L.Count = 0 Then
            If Num_G > 0 Then Data_Run("DELETE FROM [ACC_D] Where [Number] = @P0", Num_G)
            Num_G = 0
            Exit Sub
        End If
        If Num_G = 0 Then
            Dim NB As Integer, SN As String = ""
            ' NB, filled by this call, becomes the NumB of the new voucher, whose Number comes
            ' from Add_Rec_Empty.
            Read_NumB_ACC_D("بيان تعبئة", NB, SN)
            Num_G = Add_Rec_Empty(12, "ACC_D")
            Data_Run("UPDATE [ACC_D] SET [NumB] = @P0 Where [Number] = @P1", NB, Num_G)
        End If
        ' The transfer is converted to the user's currency: Sum04 100 and Sum03 50 at SolM1 2 with
        ' Users_SolM 1 give 200. Maden and Daen both take this total.
        Dim Tot As Double = Math.Round(Val(Sum04.Text) + Val(Sum03.Text) * Val(SolM1.Text) / Users_SolM, Users_Digits)
        ' ACC_D's NumInv holds NumRec, the Ship_E Number, which is how the voucher points back to
        ' this statement.
        Set_Row("ACC_D", "Date,NumRec,NumInv,Code,NoInv,Maden,Daen,Betwen,Money,RMoney,SolM,NumCodeD,CodeD,NameD,Note,Send,SSend,UserName,LastDate", _
            New List(Of Object)({SDate.Value.Date, SNumRec.Text, NumRec, 3, "بيان تعبئة", Tot, Tot, 0, Users_Money, Users_RmzMoney, Users_SolM, 0, "", "", SNote, True, "مرحل", Users_UserName, Now.Date}), Num_G)
        For I As Integer = 0 To L.Count - 1
            ' A is the account slot, 1 to 3, used to pick NumCode, the code box and the name box.
            Dim A As Integer = L(I)(0)
            Add_Row("ACC_E", "Number,Num,Money,RMoney,SolM,NumCode,Code,Name,Maden,Daen,Note,Abeer,Date,CCode", _
                New List(Of Object)({Num_G, I + 1, L(I)(3), L(I)(4), L(I)(5), NumCode(A), Acc(A).Text, Nm(A).Text, L(I)(1), L(I)(2), L(I)(6), False, SDate.Value.Date, CC}))
            If L(I)(1) <> 0 Then
                Make_HR(L(I)(1), L(I)(5), L(I)(3), True, Acc(A).Text)
            Else
                Make_HR(L(I)(2), L(I)(5), L(I)(3), False, Acc(A).Text)
            End If
        Next
    End Sub

    ''' <summary>
    ''' A new Ship_E row is created first, so NumRec exists for the voucher and the lines. The
    ''' voucher is posted before Ship_E is written, so the Num_G it sets is saved.
    ''' </summary>
    Private Sub SS_Save()
        On Error Resume Next
        Cursor = Cursors.WaitCursor
        Open_Net()
        If NumRec = 0 Then
            Dim SN As String = "", Tard As String = ""
            ' SN is local, so the statement number the user typed is kept. Only NumB changes here.
            Read_NumRec_Ship_E(SN, Tard, NumB, NumInv)
            NumRec = Add_Rec_Empty(5, "Ship_E")
        End If
        Post_Voucher()
        Dim Locked As String = ""
        ' Locked is copied from the consignment's Ship_A row. It stays empty when that row is not
        ' found.
        Dim A As DataTable = Data_Fill(DS, "Ship_A", "SELECT [Locked] FROM [Ship_A] Where [Number] = @P0", NumInv)
        If A.Rows.Count > 0 Then Locked = A.Rows(0)("Locked").ToString
        ' The inverse of Fill_Card's choice of option: Code1 is 0, Code3 is 2, Code4 is 3 and
        ' Code2 is 1.
        Dim BCode As Integer = If(Code1.Checked, 0, If(Code3.Checked, 2, If(Code4.Checked, 3, 1)))
        ' A rate of 0 counts as 1, so the division does not fail.
        Dim S2 As Double = If(Val(SolM2.Text) = 0, 1, Val(SolM2.Text))
        Dim Sum07 As Double = Math.Round(Val(Sum01.Text) / S2, Users_Digits), Sum08 As Double = Math.Round(Val(Sum02.Text) / S2, Users_Digits)
        ' V is filled in exactly the order of the field list passed to Set_Row below. Any field
        ' added there needs its value at the same place here.
        Dim V As New List(Of Object)({NumB, SNumRec.Text, NumInv, Num_G, BCode, SDate.Value.Date, City.Text, NumErs.Text})
        For Each C As TextBox In Party() : V.Add(C.Text) : Next
        V.AddRange({Money1.Text, RMoney1.Text, Val(SolM1.Text), Money2.Text, RMoney2.Text, Val(SolM2.Text), Val(NumTard.Text), Val(FromTard.Text), Val(ToTard.Text), _
            Val(KgAll.Text), Val(KgS.Text), KgO, Val(SolKg.Text), Val(Sum01.Text), Val(Sum02.Text), Val(Sum03.Text), Val(Sum04.Text), Sum05, Sum06, Sum07, Sum08, Val(Sum09.Text), Sum10, _
            Text01, Change_To_Char(Text02.Checked), Change_To_Char(Text03.Checked), Text04.Text, Text05, Goods.Text, _
            NumCode(1), SCode1.Text, Name1.Text, NumCode(2), SCode2.Text, Name2.Text, NumCode(3), SCode3.Text, Name3.Text, Note.Text, Locked, Users_UserName, Now.Date})
        ' The field list sends SCode2 and NumCode(2) to Code3 and NumCode3, and SCode3 to Code2
        ' and NumCode2, matching how Fill_Card reads them.
        Set_Row("Ship_E", "NumB,NumRec,NumInv,Num_G,Code,Date,City,NumErs," & PartyF & ",Money1,RMoney1,SolM1,Money2,RMoney2,SolM2,NumTard,FromTard,ToTard," & _
            "KgAll,KgS,KgO,SolKg,Sum01,Sum02,Sum03,Sum04,Sum05,Sum06,Sum07,Sum08,Sum09,Sum10,Text01,Text02,Text03,Text04,Text05,Goods," & _
            "NumCode1,Code1,Name1,NumCode3,Code3,Name3,NumCode2,Code2,Name2,Note,Locked,UserName,LastDate", V, NumRec)
        ' Lines are written again; Num_G (delivery receipt) of each line is kept.
        Data_Run("DELETE FROM [Ship_F] Where [Number] = @P0", NumRec)
        Dim J As Integer = 0, Rows As New List(Of DataGridViewRow)
        For Each Rw As DataGridViewRow In DG.Rows
            If Used(Rw) Then Rows.Add(Rw)
        Next
        ' A line starts a range when it is the first one or its FrmTrd differs from the line
        ' above. KgOnes adds KgOne over that run, so items of 2 and 3 kilos in the same parcels
        ' give the first line KgAll 5 and First 1. The later lines get 0 for both.
        For I As Integer = 0 To Rows.Count - 1
            Dim Rw As DataGridViewRow = Rows(I), KgOnes As Double = 0
            Dim IsFirst As Boolean = (I = 0 OrElse Rows(I).Cells("FrmTrd").Value & "" <> Rows(I - 1).Cells("FrmTrd").Value & "")
            If IsFirst Then
                ' J is reused as the scan index of the run and ends at the first line of the next
                ' range.
                For J = I To Rows.Count - 1
                    If J > I AndAlso Rows(J).Cells("FrmTrd").Value & "" <> Rw.Cells("FrmTrd").Value & "" Then Exit For
                    KgOnes += Cell(Rows(J), "KgOne")
                Next
            End If
            Add_Row("Ship_F", "Number,NumP,NumInv,NumErs,NumTrd,FrmTrd,ToTrd,DescA,DescE,TypeA,TypeE,Num,KgOne,S1,S2,S3,KgAll,First,SNum,SKgOne,Quality,SSize,SolOne,SolAll,PType,Num_G,Stock", _
                New List(Of Object)({NumRec, I + 1, NumInv, NumErs.Text, Cell(Rw, "NumTrd"), Cell(Rw, "FrmTrd"), Cell(Rw, "ToTrd"), Rw.Cells("DescA").Value & "", Rw.Cells("DescE").Value & "", _
                Rw.Cells("TypeA").Value & "", Rw.Cells("TypeE").Value & "", Cell(Rw, "Num"), Cell(Rw, "KgOne"), Cell(Rw, "S1"), Cell(Rw, "S2"), Cell(Rw, "S3"), Math.Round(KgOnes, Users_Digits), _
                If(IsFirst, 1, 0), Cell(Rw, "Num") * Cell(Rw, "NumTrd"), Cell(Rw, "SKgOne"), Rw.Cells("Quality").Value & "", Rw.Cells("SSize").Value & "", Cell(Rw, "SolOne"), Cell(Rw, "SolAll"), _
                Rw.Cells("PType").Value & "", Cell(Rw, "Num_G"), Rw.Cells("Stock").Value & ""}))
        Next
        DS.Clear()
        ' NumB may have been renewed in SS_Save for a new card, so the title is rebuilt.
        Text = "بيان التعبئة / " & Users_UserName & " - " & NumB
        Close_Net()
        Cursor = Cursors.Default
    End Sub

    Private Sub S_Save()
        On Error Resume Next
        Dim Msg As String = "", Fc As Control = DG
        ' EndEdit commits the cell being typed, and Sum_Lines renumbers before the checks read
        ' FrmTrd, NumTrd and the totals.
        DG.EndEdit()
        Sum_Lines()
        Dim Bad As Integer = 0
        For Each Rw As DataGridViewRow In DG.Rows
            ' Bad holds the 1-based row of the first used line without parcels. Ticked lines have
            ' the count of the line above by now.
            If Used(Rw) And Cell(Rw, "NumTrd") <= 0 And Bad = 0 Then Bad = Rw.Index + 1
        Next
        ' Only the first failed check is reported, and its box gets focus. Messages without a box
        ' focus the grid.
        If SNumRec.Text = "" Then
            Msg = "لا تستطيع الحفظ دون إدخال رقم البيان" : Fc = SNumRec
        ElseIf City.Text = "" Then
            Msg = "لا تستطيع الحفظ دون إدخال الجهة المقصد" : Fc = City
        ElseIf NumInv = 0 Then
            Msg = "لا تستطيع الحفظ دون إدخال رقم الإرسالية" : Fc = NumErs
        ElseIf FNameA.Text = "" Then
            Msg = "لا تستطيع الحفظ دون إدخال إسم المرسل" : Fc = FNameA
        ElseIf TNameA.Text = "" Then
            Msg = "لا تستطيع الحفظ دون إدخال إسم المرسل إليه" : Fc = TNameA
        ElseIf Bad > 0 Then
            Msg = "لا تستطيع الحفظ دون إدخال عدد الطرود في السطر " & Bad
        ElseIf Val(NumTard.Text) = 0 Then
            Msg = "لا تستطيع الحفظ دون إدخال الطرود"
        ElseIf Val(Sum04.Text) <> 0 And (NumCode(1) = 0 Or NumCode(2) = 0) Then
            Msg = "لا تستطيع الحفظ دون إدخال حساب الذمة وحساب الأجور" : Fc = If(NumCode(1) = 0, SCode1, SCode2)
        ElseIf Val(Sum03.Text) <> 0 And (NumCode(1) = 0 Or NumCode(3) = 0) Then
            Msg = "لا تستطيع الحفظ دون إدخال حساب الذمة وحساب الحوالات" : Fc = If(NumCode(1) = 0, SCode1, SCode3)
        End If
        If Msg <> "" Then
            MsgBox(Msg, MsgBoxStyle.Exclamation, STitle)
            Fc.Focus()
            Ok = False
            Exit Sub
        End If
        Is_Older()
        ' Is_Older has just set Ok. On a duplicate, a fresh number is read into SNumRec and
        ' nothing is saved until the user saves again.
        If Ok Then
            SS_Save()
            Majed()
            Is_Save(7) = True
            SNumRec.Focus()
        Else
            MsgBox("رقم البيان المدخل موجود مسبقاً ، سيتم تغييره أوتوماتيكياً ، قم بالحفظ من جديد", MsgBoxStyle.Exclamation, STitle)
            Dim Tard As String = "", NB As Integer
            Read_NumRec_Ship_E(SNumRec.Text, Tard, NB, NumInv)
            SNumRec.Focus()
        End If
    End Sub
#End Region

#Region "Commands"
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        S_Save()
    End Sub

    Private Sub CmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdNew.Click
        Dim Result As Integer
        ' Ok starts True, so the card is cleared when no question is asked or the answer is No.
        ' After Yes it is cleared only if S_Save succeeded.
        Ok = True
        If CmdSave.Enabled And Users_Check(0) Then
            Result = MsgBox("هل تريد حفظ البيان قبل إنشاء بيان جديد ؟", MsgBoxStyle.Question Or MsgBoxStyle.YesNoCancel, STitle)
            If Result = MsgBoxResult.Cancel Then Exit Sub
            If Result = MsgBoxResult.Yes Then S_Save()
        End If
        If Ok Then
            ' The new card is editable whatever right the card was opened with, and it keeps the
            ' current destination and consignment.
            New_Edit(7) = True
            tCity = City.Text : tNumErs = NumErs.Text
            NumRec = 0
            Fill_Card()
            SNumRec.Focus()
        End If
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Dim X As Integer
        If CmdSave.Enabled And Users_Check(3) Then
            X = MsgBox("هل تريد حفظ البيان قبل الإغلاق ؟", MsgBoxStyle.Question Or MsgBoxStyle.YesNoCancel, STitle)
            If X = MsgBoxResult.Cancel Then Exit Sub
            ' After Yes, the form closes only when S_Save succeeded.
            Ok = True
            If X = MsgBoxResult.Yes Then S_Save()
            If Ok Then Close()
        Else
            Close()
        End If
    End Sub

    Private Sub CmdDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDel.Click
        If DG.CurrentRow Is Nothing OrElse DG.CurrentRow.IsNewRow Then Exit Sub
        ' Removing the row also raises RowsRemoved, so Sum_Lines runs twice.
        DG.Rows.RemoveAt(DG.CurrentRow.Index)
        Sum_Lines()
    End Sub

    ''' <summary>
    ''' Prints the statement (report 52) with Ship_E, its lines and a Temp row holding the weight,
    ''' the parcels, the charges, the transfer and the balance in words.
    ''' </summary>
    Private Sub CmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdPrint.Click
        On Error Resume Next
        ' Weight words use 1000 grams per kilo. The money words use each currency's sub-unit from
        ' ACC_Y.
        Dim W() As String = {Words(Val(KgAll.Text), "كغ", "غرام", 1000), Words(Val(NumTard.Text), "طرد", "", 1), _
            Money_Words(Val(Sum04.Text), Users_Money), Money_Words(Val(Sum03.Text), Money1.Text), Money_Words(Val(Sum09.Text), Money2.Text)}
        Data_Run("DELETE FROM [Temp]")
        ' Temp holds one row keyed by NumRec, with the two currency names and five word texts for
        ' the report.
        Add_Row("Temp", "Number,Total1,Total2,Money1,Money2,Text01,Text02,Text03,Text04,Text05,Text06,Text07,Text08,Text09,Text10", _
            New List(Of Object)({NumRec, "", "", Money1.Text, Money2.Text, W(0), W(1), W(2), W(3), W(4), "", "", "", "", ""}))
        DS.Clear()
        ' The report reads the saved statement from the database, not the values on screen.
        Data_Fill(DS, "Ship_E", "SELECT * FROM [Ship_E] Where [Number] = @P0", NumRec)
        Data_Fill(DS, "Ship_F", "SELECT * FROM [Ship_F] Where [Number] = @P0 Order By [NumP]", NumRec)
        Data_Fill(DS, "Temp", "SELECT * FROM [Temp] Where [Number] = @P0", NumRec)
        ClassReport.Print_Crystal(DS, 52, True)
        DS.Clear()
    End Sub

    ''' <summary>N in Arabic words: "twelve Unit and 500 SubUnit" with SubN sub-units in one.</summary>
    Private Function Words(ByVal N As Double, ByVal Unit As String, ByVal SubUnit As String, ByVal SubN As Double) As String
        ' N 12.5 with SubN 1000 gives Whole 12 and Part 500, that is the words for 12, then Unit,
        ' then "و" with the words for 500, then SubUnit. With SubN 0 only the whole units are
        ' written.
        Dim Whole As Double = Fix(N), Part As Double = Math.Round((N - Whole) * SubN)
        Words = ""
        If Whole <> 0 Then Words = NumberToArWord(Whole, True) & " " & Unit
        If Part <> 0 Then Words &= If(Words = "", "", " و") & NumberToArWord(Part, True) & " " & SubUnit
    End Function

    Private Function Money_Words(ByVal N As Double, ByVal M As String) As String
        Dim T As DataTable = Data_Fill(DS, "ACC_Y", "SELECT * FROM [ACC_Y] Where [Money] = @P0", M)
        ' An unknown currency gives whole units only. Otherwise PMoney is the sub-unit name and
        ' SolO the number of sub-units in one unit.
        If T.Rows.Count = 0 Then Return Words(N, M, "", 0)
        Return Words(N, M, T.Rows(0)("PMoney").ToString, Val(T.Rows(0)("SolO").ToString))
    End Function
#End Region

#Region "Events"
    Private Sub FrmBN1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' The lists and settings are loaded before Fill_Card, so the combos already hold their
        ' items when the card's values are set.
        Read_Text(Note, "ACC_X", "Note")
        Read_Text(City, "ACC_W", "City")
        Read_Text(Text04, "Ship_E", "Text04")
        Read_Money(Money1, LRMoney1, LSolM1)
        Read_Money(Money2, LRMoney2, LSolM2)
        RMoney.Text = Users_RmzMoney
        Set_Grid()
        NumRec = T_NumRec
        Fill_Card()
    End Sub

    Private Sub FrmBN1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.F9 And CmdNew.Enabled Then
            CmdNew.PerformClick()
        ElseIf e.KeyCode = Keys.F10 And CmdSave.Enabled Then
            CmdSave.PerformClick()
        ElseIf e.KeyCode = Keys.Escape Then
            CmdExit.PerformClick()
        End If
    End Sub

    ''' <summary>
    ''' The consignments of the city, its first stage (default Stock of new lines) and, when the
    ''' consignee pays (Code2), the city's currency for the charges, as FrmBN3 does.
    ''' </summary>
    Private Sub City_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles City.TextChanged
        On Error Resume Next
        ' The consignment lists are reloaded for the destination. The chosen Text10 is cleared
        ' until a consignment is picked.
        Read_NumErs(NumErs, LNumInv, Text10_List, City.Text)
        Text10.Text = ""
        Stage1 = ""
        Dim T As DataTable = Data_Fill(DS, "ACC_W", "SELECT * FROM [ACC_W] Where [City] = @P0", City.Text)
        If T.Rows.Count > 0 Then Stage1 = T.Rows(0)("Stage1").ToString
        ' Money2 is then refreshed, because the consignee's currency depends on the destination.
        Code_CheckedChanged(Nothing, Nothing)
    End Sub

    Private Sub Code_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Code1.CheckedChanged, Code2.CheckedChanged, Code3.CheckedChanged, Code4.CheckedChanged
        On Error Resume Next
        ' While Fill_Card loads a saved card, the stored Money2 values are kept.
        If Busy Then Exit Sub
        If Code2.Checked Then
            Dim T As DataTable = Data_Fill(DS, "ACC_W", "SELECT * FROM [ACC_W] Where [City] = @P0", City.Text)
            If T.Rows.Count > 0 Then
                Money2.Text = T.Rows(0)("Money").ToString : RMoney2.Text = T.Rows(0)("RMoney").ToString : SolM2.Text = T.Rows(0)("SolM").ToString
            End If
        Else
            Money2.Text = Users_Money2 : RMoney2.Text = Users_RmzMoney2 : SolM2.Text = Users_SolM2
        End If
    End Sub

    Private Sub NumErs_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles NumErs.TextChanged, NumErs.SelectedIndexChanged
        ' The hidden lists are kept at the same index even while Busy, so Text10 follows the
        ' consignment shown.
        LNumInv.SelectedIndex = NumErs.SelectedIndex
        Text10_List.SelectedIndex = NumErs.SelectedIndex
        Text10.Text = Text10_List.Text
        If Busy Then Exit Sub
        NumInv = Val(LNumInv.Text)
        ' A new statement numbers its parcels on after the last ones of the consignment.
        If NumRec = 0 Then
            Dim Tard As String = "", SN As String = "", NB As Integer
            Read_NumRec_Ship_E(SN, Tard, NB, NumInv)
            FromTard.Text = Tard
        End If
    End Sub

    Private Sub Money1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Money1.SelectedIndexChanged
        ' The symbol and rate come from the hidden lists at the chosen index, and only for the
        ' user's choice, not while loading.
        LRMoney1.SelectedIndex = Money1.SelectedIndex : LSolM1.SelectedIndex = Money1.SelectedIndex
        If Busy Then Exit Sub
        SolM1.Text = LSolM1.Text : RMoney1.Text = LRMoney1.Text
    End Sub

    Private Sub Money2_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Money2.SelectedIndexChanged
        LRMoney2.SelectedIndex = Money2.SelectedIndex : LSolM2.SelectedIndex = Money2.SelectedIndex
        If Busy Then Exit Sub
        SolM2.Text = LSolM2.Text : RMoney2.Text = LRMoney2.Text
    End Sub

    Private Sub SolM_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SolM1.TextChanged, SolM2.TextChanged, SolM1.LostFocus, SolM2.LostFocus
        If Busy Then Exit Sub
        ' A rate of 0 is made 1 only when its box has no focus, so the user can clear it while
        ' typing. It is fixed on leaving the box.
        If Val(SolM1.Text) = 0 And Not SolM1.Focused Then SolM1.Text = 1
        If Val(SolM2.Text) = 0 And Not SolM2.Focused Then SolM2.Text = 1
        Sum01_TextChanged(Nothing, Nothing)
    End Sub

    Private Sub SolKg_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SolKg.TextChanged
        If Busy Then Exit Sub
        ' SolKg 2 with KgAll 40 and KgO 5 gives Sum01 90.
        Sum01.Text = Math.Round(Val(SolKg.Text) * (Val(KgAll.Text) + KgO), Users_Digits)
    End Sub

    ''' <summary>Sum04 = freight + services; Sum09 the same in Money2 (as FrmBN3's Sum07 + Sum08).</summary>
    Private Sub Sum01_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Sum01.TextChanged, Sum02.TextChanged
        If Busy Then Exit Sub
        Dim S2 As Double = If(Val(SolM2.Text) = 0, 1, Val(SolM2.Text))
        Sum04.Text = Math.Round(Val(Sum01.Text) + Val(Sum02.Text), Users_Digits)
        ' Each part is converted and rounded on its own: Sum01 100 and Sum02 50 at SolM2 3 give
        ' 33.33 + 16.67 = 50 with 2 digits.
        Sum09.Text = Math.Round(Math.Round(Val(Sum01.Text) / S2, Users_Digits) + Math.Round(Val(Sum02.Text) / S2, Users_Digits), Users_Digits)
    End Sub

    Private Sub FromTard_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles FromTard.TextChanged
        Sum_Lines()
    End Sub

    Private Sub SCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SCode1.TextChanged, SCode2.TextChanged, SCode3.TextChanged
        If Busy Then Exit Sub
        ' The index is the text after "SCode" in the box's name: "SCode2" gives 2.
        Read_Account(Val(Mid(CType(sender, TextBox).Name, 6)))
    End Sub

    Private Sub Party_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles F_Code.TextChanged, T_Code.TextChanged, O_Code.TextChanged, FNameA.TextChanged, TNameA.TextChanged, ONameA.TextChanged
        Dim I As Integer = Array.IndexOf(Party(), sender)
        Read_Party(I \ 6, I Mod 6 = 0)
    End Sub

    ''' <summary>F4 in a party's code or name opens the customer list (FrmBL4), as in FrmBN3.</summary>
    Private Sub Party_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles F_Code.KeyDown, T_Code.KeyDown, O_Code.KeyDown, FNameA.KeyDown, TNameA.KeyDown, ONameA.KeyDown
        On Error Resume Next
        ' Only F4, and only with right 11, opens the list.
        If e.KeyCode <> Keys.F4 Or Not Users_CheckL(11) Then Exit Sub
        Dim B() As TextBox = Party(), P As Integer = (Array.IndexOf(B, sender) \ 6) * 6
        Dim F As New FrmBL4
        tCode = B(P).Text : tName = B(P + 1).Text
        Dim R As DialogResult = F.ShowDialog(Me)
        ' OK or Yes puts column 1 of the chosen row into the party's code, and that change fills
        ' the party through Read_Party.
        If R = Windows.Forms.DialogResult.OK Or R = Windows.Forms.DialogResult.Yes Then B(P).Text = F.DG.Item(1, F.DG.CurrentRow.Index).Value
        F.Dispose()
    End Sub

    Private Sub Box_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SNumRec.KeyDown, SDate.KeyDown, City.KeyDown, NumErs.KeyDown, FromTard.KeyDown, Text04.KeyDown, FAddrA.KeyDown, FPhone.KeyDown, FNameE.KeyDown, FAddrE.KeyDown, TAddrA.KeyDown, TPhone.KeyDown, TNameE.KeyDown, TAddrE.KeyDown, OAddrA.KeyDown, OPhone.KeyDown, ONameE.KeyDown, OAddrE.KeyDown, SCode1.KeyDown, SCode2.KeyDown, SCode3.KeyDown, SolKg.KeyDown, Sum01.KeyDown, Sum02.KeyDown, Money2.KeyDown, SolM2.KeyDown, Sum03.KeyDown, Money1.KeyDown, SolM1.KeyDown, Note.KeyDown
        ' Enter moves to the next box as Tab does.
        If e.KeyCode = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub Number_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles FromTard.KeyPress, SolKg.KeyPress, Sum01.KeyPress, Sum02.KeyPress, SolM2.KeyPress, Sum03.KeyPress, SolM1.KeyPress
        ' Only Backspace (8), minus (45), the point (46) and the digits 0 to 9 are let through.
        If Not (Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 45 Or Asc(e.KeyChar) = 46 Or (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57)) Then e.Handled = True
    End Sub

    Private Sub DG_CellValueChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG.CellValueChanged
        On Error Resume Next
        If Busy Or e.RowIndex < 0 Then Exit Sub
        Busy = True
        Dim Rw As DataGridViewRow = DG.Rows(e.RowIndex), S As String = Rw.Cells(e.ColumnIndex).Value & ""
        Select Case DG.Columns(e.ColumnIndex).Name
            ' The other language is filled only when it is empty, so a text the user typed is not
            ' overwritten.
            Case "TypeA" : If Rw.Cells("TypeE").Value & "" = "" Then Rw.Cells("TypeE").Value = To_English(S)
            Case "TypeE" : If Rw.Cells("TypeA").Value & "" = "" Then Rw.Cells("TypeA").Value = To_Arabic(S)
            Case "DescA", "DescE" : Read_Item(Rw, DG.Columns(e.ColumnIndex).Name)
        End Select
        ' A line gets the destination's first stage when it is first used and has no Stock yet.
        If Rw.Cells("Stock").Value & "" = "" And Used(Rw) Then Rw.Cells("Stock").Value = Stage1
        Busy = False
        ' Any change renumbers every range and recomputes all weights and prices, because a line's
        ' parcels shift the numbers of the lines below.
        Sum_Lines()
    End Sub

    Private Sub DG_CurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles DG.CurrentCellDirtyStateChanged
        ' A checkbox edit is committed at once, so ticking Same raises CellValueChanged without
        ' leaving the cell.
        If DG.IsCurrentCellDirty AndAlso DG.CurrentCell.OwningColumn.Name = "Same" Then DG.CommitEdit(DataGridViewDataErrorContexts.Commit)
    End Sub

    Private Sub DG_RowsRemoved(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowsRemovedEventArgs) Handles DG.RowsRemoved
        ' Sum_Lines has its own Busy guard, so Fill_Card's Rows.Clear raises this event without
        ' recalculating.
        Sum_Lines()
    End Sub

    Private Sub DG_DataError(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewDataErrorEventArgs) Handles DG.DataError
        ' Cancelling stops the grid from raising an exception for a value it cannot format or
        ' parse.
        e.Cancel = True
    End Sub
#End Region
End Class
