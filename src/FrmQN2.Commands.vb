' Runs the command buttons, keys and field events of a cash voucher window whose entry lines sit
' in the grid DG. Saving goes through S_Save: it recomputes the totals with SumNumbers, checks the
' cash account and the voucher number, and asks whether to post the voucher. It then calls SS_Save
' and Majed. Ok, Send, NumRec, DS and the CardG_ clipboard fields are shared state between these
' handlers. Every grid edit ends with SumNumbers, so the totals stay in step with the rows.
' DatabaseType picks SQL Server adapters when True and OleDb adapters when False.
Imports System.Data.OleDb
Imports System.Data.SqlClient

Partial Public Class FrmQN2
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Callers read Ok after this returns: False means nothing was saved, and CmdNew and CmdExit
    ''' then stop. Under On Error Resume Next, a failing statement is skipped and Ok alone reports
    ''' the outcome.
    ''' </summary>
    Private Sub S_Save(ByVal Is_Ref As Boolean)
        On Error Resume Next
        ' True limits the totals to rows that have an account code, so the figures checked at save
        ' time leave out blank lines.
        SumNumbers(True)
        ' NumCodeD is set only by CodeD_TextChanged, from a successful account lookup, so zero
        ' means no valid cash account has been entered.
        If NumCodeD = 0 Then
            MsgBox("لا تستطيع الحفظ والترحيل دون إدخال الحساب النقدي", MsgBoxStyle.Exclamation, STitle)
            CodeD.Focus()
            Ok = False
        Else
            ' A blank voucher number is accepted at once. When a number was typed, Ok keeps
            ' whatever value it holds after Is_Older, and False leads to the renumbering branch
            ' below.
            If Trim(SNumRec.Text) = "" Then
                Ok = True
            Else
                Is_Older()
            End If
            If Ok Then
                ' The posting question is asked only when check 12 is false and Send is not
                ' already set. Otherwise the voucher is always posted.
                If Not Users_Check(12) And Not Send Then
                    ' The style values add up: OkCancel (1) plus AbortRetryIgnore (2) gives 3,
                    ' which is YesNoCancel. The box therefore returns Cancel, Yes or No, and those
                    ' are the results tested below.
                    i = MsgBox("هل تريد ترحيل السند ؟", MsgBoxStyle.Question + MsgBoxStyle.OkCancel + MsgBoxStyle.AbortRetryIgnore, STitle)
                    If i = MsgBoxResult.Cancel Then
                        Ok = False
                        Exit Sub
                    ElseIf i = MsgBoxResult.Yes Then
                        Send = True
                    Else
                        Send = False
                    End If
                Else
                    Send = True
                End If
                If Ok Then
                    ' SS_Save may clear Ok, and then the button states and the save flag are left
                    ' untouched.
                    SS_Save(Is_Ref)
                    If Not Ok Then Exit Sub
                    ' Majed is called after the save so that print and master buttons reflect a
                    ' voucher that now has a NumRec.
                    Majed()
                    Is_Save(11) = True
                    SNumRec.Focus()
                End If
            Else
                MsgBox("رقم السند المدخل موجود مسبقاً ، سيتم تغييره أوتوماتيكياً ، قم بالحفظ من جديد", MsgBoxStyle.Exclamation, STitle)
                ' The next free number comes back through i and is placed in NumB. The user must
                ' then save again.
                Read_NumB_ACC_D("سند نقدي", i, SNumRec.Text)
                NumB.Text = i
                SNumRec.Focus()
                Ok = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Enables or shows each control by its own Users_CheckL index. Save depends on New_Edit(11)
    ''' instead.
    ''' </summary>
    Private Sub Majed()
        On Error Resume Next
        CmdNew.Enabled = Users_CheckL(23)
        CmdPrint.Enabled = Users_CheckL(25)
        CmdMaster.Enabled = Users_CheckL(0)
        CmdSave.Enabled = New_Edit(11)
        EditAC.Enabled = Users_CheckL(2)
        MoveAC.Enabled = Users_CheckL(153)
        Balance.Visible = Users_CheckL(6)

        ' NumRec of zero means the voucher has not been stored yet, so print and master stay
        ' disabled regardless of permissions.
        If NumRec = 0 Then
            CmdPrint.Enabled = False
            CmdMaster.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' With Sam True, only rows whose column 2 holds a value are summed. With Sam False, every row
    ''' is summed. And binds tighter than Or, so the test reads (Sam And code&lt;&gt;"") Or Not Sam.
    ''' </summary>
    Private Sub SumNumbers(ByVal Sam As Boolean)
        On Error Resume Next
        Dim Sol As Double = 0

        Maden.Text = 0 : Daen.Text = 0 : Betwen.Text = 0
        ' Forces a rate of 1 once the rate box is not being edited, so the divisions below have a
        ' non-zero divisor.
        If Val(SolM.Text) = 0 And Not SolM.Focused Then SolM.Text = 1

        If DG.RowCount > 0 Then
            For R As Integer = 0 To DG.RowCount - 1
                If Sam And DG.Item(2, R).Value <> "" Or Not Sam Then
                    ' Empty grid cells hold Nothing, which compares equal to "" here. A row with
                    ' no currency, no account, or the voucher's own currency uses the voucher rate
                    ' SolM and is stamped with RMoney in column 7. Any other row uses its own rate
                    ' from column 6.
                    If DG.Item(5, R).Value = "" Or DG.Item(2, R).Value = "" Or DG.Item(5, R).Value = SMoney.Text Then
                        Sol = Val(SolM.Text) : DG.Item(7, R).Value = RMoney.Text
                    Else
                        Sol = Val(DG.Item(6, R).Value)
                    End If
                    ' Each row's column 0 and column 1 amounts are converted by their rate and
                    ' accumulated. For example, with SolM 2, a row of 100 in the voucher currency
                    ' adds 200, and a row of 50 at rate 4 adds 200. That makes 400 before the
                    ' division below.
                    Maden.Text = Val(Maden.Text) + Val(DG.Item(0, R).Value) * Sol
                    Daen.Text = Val(Daen.Text) + Val(DG.Item(1, R).Value) * Sol
                End If
            Next R
            ' Dividing by SolM turns the converted sum back into voucher currency, rounded to
            ' Users_Digits. In the example, 400 / 2 gives 200.
            Maden.Text = Math.Round(Val(Maden.Text) / Val(SolM.Text), Users_Digits)
            Daen.Text = Math.Round(Val(Daen.Text) / Val(SolM.Text), Users_Digits)
            ' Betwen holds the unsigned gap between the two totals, so it is 0 when the voucher
            ' balances.
            Betwen.Text = Math.Round(Math.Abs(Val(Maden.Text) - Val(Daen.Text)), Users_Digits)
        End If
    End Sub

    Private Sub CmdInsert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdInsert.Click
        On Error Resume Next
        If DG.RowCount = 0 Then
            DG.Rows.Insert(0)
            DG.CurrentCell = DG.Rows(0).Cells(0)
        Else
            ' After the insert, CurrentRow is still the old row, so Index + 1 addresses the new
            ' blank row, and the current column is kept.
            DG.Rows.Insert(DG.CurrentRow.Index + 1)
            DG.CurrentCell = DG.Rows(DG.CurrentRow.Index + 1).Cells(DG.CurrentCell.ColumnIndex)
        End If
    End Sub

    ''' <summary>
    ''' Copies the current row into the shared CardG_ fields, which CmdPast reads. The row's date
    ''' falls back to the voucher date SDate when column 8 is empty.
    ''' </summary>
    Private Sub CmdCopy_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCopy.Click
        On Error Resume Next
        If DG.RowCount = 0 Then Exit Sub
        CardG_Maden = Val(DG.Item(0, DG.CurrentRow.Index).Value)
        CardG_Daen = Val(DG.Item(1, DG.CurrentRow.Index).Value)
        CardG_Code = DG.Item(2, DG.CurrentRow.Index).Value
        CardG_Name = DG.Item(3, DG.CurrentRow.Index).Value
        CardG_Note = DG.Item(4, DG.CurrentRow.Index).Value
        CardG_Money = DG.Item(5, DG.CurrentRow.Index).Value
        CardG_SolM = Val(DG.Item(6, DG.CurrentRow.Index).Value)
        CardG_RMoney = DG.Item(7, DG.CurrentRow.Index).Value
        If DG.Item(8, DG.CurrentRow.Index).Value = "" Then
            CardG_Date1 = Format(SDate.Value, R_Date)
        Else
            CardG_Date1 = Format(DG.Item(8, DG.CurrentRow.Index).Value, R_Date)
        End If
    End Sub

    ''' <summary>
    ''' Takes the same copy as CmdCopy and then blanks all nine cells. The emptied row stays in the
    ''' grid, and the totals are recomputed.
    ''' </summary>
    Private Sub CmdCut_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCut.Click
        On Error Resume Next
        If DG.RowCount = 0 Then Exit Sub
        CardG_Maden = Val(DG.Item(0, DG.CurrentRow.Index).Value)
        CardG_Daen = Val(DG.Item(1, DG.CurrentRow.Index).Value)
        CardG_Code = DG.Item(2, DG.CurrentRow.Index).Value
        CardG_Name = DG.Item(3, DG.CurrentRow.Index).Value
        CardG_Note = DG.Item(4, DG.CurrentRow.Index).Value
        CardG_Money = DG.Item(5, DG.CurrentRow.Index).Value
        CardG_SolM = Val(DG.Item(6, DG.CurrentRow.Index).Value)
        CardG_RMoney = DG.Item(7, DG.CurrentRow.Index).Value
        If DG.Item(8, DG.CurrentRow.Index).Value = "" Then
            CardG_Date1 = Format(SDate.Value, R_Date)
        Else
            CardG_Date1 = Format(DG.Item(8, DG.CurrentRow.Index).Value, R_Date)
        End If

        DG.Item(0, DG.CurrentRow.Index).Value = ""
        DG.Item(1, DG.CurrentRow.Index).Value = ""
        DG.Item(2, DG.CurrentRow.Index).Value = ""
        DG.Item(3, DG.CurrentRow.Index).Value = ""
        DG.Item(4, DG.CurrentRow.Index).Value = ""
        DG.Item(5, DG.CurrentRow.Index).Value = ""
        DG.Item(6, DG.CurrentRow.Index).Value = ""
        DG.Item(7, DG.CurrentRow.Index).Value = ""
        DG.Item(8, DG.CurrentRow.Index).Value = ""
        SumNumbers(False)
    End Sub

    Private Sub CmdPast_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdPast.Click
        On Error Resume Next
        ' Val turns a cancelled or non-numeric answer into 0, and then the loop does not run. An
        ' answer of 3 inserts three copies.
        i = Val(InputBox("... أدخل عدد السجلات التي تريد إدراجها", STitle, "1"))
        For R As Integer = 1 To i
            If DG.RowCount = 0 Then
                DG.Rows.Insert(0)
                DG.CurrentCell = DG.Rows(0).Cells(0)
            Else
                ' Each pass inserts below the current row and then moves onto it, so the pasted
                ' copies stack downward in order.
                DG.Rows.Insert(DG.CurrentRow.Index + 1)
                DG.CurrentCell = DG.Rows(DG.CurrentRow.Index + 1).Cells(DG.CurrentCell.ColumnIndex)
            End If
            DG.Item(0, DG.CurrentRow.Index).Value = CardG_Maden
            DG.Item(1, DG.CurrentRow.Index).Value = CardG_Daen
            DG.Item(2, DG.CurrentRow.Index).Value = CardG_Code
            DG.Item(3, DG.CurrentRow.Index).Value = CardG_Name
            DG.Item(4, DG.CurrentRow.Index).Value = CardG_Note
            DG.Item(5, DG.CurrentRow.Index).Value = CardG_Money
            DG.Item(6, DG.CurrentRow.Index).Value = CardG_SolM
            DG.Item(7, DG.CurrentRow.Index).Value = CardG_RMoney
            DG.Item(8, DG.CurrentRow.Index).Value = CardG_Date1
        Next R
        SumNumbers(False)
    End Sub

    Private Sub CmdDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDel.Click
        If DG.RowCount = 0 Then Exit Sub
        ' Only a No answer aborts. Closing the box any other way still deletes.
        If MsgBox("هل أنت متأكد من الحذف ؟", MsgBoxStyle.Critical + MsgBoxStyle.YesNo, STitle) = MsgBoxResult.No Then Exit Sub
        DG.Rows.RemoveAt(DG.CurrentRow.Index)
        SumNumbers(False)
        DG.Focus()
    End Sub

    ''' <summary>
    ''' Searches forward from the cell just right of the current one. It scans visible columns left
    ''' to right and then wraps to column 0 of the following rows. It stops at the first cell whose
    ''' displayed text contains SFind, and it does not wrap back to the top.
    ''' </summary>
    Private Sub CmdFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFind.Click
        Dim Ci, Ri As Integer
        If DG.RowCount = 0 Then Exit Sub
        SFind = InputBox("... أدخل الجملة المطلوبة", STitle, SFind)
        If SFind = "" Then Exit Sub
        Ci = DG.CurrentCell.ColumnIndex + 1
        For Ri = DG.CurrentRow.Index To DG.RowCount - 1
            For Ci = Ci To DG.ColumnCount - 1
                If DG.Columns(Ci).Visible = False Then Continue For
                ' InStr returns the match position, and any non-zero value converts to True in Ok.
                Ok = InStr(DG.Rows(Ri).Cells(Ci).FormattedValue, SFind)
                If Ok Then
                    DG.CurrentCell = DG.Rows(Ri).Cells(Ci)
                    DG.Rows(Ri).Cells(Ci).Selected = True
                    DG.Focus()
                    Exit Sub
                End If
            Next Ci
            ' The next row starts from column 0. DoEvents keeps the window responsive on long
            ' grids.
            Ci = 0 : Application.DoEvents()
        Next Ri
    End Sub

    Private Sub CmdXls_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdXls.Click
        On Error Resume Next
        Dim Frm As New FrmExcel
        If Frm.ShowDialog(Me) = Windows.Forms.DialogResult.Yes Then
            Me.Cursor = Cursors.WaitCursor
            If DG.RowCount = 0 Then
                i = 0
            Else
                i = DG.CurrentRow.Index
            End If
            ' Each imported row is inserted just after the previous one, starting below the
            ' current row. When the grid is empty, the first row goes at index 0.
            For t = 0 To Frm.DG.RowCount - 1
                If DG.RowCount = 0 Then
                    DG.Rows.Insert(0)
                Else
                    i = i + 1
                    DG.Rows.Insert(i)
                End If
                ' j steps through the source columns only as visible target columns are met. For
                ' example, with columns 0, 2 and 3 visible, source columns 0, 1 and 2 land in 0, 2
                ' and 3.
                j = 0
                For k = 0 To DG.ColumnCount - 1
                    If DG.Columns(k).Visible Then
                        DG.Item(k, i).Value = Frm.DG.Item(j, t).Value.ToString()
                        j = j + 1
                    End If
                Next k
                Application.DoEvents()
            Next t
            SumNumbers(False)
            Me.Cursor = Cursors.Default
        End If
    End Sub

    Private Sub CmdXls1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdXls1.Click
        FrmMain.SaveFileDialog1.Filter = "Excel 2007 Workbook (*.xlsx) | *.xlsx|Excel 97-2003 Workbook (*.xls) | *.xls"
        ' Clearing FileName first means that a cancelled dialog leaves it empty, and then the
        ' export is skipped. FilterIndex 1 means xlsx and 2 means xls.
        FrmMain.SaveFileDialog1.FileName = ""
        FrmMain.SaveFileDialog1.Title = "Save As ..."
        FrmMain.SaveFileDialog1.InitialDirectory = ""
        FrmMain.SaveFileDialog1.ValidateNames = False
        FrmMain.SaveFileDialog1.ShowDialog()
        Me.Cursor = Cursors.WaitCursor
        If FrmMain.SaveFileDialog1.FileName <> "" Then Create_Excel_File(FrmMain.SaveFileDialog1.FileName, DG, FrmMain.SaveFileDialog1.FilterIndex)
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub CmdFields_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFields.Click
        ' T_NumRec is a shared value read by FrmFixed. It is set to 8 here, and elsewhere it
        ' carries a record number between forms.
        T_NumRec = 8
        FrmFixed.ShowDialog(Me)
        If PassGo Then
            Get_Fields()
            DG_Size()
            ' Grid columns 0 to 8 take their headers from the first nine entries of Caption2_List
            ' after the field settings change.
            For R As Integer = 0 To 8
                DG.Columns(R).HeaderText = Caption2_List.Items(R)
            Next R
        End If
    End Sub

    Private Sub CmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdPrint.Click
        If DatabaseType Then
            Adapt = New SqlDataAdapter("SELECT * FROM [ACC_D] Where [Number] = " & NumRec, GSQLConnection)
            ' Both voucher tables for the current NumRec are loaded into the shared DS for the
            ' report.
            Adapt.Fill(DS, "ACC_D")

            Adapt = New SqlDataAdapter("SELECT * FROM [ACC_E] Where [Number] = " & NumRec, GSQLConnection)
            Adapt.Fill(DS, "ACC_E")
        Else
            AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_D] Where [Number] = " & NumRec, AccessConnection)
            AAdapt.Fill(DS, "ACC_D")

            AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_E] Where [Number] = " & NumRec, AccessConnection)
            AAdapt.Fill(DS, "ACC_E")
        End If
        ClassReport.Print_Crystal(DS, 4, True)
        ' DS is cleared so that the next fill on this form starts from empty tables and not from
        ' accumulated rows.
        DS.Clear()
    End Sub

    Private Sub CmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdNew.Click
        Dim Res As Integer
        ' Ok is preset to True, so answering No, or having no save prompt at all, still opens a
        ' new card. A Yes answer whose save fails leaves Ok False and keeps the current voucher.
        Ok = True
        If CmdSave.Enabled And Users_Check(0) Then
            Res = MsgBox("هل تريد حفظ السند قبل إنشاء سند نقدي جديد ؟", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, STitle)
            If Res = MsgBoxResult.Cancel Then Exit Sub
            Me.Cursor = Cursors.WaitCursor
            If Res = MsgBoxResult.Yes Then S_Save(False)
        End If
        If Ok Then
            ' NumRec 0 marks the card as new for Majed and the print and master buttons.
            New_Edit(11) = True : NumRec = 0
            Fill_Card(Not Users_Check(24))
            SNumRec.Focus()
        End If
        Me.Cursor = Cursors.Default
    End Sub

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        S_Save(True)
    End Sub

    Private Sub CmdMaster_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdMaster.Click
        On Error Resume Next
        Dim FrmA As New FrmQN1
        ' The current voucher number is passed to FrmQN1 through T_NumRec, which is the same
        ' channel FrmQN2_Load reads from.
        T_NumRec = NumRec : New_Edit(10) = Users_CheckL(22)
        ' Check 10 picks a modeless window over a modal one.
        If Users_Check(10) Then
            FrmA.Show(Me)
        Else
            FrmA.ShowDialog(Me)
        End If
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        Dim Res As Integer
        If CmdSave.Enabled And Users_Check(3) Then
            Res = MsgBox("هل تريد حفظ السند قبل الإغلاق ؟", MsgBoxStyle.Question + MsgBoxStyle.YesNoCancel, STitle)
            If Res = MsgBoxResult.Cancel Then Exit Sub
            Ok = True : Me.Cursor = Cursors.WaitCursor
            If Res = MsgBoxResult.Yes Then S_Save(True)
            Me.Cursor = Cursors.Default
            ' The window closes only if the save left Ok True. A No answer also closes, because Ok
            ' was set just above.
            If Ok Then Me.Close()
        Else
            Me.Close()
        End If
    End Sub

    Private Sub FrmQN2_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Dim Ci, Ri As Integer
        ' Function keys focus the button and send Enter, so the button's own Click handler runs.
        ' F9 and F10 act only while the button is enabled.
        If e.KeyCode = Keys.F9 And CmdNew.Enabled Then
            CmdNew.Focus() : SendKeys.Send("{Enter}")
        ElseIf e.KeyCode = Keys.F10 And CmdSave.Enabled Then
            CmdSave.Focus() : SendKeys.Send("{Enter}")
        ElseIf e.KeyCode = Keys.F11 And SFind <> "" Then
            If DG.CurrentCell Is Nothing Then Exit Sub
            Ci = DG.CurrentCell.ColumnIndex + 1
            For Ri = DG.CurrentRow.Index To DG.RowCount - 1
                For Ci = Ci To DG.ColumnCount - 1
                    If DG.Columns(Ci).Visible = False Then Continue For
                    Ok = InStr(DG.Rows(Ri).Cells(Ci).FormattedValue, SFind)
                    If Ok Then
                        DG.CurrentCell = DG.Rows(Ri).Cells(Ci)
                        DG.Rows(Ri).Cells(Ci).Selected = True
                        DG.Focus() : Exit Sub
                    End If
                Next Ci
                Ci = 0
            Next Ri
        ElseIf e.KeyCode = Keys.F12 Then 'اغلاق
            CmdExit.Focus() : SendKeys.Send("{Enter}")
        End If
    End Sub

    Private Sub FrmQN2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Read_Text(Note, "ACC_X", "Note")
        ' NumRec must be taken from T_NumRec before Fill_Card, which loads the card for that
        ' number.
        NumRec = T_NumRec
        ' SMoney, LRMoney and LSolM are filled as parallel lists that share one index per
        ' currency.
        Read_Money(SMoney, LRMoney, LSolM)
        SFind = ""
        Auto_Size()
        Fill_Card(True)
    End Sub

    Private Sub SMoney_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SMoney.SelectedIndexChanged
        ' The rate and currency label at the same index as the chosen currency are copied into the
        ' text boxes. Setting SolM.Text fires SolM_TextChanged, which recomputes the totals.
        LRMoney.SelectedIndex = SMoney.SelectedIndex
        LSolM.SelectedIndex = SMoney.SelectedIndex

        SolM.Text = LSolM.Text
        RMoney.Text = LRMoney.Text
    End Sub

    ''' <summary>
    ''' The handler also runs on LostFocus. A zero is tolerated while typing and replaced by 1 once
    ''' the box is left, and that assignment fires TextChanged again.
    ''' </summary>
    Private Sub SolM_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SolM.TextChanged, SolM.LostFocus
        If Val(SolM.Text) = 0 And Not SolM.Focused Then SolM.Text = 1
        SumNumbers(False)
    End Sub

    Private Sub CodeD_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CodeD.TextChanged
        On Error Resume Next
        If CodeD.Text <> "" Then
            If DatabaseType Then
                ' The lookup matches the code and NoName false, and the typed code is bound as a
                ' parameter.
                Adapt = New SqlDataAdapter("SELECT * FROM [ACC_A] Where [Code] = @Code And [NoName] = 'False'", GSQLConnection)
                Adapt.SelectCommand.Parameters.AddWithValue("@Code", CodeD.Text)
                Adapt.Fill(DS, "ACC_A")
            Else
                AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_A] Where [Code] = ? And [NoName] = False", AccessConnection)
                AAdapt.SelectCommand.Parameters.AddWithValue("?", CodeD.Text)
                AAdapt.Fill(DS, "ACC_A")
            End If
            If DS.Tables("ACC_A").Rows.Count > 0 Then
                ' The first matching account supplies NumCodeD, which S_Save requires, plus the
                ' name and the balance text.
                NumCodeD = Val(DS.Tables("ACC_A").Rows(0).Item("Number").ToString)
                NameD.Text = DS.Tables("ACC_A").Rows(0).Item("Name").ToString
                Balance.Text = "رصيد الحساب النقدي : " & DS.Tables("ACC_A").Rows(0).Item("Rased").ToString & " " & DS.Tables("ACC_A").Rows(0).Item("SRased").ToString
            Else
                NameD.Text = ""
                NumCodeD = 0 : Balance.Text = ""
            End If
            ' The ACC_A table is cleared after each lookup, so Rows(0) always belongs to the code
            ' just typed.
            DS.Tables("ACC_A").Clear()
        Else
            NameD.Text = ""
            NumCodeD = 0 : Balance.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Enter acts like Tab on these header controls, moving to the next control in tab order.
    ''' </summary>
    Private Sub SNumRec_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SNumRec.KeyDown, SDate.KeyDown, NumB.KeyDown, SMoney.KeyDown, SolM.KeyDown, RMoney.KeyDown, Audit.KeyDown, SP.KeyDown
        If e.KeyCode = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub

    Private Sub CodeD_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles CodeD.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        ElseIf e.KeyCode = Keys.F4 And Users_CheckL(1) Then
            Dim FrmL As New FrmAL1
            tCode = CodeD.Text : tName = NameD.Text
            i = FrmL.ShowDialog(Me)
            If i = Windows.Forms.DialogResult.OK Or i = Windows.Forms.DialogResult.Yes Then
                ' Column 1 of the selected row becomes the code. Setting the text runs
                ' CodeD_TextChanged, which fills the name, NumCodeD and the balance.
                CodeD.Text = FrmL.DG.Item(1, FrmL.DG.CurrentRow.Index).Value
            End If
            FrmL.Dispose()
        End If
    End Sub
End Class
