<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FrmBM2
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
    Private Sub Lbl(ByVal L As System.Windows.Forms.Label, ByVal S As String, ByVal X As Integer, ByVal Y As Integer)
        L.AutoSize = True
        L.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
        L.Font = New System.Drawing.Font("Tahoma", 9.0!, System.Drawing.FontStyle.Bold)
        L.ForeColor = System.Drawing.Color.Navy
        L.Location = New System.Drawing.Point(X, Y)
        L.Text = S
        Me.Controls.Add(L)
    End Sub
    Private Sub Cmd(ByVal B As System.Windows.Forms.Button, ByVal Nm As String, ByVal S As String, ByVal X As Integer, ByVal Tab As Integer)
        B.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left
        B.Cursor = System.Windows.Forms.Cursors.Hand
        B.Location = New System.Drawing.Point(X, 534)
        B.Name = Nm
        B.Size = New System.Drawing.Size(110, 28)
        B.TabIndex = Tab
        B.Text = S
        B.UseVisualStyleBackColor = True
        Me.Controls.Add(B)
    End Sub

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.DG = New System.Windows.Forms.DataGridView
        Me.Note4 = New System.Windows.Forms.TextBox
        Me.NumTard = New System.Windows.Forms.TextBox
        Me.KgAll = New System.Windows.Forms.TextBox
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.CmdSave = New System.Windows.Forms.Button
        Me.CmdImp1 = New System.Windows.Forms.Button
        Me.CmdDel = New System.Windows.Forms.Button
        Me.CmdPrint = New System.Windows.Forms.Button
        Me.CmdExit = New System.Windows.Forms.Button
        CType(Me.DG, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'DG: the certificate lines (Ship_C); columns are named after the Ship_C fields
        '
        Me.DG.Anchor = System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.DG.Location = New System.Drawing.Point(8, 8)
        Me.DG.Size = New System.Drawing.Size(944, 400)
        Me.DG.Name = "DG"
        Me.DG.TabIndex = 0
        Me.DG.BackgroundColor = System.Drawing.Color.White
        Me.DG.RowHeadersWidth = 24
        Me.DG.EnableHeadersVisualStyles = False
        Me.DG.ColumnHeadersDefaultCellStyle.BackColor = System.Drawing.Color.Lavender
        Me.DG.ColumnHeadersDefaultCellStyle.ForeColor = System.Drawing.Color.Navy
        Me.DG.ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font("Tahoma", 8.25!, System.Drawing.FontStyle.Bold)
        Me.DG.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        Me.DG.ColumnHeadersDefaultCellStyle.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.DG.DefaultCellStyle.Font = New System.Drawing.Font("Tahoma", 9.0!)
        Col("DescA", "نوع البضاعة", 200) : Col("DescE", "Description", 200) : Col("TypeA", "الوحدة", 60) : Col("TypeE", "Unit", 60)
        Col("NumTrd", "عدد الطرود", 60) : Col("Num", "الكمية", 60) : Col("KgS", "الوزن الصافي", 70) : Col("KgAll", "الوزن القائم", 70)
        Col("SolOne", "السعر الإفرادي", 70) : Col("SolAll", "السعر الإجمالي", 80) : Col("Lines", "البند الجمركي", 80)
        Col("Gomrok", "إسم المنتج", 120) : Col("Notes", "ملاحظات", 150)
        Me.DG.Columns("SolAll").ReadOnly = True
        '
        'Note4, NumTard, KgAll
        '
        Lbl(Label1, "ملاحظات الشهادة : ", 835, 418)
        Me.Note4.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Left Or System.Windows.Forms.AnchorStyles.Right
        Me.Note4.Font = New System.Drawing.Font("Tahoma", 9.75!)
        Me.Note4.Location = New System.Drawing.Point(8, 414)
        Me.Note4.MaxLength = 225
        Me.Note4.Multiline = True
        Me.Note4.Name = "Note4"
        Me.Note4.Size = New System.Drawing.Size(822, 76)
        Me.Note4.TabIndex = 1
        Me.Controls.Add(Me.Note4)
        Lbl(Label2, "عدد الطرود : ", 860, 500) : Lbl(Label3, "الوزن القائم : ", 640, 500)
        For Each T As System.Windows.Forms.TextBox In New System.Windows.Forms.TextBox() {NumTard, KgAll}
            T.Anchor = System.Windows.Forms.AnchorStyles.Bottom Or System.Windows.Forms.AnchorStyles.Right
            T.BackColor = System.Drawing.Color.White
            T.Enabled = False
            T.Font = New System.Drawing.Font("Tahoma", 9.75!)
            T.Size = New System.Drawing.Size(110, 23)
            Me.Controls.Add(T)
        Next
        Me.NumTard.Location = New System.Drawing.Point(745, 496) : Me.NumTard.Name = "NumTard"
        Me.KgAll.Location = New System.Drawing.Point(525, 496) : Me.KgAll.Name = "KgAll"
        '
        'Buttons
        '
        Cmd(CmdSave, "CmdSave", "حفظ", 476, 2) : Cmd(CmdImp1, "CmdImp1", "إحضار البيانات", 360, 3)
        Cmd(CmdDel, "CmdDel", "حذف سطر", 244, 4) : Cmd(CmdPrint, "CmdPrint", "طباعة", 128, 5)
        Cmd(CmdExit, "CmdExit", "إغلاق", 12, 6)
        '
        'FrmBM2
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.Lavender
        Me.ClientSize = New System.Drawing.Size(960, 570)
        Me.Controls.Add(Me.DG)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.Name = "FrmBM2"
        Me.RightToLeft = System.Windows.Forms.RightToLeft.Yes
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "شهادة المنشأ ..."
        CType(Me.DG, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()
    End Sub
    Friend WithEvents DG As System.Windows.Forms.DataGridView
    Friend WithEvents Note4 As System.Windows.Forms.TextBox
    Friend WithEvents NumTard As System.Windows.Forms.TextBox
    Friend WithEvents KgAll As System.Windows.Forms.TextBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents CmdSave As System.Windows.Forms.Button
    Friend WithEvents CmdImp1 As System.Windows.Forms.Button
    Friend WithEvents CmdDel As System.Windows.Forms.Button
    Friend WithEvents CmdPrint As System.Windows.Forms.Button
    Friend WithEvents CmdExit As System.Windows.Forms.Button
End Class
