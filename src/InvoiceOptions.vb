''' <summary>
''' Dialog that shows one of four option groups, chosen by T_NumRec, which must be set before the
''' form loads, and reports the user's choice through DialogResult. Mode 3 fills OldType and NewType
''' through Read_Type and refuses OK while both show the same text. Mode 4 fills Type2 and hides
''' Check1. On OK, blank or zero entries in Text1, Text2 and KgNet are replaced with defaults before
''' closing. A shared key filter limits those three boxes to numeric keystrokes.
''' </summary>
Public Class InvoiceOptions
    Private Sub InvoiceOptions_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        ' A T_NumRec outside 1 to 4 runs no branch, so the caption and group visibility stay as
        ' set in the designer.
        If T_NumRec = 1 Then
            Me.Text = Group1.Text
            Check1.Checked = True
            Group1.Visible = True
            Group2.Visible = False
            Group3.Visible = False
            Group4.Visible = False
        ElseIf T_NumRec = 2 Then
            Me.Text = Group2.Text
            Check1.Checked = True
            Group2.Visible = True
            Group1.Visible = False
            Group3.Visible = False
            Group4.Visible = False
        ElseIf T_NumRec = 3 Then
            Me.Text = Group3.Text
            Check1.Checked = False
            Group3.Visible = True
            Group1.Visible = False
            Group2.Visible = False
            Group4.Visible = False
            Call Read_Type(OldType)
            Call Read_Type(NewType)
        ElseIf T_NumRec = 4 Then
            Me.Text = Group4.Text
            Check1.Visible = False
            Group4.Visible = True
            Group1.Visible = False
            Group2.Visible = False
            Group3.Visible = False
            Call Read_Type(Type2)
        End If
    End Sub
    Private Sub BtnOK_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnOK.Click
        If OldType.Text = NewType.Text And T_NumRec = 3 Then
            MsgBox("الوحدة الجديدة مطابقة للوحدة السابقة", MsgBoxStyle.Exclamation, STitle)
            Exit Sub
        End If

        ' Val returns 0 for blank or non-numeric text, so "" or "abc" becomes 1 here and KgNet
        ' becomes 100.
        If Val(Text1.Text) = 0 Then Text1.Text = 1
        If Val(Text2.Text) = 0 Then Text2.Text = 1
        If Val(KgNet.Text) = 0 Then KgNet.Text = 100
        DialogResult = Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub BtnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles BtnCancel.Click
        DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
    Private Sub Text1_KeyPress(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles KgNet.KeyPress, Text1.KeyPress, Text2.KeyPress
        ' Allows only backspace (8), minus (45), dot (46) and digits (48 to 57); setting Handled
        ' swallows any other key.
        If Asc(e.KeyChar) = 8 Or Asc(e.KeyChar) = 45 Or Asc(e.KeyChar) = 46 Or (Asc(e.KeyChar) >= 48 And Asc(e.KeyChar) <= 57) Then
            e.Handled = False
        Else
            e.Handled = True
        End If
    End Sub
End Class
