' Switches the dialog between two modes chosen by RadioButton1 and RadioButton2: picking items
' from NumErs to export, or choosing an external database file through CmdEdit. Load fills NumErs
' with Read_NumErs, resets Bar1, then applies the same mode settings as the CheckedChanged
' handler. Each mode clears FileName and updates the Label1 prompt. Only the export mode sets
' CmdOk.Enabled.
Partial Public Class FrmImp2
    Inherits System.Windows.Forms.Form

    Private Sub CmdCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CmdCancel.Click
        Me.Close()
    End Sub

    Private Sub FrmImp2_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Call Read_NumErs()
        Bar1.Value = 0
        If RadioButton1.Checked = True Then
            FileName.Text = ""
            CmdEdit.Enabled = False
            NumErs.Enabled = True
            CmdOk.Enabled = True
            Label1.Text = "انتظار تحديد الإرساليات المطلوب تصديرها ..."
        Else
            FileName.Text = ""
            CmdEdit.Enabled = True
            NumErs.Enabled = False
            Label1.Text = "انتظار تحديد ملف قاعدة البيانات الخارجية ..."
        End If
    End Sub

    ''' <summary>
    ''' Wired to both buttons, so one switch raises it twice, but each run reads only RadioButton1
    ''' and ends in the same state.
    ''' </summary>
    Private Sub RadioButton1_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton2.CheckedChanged, RadioButton1.CheckedChanged
        If RadioButton1.Checked = True Then
            FileName.Text = ""
            CmdEdit.Enabled = False
            NumErs.Enabled = True
            CmdOk.Enabled = True
            Label1.Text = "انتظار تحديد الإرساليات المطلوب تصديرها ..."
        Else
            FileName.Text = ""
            CmdEdit.Enabled = True
            NumErs.Enabled = False
            Label1.Text = "انتظار تحديد ملف قاعدة البيانات الخارجية ..."
        End If
    End Sub
End Class
