' Handles the commands of a voucher form whose lines sit in the nine columns of DG: adding,
' copying, cutting, pasting, deleting, searching, Excel import and export, printing, saving, and
' opening a linked source form. SumNumbers totals columns 0 and 1 into Maden and Daen, converting
' foreign-currency lines by rate, and S_Save saves only when their difference in Betwen is zero.
' S_Save then calls SS_Save and Majed, which resets button states. The shared flag Ok carries the
' save result back to CmdNew and CmdExit. The CardG_ fields pass a line from copy or cut to paste,
' and SFind carries the last search text between CmdFind, F11 and F4.
Imports System.Data.SqlClient
Imports System.Data.OleDb

Partial Public Class FrmQN1
    Inherits System.Windows.Forms.Form

    Dim Ayman As Boolean

    ''' <summary>
    ''' Is_Ref is passed unchanged to SS_Save. Every exit path leaves Ok set, False on any refusal,
    ''' so a caller can tell whether the save went through.
    ''' </summary>
    Private Sub S_Save(ByVal Is_Ref As Boolean)

        On Error Resume Next

        ' Recomputes totals from coded lines only (Sam = True), so blank rows cannot unbalance the
        ' check.
        SumNumbers(True)
        If Val(Betwen.Text) <> 0 Then
            MsgBox("لا تستطيع الحفظ والترحيل دون مساواة المجاميع", vbExclamation + vbOKOnly, STitle)
            DG.Focus()
            Ok = False
            Exit Sub
        End If

        ' A blank voucher number skips Is_Older. Otherwise the branch at the next If depends on Ok
        ' as it stands after Is_Older.
        If Trim(SNumRec.Text) = "" Then Ok = True Else Is_Older()

        If Ok Then
            ' The posting prompt appears only when Users_Check(12) is False and Send is not
            ' already True. In every other case the voucher is posted.
            If Users_Check(12) = False And Send = False Then
                i = MsgBox("هل تريد ترحيل السند ؟", vbQuestion + vbYesNoCancel + vbDefaultButton1, STitle)
                If i = vbCancel Then
                    Ok = False
                    Exit Sub
                ElseIf i = vbYes Then
                    Send = True
                Else
                    Send = False
                End If
            Else
                Send = True
            End If

            If Ok Then
                ' SS_Save can clear Ok. In that case the button refresh and the Is_Save mark are
                ' skipped.
                SS_Save(Is_Ref)
                If Not Ok Then Exit Sub
                Majed()

                Is_Save(10) = True

                SNumRec.Focus()
            End If
        Else
            ' The number entered already exists. A replacement from Read_NumB_ACC_D is put in
            ' NumB, and Ok is cleared so that the user must save again.
            MsgBox("رقم السند المدخل موجود مسبقاً ، سيتم تغييره أوتوماتيكياً ، قم بالحفظ من جديد", vbExclamation + vbOKOnly, STitle)
            Read_NumB_ACC_D("سند قيد", i, SNumRec.Text)
            NumB.Text = i
            SNumRec.Focus()
            Ok = False
        End If
    End Sub

    ''' <summary>
    ''' BCode nonzero swaps CmdSave for CmdMaster and blocks saving. Otherwise saving reverts to
    ''' Ayman, the New_Edit(10) value captured at load.
    ''' </summary>
    Private Sub Majed()
        CmdNew.Enabled = Users_CheckL(23)
        CmdPrint.Enabled = Users_CheckL(25)
        CmdMaster.Enabled = Users_CheckL(0)

        If BCode <> 0 Then
            CmdMaster.Visible = True
            CmdSave.Visible = False

            New_Edit(10) = False
            CmdMaster.Text = NoInv
        Else
            CmdMaster.Visible = False
            CmdSave.Visible = True

            New_Edit(10) = Ayman
            CmdMaster.Text = NoInv
        End If

        CmdSave.Enabled = New_Edit(10)

        EditAC.Enabled = Users_CheckL(2)
        MoveAC.Enabled = Users_CheckL(153)

        ' Printing needs a stored record, so a card with NumRec = 0 cannot be printed.
        If NumRec = 0 Then
            CmdPrint.Enabled = False
        End If
    End Sub

    ''' <summary>
    ''' With Sam True, only rows with a code in column 2 count. With Sam False, every row counts.
    ''' Each amount is multiplied by a rate, and the sums are divided by SolM at the end. Example:
    ''' SolM = 2. A local-currency row with 100 in column 0 adds 100*2 = 200. A foreign row with
    ''' rate 4 in column 6 and 50 in column 1 adds 50*4 = 200. Both totals become 200/2 = 100, so
    ''' Betwen = 0.
    ''' </summary>
    Private Sub SumNumbers(ByVal Sam As Boolean)
        On Error Resume Next

        Dim i As Integer, XPrice As Double = 0

        Maden.Text = 0
        Daen.Text = 0
        Betwen.Text = 0
        ' Keeps the divisor used below nonzero, but leaves the field alone while the user is
        ' typing in it.
        If Val(SolM.Text) = 0 And Not SolM.Focused Then SolM.Text = 1

        If DG.RowCount > 0 Then
            For i = 0 To DG.RowCount - 1
                If (Sam = True And DG.Item(2, i).Value <> "") Or Sam = False Then
                    ' Rows with no currency, no code, or the form's own currency use the form rate
                    ' SolM and get RMoney written into column 7. All other rows use their own rate
                    ' from column 6.
                    If (DG.Item(5, i).Value = "" Or DG.Item(2, i).Value = "") Or (DG.Item(5, i).Value = SMoney.Text) Then
                        XPrice = Val(SolM.Text)
                        DG.Item(7, i).Value = RMoney.Text
                    Else
                        XPrice = Val(DG.Item(6, i).Value)
                    End If
                    Maden.Text = Val(Maden.Text) + Val(DG.Item(0, i).Value) * XPrice
                    Daen.Text = Val(Daen.Text) + Val(DG.Item(1, i).Value) * XPrice
                End If
            Next i

            Maden.Text = Math.Round(Val(Maden.Text) / Val(SolM.Text), Users_Digits)
            Daen.Text = Math.Round(Val(Daen.Text) / Val(SolM.Text), Users_Digits)
            Betwen.Text = Math.Round(System.Math.Abs(Val(Maden.Text) - Val(Daen.Text)), Users_Digits)
        End If
    End Sub

    Private Sub CmdInsert_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdInsert.Click
        On Error Resume Next

        If DG.RowCount = 0 Then
            DG.Rows.Insert(0)
            DG.CurrentCell = DG.Item(0, 0)
        Else
            ' The new row goes below the current one, and the cursor moves to it in the same
            ' column.
            DG.Rows.Insert(DG.CurrentRow.Index + 1)
            DG.CurrentCell = DG.Item(DG.CurrentCell.ColumnIndex, DG.CurrentRow.Index + 1)
        End If
    End Sub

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
        ' A line with no date of its own takes the voucher date from SDate, formatted with R_Date.
        If DG.Item(8, DG.CurrentRow.Index).Value = "" Then CardG_Date1 = Format(SDate.Value, R_Date) Else CardG_Date1 = Format(DG.Item(8, DG.CurrentRow.Index).Value, R_Date)
    End Sub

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
        If DG.Item(8, DG.CurrentRow.Index).Value = "" Then CardG_Date1 = Format(SDate.Value, R_Date) Else CardG_Date1 = Format(DG.Item(8, DG.CurrentRow.Index).Value, R_Date)

        ' The row is blanked rather than removed, so the grid keeps its row count.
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

        Dim J As Integer

        ' Val turns a non-numeric or empty answer into 0, and then no rows are inserted. Each pass
        ' inserts below the current row and moves onto the new row, so the copies stack downward.
        i = Val(InputBox("... أدخل عدد السجلات التي تريد إدراجها", STitle, "1"))
        For J = 1 To i
            If DG.RowCount = 0 Then
                DG.Rows.Insert(0)
                DG.CurrentCell = DG.Item(0, 0)
            Else
                DG.Rows.Insert(DG.CurrentRow.Index + 1)
                DG.CurrentCell = DG.Item(DG.CurrentCell.ColumnIndex, DG.CurrentRow.Index + 1)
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
        Next
        SumNumbers(False)
    End Sub

    Private Sub CmdDel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdDel.Click
        If DG.RowCount = 0 Then Exit Sub

        If MsgBox("هل أنت متأكد من الحذف ؟", vbYesNo + vbCritical, STitle) = vbYes Then
            DG.Rows.RemoveAt(DG.CurrentRow.Index)
            SumNumbers(False)
            DG.Focus()
        End If
    End Sub

    Private Sub CmdFind_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFind.Click
        If DG.RowCount = 0 Then Exit Sub

        SFind = InputBox("... أدخل الجملة المطلوبة", STitle, SFind)

        Dim K As Integer, C As Integer, R As Integer

        If SFind <> "" Then
            ' The search starts in the column after the current cell. Later rows start at column
            ' 0. Example: from column 3 of row 2, it checks columns 4 and up of row 2, then row 3
            ' from column 0. It never wraps back to the top.
            K = DG.CurrentCell.ColumnIndex + 1

            For R = DG.CurrentRow.Index To DG.RowCount - 1
                For C = K To DG.ColumnCount - 1

                    If DG.Columns(C).Visible = False Then
                    Else
                        ' InStr returns the match position, and any nonzero value converts to
                        ' True.
                        Ok = InStr(DG.Item(C, R).FormattedValue, SFind)

                        If Ok Then
                            DG.CurrentCell = DG.Item(C, R)
                            DG.Item(C, R).Selected = True
                            DG.Focus()
                            Exit Sub
                        End If
                    End If

                Next
                K = 0

                Application.DoEvents()
            Next
        End If
    End Sub

    Private Sub CmdXls_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdXls.Click
        On Error Resume Next

        Dim MyDg As New FrmExcel
        Dim R As Integer, C As Integer

        If MyDg.ShowDialog(Me) = vbYes Then
            Cursor = Cursors.WaitCursor

            ' Imported rows are inserted after the current row, or from row 0 when the grid is
            ' empty.
            If DG.RowCount = 0 Then i = 0 Else i = DG.CurrentRow.Index

            For R = 0 To MyDg.DG.RowCount - 1
                If DG.RowCount = 0 Then DG.Rows.Insert(0) Else : i = i + 1 : DG.Rows.Insert(i)
                j = 0
                ' Source columns map in order onto the visible columns of DG only. Example: if
                ' only columns 0 and 2 are visible, source column 0 fills column 0 and source
                ' column 1 fills column 2.
                For C = 0 To DG.ColumnCount - 1
                    If DG.Columns(C).Visible = True Then
                        DG.Item(C, i).Value = MyDg.DG(j, R).Value.ToString
                        j = j + 1
                    End If
                Next
                Application.DoEvents()
            Next
            SumNumbers(False)

            Cursor = Cursors.Default
        End If
    End Sub

    Private Sub CmdXls1_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdXls1.Click
        With FrmMain.SaveFileDialog1
            .Filter = "Excel 2007 Workbook (*.xlsx) | *.xlsx|Excel 97-2003 Workbook (*.xls) | *.xls"
            ' FileName is cleared before the dialog opens, so a cancelled dialog leaves it empty
            ' and no file is written.
            .FileName = ""
            .Title = "Save As ..."
            .InitialDirectory = ""
            .ValidateNames = False
            .ShowDialog()
        End With

        Cursor = Cursors.WaitCursor
        If FrmMain.SaveFileDialog1.FileName <> "" Then
            ' FilterIndex is 1 for the .xlsx entry and 2 for the .xls entry of the filter above.
            Create_Excel_File(FrmMain.SaveFileDialog1.FileName, DG, FrmMain.SaveFileDialog1.FilterIndex)
        End If
        Cursor = Cursors.Default
    End Sub

    Private Sub CmdFields_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdFields.Click
        T_NumRec = 6
        FrmFixed.ShowDialog(Me)

        If PassGo Then
            Get_Fields()

            DG_Size()
            Dim i As Integer
            For i = 0 To 8
                ' Columns 0 to 8 are relabelled from Caption2_List after Get_Fields has reloaded
                ' the settings.
                DG.Columns.Item(i).HeaderText = Caption2_List.Items.Item(i)
            Next
        End If
    End Sub

    Private Sub CmdPrint_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdPrint.Click
        ' DatabaseType selects the SQL Server or the OleDb path. Both paths load the ACC_D and
        ' ACC_E rows whose Number matches NumRec.
        If DatabaseType Then
            Adapt = New SqlDataAdapter("SELECT * FROM [ACC_D] " & "Where [Number] = " & NumRec, GSQLConnection)
            Adapt.Fill(DS, "ACC_D")

            Adapt = New SqlDataAdapter("SELECT * FROM [ACC_E] " & "Where [Number] = " & NumRec, GSQLConnection)
            Adapt.Fill(DS, "ACC_E")
        Else
            AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_D] " & "Where [Number] = " & NumRec, AccessConnection)
            AAdapt.Fill(DS, "ACC_D")

            AAdapt = New OleDbDataAdapter("SELECT * FROM [ACC_E] " & "Where [Number] = " & NumRec, AccessConnection)
            AAdapt.Fill(DS, "ACC_E")
        End If

        ClassReport.Print_Crystal(DS, 3, True)

        ' Fill adds rows to any table already in DS, so DS is cleared to stop the next print from
        ' repeating these rows.
        DS.Clear()
    End Sub

    Private Sub CmdNew_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdNew.Click
        ' Ok is preset to True so that skipping the prompt or answering No still creates the new
        ' card. Only a failed S_Save clears it.
        Ok = True

        If CmdSave.Enabled And Users_Check(0) Then
            Dim i As Integer

            i = MsgBox("هل تريد حفظ السند قبل إنشاء سند قيد جديد ؟", vbQuestion + vbYesNoCancel + vbDefaultButton1, STitle)

            If i = vbCancel Then Exit Sub

            Cursor = Cursors.WaitCursor

            If i = vbYes Then S_Save(False)

        End If

        If Ok = True Then
            New_Edit(10) = True
            NumRec = 0
            Fill_Card(False)
            SNumRec.Focus()
        End If

        Cursor = Cursors.Default
    End Sub

    Private Sub CmdSave_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdSave.Click
        S_Save(True)
    End Sub

    Private Sub CmdMaster_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdMaster.Click
        On Error Resume Next

        ' Each BCode opens its own form, with the record number passed through T_NumRec; case 3
        ' passes NumInv instead of NumRec. Users_Check(10) chooses a modeless form over a modal
        ' one. Any other BCode does nothing.
        Select Case BCode
            Case 1
                Dim MyVar As New FrmQN2
                T_NumRec = NumRec
                New_Edit(11) = Users_CheckL(22)
                If Users_Check(10) Then MyVar.Show(Me) Else MyVar.ShowDialog(Me)
            Case 2
                Dim MyVar As New FrmQN3
                T_NumRec = NumRec
                tNoInv = NoInv
                New_Edit(12) = Users_CheckL(32)
                If Users_Check(10) Then MyVar.Show(Me) Else MyVar.ShowDialog(Me)
            Case 3
                Dim MyVar As New FrmBN1
                T_NumRec = NumInv
                tNoInv = NoInv
                New_Edit(7) = Users_CheckL(42)
                If Users_Check(10) Then MyVar.Show(Me) Else MyVar.ShowDialog(Me)
        End Select
    End Sub

    Private Sub CmdRef_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdRef.Click
        Fill_Card(True)
    End Sub

    Private Sub CmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdExit.Click
        If CmdSave.Enabled And Users_Check(3) Then
            Dim i As Integer

            i = MsgBox("هل تريد حفظ السند قبل الإغلاق ؟", vbQuestion + vbYesNoCancel, STitle)

            If i = vbCancel Then Exit Sub

            ' Reset so that answering No closes the form, while a failed S_Save keeps it open.
            Ok = True

            Cursor = Cursors.WaitCursor

            If i = vbYes Then S_Save(True)

            Cursor = Cursors.Default

            If Ok Then Close()
        Else
            Close()
        End If
    End Sub

    Private Sub FrmQN1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' F9, F10 and F12 press their buttons by focusing them and sending Enter, so each button's
        ' enabled state still applies.
        If e.KeyCode = Keys.F9 And CmdNew.Enabled Then
            CmdNew.Focus()
            SendKeys.Send("{Enter}")

        ElseIf e.KeyCode = Keys.F10 And CmdSave.Enabled Then
            CmdSave.Focus()
            SendKeys.Send("{Enter}")

        ElseIf e.KeyCode = Keys.F11 And SFind <> "" Then
            Dim K As Integer, C As Integer, R As Integer

            If DG.CurrentCell Is Nothing Then Exit Sub

            K = DG.CurrentCell.ColumnIndex + 1

            For R = DG.CurrentRow.Index To DG.RowCount - 1
                For C = K To DG.ColumnCount - 1
                    If DG.Columns(C).Visible = False Then
                    Else
                        Ok = InStr(DG.Item(C, R).FormattedValue, SFind)
                        If Ok Then
                            DG.CurrentCell = DG.Item(C, R)
                            DG.Item(C, R).Selected = True
                            DG.Focus()
                            Exit Sub
                        End If
                    End If
                Next
                K = 0
            Next

        ElseIf e.KeyCode = Keys.F12 Then
            CmdExit.Focus()
            SendKeys.Send("{Enter}")

        End If
    End Sub

    Private Sub FrmQN1_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Read_Text(Note, "ACC_X", "Note")

        ' NumRec must be set before Fill_Card runs. Ayman keeps the opening New_Edit(10) so that
        ' Majed can restore it after a save.
        NumRec = T_NumRec

        Read_Money(SMoney, LRMoney, LSolM)

        SFind = ""
        Ayman = New_Edit(10)

        Auto_Size()

        Fill_Card(True)
    End Sub

    Private Sub SMoney_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SMoney.SelectedIndexChanged
        ' The LRMoney and LSolM lists are kept parallel to SMoney by index. Setting SolM.Text
        ' fires SolM_TextChanged, which recomputes the totals.
        LRMoney.SelectedIndex = SMoney.SelectedIndex
        LSolM.SelectedIndex = SMoney.SelectedIndex
        SolM.Text = LSolM.Text
        RMoney.Text = LRMoney.Text
    End Sub

    ''' <summary>
    ''' Also runs on LostFocus, so a zero left in SolM while editing is replaced by 1 once focus
    ''' moves away.
    ''' </summary>
    Private Sub SolM_TextChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles SolM.TextChanged, SolM.LostFocus
        If Val(SolM.Text) = 0 And Not SolM.Focused Then SolM.Text = 1

        SumNumbers(False)
    End Sub

    Private Sub NumB_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles NumB.KeyDown
        On Error Resume Next

        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        ElseIf e.KeyCode = Keys.F4 Then
            ' F4 finds the voucher whose NumB equals the number typed and loads its record.
            ' Nothing happens when no row matches or the input is 0.
            SFind = InputBox("... أدخل رقم السند", STitle, SFind)
            If Val(SFind) <> 0 Then
                If DatabaseType Then
                    GSQLCmd.CommandText = "Select [Number] From [ACC_D] " & "Where [NumB] = " & Val(SFind)
                    GDR = GSQLCmd.ExecuteReader()
                    GDR.Read()

                    ' The reader is closed on both branches before Fill_Card or any later command
                    ' reuses the shared command object.
                    If (GDR.HasRows) Then
                        NumRec = GDR.Item("Number")
                        GDR.Close()
                        Fill_Card(True)
                    Else
                        GDR.Close()
                    End If
                Else
                    AccessCmd.CommandText = "Select [Number] From [ACC_D] " & "Where [NumB] = " & Val(SFind)
                    AccessDR = AccessCmd.ExecuteReader()
                    AccessDR.Read()

                    If (AccessDR.HasRows) Then
                        NumRec = AccessDR.Item("Number")
                        AccessDR.Close()
                        Fill_Card(True)
                    Else
                        AccessDR.Close()
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub SNumRec_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles SNumRec.KeyDown, _
                                                                                                                     SDate.KeyDown, _
                                                                                                                     SMoney.KeyDown, _
                                                                                                                     SolM.KeyDown, _
                                                                                                                     RMoney.KeyDown
        ' Enter moves to the next field in the header, like Tab.
        If e.KeyCode = Keys.Enter Then SendKeys.Send("{TAB}")
    End Sub
End Class
