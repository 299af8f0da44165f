''' <summary>
''' Edits one customer card stored in table ACC_B, using SQL Server when DatabaseType is True and
''' Access otherwise. Load takes the record number from T_NumRec, and Fill_Card copies that row into
''' the controls, or prepares a new card under a parent when no row matches. Editing the code,
''' parent code or name runs SCode_TextChanged, which resolves the parent customer and the level Mos
''' that saving writes back. S_Save validates the card, checks that the code is unique through
''' Is_Older, writes the row, and carries a changed code over to sub-customers and Ship_E rows. The
''' shared Ok flag tells the New and Exit handlers whether to go on.
''' </summary>
Public Class FrmBN4

    ''' <summary>
    ''' Reused by Fill_Card for each load and cleared afterwards, so it never holds rows from an
    ''' earlier card.
    ''' </summary>
    Dim DS As New DataSet
    ''' <summary>
    ''' Level of the card in the customer tree: 1 for a card with no parent, otherwise the parent's
    ''' level plus one.
    ''' </summary>
    Dim Mos As Byte = 1
    ''' <summary>
    ''' Number of the ACC_B row being edited; 0 means the card has not been saved yet, and S_Save
    ''' then adds a row first.
    ''' </summary>
    Dim NumRec As Long = 0
    ''' <summary>
    ''' Result flag shared by Is_Older, S_Save and the New and Exit handlers; False stops the caller
    ''' from moving on.
    ''' </summary>
    Dim Ok As Boolean
    Dim LNoName As Boolean
    Dim RMoney As New ListBox, SolM As New ListBox
    ''' <summary>
    ''' Code as it was loaded or last saved, so S_Save can find the rows that still point at the old
    ''' code.
    ''' </summary>
    Dim LCode As String
    Dim SNoName As String
    Dim Adapt As New SqlClient.SqlDataAdapter
    Dim AAdapt As New OleDb.OleDbDataAdapter

    ''' <summary>
    ''' MR True also resets the identity fields and the level, as when the form first opens; False
    ''' keeps them so that a new card inherits from the current one.
    ''' </summary>
    Private Sub Fill_Card(ByVal MR As Boolean)

        ' Any failing step is skipped and the next one runs, so a missing column or a bad date
        ' leaves the rest of the card filled.
        On Error Resume Next

        If MR = True Then
            SCode.Text = ""
            NameA.Text = ""
            Mos = 1
            CodeR.Text = ""
            NameR.Text = ""
            NameE.Text = ""
            Option1.Checked = False
            Option2.Checked = True
        End If
        AddrA.Text = "" : AddrE.Text = "" : Note.Text = "" : LCode = "" : LNoName = False
        Phone1.Text = "" : Phone2.Text = "" : Phone3.Text = ""

        If DatabaseType = True Then
            ' NumRec is numeric, so concatenating it into the query text is the only input here.
            Adapt = New SqlClient.SqlDataAdapter("SELECT * FROM ACC_B Where [Number] = " & NumRec, GSQLConnection)
            Adapt.Fill(DS, "ACC_B")
        Else
            AAdapt = New OleDb.OleDbDataAdapter("SELECT * FROM ACC_B Where [Number] = " & NumRec, AccessConnection)
            AAdapt.Fill(DS, "ACC_B")
        End If

        If DS.Tables("ACC_B").Rows.Count > 0 Then
            ' Assigning SCode and CodeR below raises SCode_TextChanged when the text changes, and
            ' that handler sets Mos again from the parent row, so the title uses the level it
            ' computes.
            Mos = DS.Tables("ACC_B").Rows(0).Item("Mos").ToString
            LCode = DS.Tables("ACC_B").Rows(0).Item("Code").ToString
            NameA.Text = DS.Tables("ACC_B").Rows(0).Item("NameA").ToString
            NameE.Text = DS.Tables("ACC_B").Rows(0).Item("NameE").ToString
            SCode.Text = DS.Tables("ACC_B").Rows(0).Item("Code").ToString
            ' The column text "True" or "False" is converted implicitly to the Boolean that marks
            ' a main customer.
            LNoName = DS.Tables("ACC_B").Rows(0).Item("NoName").ToString
            If DS.Tables("ACC_B").Rows(0).Item("NoName").ToString = True Then
                Option1.Checked = True : Option2.Checked = False
            Else
                Option2.Checked = True : Option1.Checked = False
            End If
            ' Kept in tCodeR so that a following New starts from the same parent.
            tCodeR = DS.Tables("ACC_B").Rows(0).Item("CodeR").ToString
            NameR.Text = DS.Tables("ACC_B").Rows(0).Item("NameR").ToString
            CodeR.Text = DS.Tables("ACC_B").Rows(0).Item("CodeR").ToString
            Note.Text = DS.Tables("ACC_B").Rows(0).Item("Note").ToString
            Phone1.Text = DS.Tables("ACC_B").Rows(0).Item("Phone1").ToString
            Phone2.Text = DS.Tables("ACC_B").Rows(0).Item("Phone2").ToString
            Phone3.Text = DS.Tables("ACC_B").Rows(0).Item("Phone3").ToString
            AddrA.Text = DS.Tables("ACC_B").Rows(0).Item("AddrA").ToString
            AddrE.Text = DS.Tables("ACC_B").Rows(0).Item("AddrE").ToString

            Text = "بطاقة زبون - المستوى " & Mos & " / " _
                & DS.Tables("ACC_B").Rows(0).Item("UserName").ToString & " - " _
                & Format(CDate(DS.Tables("ACC_B").Rows(0).Item("LastDate").ToString), R_Date)

        Else
            ' New card: it takes the remembered parent code and a code generated by Read_SCode.
            ' Both assignments can raise SCode_TextChanged, which fixes the final Mos and title.
            CodeR.Text = tCodeR
            Mos = Mos + 1
            SCode.Text = Read_SCode(tCodeR, "", "", "", Option1.Checked, "ACC_B")
        End If

        DS.Clear()

        Majed()

    End Sub

    Private Sub Majed()

        ' Save is enabled by New_Edit(1) and New by Users_CheckL(13), so every fill or save
        ' refreshes both buttons.
        CmdSave.Enabled = New_Edit(1)

        CmdNew.Enabled = Users_CheckL(13)

    End Sub

    ''' <summary>
    ''' Sets Ok to True when no row has the typed code, or when the row found is this card itself.
    ''' Only the first row returned is compared, so a code already used by another record gives
    ''' False.
    ''' </summary>
    Private Sub Is_Older()

        On Error Resume Next

        If DatabaseType = True Then
            GSQLCmd.CommandText = "Select [Number] From [ACC_B] Where [Code] = @Code"
            GSQLCmd.Parameters.Clear()
            GSQLCmd.Parameters.AddWithValue("@Code", SCode.Text)
            GDR = GSQLCmd.ExecuteReader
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
            GSQLCmd.Parameters.Clear()
        Else
            ' The OLE DB provider binds parameters by position, so the "?" takes the single value
            ' added below whatever its name.
            AccessCmd.CommandText = "Select [Number] From [ACC_B] Where [Code] = ?"
            AccessCmd.Parameters.Clear()
            AccessCmd.Parameters.AddWithValue("@Code", SCode.Text)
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
            AccessCmd.Parameters.Clear()
        End If

    End Sub

    Private Sub S_Save()

        On Error Resume Next

        ' A blank code is generated under the parent: the typed parent code if there is one,
        ' otherwise the remembered tCodeR.
        If SCode.Text.Trim = "" And CodeR.Text = "" Then
            SCode.Text = Read_SCode(tCodeR, "", "", "", True, "ACC_B")
        ElseIf SCode.Text.Trim = "" And CodeR.Text <> "" Then
            SCode.Text = Read_SCode(CodeR.Text, "", "", "", True, "ACC_B")
        End If

        Dim Older As Boolean

        If DatabaseType = True Then
            GSQLCmd.CommandText = "SELECT * FROM ACC_B Where [CodeR] = @CodeR"
            GSQLCmd.Parameters.Clear()
            GSQLCmd.Parameters.AddWithValue("@CodeR", LCode)
            GDR = GSQLCmd.ExecuteReader
            GDR.Read()
            ' Older becomes True when no row names LCode as its parent, i.e. the loaded customer
            ' has no sub-customers.
            Older = Not GDR.HasRows
            GDR.Close()
            GSQLCmd.Parameters.Clear()
        Else
            AccessCmd.CommandText = "SELECT * FROM ACC_B Where [CodeR] = ?"
            AccessCmd.Parameters.Clear()
            AccessCmd.Parameters.AddWithValue("@CodeR", LCode)
            AccessDR = AccessCmd.ExecuteReader
            AccessDR.Read()
            Older = Not AccessDR.HasRows
            AccessDR.Close()
            AccessCmd.Parameters.Clear()
        End If

        If NameA.Text.Trim = "" Then
            MsgBox("أدخل إسم الزبون أولاً", MsgBoxStyle.Exclamation, STitle)
            NameA.Focus() : Ok = False
            Exit Sub
        End If

        ' A sub-customer (Option2) must have a parent code.
        If Option2.Checked = True And CodeR.Text = "" Then
            MsgBox("لا تستطيع إدخال زبون فرعي دون زبون رئيسي", MsgBoxStyle.Exclamation, STitle)
            NameR.Focus() : Ok = False
            Exit Sub
        End If

        ' SCode_TextChanged clears NameR when the parent code does not resolve to a valid main
        ' customer, so an empty name here means the parent was rejected.
        If CodeR.Text <> "" And NameR.Text = "" Then
            MsgBox("إما الزبون الرئيسي المدخل غير موجود ، أو غير مناسب للزبون الحالي", MsgBoxStyle.Exclamation, STitle)
            CodeR.Focus() : Ok = False
            Exit Sub
        End If

        ' A main customer that already has sub-customers cannot be changed into a sub-customer.
        If Option2.Checked = True And Older = False And LNoName = True Then
            MsgBox("لا تستطيع تعديل نوع الزبون لوجود زبائن فرعية تابعة له", MsgBoxStyle.Exclamation, STitle)
            NameA.Focus() : Ok = False
            Exit Sub
        End If

        Is_Older()

        If Ok = True Then

            ' Clears earlier errors so the Err check after the writes reports only failures from
            ' these database calls.
            Err.Clear()
            Open_Net()

            ' A new card first gets an empty row and its number; if that still returns 0, the save
            ' is abandoned with Ok False.
            If NumRec = 0 Then NumRec = Add_Rec_Empty(19, "ACC_B")
            If NumRec = 0 Then Close_Net() : Ok = False : Exit Sub
            ' When a main customer with sub-customers is saved, every child row that still points
            ' at the old code is moved to the new code and name.
            If Option1.Checked = True And Older = False And LCode <> "" Then
                Data_UpDate("ACC_B", "[NameR] = " & Sql_Text(NameA.Text) & ", [CodeR] = " & Sql_Text(SCode.Text),
                            " Where [CodeR] = " & Sql_Text(LCode))
            End If

            If Option1.Checked = True Then SNoName = "رئيسي"
            If Option2.Checked = True Then SNoName = "فرعي"

            Data_UpDate("ACC_B", "[Code] = " & Sql_Text(SCode.Text) & ", [NameA] = " & Sql_Text(NameA.Text) & ", " _
                            & "[NameE] = " & Sql_Text(NameE.Text) & ", [CodeR] = " & Sql_Text(CodeR.Text) & ", " _
                            & "[NameR] = " & Sql_Text(NameR.Text) & ", [Mos] = " & Mos & ", " _
                            & "[NoName] = " & Change_To_String(Option1.Checked) & ", [SNoName] = " & Sql_Text(SNoName) & ", " _
                            & "[Note] = " & Sql_Text(Note.Text) & ", [Phone1] = " & Sql_Text(Phone1.Text) & ", " _
                            & "[Phone2] = " & Sql_Text(Phone2.Text) & ", [Phone3] = " & Sql_Text(Phone3.Text) & ", " _
                            & "[AddrA] = " & Sql_Text(AddrA.Text) & ", [AddrE] = " & Sql_Text(AddrE.Text) & ", " _
                            & "[UserName] = " & Sql_Text(Users_UserName) & ", [LastDate] = '" & Format(Now.Date, S_Date) & "'",
                            " Where [Number] = " & NumRec)

            If Err.Number <> 0 Then
                MsgBox(Err.Description, MsgBoxStyle.Critical, STitle)
                Close_Net() : Ok = False
                Exit Sub
            End If

            Is_Save(1) = True

            ' Shipment rows keep the customer code and name in three role columns, so each role
            ' referencing the old code is rewritten to the new one.
            If LCode <> "" Then
                Data_UpDate("Ship_E", "[FCode] = " & Sql_Text(SCode.Text) & ", [FNameA] = " & Sql_Text(NameA.Text),
                                    " Where [FCode] <> '' And [FCode] = " & Sql_Text(LCode))
                Data_UpDate("Ship_E", "[TCode] = " & Sql_Text(SCode.Text) & ", [TNameA] = " & Sql_Text(NameA.Text),
                                    " Where [TCode] <> '' And [TCode] = " & Sql_Text(LCode))
                Data_UpDate("Ship_E", "[OCode] = " & Sql_Text(SCode.Text) & ", [ONameA] = " & Sql_Text(NameA.Text),
                                    " Where [OCode] <> '' And [OCode] = " & Sql_Text(LCode))
            End If

            Close_Net()

            ' From now on the saved code counts as the loaded one, so a later save updates
            ' references from this value.
            SCode.Focus() : LCode = SCode.Text

            Majed()

        Else
            MsgBox("رمز الزبون المدخل موجود مسبقاً ، سيتم تغييره أوتوماتيكياً ، قم بالحفظ من جديد", MsgBoxStyle.Exclamation, STitle)
            ' Code taken: a fresh one is generated under the same parent, and the user must save
            ' again.
            SCode.Text = Read_SCode(If(CodeR.Text <> "", CodeR.Text, tCodeR), "", "", "", True, "ACC_B")
            SCode.Focus() : Ok = False
        End If

    End Sub

    Private Sub CmdNew_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdNew.Click

        ' Starts as True so a "No" answer, or no prompt at all, still lets the new card open; a
        ' failed S_Save turns it False and keeps the current card.
        Ok = True

        If CmdSave.Enabled = True And Users_Check(0) = True Then

            ' T_NumRec here holds the dialog answer, not a record number.
            T_NumRec = MsgBox("هل تريد حفظ بطاقة الزبون قبل إنشاء بطاقة زبون جديدة ؟", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, STitle)

            If T_NumRec = DialogResult.Cancel Then
                Exit Sub
            Else
                Cursor = Cursors.WaitCursor

                If T_NumRec = DialogResult.Yes Then S_Save()
            End If
        End If

        If Ok = True Then
            New_Edit(1) = True
            ' The new card gets the same parent as the current one, e.g. current parent "10" gives
            ' the new card parent "10", and NumRec 0 makes Fill_Card take its new-card branch.
            tCodeR = CodeR.Text : NumRec = 0
            Fill_Card(False) : SCode.Focus()
        End If

        Cursor = Cursors.Default

    End Sub

    Private Sub CmdSave_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdSave.Click

        Cursor = Cursors.WaitCursor

        S_Save()

        Cursor = Cursors.Default

    End Sub

    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click

        If CmdSave.Enabled = True And Users_Check(3) = True Then

            T_NumRec = MsgBox("هل تريد حفظ بطاقة الزبون قبل الإغلاق ؟", MsgBoxStyle.YesNoCancel + MsgBoxStyle.Question, STitle)

            If T_NumRec = DialogResult.Cancel Then Exit Sub

            Ok = True

            Cursor = Cursors.WaitCursor

            If T_NumRec = DialogResult.Yes Then S_Save()

            Cursor = Cursors.Default

            ' Closes only if the save, when asked for, succeeded.
            If Ok = True Then Close()
        Else : Close()
        End If

    End Sub

    Private Sub FrmBN4_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        If e.KeyCode = Keys.Escape Then
            ' Shortcut keys click a button by focusing it and sending Enter: Esc exits, F9 creates
            ' a new card and F10 saves, each only while that button is enabled.
            CmdExit.Focus() : SendKeys.Send("{Enter}")

        ElseIf e.KeyCode = Keys.F9 And CmdNew.Enabled = True Then
            CmdNew.Focus() : SendKeys.Send("{Enter}")

        ElseIf e.KeyCode = Keys.F10 And CmdSave.Enabled = True Then
            CmdSave.Focus() : SendKeys.Send("{Enter}")

        End If

    End Sub

    Private Sub FrmBN4_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        ' The caller puts the record number into T_NumRec before showing the form; a number with
        ' no matching row opens a new card.
        NumRec = T_NumRec
        Fill_Card(True)

    End Sub

    Private Sub SCode_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles CodeR.TextChanged, SCode.TextChanged, NameA.TextChanged

        On Error Resume Next

        Dim DSS As New DataSet, Adapt As New SqlClient.SqlDataAdapter, AAdapt As New OleDb.OleDbDataAdapter

        ' The parent is accepted only if it exists, is a main customer, and the card code is
        ' longer than the parent code and starts with it. Example: parent "12" and code "1205"
        ' give MidCode "12", so NameR gets the parent name and Mos becomes the parent level plus
        ' one; code "1305" gives "13", so NameR is cleared and Mos is 1.
        If SCode.Text <> "" And CodeR.Text <> "" Then

            If DatabaseType = True Then
                Adapt = New SqlClient.SqlDataAdapter("Select * From [ACC_B] Where [Code] = @Code", GSQLConnection)
                Adapt.SelectCommand.Parameters.AddWithValue("@Code", CodeR.Text)
                Adapt.Fill(DSS, "ACC_B") : Adapt.Dispose()
            Else
                AAdapt = New OleDb.OleDbDataAdapter("Select * From [ACC_B] Where [Code] = ?", AccessConnection)
                AAdapt.SelectCommand.Parameters.AddWithValue("@Code", CodeR.Text)
                AAdapt.Fill(DSS, "ACC_B") : AAdapt.Dispose()
            End If

            Dim MidCode As String = Mid(SCode.Text, 1, Len(CodeR.Text))

            If DSS.Tables("ACC_B").Rows.Count > 0 Then
                If DSS.Tables("ACC_B").Rows(0).Item("Code").ToString = CodeR.Text And DSS.Tables("ACC_B").Rows(0).Item("NoName").ToString And Len(SCode.Text) > Len(CodeR.Text) And MidCode = CodeR.Text Then
                    NameR.Text = DSS.Tables("ACC_B").Rows(0).Item("NameA").ToString
                    Mos = Val(DSS.Tables("ACC_B").Rows(0).Item("Mos").ToString) + 1
                    Text = "بطاقة زبون - المستوى " & Mos & " / " & Users_UserName & " - " & Format(Now.Date, R_Date)
                Else
                    NameR.Text = "" : Mos = 1
                    Text = "بطاقة زبون - المستوى " & Mos & " / " & Users_UserName & " - " & Format(Now.Date, R_Date)
                End If
            Else
                NameR.Text = "" : Mos = 1
                Text = "بطاقة زبون - المستوى " & Mos & " / " & Users_UserName & " - " & Format(Now.Date, R_Date)
            End If

            DSS.Clear()

        Else : NameR.Text = "" : Mos = 1
            Text = "بطاقة زبون - المستوى " & Mos & " / " & Users_UserName & " - " & Format(Now.Date, R_Date)
        End If

    End Sub

    Private Sub SCode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CodeR.KeyDown, AddrE.KeyDown, AddrA.KeyDown, NameE.KeyDown, Option2.KeyDown, Option1.KeyDown, Phone2.KeyDown, Phone1.KeyDown, NameA.KeyDown, SCode.KeyDown, Phone3.KeyDown

        ' Enter moves focus to the next control like Tab.
        If e.KeyCode = Keys.Enter Then SendKeys.Send("{TAB}")

    End Sub

    Private Sub SCode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SCode.KeyPress, CodeR.KeyPress

        ' Allows only backspace (8), hyphen (45) and the digits 0–9 (48–57) in the code fields.
        If Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 45 Or (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Then
            e.Handled = False
        Else : e.Handled = True
        End If

    End Sub

    Private Sub SName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NameE.KeyPress, NameA.KeyPress, AddrE.KeyPress, AddrA.KeyPress, Phone1.KeyPress, Phone2.KeyPress, Phone3.KeyPress, Note.KeyPress

        ' Discards a typed single quote in the free-text fields.
        If e.KeyChar = "'" Then e.Handled = True

    End Sub

    ''' <summary>
    ''' Builds a quoted SQL string literal, doubling embedded quotes and turning Nothing into an
    ''' empty literal, e.g. it's becomes 'it''s'.
    ''' </summary>
    Private Function Sql_Text(ByVal Value As String) As String

        Return "'" & If(Value, "").Replace("'", "''") & "'"

    End Function

End Class
