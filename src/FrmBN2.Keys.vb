' Keyboard and mouse handlers for FrmBN2: on F4, Code1 and Code2 open the FrmAL1 dialog and take
' back the chosen code, while DG is edited through Text1 and ACombo1, which commit with
' PSetCellValue(LastCol, LastRow) and follow the same Enter navigation as DG itself. DG's function
' keys form a one-row clipboard held in the CardG_ fields (F5 copy, F6 cut, F7 paste, F8 delete),
' and each step that changes rows ends with SumNumbers. F4 and double-click on columns 1, 2, 3, 5
' and 11 open the matching lookup. KeyPress handlers limit which characters the text boxes accept.
' bDoNotEdit links the editors to DG_CellClick, which commits a pending edit only while the flag
' is set.
Partial Public Class FrmBN2
    Inherits System.Windows.Forms.Form

    Private Sub Code1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Code1.KeyDown
        ' With On Error Resume Next, any failing statement, such as reading the dialog's current
        ' row when none is selected, is skipped, and execution carries on with the next line.
        On Error Resume Next
        If e.KeyCode = Keys.Enter Then
            ' Enter is turned into Tab, so focus moves to the next control in tab order.
            SendKeys.Send("{TAB}")
        Else
            ' Both conditions are evaluated, and the lookup opens only when Users_CheckL(1) is
            ' true.
            If e.KeyCode = Keys.F4 And Users_CheckL(1) Then
                Dim ShowForm As New FrmAL1
                ' tCode and tName are set before ShowDialog, so they hold this code/name pair
                ' while the dialog is open.
                tCode = Code1.Text
                tName = Name1.Text
                i = ShowForm.ShowDialog(Me)
                ' ShowDialog returns a DialogResult, where 1 is OK and 6 is Yes. On either result,
                ' Code1 takes column 1 of the dialog's currently selected DG row. Any other result
                ' leaves Code1 unchanged.
                If i = 1 Or i = 6 Then Code1.Text = ShowForm.DG(1, ShowForm.DG.CurrentRow.Index).Value
                ShowForm.Dispose()
            End If
        End If
    End Sub
    ''' <summary>
    ''' Same as Code1_KeyDown, but uses the Code2/Name2 pair.
    ''' </summary>
    Private Sub Code2_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Code2.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Enter Then
            SendKeys.Send("{TAB}")
        Else
            If e.KeyCode = Keys.F4 And Users_CheckL(1) Then
                Dim ShowForm As New FrmAL1
                tCode = Code2.Text
                tName = Name2.Text
                i = ShowForm.ShowDialog(Me)
                If i = 1 Or i = 6 Then Code2.Text = ShowForm.DG(1, ShowForm.DG.CurrentRow.Index).Value
                ShowForm.Dispose()
            End If
        End If
    End Sub

    Private Sub Text1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        On Error Resume Next
        Select Case e.KeyCode
            Case Keys.Enter
                ' The typed value is written back to the cell recorded in LastCol/LastRow before
                ' focus returns to DG, so the edit is kept.
                PSetCellValue(LastCol, LastRow)
                Me.DG.Focus()
                ' Below column 11, the loop moves right to the next visible column. Example: from
                ' column 3, with column 4 hidden and column 5 visible, the cursor lands on column
                ' 5. When the scan ends on the last column index, the cursor goes to column 0 of
                ' the next row instead.
                If LastCol < 11 Then
                    i = DG.CurrentCell.ColumnIndex
                    While i < DG.ColumnCount - 1
                        i += 1
                        If DG.Columns(i).Visible Then
                            DG.CurrentCell = DG.Rows(DG.CurrentRow.Index).Cells(i)
                            Exit While
                        End If
                    End While
                    If i = DG.ColumnCount - 1 Then DG.CurrentCell = DG.Rows(DG.CurrentRow.Index + 1).Cells(0)
                Else
                    ' From column 11 onward, the cursor goes to column 0 of the next row, but only
                    ' if the current row is not the last one.
                    If Not DG.CurrentRow.Index + 1 = DG.RowCount Then
                        DG.CurrentCell = DG.Rows(DG.CurrentRow.Index + 1).Cells(0)
                    End If
                End If
            Case Keys.Escape
                ' Clearing bDoNotEdit before hiding the editor stops DG_CellClick from committing
                ' the discarded text later.
                bDoNotEdit = False
                Me.Text1.Visible = False
                Me.DG.Focus()
            Case Keys.Up
                PSetCellValue(LastCol, LastRow)
                DG.Focus()
                ' The value is committed first. The arrow key is then re-sent after DG has focus,
                ' so DG handles the row move itself.
                SendKeys.Send("{Up}")
            Case Keys.Down
                PSetCellValue(LastCol, LastRow)
                DG.Focus()
                SendKeys.Send("{Down}")
        End Select
    End Sub
    ''' <summary>
    ''' ACombo1 follows the same Enter and Escape rules as Text1, but has no Up/Down handling, so
    ''' arrow keys stay with the combo.
    ''' </summary>
    Private Sub ACombo1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ACombo1.KeyDown
        On Error Resume Next
        Select Case e.KeyCode
            Case Keys.Enter
                PSetCellValue(LastCol, LastRow)
                Me.DG.Focus()
                If LastCol < 11 Then
                    i = DG.CurrentCell.ColumnIndex
                    While i < DG.ColumnCount - 1
                        i += 1
                        If DG.Columns(i).Visible Then
                            DG.CurrentCell = DG.Rows(DG.CurrentRow.Index).Cells(i)
                            Exit While
                        End If
                    End While
                    If i = DG.ColumnCount - 1 Then DG.CurrentCell = DG.Rows(DG.CurrentRow.Index + 1).Cells(0)
                Else
                    If Not DG.CurrentRow.Index + 1 = DG.RowCount Then
                        DG.CurrentCell = DG.Rows(DG.CurrentRow.Index + 1).Cells(0)
                    End If
                End If
            Case Keys.Escape
                bDoNotEdit = False
                Me.ACombo1.Visible = False
                Me.DG.Focus()
        End Select
    End Sub

    Private Sub DG_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DG.KeyDown
        On Error Resume Next
        ' Every key action here reads or writes the current row, so nothing runs when DG has no
        ' rows.
        If DG.RowCount > 0 Then
            If e.KeyCode = Keys.F2 Then
                ' Chr(Keys.F2) is Chr(113), the letter q. The bF2Key flag, raised only around this
                ' call, is therefore what marks the call as coming from F2 rather than from a
                ' typed character.
                bF2Key = True : pEditGrid(Chr(e.KeyCode), DG.CurrentCell.ColumnIndex, DG.CurrentCell.RowIndex) : bF2Key = False
            ElseIf e.KeyCode = Keys.F3 And DG.CurrentCell.RowIndex > 0 Then
                DG(DG.CurrentCell.ColumnIndex, DG.CurrentRow.Index).Value = DG(DG.CurrentCell.ColumnIndex, DG.CurrentRow.Index - 1).Value
            ElseIf e.KeyCode = Keys.F4 And DG.CurrentCell.ColumnIndex = 1 Then
                Activation_FrmBL5(DG(1, DG.CurrentRow.Index).Value, 0)
            ElseIf e.KeyCode = Keys.F4 And DG.CurrentCell.ColumnIndex = 2 Then
                ' For lookup columns 2, 3 and 11, ACombo1 is loaded via Read_Text with the
                ' column's field name. Activation_Item(1) is called next, and the combo is then
                ' preset to the cell's current value. Column 5 uses Read_Type instead.
                Read_Text(ACombo1, "Ship_B", "Quality")
                Activation_Item(1)
                ACombo1.Text = DG(2, DG.CurrentRow.Index).Value
            ElseIf e.KeyCode = Keys.F4 And DG.CurrentCell.ColumnIndex = 3 Then
                Read_Text(ACombo1, "Ship_B", "SSize")
                Activation_Item(1)
                ACombo1.Text = DG(3, DG.CurrentRow.Index).Value
            ElseIf e.KeyCode = Keys.F4 And DG.CurrentCell.ColumnIndex = 5 Then
                Read_Type(ACombo1)
                Activation_Item(1)
                ACombo1.Text = DG(5, DG.CurrentRow.Index).Value
            ElseIf e.KeyCode = Keys.F4 And DG.CurrentCell.ColumnIndex = 11 Then
                Read_Text(ACombo1, "Ship_B", "Gomrok")
                Activation_Item(1)
                ACombo1.Text = DG(11, DG.CurrentRow.Index).Value
            ElseIf e.KeyCode = Keys.F5 Then
                ' F5 copies all fourteen columns (0 to 13) into the CardG_ fields. Columns 0, 4,
                ' 6, 7, 8 and 9 go through Val, so "12kg" becomes 12 and non-numeric text becomes
                ' 0.
                CardG_Total = Val(DG(0, DG.CurrentRow.Index).Value)
                CardG_Name = DG(1, DG.CurrentRow.Index).Value
                CardG_Money = DG(2, DG.CurrentRow.Index).Value
                CardG_RMoney = DG(3, DG.CurrentRow.Index).Value
                CardG_Maden = Val(DG(4, DG.CurrentRow.Index).Value)
                CardG_Code = DG(5, DG.CurrentRow.Index).Value
                CardG_Kg1 = Val(DG(6, DG.CurrentRow.Index).Value)
                CardG_Kg2 = Val(DG(7, DG.CurrentRow.Index).Value)
                CardG_SolM = Val(DG(8, DG.CurrentRow.Index).Value)
                CardG_Tard = Val(DG(9, DG.CurrentRow.Index).Value)
                CardG_Lines = DG(10, DG.CurrentRow.Index).Value
                CardG_Note = DG(11, DG.CurrentRow.Index).Value
                CardG_Desc = DG(12, DG.CurrentRow.Index).Value
                CardG_Type = DG(13, DG.CurrentRow.Index).Value
            ElseIf e.KeyCode = Keys.F6 Then
                CardG_Total = Val(DG(0, DG.CurrentRow.Index).Value)
                CardG_Name = DG(1, DG.CurrentRow.Index).Value
                CardG_Money = DG(2, DG.CurrentRow.Index).Value
                CardG_RMoney = DG(3, DG.CurrentRow.Index).Value
                CardG_Maden = Val(DG(4, DG.CurrentRow.Index).Value)
                CardG_Code = DG(5, DG.CurrentRow.Index).Value
                CardG_Kg1 = Val(DG(6, DG.CurrentRow.Index).Value)
                CardG_Kg2 = Val(DG(7, DG.CurrentRow.Index).Value)
                CardG_SolM = Val(DG(8, DG.CurrentRow.Index).Value)
                CardG_Tard = Val(DG(9, DG.CurrentRow.Index).Value)
                CardG_Lines = DG(10, DG.CurrentRow.Index).Value
                CardG_Note = DG(11, DG.CurrentRow.Index).Value
                CardG_Desc = DG(12, DG.CurrentRow.Index).Value
                CardG_Type = DG(13, DG.CurrentRow.Index).Value

                DG(0, DG.CurrentRow.Index).Value = ""
                DG(1, DG.CurrentRow.Index).Value = ""
                DG(2, DG.CurrentRow.Index).Value = ""
                DG(3, DG.CurrentRow.Index).Value = ""
                DG(4, DG.CurrentRow.Index).Value = ""
                DG(5, DG.CurrentRow.Index).Value = ""
                DG(6, DG.CurrentRow.Index).Value = ""
                DG(7, DG.CurrentRow.Index).Value = ""
                DG(8, DG.CurrentRow.Index).Value = ""
                DG(9, DG.CurrentRow.Index).Value = ""
                DG(10, DG.CurrentRow.Index).Value = ""
                DG(11, DG.CurrentRow.Index).Value = ""
                DG(12, DG.CurrentRow.Index).Value = ""
                DG(13, DG.CurrentRow.Index).Value = ""
                SumNumbers()

            ElseIf e.KeyCode = Keys.F7 Then
                DG(0, DG.CurrentRow.Index).Value = CardG_Total
                DG(1, DG.CurrentRow.Index).Value = CardG_Name
                DG(2, DG.CurrentRow.Index).Value = CardG_Money
                DG(3, DG.CurrentRow.Index).Value = CardG_RMoney
                DG(4, DG.CurrentRow.Index).Value = CardG_Maden
                DG(5, DG.CurrentRow.Index).Value = CardG_Code
                DG(6, DG.CurrentRow.Index).Value = CardG_Kg1
                DG(7, DG.CurrentRow.Index).Value = CardG_Kg2
                DG(8, DG.CurrentRow.Index).Value = CardG_SolM
                DG(9, DG.CurrentRow.Index).Value = CardG_Tard
                DG(10, DG.CurrentRow.Index).Value = CardG_Lines
                DG(11, DG.CurrentRow.Index).Value = CardG_Note
                DG(12, DG.CurrentRow.Index).Value = CardG_Desc
                DG(13, DG.CurrentRow.Index).Value = CardG_Type
                SumNumbers()
            ElseIf e.KeyCode = Keys.F8 Then
                ' F8 deletes the current row outright. SumNumbers then recomputes totals so they
                ' match the remaining rows.
                DG.Rows.RemoveAt(DG.CurrentRow.Index)
                SumNumbers()
            ElseIf e.KeyCode = Keys.Enter Then
                ' SuppressKeyPress stops DG's own Enter behaviour and the KeyPress event, so only
                ' the navigation below moves the cursor. That navigation matches the Text1 and
                ' ACombo1 Enter handling, but it starts from DG's current column rather than
                ' LastCol.
                e.SuppressKeyPress = True
                If DG.CurrentCell.ColumnIndex < 11 Then
                    i = DG.CurrentCell.ColumnIndex
                    While i < DG.ColumnCount - 1
                        i += 1
                        If DG.Columns(i).Visible Then
                            DG.CurrentCell = DG.Rows(DG.CurrentRow.Index).Cells(i)
                            Exit While
                        End If
                    End While
                    If i = DG.ColumnCount - 1 Then DG.CurrentCell = DG.Rows(DG.CurrentRow.Index + 1).Cells(0)
                Else
                    If Not DG.CurrentRow.Index + 1 = DG.RowCount Then
                        DG.CurrentCell = DG.Rows(DG.CurrentRow.Index + 1).Cells(0)
                    End If
                End If
                Application.DoEvents()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Double-click opens the same lookups as F4, chosen by the same column numbers. It has no
    ''' F-key conditions or error trap; it exits only when there is no current cell.
    ''' </summary>
    Private Sub DG_CellDoubleClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG.CellDoubleClick
        If DG.CurrentCell Is Nothing Then Exit Sub
        If DG.CurrentCell.ColumnIndex = 1 Then
            Activation_FrmBL5(DG(1, DG.CurrentRow.Index).Value, 0)
        ElseIf DG.CurrentCell.ColumnIndex = 2 Then
            Read_Text(ACombo1, "Ship_B", "Quality")
            Activation_Item(1)
            ACombo1.Text = DG(2, DG.CurrentRow.Index).Value
        ElseIf DG.CurrentCell.ColumnIndex = 3 Then
            Read_Text(ACombo1, "Ship_B", "SSize")
            Activation_Item(1)
            ACombo1.Text = DG(3, DG.CurrentRow.Index).Value
        ElseIf DG.CurrentCell.ColumnIndex = 5 Then
            Read_Type(ACombo1)
            Activation_Item(1)
            ACombo1.Text = DG(5, DG.CurrentRow.Index).Value
        ElseIf DG.CurrentCell.ColumnIndex = 11 Then
            Read_Text(ACombo1, "Ship_B", "Gomrok")
            Activation_Item(1)
            ACombo1.Text = DG(11, DG.CurrentRow.Index).Value
        End If
    End Sub

    Private Sub DG_CellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG.CellClick
        ' A click elsewhere while an edit is pending (bDoNotEdit set) commits the value to the
        ' cell that was being edited, LastCol/LastRow, not to the clicked cell.
        If bDoNotEdit Then PSetCellValue(LastCol, LastRow)
    End Sub

    Private Sub DG_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DG.KeyPress
        If DG.CurrentCell Is Nothing Then Exit Sub
        ' Each character typed on DG is passed to pEditGrid along with the current cell's
        ' position. Enter never reaches this handler because DG_KeyDown suppresses it.
        pEditGrid(e.KeyChar, DG.CurrentCell.ColumnIndex, DG.CurrentCell.RowIndex)
    End Sub

    Private Sub DG_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DG.CellFormatting
        ' These two styles are reset on every formatting event, giving pink rows alternating with
        ' white ones.
        DG.DefaultCellStyle.BackColor = Color.Pink
        DG.AlternatingRowsDefaultCellStyle.BackColor = Color.White
    End Sub

    Private Sub NumErs_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumErs.KeyPress, RMoney.KeyPress, Customer.KeyPress, City.KeyPress, Txt08.KeyPress, Txt10.KeyPress, Text1.KeyPress, Note4.KeyPress, Note3.KeyPress, Note2.KeyPress, TNameA.KeyPress, TAddrE.KeyPress, TNameE.KeyPress, FAddrE.KeyPress, Note1.KeyPress, FAddrA.KeyPress, FNameE.KeyPress, FNameA.KeyPress, ACombo1.KeyPress
        ' The single-quote character is dropped in all the listed text boxes and in the editors
        ' Text1 and ACombo1. All other characters pass through.
        If e.KeyChar = "'" Then e.Handled = True
    End Sub

    Private Sub NumTard_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Code1.KeyPress, NumTard.KeyPress, Code2.KeyPress
        ' Accepts backspace (8), minus (45) and the digits 0 to 9 (48 to 57). For example, "-12"
        ' can be typed, but "1.5" cannot, because the dot is rejected.
        If Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 45 Or (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub SolM_KeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SolM.KeyPress, KgNet.KeyPress, KgAll.KeyPress, SolAll.KeyPress
        ' Same as NumTard_KeyPress, but the dot (46) is also allowed, so decimals such as "2.75"
        ' can be typed. Nothing limits how many dots or minus signs are entered.
        If Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 45 Or Asc(e.KeyChar) = 46 Or (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub Label7_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label7.MouseDown
        ' A zero NumCode1 ends the handler for every button. Otherwise T_NumRec and tCode are set
        ' on any mouse button, and only the right button shows PopMnu at the pointer.
        If NumCode1 = 0 Then Exit Sub
        If e.Button = Windows.Forms.MouseButtons.Right Then PopMnu.Show(MousePosition.X, MousePosition.Y)
        T_NumRec = NumCode1
        tCode = Code1.Text
    End Sub

    Private Sub Label10_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles Label10.MouseDown
        ' Same as Label7_MouseDown, but uses NumCode2 and Code2.
        If NumCode2 = 0 Then Exit Sub
        If e.Button = Windows.Forms.MouseButtons.Right Then PopMnu.Show(MousePosition.X, MousePosition.Y)
        T_NumRec = NumCode2
        tCode = Code2.Text
    End Sub

    Private Sub EditAC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles EditAC.Click
        On Error Resume Next
        Dim ShowForm As New FrmAN1
        ' tCodeR is emptied and slot 0 of Is_Save and New_Edit is set before FrmAN1 opens.
        ' New_Edit(0) takes the result of Users_CheckL(2).
        tCodeR = ""
        Is_Save(0) = False
        New_Edit(0) = Users_CheckL(2)
        ' Users_Check(10) chooses between a modeless window owned by this form and a modal dialog.
        If Users_Check(10) Then ShowForm.Show(Me) Else ShowForm.ShowDialog(Me)
    End Sub

    Private Sub MoveAC_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MoveAC.Click
        ' FrmAA2 opens modeless or modal according to the same Users_Check(10) rule as
        ' EditAC_Click.
        Dim ShowForm As New FrmAA2
        If Users_Check(10) Then ShowForm.Show(Me) Else ShowForm.ShowDialog(Me)
    End Sub
End Class
