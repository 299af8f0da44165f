<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmBN1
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
    Private TabNo As Integer

    ' The card is laid out in code: each label sits to the right of its field (the form reads right
    ' to left without mirroring the coordinates), fields are numbered for Tab in the order made.
    Private Sub Lbl(ByVal S As String, ByVal X As Integer, ByVal Y As Integer, ByVal P As Control)
        Dim L As New System.Windows.Forms.Label
        L.AutoSize = True
        L.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        L.ForeColor = System.Drawing.Color.Navy
        L.Location = New System.Drawing.Point(X, Y + 4)
        L.Text = S
        P.Controls.Add(L)
    End Sub
    Private Sub Put(ByVal C As System.Windows.Forms.Control, ByVal Nm As String, ByVal X As Integer, ByVal Y As Integer, ByVal W As Integer, ByVal P As Control, Optional ByVal RO As Boolean = False)
        C.Name = Nm
        C.Location = New System.Drawing.Point(X, Y)
        C.Size = New System.Drawing.Size(W, 23)
        C.Font = New System.Drawing.Font("Tahoma", 9.75!)
        If RO Then
            C.Enabled = False : C.BackColor = System.Drawing.Color.White : C.TabStop = False
        Else
            C.TabIndex = TabNo : TabNo += 1
        End If
        P.Controls.Add(C)
    End Sub
    Private Sub Col(ByVal Nm As String, ByVal Header As String, ByVal W As Integer, Optional ByVal RO As Boolean = False)
        Dim C As New System.Windows.Forms.DataGridViewTextBoxColumn
        C.Name = Nm : C.HeaderText = Header : C.Width = Math.Max(W, 5) : C.ReadOnly = RO
        C.SortMode = System.Windows.Forms.DataGridViewColumnSortMode.NotSortable
        If RO Then C.DefaultCellStyle.BackColor = System.Drawing.Color.Lavender
        Me.DG.Columns.Add(C)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox : Me.GroupBox2 = New System.Windows.Forms.GroupBox
        Me.GroupBox3 = New System.Windows.Forms.GroupBox : Me.GroupBox4 = New System.Windows.Forms.GroupBox
        Me.GroupBox5 = New System.Windows.Forms.GroupBox
        Me.SNumRec = New System.Windows.Forms.TextBox : Me.SDate = New System.Windows.Forms.DateTimePicker
        Me.City = New System.Windows.Forms.ComboBox : Me.NumErs = New System.Windows.Forms.ComboBox
        Me.Text10 = New System.Windows.Forms.TextBox : Me.FromTard = New System.Windows.Forms.TextBox
        Me.ToTard = New System.Windows.Forms.TextBox : Me.NumTard = New System.Windows.Forms.TextBox
        Me.KgAll = New System.Windows.Forms.TextBox : Me.KgS = New System.Windows.Forms.TextBox
        Me.Text04 = New System.Windows.Forms.ComboBox : Me.Goods = New System.Windows.Forms.TextBox
        Me.F_Code = New System.Windows.Forms.TextBox : Me.FNameA = New System.Windows.Forms.TextBox
        Me.FAddrA = New System.Windows.Forms.TextBox : Me.FPhone = New System.Windows.Forms.TextBox
        Me.FNameE = New System.Windows.Forms.TextBox : Me.FAddrE = New System.Windows.Forms.TextBox
        Me.T_Code = New System.Windows.Forms.TextBox : Me.TNameA = New System.Windows.Forms.TextBox
        Me.TAddrA = New System.Windows.Forms.TextBox : Me.TPhone = New System.Windows.Forms.TextBox
        Me.TNameE = New System.Windows.Forms.TextBox : Me.TAddrE = New System.Windows.Forms.TextBox
        Me.O_Code = New System.Windows.Forms.TextBox : Me.ONameA = New System.Windows.Forms.TextBox
        Me.OAddrA = New System.Windows.Forms.TextBox : Me.OPhone = New System.Windows.Forms.TextBox
        Me.ONameE = New System.Windows.Forms.TextBox : Me.OAddrE = New System.Windows.Forms.TextBox
        Me.DG = New System.Windows.Forms.DataGridView
        Me.Code1 = New System.Windows.Forms.RadioButton : Me.Code2 = New System.Windows.Forms.RadioButton
        Me.Code3 = New System.Windows.Forms.RadioButton : Me.Code4 = New System.Windows.Forms.RadioButton
        Me.SCode1 = New System.Windows.Forms.TextBox : Me.Name1 = New System.Windows.Forms.TextBox
        Me.SCode2 = New System.Windows.Forms.TextBox : Me.Name2 = New System.Windows.Forms.TextBox
        Me.SCode3 = New System.Windows.Forms.TextBox : Me.Name3 = New System.Windows.Forms.TextBox
        Me.SolKg = New System.Windows.Forms.TextBox : Me.Sum01 = New System.Windows.Forms.TextBox
        Me.Sum02 = New System.Windows.Forms.TextBox : Me.Sum04 = New System.Windows.Forms.TextBox
        Me.RMoney = New System.Windows.Forms.TextBox : Me.Money2 = New System.Windows.Forms.ComboBox
        Me.SolM2 = New System.Windows.Forms.TextBox : Me.RMoney2 = New System.Windows.Forms.TextBox
        Me.Sum09 = New System.Windows.Forms.TextBox
        Me.Sum03 = New System.Windows.Forms.TextBox : Me.Money1 = New System.Windows.Forms.ComboBox
        Me.SolM1 = New System.Windows.Forms.TextBox : Me.RMoney1 = New System.Windows.Forms.TextBox
        Me.Text02 = New System.Windows.Forms.CheckBox : Me.Text03 = New System.Windows.Forms.CheckBox
        Me.Note = New System.Windows.Forms.ComboBox
        Me.CmdSave = New System.Windows.Forms.Button : Me.CmdNew = New System.Windows.Forms.Button
        Me.CmdPrint = New System.Windows.Forms.Button : Me.CmdExit = New System.Windows.Forms.Button
        Me.CmdDel = New System.Windows.Forms.Button
        CType(Me.DG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox1: the statement, its consignment and its parcel range
        '
        Me.GroupBox1.Location = New System.Drawing.Point(8, 2)
        Me.GroupBox1.Size = New System.Drawing.Size(984, 106)
        Lbl("رقم البيان : ", 895, 16, GroupBox1) : Put(SNumRec, "SNumRec", 800, 16, 90, GroupBox1)
        Lbl("تاريخ التحرير : ", 705, 16, GroupBox1) : Put(SDate, "SDate", 590, 16, 110, GroupBox1)
        Lbl("البلد المقصد : ", 500, 16, GroupBox1) : Put(City, "City", 360, 16, 135, GroupBox1)
        Lbl("رقم الإرسالية : ", 265, 16, GroupBox1) : Put(NumErs, "NumErs", 100, 16, 160, GroupBox1)
        Put(Text10, "Text10", 12, 16, 84, GroupBox1, True)
        Lbl("من الطرد : ", 895, 46, GroupBox1) : Put(FromTard, "FromTard", 800, 46, 90, GroupBox1)
        Lbl("إلى الطرد : ", 705, 46, GroupBox1) : Put(ToTard, "ToTard", 590, 46, 110, GroupBox1, True)
        Lbl("عدد الطرود : ", 500, 46, GroupBox1) : Put(NumTard, "NumTard", 360, 46, 135, GroupBox1, True)
        Lbl("الوزن القائم : ", 265, 46, GroupBox1) : Put(KgAll, "KgAll", 100, 46, 160, GroupBox1, True)
        Lbl("الوزن الحجمي : ", 895, 76, GroupBox1) : Put(KgS, "KgS", 800, 76, 90, GroupBox1, True)
        Lbl("نوع الطرد : ", 705, 76, GroupBox1) : Put(Text04, "Text04", 590, 76, 110, GroupBox1)
        Lbl("نوع البضاعة : ", 500, 76, GroupBox1) : Put(Goods, "Goods", 12, 76, 483, GroupBox1, True)
        Me.SDate.Format = System.Windows.Forms.DateTimePickerFormat.Short
        Me.City.MaxLength = 50 : Me.NumErs.MaxLength = 50 : Me.SNumRec.MaxLength = 15 : Me.Text04.MaxLength = 80
        '
        'GroupBox2: sender, consignee and other party (ACC_B, F4 opens FrmBL4)
        '
        Me.GroupBox2.Location = New System.Drawing.Point(8, 110)
        Me.GroupBox2.Size = New System.Drawing.Size(984, 160)
        Dim Heads() As String = {"المرسل : ", "المرسل إليه : ", "ذمة إضافية : "}
        Dim Boxes()() As System.Windows.Forms.TextBox = {New System.Windows.Forms.TextBox() {F_Code, FNameA, FAddrA, FPhone, FNameE, FAddrE}, New System.Windows.Forms.TextBox() {T_Code, TNameA, TAddrA, TPhone, TNameE, TAddrE}, New System.Windows.Forms.TextBox() {O_Code, ONameA, OAddrA, OPhone, ONameE, OAddrE}}
        Dim Names() As String = {"F", "T", "O"}
        For K As Integer = 0 To 2
            Dim R As Integer = 975 - K * 325
            Lbl(Heads(K), R - 84, 16, GroupBox2)
            Put(Boxes(K)(0), Names(K) & "_Code", R - 314, 16, 60, GroupBox2)
            Put(Boxes(K)(1), Names(K) & "NameA", R - 250, 16, 162, GroupBox2)
            Lbl("العنوان : ", R - 84, 43, GroupBox2) : Put(Boxes(K)(2), Names(K) & "AddrA", R - 314, 43, 226, GroupBox2)
            Lbl("الهاتف : ", R - 84, 70, GroupBox2) : Put(Boxes(K)(3), Names(K) & "Phone", R - 314, 70, 226, GroupBox2)
            Lbl("Name : ", R - 84, 97, GroupBox2) : Put(Boxes(K)(4), Names(K) & "NameE", R - 314, 97, 226, GroupBox2)
            Lbl("Address : ", R - 84, 124, GroupBox2) : Put(Boxes(K)(5), Names(K) & "AddrE", R - 314, 124, 226, GroupBox2)
            Boxes(K)(0).MaxLength = 9 : Boxes(K)(1).MaxLength = 80 : Boxes(K)(2).MaxLength = 120
            Boxes(K)(3).MaxLength = 120 : Boxes(K)(4).MaxLength = 80 : Boxes(K)(5).MaxLength = 120
            Boxes(K)(4).RightToLeft = System.Windows.Forms.RightToLeft.No
            Boxes(K)(5).RightToLeft = System.Windows.Forms.RightToLeft.No
        Next
        '
        'DG: the parcel lines (Ship_F); columns are named after the Ship_F fields
        '
        Me.DG.Location = New System.Drawing.Point(8, 274)
        Me.DG.Size = New System.Drawing.Size(984, 242)
        Me.DG.Name = "DG"
        Me.GroupBox1.TabIndex = 0 : Me.GroupBox2.TabIndex = 1 : Me.DG.TabIndex = 2
        Me.GroupBox5.TabIndex = 3 : Me.GroupBox4.TabIndex = 4 : Me.GroupBox3.TabIndex = 5
        Me.DG.BackgroundColor = System.Drawing.Color.White
        Me.DG.RowHeadersWidth = 24
        Me.DG.EnableHeadersVisualStyles = False
        Me.DG.ColumnHeadersDefaultCellStyle.BackColor = System.Drawing.Color.Lavender
        Me.DG.ColumnHeadersDefaultCellStyle.ForeColor = System.Drawing.Color.Navy
        Me.DG.ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.DG.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DG.ColumnHeadersDefaultCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DG.DefaultCellStyle.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Dim Same As New System.Windows.Forms.DataGridViewCheckBoxColumn
        Same.Name = "Same" : Same.HeaderText = "مع السابق" : Same.Width = 45
        Me.DG.Columns.Add(Same)
        Col("FrmTrd", "من طرد", 50, True) : Col("ToTrd", "إلى طرد", 50, True) : Col("NumTrd", "عدد الطرود", 50)
        Col("DescA", "نوع البضاعة", 150) : Col("DescE", "Description", 120) : Col("TypeA", "الوحدة", 55)
        Col("TypeE", "Unit", 55) : Col("Num", "العدد", 50) : Col("KgOne", "وزن الطرد", 60)
        Col("S1", "الطول", 40) : Col("S2", "العرض", 40) : Col("S3", "الارتفاع", 45)
        Col("Quality", "المواصفات", 80) : Col("SSize", "القياس", 60) : Col("SolOne", "السعر الإفرادي", 60)
        Col("PType", "التسعير", 45) : Col("SolAll", "السعر الإجمالي", 70, True) : Col("SKgOne", "الوزن الكلي", 60, True)
        Col("Stock", "المرحلة", 80) : Col("Num_G", "", 0, True)
        Me.DG.Columns("Num_G").Visible = False
        '
        'GroupBox3: charges, who carries them and the accounts of the voucher
        '
        Me.GroupBox3.Location = New System.Drawing.Point(660, 518)
        Me.GroupBox3.Size = New System.Drawing.Size(332, 142)
        Me.GroupBox3.Text = " ترحيل الأجور "
        Put(Code1, "Code1", 250, 16, 76, GroupBox3) : Put(Code2, "Code2", 166, 16, 82, GroupBox3)
        Put(Code3, "Code3", 78, 16, 86, GroupBox3) : Put(Code4, "Code4", 6, 16, 70, GroupBox3)
        Code1.Text = "مرسل" : Code2.Text = "مرسل إليه" : Code3.Text = "ذمة إضافية" : Code4.Text = "صندوق"
        Lbl("حـ / الذمة : ", 240, 44, GroupBox3) : Put(SCode1, "SCode1", 172, 44, 64, GroupBox3) : Put(Name1, "Name1", 6, 44, 162, GroupBox3, True)
        Lbl("حـ / الأجور : ", 240, 74, GroupBox3) : Put(SCode2, "SCode2", 172, 74, 64, GroupBox3) : Put(Name2, "Name2", 6, 74, 162, GroupBox3, True)
        Lbl("حـ / الحوالات : ", 240, 104, GroupBox3) : Put(SCode3, "SCode3", 172, 104, 64, GroupBox3) : Put(Name3, "Name3", 6, 104, 162, GroupBox3, True)
        SCode1.MaxLength = 9 : SCode2.MaxLength = 9 : SCode3.MaxLength = 9
        '
        'GroupBox4: freight and services
        '
        Me.GroupBox4.Location = New System.Drawing.Point(262, 518)
        Me.GroupBox4.Size = New System.Drawing.Size(394, 142)
        Me.GroupBox4.Text = " أجور الشحن والخدمات "
        Lbl("سعر الكيلو : ", 300, 18, GroupBox4) : Put(SolKg, "SolKg", 206, 18, 90, GroupBox4)
        Lbl("أجور الشحن : ", 300, 48, GroupBox4) : Put(Sum01, "Sum01", 206, 48, 90, GroupBox4)
        Lbl("الخدمات : ", 300, 78, GroupBox4) : Put(Sum02, "Sum02", 206, 78, 90, GroupBox4)
        Lbl("الإجمالي : ", 300, 108, GroupBox4) : Put(Sum04, "Sum04", 206, 108, 90, GroupBox4, True)
        Put(RMoney, "RMoney", 160, 108, 42, GroupBox4, True)
        Lbl("العملة : ", 112, 18, GroupBox4) : Put(Money2, "Money2", 6, 18, 102, GroupBox4)
        Lbl("التعادل : ", 112, 48, GroupBox4) : Put(SolM2, "SolM2", 6, 48, 102, GroupBox4)
        Lbl("الرمز : ", 112, 78, GroupBox4) : Put(RMoney2, "RMoney2", 6, 78, 102, GroupBox4, True)
        Lbl("الرصيد : ", 112, 108, GroupBox4) : Put(Sum09, "Sum09", 6, 108, 102, GroupBox4, True)
        Me.Money2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'GroupBox5: the transfer carried with the parcels
        '
        Me.GroupBox5.Location = New System.Drawing.Point(8, 518)
        Me.GroupBox5.Size = New System.Drawing.Size(250, 142)
        Me.GroupBox5.Text = " الحوالات "
        Lbl("قيمة الحوالة : ", 150, 18, GroupBox5) : Put(Sum03, "Sum03", 6, 18, 140, GroupBox5)
        Lbl("العملة : ", 150, 48, GroupBox5) : Put(Money1, "Money1", 6, 48, 140, GroupBox5)
        Lbl("التعادل : ", 150, 78, GroupBox5) : Put(SolM1, "SolM1", 60, 78, 86, GroupBox5) : Put(RMoney1, "RMoney1", 6, 78, 50, GroupBox5, True)
        Put(Text02, "Text02", 130, 108, 112, GroupBox5) : Put(Text03, "Text03", 6, 108, 118, GroupBox5)
        Text02.Text = "تحويل الحوالة" : Text03.Text = "تسديد الحوالة"
        Me.Money1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        '
        'Notes and buttons
        '
        Lbl("ملاحظـات : ", 915, 668, Me) : Put(Note, "Note", 520, 668, 390, Me)
        Me.Note.MaxLength = 225
        Put(CmdSave, "CmdSave", 416, 666, 96, Me) : Put(CmdNew, "CmdNew", 314, 666, 96, Me)
        Put(CmdPrint, "CmdPrint", 212, 666, 96, Me) : Put(CmdDel, "CmdDel", 110, 666, 96, Me)
        Put(CmdExit, "CmdExit", 8, 666, 96, Me)
        CmdSave.Text = "حفظ" : CmdNew.Text = "جديد" : CmdPrint.Text = "طباعة" : CmdDel.Text = "حذف سطر" : CmdExit.Text = "إغلاق"
        For Each B As System.Windows.Forms.Button In New System.Windows.Forms.Button() {CmdSave, CmdNew, CmdPrint, CmdDel, CmdExit}
            B.Size = New System.Drawing.Size(96, 28) : B.Cursor = System.Windows.Forms.Cursors.Hand : B.UseVisualStyleBackColor = True
        Next
        '
        'FrmBN1
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Lavender
        Me.ClientSize = New System.Drawing.Size(1000, 702)
        Me.Controls.Add(Me.GroupBox1) : Me.Controls.Add(Me.GroupBox2) : Me.Controls.Add(Me.DG)
        Me.Controls.Add(Me.GroupBox3) : Me.Controls.Add(Me.GroupBox4) : Me.Controls.Add(Me.GroupBox5)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.Name = "FrmBN1"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "بيان التعبئة ..."
        CType(Me.DG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox5 As System.Windows.Forms.GroupBox
    Friend WithEvents SNumRec As System.Windows.Forms.TextBox
    Friend WithEvents SDate As System.Windows.Forms.DateTimePicker
    Friend WithEvents City As System.Windows.Forms.ComboBox
    Friend WithEvents NumErs As System.Windows.Forms.ComboBox
    Friend WithEvents Text10 As System.Windows.Forms.TextBox
    Friend WithEvents FromTard As System.Windows.Forms.TextBox
    Friend WithEvents ToTard As System.Windows.Forms.TextBox
    Friend WithEvents NumTard As System.Windows.Forms.TextBox
    Friend WithEvents KgAll As System.Windows.Forms.TextBox
    Friend WithEvents KgS As System.Windows.Forms.TextBox
    Friend WithEvents Text04 As System.Windows.Forms.ComboBox
    Friend WithEvents Goods As System.Windows.Forms.TextBox
    Friend WithEvents F_Code As System.Windows.Forms.TextBox
    Friend WithEvents FNameA As System.Windows.Forms.TextBox
    Friend WithEvents FAddrA As System.Windows.Forms.TextBox
    Friend WithEvents FPhone As System.Windows.Forms.TextBox
    Friend WithEvents FNameE As System.Windows.Forms.TextBox
    Friend WithEvents FAddrE As System.Windows.Forms.TextBox
    Friend WithEvents T_Code As System.Windows.Forms.TextBox
    Friend WithEvents TNameA As System.Windows.Forms.TextBox
    Friend WithEvents TAddrA As System.Windows.Forms.TextBox
    Friend WithEvents TPhone As System.Windows.Forms.TextBox
    Friend WithEvents TNameE As System.Windows.Forms.TextBox
    Friend WithEvents TAddrE As System.Windows.Forms.TextBox
    Friend WithEvents O_Code As System.Windows.Forms.TextBox
    Friend WithEvents ONameA As System.Windows.Forms.TextBox
    Friend WithEvents OAddrA As System.Windows.Forms.TextBox
    Friend WithEvents OPhone As System.Windows.Forms.TextBox
    Friend WithEvents ONameE As System.Windows.Forms.TextBox
    Friend WithEvents OAddrE As System.Windows.Forms.TextBox
    Friend WithEvents DG As System.Windows.Forms.DataGridView
    Friend WithEvents Code1 As System.Windows.Forms.RadioButton
    Friend WithEvents Code2 As System.Windows.Forms.RadioButton
    Friend WithEvents Code3 As System.Windows.Forms.RadioButton
    Friend WithEvents Code4 As System.Windows.Forms.RadioButton
    Friend WithEvents SCode1 As System.Windows.Forms.TextBox
    Friend WithEvents Name1 As System.Windows.Forms.TextBox
    Friend WithEvents SCode2 As System.Windows.Forms.TextBox
    Friend WithEvents Name2 As System.Windows.Forms.TextBox
    Friend WithEvents SCode3 As System.Windows.Forms.TextBox
    Friend WithEvents Name3 As System.Windows.Forms.TextBox
    Friend WithEvents SolKg As System.Windows.Forms.TextBox
    Friend WithEvents Sum01 As System.Windows.Forms.TextBox
    Friend WithEvents Sum02 As System.Windows.Forms.TextBox
    Friend WithEvents Sum04 As System.Windows.Forms.TextBox
    Friend WithEvents RMoney As System.Windows.Forms.TextBox
    Friend WithEvents Money2 As System.Windows.Forms.ComboBox
    Friend WithEvents SolM2 As System.Windows.Forms.TextBox
    Friend WithEvents RMoney2 As System.Windows.Forms.TextBox
    Friend WithEvents Sum09 As System.Windows.Forms.TextBox
    Friend WithEvents Sum03 As System.Windows.Forms.TextBox
    Friend WithEvents Money1 As System.Windows.Forms.ComboBox
    Friend WithEvents SolM1 As System.Windows.Forms.TextBox
    Friend WithEvents RMoney1 As System.Windows.Forms.TextBox
    Friend WithEvents Text02 As System.Windows.Forms.CheckBox
    Friend WithEvents Text03 As System.Windows.Forms.CheckBox
    Friend WithEvents Note As System.Windows.Forms.ComboBox
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdNew As System.Windows.Forms.Button
    Friend WithEvents CmdPrint As System.Windows.Forms.Button
    Friend WithEvents CmdDel As System.Windows.Forms.Button
    Friend WithEvents CmdExit As System.Windows.Forms.Button
End Class
