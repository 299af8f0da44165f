Partial Class FrmBN2
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmBN2))
        Dim DataGridViewCellStyle11 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle12 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle13 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Dim DataGridViewCellStyle14 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.Txt10 = New System.Windows.Forms.TextBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.Txt08 = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.Name2 = New System.Windows.Forms.Label
        Me.Code2 = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Name1 = New System.Windows.Forms.Label
        Me.Code1 = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.City = New System.Windows.Forms.ComboBox
        Me.Customer = New System.Windows.Forms.ComboBox
        Me.NumErs = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.SolM = New System.Windows.Forms.TextBox
        Me.SLocked = New System.Windows.Forms.CheckBox
        Me.SMoney = New System.Windows.Forms.ComboBox
        Me.SDate = New System.Windows.Forms.DateTimePicker
        Me.Label6 = New System.Windows.Forms.Label
        Me.RMoney = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.CmdExit = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.CmdNew = New System.Windows.Forms.Button
        Me.DG = New System.Windows.Forms.DataGridView
        Me.Column1 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column2 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column3 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column4 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column5 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column6 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column7 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column8 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column9 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column10 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column11 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column12 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column13 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Column14 = New System.Windows.Forms.DataGridViewTextBoxColumn
        Me.Text1 = New System.Windows.Forms.TextBox
        Me.ACombo1 = New System.Windows.Forms.ComboBox
        Me.CmdInsert = New System.Windows.Forms.Button
        Me.CmdCopy = New System.Windows.Forms.Button
        Me.CmdCut = New System.Windows.Forms.Button
        Me.CmdPast = New System.Windows.Forms.Button
        Me.CmdDel = New System.Windows.Forms.Button
        Me.CmdFind = New System.Windows.Forms.Button
        Me.CmdXls = New System.Windows.Forms.Button
        Me.SolAll = New System.Windows.Forms.TextBox
        Me.NumTard = New System.Windows.Forms.TextBox
        Me.KgAll = New System.Windows.Forms.TextBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.Note4 = New System.Windows.Forms.TextBox
        Me.Note3 = New System.Windows.Forms.TextBox
        Me.Note2 = New System.Windows.Forms.TextBox
        Me.Note1 = New System.Windows.Forms.TextBox
        Me.CmdPrint = New System.Windows.Forms.Button
        Me.CmdBM1 = New System.Windows.Forms.Button
        Me.CmdImp = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.KgNet = New System.Windows.Forms.TextBox
        Me.CmdSum1 = New System.Windows.Forms.Button
        Me.CmdSum2 = New System.Windows.Forms.Button
        Me.CmdType = New System.Windows.Forms.Button
        Me.CmdIns = New System.Windows.Forms.Button
        Me.CmdXls1 = New System.Windows.Forms.Button
        Me.CmdFields = New System.Windows.Forms.Button
        Me.CmdBM2 = New System.Windows.Forms.Button
        Me.CmdBM3 = New System.Windows.Forms.Button
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Label18 = New System.Windows.Forms.Label
        Me.TAddrE = New System.Windows.Forms.ComboBox
        Me.Label17 = New System.Windows.Forms.Label
        Me.TNameE = New System.Windows.Forms.ComboBox
        Me.Label16 = New System.Windows.Forms.Label
        Me.FAddrE = New System.Windows.Forms.ComboBox
        Me.TAddrA = New System.Windows.Forms.ComboBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.TNameA = New System.Windows.Forms.ComboBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.FAddrA = New System.Windows.Forms.ComboBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label12 = New System.Windows.Forms.Label
        Me.FNameE = New System.Windows.Forms.ComboBox
        Me.FNameA = New System.Windows.Forms.ComboBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.CmdXml = New System.Windows.Forms.Button
        Me.PopMnu = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.EditAC = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator
        Me.MoveAC = New System.Windows.Forms.ToolStripMenuItem
        Me.Text10 = New System.Windows.Forms.ComboBox
        Me.Label19 = New System.Windows.Forms.Label
        Me.GroupBox1.SuspendLayout()
        CType(Me.DG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.PopMnu.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Text10)
        Me.GroupBox1.Controls.Add(Me.Label19)
        Me.GroupBox1.Controls.Add(Me.Txt10)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Txt08)
        Me.GroupBox1.Controls.Add(Me.Label9)
        Me.GroupBox1.Controls.Add(Me.Name2)
        Me.GroupBox1.Controls.Add(Me.Code2)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Name1)
        Me.GroupBox1.Controls.Add(Me.Code1)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.City)
        Me.GroupBox1.Controls.Add(Me.Customer)
        Me.GroupBox1.Controls.Add(Me.NumErs)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.SolM)
        Me.GroupBox1.Controls.Add(Me.SLocked)
        Me.GroupBox1.Controls.Add(Me.SMoney)
        Me.GroupBox1.Controls.Add(Me.SDate)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.RMoney)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(11, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(817, 138)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'Txt10
        '
        Me.Txt10.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Txt10.Location = New System.Drawing.Point(360, 105)
        Me.Txt10.MaxLength = 35
        Me.Txt10.Name = "Txt10"
        Me.Txt10.Size = New System.Drawing.Size(110, 23)
        Me.Txt10.TabIndex = 8
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Navy
        Me.Label8.Location = New System.Drawing.Point(473, 109)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(97, 14)
        Me.Label8.TabIndex = 51
        Me.Label8.Text = "موعد الوصـول : "
        '
        'Txt08
        '
        Me.Txt08.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Txt08.Location = New System.Drawing.Point(360, 76)
        Me.Txt08.MaxLength = 35
        Me.Txt08.Name = "Txt08"
        Me.Txt08.Size = New System.Drawing.Size(110, 23)
        Me.Txt08.TabIndex = 7
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Navy
        Me.Label9.Location = New System.Drawing.Point(473, 80)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(97, 14)
        Me.Label9.TabIndex = 49
        Me.Label9.Text = "موعد الإقـــلاع : "
        '
        'Name2
        '
        Me.Name2.BackColor = System.Drawing.Color.Lavender
        Me.Name2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Name2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Name2.ForeColor = System.Drawing.Color.Purple
        Me.Name2.Location = New System.Drawing.Point(11, 105)
        Me.Name2.Name = "Name2"
        Me.Name2.Size = New System.Drawing.Size(108, 22)
        Me.Name2.TabIndex = 47
        Me.Name2.Text = "إسم الحساب"
        Me.Name2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Code2
        '
        Me.Code2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Code2.Location = New System.Drawing.Point(130, 105)
        Me.Code2.MaxLength = 9
        Me.Code2.Name = "Code2"
        Me.Code2.Size = New System.Drawing.Size(110, 23)
        Me.Code2.TabIndex = 11
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Navy
        Me.Label10.Location = New System.Drawing.Point(243, 109)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(99, 14)
        Me.Label10.TabIndex = 46
        Me.Label10.Text = "حـ / الحــوالات : "
        '
        'Name1
        '
        Me.Name1.BackColor = System.Drawing.Color.Lavender
        Me.Name1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Name1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Name1.ForeColor = System.Drawing.Color.Purple
        Me.Name1.Location = New System.Drawing.Point(11, 76)
        Me.Name1.Name = "Name1"
        Me.Name1.Size = New System.Drawing.Size(108, 22)
        Me.Name1.TabIndex = 45
        Me.Name1.Text = "إسم الحساب"
        Me.Name1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Code1
        '
        Me.Code1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Code1.Location = New System.Drawing.Point(130, 76)
        Me.Code1.MaxLength = 9
        Me.Code1.Name = "Code1"
        Me.Code1.Size = New System.Drawing.Size(110, 23)
        Me.Code1.TabIndex = 10
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Navy
        Me.Label7.Location = New System.Drawing.Point(243, 80)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(100, 14)
        Me.Label7.TabIndex = 44
        Me.Label7.Text = "حـ / الرحــــــلة : "
        '
        'City
        '
        Me.City.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.City.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.City.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.City.FormattingEnabled = True
        Me.City.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.City.Location = New System.Drawing.Point(360, 47)
        Me.City.MaxLength = 50
        Me.City.Name = "City"
        Me.City.Size = New System.Drawing.Size(110, 24)
        Me.City.TabIndex = 6
        '
        'Customer
        '
        Me.Customer.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.Customer.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.Customer.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.Customer.FormattingEnabled = True
        Me.Customer.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Customer.Location = New System.Drawing.Point(360, 18)
        Me.Customer.MaxLength = 255
        Me.Customer.Name = "Customer"
        Me.Customer.Size = New System.Drawing.Size(110, 24)
        Me.Customer.TabIndex = 5
        '
        'NumErs
        '
        Me.NumErs.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.NumErs.Location = New System.Drawing.Point(591, 18)
        Me.NumErs.MaxLength = 50
        Me.NumErs.Name = "NumErs"
        Me.NumErs.Size = New System.Drawing.Size(110, 23)
        Me.NumErs.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Navy
        Me.Label3.Location = New System.Drawing.Point(704, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(109, 14)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "رقم الإرســــالية : "
        '
        'SolM
        '
        Me.SolM.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.SolM.Location = New System.Drawing.Point(591, 105)
        Me.SolM.MaxLength = 12
        Me.SolM.Name = "SolM"
        Me.SolM.Size = New System.Drawing.Size(52, 23)
        Me.SolM.TabIndex = 4
        '
        'SLocked
        '
        Me.SLocked.Appearance = System.Windows.Forms.Appearance.Button
        Me.SLocked.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.SLocked.ForeColor = System.Drawing.Color.Purple
        Me.SLocked.Location = New System.Drawing.Point(13, 19)
        Me.SLocked.Name = "SLocked"
        Me.SLocked.Size = New System.Drawing.Size(163, 26)
        Me.SLocked.TabIndex = 11
        Me.SLocked.TabStop = False
        Me.SLocked.Text = "إرسالية غير مرحلة"
        Me.SLocked.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.SLocked.UseVisualStyleBackColor = True
        '
        'SMoney
        '
        Me.SMoney.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.SMoney.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.SMoney.FormattingEnabled = True
        Me.SMoney.Location = New System.Drawing.Point(591, 76)
        Me.SMoney.Name = "SMoney"
        Me.SMoney.Size = New System.Drawing.Size(110, 24)
        Me.SMoney.TabIndex = 2
        '
        'SDate
        '
        Me.SDate.CalendarFont = New System.Drawing.Font("Tahoma", 9.75!)
        Me.SDate.CalendarForeColor = System.Drawing.Color.Navy
        Me.SDate.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.SDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.SDate.Location = New System.Drawing.Point(591, 47)
        Me.SDate.Name = "SDate"
        Me.SDate.Size = New System.Drawing.Size(110, 23)
        Me.SDate.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Navy
        Me.Label6.Location = New System.Drawing.Point(704, 51)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(106, 14)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "تاريـــخ التحــريـر : "
        '
        'RMoney
        '
        Me.RMoney.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.RMoney.Location = New System.Drawing.Point(649, 105)
        Me.RMoney.MaxLength = 10
        Me.RMoney.Name = "RMoney"
        Me.RMoney.Size = New System.Drawing.Size(52, 23)
        Me.RMoney.TabIndex = 3
        Me.RMoney.TabStop = False
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Navy
        Me.Label5.Location = New System.Drawing.Point(473, 51)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(96, 14)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "البلد المقصــد : "
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Navy
        Me.Label4.Location = New System.Drawing.Point(704, 80)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(109, 14)
        Me.Label4.TabIndex = 3
        Me.Label4.Text = "العملة المعتمدة : "
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Navy
        Me.Label2.Location = New System.Drawing.Point(704, 109)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(109, 14)
        Me.Label2.TabIndex = 1
        Me.Label2.Text = "التعــادل والرمــز : "
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Navy
        Me.Label1.Location = New System.Drawing.Point(473, 22)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(95, 14)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "إسـم الزبـــون : "
        '
        'CmdExit
        '
        Me.CmdExit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdExit.Image = CType(resources.GetObject("CmdExit.Image"), System.Drawing.Image)
        Me.CmdExit.Location = New System.Drawing.Point(11, 602)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(86, 28)
        Me.CmdExit.TabIndex = 29
        Me.CmdExit.Text = "إغلاق"
        Me.CmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CmdExit.UseVisualStyleBackColor = True
        '
        'CmdSave
        '
        Me.CmdSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(558, 602)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(86, 28)
        Me.CmdSave.TabIndex = 22
        Me.CmdSave.Text = "حفظ"
        Me.CmdSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CmdSave.UseVisualStyleBackColor = True
        '
        'CmdNew
        '
        Me.CmdNew.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdNew.Image = CType(resources.GetObject("CmdNew.Image"), System.Drawing.Image)
        Me.CmdNew.Location = New System.Drawing.Point(650, 602)
        Me.CmdNew.Name = "CmdNew"
        Me.CmdNew.Size = New System.Drawing.Size(86, 28)
        Me.CmdNew.TabIndex = 21
        Me.CmdNew.Text = "جديد"
        Me.CmdNew.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CmdNew.UseVisualStyleBackColor = True
        '
        'DG
        '
        Me.DG.AllowUserToAddRows = False
        Me.DG.AllowUserToDeleteRows = False
        Me.DG.AllowUserToOrderColumns = True
        DataGridViewCellStyle11.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DG.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle11
        Me.DG.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        DataGridViewCellStyle12.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
        DataGridViewCellStyle12.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle12.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle12.ForeColor = System.Drawing.Color.Navy
        DataGridViewCellStyle12.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle12.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle12.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DG.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle12
        Me.DG.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DG.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1, Me.Column2, Me.Column3, Me.Column4, Me.Column5, Me.Column6, Me.Column7, Me.Column8, Me.Column9, Me.Column10, Me.Column11, Me.Column12, Me.Column13, Me.Column14})
        DataGridViewCellStyle13.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle13.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle13.Font = New System.Drawing.Font("Tahoma", 9.0!)
        DataGridViewCellStyle13.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle13.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle13.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle13.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DG.DefaultCellStyle = DataGridViewCellStyle13
        Me.DG.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        Me.DG.EnableHeadersVisualStyles = False
        Me.DG.Location = New System.Drawing.Point(11, 288)
        Me.DG.MultiSelect = False
        Me.DG.Name = "DG"
        DataGridViewCellStyle14.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle14.BackColor = System.Drawing.Color.Lavender
        DataGridViewCellStyle14.Font = New System.Drawing.Font("Tahoma", 8.0!)
        DataGridViewCellStyle14.ForeColor = System.Drawing.Color.Navy
        DataGridViewCellStyle14.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle14.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle14.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DG.RowHeadersDefaultCellStyle = DataGridViewCellStyle14
        Me.DG.RowTemplate.DefaultCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DG.RowTemplate.ReadOnly = True
        Me.DG.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
        Me.DG.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.CellSelect
        Me.DG.Size = New System.Drawing.Size(817, 144)
        Me.DG.StandardTab = True
        Me.DG.TabIndex = 2
        '
        'Column1
        '
        Me.Column1.HeaderText = "السعر الإجمالي"
        Me.Column1.Name = "Column1"
        Me.Column1.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column2
        '
        Me.Column2.HeaderText = "نوع البضاعة"
        Me.Column2.Name = "Column2"
        Me.Column2.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column3
        '
        Me.Column3.HeaderText = "المواصفات"
        Me.Column3.Name = "Column3"
        Me.Column3.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column4
        '
        Me.Column4.HeaderText = "القياس"
        Me.Column4.Name = "Column4"
        Me.Column4.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column5
        '
        Me.Column5.HeaderText = "الكمية"
        Me.Column5.Name = "Column5"
        Me.Column5.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column6
        '
        Me.Column6.HeaderText = "الوحدة"
        Me.Column6.Name = "Column6"
        Me.Column6.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column7
        '
        Me.Column7.HeaderText = "الوزن القائم"
        Me.Column7.Name = "Column7"
        Me.Column7.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column8
        '
        Me.Column8.HeaderText = "الوزن الصافي"
        Me.Column8.Name = "Column8"
        Me.Column8.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column9
        '
        Me.Column9.HeaderText = "السعر الإفرادي"
        Me.Column9.Name = "Column9"
        Me.Column9.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column10
        '
        Me.Column10.HeaderText = "عدد الطرود"
        Me.Column10.Name = "Column10"
        Me.Column10.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column11
        '
        Me.Column11.HeaderText = "البند الجمركي"
        Me.Column11.Name = "Column11"
        Me.Column11.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column12
        '
        Me.Column12.HeaderText = "إسم المنتج"
        Me.Column12.Name = "Column12"
        Me.Column12.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        '
        'Column13
        '
        Me.Column13.HeaderText = "Column13"
        Me.Column13.Name = "Column13"
        Me.Column13.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column13.Visible = False
        '
        'Column14
        '
        Me.Column14.HeaderText = "Column14"
        Me.Column14.Name = "Column14"
        Me.Column14.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        Me.Column14.Visible = False
        '
        'Text1
        '
        Me.Text1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Text1.Location = New System.Drawing.Point(20, 377)
        Me.Text1.MaxLength = 50
        Me.Text1.Name = "Text1"
        Me.Text1.Size = New System.Drawing.Size(110, 22)
        Me.Text1.TabIndex = 3
        Me.Text1.Visible = False
        '
        'ACombo1
        '
        Me.ACombo1.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.ACombo1.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.ACombo1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ACombo1.FormattingEnabled = True
        Me.ACombo1.Location = New System.Drawing.Point(20, 349)
        Me.ACombo1.Name = "ACombo1"
        Me.ACombo1.Size = New System.Drawing.Size(110, 22)
        Me.ACombo1.Sorted = True
        Me.ACombo1.TabIndex = 2
        Me.ACombo1.Visible = False
        '
        'CmdInsert
        '
        Me.CmdInsert.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdInsert.Image = CType(resources.GetObject("CmdInsert.Image"), System.Drawing.Image)
        Me.CmdInsert.Location = New System.Drawing.Point(787, 439)
        Me.CmdInsert.Name = "CmdInsert"
        Me.CmdInsert.Size = New System.Drawing.Size(41, 28)
        Me.CmdInsert.TabIndex = 4
        Me.ToolTip1.SetToolTip(Me.CmdInsert, "إدراج سطر جديد")
        Me.CmdInsert.UseVisualStyleBackColor = True
        '
        'CmdCopy
        '
        Me.CmdCopy.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdCopy.Image = CType(resources.GetObject("CmdCopy.Image"), System.Drawing.Image)
        Me.CmdCopy.Location = New System.Drawing.Point(740, 439)
        Me.CmdCopy.Name = "CmdCopy"
        Me.CmdCopy.Size = New System.Drawing.Size(41, 28)
        Me.CmdCopy.TabIndex = 5
        Me.ToolTip1.SetToolTip(Me.CmdCopy, "نسخ سطر - F5")
        Me.CmdCopy.UseVisualStyleBackColor = True
        '
        'CmdCut
        '
        Me.CmdCut.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdCut.Image = CType(resources.GetObject("CmdCut.Image"), System.Drawing.Image)
        Me.CmdCut.Location = New System.Drawing.Point(693, 439)
        Me.CmdCut.Name = "CmdCut"
        Me.CmdCut.Size = New System.Drawing.Size(41, 28)
        Me.CmdCut.TabIndex = 6
        Me.ToolTip1.SetToolTip(Me.CmdCut, "قص سطر - F6")
        Me.CmdCut.UseVisualStyleBackColor = True
        '
        'CmdPast
        '
        Me.CmdPast.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdPast.Image = CType(resources.GetObject("CmdPast.Image"), System.Drawing.Image)
        Me.CmdPast.Location = New System.Drawing.Point(646, 439)
        Me.CmdPast.Name = "CmdPast"
        Me.CmdPast.Size = New System.Drawing.Size(41, 28)
        Me.CmdPast.TabIndex = 7
        Me.ToolTip1.SetToolTip(Me.CmdPast, "لصق سطر - F7")
        Me.CmdPast.UseVisualStyleBackColor = True
        '
        'CmdDel
        '
        Me.CmdDel.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdDel.Image = CType(resources.GetObject("CmdDel.Image"), System.Drawing.Image)
        Me.CmdDel.Location = New System.Drawing.Point(599, 439)
        Me.CmdDel.Name = "CmdDel"
        Me.CmdDel.Size = New System.Drawing.Size(41, 28)
        Me.CmdDel.TabIndex = 8
        Me.ToolTip1.SetToolTip(Me.CmdDel, "حذف سطر - F8")
        Me.CmdDel.UseVisualStyleBackColor = True
        '
        'CmdFind
        '
        Me.CmdFind.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdFind.Image = CType(resources.GetObject("CmdFind.Image"), System.Drawing.Image)
        Me.CmdFind.Location = New System.Drawing.Point(552, 439)
        Me.CmdFind.Name = "CmdFind"
        Me.CmdFind.Size = New System.Drawing.Size(41, 28)
        Me.CmdFind.TabIndex = 9
        Me.ToolTip1.SetToolTip(Me.CmdFind, "بحث - بحث عن التالي - F11")
        Me.CmdFind.UseVisualStyleBackColor = True
        '
        'CmdXls
        '
        Me.CmdXls.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdXls.Image = CType(resources.GetObject("CmdXls.Image"), System.Drawing.Image)
        Me.CmdXls.Location = New System.Drawing.Point(317, 439)
        Me.CmdXls.Name = "CmdXls"
        Me.CmdXls.Size = New System.Drawing.Size(41, 28)
        Me.CmdXls.TabIndex = 14
        Me.ToolTip1.SetToolTip(Me.CmdXls, "استيراد من إكسيل")
        Me.CmdXls.UseVisualStyleBackColor = True
        '
        'SolAll
        '
        Me.SolAll.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.SolAll.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.SolAll.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.SolAll.ForeColor = System.Drawing.Color.Purple
        Me.SolAll.Location = New System.Drawing.Point(12, 442)
        Me.SolAll.MaxLength = 12
        Me.SolAll.Name = "SolAll"
        Me.SolAll.Size = New System.Drawing.Size(118, 23)
        Me.SolAll.TabIndex = 18
        Me.SolAll.TabStop = False
        Me.SolAll.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.SolAll, "القيمة الإجمالية")
        '
        'NumTard
        '
        Me.NumTard.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.NumTard.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.NumTard.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.NumTard.ForeColor = System.Drawing.Color.Purple
        Me.NumTard.Location = New System.Drawing.Point(135, 442)
        Me.NumTard.MaxLength = 12
        Me.NumTard.Name = "NumTard"
        Me.NumTard.Size = New System.Drawing.Size(118, 23)
        Me.NumTard.TabIndex = 17
        Me.NumTard.TabStop = False
        Me.NumTard.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.NumTard, "عدد الطرود")
        '
        'KgAll
        '
        Me.KgAll.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.KgAll.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.KgAll.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.KgAll.ForeColor = System.Drawing.Color.Purple
        Me.KgAll.Location = New System.Drawing.Point(258, 442)
        Me.KgAll.MaxLength = 12
        Me.KgAll.Name = "KgAll"
        Me.KgAll.Size = New System.Drawing.Size(118, 23)
        Me.KgAll.TabIndex = 16
        Me.KgAll.TabStop = False
        Me.KgAll.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.KgAll, "الوزن القائم")
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Note4)
        Me.GroupBox3.Controls.Add(Me.Note3)
        Me.GroupBox3.Controls.Add(Me.Note2)
        Me.GroupBox3.Controls.Add(Me.Note1)
        Me.GroupBox3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.ForeColor = System.Drawing.Color.MediumVioletRed
        Me.GroupBox3.Location = New System.Drawing.Point(11, 466)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(817, 128)
        Me.GroupBox3.TabIndex = 19
        Me.GroupBox3.TabStop = False
        Me.GroupBox3.Text = " ملاحظات "
        '
        'Note4
        '
        Me.Note4.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Note4.Location = New System.Drawing.Point(11, 96)
        Me.Note4.MaxLength = 255
        Me.Note4.Name = "Note4"
        Me.Note4.Size = New System.Drawing.Size(797, 23)
        Me.Note4.TabIndex = 3
        '
        'Note3
        '
        Me.Note3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Note3.Location = New System.Drawing.Point(11, 71)
        Me.Note3.MaxLength = 255
        Me.Note3.Name = "Note3"
        Me.Note3.Size = New System.Drawing.Size(797, 23)
        Me.Note3.TabIndex = 2
        '
        'Note2
        '
        Me.Note2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Note2.Location = New System.Drawing.Point(11, 46)
        Me.Note2.MaxLength = 255
        Me.Note2.Name = "Note2"
        Me.Note2.Size = New System.Drawing.Size(797, 23)
        Me.Note2.TabIndex = 1
        '
        'Note1
        '
        Me.Note1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Note1.Location = New System.Drawing.Point(11, 21)
        Me.Note1.MaxLength = 255
        Me.Note1.Name = "Note1"
        Me.Note1.Size = New System.Drawing.Size(797, 23)
        Me.Note1.TabIndex = 0
        '
        'CmdPrint
        '
        Me.CmdPrint.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdPrint.Image = CType(resources.GetObject("CmdPrint.Image"), System.Drawing.Image)
        Me.CmdPrint.Location = New System.Drawing.Point(742, 602)
        Me.CmdPrint.Name = "CmdPrint"
        Me.CmdPrint.Size = New System.Drawing.Size(86, 28)
        Me.CmdPrint.TabIndex = 20
        Me.CmdPrint.Text = "طباعة"
        Me.CmdPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CmdPrint.UseVisualStyleBackColor = True
        '
        'CmdBM1
        '
        Me.CmdBM1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdBM1.Image = CType(resources.GetObject("CmdBM1.Image"), System.Drawing.Image)
        Me.CmdBM1.Location = New System.Drawing.Point(466, 602)
        Me.CmdBM1.Name = "CmdBM1"
        Me.CmdBM1.Size = New System.Drawing.Size(86, 28)
        Me.CmdBM1.TabIndex = 23
        Me.CmdBM1.Text = "المفردات"
        Me.CmdBM1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CmdBM1.UseVisualStyleBackColor = True
        '
        'CmdImp
        '
        Me.CmdImp.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdImp.Location = New System.Drawing.Point(374, 602)
        Me.CmdImp.Name = "CmdImp"
        Me.CmdImp.Size = New System.Drawing.Size(86, 28)
        Me.CmdImp.TabIndex = 24
        Me.CmdImp.Text = "تجميع المفردات"
        Me.CmdImp.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CmdImp.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.OwnerDraw = True
        Me.ToolTip1.ShowAlways = True
        Me.ToolTip1.StripAmpersands = True
        '
        'KgNet
        '
        Me.KgNet.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.KgNet.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.KgNet.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.KgNet.ForeColor = System.Drawing.Color.Purple
        Me.KgNet.Location = New System.Drawing.Point(382, 442)
        Me.KgNet.MaxLength = 12
        Me.KgNet.Name = "KgNet"
        Me.KgNet.Size = New System.Drawing.Size(118, 23)
        Me.KgNet.TabIndex = 15
        Me.KgNet.TabStop = False
        Me.KgNet.TextAlign = System.Windows.Forms.HorizontalAlignment.Center
        Me.ToolTip1.SetToolTip(Me.KgNet, "الوزن الصافي")
        '
        'CmdSum1
        '
        Me.CmdSum1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdSum1.Image = CType(resources.GetObject("CmdSum1.Image"), System.Drawing.Image)
        Me.CmdSum1.Location = New System.Drawing.Point(505, 439)
        Me.CmdSum1.Name = "CmdSum1"
        Me.CmdSum1.Size = New System.Drawing.Size(41, 28)
        Me.CmdSum1.TabIndex = 10
        Me.ToolTip1.SetToolTip(Me.CmdSum1, "حساب السعر الإجمالي")
        Me.CmdSum1.UseVisualStyleBackColor = True
        '
        'CmdSum2
        '
        Me.CmdSum2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdSum2.Image = CType(resources.GetObject("CmdSum2.Image"), System.Drawing.Image)
        Me.CmdSum2.Location = New System.Drawing.Point(458, 439)
        Me.CmdSum2.Name = "CmdSum2"
        Me.CmdSum2.Size = New System.Drawing.Size(41, 28)
        Me.CmdSum2.TabIndex = 11
        Me.ToolTip1.SetToolTip(Me.CmdSum2, "حساب الوزن الصافي")
        Me.CmdSum2.UseVisualStyleBackColor = True
        '
        'CmdType
        '
        Me.CmdType.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdType.Image = CType(resources.GetObject("CmdType.Image"), System.Drawing.Image)
        Me.CmdType.Location = New System.Drawing.Point(411, 439)
        Me.CmdType.Name = "CmdType"
        Me.CmdType.Size = New System.Drawing.Size(41, 28)
        Me.CmdType.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.CmdType, "تحويل من وحدة لأخرى")
        Me.CmdType.UseVisualStyleBackColor = True
        '
        'CmdIns
        '
        Me.CmdIns.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdIns.Image = CType(resources.GetObject("CmdIns.Image"), System.Drawing.Image)
        Me.CmdIns.Location = New System.Drawing.Point(364, 439)
        Me.CmdIns.Name = "CmdIns"
        Me.CmdIns.Size = New System.Drawing.Size(41, 28)
        Me.CmdIns.TabIndex = 13
        Me.ToolTip1.SetToolTip(Me.CmdIns, "إدراج بيانات النموذج 1")
        Me.CmdIns.UseVisualStyleBackColor = True
        '
        'CmdXls1
        '
        Me.CmdXls1.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdXls1.Image = CType(resources.GetObject("CmdXls1.Image"), System.Drawing.Image)
        Me.CmdXls1.Location = New System.Drawing.Point(270, 439)
        Me.CmdXls1.Name = "CmdXls1"
        Me.CmdXls1.Size = New System.Drawing.Size(41, 28)
        Me.CmdXls1.TabIndex = 15
        Me.ToolTip1.SetToolTip(Me.CmdXls1, "تصدير إلى إكسيل")
        Me.CmdXls1.UseVisualStyleBackColor = True
        '
        'CmdFields
        '
        Me.CmdFields.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdFields.Image = CType(resources.GetObject("CmdFields.Image"), System.Drawing.Image)
        Me.CmdFields.Location = New System.Drawing.Point(223, 439)
        Me.CmdFields.Name = "CmdFields"
        Me.CmdFields.Size = New System.Drawing.Size(41, 28)
        Me.CmdFields.TabIndex = 30
        Me.ToolTip1.SetToolTip(Me.CmdFields, "ضبط الحقول")
        Me.CmdFields.UseVisualStyleBackColor = True
        '
        'CmdBM2
        '
        Me.CmdBM2.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdBM2.Location = New System.Drawing.Point(282, 602)
        Me.CmdBM2.Name = "CmdBM2"
        Me.CmdBM2.Size = New System.Drawing.Size(86, 28)
        Me.CmdBM2.TabIndex = 25
        Me.CmdBM2.Text = "شهادة المنشأ"
        Me.CmdBM2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CmdBM2.UseVisualStyleBackColor = True
        '
        'CmdBM3
        '
        Me.CmdBM3.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdBM3.Location = New System.Drawing.Point(190, 602)
        Me.CmdBM3.Name = "CmdBM3"
        Me.CmdBM3.Size = New System.Drawing.Size(86, 28)
        Me.CmdBM3.TabIndex = 27
        Me.CmdBM3.Text = "فاتورة السائق"
        Me.CmdBM3.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CmdBM3.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Label18)
        Me.GroupBox2.Controls.Add(Me.TAddrE)
        Me.GroupBox2.Controls.Add(Me.Label17)
        Me.GroupBox2.Controls.Add(Me.TNameE)
        Me.GroupBox2.Controls.Add(Me.Label16)
        Me.GroupBox2.Controls.Add(Me.FAddrE)
        Me.GroupBox2.Controls.Add(Me.TAddrA)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.TNameA)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.FAddrA)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.FNameE)
        Me.GroupBox2.Controls.Add(Me.FNameA)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Location = New System.Drawing.Point(11, 142)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(817, 138)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'Label18
        '
        Me.Label18.AutoSize = True
        Me.Label18.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Navy
        Me.Label18.Location = New System.Drawing.Point(9, 109)
        Me.Label18.Name = "Label18"
        Me.Label18.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label18.Size = New System.Drawing.Size(68, 14)
        Me.Label18.TabIndex = 21
        Me.Label18.Text = "Address : "
        '
        'TAddrE
        '
        Me.TAddrE.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.TAddrE.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.TAddrE.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TAddrE.FormattingEnabled = True
        Me.TAddrE.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.TAddrE.Location = New System.Drawing.Point(120, 105)
        Me.TAddrE.MaxLength = 255
        Me.TAddrE.Name = "TAddrE"
        Me.TAddrE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TAddrE.Size = New System.Drawing.Size(297, 24)
        Me.TAddrE.TabIndex = 7
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Navy
        Me.Label17.Location = New System.Drawing.Point(9, 80)
        Me.Label17.Name = "Label17"
        Me.Label17.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label17.Size = New System.Drawing.Size(111, 14)
        Me.Label17.TabIndex = 19
        Me.Label17.Text = "Importer Name : "
        '
        'TNameE
        '
        Me.TNameE.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.TNameE.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.TNameE.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TNameE.FormattingEnabled = True
        Me.TNameE.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.TNameE.Location = New System.Drawing.Point(120, 76)
        Me.TNameE.MaxLength = 255
        Me.TNameE.Name = "TNameE"
        Me.TNameE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TNameE.Size = New System.Drawing.Size(297, 24)
        Me.TNameE.TabIndex = 6
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Navy
        Me.Label16.Location = New System.Drawing.Point(9, 51)
        Me.Label16.Name = "Label16"
        Me.Label16.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label16.Size = New System.Drawing.Size(68, 14)
        Me.Label16.TabIndex = 17
        Me.Label16.Text = "Address : "
        '
        'FAddrE
        '
        Me.FAddrE.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.FAddrE.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.FAddrE.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.FAddrE.FormattingEnabled = True
        Me.FAddrE.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.FAddrE.Location = New System.Drawing.Point(120, 47)
        Me.FAddrE.MaxLength = 255
        Me.FAddrE.Name = "FAddrE"
        Me.FAddrE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FAddrE.Size = New System.Drawing.Size(297, 24)
        Me.FAddrE.TabIndex = 5
        '
        'TAddrA
        '
        Me.TAddrA.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.TAddrA.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.TAddrA.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TAddrA.FormattingEnabled = True
        Me.TAddrA.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.TAddrA.Location = New System.Drawing.Point(422, 105)
        Me.TAddrA.MaxLength = 255
        Me.TAddrA.Name = "TAddrA"
        Me.TAddrA.Size = New System.Drawing.Size(297, 24)
        Me.TAddrA.TabIndex = 3
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Navy
        Me.Label15.Location = New System.Drawing.Point(722, 109)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(88, 14)
        Me.Label15.TabIndex = 14
        Me.Label15.Text = "عنـــــــــــوانه : "
        '
        'TNameA
        '
        Me.TNameA.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.TNameA.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.TNameA.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.TNameA.FormattingEnabled = True
        Me.TNameA.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.TNameA.Location = New System.Drawing.Point(422, 76)
        Me.TNameA.MaxLength = 255
        Me.TNameA.Name = "TNameA"
        Me.TNameA.Size = New System.Drawing.Size(297, 24)
        Me.TNameA.TabIndex = 2
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Navy
        Me.Label14.Location = New System.Drawing.Point(722, 80)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(89, 14)
        Me.Label14.TabIndex = 12
        Me.Label14.Text = "المســـــتورد : "
        '
        'FAddrA
        '
        Me.FAddrA.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.FAddrA.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.FAddrA.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.FAddrA.FormattingEnabled = True
        Me.FAddrA.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.FAddrA.Location = New System.Drawing.Point(422, 47)
        Me.FAddrA.MaxLength = 255
        Me.FAddrA.Name = "FAddrA"
        Me.FAddrA.Size = New System.Drawing.Size(297, 24)
        Me.FAddrA.TabIndex = 1
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Navy
        Me.Label13.Location = New System.Drawing.Point(722, 51)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(88, 14)
        Me.Label13.TabIndex = 10
        Me.Label13.Text = "عنـــــــــــوانه : "
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Navy
        Me.Label12.Location = New System.Drawing.Point(9, 22)
        Me.Label12.Name = "Label12"
        Me.Label12.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label12.Size = New System.Drawing.Size(109, 14)
        Me.Label12.TabIndex = 9
        Me.Label12.Text = "Exporter Name : "
        '
        'FNameE
        '
        Me.FNameE.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.FNameE.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.FNameE.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.FNameE.FormattingEnabled = True
        Me.FNameE.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.FNameE.Location = New System.Drawing.Point(120, 18)
        Me.FNameE.MaxLength = 255
        Me.FNameE.Name = "FNameE"
        Me.FNameE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FNameE.Size = New System.Drawing.Size(297, 24)
        Me.FNameE.TabIndex = 4
        '
        'FNameA
        '
        Me.FNameA.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.FNameA.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.FNameA.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.FNameA.FormattingEnabled = True
        Me.FNameA.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.FNameA.Location = New System.Drawing.Point(422, 18)
        Me.FNameA.MaxLength = 255
        Me.FNameA.Name = "FNameA"
        Me.FNameA.Size = New System.Drawing.Size(297, 24)
        Me.FNameA.TabIndex = 0
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Navy
        Me.Label11.Location = New System.Drawing.Point(722, 22)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(90, 14)
        Me.Label11.TabIndex = 6
        Me.Label11.Text = "إسم المصدر : "
        '
        'CmdXml
        '
        Me.CmdXml.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdXml.Location = New System.Drawing.Point(98, 602)
        Me.CmdXml.Name = "CmdXml"
        Me.CmdXml.Size = New System.Drawing.Size(86, 28)
        Me.CmdXml.TabIndex = 28
        Me.CmdXml.Text = "معلومات مضافة"
        Me.CmdXml.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CmdXml.UseVisualStyleBackColor = True
        '
        'PopMnu
        '
        Me.PopMnu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.EditAC, Me.ToolStripSeparator12, Me.MoveAC})
        Me.PopMnu.Name = "ContextMenuStrip1"
        Me.PopMnu.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.PopMnu.Size = New System.Drawing.Size(156, 54)
        '
        'EditAC
        '
        Me.EditAC.Image = CType(resources.GetObject("EditAC.Image"), System.Drawing.Image)
        Me.EditAC.Name = "EditAC"
        Me.EditAC.Size = New System.Drawing.Size(155, 22)
        Me.EditAC.Text = "فتح بطاقة الحساب"
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        Me.ToolStripSeparator12.Size = New System.Drawing.Size(152, 6)
        '
        'MoveAC
        '
        Me.MoveAC.Image = CType(resources.GetObject("MoveAC.Image"), System.Drawing.Image)
        Me.MoveAC.Name = "MoveAC"
        Me.MoveAC.Size = New System.Drawing.Size(155, 22)
        Me.MoveAC.Text = "حركة حساب محدد"
        '
        'Text10
        '
        Me.Text10.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Text10.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Text10.FormattingEnabled = True
        Me.Text10.Items.AddRange(New Object() {"جوي", "بري", "بحري"})
        Me.Text10.Location = New System.Drawing.Point(130, 47)
        Me.Text10.Name = "Text10"
        Me.Text10.Size = New System.Drawing.Size(110, 24)
        Me.Text10.TabIndex = 9
        '
        'Label19
        '
        Me.Label19.AutoSize = True
        Me.Label19.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Navy
        Me.Label19.Location = New System.Drawing.Point(243, 51)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(99, 14)
        Me.Label19.TabIndex = 53
        Me.Label19.Text = "طريقة الشحن : "
        '
        'FrmBN2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.Lavender
        Me.ClientSize = New System.Drawing.Size(841, 639)
        Me.Controls.Add(Me.CmdFields)
        Me.Controls.Add(Me.CmdXml)
        Me.Controls.Add(Me.CmdXls1)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.CmdBM3)
        Me.Controls.Add(Me.CmdBM2)
        Me.Controls.Add(Me.CmdIns)
        Me.Controls.Add(Me.CmdType)
        Me.Controls.Add(Me.CmdSum2)
        Me.Controls.Add(Me.CmdSum1)
        Me.Controls.Add(Me.CmdBM1)
        Me.Controls.Add(Me.CmdImp)
        Me.Controls.Add(Me.CmdPrint)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.CmdInsert)
        Me.Controls.Add(Me.CmdCopy)
        Me.Controls.Add(Me.CmdCut)
        Me.Controls.Add(Me.CmdPast)
        Me.Controls.Add(Me.CmdDel)
        Me.Controls.Add(Me.CmdFind)
        Me.Controls.Add(Me.CmdXls)
        Me.Controls.Add(Me.CmdNew)
        Me.Controls.Add(Me.Text1)
        Me.Controls.Add(Me.ACombo1)
        Me.Controls.Add(Me.CmdSave)
        Me.Controls.Add(Me.CmdExit)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.DG)
        Me.Controls.Add(Me.KgNet)
        Me.Controls.Add(Me.KgAll)
        Me.Controls.Add(Me.NumTard)
        Me.Controls.Add(Me.SolAll)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimumSize = New System.Drawing.Size(857, 677)
        Me.Name = "FrmBN2"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "إرسالية الشحن ..."
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        CType(Me.DG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.PopMnu.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
