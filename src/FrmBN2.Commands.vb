' Drives the form's commands. Printing writes spelled-out totals into the Temp table and feeds
' Ship_A, Ship_B and Temp to a Crystal report. Importing groups Ship_F rows into the grid DG and
' prices them from Items1_2. The new and exit paths share the Ok flag with S_Save. Each query
' branches on DatabaseType between the SQL Server adapter Adapt and the OleDb adapter AAdapt, and
' results pass through the shared DataSet DS, whose tables are cleared after their rows are read.
' Values such as NumRec, T_NumRec, tCity and tNumInv are set before child dialogs open, and Note4
' or Stage1 is read back after the dialogs close. F9 to F12 press command buttons or search the
' grid, and Enter in the entry fields moves focus like Tab.
Imports System.ComponentModel
Imports System.Data.SqlClient
Imports System.Data.OleDb

Partial Public Class FrmBN2
    Inherits System.Windows.Forms.Form

#Region "Daily Cmd"
    Private Sub CmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdPrint.Click
        ' With On Error Resume Next, a statement that fails, such as one reading Rows(0) of an
        ' empty ACC_Y, is skipped and the handler carries on with the next line.
        On Error Resume Next
        Dim Kg1 As String = "", Kg2 As String = "", KgN1 As String = "", KgN2 As String = "", NumTrd As String = "", T3 As String = "", T1 As String = "", T2 As String = "", T1E As String = "", T2E As String = ""
        If DatabaseType Then
            ' The ACC_Y row for the chosen currency name supplies SolO and PMoney for the fraction
            ' wording, and RMoney and PMoney for the Temp row. Data_Delete is called on Temp
            ' before the new row is written.
            Adapt = New SqlDataAdapter("SELECT * FROM [ACC_Y] Where [Money] = @Money", GSQLConnection)
            Adapt.SelectCommand.Parameters.AddWithValue("@Money", SMoney.Text)
            Adapt.Fill(DS, "ACC_Y")
            Data_Delete("Temp", "")
        Else
            AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_Y] Where [Money] = ?", AccessConnection)
            AAdapt.SelectCommand.Parameters.AddWithValue("?", SMoney.Text)
            AAdapt.Fill(DS, "ACC_Y")
            Data_Delete("Temp", "")
        End If
        ' Weight text is split at the decimal point. The integer part is spelled as kilograms and
        ' the fraction, read by Val with its leading dot and multiplied by 1000, as grams: 12.25
        ' gives 12 kg and Val(".25")*1000 = 250 g. A whole weight of zero leaves both strings
        ' empty.
        If KgAll.Text.Contains(".") Then
            Kg1 = NumberToArWord(KgAll.Text.Substring(0, KgAll.Text.IndexOf(".")), True) & " كغ و"
            Kg1 = Kg1 & NumberToArWord(Val(KgAll.Text.Substring(KgAll.Text.IndexOf("."))) * 1000, True) & " غرام"
            Kg2 = NumberToEnWord(KgAll.Text.Substring(0, KgAll.Text.IndexOf(".")), True) & " K.G, "
            Kg2 = Kg2 & NumberToEnWord(Val(KgAll.Text.Substring(KgAll.Text.IndexOf("."))) * 1000, True) & " G."
        Else
            If Not Val(KgAll.Text) = 0 Then
                Kg1 = NumberToArWord(KgAll.Text, True) & " كغ"
                Kg2 = NumberToEnWord(KgAll.Text, True) & " K.G"
            End If
        End If
        ' Net weight uses the same kilogram and gram split as the gross weight above.
        If KgNet.Text.Contains(".") Then
            KgN1 = NumberToArWord(KgNet.Text.Substring(0, KgNet.Text.IndexOf(".")), True) & " كغ و"
            KgN1 = KgN1 & NumberToArWord(Val(KgNet.Text.Substring(KgNet.Text.IndexOf("."))) * 1000, True) & " غرام"
            KgN2 = NumberToEnWord(KgNet.Text.Substring(0, KgNet.Text.IndexOf(".")), True) & " K.G, "
            KgN2 = KgN2 & NumberToEnWord(Val(KgNet.Text.Substring(KgNet.Text.IndexOf("."))) * 1000, True) & " G."
        Else
            If Not Val(KgNet.Text) = 0 Then
                KgN1 = NumberToArWord(KgNet.Text, True) & " كغ"
                KgN2 = NumberToEnWord(KgNet.Text, True) & " K.G"
            End If
        End If
        ' The box count is spelled only when it is non-zero; otherwise NumTrd and T3 stay empty.
        If Not Val(NumTard.Text) = 0 Then
            NumTrd = NumberToArWord(NumTard.Text, True) & " طرد"
            T3 = NumberToEnWord(NumTard.Text, True) & " Boxs"
        End If
        ' The amount's fraction is scaled by the SolO column of the currency row, so 15.5 with
        ' SolO 100 gives 0.5*100 = 50, named by PMoney. The whole part uses the SMoney name in
        ' Arabic and the RMoney name in English.
        If SolAll.Text.Contains(".") Then
            T1 = NumberToArWord(SolAll.Text.Substring(0, SolAll.Text.IndexOf(".")), True) & " " & SMoney.Text & " و"
            T1 = T1 & NumberToArWord(Val(SolAll.Text.Substring(SolAll.Text.IndexOf("."))) * Val(DS.Tables("ACC_Y").Rows(0)("SolO").ToString), True) & " " & DS.Tables("ACC_Y").Rows(0)("PMoney").ToString
            T2 = NumberToEnWord(SolAll.Text.Substring(0, SolAll.Text.IndexOf(".")), True) & " " & RMoney.Text & ", "
            T2 = T2 & NumberToEnWord(Val(SolAll.Text.Substring(SolAll.Text.IndexOf("."))) * Val(DS.Tables("ACC_Y").Rows(0)("SolO").ToString), True) & " " & DS.Tables("ACC_Y").Rows(0)("PMoney").ToString
        Else
            If Not Val(SolAll.Text) = 0 Then
                T1 = NumberToArWord(SolAll.Text, True) & " " & SMoney.Text
                T2 = NumberToEnWord(SolAll.Text, True) & " " & RMoney.Text
            End If
        End If
        ' The local-currency line multiplies the amount by the rate in SolM and applies
        ' Math.Round, which rounds halves to even, so 10 * 30.25 = 302.5 becomes 302.
        If Not Val(SolAll.Text) = 0 Then
            T1E = NumberToArWord(System.Math.Round(Val(SolAll.Text) * Val(SolM.Text)), True) & " جنيه مصري"
            T2E = NumberToEnWord(System.Math.Round(Val(SolAll.Text) * Val(SolM.Text)), True) & " EGP"
        End If
        ' Every text value goes through TextLiteral because this insert is built as a literal SQL
        ' string. The row carries NumRec as its Number, so the Temp query below finds it.
        Data_Insert("Temp", "[Number], [Total1], [Total2], [Money1], [Money2], [Text01], [Text02], [Text03], [Text04], [Text05], [Text06], [Text07], [Text08], [Text09], [Text10]", NumRec & ", " & TextLiteral(Users_Money) & ", " & TextLiteral(Users_RmzMoney) & ", " & TextLiteral(DS.Tables("ACC_Y").Rows(0)("RMoney").ToString) & ", " & TextLiteral(DS.Tables("ACC_Y").Rows(0)("PMoney").ToString) & ", " & TextLiteral(Kg1) & ", " & TextLiteral(KgN1) & ", " & TextLiteral(NumTrd) & ", " & TextLiteral(T1) & ", " & TextLiteral(Kg2) & ", " & TextLiteral(KgN2) & ", " & TextLiteral(T3) & ", " & TextLiteral(T2) & ", " & TextLiteral(T1E) & " ," & TextLiteral(T2E))
        ' DS.Clear empties every table in DS, so the report receives only the rows filled next and
        ' not ACC_Y.
        DS.Clear()
        If DatabaseType Then
            Adapt = New SqlDataAdapter("SELECT * FROM [Ship_A] Where [Number] = " & NumRec, GSQLConnection)
            Adapt.Fill(DS, "Ship_A")
            ' Ship_B lines are limited to the current Type_Code and ordered by NumP.
            Adapt = New SqlDataAdapter("SELECT * FROM [Ship_B] Where [Number] = " & NumRec & " And [Code] = " & Type_Code & " Order By [NumP]", GSQLConnection)
            Adapt.Fill(DS, "Ship_B")
            Adapt = New SqlDataAdapter("SELECT * FROM [Temp] Where [Number] = " & NumRec, GSQLConnection)
            Adapt.Fill(DS, "Temp")
        Else
            AAdapt = New OleDbDataAdapter("SELECT * FROM [Ship_A] Where [Number] = " & NumRec, AccessConnection)
            AAdapt.Fill(DS, "Ship_A")
            AAdapt = New OleDbDataAdapter("SELECT * FROM [Ship_B] Where [Number] = " & NumRec & " And [Code] = " & Type_Code & " Order By [NumP]", AccessConnection)
            AAdapt.Fill(DS, "Ship_B")
            AAdapt = New OleDbDataAdapter("SELECT * FROM [Temp] Where [Number] = " & NumRec, AccessConnection)
            AAdapt.Fill(DS, "Temp")
        End If
        ' The report receives the whole DataSet with tables named Ship_A, Ship_B and Temp. DS is
        ' cleared afterwards so later Fill calls start empty.
        ClassReport.Print_Crystal(DS, 54, True)
        DS.Clear()
    End Sub
    ''' <summary>
    ''' Builds a quoted SQL string literal by doubling each single quote, so O'Neil becomes
    ''' 'O''Neil' and Nothing becomes ''.
    ''' </summary>
    Private Function TextLiteral(ByVal Value As String) As String
        If Value Is Nothing Then Value = ""
        Return "'" & Value.Replace("'", "''") & "'"
    End Function
    Private Sub CmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdNew.Click
        ' Ok starts True, so the new-record steps run unless it is False after S_Save is called on
        ' a Yes answer.
        Ok = True
        ' The prompt appears only when CmdSave is enabled and Users_Check(0) is true. Cancel exits
        ' before the wait cursor is set.
        If CmdSave.Enabled And Users_Check(0) Then
            Dim CheckSave As Integer = MsgBox("هل تريد حفظ الإرسالية قبل إنشاء إرسالية جديدة ؟", vbQuestion + vbYesNoCancel, STitle)
            If CheckSave = vbCancel Then
                Exit Sub
            Else
                Me.Cursor = Cursors.WaitCursor
                If CheckSave = vbYes Then S_Save()
            End If
        End If
        If Ok Then
            ' NumRec is reset to 0 and New_Edit(2) is set before Fill_Card runs, and tCity keeps
            ' the current city text.
            New_Edit(2) = True
            NumRec = 0
            tCity = City.Text
            Fill_Card()
            NumErs.Focus()
        End If
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        S_Save()
    End Sub
    Private Sub CmdBM1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdBM1.Click
        ' New_Edit(7), tCity and tNumInv are set before ShowDialog, so they hold this record's
        ' values while the dialog is open.
        Dim FrmBMs As New FrmBM1
        New_Edit(7) = Users_CheckL(2)
        tCity = City.Text
        tNumInv = NumRec
        FrmBMs.ShowDialog(Me)
    End Sub
    Private Sub CmdImp_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdImp.Click
        On Error Resume Next
        ' Answering No leaves the grid untouched. Otherwise every grid row is cleared by removing
        ' row 0 once for each starting row.
        If MsgBox("في حال التجميع سيتم إلغاء بيانات الفاتورة الحالية ، فهل أنت متأكد من التجميع ؟", vbQuestion + vbYesNo, STitle) = vbNo Then Exit Sub
        Dim I, K, K2 As Integer
        Me.Cursor = Cursors.WaitCursor
        For I = 0 To DG.RowCount - 1
            DG.Rows.RemoveAt(0)
        Next
        If DatabaseType Then
            ' Ship_F lines of this invoice are grouped by DescA, TypeA, Quality and SSize. SNumTrd
            ' sums NumTrd times First, and SumNum and SumKg sum count and weight per group.
            Adapt = New SqlDataAdapter("Select [DescA], [TypeA], [Quality], [SSize], Sum([NumTrd] * [First]) AS SNumTrd, Sum([SNum]) AS SumNum, Sum([SKgOne]) AS SumKg From [Ship_F] Where [NumInv] = " & NumRec & " Group By [DescA], [TypeA], [Quality], [SSize] Order By [DescA], [TypeA]", GSQLConnection)
            Adapt.Fill(DS, "Ship_F")
        Else
            AAdapt = New OleDbDataAdapter("Select [DescA], [TypeA], [Quality], [SSize], Sum([NumTrd] * [First]) AS SNumTrd, Sum([SNum]) AS SumNum, Sum([SKgOne]) AS SumKg From [Ship_F] Where [NumInv] = " & NumRec & " Group By [DescA], [TypeA], [Quality], [SSize] Order By [DescA], [TypeA]", AccessConnection)
            AAdapt.Fill(DS, "Ship_F")
        End If
        For I = 0 To DS.Tables("Ship_F").Rows.Count - 1
            DG.RowCount += 1
            DG.Item(2, I).Value = DS.Tables("Ship_F").Rows(I)("Quality").ToString
            DG.Item(3, I).Value = DS.Tables("Ship_F").Rows(I)("SSize").ToString
            ' Counts and weights are rounded to Users_Digits. The weight goes to both column 6 and
            ' column 7, and column 7 is the one priced below.
            DG.Item(4, I).Value = System.Math.Round(Val(DS.Tables("Ship_F").Rows(I)("SumNum").ToString), Users_Digits)
            DG.Item(6, I).Value = System.Math.Round(Val(DS.Tables("Ship_F").Rows(I)("SumKg").ToString), Users_Digits)
            DG.Item(7, I).Value = System.Math.Round(Val(DS.Tables("Ship_F").Rows(I)("SumKg").ToString), Users_Digits)
            DG.Item(9, I).Value = DS.Tables("Ship_F").Rows(I)("SNumTrd").ToString
            ' The type goes to column 13 when Is_Eng is set, otherwise to column 5.
            If Is_Eng Then
                DG.Item(13, I).Value = DS.Tables("Ship_F").Rows(I)("TypeA").ToString
            Else
                DG.Item(5, I).Value = DS.Tables("Ship_F").Rows(I)("TypeA").ToString
            End If
            ' Each group looks up its item by DescA. Items1_2 is cleared at the end of the loop,
            ' so Rows(0) always belongs to the current group.
            If DatabaseType Then
                Adapt = New SqlDataAdapter("SELECT * FROM Items1_2 Where [Item] = @Item", GSQLConnection)
                Adapt.SelectCommand.Parameters.AddWithValue("@Item", DS.Tables("Ship_F").Rows(I)("DescA").ToString)
                Adapt.Fill(DS, "Items1_2")
            Else
                AAdapt = New OleDbDataAdapter("SELECT * FROM Items1_2 Where [Item] = ?", AccessConnection)
                AAdapt.SelectCommand.Parameters.AddWithValue("?", DS.Tables("Ship_F").Rows(I)("DescA").ToString)
                AAdapt.Fill(DS, "Items1_2")
            End If
            If DS.Tables("Items1_2").Rows.Count > 0 Then
                ' Type_Code 3 takes names from Item and ItemE with Price2. Other codes take Desc
                ' and DescE with Price. Is_Eng decides which language goes to column 1 and which
                ' to column 12.
                If Type_Code = 3 Then
                    If Is_Eng Then
                        DG.Item(1, I).Value = DS.Tables("Items1_2").Rows(0)("ItemE").ToString
                        DG.Item(12, I).Value = DS.Tables("Items1_2").Rows(0)("Item").ToString
                    Else
                        DG.Item(1, I).Value = DS.Tables("Items1_2").Rows(0)("Item").ToString
                        DG.Item(12, I).Value = DS.Tables("Items1_2").Rows(0)("ItemE").ToString
                    End If
                    DG.Item(8, I).Value = DS.Tables("Items1_2").Rows(0)("Price2").ToString
                Else
                    If Is_Eng Then
                        DG.Item(1, I).Value = DS.Tables("Items1_2").Rows(0)("DescE").ToString
                        DG.Item(12, I).Value = DS.Tables("Items1_2").Rows(0)("Desc").ToString
                    Else
                        DG.Item(1, I).Value = DS.Tables("Items1_2").Rows(0)("Desc").ToString
                        DG.Item(12, I).Value = DS.Tables("Items1_2").Rows(0)("DescE").ToString
                    End If
                    DG.Item(8, I).Value = DS.Tables("Items1_2").Rows(0)("Price").ToString
                End If
                ' The line value is Int_Rod of price times weight, for example Int_Rod(2.5 * 40 =
                ' 100).
                DG.Item(0, I).Value = Int_Rod(Val(DG.Item(8, I).Value) * Val(DG.Item(7, I).Value))
                DG.Item(10, I).Value = Val(DS.Tables("Items1_2").Rows(0)("Code").ToString)
            Else
                If Is_Eng Then
                    DG.Item(1, I).Value = DS.Tables("Ship_F").Rows(I)("DescE").ToString
                    DG.Item(12, I).Value = DS.Tables("Ship_F").Rows(I)("DescA").ToString
                Else
                    DG.Item(1, I).Value = DS.Tables("Ship_F").Rows(I)("DescA").ToString
                    DG.Item(12, I).Value = DS.Tables("Ship_F").Rows(I)("DescE").ToString
                End If
            End If
            DS.Tables("Items1_2").Clear()
        Next
        DS.Tables("Ship_F").Clear()
        ' For codes other than 3, rows equal in columns 1, 2, 3 and 5 are merged into the earlier
        ' row. That row adds the later row's counts, weights and boxes and has its value
        ' recomputed, and the later row's column 1 is blanked. For example, weights 10 and 5 at
        ' price 2 give 15 and Int_Rod(30).
        If Not Type_Code = 3 Then
            For K = 0 To DG.RowCount - 1
                For K2 = K To DG.RowCount - 1
                    If Not K2 = K And DG.Item(1, K).Value = DG.Item(1, K2).Value And DG.Item(2, K).Value = DG.Item(2, K2).Value And DG.Item(3, K).Value = DG.Item(3, K2).Value And DG.Item(5, K).Value = DG.Item(5, K2).Value Then
                        DG.Item(1, K2).Value = ""
                        DG.Item(4, K).Value = Val(DG.Item(4, K).Value) + Val(DG.Item(4, K2).Value)
                        DG.Item(6, K).Value = Val(DG.Item(6, K).Value) + Val(DG.Item(6, K2).Value)
                        DG.Item(7, K).Value = Val(DG.Item(7, K).Value) + Val(DG.Item(7, K2).Value)
                        DG.Item(9, K).Value = Val(DG.Item(9, K).Value) + Val(DG.Item(9, K2).Value)
                        DG.Item(0, K).Value = Int_Rod(Val(DG.Item(8, K).Value) * Val(DG.Item(7, K).Value))
                    End If
                Next
            Next
            ' Sorting ascending on column 1 brings the blanked rows to the top. The loop below
            ' then removes row 0 until the first named row appears.
            DG.Sort(DG.Columns(1), ListSortDirection.Ascending)
            For K = 0 To DG.RowCount - 1
                If DG.Item(1, 0).Value = "" Then
                    DG.Rows.RemoveAt(0)
                Else
                    Exit For
                End If
            Next
        End If
        ' Fifty empty rows are appended after the imported lines, then SumNumbers runs.
        DG.RowCount += 50
        SumNumbers()
        Me.Cursor = Cursors.Default
    End Sub
    Private Sub CmdBM2_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdBM2.Click
        Dim FrmBMs As New FrmBM2
        ' T_NumRec passes the record number before the dialog opens. After it closes, its Note4
        ' text is copied back to this form.
        T_NumRec = NumRec
        FrmBMs.ShowDialog(Me)
        Note4.Text = FrmBMs.Note4.Text
    End Sub
    Private Sub CmdBM3_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdBM3.Click
        On Error Resume Next
        Dim FrmBMs As New FrmBM3
        T_NumRec = NumRec
        FrmBMs.ShowDialog(Me)
        Note4.Text = FrmBMs.Note4.Text
    End Sub
    Private Sub CmdXml_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdXml.Click
        On Error Resume Next
        Dim FrmBMs As New FrmBM4
        tCity = City.Text
        ' After the dialog closes, Stage1 takes the dialog's Stage1 text.
        T_NumRec = NumRec
        FrmBMs.ShowDialog(Me)
        Stage1 = FrmBMs.Stage1.Text
    End Sub
    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        ' Close runs straight away when no prompt is needed. After a No answer it runs directly,
        ' and after a Yes answer only if Ok is still True once S_Save returns.
        If CmdSave.Enabled And Users_Check(3) Then
            Dim CheckSave As Integer = MsgBox("هل تريد حفظ الإرسالية قبل الإغلاق ؟", vbQuestion + vbYesNoCancel, STitle)
            If CheckSave = vbCancel Then
                Exit Sub
            Else
                Ok = True
                Me.Cursor = Cursors.WaitCursor
                If CheckSave = vbYes Then S_Save()
                Me.Cursor = Cursors.Default
                If Ok Then Close()
            End If
        Else
            Close()
        End If
    End Sub
    Private Sub FrmBN4_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Dim I, J, K, K2 As Integer
        ' F9, F10 and F12 focus a button and send Enter, so that button's own Click handler does
        ' the work. F9 and F10 act only while their button is enabled.
        If e.KeyCode = Keys.F9 And CmdNew.Enabled Then
            CmdNew.Focus()
            SendKeys.Send("{Enter}")
        ElseIf e.KeyCode = Keys.F10 And CmdSave.Enabled Then
            CmdSave.Focus()
            SendKeys.Send("{Enter}")
        ElseIf e.KeyCode = Keys.F11 And Not SFind = "" Then
            J = DG.CurrentCell.ColumnIndex + 1
            I = DG.CurrentRow.Index
            For K = I To DG.RowCount - 1
                For K2 = J To DG.ColumnCount - 1
                    If Not DG.Columns(K2).Visible Then
                        GoTo Kokol
                    End If
                    ' InStr returns the 1-based match position or 0, which sets Ok to True or
                    ' False.
                    Ok = InStr(DG.Rows(K).Cells(K2).FormattedValue, SFind)
                    If Ok Then
                        DG.CurrentCell = DG.Rows(K).Cells(K2)
                        DG.Rows(K).Cells(K2).Selected = True
                        DG.Focus()
                        Exit Sub
                    End If
