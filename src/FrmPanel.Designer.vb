<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmPanel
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
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.DG = New System.Windows.Forms.DataGridView()
        Me.DGNumber = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGDesc = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGType = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGDate = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGAlert = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.DGSAlert = New System.Windows.Forms.DataGridViewTextBoxColumn()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.Desc = New System.Windows.Forms.TextBox()
        Me.PType = New System.Windows.Forms.TextBox()
        Me.SDate = New System.Windows.Forms.DateTimePicker()
        Me.Alert = New System.Windows.Forms.NumericUpDown()
        Me.SAlert = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.CmdNew = New System.Windows.Forms.Button()
        Me.CmdSave = New System.Windows.Forms.Button()
        Me.CmdDel = New System.Windows.Forms.Button()
        Me.CmdExit = New System.Windows.Forms.Button()
        CType(Me.DG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox1.SuspendLayout()
        CType(Me.Alert, System.ComponentModel.ISupportInitialize).BeginInit()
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
        Me.DG.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.DGNumber, Me.DGDesc, Me.DGType, Me.DGDate, Me.DGAlert, Me.DGSAlert})
        Me.DG.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.DG.Location = New System.Drawing.Point(12, 12)
        Me.DG.MultiSelect = False
        Me.DG.Name = "DG"
        Me.DG.ReadOnly = True
        Me.DG.RowHeadersWidth = 25
        Me.DG.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        Me.DG.Size = New System.Drawing.Size(596, 220)
        Me.DG.TabIndex = 0
        '
        'DGNumber
        '
        Me.DGNumber.HeaderText = "Number"
        Me.DGNumber.Name = "DGNumber"
        Me.DGNumber.Visible = False
        '
        'DGDesc
        '
        Me.DGDesc.HeaderText = "البيان"
        Me.DGDesc.Name = "DGDesc"
        Me.DGDesc.Width = 220
        '
        'DGType
        '
        Me.DGType.HeaderText = "النوع"
        Me.DGType.Name = "DGType"
        Me.DGType.Width = 120
        '
        'DGDate
        '
        DataGridViewCellStyle2.Format = "yyyy/MM/dd"
        Me.DGDate.DefaultCellStyle = DataGridViewCellStyle2
        Me.DGDate.HeaderText = "التاريخ"
        Me.DGDate.Name = "DGDate"
        Me.DGDate.Width = 90
        '
        'DGAlert
        '
        Me.DGAlert.HeaderText = "أيام التنبيه"
        Me.DGAlert.Name = "DGAlert"
        Me.DGAlert.Width = 70
        '
        'DGSAlert
        '
        Me.DGSAlert.HeaderText = "التنبيه"
        Me.DGSAlert.Name = "DGSAlert"
        Me.DGSAlert.Width = 60
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Desc)
        Me.GroupBox1.Controls.Add(Me.PType)
        Me.GroupBox1.Controls.Add(Me.SDate)
        Me.GroupBox1.Controls.Add(Me.Alert)
        Me.GroupBox1.Controls.Add(Me.SAlert)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Location = New System.Drawing.Point(12, 236)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(596, 92)
        Me.GroupBox1.TabIndex = 1
        Me.GroupBox1.TabStop = False
        '
        'Desc
        '
        Me.Desc.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Desc.Location = New System.Drawing.Point(250, 22)
        Me.Desc.MaxLength = 100
        Me.Desc.Name = "Desc"
        Me.Desc.Size = New System.Drawing.Size(260, 23)
        Me.Desc.TabIndex = 0
        '
        'PType
        '
        Me.PType.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.PType.Location = New System.Drawing.Point(11, 22)
        Me.PType.MaxLength = 50
        Me.PType.Name = "PType"
        Me.PType.Size = New System.Drawing.Size(160, 23)
        Me.PType.TabIndex = 1
        '
        'SDate
        '
        Me.SDate.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SDate.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.SDate.Location = New System.Drawing.Point(380, 56)
        Me.SDate.Name = "SDate"
        Me.SDate.Size = New System.Drawing.Size(130, 23)
        Me.SDate.TabIndex = 2
        '
        'Alert
        '
        Me.Alert.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Alert.Location = New System.Drawing.Point(111, 56)
        Me.Alert.Maximum = New Decimal(New Integer() {366, 0, 0, 0})
        Me.Alert.Name = "Alert"
        Me.Alert.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Alert.Size = New System.Drawing.Size(60, 23)
        Me.Alert.TabIndex = 3
        '
        'SAlert
        '
        Me.SAlert.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SAlert.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.SAlert.Items.AddRange(New Object() {"قبل", "بعد", ""})
        Me.SAlert.Location = New System.Drawing.Point(11, 56)
        Me.SAlert.Name = "SAlert"
        Me.SAlert.Size = New System.Drawing.Size(90, 24)
        Me.SAlert.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Navy
        Me.Label1.Location = New System.Drawing.Point(516, 26)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(70, 14)
        Me.Label1.TabIndex = 5
        Me.Label1.Text = "البيان : "
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Navy
        Me.Label2.Location = New System.Drawing.Point(177, 26)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(60, 14)
        Me.Label2.TabIndex = 6
        Me.Label2.Text = "النوع : "
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Navy
        Me.Label3.Location = New System.Drawing.Point(516, 60)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(70, 14)
        Me.Label3.TabIndex = 7
        Me.Label3.Text = "التاريخ : "
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Navy
        Me.Label4.Location = New System.Drawing.Point(177, 60)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(120, 14)
        Me.Label4.TabIndex = 8
        Me.Label4.Text = "التنبيه بعدد أيام : "
        '
        'CmdNew
        '
        Me.CmdNew.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdNew.Location = New System.Drawing.Point(504, 336)
        Me.CmdNew.Name = "CmdNew"
        Me.CmdNew.Size = New System.Drawing.Size(104, 28)
        Me.CmdNew.TabIndex = 2
        Me.CmdNew.Text = "جديد"
        Me.CmdNew.UseVisualStyleBackColor = True
        '
        'CmdSave
        '
        Me.CmdSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdSave.Location = New System.Drawing.Point(394, 336)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(104, 28)
        Me.CmdSave.TabIndex = 3
        Me.CmdSave.Text = "حفظ"
        Me.CmdSave.UseVisualStyleBackColor = True
        '
        'CmdDel
        '
        Me.CmdDel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdDel.Location = New System.Drawing.Point(284, 336)
        Me.CmdDel.Name = "CmdDel"
        Me.CmdDel.Size = New System.Drawing.Size(104, 28)
        Me.CmdDel.TabIndex = 4
        Me.CmdDel.Text = "حذف"
        Me.CmdDel.UseVisualStyleBackColor = True
        '
        'CmdExit
        '
        Me.CmdExit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdExit.Location = New System.Drawing.Point(12, 336)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(104, 28)
        Me.CmdExit.TabIndex = 5
        Me.CmdExit.Text = "إغلاق"
        Me.CmdExit.UseVisualStyleBackColor = True
        '
        'FrmPanel
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Lavender
        Me.CancelButton = Me.CmdExit
        Me.ClientSize = New System.Drawing.Size(620, 374)
        Me.Controls.Add(Me.DG)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.CmdNew)
        Me.Controls.Add(Me.CmdSave)
        Me.Controls.Add(Me.CmdDel)
        Me.Controls.Add(Me.CmdExit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmPanel"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "التنبيهات ..."
        CType(Me.DG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.Alert, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents DG As System.Windows.Forms.DataGridView
    Friend WithEvents DGNumber As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGDesc As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGType As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGDate As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGAlert As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents DGSAlert As System.Windows.Forms.DataGridViewTextBoxColumn
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents Desc As System.Windows.Forms.TextBox
    Friend WithEvents PType As System.Windows.Forms.TextBox
    Friend WithEvents SDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents Alert As System.Windows.Forms.NumericUpDown
    Friend WithEvents SAlert As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents CmdNew As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdDel As System.Windows.Forms.Button
    Friend WithEvents CmdExit As System.Windows.Forms.Button

End Class
