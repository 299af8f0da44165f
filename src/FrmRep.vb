''' <summary>
''' Report choice opened by ClassReport.Print_Crystal for report number SType: the report file
''' (Report_File, "Report<SType>.rpt" under StartupPath\Report\), its title (Report_Name), the
''' header on/off (Preview_Header, stored by the caller in Constants.Check39) and where it goes:
''' screen preview, straight to the printer (Print_To_Printer) or a PDF file (Save_To_PDF).
''' The defaults come from the user's settings: Check28 header printing, Check29 direct print.
''' </summary>
Public Class FrmRep
    Public Report_File As String = ""
    Public Report_Name As String = ""
    Public Preview_Header As Boolean = False
    Public Print_To_Printer As Boolean = False
    Public Save_To_PDF As Boolean = False

    Public Sub New(ByVal SType As Byte)
        InitializeComponent()
        Report_File = "Report" & SType & ".rpt"
        ' Titles follow the menu or window each report number is printed from.
        Select Case SType
            Case 1 : Report_Name = "قائمة بطاقات الحسابات"
            Case 2 : Report_Name = "قائمة بطاقات الزبائن"
            Case 3 : Report_Name = "سند القيد"
            Case 4 : Report_Name = "سند نقدي يومي"
            Case 5 : Report_Name = "تنظيم إيصالات الدفع والقبض"
            Case 6 : Report_Name = "إيصال دفع وقبض"
            Case 9 : Report_Name = "حركة حساب محدد"
            Case 51 : Report_Name = "بيانات التعبئة والمفردات"
            Case 54 : Report_Name = "إرسالية الشحن"
            Case 56 : Report_Name = "فاتورة السائق"
            Case 60 : Report_Name = "إشعار استلام البضائع"
            Case 61 : Report_Name = "قائمة إجمالية لذمم إرسالية"
            Case 62 : Report_Name = "قائمة تجميع البضائع المرسلة"
            Case 63, 64, 65 : Report_Name = "كشوف مختلفة للإرساليات"
            Case 66 : Report_Name = "إيصال تسليم بضائع"
            Case 67 : Report_Name = "جدول تحميل البضائع"
            Case 68 : Report_Name = "ضبط حركة البضائع مع الرحلة"
            Case 69 : Report_Name = "جدول تفريغ البضائع"
            Case Else : Report_Name = "تقرير رقم " & SType
        End Select
        Label1.Text = Report_Name & " - " & Report_File
        Check1.Checked = Users_Check(28)
        If Users_Check(29) = True Then Option2.Checked = True Else Option1.Checked = True
    End Sub

    Private Sub OK_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles OK_Button.Click
        Preview_Header = Check1.Checked
        Print_To_Printer = Option2.Checked
        Save_To_PDF = Option3.Checked
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub

    Private Sub Cancel_Button_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
