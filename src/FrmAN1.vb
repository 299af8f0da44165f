' Shows and edits one account card in table ACC_A, on a SQL Server or an Access connection chosen
' by DatabaseType. Fill_Card loads the row whose [Number] is NumRec into the controls, or prepares
' a blank card whose code and level come from the parent code held in tCodeR. S_Save validates the
' card, checks that the code is unique through Is_Older and writes the row with Data_UpDate. For a
' card saved before, it also copies the new code and name into child accounts and into linked
' columns of other tables. Text-change handlers keep the parent name, level and balance fields in
' step while the user types, and Ok carries the save outcome back to the New and Exit buttons.
Imports System.Data.SqlClient
Imports System.Data.OleDb

Public Class FrmAN1

    ''' <summary>
    ''' Level shown in the title and saved in [Mos]: 1 for a top-level account, otherwise the
    ''' parent's level plus 1.
    ''' </summary>
    Private Mos As Byte = 1
    ''' <summary>
    ''' Shared by every Fill_Card call and cleared after each one.
    ''' </summary>
    Dim DS As New DataSet
    ''' <summary>
    ''' [Number] of the row on the card; 0 means not yet stored, and S_Save then creates a row.
    ''' </summary>
    Private NumRec As Long = 0
    ''' <summary>
    ''' Hidden lists created in code and kept at the same index as SMoney.
    ''' </summary>
    Dim SolM As New ListBox
    Dim RMoney As New ListBox
    ''' <summary>
    ''' Result of the last uniqueness check or save, read by CmdNew and CmdExit to decide whether to
    ''' go on.
    ''' </summary>
    Dim Ok As Boolean
    ''' <summary>
    ''' NoName flag as loaded, compared with the chosen option so S_Save can block a change of
    ''' account type.
    ''' </summary>
    Dim LNoName As Boolean
    ''' <summary>
    ''' Code as last loaded or saved; empty for a card never stored, which turns off child renaming
    ''' and propagation.
    ''' </summary>
    Dim LCode As String
    Dim SNoName As String
    Dim Adapt As New SqlDataAdapter
    Dim AAdapt As New OleDbDataAdapter

    ''' <summary>
    ''' Doubles each apostrophe so the value can sit inside a quoted SQL literal, e.g. O'Neil
    ''' becomes O''Neil.
    ''' </summary>
    Private Function SqlText(ByVal Value As String) As String
        Return Replace(Value, "'", "''")
    End Function

    Private Sub Fill_Card(ByVal MR As Boolean)
        ' Any failing statement, such as a failed conversion of a column value, is skipped and
        ' loading continues with the next field.
        On Error Resume Next
        ' True resets the fields a blank card would otherwise inherit; CmdNew passes False, so the
        ' previous level, currency, kind and option carry over.
        If MR = True Then
            Kind.Text = "بلا"
            SCode.Text = ""
            SName.Text = ""
            Mos = 1
            CodeR.Text = ""
            NameR.Text = ""
            KindR.Text = ""
            Option1.Checked = False
            Option2.Checked = True
            NameKh.Text = "الميزانية"
            SMoney.Text = Users_Money
        End If
        Addr1.Text = ""
        Addr2.Text = ""
        Addr3.Text = ""
        Addr4.Text = ""
        Addr5.Text = ""
        Addr6.Text = ""
        Identity.Text = ""
        EMail.Text = ""
        Fax.Text = ""
        Phone1.Text = ""
        Phone2.Text = ""
        Phone3.Text = ""
        Note.Text = ""
        Nationality.Text = ""
        SRased.Text = ""
        Web.Text = "www."
        LCode = ""
        Sol.Text = 0
        NoSol.Text = ""
        LNoName = False

        Maden.Text = 0
        Daen.Text = 0
        Bak.Text = 0
        Rased.Text = 0

        SDate.Value = Now.Date
        SP.Checked = False

        ' A NumRec of 0 matches no row, which leads to the new-card branch below.
        If DatabaseType = True Then
            Adapt = New SqlDataAdapter("SELECT * FROM ACC_A " & _
            "Where [Number] = " & NumRec, GSQLConnection)
            Adapt.Fill(DS, "ACC_A")
        Else
            AAdapt = New OleDbDataAdapter("SELECT * FROM ACC_A " & _
            "Where [Number] = " & NumRec, AccessConnection)
            AAdapt.Fill(DS, "ACC_A")
        End If

        If DS.Tables("ACC_A").Rows.Count > 0 Then
            Mos = DS.Tables("ACC_A").Rows(0)("Mos").ToString
            LCode = DS.Tables("ACC_A").Rows(0)("Code").ToString

            SName.Text = DS.Tables("ACC_A").Rows(0)("Name").ToString
            SCode.Text = DS.Tables("ACC_A").Rows(0)("Code").ToString
            ' The text True or False converts implicitly to Boolean.
            LNoName = DS.Tables("ACC_A").Rows(0)("NoName").ToString
            If DS.Tables("ACC_A").Rows(0)("NoName").ToString = True Then
                Option1.Checked = True : Option2.Checked = False
            Else
                Option2.Checked = True : Option1.Checked = False
            End If
            ' Keeps the parent code so a later new card is placed under the same parent.
            tCodeR = DS.Tables("ACC_A").Rows(0)("CodeR").ToString
            NameR.Text = DS.Tables("ACC_A").Rows(0)("NameR").ToString
            CodeR.Text = DS.Tables("ACC_A").Rows(0)("CodeR").ToString

            Sol.Text = DS.Tables("ACC_A").Rows(0)("Sol").ToString
            NameKh.Text = DS.Tables("ACC_A").Rows(0)("NameKh").ToString
            SMoney.Text = DS.Tables("ACC_A").Rows(0)("Money").ToString
            Kind.Text = DS.Tables("ACC_A").Rows(0)("Kind").ToString
            KindR.Text = DS.Tables("ACC_A").Rows(0)("KindR").ToString
            SDate.Value = DS.Tables("ACC_A").Rows(0)("Date").ToString
            SP.Checked = DS.Tables("ACC_A").Rows(0)("SP").ToString

            Maden.Text = DS.Tables("ACC_A").Rows(0)("Maden").ToString
            Daen.Text = DS.Tables("ACC_A").Rows(0)("Daen").ToString
            Bak.Text = DS.Tables("ACC_A").Rows(0)("Bak").ToString
            Rased.Text = DS.Tables("ACC_A").Rows(0)("Rased").ToString
            SRased.Text = DS.Tables("ACC_A").Rows(0)("SRased").ToString

            Note.Text = DS.Tables("ACC_A").Rows(0)("Note").ToString

            Nationality.Text = DS.Tables("ACC_A").Rows(0)("Nationality").ToString
            Identity.Text = DS.Tables("ACC_A").Rows(0)("Identity").ToString
            Phone1.Text = DS.Tables("ACC_A").Rows(0)("Phone1").ToString
            Phone2.Text = DS.Tables("ACC_A").Rows(0)("Phone2").ToString
            Phone3.Text = DS.Tables("ACC_A").Rows(0)("Phone3").ToString
            Fax.Text = DS.Tables("ACC_A").Rows(0)("Fax").ToString
            EMail.Text = DS.Tables("ACC_A").Rows(0)("EMail").ToString
            Web.Text = DS.Tables("ACC_A").Rows(0)("Web").ToString

            Addr1.Text = DS.Tables("ACC_A").Rows(0)("Addr1").ToString
            Addr2.Text = DS.Tables("ACC_A").Rows(0)("Addr2").ToString
            Addr3.Text = DS.Tables("ACC_A").Rows(0)("Addr3").ToString
            Addr4.Text = DS.Tables("ACC_A").Rows(0)("Addr4").ToString
            Addr5.Text = DS.Tables("ACC_A").Rows(0)("Addr5").ToString
            Addr6.Text = DS.Tables("ACC_A").Rows(0)("Addr6").ToString
            ' Title shows the level, the user who last saved the row and the last save date.
            Me.Text = "بطاقة حساب - المستوى " & Mos & " / " & DS.Tables("ACC_A").Rows(0)("UserName").ToString & _
            " - " & Format(CDate(DS.Tables("ACC_A").Rows(0)("LastDate").ToString), R_Date)
        Else
            ' Setting CodeR and then SCode each raise SCode_TextChanged, which can overwrite Mos
            ' and NameR; this increment stands only if the generated code fails the parent checks
            ' there.
            CodeR.Text = tCodeR
            Mos = Mos + 1
            SCode.Text = Read_SCode(tCodeR, NameKh.Text, SMoney.Text, Kind.Text, Option1.Checked, "ACC_A")
        End If
        ' Clear empties the rows but keeps the ACC_A table, so the next Fill starts empty and
        ' Rows(0) is always the newly read record.
        DS.Clear()

        Majed()
    End Sub

    Private Sub Majed()
        ' Save follows New_Edit(0), which CmdNew sets True.
        CmdSave.Enabled = New_Edit(0)
        CmdNew.Enabled = Users_CheckL(3)
        ' Move needs a stored row, so it stays off while NumRec is 0.
        If NumRec > 0 Then
            CmdMove.Enabled = Users_CheckL(153)
        Else
            CmdMove.Enabled = False
        End If
        Maden.Visible = Users_CheckL(6)
        Daen.Visible = Users_CheckL(6)
        Rased.Visible = Users_CheckL(6)
        SRased.Visible = Users_CheckL(6)
        Bak.Visible = Users_CheckL(6)
    End Sub

    ''' <summary>
    ''' Sets Ok True when SCode is unused or used only by row NumRec, and False when another row
    ''' holds it. Example: a new card (NumRec 0) whose code is held by row 17 gives False; editing
    ''' row 17 itself gives True. Only the first matching row is read.
    ''' </summary>
    Private Sub Is_Older()
        On Error Resume Next

        If DatabaseType = True Then ' Sql
            GSQLCmd.CommandText = "Select [Number] From [ACC_A] " & _
            "Where [Code] = '" & SqlText(SCode.Text) & "'"
            GDR = GSQLCmd.ExecuteReader
            GDR.Read()
            ' An unused code returns early with the reader closed, leaving Ok True.
            If GDR.HasRows = False Then
                Ok = True
                GDR.Close()
                Exit Sub
            End If
            If GDR("Number") = NumRec Then
                Ok = True
            ElseIf GDR("Number") <> NumRec Then
                Ok = False
            End If
            GDR.Close()
        Else
            AccessCmd.CommandText = "Select [Number] From [ACC_A] " & _
            "Where [Code] = '" & SqlText(SCode.Text) & "'"
            AccessDR = AccessCmd.ExecuteReader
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
    ''' Validates, then inserts or updates the row and propagates code and name changes; every
    ''' failed check sets Ok False and returns before anything is written.
    ''' </summary>
    Private Sub S_Save()
        On Error Resume Next
        Dim Count As Boolean
        ' An empty code is generated before the checks: under tCodeR when no parent is entered,
        ' otherwise under CodeR.
        If SCode.Text.Trim = "" And CodeR.Text = "" Then
            SCode.Text = Read_SCode(tCodeR, "", "", "", True, "ACC_A")
        ElseIf SCode.Text.Trim = "" And CodeR.Text <> "" Then
            SCode.Text = Read_SCode(CodeR.Text, "", "", "", True, "ACC_A")
        End If

        If DatabaseType = True Then ' Sql

            ' Count becomes True when no row names LCode as its parent, so False means the loaded
            ' account has children.
            GSQLCmd.CommandText = "SELECT * FROM ACC_A " & _
            "Where [CodeR] = '" & SqlText(LCode) & "'"
            GDR = GSQLCmd.ExecuteReader
            GDR.Read()

            Count = Not GDR.HasRows
            GDR.Close()

        Else
            AccessCmd.CommandText = "SELECT * FROM ACC_A " & _
            "Where [CodeR] = '" & SqlText(LCode) & "'"
            AccessDR = AccessCmd.ExecuteReader
            AccessDR.Read()

            Count = Not AccessDR.HasRows
            AccessDR.Close()
        End If

        ' Checks run in order; the first failure focuses its control, sets Ok False and returns.
        If SName.Text.Trim = "" Then
            MsgBox("أدخل إسم الحساب أولاً", 48, STitle)
            SName.Focus() : Ok = False : Exit Sub

        ElseIf SMoney.Text = "" Then
            MsgBox("أدخل العملة المعتمدة أولاً", 48, STitle)
            SMoney.Focus() : Ok = False : Exit Sub

        ElseIf Option2.Checked = True And CodeR.Text = "" Then
            MsgBox("لا تستطيع إدخال حساب فرعي دون حساب رئيسي", 48, STitle)
            NameR.Focus() : Ok = False : Exit Sub

        ElseIf CodeR.Text <> "" And NameR.Text = "" Then
            MsgBox("إما الحساب الرئيسي المدخل غير موجود ، أو غير مناسب للحساب الحالي", 48, STitle)
            CodeR.Focus() : Ok = False : Exit Sub

        ElseIf Option2.Checked = True And Count = False And LNoName = True Then
            MsgBox("لا تستطيع تعديل نوع الحساب لوجود حسابات فرعية تابعة له", 48, STitle)
            SName.Focus() : Ok = False : Exit Sub

        ElseIf Option1.Checked = True And LNoName = False And (Val(Maden.Text) <> 0 Or Val(Daen.Text) <> 0) Then
            MsgBox("لا تستطيع تعديل نوع الحساب لوجود حركة حسابية له", 48, STitle)
            SName.Focus() : Ok = False : Exit Sub
        End If

        Is_Older()

        If Ok = True Then

            Open_Net()

            ' A new card gets an empty row first; a returned number of 0 aborts with the
            ' connection closed and Ok False.
            If NumRec = 0 Then
                NumRec = Add_Rec_Empty(10, "ACC_A")
                If NumRec = 0 Then Close_Net() : Ok = False : Exit Sub
            End If

            ' When a parent with children changes its code, the children whose [CodeR] holds the
            ' old code LCode are moved to the new code and name.
            If Option1.Checked = True And Count = False And LCode <> "" Then
                Data_UpDate("ACC_A", "[NameR] = '" & SqlText(SName.Text) & "', [CodeR] = '" _
                & SqlText(SCode.Text) & "'", " Where [CodeR] = '" & SqlText(LCode) & "'")
            End If

            ' A card marked Option1 always stores the same fixed kind that Fill_Card uses as its
            ' default.
            If Option1.Checked = True Then
                Kind.Text = "بلا"
            End If
            If Option1.Checked = True Then
                SNoName = "رئيسي"
            End If
            If Option2.Checked = True Then
                SNoName = "فرعي"
            End If

            ' Writes every field of row NumRec; Booleans go through Change_To_String, dates are
            ' formatted with S_Date, and the current user and today's date are stamped.
            Data_UpDate("ACC_A", "[Code] = '" & SqlText(SCode.Text) & "', " & _
            "[Name] = '" & SqlText(SName.Text) & "', " & _
            "[CodeR] = '" & SqlText(CodeR.Text) & "', " & _
            "[NameR] = '" & SqlText(NameR.Text) & "', " & _
            "[Mos] = " & Mos & ", " & _
            "[NoName] = " & Change_To_String(Option1.Checked) & ", " & _
            "[SNoName] = '" & SNoName & "', " & _
            "[NameKh] = '" & SqlText(NameKh.Text) & "', " & _
            "[Sol] = " & Val(Sol.Text) & ", " & _
            "[Bak] = " & Val(Bak.Text) & ", " & _
            "[Money] = '" & SqlText(SMoney.Text) & "', " & _
            "[RMoney] = '" & SqlText(RMoney.Text) & "', " & _
            "[Kind] = '" & SqlText(Kind.Text) & "', " & _
            "[KindR] = '" & SqlText(KindR.Text) & "', " & _
            "[Date] = '" & Format(SDate.Value, S_Date) & "', " & _
            "[Note] = '" & SqlText(Note.Text) & "', " & _
            "[Nationality] = '" & SqlText(Nationality.Text) & "', " & _
            "[Phone1] = '" & SqlText(Phone1.Text) & "', " & _
            "[Phone2] = '" & SqlText(Phone2.Text) & "', " & _
            "[Phone3] = '" & SqlText(Phone3.Text) & "', " & _
            "[Fax] = '" & SqlText(Fax.Text) & "', " & _
            "[Identity] = '" & SqlText(Identity.Text) & "', " & _
            "[EMail] = '" & SqlText(EMail.Text) & "', " & _
            "[Web] = '" & SqlText(Web.Text) & "', " & _
            "[Addr1] = '" & SqlText(Addr1.Text) & "', " & _
            "[Addr2] = '" & SqlText(Addr2.Text) & "', " & _
            "[Addr3] = '" & SqlText(Addr3.Text) & "', " & _
            "[Addr4] = '" & SqlText(Addr4.Text) & "', " & _
            "[Addr5] = '" & SqlText(Addr5.Text) & "', " & _
            "[Addr6] = '" & SqlText(Addr6.Text) & "', " & _
            "[SP] = " & Change_To_String(SP.Checked) & ", " & _
            "[UserName] = '" & SqlText(Users_UserName) & "', " & _
            "[LastDate] = '" & Format(Now.Date, S_Date) & "'", " Where [Number] = " & NumRec)

            Is_Save(0) = True

            ' Only a card stored before (LCode not empty) propagates. Each linked table finds its
            ' rows by a stored number column equal to NumRec, not by code, so those rows follow
            ' the account through a code change.
            If LCode <> "" Then

                Data_UpDate("ACC_D", "[CodeD] = '" _
                & SqlText(SCode.Text) & "', [NameD] = '" & SqlText(SName.Text) & "'", _
                " Where [CodeD] <> '' And [NumCodeD] = " & NumRec)

                Data_UpDate("ACC_E", "[Code] = '" _
                & SqlText(SCode.Text) & "', [Name] = '" & SqlText(SName.Text) & "'", _
                " Where [Code] <> '' And [NumCode] = " & NumRec)

                Data_UpDate("Ship_A", "[Code1] = '" _
                & SqlText(SCode.Text) & "', [Name1] = '" & SqlText(SName.Text) & "'", _
                " Where [Code1] <> '' And [NumCode1] = " & NumRec)

                Data_UpDate("Ship_A", "[Code2] = '" _
                & SqlText(SCode.Text) & "', [Name2] = '" & SqlText(SName.Text) & "'", _
                " Where [Code2] <> '' And [NumCode2] = " & NumRec)


                Data_UpDate("Ship_E", "[Code1] = '" _
                & SqlText(SCode.Text) & "', [Name1] = '" & SqlText(SName.Text) & "'", _
                " Where [Code1] <> '' And [NumCode1] = " & NumRec)

                Data_UpDate("Ship_E", "[Code2] = '" _
                & SqlText(SCode.Text) & "', [Name2] = '" & SqlText(SName.Text) & "'", _
                " Where [Code2] <> '' And [NumCode2] = " & NumRec)

                Data_UpDate("Ship_E", "[Code3] = '" _
                & SqlText(SCode.Text) & "', [Name3] = '" & SqlText(SName.Text) & "'", _
                " Where [Code3] <> '' And [NumCode3] = " & NumRec)

                Data_UpDate("Constants", "[Code1] = '" _
                & SqlText(SCode.Text) & "', [Name1] = '" & SqlText(SName.Text) & "'", _
                " Where [Code1] <> '' And [NumCode1] = " & NumRec)

                Data_UpDate("Constants", "[Code2] = '" _
                & SqlText(SCode.Text) & "', [Name2] = '" & SqlText(SName.Text) & "'", _
                " Where [Code2] <> '' And [NumCode2] = " & NumRec)

                Data_UpDate("Constants", "[Code3] = '" _
                & SqlText(SCode.Text) & "', [Name3] = '" & SqlText(SName.Text) & "'", _
                " Where [Code3] <> '' And [NumCode3] = " & NumRec)

                Data_UpDate("Constants", "[Code4] = '" _
                & SqlText(SCode.Text) & "', [Name4] = '" & SqlText(SName.Text) & "'", _
                " Where [Code4] <> '' And [NumCode4] = " & NumRec)
            End If

            Close_Net()
            ' LCode takes the saved code, so the next save treats it as the old code.
            SCode.Focus() : LCode = SCode.Text
        Else
            ' On a duplicate, a fresh code is generated under the entered parent, or under tCodeR
            ' when no parent is entered, and the user must save again.
            ' Ok False stops CmdNew and CmdExit.
            MsgBox("رمز الحساب المدخل موجود مسبقاً ، سيتم تغييره أوتوماتيكياً ، قم بالحفظ من جديد", 48, STitle)
            If CodeR.Text <> "" Then
                SCode.Text = Read_SCode(CodeR.Text, "", "", "", True, "ACC_A")
            Else
                SCode.Text = Read_SCode(tCodeR, "", "", "", True, "ACC_A")
            End If
            SCode.Focus() : Ok = False : Exit Sub
        End If
        ' Runs again after a save; NumRec is now above 0, so Move can be enabled.
        Majed()

    End Sub

    ''' <summary>
    ''' MsgBox style 35 is Yes/No/Cancel with a question icon; 2 is Cancel and aborts, 6 is Yes and
    ''' saves, and 7 is No and goes on without saving. A failed save leaves Ok False and keeps the
    ''' current card.
    ''' </summary>
    Private Sub CmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdNew.Click
        Ok = True
        If CmdSave.Enabled = True And Users_Check(0) = True Then
            T_NumRec = MsgBox("هل تريد حفظ بطاقة الحساب قبل إنشاء بطاقة حساب جديدة ؟", 35, STitle)
            If T_NumRec = 2 Then Exit Sub
            Me.Cursor = Cursors.WaitCursor
            If T_NumRec = 6 Then S_Save()
        End If
        If Ok = True Then
            New_Edit(0) = True
            ' The current parent becomes tCodeR so the blank card goes under it, and NumRec 0
            ' sends Fill_Card to its new-card branch.
            tCodeR = CodeR.Text : NumRec = 0
            Fill_Card(False)
            SCode.Focus()
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        Me.Cursor = Cursors.WaitCursor
        S_Save()
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub CmdMove_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdMove.Click
        ' tCode passes the current code to FrmAA2; Users_Check(10) chooses a modeless window over
        ' a modal one.
        Dim Filter As New FrmAA2
        tCode = SCode.Text
        If Users_Check(10) = True Then
            Filter.Show(Me)
        Else
            Filter.ShowDialog(Me)
        End If
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        ' Same prompt as CmdNew; the form closes only when the save succeeds or No is chosen.
        If CmdSave.Enabled = True And Users_Check(3) = True Then
            T_NumRec = MsgBox("هل تريد حفظ بطاقة الحساب قبل الإغلاق ؟", 35, STitle)
            If T_NumRec = 2 Then Exit Sub
            Ok = True : Me.Cursor = Cursors.WaitCursor
            If T_NumRec = 6 Then S_Save()
            Me.Cursor = Cursors.Default
            If Ok = True Then Me.Close()
        Else
            Me.Close()
        End If
    End Sub

    Private Sub FrmAN1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Shortcuts press a button by focusing it and sending Enter; F9 and F10 act only while
        ' their button is enabled.
        If e.KeyCode = Keys.Escape Then
            CmdExit.Focus() : SendKeys.Send("{Enter}")
        ElseIf e.KeyCode = Keys.F9 And CmdNew.Enabled Then
            CmdNew.Focus() : SendKeys.Send("{Enter}")
        ElseIf e.KeyCode = Keys.F10 And CmdSave.Enabled Then
            CmdSave.Focus() : SendKeys.Send("{Enter}")
        End If
    End Sub

    Private Sub FrmAN1_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load

        ' The lists are filled before Fill_Card sets values that must match their entries.
        Read_Ras(KindR)
        Read_Money(SMoney, RMoney, SolM)

        Read_Text(Addr1, "ACC_A", "Addr1")
        Read_Text(Addr2, "ACC_A", "Addr2")
        Read_Text(Addr3, "ACC_A", "Addr3")
        Read_Text(Addr4, "ACC_A", "Addr4")
        Read_Text(Nationality, "ACC_A", "Nationality")

        ' T_NumRec carries the record number set before the form opens; 0 opens a blank card.
        NumRec = T_NumRec
        Fill_Card(True)
    End Sub

    ''' <summary>
    ''' Looks up CodeR and accepts it as parent only if it exists with NoName True, SCode is longer
    ''' and SCode starts with it. Example: CodeR 12 and SCode 1205 with a parent at level 1 give
    ''' level 2; SCode 12 or 1305 fails and resets to level 1 with NameR empty, which S_Save then
    ''' rejects.
    ''' </summary>
    Private Sub SCode_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SCode.TextChanged, SName.TextChanged, CodeR.TextChanged
        On Error Resume Next
        Dim DS2 As New DataSet
        ' These local adapters shadow the fields, so this handler leaves the ones Fill_Card uses
        ' untouched.
        Dim Adapt As New SqlDataAdapter
        Dim AAdapt As New OleDbDataAdapter
        If SCode.Text <> "" And CodeR.Text <> "" Then
            If DatabaseType = True Then
                Adapt = New SqlDataAdapter("Select * From [ACC_A] " & _
                    "Where [Code] = '" & SqlText(CodeR.Text) & "'", GSQLConnection)
                Adapt.Fill(DS2, "ACC_A")
                Adapt.Dispose()
            Else
                AAdapt = New OleDbDataAdapter("Select * From [ACC_A] " & _
                    "Where [Code] = '" & SqlText(CodeR.Text) & "'", AccessConnection)
                AAdapt.Fill(DS2, "ACC_A")
                AAdapt.Dispose()
            End If
            ' Prefix of SCode as long as CodeR, used for the starts-with test.
            Dim SCodeR As String = Mid(SCode.Text, 1, Len(CodeR.Text))
            If DS2.Tables("ACC_A").Rows.Count > 0 Then
                If DS2.Tables("ACC_A").Rows(0)("Code").ToString = CodeR.Text And _
                DS2.Tables("ACC_A").Rows(0)("NoName").ToString = True And _
                Len(SCode.Text) > Len(CodeR.Text) And SCodeR = CodeR.Text Then
                    NameR.Text = DS2.Tables("ACC_A").Rows(0)("Name").ToString
                    Mos = Val(DS2.Tables("ACC_A").Rows(0)("Mos").ToString) + 1
                    Me.Text = "بطاقة حساب - المستوى " & Mos _
                    & " / " & Users_UserName & " - " & Format(Now.Date, R_Date)
                Else
                    NameR.Text = ""
                    Mos = 1
                    Me.Text = "بطاقة حساب - المستوى " & Mos _
                    & " / " & Users_UserName & " - " & Format(Now.Date, R_Date)
                End If
            Else
                NameR.Text = ""
                Mos = 1
                Me.Text = "بطاقة حساب - المستوى " & Mos _
                & " / " & Users_UserName & " - " & Format(Now.Date, R_Date)
            End If
            DS2.Clear()
        Else
            NameR.Text = ""
            Mos = 1
            Me.Text = "بطاقة حساب - المستوى " & Mos _
            & " / " & Users_UserName & " - " & Format(Now.Date, R_Date)
        End If
    End Sub

    Private Sub Sol_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Sol.TextChanged
        On Error Resume Next
        ' NoSol shows one label for a positive value, another for a negative one, and nothing for
        ' zero.
        If Val(Sol.Text) > 0 Then
            NoSol.Text = "مدين"
        ElseIf Val(Sol.Text) < 0 Then
            NoSol.Text = "دائن"
        Else
            NoSol.Text = ""
        End If
        ' Bak comes from Sol and Rased, chosen by which of Maden and Daen is larger. Example:
        ' Maden 500, Daen 200, Sol 1000 and Rased 300 give 700. When Maden equals Daen and both
        ' Sol and Rased are nonzero, no branch matches and Bak keeps its value.
        If Val(Maden.Text) > Val(Daen.Text) And Val(Sol.Text) > 0 Then
            Bak.Text = Math.Abs(Val(Sol.Text)) - Val(Rased.Text)
        ElseIf Val(Maden.Text) < Val(Daen.Text) And Val(Sol.Text) > 0 Then
            Bak.Text = Val(Sol.Text) + Val(Rased.Text)
        ElseIf Val(Maden.Text) > Val(Daen.Text) And Val(Sol.Text) < 0 Then
            Bak.Text = Math.Abs(Val(Sol.Text)) + Val(Rased.Text)
        ElseIf Val(Maden.Text) < Val(Daen.Text) And Val(Sol.Text) < 0 Then
            Bak.Text = Math.Abs(Val(Sol.Text)) - Val(Rased.Text)
        ElseIf Val(Rased.Text) = 0 Then
            Bak.Text = Math.Abs(Val(Sol.Text))
        ElseIf Val(Sol.Text) = 0 Then
            Bak.Text = 0
        End If
    End Sub

    Private Sub SMoney_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles SMoney.SelectedIndexChanged
        ' Keeps RMoney and SolM at SMoney's index, so the RMoney.Text saved by S_Save belongs to
        ' the chosen currency; this relies on all three lists holding their entries in the same
        ' order.
        RMoney.SelectedIndex = SMoney.SelectedIndex : SolM.SelectedIndex = SMoney.SelectedIndex
    End Sub

    Private Sub SCode_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SCode.KeyDown _
    , SName.KeyDown, Phone1.KeyDown, Phone2.KeyDown, Phone3.KeyDown, Addr1.KeyDown, Addr2.KeyDown, Addr3.KeyDown, Addr4.KeyDown, Addr5.KeyDown _
    , Addr6.KeyDown, Nationality.KeyDown, KindR.KeyDown, Identity.KeyDown, CodeR.KeyDown, Sol.KeyDown, Fax.KeyDown, EMail.KeyDown _
    , SMoney.KeyDown, Kind.KeyDown, NameKh.KeyDown, Option1.KeyDown, Option2.KeyDown
        ' Enter moves focus on, as Tab would.
        If e.KeyCode = Keys.Enter Then SendKeys.Send("{TAB}")

    End Sub

    Private Sub SCode_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SCode.KeyPress
        ' Accepts only Backspace (8), minus (45) and digits (48-57); every other key is discarded.
        If Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 45 _
        Or (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Then e.Handled = False Else e.Handled = True

    End Sub

    Private Sub SName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SName.KeyPress _
    , Phone1.KeyPress, Phone2.KeyPress, Phone3.KeyPress, Addr1.KeyPress, Addr2.KeyPress, Addr3.KeyPress, Addr4.KeyPress _
    , Addr5.KeyPress, Addr6.KeyPress, Nationality.KeyPress, KindR.KeyPress, Identity.KeyPress, CodeR.KeyPress, Fax.KeyPress _
    , EMail.KeyPress, Note.KeyPress, Web.KeyPress
        ' Apostrophes are dropped as they are typed in the free-text fields.
        If e.KeyChar = "'" Then e.Handled = True

    End Sub

    Private Sub Sol_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Sol.KeyPress
        ' Like the code filter, but also allows the point (46), so decimals and negatives can be
        ' entered.
        If Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 45 Or Asc(e.KeyChar) = 46 _
        Or (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Then e.Handled = False Else e.Handled = True

    End Sub

End Class
