''' <summary>
''' Lets the user build a row filter for the record set selected by T_NumRec. Field captions come
''' from the [List] table, and each one can be checked, given a comparison operator and given a
''' value; OK turns the checked rows into the SFilter string. Four hidden ListBoxes hold, at the
''' same index as each List1 row, that row's field name, type code, current value and operator
''' caption. Selecting a row syncs those lists, rebuilds ComboBox1's operators and calls Read_List2
''' to show one value editor, and each editor's change event writes back into Value_List or
''' Equality_List at List1.SelectedIndex. Load must fill the lists first, and PassGo becomes True
''' only when OK closes the form.
''' </summary>
Public Class FrmFilter
    ''' <summary>
    ''' Field_Type code per List1 row; the codes N, S, B and D decide the default value, the
    ''' operators offered, the accepted keys and how OK quotes the value.
    ''' </summary>
    Dim Types_List As New ListBox
    ''' <summary>
    ''' Current filter value per row, seeded by type on load and overwritten by the List2, Date1 and
    ''' Text1 change handlers; it can hold a String or a Date.
    ''' </summary>
    Dim Value_List As New ListBox
    ''' <summary>
    ''' Column name per row, written in square brackets into the filter; Read_List2 also compares it
    ''' to choose the editor.
    ''' </summary>
    Dim Field_List As New ListBox
    ''' <summary>
    ''' Operator caption chosen per row; OK matches these exact caption strings to pick the SQL
    ''' operator, so they must stay identical to the captions added in List1_SelectedIndexChanged.
    ''' </summary>
    Dim Equality_List As New ListBox

    ''' <summary>
    ''' Shows exactly one editor for the selected row: List2 with fixed choices or values read from
    ''' a lookup table, Date1 for date fields, or Text1 otherwise. The choice depends on T_NumRec
    ''' and Field_List.Text, and the editor is prefilled from Value_List.Text, so both hidden lists
    ''' must already point at the selected row.
    ''' </summary>
    Private Sub Read_List2(ByVal i As Byte)
        ' Any failing step, such as a lookup query error or a value that will not convert to a
        ' date, is skipped and execution continues with the next statement.
        On Error Resume Next

        ' Cleared on every row change so choices from the previously selected field do not pile
        ' up.
        List2.Items.Clear()

        ' Each Case groups T_NumRec values that share field names; values not listed fall to Case
        ' Else and get the plain text box.
        Select Case T_NumRec
            Case 1, 2 'كشف حساب...سندات القيد
                ' Fixed-choice branches follow one pattern: add the choices, hide the other two
                ' editors, then show the stored value. The chosen text itself is stored and later
                ' compared as a quoted literal.
                If Field_List.Text = "SNoName" Then
                    List2.Items.Add("رئيسي")
                    List2.Items.Add("فرعي")
                    Text1.Visible = False
                    Date1.Visible = False
                    List2.Visible = True
                    ' Value_List.Text is the selected row's stored value because
                    ' List1_SelectedIndexChanged moved Value_List's index before calling here.
                    List2.Text = Value_List.Text
                ElseIf Field_List.Text = "NameKh" Then
                    List2.Items.Add("الأرباح والخسائر")
                    List2.Items.Add("الميزانية")
                    Text1.Visible = False
                    Date1.Visible = False
                    List2.Visible = True
                    List2.Text = Value_List.Text
                ElseIf Field_List.Text = "Srased" Then
                    List2.Items.Add("مدين")
                    List2.Items.Add("دائن")
                    Text1.Visible = False
                    Date1.Visible = False
                    List2.Visible = True
                    List2.Text = Value_List.Text
                ElseIf Field_List.Text = "Money" Then
                    ' The same query runs through either GSQLCmd or AccessCmd depending on
                    ' DatabaseType, so both branches must be kept in step when a lookup changes.
                    If DatabaseType = True Then
                        ' Every row is read and its Money value added as it comes, so repeated
                        ' values appear repeatedly in the list.
                        GSQLCmd.CommandText = "SELECT * FROM [ACC_Y]"
                        GDR = GSQLCmd.ExecuteReader
                        Do While GDR.Read
                            List2.Items.Add(GDR("Money"))
                        Loop
                        ' Closing the reader lets the next query on the same command and
                        ' connection open its own reader.
                        GDR.Close()
                    Else
                        AccessCmd.CommandText = "SELECT * FROM [ACC_Y]"
                        AccessDR = AccessCmd.ExecuteReader
                        Do While AccessDR.Read
                            List2.Items.Add(AccessDR("Money"))
                        Loop
                        AccessDR.Close()
                    End If
                    Text1.Visible = False
                    Date1.Visible = False
                    List2.Visible = True
                    List2.Text = Value_List.Text
                ElseIf Field_List.Text = "Kind" Then
                    List2.Items.Add("بلا")
                    List2.Items.Add("الزبائن")
                    List2.Items.Add("الموردون")
                    List2.Items.Add("العملاء المختلفة")
                    Text1.Visible = False
                    Date1.Visible = False
                    List2.Visible = True
                    List2.Text = Value_List.Text
                ElseIf Field_List.Text = "KindR" Then
                    If DatabaseType = True Then
                        GSQLCmd.CommandText = "SELECT * FROM [ACC_Z]"
                        GDR = GSQLCmd.ExecuteReader
                        Do While GDR.Read
                            List2.Items.Add(GDR("Ras"))
                        Loop
                        GDR.Close()
                    Else
                        AccessCmd.CommandText = "SELECT * FROM [ACC_Z]"
                        AccessDR = AccessCmd.ExecuteReader
                        Do While AccessDR.Read
                            List2.Items.Add(AccessDR("Ras"))
                        Loop
                        AccessDR.Close()
                    End If
                    Text1.Visible = False
                    Date1.Visible = False
                    List2.Visible = True
                    List2.Text = Value_List.Text
                ElseIf Field_List.Text = "LastDate" Or Field_List.Text = "Date" Then
                    List2.Visible = False
                    Text1.Visible = False
                    Date1.Visible = True
                    ' The stored value is converted implicitly from text or Date; if it does not
                    ' convert, the error is skipped and Date1 keeps its previous value.
                    Date1.Value = Value_List.Text
                ElseIf Field_List.Text = "Select" Then
                    ' A blank entry and "X" give a two-state choice; the picked text is what gets
                    ' filtered on.
                    List2.Items.Add("")
                    List2.Items.Add("X")
                    Text1.Visible = False
                    Date1.Visible = False
                    List2.Visible = True
                    List2.Text = Value_List.Text
                Else
                    List2.Visible = False
                    Date1.Visible = False
                    Text1.Visible = True
                    Text1.Text = Value_List.Text
                End If
            ' In this record set only Text10 has fixed choices; every other field is typed in
            ' Text1.
            Case 5  '  إضافة...راجع...المختصر من...نواقل
                If Field_List.Text = "Text10" Then
                    List2.Items.Add("بري")
                    List2.Items.Add("بحري")
                    List2.Items.Add("جوي")
                    Text1.Visible = False
                    Date1.Visible = False
                    List2.Visible = True
                    List2.Text = Value_List.Text
                Else
                    List2.Visible = False
                    Date1.Visible = False
                    Text1.Visible = True
                    Text1.Text = Value_List.Text
                End If
            ' These record sets share City, read from ACC_W, and NumErs, read from Ship_A.
            Case 7, 12, 18, 19
                If Field_List.Text = "City" Then
                    If DatabaseType = True Then
                        GSQLCmd.CommandText = "SELECT * FROM [ACC_W]"
                        GDR = GSQLCmd.ExecuteReader
                        Do While GDR.Read
                            List2.Items.Add(GDR("City"))
                        Loop
                        GDR.Close()
                    Else
                        AccessCmd.CommandText = "SELECT * FROM [ACC_W]"
                        AccessDR = AccessCmd.ExecuteReader
                        Do While AccessDR.Read
                            List2.Items.Add(AccessDR("City"))
                        Loop
                        AccessDR.Close()
                    End If
                    Text1.Visible = False
                    Date1.Visible = False
                    List2.Visible = True
                    List2.Text = Value_List.Text
                ElseIf Field_List.Text = "NumErs" Then
                    If DatabaseType = True Then
                        GSQLCmd.CommandText = "SELECT * FROM [Ship_A]"
                        GDR = GSQLCmd.ExecuteReader
                        Do While GDR.Read
                            List2.Items.Add(GDR("NumErs"))
                        Loop
                        GDR.Close()
                    Else
                        AccessCmd.CommandText = "SELECT * FROM [Ship_A]"
                        AccessDR = AccessCmd.ExecuteReader
                        Do While AccessDR.Read
                            List2.Items.Add(AccessDR("NumErs"))
                        Loop
                        AccessDR.Close()
                    End If
                    Text1.Visible = False
                    Date1.Visible = False
                    List2.Visible = True
                    List2.Text = Value_List.Text
                ElseIf Field_List.Text = "LastDate" Or Field_List.Text = "Date" Then
                    List2.Visible = False
                    Text1.Visible = False
                    Date1.Visible = True
                    Date1.Value = Value_List.Text
                ElseIf Field_List.Text = "Text02" Or Field_List.Text = "Text03" Then
                    List2.Items.Add("")
                    List2.Items.Add("X")
                    Text1.Visible = False
                    Date1.Visible = False
                    List2.Visible = True
                    List2.Text = Value_List.Text
                Else
                    List2.Visible = False
                    Date1.Visible = False
                    Text1.Visible = True
                    Text1.Text = Value_List.Text
                End If

            Case 9 ' إضافة...راجع... سند قيد ونقدي

                ' Here NoInv offers two receipt kinds, while the later groups offer five kinds for
                ' the same field name.
                If Field_List.Text = "NoInv" Then
                    List2.Items.Add("إيصال قبض")
                    List2.Items.Add("إيصال دفع")
                    Text1.Visible = False
                    Date1.Visible = False
                    List2.Visible = True
                    List2.Text = Value_List.Text
                ElseIf Field_List.Text = "Money" Then
                    If DatabaseType = True Then
                        GSQLCmd.CommandText = "SELECT * FROM [ACC_Y]"
                        GDR = GSQLCmd.ExecuteReader
                        Do While GDR.Read
                            List2.Items.Add(GDR("Money"))
                        Loop
                        GDR.Close()
                    Else
                        AccessCmd.CommandText = "SELECT * FROM [ACC_Y]"
                        AccessDR = AccessCmd.ExecuteReader
                        Do While AccessDR.Read
                            List2.Items.Add(AccessDR("Money"))
                        Loop
                        AccessDR.Close()
                    End If
                    Text1.Visible = False
                    Date1.Visible = False
                    List2.Visible = True
                    List2.Text = Value_List.Text
                ElseIf Field_List.Text = "LastDate" Or Field_List.Text = "Date" Then
                    List2.Visible = False
                    Text1.Visible = False
                    Date1.Visible = True
                    Date1.Value = Value_List.Text
                ElseIf Field_List.Text = "Ssend" Then
                    List2.Items.Add("مرحل")
                    List2.Items.Add("غير مرحل")
                    Text1.Visible = False
                    Date1.Visible = False
                    List2.Visible = True
                    List2.Text = Value_List.Text
                Else
                    List2.Visible = False
                    Date1.Visible = False
                    Text1.Visible = True
                    Text1.Text = Value_List.Text
                End If

            ' In this group only the field named Date, not LastDate, uses the date picker.
            Case 13
                ' The field name tested is Rmoney, but the list is filled from the RMoney column
                ' of ACC_Y.
                If Field_List.Text = "Rmoney" Then
                    If DatabaseType = True Then
                        GSQLCmd.CommandText = "SELECT * FROM [ACC_Y]"
                        GDR = GSQLCmd.ExecuteReader
                        Do While GDR.Read
                            List2.Items.Add(GDR("RMoney"))
                        Loop
                        GDR.Close()
                    Else
                        AccessCmd.CommandText = "SELECT * FROM [ACC_Y]"
                        AccessDR = AccessCmd.ExecuteReader
                        Do While AccessDR.Read
                            List2.Items.Add(AccessDR("RMoney"))
                        Loop
                        AccessDR.Close()
                    End If
                    Text1.Visible = False
                    Date1.Visible = False
                    List2.Visible = True
                    List2.Text = Value_List.Text
                ElseIf Field_List.Text = "Srased" Then
                    List2.Items.Add("مدين")
                    List2.Items.Add("دائن")
                    Text1.Visible = False
                    Date1.Visible = False
                    List2.Visible = True
                    List2.Text = Value_List.Text
                ElseIf Field_List.Text = "NoInv" Then
                    List2.Items.Add("سند قيد")
                    List2.Items.Add("سند نقدي")
                    List2.Items.Add("إيصال قبض")
                    List2.Items.Add("إيصال دفع")
                    List2.Items.Add("بيان تعبئة")
                    Text1.Visible = False
                    Date1.Visible = False
                    List2.Visible = True
                    List2.Text = Value_List.Text
                ElseIf Field_List.Text = "Date" Then
                    List2.Visible = False
                    Text1.Visible = False
                    Date1.Visible = True
                    Date1.Value = Value_List.Text
                Else
                    List2.Visible = False
                    Date1.Visible = False
                    Text1.Visible = True
                    Text1.Text = Value_List.Text
                End If

            ' Ranges are inclusive, so this branch covers T_NumRec 14, 16, 17, 21 and 22.
            Case 14, 16 To 17, 21 To 22
                If Field_List.Text = "Rmoney" Then
                    If DatabaseType = True Then
                        GSQLCmd.CommandText = "SELECT * FROM [ACC_Y]"
                        GDR = GSQLCmd.ExecuteReader
                        Do While GDR.Read
                            List2.Items.Add(GDR("RMoney"))
                        Loop
                        GDR.Close()
                    Else
                        AccessCmd.CommandText = "SELECT * FROM [ACC_Y]"
                        AccessDR = AccessCmd.ExecuteReader
                        Do While AccessDR.Read
                            List2.Items.Add(AccessDR("RMoney"))
                        Loop
                        AccessDR.Close()
                    End If
                    Text1.Visible = False
                    Date1.Visible = False
                    List2.Visible = True
                    List2.Text = Value_List.Text
                ElseIf Field_List.Text = "NoName" Then
                    ' Plain "True" and "False" text; for a B-type field OK passes the stored text
                    ' through ToBool.
                    List2.Items.Add("True")
                    List2.Items.Add("False")
                    Text1.Visible = False
                    Date1.Visible = False
                    List2.Visible = True
                    List2.Text = Value_List.Text
                Else
                    List2.Visible = False
                    Date1.Visible = False
                    Text1.Visible = True
                    Text1.Text = Value_List.Text
                End If

            ' This record set uses E_-prefixed names for its money and date fields.
            Case 15
                If Field_List.Text = "E_Rmoney" Then
                    If DatabaseType = True Then
                        GSQLCmd.CommandText = "SELECT * FROM [ACC_Y]"
                        GDR = GSQLCmd.ExecuteReader
                        Do While GDR.Read
                            List2.Items.Add(GDR("RMoney"))
                        Loop
                        GDR.Close()
                    Else
                        AccessCmd.CommandText = "SELECT * FROM [ACC_Y]"
                        AccessDR = AccessCmd.ExecuteReader
                        Do While AccessDR.Read
                            List2.Items.Add(AccessDR("RMoney"))
                        Loop
                        AccessDR.Close()
                    End If
                    Text1.Visible = False
                    Date1.Visible = False
                    List2.Visible = True
                    List2.Text = Value_List.Text
                ElseIf Field_List.Text = "NoInv" Then
                    List2.Items.Add("سند قيد")
                    List2.Items.Add("سند نقدي")
                    List2.Items.Add("إيصال قبض")
                    List2.Items.Add("إيصال دفع")
                    List2.Items.Add("بيان تعبئة")
                    Text1.Visible = False
                    Date1.Visible = False
                    List2.Visible = True
                    List2.Text = Value_List.Text
                ElseIf Field_List.Text = "E_Date" Then
                    List2.Visible = False
                    Text1.Visible = False
                    Date1.Visible = True
                    Date1.Value = Value_List.Text
                ElseIf Field_List.Text = "Ssend" Then
                    List2.Items.Add("مرحل")
                    List2.Items.Add("غير مرحل")
                    Text1.Visible = False
                    Date1.Visible = False
                    List2.Visible = True
                    List2.Text = Value_List.Text
                Else
                    List2.Visible = False
                    Date1.Visible = False
                    Text1.Visible = True
                    Text1.Text = Value_List.Text
                End If

            ' Only dates get a special editor here; all other fields use Text1.
            Case 20
                If Field_List.Text = "LastDate" Or Field_List.Text = "Date" Then
                    List2.Visible = False
                    Text1.Visible = False
                    Date1.Visible = True
                    Date1.Value = Value_List.Text
                Else
                    List2.Visible = False
                    Date1.Visible = False
                    Text1.Visible = True
                    Text1.Text = Value_List.Text
                End If

            Case Else
                List2.Visible = False
                Date1.Visible = False
                Text1.Visible = True
                Text1.Text = Value_List.Text

        End Select

    End Sub

    ''' <summary>
    ''' Loads the filterable fields for T_NumRec and seeds one entry per field in each hidden list,
    ''' so index i means the same field in List1 and all four hidden lists.
    ''' </summary>
    Private Sub FrmFilter_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next

        List1.Items.Clear()
        Text1.Clear()

        ' Reset so closing by any route other than OK leaves PassGo False.
        PassGo = False

        ' All four lists are emptied together before the refill below keeps their indexes aligned
        ' with List1.
        Field_List.Items.Clear()
        Types_List.Items.Clear()
        Value_List.Items.Clear()
        Equality_List.Items.Clear()

        If DatabaseType = True Then
            ' Serial_Number fixes the display order, and with it the index every parallel list
            ' depends on.
            GSQLCmd.CommandText = "SELECT * FROM [List] Where [Table_Number] = " & T_NumRec & " Order By [Serial_Number]"

            GDR = GSQLCmd.ExecuteReader
            Do While GDR.Read
                ' Rows start unchecked, so OK produces an empty filter until the user checks at
                ' least one field.
                List1.Items.Add(GDR("Field_Caption1"), False)
                Field_List.Items.Add(GDR("Field_Name"))
                Types_List.Items.Add(GDR("Field_Type"))
                ' Default value by type: N gets "0", B gets "True", D gets today's date and every
                ' other code gets an empty string.
                If GDR("Field_Type") = "N" Then
                    Value_List.Items.Add("0")
                ElseIf GDR("Field_Type") = "B" Then
                    Value_List.Items.Add("True")
                ElseIf GDR("Field_Type") = "D" Then
                    ' Now.Date is stored as a Date, not text; OK later passes it through CDate and
                    ' Format.
                    Value_List.Items.Add(Now.Date)
                Else
                    Value_List.Items.Add("")
                End If
                ' Every row starts with the equality caption, which is offered for every type.
                Equality_List.Items.Add("يساوي =")
            Loop
            GDR.Close()
        Else
            AccessCmd.CommandText = "SELECT * FROM [List] Where [Table_Number] = " & T_NumRec & " Order By [Serial_Number]"
            AccessDR = AccessCmd.ExecuteReader
            Do While AccessDR.Read
                List1.Items.Add(AccessDR("Field_Caption1"), False)
                Field_List.Items.Add(AccessDR("Field_Name"))
                Types_List.Items.Add(AccessDR("Field_Type"))
                If AccessDR("Field_Type") = "N" Then
                    Value_List.Items.Add("0")
                ElseIf AccessDR("Field_Type") = "B" Then
                    Value_List.Items.Add("True")
                ElseIf AccessDR("Field_Type") = "D" Then
                    Value_List.Items.Add(Now.Date)
                Else
                    Value_List.Items.Add("")
                End If
                Equality_List.Items.Add("يساوي =")
            Loop
            AccessDR.Close()
        End If

        ' Selecting the first row raises SelectedIndexChanged, which fills ComboBox1 and the
        ' editor for it; with no rows the assignment fails and the error is skipped.
        List1.SelectedIndex = 0
        ' Sets the shown operator for the first row after the selection handler has rebuilt
        ' ComboBox1's items.
        ComboBox1.Text = "يساوي ="

    End Sub

    Private Sub List1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles List1.SelectedIndexChanged
        On Error Resume Next

        ' The hidden lists are moved to the same index first, because the .Text values read below
        ' and in Read_List2 come from their selected items.
        Types_List.SelectedIndex = List1.SelectedIndex
        Field_List.SelectedIndex = List1.SelectedIndex
        Value_List.SelectedIndex = List1.SelectedIndex
        Equality_List.SelectedIndex = List1.SelectedIndex

        ' Operators are rebuilt for each row: every type gets equal and not equal, N and S add the
        ' four ordering comparisons, and only S adds Like.
        ComboBox1.Items.Clear()
        ComboBox1.Items.Add("يساوي =")
        ComboBox1.Items.Add("لا يساوي <>")

        If Types_List.Items(List1.SelectedIndex) = "N" Or Types_List.Items(List1.SelectedIndex) = "S" Then
            ComboBox1.Items.Add("أكبر >")
            ComboBox1.Items.Add("أصغر <")
            ComboBox1.Items.Add("أكبر أو يساوي >=")
            ComboBox1.Items.Add("أصغر أو يساوي <=")
        End If

        If Types_List.Items(List1.SelectedIndex) = "S" Then
            ComboBox1.Items.Add("يتضمن Like")
        End If

        ' Restores the operator saved for this row, so switching rows keeps each row's own choice.
        ComboBox1.Text = Equality_List.Text

        ' Called last, once the hidden lists point at the new row.
        Read_List2(List1.SelectedIndex)
    End Sub

    Private Sub List2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles List2.SelectedIndexChanged
        On Error Resume Next

        ' Writes into the slot of the row currently selected in List1, keeping Value_List aligned
        ' with the field being edited.
        Value_List.Items(List1.SelectedIndex) = List2.Text
    End Sub

    Private Sub Date1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Date1.ValueChanged
        On Error Resume Next
        ' Stores a Date rather than text, which the D-type formatting in OK accepts through CDate.
        Value_List.Items(List1.SelectedIndex) = Date1.Value

    End Sub

    Private Sub Text1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text1.TextChanged
        On Error Resume Next

        ' Every keystroke updates the stored value, so OK always sees what is in the box.
        Value_List.Items(List1.SelectedIndex) = Text1.Text

    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        On Error Resume Next

        ' Saves the caption text; OK selects the SQL operator by comparing against these same
        ' strings.
        Equality_List.Items(List1.SelectedIndex) = ComboBox1.Text

    End Sub

    ''' <summary>
    ''' Builds SFilter as one " And &lt;field&gt; &lt;op&gt; &lt;value&gt;" clause per checked row,
    ''' in List1 order. Two checked rows give, for example, " And [A] = 5 And [B] Like '%ab%'"; the
    ''' string starts with " And " when any row is checked and is empty otherwise.
    ''' </summary>
    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Dim SVal As String = ""

        ' SFilter is rebuilt from scratch, and PassGo marks that OK, not Cancel, closed the form.
        SFilter = ""
        PassGo = True

        Dim j As Integer = 0
        For i = j To List1.Items.Count - 1
            If List1.GetItemChecked(i) = True Then

                ' For T_NumRec 15, Smaden and Sdaen are replaced by a conditional expression
                ' instead of a column: rows whose Code is 1 or 2 yield a column value and all
                ' others yield 0. IIf is used on the Access side and CASE on the other engine.
                If T_NumRec = 15 And DatabaseType = False And Field_List.Items(i) = "Smaden" Then
                    SFilter = SFilter & " And IIf ([Code] = 1 Or [Code] = 2, E_Daen, 0)"
                ElseIf T_NumRec = 15 And DatabaseType = False And Field_List.Items(i) = "Sdaen" Then
                    SFilter = SFilter & " And IIf ([Code] = 1 Or [Code] = 2, E_Maden, 0)"
                ElseIf T_NumRec = 15 And DatabaseType = True And Field_List.Items(i) = "Smaden" Then
                    SFilter = SFilter & " And CASE [Code] WHEN 1 THEN E_Daen WHEN 2 THEN E_Daen ELSE 0 END"
                ElseIf T_NumRec = 15 And DatabaseType = True And Field_List.Items(i) = "Sdaen" Then
                    SFilter = SFilter & " And CASE [Code] WHEN 1 THEN E_Maden WHEN 2 THEN E_Maden ELSE 0 END"
                Else
                    ' The field name is placed inside square brackets as stored in [List].
                    SFilter = SFilter & " And [" & Field_List.Items(i) & "]"
                End If

                ' The value is formatted by type first, and the operator is appended afterwards by
                ' the Select Case below.
                If Types_List.Items(i) = "N" Then
                    ' Val keeps only the leading number, so a stored "12abc" becomes 12 and " And
                    ' [F] > 12" is produced.
                    SVal = Val(Value_List.Items(i))
                ElseIf Types_List.Items(i) = "D" And DatabaseType = True Then
                    ' Dates are formatted with R_Date and wrapped in single quotes for the GSQLCmd
                    ' side, or in # marks as Access date literals.
                    SVal = "'" & Format(CDate(Value_List.Items(i)), R_Date) & "'"
                ElseIf Types_List.Items(i) = "D" And DatabaseType = False Then
                    SVal = "#" & Format(CDate(Value_List.Items(i)), R_Date) & "#"
                ElseIf Types_List.Items(i) = "B" And DatabaseType = True Then
                    ' The converted Boolean becomes the text True or False, quoted for one engine
                    ' and bare for Access.
                    SVal = "'" & ToBool(Value_List.Items(i)) & "'"
                ElseIf Types_List.Items(i) = "B" And DatabaseType = False Then
                    SVal = ToBool(Value_List.Items(i))
                ElseIf Equality_List.Items(i) = "يتضمن Like" Then
                    ' Adds % wildcards on both sides and doubles any apostrophe, so ab becomes
                    ' '%ab%' and it's becomes '%it''s%'.
                    SVal = "'%" & Replace(Value_List.Items(i) & "", "'", "''") & "%'"
                Else
                    ' Other values are quoted as literals with apostrophes doubled, so it's
                    ' becomes 'it''s'.
                    SVal = "'" & Replace(Value_List.Items(i) & "", "'", "''") & "'"
                End If

                ' Each operator caption maps to the SQL operator shown at its end.
                Select Case Equality_List.Items(i)
                    Case "يساوي ="
                        SFilter = SFilter & " = " & SVal
                    Case "لا يساوي <>"
                        SFilter = SFilter & " <> " & SVal
                    Case "أكبر >"
                        SFilter = SFilter & " > " & SVal
                    Case "أصغر <"
                        SFilter = SFilter & " < " & SVal
                    Case "أكبر أو يساوي >="
                        SFilter = SFilter & " >= " & SVal
                    Case "أصغر أو يساوي <="
                        SFilter = SFilter & " <= " & SVal
                    Case "يتضمن Like"
                        SFilter = SFilter & " Like " & SVal
                End Select

            End If
        Next

        ' The caller reads SFilter and PassGo after the form closes.
        MyBase.Close()

    End Sub

    ''' <summary>
    ''' Leaves PassGo False and SFilter untouched, so any earlier filter string stays as it was.
    ''' </summary>
    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        MyBase.Close()
    End Sub

    ''' <summary>
    ''' Converts a stored Boolean field value. A blank or non-Boolean value counts as False.
    ''' </summary>
    Private Function ToBool(ByVal v As Object) As Boolean
        Try
            ' Numeric strings are also accepted: "0" gives False and any other number gives True.
            Return CBool(v)
        Catch ex As InvalidCastException
            Return False
        Catch ex As FormatException
            Return False
        End Try
    End Function

    ''' <summary>
    ''' For N fields only digits, minus, the decimal point and backspace are let through; for other
    ''' types only the apostrophe is blocked. Pasted text is not filtered by this handler.
    ''' </summary>
    Private Sub Text1_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress

        If Types_List.Items(List1.SelectedIndex) = "N" Then
            ' And binds tighter than Or, so the test reads: backspace, minus or point, or a digit
            ' from 0 to 9.
            If Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 45 Or Asc(e.KeyChar) = 46 Or Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57 Then
                e.Handled = False
            Else
                e.Handled = True
            End If
        Else
            If e.KeyChar = "'" Then e.Handled = True
        End If

    End Sub

End Class
