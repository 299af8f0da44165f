' Shows a report-options dialog, writes the chosen header-preview flag into the Constants table
' and reads that table into the caller's dataset. It then binds the dataset to a Crystal Reports
' document, which is printed, exported to PDF or shown in a viewer window. The Ok flag picks the
' source: the current user's row in the main database, or the separate report connection.
Imports System.Data.SqlClient
Imports System.Data
Imports System.Data.OleDb
Imports CrystalDecisions.CrystalReports.Engine
Imports CrystalDecisions.Shared

Public Class ClassReport
    Public Shared Sub Print_Crystal(ByVal DataSet1 As DataSet, ByVal SType As Byte, Optional ByVal Ok As Boolean = False)
        Try
            Dim FrmRep As New FrmRep(SType)
            ' Cancelling the options dialog leaves before any database write or dataset fill.
            If FrmRep.ShowDialog <> System.Windows.Forms.DialogResult.OK Then Exit Sub
            Dim sqlda As New SqlDataAdapter
            Dim dataAdapter As New OleDbDataAdapter

            ' With Ok set, only the current user's Constants row is updated and read back, and
            ' DatabaseType chooses SQL Server or Access for the read.
            If Ok = True Then
                Data_UpDate("Constants", "[Check39] = " + Change_To_String(FrmRep.Preview_Header), " Where [Number] = " + CStr(Users_Number))

                If DatabaseType = True Then
                    sqlda = New SqlDataAdapter("SELECT * FROM Constants Where [Number] = " + CStr(Users_Number), GSQLConnection)
                    sqlda.Fill(DataSet1, "Constants")
                Else
                    dataAdapter = New OleDbDataAdapter("SELECT * FROM Constants Where [Number] = " + CStr(Users_Number), AccessConnection)
                    dataAdapter.Fill(DataSet1, "Constants")
                End If
            Else
                ' The report connection is open only for the update and read, and the Finally
                ' closes it even if either one throws.
                ReportCon.Open()
                Try
                    Data_Report_UpDate("Constants", "[Check39] = " + Change_To_String(FrmRep.Preview_Header), "")

                    dataAdapter = New OleDbDataAdapter("SELECT * FROM [Constants]", ReportCon)
                    dataAdapter.Fill(DataSet1, "Constants")
                Finally
                    ReportCon.Close()
                End Try
            End If

            Dim FrmReport As New FrmReport

            Dim myReportDocument As New ReportDocument
            ' The report file is looked up in the Report folder beside the executable.
            myReportDocument.Load(Application.StartupPath + "\Report\" + FrmRep.Report_File)
            ' The data source is set after the Constants fill, so the report sees the freshly
            ' written flag.
            myReportDocument.SetDataSource(DataSet1)

            FrmReport.Text = FrmRep.Report_Name + "  -  " + Application.StartupPath + "\Report\" + FrmRep.Report_File
            FrmReport.CrystalReportViewer1.ReportSource = myReportDocument

            ' Printing takes precedence over PDF export when both are chosen. Only the viewer
            ' branch leaves the document open, because the viewer still shows it.
            If FrmRep.Print_To_Printer = True Then
                FrmReport.CrystalReportViewer1.PrintReport()
                myReportDocument.Close()
                myReportDocument.Dispose()

            ElseIf FrmRep.Save_To_PDF = True Then

                FrmMain.SaveFileDialog1.Filter = "Adobe Acrobat (*.PDF) | *.PDF"
                FrmMain.SaveFileDialog1.FileName = ""
                FrmMain.SaveFileDialog1.Title = "Export Report"
                FrmMain.SaveFileDialog1.InitialDirectory = ""
                FrmMain.SaveFileDialog1.ValidateNames = False
                FrmMain.SaveFileDialog1.ShowDialog()

                ' An empty file name, as after cancelling the save dialog, skips the export, but
                ' the document is still closed.
                If Not (FrmMain.SaveFileDialog1.FileName = "") Then
                    Dim offOptions As New DiskFileDestinationOptions()
                    offOptions.DiskFileName = FrmMain.SaveFileDialog1.FileName

                    With myReportDocument.ExportOptions
                        .DestinationOptions = offOptions
                        .ExportDestinationType = ExportDestinationType.DiskFile
                        .ExportFormatType = ExportFormatType.PortableDocFormat
                    End With

                    myReportDocument.Export()
                    MsgBox("تم تصدير التقرير بنجاح", MsgBoxStyle.Exclamation, STitle)
                End If
                myReportDocument.Close()
                myReportDocument.Dispose()
            Else
                FrmReport.Show()
            End If

        Catch ex As LoadSaveReportException
            ' A report file that cannot be loaded shows this message.
            MsgBox("ملف التقرير غير موجود", MsgBoxStyle.Exclamation, STitle)
        Catch ex As Exception
            ' Other errors are shown by their message and not rethrown, so the caller gets no sign
            ' of failure.
            MsgBox(ex.Message, MsgBoxStyle.Exclamation, STitle)
        Finally
        End Try
    End Sub

End Class
