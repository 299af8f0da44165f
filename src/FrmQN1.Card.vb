' Keeps an ACC_D header and its ACC_E lines in step with the form, against SQL Server when
' DatabaseType is set and an OLE DB source otherwise. Keystrokes on a cell open one of three
' editors, picked by column. Loading fills the header fields for NumRec, or starts a new numbered
' record. Saving first undoes any sent lines through Make_HR with negated amounts, deletes them,
' rewrites the header and reinserts every coded row, creating missing ACC_A accounts on the way.
' All methods share DS and clear it after each read, so each Fill starts from empty tables.
Imports System.Data.SqlClient
Imports System.Data.OleDb
Partial Public Class FrmQN1
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Only while this is True does key code 113 seed the editor with the cell's current value;
    ''' otherwise every key starts the editor empty.
    ''' </summary>
    Dim bF2Key As Boolean
    ''' <summary>
    ''' Routes a key pressed on DG.Item(Col, Row) to an editor: columns 4 and 5 use ACombo1 loaded
    ''' with different lists, column 8 uses TDate, and every other column uses Text1.
    ''' </summary>
    Private Sub pEditGrid(ByVal KeyCode As Char, ByVal Col As Integer, ByVal Row As Integer)
        On Error Resume Next


        ' Enter (13) and Escape (27) open no editor at all.
        If Asc(KeyCode) <> 13 And Asc(KeyCode) <> 27 Then
            ' The F2 branch copies the existing cell value into the editor. The other branch
            ' clears the editor and replays the typed key, so that key becomes the first
            ' character.
            If Asc(KeyCode) = 113 And bF2Key Then 'F2
                If Col = 4 Then
                    Read_Text(ACombo1, "ACC_X", "Note")
                    Activation_Item(1)
                    ACombo1.Text = DG.Item(Col, Row).Value
                ElseIf Col = 5 Then
                    Read_SMoney(ACombo1)
                    Activation_Item(1)
                    ACombo1.Text = DG.Item(Col, Row).Value
                ElseIf Col = 8 Then
                    Activation_Item(3)
                    ' An empty date cell takes the header date SDate, so TDate never receives an
                    ' empty string.
                    If DG.Item(Col, Row).Value = "" Then
                        TDate.Value = SDate.Value
                    Else
                        TDate.Value = DG.Item(Col, Row).Value
                    End If
                Else
                    Activation_Item(2)
                    Text1.Text = DG.Item(Col, Row).Value
                End If
                ' {End} puts the caret after the seeded text. The date editor at column 8 has no
                ' caret to move, so it is skipped.
                If Col <> 8 Then
                    SendKeys.Send("{End}")
                End If
            Else
                If Col = 4 Then
                    Read_Text(ACombo1, "ACC_X", "Note")
                    Activation_Item(1)
                    ACombo1.Text = ""
                    ' SendKeys replays the first keystroke into the newly activated editor, so it
                    ' is not lost.
                    SendKeys.Send(SendKeyText(KeyCode))
                ElseIf Col = 5 Then
                    Read_SMoney(ACombo1)
                    Activation_Item(1)
                    ACombo1.Text = ""
                    SendKeys.Send(SendKeyText(KeyCode))
                ElseIf Col = 8 Then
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
                    ' {End} follows the replayed key so later typing appends after it.
                    SendKeys.Send("{End}")
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Loads the header for NumRec into the form, or prepares a new one when no row exists. MR=True
    ''' also resets the currency fields from the Users_ settings first.
    ''' </summary>
    Private Sub Fill_Card(ByVal MR As Boolean)
        On Error Resume Next
        If MR Then
            SolM.Text = Users_SolM
            NoInv = "سند قيد"
            SMoney.Text = Users_Money
            RMoney.Text = Users_RmzMoney
        End If
        ' Reset before the lookup so that a missing record leaves no values from the previous
        ' card.
        SP.Checked = False
        Audit.Checked = False
        Note.Text = ""
        NumInv = 0
        Send = False
        SDate.Value = Now.Date
        NumB.Text = ""
        SNumRec.Text = ""

        If DatabaseType Then
            Adapt = New SqlDataAdapter("SELECT * FROM [ACC_D] Where [Number] = " & NumRec, GSQLConnection)
            Adapt.Fill(DS, "ACC_D")
            ' BCode stays 0 when no header row is found.
            BCode = 0
        Else
            AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_D] Where [Number] = " & NumRec, AccessConnection)
            AAdapt.Fill(DS, "ACC_D")
            BCode = 0
        End If
        ' Only Rows(0) is read; NumRec is expected to select a single header.
        If DS.Tables("ACC_D").Rows.Count > 0 Then
            BCode = DS.Tables("ACC_D").Rows(0).Item("Code").ToString
            NoInv = DS.Tables("ACC_D").Rows(0).Item("NoInv").ToString
            NumInv = DS.Tables("ACC_D").Rows(0).Item("NumInv").ToString
            NumB.Text = DS.Tables("ACC_D").Rows(0).Item("NumB").ToString
            SNumRec.Text = DS.Tables("ACC_D").Rows(0).Item("NumRec").ToString
            SDate.Value = DS.Tables("ACC_D").Rows(0).Item("Date").ToString

            SMoney.Text = DS.Tables("ACC_D").Rows(0).Item("Money").ToString
            RMoney.Text = DS.Tables("ACC_D").Rows(0).Item("RMoney").ToString
            SolM.Text = DS.Tables("ACC_D").Rows(0).Item("SolM").ToString

            LRMoney.Text = DS.Tables("ACC_D").Rows(0).Item("RMoney").ToString
            LSolM.Text = DS.Tables("ACC_D").Rows(0).Item("SolM").ToString

            Note.Text = DS.Tables("ACC_D").Rows(0).Item("Note").ToString
            Maden.Text = DS.Tables("ACC_D").Rows(0).Item("Maden").ToString
            Daen.Text = DS.Tables("ACC_D").Rows(0).Item("Daen").ToString
            Betwen.Text = DS.Tables("ACC_D").Rows(0).Item("Betwen").ToString
            ' The stored SP, Audit and Send values come back as text and are turned into Booleans
            ' by implicit conversion, so "True"/"False" strings are expected.
            SP.Checked = DS.Tables("ACC_D").Rows(0).Item("SP").ToString

            Audit.Checked = DS.Tables("ACC_D").Rows(0).Item("Audit").ToString

            Send = DS.Tables("ACC_D").Rows(0).Item("Send").ToString
            Me.Text = "سند القيد / " & DS.Tables("ACC_D").Rows(0).Item("UserName").ToString
        Else
            ' No stored header: Read_NumB_ACC_D supplies the next number into i and a suggested
            ' SNumRec, and the title is marked as new.
            Read_NumB_ACC_D("سند قيد", i, SNumRec.Text)
            NumB.Text = i
            Me.Text = "سند القيد / " & Users_UserName & " - جديد"
        End If
        ' DS is shared with the other methods, so it is emptied before any later Fill reuses the
        ' ACC_D table name.
        DS.Clear()

        Majed()
        ' A fresh card (MR) always refreshes. Otherwise the refresh runs only when Users_Check(24)
        ' is False.
        If MR Then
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
    ''' Sets Ok to say whether the SNumRec text is free among Code-0 headers. It is free if no
    ''' header uses it, or if the header using it is NumRec itself.
    ''' </summary>
    Private Sub Is_Older()
        On Error Resume Next
        If DatabaseType Then
            ' Single quotes are doubled so the typed text stays inside the SQL string literal.
            GSQLCmd.CommandText = "Select [Number] From [ACC_D] Where [Code] = 0 And [NumRec] = '" & Replace(SNumRec.Text, "'", "''") & "'"
            GDR = GSQLCmd.ExecuteReader
            GDR.Read()
            If GDR.HasRows = False Then
                Ok = True
            Else
                ' Only the first matching row is compared. Example: NumRec=15 and the match is 15
                ' gives Ok=True; a match of 12 gives Ok=False.
                If GDR.Item("Number") = NumRec Then
                    Ok = True
                ElseIf GDR.Item("Number") <> NumRec Then
                    Ok = False
                End If
            End If
            GDR.Close()
        Else
            AccessCmd.CommandText = "Select [Number] From [ACC_D] Where [Code] = 0 And [NumRec] = '" & Replace(SNumRec.Text, "'", "''") & "'"
            AccessDR = AccessCmd.ExecuteReader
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
    ''' <summary>
    ''' Writes the header and every coded row to ACC_D/ACC_E, and re-posts through Make_HR when Send
    ''' is set. Is_Ref adds a Ref() at the end.
    ''' </summary>
    Private Sub SS_Save(ByVal Is_Ref As Boolean)
        ' Any runtime error jumps to SaveError, which sets Ok=False, shows the message and closes
        ' the connection opened here.
        On Error GoTo SaveError
        Dim SNumCode As String = ""
        Dim StrMoney As String = ""
        Dim STime As String = ""


        Dim SSolM As Double = 0
        Dim RefOK As Boolean = False

        Me.Cursor = Cursors.WaitCursor
        Open_Net()

        ' k is the Num sequence for the inserted ACC_E lines. It starts at 1 and grows only when a
        ' line is actually inserted.
        k = 1
        Dim w, u, v As Integer
        If NumRec > 0 Then
            If DatabaseType Then
                Adapt = New SqlDataAdapter("SELECT * FROM [ACC_D] Where [Number] = " & NumRec, GSQLConnection)
                Adapt.Fill(DS, "ACC_D")
            Else
                AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_D] Where [Number] = " & NumRec, AccessConnection)
                AAdapt.Fill(DS, "ACC_D")
            End If
            ' If the stored header was sent, its old lines were applied through Make_HR and must
            ' be reversed before they are deleted.
            If DS.Tables("ACC_D").Rows(0).Item("Send").ToString Then


                If DatabaseType Then
                    Adapt = New SqlDataAdapter("SELECT * FROM [ACC_E] Where [Number] = " & NumRec & " Order By [Num]", GSQLConnection)
                    Adapt.Fill(DS, "ACC_E")
                Else
                    AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_E] Where [Number] = " & NumRec & " Order By [Num]", AccessConnection)
                    AAdapt.Fill(DS, "ACC_E")
                End If
                ' Each old line is undone with its amount negated. Example: Maden 500 calls
                ' Make_HR(-500, SolM, Money, True, Code). A line with zero Maden reverses -Daen
                ' with False.
                For w = 0 To DS.Tables("ACC_E").Rows.Count - 1
                    If Val(DS.Tables("ACC_E").Rows(w).Item("Maden").ToString) Then
                        Make_HR(-Val(DS.Tables("ACC_E").Rows(w).Item("Maden").ToString), Val(DS.Tables("ACC_E").Rows(w).Item("SolM").ToString), DS.Tables("ACC_E").Rows(w).Item("Money").ToString, True, DS.Tables("ACC_E").Rows(w).Item("Code").ToString)
                    Else
                        Make_HR(-Val(DS.Tables("ACC_E").Rows(w).Item("Daen").ToString), Val(DS.Tables("ACC_E").Rows(w).Item("SolM").ToString), DS.Tables("ACC_E").Rows(w).Item("Money").ToString, False, DS.Tables("ACC_E").Rows(w).Item("Code").ToString)
                    End If
                Next
                DS.Tables("ACC_E").Clear()
            End If

            DS.Clear()
            ' Old lines are deleted so the rows below replace them instead of being appended.
            Data_Delete("ACC_E", " Where [Number] = " & NumRec)
        End If


        ' A new record takes its NumB from Read_NumB_ACC_D and gets an empty ACC_D row from
        ' Add_Rec_Empty, whose return becomes NumRec.
        If NumRec = 0 Then
            Read_NumB_ACC_D("سند قيد", i, gStr1)
            ' The generated SNumRec overwrites the typed one only when Users_Check(4) is True.
            If Users_Check(4) Then
                SNumRec.Text = gStr1
            End If
            NumB.Text = i
            NumRec = Add_Rec_Empty(12, "ACC_D")
        End If
        ' SNumCode briefly holds the text stored in SSend; the row loop later reuses it for the
        ' RMoney value.
        If Send Then
            SNumCode = "مرحل"
        Else
            SNumCode = "غير مرحل"
        End If

        Data_UpDate("ACC_D", "[NoInv] = '" & Replace(NoInv, "'", "''") & "', [NumB] = " & Val(NumB.Text) & ", [Code] = 0, [Date] = '" & Format(SDate.Value, S_Date) & "', [NumRec] = '" & Replace(SNumRec.Text, "'", "''") & "', [Maden] = " & Val(Maden.Text) & ", [Daen] = " & Val(Daen.Text) & ", [Betwen] = " & Val(Betwen.Text) & ", [Money] = '" & Replace(SMoney.Text, "'", "''") & "', [RMoney] = '" & Replace(RMoney.Text, "'", "''") & "', [SolM] = " & Val(SolM.Text) & ", [Note] = '" & Replace(Note.Text, "'", "''") & "', [SP] = " & Change_To_String(SP.Checked) & ", [Audit] = " & Change_To_String(Audit.Checked) & ", [Send] = " & Change_To_String(Send) & ", [SSend] = '" & SNumCode & "', [UserName] = '" & Replace(Users_UserName, "'", "''") & "', [LastDate] = '" & Format(Now.Date(), S_Date) & "'", " Where [Number] = " & NumRec)

        With DG
            For u = 0 To .RowCount - 1
                ' Rows with an empty code in column 2 are skipped and use no k.
                If .Item(2, u).Value <> "" Then
                    ' A blank currency, or one equal to the header's, takes the header
                    ' SolM/SMoney/RMoney and writes RMoney back into column 7. Otherwise the row's
                    ' own columns 6, 5 and 7 are used.
                    If .Item(5, u).Value = "" Or .Item(5, u).Value = SMoney.Text Then
                        SSolM = SolM.Text
                        StrMoney = SMoney.Text
                        SNumCode = RMoney.Text

                        .Item(7, u).Value = SNumCode
                    Else

                        SSolM = .Item(6, u).Value
                        StrMoney = .Item(5, u).Value
                        SNumCode = .Item(7, u).Value
                    End If
                    ' A row currency with no RMoney is looked up in ACC_Y by Money through a
                    ' parameter, and the first row's value is used.
                    If SNumCode = "" Then
                        If DatabaseType Then
                            Adapt = New SqlDataAdapter("SELECT * FROM [ACC_Y] Where [Money] = @Money", GSQLConnection)
                            Adapt.SelectCommand.Parameters.AddWithValue("@Money", StrMoney)
                            Adapt.Fill(DS, "ACC_Y")
                        Else
                            AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_Y] Where [Money] = ?", AccessConnection)
                            AAdapt.SelectCommand.Parameters.AddWithValue("@Money", StrMoney)
                            AAdapt.Fill(DS, "ACC_Y")
                        End If
                        SNumCode = DS.Tables("ACC_Y").Rows(0).Item("RMoney").ToString
                    End If
                    ' A blank date cell falls back to the header date.
                    If .Item(8, u).Value = "" Then
                        STime = Format(SDate.Value, S_Date)
                    Else
                        STime = Format(CDate(.Item(8, u).Value), S_Date)
                    End If
                    If DatabaseType Then
                        Adapt = New SqlDataAdapter("SELECT * FROM [ACC_A] Where [Code] = '" & Replace(.Item(2, u).Value, "'", "''") & "'", GSQLConnection)
                        Adapt.Fill(DS, "ACC_A")
                    Else
                        AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_A] Where [Code] = '" & Replace(.Item(2, u).Value, "'", "''") & "'", AccessConnection)
                        AAdapt.Fill(DS, "ACC_A")
                    End If

                    ' An unknown account code is created under a main account whose code is a
                    ' prefix of the row's code.
                    If DS.Tables("ACC_A").Rows.Count = 0 Then
                        DS.Clear()

                        RefOK = False
                        i = 0
                        If DatabaseType Then
                            Adapt = New SqlDataAdapter("SELECT * FROM [ACC_A] Where [SNoName] = 'رئيسي' Order By [Code] DESC", GSQLConnection)
                            Adapt.Fill(DS, "ACC_A")
                        Else
                            AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_A] Where [SNoName] = 'رئيسي' Order By [Code] DESC", AccessConnection)
                            AAdapt.Fill(DS, "ACC_A")
                        End If
                        ' Candidates are tried in descending code order, each against every prefix
                        ' of the row code. Example: row "1203" with mains "13", "12", "1": "13"
                        ' matches no prefix, then "12" matches the prefix "12", so the new account
                        ' is filed under "12".
                        For v = 0 To DS.Tables("ACC_A").Rows.Count - 1
                            For w = 1 To Len(.Item(2, u).Value)
                                If Mid(.Item(2, u).Value, 1, w) = DS.Tables("ACC_A").Rows(v).Item("Code").ToString Then
                                    i = Add_Rec_Empty(10, "ACC_A")

                                    ' The new account inherits the parent's NameKh and Kind,
                                    ' records the parent in CodeR/NameR, and gets Mos one above
                                    ' the parent's.
                                    Data_UpDate("ACC_A", "[Code] = '" & Replace(.Item(2, u).Value, "'", "''") & "', " & "[Name] = '" & Replace(.Item(3, u).Value, "'", "''") & "', " & "[CodeR] = '" & Replace(DS.Tables("ACC_A").Rows(v).Item("Code").ToString, "'", "''") & "', " & "[NameR] = '" & Replace(DS.Tables("ACC_A").Rows(v).Item("Name").ToString, "'", "''") & "', " & "[NameKh] = '" & Replace(DS.Tables("ACC_A").Rows(v).Item("NameKh").ToString, "'", "''") & "', " & "[Money] = '" & Replace(StrMoney, "'", "''") & "', [RMoney] = '" & Replace(SNumCode, "'", "''") & "', " & "[Kind] = '" & Replace(DS.Tables("ACC_A").Rows(v).Item("Kind").ToString, "'", "''") & "', " & "[Mos] = " & DS.Tables("ACC_A").Rows(v).Item("Mos").ToString + 1, " Where [Number] = " & i)
                                    RefOK = True
                                    Exit For
                                End If
                            Next
                            If RefOK Then
                                Exit For
                            End If
                        Next
                    Else
                        ' An existing account supplies its Number, which is stored as NumCode in
                        ' the line.
                        i = DS.Tables("ACC_A").Rows(0).Item("Number").ToString
                        RefOK = True
                    End If
                    DS.Clear()

                    ' A row whose code matches no main-account prefix is not inserted and is not
                    ' posted.
                    If RefOK Then
                        Data_Insert("ACC_E", _
                        "[Number], [Num], [Money], [RMoney], [SolM], [NumCode], [Code], [Name], [Maden], [Daen], [Note], [Abeer], [Date]", _
                        "" & NumRec & ", " & k & ", '" & Replace(StrMoney, "'", "''") & "', '" & Replace(SNumCode, "'", "''") & "', " & SSolM & ", " & i & ", '" & Replace(.Item(2, u).Value, "'", "''") & "', '" & Replace(.Item(3, u).Value, "'", "''") & "', " & Val(.Item(0, u).Value) & ", " & Val(.Item(1, u).Value) & ", '" & Replace(.Item(4, u).Value, "'", "''") & "', " & Change_To_String(False) & ", '" & STime & "'")

                        ' With Send set, the row is applied on the Maden side (column 0) when that
                        ' amount is nonzero, otherwise on the Daen side. A negative result only
                        ' raises a warning; the line stays saved.
                        If Send Then
                            If Val(.Item(0, u).Value) Then
                                If Make_HR(Val(.Item(0, u).Value), SSolM, StrMoney, True, .Item(2, u).Value) < 0 Then
                                    Call MsgBox("تجاوز الحساب " & .Item(2, u).Value & " - " & .Item(3, u).Value & " اعتماده المخصص", MsgBoxStyle.Exclamation, STitle)
                                End If
                            Else
                                If Make_HR(Val(.Item(1, u).Value), SSolM, StrMoney, False, .Item(2, u).Value) < 0 Then
                                    Call MsgBox("تجاوز الحساب " & .Item(2, u).Value & " - " & .Item(3, u).Value & " اعتماده المخصص", MsgBoxStyle.Exclamation, STitle)
                                End If
                            End If
                        End If
                        k += 1
                    End If
                End If
            Next
        End With
        Me.Text = "سند القيد / " & Users_UserName
        Close_Net()

        ' Callers that redraw on their own can pass False to avoid a second Ref.
        If Is_Ref Then
            Ref()
        End If
        Me.Cursor = Cursors.Default
        Exit Sub
SaveError:
        Ok = False
        Me.Cursor = Cursors.Default
        MsgBox(Err.Description, MsgBoxStyle.Exclamation, STitle)
        Close_Net()
    End Sub

End Class
