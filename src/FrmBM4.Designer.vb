<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmBM4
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

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmBM4))
        Me.CmdExit = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.S1 = New System.Windows.Forms.Label
        Me.S2 = New System.Windows.Forms.Label
        Me.S3 = New System.Windows.Forms.Label
        Me.S4 = New System.Windows.Forms.Label
        Me.S5 = New System.Windows.Forms.Label
        Me.Stage1 = New System.Windows.Forms.ComboBox
        Me.Stage2 = New System.Windows.Forms.ComboBox
        Me.Stage3 = New System.Windows.Forms.ComboBox
        Me.Stage4 = New System.Windows.Forms.ComboBox
        Me.Stage5 = New System.Windows.Forms.ComboBox
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'CmdExit
        '
        Me.CmdExit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdExit.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.CmdExit.Image = CType(resources.GetObject("CmdExit.Image"), System.Drawing.Image)
        Me.CmdExit.Location = New System.Drawing.Point(12, 282)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(100, 28)
        Me.CmdExit.TabIndex = 2
        Me.CmdExit.Text = "إغلاق"
        Me.CmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CmdExit.UseVisualStyleBackColor = True
        '
        'CmdSave
        '
        Me.CmdSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(291, 282)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(100, 28)
        Me.CmdSave.TabIndex = 1
        Me.CmdSave.Text = "حفظ"
        Me.CmdSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CmdSave.UseVisualStyleBackColor = True
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.S5)
        Me.GroupBox4.Controls.Add(Me.S4)
        Me.GroupBox4.Controls.Add(Me.S3)
        Me.GroupBox4.Controls.Add(Me.S2)
        Me.GroupBox4.Controls.Add(Me.S1)
        Me.GroupBox4.Controls.Add(Me.Stage1)
        Me.GroupBox4.Controls.Add(Me.Stage2)
        Me.GroupBox4.Controls.Add(Me.Stage3)
        Me.GroupBox4.Controls.Add(Me.Stage4)
        Me.GroupBox4.Controls.Add(Me.Stage5)
        Me.GroupBox4.Location = New System.Drawing.Point(12, 4)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(379, 270)
        Me.GroupBox4.TabIndex = 0
        Me.GroupBox4.TabStop = False
        '
        'S1
        '
        Me.S1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.S1.ForeColor = System.Drawing.Color.Purple
        Me.S1.Location = New System.Drawing.Point(11, 16)
        Me.S1.Name = "S1"
        Me.S1.Size = New System.Drawing.Size(360, 16)
        Me.S1.TabIndex = 28
        Me.S1.Text = "المرحلة الأولى - "
        '
        'S2
        '
        Me.S2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.S2.ForeColor = System.Drawing.Color.Purple
        Me.S2.Location = New System.Drawing.Point(11, 66)
        Me.S2.Name = "S2"
        Me.S2.Size = New System.Drawing.Size(360, 16)
        Me.S2.TabIndex = 33
        Me.S2.Text = "المرحلة الثانية - "
        '
        'S3
        '
        Me.S3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.S3.ForeColor = System.Drawing.Color.Purple
        Me.S3.Location = New System.Drawing.Point(11, 116)
        Me.S3.Name = "S3"
        Me.S3.Size = New System.Drawing.Size(360, 16)
        Me.S3.TabIndex = 34
        Me.S3.Text = "المرحلة الثالثة - "
        '
        'S4
        '
        Me.S4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.S4.ForeColor = System.Drawing.Color.Purple
        Me.S4.Location = New System.Drawing.Point(11, 166)
        Me.S4.Name = "S4"
        Me.S4.Size = New System.Drawing.Size(360, 16)
        Me.S4.TabIndex = 35
        Me.S4.Text = "المرحلة الرابعة - "
        '
        'S5
        '
        Me.S5.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.S5.ForeColor = System.Drawing.Color.Purple
        Me.S5.Location = New System.Drawing.Point(11, 216)
        Me.S5.Name = "S5"
        Me.S5.Size = New System.Drawing.Size(360, 16)
        Me.S5.TabIndex = 36
        Me.S5.Text = "المرحلة الخامسة - "
        '
        'Stage1
        '
        Me.Stage1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.Stage1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.Stage1.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.Stage1.FormattingEnabled = True
        Me.Stage1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Stage1.Location = New System.Drawing.Point(11, 36)
        Me.Stage1.MaxLength = 50
        Me.Stage1.Name = "Stage1"
        Me.Stage1.Size = New System.Drawing.Size(357, 24)
        Me.Stage1.TabIndex = 0
        '
        'Stage2
        '
        Me.Stage2.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.Stage2.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.Stage2.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.Stage2.FormattingEnabled = True
        Me.Stage2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Stage2.Location = New System.Drawing.Point(11, 86)
        Me.Stage2.MaxLength = 50
        Me.Stage2.Name = "Stage2"
        Me.Stage2.Size = New System.Drawing.Size(357, 24)
        Me.Stage2.TabIndex = 1
        '
        'Stage3
        '
        Me.Stage3.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.Stage3.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.Stage3.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.Stage3.FormattingEnabled = True
        Me.Stage3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Stage3.Location = New System.Drawing.Point(11, 136)
        Me.Stage3.MaxLength = 50
        Me.Stage3.Name = "Stage3"
        Me.Stage3.Size = New System.Drawing.Size(357, 24)
        Me.Stage3.TabIndex = 2
        '
        'Stage4
        '
        Me.Stage4.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.Stage4.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.Stage4.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.Stage4.FormattingEnabled = True
        Me.Stage4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Stage4.Location = New System.Drawing.Point(11, 186)
        Me.Stage4.MaxLength = 50
        Me.Stage4.Name = "Stage4"
        Me.Stage4.Size = New System.Drawing.Size(357, 24)
        Me.Stage4.TabIndex = 3
        '
        'Stage5
        '
        Me.Stage5.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.Stage5.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.Stage5.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.Stage5.FormattingEnabled = True
        Me.Stage5.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Stage5.Location = New System.Drawing.Point(11, 236)
        Me.Stage5.MaxLength = 50
        Me.Stage5.Name = "Stage5"
        Me.Stage5.Size = New System.Drawing.Size(357, 24)
        Me.Stage5.TabIndex = 4
        '
        'FrmBM4
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.Lavender
        Me.CancelButton = Me.CmdExit
        Me.ClientSize = New System.Drawing.Size(407, 318)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.CmdSave)
        Me.Controls.Add(Me.CmdExit)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "FrmBM4"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "معلومات مضافة ..."
        Me.GroupBox4.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents S1 As System.Windows.Forms.Label
    Friend WithEvents S5 As System.Windows.Forms.Label
    Friend WithEvents S4 As System.Windows.Forms.Label
    Friend WithEvents S3 As System.Windows.Forms.Label
    Friend WithEvents S2 As System.Windows.Forms.Label
    Friend WithEvents Stage1 As System.Windows.Forms.ComboBox
    Friend WithEvents Stage5 As System.Windows.Forms.ComboBox
    Friend WithEvents Stage4 As System.Windows.Forms.ComboBox
    Friend WithEvents Stage3 As System.Windows.Forms.ComboBox
    Friend WithEvents Stage2 As System.Windows.Forms.ComboBox
End Class
