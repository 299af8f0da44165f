Imports ADODB

Public Class FrmBA6
    ''' <summary>
    ''' Shared across the whole copy run: filled with the source header rows as table "Ship_E" and,
    ''' per header, with that header's detail rows as table "Ship_F"; it persists between clicks, so
    ''' CmdOk clears it at the end and in its error path.
    ''' </summary>
    Dim DS As New DataSet
    ''' <summary>
    ''' Form-level so SumNumbers can add to it; CmdOk zeroes it and KgAll before each header row and
    ''' then writes both, rounded, to the new header's KgS and KgAll.
    ''' </summary>
    Dim KgS As Double
    Dim KgAll As Double
    ''' <summary>
    ''' Reassigned with a new query for every fill; the SQL Server adapter is used when DatabaseType
    ''' is True, and AAdapt (the OleDb adapter) otherwise.
    ''' </summary>
    Dim Adapt As New SqlClient.SqlDataAdapter
    Dim AAdapt As New OleDb.OleDbDataAdapter
    ''' <summary>
    ''' Cursor over the temporary Ship_F table: CmdOk writes the clipped detail rows into it,
    ''' SumNumbers recalculates them in place, and CmdOk then reads them back to insert into the
    ''' real database.
    ''' </summary>
    Dim TDataRc As New ADODB.Recordset
    ''' <summary>
    ''' These three lists are created in code and are not added to the form; they are kept
    ''' index-aligned with FNumErs and TNumErs so that selecting an entry there also yields the
    ''' matching invoice Number and City.
    ''' </summary>
    Dim FNumInv As New ComboBox
    Dim TNumInv As New ComboBox
    Dim TCity As New ComboBox

    ''' <summary>
    ''' Doubles every single quote so a value can sit inside a '...' SQL literal, for example O'Neil
    ''' becomes O''Neil; Nothing and DBNull convert to an empty string first.
    ''' </summary>
    Private Shared Function SqlText(ByVal Value As Object) As String
        Return Convert.ToString(Value).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Fills all five lists from one grouped query, adding to each list once per result row, so
    ''' index i means the same Number/NumErs/City triple in every list; the selection handlers rely
    ''' on this alignment.
    ''' </summary>
    Sub Read_NumErs()
        ' Any error skips silently to the next statement, so a failed query leaves the lists empty
        ' or only partly filled, with no message.
        On Error Resume Next
        FromT.Text = ""
        ToT.Text = ""
        TCity.Items.Clear()
        FNumErs.Items.Clear()
        FNumInv.Items.Clear()
        TNumErs.Items.Clear()
        TNumInv.Items.Clear()
        ' The same query runs on either the SQL Server or the Access connection, depending on
        ' DatabaseType.
        If DatabaseType = True Then
            GSQLCmd.CommandText = "SELECT [Number], [NumErs], [City] FROM [Ship_A] Group By [Number], [NumErs], [City]"
            GDR = Nothing
            GDR = GSQLCmd.ExecuteReader
            Do While GDR.Read
                TCity.Items.Add(GDR("City"))
                FNumInv.Items.Add(GDR("Number"))
                FNumErs.Items.Add(GDR("NumErs"))
                TNumInv.Items.Add(GDR("Number"))
                TNumErs.Items.Add(GDR("NumErs"))
            Loop
            GDR.Close()
        Else
            AccessCmd.CommandText = "SELECT [Number], [NumErs], [City] FROM [Ship_A] Group By [Number], [NumErs], [City]"
            AccessDR = Nothing
            AccessDR = AccessCmd.ExecuteReader
            Do While AccessDR.Read
                TCity.Items.Add(AccessDR("City"))
                FNumInv.Items.Add(AccessDR("Number"))
                FNumErs.Items.Add(AccessDR("NumErs"))
                TNumInv.Items.Add(AccessDR("Number"))
                TNumErs.Items.Add(AccessDR("NumErs"))
            Loop
            AccessDR.Close()
        End If
        ' Clears the visible text after the fill, so nothing is selected and CmdOk stays disabled
        ' until the user picks both entries.
        FNumErs.Text = ""
        FNumInv.Text = ""
        TNumErs.Text = ""
        TNumInv.Text = ""
    End Sub
    ''' <summary>
    ''' Precondition: TDataRc must sit on its last record, because the loop walks backwards with
    ''' MovePrevious; CmdOk calls MoveLast first. Errors are not handled here and propagate to
    ''' CmdOk's CopyErr handler.
    ''' </summary>
    Sub SumNumbers()
        On Error GoTo 0
        Dim Num1 As Integer
        Dim KgOnes As Double
        Dim ij As Integer
        Dim ij1 As Integer
        ' ij counts the remaining records down from RecordCount, and the loop runs that many
        ' times; ij1 keeps the total so the first pass can be recognised (ij = ij1).
        ij1 = TDataRc.RecordCount
        ij = ij1
        Num1 = 0
        KgOnes = 0
        ' With no records nothing is written, not even the trailing group total.
        If ij > 0 Then
            Do While ij > 0
                TDataRc.Fields("KgAll").Value = 0
                TDataRc.Fields("First").Value = 0
                ' The sale total uses weight (KgOne) when PType is empty or equals the literal
                ' unit string in the condition, and the count (Num) for any other type; both are
                ' multiplied by NumTrd and SolOne and rounded to Users_Digits places.
                If TDataRc.Fields("PType").Value = "" Or TDataRc.Fields("PType").Value = "كغ" Then
                    TDataRc.Fields("SolAll").Value = Math.Round((TDataRc.Fields("KgOne").Value * TDataRc.Fields("NumTrd").Value) * TDataRc.Fields("SolOne").Value, Users_Digits)
                Else
                    TDataRc.Fields("SolAll").Value = Math.Round((TDataRc.Fields("Num").Value * TDataRc.Fields("NumTrd").Value) * TDataRc.Fields("SolOne").Value, Users_Digits)
                End If
                ' SNum and SKgOne are the per-unit count and weight scaled by NumTrd.
                TDataRc.Fields("SNum").Value = (TDataRc.Fields("Num").Value * TDataRc.Fields("NumTrd").Value)
                TDataRc.Fields("SKgOne").Value = (TDataRc.Fields("KgOne").Value * TDataRc.Fields("NumTrd").Value)
                TDataRc.Update()
                ' Running totals across all records of the current header: KgAll adds the scaled
                ' weight, and KgS adds S1*S2*S3/6000 times NumTrd.
                KgAll += TDataRc.Fields("SKgOne").Value
                KgS += ((TDataRc.Fields("S1").Value * TDataRc.Fields("S2").Value * TDataRc.Fields("S3").Value) / 6000) * TDataRc.Fields("NumTrd").Value
                '-----------------------
                If Num1 <> TDataRc.Fields("FrmTrd").Value Then
                    ' A change in FrmTrd closes the previous run of equal FrmTrd values. Because
                    ' the walk goes backwards, the record just after the current one is the first
                    ' one, in forward order, of that run; it gets First = 1 and KgAll = the run's
                    ' summed KgOne, and then the cursor steps back. The first pass is skipped
                    ' because no run is open yet.
                    If ij < ij1 Then
                        TDataRc.MoveNext()
                        TDataRc.Fields("KgAll").Value = KgOnes
                        TDataRc.Fields("First").Value = 1
                        TDataRc.Update()
                        TDataRc.MovePrevious()
                    End If
                    ' Starts a new run at the current record.
                    Num1 = CInt(TDataRc.Fields("FrmTrd").Value)
                    KgOnes = CDbl(TDataRc.Fields("KgOne").Value)
                Else
                    ' The run total sums the unscaled KgOne, not SKgOne. Example: records in order
                    ' with FrmTrd 1,1,5 and KgOne 2,3,4 leave the third with KgAll 4 and the first
                    ' with KgAll 5 (both First = 1), and the second with 0.
                    KgOnes += TDataRc.Fields("KgOne").Value
                End If
                ij -= 1
                '-----------------------
                TDataRc.MovePrevious()
                ' MovePrevious from the first record lands on BOF; MoveFirst puts the cursor back
                ' on that record so the final write below has a current row.
                If TDataRc.BOF Then TDataRc.MoveFirst()
            Loop
            '-----------------------
            TDataRc.Fields("KgAll").Value = KgOnes
            TDataRc.Fields("First").Value = 1
            TDataRc.Update()
            '-----------------------
        End If
    End Sub
    ''' <summary>
    ''' The CmdBA1 button is enabled from Users_CheckL(41); the lists are then loaded.
    ''' </summary>
    Private Sub FrmBA6_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        CmdBA1.Enabled = Users_CheckL(41)
        Read_NumErs()
    End Sub

    ''' <summary>
    ''' Copies the visible selections' indices into the hidden lists (City follows the target,
    ''' TNumErs), then re-runs the same check that gates CmdOk.
    ''' </summary>
    Private Sub FNumErs_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles FNumErs.SelectedIndexChanged, TNumErs.SelectedIndexChanged
        TCity.SelectedIndex = TNumErs.SelectedIndex
        FNumInv.SelectedIndex = FNumErs.SelectedIndex
        TNumInv.SelectedIndex = TNumErs.SelectedIndex

        ' CmdOk stays disabled when source and target invoice numbers match, either bound is zero
        ' or not numeric (Val gives 0), either NumErs is blank, or From is greater than To;
        ' otherwise Users_CheckL(42) decides.
        If FNumInv.Text = TNumInv.Text Or Val(FromT.Text) = 0 Or Val(ToT.Text) = 0 Or FNumErs.Text = "" Or TNumErs.Text = "" Or Val(FromT.Text) > Val(ToT.Text) Then
            CmdOk.Enabled = False
        Else
            CmdOk.Enabled = Users_CheckL(42)
        End If
    End Sub

    ''' <summary>
    ''' Same sync and check as the handler above, triggered by typing in the range boxes or the
    ''' NumErs lists.
    ''' </summary>
    Private Sub FromT_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles ToT.TextChanged, FromT.TextChanged, FNumErs.TextChanged, TNumErs.TextChanged
        TCity.SelectedIndex = TNumErs.SelectedIndex
        FNumInv.SelectedIndex = FNumErs.SelectedIndex
        TNumInv.SelectedIndex = TNumErs.SelectedIndex

        If FNumInv.Text = TNumInv.Text Or Val(FromT.Text) = 0 Or Val(ToT.Text) = 0 Or FNumErs.Text = "" Or TNumErs.Text = "" Or Val(FromT.Text) > Val(ToT.Text) Then
            CmdOk.Enabled = False
        Else
            CmdOk.Enabled = Users_CheckL(42)
        End If
    End Sub

    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Users_Check(10) chooses between a modeless form owned by this one and a modal dialog.
    ''' </summary>
    Private Sub CmdBA1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdBA1.Click
        Dim FBA1 As New FrmBA1
        If Users_Check(10) = True Then
            FBA1.Show(Me)
        Else
            FBA1.ShowDialog(Me)
        End If
    End Sub

    ''' <summary>
    ''' Copies every source-invoice header that has a nonzero FromTard into a new header under the
    ''' target invoice. Each copy keeps only the detail rows whose FrmTrd..ToTrd range overlaps
    ''' From..To, with each range clipped to that window.
    ''' </summary>
    Private Sub CmdOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdOk.Click
        On Error GoTo CopyErr
        Dim MyT1 As Integer
        Dim MyT2 As Integer
        Dim MyT3 As Integer
        Dim MyT4 As Integer
        Dim MyT5 As Integer
        Dim MyT6 As Integer
        Dim TTyA As Object
        Dim TNumRec As String = ""

        ' Nothing happens unless the user answers Yes to the confirmation.
        If MsgBox("هل أنت متأكد من النسخ ؟", MsgBoxStyle.Question + MsgBoxStyle.YesNo, STitle) = MsgBoxResult.Yes Then
            Me.Cursor = Cursors.WaitCursor
            Open_Net()
            ' An already open ADO connection cannot be opened again, so any leftover open state is
            ' closed first.
            If dbTemp.State = 1 Then dbTemp.Close()
            dbTemp.Open("Provider=Microsoft.Jet.OLEDB.4.0;Data Source=" & Application.StartupPath & "\Temp\Temp.mdb")
            ' FNumInv holds the source invoice Number taken from the aligned hidden list.
            If DatabaseType = True Then
                Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [Ship_E] Where [NumInv] = " & FNumInv.Text & " And [FromTard] <> 0", GSQLConnection)
                Adapt.Fill(DS, "Ship_E")
            Else
                AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [Ship_E] Where [NumInv] = " & FNumInv.Text & " And [FromTard] <> 0", AccessConnection)
                AAdapt.Fill(DS, "Ship_E")
            End If
            ' One pass per source header: rebuild the temp table, recalculate it, write a new
            ' header and its details, then build its Goods text.
            For ij As Integer = 0 To DS.Tables("Ship_E").Rows.Count - 1
                If DatabaseType = True Then
                    Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [Ship_F] Where [Number] = " & DS.Tables("Ship_E").Rows(ij)("Number").ToString() & " Order By [NumP]", GSQLConnection)
                    Adapt.Fill(DS, "Ship_F")
                Else
                    AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM [Ship_F] Where [Number] = " & DS.Tables("Ship_E").Rows(ij)("Number").ToString() & " Order By [NumP]", AccessConnection)
                    AAdapt.Fill(DS, "Ship_F")
                End If
                ' The temp table is emptied for each header, so TDataRc only ever holds the
                ' current header's details.
                dbTemp.Execute("Delete * From Ship_F")
                ' Open_Rec's return value is kept in MyT5 and later passed to Read_NumRec_Ship_E
                ' and written as NumB; MyT5 is then reused as the detail line counter.
                MyT5 = Open_Rec(dbTemp, TDataRc, "Select * From Ship_F")
                ' Per-header totals; SumNumbers adds to KgAll and KgS, and MyT1/MyT2/MyT4 hold the
                ' new header's count, start and end.
                KgAll = 0
                KgS = 0
                MyT1 = 0
                MyT2 = 0
                MyT4 = 0
                For ij1 As Integer = 0 To DS.Tables("Ship_F").Rows.Count - 1
                    ' A row is taken when its FrmTrd lies inside From..To, its ToTrd lies inside,
                    ' or the window lies wholly inside the row; together these mean the two ranges
                    ' overlap.
                    If (Val(FromT.Text) <= CDbl(DS.Tables("Ship_F").Rows(ij1)("FrmTrd").ToString) And Val(ToT.Text) >= CDbl(DS.Tables("Ship_F").Rows(ij1)("FrmTrd").ToString)) Or (Val(FromT.Text) <= CDbl(DS.Tables("Ship_F").Rows(ij1)("ToTrd").ToString) And Val(ToT.Text) >= CDbl(DS.Tables("Ship_F").Rows(ij1)("ToTrd").ToString)) Or (Val(FromT.Text) >= CDbl(DS.Tables("Ship_F").Rows(ij1)("FrmTrd").ToString) And Val(ToT.Text) <= CDbl(DS.Tables("Ship_F").Rows(ij1)("ToTrd").ToString)) Then
                        ' MyT2 is set only by the first overlapping row (0 means not yet set), as
                        ' the larger of From and that row's FrmTrd.
                        If MyT2 = 0 And Val(FromT.Text) >= CDbl(DS.Tables("Ship_F").Rows(ij1)("FrmTrd").ToString) Then
                            MyT2 = Val(FromT.Text)
                        ElseIf MyT2 = 0 And Val(FromT.Text) < CDbl(DS.Tables("Ship_F").Rows(ij1)("FrmTrd").ToString) Then
                            MyT2 = DS.Tables("Ship_F").Rows(ij1)("FrmTrd").ToString
                        End If
                        ' MyT4 is overwritten by every overlapping row as the smaller of To and
                        ' its ToTrd. Example: window 3..8 with rows 1..5 and 6..10 gives MyT2 = 3,
                        ' MyT4 = 8 and MyT1 = 6.
                        If Val(ToT.Text) >= CDbl(DS.Tables("Ship_F").Rows(ij1)("ToTrd").ToString) Then
                            MyT4 = DS.Tables("Ship_F").Rows(ij1)("ToTrd").ToString
                        ElseIf Val(ToT.Text) < CDbl(DS.Tables("Ship_F").Rows(ij1)("ToTrd").ToString) Then
                            MyT4 = Val(ToT.Text)
                        End If
                        ' Inclusive count, hence the +1.
                        MyT1 = (MyT4 - MyT2) + 1
                        TDataRc.AddNew()
                        TDataRc.Fields("Number").Value = DS.Tables("Ship_F").Rows(ij1)("Number").ToString
                        TDataRc.Fields("NumP").Value = DS.Tables("Ship_F").Rows(ij1)("NumP").ToString
                        TDataRc.Fields("NumInv").Value = TNumInv.Text
                        TDataRc.Fields("NumErs").Value = TNumErs.Text
                        TDataRc.Fields("DescA").Value = DS.Tables("Ship_F").Rows(ij1)("DescA").ToString
                        TDataRc.Fields("DescE").Value = DS.Tables("Ship_F").Rows(ij1)("DescE").ToString
                        TDataRc.Fields("TypeA").Value = DS.Tables("Ship_F").Rows(ij1)("TypeA").ToString
                        TDataRc.Fields("TypeE").Value = DS.Tables("Ship_F").Rows(ij1)("TypeE").ToString
                        TDataRc.Fields("Num").Value = DS.Tables("Ship_F").Rows(ij1)("Num").ToString
                        TDataRc.Fields("KgOne").Value = DS.Tables("Ship_F").Rows(ij1)("KgOne").ToString
                        TDataRc.Fields("S1").Value = DS.Tables("Ship_F").Rows(ij1)("S1").ToString
                        TDataRc.Fields("S2").Value = DS.Tables("Ship_F").Rows(ij1)("S2").ToString
                        TDataRc.Fields("S3").Value = DS.Tables("Ship_F").Rows(ij1)("S3").ToString
                        TDataRc.Fields("KgAll").Value = DS.Tables("Ship_F").Rows(ij1)("KgAll").ToString
                        TDataRc.Fields("First").Value = DS.Tables("Ship_F").Rows(ij1)("First").ToString
                        TDataRc.Fields("SNum").Value = DS.Tables("Ship_F").Rows(ij1)("SNum").ToString
                        TDataRc.Fields("SKgOne").Value = DS.Tables("Ship_F").Rows(ij1)("SKgOne").ToString
                        TDataRc.Fields("Quality").Value = DS.Tables("Ship_F").Rows(ij1)("Quality").ToString
                        TDataRc.Fields("SSize").Value = DS.Tables("Ship_F").Rows(ij1)("SSize").ToString
                        TDataRc.Fields("SolOne").Value = DS.Tables("Ship_F").Rows(ij1)("SolOne").ToString
                        TDataRc.Fields("SolAll").Value = DS.Tables("Ship_F").Rows(ij1)("SolAll").ToString
                        TDataRc.Fields("PType").Value = DS.Tables("Ship_F").Rows(ij1)("PType").ToString
                        TDataRc.Fields("Num_G").Value = DS.Tables("Ship_F").Rows(ij1)("Num_G").ToString
                        TDataRc.Fields("Stock").Value = DS.Tables("Ship_F").Rows(ij1)("Stock").ToString
                        ' The copied row's own range is clipped the same way: row 1..5 in window
                        ' 3..8 becomes 3..5 with NumTrd 3.
                        If Val(FromT.Text) >= CDbl(DS.Tables("Ship_F").Rows(ij1)("FrmTrd").ToString) Then
                            TDataRc.Fields("FrmTrd").Value = Val(FromT.Text)
                            MyT3 = Val(FromT.Text)
                        Else
                            TDataRc.Fields("FrmTrd").Value = DS.Tables("Ship_F").Rows(ij1)("FrmTrd").ToString
                            MyT3 = DS.Tables("Ship_F").Rows(ij1)("FrmTrd").ToString
                        End If
                        If Val(ToT.Text) >= CDbl(DS.Tables("Ship_F").Rows(ij1)("ToTrd").ToString) Then
                            TDataRc.Fields("ToTrd").Value = DS.Tables("Ship_F").Rows(ij1)("ToTrd").ToString
                            MyT6 = DS.Tables("Ship_F").Rows(ij1)("ToTrd").ToString
                        Else
                            TDataRc.Fields("ToTrd").Value = Val(ToT.Text)
                            MyT6 = Val(ToT.Text)
                        End If
                        TDataRc.Fields("NumTrd").Value = (MyT6 - MyT3) + 1
                        TDataRc.Update()
                    End If
                Next ij1

                ' Only rows are cleared; this keeps the next header's Fill, and the DescA Fill
                ' below, from appending to this header's rows.
                DS.Tables("Ship_F").Clear()
                ' If no detail row overlaps the window, no new header is created for this source
                ' header.
                If TDataRc.RecordCount > 0 Then
                    TDataRc.MoveLast()
                    SumNumbers()
                    TDataRc.MoveFirst()
                    ' Must follow SumNumbers so KgAll and KgS are final before the header update;
                    ' MoveFirst lets the insert loop below read the records in order.
                    Read_NumRec_Ship_E(TNumRec, "", MyT5, TNumInv.Text)
                    ' Add_Rec_Empty creates the header that the following update fills; its
                    ' returned T_NumRec is the Number used in the Where clause and as the Number
                    ' of every detail row.
                    T_NumRec = Add_Rec_Empty(5, "Ship_E")
                    ' Target invoice, NumErs and City come from the user's choice; range and
                    ' weights come from the computations above; everything else is copied from the
                    ' source header. Text goes through SqlText, numbers are concatenated as they
                    ' are, and Date is reformatted with S_Date.
                    Data_UpDate("Ship_E", "[NumB] = " & MyT5 & ", [NumRec] = '" & SqlText(TNumRec) & "'" & _
                    ", [NumInv] = " & TNumInv.Text & _
                    ", [Code] = " & DS.Tables("Ship_E").Rows(ij)("Code").ToString & _
                    ", [Date] = '" & Format(CDate(DS.Tables("Ship_E").Rows(ij)("Date").ToString), S_Date) & _
                    "', [City] = '" & SqlText(TCity.Text) & _
                    "', [NumErs] = '" & SqlText(TNumErs.Text) & _
                    "', [FCode] = '" & SqlText(DS.Tables("Ship_E").Rows(ij)("FCode")) & _
                    "', [FNameA] = '" & SqlText(DS.Tables("Ship_E").Rows(ij)("FNameA")) & _
                    "', [FAddrA] = '" & SqlText(DS.Tables("Ship_E").Rows(ij)("FAddrA")) & _
                    "', [FNameE] = '" & SqlText(DS.Tables("Ship_E").Rows(ij)("FNameE")) & _
                    "', [FAddrE] = '" & SqlText(DS.Tables("Ship_E").Rows(ij)("FAddrE")) & _
                    "', [FPhone] = '" & SqlText(DS.Tables("Ship_E").Rows(ij)("FPhone")) & _
                    "', [TCode] = '" & SqlText(DS.Tables("Ship_E").Rows(ij)("TCode")) & _
                    "', [TNameA] = '" & SqlText(DS.Tables("Ship_E").Rows(ij)("TNameA")) & _
                    "', [TAddrA] = '" & SqlText(DS.Tables("Ship_E").Rows(ij)("TAddrA")) & _
                    "', [TNameE] = '" & SqlText(DS.Tables("Ship_E").Rows(ij)("TNameE")) & _
                    "', [TAddrE] = '" & SqlText(DS.Tables("Ship_E").Rows(ij)("TAddrE")) & _
                    "', [TPhone] = '" & SqlText(DS.Tables("Ship_E").Rows(ij)("TPhone")) & _
                    "', [OCode] = '" & SqlText(DS.Tables("Ship_E").Rows(ij)("OCode")) & _
                    "', [ONameA] = '" & SqlText(DS.Tables("Ship_E").Rows(ij)("ONameA")) & _
                    "', [OAddrA] = '" & SqlText(DS.Tables("Ship_E").Rows(ij)("OAddrA")) & _
                    "', [ONameE] = '" & SqlText(DS.Tables("Ship_E").Rows(ij)("ONameE")) & _
                    "', [OAddrE] = '" & SqlText(DS.Tables("Ship_E").Rows(ij)("OAddrE")) & _
                    "', [OPhone] = '" & SqlText(DS.Tables("Ship_E").Rows(ij)("OPhone")) & _
                    "', [Money1] = '" & SqlText(DS.Tables("Ship_E").Rows(ij)("Money1")) & _
                    "', [RMoney1] = '" & SqlText(DS.Tables("Ship_E").Rows(ij)("RMoney1")) & _
                    "', [SolM1] = " & DS.Tables("Ship_E").Rows(ij)("SolM1").ToString & _
                    ", [Money2] = '" & SqlText(DS.Tables("Ship_E").Rows(ij)("Money2")) & _
                    "', [RMoney2] = '" & SqlText(DS.Tables("Ship_E").Rows(ij)("RMoney2")) & _
                    "', [SolM2] = " & DS.Tables("Ship_E").Rows(ij)("SolM2").ToString & _
                    ", [NumTard] = " & MyT1 & _
                    ", [FromTard] = " & MyT2 & _
                    ", [ToTard] = " & MyT4 & _
                    ", [KgAll] = " & Math.Round(KgAll, Users_Digits) & _
                    ", [KgS] = " & Math.Round(KgS, Users_Digits) & _
                    ", [KgO] = " & DS.Tables("Ship_E").Rows(ij)("KgO").ToString & _
                    ", [SolKg] = " & DS.Tables("Ship_E").Rows(ij)("SolKg").ToString & _
                    ", [Sum01] = " & DS.Tables("Ship_E").Rows(ij)("Sum01").ToString & _
                    ", [Sum02] = " & DS.Tables("Ship_E").Rows(ij)("Sum02").ToString & _
                    ", [Sum03] = " & DS.Tables("Ship_E").Rows(ij)("Sum03").ToString & _
                    ", [Sum04] = " & DS.Tables("Ship_E").Rows(ij)("Sum04").ToString & _
                    ", [Sum05] = " & DS.Tables("Ship_E").Rows(ij)("Sum05").ToString & _
                    ", [Sum06] = " & DS.Tables("Ship_E").Rows(ij)("Sum06").ToString & _
                    ", [Sum07] = " & DS.Tables("Ship_E").Rows(ij)("Sum07").ToString & _
                    ", [Sum08] = " & DS.Tables("Ship_E").Rows(ij)("Sum08").ToString & _
                    ", [Sum09] = " & DS.Tables("Ship_E").Rows(ij)("Sum09").ToString & _
                    ", [Sum10] = " & DS.Tables("Ship_E").Rows(ij)("Sum10").ToString & _
                    ", [Text01] = '" & SqlText(DS.Tables("Ship_E").Rows(ij)("Text01")) & _
                    "', [Text02] = '" & SqlText(DS.Tables("Ship_E").Rows(ij)("Text02")) & _
                    "', [Text03] = '" & SqlText(DS.Tables("Ship_E").Rows(ij)("Text03")) & _
                    "', [Text04] = '" & SqlText(DS.Tables("Ship_E").Rows(ij)("Text04")) & _
                    "', [Text05] = '" & SqlText(DS.Tables("Ship_E").Rows(ij)("Text05")) & _
                    "', [Note] = '" & SqlText(DS.Tables("Ship_E").Rows(ij)("Note")) & _
                    "', [UserName] = '" & SqlText(Users_UserName) & _
                    "', [LastDate] = '" & Format(Now.Date, S_Date) & "'", " Where [Number] = " & T_NumRec)
                    ' NumP is renumbered 1, 2, 3... in temp-table order rather than keeping the
                    ' source values; Num_G is written as 0.
                    MyT5 = 1
                    TTyA = ""
                    Do While TDataRc.EOF = False
                        Data_Insert("Ship_F", "[Number], [NumP], [NumInv], [NumErs], [NumTrd], [FrmTrd], [ToTrd], [DescA], [DescE], [TypeA], [TypeE], [Num], [KgOne], [S1], [S2], [S3], [KgAll], [First], [SNum], [SKgOne], [Quality], [SSize], [SolOne], [SolAll], [PType], [Num_G], [Stock]", T_NumRec & ", " & MyT5 & ", " & TNumInv.Text & ", '" & SqlText(TNumErs.Text) & "', " & TDataRc.Fields("NumTrd").Value & ", " & TDataRc.Fields("FrmTrd").Value & ", " & TDataRc.Fields("ToTrd").Value & ", '" & SqlText(TDataRc.Fields("DescA").Value) & "', '" & SqlText(TDataRc.Fields("DescE").Value) & "', '" & SqlText(TDataRc.Fields("TypeA").Value) & "', '" & SqlText(TDataRc.Fields("TypeE").Value) & "', " & TDataRc.Fields("Num").Value & ", " & TDataRc.Fields("KgOne").Value & ", " & TDataRc.Fields("S1").Value & ", " & TDataRc.Fields("S2").Value & ", " & TDataRc.Fields("S3").Value & ", " & TDataRc.Fields("KgAll").Value & ", " & TDataRc.Fields("First").Value & ", " & TDataRc.Fields("SNum").Value & ", " & TDataRc.Fields("SKgOne").Value & ", '" & SqlText(TDataRc.Fields("Quality").Value) & "', '" & SqlText(TDataRc.Fields("SSize").Value) & "', " & TDataRc.Fields("SolOne").Value & ", " & TDataRc.Fields("SolAll").Value & ", '" & SqlText(TDataRc.Fields("PType").Value) & "', 0, '" & SqlText(TDataRc.Fields("Stock").Value) & "'")
                        TDataRc.MoveNext()
                        MyT5 += 1
                    Loop
                    ' Reads back the distinct DescA values of the details just inserted.
                    If DatabaseType = True Then
                        Adapt = New SqlClient.SqlDataAdapter("SELECT [DescA] FROM [Ship_F] Where [Number] = " & T_NumRec & " Group By [DescA]", GSQLConnection)
                        Adapt.Fill(DS, "Ship_F")
                    Else
                        AAdapt = New OleDb.OleDbDataAdapter("SELECT [DescA] FROM [Ship_F] Where [Number] = " & T_NumRec & " Group By [DescA]", AccessConnection)
                        AAdapt.Fill(DS, "Ship_F")
                    End If
                    ' Joins them with " - ", for example A and B give "A - B", and stores the
                    ' result in the new header's Goods.
                    For ij2 As Integer = 0 To DS.Tables("Ship_F").Rows.Count - 1
                        If TTyA = "" Then
                            TTyA = DS.Tables("Ship_F").Rows(ij2)("DescA").ToString
                        Else
                            TTyA = TTyA & " - " & DS.Tables("Ship_F").Rows(ij2)("DescA").ToString
                        End If
                    Next ij2
                    Data_UpDate("Ship_E", "[Goods] = '" & SqlText(TTyA) & "'", " Where [Number] = " & T_NumRec)
                    DS.Tables("Ship_F").Clear()
                End If
                ' Closed for every header, whether or not rows were copied, so the next Open_Rec
                ' starts fresh.
                TDataRc.Close()
            Next ij
            ' Clearing the whole DataSet matters because it outlives this click; otherwise the
            ' next run would loop over stale Ship_E rows too.
            DS.Clear()
            dbTemp.Close()
            Me.Cursor = Cursors.Default
            Close_Net()
        End If
        Exit Sub
CopyErr:
        ' State 1 is ADO's open state; only open objects are closed. Headers and details written
        ' before the failure are left as they are.
        If TDataRc.State = 1 Then TDataRc.Close()
        If dbTemp.State = 1 Then dbTemp.Close()
        DS.Clear()
        Me.Cursor = Cursors.Default
        Close_Net()
        MsgBox(Err.Description, MsgBoxStyle.Critical, STitle)
    End Sub
End Class
