''' <summary>
''' Report window of ClassReport.Print_Crystal: the caller sets the title and hands the loaded
''' report to CrystalReportViewer1.ReportSource, then prints it or shows this window.
''' </summary>
Public Class FrmReport
End Class
