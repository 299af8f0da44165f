' Handles keyboard and mouse input for the grid DG and its floating editors Text1, ACombo1 and
' TDate. In each editor, Enter writes the value back to the cell at LastCol/LastRow through
' PSetCellValue and then moves to the next visible column. Past the last column it moves to column
' 0 of the next row and copies the column 4 text down if the new row's column 4 is empty. Function
' keys on the grid open pickers, copy the cell above, or use the CardG_ fields as a one-row
' clipboard, and SumNumbers(False) runs after each row change. A right-click selects the cell,
' shows PopMnu and looks up the row's code in ACC_A to fill T_NumRec and tCode.
Imports System.Drawing
Imports System.Data.OleDb

Partial Public Class FrmQN2
    Inherits System.Windows.Forms.Form

    Private Sub Text1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        On Error Resume Next

        Select Case e.KeyCode
            Case Keys.Enter
                ' Commits the editor's text to the cell recorded when editing began, before focus
                ' returns to the grid.
                PSetCellValue(LastCol, LastRow)
                DG.Focus()
                ' The scan starts from the grid's current column, not LastCol. Example with 9
                ' columns: from column 3 with column 4 hidden, i becomes 4 (skipped), then 5
                ' (visible), so column 5 is selected.
                If LastCol < DG.ColumnCount - 1 Then
                    i = DG.CurrentCell.ColumnIndex
                    Do While i < DG.ColumnCount - 1
                        i = i + 1
                        If DG.Columns(i).Visible = True Then
                            DG.CurrentCell = DG.Rows(DG.CurrentRow.Index).Cells(i)
                            Exit Do
                        End If
                    Loop
                    ' Also true when column ColumnCount-1 is visible and was just selected. From
                    ' column 7 of 9, i becomes 8, so the cursor goes straight on to column 0 of
                    ' the next row.
                    If i = DG.ColumnCount - 1 Then
                        ' The note is captured before the move so the next row can inherit it when
                        ' its own column 4 is empty.
                        gStr = DG(4, DG.CurrentRow.Index).Value
                        DG.CurrentCell = DG.Rows(DG.CurrentRow.Index + 1).Cells(0)
                        If DG(4, DG.CurrentRow.Index).Value = "" Then DG(4, DG.CurrentRow.Index).Value = gStr
                    End If


                Else
                    ' On the last column, the cursor moves down only if a row exists below the
                    ' current one.
                    If DG.CurrentRow.Index + 1 <> DG.RowCount Then
                        gStr = DG(4, DG.CurrentRow.Index).Value
                        DG.CurrentCell = DG.Rows(DG.CurrentRow.Index + 1).Cells(0)

                        If DG(4, DG.CurrentRow.Index).Value = "" Then DG(4, DG.CurrentRow.Index).Value = gStr
                    End If
                End If

            Case Keys.Escape
                ' Escape hides the editor without calling PSetCellValue, so the typed value is
                ' dropped. Clearing bDoNotEdit also stops DG_CellClick from committing it later.
                bDoNotEdit = False
                Text1.Visible = False
                DG.Focus()

            Case Keys.Up
                ' The value is committed first, then the arrow key is replayed to the grid so the
                ' grid does its own row navigation.
                PSetCellValue(LastCol, LastRow)
                DG.Focus()
                System.Windows.Forms.SendKeys.Send("{Up}")

            Case Keys.Down
                PSetCellValue(LastCol, LastRow)
                DG.Focus()
                System.Windows.Forms.SendKeys.Send("{Down}")

        End Select
    End Sub

    ''' <summary>
    ''' Same Enter and Escape behaviour as Text1_KeyDown, but the arrow keys are left to the combo
    ''' box.
    ''' </summary>
    Private Sub ACombo1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ACombo1.KeyDown
        On Error Resume Next

        Select Case e.KeyCode
            Case Keys.Enter

                PSetCellValue(LastCol, LastRow)
                DG.Focus()

                If LastCol < DG.ColumnCount - 1 Then
                    i = DG.CurrentCell.ColumnIndex
                    Do While i < DG.ColumnCount - 1
                        i = i + 1
                        If DG.Columns(i).Visible = True Then
                            DG.CurrentCell = DG.Rows(DG.CurrentRow.Index).Cells(i)
                            Exit Do
                        End If
                    Loop
                    If i = DG.ColumnCount - 1 Then
                        gStr = DG(4, DG.CurrentRow.Index).Value
                        DG.CurrentCell = DG.Rows(DG.CurrentRow.Index + 1).Cells(0)

                        If DG(4, DG.CurrentRow.Index).Value = "" Then DG(4, DG.CurrentRow.Index).Value = gStr

                    End If

                Else
                    If DG.CurrentRow.Index + 1 <> DG.RowCount Then
                        gStr = DG(4, DG.CurrentRow.Index).Value
                        DG.CurrentCell = DG.Rows(DG.CurrentRow.Index + 1).Cells(0)
                        If DG(4, DG.CurrentRow.Index).Value = "" Then DG(4, DG.CurrentRow.Index).Value = gStr
                    End If
                End If

            Case Keys.Escape
                bDoNotEdit = False
                ACombo1.Visible = False
                DG.Focus()

        End Select
    End Sub

    ''' <summary>
    ''' Same Enter and Escape behaviour as Text1_KeyDown, applied to the date picker.
    ''' </summary>
    Private Sub TDate_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TDate.KeyDown
        On Error Resume Next

        Select Case e.KeyCode
            Case Keys.Enter
                PSetCellValue(LastCol, LastRow)
                DG.Focus()
                If LastCol < DG.ColumnCount - 1 Then
                    i = DG.CurrentCell.ColumnIndex
                    Do While i < DG.ColumnCount - 1
                        i = i + 1
                        If DG.Columns(i).Visible = True Then
                            DG.CurrentCell = DG.Rows(DG.CurrentRow.Index).Cells(i)
                            Exit Do
                        End If
                    Loop
                    If i = DG.ColumnCount - 1 Then
                        gStr = DG(4, DG.CurrentRow.Index).Value
                        DG.CurrentCell = DG.Rows(DG.CurrentRow.Index + 1).Cells(0)
                        If DG(4, DG.CurrentRow.Index).Value = "" Then DG(4, DG.CurrentRow.Index).Value = gStr
                    End If


                Else
                    If DG.CurrentRow.Index + 1 <> DG.RowCount Then
                        gStr = DG(4, DG.CurrentRow.Index).Value
                        DG.CurrentCell = DG.Rows(DG.CurrentRow.Index + 1).Cells(0)

                        If DG(4, DG.CurrentRow.Index).Value = "" Then DG(4, DG.CurrentRow.Index).Value = gStr
                    End If
                End If

            Case Keys.Escape
                bDoNotEdit = False
                TDate.Visible = False
                DG.Focus()

        End Select
    End Sub

    Private Sub DG_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DG.KeyDown
        On Error Resume Next

        ' With no rows, every branch below would index a missing current row, so nothing is done.
        If DG.RowCount = 0 Then Exit Sub

        If e.KeyCode = Keys.F2 Then
            ' bF2Key is set only for the duration of pEditGrid, so that call can tell F2 apart
            ' from a typed character.
            bF2Key = True : pEditGrid(Chr(e.KeyCode), DG.CurrentCell.ColumnIndex, DG.CurrentCell.RowIndex) : bF2Key = False

        ElseIf e.KeyCode = Keys.F3 And DG.CurrentCell.RowIndex > 0 Then
            ' F3 copies the value from the cell above in the same column. Row 0 is excluded
            ' because it has no row above it.
            DG.Item(DG.CurrentCell.ColumnIndex, DG.CurrentRow.Index).Value = DG.Item(DG.CurrentCell.ColumnIndex, DG.CurrentRow.Index - 1).Value


        ElseIf e.KeyCode = Keys.F4 And DG.CurrentCell.ColumnIndex = 2 Then
            ' F4 on the code column opens the picker keyed by code; on column 3 it opens the
            ' picker keyed by name. The row index tells the picker which row to fill.
            Activation_FrmAL1(DG(2, DG.CurrentRow.Index).Value, "", DG.CurrentRow.Index)

        ElseIf e.KeyCode = Keys.F4 And DG.CurrentCell.ColumnIndex = 3 Then
            Activation_FrmAL1("", DG(3, DG.CurrentRow.Index).Value, DG.CurrentRow.Index)

        ElseIf e.KeyCode = Keys.F4 And DG.CurrentCell.ColumnIndex = 4 Then
            ' Fills ACombo1 from the Note field of ACC_X, shows editor 1 and preloads the cell's
            ' current text.
            Read_Text(ACombo1, "ACC_X", "Note")
            Activation_Item(1)
            ACombo1.Text = DG(4, DG.CurrentRow.Index).Value

        ElseIf e.KeyCode = Keys.F4 And DG.CurrentCell.ColumnIndex = 5 Then
            ' Column 5 uses the same combo editor, filled by Read_SMoney instead.
            Read_SMoney(ACombo1)
            Activation_Item(1)
            ACombo1.Text = DG(5, DG.CurrentRow.Index).Value

        ElseIf e.KeyCode = Keys.F4 And DG.CurrentCell.ColumnIndex = 8 Then
            ' Editor 3 is the date picker. An empty date cell starts from SDate's value.
            Activation_Item(3)
            If DG(8, DG.CurrentRow.Index).Value = "" Then
                TDate.Value = SDate.Value
            Else
                TDate.Value = CDate(DG(8, DG.CurrentRow.Index).Value)
            End If

        ElseIf e.KeyCode = Keys.F5 Then
            ' F5 copies the whole row into the CardG_ fields. Columns 0, 1 and 6 go through Val,
            ' so a blank or non-numeric cell is stored as 0.
            CardG_Maden = Val(DG(0, DG.CurrentRow.Index).Value)
            CardG_Daen = Val(DG(1, DG.CurrentRow.Index).Value)
            CardG_Code = DG(2, DG.CurrentRow.Index).Value
            CardG_Name = DG(3, DG.CurrentRow.Index).Value
            CardG_Note = DG(4, DG.CurrentRow.Index).Value
            CardG_Money = DG(5, DG.CurrentRow.Index).Value
            CardG_SolM = Val(DG(6, DG.CurrentRow.Index).Value)
            CardG_RMoney = DG(7, DG.CurrentRow.Index).Value
            If DG(8, DG.CurrentRow.Index).Value = "" Then
                ' The date is formatted with the R_Date pattern and then parsed back, so
                ' CardG_Date1 keeps only what that pattern shows.
                CardG_Date1 = CDate(Format(SDate.Value, R_Date))
            Else
                CardG_Date1 = CDate(Format(DG(8, DG.CurrentRow.Index).Value, R_Date))
            End If

        ElseIf e.KeyCode = Keys.F6 Then
            CardG_Maden = Val(DG(0, DG.CurrentRow.Index).Value)
            CardG_Daen = Val(DG(1, DG.CurrentRow.Index).Value)
            CardG_Code = DG(2, DG.CurrentRow.Index).Value
            CardG_Name = DG(3, DG.CurrentRow.Index).Value
            CardG_Note = DG(4, DG.CurrentRow.Index).Value
            CardG_Money = DG(5, DG.CurrentRow.Index).Value
            CardG_SolM = Val(DG(6, DG.CurrentRow.Index).Value)
            CardG_RMoney = DG(7, DG.CurrentRow.Index).Value
            If DG(8, DG.CurrentRow.Index).Value = "" Then
                CardG_Date1 = CDate(Format(SDate.Value, R_Date))
            Else
                CardG_Date1 = CDate(Format(DG(8, DG.CurrentRow.Index).Value, R_Date))
            End If

            ' F6 works as a cut: the same copy as F5, then all nine columns of the row are
            ' blanked.
            DG(0, DG.CurrentRow.Index).Value = ""
            DG(1, DG.CurrentRow.Index).Value = ""
            DG(2, DG.CurrentRow.Index).Value = ""
            DG(3, DG.CurrentRow.Index).Value = ""
            DG(4, DG.CurrentRow.Index).Value = ""
            DG(5, DG.CurrentRow.Index).Value = ""
            DG(6, DG.CurrentRow.Index).Value = ""
            DG(7, DG.CurrentRow.Index).Value = ""
            DG(8, DG.CurrentRow.Index).Value = ""
            ' Totals are recomputed because the row's amounts have changed.
            Call SumNumbers(False)

        ElseIf e.KeyCode = Keys.F7 Then
            ' F7 pastes the CardG_ fields into the current row. Columns 0, 1 and 6 come back as
            ' numbers, so a copied blank shows as 0.
            DG(0, DG.CurrentRow.Index).Value = CardG_Maden
            DG(1, DG.CurrentRow.Index).Value = CardG_Daen
            DG(2, DG.CurrentRow.Index).Value = CardG_Code
            DG(3, DG.CurrentRow.Index).Value = CardG_Name
            DG(4, DG.CurrentRow.Index).Value = CardG_Note
            DG(5, DG.CurrentRow.Index).Value = CardG_Money
            DG(6, DG.CurrentRow.Index).Value = CardG_SolM
            DG(7, DG.CurrentRow.Index).Value = CardG_RMoney
            DG(8, DG.CurrentRow.Index).Value = CardG_Date1
            Call SumNumbers(False)

        ElseIf e.KeyCode = Keys.F8 Then
            ' F8 deletes the current row outright, with no confirmation, and the totals are then
            ' recomputed.
            DG.Rows.RemoveAt(DG.CurrentRow.Index)
            Call SumNumbers(False)

        ElseIf e.KeyCode = Keys.Enter Then
            ' This also stops the KeyPress event, so DG_KeyPress does not pass Enter to pEditGrid.
            e.SuppressKeyPress = True ' True return -novi red u datagridview
            ' Uses the same next-visible-column scan and row wrap as the editors, starting from
            ' the grid's own current cell.
            If DG.CurrentCell.ColumnIndex < DG.ColumnCount - 1 Then
                i = DG.CurrentCell.ColumnIndex
                Do While i < DG.ColumnCount - 1
                    i = i + 1
                    If DG.Columns(i).Visible = True Then
                        DG.CurrentCell = DG.Rows(DG.CurrentRow.Index).Cells(i)
                        Exit Do
                    End If
                Loop
                If i = DG.ColumnCount - 1 Then
                    gStr = DG(4, DG.CurrentRow.Index).Value
                    DG.CurrentCell = DG.Rows(DG.CurrentRow.Index + 1).Cells(0)
                    If DG(4, DG.CurrentRow.Index).Value = "" Then DG(4, DG.CurrentRow.Index).Value = gStr
                End If


            Else
                If DG.CurrentRow.Index + 1 <> DG.RowCount Then
                    gStr = DG(4, DG.CurrentRow.Index).Value
                    DG.CurrentCell = DG.Rows(DG.CurrentRow.Index + 1).Cells(0)

                    If DG(4, DG.CurrentRow.Index).Value = "" Then DG(4, DG.CurrentRow.Index).Value = gStr
                End If
            End If
            ' Lets the grid process the pending current-cell change and repaint before the handler
            ' returns.
            Application.DoEvents()
        End If

    End Sub

    Private Sub DG_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG.CellDoubleClick
        If DG.CurrentCell Is Nothing Then Exit Sub

        ' A double-click opens the same picker or editor as F4 does for columns 2, 3, 4, 5 and 8.
        If DG.CurrentCell.ColumnIndex = 2 Then
            Activation_FrmAL1(DG(2, DG.CurrentRow.Index).Value, "", DG.CurrentRow.Index)

        ElseIf DG.CurrentCell.ColumnIndex = 3 Then
            Activation_FrmAL1("", DG(3, DG.CurrentRow.Index).Value, DG.CurrentRow.Index)

        ElseIf DG.CurrentCell.ColumnIndex = 4 Then
            Read_Text(ACombo1, "ACC_X", "Note")
            Activation_Item(1)
            ACombo1.Text = DG(4, DG.CurrentRow.Index).Value

        ElseIf DG.CurrentCell.ColumnIndex = 5 Then
            Read_SMoney(ACombo1)
            Activation_Item(1)
            ACombo1.Text = DG(5, DG.CurrentRow.Index).Value

        ElseIf DG.CurrentCell.ColumnIndex = 8 Then
            Activation_Item(3)
            If DG(8, DG.CurrentRow.Index).Value = "" Then
                TDate.Value = SDate.Value
            Else
                TDate.Value = CDate(DG(8, DG.CurrentRow.Index).Value)
            End If

        End If

    End Sub

    Private Sub DG_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG.CellClick
        ' Clicking another cell while an editor is open commits the pending value to the cell
        ' where editing began.
        If bDoNotEdit Then PSetCellValue(LastCol, LastRow)
    End Sub

    Private Sub DG_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DG.KeyPress
        If DG.CurrentCell Is Nothing Then Exit Sub
        ' Any typed character on a cell is passed to pEditGrid, together with the current cell's
        ' position.
        pEditGrid(e.KeyChar, DG.CurrentCell.ColumnIndex, DG.CurrentCell.RowIndex)
    End Sub

    Private Sub DG_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DG.CellFormatting
        ' The row colours are reapplied on every formatting event, so the grid always alternates
        ' light blue and white.
        DG.DefaultCellStyle.BackColor = Color.LightBlue
        DG.AlternatingRowsDefaultCellStyle.BackColor = Color.White
    End Sub

    Private Sub DG_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DG.MouseDown
        Dim hti As System.Windows.Forms.DataGridView.HitTestInfo = DG.HitTest(e.X, e.Y)
        ' A right-click on a cell first makes it the current cell, so the reads below use the
        ' clicked row. A hit outside the cells gives a negative index and is ignored.
        If e.Button = Windows.Forms.MouseButtons.Right And hti.RowIndex >= 0 And hti.ColumnIndex >= 0 Then DG.CurrentCell = DG(hti.ColumnIndex, hti.RowIndex)
        ' An empty grid takes the empty branch and ends the handler. A row with no code in column
        ' 2 exits before the menu opens.
        If DG.RowCount = 0 Then
        ElseIf DG(2, DG.CurrentRow.Index).Value = "" Then
            Exit Sub

        ElseIf e.Button = Windows.Forms.MouseButtons.Right Then
            ' The menu is shown before the lookup, so T_NumRec and tCode are filled only after it
            ' appears.
            PopMnu.Show(MousePosition.X, MousePosition.Y)

            ' DatabaseType chooses the command. The SQL command binds @Code by name; the OleDb
            ' command for Access binds its ? by position, so the parameter name there is not used.
            If DatabaseType Then
                GSQLCmd.CommandText = "SELECT * FROM [ACC_A] Where [Code] = @Code"
                GSQLCmd.Parameters.Clear()
                GSQLCmd.Parameters.AddWithValue("@Code", CStr(DG(2, DG.CurrentRow.Index).Value))
                GDR = GSQLCmd.ExecuteReader
                ' Read is called before HasRows is checked. If no row matches, T_NumRec keeps
                ' whatever value it held before.
                GDR.Read()
                If GDR.HasRows Then T_NumRec = GDR.Item("Number")
                GDR.Close()
                GSQLCmd.Parameters.Clear()
            Else
                AccessCmd.CommandText = "SELECT * FROM [ACC_A] Where [Code] = ?"
                AccessCmd.Parameters.Clear()
                AccessCmd.Parameters.AddWithValue("@Code", CStr(DG(2, DG.CurrentRow.Index).Value))
                AccessDR = AccessCmd.ExecuteReader
                AccessDR.Read()
                If AccessDR.HasRows Then T_NumRec = AccessDR.Item("Number")
                AccessDR.Close()
                AccessCmd.Parameters.Clear()
            End If
            ' tCode records the code of the right-clicked row.
            tCode = DG(2, DG.CurrentRow.Index).Value

        End If
    End Sub

    Private Sub SNumRec_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SNumRec.KeyPress, ACombo1.KeyPress, RMoney.KeyPress, Note.KeyPress, Text1.KeyPress
        ' Blocks the apostrophe in these text inputs. Other characters pass through unchanged.
        If e.KeyChar = "'" Then
            e.Handled = True
        End If
    End Sub

    Private Sub SCode_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles CodeD.KeyPress
        ' CodeD accepts only backspace (8), the minus sign (45) and the digits 0 to 9 (48 to 57).
        ' Every other key is swallowed.
        If Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 45 Or (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub SolM_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SolM.KeyPress
        ' SolM accepts the same keys as CodeD plus the period (46), so decimal values can be
        ' typed.
        If Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 45 Or Asc(e.KeyChar) = 46 Or _
            (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub EditAC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditAC.Click


        On Error Resume Next
        Dim myFormAN As New FrmAN1

        ' tCodeR, Is_Save(0) and New_Edit(0) are reset before FrmAN1 opens. New_Edit(0) comes from
        ' the user's permission Users_CheckL(2).
        tCodeR = ""
        Is_Save(0) = False
        New_Edit(0) = Users_CheckL(2)
        ' Users_Check(10) decides between a modeless window and a modal dialog. Only the modal
        ' form is disposed here, after it closes.
        If Users_Check(10) Then
            myFormAN.Show(Me)
        Else
            myFormAN.ShowDialog(Me)
            myFormAN.Dispose()
        End If

    End Sub

    Private Sub MoveAC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MoveAC.Click
        Dim myFormAA As New FrmAA2

        ' Uses the same modeless or modal choice as EditAC, but opens FrmAA2 without resetting any
        ' shared state.
        If Users_Check(10) Then
            myFormAA.Show(Me)
        Else
            myFormAA.ShowDialog(Me)
            myFormAA.Dispose()
        End If

    End Sub

End Class
