Partial Class FrmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmMain))
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip
        Me.SP1 = New System.Windows.Forms.ToolStripStatusLabel
        Me.SP7 = New System.Windows.Forms.ToolStripStatusLabel
        Me.Bar1 = New System.Windows.Forms.ToolStripProgressBar
        Me.SP2 = New System.Windows.Forms.ToolStripStatusLabel
        Me.SP3 = New System.Windows.Forms.ToolStripStatusLabel
        Me.SP4 = New System.Windows.Forms.ToolStripStatusLabel
        Me.SP5 = New System.Windows.Forms.ToolStripStatusLabel
        Me.SP6 = New System.Windows.Forms.ToolStripStatusLabel
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.OpenFileDialog1 = New System.Windows.Forms.OpenFileDialog
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog
        Me.SaveFileDialog1 = New System.Windows.Forms.SaveFileDialog
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip
        Me.FilesMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuF1 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuF2 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuF3 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuF4 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem9 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuF7 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuF5 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuF6 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuExit = New System.Windows.Forms.ToolStripMenuItem
        Me.ConstantsMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuC1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem3 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuC2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem4 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuC4 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem32 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuC6 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem13 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuC7 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuC5 = New System.Windows.Forms.ToolStripMenuItem
        Me.AccountsMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuA1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem5 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuA2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem14 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuA3 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuA4 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem6 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuA5 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuA51 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuA52 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem8 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuA53 = New System.Windows.Forms.ToolStripMenuItem
        Me.JournalMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuQ1 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuQ2 = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuQ3 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem22 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuQ4 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem2 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuQ5 = New System.Windows.Forms.ToolStripMenuItem
        Me.TransportMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuB1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem28 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuB2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem29 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuB3 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem19 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuB4 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem10 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuB5 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem20 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuB6 = New System.Windows.Forms.ToolStripMenuItem
        Me.SectionMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuI1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem27 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuI2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem7 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuI3 = New System.Windows.Forms.ToolStripMenuItem
        Me.SaleMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuS1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem12 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuS2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem11 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuS3 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem15 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuS4 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem16 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuS5 = New System.Windows.Forms.ToolStripMenuItem
        Me.ServicesMenu = New System.Windows.Forms.ToolStripMenuItem
        Me.MenuZ1 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem17 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuZ2 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStripMenuItem31 = New System.Windows.Forms.ToolStripSeparator
        Me.MenuZ3 = New System.Windows.Forms.ToolStripMenuItem
        Me.ToolStrip1 = New System.Windows.Forms.ToolStrip
        Me.ToolF2 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolA1 = New System.Windows.Forms.ToolStripButton
        Me.ToolA2 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolQ1 = New System.Windows.Forms.ToolStripButton
        Me.ToolQ2 = New System.Windows.Forms.ToolStripButton
        Me.ToolQ3 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolB1 = New System.Windows.Forms.ToolStripButton
        Me.ToolB3 = New System.Windows.Forms.ToolStripButton
        Me.ToolB2 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolB4 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolI3 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolS1 = New System.Windows.Forms.ToolStripButton
        Me.ToolS2 = New System.Windows.Forms.ToolStripButton
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator
        Me.ToolExit = New System.Windows.Forms.ToolStripButton
        Me.AnalogClock1 = New Analog.AnalogClock
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.Timer2 = New System.Windows.Forms.Timer(Me.components)
        Me.FileListBox1 = New Microsoft.VisualBasic.Compatibility.VB6.FileListBox
        Me.StatusStrip1.SuspendLayout()
        Me.MenuStrip1.SuspendLayout()
        Me.ToolStrip1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.SP1, Me.SP7, Me.Bar1, Me.SP2, Me.SP3, Me.SP4, Me.SP5, Me.SP6})
        Me.StatusStrip1.Location = New System.Drawing.Point(0, 409)
        Me.StatusStrip1.Name = "StatusStrip1"
        Me.StatusStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.StatusStrip1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.StatusStrip1.Size = New System.Drawing.Size(751, 24)
        Me.StatusStrip1.TabIndex = 2
        Me.StatusStrip1.Text = "StatusStrip1"
        '
        'SP1
        '
        Me.SP1.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.SP1.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.SP1.Name = "SP1"
        Me.SP1.Size = New System.Drawing.Size(126, 19)
        Me.SP1.Spring = True
        Me.SP1.Text = "Ready"
        Me.SP1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'SP7
        '
        Me.SP7.AutoSize = False
        Me.SP7.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.SP7.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.SP7.Name = "SP7"
        Me.SP7.Size = New System.Drawing.Size(400, 19)
        Me.SP7.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Bar1
        '
        Me.Bar1.Name = "Bar1"
        Me.Bar1.Size = New System.Drawing.Size(100, 18)
        Me.Bar1.Visible = False
        '
        'SP2
        '
        Me.SP2.AutoSize = False
        Me.SP2.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.SP2.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.SP2.Name = "SP2"
        Me.SP2.Size = New System.Drawing.Size(70, 19)
        Me.SP2.Text = "CapsLock"
        '
        'SP3
        '
        Me.SP3.AutoSize = False
        Me.SP3.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.SP3.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.SP3.Name = "SP3"
        Me.SP3.Size = New System.Drawing.Size(70, 19)
        Me.SP3.Text = "NumLock"
        '
        'SP4
        '
        Me.SP4.AutoSize = False
        Me.SP4.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.SP4.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.SP4.Name = "SP4"
        Me.SP4.Size = New System.Drawing.Size(70, 19)
        Me.SP4.Text = "ScrollLock"
        '
        'SP5
        '
        Me.SP5.AutoSize = False
        Me.SP5.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.SP5.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.SP5.Name = "SP5"
        Me.SP5.Size = New System.Drawing.Size(80, 19)
        Me.SP5.Text = "Time"
        '
        'SP6
        '
        Me.SP6.AutoSize = False
        Me.SP6.BorderSides = CType((((System.Windows.Forms.ToolStripStatusLabelBorderSides.Left Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Top) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Right) _
                    Or System.Windows.Forms.ToolStripStatusLabelBorderSides.Bottom), System.Windows.Forms.ToolStripStatusLabelBorderSides)
        Me.SP6.BorderStyle = System.Windows.Forms.Border3DStyle.SunkenOuter
        Me.SP6.Name = "SP6"
        Me.SP6.Size = New System.Drawing.Size(80, 19)
        Me.SP6.Text = "Date"
        '
        'Timer1
        '
        Me.Timer1.Interval = 1000
        '
        'OpenFileDialog1
        '
        Me.OpenFileDialog1.FileName = "OpenFileDialog1"
        '
        'MenuStrip1
        '
        Me.MenuStrip1.BackColor = System.Drawing.Color.Lavender
        Me.MenuStrip1.GripStyle = System.Windows.Forms.ToolStripGripStyle.Visible
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.FilesMenu, Me.ConstantsMenu, Me.AccountsMenu, Me.JournalMenu, Me.TransportMenu, Me.SectionMenu, Me.SaleMenu, Me.ServicesMenu})
        Me.MenuStrip1.Location = New System.Drawing.Point(0, 0)
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.MenuStrip1.ShowItemToolTips = True
        Me.MenuStrip1.Size = New System.Drawing.Size(751, 24)
        Me.MenuStrip1.TabIndex = 5
        Me.MenuStrip1.Text = "MenuStrip1"
        '
        'FilesMenu
        '
        Me.FilesMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuF1, Me.MenuF2, Me.MenuF3, Me.ToolStripMenuItem1, Me.MenuF4, Me.ToolStripMenuItem9, Me.MenuF7, Me.MenuF5, Me.MenuF6, Me.ToolStripSeparator10, Me.MenuExit})
        Me.FilesMenu.Name = "FilesMenu"
        Me.FilesMenu.Size = New System.Drawing.Size(50, 20)
        Me.FilesMenu.Text = "ال&ملفات"
        '
        'MenuF1
        '
        Me.MenuF1.Image = CType(resources.GetObject("MenuF1.Image"), System.Drawing.Image)
        Me.MenuF1.Name = "MenuF1"
        Me.MenuF1.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.N), System.Windows.Forms.Keys)
        Me.MenuF1.Size = New System.Drawing.Size(238, 22)
        Me.MenuF1.Text = "إنشاء ملف قاعدة البيانات"
        '
        'MenuF2
        '
        Me.MenuF2.Image = CType(resources.GetObject("MenuF2.Image"), System.Drawing.Image)
        Me.MenuF2.Name = "MenuF2"
        Me.MenuF2.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.O), System.Windows.Forms.Keys)
        Me.MenuF2.Size = New System.Drawing.Size(238, 22)
        Me.MenuF2.Text = "فتح ملف قاعدة البيانات"
        '
        'MenuF3
        '
        Me.MenuF3.Image = CType(resources.GetObject("MenuF3.Image"), System.Drawing.Image)
        Me.MenuF3.Name = "MenuF3"
        Me.MenuF3.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.MenuF3.Size = New System.Drawing.Size(238, 22)
        Me.MenuF3.Text = "إغلاق ملف قاعدة البيانات"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        Me.ToolStripMenuItem1.Size = New System.Drawing.Size(235, 6)
        '
        'MenuF4
        '
        Me.MenuF4.Image = CType(resources.GetObject("MenuF4.Image"), System.Drawing.Image)
        Me.MenuF4.Name = "MenuF4"
        Me.MenuF4.Size = New System.Drawing.Size(238, 22)
        Me.MenuF4.Text = "صيانة ملف قاعدة البيانات"
        '
        'ToolStripMenuItem9
        '
        Me.ToolStripMenuItem9.Name = "ToolStripMenuItem9"
        Me.ToolStripMenuItem9.Size = New System.Drawing.Size(235, 6)
        '
        'MenuF7
        '
        Me.MenuF7.Image = CType(resources.GetObject("MenuF7.Image"), System.Drawing.Image)
        Me.MenuF7.Name = "MenuF7"
        Me.MenuF7.Size = New System.Drawing.Size(238, 22)
        Me.MenuF7.Text = "استيراد وتصدير إرساليات الشحن"
        '
        'MenuF5
        '
        Me.MenuF5.Image = CType(resources.GetObject("MenuF5.Image"), System.Drawing.Image)
        Me.MenuF5.Name = "MenuF5"
        Me.MenuF5.Size = New System.Drawing.Size(238, 22)
        Me.MenuF5.Text = "... BackUp && Restore Database"
        '
        'MenuF6
        '
        Me.MenuF6.Image = CType(resources.GetObject("MenuF6.Image"), System.Drawing.Image)
        Me.MenuF6.Name = "MenuF6"
        Me.MenuF6.Size = New System.Drawing.Size(238, 22)
        Me.MenuF6.Text = "نسخ قاعدة البيانات إلى ملف Access"
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        Me.ToolStripSeparator10.Size = New System.Drawing.Size(235, 6)
        '
        'MenuExit
        '
        Me.MenuExit.Image = CType(resources.GetObject("MenuExit.Image"), System.Drawing.Image)
        Me.MenuExit.Name = "MenuExit"
        Me.MenuExit.ShortcutKeys = CType((System.Windows.Forms.Keys.Control Or System.Windows.Forms.Keys.X), System.Windows.Forms.Keys)
        Me.MenuExit.Size = New System.Drawing.Size(238, 22)
        Me.MenuExit.Text = "خروج من البرنامج"
        '
        'ConstantsMenu
        '
        Me.ConstantsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuC1, Me.ToolStripMenuItem3, Me.MenuC2, Me.ToolStripMenuItem4, Me.MenuC4, Me.ToolStripMenuItem32, Me.MenuC6, Me.ToolStripMenuItem13, Me.MenuC7, Me.MenuC5})
        Me.ConstantsMenu.Name = "ConstantsMenu"
        Me.ConstantsMenu.Size = New System.Drawing.Size(49, 20)
        Me.ConstantsMenu.Text = "ال&ثوابت"
        '
        'MenuC1
        '
        Me.MenuC1.Image = CType(resources.GetObject("MenuC1.Image"), System.Drawing.Image)
        Me.MenuC1.Name = "MenuC1"
        Me.MenuC1.Size = New System.Drawing.Size(166, 22)
        Me.MenuC1.Text = "الثوابت العامة ..."
        '
        'ToolStripMenuItem3
        '
        Me.ToolStripMenuItem3.Name = "ToolStripMenuItem3"
        Me.ToolStripMenuItem3.Size = New System.Drawing.Size(163, 6)
        '
        'MenuC2
        '
        Me.MenuC2.Image = CType(resources.GetObject("MenuC2.Image"), System.Drawing.Image)
        Me.MenuC2.Name = "MenuC2"
        Me.MenuC2.Size = New System.Drawing.Size(166, 22)
        Me.MenuC2.Text = "إدارة المستثمرين"
        '
        'ToolStripMenuItem4
        '
        Me.ToolStripMenuItem4.Name = "ToolStripMenuItem4"
        Me.ToolStripMenuItem4.Size = New System.Drawing.Size(163, 6)
        '
        'MenuC4
        '
        Me.MenuC4.Image = CType(resources.GetObject("MenuC4.Image"), System.Drawing.Image)
        Me.MenuC4.Name = "MenuC4"
        Me.MenuC4.Size = New System.Drawing.Size(166, 22)
        Me.MenuC4.Text = "قائمة العملات ..."
        '
        'ToolStripMenuItem32
        '
        Me.ToolStripMenuItem32.Name = "ToolStripMenuItem32"
        Me.ToolStripMenuItem32.Size = New System.Drawing.Size(163, 6)
        '
        'MenuC6
        '
        Me.MenuC6.Image = CType(resources.GetObject("MenuC6.Image"), System.Drawing.Image)
        Me.MenuC6.Name = "MenuC6"
        Me.MenuC6.Size = New System.Drawing.Size(166, 22)
        Me.MenuC6.Text = "قائمة المدن والوجهات"
        '
        'ToolStripMenuItem13
        '
        Me.ToolStripMenuItem13.Name = "ToolStripMenuItem13"
        Me.ToolStripMenuItem13.Size = New System.Drawing.Size(163, 6)
        '
        'MenuC7
        '
        Me.MenuC7.Image = CType(resources.GetObject("MenuC7.Image"), System.Drawing.Image)
        Me.MenuC7.Name = "MenuC7"
        Me.MenuC7.Size = New System.Drawing.Size(166, 22)
        Me.MenuC7.Text = "الأرصدة الخاصة"
        '
        'MenuC5
        '
        Me.MenuC5.Image = CType(resources.GetObject("MenuC5.Image"), System.Drawing.Image)
        Me.MenuC5.Name = "MenuC5"
        Me.MenuC5.Size = New System.Drawing.Size(166, 22)
        Me.MenuC5.Text = "الإختصارات الخاصة"
        '
        'AccountsMenu
        '
        Me.AccountsMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuA1, Me.ToolStripMenuItem5, Me.MenuA2, Me.ToolStripMenuItem14, Me.MenuA3, Me.MenuA4, Me.ToolStripMenuItem6, Me.MenuA5})
        Me.AccountsMenu.Name = "AccountsMenu"
        Me.AccountsMenu.Size = New System.Drawing.Size(61, 20)
        Me.AccountsMenu.Text = "ال&حسابات"
        '
        'MenuA1
        '
        Me.MenuA1.Image = CType(resources.GetObject("MenuA1.Image"), System.Drawing.Image)
        Me.MenuA1.Name = "MenuA1"
        Me.MenuA1.Size = New System.Drawing.Size(176, 22)
        Me.MenuA1.Text = "قائمة بطاقات الحسابات"
        '
        'ToolStripMenuItem5
        '
        Me.ToolStripMenuItem5.Name = "ToolStripMenuItem5"
        Me.ToolStripMenuItem5.Size = New System.Drawing.Size(173, 6)
        '
        'MenuA2
        '
        Me.MenuA2.Image = CType(resources.GetObject("MenuA2.Image"), System.Drawing.Image)
        Me.MenuA2.Name = "MenuA2"
        Me.MenuA2.Size = New System.Drawing.Size(176, 22)
        Me.MenuA2.Text = "حركة حساب محدد"
        '
        'ToolStripMenuItem14
        '
        Me.ToolStripMenuItem14.Name = "ToolStripMenuItem14"
        Me.ToolStripMenuItem14.Size = New System.Drawing.Size(173, 6)
        '
        'MenuA3
        '
        Me.MenuA3.Image = CType(resources.GetObject("MenuA3.Image"), System.Drawing.Image)
        Me.MenuA3.Name = "MenuA3"
        Me.MenuA3.Size = New System.Drawing.Size(176, 22)
        Me.MenuA3.Text = "ميزان المراجعة"
        '
        'MenuA4
        '
        Me.MenuA4.Image = CType(resources.GetObject("MenuA4.Image"), System.Drawing.Image)
        Me.MenuA4.Name = "MenuA4"
        Me.MenuA4.Size = New System.Drawing.Size(176, 22)
        Me.MenuA4.Text = "الحسابات الختامية"
        '
        'ToolStripMenuItem6
        '
        Me.ToolStripMenuItem6.Name = "ToolStripMenuItem6"
        Me.ToolStripMenuItem6.Size = New System.Drawing.Size(173, 6)
        '
        'MenuA5
        '
        Me.MenuA5.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuA51, Me.MenuA52, Me.ToolStripMenuItem8, Me.MenuA53})
        Me.MenuA5.Image = CType(resources.GetObject("MenuA5.Image"), System.Drawing.Image)
        Me.MenuA5.Name = "MenuA5"
        Me.MenuA5.Size = New System.Drawing.Size(176, 22)
        Me.MenuA5.Text = "تقارير مختلفة"
        '
        'MenuA51
        '
        Me.MenuA51.Name = "MenuA51"
        Me.MenuA51.Size = New System.Drawing.Size(173, 22)
        Me.MenuA51.Text = "الحسابات الجامدة"
        '
        'MenuA52
        '
        Me.MenuA52.Name = "MenuA52"
        Me.MenuA52.Size = New System.Drawing.Size(173, 22)
        Me.MenuA52.Text = "الحسابات الأكثر حركة"
        '
        'ToolStripMenuItem8
        '
        Me.ToolStripMenuItem8.Name = "ToolStripMenuItem8"
        Me.ToolStripMenuItem8.Size = New System.Drawing.Size(170, 6)
        '
        'MenuA53
        '
        Me.MenuA53.Name = "MenuA53"
        Me.MenuA53.Size = New System.Drawing.Size(173, 22)
        Me.MenuA53.Text = "ميزان مراجعة سنوي"
        '
        'JournalMenu
        '
        Me.JournalMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuQ1, Me.MenuQ2, Me.MenuQ3, Me.ToolStripMenuItem22, Me.MenuQ4, Me.ToolStripMenuItem2, Me.MenuQ5})
        Me.JournalMenu.Name = "JournalMenu"
        Me.JournalMenu.Size = New System.Drawing.Size(89, 20)
        Me.JournalMenu.Text = "الحر&كات اليومية"
        '
        'MenuQ1
        '
        Me.MenuQ1.Image = CType(resources.GetObject("MenuQ1.Image"), System.Drawing.Image)
        Me.MenuQ1.Name = "MenuQ1"
        Me.MenuQ1.Size = New System.Drawing.Size(198, 22)
        Me.MenuQ1.Text = "تنظيم سندات القيد"
        '
        'MenuQ2
        '
        Me.MenuQ2.Image = CType(resources.GetObject("MenuQ2.Image"), System.Drawing.Image)
        Me.MenuQ2.Name = "MenuQ2"
        Me.MenuQ2.Size = New System.Drawing.Size(198, 22)
        Me.MenuQ2.Text = "تنظيم السندات النقدية"
        '
        'MenuQ3
        '
        Me.MenuQ3.Image = CType(resources.GetObject("MenuQ3.Image"), System.Drawing.Image)
        Me.MenuQ3.Name = "MenuQ3"
        Me.MenuQ3.Size = New System.Drawing.Size(198, 22)
        Me.MenuQ3.Text = "تنظيم إيصالات الدفع والقبض"
        '
        'ToolStripMenuItem22
        '
        Me.ToolStripMenuItem22.Name = "ToolStripMenuItem22"
        Me.ToolStripMenuItem22.Size = New System.Drawing.Size(195, 6)
        '
        'MenuQ4
        '
        Me.MenuQ4.Image = CType(resources.GetObject("MenuQ4.Image"), System.Drawing.Image)
        Me.MenuQ4.Name = "MenuQ4"
        Me.MenuQ4.Size = New System.Drawing.Size(198, 22)
        Me.MenuQ4.Text = "تسوية أرصدة الحسابات"
        '
        'ToolStripMenuItem2
        '
        Me.ToolStripMenuItem2.Name = "ToolStripMenuItem2"
        Me.ToolStripMenuItem2.Size = New System.Drawing.Size(195, 6)
        '
        'MenuQ5
        '
        Me.MenuQ5.Image = CType(resources.GetObject("MenuQ5.Image"), System.Drawing.Image)
        Me.MenuQ5.Name = "MenuQ5"
        Me.MenuQ5.Size = New System.Drawing.Size(198, 22)
        Me.MenuQ5.Text = "الحركة اليومية للحسابات"
        '
        'TransportMenu
        '
        Me.TransportMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuB1, Me.ToolStripMenuItem28, Me.MenuB2, Me.ToolStripMenuItem29, Me.MenuB3, Me.ToolStripMenuItem19, Me.MenuB4, Me.ToolStripMenuItem10, Me.MenuB5, Me.ToolStripMenuItem20, Me.MenuB6})
        Me.TransportMenu.Name = "TransportMenu"
        Me.TransportMenu.Size = New System.Drawing.Size(120, 20)
        Me.TransportMenu.Text = "بيانات ال&تعبئة والفواتير"
        '
        'MenuB1
        '
        Me.MenuB1.Image = CType(resources.GetObject("MenuB1.Image"), System.Drawing.Image)
        Me.MenuB1.Name = "MenuB1"
        Me.MenuB1.Size = New System.Drawing.Size(213, 22)
        Me.MenuB1.Text = "بيانات التعبئة والمفردات"
        '
        'ToolStripMenuItem28
        '
        Me.ToolStripMenuItem28.Name = "ToolStripMenuItem28"
        Me.ToolStripMenuItem28.Size = New System.Drawing.Size(210, 6)
        '
        'MenuB2
        '
        Me.MenuB2.Image = CType(resources.GetObject("MenuB2.Image"), System.Drawing.Image)
        Me.MenuB2.Name = "MenuB2"
        Me.MenuB2.Size = New System.Drawing.Size(213, 22)
        Me.MenuB2.Text = "فواتير الشحن والشهادات"
        '
        'ToolStripMenuItem29
        '
        Me.ToolStripMenuItem29.Name = "ToolStripMenuItem29"
        Me.ToolStripMenuItem29.Size = New System.Drawing.Size(210, 6)
        '
        'MenuB3
        '
        Me.MenuB3.Image = CType(resources.GetObject("MenuB3.Image"), System.Drawing.Image)
        Me.MenuB3.Name = "MenuB3"
        Me.MenuB3.Size = New System.Drawing.Size(213, 22)
        Me.MenuB3.Text = "إشعارات إستلام البضائع"
        '
        'ToolStripMenuItem19
        '
        Me.ToolStripMenuItem19.Name = "ToolStripMenuItem19"
        Me.ToolStripMenuItem19.Size = New System.Drawing.Size(210, 6)
        '
        'MenuB4
        '
        Me.MenuB4.Image = CType(resources.GetObject("MenuB4.Image"), System.Drawing.Image)
        Me.MenuB4.Name = "MenuB4"
        Me.MenuB4.Size = New System.Drawing.Size(213, 22)
        Me.MenuB4.Text = "قائمة بطاقات الزبائن"
        '
        'ToolStripMenuItem10
        '
        Me.ToolStripMenuItem10.Name = "ToolStripMenuItem10"
        Me.ToolStripMenuItem10.Size = New System.Drawing.Size(210, 6)
        '
        'MenuB5
        '
        Me.MenuB5.Image = CType(resources.GetObject("MenuB5.Image"), System.Drawing.Image)
        Me.MenuB5.Name = "MenuB5"
        Me.MenuB5.Size = New System.Drawing.Size(213, 22)
        Me.MenuB5.Text = "جدول الأصناف التجارية"
        '
        'ToolStripMenuItem20
        '
        Me.ToolStripMenuItem20.Name = "ToolStripMenuItem20"
        Me.ToolStripMenuItem20.Size = New System.Drawing.Size(210, 6)
        '
        'MenuB6
        '
        Me.MenuB6.Image = CType(resources.GetObject("MenuB6.Image"), System.Drawing.Image)
        Me.MenuB6.Name = "MenuB6"
        Me.MenuB6.Size = New System.Drawing.Size(213, 22)
        Me.MenuB6.Text = "نسخ الطرود من إرسالية لأخرى"
        '
        'SectionMenu
        '
        Me.SectionMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuI1, Me.ToolStripMenuItem27, Me.MenuI2, Me.ToolStripMenuItem7, Me.MenuI3})
        Me.SectionMenu.Name = "SectionMenu"
        Me.SectionMenu.Size = New System.Drawing.Size(100, 20)
        Me.SectionMenu.Text = "تقارير وإح&صائيات"
        '
        'MenuI1
        '
        Me.MenuI1.Image = CType(resources.GetObject("MenuI1.Image"), System.Drawing.Image)
        Me.MenuI1.Name = "MenuI1"
        Me.MenuI1.Size = New System.Drawing.Size(203, 22)
        Me.MenuI1.Text = "قائمة إجمالية لذمم إرسالية"
        '
        'ToolStripMenuItem27
        '
        Me.ToolStripMenuItem27.Name = "ToolStripMenuItem27"
        Me.ToolStripMenuItem27.Size = New System.Drawing.Size(200, 6)
        '
        'MenuI2
        '
        Me.MenuI2.Image = CType(resources.GetObject("MenuI2.Image"), System.Drawing.Image)
        Me.MenuI2.Name = "MenuI2"
        Me.MenuI2.Size = New System.Drawing.Size(203, 22)
        Me.MenuI2.Text = "قائمة تجميع البضائع المرسلة"
        '
        'ToolStripMenuItem7
        '
        Me.ToolStripMenuItem7.Name = "ToolStripMenuItem7"
        Me.ToolStripMenuItem7.Size = New System.Drawing.Size(200, 6)
        '
        'MenuI3
        '
        Me.MenuI3.Image = CType(resources.GetObject("MenuI3.Image"), System.Drawing.Image)
        Me.MenuI3.Name = "MenuI3"
        Me.MenuI3.Size = New System.Drawing.Size(203, 22)
        Me.MenuI3.Text = "كشوف مختلفة للإرساليات"
        '
        'SaleMenu
        '
        Me.SaleMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuS1, Me.ToolStripMenuItem12, Me.MenuS2, Me.ToolStripMenuItem11, Me.MenuS3, Me.ToolStripMenuItem15, Me.MenuS4, Me.ToolStripMenuItem16, Me.MenuS5})
        Me.SaleMenu.Name = "SaleMenu"
        Me.SaleMenu.Size = New System.Drawing.Size(72, 20)
        Me.SaleMenu.Text = "الم&ستودعات"
        '
        'MenuS1
        '
        Me.MenuS1.Image = CType(resources.GetObject("MenuS1.Image"), System.Drawing.Image)
        Me.MenuS1.Name = "MenuS1"
        Me.MenuS1.Size = New System.Drawing.Size(207, 22)
        Me.MenuS1.Text = "جرد المستودعات"
        '
        'ToolStripMenuItem12
        '
        Me.ToolStripMenuItem12.Name = "ToolStripMenuItem12"
        Me.ToolStripMenuItem12.Size = New System.Drawing.Size(204, 6)
        '
        'MenuS2
        '
        Me.MenuS2.Image = CType(resources.GetObject("MenuS2.Image"), System.Drawing.Image)
        Me.MenuS2.Name = "MenuS2"
        Me.MenuS2.Size = New System.Drawing.Size(207, 22)
        Me.MenuS2.Text = "إيصالات تسليم البضائع"
        '
        'ToolStripMenuItem11
        '
        Me.ToolStripMenuItem11.Name = "ToolStripMenuItem11"
        Me.ToolStripMenuItem11.Size = New System.Drawing.Size(204, 6)
        '
        'MenuS3
        '
        Me.MenuS3.Image = CType(resources.GetObject("MenuS3.Image"), System.Drawing.Image)
        Me.MenuS3.Name = "MenuS3"
        Me.MenuS3.Size = New System.Drawing.Size(207, 22)
        Me.MenuS3.Text = "جدول تحميل البضائع ..."
        '
        'ToolStripMenuItem15
        '
        Me.ToolStripMenuItem15.Name = "ToolStripMenuItem15"
        Me.ToolStripMenuItem15.Size = New System.Drawing.Size(204, 6)
        '
        'MenuS4
        '
        Me.MenuS4.Image = CType(resources.GetObject("MenuS4.Image"), System.Drawing.Image)
        Me.MenuS4.Name = "MenuS4"
        Me.MenuS4.Size = New System.Drawing.Size(207, 22)
        Me.MenuS4.Text = "ضبط حركة البضائع مع الرحلة"
        '
        'ToolStripMenuItem16
        '
        Me.ToolStripMenuItem16.Name = "ToolStripMenuItem16"
        Me.ToolStripMenuItem16.Size = New System.Drawing.Size(204, 6)
        '
        'MenuS5
        '
        Me.MenuS5.Image = CType(resources.GetObject("MenuS5.Image"), System.Drawing.Image)
        Me.MenuS5.Name = "MenuS5"
        Me.MenuS5.Size = New System.Drawing.Size(207, 22)
        Me.MenuS5.Text = "جدول تفريغ البضائع ..."
        '
        'ServicesMenu
        '
        Me.ServicesMenu.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuZ1, Me.ToolStripMenuItem17, Me.MenuZ2, Me.ToolStripMenuItem31, Me.MenuZ3})
        Me.ServicesMenu.Name = "ServicesMenu"
        Me.ServicesMenu.Size = New System.Drawing.Size(54, 20)
        Me.ServicesMenu.Text = "ال&خدمات"
        '
        'MenuZ1
        '
        Me.MenuZ1.Image = CType(resources.GetObject("MenuZ1.Image"), System.Drawing.Image)
        Me.MenuZ1.Name = "MenuZ1"
        Me.MenuZ1.ShortcutKeys = CType((System.Windows.Forms.Keys.Alt Or System.Windows.Forms.Keys.C), System.Windows.Forms.Keys)
        Me.MenuZ1.Size = New System.Drawing.Size(170, 22)
        Me.MenuZ1.Text = "الآلة الحاسبة"
        '
        'ToolStripMenuItem17
        '
        Me.ToolStripMenuItem17.Name = "ToolStripMenuItem17"
        Me.ToolStripMenuItem17.Size = New System.Drawing.Size(167, 6)
        '
        'MenuZ2
        '
        Me.MenuZ2.Image = CType(resources.GetObject("MenuZ2.Image"), System.Drawing.Image)
        Me.MenuZ2.Name = "MenuZ2"
        Me.MenuZ2.Size = New System.Drawing.Size(170, 22)
        Me.MenuZ2.Text = "إعادة ترتيب الأرصدة"
        '
        'ToolStripMenuItem31
        '
        Me.ToolStripMenuItem31.Name = "ToolStripMenuItem31"
        Me.ToolStripMenuItem31.Size = New System.Drawing.Size(167, 6)
        '
        'MenuZ3
        '
        Me.MenuZ3.Image = CType(resources.GetObject("MenuZ3.Image"), System.Drawing.Image)
        Me.MenuZ3.Name = "MenuZ3"
        Me.MenuZ3.Size = New System.Drawing.Size(170, 22)
        Me.MenuZ3.Text = "حول البرنامج"
        '
        'ToolStrip1
        '
        Me.ToolStrip1.ImageScalingSize = New System.Drawing.Size(32, 32)
        Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolF2, Me.ToolStripSeparator1, Me.ToolA1, Me.ToolA2, Me.ToolStripSeparator2, Me.ToolQ1, Me.ToolQ2, Me.ToolQ3, Me.ToolStripSeparator3, Me.ToolB1, Me.ToolB3, Me.ToolB2, Me.ToolStripSeparator4, Me.ToolB4, Me.ToolStripSeparator5, Me.ToolI3, Me.ToolStripSeparator6, Me.ToolS1, Me.ToolS2, Me.ToolStripSeparator11, Me.ToolExit})
        Me.ToolStrip1.Location = New System.Drawing.Point(0, 24)
        Me.ToolStrip1.Name = "ToolStrip1"
        Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
        Me.ToolStrip1.Size = New System.Drawing.Size(751, 54)
        Me.ToolStrip1.Stretch = True
        Me.ToolStrip1.TabIndex = 6
        Me.ToolStrip1.Text = "مجموعة البرامج المطورة"
        '
        'ToolF2
        '
        Me.ToolF2.AutoSize = False
        Me.ToolF2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ToolF2.Image = CType(resources.GetObject("ToolF2.Image"), System.Drawing.Image)
        Me.ToolF2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolF2.Name = "ToolF2"
        Me.ToolF2.Size = New System.Drawing.Size(80, 51)
        Me.ToolF2.Text = "قاعدة البيانات"
        Me.ToolF2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolF2.ToolTipText = "فتح قاعدة البيانات"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(6, 54)
        '
        'ToolA1
        '
        Me.ToolA1.AutoSize = False
        Me.ToolA1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolA1.Image = CType(resources.GetObject("ToolA1.Image"), System.Drawing.Image)
        Me.ToolA1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolA1.Name = "ToolA1"
        Me.ToolA1.Size = New System.Drawing.Size(80, 51)
        Me.ToolA1.Text = "الحسابات"
        Me.ToolA1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolA1.ToolTipText = "قائمة بطاقات الحسابات"
        '
        'ToolA2
        '
        Me.ToolA2.AutoSize = False
        Me.ToolA2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ToolA2.Image = CType(resources.GetObject("ToolA2.Image"), System.Drawing.Image)
        Me.ToolA2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolA2.Name = "ToolA2"
        Me.ToolA2.Size = New System.Drawing.Size(80, 51)
        Me.ToolA2.Text = "حركة حساب"
        Me.ToolA2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolA2.ToolTipText = "حركة حساب محدد"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(6, 54)
        '
        'ToolQ1
        '
        Me.ToolQ1.AutoSize = False
        Me.ToolQ1.BackColor = System.Drawing.Color.Lavender
        Me.ToolQ1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ToolQ1.Image = CType(resources.GetObject("ToolQ1.Image"), System.Drawing.Image)
        Me.ToolQ1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolQ1.Name = "ToolQ1"
        Me.ToolQ1.Size = New System.Drawing.Size(80, 51)
        Me.ToolQ1.Text = "سندات القيد"
        Me.ToolQ1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolQ1.ToolTipText = "تنظيم سندات القيد"
        '
        'ToolQ2
        '
        Me.ToolQ2.AutoSize = False
        Me.ToolQ2.BackColor = System.Drawing.Color.Lavender
        Me.ToolQ2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ToolQ2.Image = CType(resources.GetObject("ToolQ2.Image"), System.Drawing.Image)
        Me.ToolQ2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolQ2.Name = "ToolQ2"
        Me.ToolQ2.Size = New System.Drawing.Size(80, 51)
        Me.ToolQ2.Text = "سندات نقدية"
        Me.ToolQ2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolQ2.ToolTipText = "تنظيم السندات النقدية"
        '
        'ToolQ3
        '
        Me.ToolQ3.AutoSize = False
        Me.ToolQ3.BackColor = System.Drawing.Color.Lavender
        Me.ToolQ3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolQ3.Image = CType(resources.GetObject("ToolQ3.Image"), System.Drawing.Image)
        Me.ToolQ3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolQ3.Name = "ToolQ3"
        Me.ToolQ3.Size = New System.Drawing.Size(80, 51)
        Me.ToolQ3.Text = "إيصالات نقدية"
        Me.ToolQ3.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolQ3.ToolTipText = "تنظيم إيصالات الدفع والقبض"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(6, 54)
        '
        'ToolB1
        '
        Me.ToolB1.AutoSize = False
        Me.ToolB1.BackColor = System.Drawing.Color.Lavender
        Me.ToolB1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolB1.Image = CType(resources.GetObject("ToolB1.Image"), System.Drawing.Image)
        Me.ToolB1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolB1.Name = "ToolB1"
        Me.ToolB1.Size = New System.Drawing.Size(80, 51)
        Me.ToolB1.Text = "بيانات التعبئة"
        Me.ToolB1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolB1.ToolTipText = "بيانات التعبئة والمفردات"
        '
        'ToolB3
        '
        Me.ToolB3.AutoSize = False
        Me.ToolB3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolB3.Image = CType(resources.GetObject("ToolB3.Image"), System.Drawing.Image)
        Me.ToolB3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolB3.Name = "ToolB3"
        Me.ToolB3.Size = New System.Drawing.Size(80, 51)
        Me.ToolB3.Text = "إشعار إستلام"
        Me.ToolB3.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolB3.ToolTipText = "إشعارات استلام البضائع"
        '
        'ToolB2
        '
        Me.ToolB2.AutoSize = False
        Me.ToolB2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ToolB2.Image = CType(resources.GetObject("ToolB2.Image"), System.Drawing.Image)
        Me.ToolB2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolB2.Name = "ToolB2"
        Me.ToolB2.Size = New System.Drawing.Size(80, 51)
        Me.ToolB2.Text = "فواتير الشحن"
        Me.ToolB2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolB2.ToolTipText = "فواتير الشحن والشهادات"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.BackColor = System.Drawing.Color.Lavender
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(6, 54)
        '
        'ToolB4
        '
        Me.ToolB4.AutoSize = False
        Me.ToolB4.BackColor = System.Drawing.Color.Lavender
        Me.ToolB4.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolB4.Image = CType(resources.GetObject("ToolB4.Image"), System.Drawing.Image)
        Me.ToolB4.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolB4.Name = "ToolB4"
        Me.ToolB4.Size = New System.Drawing.Size(80, 51)
        Me.ToolB4.Text = "الزبائن"
        Me.ToolB4.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolB4.ToolTipText = "قائمة بطاقات الزبائن"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.BackColor = System.Drawing.Color.Lavender
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(6, 54)
        '
        'ToolI3
        '
        Me.ToolI3.AutoSize = False
        Me.ToolI3.BackColor = System.Drawing.Color.Lavender
        Me.ToolI3.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolI3.Image = CType(resources.GetObject("ToolI3.Image"), System.Drawing.Image)
        Me.ToolI3.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolI3.Name = "ToolI3"
        Me.ToolI3.Size = New System.Drawing.Size(80, 51)
        Me.ToolI3.Text = "كشوف مختلفة"
        Me.ToolI3.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolI3.ToolTipText = "كشوف مختلفة للإرساليات"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(6, 6)
        '
        'ToolS1
        '
        Me.ToolS1.AutoSize = False
        Me.ToolS1.BackColor = System.Drawing.Color.Lavender
        Me.ToolS1.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.ToolS1.Image = CType(resources.GetObject("ToolS1.Image"), System.Drawing.Image)
        Me.ToolS1.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolS1.Name = "ToolS1"
        Me.ToolS1.Size = New System.Drawing.Size(80, 51)
        Me.ToolS1.Text = "الجرد"
        Me.ToolS1.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolS1.ToolTipText = "جرد المستودعات"
        '
        'ToolS2
        '
        Me.ToolS2.AutoSize = False
        Me.ToolS2.BackColor = System.Drawing.Color.Lavender
        Me.ToolS2.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ToolS2.Image = CType(resources.GetObject("ToolS2.Image"), System.Drawing.Image)
        Me.ToolS2.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolS2.Name = "ToolS2"
        Me.ToolS2.Size = New System.Drawing.Size(80, 51)
        Me.ToolS2.Text = "إيصال تسليم"
        Me.ToolS2.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolS2.ToolTipText = "إيصالات تسليم البضائع"
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.BackColor = System.Drawing.Color.Lavender
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        Me.ToolStripSeparator11.Size = New System.Drawing.Size(6, 54)
        '
        'ToolExit
        '
        Me.ToolExit.AutoSize = False
        Me.ToolExit.BackColor = System.Drawing.Color.Lavender
        Me.ToolExit.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.ToolExit.Image = CType(resources.GetObject("ToolExit.Image"), System.Drawing.Image)
        Me.ToolExit.ImageTransparentColor = System.Drawing.Color.Magenta
        Me.ToolExit.Name = "ToolExit"
        Me.ToolExit.Size = New System.Drawing.Size(80, 51)
        Me.ToolExit.Text = "الخروج"
        Me.ToolExit.TextImageRelation = System.Windows.Forms.TextImageRelation.ImageAboveText
        Me.ToolExit.ToolTipText = "خروج من البرنامج"
        '
        'AnalogClock1
        '
        Me.AnalogClock1.BackColor = System.Drawing.Color.Navy
        Me.AnalogClock1.BackgroundImageLayout = System.Windows.Forms.ImageLayout.None
        Me.AnalogClock1.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.AnalogClock1.Location = New System.Drawing.Point(12, 91)
        Me.AnalogClock1.MinimumSize = New System.Drawing.Size(125, 125)
        Me.AnalogClock1.Name = "AnalogClock1"
        Me.AnalogClock1.Size = New System.Drawing.Size(200, 200)
        Me.AnalogClock1.TabIndex = 9
        Me.AnalogClock1.Text = "Clock"
        Me.AnalogClock1.Theme = Analog.AnalogClock.Themes.Turquoise
        Me.AnalogClock1.ThemeDotColor = System.Drawing.Color.Yellow
        Me.AnalogClock1.ThemeImage = CType(resources.GetObject("AnalogClock1.ThemeImage"), System.Drawing.Image)
        Me.AnalogClock1.ThemeMask = Analog.AnalogClock.Masks.Arabic
        '
        'Panel1
        '
        Me.Panel1.BackColor = System.Drawing.Color.Black
        Me.Panel1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Font = New System.Drawing.Font("Times New Roman", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.Panel1.Location = New System.Drawing.Point(0, 385)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(751, 24)
        Me.Panel1.TabIndex = 14
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.BackColor = System.Drawing.Color.Black
        Me.Label1.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        Me.Label1.ForeColor = System.Drawing.Color.White
        Me.Label1.ImeMode = System.Windows.Forms.ImeMode.NoControl
        Me.Label1.Location = New System.Drawing.Point(3, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(0, 14)
        Me.Label1.TabIndex = 5
        '
        'Timer2
        '
        Me.Timer2.Interval = 30
        '
        'FileListBox1
        '
        Me.FileListBox1.FormattingEnabled = True
        Me.FileListBox1.Location = New System.Drawing.Point(12, 307)
        Me.FileListBox1.Name = "FileListBox1"
        Me.FileListBox1.Pattern = "*.bak"
        Me.FileListBox1.Size = New System.Drawing.Size(120, 43)
        Me.FileListBox1.TabIndex = 6
        Me.FileListBox1.Visible = False
        '
        'FrmMain
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Lavender
        Me.BackgroundImageLayout = System.Windows.Forms.ImageLayout.Stretch
        Me.ClientSize = New System.Drawing.Size(751, 433)
        Me.Controls.Add(Me.FileListBox1)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.AnalogClock1)
        Me.Controls.Add(Me.ToolStrip1)
        Me.Controls.Add(Me.MenuStrip1)
        Me.Controls.Add(Me.StatusStrip1)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.IsMdiContainer = True
        Me.MainMenuStrip = Me.MenuStrip1
        Me.Name = "FrmMain"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.Text = "مجموعة البرامج المطورة - برنامج الشحن الدولي"
        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        Me.ToolStrip1.ResumeLayout(False)
        Me.ToolStrip1.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
