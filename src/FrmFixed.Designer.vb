<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmFixed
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
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.DG = New System.Windows.Forms.DataGridView()
        Me.DGId = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGCaption1 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGCaption2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGWidth = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGDefCaption2 = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGDefWidth = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.CmdUp = New System.Windows.Forms.Button()
        Me.CmdDown = New System.Windows.Forms.Button()
        Me.CmdDef = New System.Windows.Forms.Button()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        CType(Me.DG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DG
        '
        Me.DG.AllowUserToAddRows = False
        Me.DG.AllowUserToDeleteRows = False
        Me.DG.AllowUserToResizeRows = False
        Me.DG.BackgroundColor = System.Drawing.Color.White
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle1.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.Color.Navy
        Me.DG.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.DG.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DG.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DGId, Me.DGCaption1, Me.DGCaption2, Me.DGWidth, Me.DGDefCaption2, Me.DGDefWidth})
        Me.DG.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.DG.Location = New System.Drawing.Point(12, 12)
        Me.DG.MultiSelect = False
        Me.DG.Name = "DG"
        Me.DG.RowHeadersWidth = 25
        Me.DG.Size = New System.Drawing.Size(428, 330)
        Me.DG.TabIndex = 0
        '
        'DGId
        '
        Me.DGId.HeaderText = "Id"
        Me.DGId.Name = "DGId"
        Me.DGId.Visible = False
        '
        'DGCaption1
        '
        Me.DGCaption1.HeaderText = "الحقل"
        Me.DGCaption1.Name = "DGCaption1"
        Me.DGCaption1.ReadOnly = True
        Me.DGCaption1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGCaption1.Width = 150
        '
        'DGCaption2
        '
        Me.DGCaption2.HeaderText = "عنوان العمود"
        Me.DGCaption2.MaxInputLength = 255
        Me.DGCaption2.Name = "DGCaption2"
        Me.DGCaption2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGCaption2.Width = 170
        '
        'DGWidth
        '
        Me.DGWidth.HeaderText = "العرض"
        Me.DGWidth.MaxInputLength = 4
        Me.DGWidth.Name = "DGWidth"
        Me.DGWidth.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.DGWidth.Width = 60
        '
        'DGDefCaption2
        '
        Me.DGDefCaption2.HeaderText = "Def_Field_Caption2"
        Me.DGDefCaption2.Name = "DGDefCaption2"
        Me.DGDefCaption2.Visible = False
        '
        'DGDefWidth
        '
        Me.DGDefWidth.HeaderText = "Def_Field_Width"
        Me.DGDefWidth.Name = "DGDefWidth"
        Me.DGDefWidth.Visible = False
        '
        'CmdUp
        '
        Me.CmdUp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdUp.Location = New System.Drawing.Point(336, 350)
        Me.CmdUp.Name = "CmdUp"
        Me.CmdUp.Size = New System.Drawing.Size(104, 28)
        Me.CmdUp.TabIndex = 1
        Me.CmdUp.Text = "إلى الأعلى"
        Me.CmdUp.UseVisualStyleBackColor = True
        '
        'CmdDown
        '
        Me.CmdDown.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdDown.Location = New System.Drawing.Point(226, 350)
        Me.CmdDown.Name = "CmdDown"
        Me.CmdDown.Size = New System.Drawing.Size(104, 28)
        Me.CmdDown.TabIndex = 2
        Me.CmdDown.Text = "إلى الأسفل"
        Me.CmdDown.UseVisualStyleBackColor = True
        '
        'CmdDef
        '
        Me.CmdDef.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdDef.Location = New System.Drawing.Point(12, 350)
        Me.CmdDef.Name = "CmdDef"
        Me.CmdDef.Size = New System.Drawing.Size(104, 28)
        Me.CmdDef.TabIndex = 3
        Me.CmdDef.Text = "الافتراضي"
        Me.CmdDef.UseVisualStyleBackColor = True
        '
        'OK_Button
        '
        Me.OK_Button.Cursor = System.Windows.Forms.Cursors.Hand
        Me.OK_Button.Location = New System.Drawing.Point(336, 386)
        Me.OK_Button.Name = "OK_Button"
        Me.OK_Button.Size = New System.Drawing.Size(104, 28)
        Me.OK_Button.TabIndex = 4
        Me.OK_Button.Text = "حفظ"
        Me.OK_Button.UseVisualStyleBackColor = True
        '
        'Cancel_Button
        '
        Me.Cancel_Button.Cursor = System.Windows.Forms.Cursors.Hand
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Location = New System.Drawing.Point(12, 386)
        Me.Cancel_Button.Name = "Cancel_Button"
        Me.Cancel_Button.Size = New System.Drawing.Size(104, 28)
        Me.Cancel_Button.TabIndex = 5
        Me.Cancel_Button.Text = "إلغاء الأمر"
        Me.Cancel_Button.UseVisualStyleBackColor = True
        '
        'FrmFixed
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Lavender
        Me.CancelButton = Me.Cancel_Button
        Me.ClientSize = New System.Drawing.Size(452, 424)
        Me.Controls.Add(Me.DG)
        Me.Controls.Add(Me.CmdUp)
        Me.Controls.Add(Me.CmdDown)
        Me.Controls.Add(Me.CmdDef)
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.Cancel_Button)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmFixed"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "تنسيق أعمدة القائمة ..."
        CType(Me.DG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DG As System.Windows.Forms.DataGridView
    Friend WithEvents DGId As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGCaption1 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGCaption2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGWidth As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGDefCaption2 As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGDefWidth As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents CmdUp As System.Windows.Forms.Button
    Friend WithEvents CmdDown As System.Windows.Forms.Button
    Friend WithEvents CmdDef As System.Windows.Forms.Button
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button

End Class
