<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmCN1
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmCN1))
        Me.CmdExit = New System.Windows.Forms.Button
        Me.CmdSave = New System.Windows.Forms.Button
        Me.lblColumnsToPrint = New System.Windows.Forms.Label
        Me.Users_List = New System.Windows.Forms.ListBox
        Me.TabControl1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.Check6 = New System.Windows.Forms.CheckBox
        Me.Money = New System.Windows.Forms.ComboBox
        Me.Label13 = New System.Windows.Forms.Label
        Me.Check2 = New System.Windows.Forms.CheckBox
        Me.Check4 = New System.Windows.Forms.CheckBox
        Me.Digits = New System.Windows.Forms.ComboBox
        Me.Label15 = New System.Windows.Forms.Label
        Me.Check24 = New System.Windows.Forms.CheckBox
        Me.Check10 = New System.Windows.Forms.CheckBox
        Me.Check3 = New System.Windows.Forms.CheckBox
        Me.Check1 = New System.Windows.Forms.CheckBox
        Me.Check0 = New System.Windows.Forms.CheckBox
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.Check11 = New System.Windows.Forms.CheckBox
        Me.Check20 = New System.Windows.Forms.CheckBox
        Me.Check19 = New System.Windows.Forms.CheckBox
        Me.Check9 = New System.Windows.Forms.CheckBox
        Me.Check8 = New System.Windows.Forms.CheckBox
        Me.Check5 = New System.Windows.Forms.CheckBox
        Me.Check7 = New System.Windows.Forms.CheckBox
        Me.City = New System.Windows.Forms.ComboBox
        Me.Label8 = New System.Windows.Forms.Label
        Me.SolM2 = New System.Windows.Forms.TextBox
        Me.Label7 = New System.Windows.Forms.Label
        Me.Money2 = New System.Windows.Forms.ComboBox
        Me.Label4 = New System.Windows.Forms.Label
        Me.SolM1 = New System.Windows.Forms.TextBox
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Money1 = New System.Windows.Forms.ComboBox
        Me.Money3 = New System.Windows.Forms.ComboBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.SolM3 = New System.Windows.Forms.TextBox
        Me.Label9 = New System.Windows.Forms.Label
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.Name4 = New System.Windows.Forms.Label
        Me.Code4 = New System.Windows.Forms.TextBox
        Me.Label14 = New System.Windows.Forms.Label
        Me.Check12 = New System.Windows.Forms.CheckBox
        Me.Check31 = New System.Windows.Forms.CheckBox
        Me.Check13 = New System.Windows.Forms.CheckBox
        Me.Name3 = New System.Windows.Forms.Label
        Me.Name2 = New System.Windows.Forms.Label
        Me.Name1 = New System.Windows.Forms.Label
        Me.Code3 = New System.Windows.Forms.TextBox
        Me.Label11 = New System.Windows.Forms.Label
        Me.Code2 = New System.Windows.Forms.TextBox
        Me.Label10 = New System.Windows.Forms.Label
        Me.Code1 = New System.Windows.Forms.TextBox
        Me.Label12 = New System.Windows.Forms.Label
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.SDataBase = New System.Windows.Forms.TextBox
        Me.Label3 = New System.Windows.Forms.Label
        Me.CmdEdit = New System.Windows.Forms.Button
        Me.Title3 = New System.Windows.Forms.TextBox
        Me.Title2 = New System.Windows.Forms.TextBox
        Me.Title1 = New System.Windows.Forms.TextBox
        Me.Label5 = New System.Windows.Forms.Label
        Me.Check29 = New System.Windows.Forms.CheckBox
        Me.Check28 = New System.Windows.Forms.CheckBox
        Me.TabControl1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.SuspendLayout()
        '
        'CmdExit
        '
        Me.CmdExit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdExit.Image = CType(resources.GetObject("CmdExit.Image"), System.Drawing.Image)
        Me.CmdExit.Location = New System.Drawing.Point(12, 486)
        Me.CmdExit.Name = "CmdExit"
        Me.CmdExit.Size = New System.Drawing.Size(104, 28)
        Me.CmdExit.TabIndex = 3
        Me.CmdExit.Text = "إغلاق"
        Me.CmdExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CmdExit.UseVisualStyleBackColor = True
        '
        'CmdSave
        '
        Me.CmdSave.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdSave.Image = CType(resources.GetObject("CmdSave.Image"), System.Drawing.Image)
        Me.CmdSave.Location = New System.Drawing.Point(709, 486)
        Me.CmdSave.Name = "CmdSave"
        Me.CmdSave.Size = New System.Drawing.Size(104, 28)
        Me.CmdSave.TabIndex = 2
        Me.CmdSave.Text = "حفظ"
        Me.CmdSave.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CmdSave.UseVisualStyleBackColor = True
        '
        'lblColumnsToPrint
        '
        Me.lblColumnsToPrint.AutoSize = True
        Me.lblColumnsToPrint.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblColumnsToPrint.ForeColor = System.Drawing.Color.Purple
        Me.lblColumnsToPrint.Location = New System.Drawing.Point(18, 9)
        Me.lblColumnsToPrint.Name = "lblColumnsToPrint"
        Me.lblColumnsToPrint.Size = New System.Drawing.Size(134, 16)
        Me.lblColumnsToPrint.TabIndex = 16
        Me.lblColumnsToPrint.Text = "قائمة المستثمرين ..."
        '
        'Users_List
        '
        Me.Users_List.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Users_List.ForeColor = System.Drawing.Color.Navy
        Me.Users_List.FormattingEnabled = True
        Me.Users_List.ItemHeight = 16
        Me.Users_List.Location = New System.Drawing.Point(15, 28)
        Me.Users_List.Name = "Users_List"
        Me.Users_List.Size = New System.Drawing.Size(215, 452)
        Me.Users_List.TabIndex = 0
        '
        'TabControl1
        '
        Me.TabControl1.Controls.Add(Me.TabPage1)
        Me.TabControl1.Controls.Add(Me.TabPage2)
        Me.TabControl1.Controls.Add(Me.TabPage3)
        Me.TabControl1.Controls.Add(Me.TabPage5)
        Me.TabControl1.HotTrack = True
        Me.TabControl1.Location = New System.Drawing.Point(248, 12)
        Me.TabControl1.Multiline = True
        Me.TabControl1.Name = "TabControl1"
        Me.TabControl1.RightToLeftLayout = True
        Me.TabControl1.SelectedIndex = 0
        Me.TabControl1.ShowToolTips = True
        Me.TabControl1.Size = New System.Drawing.Size(565, 468)
        Me.TabControl1.SizeMode = System.Windows.Forms.TabSizeMode.Fixed
        Me.TabControl1.TabIndex = 1
        '
        'TabPage1
        '
        Me.TabPage1.BackColor = System.Drawing.Color.Transparent
        Me.TabPage1.Controls.Add(Me.Check6)
        Me.TabPage1.Controls.Add(Me.Money)
        Me.TabPage1.Controls.Add(Me.Label13)
        Me.TabPage1.Controls.Add(Me.Check2)
        Me.TabPage1.Controls.Add(Me.Check4)
        Me.TabPage1.Controls.Add(Me.Digits)
        Me.TabPage1.Controls.Add(Me.Label15)
        Me.TabPage1.Controls.Add(Me.Check24)
        Me.TabPage1.Controls.Add(Me.Check10)
        Me.TabPage1.Controls.Add(Me.Check3)
        Me.TabPage1.Controls.Add(Me.Check1)
        Me.TabPage1.Controls.Add(Me.Check0)
        Me.TabPage1.ForeColor = System.Drawing.Color.Purple
        Me.TabPage1.Location = New System.Drawing.Point(4, 22)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage1.Size = New System.Drawing.Size(557, 442)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "العامة"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'Check6
        '
        Me.Check6.AutoSize = True
        Me.Check6.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check6.ForeColor = System.Drawing.Color.Purple
        Me.Check6.Location = New System.Drawing.Point(278, 350)
        Me.Check6.Name = "Check6"
        Me.Check6.Size = New System.Drawing.Size(237, 18)
        Me.Check6.TabIndex = 8
        Me.Check6.Text = "إظهار كامل الفترة الزمنية في القوائم"
        Me.Check6.UseVisualStyleBackColor = True
        '
        'Money
        '
        Me.Money.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Money.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Money.FormattingEnabled = True
        Me.Money.Location = New System.Drawing.Point(255, 49)
        Me.Money.Name = "Money"
        Me.Money.Size = New System.Drawing.Size(147, 24)
        Me.Money.TabIndex = 0
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Navy
        Me.Label13.Location = New System.Drawing.Point(405, 53)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(112, 14)
        Me.Label13.TabIndex = 46
        Me.Label13.Text = "العمـلة المعتمدة : "
        '
        'Check2
        '
        Me.Check2.AutoSize = True
        Me.Check2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check2.ForeColor = System.Drawing.Color.Purple
        Me.Check2.Location = New System.Drawing.Point(253, 326)
        Me.Check2.Name = "Check2"
        Me.Check2.Size = New System.Drawing.Size(262, 18)
        Me.Check2.TabIndex = 8
        Me.Check2.Text = "إنشاء نسخة احتياطية تلقائياً بشكل يومي"
        Me.Check2.UseVisualStyleBackColor = True
        '
        'Check4
        '
        Me.Check4.AutoSize = True
        Me.Check4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check4.ForeColor = System.Drawing.Color.Purple
        Me.Check4.Location = New System.Drawing.Point(249, 302)
        Me.Check4.Name = "Check4"
        Me.Check4.Size = New System.Drawing.Size(266, 18)
        Me.Check4.TabIndex = 7
        Me.Check4.Text = "مطابقة الرقم الكيفي مع الرقم المتسلسل"
        Me.Check4.UseVisualStyleBackColor = True
        '
        'Digits
        '
        Me.Digits.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Digits.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Digits.FormattingEnabled = True
        Me.Digits.Items.AddRange(New Object() {"0", "1", "2", "3", "4", "5"})
        Me.Digits.Location = New System.Drawing.Point(255, 79)
        Me.Digits.Name = "Digits"
        Me.Digits.Size = New System.Drawing.Size(147, 24)
        Me.Digits.TabIndex = 1
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Navy
        Me.Label15.Location = New System.Drawing.Point(404, 83)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(113, 14)
        Me.Label15.TabIndex = 44
        Me.Label15.Text = "الفاصلة العشرية : "
        '
        'Check24
        '
        Me.Check24.AutoSize = True
        Me.Check24.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check24.ForeColor = System.Drawing.Color.Purple
        Me.Check24.Location = New System.Drawing.Point(259, 278)
        Me.Check24.Name = "Check24"
        Me.Check24.Size = New System.Drawing.Size(256, 18)
        Me.Check24.TabIndex = 6
        Me.Check24.Text = "عند الإضافة من الداخل مطابقة المعطيات"
        Me.Check24.UseVisualStyleBackColor = True
        '
        'Check10
        '
        Me.Check10.AutoSize = True
        Me.Check10.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check10.ForeColor = System.Drawing.Color.Purple
        Me.Check10.Location = New System.Drawing.Point(261, 254)
        Me.Check10.Name = "Check10"
        Me.Check10.Size = New System.Drawing.Size(254, 18)
        Me.Check10.TabIndex = 5
        Me.Check10.Text = "تمكين طريقة عرض النماذج بشكل متعدد"
        Me.Check10.UseVisualStyleBackColor = True
        '
        'Check3
        '
        Me.Check3.AutoSize = True
        Me.Check3.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check3.ForeColor = System.Drawing.Color.Purple
        Me.Check3.Location = New System.Drawing.Point(245, 230)
        Me.Check3.Name = "Check3"
        Me.Check3.Size = New System.Drawing.Size(270, 18)
        Me.Check3.TabIndex = 4
        Me.Check3.Text = "تمكين التحذير عند الضغط على مفتاح إغلاق"
        Me.Check3.UseVisualStyleBackColor = True
        '
        'Check1
        '
        Me.Check1.AutoSize = True
        Me.Check1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check1.ForeColor = System.Drawing.Color.Purple
        Me.Check1.Location = New System.Drawing.Point(250, 206)
        Me.Check1.Name = "Check1"
        Me.Check1.Size = New System.Drawing.Size(265, 18)
        Me.Check1.TabIndex = 3
        Me.Check1.Text = "تمكين التحذير عند الضغط على مفتاح حذف"
        Me.Check1.UseVisualStyleBackColor = True
        '
        'Check0
        '
        Me.Check0.AutoSize = True
        Me.Check0.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check0.ForeColor = System.Drawing.Color.Purple
        Me.Check0.Location = New System.Drawing.Point(251, 182)
        Me.Check0.Name = "Check0"
        Me.Check0.Size = New System.Drawing.Size(264, 18)
        Me.Check0.TabIndex = 2
        Me.Check0.Text = "تمكين التحذير عند الضغط على مفتاح جديد"
        Me.Check0.UseVisualStyleBackColor = True
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.Check11)
        Me.TabPage2.Controls.Add(Me.Check20)
        Me.TabPage2.Controls.Add(Me.Check19)
        Me.TabPage2.Controls.Add(Me.Check9)
        Me.TabPage2.Controls.Add(Me.Check8)
        Me.TabPage2.Controls.Add(Me.Check5)
        Me.TabPage2.Controls.Add(Me.Check7)
        Me.TabPage2.Controls.Add(Me.City)
        Me.TabPage2.Controls.Add(Me.Label8)
        Me.TabPage2.Controls.Add(Me.SolM2)
        Me.TabPage2.Controls.Add(Me.Label7)
        Me.TabPage2.Controls.Add(Me.Money2)
        Me.TabPage2.Controls.Add(Me.Label4)
        Me.TabPage2.Controls.Add(Me.SolM1)
        Me.TabPage2.Controls.Add(Me.Label6)
        Me.TabPage2.Controls.Add(Me.Label2)
        Me.TabPage2.Controls.Add(Me.Money1)
        Me.TabPage2.Controls.Add(Me.Money3)
        Me.TabPage2.Controls.Add(Me.Label1)
        Me.TabPage2.Controls.Add(Me.SolM3)
        Me.TabPage2.Controls.Add(Me.Label9)
        Me.TabPage2.ForeColor = System.Drawing.Color.Purple
        Me.TabPage2.Location = New System.Drawing.Point(4, 22)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(557, 442)
        Me.TabPage2.TabIndex = 5
        Me.TabPage2.Text = "الشحن"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'Check11
        '
        Me.Check11.AutoSize = True
        Me.Check11.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check11.ForeColor = System.Drawing.Color.Purple
        Me.Check11.Location = New System.Drawing.Point(163, 345)
        Me.Check11.Name = "Check11"
        Me.Check11.Size = New System.Drawing.Size(348, 18)
        Me.Check11.TabIndex = 13
        Me.Check11.Text = "تسعير الأصناف في بيانات التعبئة حسب الأصناف التجارية"
        Me.Check11.UseVisualStyleBackColor = True
        '
        'Check20
        '
        Me.Check20.AutoSize = True
        Me.Check20.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check20.ForeColor = System.Drawing.Color.Purple
        Me.Check20.Location = New System.Drawing.Point(265, 318)
        Me.Check20.Name = "Check20"
        Me.Check20.Size = New System.Drawing.Size(246, 18)
        Me.Check20.TabIndex = 12
        Me.Check20.Text = "إظهار حقول السعر الإفرادي والإجمالي"
        Me.Check20.UseVisualStyleBackColor = True
        '
        'Check19
        '
        Me.Check19.AutoSize = True
        Me.Check19.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check19.ForeColor = System.Drawing.Color.Purple
        Me.Check19.Location = New System.Drawing.Point(291, 292)
        Me.Check19.Name = "Check19"
        Me.Check19.Size = New System.Drawing.Size(220, 18)
        Me.Check19.TabIndex = 11
        Me.Check19.Text = "إظهار حقول المواصفات والقياسات"
        Me.Check19.UseVisualStyleBackColor = True
        '
        'Check9
        '
        Me.Check9.AutoSize = True
        Me.Check9.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check9.ForeColor = System.Drawing.Color.Purple
        Me.Check9.Location = New System.Drawing.Point(243, 266)
        Me.Check9.Name = "Check9"
        Me.Check9.Size = New System.Drawing.Size(268, 18)
        Me.Check9.TabIndex = 10
        Me.Check9.Text = "إظهار حقول أبعاد الطرود في بيانات التعبئة"
        Me.Check9.UseVisualStyleBackColor = True
        '
        'Check8
        '
        Me.Check8.AutoSize = True
        Me.Check8.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check8.ForeColor = System.Drawing.Color.Purple
        Me.Check8.Location = New System.Drawing.Point(237, 240)
        Me.Check8.Name = "Check8"
        Me.Check8.Size = New System.Drawing.Size(274, 18)
        Me.Check8.TabIndex = 9
        Me.Check8.Text = "مطابقة عدد الطرود بالأصناف ضمن المفردات"
        Me.Check8.UseVisualStyleBackColor = True
        '
        'Check5
        '
        Me.Check5.AutoSize = True
        Me.Check5.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check5.ForeColor = System.Drawing.Color.Purple
        Me.Check5.Location = New System.Drawing.Point(248, 188)
        Me.Check5.Name = "Check5"
        Me.Check5.Size = New System.Drawing.Size(263, 18)
        Me.Check5.TabIndex = 7
        Me.Check5.Text = "مقارنة الوزن القائم بالصافي ضمن البيانات"
        Me.Check5.UseVisualStyleBackColor = True
        '
        'Check7
        '
        Me.Check7.AutoSize = True
        Me.Check7.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check7.ForeColor = System.Drawing.Color.Purple
        Me.Check7.Location = New System.Drawing.Point(233, 214)
        Me.Check7.Name = "Check7"
        Me.Check7.Size = New System.Drawing.Size(278, 18)
        Me.Check7.TabIndex = 8
        Me.Check7.Text = "مطابقة الأصناف المدخلة مع الأصناف التجارية"
        Me.Check7.UseVisualStyleBackColor = True
        '
        'City
        '
        Me.City.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.City.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.City.FormattingEnabled = True
        Me.City.Location = New System.Drawing.Point(196, 109)
        Me.City.Name = "City"
        Me.City.Size = New System.Drawing.Size(119, 24)
        Me.City.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Navy
        Me.Label8.Location = New System.Drawing.Point(318, 113)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(231, 14)
        Me.Label8.TabIndex = 46
        Me.Label8.Text = "الجهــــــة المقصـــــــــــد الإفتراضيـــــــة : "
        '
        'SolM2
        '
        Me.SolM2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.SolM2.Location = New System.Drawing.Point(10, 19)
        Me.SolM2.MaxLength = 12
        Me.SolM2.Name = "SolM2"
        Me.SolM2.Size = New System.Drawing.Size(69, 23)
        Me.SolM2.TabIndex = 1
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Navy
        Me.Label7.Location = New System.Drawing.Point(82, 83)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(96, 14)
        Me.Label7.TabIndex = 45
        Me.Label7.Text = "معدل التحويل : "
        '
        'Money2
        '
        Me.Money2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Money2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Money2.FormattingEnabled = True
        Me.Money2.Location = New System.Drawing.Point(196, 19)
        Me.Money2.Name = "Money2"
        Me.Money2.Size = New System.Drawing.Size(119, 24)
        Me.Money2.TabIndex = 0
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Navy
        Me.Label4.Location = New System.Drawing.Point(318, 53)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(231, 14)
        Me.Label4.TabIndex = 44
        Me.Label4.Text = "العملة المستخدمة في الحــــــــــوالات : "
        '
        'SolM1
        '
        Me.SolM1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.SolM1.Location = New System.Drawing.Point(10, 49)
        Me.SolM1.MaxLength = 12
        Me.SolM1.Name = "SolM1"
        Me.SolM1.Size = New System.Drawing.Size(69, 23)
        Me.SolM1.TabIndex = 3
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Navy
        Me.Label6.Location = New System.Drawing.Point(82, 23)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(96, 14)
        Me.Label6.TabIndex = 43
        Me.Label6.Text = "معدل التحويل : "
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Navy
        Me.Label2.Location = New System.Drawing.Point(318, 23)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(231, 14)
        Me.Label2.TabIndex = 42
        Me.Label2.Text = "العملة المستخدمة في أجور الشــحن : "
        '
        'Money1
        '
        Me.Money1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Money1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Money1.FormattingEnabled = True
        Me.Money1.Location = New System.Drawing.Point(196, 49)
        Me.Money1.Name = "Money1"
        Me.Money1.Size = New System.Drawing.Size(119, 24)
        Me.Money1.TabIndex = 2
        '
        'Money3
        '
        Me.Money3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.Money3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Money3.FormattingEnabled = True
        Me.Money3.Location = New System.Drawing.Point(196, 79)
        Me.Money3.Name = "Money3"
        Me.Money3.Size = New System.Drawing.Size(119, 24)
        Me.Money3.TabIndex = 4
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Navy
        Me.Label1.Location = New System.Drawing.Point(318, 83)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(232, 14)
        Me.Label1.TabIndex = 41
        Me.Label1.Text = "العملة المستخدمة في فواتير الشحن : "
        '
        'SolM3
        '
        Me.SolM3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.SolM3.Location = New System.Drawing.Point(10, 79)
        Me.SolM3.MaxLength = 12
        Me.SolM3.Name = "SolM3"
        Me.SolM3.Size = New System.Drawing.Size(69, 23)
        Me.SolM3.TabIndex = 5
        '
        'Label9
        '
        Me.Label9.AutoSize = True
        Me.Label9.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Navy
        Me.Label9.Location = New System.Drawing.Point(82, 53)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(96, 14)
        Me.Label9.TabIndex = 40
        Me.Label9.Text = "معدل التحويل : "
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.Name4)
        Me.TabPage3.Controls.Add(Me.Code4)
        Me.TabPage3.Controls.Add(Me.Label14)
        Me.TabPage3.Controls.Add(Me.Check12)
        Me.TabPage3.Controls.Add(Me.Check31)
        Me.TabPage3.Controls.Add(Me.Check13)
        Me.TabPage3.Controls.Add(Me.Name3)
        Me.TabPage3.Controls.Add(Me.Name2)
        Me.TabPage3.Controls.Add(Me.Name1)
        Me.TabPage3.Controls.Add(Me.Code3)
        Me.TabPage3.Controls.Add(Me.Label11)
        Me.TabPage3.Controls.Add(Me.Code2)
        Me.TabPage3.Controls.Add(Me.Label10)
        Me.TabPage3.Controls.Add(Me.Code1)
        Me.TabPage3.Controls.Add(Me.Label12)
        Me.TabPage3.ForeColor = System.Drawing.Color.Purple
        Me.TabPage3.Location = New System.Drawing.Point(4, 22)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage3.Size = New System.Drawing.Size(557, 442)
        Me.TabPage3.TabIndex = 6
        Me.TabPage3.Text = "المحاسبة"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'Name4
        '
        Me.Name4.BackColor = System.Drawing.SystemColors.Window
        Me.Name4.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Name4.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Name4.Location = New System.Drawing.Point(12, 105)
        Me.Name4.Name = "Name4"
        Me.Name4.Size = New System.Drawing.Size(272, 22)
        Me.Name4.TabIndex = 59
        Me.Name4.Text = "إسم الحساب"
        Me.Name4.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Code4
        '
        Me.Code4.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Code4.Location = New System.Drawing.Point(296, 105)
        Me.Code4.MaxLength = 9
        Me.Code4.Name = "Code4"
        Me.Code4.Size = New System.Drawing.Size(105, 23)
        Me.Code4.TabIndex = 3
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Navy
        Me.Label14.Location = New System.Drawing.Point(404, 109)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(138, 14)
        Me.Label14.TabIndex = 58
        Me.Label14.Text = "حـ / الإرســـــــــــاليات : "
        '
        'Check12
        '
        Me.Check12.AutoSize = True
        Me.Check12.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check12.ForeColor = System.Drawing.Color.Purple
        Me.Check12.Location = New System.Drawing.Point(285, 233)
        Me.Check12.Name = "Check12"
        Me.Check12.Size = New System.Drawing.Size(227, 18)
        Me.Check12.TabIndex = 7
        Me.Check12.Text = "الترحيل تلقائي للسندات والإيصالات"
        Me.Check12.UseVisualStyleBackColor = True
        '
        'Check31
        '
        Me.Check31.AutoSize = True
        Me.Check31.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check31.ForeColor = System.Drawing.Color.Purple
        Me.Check31.Location = New System.Drawing.Point(255, 207)
        Me.Check31.Name = "Check31"
        Me.Check31.Size = New System.Drawing.Size(257, 18)
        Me.Check31.TabIndex = 5
        Me.Check31.Text = "إظهار حقل التاريخ الإضافي في السندات"
        Me.Check31.UseVisualStyleBackColor = True
        '
        'Check13
        '
        Me.Check13.AutoSize = True
        Me.Check13.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check13.ForeColor = System.Drawing.Color.Purple
        Me.Check13.Location = New System.Drawing.Point(245, 181)
        Me.Check13.Name = "Check13"
        Me.Check13.Size = New System.Drawing.Size(267, 18)
        Me.Check13.TabIndex = 4
        Me.Check13.Text = "تمكين ميزة تعدد العملات في السند الواحد"
        Me.Check13.UseVisualStyleBackColor = True
        '
        'Name3
        '
        Me.Name3.BackColor = System.Drawing.SystemColors.Window
        Me.Name3.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Name3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Name3.Location = New System.Drawing.Point(12, 76)
        Me.Name3.Name = "Name3"
        Me.Name3.Size = New System.Drawing.Size(272, 22)
        Me.Name3.TabIndex = 57
        Me.Name3.Text = "إسم الحساب"
        Me.Name3.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Name2
        '
        Me.Name2.BackColor = System.Drawing.SystemColors.Window
        Me.Name2.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Name2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Name2.Location = New System.Drawing.Point(12, 47)
        Me.Name2.Name = "Name2"
        Me.Name2.Size = New System.Drawing.Size(272, 22)
        Me.Name2.TabIndex = 56
        Me.Name2.Text = "إسم الحساب"
        Me.Name2.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Name1
        '
        Me.Name1.BackColor = System.Drawing.SystemColors.Window
        Me.Name1.FlatStyle = System.Windows.Forms.FlatStyle.System
        Me.Name1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Name1.Location = New System.Drawing.Point(12, 18)
        Me.Name1.Name = "Name1"
        Me.Name1.Size = New System.Drawing.Size(272, 22)
        Me.Name1.TabIndex = 55
        Me.Name1.Text = "إسم الحساب"
        Me.Name1.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Code3
        '
        Me.Code3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Code3.Location = New System.Drawing.Point(296, 76)
        Me.Code3.MaxLength = 9
        Me.Code3.Name = "Code3"
        Me.Code3.Size = New System.Drawing.Size(105, 23)
        Me.Code3.TabIndex = 2
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Navy
        Me.Label11.Location = New System.Drawing.Point(404, 80)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(138, 14)
        Me.Label11.TabIndex = 54
        Me.Label11.Text = "حـ / الحـــــــــــــــوالات : "
        '
        'Code2
        '
        Me.Code2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Code2.Location = New System.Drawing.Point(296, 47)
        Me.Code2.MaxLength = 9
        Me.Code2.Name = "Code2"
        Me.Code2.Size = New System.Drawing.Size(105, 23)
        Me.Code2.TabIndex = 1
        '
        'Label10
        '
        Me.Label10.AutoSize = True
        Me.Label10.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Navy
        Me.Label10.Location = New System.Drawing.Point(404, 51)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(139, 14)
        Me.Label10.TabIndex = 53
        Me.Label10.Text = "حـ / الأرباح والخسـائر : "
        '
        'Code1
        '
        Me.Code1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Code1.Location = New System.Drawing.Point(296, 18)
        Me.Code1.MaxLength = 9
        Me.Code1.Name = "Code1"
        Me.Code1.Size = New System.Drawing.Size(105, 23)
        Me.Code1.TabIndex = 0
        '
        'Label12
        '
        Me.Label12.AutoSize = True
        Me.Label12.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Navy
        Me.Label12.Location = New System.Drawing.Point(404, 22)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(139, 14)
        Me.Label12.TabIndex = 52
        Me.Label12.Text = "حـ / الصنــــــــــــــدوق : "
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.SDataBase)
        Me.TabPage5.Controls.Add(Me.Label3)
        Me.TabPage5.Controls.Add(Me.CmdEdit)
        Me.TabPage5.Controls.Add(Me.Title3)
        Me.TabPage5.Controls.Add(Me.Title2)
        Me.TabPage5.Controls.Add(Me.Title1)
        Me.TabPage5.Controls.Add(Me.Label5)
        Me.TabPage5.Controls.Add(Me.Check29)
        Me.TabPage5.Controls.Add(Me.Check28)
        Me.TabPage5.ForeColor = System.Drawing.Color.Purple
        Me.TabPage5.Location = New System.Drawing.Point(4, 22)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(557, 442)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "الطباعة"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'SDataBase
        '
        Me.SDataBase.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.SDataBase.Location = New System.Drawing.Point(25, 367)
        Me.SDataBase.MaxLength = 255
        Me.SDataBase.Name = "SDataBase"
        Me.SDataBase.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SDataBase.Size = New System.Drawing.Size(511, 23)
        Me.SDataBase.TabIndex = 7
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Navy
        Me.Label3.Location = New System.Drawing.Point(368, 345)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(171, 16)
        Me.Label3.TabIndex = 55
        Me.Label3.Text = "ملف قاعدة البيانات السابقة"
        '
        'CmdEdit
        '
        Me.CmdEdit.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.CmdEdit.Cursor = System.Windows.Forms.Cursors.Hand
        Me.CmdEdit.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.CmdEdit.ForeColor = System.Drawing.SystemColors.ControlText
        Me.CmdEdit.Image = CType(resources.GetObject("CmdEdit.Image"), System.Drawing.Image)
        Me.CmdEdit.Location = New System.Drawing.Point(25, 396)
        Me.CmdEdit.Name = "CmdEdit"
        Me.CmdEdit.Size = New System.Drawing.Size(95, 27)
        Me.CmdEdit.TabIndex = 8
        Me.CmdEdit.Text = "استعراض"
        Me.CmdEdit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageBeforeText
        Me.CmdEdit.UseVisualStyleBackColor = True
        '
        'Title3
        '
        Me.Title3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Title3.Location = New System.Drawing.Point(25, 254)
        Me.Title3.MaxLength = 255
        Me.Title3.Name = "Title3"
        Me.Title3.Size = New System.Drawing.Size(511, 23)
        Me.Title3.TabIndex = 5
        '
        'Title2
        '
        Me.Title2.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Title2.Location = New System.Drawing.Point(25, 225)
        Me.Title2.MaxLength = 255
        Me.Title2.Name = "Title2"
        Me.Title2.Size = New System.Drawing.Size(511, 23)
        Me.Title2.TabIndex = 4
        '
        'Title1
        '
        Me.Title1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(178, Byte))
        Me.Title1.Location = New System.Drawing.Point(25, 196)
        Me.Title1.MaxLength = 255
        Me.Title1.Name = "Title1"
        Me.Title1.Size = New System.Drawing.Size(511, 23)
        Me.Title1.TabIndex = 3
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Navy
        Me.Label5.Location = New System.Drawing.Point(435, 174)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(104, 16)
        Me.Label5.TabIndex = 50
        Me.Label5.Text = "ترويسة الطباعة"
        '
        'Check29
        '
        Me.Check29.AutoSize = True
        Me.Check29.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check29.ForeColor = System.Drawing.Color.Purple
        Me.Check29.Location = New System.Drawing.Point(244, 77)
        Me.Check29.Name = "Check29"
        Me.Check29.Size = New System.Drawing.Size(271, 18)
        Me.Check29.TabIndex = 1
        Me.Check29.Text = "تمكين الطباعة مباشرة دون الحاجة للمعاينة"
        Me.Check29.UseVisualStyleBackColor = True
        '
        'Check28
        '
        Me.Check28.AutoSize = True
        Me.Check28.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Check28.ForeColor = System.Drawing.Color.Purple
        Me.Check28.Location = New System.Drawing.Point(291, 53)
        Me.Check28.Name = "Check28"
        Me.Check28.Size = New System.Drawing.Size(224, 18)
        Me.Check28.TabIndex = 0
        Me.Check28.Text = "تمكين طباعة الترويسة في التقارير"
        Me.Check28.UseVisualStyleBackColor = True
        '
        'FrmCN1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Lavender
        Me.ClientSize = New System.Drawing.Size(825, 524)
        Me.Controls.Add(Me.TabControl1)
        Me.Controls.Add(Me.Users_List)
        Me.Controls.Add(Me.lblColumnsToPrint)
        Me.Controls.Add(Me.CmdSave)
        Me.Controls.Add(Me.CmdExit)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "FrmCN1"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.RightToLeftLayout = True
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "الثوابت العامة ..."
        Me.TabControl1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage1.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage2.PerformLayout()
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage3.PerformLayout()
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage5.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents CmdExit As System.Windows.Forms.Button
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents lblColumnsToPrint As System.Windows.Forms.Label
    Friend WithEvents Users_List As System.Windows.Forms.ListBox
    Friend WithEvents TabControl1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents Check0 As System.Windows.Forms.CheckBox
    Friend WithEvents Check10 As System.Windows.Forms.CheckBox
    Friend WithEvents Check3 As System.Windows.Forms.CheckBox
    Friend WithEvents Check1 As System.Windows.Forms.CheckBox
    Friend WithEvents Check24 As System.Windows.Forms.CheckBox
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents Digits As System.Windows.Forms.ComboBox
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Check2 As System.Windows.Forms.CheckBox
    Friend WithEvents Check4 As System.Windows.Forms.CheckBox
    Friend WithEvents Title3 As System.Windows.Forms.TextBox
    Friend WithEvents Title2 As System.Windows.Forms.TextBox
    Friend WithEvents Title1 As System.Windows.Forms.TextBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Check29 As System.Windows.Forms.CheckBox
    Friend WithEvents Check28 As System.Windows.Forms.CheckBox
    Friend WithEvents SDataBase As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CmdEdit As System.Windows.Forms.Button
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents Money As System.Windows.Forms.ComboBox
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Check11 As System.Windows.Forms.CheckBox
    Friend WithEvents Check20 As System.Windows.Forms.CheckBox
    Friend WithEvents Check19 As System.Windows.Forms.CheckBox
    Friend WithEvents Check9 As System.Windows.Forms.CheckBox
    Friend WithEvents Check8 As System.Windows.Forms.CheckBox
    Friend WithEvents Check5 As System.Windows.Forms.CheckBox
    Friend WithEvents Check7 As System.Windows.Forms.CheckBox
    Friend WithEvents City As System.Windows.Forms.ComboBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents SolM2 As System.Windows.Forms.TextBox
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Money2 As System.Windows.Forms.ComboBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents SolM1 As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Money1 As System.Windows.Forms.ComboBox
    Friend WithEvents Money3 As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents SolM3 As System.Windows.Forms.TextBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents Name4 As System.Windows.Forms.Label
    Friend WithEvents Code4 As System.Windows.Forms.TextBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Check12 As System.Windows.Forms.CheckBox
    Friend WithEvents Check31 As System.Windows.Forms.CheckBox
    Friend WithEvents Check13 As System.Windows.Forms.CheckBox
    Friend WithEvents Name3 As System.Windows.Forms.Label
    Friend WithEvents Name2 As System.Windows.Forms.Label
    Friend WithEvents Name1 As System.Windows.Forms.Label
    Friend WithEvents Code3 As System.Windows.Forms.TextBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Code2 As System.Windows.Forms.TextBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Code1 As System.Windows.Forms.TextBox
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents Check6 As System.Windows.Forms.CheckBox
End Class
