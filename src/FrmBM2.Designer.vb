<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmBM2
    Inherits System.Windows.Forms.Form

    Private components As System.ComponentModel.IContainer

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.Note4 = New System.Windows.Forms.TextBox
        Me.Controls.Add(Me.Note4)
    End Sub
    Friend WithEvents Note4 As System.Windows.Forms.TextBox
End Class
