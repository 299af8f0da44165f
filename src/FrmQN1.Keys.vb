' Handles the keyboard and mouse for the FrmQN1 entry grid DG. A typed key or F2 goes to
' pEditGrid, and F4 or a double click opens the editor that fits the column. Enter, in the grid or
' in the Text1, ACombo1 or TDate editor, commits through PSetCellValue and then moves to the next
' visible column or down a row. Shared form state links the handlers: LastCol and LastRow mark the
' cell being edited, Escape clears bDoNotEdit when it drops an editor, and the CardG_ fields hold
' one row between F5 or F6 and F7. A right click on a row with a code in column 2 reads that
' code's ACC_A Number into T_NumRec and keeps the code in tCode, while the EditAC and MoveAC
' clicks open FrmAN1 and FrmAA2.
Imports System
Imports System.Windows.Forms
Imports System.Data.SqlClient
Imports Microsoft.Office.Interop
Imports System.Runtime
Partial Public Class FrmQN1
    Inherits System.Windows.Forms.Form

    '***************  (TextBox)  *************************************************
    Private Sub Text1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Text1.KeyDown
        ' On Error Resume Next skips any failing step, such as asking for a row past the end, and
        ' continues with the next statement.
        On Error Resume Next
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter first writes the editor's value back to the cell it was opened on
                ' (LastCol, LastRow) and then moves on. The branch is chosen by LastCol, but the
                ' scan starts from the grid's current column.
                PSetCellValue(LastCol, LastRow)
                DG.Focus() 'Necessary so all changes take affect
                ' Scan right from the current column for the next visible one. With nine columns
                ' (0 to 8), starting at 4 with column 5 visible, the cursor lands on 5. If columns
                ' 5 to 8 are all hidden, the loop ends with i = 8 and no cell in this row is
                ' selected.
                If LastCol < DG.ColumnCount - 1 Then
                    i = DG.CurrentCell.ColumnIndex

                    While i < DG.ColumnCount - 1
                        i = i + 1
                        If DG.Columns(i).Visible = True Then
                            DG.CurrentCell = DG.Rows(DG.CurrentRow.Index).Cells(i)
                            Exit While
                        End If
                    End While
                    ' When the scan ended on the last column, visible or not, the cursor goes on
                    ' to column 0 of the next row. Column 4's text is carried into that row when
                    ' the row's own column 4 is empty, so one note fills consecutive lines until
                    ' it is changed.
                    If i = DG.ColumnCount - 1 Then
                        gStr = DG(4, DG.CurrentRow.Index).Value
                        DG.CurrentCell = DG.Rows(DG.CurrentRow.Index + 1).Cells(0)
                        If DG(4, DG.CurrentRow.Index).Value = "" Then
                            DG(4, DG.CurrentRow.Index).Value = gStr
                        End If
                    End If
                Else
                    ' The edited cell was in the last column, so the cursor goes down a row only
                    ' if one exists, with the same carry-down of column 4.
                    If DG.CurrentRow.Index + 1 <> DG.RowCount Then
                        gStr = DG(4, DG.CurrentRow.Index).Value
                        DG.CurrentCell = DG.Rows(DG.CurrentRow.Index + 1).Cells(0)
                        If DG(4, DG.CurrentRow.Index).Value = "" Then
                            DG(4, DG.CurrentRow.Index).Value = gStr
                        End If
                    End If
                End If
            ' Escape hides the editor without calling PSetCellValue, so the typed value is dropped
            ' and the cell keeps what it had.
            Case System.Windows.Forms.Keys.Escape
                bDoNotEdit = False
                Text1.Visible = False
                DG.Focus()
            Case System.Windows.Forms.Keys.Up
                ' Up and Down commit the value, then give focus back to the grid and send it the
                ' same arrow key, so the grid itself moves one row.
                PSetCellValue(LastCol, LastRow)
                DG.Focus()
                System.Windows.Forms.SendKeys.Send("{Up}")
            Case System.Windows.Forms.Keys.Down
                PSetCellValue(LastCol, LastRow)
                DG.Focus()
                System.Windows.Forms.SendKeys.Send("{Down}")
        End Select
    End Sub
    '***************  (ComboBox)  ************************************************
    Private Sub ACombo1_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ACombo1.KeyDown
        ' Enter and Escape work as in Text1_KeyDown. There is no Up or Down case, so those keys
        ' stay with the combo box list.
        On Error Resume Next
        Select Case e.KeyCode
            Case Keys.Enter
                PSetCellValue(LastCol, LastRow)
                DG.Focus() 'Necessary so all changes take affect
                If LastCol < DG.ColumnCount - 1 Then
                    i = DG.CurrentCell.ColumnIndex

                    While i < DG.ColumnCount - 1
                        i = i + 1
                        If DG.Columns(i).Visible = True Then
                            DG.CurrentCell = DG.Rows(DG.CurrentRow.Index).Cells(i)
                            Exit While
                        End If
                    End While
                    If i = DG.ColumnCount - 1 Then
                        gStr = DG(4, DG.CurrentRow.Index).Value
                        DG.CurrentCell = DG.Rows(DG.CurrentRow.Index + 1).Cells(0)
                        If DG(4, DG.CurrentRow.Index).Value = "" Then
                            DG(4, DG.CurrentRow.Index).Value = gStr
                        End If
                    End If
                Else
                    If DG.CurrentRow.Index + 1 <> DG.RowCount Then
                        gStr = DG(4, DG.CurrentRow.Index).Value
                        DG.CurrentCell = DG.Rows(DG.CurrentRow.Index + 1).Cells(0)
                        If DG(4, DG.CurrentRow.Index).Value = "" Then
                            DG(4, DG.CurrentRow.Index).Value = gStr
                        End If
                    End If
                End If
            Case System.Windows.Forms.Keys.Escape
                bDoNotEdit = False
                ACombo1.Visible = False
                DG.Focus()
        End Select
    End Sub
    '***************  (DateTimePicker)  ******************************************
    Private Sub TDate_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TDate.KeyDown
        ' Enter and Escape work as in Text1_KeyDown. Up and Down are left to the date picker.
        On Error Resume Next
        Select Case e.KeyCode
            Case Keys.Enter
                PSetCellValue(LastCol, LastRow)
                DG.Focus() 'Necessary so all changes take affect
                If LastCol < DG.ColumnCount - 1 Then
                    i = DG.CurrentCell.ColumnIndex

                    While i < DG.ColumnCount - 1
                        i = i + 1
                        If DG.Columns(i).Visible = True Then
                            DG.CurrentCell = DG.Rows(DG.CurrentRow.Index).Cells(i)
                            Exit While
                        End If
                    End While
                    If i = DG.ColumnCount - 1 Then
                        gStr = DG(4, DG.CurrentRow.Index).Value
                        DG.CurrentCell = DG.Rows(DG.CurrentRow.Index + 1).Cells(0)
                        If DG(4, DG.CurrentRow.Index).Value = "" Then
                            DG(4, DG.CurrentRow.Index).Value = gStr
                        End If
                    End If
                Else
                    If DG.CurrentRow.Index + 1 <> DG.RowCount Then
                        gStr = DG(4, DG.CurrentRow.Index).Value
                        DG.CurrentCell = DG.Rows(DG.CurrentRow.Index + 1).Cells(0)
                        If DG(4, DG.CurrentRow.Index).Value = "" Then
                            DG(4, DG.CurrentRow.Index).Value = gStr
                        End If
                    End If
                End If
            Case System.Windows.Forms.Keys.Escape
                bDoNotEdit = False
                TDate.Visible = False
                DG.Focus()
        End Select
    End Sub
    '**************************************************************************

    Private Sub DG_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles DG.KeyDown
        On Error Resume Next
        ' Every shortcut reads DG.CurrentRow, so nothing runs on an empty grid.
        If DG.RowCount > 0 Then
            If e.KeyCode = Keys.F2 Then
                ' bF2Key is True only for the length of this call. The F2 key code is passed to
                ' pEditGrid as a character, the same way a typed key is.
                bF2Key = True : pEditGrid(Chr(e.KeyCode), DG.CurrentCell.ColumnIndex, DG.CurrentCell.RowIndex) : bF2Key = False
            ElseIf e.KeyCode = Keys.F3 And DG.CurrentCell.RowIndex > 0 Then
                ' F3 copies the value from the row above into the current cell. The RowIndex > 0
                ' test keeps row 0, which has nothing above it, out.
                DG(DG.CurrentCell.ColumnIndex, DG.CurrentRow.Index).Value = DG(DG.CurrentCell.ColumnIndex, DG.CurrentRow.Index - 1).Value
            ElseIf e.KeyCode = Keys.F4 And DG.CurrentCell.ColumnIndex = 2 Then
                ' F4 opens the editor that fits the column. Columns 2 and 3 pass either the code
                ' or the name, plus the row index, to Activation_FrmAL1. Columns 4 and 5 fill
                ' ACombo1 from the saved notes or from Read_SMoney, and column 8 opens TDate. F4
                ' in any other column does nothing.
                Activation_FrmAL1(DG(2, DG.CurrentRow.Index).Value, "", DG.CurrentRow.Index)
            ElseIf e.KeyCode = Keys.F4 And DG.CurrentCell.ColumnIndex = 3 Then
                Activation_FrmAL1("", DG(3, DG.CurrentRow.Index).Value, DG.CurrentRow.Index)
            ElseIf e.KeyCode = Keys.F4 And DG.CurrentCell.ColumnIndex = 4 Then
                Read_Text(ACombo1, "ACC_X", "Note")
                Activation_Item(1)
                ACombo1.Text = DG(4, DG.CurrentRow.Index).Value
            ElseIf e.KeyCode = Keys.F4 And DG.CurrentCell.ColumnIndex = 5 Then
                Read_SMoney(ACombo1)
                Activation_Item(1)
                ACombo1.Text = DG(5, DG.CurrentRow.Index).Value
            ElseIf e.KeyCode = Keys.F4 And DG.CurrentCell.ColumnIndex = 8 Then
                Activation_Item(3)
                If DG(8, DG.CurrentRow.Index).Value = "" Then
                    ' An empty date cell starts the picker at SDate's value.
                    TDate.Value = SDate.Value
                Else
                    TDate.Value = DG(8, DG.CurrentRow.Index).Value
                End If
            ElseIf e.KeyCode = Keys.F5 Then
                ' F5 copies the whole row into the CardG_ fields. Columns 0, 1 and 6 go through
                ' Val, so an empty cell is kept as 0 and "12,5" as 12. The date is stored in
                ' R_Date format, using SDate when column 8 is empty.
                CardG_Maden = Val(DG(0, DG.CurrentRow.Index).Value)
                CardG_Daen = Val(DG(1, DG.CurrentRow.Index).Value)
                CardG_Code = DG(2, DG.CurrentRow.Index).Value
                CardG_Name = DG(3, DG.CurrentRow.Index).Value
                CardG_Note = DG(4, DG.CurrentRow.Index).Value
                CardG_Money = DG(5, DG.CurrentRow.Index).Value
                CardG_SolM = Val(DG(6, DG.CurrentRow.Index).Value)
                CardG_RMoney = DG(7, DG.CurrentRow.Index).Value
                If DG(8, DG.CurrentRow.Index).Value = "" Then
                    CardG_Date1 = Format(SDate.Value, R_Date)
                Else
                    CardG_Date1 = Format(DG(8, DG.CurrentRow.Index).Value, R_Date)
                End If
            ElseIf e.KeyCode = Keys.F6 Then
                ' F6 is a cut: the same copy as F5, then all nine cells are emptied and
                ' SumNumbers(False) is called.
                CardG_Maden = Val(DG(0, DG.CurrentRow.Index).Value)
                CardG_Daen = Val(DG(1, DG.CurrentRow.Index).Value)
                CardG_Code = DG(2, DG.CurrentRow.Index).Value
                CardG_Name = DG(3, DG.CurrentRow.Index).Value
                CardG_Note = DG(4, DG.CurrentRow.Index).Value
                CardG_Money = DG(5, DG.CurrentRow.Index).Value
                CardG_SolM = Val(DG(6, DG.CurrentRow.Index).Value)
                CardG_RMoney = DG(7, DG.CurrentRow.Index).Value
                If DG(8, DG.CurrentRow.Index).Value = "" Then
                    CardG_Date1 = Format(SDate.Value, R_Date)
                Else
                    CardG_Date1 = Format(DG(8, DG.CurrentRow.Index).Value, R_Date)
                End If
                DG(0, DG.CurrentRow.Index).Value = ""
                DG(1, DG.CurrentRow.Index).Value = ""
                DG(2, DG.CurrentRow.Index).Value = ""
                DG(3, DG.CurrentRow.Index).Value = ""
                DG(4, DG.CurrentRow.Index).Value = ""
                DG(5, DG.CurrentRow.Index).Value = ""
                DG(6, DG.CurrentRow.Index).Value = ""
                DG(7, DG.CurrentRow.Index).Value = ""
                DG(8, DG.CurrentRow.Index).Value = ""
                SumNumbers(False)
            ElseIf e.KeyCode = Keys.F7 Then
                ' F7 writes the last copied or cut row over all nine cells of the current row.
                ' Columns 0, 1 and 6 come back as numbers, with 0 where they were empty.
                DG(0, DG.CurrentRow.Index).Value = CardG_Maden
                DG(1, DG.CurrentRow.Index).Value = CardG_Daen
                DG(2, DG.CurrentRow.Index).Value = CardG_Code
                DG(3, DG.CurrentRow.Index).Value = CardG_Name
                DG(4, DG.CurrentRow.Index).Value = CardG_Note
                DG(5, DG.CurrentRow.Index).Value = CardG_Money
                DG(6, DG.CurrentRow.Index).Value = CardG_SolM
                DG(7, DG.CurrentRow.Index).Value = CardG_RMoney
                DG(8, DG.CurrentRow.Index).Value = CardG_Date1
                SumNumbers(False)
            ElseIf e.KeyCode = Keys.F8 Then
                ' F8 deletes the current row at once, with no confirmation, then calls
                ' SumNumbers(False).
                DG.Rows.RemoveAt(DG.CurrentRow.Index)
                SumNumbers(False)
            ElseIf e.KeyCode = Keys.Enter Then
                ' SuppressKeyPress stops the grid's own Enter move down a row. It also keeps Enter
                ' from reaching DG_KeyPress and pEditGrid.
                e.SuppressKeyPress = True
                ' This is the same next-column or next-row move the editors use, but it is
                ' measured from the grid's current cell instead of LastCol.
                If DG.CurrentCell.ColumnIndex < DG.ColumnCount - 1 Then
                    i = DG.CurrentCell.ColumnIndex
                    While i < DG.ColumnCount - 1
                        i = i + 1
                        If DG.Columns(i).Visible = True Then
                            DG.CurrentCell = DG.Rows(DG.CurrentRow.Index).Cells(i)
                            Exit While
                        End If
                    End While
                    If i = DG.ColumnCount - 1 Then
                        gStr = DG(4, DG.CurrentRow.Index).Value
                        DG.CurrentCell = DG.Rows(DG.CurrentRow.Index + 1).Cells(0)
                        If DG(4, DG.CurrentRow.Index).Value = "" Then
                            DG(4, DG.CurrentRow.Index).Value = gStr
                        End If
                    End If
                Else
                    If DG.CurrentRow.Index + 1 <> DG.RowCount Then
                        gStr = DG(4, DG.CurrentRow.Index).Value
                        DG.CurrentCell = DG.Rows(DG.CurrentRow.Index + 1).Cells(0)
                        If DG(4, DG.CurrentRow.Index).Value = "" Then
                            DG(4, DG.CurrentRow.Index).Value = gStr
                        End If
                    End If
                End If
                ' DoEvents lets queued messages, such as the repaint for the new current cell, run
                ' before the handler returns.
                System.Windows.Forms.Application.DoEvents()
            End If
        End If
    End Sub

    Private Sub DG_CellDoubleClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG.CellDoubleClick
        ' Same column mapping as F4 in DG_KeyDown, done with the mouse. The Nothing check covers a
        ' double click when the grid has no current cell.
        If DG.CurrentCell Is Nothing Then Exit Sub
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
                TDate.Value = DG(8, DG.CurrentRow.Index).Value
            End If
        End If
    End Sub

    Private Sub DG_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles DG.CellClick
        ' While bDoNotEdit is set (Escape clears it when an editor is dropped), a click first
        ' writes the editor's value back to LastCol, LastRow.
        If bDoNotEdit Then PSetCellValue(LastCol, LastRow)
    End Sub

    Private Sub DG_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles DG.KeyPress
        If DG.CurrentCell Is Nothing Then Exit Sub
        ' Any character key typed on the grid goes to pEditGrid with the cell's position. Enter
        ' never arrives here because DG_KeyDown suppresses it.
        pEditGrid(e.KeyChar, DG.CurrentCell.ColumnIndex, DG.CurrentCell.RowIndex)
    End Sub

    Private Sub DG_CellFormatting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellFormattingEventArgs) Handles DG.CellFormatting
        ' This runs for every cell that is formatted and sets the grid-wide styles each time:
        ' light green rows alternating with white ones.
        DG.DefaultCellStyle.BackColor = Color.LightGreen
        DG.AlternatingRowsDefaultCellStyle.BackColor = Color.White
    End Sub

    Private Sub DG_MouseDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles DG.MouseDown
        Dim hti As System.Windows.Forms.DataGridView.HitTestInfo = DG.HitTest(e.X, e.Y)
        ' A right click first makes the clicked cell current, so the lookup and menu act on the
        ' row under the pointer. Clicks on headers give index -1 and leave the current cell alone.
        If e.Button = Windows.Forms.MouseButtons.Right And hti.RowIndex >= 0 And hti.ColumnIndex >= 0 Then DG.CurrentCell = DG(hti.ColumnIndex, hti.RowIndex)
        If DG.RowCount = 0 Then Exit Sub
        ' A row with no code in column 2 gets no menu and no lookup, and a left click also stops
        ' here.
        If DG(2, DG.CurrentRow.Index).Value = "" Then Exit Sub
        If e.Button = System.Windows.Forms.MouseButtons.Right Then
            ' T_NumRec takes the Number of the ACC_A record whose Code matches column 2. If no
            ' record matches, T_NumRec keeps its earlier value.
            PopMnu.Show(MousePosition.X, MousePosition.Y)
            ' DatabaseType selects the shared SQL Server command, which uses a named @Code
            ' parameter. Otherwise the Access command is used, with a ? placeholder. The
            ' parameters are cleared before and after, and each reader is closed, so the shared
            ' command is left empty for its next use.
            If DatabaseType Then
                GSQLCmd.CommandText = "SELECT * FROM [ACC_A] Where [Code] = @Code"
                GSQLCmd.Parameters.Clear()
                GSQLCmd.Parameters.AddWithValue("@Code", CStr(DG(2, DG.CurrentRow.Index).Value))
                GDR = GSQLCmd.ExecuteReader
                GSQLCmd.Parameters.Clear()
                GDR.Read()
                If GDR.HasRows Then T_NumRec = GDR("Number")
                GDR.Close()
            Else
                AccessCmd.CommandText = "SELECT * FROM [ACC_A] Where [Code] = ?"
                AccessCmd.Parameters.Clear()
                AccessCmd.Parameters.AddWithValue("@Code", CStr(DG(2, DG.CurrentRow.Index).Value))
                AccessDR = AccessCmd.ExecuteReader
                AccessCmd.Parameters.Clear()
                AccessDR.Read()
                If AccessDR.HasRows Then T_NumRec = AccessDR("Number")
                AccessDR.Close()
            End If
            ' tCode takes the row's code even when no record matched.
            tCode = DG(2, DG.CurrentRow.Index).Value
        End If
    End Sub

    Private Sub SNumRec_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles RMoney.KeyPress, SNumRec.KeyPress, Text1.KeyPress, ACombo1.KeyPress, Note.KeyPress
        ' A single quote typed in any of these five inputs is dropped, and every other character
        ' passes.
        If e.KeyChar = "'" Then e.Handled = True
    End Sub

    Private Sub SolM_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SolM.KeyPress
        ' Only Backspace (8), minus (45), full stop (46) and the digits 48 to 57 are accepted.
        ' Each keystroke is checked on its own, not the text it produces.
        If Asc(e.KeyChar) = 8 Or (Asc(e.KeyChar) = 45) Or Asc(e.KeyChar) = 46 Or (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub

    Private Sub EditAC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles EditAC.Click
        On Error Resume Next

        Dim XSetup As FrmAN1
        XSetup = New FrmAN1
        ' Before FrmAN1 opens, tCodeR is emptied, Is_Save(0) is reset and New_Edit(0) is taken
        ' from Users_CheckL(2).
        tCodeR = ""
        Is_Save(0) = False
        New_Edit(0) = Users_CheckL(2)
        ' Users_Check(10) selects a modeless window owned by this form, which is disposed when it
        ' closes. Otherwise the form is shown modally. A modal form is not disposed on closing, so
        ' Dispose is called once ShowDialog returns.
        If Users_Check(10) Then
            XSetup.Show(Me)
        Else
            XSetup.ShowDialog(Me)
            XSetup.Dispose()
        End If
    End Sub

    Private Sub MoveAC_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles MoveAC.Click
        Dim XSetup As FrmAA2
        XSetup = New FrmAA2
        ' Same modeless or modal choice as EditAC_Click, but for FrmAA2 and without resetting any
        ' shared state first.
        If Users_Check(10) Then
            XSetup.Show(Me)
        Else
            XSetup.ShowDialog(Me)
            XSetup.Dispose()
        End If
    End Sub

End Class
