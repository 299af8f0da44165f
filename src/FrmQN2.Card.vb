' Loads, edits and saves a cash voucher card, with a header record in ACC_D and its lines in
' ACC_E, against a SQL Server or an OleDb database chosen by DatabaseType. Fill_Card puts the
' header for NumRec onto the form, or a fresh book number when no record exists. pEditGrid routes
' a keystroke on a DG cell to the editor control for that column. Is_Older checks that the typed
' reference number belongs to no other voucher. SS_Save writes the header, rebuilds every line and
' posts them through Make_HR. They share NumRec, Send, i, k and the tables filled into DS, which
' is cleared after lookups so the next Fill starts from empty tables.
Imports System.Data.OleDb
Partial Public Class FrmQN2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Doubles every single quote so text can sit inside a quoted SQL literal; for example a'b
    ''' becomes a''b. A Nothing value becomes an empty string through Convert.ToString.
    ''' </summary>
    Private Function Sql_Text(ByVal Value As Object) As String
        Return Convert.ToString(Value).Replace("'", "''")
    End Function

    ''' <summary>
    ''' Must be True, together with key code 113, for pEditGrid to open the editor holding the
    ''' cell's current value rather than a cleared editor.
    ''' </summary>
    Dim bF2Key As Boolean
    ''' <summary>
    ''' Enter (13) and Escape (27) are ignored. Otherwise column 4 or 5 opens ACombo1, filled from
    ''' ACC_X notes or from Read_SMoney, column 8 opens the TDate picker and any other column opens
    ''' Text1. Activation_Item receives 1, 3 or 2 for those editors.
    ''' </summary>
    Private Sub pEditGrid(ByVal KeyCode As Char, ByVal Col As Integer, ByVal Row As Integer)
        ' Any failing statement, such as a cell value that cannot be converted, is skipped and the
        ' next one runs.
        On Error Resume Next
        If (Asc(KeyCode) <> 13) And (Asc(KeyCode) <> 27) Then
            ' Keeps the cell's existing value in the editor instead of replacing it with the typed
            ' key.
            If Asc(KeyCode) = 113 And bF2Key Then
                If Col = 4 Then
                    Read_Text(ACombo1, "ACC_X", "Note")
                    Activation_Item(1)
                    ACombo1.Text = DG.Item(Col, Row).Value
                Else
                    If Col = 5 Then
                        Read_SMoney(ACombo1)
                        Activation_Item(1)
                        ACombo1.Text = DG.Item(Col, Row).Value
                    Else
                        If Col = 8 Then
                            Activation_Item(3)
                            ' An empty date cell starts the picker at the voucher header date
                            ' SDate.
                            If DG.Item(Col, Row).Value = "" Then
                                TDate.Value = SDate.Value
                            Else
                                TDate.Value = DG.Item(Col, Row).Value
                            End If
                        Else
                            Activation_Item(2)
                            Text1.Text = DG.Item(Col, Row).Value
                        End If
                    End If
                End If
                ' Moves the caret to the end of the copied text. The date picker has no caret, so
                ' column 8 is left out.
                If Col <> 8 Then SendKeys.Send("{End}")
            Else
                ' Opens a cleared editor and replays the typed key into it through SendKeys, so
                ' typing on a cell begins a fresh value.
                If Col = 4 Then
                    Read_Text(ACombo1, "ACC_X", "Note")
                    Activation_Item(1)
                    ACombo1.Text = ""
                    SendKeys.Send(SendKeyText(KeyCode))
                Else
                    If Col = 5 Then
                        Read_SMoney(ACombo1)
                        Activation_Item(1)
                        ACombo1.Text = ""
                        SendKeys.Send(SendKeyText(KeyCode))
                    Else
                        If Col = 8 Then
                            Activation_Item(3)
                            If DG.Item(Col, Row).Value = "" Then
                                TDate.Value = SDate.Value
                            Else
                                TDate.Value = DG.Item(Col, Row).Value
                            End If
                        Else
                            Activation_Item(2)
                            Text1.Text = ""
                            SendKeys.Send(SendKeyText(KeyCode))
                            SendKeys.Send("{End}")
                        End If
                    End If
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' MR True first resets the currency, rate and default account fields from the Users_ values.
    ''' Then the ACC_D row whose Number is NumRec is read into the controls. When no such row
    ''' exists, a new book number is taken from Read_NumB_ACC_D and the title is marked as new.
    ''' </summary>
    Private Sub Fill_Card(ByVal MR As Boolean)
        On Error Resume Next
        If MR = True Then
            SolM.Text = Users_SolM
            CodeD.Text = Users_Code1
            NameD.Text = Users_Name1
            SMoney.Text = Users_Money
            RMoney.Text = Users_RmzMoney
        End If
        ' Defaults that stay in place when no stored record overrides them.
        SDate.Value = Now.Date
        NumB.Text = ""
        SP.Checked = False
        Audit.Checked = False
        Note.Text = ""
        Send = False
        SNumRec.Text = ""
        If DatabaseType = True Then
            Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_D] Where [Number] = " & NumRec, GSQLConnection)
            Adapt.Fill(DS, "ACC_D")
        Else
            AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_D] Where [Number] = " & NumRec, AccessConnection)
            AAdapt.Fill(DS, "ACC_D")
        End If
        If DS.Tables("ACC_D").Rows.Count > 0 Then
            NumB.Text = DS.Tables("ACC_D").Rows(0).Item("NumB").ToString()
            SNumRec.Text = DS.Tables("ACC_D").Rows(0).Item("NumRec").ToString()
            ' The stored text is converted implicitly to the picker's date value.
            SDate.Value = DS.Tables("ACC_D").Rows(0).Item("Date").ToString()
            SMoney.Text = DS.Tables("ACC_D").Rows(0).Item("Money").ToString()
            RMoney.Text = DS.Tables("ACC_D").Rows(0).Item("RMoney").ToString()
            SolM.Text = DS.Tables("ACC_D").Rows(0).Item("SolM").ToString()
            LRMoney.Text = DS.Tables("ACC_D").Rows(0).Item("RMoney").ToString()
            LSolM.Text = DS.Tables("ACC_D").Rows(0).Item("SolM").ToString()
            Note.Text = DS.Tables("ACC_D").Rows(0).Item("Note").ToString()
            Maden.Text = DS.Tables("ACC_D").Rows(0).Item("Maden").ToString()
            Daen.Text = DS.Tables("ACC_D").Rows(0).Item("Daen").ToString()
            Betwen.Text = DS.Tables("ACC_D").Rows(0).Item("Betwen").ToString()
            ' The text of the boolean columns, "True" or "False", is converted implicitly to
            ' Boolean for SP, Audit and Send.
            SP.Checked = DS.Tables("ACC_D").Rows(0).Item("SP").ToString()
            Audit.Checked = DS.Tables("ACC_D").Rows(0).Item("Audit").ToString()
            Send = DS.Tables("ACC_D").Rows(0).Item("Send").ToString()
            CodeD.Text = DS.Tables("ACC_D").Rows(0).Item("CodeD").ToString()
            NameD.Text = DS.Tables("ACC_D").Rows(0).Item("NameD").ToString()
            NumCodeD = DS.Tables("ACC_D").Rows(0).Item("NumCodeD").ToString()
            Me.Text = "سند نقدي يومي / " & DS.Tables("ACC_D").Rows(0).Item("UserName").ToString()
        Else
            ' i is passed in and then read back as the next book number for this voucher kind.
            Read_NumB_ACC_D("سند نقدي", i, SNumRec.Text)
            NumB.Text = i
            Me.Text = "سند نقدي يومي / " & Users_UserName & " - جديد"
        End If
        ' Fill appends rows to existing tables, so DS is emptied here so that later fills see only
        ' their own results.
        DS.Clear()
        Majed()
        ' Ref and SumNumbers run whenever MR is True; otherwise they run only when Users_Check(24)
        ' is False.
        If MR = True Then
            Ref()
            SumNumbers(False)
        Else
            If Users_Check(24) = False Then
                Ref()
                SumNumbers(False)
            End If
        End If
    End Sub
    ''' <summary>
    ''' Sets Ok True when no Code 1 voucher has this SNumRec, or when the first matching row is the
    ''' current record NumRec. Sets it False when that row belongs to another voucher. It uses the
    ''' shared command and reader fields for the active database type.
    ''' </summary>
    Private Sub Is_Older()
        On Error Resume Next
        If DatabaseType = True Then
            GSQLCmd.CommandText = "Select [Number] From [ACC_D] Where [Code] = 1 And [NumRec] = '" & Sql_Text(SNumRec.Text) & "'"
            GDR = GSQLCmd.ExecuteReader
            ' Only the first returned row is compared.
            GDR.Read()
            If Not GDR.HasRows Then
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
            AccessCmd.CommandText = "Select [Number] From [ACC_D] Where [Code] = 1 And [NumRec] = '" & Sql_Text(SNumRec.Text) & "'"
            AccessDR = AccessCmd.ExecuteReader
            AccessDR.Read()
            If Not AccessDR.HasRows Then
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
    ''' <summary>
    ''' Saves the voucher in three stages: undo the postings of a previously posted version and
    ''' delete its lines, write the header, and re-insert and optionally post one ACC_E line per
    ''' filled grid row. The local Ok tracks whether a row's account was resolved; the error path
    ''' sets the field Me.Ok instead.
    ''' </summary>
    Private Sub SS_Save(ByVal Is_Ref As Boolean)
        On Error GoTo SaveError
        Dim Ok As Boolean
        Dim Send1 As String = ""
        Dim Send2 As String = ""
        Dim SDate2 As String = ""
        Dim Sol As Double = 0
        Dim R As Integer, j As Integer, D As Integer
        Ok = False
        Me.Cursor = Cursors.WaitCursor
        Open_Net()
        ' k numbers the inserted lines from 1 and is raised only for rows that were actually
        ' inserted.
        k = 1
        If NumRec > 0 Then
            If DatabaseType = True Then
                Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_D] Where [Number] = " & NumRec, GSQLConnection)
                Adapt.Fill(DS, "ACC_D")
            Else
                AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_D] Where [Number] = " & NumRec, AccessConnection)
                AAdapt.Fill(DS, "ACC_D")
            End If
            ' When the stored voucher was posted, each old line is posted again with a negated
            ' amount, using the same debit and credit sides as the posting below, so the balances
            ' return to their state before this voucher.
            If DS.Tables("ACC_D").Rows(0).Item("Send").ToString() = True Then
                If DatabaseType = True Then
                    Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_E] Where [Number] = " & NumRec & " Order By [Num]", GSQLConnection)
                    Adapt.Fill(DS, "ACC_E")
                Else
                    AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_E] Where [Number] = " & NumRec & " Order By [Num]", AccessConnection)
                    AAdapt.Fill(DS, "ACC_E")
                End If
                ' A Maden line posts its account with True and the header account CodeD with
                ' False. A Daen line uses the opposite sides.
                For R = 0 To DS.Tables("ACC_E").Rows.Count - 1
                    If Val(DS.Tables("ACC_E").Rows(R).Item("Maden").ToString()) <> 0 Then
                        Make_HR(-Val(DS.Tables("ACC_E").Rows(R).Item("Maden").ToString()), Val(DS.Tables("ACC_E").Rows(R).Item("SolM").ToString()), DS.Tables("ACC_E").Rows(R).Item("Money").ToString(), True, DS.Tables("ACC_E").Rows(R).Item("Code").ToString())
                        Make_HR(-Val(DS.Tables("ACC_E").Rows(R).Item("Maden").ToString()), Val(DS.Tables("ACC_E").Rows(R).Item("SolM").ToString()), DS.Tables("ACC_E").Rows(R).Item("Money").ToString(), False, DS.Tables("ACC_D").Rows(0).Item("CodeD").ToString())
                    Else
                        Make_HR(-Val(DS.Tables("ACC_E").Rows(R).Item("Daen").ToString()), Val(DS.Tables("ACC_E").Rows(R).Item("SolM").ToString()), DS.Tables("ACC_E").Rows(R).Item("Money").ToString(), False, DS.Tables("ACC_E").Rows(R).Item("Code").ToString())
                        Make_HR(-Val(DS.Tables("ACC_E").Rows(R).Item("Daen").ToString()), Val(DS.Tables("ACC_E").Rows(R).Item("SolM").ToString()), DS.Tables("ACC_E").Rows(R).Item("Money").ToString(), True, DS.Tables("ACC_D").Rows(0).Item("CodeD").ToString())
                    End If
                Next
                DS.Tables("ACC_E").Clear()
            End If
            DS.Clear()
            ' The old lines are removed because the grid is always written back in full.
            Data_Delete("ACC_E", " Where [Number] = " & NumRec)
        End If
        ' A new voucher gets its book number and an empty ACC_D row, whose Number becomes NumRec
        ' so the update below can target it.
        If NumRec = 0 Then
            Read_NumB_ACC_D("سند نقدي", i, "")
            NumB.Text = i
            NumRec = Add_Rec_Empty(12, "ACC_D")
        End If
        ' SSend stores a readable text of the posted state next to the boolean Send.
        If Send = True Then
            Send1 = "مرحل"
        Else
            Send1 = "غير مرحل"
        End If
        Data_UpDate("ACC_D", "[NoInv] = 'سند نقدي', [NumB] = " & Val(NumB.Text) & ", [Code] = 1, [Date] = '" & Format(SDate.Value, S_Date) _
                    & "', [NumRec] = '" & Sql_Text(SNumRec.Text) & "', [Maden] = " & Val(Maden.Text) & ", [Daen] = " & Val(Daen.Text) & ", [Betwen] = " & Val(Betwen.Text) _
                    & ", [Money] = '" & Sql_Text(SMoney.Text) & "', [RMoney] = '" & Sql_Text(RMoney.Text) & "', [SolM] = " & Val(SolM.Text) & ", [CodeD] = '" & Sql_Text(CodeD.Text) _
                    & "', [NameD] = '" & Sql_Text(NameD.Text) & "', [NumCodeD] = " & NumCodeD & ", [Note] = '" & Sql_Text(Note.Text) & "', [SP] = " & Change_To_String(SP.Checked) _
                    & ", [Audit] = " & Change_To_String(Audit.Checked) _
                    & ", [Send] = " & Change_To_String(Send) & ", [SSend] = '" & Send1 & "', [UserName] = '" & Sql_Text(Users_UserName) & "', [LastDate] = '" & Format(Now.Date, S_Date) & "'", _
                    " Where [Number] = " & NumRec)
        With DG
            For R = 0 To .RowCount - 1
                ' Rows with an empty account code in column 2 are skipped.
                If .Item(2, R).Value <> "" Then
                    ' A row with no currency, or with the header currency, takes the header's
                    ' SolM, SMoney and RMoney, and the header RMoney is written into column 7.
                    ' Otherwise the row's own columns 6, 5 and 7 are used.
                    If (.Item(5, R).Value = "" Or .Item(5, R).Value = SMoney.Text) Then
                        Sol = SolM.Text
                        Send2 = SMoney.Text
                        Send1 = RMoney.Text
                        .Item(7, R).Value = Send1
                    Else
                        Sol = .Item(6, R).Value
                        Send2 = .Item(5, R).Value
                        Send1 = .Item(7, R).Value
                    End If
                    ' When no RMoney is known, it is read from the first ACC_Y row with the same
                    ' Money.
                    If Send1 = "" Then
                        If DatabaseType = True Then
                            Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_Y] Where [Money] = '" & Sql_Text(Send2) & "'", GSQLConnection)
                            Adapt.Fill(DS, "ACC_Y")
                        Else
                            AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_Y] Where [Money] = '" & Sql_Text(Send2) & "'", AccessConnection)
                            AAdapt.Fill(DS, "ACC_Y")
                        End If
                        Send1 = DS.Tables("ACC_Y").Rows(0).Item("RMoney").ToString()
                    End If
                    ' A line without its own date in column 8 uses the header date.
                    If .Item(8, R).Value = "" Then SDate2 = Format(SDate.Value, S_Date) Else SDate2 = Format(CDate(.Item(8, R).Value), S_Date)
                    If DatabaseType = True Then
                        Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_A] Where [Code] = '" & Sql_Text(.Item(2, R).Value) & "'", GSQLConnection)
                        Adapt.Fill(DS, "ACC_A")
                    Else
                        AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_A] Where [Code] = '" & Sql_Text(.Item(2, R).Value) & "'", AccessConnection)
                        AAdapt.Fill(DS, "ACC_A")
                    End If
                    ' An unknown account code is created under a main account (SNoName set to the
                    ' fixed text) whose code is a prefix of it.
                    If DS.Tables("ACC_A").Rows.Count = 0 Then
                        DS.Clear()
                        Ok = False
                        i = 0
                        If DatabaseType = True Then
                            Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM [ACC_A] Where [SNoName] = 'رئيسي' Order By [Code] DESC", GSQLConnection)
                            Adapt.Fill(DS, "ACC_A")
                        Else
                            AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_A] Where [SNoName] = 'رئيسي' Order By [Code] DESC", AccessConnection)
                            AAdapt.Fill(DS, "ACC_A")
                        End If
                        ' Main accounts come in descending code order, and each is tested against
                        ' every prefix of the row code, from length 1 to the full length. Example:
                        ' main codes 2, 12 and 1 are tried in that order for row code 1203; 2
                        ' matches no prefix, and 12 equals the two-character prefix, so 12 becomes
                        ' the parent.
                        For j = 0 To DS.Tables("ACC_A").Rows.Count - 1
                            For D = 1 To Len(.Item(2, R).Value)
                                If Mid(.Item(2, R).Value, 1, D) = DS.Tables("ACC_A").Rows(j).Item("Code").ToString() Then
                                    ' The new account copies the parent's Kind and NameKh, takes
                                    ' the line's currency, and gets a Mos one greater than the
                                    ' parent's.
                                    i = Add_Rec_Empty(10, "ACC_A")
                                    Data_UpDate("ACC_A", "[Code] = '" & Sql_Text(.Item(2, R).Value) & "', [Name] = '" & Sql_Text(.Item(3, R).Value) & "', [CodeR] = '" _
                                                & Sql_Text(DS.Tables("ACC_A").Rows(j).Item("Code").ToString()) & "', [NameR] = '" & Sql_Text(DS.Tables("ACC_A").Rows(j).Item("Name").ToString()) _
                                                & "', [NameKh] = '" & Sql_Text(DS.Tables("ACC_A").Rows(j).Item("NameKh").ToString()) & "', [Money] = '" & Sql_Text(Send2) & "', [RMoney] = '" & Sql_Text(Send1) _
                                                & "', [Kind] = '" & Sql_Text(DS.Tables("ACC_A").Rows(j).Item("Kind").ToString()) & "', [Mos] = " & CDbl(DS.Tables("ACC_A").Rows(j).Item("Mos").ToString()) + 1, " Where [Number] = " & i)
                                    Ok = True
                                    Exit For
                                End If
                            Next
                            If Ok = True Then Exit For
                        Next
                    Else
                        ' For an existing account, i holds its Number, which is stored as the
                        ' line's NumCode.
                        i = DS.Tables("ACC_A").Rows(0).Item("Number").ToString()
                        Ok = True
                    End If
                    DS.Clear()
                    ' Rows whose account could not be found or created are not saved and do not
                    ' use up a line number.
                    If Ok = True Then
                        ' Grid column 0 goes to Daen and column 1 goes to Maden.
                        Data_Insert("ACC_E", "[Number], [Num], [Money], [RMoney], [SolM], [NumCode], [Code], [Name], [Daen], [Maden], [Note], [Abeer], [Date]",
                                    NumRec & ", " & k & ", '" & Sql_Text(Send2) & "', '" & Sql_Text(Send1) & "', " & Sol & ", " & i & ", '" & Sql_Text(.Item(2, R).Value) & "', '" & Sql_Text(.Item(3, R).Value) & "', " _
                                    & Val(.Item(0, R).Value) & ", " & Val(.Item(1, R).Value) & ", '" & Sql_Text(.Item(4, R).Value) & "', " & Change_To_String(False) & ", '" & SDate2 & "'")
                        ' Posting is done only when Send is True. A negative result from Make_HR
                        ' on the row's account shows a warning naming the account's code and name.
                        ' The saving still continues.
                        If Send = True Then
                            If Val(.Item(1, R).Value) <> 0 Then
                                If Make_HR(Val(.Item(1, R).Value), Sol, Send2, True, .Item(2, R).Value) < 0 Then
                                    MsgBox("تجاوز الحساب " & .Item(2, R).Value & " - " & .Item(3, R).Value & " اعتماده المخصص", MsgBoxStyle.Exclamation, STitle)
                                End If
                                Make_HR(Val(.Item(1, R).Value), Sol, Send2, False, CodeD.Text)
                            Else
                                If Make_HR(Val(.Item(0, R).Value), Sol, Send2, False, .Item(2, R).Value) < 0 Then
                                    MsgBox("تجاوز الحساب " & .Item(2, R).Value & " - " & .Item(3, R).Value & " اعتماده المخصص", MsgBoxStyle.Exclamation, STitle)
                                End If
                                Make_HR(Val(.Item(0, R).Value), Sol, Send2, True, CodeD.Text)
                            End If
                        End If
                        k = k + 1
                    End If
                End If
            Next
        End With
        Me.Text = "سند نقدي يومي / " & Users_UserName
        Close_Net()
        ' Ref runs only when the caller asks for it.
        If Is_Ref = True Then Ref()
        Me.Cursor = Cursors.Default
        Exit Sub
' Any runtime error jumps here: Me.Ok is cleared, the error text is shown and the connection is
' closed. Statements after the failing one are not run.
SaveError:
        Me.Ok = False
        Me.Cursor = Cursors.Default
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, STitle)
        Close_Net()
    End Sub
End Class
