Option Explicit On

''' <summary>
''' Form for editing user accounts. It holds a user name, a password, an owner flag in Check0, and
''' 169 permission flags in CheckList. The flags are shown ten at a time through Check1..Check10 for
''' the category picked in List1. Records are read from and written to the Users table, and new
''' users also get a row in Constants.
''' </summary>
Public Class FrmCN2
    ''' <summary>
    ''' Number key of the Users record being edited. The value 0 marks a user that has not been
    ''' saved yet, and S_Save uses that to decide whether to create empty rows before updating. It
    ''' is set when a user is picked in Users_List, reset to 0 by CmdNew, and replaced by S_Save
    ''' when a new user is created.
    ''' </summary>
    Dim NumRec As Long = 0
    ''' <summary>
    ''' Password currently stored for the edited record. OldPass is compared with it to unlock
    ''' NewPass. S_Save replaces it with NewPass.Text only when that comparison holds, so the stored
    ''' password is written back unchanged otherwise.
    ''' </summary>
    Dim PassW As String = ""
    ''' <summary>
    ''' ListBox created in code and not placed on the form. It serves only as a list parallel to
    ''' Users_List, holding each user's Number at the same index as that user's name. Read_Users
    ''' fills both lists in one loop so the indexes stay aligned.
    ''' </summary>
    Dim List_Id As New ListBox
    ''' <summary>
    ''' In-memory permission flags for the edited user. The upper bound 169 gives slots 0..169; this
    ''' form uses only 1..169 and keeps the owner flag in Check0 instead of slot 0. Slot i maps to
    ''' the Users column named i, for example slot 12 to column [12].
    ''' </summary>
    Dim CheckList(169) As Boolean
    '------------------------------------------------------
    Private Sub Read_Users()
        ' Both lists are cleared together, so after the refill index i in Users_List still points
        ' to the Number at index i in List_Id.
        Users_List.Items.Clear()
        List_Id.Items.Clear()
        ' DatabaseType picks which command and reader pair runs. Both branches issue the same
        ' query and fill the lists the same way.
        If DatabaseType = True Then
            GSQLCmd.CommandText = "SELECT * " & _
                              "FROM Users"

            ' The reader is closed after the loop. Users_List_SelectedIndexChanged reuses the same
            ' command and reader variables for its own query right after a list refill.
            GDR = GSQLCmd.ExecuteReader

            Do While GDR.Read
                ' Number and UserName come from the same row and are added in the same step, which
                ' keeps the two lists paired. The query has no ORDER BY, so the display order is
                ' whatever the provider returns.
                List_Id.Items.Add(GDR("Number"))
                Users_List.Items.Add(GDR("UserName"))
            Loop
            GDR.Close()
        Else
            AccessCmd.CommandText = "SELECT * " & _
                            "FROM Users"

            ' Same read as the branch above, using the AccessCmd and AccessDR pair.
            AccessDR = AccessCmd.ExecuteReader

            Do While AccessDR.Read
                List_Id.Items.Add(AccessDR("Number"))
                Users_List.Items.Add(AccessDR("UserName"))
            Loop

            ' Closing the reader here lets the next query run on AccessCmd.
            AccessDR.Close()
        End If
    End Sub
    '------------------------------------------------------
    Private Sub S_Save()
        ' TxtField collects "[column] = value, " fragments for the UPDATE statements. A counts how
        ' many SSP entries are filled, and NewUser records that this save created the rows.
        Dim TxtField As String = "", i As Integer, A As Byte, J As Integer, NewUser As Boolean = False
        '-------------------------
        Open_Net()
        '-------------------------
        If NumRec = 0 Then
            ' NumRec is 0 only after CmdNew, so this branch runs for unsaved users. An empty row
            ' is added to Users and another to Constants.
            NewUser = True
            NumRec = Add_Rec_Empty(2, "Users")
            ' NumRec is overwritten by this second call. The value returned for the Constants row
            ' is therefore the key used in the WHERE clauses for both tables below.
            NumRec = Add_Rec_Empty(4, "Constants")
        End If
        '-------------------------
        If NewUser = True Then
            ' For a new user only, the Constants row gets columns Check0..Check39 copied from
            ' Users_Check(0..39), followed by its UserName. For example, with Users_Check(3) True
            ' the fragment is "[Check3] = 'True', " in the DatabaseType branch and "[Check3] =
            ' True, " otherwise.
            For i = 0 To 39
                If DatabaseType = True Then
                    ' Concatenating a Boolean yields the text True or False. Str(3) returns " 3"
                    ' with a leading space, which Trim removes so the column name reads [Check3].
                    TxtField = TxtField & "[Check" & Trim(Str(i)) & "] = '" & Users_Check(i) & "', "
                Else
                    TxtField = TxtField & "[Check" & Trim(Str(i)) & "] = " & Users_Check(i) & ", "
                End If
            Next
            ' The trailing ", " left by the loop is followed by the UserName assignment, so the
            ' SET list stays well formed.
            Data_UpDate("Constants", TxtField & "[UserName] = '" & STitle & "'", " Where [Number] = " & NumRec)
        End If
        '-------------------------
        If OldPass.Text = PassW Then PassW = NewPass.Text
        '-------------------------
        Dim SqlUserName As String = Replace(UserName.Text, "'", "''")
        ' Single quotes are doubled so a name or password containing one stays inside its SQL
        ' string literal. For example, O'Neil becomes O''Neil.
        Dim SqlPassW As String = Replace(PassW, "'", "''")
        '-------------------------
        If DatabaseType = True Then
            ' In this branch the flags are written as quoted strings ('True' or 'False'). One
            ' UPDATE covers UserName, PassWord, Code and columns 1..169. The loop stops at 168
            ' because [169] is appended last without a trailing comma.
            TxtField = ""
            For i = 1 To 168
                ' With CheckList(12) False this adds "[12] = 'False', ".
                TxtField = TxtField & "[" & Trim(Str(i)) & "] = '" & CheckList(i) & "', "
            Next
            Data_UpDate("Users", "[UserName] = '" & SqlUserName & "', [PassWord] = '" & SqlPassW & "', [Code] = '" & Check0.Checked & "', " & _
                         TxtField & "[169] = '" & CheckList(169) & "'", " Where [Number] = " & NumRec)
        Else
            ' In this branch Booleans go in unquoted. The flag columns are split across two UPDATE
            ' statements on the same key: the first carries 1..84, the second 85..168. Both also
            ' set UserName, PassWord, Code and [169], so after the pair runs every column from 1
            ' to 169 has been written.
            TxtField = ""
            For i = 1 To 84
                ' With CheckList(5) True this adds "[5] = True, ".
                TxtField = TxtField & "[" & Trim(Str(i)) & "] = " & CheckList(i) & ", "
            Next
            Data_UpDate("Users", "[UserName] = '" & SqlUserName & "', [PassWord] = '" & SqlPassW & "', [Code] = " & Check0.Checked & ", " & _
                         TxtField & "[169] = " & CheckList(169), " Where [Number] = " & NumRec)
            ' TxtField is emptied first; otherwise the second statement would repeat the fragments
            ' for columns 1..84.
            TxtField = ""
            For i = 85 To 168
                TxtField = TxtField & "[" & Trim(Str(i)) & "] = " & CheckList(i) & ", "
            Next
            ' Same WHERE key as the first statement. It writes columns 85..168 plus the common
            ' fields.
            Data_UpDate("Users", "[UserName] = '" & SqlUserName & "', [PassWord] = '" & SqlPassW & "', [Code] = " & Check0.Checked & ", " & _
                         TxtField & "[169] = " & CheckList(169), " Where [Number] = " & NumRec)
        End If
        '-------------------------
        Close_Net()
        '-------------------------
        If NumRec = Users_Number Then
            ' A indexes SSP. Only slots 7, 26 and 36 can add an entry, so at most SSP(0..2) are
            ' written. For example, with 7 False, 26 True and 36 False, SSP(0) and SSP(1) get the
            ' filter and A ends at 2.
            A = 0
            Users_UserName = UserName.Text
            ' The owner flag fills slot 0, so Users_CheckL(i) matches CheckList(i) for 1..169.
            Users_CheckL(0) = Check0.Checked
            For i = 1 To 169
                Users_CheckL(i) = CheckList(i)
                ' Slot 7 is Check7 of category 0, slot 26 is Check6 of category 2, and slot 36 is
                ' Check6 of category 3. Each one that is off adds one filter fragment.
                If (i = 7 Or i = 26 Or i = 36) And Users_CheckL(i) = False Then
                    If DatabaseType = True Then
                        ' Each fragment starts with " And " so it can be appended to an existing
                        ' WHERE clause. The quoted and unquoted forms follow the same DatabaseType
                        ' split as the updates above.
                        SSP(A) = " And [SP] = 'False'"
                    Else
                        SSP(A) = " And [SP] = False"
                    End If
                    A = A + 1
                End If
            Next
        End If
        '-------------------------
    End Sub
    '------------------------------------------------------
    Private Sub Checks()
        '-------------------------------------------------------
        Select Case List1.Text
            ' Checks redraws the ten shared boxes for the List1 category. Each branch sets which
            ' boxes show, their captions, and their state from that category's slice of CheckList.
            ' Cases compare List1.Text with item text, so if two items had identical text the
            ' earlier branch would win. Categories 0..6 use slots 10n+1..10n+10, 7 uses 81..90, 8
            ' uses 71..80, 9..12 use four slots from 135, 13..19 use two slots from 151, 20 uses
            ' 167 and 21 uses 169.
            Case List1.Items(0)
                ' Category 0 (slots 1..10) shows seven boxes. Check10 is hidden in every category
                ' of this procedure.
                Check1.Visible = True
                Check2.Visible = True
                Check3.Visible = True
                Check4.Visible = True
                Check5.Visible = True
                Check6.Visible = True
                Check7.Visible = True
                Check8.Visible = False
                Check9.Visible = False
                Check10.Visible = False

                ' Each category has fixed captions, and hidden boxes get an empty caption.
                Check1.Text = "قراءة"
                Check2.Text = "تعديل"
                Check3.Text = "جديد"
                Check4.Text = "حذف"
                Check5.Text = "طباعة"
                Check6.Text = "قراءة الأرصدة"
                Check7.Text = "الخاصة"
                Check8.Text = ""
                Check9.Text = ""
                Check10.Text = ""

                ' Setting Checked raises that box's CheckedChanged handler. The handler writes the
                ' same value back into the same slot because it uses the same mapping, so loading
                ' leaves CheckList unchanged. Check8..Check10 are hidden here but still loaded
                ' from slots 8..10.
                If CheckList(1) = True Then Check1.Checked = True Else Check1.Checked = False
                If CheckList(2) = True Then Check2.Checked = True Else Check2.Checked = False
                If CheckList(3) = True Then Check3.Checked = True Else Check3.Checked = False
                If CheckList(4) = True Then Check4.Checked = True Else Check4.Checked = False
                If CheckList(5) = True Then Check5.Checked = True Else Check5.Checked = False
                If CheckList(6) = True Then Check6.Checked = True Else Check6.Checked = False
                ' Slot 7 is one of the three slots that S_Save turns into SSP filters when it is
                ' off.
                If CheckList(7) = True Then Check7.Checked = True Else Check7.Checked = False
                If CheckList(8) = True Then Check8.Checked = True Else Check8.Checked = False
                If CheckList(9) = True Then Check9.Checked = True Else Check9.Checked = False
                If CheckList(10) = True Then Check10.Checked = True Else Check10.Checked = False
                '-------------------------------------------------------
            Case List1.Items(1)
                ' Category 1 uses slots 11..20 and shows five boxes. Check6..Check10 are still
                ' loaded from slots 16..20 while hidden.
                Check1.Visible = True
                Check2.Visible = True
                Check3.Visible = True
                Check4.Visible = True
                Check5.Visible = True
                Check6.Visible = False
                Check7.Visible = False
                Check8.Visible = False
                Check9.Visible = False
                Check10.Visible = False

                Check1.Text = "قراءة"
                Check2.Text = "تعديل"
                Check3.Text = "جديد"
                Check4.Text = "حذف"
                Check5.Text = "طباعة"
                Check6.Text = ""
                Check7.Text = ""
                Check8.Text = ""
                Check9.Text = ""
                Check10.Text = ""

                If CheckList(11) = True Then Check1.Checked = True Else Check1.Checked = False
                If CheckList(12) = True Then Check2.Checked = True Else Check2.Checked = False
                If CheckList(13) = True Then Check3.Checked = True Else Check3.Checked = False
                If CheckList(14) = True Then Check4.Checked = True Else Check4.Checked = False
                If CheckList(15) = True Then Check5.Checked = True Else Check5.Checked = False
                If CheckList(16) = True Then Check6.Checked = True Else Check6.Checked = False
                If CheckList(17) = True Then Check7.Checked = True Else Check7.Checked = False
                If CheckList(18) = True Then Check8.Checked = True Else Check8.Checked = False
                If CheckList(19) = True Then Check9.Checked = True Else Check9.Checked = False
                If CheckList(20) = True Then Check10.Checked = True Else Check10.Checked = False
                '-------------------------------------------------------
            Case List1.Items(2)
                ' Category 2 uses slots 21..30 and shows nine boxes.
                Check1.Visible = True
                Check2.Visible = True
                Check3.Visible = True
                Check4.Visible = True
                Check5.Visible = True
                Check6.Visible = True
                Check7.Visible = True
                Check8.Visible = True
                Check9.Visible = True
                Check10.Visible = False

                Check1.Text = "قراءة"
                Check2.Text = "تعديل"
                Check3.Text = "جديد"
                Check4.Text = "حذف"
                Check5.Text = "طباعة"
                Check6.Text = "الخاصة"
                Check7.Text = "المرحلة"
                Check8.Text = "غير المرحلة"
                Check9.Text = "المدققة"
                Check10.Text = ""

                If CheckList(21) = True Then Check1.Checked = True Else Check1.Checked = False
                If CheckList(22) = True Then Check2.Checked = True Else Check2.Checked = False
                If CheckList(23) = True Then Check3.Checked = True Else Check3.Checked = False
                If CheckList(24) = True Then Check4.Checked = True Else Check4.Checked = False
                If CheckList(25) = True Then Check5.Checked = True Else Check5.Checked = False
                ' Slot 26 is the second of the three slots that S_Save checks for SSP filters.
                If CheckList(26) = True Then Check6.Checked = True Else Check6.Checked = False
                If CheckList(27) = True Then Check7.Checked = True Else Check7.Checked = False
                If CheckList(28) = True Then Check8.Checked = True Else Check8.Checked = False
                If CheckList(29) = True Then Check9.Checked = True Else Check9.Checked = False
                If CheckList(30) = True Then Check10.Checked = True Else Check10.Checked = False
                '-------------------------------------------------------
            Case List1.Items(3)
                ' Category 3 uses slots 31..40 with the same nine captions as category 2.
                Check1.Visible = True
                Check2.Visible = True
                Check3.Visible = True
                Check4.Visible = True
                Check5.Visible = True
                Check6.Visible = True
                Check7.Visible = True
                Check8.Visible = True
                Check9.Visible = True
                Check10.Visible = False

                Check1.Text = "قراءة"
                Check2.Text = "تعديل"
                Check3.Text = "جديد"
                Check4.Text = "حذف"
                Check5.Text = "طباعة"
                Check6.Text = "الخاصة"
                Check7.Text = "المرحلة"
                Check8.Text = "غير المرحلة"
                Check9.Text = "المدققة"
                Check10.Text = ""

                If CheckList(31) = True Then Check1.Checked = True Else Check1.Checked = False
                If CheckList(32) = True Then Check2.Checked = True Else Check2.Checked = False
                If CheckList(33) = True Then Check3.Checked = True Else Check3.Checked = False
                If CheckList(34) = True Then Check4.Checked = True Else Check4.Checked = False
                If CheckList(35) = True Then Check5.Checked = True Else Check5.Checked = False
                ' Slot 36 is the third slot that S_Save checks for SSP filters.
                If CheckList(36) = True Then Check6.Checked = True Else Check6.Checked = False
                If CheckList(37) = True Then Check7.Checked = True Else Check7.Checked = False
                If CheckList(38) = True Then Check8.Checked = True Else Check8.Checked = False
                If CheckList(39) = True Then Check9.Checked = True Else Check9.Checked = False
                If CheckList(40) = True Then Check10.Checked = True Else Check10.Checked = False
                '-------------------------------------------------------
            Case List1.Items(4)
                ' Category 4 uses slots 41..50 and shows seven boxes.
                Check1.Visible = True
                Check2.Visible = True
                Check3.Visible = True
                Check4.Visible = True
                Check5.Visible = True
                Check6.Visible = True
                Check7.Visible = True
                Check8.Visible = False
                Check9.Visible = False
                Check10.Visible = False

                Check1.Text = "قراءة"
                Check2.Text = "تعديل"
                Check3.Text = "جديد"
                Check4.Text = "حذف"
                Check5.Text = "طباعة"
                Check6.Text = "المفردات"
                Check7.Text = "الحسابات"
                Check8.Text = ""
                Check9.Text = ""
                Check10.Text = ""

                If CheckList(41) = True Then Check1.Checked = True Else Check1.Checked = False
                If CheckList(42) = True Then Check2.Checked = True Else Check2.Checked = False
                If CheckList(43) = True Then Check3.Checked = True Else Check3.Checked = False
                If CheckList(44) = True Then Check4.Checked = True Else Check4.Checked = False
                If CheckList(45) = True Then Check5.Checked = True Else Check5.Checked = False
                If CheckList(46) = True Then Check6.Checked = True Else Check6.Checked = False
                If CheckList(47) = True Then Check7.Checked = True Else Check7.Checked = False
                If CheckList(48) = True Then Check8.Checked = True Else Check8.Checked = False
                If CheckList(49) = True Then Check9.Checked = True Else Check9.Checked = False
                If CheckList(50) = True Then Check10.Checked = True Else Check10.Checked = False
                '-------------------------------------------------------
            Case List1.Items(5)
                ' Category 5 uses slots 51..60 and shows nine boxes with their own captions.
                Check1.Visible = True
                Check2.Visible = True
                Check3.Visible = True
                Check4.Visible = True
                Check5.Visible = True
                Check6.Visible = True
                Check7.Visible = True
                Check8.Visible = True
                Check9.Visible = True
                Check10.Visible = False

                Check1.Text = "قراءة"
                Check2.Text = "تعديل"
                Check3.Text = "جديد"
                Check4.Text = "حذف"
                Check5.Text = "طباعة"
                Check6.Text = "شهادة المنشأ"
                Check7.Text = "فاتورة السائق"
                Check8.Text = "تجميع البضائع"
                Check9.Text = "ترحيل الإرسالية"
                Check10.Text = ""

                If CheckList(51) = True Then Check1.Checked = True Else Check1.Checked = False
                If CheckList(52) = True Then Check2.Checked = True Else Check2.Checked = False
                If CheckList(53) = True Then Check3.Checked = True Else Check3.Checked = False
                If CheckList(54) = True Then Check4.Checked = True Else Check4.Checked = False
                If CheckList(55) = True Then Check5.Checked = True Else Check5.Checked = False
                If CheckList(56) = True Then Check6.Checked = True Else Check6.Checked = False
                If CheckList(57) = True Then Check7.Checked = True Else Check7.Checked = False
                If CheckList(58) = True Then Check8.Checked = True Else Check8.Checked = False
                If CheckList(59) = True Then Check9.Checked = True Else Check9.Checked = False
                If CheckList(60) = True Then Check10.Checked = True Else Check10.Checked = False
                '-------------------------------------------------------
            Case List1.Items(6)
                ' Category 6 uses slots 61..70 and shows six boxes.
                Check1.Visible = True
                Check2.Visible = True
                Check3.Visible = True
                Check4.Visible = True
                Check5.Visible = True
                Check6.Visible = True
                Check7.Visible = False
                Check8.Visible = False
                Check9.Visible = False
                Check10.Visible = False

                Check1.Text = "قراءة"
                Check2.Text = "تعديل"
                Check3.Text = "جديد"
                Check4.Text = "حذف"
                Check5.Text = "طباعة"
                Check6.Text = "ترحيل"
                Check7.Text = ""
                Check8.Text = ""
                Check9.Text = ""
                Check10.Text = ""

                If CheckList(61) = True Then Check1.Checked = True Else Check1.Checked = False
                If CheckList(62) = True Then Check2.Checked = True Else Check2.Checked = False
                If CheckList(63) = True Then Check3.Checked = True Else Check3.Checked = False
                If CheckList(64) = True Then Check4.Checked = True Else Check4.Checked = False
                If CheckList(65) = True Then Check5.Checked = True Else Check5.Checked = False
                If CheckList(66) = True Then Check6.Checked = True Else Check6.Checked = False
                If CheckList(67) = True Then Check7.Checked = True Else Check7.Checked = False
                If CheckList(68) = True Then Check8.Checked = True Else Check8.Checked = False
                If CheckList(69) = True Then Check9.Checked = True Else Check9.Checked = False
                If CheckList(70) = True Then Check10.Checked = True Else Check10.Checked = False
                '-------------------------------------------------------
            Case List1.Items(7)
                ' Category 7 maps to slots 81..90 rather than 71..80, which belong to category 8.
                ' Every CheckedChanged handler uses the same pairing, so loading and storing stay
                ' in step.
                Check1.Visible = True
                Check2.Visible = True
                Check3.Visible = True
                Check4.Visible = True
                Check5.Visible = True
                Check6.Visible = False
                Check7.Visible = False
                Check8.Visible = False
                Check9.Visible = False
                Check10.Visible = False

                Check1.Text = "قراءة"
                Check2.Text = "تعديل"
                Check3.Text = "جديد"
                Check4.Text = "حذف"
                Check5.Text = "طباعة"
                Check6.Text = ""
                Check7.Text = ""
                Check8.Text = ""
                Check9.Text = ""
                Check10.Text = ""

                If CheckList(81) = True Then Check1.Checked = True Else Check1.Checked = False
                If CheckList(82) = True Then Check2.Checked = True Else Check2.Checked = False
                If CheckList(83) = True Then Check3.Checked = True Else Check3.Checked = False
                If CheckList(84) = True Then Check4.Checked = True Else Check4.Checked = False
                If CheckList(85) = True Then Check5.Checked = True Else Check5.Checked = False
                If CheckList(86) = True Then Check6.Checked = True Else Check6.Checked = False
                If CheckList(87) = True Then Check7.Checked = True Else Check7.Checked = False
                If CheckList(88) = True Then Check8.Checked = True Else Check8.Checked = False
                If CheckList(89) = True Then Check9.Checked = True Else Check9.Checked = False
                If CheckList(90) = True Then Check10.Checked = True Else Check10.Checked = False
                '-------------------------------------------------------
            Case List1.Items(8)
                ' Category 8 uses slots 71..80 and shows five boxes.
                Check1.Visible = True
                Check2.Visible = True
                Check3.Visible = True
                Check4.Visible = True
                Check5.Visible = True
                Check6.Visible = False
                Check7.Visible = False
                Check8.Visible = False
                Check9.Visible = False
                Check10.Visible = False

                Check1.Text = "قراءة"
                Check2.Text = "تعديل"
                Check3.Text = "جديد"
                Check4.Text = "حذف"
                Check5.Text = "طباعة"
                Check6.Text = ""
                Check7.Text = ""
                Check8.Text = ""
                Check9.Text = ""
                Check10.Text = ""

                If CheckList(71) = True Then Check1.Checked = True Else Check1.Checked = False
                If CheckList(72) = True Then Check2.Checked = True Else Check2.Checked = False
                If CheckList(73) = True Then Check3.Checked = True Else Check3.Checked = False
                If CheckList(74) = True Then Check4.Checked = True Else Check4.Checked = False
                If CheckList(75) = True Then Check5.Checked = True Else Check5.Checked = False
                If CheckList(76) = True Then Check6.Checked = True Else Check6.Checked = False
                If CheckList(77) = True Then Check7.Checked = True Else Check7.Checked = False
                If CheckList(78) = True Then Check8.Checked = True Else Check8.Checked = False
                If CheckList(79) = True Then Check9.Checked = True Else Check9.Checked = False
                If CheckList(80) = True Then Check10.Checked = True Else Check10.Checked = False
                '-------------------------------------------------------
            Case List1.Items(9)
                ' Categories 9..12 have four boxes, starting at 135 in steps of four: category 9
                ' uses 135..138 and category 12 uses 147..150. Check5..Check10 are not loaded and
                ' keep whatever state the previous category left. They are hidden, and their
                ' handlers have no case for these categories, so that state never reaches
                ' CheckList.
                Check1.Visible = True
                Check2.Visible = True
                Check3.Visible = True
                Check4.Visible = True
                Check5.Visible = False
                Check6.Visible = False
                Check7.Visible = False
                Check8.Visible = False
                Check9.Visible = False
                Check10.Visible = False

                Check1.Text = "قراءة"
                Check2.Text = "تعديل"
                Check3.Text = "جديد"
                Check4.Text = "حذف"
                Check5.Text = ""
                Check6.Text = ""
                Check7.Text = ""
                Check8.Text = ""
                Check9.Text = ""
                Check10.Text = ""

                If CheckList(135) = True Then Check1.Checked = True Else Check1.Checked = False
                If CheckList(136) = True Then Check2.Checked = True Else Check2.Checked = False
                If CheckList(137) = True Then Check3.Checked = True Else Check3.Checked = False
                If CheckList(138) = True Then Check4.Checked = True Else Check4.Checked = False
                '-------------------------------------------------------
            Case List1.Items(10)
                ' Category 10 uses slots 139..142, which is 135 + 4 × 1 onward.
                Check1.Visible = True
                Check2.Visible = True
                Check3.Visible = True
                Check4.Visible = True
                Check5.Visible = False
                Check6.Visible = False
                Check7.Visible = False
                Check8.Visible = False
                Check9.Visible = False
                Check10.Visible = False

                Check1.Text = "قراءة"
                Check2.Text = "تعديل"
                Check3.Text = "جديد"
                Check4.Text = "حذف"
                Check5.Text = ""
                Check6.Text = ""
                Check7.Text = ""
                Check8.Text = ""
                Check9.Text = ""
                Check10.Text = ""

                If CheckList(139) = True Then Check1.Checked = True Else Check1.Checked = False
                If CheckList(140) = True Then Check2.Checked = True Else Check2.Checked = False
                If CheckList(141) = True Then Check3.Checked = True Else Check3.Checked = False
                If CheckList(142) = True Then Check4.Checked = True Else Check4.Checked = False
                '-------------------------------------------------------
            Case List1.Items(11)
                ' Category 11 uses slots 143..146.
                Check1.Visible = True
                Check2.Visible = True
                Check3.Visible = True
                Check4.Visible = True
                Check5.Visible = False
                Check6.Visible = False
                Check7.Visible = False
                Check8.Visible = False
                Check9.Visible = False
                Check10.Visible = False

                Check1.Text = "قراءة"
                Check2.Text = "تعديل"
                Check3.Text = "جديد"
                Check4.Text = "حذف"
                Check5.Text = ""
                Check6.Text = ""
                Check7.Text = ""
                Check8.Text = ""
                Check9.Text = ""
                Check10.Text = ""

                If CheckList(143) = True Then Check1.Checked = True Else Check1.Checked = False
                If CheckList(144) = True Then Check2.Checked = True Else Check2.Checked = False
                If CheckList(145) = True Then Check3.Checked = True Else Check3.Checked = False
                If CheckList(146) = True Then Check4.Checked = True Else Check4.Checked = False
                '-------------------------------------------------------
            Case List1.Items(12)
                ' Category 12 uses slots 147..150, the last four-slot block.
                Check1.Visible = True
                Check2.Visible = True
                Check3.Visible = True
                Check4.Visible = True
                Check5.Visible = False
                Check6.Visible = False
                Check7.Visible = False
                Check8.Visible = False
                Check9.Visible = False
                Check10.Visible = False

                Check1.Text = "قراءة"
                Check2.Text = "تعديل"
                Check3.Text = "جديد"
                Check4.Text = "حذف"
                Check5.Text = ""
                Check6.Text = ""
                Check7.Text = ""
                Check8.Text = ""
                Check9.Text = ""
                Check10.Text = ""

                If CheckList(147) = True Then Check1.Checked = True Else Check1.Checked = False
                If CheckList(148) = True Then Check2.Checked = True Else Check2.Checked = False
                If CheckList(149) = True Then Check3.Checked = True Else Check3.Checked = False
                If CheckList(150) = True Then Check4.Checked = True Else Check4.Checked = False
                '-------------------------------------------------------
            Case List1.Items(13)
                ' Categories 13..19 have two boxes each, at slots 151 + 2 × (n − 13) and the next
                ' one. Category 13 gets 151 and 152, and category 19 gets 163 and 164.
                ' Check3..Check10 are hidden and not loaded.
                Check1.Visible = True
                Check2.Visible = True
                Check3.Visible = False
                Check4.Visible = False
                Check5.Visible = False
                Check6.Visible = False
                Check7.Visible = False
                Check8.Visible = False
                Check9.Visible = False
                Check10.Visible = False

                Check1.Text = "إظهار"
                Check2.Text = "طباعة"
                Check3.Text = ""
                Check4.Text = ""
                Check5.Text = ""
                Check6.Text = ""
                Check7.Text = ""
                Check8.Text = ""
                Check9.Text = ""
                Check10.Text = ""

                If CheckList(151) = True Then Check1.Checked = True Else Check1.Checked = False
                If CheckList(152) = True Then Check2.Checked = True Else Check2.Checked = False
                '-------------------------------------------------------
            Case List1.Items(14)
                ' Category 14 uses slots 153 and 154.
                Check1.Visible = True
                Check2.Visible = True
                Check3.Visible = False
                Check4.Visible = False
                Check5.Visible = False
                Check6.Visible = False
                Check7.Visible = False
                Check8.Visible = False
                Check9.Visible = False
                Check10.Visible = False

                Check1.Text = "إظهار"
                Check2.Text = "طباعة"
                Check3.Text = ""
                Check4.Text = ""
                Check5.Text = ""
                Check6.Text = ""
                Check7.Text = ""
                Check8.Text = ""
                Check9.Text = ""
                Check10.Text = ""

                If CheckList(153) = True Then Check1.Checked = True Else Check1.Checked = False
                If CheckList(154) = True Then Check2.Checked = True Else Check2.Checked = False
                '-------------------------------------------------------
            Case List1.Items(15)
                ' Category 15 uses slots 155 and 156.
                Check1.Visible = True
                Check2.Visible = True
                Check3.Visible = False
                Check4.Visible = False
                Check5.Visible = False
                Check6.Visible = False
                Check7.Visible = False
                Check8.Visible = False
                Check9.Visible = False
                Check10.Visible = False

                Check1.Text = "إظهار"
                Check2.Text = "طباعة"
                Check3.Text = ""
                Check4.Text = ""
                Check5.Text = ""
                Check6.Text = ""
                Check7.Text = ""
                Check8.Text = ""
                Check9.Text = ""
                Check10.Text = ""

                If CheckList(155) = True Then Check1.Checked = True Else Check1.Checked = False
                If CheckList(156) = True Then Check2.Checked = True Else Check2.Checked = False
                '-------------------------------------------------------
            Case List1.Items(16)
                ' Category 16 uses slots 157 and 158.
                Check1.Visible = True
                Check2.Visible = True
                Check3.Visible = False
                Check4.Visible = False
                Check5.Visible = False
                Check6.Visible = False
                Check7.Visible = False
                Check8.Visible = False
                Check9.Visible = False
                Check10.Visible = False

                Check1.Text = "إظهار"
                Check2.Text = "طباعة"
                Check3.Text = ""
                Check4.Text = ""
                Check5.Text = ""
                Check6.Text = ""
                Check7.Text = ""
                Check8.Text = ""
                Check9.Text = ""
                Check10.Text = ""

                If CheckList(157) = True Then Check1.Checked = True Else Check1.Checked = False
                If CheckList(158) = True Then Check2.Checked = True Else Check2.Checked = False
                '-------------------------------------------------------
            Case List1.Items(17)
                ' Category 17 uses slots 159 and 160.
                Check1.Visible = True
                Check2.Visible = True
                Check3.Visible = False
                Check4.Visible = False
                Check5.Visible = False
                Check6.Visible = False
                Check7.Visible = False
                Check8.Visible = False
                Check9.Visible = False
                Check10.Visible = False

                Check1.Text = "إظهار"
                Check2.Text = "طباعة"
                Check3.Text = ""
                Check4.Text = ""
                Check5.Text = ""
                Check6.Text = ""
                Check7.Text = ""
                Check8.Text = ""
                Check9.Text = ""
                Check10.Text = ""

                If CheckList(159) = True Then Check1.Checked = True Else Check1.Checked = False
                If CheckList(160) = True Then Check2.Checked = True Else Check2.Checked = False
                '-------------------------------------------------------
            Case List1.Items(18)
                ' Category 18 uses slots 161 and 162.
                Check1.Visible = True
                Check2.Visible = True
                Check3.Visible = False
                Check4.Visible = False
                Check5.Visible = False
                Check6.Visible = False
                Check7.Visible = False
                Check8.Visible = False
                Check9.Visible = False
                Check10.Visible = False

                Check1.Text = "إظهار"
                Check2.Text = "طباعة"
                Check3.Text = ""
                Check4.Text = ""
                Check5.Text = ""
                Check6.Text = ""
                Check7.Text = ""
                Check8.Text = ""
                Check9.Text = ""
                Check10.Text = ""

                If CheckList(161) = True Then Check1.Checked = True Else Check1.Checked = False
                If CheckList(162) = True Then Check2.Checked = True Else Check2.Checked = False
                '-------------------------------------------------------
            Case List1.Items(19)
                ' Category 19 uses slots 163 and 164, the last two-box block.
                Check1.Visible = True
                Check2.Visible = True
                Check3.Visible = False
                Check4.Visible = False
                Check5.Visible = False
                Check6.Visible = False
                Check7.Visible = False
                Check8.Visible = False
                Check9.Visible = False
                Check10.Visible = False

                Check1.Text = "إظهار"
                Check2.Text = "طباعة"
                Check3.Text = ""
                Check4.Text = ""
                Check5.Text = ""
                Check6.Text = ""
                Check7.Text = ""
                Check8.Text = ""
                Check9.Text = ""
                Check10.Text = ""

                If CheckList(163) = True Then Check1.Checked = True Else Check1.Checked = False
                If CheckList(164) = True Then Check2.Checked = True Else Check2.Checked = False
                '-------------------------------------------------------
            Case List1.Items(20)
                ' Category 20 has a single box on slot 167. Slots 165, 166 and 168 are not tied to
                ' any box on this form; they change only through the Check0 fill, CmdNew, record
                ' loads, and saves.
                Check1.Visible = True
                Check2.Visible = False
                Check3.Visible = False
                Check4.Visible = False
                Check5.Visible = False
                Check6.Visible = False
                Check7.Visible = False
                Check8.Visible = False
                Check9.Visible = False
                Check10.Visible = False

                Check1.Text = "تمكين"
                Check2.Text = ""
                Check3.Text = ""
                Check4.Text = ""
                Check5.Text = ""
                Check6.Text = ""
                Check7.Text = ""
                Check8.Text = ""
                Check9.Text = ""
                Check10.Text = ""

                If CheckList(167) = True Then Check1.Checked = True Else Check1.Checked = False
                '-------------------------------------------------------
            Case List1.Items(21)
                ' Category 21 has a single box on slot 169, which the UPDATE statements write as
                ' their last assignment.
                Check1.Visible = True
                Check2.Visible = False
                Check3.Visible = False
                Check4.Visible = False
                Check5.Visible = False
                Check6.Visible = False
                Check7.Visible = False
                Check8.Visible = False
                Check9.Visible = False
                Check10.Visible = False

                Check1.Text = "تمكين"
                Check2.Text = ""
                Check3.Text = ""
                Check4.Text = ""
                Check5.Text = ""
                Check6.Text = ""
                Check7.Text = ""
                Check8.Text = ""
                Check9.Text = ""
                Check10.Text = ""

                If CheckList(169) = True Then Check1.Checked = True Else Check1.Checked = False
        End Select
        '-------------------------------------------------------
    End Sub

    ''' <summary>
    ''' Owner flag handler. Turning it on sets every slot 1..169 to True and redraws the current
    ''' category. Turning it off only changes the caption and keeps the flags. The handler also
    ''' fires when a record load assigns Check0, which is why the load reads the flag columns after
    ''' that assignment.
    ''' </summary>
    Private Sub Check0_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Check0.CheckedChanged
        If Check0.Checked = True Then
            Dim i As Integer
            For i = 1 To 169
                ' The fill covers the same 1..169 range that the UPDATE statements write.
                CheckList(i) = True
            Next
            ' The caption is set to the owner label while checked and to the other label when
            ' cleared.
            Check0.Text = "مالك"
            ' Without this redraw the visible boxes would keep showing the flags from before the
            ' fill.
            Checks()
        Else
            Check0.Text = "مستثمر"
        End If
    End Sub

    ''' <summary>
    ''' Stores Check1's state in the slot of the current category, using the same mapping as Checks.
    ''' It also runs when Checks loads the box, writing back the value just read. Check1 is the only
    ''' box with a slot in all categories 0..21.
    ''' </summary>
    Private Sub Check1_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Check1.CheckedChanged
        Select Case List1.Text
            Case List1.Items(0)
                CheckList(1) = Check1.Checked
            Case List1.Items(1)
                CheckList(11) = Check1.Checked
            Case List1.Items(2)
                CheckList(21) = Check1.Checked
            Case List1.Items(3)
                CheckList(31) = Check1.Checked
            Case List1.Items(4)
                CheckList(41) = Check1.Checked
            Case List1.Items(5)
                CheckList(51) = Check1.Checked
            Case List1.Items(6)
                CheckList(61) = Check1.Checked
            Case List1.Items(7)
                CheckList(81) = Check1.Checked
            Case List1.Items(8)
                CheckList(71) = Check1.Checked
            Case List1.Items(9)
                CheckList(135) = Check1.Checked
            Case List1.Items(10)
                CheckList(139) = Check1.Checked
            Case List1.Items(11)
                CheckList(143) = Check1.Checked
            Case List1.Items(12)
                CheckList(147) = Check1.Checked
            Case List1.Items(13)
                CheckList(151) = Check1.Checked
            Case List1.Items(14)
                CheckList(153) = Check1.Checked
            Case List1.Items(15)
                CheckList(155) = Check1.Checked
            Case List1.Items(16)
                CheckList(157) = Check1.Checked
            Case List1.Items(17)
                CheckList(159) = Check1.Checked
            Case List1.Items(18)
                CheckList(161) = Check1.Checked
            Case List1.Items(19)
                CheckList(163) = Check1.Checked
            Case List1.Items(20)
                CheckList(167) = Check1.Checked
            Case List1.Items(21)
                ' The slot used by category 21 is also the final column in every UPDATE statement
                ' of S_Save.
                CheckList(169) = Check1.Checked
        End Select
    End Sub

    ''' <summary>
    ''' Check2 has slots for categories 0..19. Categories 20 and 21 show only Check1, so they need
    ''' no case here.
    ''' </summary>
    Private Sub Check2_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Check2.CheckedChanged
        Select Case List1.Text
            Case List1.Items(0)
                CheckList(2) = Check2.Checked
            Case List1.Items(1)
                CheckList(12) = Check2.Checked
            Case List1.Items(2)
                CheckList(22) = Check2.Checked
            Case List1.Items(3)
                CheckList(32) = Check2.Checked
            Case List1.Items(4)
                CheckList(42) = Check2.Checked
            Case List1.Items(5)
                CheckList(52) = Check2.Checked
            Case List1.Items(6)
                CheckList(62) = Check2.Checked
            Case List1.Items(7)
                CheckList(82) = Check2.Checked
            Case List1.Items(8)
                CheckList(72) = Check2.Checked
            Case List1.Items(9)
                CheckList(136) = Check2.Checked
            Case List1.Items(10)
                CheckList(140) = Check2.Checked
            Case List1.Items(11)
                CheckList(144) = Check2.Checked
            Case List1.Items(12)
                CheckList(148) = Check2.Checked
            Case List1.Items(13)
                CheckList(152) = Check2.Checked
            Case List1.Items(14)
                CheckList(154) = Check2.Checked
            Case List1.Items(15)
                CheckList(156) = Check2.Checked
            Case List1.Items(16)
                CheckList(158) = Check2.Checked
            Case List1.Items(17)
                CheckList(160) = Check2.Checked
            Case List1.Items(18)
                CheckList(162) = Check2.Checked
            Case List1.Items(19)
                CheckList(164) = Check2.Checked
        End Select
    End Sub

    ''' <summary>
    ''' Check3 has slots for categories 0..12. From category 13 on at most two boxes are shown.
    ''' </summary>
    Private Sub Check3_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Check3.CheckedChanged
        Select Case List1.Text
            Case List1.Items(0)
                CheckList(3) = Check3.Checked
            Case List1.Items(1)
                CheckList(13) = Check3.Checked
            Case List1.Items(2)
                CheckList(23) = Check3.Checked
            Case List1.Items(3)
                CheckList(33) = Check3.Checked
            Case List1.Items(4)
                CheckList(43) = Check3.Checked
            Case List1.Items(5)
                CheckList(53) = Check3.Checked
            Case List1.Items(6)
                CheckList(63) = Check3.Checked
            Case List1.Items(7)
                CheckList(83) = Check3.Checked
            Case List1.Items(8)
                CheckList(73) = Check3.Checked
            Case List1.Items(9)
                CheckList(137) = Check3.Checked
            Case List1.Items(10)
                CheckList(141) = Check3.Checked
            Case List1.Items(11)
                CheckList(145) = Check3.Checked
            Case List1.Items(12)
                CheckList(149) = Check3.Checked
        End Select
    End Sub

    ''' <summary>
    ''' Check4 covers the same categories as Check3. Its four-box slots are 138, 142, 146 and 150.
    ''' </summary>
    Private Sub Check4_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Check4.CheckedChanged
        Select Case List1.Text
            Case List1.Items(0)
                CheckList(4) = Check4.Checked
            Case List1.Items(1)
                CheckList(14) = Check4.Checked
            Case List1.Items(2)
                CheckList(24) = Check4.Checked
            Case List1.Items(3)
                CheckList(34) = Check4.Checked
            Case List1.Items(4)
                CheckList(44) = Check4.Checked
            Case List1.Items(5)
                CheckList(54) = Check4.Checked
            Case List1.Items(6)
                CheckList(64) = Check4.Checked
            Case List1.Items(7)
                CheckList(84) = Check4.Checked
            Case List1.Items(8)
                CheckList(74) = Check4.Checked
            Case List1.Items(9)
                CheckList(138) = Check4.Checked
            Case List1.Items(10)
                CheckList(142) = Check4.Checked
            Case List1.Items(11)
                CheckList(146) = Check4.Checked
            Case List1.Items(12)
                CheckList(150) = Check4.Checked
        End Select
    End Sub

    ''' <summary>
    ''' Check5 through Check10 have cases only for categories 0..8. From category 9 on these boxes
    ''' are hidden and not loaded, so their handlers leave CheckList alone.
    ''' </summary>
    Private Sub Check5_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Check5.CheckedChanged
        Select Case List1.Text
            Case List1.Items(0)
                CheckList(5) = Check5.Checked
            Case List1.Items(1)
                CheckList(15) = Check5.Checked
            Case List1.Items(2)
                CheckList(25) = Check5.Checked
            Case List1.Items(3)
                CheckList(35) = Check5.Checked
            Case List1.Items(4)
                CheckList(45) = Check5.Checked
            Case List1.Items(5)
                CheckList(55) = Check5.Checked
            Case List1.Items(6)
                CheckList(65) = Check5.Checked
            Case List1.Items(7)
                CheckList(85) = Check5.Checked
            Case List1.Items(8)
                CheckList(75) = Check5.Checked
        End Select
    End Sub

    ''' <summary>
    ''' Check6 writes slot 26 in category 2 and slot 36 in category 3; S_Save reads both when
    ''' building SSP filters.
    ''' </summary>
    Private Sub Check6_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Check6.CheckedChanged
        Select Case List1.Text
            Case List1.Items(0)
                CheckList(6) = Check6.Checked
            Case List1.Items(1)
                CheckList(16) = Check6.Checked
            Case List1.Items(2)
                CheckList(26) = Check6.Checked
            Case List1.Items(3)
                CheckList(36) = Check6.Checked
            Case List1.Items(4)
                CheckList(46) = Check6.Checked
            Case List1.Items(5)
                CheckList(56) = Check6.Checked
            Case List1.Items(6)
                CheckList(66) = Check6.Checked
            Case List1.Items(7)
                CheckList(86) = Check6.Checked
            Case List1.Items(8)
                CheckList(76) = Check6.Checked
        End Select
    End Sub

    Private Sub Check7_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Check7.CheckedChanged
        Select Case List1.Text
            Case List1.Items(0)
                ' In category 0, Check7 writes slot 7, the remaining slot that S_Save turns into
                ' an SSP filter.
                CheckList(7) = Check7.Checked
            Case List1.Items(1)
                CheckList(17) = Check7.Checked
            Case List1.Items(2)
                CheckList(27) = Check7.Checked
            Case List1.Items(3)
                CheckList(37) = Check7.Checked
            Case List1.Items(4)
                CheckList(47) = Check7.Checked
            Case List1.Items(5)
                CheckList(57) = Check7.Checked
            Case List1.Items(6)
                CheckList(67) = Check7.Checked
            Case List1.Items(7)
                CheckList(87) = Check7.Checked
            Case List1.Items(8)
                CheckList(77) = Check7.Checked
        End Select
    End Sub

    ''' <summary>
    ''' Check8 handler; category 7 writes slot 88 and category 8 writes slot 78, following the same
    ''' swap as Checks.
    ''' </summary>
    Private Sub Check8_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Check8.CheckedChanged
        Select Case List1.Text
            Case List1.Items(0)
                CheckList(8) = Check8.Checked
            Case List1.Items(1)
                CheckList(18) = Check8.Checked
            Case List1.Items(2)
                CheckList(28) = Check8.Checked
            Case List1.Items(3)
                CheckList(38) = Check8.Checked
            Case List1.Items(4)
                CheckList(48) = Check8.Checked
            Case List1.Items(5)
                CheckList(58) = Check8.Checked
            Case List1.Items(6)
                CheckList(68) = Check8.Checked
            Case List1.Items(7)
                CheckList(88) = Check8.Checked
            Case List1.Items(8)
                CheckList(78) = Check8.Checked
        End Select
    End Sub

    ''' <summary>
    ''' Check9 handler, mapping to the ninth slot of categories 0..8 (for example 29 in category 2).
    ''' </summary>
    Private Sub Check9_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Check9.CheckedChanged
        Select Case List1.Text
            Case List1.Items(0)
                CheckList(9) = Check9.Checked
            Case List1.Items(1)
                CheckList(19) = Check9.Checked
            Case List1.Items(2)
                CheckList(29) = Check9.Checked
            Case List1.Items(3)
                CheckList(39) = Check9.Checked
            Case List1.Items(4)
                CheckList(49) = Check9.Checked
            Case List1.Items(5)
                CheckList(59) = Check9.Checked
            Case List1.Items(6)
                CheckList(69) = Check9.Checked
            Case List1.Items(7)
                CheckList(89) = Check9.Checked
            Case List1.Items(8)
                CheckList(79) = Check9.Checked
        End Select
    End Sub

    ''' <summary>
    ''' Checks hides Check10 in every category, yet this handler keeps slots 10, 20, ..., 90 in step
    ''' with the box whenever Checks loads it.
    ''' </summary>
    Private Sub Check10_CheckedChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Check10.CheckedChanged
        Select Case List1.Text
            Case List1.Items(0)
                CheckList(10) = Check10.Checked
            Case List1.Items(1)
                CheckList(20) = Check10.Checked
            Case List1.Items(2)
                CheckList(30) = Check10.Checked
            Case List1.Items(3)
                CheckList(40) = Check10.Checked
            Case List1.Items(4)
                CheckList(50) = Check10.Checked
            Case List1.Items(5)
                CheckList(60) = Check10.Checked
            Case List1.Items(6)
                CheckList(70) = Check10.Checked
            Case List1.Items(7)
                CheckList(90) = Check10.Checked
            Case List1.Items(8)
                CheckList(80) = Check10.Checked
        End Select
    End Sub

    Private Sub List1_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles List1.SelectedIndexChanged
        ' Picking another category redraws the boxes from CheckList. Edits already made stay in
        ' CheckList because each box change was stored immediately.
        Checks()
    End Sub

    Private Sub Users_List_SelectedIndexChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Users_List.SelectedIndexChanged
        ' Moving List_Id to the same index as Users_List yields the Number of the picked name. The
        ' query below relies on the two lists having been filled in the same order.
        List_Id.SelectedIndex = Users_List.SelectedIndex
        Dim Loop1 As Integer
        '--------------------------------------------
        If DatabaseType = True Then
            ' The Number read from List_Id is the WHERE key, and only the first matching row is
            ' read.
            GSQLCmd.CommandText = "SELECT * " & _
                              "FROM [Users] Where [Number] = " & List_Id.Items(List_Id.SelectedIndex)
            GDR = GSQLCmd.ExecuteReader
            ' Finally closes the reader even when a column read or conversion throws, so the
            ' command can run the next query.
            Try
            GDR.Read()
            ' NumRec now holds a stored record's key, so S_Save will update instead of create.
            NumRec = GDR("Number")
            PassW = GDR("PassWord")

            UserName.Text = GDR("UserName")
            ' Check0 is assigned before the flag loop. If this turns it on, its handler fills
            ' every slot with True, and the loop below then overwrites them with the stored
            ' values.
            Check0.Checked = GDR("Code")

            ' Clearing OldPass raises its TextChanged handler, which compares against the PassW
            ' just loaded. The enable state is set again explicitly after the reader closes.
            OldPass.Clear()
            NewPass.Clear()

            For Loop1 = 1 To 169
                ' Columns named "1".."169" go into the matching slots. Trim(Str(12)) gives "12".
                CheckList(Loop1) = GDR(Trim(Str(Loop1)))
            Next
            Finally
                GDR.Close()
            End Try
        Else
            AccessCmd.CommandText = "SELECT * " & _
                            "FROM [Users] Where [Number] = " & List_Id.Items(List_Id.SelectedIndex)
            AccessDR = AccessCmd.ExecuteReader
            Try
            ' Same record load through the AccessCmd pair, in the same order: Check0 is assigned
            ' first and the flag columns after it.
            AccessDR.Read()
            NumRec = AccessDR("Number")
            PassW = AccessDR("PassWord")

            UserName.Text = AccessDR("UserName")
            Check0.Checked = AccessDR("Code")

            OldPass.Clear()
            NewPass.Clear()

            For Loop1 = 1 To 169
                ' Reads column i into slot i, the same mapping S_Save writes back.
                CheckList(Loop1) = AccessDR(Trim(Str(Loop1)))
            Next

            Finally
                AccessDR.Close()
            End Try
        End If

        ' OldPass was just emptied, so NewPass is enabled here only when the stored password is an
        ' empty string.
        If OldPass.Text = PassW Then
            Label2.Enabled = True
            NewPass.Enabled = True
        Else
            Label2.Enabled = False
            NewPass.Enabled = False
        End If

        ' The caption is set explicitly because the Check0 handler runs only when the checked
        ' state actually changes.
        If Check0.Checked = True Then
            Check0.Text = "مالك"
        Else
            Check0.Text = "مستثمر"
        End If

        ' Assigning SelectedIndex raises SelectedIndexChanged only when the index changes. Checks
        ' is called directly so category 0 is always redrawn; when the event does fire, the redraw
        ' simply runs twice.
        List1.SelectedIndex = 0
        Checks()
    End Sub

    Private Sub CmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdNew.Click
        ' NumRec 0 tells S_Save to create new rows. PassW "" makes an empty OldPass match, so the
        ' NewPass text will be saved.
        NumRec = 0
        PassW = ""

        UserName.Clear()
        ' Setting Check0 fires the all-True fill only if it was off before. The loop below sets
        ' every slot either way.
        Check0.Checked = True

        OldPass.Clear()
        NewPass.Clear()

        Dim Loop1 As Integer
        For Loop1 = 1 To 169
            CheckList(Loop1) = True
        Next
        ' Enabled directly, since an empty OldPass already equals the empty PassW.
        Label2.Enabled = True
        NewPass.Enabled = True

        ' Shows category 0 of the all-True flags and puts the cursor in the name box for typing.
        List1.SelectedIndex = 0
        Checks()
        UserName.Focus()
    End Sub

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        ' After saving, the list is rebuilt and index 0 selected. That reloads the first user from
        ' the database into the editor, not necessarily the user just saved.
        S_Save()
        Read_Users()
        Users_List.SelectedIndex = 0
    End Sub

    Private Sub CmdDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDel.Click
        Dim ANS As Integer
        ' The record whose Number equals Users_Number cannot be deleted. NumRec 0, an unsaved
        ' user, falls through both branches and does nothing.
        If NumRec = Users_Number Then
            MsgBox("! لا تستطيع حذف هذا المستثمر", MsgBoxStyle.Exclamation, STitle)
        ElseIf NumRec <> 0 Then
            ' Confirmation is asked only when Users_Check(1) is True. Otherwise ANS is set to 6,
            ' the value MsgBox returns for Yes, so the deletion goes ahead without a prompt.
            If Users_Check(1) = True Then
                ANS = MsgBox("هل أنت متأكد من الحذف ؟", MsgBoxStyle.YesNo + MsgBoxStyle.Critical, STitle)
            Else
                ANS = 6
            End If
            '-------------------------- 
            If ANS = 6 Then
                ' Delete Record In DataBase 
                Data_Delete("Users", " Where [Number] = " & NumRec)
                ' The Constants row is removed under the same Number, matching how S_Save keys
                ' both tables.
                Data_Delete("Constants", " Where [Number] = " & NumRec)
                '------------------------
                Read_Users()
                ' Rebuilding the list drops the deleted name, and index 0 loads the first
                ' remaining user into the editor.
                Users_List.SelectedIndex = 0
                '------------------------
            End If
        End If
    End Sub

    Private Sub CmdExit_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        ' The save prompt appears only when Users_Check(3) is True. Cancel keeps the form open,
        ' Yes saves before closing, and any other answer closes without saving.
        If Users_Check(3) = True Then
            Dim listSave As MsgBoxResult = MsgBox("هل تريد الحفظ فبل الإغلاق ؟", MsgBoxStyle.Question + MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.OkCancel, STitle)
            If listSave = MsgBoxResult.Cancel Then
                Exit Sub
            ElseIf listSave = MsgBoxResult.Yes Then
                S_Save()
            End If
            ' Reached for Yes and for any answer other than Cancel.
            Me.Close()
        Else
            Me.Close()
        End If
    End Sub

    Private Sub FrmCN2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' Escape and F10 act as shortcuts: the matching button gets focus, and the sent Enter key
        ' presses the focused button. F10 works only while CmdSave is enabled.
        If e.KeyCode = Keys.Escape Then
            CmdExit.Focus()
            SendKeys.Send("{Enter}")
        ElseIf e.KeyCode = Keys.F10 And CmdSave.Enabled = True Then
            CmdSave.Focus()
            SendKeys.Send("{Enter}")
        End If
    End Sub

    Private Sub FrmCN2_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load
        ' Filling the list and selecting index 0 triggers Users_List_SelectedIndexChanged, which
        ' loads the first user and draws category 0.
        Read_Users()
        Users_List.SelectedIndex = 0
    End Sub

    Private Sub OldPass_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles OldPass.TextChanged
        ' NewPass is unlocked only while the typed text equals the stored password. This is the
        ' same comparison S_Save uses to decide whether the new password replaces the old one.
        If OldPass.Text = PassW Then
            Label2.Enabled = True
            NewPass.Enabled = True
        Else
            Label2.Enabled = False
            NewPass.Enabled = False
        End If
    End Sub

    Private Sub UserName_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles UserName.KeyPress, NewPass.KeyPress, OldPass.KeyPress
        ' One handler serves the name and both password boxes and discards a typed apostrophe.
        ' S_Save still doubles any quote that reaches the SQL text.
        If e.KeyChar = "'" Then e.Handled = True
    End Sub
End Class