Kokol:
                Next
                ' Rows after the starting one are searched from column 0.
                J = 0
            Next
        ElseIf e.KeyCode = Keys.F12 Then
            CmdExit.Focus()
            SendKeys.Send("{Enter}")
        End If
    End Sub
#End Region
    Private Sub FrmBN4_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        On Error Resume Next
        ' NumRec comes from T_NumRec and the search text is cleared before the lists are read and
        ' Fill_Card runs.
        NumRec = T_NumRec
        SFind = ""
        Read_Text(City, "ACC_W", "City")
        ' Read_Money is given SMoney together with the LRMoney and LSolM lists, which the SMoney
        ' handler below keeps aligned by index.
        Read_Money(SMoney, LRMoney, LSolM)
        Read_Text(FNameA, "Ship_A", "FNameA")
        Read_Text(FNameE, "Ship_A", "FNameE")
        Read_Text(TNameA, "Ship_A", "TNameA")
        Read_Text(TNameE, "Ship_A", "TNameE")
        Read_Text(FAddrA, "Ship_A", "FAddrA")
        Read_Text(FAddrE, "Ship_A", "FAddrE")
        Read_Text(TAddrA, "Ship_A", "TAddrA")
        Read_Text(TAddrE, "Ship_A", "TAddrE")
        Read_Text(Customer, "Ship_A", "Customer")
        Auto_Size()
        Fill_Card()
    End Sub
    Private Sub SMoney_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SMoney.SelectedIndexChanged
        ' The three lists share positions, so picking a currency selects its matching RMoney name
        ' and SolM rate, which CmdPrint then uses.
        LRMoney.SelectedIndex = SMoney.SelectedIndex
        LSolM.SelectedIndex = SMoney.SelectedIndex
        SolM.Text = LSolM.Text
        RMoney.Text = LRMoney.Text
    End Sub
    Private Sub SolM_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SolM.TextChanged, SolM.LostFocus
        ' A zero or non-numeric rate is replaced by 1 when the box is not focused, so an empty box
        ' (Val = 0) becomes 1 once focus leaves. The user can still clear it while typing.
        If Val(SolM.Text) = 0 And Not SolM.Focused Then SolM.Text = 1
    End Sub
    Private Sub SLocked_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SLocked.CheckedChanged
        If SLocked.Checked Then
            SLocked.Text = "إرسالية مرحلة"
            ' SSLocked holds X when the box is checked and an empty string otherwise, and the
            ' label text changes with it.
            SSLocked = "X"
        Else
            SLocked.Text = "إرسالية غير مرحلة"
            SSLocked = ""
        End If
    End Sub
    Private Sub Code1_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Code1.TextChanged
        On Error Resume Next
        ' The code is looked up in ACC_A among rows whose NoName is false. A match sets NumCode1
        ' and Name1, while no match or an empty code resets them to 0 and empty. The table is
        ' cleared so the next lookup reads a fresh Rows(0).
        If Not Code1.Text = "" Then
            If DatabaseType Then
                Adapt = New SqlDataAdapter("SELECT * FROM [ACC_A] Where [Code] = @Code And [NoName] = 'False'", GSQLConnection)
                Adapt.SelectCommand.Parameters.AddWithValue("@Code", Code1.Text)
                Adapt.Fill(DS, "ACC_A")
            Else
                AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_A] Where [Code] = ? And [NoName] = False", AccessConnection)
                AAdapt.SelectCommand.Parameters.AddWithValue("?", Code1.Text)
                AAdapt.Fill(DS, "ACC_A")
            End If
            If DS.Tables("ACC_A").Rows.Count > 0 Then
                NumCode1 = CInt(Val(DS.Tables("ACC_A").Rows(0)("Number").ToString))
                Name1.Text = DS.Tables("ACC_A").Rows(0)("Name").ToString
            Else
                Name1.Text = ""
                NumCode1 = 0
            End If
            DS.Tables("ACC_A").Clear()
        Else
            Name1.Text = ""
            NumCode1 = 0
        End If
    End Sub
    Private Sub Code2_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Code2.TextChanged
        On Error Resume Next
        ' This is the same lookup as for Code1, filling NumCode2 and Name2.
        If Not Code2.Text = "" Then
            If DatabaseType Then
                Adapt = New SqlDataAdapter("SELECT * FROM [ACC_A] Where [Code] = @Code And [NoName] = 'False'", GSQLConnection)
                Adapt.SelectCommand.Parameters.AddWithValue("@Code", Code2.Text)
                Adapt.Fill(DS, "ACC_A")
            Else
                AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_A] Where [Code] = ? And [NoName] = False", AccessConnection)
                AAdapt.SelectCommand.Parameters.AddWithValue("?", Code2.Text)
                AAdapt.Fill(DS, "ACC_A")
            End If
            If DS.Tables("ACC_A").Rows.Count > 0 Then
                NumCode2 = CInt(Val(DS.Tables("ACC_A").Rows(0)("Number").ToString))
                Name2.Text = DS.Tables("ACC_A").Rows(0)("Name").ToString
            Else
                Name2.Text = ""
                NumCode2 = 0
            End If
            DS.Tables("ACC_A").Clear()
        Else
            Name2.Text = ""
            NumCode2 = 0
        End If
    End Sub
    Private Sub NumErs_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles NumErs.KeyDown, Note3.KeyDown, Note2.KeyDown, Note1.KeyDown, TNameA.KeyDown, TAddrA.KeyDown, FNameA.KeyDown, FAddrA.KeyDown, Customer.KeyDown, City.KeyDown, Txt08.KeyDown, Txt10.KeyDown, FNameE.KeyDown, TNameE.KeyDown, FAddrE.KeyDown, TAddrE.KeyDown, Text10.KeyDown, SMoney.KeyDown, SDate.KeyDown, RMoney.KeyDown, SolM.KeyDown, SLocked.KeyDown
        ' Enter in any listed field sends Tab, moving focus to the next control in tab order.
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        End If
    End Sub
End Class
