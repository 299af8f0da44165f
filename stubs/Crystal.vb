' Stand-in for the Crystal Reports runtime (CrystalDecisions.CrystalReports.Engine, .Shared and
' .Windows.Forms), the report renderer, which is not here and is not rebuilt. Only what
' ClassReport.vb and FrmReport use. The report keeps the .rpt file name it is given (the file need
' not exist: no .rpt files ship) and the DataSet. The viewer shows that name and each table of the
' DataSet as a plain grid; Export writes the tables as plain text to the chosen file; nothing is
' laid out, and PrintReport prints nothing.
Namespace Global.CrystalDecisions.Shared

    Public Enum ExportDestinationType
        DiskFile = 1
    End Enum

    Public Enum ExportFormatType
        PortableDocFormat = 5
    End Enum

    Public Class DiskFileDestinationOptions
        Public Property DiskFileName As String
    End Class

    Public Class ExportOptions
        Public Property DestinationOptions As Object
        Public Property ExportDestinationType As ExportDestinationType
        Public Property ExportFormatType As ExportFormatType
    End Class
End Namespace

Namespace Global.CrystalDecisions.CrystalReports.Engine

    ' What Load throws for a report file that cannot be read; the stand-in reads none.
    Public Class LoadSaveReportException
        Inherits Exception
    End Class

    Public Class ReportDocument
        Implements IDisposable
        Public Property FileName As String
        Friend Data As DataSet
        Public ReadOnly Property ExportOptions As New CrystalDecisions.Shared.ExportOptions

        Public Sub Load(ByVal Filename As String)
            Me.FileName = Filename
        End Sub

        Public Sub SetDataSource(ByVal DataSet As DataSet)
            Data = DataSet.Copy()
        End Sub

        ' Each table: its name, a tab-separated header line, then one line per row.
        Public Sub Export()
            Dim Dest As CrystalDecisions.Shared.DiskFileDestinationOptions = ExportOptions.DestinationOptions
            Dim Text As New System.Text.StringBuilder
            Text.AppendLine(FileName)
            If Data IsNot Nothing Then
                For Each T As DataTable In Data.Tables
                    Text.AppendLine().AppendLine(T.TableName)
                    Text.AppendLine(String.Join(vbTab, T.Columns.Cast(Of DataColumn).Select(Function(C) C.ColumnName)))
                    For Each R As DataRow In T.Rows
                        Text.AppendLine(String.Join(vbTab, R.ItemArray.Select(Function(V) Convert.ToString(V))))
                    Next
                Next
            End If
            System.IO.File.WriteAllText(DataEngine.Engine.ResolvePath(Dest.DiskFileName), Text.ToString, System.Text.Encoding.UTF8)
        End Sub

        ' Releases the report's copy of the data.
        Public Sub Close()
            Data = Nothing
        End Sub

        Public Sub Dispose() Implements IDisposable.Dispose
            Close()
        End Sub
    End Class
End Namespace

Namespace Global.CrystalDecisions.Windows.Forms

    Public Class CrystalReportViewer
        Inherits System.Windows.Forms.UserControl

        Private ReadOnly NameLabel As New Label With {.Dock = DockStyle.Top, .Height = 22}
        Private ReadOnly Tabs As New TabControl With {.Dock = DockStyle.Fill}
        Private Source As Object

        Public Sub New()
            Controls.Add(Tabs)
            Controls.Add(NameLabel)
        End Sub

        Public Property ReportSource As Object
            Get
                Return Source
            End Get
            Set(ByVal Value As Object)
                Source = Value
                Tabs.TabPages.Clear()
                Dim Report As CrystalDecisions.CrystalReports.Engine.ReportDocument = Value
                NameLabel.Text = If(Report Is Nothing, "", Report.FileName)
                If Report Is Nothing OrElse Report.Data Is Nothing Then Return
                For Each T As DataTable In Report.Data.Tables
                    Dim Page As New TabPage(T.TableName)
                    Page.Controls.Add(New DataGridView With {.Dock = DockStyle.Fill, .DataSource = T, .ReadOnly = True, .AllowUserToAddRows = False})
                    Tabs.TabPages.Add(Page)
                Next
            End Set
        End Property

        ' Nothing is laid out, so nothing is printed.
        Public Sub PrintReport()
        End Sub
    End Class
End Namespace
