<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmBM1
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Private Sub Col(ByVal Nm As String, ByVal Header As String, ByVal W As Integer, Optional ByVal RO As Boolean = False)
        Dim C As New System.Windows.Forms.DataGridViewTextBoxColumn
        C.Name = Nm : C.HeaderText = Header : C.Width = W : C.ReadOnly = RO
        C.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        If RO Then C.DefaultCellStyle.BackColor = System.Drawing.Color.Lavender
        Me.DG.Columns.Add(C)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.DG = New System.Windows.Forms.DataGridView
        Me.Total = New System.Windows.Forms.Label
        Me.CmdSave = New System.Windows.Forms.Button
        Me.CmdExit = New System.Windows.Forms.Button
        CType(Me.DG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DG: the parcel lines (Ship_F) of the consignment; columns are named after the fields
        '
        Me.DG.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.DG.Location = New System.Drawing.Point(8, 8)
        Me.DG.Size = New System.Drawing.Size(944, 470)
        Me.DG.Name = "DG"
        Me.DG.TabIndex = 0
        Me.DG.AllowUserToAddRows = False
        Me.DG.AllowUserToDeleteRows = False
        Me.DG.BackgroundColor = System.Drawing.Color.White
        Me.DG.RowHeadersWidth = 24
        Me.DG.EnableHeadersVisualStyles = False
        Me.DG.ColumnHeadersDefaultCellStyle.BackColor = System.Drawing.Color.Lavender
        Me.DG.ColumnHeadersDefaultCellStyle.ForeColor = System.Drawing.Color.Navy
        Me.DG.ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.DG.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DG.ColumnHeadersDefaultCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DG.DefaultCellStyle.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Col("Number", "", 5, True) : Col("NumP", "", 5, True)
        Col("FrmTrd", "من طرد", 50, True) : Col("ToTrd", "إلى طرد", 50, True) : Col("NumTrd", "عدد الطرود", 50, True)
        Col("FNameA", "المرسل", 120, True) : Col("TNameA", "المرسل إليه", 120, True)
        Col("DescA", "نوع البضاعة", 150) : Col("DescE", "Description", 150) : Col("TypeA", "الوحدة", 60) : Col("TypeE", "Unit", 60)
        Col("Num", "العدد", 55) : Col("KgOne", "وزن الطرد", 60, True) : Col("SKgOne", "الوزن الكلي", 65, True)
        Col("Quality", "المواصفات", 90) : Col("SSize", "القياس", 70) : Col("SolOne", "السعر الإفرادي", 65)
        Col("PType", "التسعير", 45, True) : Col("SolAll", "السعر الإجمالي", 75, True) : Col("First", "", 5, True)
        Me.DG.Columns("Number").Visible = False : Me.DG.Columns("NumP").Visible = False : Me.DG.Columns("First").Visible = False
        '
        'Total
        '
        Me.Total.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        Me.Total.AutoSize = True
        Me.Total.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Total.ForeColor = System.Drawing.Color.Navy
        Me.Total.Location = New System.Drawing.Point(560, 490)
        Me.Total.Name = "Total"
        '
        'CmdSave, CmdExit
        '
        Me.CmdSave.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left
        Me.CmdSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdSave.Location = New System.Drawing.Point(112, 484)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(96, 28)
        Me.CmdSave.TabIndex = 1
        Me.CmdSave.Text = "حفظ"
        Me.CmdSave.UseVisualStyleBackColor = True
        Me.CmdExit.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left
        Me.CmdExit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdExit.Location = New System.Drawing.Point(8, 484)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(96, 28)
        Me.CmdExit.TabIndex = 2
        Me.CmdExit.Text = "إغلاق"
        Me.CmdExit.UseVisualStyleBackColor = True
        '
        'FrmBM1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Lavender
        Me.ClientSize = New System.Drawing.Size(960, 520)
        Me.Controls.Add(Me.DG)
        Me.Controls.Add(Me.Total)
        Me.Controls.Add(Me.CmdSave)
        Me.Controls.Add(Me.CmdExit)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "FrmBM1"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "المفردات ..."
        CType(Me.DG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Friend WithEvents DG As System.Windows.Forms.DataGridView
    Friend WithEvents Total As System.Windows.Forms.Label
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdExit As System.Windows.Forms.Button
End Class
