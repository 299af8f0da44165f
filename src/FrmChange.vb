' Lets the user pick one shipment column, choose how to change it and enter a value, then passes
' that change with the Ship_E table name and SFilter to Data_UpDate and recomputes the dependent
' totals. FrmChange_Load fills three parallel lists: the visible List1 of captions and the hidden
' Field_List and Types_List, which hold each column name and its type code. Selecting a caption
' syncs the hidden lists, offers operations for that type in ComboBox1 and calls Read_List2 to
' show the matching editor. The change handler of each editor, and of ComboBox1, rebuilds SSet, a
' SQL SET clause, together with a preview in Label5. OK_Button_Click then applies SSet.
Imports System.Data.OleDb
Imports System.Data.SqlClient
Imports System.Data.SqlDbType

Public Class FrmChange
    ''' <summary>
    ''' Holds the assignment text, such as [Sum01] = [Sum01] + 5, that was last built by an editor
    ''' or operation handler. OK_Button_Click sends it as it stands, so it is only as current as the
    ''' last change event that fired.
    ''' </summary>
    Dim SSet As String = ""
    ''' <summary>
    ''' Never shown. Item i is the type code of List1 item i: S text, N number, D date, B fixed
    ''' choices. Its Text gives the selected code once List1_SelectedIndexChanged sets its
    ''' SelectedIndex.
    ''' </summary>
    Dim Types_List As New ListBox
    ''' <summary>
    ''' Hidden twin of Types_List that holds the bracketed column name for List1 item i. That name
    ''' is the left side of SSet.
    ''' </summary>
    Dim Field_List As New ListBox
    '========================================================================================
    '                           تعبئة صندوق الحقول 2
    '========================================================================================
    Private Sub Read_List2(ByVal i As Byte)
        ' Chooses the editor for the selected column from Field_List.Text and falls back on
        ' Types_List.Text: List2 for currencies and fixed choices, Date1 for the date, and Text1
        ' otherwise. Exactly one of the three is left visible, and ComboBox1_SelectedIndexChanged
        ' relies on this to find where the value lives.
        On Error Resume Next
        List2.Items.Clear()
        ' Both currency-name columns offer the Money values stored in ACC_Y. DatabaseType picks
        ' either the SQL Server command and reader or the Access ones, and the reader is closed
        ' before the branch ends.
        If (Field_List.Text = "[Money1]") Or (Field_List.Text = "[Money2]") Then
            If DatabaseType = True Then
                GSQLCmd.CommandText = "SELECT * FROM [ACC_Y]"
                GDR = GSQLCmd.ExecuteReader
                Do While GDR.Read
                    List2.Items.Add(GDR.Item("Money"))
                Loop
                GDR.Close()
            Else
                AccessCmd.CommandText = "SELECT * FROM [ACC_Y]"
                AccessDR = AccessCmd.ExecuteReader
                Do While AccessDR.Read
                    List2.Items.Add(AccessDR.Item("Money"))
                Loop
                AccessDR.Close()
            End If
            Me.Text1.Visible = False
            Me.Date1.Visible = False
            Me.List2.Visible = True
            ' Preselects the first currency. Under On Error Resume Next, an empty ACC_Y leaves
            ' List2 with no text instead of stopping the form.
            Me.List2.Text = Me.List2.Items(0).ToString

        ElseIf (Field_List.Text = "[RMoney1]") Or (Field_List.Text = "[RMoney2]") Then
            If DatabaseType = True Then
                GSQLCmd.CommandText = "SELECT * FROM [ACC_Y]"
                GDR = GSQLCmd.ExecuteReader
                Do While GDR.Read
                    List2.Items.Add(GDR.Item("RMoney"))
                Loop
                GDR.Close()
            Else
                AccessCmd.CommandText = "SELECT * FROM [ACC_Y]"
                AccessDR = AccessCmd.ExecuteReader
                Do While AccessDR.Read
                    List2.Items.Add(AccessDR.Item("RMoney"))
                Loop
                AccessDR.Close()
            End If
            Me.Text1.Visible = False
            Me.Date1.Visible = False
            Me.List2.Visible = True
            Me.List2.Text = Me.List2.Items(0).ToString

        ElseIf Field_List.Text = "[Date]" Then
            Me.List2.Visible = False
            Me.Text1.Visible = False
            Me.Date1.Visible = True
            ' Starts the picker at today. When this changes the value it raises
            ' Date1_ValueChanged, which builds SSet.
            Me.Date1.Text = Now.Date

        ElseIf (Field_List.Text = "[Text02]") Or (Field_List.Text = "[Text03]") Then
            ' Flag columns take either an empty string or X, and the empty entry is selected
            ' first.
            List2.Items.Add("")
            List2.Items.Add("X")
            Me.Text1.Visible = False
            Me.Date1.Visible = False
            Me.List2.Visible = True
            Me.List2.Text = ""

        ElseIf Field_List.Text = "[Code]" Then
            ' The caption order here differs from the stored codes. List2_SelectedIndexChanged
            ' maps the first caption to 0, the second to 1, the third to 3 and the fourth to 2, so
            ' the list index is not the code.
            List2.Items.Add("مرسل")
            List2.Items.Add("مرسل إليه")
            List2.Items.Add("صندوق")
            List2.Items.Add("ذمة إضافية")
            Me.Text1.Visible = False
            Me.Date1.Visible = False
            Me.List2.Visible = True
            Me.List2.Text = "مرسل"

        Else
            Me.List2.Visible = False
            Me.Date1.Visible = False
            Me.Text1.Visible = True
            ' Text1 is reset by type, so numeric fields start at 0. D and B fields never reach
            ' this branch because [Date], [Code], [Text02] and [Text03] are handled above.
            If Types_List.Text = "S" Then Me.Text1.Text = ""
            If Types_List.Text = "N" Then Me.Text1.Text = "0"
        End If
    End Sub

    Private Sub FrmChange_Load(ByVal sender As System.Object, _
                   ByVal e As System.EventArgs) Handles Me.Load
        On Error Resume Next
        ' Each field is added to List1, Field_List and Types_List in the same order, so one index
        ' addresses all three lists. A new column must be added to all three together, or every
        ' later entry shifts.
        Me.List1.Items.Clear()
        Me.Text1.Clear()
        Field_List.Items.Clear()
        Types_List.Items.Clear()

        Me.List1.Items.Add("رقم بيان التعبئة")
        Field_List.Items.Add("[NumRec]")
        Types_List.Items.Add("S")
        Me.List1.Items.Add("التاريخ")
        Field_List.Items.Add("[Date]")
        Types_List.Items.Add("D")

        Me.List1.Items.Add("رمز المرسل")
        Field_List.Items.Add("[FCode]")
        Types_List.Items.Add("S")
        Me.List1.Items.Add("إسم المرسل")
        Field_List.Items.Add("[FNameA]")
        Types_List.Items.Add("S")
        Me.List1.Items.Add("عنوانه")
        Field_List.Items.Add("[FAddrA]")
        Types_List.Items.Add("S")
        Me.List1.Items.Add("رقم الهاتف")
        Field_List.Items.Add("[FPhone]")
        Types_List.Items.Add("S")

        Me.List1.Items.Add("رمز المرسل إليه")
        Field_List.Items.Add("[TCode]")
        Types_List.Items.Add("S")
        Me.List1.Items.Add("المرسل إليه")
        Field_List.Items.Add("[TNameA]")
        Types_List.Items.Add("S")
        Me.List1.Items.Add("عنوانه")
        Field_List.Items.Add("[TAddrA]")
        Types_List.Items.Add("S")
        Me.List1.Items.Add("رقم الهاتف")
        Field_List.Items.Add("[TPhone]")
        Types_List.Items.Add("S")

        Me.List1.Items.Add("رمز الذمة الإضافية")
        Field_List.Items.Add("[OCode]")
        Types_List.Items.Add("S")
        Me.List1.Items.Add("الذمة الإضافية")
        Field_List.Items.Add("[ONameA]")
        Types_List.Items.Add("S")
        Me.List1.Items.Add("عنوانه")
        Field_List.Items.Add("[OAddrA]")
        Types_List.Items.Add("S")
        Me.List1.Items.Add("رقم الهاتف")
        Field_List.Items.Add("[OPhone]")
        Types_List.Items.Add("S")

        Me.List1.Items.Add("نوع البضاعة")
        Field_List.Items.Add("[Goods]")
        Types_List.Items.Add("S")
        Me.List1.Items.Add("طريقة ترحيل الأجور")
        Field_List.Items.Add("[Code]")
        Types_List.Items.Add("B")
        Me.List1.Items.Add("ملاحظات")
        Field_List.Items.Add("[Note]")
        Types_List.Items.Add("S")

        Me.List1.Items.Add("قيمة الحوالة")
        Field_List.Items.Add("[Sum03]")
        Types_List.Items.Add("N")
        Me.List1.Items.Add("العملة المعتمدة")
        Field_List.Items.Add("[Money1]")
        Types_List.Items.Add("S")
        Me.List1.Items.Add("رمز العملة")
        Field_List.Items.Add("[RMoney1]")
        Types_List.Items.Add("S")
        Me.List1.Items.Add("معدل التحويل")
        Field_List.Items.Add("[SolM1]")
        Types_List.Items.Add("N")

        Me.List1.Items.Add("تحويل الحوالة")
        Field_List.Items.Add("[Text02]")
        Types_List.Items.Add("B")
        Me.List1.Items.Add("تسديد الحوالة")
        Field_List.Items.Add("[Text03]")
        Types_List.Items.Add("B")

        Me.List1.Items.Add("وزن إضافي")
        Field_List.Items.Add("[KgO]")
        Types_List.Items.Add("N")
        Me.List1.Items.Add("سعر الكيلو")
        Field_List.Items.Add("[SolKg]")
        Types_List.Items.Add("N")
        Me.List1.Items.Add("العملة المعتمدة")
        Field_List.Items.Add("[Money2]")
        Types_List.Items.Add("S")
        Me.List1.Items.Add("رمز العملة")
        Field_List.Items.Add("[RMoney2]")
        Types_List.Items.Add("S")
        Me.List1.Items.Add("معدل التحويل")
        Field_List.Items.Add("[SolM2]")
        Types_List.Items.Add("N")

        Me.List1.Items.Add("أجور الشحن")
        Field_List.Items.Add("[Sum01]")
        Types_List.Items.Add("N")
        Me.List1.Items.Add("الخدمات")
        Field_List.Items.Add("[Sum02]")
        Types_List.Items.Add("N")
        Me.List1.Items.Add("الرصيد")
        Field_List.Items.Add("[Sum04]")
        Types_List.Items.Add("N")

        Me.List1.Items.Add("رمز حساب الذمة")
        Field_List.Items.Add("[Code1]")
        Types_List.Items.Add("S")
        Me.List1.Items.Add("حساب الذمة")
        Field_List.Items.Add("[Name1]")
        Types_List.Items.Add("S")
        Me.List1.Items.Add("رمز حساب الحوالات")
        Field_List.Items.Add("[Code2]")
        Types_List.Items.Add("S")
        Me.List1.Items.Add("حساب الحوالات")
        Field_List.Items.Add("[Name2]")
        Types_List.Items.Add("S")
        Me.List1.Items.Add("نسبة الكمسيون")
        Field_List.Items.Add("[Sum05]")
        Types_List.Items.Add("N")
        Me.List1.Items.Add("قيمة الكمسيون")
        Field_List.Items.Add("[Sum06]")
        Types_List.Items.Add("N")

        Me.List1.Items.Add("رمز حساب مكتب الشحن")
        Field_List.Items.Add("[Code3]")
        Types_List.Items.Add("S")
        Me.List1.Items.Add("حساب مكتب الشحن")
        Field_List.Items.Add("[Name3]")
        Types_List.Items.Add("S")

        ' Selecting the first caption fires List1_SelectedIndexChanged, which sets up the
        ' operations and the editor before the user acts.
        Me.List1.SelectedIndex = 0
        Me.ComboBox1.Text = "= قيمة ثابتة"
    End Sub

    Private Sub List1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles List1.SelectedIndexChanged
        On Error Resume Next

        ' Copying the index makes Types_List.Text and Field_List.Text return this field's code and
        ' column, which the other handlers read.
        Types_List.SelectedIndex = Me.List1.SelectedIndex
        Field_List.SelectedIndex = Me.List1.SelectedIndex
        ' Operations are rebuilt for each type. Every field allows a constant, S and N also allow
        ' appending or adding, and only N allows subtraction, multiplication, division and the two
        ' reversed forms. D and B fields therefore get only the constant.
        Me.ComboBox1.Items.Clear()
        Me.ComboBox1.Items.Add("= قيمة ثابتة")
        If (Types_List.Items(List1.SelectedIndex) = "N") Or (Types_List.Items(List1.SelectedIndex) = "S") Then Me.ComboBox1.Items.Add("= الحقل + قيمة")
        If (Types_List.Items(List1.SelectedIndex) = "N") Then Me.ComboBox1.Items.Add("= الحقل - قيمة")
        If (Types_List.Items(List1.SelectedIndex) = "N") Then
            Me.ComboBox1.Items.Add("= الحقل × قيمة")
            Me.ComboBox1.Items.Add("= الحقل ÷ قيمة")
            Me.ComboBox1.Items.Add("= قيمة - الحقل")
            Me.ComboBox1.Items.Add("= قيمة ÷ الحقل")
        End If
        ' Shows and seeds the right editor. Seeding it fires that editor's change handler whenever
        ' its value actually changes.
        Read_List2(Me.List1.SelectedIndex)
        ' Returns the operation to a plain constant for each newly chosen field.
        Me.ComboBox1.Text = "= قيمة ثابتة"
    End Sub

    Private Sub List2_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles List2.SelectedIndexChanged
        ' Builds SSet from the chosen list entry. A constant is quoted, so a currency name gives
        ' [Money1] = 'name'. For [Code], the caption is replaced by its numeric code without
        ' quotes.
        Select Case Me.ComboBox1.Text
            Case "= قيمة ثابتة"
                Me.Label5.Text = Me.List1.Text & " = '" & Me.List2.Text & "'"
                SSet = Me.Field_List.Text & " = '" & Me.List2.Text & "'"
                If Field_List.Text = "[Code]" And List2.Text = "مرسل" Then : SSet = Me.Field_List.Text & " = 0"
                ElseIf Field_List.Text = "[Code]" And List2.Text = "مرسل إليه" Then : SSet = Me.Field_List.Text & " = 1"
                ElseIf Field_List.Text = "[Code]" And List2.Text = "ذمة إضافية" Then : SSet = Me.Field_List.Text & " = 2"
                ElseIf Field_List.Text = "[Code]" And List2.Text = "صندوق" Then : SSet = Me.Field_List.Text & " = 3" : End If
            ' Appending uses the & operator in the SQL, while the preview shows +.
            Case "= الحقل + قيمة"
                Me.Label5.Text = Me.List1.Text & " = " & Me.List1.Text & " + '" & Me.List2.Text & "'"
                SSet = Me.Field_List.Text & " = " & Me.Field_List.Text & " & '" & Me.List2.Text & "'"
        End Select
    End Sub

    Private Sub Date1_ValueChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Date1.ValueChanged
        ' The preview always shows year/month/day, while the SQL value uses the S_Date format
        ' pattern.
        Me.Label5.Text = Me.List1.Text & " = '" & Strings.Format(Date1.Value, "yyyy/MM/dd") & "'"
        SSet = Me.Field_List.Text & " = '" & Strings.Format(Date1.Value, S_Date) & "'"
    End Sub

    Private Sub Text1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Text1.TextChanged
        ' Rebuilds SSet as the user types. Text values have each apostrophe doubled so they stay
        ' inside the SQL quotes. Numbers go through Val, which keeps only the leading numeric
        ' part, so 12abc gives 12 and empty text gives 0.
        Select Case Me.ComboBox1.Text
            Case "= قيمة ثابتة"
                If Types_List.Text = "S" Then
                    Me.Label5.Text = Me.List1.Text & " = '" & Me.Text1.Text & "'"
                    SSet = Me.Field_List.Text & " = '" & Replace(Me.Text1.Text, "'", "''") & "'"
                ElseIf Types_List.Text = "N" Then
                    Me.Label5.Text = Me.List1.Text & " = " & Val(Me.Text1.Text)
                    SSet = Me.Field_List.Text & " = " & Val(Me.Text1.Text)
                End If
            Case "= الحقل + قيمة"
                If Types_List.Text = "S" Then
                    Me.Label5.Text = Me.List1.Text & " = " & Me.List1.Text & " + '" & Me.Text1.Text & "'"
                    SSet = Me.Field_List.Text & " = " & Me.Field_List.Text & " & '" & Replace(Me.Text1.Text, "'", "''") & "'"
                ElseIf Types_List.Text = "N" Then
                    Me.Label5.Text = Me.List1.Text & " = " & Me.List1.Text & " + " & Val(Me.Text1.Text)
                    SSet = Me.Field_List.Text & " = " & Me.Field_List.Text & " + " & Val(Me.Text1.Text)
                End If
            Case "= الحقل - قيمة"
                Me.Label5.Text = Me.List1.Text & " = " & Me.List1.Text & " - " & Val(Me.Text1.Text)
                SSet = Me.Field_List.Text & " = " & Me.Field_List.Text & " - " & Val(Me.Text1.Text)
            Case "= الحقل × قيمة"
                Me.Label5.Text = Me.List1.Text & " = " & Me.List1.Text & " × " & Val(Me.Text1.Text)
                SSet = Me.Field_List.Text & " = " & Me.Field_List.Text & " * " & Val(Me.Text1.Text)
            Case "= الحقل ÷ قيمة"
                ' A zero divisor is replaced by 1 before the SQL is built. Assigning Text1
                ' re-enters this handler, and both passes end with [Field] / 1.
                If Val(Me.Text1.Text) = 0 Then Me.Text1.Text = 1
                Me.Label5.Text = Me.List1.Text & " = " & Me.List1.Text & " ÷ " & Val(Me.Text1.Text)
                SSet = Me.Field_List.Text & " = " & Me.Field_List.Text & " / " & Val(Me.Text1.Text)
            ' The reversed forms put the value first. For example, 100 with [Sum05] yields [Sum05]
            ' = 100 - [Sum05].
            Case "= قيمة - الحقل"
                Me.Label5.Text = Me.List1.Text & " = " & Val(Me.Text1.Text) & " - " & Me.List1.Text
                SSet = Me.Field_List.Text & " = " & Val(Me.Text1.Text) & " - " & Me.Field_List.Text
            Case "= قيمة ÷ الحقل"
                Me.Label5.Text = Me.List1.Text & " = " & Val(Me.Text1.Text) & " ÷ " & Me.List1.Text
                SSet = Me.Field_List.Text & " = " & Val(Me.Text1.Text) & " / " & Me.Field_List.Text
        End Select
    End Sub

    Private Sub ComboBox1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ComboBox1.SelectedIndexChanged
        ' Switching the operation changes no editor, so this handler rebuilds SSet from whichever
        ' of List2, Date1 or Text1 is visible. It uses the same rules as the editors' own
        ' handlers.
        Select Case Me.ComboBox1.Text
            Case "= قيمة ثابتة"
                If Me.List2.Visible = True Then
                    Me.Label5.Text = Me.List1.Text & " = '" & Me.List2.Text & "'"
                    SSet = Me.Field_List.Text & " = '" & Me.List2.Text & "'"
                    If Field_List.Text = "[Code]" And List2.Text = "مرسل" Then : SSet = Me.Field_List.Text & " = 0"
                    ElseIf Field_List.Text = "[Code]" And List2.Text = "مرسل إليه" Then : SSet = Me.Field_List.Text & " = 1"
                    ElseIf Field_List.Text = "[Code]" And List2.Text = "ذمة إضافية" Then : SSet = Me.Field_List.Text & " = 2"
                    ElseIf Field_List.Text = "[Code]" And List2.Text = "صندوق" Then : SSet = Me.Field_List.Text & " = 3" : End If
                ElseIf Me.Date1.Visible = True Then
                    Me.Label5.Text = Me.List1.Text & " = '" & Strings.Format(Date1.Value, "yyyy/MM/dd") & "'"
                    SSet = Me.Field_List.Text & " = '" & Strings.Format(Date1.Value, S_Date) & "'"
                ElseIf Me.Text1.Visible = True Then
                    If Types_List.Text = "S" Then
                        Me.Label5.Text = Me.List1.Text & " = '" & Me.Text1.Text & "'"
                        SSet = Me.Field_List.Text & " = '" & Replace(Me.Text1.Text, "'", "''") & "'"
                    ElseIf Types_List.Text = "N" Then
                        Me.Label5.Text = Me.List1.Text & " = " & Val(Me.Text1.Text)
                        SSet = Me.Field_List.Text & " = " & Val(Me.Text1.Text)
                    End If
                End If
            Case "= الحقل + قيمة"
                ' Appending from List2 is limited to non-B fields, which here means the currency
                ' columns.
                If Me.List2.Visible = True And Types_List.Text <> "B" Then
                    Me.Label5.Text = Me.List1.Text & " = " & Me.List1.Text & " + '" & Me.List2.Text & "'"
                    SSet = Me.Field_List.Text & " = " & Me.Field_List.Text & " & '" & Me.List2.Text & "'"
                ElseIf Me.Text1.Visible = True Then
                    If Types_List.Text = "S" Then
                        Me.Label5.Text = Me.List1.Text & " = " & Me.List1.Text & " + '" & Me.Text1.Text & "'"
                        SSet = Me.Field_List.Text & " = " & Me.Field_List.Text & " & '" & Replace(Me.Text1.Text, "'", "''") & "'"
                    ElseIf Types_List.Text = "N" Then
                        Me.Label5.Text = Me.List1.Text & " = " & Me.List1.Text & " + " & Val(Me.Text1.Text)
                        SSet = Me.Field_List.Text & " = " & Me.Field_List.Text & " + " & Val(Me.Text1.Text)
                    End If
                End If
            ' These numeric forms read Text1 directly, because only N fields offer them and N
            ' fields always edit in Text1.
            Case "= الحقل - قيمة"
                Me.Label5.Text = Me.List1.Text & " = " & Me.List1.Text & " - " & Val(Me.Text1.Text)
                SSet = Me.Field_List.Text & " = " & Me.Field_List.Text & " - " & Val(Me.Text1.Text)
            Case "= الحقل × قيمة"
                Me.Label5.Text = Me.List1.Text & " = " & Me.List1.Text & " × " & Val(Me.Text1.Text)
                SSet = Me.Field_List.Text & " = " & Me.Field_List.Text & " * " & Val(Me.Text1.Text)
            Case "= الحقل ÷ قيمة"
                If Val(Me.Text1.Text) = 0 Then Me.Text1.Text = 1
                Me.Label5.Text = Me.List1.Text & " = " & Me.List1.Text & " ÷ " & Val(Me.Text1.Text)
                SSet = Me.Field_List.Text & " = " & Me.Field_List.Text & " / " & Val(Me.Text1.Text)
            Case "= قيمة - الحقل"
                Me.Label5.Text = Me.List1.Text & " = " & Val(Me.Text1.Text) & " - " & Me.List1.Text
                SSet = Me.Field_List.Text & " = " & Val(Me.Text1.Text) & " - " & Me.Field_List.Text
            Case "= قيمة ÷ الحقل"
                Me.Label5.Text = Me.List1.Text & " = " & Val(Me.Text1.Text) & " ÷ " & Me.List1.Text
                SSet = Me.Field_List.Text & " = " & Val(Me.Text1.Text) & " / " & Me.Field_List.Text
        End Select
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, _
                    ByVal e As System.EventArgs) Handles OK_Button.Click
        On Error Resume Next
        ' Only a Yes answer applies the change. No and Cancel leave the form open with SSet
        ' intact.
        If MsgBox("إنتبه ! أنت على وشك تغيير لا يمكنك الرجوع عنه  ، فهل أنت متأكد من التغيير ؟", vbYesNoCancel + vbQuestion, STitle) = vbYes Then
            ' The chosen assignment is written first, so the follow-up statements below read the
            ' new value.
            Data_UpDate("Ship_E", SSet, SFilter)
            ' Recomputes the columns derived from the one just changed. Example: SolKg 2, KgAll 10
            ' and KgO 5 give Sum01 30. With Sum02 4, Sum04 becomes 34, and with Sum05 10, Sum06
            ' becomes 3.
            Select Case Me.Field_List.Text
                Case "[SolKg]", "[KgO]"
                    ' Freight is recomputed only where a per-kilo price is set, so rows with SolKg
                    ' 0 keep their entered Sum01. Sum04 is then refreshed for all filtered rows.
                    Data_UpDate("Ship_E", "[Sum01] = [SolKg] * ([KgAll] + [KgO])", SFilter & " And [SolKg] <> 0")
                    Data_UpDate("Ship_E", "[Sum04] = [Sum01] + [Sum02]", SFilter)
                    ' The commission follows the new freight charge.
                    Data_UpDate("Ship_E", "[Sum06] = ([Sum01] * [Sum05]) / 100", SFilter & " And [SolKg] <> 0")
                Case "[Sum01]", "[Sum02]"
                    Data_UpDate("Ship_E", "[Sum04] = [Sum01] + [Sum02]", SFilter)
                    ' Commission depends only on Sum01 and Sum05, so a change to Sum02 leaves
                    ' Sum06 alone.
                    If Me.Field_List.Text = "[Sum01]" Then Data_UpDate("Ship_E", "[Sum06] = ([Sum01] * [Sum05]) / 100", SFilter)
                Case "[Sum05]"
                    Data_UpDate("Ship_E", "[Sum06] = ([Sum01] * [Sum05]) / 100", SFilter)
            End Select
            ' Returning Yes lets the caller tell that the table was changed.
            Me.DialogResult = Windows.Forms.DialogResult.Yes
            Me.Close()
        End If
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, _
                        ByVal e As System.EventArgs) Handles Cancel_Button.Click
        ' Cancel reports that nothing was written.
        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub Text1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Text1.KeyPress
        ' Numeric fields accept only backspace (8), minus (45), point (46) and digits (48 to 57).
        ' Repeated signs or points still get through, and Val reads 1.2.3 as 1.2. Other fields
        ' block the apostrophe outright.
        If Types_List.Items(Me.List1.SelectedIndex) = "N" Then
            If Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 45 Or Asc(e.KeyChar) = 46 Or (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Then e.Handled = False Else e.Handled = True
        Else
            If e.KeyChar = "'" Then e.Handled = True
        End If
    End Sub

End Class
