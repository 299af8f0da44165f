Partial Class FrmBN3
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmBN3))
        Me.GroupBox1 = New System.Windows.Forms.GroupBox
        Me.City = New System.Windows.Forms.ComboBox
        Me.NumErs = New System.Windows.Forms.ComboBox
        Me.SNumRec = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.SDate = New System.Windows.Forms.DateTimePicker
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.CmdExit = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.CmdNew = New System.Windows.Forms.Button
        Me.GroupBox3 = New System.Windows.Forms.GroupBox
        Me.KgAll = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Text04 = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.Code3 = New System.Windows.Forms.RadioButton
        Me.Code4 = New System.Windows.Forms.RadioButton
        Me.Code2 = New System.Windows.Forms.RadioButton
        Me.Code1 = New System.Windows.Forms.RadioButton
        Me.Label8 = New System.Windows.Forms.Label
        Me.NumTard = New System.Windows.Forms.TextBox
        Me.Label2 = New System.Windows.Forms.Label
        Me.CmdPrint = New System.Windows.Forms.Button
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.Goods = New System.Windows.Forms.TextBox
        Me.Label26 = New System.Windows.Forms.Label
        Me.Label61 = New System.Windows.Forms.Label
        Me.Label62 = New System.Windows.Forms.Label
        Me.OAddrE = New System.Windows.Forms.TextBox
        Me.O_Code = New System.Windows.Forms.TextBox
        Me.ONameE = New System.Windows.Forms.TextBox
        Me.OPhone = New System.Windows.Forms.TextBox
        Me.OAddrA = New System.Windows.Forms.TextBox
        Me.ONameA = New System.Windows.Forms.TextBox
        Me.Label60 = New System.Windows.Forms.Label
        Me.Label59 = New System.Windows.Forms.Label
        Me.TAddrE = New System.Windows.Forms.TextBox
        Me.Label58 = New System.Windows.Forms.Label
        Me.Label57 = New System.Windows.Forms.Label
        Me.Label56 = New System.Windows.Forms.Label
        Me.FNameE = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.T_Code = New System.Windows.Forms.TextBox
        Me.TNameE = New System.Windows.Forms.TextBox
        Me.F_Code = New System.Windows.Forms.TextBox
        Me.FAddrE = New System.Windows.Forms.TextBox
        Me.TPhone = New System.Windows.Forms.TextBox
        Me.TAddrA = New System.Windows.Forms.TextBox
        Me.TNameA = New System.Windows.Forms.TextBox
        Me.FPhone = New System.Windows.Forms.TextBox
        Me.FAddrA = New System.Windows.Forms.TextBox
        Me.FNameA = New System.Windows.Forms.TextBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Label14 = New System.Windows.Forms.Label
        Me.Label13 = New System.Windows.Forms.Label
        Me.Label11 = New System.Windows.Forms.Label
        Me.Note = New System.Windows.Forms.ComboBox
        Me.Label38 = New System.Windows.Forms.Label
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.Sum09 = New System.Windows.Forms.TextBox
        Me.Sum08 = New System.Windows.Forms.TextBox
        Me.Sum07 = New System.Windows.Forms.TextBox
        Me.SolM2 = New System.Windows.Forms.TextBox
        Me.RMoney2 = New System.Windows.Forms.TextBox
        Me.Label39 = New System.Windows.Forms.Label
        Me.Money2 = New System.Windows.Forms.ComboBox
        Me.Label40 = New System.Windows.Forms.Label
        Me.Sum04 = New System.Windows.Forms.TextBox
        Me.Label35 = New System.Windows.Forms.Label
        Me.Sum02 = New System.Windows.Forms.TextBox
        Me.Label34 = New System.Windows.Forms.Label
        Me.Sum01 = New System.Windows.Forms.TextBox
        Me.SolKg = New System.Windows.Forms.TextBox
        Me.Label22 = New System.Windows.Forms.Label
        Me.RMoney = New System.Windows.Forms.Label
        Me.Label23 = New System.Windows.Forms.Label
        Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.Text03 = New System.Windows.Forms.CheckBox
        Me.Text02 = New System.Windows.Forms.CheckBox
        Me.SolM1 = New System.Windows.Forms.TextBox
        Me.RMoney1 = New System.Windows.Forms.TextBox
        Me.Label21 = New System.Windows.Forms.Label
        Me.Money1 = New System.Windows.Forms.ComboBox
        Me.Label20 = New System.Windows.Forms.Label
        Me.Sum03 = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.CmdMaster = New System.Windows.Forms.Button
        Me.Text10 = New System.Windows.Forms.TextBox
        Me.GroupBox1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox5.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.Text10)
        Me.GroupBox1.Controls.Add(Me.City)
        Me.GroupBox1.Controls.Add(Me.NumErs)
        Me.GroupBox1.Controls.Add(Me.SNumRec)
        Me.GroupBox1.Controls.Add(Me.Label3)
        Me.GroupBox1.Controls.Add(Me.SDate)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Location = New System.Drawing.Point(11, 4)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.Size = New System.Drawing.Size(921, 80)
        Me.GroupBox1.TabIndex = 0
        Me.GroupBox1.TabStop = False
        '
        'City
        '
        Me.City.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.City.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.City.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.City.FormattingEnabled = True
        Me.City.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.City.Location = New System.Drawing.Point(12, 18)
        Me.City.MaxLength = 50
        Me.City.Name = "City"
        Me.City.Size = New System.Drawing.Size(178, 24)
        Me.City.TabIndex = 2
        '
        'NumErs
        '
        Me.NumErs.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.NumErs.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.NumErs.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.NumErs.FormattingEnabled = True
        Me.NumErs.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.NumErs.Location = New System.Drawing.Point(70, 47)
        Me.NumErs.MaxLength = 50
        Me.NumErs.Name = "NumErs"
        Me.NumErs.Size = New System.Drawing.Size(120, 24)
        Me.NumErs.TabIndex = 3
        '
        'SNumRec
        '
        Me.SNumRec.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.SNumRec.Location = New System.Drawing.Point(714, 18)
        Me.SNumRec.MaxLength = 15
        Me.SNumRec.Name = "SNumRec"
        Me.SNumRec.Size = New System.Drawing.Size(110, 23)
        Me.SNumRec.TabIndex = 0
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Navy
        Me.Label3.Location = New System.Drawing.Point(827, 22)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(87, 14)
        Me.Label3.TabIndex = 12
        Me.Label3.Text = "رقم الإشعار : "
        '
        'SDate
        '
        Me.SDate.CalendarFont = New System.Drawing.Font("Tahoma", 9.75!)
        Me.SDate.CalendarForeColor = System.Drawing.Color.Navy
        Me.SDate.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.SDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
        Me.SDate.Location = New System.Drawing.Point(714, 47)
        Me.SDate.Name = "SDate"
        Me.SDate.Size = New System.Drawing.Size(110, 23)
        Me.SDate.TabIndex = 1
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Navy
        Me.Label6.Location = New System.Drawing.Point(827, 51)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(88, 14)
        Me.Label6.TabIndex = 11
        Me.Label6.Text = "تاريخ التحرير : "
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Navy
        Me.Label5.Location = New System.Drawing.Point(193, 22)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(96, 14)
        Me.Label5.TabIndex = 4
        Me.Label5.Text = "البلد المقصــد : "
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Navy
        Me.Label1.Location = New System.Drawing.Point(193, 48)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(97, 14)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "رقم الإرسالية : "
        '
        'CmdExit
        '
        Me.CmdExit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdExit.Image = CType(resources.GetObject("CmdExit.Image"), System.Drawing.Image)
        Me.CmdExit.Location = New System.Drawing.Point(11, 524)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(100, 28)
        Me.CmdExit.TabIndex = 9
        Me.CmdExit.Text = "إغلاق"
        Me.CmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CmdExit.UseVisualStyleBackColor = True
        '
        'CmdSave
        '
        Me.CmdSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(620, 524)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(100, 28)
        Me.CmdSave.TabIndex = 7
        Me.CmdSave.Text = "حفظ"
        Me.CmdSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CmdSave.UseVisualStyleBackColor = True
        '
        'CmdNew
        '
        Me.CmdNew.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdNew.Image = CType(resources.GetObject("CmdNew.Image"), System.Drawing.Image)
        Me.CmdNew.Location = New System.Drawing.Point(726, 524)
        Me.CmdNew.Name = "CmdNew"
        Me.CmdNew.Size = New System.Drawing.Size(100, 28)
        Me.CmdNew.TabIndex = 6
        Me.CmdNew.Text = "جديد"
        Me.CmdNew.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CmdNew.UseVisualStyleBackColor = True
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.KgAll)
        Me.GroupBox3.Controls.Add(Me.Label7)
        Me.GroupBox3.Controls.Add(Me.Text04)
        Me.GroupBox3.Controls.Add(Me.Label4)
        Me.GroupBox3.Controls.Add(Me.Code3)
        Me.GroupBox3.Controls.Add(Me.Code4)
        Me.GroupBox3.Controls.Add(Me.Code2)
        Me.GroupBox3.Controls.Add(Me.Code1)
        Me.GroupBox3.Controls.Add(Me.Label8)
        Me.GroupBox3.Controls.Add(Me.NumTard)
        Me.GroupBox3.Controls.Add(Me.Label2)
        Me.GroupBox3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox3.ForeColor = System.Drawing.Color.MediumVioletRed
        Me.GroupBox3.Location = New System.Drawing.Point(11, 314)
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.Size = New System.Drawing.Size(921, 56)
        Me.GroupBox3.TabIndex = 2
        Me.GroupBox3.TabStop = False
        '
        'KgAll
        '
        Me.KgAll.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.KgAll.Location = New System.Drawing.Point(287, 21)
        Me.KgAll.MaxLength = 12
        Me.KgAll.Name = "KgAll"
        Me.KgAll.Size = New System.Drawing.Size(83, 23)
        Me.KgAll.TabIndex = 2
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Navy
        Me.Label7.Location = New System.Drawing.Point(372, 25)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(85, 14)
        Me.Label7.TabIndex = 32
        Me.Label7.Text = "الوزن القائم : "
        '
        'Text04
        '
        Me.Text04.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
        Me.Text04.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
        Me.Text04.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.Text04.FormattingEnabled = True
        Me.Text04.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Text04.Location = New System.Drawing.Point(470, 21)
        Me.Text04.MaxLength = 80
        Me.Text04.Name = "Text04"
        Me.Text04.Size = New System.Drawing.Size(178, 24)
        Me.Text04.TabIndex = 1
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Navy
        Me.Label4.Location = New System.Drawing.Point(651, 25)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(73, 14)
        Me.Label4.TabIndex = 30
        Me.Label4.Text = "نوع الطرد : "
        '
        'Code3
        '
        Me.Code3.AutoSize = True
        Me.Code3.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Code3.Location = New System.Drawing.Point(5, 32)
        Me.Code3.Name = "Code3"
        Me.Code3.Size = New System.Drawing.Size(95, 20)
        Me.Code3.TabIndex = 6
        Me.Code3.Text = "ذمة إضافية"
        Me.Code3.UseVisualStyleBackColor = True
        '
        'Code4
        '
        Me.Code4.AutoSize = True
        Me.Code4.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Code4.Location = New System.Drawing.Point(106, 32)
        Me.Code4.Name = "Code4"
        Me.Code4.Size = New System.Drawing.Size(70, 20)
        Me.Code4.TabIndex = 5
        Me.Code4.Text = "صندوق"
        Me.Code4.UseVisualStyleBackColor = True
        '
        'Code2
        '
        Me.Code2.AutoSize = True
        Me.Code2.Checked = True
        Me.Code2.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Code2.Location = New System.Drawing.Point(8, 14)
        Me.Code2.Name = "Code2"
        Me.Code2.Size = New System.Drawing.Size(92, 20)
        Me.Code2.TabIndex = 4
        Me.Code2.TabStop = True
        Me.Code2.Text = "مرسل إليه"
        Me.Code2.UseVisualStyleBackColor = True
        '
        'Code1
        '
        Me.Code1.AutoSize = True
        Me.Code1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Code1.Location = New System.Drawing.Point(110, 14)
        Me.Code1.Name = "Code1"
        Me.Code1.Size = New System.Drawing.Size(66, 20)
        Me.Code1.TabIndex = 3
        Me.Code1.Text = "مرسل"
        Me.Code1.UseVisualStyleBackColor = True
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Navy
        Me.Label8.Location = New System.Drawing.Point(182, 25)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(91, 14)
        Me.Label8.TabIndex = 28
        Me.Label8.Text = "ترحيل الأجور : "
        '
        'NumTard
        '
        Me.NumTard.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.NumTard.Location = New System.Drawing.Point(736, 21)
        Me.NumTard.MaxLength = 10
        Me.NumTard.Name = "NumTard"
        Me.NumTard.Size = New System.Drawing.Size(83, 23)
        Me.NumTard.TabIndex = 0
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Navy
        Me.Label2.Location = New System.Drawing.Point(821, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(92, 14)
        Me.Label2.TabIndex = 14
        Me.Label2.Text = "عدد الطـــرود : "
        '
        'CmdPrint
        '
        Me.CmdPrint.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdPrint.Image = CType(resources.GetObject("CmdPrint.Image"), System.Drawing.Image)
        Me.CmdPrint.Location = New System.Drawing.Point(832, 524)
        Me.CmdPrint.Name = "CmdPrint"
        Me.CmdPrint.Size = New System.Drawing.Size(100, 28)
        Me.CmdPrint.TabIndex = 5
        Me.CmdPrint.Text = "طباعة"
        Me.CmdPrint.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CmdPrint.UseVisualStyleBackColor = True
        '
        'ToolTip1
        '
        Me.ToolTip1.IsBalloon = True
        Me.ToolTip1.OwnerDraw = True
        Me.ToolTip1.ShowAlways = True
        Me.ToolTip1.StripAmpersands = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.Goods)
        Me.GroupBox2.Controls.Add(Me.Label26)
        Me.GroupBox2.Controls.Add(Me.Label61)
        Me.GroupBox2.Controls.Add(Me.Label62)
        Me.GroupBox2.Controls.Add(Me.OAddrE)
        Me.GroupBox2.Controls.Add(Me.O_Code)
        Me.GroupBox2.Controls.Add(Me.ONameE)
        Me.GroupBox2.Controls.Add(Me.OPhone)
        Me.GroupBox2.Controls.Add(Me.OAddrA)
        Me.GroupBox2.Controls.Add(Me.ONameA)
        Me.GroupBox2.Controls.Add(Me.Label60)
        Me.GroupBox2.Controls.Add(Me.Label59)
        Me.GroupBox2.Controls.Add(Me.TAddrE)
        Me.GroupBox2.Controls.Add(Me.Label58)
        Me.GroupBox2.Controls.Add(Me.Label57)
        Me.GroupBox2.Controls.Add(Me.Label56)
        Me.GroupBox2.Controls.Add(Me.FNameE)
        Me.GroupBox2.Controls.Add(Me.Label12)
        Me.GroupBox2.Controls.Add(Me.T_Code)
        Me.GroupBox2.Controls.Add(Me.TNameE)
        Me.GroupBox2.Controls.Add(Me.F_Code)
        Me.GroupBox2.Controls.Add(Me.FAddrE)
        Me.GroupBox2.Controls.Add(Me.TPhone)
        Me.GroupBox2.Controls.Add(Me.TAddrA)
        Me.GroupBox2.Controls.Add(Me.TNameA)
        Me.GroupBox2.Controls.Add(Me.FPhone)
        Me.GroupBox2.Controls.Add(Me.FAddrA)
        Me.GroupBox2.Controls.Add(Me.FNameA)
        Me.GroupBox2.Controls.Add(Me.Label15)
        Me.GroupBox2.Controls.Add(Me.Label14)
        Me.GroupBox2.Controls.Add(Me.Label13)
        Me.GroupBox2.Controls.Add(Me.Label11)
        Me.GroupBox2.Location = New System.Drawing.Point(11, 86)
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.Size = New System.Drawing.Size(921, 226)
        Me.GroupBox2.TabIndex = 1
        Me.GroupBox2.TabStop = False
        '
        'Goods
        '
        Me.Goods.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Goods.Location = New System.Drawing.Point(13, 192)
        Me.Goods.Name = "Goods"
        Me.Goods.Size = New System.Drawing.Size(804, 23)
        Me.Goods.TabIndex = 18
        '
        'Label26
        '
        Me.Label26.AutoSize = True
        Me.Label26.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Navy
        Me.Label26.Location = New System.Drawing.Point(820, 196)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(96, 14)
        Me.Label26.TabIndex = 43
        Me.Label26.Text = "نوع البضـــاعة : "
        '
        'Label61
        '
        Me.Label61.AutoSize = True
        Me.Label61.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label61.ForeColor = System.Drawing.Color.Navy
        Me.Label61.Location = New System.Drawing.Point(10, 167)
        Me.Label61.Name = "Label61"
        Me.Label61.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label61.Size = New System.Drawing.Size(68, 14)
        Me.Label61.TabIndex = 41
        Me.Label61.Text = "Address : "
        '
        'Label62
        '
        Me.Label62.AutoSize = True
        Me.Label62.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label62.ForeColor = System.Drawing.Color.Navy
        Me.Label62.Location = New System.Drawing.Point(11, 138)
        Me.Label62.Name = "Label62"
        Me.Label62.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label62.Size = New System.Drawing.Size(91, 14)
        Me.Label62.TabIndex = 40
        Me.Label62.Text = "Other Name : "
        '
        'OAddrE
        '
        Me.OAddrE.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.OAddrE.Location = New System.Drawing.Point(126, 163)
        Me.OAddrE.MaxLength = 120
        Me.OAddrE.Name = "OAddrE"
        Me.OAddrE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.OAddrE.Size = New System.Drawing.Size(229, 23)
        Me.OAddrE.TabIndex = 17
        '
        'O_Code
        '
        Me.O_Code.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.O_Code.Location = New System.Drawing.Point(705, 134)
        Me.O_Code.MaxLength = 9
        Me.O_Code.Name = "O_Code"
        Me.O_Code.Size = New System.Drawing.Size(112, 23)
        Me.O_Code.TabIndex = 12
        '
        'ONameE
        '
        Me.ONameE.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ONameE.Location = New System.Drawing.Point(126, 134)
        Me.ONameE.MaxLength = 80
        Me.ONameE.Name = "ONameE"
        Me.ONameE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ONameE.Size = New System.Drawing.Size(229, 23)
        Me.ONameE.TabIndex = 14
        '
        'OPhone
        '
        Me.OPhone.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.OPhone.Location = New System.Drawing.Point(361, 163)
        Me.OPhone.MaxLength = 120
        Me.OPhone.Name = "OPhone"
        Me.OPhone.Size = New System.Drawing.Size(186, 23)
        Me.OPhone.TabIndex = 16
        '
        'OAddrA
        '
        Me.OAddrA.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.OAddrA.Location = New System.Drawing.Point(553, 163)
        Me.OAddrA.MaxLength = 120
        Me.OAddrA.Name = "OAddrA"
        Me.OAddrA.Size = New System.Drawing.Size(264, 23)
        Me.OAddrA.TabIndex = 15
        '
        'ONameA
        '
        Me.ONameA.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.ONameA.Location = New System.Drawing.Point(361, 134)
        Me.ONameA.MaxLength = 80
        Me.ONameA.Name = "ONameA"
        Me.ONameA.Size = New System.Drawing.Size(338, 23)
        Me.ONameA.TabIndex = 13
        '
        'Label60
        '
        Me.Label60.AutoSize = True
        Me.Label60.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label60.ForeColor = System.Drawing.Color.Navy
        Me.Label60.Location = New System.Drawing.Point(820, 167)
        Me.Label60.Name = "Label60"
        Me.Label60.Size = New System.Drawing.Size(94, 14)
        Me.Label60.TabIndex = 33
        Me.Label60.Text = "عنـــــــــــــوانه : "
        '
        'Label59
        '
        Me.Label59.AutoSize = True
        Me.Label59.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label59.ForeColor = System.Drawing.Color.Navy
        Me.Label59.Location = New System.Drawing.Point(10, 109)
        Me.Label59.Name = "Label59"
        Me.Label59.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label59.Size = New System.Drawing.Size(68, 14)
        Me.Label59.TabIndex = 32
        Me.Label59.Text = "Address : "
        '
        'TAddrE
        '
        Me.TAddrE.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.TAddrE.Location = New System.Drawing.Point(126, 105)
        Me.TAddrE.MaxLength = 120
        Me.TAddrE.Name = "TAddrE"
        Me.TAddrE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TAddrE.Size = New System.Drawing.Size(229, 23)
        Me.TAddrE.TabIndex = 11
        '
        'Label58
        '
        Me.Label58.AutoSize = True
        Me.Label58.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label58.ForeColor = System.Drawing.Color.Navy
        Me.Label58.Location = New System.Drawing.Point(11, 80)
        Me.Label58.Name = "Label58"
        Me.Label58.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label58.Size = New System.Drawing.Size(111, 14)
        Me.Label58.TabIndex = 30
        Me.Label58.Text = "Importer Name : "
        '
        'Label57
        '
        Me.Label57.AutoSize = True
        Me.Label57.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label57.ForeColor = System.Drawing.Color.Navy
        Me.Label57.Location = New System.Drawing.Point(10, 51)
        Me.Label57.Name = "Label57"
        Me.Label57.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label57.Size = New System.Drawing.Size(68, 14)
        Me.Label57.TabIndex = 29
        Me.Label57.Text = "Address : "
        '
        'Label56
        '
        Me.Label56.AutoSize = True
        Me.Label56.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label56.ForeColor = System.Drawing.Color.Navy
        Me.Label56.Location = New System.Drawing.Point(11, 22)
        Me.Label56.Name = "Label56"
        Me.Label56.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.Label56.Size = New System.Drawing.Size(109, 14)
        Me.Label56.TabIndex = 28
        Me.Label56.Text = "Exporter Name : "
        '
        'FNameE
        '
        Me.FNameE.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FNameE.Location = New System.Drawing.Point(126, 18)
        Me.FNameE.MaxLength = 80
        Me.FNameE.Name = "FNameE"
        Me.FNameE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FNameE.Size = New System.Drawing.Size(229, 23)
        Me.FNameE.TabIndex = 2
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Navy
        Me.Label12.Location = New System.Drawing.Point(820, 138)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(93, 14)
        Me.Label12.TabIndex = 26
        Me.Label12.Text = "ذمة إضـــافية : "
        '
        'T_Code
        '
        Me.T_Code.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.T_Code.Location = New System.Drawing.Point(705, 76)
        Me.T_Code.MaxLength = 9
        Me.T_Code.Name = "T_Code"
        Me.T_Code.Size = New System.Drawing.Size(112, 23)
        Me.T_Code.TabIndex = 6
        '
        'TNameE
        '
        Me.TNameE.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.TNameE.Location = New System.Drawing.Point(126, 76)
        Me.TNameE.MaxLength = 80
        Me.TNameE.Name = "TNameE"
        Me.TNameE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.TNameE.Size = New System.Drawing.Size(229, 23)
        Me.TNameE.TabIndex = 8
        '
        'F_Code
        '
        Me.F_Code.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.F_Code.Location = New System.Drawing.Point(705, 18)
        Me.F_Code.MaxLength = 9
        Me.F_Code.Name = "F_Code"
        Me.F_Code.Size = New System.Drawing.Size(112, 23)
        Me.F_Code.TabIndex = 0
        '
        'FAddrE
        '
        Me.FAddrE.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FAddrE.Location = New System.Drawing.Point(126, 47)
        Me.FAddrE.MaxLength = 120
        Me.FAddrE.Name = "FAddrE"
        Me.FAddrE.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.FAddrE.Size = New System.Drawing.Size(229, 23)
        Me.FAddrE.TabIndex = 5
        '
        'TPhone
        '
        Me.TPhone.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.TPhone.Location = New System.Drawing.Point(361, 105)
        Me.TPhone.MaxLength = 120
        Me.TPhone.Name = "TPhone"
        Me.TPhone.Size = New System.Drawing.Size(186, 23)
        Me.TPhone.TabIndex = 10
        '
        'TAddrA
        '
        Me.TAddrA.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.TAddrA.Location = New System.Drawing.Point(553, 105)
        Me.TAddrA.MaxLength = 120
        Me.TAddrA.Name = "TAddrA"
        Me.TAddrA.Size = New System.Drawing.Size(264, 23)
        Me.TAddrA.TabIndex = 9
        '
        'TNameA
        '
        Me.TNameA.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.TNameA.Location = New System.Drawing.Point(361, 76)
        Me.TNameA.MaxLength = 80
        Me.TNameA.Name = "TNameA"
        Me.TNameA.Size = New System.Drawing.Size(338, 23)
        Me.TNameA.TabIndex = 7
        '
        'FPhone
        '
        Me.FPhone.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FPhone.Location = New System.Drawing.Point(361, 47)
        Me.FPhone.MaxLength = 120
        Me.FPhone.Name = "FPhone"
        Me.FPhone.Size = New System.Drawing.Size(186, 23)
        Me.FPhone.TabIndex = 4
        '
        'FAddrA
        '
        Me.FAddrA.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FAddrA.Location = New System.Drawing.Point(553, 47)
        Me.FAddrA.MaxLength = 120
        Me.FAddrA.Name = "FAddrA"
        Me.FAddrA.Size = New System.Drawing.Size(264, 23)
        Me.FAddrA.TabIndex = 3
        '
        'FNameA
        '
        Me.FNameA.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.FNameA.Location = New System.Drawing.Point(361, 18)
        Me.FNameA.MaxLength = 80
        Me.FNameA.Name = "FNameA"
        Me.FNameA.Size = New System.Drawing.Size(338, 23)
        Me.FNameA.TabIndex = 1
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Navy
        Me.Label15.Location = New System.Drawing.Point(820, 109)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(94, 14)
        Me.Label15.TabIndex = 14
        Me.Label15.Text = "عنـــــــــــــوانه : "
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Navy
        Me.Label14.Location = New System.Drawing.Point(820, 80)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(95, 14)
        Me.Label14.TabIndex = 12
        Me.Label14.Text = "المرســل إليه : "
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Navy
        Me.Label13.Location = New System.Drawing.Point(820, 51)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(94, 14)
        Me.Label13.TabIndex = 10
        Me.Label13.Text = "عنـــــــــــــوانه : "
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Navy
        Me.Label11.Location = New System.Drawing.Point(820, 22)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(94, 14)
        Me.Label11.TabIndex = 6
        Me.Label11.Text = "إسم المرسل : "
        '
        'Note
        '
        Me.Note.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Note.FormattingEnabled = True
        Me.Note.Location = New System.Drawing.Point(10, 105)
        Me.Note.MaxLength = 255
        Me.Note.Name = "Note"
        Me.Note.Size = New System.Drawing.Size(541, 24)
        Me.Note.Sorted = True
        Me.Note.TabIndex = 10
        '
        'Label38
        '
        Me.Label38.AutoSize = True
        Me.Label38.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label38.ForeColor = System.Drawing.Color.Navy
        Me.Label38.Location = New System.Drawing.Point(553, 109)
        Me.Label38.Name = "Label38"
        Me.Label38.Size = New System.Drawing.Size(108, 14)
        Me.Label38.TabIndex = 54
        Me.Label38.Text = "ملاحظـــــــــــــات : "
        '
        'GroupBox5
        '
        Me.GroupBox5.Controls.Add(Me.Label38)
        Me.GroupBox5.Controls.Add(Me.Note)
        Me.GroupBox5.Controls.Add(Me.Sum09)
        Me.GroupBox5.Controls.Add(Me.Sum08)
        Me.GroupBox5.Controls.Add(Me.Sum07)
        Me.GroupBox5.Controls.Add(Me.SolM2)
        Me.GroupBox5.Controls.Add(Me.RMoney2)
        Me.GroupBox5.Controls.Add(Me.Label39)
        Me.GroupBox5.Controls.Add(Me.Money2)
        Me.GroupBox5.Controls.Add(Me.Label40)
        Me.GroupBox5.Controls.Add(Me.Sum04)
        Me.GroupBox5.Controls.Add(Me.Label35)
        Me.GroupBox5.Controls.Add(Me.Sum02)
        Me.GroupBox5.Controls.Add(Me.Label34)
        Me.GroupBox5.Controls.Add(Me.Sum01)
        Me.GroupBox5.Controls.Add(Me.SolKg)
        Me.GroupBox5.Controls.Add(Me.Label22)
        Me.GroupBox5.Controls.Add(Me.RMoney)
        Me.GroupBox5.Controls.Add(Me.Label23)
        Me.GroupBox5.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox5.ForeColor = System.Drawing.Color.Purple
        Me.GroupBox5.Location = New System.Drawing.Point(264, 372)
        Me.GroupBox5.Name = "GroupBox5"
        Me.GroupBox5.Size = New System.Drawing.Size(668, 142)
        Me.GroupBox5.TabIndex = 4
        Me.GroupBox5.TabStop = False
        Me.GroupBox5.Text = " أجور الشحن والخدمات "
        '
        'Sum09
        '
        Me.Sum09.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Sum09.Location = New System.Drawing.Point(10, 76)
        Me.Sum09.MaxLength = 12
        Me.Sum09.Name = "Sum09"
        Me.Sum09.Size = New System.Drawing.Size(115, 23)
        Me.Sum09.TabIndex = 9
        '
        'Sum08
        '
        Me.Sum08.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Sum08.Location = New System.Drawing.Point(10, 47)
        Me.Sum08.MaxLength = 12
        Me.Sum08.Name = "Sum08"
        Me.Sum08.Size = New System.Drawing.Size(115, 23)
        Me.Sum08.TabIndex = 7
        '
        'Sum07
        '
        Me.Sum07.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Sum07.Location = New System.Drawing.Point(10, 18)
        Me.Sum07.MaxLength = 12
        Me.Sum07.Name = "Sum07"
        Me.Sum07.Size = New System.Drawing.Size(115, 23)
        Me.Sum07.TabIndex = 5
        '
        'SolM2
        '
        Me.SolM2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.SolM2.Location = New System.Drawing.Point(426, 76)
        Me.SolM2.MaxLength = 12
        Me.SolM2.Name = "SolM2"
        Me.SolM2.Size = New System.Drawing.Size(60, 23)
        Me.SolM2.TabIndex = 3
        '
        'RMoney2
        '
        Me.RMoney2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.RMoney2.Location = New System.Drawing.Point(491, 76)
        Me.RMoney2.MaxLength = 10
        Me.RMoney2.Name = "RMoney2"
        Me.RMoney2.Size = New System.Drawing.Size(60, 23)
        Me.RMoney2.TabIndex = 2
        Me.RMoney2.TabStop = False
        '
        'Label39
        '
        Me.Label39.AutoSize = True
        Me.Label39.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label39.ForeColor = System.Drawing.Color.Navy
        Me.Label39.Location = New System.Drawing.Point(553, 80)
        Me.Label39.Name = "Label39"
        Me.Label39.Size = New System.Drawing.Size(109, 14)
        Me.Label39.TabIndex = 55
        Me.Label39.Text = "التعــادل والرمــز : "
        '
        'Money2
        '
        Me.Money2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Money2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Money2.FormattingEnabled = True
        Me.Money2.Location = New System.Drawing.Point(426, 47)
        Me.Money2.Name = "Money2"
        Me.Money2.Size = New System.Drawing.Size(125, 24)
        Me.Money2.TabIndex = 1
        '
        'Label40
        '
        Me.Label40.AutoSize = True
        Me.Label40.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label40.ForeColor = System.Drawing.Color.Navy
        Me.Label40.Location = New System.Drawing.Point(553, 51)
        Me.Label40.Name = "Label40"
        Me.Label40.Size = New System.Drawing.Size(109, 14)
        Me.Label40.TabIndex = 54
        Me.Label40.Text = "العملة المعتمدة : "
        '
        'Sum04
        '
        Me.Sum04.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Sum04.Location = New System.Drawing.Point(131, 76)
        Me.Sum04.MaxLength = 12
        Me.Sum04.Name = "Sum04"
        Me.Sum04.Size = New System.Drawing.Size(115, 23)
        Me.Sum04.TabIndex = 8
        '
        'Label35
        '
        Me.Label35.AutoSize = True
        Me.Label35.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label35.ForeColor = System.Drawing.Color.Navy
        Me.Label35.Location = New System.Drawing.Point(248, 80)
        Me.Label35.Name = "Label35"
        Me.Label35.Size = New System.Drawing.Size(107, 14)
        Me.Label35.TabIndex = 46
        Me.Label35.Text = "الرصيـــــــــــــــــد : "
        '
        'Sum02
        '
        Me.Sum02.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Sum02.Location = New System.Drawing.Point(131, 47)
        Me.Sum02.MaxLength = 12
        Me.Sum02.Name = "Sum02"
        Me.Sum02.Size = New System.Drawing.Size(115, 23)
        Me.Sum02.TabIndex = 6
        '
        'Label34
        '
        Me.Label34.AutoSize = True
        Me.Label34.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label34.ForeColor = System.Drawing.Color.Navy
        Me.Label34.Location = New System.Drawing.Point(248, 51)
        Me.Label34.Name = "Label34"
        Me.Label34.Size = New System.Drawing.Size(110, 14)
        Me.Label34.TabIndex = 44
        Me.Label34.Text = "الخدمـــــــــــــــات : "
        '
        'Sum01
        '
        Me.Sum01.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Sum01.Location = New System.Drawing.Point(131, 18)
        Me.Sum01.MaxLength = 12
        Me.Sum01.Name = "Sum01"
        Me.Sum01.Size = New System.Drawing.Size(115, 23)
        Me.Sum01.TabIndex = 4
        '
        'SolKg
        '
        Me.SolKg.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.SolKg.Location = New System.Drawing.Point(426, 18)
        Me.SolKg.MaxLength = 12
        Me.SolKg.Name = "SolKg"
        Me.SolKg.Size = New System.Drawing.Size(125, 23)
        Me.SolKg.TabIndex = 0
        '
        'Label22
        '
        Me.Label22.AutoSize = True
        Me.Label22.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Navy
        Me.Label22.Location = New System.Drawing.Point(553, 22)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(108, 14)
        Me.Label22.TabIndex = 20
        Me.Label22.Text = "سعر الكيـــــــــلو : "
        '
        'RMoney
        '
        Me.RMoney.BackColor = System.Drawing.Color.Lavender
        Me.RMoney.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.RMoney.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.RMoney.ForeColor = System.Drawing.Color.Purple
        Me.RMoney.Location = New System.Drawing.Point(372, 18)
        Me.RMoney.Name = "RMoney"
        Me.RMoney.Size = New System.Drawing.Size(45, 22)
        Me.RMoney.TabIndex = 56
        Me.RMoney.Text = "جنيه"
        Me.RMoney.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Navy
        Me.Label23.Location = New System.Drawing.Point(248, 22)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(108, 14)
        Me.Label23.TabIndex = 22
        Me.Label23.Text = "أجور الشــــــحن : "
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.Text03)
        Me.GroupBox4.Controls.Add(Me.Text02)
        Me.GroupBox4.Controls.Add(Me.SolM1)
        Me.GroupBox4.Controls.Add(Me.RMoney1)
        Me.GroupBox4.Controls.Add(Me.Label21)
        Me.GroupBox4.Controls.Add(Me.Money1)
        Me.GroupBox4.Controls.Add(Me.Label20)
        Me.GroupBox4.Controls.Add(Me.Sum03)
        Me.GroupBox4.Controls.Add(Me.Label9)
        Me.GroupBox4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.GroupBox4.ForeColor = System.Drawing.Color.Purple
        Me.GroupBox4.Location = New System.Drawing.Point(11, 372)
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.Size = New System.Drawing.Size(247, 142)
        Me.GroupBox4.TabIndex = 3
        Me.GroupBox4.TabStop = False
        Me.GroupBox4.Text = " الحوالات "
        '
        'Text03
        '
        Me.Text03.AutoSize = True
        Me.Text03.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text03.ForeColor = System.Drawing.Color.Purple
        Me.Text03.Location = New System.Drawing.Point(11, 109)
        Me.Text03.Name = "Text03"
        Me.Text03.Size = New System.Drawing.Size(106, 18)
        Me.Text03.TabIndex = 5
        Me.Text03.Text = "تسديد الحوالة"
        Me.Text03.UseVisualStyleBackColor = True
        '
        'Text02
        '
        Me.Text02.AutoSize = True
        Me.Text02.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Text02.ForeColor = System.Drawing.Color.Purple
        Me.Text02.Location = New System.Drawing.Point(136, 109)
        Me.Text02.Name = "Text02"
        Me.Text02.Size = New System.Drawing.Size(104, 18)
        Me.Text02.TabIndex = 4
        Me.Text02.Text = "تحويل الحوالة"
        Me.Text02.UseVisualStyleBackColor = True
        '
        'SolM1
        '
        Me.SolM1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.SolM1.Location = New System.Drawing.Point(12, 76)
        Me.SolM1.MaxLength = 12
        Me.SolM1.Name = "SolM1"
        Me.SolM1.Size = New System.Drawing.Size(56, 23)
        Me.SolM1.TabIndex = 3
        '
        'RMoney1
        '
        Me.RMoney1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.RMoney1.Location = New System.Drawing.Point(72, 76)
        Me.RMoney1.MaxLength = 10
        Me.RMoney1.Name = "RMoney1"
        Me.RMoney1.Size = New System.Drawing.Size(56, 23)
        Me.RMoney1.TabIndex = 2
        Me.RMoney1.TabStop = False
        '
        'Label21
        '
        Me.Label21.AutoSize = True
        Me.Label21.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Navy
        Me.Label21.Location = New System.Drawing.Point(131, 80)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(112, 14)
        Me.Label21.TabIndex = 25
        Me.Label21.Text = "التعــادل والرمـــز : "
        '
        'Money1
        '
        Me.Money1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Money1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Money1.FormattingEnabled = True
        Me.Money1.Location = New System.Drawing.Point(12, 47)
        Me.Money1.Name = "Money1"
        Me.Money1.Size = New System.Drawing.Size(116, 24)
        Me.Money1.TabIndex = 1
        '
        'Label20
        '
        Me.Label20.AutoSize = True
        Me.Label20.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Navy
        Me.Label20.Location = New System.Drawing.Point(131, 51)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(112, 14)
        Me.Label20.TabIndex = 24
        Me.Label20.Text = "العملة المعتمـدة : "
        '
        'Sum03
        '
        Me.Sum03.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Sum03.Location = New System.Drawing.Point(12, 18)
        Me.Sum03.MaxLength = 12
        Me.Sum03.Name = "Sum03"
        Me.Sum03.Size = New System.Drawing.Size(116, 23)
        Me.Sum03.TabIndex = 0
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Navy
        Me.Label9.Location = New System.Drawing.Point(131, 22)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(112, 14)
        Me.Label9.TabIndex = 18
        Me.Label9.Text = "قيمة الحـــــــوالة : "
        '
        'CmdMaster
        '
        Me.CmdMaster.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdMaster.Image = CType(resources.GetObject("CmdMaster.Image"), System.Drawing.Image)
        Me.CmdMaster.Location = New System.Drawing.Point(514, 524)
        Me.CmdMaster.Name = "CmdMaster"
        Me.CmdMaster.Size = New System.Drawing.Size(100, 28)
        Me.CmdMaster.TabIndex = 8
        Me.CmdMaster.Text = "بيان التعبئة"
        Me.CmdMaster.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CmdMaster.UseVisualStyleBackColor = True
        '
        'Text10
        '
        Me.Text10.BackColor = System.Drawing.Color.White
        Me.Text10.Enabled = False
        Me.Text10.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.Text10.Location = New System.Drawing.Point(12, 47)
        Me.Text10.Name = "Text10"
        Me.Text10.Size = New System.Drawing.Size(52, 23)
        Me.Text10.TabIndex = 4
        Me.Text10.TabStop = False
        '
        'FrmBN3
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.AutoScroll = True
        Me.BackColor = System.Drawing.Color.Lavender
        Me.ClientSize = New System.Drawing.Size(944, 562)
        Me.Controls.Add(Me.GroupBox5)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.CmdMaster)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.CmdExit)
        Me.Controls.Add(Me.CmdPrint)
        Me.Controls.Add(Me.CmdNew)
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.CmdSave)
        Me.DoubleBuffered = True
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimumSize = New System.Drawing.Size(891, 600)
        Me.Name = "FrmBN3"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "إشعار استلام البضائع ..."
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox5.ResumeLayout(False)
        Me.GroupBox5.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
End Class
