' Loads, checks and saves one shipment record: a header row in Ship_A and its line items in
' Ship_B. DatabaseType chooses between SqlClient and OleDb. Fill_Card resets the controls, reads
' the Ship_A row whose Number equals NumRec, and then calls Majed, Ref and SumNumbers. S_Save runs
' the checks and Is_Older before SS_Save writes anything. Form-level fields carry state between
' the calls: NumRec identifies the record (0 means not stored yet), Stage1 and LNumErs are set at
' load time and read at save time, and Ok holds each check's result.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Partial Public Class FrmBN2
    Inherits System.Windows.Forms.Form

    Private Sub Fill_Card()
        ' With On Error Resume Next, a failing statement is skipped and the rest of the load still
        ' runs.
        On Error Resume Next
        ' Stage1 and the controls are reset to defaults first. A new record (no Ship_A row) then
        ' keeps these values, taken from the Users_* fields and tCity.
        Stage1 = ""
        SMoney.Text = Users_Money3
        RMoney.Text = Users_RmzMoney3
        SolM.Text = Users_SolM3
        SLocked.Checked = False
        SDate.Value = Now.Date
        Customer.Text = ""
        City.Text = tCity
        SSLocked = ""
        Text10.SelectedIndex = -1
        Txt08.Text = ""
        Txt10.Text = ""
        SolAll.Text = 0
        KgAll.Text = 0
        KgNet.Text = 0
        NumTard.Text = 0
        Name1.Text = Users_Name4
        Code1.Text = Users_Code4
        Name2.Text = Users_Name3
        Code2.Text = Users_Code3
        FNameA.Text = ""
        FAddrA.Text = ""
        TNameA.Text = ""
        TAddrA.Text = ""
        FNameE.Text = ""
        FAddrE.Text = ""
        TNameE.Text = ""
        TAddrE.Text = ""
        Note1.Text = ""
        Note2.Text = ""
        Note3.Text = ""
        Note4.Text = ""
        ' LNumErs stays empty unless an existing row is found. SS_Save only updates Ship_E and
        ' Ship_F when LNumErs is not empty.
        Read_NumErs_Ship_A(NumErs.Text)
        LNumErs = ""
        If DatabaseType Then
            ' Fill appends rows to DS's Ship_A table. Rows(0) is this record only because DS.Clear
            ' at the end of the previous fill removed the earlier rows.
            Adapt = New SqlDataAdapter("SELECT * FROM [Ship_A] Where [Number] = " & NumRec, GSQLConnection)
            Adapt.Fill(DS, "Ship_A")
            Adapt.Dispose()
        Else
            AAdapt = New OleDbDataAdapter("SELECT * FROM [Ship_A] Where [Number] = " & NumRec, AccessConnection)
            AAdapt.Fill(DS, "Ship_A")
            AAdapt.Dispose()
        End If
        If DS.Tables("Ship_A").Rows.Count > 0 Then
            Stage1 = DS.Tables("Ship_A").Rows(0).Item("Stage1").ToString
            LNumErs = DS.Tables("Ship_A").Rows(0).Item("NumErs").ToString
            NumErs.Text = DS.Tables("Ship_A").Rows(0).Item("NumErs").ToString
            SDate.Value = DS.Tables("Ship_A").Rows(0).Item("Date").ToString
            SMoney.Text = DS.Tables("Ship_A").Rows(0).Item("Money").ToString
            RMoney.Text = DS.Tables("Ship_A").Rows(0).Item("RMoney").ToString
            SolM.Text = DS.Tables("Ship_A").Rows(0).Item("SolM").ToString
            ' LRMoney and LSolM get a second copy of the stored RMoney and SolM.
            LRMoney.Text = DS.Tables("Ship_A").Rows(0).Item("RMoney").ToString
            LSolM.Text = DS.Tables("Ship_A").Rows(0).Item("SolM").ToString
            Customer.Text = DS.Tables("Ship_A").Rows(0).Item("Customer").ToString
            City.Text = DS.Tables("Ship_A").Rows(0).Item("City").ToString
            Text10.Text = DS.Tables("Ship_A").Rows(0).Item("Text10").ToString
            Txt08.Text = DS.Tables("Ship_A").Rows(0).Item("Txt08").ToString
            Txt10.Text = DS.Tables("Ship_A").Rows(0).Item("Txt10").ToString
            Code1.Text = DS.Tables("Ship_A").Rows(0).Item("Code1").ToString
            Name1.Text = DS.Tables("Ship_A").Rows(0).Item("Name1").ToString
            NumCode1 = DS.Tables("Ship_A").Rows(0).Item("NumCode1").ToString
            Code2.Text = DS.Tables("Ship_A").Rows(0).Item("Code2").ToString
            Name2.Text = DS.Tables("Ship_A").Rows(0).Item("Name2").ToString
            NumCode2 = DS.Tables("Ship_A").Rows(0).Item("NumCode2").ToString
            FNameA.Text = DS.Tables("Ship_A").Rows(0).Item("FNameA").ToString
            FAddrA.Text = DS.Tables("Ship_A").Rows(0).Item("FAddrA").ToString
            TNameA.Text = DS.Tables("Ship_A").Rows(0).Item("TNameA").ToString
            TAddrA.Text = DS.Tables("Ship_A").Rows(0).Item("TAddrA").ToString
            FNameE.Text = DS.Tables("Ship_A").Rows(0).Item("FNameE").ToString
            FAddrE.Text = DS.Tables("Ship_A").Rows(0).Item("FAddrE").ToString
            TNameE.Text = DS.Tables("Ship_A").Rows(0).Item("TNameE").ToString
            TAddrE.Text = DS.Tables("Ship_A").Rows(0).Item("TAddrE").ToString
            Note1.Text = DS.Tables("Ship_A").Rows(0).Item("Note1").ToString
            Note2.Text = DS.Tables("Ship_A").Rows(0).Item("Note2").ToString
            Note3.Text = DS.Tables("Ship_A").Rows(0).Item("Note3").ToString
            Note4.Text = DS.Tables("Ship_A").Rows(0).Item("Note4").ToString
            ' A Locked value of exactly "X" locks the record. Any other value, including empty,
            ' leaves it unlocked. SSLocked mirrors the checkbox so SS_Save can write it back.
            If DS.Tables("Ship_A").Rows(0).Item("Locked").ToString = "X" Then
                SLocked.Checked = True
                SSLocked = "X"
            Else
                SLocked.Checked = False
                SSLocked = ""
            End If
            Me.Text = "إرسالية الشحن - نموذج " & Type_Code & " / " & DS.Tables("Ship_A").Rows(0).Item("UserName").ToString
        Else
            Me.Text = "إرسالية الشحن - نموذج " & Type_Code & " / " & Users_UserName & " - جديد"
        End If
        ' Majed sets the buttons for the current NumRec. SumNumbers then recomputes the totals
        ' from the grid.
        Majed()
        Ref()
        SumNumbers()
        ' Stored totals overwrite the ones SumNumbers just computed, so a saved record shows the
        ' totals it was saved with.
        If DS.Tables("Ship_A").Rows.Count > 0 Then
            SolAll.Text = DS.Tables("Ship_A").Rows(0).Item("SolAll").ToString
            NumTard.Text = DS.Tables("Ship_A").Rows(0).Item("NumTard").ToString
            KgAll.Text = DS.Tables("Ship_A").Rows(0).Item("KgAll").ToString
            KgNet.Text = DS.Tables("Ship_A").Rows(0).Item("KgNet").ToString
        End If
        ' Clears every table in DS so the next Fill_Card starts from an empty Ship_A table.
        DS.Clear()
    End Sub
    Private Sub Is_Older()
        On Error Resume Next
        If DatabaseType Then
            ' Doubling single quotes keeps a NumErs such as 12'A inside the SQL literal.
            GSQLCmd.CommandText = "Select [Number] From [Ship_A] Where [NumErs] = '" & Replace(NumErs.Text, "'", "''") & "'"
            GDR = GSQLCmd.ExecuteReader()
            ' Ok is True when no row has this NumErs, or when the first matching row is this
            ' record. For example, with NumRec 15, a match on record 15 passes and a match on
            ' record 20 fails.
            GDR.Read()
            If GDR.HasRows = False Then
                Ok = True
            Else
                If GDR.Item("Number") = NumRec Then
                    Ok = True
                ElseIf GDR.Item("Number") <> NumRec Then
                    Ok = False
                End If
            End If
            GDR.Close()
        Else
            AccessCmd.CommandText = "Select [Number] From [Ship_A] Where [NumErs] = '" & Replace(NumErs.Text, "'", "''") & "'"
            AccessDR = AccessCmd.ExecuteReader()
            AccessDR.Read()
            If AccessDR.HasRows = False Then
                Ok = True
            Else
                If AccessDR.Item("Number") = NumRec Then
                    Ok = True
                ElseIf AccessDR.Item("Number") <> NumRec Then
                    Ok = False
                End If
            End If
            AccessDR.Close()
        End If
    End Sub
    Private Sub SS_Save()
        On Error Resume Next
        Cursor = Cursors.WaitCursor
        ' j starts at 1 and goes up only after a row is inserted. NumP therefore numbers the saved
        ' rows 1, 2, 3, and skipped blank grid rows leave no gaps.
        j = 1
        Open_Net()
        If NumRec > 0 Then
            ' Ship_B lines are replaced rather than edited: rows for this record and Type_Code are
            ' deleted, then rewritten from the grid below.
            Data_Delete("Ship_B", " Where [Number] = " & NumRec & " And [Code] = " & Type_Code)
        End If
        ' Stage1 is filled only on the first save, from SDate. Later saves write back the value
        ' loaded by Fill_Card, so it keeps its first value.
        If Stage1 = "" Then
            Stage1 = SDate.Value
        End If
        ' An unsaved record gets its Number from Add_Rec_Empty before the update. All later
        ' statements then target that row.
        If NumRec = 0 Then
            NumRec = Add_Rec_Empty(1, "Ship_A")
        End If
        ' Text fields are quoted and escaped with SqlStr. SolM, NumTard, the weights and SolAll go
        ' through Val, so "12.5kg" is stored as 12.5 and non-numeric text as 0. NumCode1 and
        ' NumCode2 are inserted unquoted.
        Data_UpDate("Ship_A", "[Stage1] = '" & SqlStr(Stage1) & "', [Date] = '" & Format(SDate.Value, S_Date) _
                & "', [Customer] = '" & SqlStr(Customer.Text) _
                & "', [City] = '" & SqlStr(City.Text) _
                & "', [NumErs] = '" & SqlStr(NumErs.Text) _
                & "', [FNameA] = '" & SqlStr(FNameA.Text) _
                & "', [FAddrA] = '" & SqlStr(FAddrA.Text) _
                & "', [TNameA] = '" & SqlStr(TNameA.Text) _
                & "', [TAddrA] = '" & SqlStr(TAddrA.Text) _
                & "', [FNameE] = '" & SqlStr(FNameE.Text) _
                & "', [FAddrE] = '" & SqlStr(FAddrE.Text) _
                & "', [TNameE] = '" & SqlStr(TNameE.Text) _
                & "', [TAddrE] = '" & SqlStr(TAddrE.Text) _
                & "', [Money] = '" & SqlStr(SMoney.Text) _
                & "', [RMoney] = '" & SqlStr(RMoney.Text) _
                & "', [SolM] = " & Val(SolM.Text) _
                & ", [NumTard] = " & Val(NumTard.Text) _
                & ", [KgAll] = " & Val(KgAll.Text) _
                & ", [KgNet] = " & Val(KgNet.Text) _
                & ", [SolAll] = " & Val(SolAll.Text) _
                & ", [Text10] = '" & SqlStr(Text10.Text) _
                & "', [Txt08] = '" & SqlStr(Txt08.Text) _
                & "', [Txt10] = '" & SqlStr(Txt10.Text) _
                & "', [Note1] = '" & SqlStr(Note1.Text) _
                & "', [Note2] = '" & SqlStr(Note2.Text) _
                & "', [Note3] = '" & SqlStr(Note3.Text) _
                & "', [Note4] = '" & SqlStr(Note4.Text) _
                & "', [Locked] = '" & SqlStr(SSLocked) _
                & "', [NumCode1] = " & NumCode1 _
                & ", [Code1] = '" & SqlStr(Code1.Text) _
                & "', [Name1] = '" & SqlStr(Name1.Text) _
                & "', [NumCode2] = " & NumCode2 _
                & ", [Code2] = '" & SqlStr(Code2.Text) _
                & "', [Name2] = '" & SqlStr(Name2.Text) _
                & "', [UserName] = '" & SqlStr(Users_UserName) _
                & "', [LastDate] = '" & Format(Now.Date, S_Date) & "'", _
                " Where [Number] = " & NumRec)
        Dim i As Integer
        With DG
            For i = 0 To .RowCount - 1
                ' A grid row is saved only if column 1 or column 12 has text. Rows with both empty
                ' are skipped.
                If .Item(1, i).Value <> "" Or .Item(12, i).Value <> "" Then
                    ' When Is_Eng is set, columns 12 and 13 fill DescA and TypeA, and columns 1
                    ' and 5 fill DescE and TypeE. Otherwise the pairs are swapped. The other
                    ' columns map the same way in both branches: 9 NumTrd, 4 Num, 8 SolOne, 0
                    ' SolAll, 10 Lines, 11 Gomrok, 7 KgS, 6 KgAll, 2 Quality, 3 SSize.
                    If Is_Eng Then
                        Data_Insert("Ship_B", "[Number], [NumP], [Code], [DescA], [DescE], [TypeA], [TypeE], [NumTrd], [Num], [SolOne], [SolAll], [Lines], [Gomrok], [KgS], [KgAll], [Quality], [SSize]", NumRec & ", " & j & ", " & Type_Code & ", '" _
                                  & SqlStr(.Item(12, i).Value) & "', '" & SqlStr(.Item(1, i).Value) & "', '" & SqlStr(.Item(13, i).Value) & "', '" & SqlStr(.Item(5, i).Value) & "', " _
                                  & Val(.Item(9, i).Value) _
                                  & ", " & Val(.Item(4, i).Value) & ", " & Val(.Item(8, i).Value) & ", " & Val(.Item(0, i).Value) & ", '" _
                                  & SqlStr(.Item(10, i).Value) & "', '" _
                                  & SqlStr(.Item(11, i).Value) & "', " _
                                  & Val(.Item(7, i).Value) & ", " _
                                  & Val(.Item(6, i).Value) & ", '" _
                                  & SqlStr(.Item(2, i).Value) & "', '" _
                                  & SqlStr(.Item(3, i).Value) & "'")
                    Else
                        Data_Insert("Ship_B", "[Number], [NumP], [Code], [DescA], [DescE], [TypeA], [TypeE], [NumTrd], [Num], [SolOne], [SolAll], [Lines], [Gomrok], [KgS], [KgAll], [Quality], [SSize]", NumRec & ", " & j & ", " & Type_Code & ", '" _
                                  & SqlStr(.Item(1, i).Value) & "', '" & SqlStr(.Item(12, i).Value) & "', '" & SqlStr(.Item(5, i).Value) & "', '" & SqlStr(.Item(13, i).Value) & "', " _
                                  & Val(.Item(9, i).Value) _
                                  & ", " & Val(.Item(4, i).Value) & ", " & Val(.Item(8, i).Value) & ", " & Val(.Item(0, i).Value) & ", '" _
                                  & SqlStr(.Item(10, i).Value) & "', '" _
                                  & SqlStr(.Item(11, i).Value) & "', " _
                                  & Val(.Item(7, i).Value) & ", " _
                                  & Val(.Item(6, i).Value) & ", '" _
                                  & SqlStr(.Item(2, i).Value) & "', '" _
                                  & SqlStr(.Item(3, i).Value) & "'")
                    End If
                    j = j + 1
                End If
            Next
        End With
        ' Ship_E and Ship_F rows linked by NumInv get the new NumErs, and Ship_E also gets City
        ' and Locked. This only happens for records that had a NumErs when loaded.
        If LNumErs <> "" Then
            Data_UpDate("Ship_E", "[NumErs] = '" & SqlStr(NumErs.Text) & "', [City] = '" & SqlStr(City.Text) & "', [Locked] = '" & SqlStr(SSLocked) & "'", " Where [NumInv] = " & NumRec)
            Data_UpDate("Ship_F", "[NumErs] = '" & SqlStr(NumErs.Text) & "'", " Where [NumInv] = " & NumRec)
        End If
        ' The title drops the new-record marker set by Fill_Card and shows the current user.
        Me.Text = "إرسالية الشحن - نموذج " & Type_Code & " / " & Users_UserName
        Close_Net()
        Cursor = Cursors.Default
    End Sub
    Private Function SqlStr(ByVal Value As Object) As String
        ' Convert.ToString turns Nothing into an empty string, so empty grid cells are stored as
        ' ''. Quotes are doubled, so O'Neil becomes O''Neil.
        Return Replace(Convert.ToString(Value), "'", "''")
    End Function
    Private Sub S_Save()
        On Error Resume Next
        ' Checks run in a fixed order, and only the first failure is reported; each failure sets
        ' Ok to False. For example, when Users_Check(5) is set, KgAll 90 with KgNet 100 is refused
        ' before the account or NumErs checks run.
        If Val(KgAll.Text) < Val(KgNet.Text) And Users_Check(5) = True Then
            MsgBox("لا تستطيع الحفظ لأن الوزن القائم أقل من الوزن الصافي", MsgBoxStyle.Exclamation, STitle)
            Ok = False
            DG.Focus()
        Else
            If NumCode1 = 0 Then
                MsgBox("لا تستطيع الحفظ دون إدخال حساب الرحلة", MsgBoxStyle.Exclamation, STitle)
                Code1.Focus()
                Ok = False
            Else
                ' Is_Older sets Ok, which decides whether SS_Save runs. It runs before any writes,
                ' so a duplicate NumErs changes nothing in the database.
                Is_Older()
                If Ok = True Then
                    SS_Save()
                    ' Majed runs again because SS_Save may have just given NumRec a value, which
                    ' enables the buttons that need a stored record.
                    Majed()
                    Is_Save(2) = True
                    NumErs.Focus()
                Else
                    MsgBox("رقم الإرسالية المدخل موجود مسبقاً ، سيتم تغييره أوتوماتيكياً ، قم بالحفظ من جديد", MsgBoxStyle.Exclamation, STitle)
                    ' On a duplicate, Read_NumErs_Ship_A is called again with the current NumErs.
                    ' Nothing is saved, and the user has to save again.
                    Read_NumErs_Ship_A(NumErs.Text)
                    Ok = False
                    NumErs.Focus()
                End If
            End If
        End If
    End Sub
    Private Sub Majed()
        On Error Resume Next
        CmdXml.Enabled = True
        ' Each button's Enabled comes from New_Edit or a Users_CheckL entry picked by a fixed
        ' index.
        CmdSave.Enabled = New_Edit(2)
        CmdNew.Enabled = Users_CheckL(53)
        CmdPrint.Enabled = Users_CheckL(55)
        CmdBM1.Enabled = Users_CheckL(46)
        CmdImp.Enabled = Users_CheckL(58)
        CmdBM2.Enabled = Users_CheckL(56)
        CmdBM3.Enabled = Users_CheckL(57)
        SLocked.Enabled = Users_CheckL(59)
        EditAC.Enabled = Users_CheckL(2)
        MoveAC.Enabled = Users_CheckL(153)
        ' While NumRec is 0 there is no stored record, so the export, print and other record-based
        ' buttons are disabled whatever the user's rights.
        If NumRec = 0 Then
            CmdXml.Enabled = False
            CmdBM3.Enabled = False
            CmdPrint.Enabled = False
            CmdBM1.Enabled = False
            CmdImp.Enabled = False
            CmdBM2.Enabled = False
        End If
    End Sub
    Private Sub SumNumbers()
        On Error Resume Next
        ' Totals start at 0 and stay 0 when DG has no rows.
        KgAll.Text = 0
        KgNet.Text = 0
        NumTard.Text = 0
        SolAll.Text = 0
        If DG.RowCount > 0 Then
            Dim i As Integer
            With DG
                For i = 0 To .RowCount - 1
                    ' Each total is the running textbox value plus the cell, both through Val, so
                    ' blank or non-numeric cells add 0. Columns 6, 7, 9 and 0 match the KgAll,
                    ' KgS, NumTrd and SolAll columns saved to Ship_B.
                    KgAll.Text = Val(KgAll.Text) + Val(.Item(6, i).Value)
                    KgNet.Text = Val(KgNet.Text) + Val(.Item(7, i).Value)
                    NumTard.Text = Val(NumTard.Text) + Val(.Item(9, i).Value)
                    SolAll.Text = Val(SolAll.Text) + Val(.Item(0, i).Value)
                Next
            End With
            ' Sums are rounded to Users_Digits places, for example 10.456 + 2.1 = 12.556 becomes
            ' 12.56 with 2 digits. NumTard is not rounded.
            KgAll.Text = Math.Round(Val(KgAll.Text), Users_Digits)
            KgNet.Text = Math.Round(Val(KgNet.Text), Users_Digits)
            SolAll.Text = Math.Round(Val(SolAll.Text), Users_Digits)
        End If
    End Sub
    Private Sub CmdInsert_Click(ByVal sender As Object, ByVal e As EventArgs) Handles CmdInsert.Click
        On Error Resume Next
        ' In an empty grid the new row goes at index 0 and its first cell becomes current.
        If DG.RowCount = 0 Then
            DG.Rows.Insert(0)
            DG.CurrentCell = DG.Rows(0).Cells(0)
        Else
            ' Inserting after the current row leaves the current index unchanged, so index + 1 is
            ' the new row. The focus moves there and stays in the same column.
            DG.Rows.Insert(DG.CurrentRow.Index + 1)
            DG.CurrentCell = DG.Rows(DG.CurrentRow.Index + 1).Cells(DG.CurrentCell.ColumnIndex)
        End If
    End Sub
End Class
