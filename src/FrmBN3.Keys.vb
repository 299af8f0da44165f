' Keyboard handling for the form's entry fields. Enter moves focus through the sender, receiver
' and goods boxes in a fixed order. F4 on a T or O code or name box opens a FrmBL4 lookup when
' Users_CheckL(11) allows it. KeyPress filters keep apostrophes out of the text boxes and limit
' the code and amount boxes to numeric keys. Before each lookup dialog is shown, the current code
' and name are copied into the shared tCode and tName fields, and the dialog result is kept in i.
Partial Public Class FrmBN3
    Inherits System.Windows.Forms.Form

    Private Sub FPhone_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles FPhone.KeyDown
        If e.KeyCode = Keys.Enter Then
            T_Code.Focus()
        End If
    End Sub
    Private Sub T_Code_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles T_Code.KeyDown
        ' Errors are skipped, so if the lookup grid has no current row the copy back is silently
        ' dropped and Dispose still runs.
        On Error Resume Next
        If e.KeyCode = Keys.Enter Then
            TNameA.Focus()
        ElseIf e.KeyCode = Keys.F4 And Users_CheckL(11) = True Then
            Dim FrmBNL As New FrmBL4
            ' tCode and tName are set before ShowDialog, so they hold the box contents while the
            ' dialog is open.
            tCode = T_Code.Text
            tName = TNameA.Text

            i = FrmBNL.ShowDialog(Me)
            ' Both OK and Abort accept the selection; any other result leaves T_Code unchanged.
            If i = Windows.Forms.DialogResult.OK Or i = Windows.Forms.DialogResult.Abort Then
                ' Column 1 of the grid's current row becomes the code.
                T_Code.Text = FrmBNL.DG.Item(1, FrmBNL.DG.CurrentRow.Index).Value
            End If
            ' The grid is read before the dialog is disposed; reversing these steps would lose the
            ' selection.
            FrmBNL.Dispose()
        End If

    End Sub
    Private Sub TNameA_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TNameA.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Enter Then
            TAddrA.Focus()
        ElseIf e.KeyCode = Keys.F4 And Users_CheckL(11) = True Then
            Dim FrmBNL As New FrmBL4
            tCode = T_Code.Text
            tName = TNameA.Text
            i = FrmBNL.ShowDialog(Me)
            If i = Windows.Forms.DialogResult.OK Or i = Windows.Forms.DialogResult.Abort Then
                ' F4 in the name box still writes the chosen value into T_Code, not into TNameA.
                T_Code.Text = FrmBNL.DG.Item(1, FrmBNL.DG.CurrentRow.Index).Value
            End If
            FrmBNL.Dispose()
        End If
    End Sub
    Private Sub TPhone_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles TPhone.KeyDown
        If e.KeyCode = Keys.Enter Then
            O_Code.Focus()
        End If
    End Sub
    Private Sub O_Code_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles O_Code.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Enter Then
            ONameA.Focus()
        ElseIf e.KeyCode = Keys.F4 And Users_CheckL(11) = True Then
            Dim FrmBNL As New FrmBL4
            ' Same lookup flow for the O side, reading O_Code and ONameA and writing back to
            ' O_Code.
            tCode = O_Code.Text
            tName = ONameA.Text

            i = FrmBNL.ShowDialog(Me)
            If i = Windows.Forms.DialogResult.OK Or i = Windows.Forms.DialogResult.Abort Then
                O_Code.Text = FrmBNL.DG.Item(1, FrmBNL.DG.CurrentRow.Index).Value
            End If
            FrmBNL.Dispose()
        End If

    End Sub
    Private Sub ONameA_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles ONameA.KeyDown
        On Error Resume Next
        If e.KeyCode = Keys.Enter Then
            OAddrA.Focus()
        ElseIf e.KeyCode = Keys.F4 And Users_CheckL(11) = True Then
            Dim FrmBNL As New FrmBL4
            tCode = O_Code.Text
            tName = ONameA.Text
            i = FrmBNL.ShowDialog(Me)
            If i = Windows.Forms.DialogResult.OK Or i = Windows.Forms.DialogResult.Abort Then
                ' As with the T name box, the result lands in O_Code.
                O_Code.Text = FrmBNL.DG.Item(1, FrmBNL.DG.CurrentRow.Index).Value
            End If
            FrmBNL.Dispose()
        End If
    End Sub
    Private Sub OPhone_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles OPhone.KeyDown
        If e.KeyCode = Keys.Enter Then
            Goods.Focus()
        End If
    End Sub
    Private Sub SNumRec_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles Goods.KeyPress, Text04.KeyPress, RMoney2.KeyPress, RMoney1.KeyPress, ONameE.KeyPress, OPhone.KeyPress, ONameA.KeyPress, OAddrE.KeyPress, OAddrA.KeyPress, Note.KeyPress, NumErs.KeyPress, FPhone.KeyPress, FNameE.KeyPress, FNameA.KeyPress, FAddrE.KeyPress, FAddrA.KeyPress, City.KeyPress, TPhone.KeyPress, TNameE.KeyPress, TNameA.KeyPress, TAddrE.KeyPress, TAddrA.KeyPress, SNumRec.KeyPress
        ' The single quote is the only character swallowed; every other key reaches the listed
        ' text boxes unchanged.
        If e.KeyChar = "'" Then e.Handled = True
    End Sub
    Private Sub NumTard_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles NumTard.KeyPress, O_Code.KeyPress, T_Code.KeyPress, F_Code.KeyPress
        ' Backspace (8), hyphen (45) and digits 48 to 57 pass. For example, "7" is 55 and is kept,
        ' while "a" is 97 and is discarded.
        If Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 45 Or (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub
    Private Sub SolM_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles SolM2.KeyPress, SolM1.KeyPress, SolKg.KeyPress, Sum01.KeyPress, Sum02.KeyPress, Sum03.KeyPress, Sum04.KeyPress, Sum07.KeyPress, Sum08.KeyPress, Sum09.KeyPress, KgAll.KeyPress
        ' Same as the code filter plus the period (46), so "12.5" can be typed; letters and commas
        ' are discarded.
        If Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 45 Or Asc(e.KeyChar) = 46 Or (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub
End Class
