' Manages the card for one goods-receipt notice stored in table Ship_E, using SQL Server or Access
' depending on DatabaseType. Fill_Card resets the controls and loads the row whose Number equals
' NumRec. S_Save checks the required fields and uses Is_Older to test the notice number for
' duplicates; SS_Save then gets a row key if NumRec is 0 and writes every field. Majed sets button
' states and runs again after each load and save. The form-level DS, NumRec, NumB, NumInv and Ok
' carry state between these steps and the print handler.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Partial Public Class FrmBN3
    Inherits System.Windows.Forms.Form

#Region "F U N C T I O N  &  S U B"
    ''' <summary>
    ''' Clears the card to defaults, then loads the Ship_E row keyed by NumRec. NumRec = 0 is how
    ''' CmdNew_Click asks for a blank card.
    ''' </summary>
    Private Sub Fill_Card()
        On Error Resume Next
        ' Currency fields get the user's defaults rather than blanks, so a new notice starts with
        ' the user's currencies.
        SDate.Value = Now.Date
        KgAll.Text = 0
        NumB = 0
        Money1.Text = Users_Money1
        SolM1.Text = Users_SolM1
        Money2.Text = Users_Money2
        SolM2.Text = Users_SolM2

        SNumRec.Text = ""
        ' tCity and tNumErs are overwritten whenever a row is loaded (see below), so a new card
        ' reuses the city and NumErs of the last notice shown.
        City.Text = tCity
        NumErs.Text = tNumErs
        F_Code.Text = ""
        FNameA.Text = ""
        FNameE.Text = ""
        FAddrA.Text = ""
        FPhone.Text = ""
        FAddrE.Text = ""

        T_Code.Text = ""
        TNameA.Text = ""
        TNameE.Text = ""
        TAddrA.Text = ""
        TPhone.Text = ""
        TAddrE.Text = ""

        O_Code.Text = ""
        ONameA.Text = ""
        ONameE.Text = ""
        OAddrA.Text = ""
        OPhone.Text = ""
        OAddrE.Text = ""

        NumTard.Text = 0
        Code2.Checked = True
        Note.Text = ""
        Sum01.Text = 0
        Sum02.Text = 0
        Sum03.Text = 0
        Sum04.Text = 0
        SolKg.Text = 0
        Sum07.Text = 0
        Text02.Checked = False
        Text03.Checked = False
        RMoney.Text = Users_RmzMoney
        Sum08.Text = 0
        Sum09.Text = 0
        Goods.Text = ""
        Text04.Text = ""
        Read_NumRec_Ship_E(SNumRec.Text, "", NumB, NumInv)
        If DatabaseType Then
            ' NumRec is numeric, so it is concatenated into the query. The Access branch runs the
            ' same query through OleDb.
            Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [Ship_E] Where [Number] = " & NumRec, GSQLConnection)
            Adapt.Fill(DS, "Ship_E")
            Adapt.Dispose()
        Else
            AAdapt = New OleDbDataAdapter("SELECT * FROM [Ship_E] Where [Number] = " & NumRec, AccessConnection)
            AAdapt.Fill(DS, "Ship_E")
            AAdapt.Dispose()
        End If

        ' With no matching row, every control keeps the defaults set above, and only the title
        ' changes.
        If DS.Tables("Ship_E").Rows.Count > 0 Then
            ' The stored Code 0..3 selects radio buttons Code1..Code4. SS_Save writes the same
            ' mapping back, so both places must change together.
            If DS.Tables("Ship_E").Rows(0)("Code").ToString() = 0 Then
                Code1.Checked = True
            ElseIf DS.Tables("Ship_E").Rows(0)("Code").ToString() = 1 Then
                Code2.Checked = True
            ElseIf DS.Tables("Ship_E").Rows(0)("Code").ToString() = 2 Then
                Code3.Checked = True
            ElseIf DS.Tables("Ship_E").Rows(0)("Code").ToString() = 3 Then
                Code4.Checked = True
            End If

            NumB = DS.Tables("Ship_E").Rows(0)("NumB").ToString()

            ' Copying the row's city and NumErs into the carry-over variables makes them the
            ' defaults for the next new card.
            tCity = DS.Tables("Ship_E").Rows(0)("City").ToString()
            tNumErs = DS.Tables("Ship_E").Rows(0)("NumErs").ToString()

            SNumRec.Text = DS.Tables("Ship_E").Rows(0)("NumRec").ToString()
            City.Text = DS.Tables("Ship_E").Rows(0)("City").ToString()
            NumErs.Text = DS.Tables("Ship_E").Rows(0)("NumErs").ToString()
            ' Date comes back as text and is converted implicitly to the picker's DateTime value.
            SDate.Value = DS.Tables("Ship_E").Rows(0)("Date").ToString()

            F_Code.Text = DS.Tables("Ship_E").Rows(0)("FCode").ToString()
            FNameA.Text = DS.Tables("Ship_E").Rows(0)("FNameA").ToString()
            FAddrA.Text = DS.Tables("Ship_E").Rows(0)("FAddrA").ToString()
            FPhone.Text = DS.Tables("Ship_E").Rows(0)("FPhone").ToString()
            FNameE.Text = DS.Tables("Ship_E").Rows(0)("FNameE").ToString()
            FAddrE.Text = DS.Tables("Ship_E").Rows(0)("FAddrE").ToString()

            T_Code.Text = DS.Tables("Ship_E").Rows(0)("TCode").ToString()
            TNameA.Text = DS.Tables("Ship_E").Rows(0)("TNameA").ToString()
            TAddrA.Text = DS.Tables("Ship_E").Rows(0)("TAddrA").ToString()
            TPhone.Text = DS.Tables("Ship_E").Rows(0)("TPhone").ToString()
            TNameE.Text = DS.Tables("Ship_E").Rows(0)("TNameE").ToString()
            TAddrE.Text = DS.Tables("Ship_E").Rows(0)("TAddrE").ToString()

            O_Code.Text = DS.Tables("Ship_E").Rows(0)("OCode").ToString()
            ONameA.Text = DS.Tables("Ship_E").Rows(0)("ONameA").ToString()
            OAddrA.Text = DS.Tables("Ship_E").Rows(0)("OAddrA").ToString()
            OPhone.Text = DS.Tables("Ship_E").Rows(0)("OPhone").ToString()
            ONameE.Text = DS.Tables("Ship_E").Rows(0)("ONameE").ToString()
            OAddrE.Text = DS.Tables("Ship_E").Rows(0)("OAddrE").ToString()

            Money1.Text = DS.Tables("Ship_E").Rows(0)("Money1").ToString()
            ' RMoney and SolM values are also copied to the L-prefixed controls beside the
            ' editable fields.
            RMoney1.Text = DS.Tables("Ship_E").Rows(0)("RMoney1").ToString()
            SolM1.Text = DS.Tables("Ship_E").Rows(0)("SolM1").ToString()
            LRMoney1.Text = DS.Tables("Ship_E").Rows(0)("RMoney1").ToString()
            LSolM1.Text = DS.Tables("Ship_E").Rows(0)("SolM1").ToString()
            Money2.Text = DS.Tables("Ship_E").Rows(0)("Money2").ToString()
            RMoney2.Text = DS.Tables("Ship_E").Rows(0)("RMoney2").ToString()
            SolM2.Text = DS.Tables("Ship_E").Rows(0)("SolM2").ToString()
            LRMoney2.Text = DS.Tables("Ship_E").Rows(0)("RMoney2").ToString()
            LSolM2.Text = DS.Tables("Ship_E").Rows(0)("SolM2").ToString()
            NumTard.Text = DS.Tables("Ship_E").Rows(0)("NumTard").ToString()
            Note.Text = DS.Tables("Ship_E").Rows(0)("Note").ToString()

            KgAll.Text = DS.Tables("Ship_E").Rows(0)("KgAll").ToString()
            SolKg.Text = DS.Tables("Ship_E").Rows(0)("SolKg").ToString()
            Sum01.Text = DS.Tables("Ship_E").Rows(0)("Sum01").ToString()
            Sum02.Text = DS.Tables("Ship_E").Rows(0)("Sum02").ToString()
            Sum03.Text = DS.Tables("Ship_E").Rows(0)("Sum03").ToString()
            Sum04.Text = DS.Tables("Ship_E").Rows(0)("Sum04").ToString()
            Sum07.Text = DS.Tables("Ship_E").Rows(0)("Sum07").ToString()
            Sum08.Text = DS.Tables("Ship_E").Rows(0)("Sum08").ToString()
            Sum09.Text = DS.Tables("Ship_E").Rows(0)("Sum09").ToString()

            Text04.Text = DS.Tables("Ship_E").Rows(0)("Text04").ToString()
            Goods.Text = DS.Tables("Ship_E").Rows(0)("Goods").ToString()

            ' Checkboxes are stored as "X" when checked. Any other stored value, including empty,
            ' leaves the box unchecked.
            If DS.Tables("Ship_E").Rows(0)("Text02").ToString() = "X" Then
                Text02.Checked = True
            Else
                Text02.Checked = False
            End If
            If DS.Tables("Ship_E").Rows(0)("Text03").ToString() = "X" Then
                Text03.Checked = True
            Else
                Text03.Checked = False
            End If
            ' The title shows the saving user and NumB for an existing notice. A card with no row
            ' gets the current user and a "new" marker instead.
            Text = "إشعار استلام البضائع / " & DS.Tables("Ship_E").Rows(0)("UserName").ToString() & " - " & DS.Tables("Ship_E").Rows(0)("NumB").ToString
        Else
            Text = "إشعار استلام البضائع / " & Users_UserName & " - جديد"
        End If
        ' DS is shared with the print handler and is cleared here. The next Fill must start empty
        ' so that Rows(0) is the newly fetched row and not a leftover one.
        DS.Clear()
        Majed()
    End Sub
    ''' <summary>
    ''' Sets Ok to True when no Ship_E row has the typed NumRec, or when the first match is the
    ''' record being edited (its Number equals NumRec). Ok is False when another row already uses
    ''' the number.
    ''' </summary>
    Private Sub Is_Older()
        On Error Resume Next
        If DatabaseType Then
            GSQLCmd.Parameters.Clear()
            GSQLCmd.CommandText = "Select [Number] From [Ship_E] Where [NumRec] = @NumRec"
            GSQLCmd.Parameters.AddWithValue("@NumRec", SNumRec.Text)
            GDR = GSQLCmd.ExecuteReader
            GSQLCmd.Parameters.Clear()
            ' Only the first matching row is read. HasRows is checked after Read, so with no match
            ' the method leaves Ok True and closes the reader.
            GDR.Read()
            If GDR.HasRows = False Then
                Ok = True
                GDR.Close()
                Exit Sub
            End If
            ' Comparing the key against NumRec lets the number be saved again on the same record
            ' without being reported as a duplicate.
            If GDR("Number") = NumRec Then
                Ok = True
            ElseIf GDR("Number") <> NumRec Then
                Ok = False
            End If
            GDR.Close()
        Else
            AccessCmd.Parameters.Clear()
            ' OleDb binds parameters by position to "?", so the name given in AddWithValue does
            ' not affect matching.
            AccessCmd.CommandText = "Select [Number] From [Ship_E] Where [NumRec] = ?"
            AccessCmd.Parameters.AddWithValue("@NumRec", SNumRec.Text)
            AccessDR = AccessCmd.ExecuteReader
            AccessCmd.Parameters.Clear()
            AccessDR.Read()
            If AccessDR.HasRows = False Then
                Ok = True
                AccessDR.Close()
                Exit Sub
            End If
            If AccessDR("Number") = NumRec Then
                Ok = True
            ElseIf AccessDR("Number") <> NumRec Then
                Ok = False
            End If
            AccessDR.Close()
        End If
    End Sub

    ''' <summary>
    ''' Doubles every single quote so text can go inside a quoted SQL literal. For example, O'Neil
    ''' becomes O''Neil.
    ''' </summary>
    Private Function Sql_Text(ByVal Value As String) As String
        Return Replace(Value, "'", "''")
    End Function

    ''' <summary>
    ''' Writes the whole card to Ship_E in one UPDATE. The row for a new notice is obtained first,
    ''' so the UPDATE always targets a Number.
    ''' </summary>
    Private Sub SS_Save()
        On Error Resume Next
        Dim bCode As Byte = 0
        Cursor = Cursors.WaitCursor
        Open_Net()
        ' A new notice has NumRec = 0. Add_Rec_Empty returns the key of a new Ship_E row, and that
        ' key becomes NumRec for this and later saves.
        If NumRec = 0 Then
            Read_NumRec_Ship_E("", "", NumB, NumInv)
            NumRec = Add_Rec_Empty(5, "Ship_E")
        End If

        ' Inverse of the mapping in Fill_Card: Code1..Code4 become 0..3. If no button is checked,
        ' bCode stays 0.
        If Code1.Checked Then
            bCode = 0
        ElseIf Code2.Checked Then
            bCode = 1
        ElseIf Code3.Checked Then
            bCode = 2
        ElseIf Code4.Checked Then
            bCode = 3
        End If
        ' Text columns are quoted through Sql_Text and numeric columns go through Val. Val reads
        ' only the leading number, so "12abc" is stored as 12 and non-numeric text as 0. Checkbox
        ' states go through Change_To_Char, whose "X" form Fill_Card reads back. LastDate records
        ' today's date.
        Data_UpDate("Ship_E", "[NumB] = " & NumB & ", [NumRec] = '" & Sql_Text(SNumRec.Text) & "', [NumInv] = " & NumInv & ", [Code] = " & bCode & ", [Date] = '" & Format(SDate.Value, S_Date) & "', " & _
        "[City] = '" & Sql_Text(City.Text) & "', [NumErs] = '" & Sql_Text(NumErs.Text) & "', [FCode] = '" & Sql_Text(F_Code.Text) & "', [FNameA] = '" & Sql_Text(FNameA.Text) & "', [FAddrA] = '" & Sql_Text(FAddrA.Text) & "', [FNameE] = '" & Sql_Text(FNameE.Text) & "', [FAddrE] = '" & Sql_Text(FAddrE.Text) & "', [FPhone] = '" & Sql_Text(FPhone.Text) & "', [TCode] = '" & Sql_Text(T_Code.Text) & "', " & _
        "[TNameA] = '" & Sql_Text(TNameA.Text) & "', [TAddrA] = '" & Sql_Text(TAddrA.Text) & "', [TNameE] = '" & Sql_Text(TNameE.Text) & "', [TAddrE] = '" & Sql_Text(TAddrE.Text) & "', [TPhone] = '" & Sql_Text(TPhone.Text) & "', [OCode] = '" & Sql_Text(O_Code.Text) & "', [ONameA] = '" & Sql_Text(ONameA.Text) & "', [OAddrA] = '" & Sql_Text(OAddrA.Text) & "', [ONameE] = '" & Sql_Text(ONameE.Text) & "', [OAddrE] = '" & Sql_Text(OAddrE.Text) & "', [OPhone] = '" & Sql_Text(OPhone.Text) & "', " & _
        "[Money1] = '" & Sql_Text(Money1.Text) & "', [RMoney1] = '" & Sql_Text(RMoney1.Text) & "', [SolM1] = " & Val(SolM1.Text) & ", [Money2] = '" & Sql_Text(Money2.Text) & "', [RMoney2] = '" & Sql_Text(RMoney2.Text) & "', [SolM2] = " & Val(SolM2.Text) & ", [NumTard] = " & Val(NumTard.Text) & ", [KgAll] = " & Val(KgAll.Text) & ", [SolKg] = " & Val(SolKg.Text) & ", [Sum01] = " & Val(Sum01.Text) & ", " & _
        "[Sum02] = " & Val(Sum02.Text) & ", [Sum03] = " & Val(Sum03.Text) & ", [Sum04] = " & Val(Sum04.Text) & ", [Sum07] = " & Val(Sum07.Text) & ", [Sum08] = " & Val(Sum08.Text) & ", [Sum09] = " & Val(Sum09.Text) & ", " & _
        "[Text02] = '" & Change_To_Char(Text02.Checked) & "', [Text03] = '" & Change_To_Char(Text03.Checked) & "', [Text04] = '" & Sql_Text(Text04.Text) & "', [Goods] = '" & Sql_Text(Goods.Text) & "', [Note] = '" & Sql_Text(Note.Text) & "', " & _
        "[UserName] = '" & Sql_Text(Users_UserName) & "', [LastDate] = '" & Format(Now.Date, S_Date) & "'", " Where [Number] = " & NumRec)

        ' The title now shows the current user as the saver, matching the UserName column just
        ' written.
        Text = "إشعار استلام البضائع / " & Users_UserName & " - " & NumB
        Close_Net()
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' Ok is the result. Each failed check sets it False and stops, and CmdNew_Click reads it to
    ''' decide whether to leave the card.
    ''' </summary>
    Private Sub S_Save()
        On Error Resume Next
        ' The required fields are checked in this order: notice number, destination, sender name,
        ' recipient name. Only the first missing one is reported and focused.
        If SNumRec.Text = "" Then
            MsgBox("لا تستطيع الحفظ دون إدخال رقم الإشعار", MsgBoxStyle.Exclamation, STitle)
            SNumRec.Focus()
            Ok = False
            Exit Sub
        End If

        If City.Text = "" Then
            MsgBox("لا تستطيع الحفظ دون إدخال الجهة المقصد", MsgBoxStyle.Exclamation, STitle)
            City.Focus()
            Ok = False
            Exit Sub
        End If
        If FNameA.Text = "" Then
            MsgBox("لا تستطيع الحفظ دون إدخال إسم المرسل", MsgBoxStyle.Exclamation, STitle)
            FNameA.Focus()
            Ok = False
            Exit Sub
        End If
        If TNameA.Text = "" Then
            MsgBox("لا تستطيع الحفظ دون إدخال إسم المرسل إليه", MsgBoxStyle.Exclamation, STitle)
            TNameA.Focus()
            Ok = False
            Exit Sub
        End If
        ' The duplicate check runs only after validation, so an empty number never reaches the
        ' database query.
        Is_Older()
        If Ok Then
            ' After SS_Save, NumRec is non-zero, so Majed can now enable printing. Is_Save(9)
            ' records that this card was saved.
            If Ok Then
                SS_Save()
                Majed()
                Is_Save(9) = True
                SNumRec.Focus()
            End If
        Else
            ' The message tells the user the number will be changed and they must save again. Ok
            ' stays False, so a pending "new notice" action does not discard the card.
            MsgBox("رقم الإشعار المدخل موجود مسبقاً ، سيتم تغييره أوتوماتيكياً ، قم بالحفظ من جديد", MsgBoxStyle.Exclamation, STitle)
            Read_NumRec_Ship_E(SNumRec.Text, "", NumB, NumInv)
            Ok = False
            SNumRec.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Button states come from user permissions, with extra limits for unsaved records. This runs
    ''' after every load and save.
    ''' </summary>
    Private Sub Majed()
        On Error Resume Next
        CmdSave.Enabled = New_Edit(9)
        CmdNew.Enabled = Users_CheckL(63)
        CmdPrint.Enabled = Users_CheckL(65)
        CmdMaster.Enabled = Users_CheckL(66)
        ' An unsaved notice (NumRec = 0) has no Ship_E row to print.
        If NumRec = 0 Then CmdPrint.Enabled = False
        ' CmdMaster also needs a non-zero NumInv in addition to a saved notice.
        If NumRec = 0 Or NumInv = 0 Then CmdMaster.Enabled = False
    End Sub

#End Region

#Region "C O M M A N D S"

    ''' <summary>
    ''' Converts weight, amounts and parcel count to Arabic words, puts them in a Temp row keyed by
    ''' NumRec, and sends the Ship_E and Temp rows to the report.
    ''' </summary>
    Private Sub CmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdPrint.Click
        On Error Resume Next
        Dim T01 As String = ""
        Dim T03 As String = ""
        Dim T04 As String = ""
        Dim T09 As String = ""
        Dim T08 As String = ""
        ' Data_Delete runs on Temp before this notice's words row is inserted.
        Data_Delete("Temp", "")

        ' The part before the dot becomes kilograms, and the fraction times 1000 becomes grams.
        ' For example, "12.5" gives "12" for kilograms and Val(".5") * 1000 = 500 grams. A zero
        ' weight leaves T01 empty.
        If KgAll.Text.Contains(".") Then
            T01 = NumberToArWord(KgAll.Text.Substring(0, KgAll.Text.IndexOf(".")), True) & " كغ و"
            T01 &= NumberToArWord((Val(KgAll.Text.Substring(KgAll.Text.IndexOf("."))) * 1000), True) & " غرام"
        Else
            If Val(KgAll.Text) <> 0 Then
                T01 = NumberToArWord(KgAll.Text, True) & " كغ"
            End If
        End If

        If DatabaseType Then
            Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_Y] Where [Money] = @Money", GSQLConnection)
            Adapt.SelectCommand.Parameters.AddWithValue("@Money", Money1.Text)
            ' Every Fill here reuses the table name ACC_Y. Clearing first makes Rows(0) the row
            ' for the currency just requested and not an earlier one.
            DS.Clear()
            Adapt.Fill(DS, "ACC_Y")
        Else
            AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_Y] Where [Money] = ?", AccessConnection)
            AAdapt.SelectCommand.Parameters.AddWithValue("@Money", Money1.Text)
            DS.Clear()
            AAdapt.Fill(DS, "ACC_Y")
        End If
        ' The fractional part is scaled by the currency's SolO and named with its PMoney unit. For
        ' example, Sum03 "25.75" with SolO 100 gives 25 in Money1 and 75 in PMoney. No currency
        ' row means Rows(0) fails.
        If Sum03.Text.Contains(".") Then
            T03 = NumberToArWord(Sum03.Text.Substring(0, Sum03.Text.IndexOf(".")), True) & " " & Money1.Text & " و"
            T03 &= NumberToArWord((Val(Sum03.Text.Substring(Sum03.Text.IndexOf("."))) * Val(DS.Tables("ACC_Y").Rows(0)("SolO").ToString)), True) & " " & DS.Tables("ACC_Y").Rows(0)("PMoney").ToString
        Else
            If Val(Sum03.Text) <> 0 Then T03 = NumberToArWord(Sum03.Text, True) & " " & Money1.Text
        End If
        '--------------------------------------------
        If DatabaseType Then
            Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_Y] Where [Money] = @Money", GSQLConnection)
            ' Sum04 is expressed in the user's own currency Users_Money, so its sub-unit details
            ' come from that row.
            Adapt.SelectCommand.Parameters.AddWithValue("@Money", Users_Money)
            DS.Clear()
            Adapt.Fill(DS, "ACC_Y")
        Else
            AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_Y] Where [Money] = ?", AccessConnection)
            AAdapt.SelectCommand.Parameters.AddWithValue("@Money", Users_Money)
            DS.Clear()
            AAdapt.Fill(DS, "ACC_Y")
        End If


        ' Same split as for Sum03, but in Users_Money and with that currency's SolO and PMoney.
        If Sum04.Text.Contains(".") Then
            T04 = NumberToArWord(Sum04.Text.Substring(0, Sum04.Text.IndexOf(".")), True) & " " & Users_Money & " و"
            T04 &= NumberToArWord((Val(Sum04.Text.Substring(Sum04.Text.IndexOf("."))) * Val(DS.Tables("ACC_Y").Rows(0)("SolO").ToString)), True) & " " & DS.Tables("ACC_Y").Rows(0)("PMoney").ToString
        Else
            If Val(Sum04.Text) <> 0 Then T04 = NumberToArWord(Sum04.Text, True) & " " & Users_Money
        End If

        '--------------------------------------------

        If DatabaseType Then
            Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_Y] Where [Money] = @Money", GSQLConnection)
            ' Sum09 belongs to the second currency, Money2, so ACC_Y is queried again for it.
            Adapt.SelectCommand.Parameters.AddWithValue("@Money", Money2.Text)
            DS.Clear()
            Adapt.Fill(DS, "ACC_Y")
        Else
            AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_Y] Where [Money] = ?", AccessConnection)
            AAdapt.SelectCommand.Parameters.AddWithValue("@Money", Money2.Text)
            DS.Clear()
            AAdapt.Fill(DS, "ACC_Y")
        End If

        If Sum09.Text.Contains(".") Then
            T09 = NumberToArWord(Sum09.Text.Substring(0, Sum09.Text.IndexOf(".")), True) & " " & Money2.Text & " و"
            T09 &= NumberToArWord((Val(Sum09.Text.Substring(Sum09.Text.IndexOf("."))) * Val(DS.Tables("ACC_Y").Rows(0)("SolO").ToString)), True) & " " & DS.Tables("ACC_Y").Rows(0)("PMoney").ToString
        Else
            If Val(Sum09.Text) <> 0 Then T09 = NumberToArWord(Sum09.Text, True) & " " & Money2.Text
        End If

        ' The parcel count is written as words followed by the word for parcel, and stays empty
        ' when zero.
        If Val(NumTard.Text) <> 0 Then T08 = NumberToArWord(NumTard.Text, True) & " طرد"

        ' Text01 holds the weight, Text02 the parcels, Text03 the Sum03 amount, Text04 the Sum04
        ' amount and Text05 the Sum09 amount. The report reads these positions.
        Data_Insert("Temp", "[Number], [Total1], [Total2], [Money1], [Money2], [Text01], [Text02], [Text03], [Text04], [Text05], [Text06], [Text07], [Text08], [Text09], [Text10]", NumRec & ", '', '', '', '', '" & Sql_Text(T01) & "', '" & Sql_Text(T08) & "', '" & Sql_Text(T03) & "', '" & Sql_Text(T04) & "', '" & Sql_Text(T09) & "', '', '', '', '' , ''")
        DS.Clear()

        ' DS was cleared just before, so it now holds only this notice's Ship_E row and its Temp
        ' row.
        If DatabaseType Then
            Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [Ship_E] Where [Number] = " & NumRec, GSQLConnection)
            Adapt.Fill(DS, "Ship_E")
            Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [Temp] Where [Number] = " & NumRec, GSQLConnection)
            Adapt.Fill(DS, "Temp")
        Else
            AAdapt = New OleDbDataAdapter("SELECT * FROM [Ship_E] Where [Number] = " & NumRec, AccessConnection)
            AAdapt.Fill(DS, "Ship_E")
            AAdapt = New OleDbDataAdapter("SELECT * FROM [Temp] Where [Number] = " & NumRec, AccessConnection)
            AAdapt.Fill(DS, "Temp")
        End If

        ' The report receives the shared DS, and it is cleared afterwards so the next Fill starts
        ' empty.
        ClassReport.Print_Crystal(DS, 60, True)
        DS.Clear()
    End Sub

    ''' <summary>
    ''' Offers to save before starting a new notice. A failed save leaves Ok False and keeps the
    ''' current card.
    ''' </summary>
    Private Sub CmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdNew.Click
        Dim Result As Integer

        ' Ok starts True, so when no prompt is shown, or the user answers No, the card resets
        ' without saving.
        Ok = True
        If CmdSave.Enabled And Users_Check(0) Then
            Result = MsgBox("هل تريد حفظ الإشعار قبل إنشاء إشعار جديد ؟", MsgBoxStyle.Question Or MsgBoxStyle.YesNoCancel, STitle)
            ' Cancel leaves before the wait cursor is set, so there is nothing to restore.
            If Result = MsgBoxResult.Cancel Then Exit Sub
            Cursor = Cursors.WaitCursor
            If Result = MsgBoxResult.Yes Then
                S_Save()
            End If
        End If
        ' Setting NumRec to 0 before Fill_Card makes it load defaults and sets Majed to treat the
        ' card as unsaved.
        If Ok Then
            New_Edit(9) = True
            NumRec = 0
            Call Fill_Card()
            SNumRec.Focus()
        End If
        Cursor = Cursors.Default
    End Sub

    ''' <summary>
    ''' The result of S_Save is ignored here. Validation and duplicate messages are shown inside
    ''' S_Save.
    ''' </summary>
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        S_Save()
    End Sub
#End Region

End Class
