<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmIA3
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
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FrmIA3))
    Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle8 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
    Me.ToolStrip1 = New System.Windows.Forms.ToolStrip()
    Me.P01 = New System.Windows.Forms.ToolStripButton()
    Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
    Me.P02 = New System.Windows.Forms.ToolStripButton()
    Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
    Me.P05 = New System.Windows.Forms.ToolStripButton()
    Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
    Me.P03 = New System.Windows.Forms.ToolStripButton()
    Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
    Me.P11 = New System.Windows.Forms.ToolStripButton()
    Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
    Me.P04 = New System.Windows.Forms.ToolStripButton()
    Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
    Me.P06 = New System.Windows.Forms.ToolStripButton()
    Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
    Me.P12 = New System.Windows.Forms.ToolStripButton()
    Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
    Me.P09 = New System.Windows.Forms.ToolStripButton()
    Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
    Me.P08 = New System.Windows.Forms.ToolStripButton()
    Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
    Me.P07 = New System.Windows.Forms.ToolStripButton()
    Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
    Me.GroupBox1 = New System.Windows.Forms.GroupBox()
    Me.Stock = New System.Windows.Forms.ComboBox()
    Me.Label9 = New System.Windows.Forms.Label()
    Me.Code2 = New System.Windows.Forms.RadioButton()
    Me.Code1 = New System.Windows.Forms.RadioButton()
    Me.Check8 = New System.Windows.Forms.CheckBox()
    Me.Check6 = New System.Windows.Forms.CheckBox()
    Me.Check4 = New System.Windows.Forms.CheckBox()
    Me.Check3 = New System.Windows.Forms.CheckBox()
    Me.Check2 = New System.Windows.Forms.CheckBox()
    Me.Check1 = New System.Windows.Forms.CheckBox()
    Me.Goods = New System.Windows.Forms.TextBox()
    Me.Label6 = New System.Windows.Forms.Label()
    Me.Note = New System.Windows.Forms.TextBox()
    Me.Label3 = New System.Windows.Forms.Label()
    Me.T_NumErs = New System.Windows.Forms.ComboBox()
    Me.F_NumErs = New System.Windows.Forms.ComboBox()
    Me.Check5 = New System.Windows.Forms.CheckBox()
    Me.Check7 = New System.Windows.Forms.CheckBox()
    Me.FDate = New System.Windows.Forms.DateTimePicker()
    Me.TDate = New System.Windows.Forms.DateTimePicker()
    Me.Label7 = New System.Windows.Forms.Label()
    Me.Label8 = New System.Windows.Forms.Label()
    Me.City = New System.Windows.Forms.ComboBox()
    Me.TNameA = New System.Windows.Forms.TextBox()
    Me.FNameA = New System.Windows.Forms.TextBox()
    Me.Label4 = New System.Windows.Forms.Label()
    Me.Label5 = New System.Windows.Forms.Label()
    Me.Label2 = New System.Windows.Forms.Label()
    Me.Label1 = New System.Windows.Forms.Label()
    Me.DG2 = New System.Windows.Forms.DataGridView()
    Me.Column1 = New System.Windows.Forms.DataGridViewCheckBoxColumn()
    Me.SubTotal = New System.Windows.Forms.StatusStrip()
    Me.TTard = New System.Windows.Forms.ToolStripStatusLabel()
    Me.TKg = New System.Windows.Forms.ToolStripStatusLabel()
    Me.TSum1 = New System.Windows.Forms.ToolStripStatusLabel()
    Me.TSum2 = New System.Windows.Forms.ToolStripStatusLabel()
    Me.TSum3 = New System.Windows.Forms.ToolStripStatusLabel()
    Me.DG1 = New System.Windows.Forms.DataGridView()
    Me.ToolStrip1.SuspendLayout()
    Me.GroupBox1.SuspendLayout()
    CType(Me.DG2, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SubTotal.SuspendLayout()
    CType(Me.DG1, System.ComponentModel.ISupportInitialize).BeginInit()
    Me.SuspendLayout()
    '
    'ToolStrip1
    '
    Me.ToolStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.P01, Me.ToolStripSeparator1, Me.P02, Me.ToolStripSeparator10, Me.P05, Me.ToolStripSeparator2, Me.P03, Me.ToolStripSeparator3, Me.P11, Me.ToolStripSeparator9, Me.P04, Me.ToolStripSeparator4, Me.P06, Me.ToolStripSeparator6, Me.P12, Me.ToolStripSeparator13, Me.P09, Me.ToolStripSeparator7, Me.P08, Me.ToolStripSeparator8, Me.P07, Me.ToolStripSeparator5})
    resources.ApplyResources(Me.ToolStrip1, "ToolStrip1")
    Me.ToolStrip1.Name = "ToolStrip1"
    Me.ToolStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.Professional
    '
    'P01
    '
    resources.ApplyResources(Me.P01, "P01")
    Me.P01.ForeColor = System.Drawing.Color.Purple
    Me.P01.Name = "P01"
    '
    'ToolStripSeparator1
    '
    Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
    resources.ApplyResources(Me.ToolStripSeparator1, "ToolStripSeparator1")
    '
    'P02
    '
    resources.ApplyResources(Me.P02, "P02")
    Me.P02.ForeColor = System.Drawing.Color.Purple
    Me.P02.Name = "P02"
    '
    'ToolStripSeparator10
    '
    Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
    resources.ApplyResources(Me.ToolStripSeparator10, "ToolStripSeparator10")
    '
    'P05
    '
    resources.ApplyResources(Me.P05, "P05")
    Me.P05.ForeColor = System.Drawing.Color.Purple
    Me.P05.Name = "P05"
    '
    'ToolStripSeparator2
    '
    Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
    resources.ApplyResources(Me.ToolStripSeparator2, "ToolStripSeparator2")
    '
    'P03
    '
    resources.ApplyResources(Me.P03, "P03")
    Me.P03.ForeColor = System.Drawing.Color.Purple
    Me.P03.Name = "P03"
    '
    'ToolStripSeparator3
    '
    Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
    resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
    '
    'P11
    '
    resources.ApplyResources(Me.P11, "P11")
    Me.P11.ForeColor = System.Drawing.Color.Purple
    Me.P11.Name = "P11"
    '
    'ToolStripSeparator9
    '
    Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
    resources.ApplyResources(Me.ToolStripSeparator9, "ToolStripSeparator9")
    '
    'P04
    '
    resources.ApplyResources(Me.P04, "P04")
    Me.P04.ForeColor = System.Drawing.Color.Purple
    Me.P04.Name = "P04"
    '
    'ToolStripSeparator4
    '
    Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
    resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
    '
    'P06
    '
    resources.ApplyResources(Me.P06, "P06")
    Me.P06.ForeColor = System.Drawing.Color.Purple
    Me.P06.Name = "P06"
    '
    'ToolStripSeparator6
    '
    Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
    resources.ApplyResources(Me.ToolStripSeparator6, "ToolStripSeparator6")
    '
    'P12
    '
    resources.ApplyResources(Me.P12, "P12")
    Me.P12.ForeColor = System.Drawing.Color.Purple
    Me.P12.Name = "P12"
    '
    'ToolStripSeparator13
    '
    Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
    resources.ApplyResources(Me.ToolStripSeparator13, "ToolStripSeparator13")
    '
    'P09
    '
    resources.ApplyResources(Me.P09, "P09")
    Me.P09.ForeColor = System.Drawing.Color.Purple
    Me.P09.Name = "P09"
    '
    'ToolStripSeparator7
    '
    Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
    resources.ApplyResources(Me.ToolStripSeparator7, "ToolStripSeparator7")
    '
    'P08
    '
    resources.ApplyResources(Me.P08, "P08")
    Me.P08.ForeColor = System.Drawing.Color.Purple
    Me.P08.Name = "P08"
    '
    'ToolStripSeparator8
    '
    Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
    resources.ApplyResources(Me.ToolStripSeparator8, "ToolStripSeparator8")
    '
    'P07
    '
    resources.ApplyResources(Me.P07, "P07")
    Me.P07.ForeColor = System.Drawing.Color.Purple
    Me.P07.Name = "P07"
    '
    'ToolStripSeparator5
    '
    Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
    resources.ApplyResources(Me.ToolStripSeparator5, "ToolStripSeparator5")
    '
    'GroupBox1
    '
    Me.GroupBox1.Controls.Add(Me.Stock)
    Me.GroupBox1.Controls.Add(Me.Label9)
    Me.GroupBox1.Controls.Add(Me.Code2)
    Me.GroupBox1.Controls.Add(Me.Code1)
    Me.GroupBox1.Controls.Add(Me.Check8)
    Me.GroupBox1.Controls.Add(Me.Check6)
    Me.GroupBox1.Controls.Add(Me.Check4)
    Me.GroupBox1.Controls.Add(Me.Check3)
    Me.GroupBox1.Controls.Add(Me.Check2)
    Me.GroupBox1.Controls.Add(Me.Check1)
    Me.GroupBox1.Controls.Add(Me.Goods)
    Me.GroupBox1.Controls.Add(Me.Label6)
    Me.GroupBox1.Controls.Add(Me.Note)
    Me.GroupBox1.Controls.Add(Me.Label3)
    Me.GroupBox1.Controls.Add(Me.T_NumErs)
    Me.GroupBox1.Controls.Add(Me.F_NumErs)
    Me.GroupBox1.Controls.Add(Me.Check5)
    Me.GroupBox1.Controls.Add(Me.Check7)
    Me.GroupBox1.Controls.Add(Me.FDate)
    Me.GroupBox1.Controls.Add(Me.TDate)
    Me.GroupBox1.Controls.Add(Me.Label7)
    Me.GroupBox1.Controls.Add(Me.Label8)
    Me.GroupBox1.Controls.Add(Me.City)
    Me.GroupBox1.Controls.Add(Me.TNameA)
    Me.GroupBox1.Controls.Add(Me.FNameA)
    Me.GroupBox1.Controls.Add(Me.Label4)
    Me.GroupBox1.Controls.Add(Me.Label5)
    Me.GroupBox1.Controls.Add(Me.Label2)
    Me.GroupBox1.Controls.Add(Me.Label1)
    Me.GroupBox1.ForeColor = System.Drawing.Color.Purple
    resources.ApplyResources(Me.GroupBox1, "GroupBox1")
    Me.GroupBox1.Name = "GroupBox1"
    Me.GroupBox1.TabStop = False
    '
    'Stock
    '
    Me.Stock.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
    Me.Stock.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
    Me.Stock.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
    resources.ApplyResources(Me.Stock, "Stock")
    Me.Stock.FormattingEnabled = True
    Me.Stock.Name = "Stock"
    '
    'Label9
    '
    resources.ApplyResources(Me.Label9, "Label9")
    Me.Label9.ForeColor = System.Drawing.Color.Navy
    Me.Label9.Name = "Label9"
    '
    'Code2
    '
    resources.ApplyResources(Me.Code2, "Code2")
    Me.Code2.Name = "Code2"
    Me.Code2.UseVisualStyleBackColor = True
    '
    'Code1
    '
    resources.ApplyResources(Me.Code1, "Code1")
    Me.Code1.Name = "Code1"
    Me.Code1.UseVisualStyleBackColor = True
    '
    'Check8
    '
    resources.ApplyResources(Me.Check8, "Check8")
    Me.Check8.Name = "Check8"
    Me.Check8.UseVisualStyleBackColor = True
    '
    'Check6
    '
    resources.ApplyResources(Me.Check6, "Check6")
    Me.Check6.Name = "Check6"
    Me.Check6.UseVisualStyleBackColor = True
    '
    'Check4
    '
    resources.ApplyResources(Me.Check4, "Check4")
    Me.Check4.Name = "Check4"
    Me.Check4.UseVisualStyleBackColor = True
    '
    'Check3
    '
    resources.ApplyResources(Me.Check3, "Check3")
    Me.Check3.Name = "Check3"
    Me.Check3.UseVisualStyleBackColor = True
    '
    'Check2
    '
    resources.ApplyResources(Me.Check2, "Check2")
    Me.Check2.Name = "Check2"
    Me.Check2.UseVisualStyleBackColor = True
    '
    'Check1
    '
    resources.ApplyResources(Me.Check1, "Check1")
    Me.Check1.Name = "Check1"
    Me.Check1.UseVisualStyleBackColor = True
    '
    'Goods
    '
    Me.Goods.BackColor = System.Drawing.Color.White
    resources.ApplyResources(Me.Goods, "Goods")
    Me.Goods.Name = "Goods"
    '
    'Label6
    '
    resources.ApplyResources(Me.Label6, "Label6")
    Me.Label6.ForeColor = System.Drawing.Color.Navy
    Me.Label6.Name = "Label6"
    '
    'Note
    '
    Me.Note.BackColor = System.Drawing.Color.White
    resources.ApplyResources(Me.Note, "Note")
    Me.Note.Name = "Note"
    '
    'Label3
    '
    resources.ApplyResources(Me.Label3, "Label3")
    Me.Label3.ForeColor = System.Drawing.Color.Navy
    Me.Label3.Name = "Label3"
    '
    'T_NumErs
    '
    Me.T_NumErs.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
    Me.T_NumErs.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
    resources.ApplyResources(Me.T_NumErs, "T_NumErs")
    Me.T_NumErs.FormattingEnabled = True
    Me.T_NumErs.Name = "T_NumErs"
    '
    'F_NumErs
    '
    Me.F_NumErs.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
    Me.F_NumErs.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
    resources.ApplyResources(Me.F_NumErs, "F_NumErs")
    Me.F_NumErs.FormattingEnabled = True
    Me.F_NumErs.Name = "F_NumErs"
    '
    'Check5
    '
    resources.ApplyResources(Me.Check5, "Check5")
    Me.Check5.Name = "Check5"
    Me.Check5.UseVisualStyleBackColor = True
    '
    'Check7
    '
    resources.ApplyResources(Me.Check7, "Check7")
    Me.Check7.Name = "Check7"
    Me.Check7.UseVisualStyleBackColor = True
    '
    'FDate
    '
    resources.ApplyResources(Me.FDate, "FDate")
    Me.FDate.CalendarForeColor = System.Drawing.Color.Navy
    Me.FDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
    Me.FDate.Name = "FDate"
    '
    'TDate
    '
    resources.ApplyResources(Me.TDate, "TDate")
    Me.TDate.CalendarForeColor = System.Drawing.Color.Navy
    Me.TDate.Format = System.Windows.Forms.DateTimePickerFormat.[Short]
    Me.TDate.Name = "TDate"
    '
    'Label7
    '
    resources.ApplyResources(Me.Label7, "Label7")
    Me.Label7.ForeColor = System.Drawing.Color.Navy
    Me.Label7.Name = "Label7"
    '
    'Label8
    '
    resources.ApplyResources(Me.Label8, "Label8")
    Me.Label8.ForeColor = System.Drawing.Color.Navy
    Me.Label8.Name = "Label8"
    '
    'City
    '
    Me.City.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend
    Me.City.AutoCompleteSource = System.Windows.Forms.AutoCompleteSource.ListItems
    resources.ApplyResources(Me.City, "City")
    Me.City.FormattingEnabled = True
    Me.City.Name = "City"
    '
    'TNameA
    '
    Me.TNameA.BackColor = System.Drawing.Color.White
    resources.ApplyResources(Me.TNameA, "TNameA")
    Me.TNameA.Name = "TNameA"
    '
    'FNameA
    '
    Me.FNameA.BackColor = System.Drawing.Color.White
    resources.ApplyResources(Me.FNameA, "FNameA")
    Me.FNameA.Name = "FNameA"
    '
    'Label4
    '
    resources.ApplyResources(Me.Label4, "Label4")
    Me.Label4.ForeColor = System.Drawing.Color.Navy
    Me.Label4.Name = "Label4"
    '
    'Label5
    '
    resources.ApplyResources(Me.Label5, "Label5")
    Me.Label5.ForeColor = System.Drawing.Color.Navy
    Me.Label5.Name = "Label5"
    '
    'Label2
    '
    resources.ApplyResources(Me.Label2, "Label2")
    Me.Label2.ForeColor = System.Drawing.Color.Navy
    Me.Label2.Name = "Label2"
    '
    'Label1
    '
    resources.ApplyResources(Me.Label1, "Label1")
    Me.Label1.ForeColor = System.Drawing.Color.Navy
    Me.Label1.Name = "Label1"
    '
    'DG2
    '
    Me.DG2.AllowUserToAddRows = False
    Me.DG2.AllowUserToDeleteRows = False
    DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
    Me.DG2.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle2
    Me.DG2.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    DataGridViewCellStyle8.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
    DataGridViewCellStyle8.BackColor = System.Drawing.Color.Lavender
    DataGridViewCellStyle8.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DataGridViewCellStyle8.ForeColor = System.Drawing.Color.Navy
    DataGridViewCellStyle8.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle8.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle8.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
    Me.DG2.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle8
    Me.DG2.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    Me.DG2.Columns.AddRange(New System.Windows.Forms.DataGridViewColumn() {Me.Column1})
    DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Window
    DataGridViewCellStyle6.Font = New System.Drawing.Font("Tahoma", 9.0!)
    DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.ControlText
    DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
    Me.DG2.DefaultCellStyle = DataGridViewCellStyle6
    Me.DG2.EnableHeadersVisualStyles = False
    resources.ApplyResources(Me.DG2, "DG2")
    Me.DG2.Name = "DG2"
    Me.DG2.ReadOnly = True
    Me.DG2.RowHeadersVisible = False
    Me.DG2.RowTemplate.DefaultCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
    Me.DG2.RowTemplate.ReadOnly = True
    Me.DG2.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
    Me.DG2.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
    Me.DG2.StandardTab = True
    '
    'Column1
    '
    resources.ApplyResources(Me.Column1, "Column1")
    Me.Column1.Name = "Column1"
    Me.Column1.ReadOnly = True
    '
    'SubTotal
    '
    Me.SubTotal.BackColor = System.Drawing.Color.Black
    Me.SubTotal.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.TTard, Me.TKg, Me.TSum1, Me.TSum2, Me.TSum3})
    resources.ApplyResources(Me.SubTotal, "SubTotal")
    Me.SubTotal.Name = "SubTotal"
    Me.SubTotal.ShowItemToolTips = True
    Me.SubTotal.SizingGrip = False
    '
    'TTard
    '
    resources.ApplyResources(Me.TTard, "TTard")
    Me.TTard.AutoToolTip = True
    Me.TTard.ForeColor = System.Drawing.Color.Yellow
    Me.TTard.Name = "TTard"
    '
    'TKg
    '
    resources.ApplyResources(Me.TKg, "TKg")
    Me.TKg.AutoToolTip = True
    Me.TKg.ForeColor = System.Drawing.Color.Yellow
    Me.TKg.Name = "TKg"
    '
    'TSum1
    '
    resources.ApplyResources(Me.TSum1, "TSum1")
    Me.TSum1.AutoToolTip = True
    Me.TSum1.ForeColor = System.Drawing.Color.Yellow
    Me.TSum1.Name = "TSum1"
    '
    'TSum2
    '
    resources.ApplyResources(Me.TSum2, "TSum2")
    Me.TSum2.AutoToolTip = True
    Me.TSum2.ForeColor = System.Drawing.Color.Yellow
    Me.TSum2.Name = "TSum2"
    '
    'TSum3
    '
    resources.ApplyResources(Me.TSum3, "TSum3")
    Me.TSum3.AutoToolTip = True
    Me.TSum3.ForeColor = System.Drawing.Color.Yellow
    Me.TSum3.Name = "TSum3"
    '
    'DG1
    '
    Me.DG1.AllowUserToAddRows = False
    Me.DG1.AllowUserToDeleteRows = False
    DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
    Me.DG1.AlternatingRowsDefaultCellStyle = DataGridViewCellStyle5
    Me.DG1.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
    DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter
    DataGridViewCellStyle3.BackColor = System.Drawing.Color.Lavender
    DataGridViewCellStyle3.Font = New System.Drawing.Font("Tahoma", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
    DataGridViewCellStyle3.ForeColor = System.Drawing.Color.Navy
    DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
    Me.DG1.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle3
    Me.DG1.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
    DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
    DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Window
    DataGridViewCellStyle4.Font = New System.Drawing.Font("Tahoma", 9.0!)
    DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.ControlText
    DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
    DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
    DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
    Me.DG1.DefaultCellStyle = DataGridViewCellStyle4
    Me.DG1.EnableHeadersVisualStyles = False
    resources.ApplyResources(Me.DG1, "DG1")
    Me.DG1.Name = "DG1"
    Me.DG1.ReadOnly = True
    Me.DG1.RowHeadersVisible = False
    Me.DG1.RowTemplate.DefaultCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
    Me.DG1.RowTemplate.ReadOnly = True
    Me.DG1.RowTemplate.Resizable = System.Windows.Forms.DataGridViewTriState.[False]
    Me.DG1.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
    Me.DG1.StandardTab = True
    '
    'FrmIA3
    '
    resources.ApplyResources(Me, "$this")
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.BackColor = System.Drawing.Color.Lavender
    Me.Controls.Add(Me.DG1)
    Me.Controls.Add(Me.SubTotal)
    Me.Controls.Add(Me.DG2)
    Me.Controls.Add(Me.GroupBox1)
    Me.Controls.Add(Me.ToolStrip1)
    Me.KeyPreview = True
    Me.Name = "FrmIA3"
    Me.ShowInTaskbar = False
    Me.ToolStrip1.ResumeLayout(False)
    Me.ToolStrip1.PerformLayout()
    Me.GroupBox1.ResumeLayout(False)
    Me.GroupBox1.PerformLayout()
    CType(Me.DG2, System.ComponentModel.ISupportInitialize).EndInit()
    Me.SubTotal.ResumeLayout(False)
    Me.SubTotal.PerformLayout()
    CType(Me.DG1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
    Friend WithEvents ToolStrip1 As System.Windows.Forms.ToolStrip
  Friend WithEvents ToolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents P01 As System.Windows.Forms.ToolStripButton
  Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents P02 As System.Windows.Forms.ToolStripButton
  Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
  Friend WithEvents Label1 As System.Windows.Forms.Label
  Friend WithEvents Label5 As System.Windows.Forms.Label
  Friend WithEvents Label2 As System.Windows.Forms.Label
  Friend WithEvents DG2 As System.Windows.Forms.DataGridView
  Friend WithEvents SubTotal As System.Windows.Forms.StatusStrip
  Friend WithEvents P04 As System.Windows.Forms.ToolStripButton
  Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents P06 As System.Windows.Forms.ToolStripButton
  Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents P07 As System.Windows.Forms.ToolStripButton
  Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents P08 As System.Windows.Forms.ToolStripButton
  Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents P09 As System.Windows.Forms.ToolStripButton
  Friend WithEvents Label4 As System.Windows.Forms.Label
  Friend WithEvents TNameA As System.Windows.Forms.TextBox
  Friend WithEvents FNameA As System.Windows.Forms.TextBox
  Friend WithEvents City As System.Windows.Forms.ComboBox
  Friend WithEvents FDate As System.Windows.Forms.DateTimePicker
  Friend WithEvents TDate As System.Windows.Forms.DateTimePicker
  Friend WithEvents Label7 As System.Windows.Forms.Label
  Friend WithEvents Label8 As System.Windows.Forms.Label
  Friend WithEvents Check5 As System.Windows.Forms.CheckBox
  Friend WithEvents Check7 As System.Windows.Forms.CheckBox
  Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents P11 As System.Windows.Forms.ToolStripButton
  Friend WithEvents P12 As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents T_NumErs As System.Windows.Forms.ComboBox
    Friend WithEvents F_NumErs As System.Windows.Forms.ComboBox
    Friend WithEvents Goods As System.Windows.Forms.TextBox
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Note As System.Windows.Forms.TextBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents P03 As System.Windows.Forms.ToolStripButton
  Friend WithEvents ToolStripSeparator5 As System.Windows.Forms.ToolStripSeparator
  Friend WithEvents TTard As System.Windows.Forms.ToolStripStatusLabel
  Friend WithEvents TKg As System.Windows.Forms.ToolStripStatusLabel
  Friend WithEvents TSum1 As System.Windows.Forms.ToolStripStatusLabel
  Friend WithEvents TSum2 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents TSum3 As System.Windows.Forms.ToolStripStatusLabel
    Friend WithEvents Check4 As System.Windows.Forms.CheckBox
    Friend WithEvents Check3 As System.Windows.Forms.CheckBox
    Friend WithEvents Check2 As System.Windows.Forms.CheckBox
    Friend WithEvents Check1 As System.Windows.Forms.CheckBox
    Friend WithEvents Column1 As System.Windows.Forms.DataGridViewCheckBoxColumn
    Friend WithEvents Check6 As System.Windows.Forms.CheckBox
    Friend WithEvents Check8 As System.Windows.Forms.CheckBox
    Friend WithEvents Code1 As System.Windows.Forms.RadioButton
    Friend WithEvents Code2 As System.Windows.Forms.RadioButton
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents P05 As System.Windows.Forms.ToolStripButton
    Friend WithEvents DG1 As System.Windows.Forms.DataGridView
    Friend WithEvents Stock As System.Windows.Forms.ComboBox
    Friend WithEvents Label9 As System.Windows.Forms.Label
End Class
