' Exports the visible columns of a DataGridView to an Excel workbook through COM automation, reads
' a worksheet back into a grid, and writes a fixed sample mark sheet. Every routine follows the
' same order: start an Excel instance, add or open a workbook, pick a worksheet, move cell values,
' save or close, quit Excel, then release each COM object through ReleaseObject. The Excel objects
' are module-level fields that every routine reassigns, so no two routines hold separate
' instances. Message boxes report the outcome, titled with STitle.
Imports CarGo.MdlConnection
Imports Microsoft.Office.Interop.Excel
Imports Excel = Microsoft.Office.Interop.Excel
Imports System.Windows.Forms
Imports System.Drawing

Module MdlExcel
    Dim xlApp As Excel.Application
    Dim xlWorkBook As Workbook
    Dim xlWorkSheet As Worksheet
    ''' <summary>
    ''' Passed as the Template argument of Workbooks.Add so Excel uses its default new workbook.
    ''' </summary>
    Dim misValue As Object = System.Reflection.Missing.Value
    Dim xlRange As Range
    Dim Obj As Object
    ''' <summary>
    ''' Writes headers on row 2 and data from row 3, starting in column B, so column A and row 1
    ''' stay empty. A = 1 saves in Excel's default format, and any other value saves as xlExcel7.
    ''' </summary>
    Public Sub Create_Excel_File(ByVal Filename As String, ByVal DG As DataGridView, ByVal A As Integer)
        Dim I, J As Integer
        Dim K As Single
        ' C and C2 build the two-letter column name once K reaches 26. C2 starts one below "a" so
        ' that its first increment gives "a".
        Dim C, C2, B As Byte
        B = 1
        C = 0
        C2 = 96
        ' B skips column 0 when it is hidden. Later hidden columns are skipped by the Visible
        ' checks inside the loops.
        If DG.Columns(0).Visible = True Then
            B = 0
        End If
        xlApp = New Excel.ApplicationClass
        xlWorkBook = xlApp.Workbooks.Add(misValue)
        Try
            ' Sheet names are tried in turn and the first index is the last fallback. The export
            ' sits in Finally so it runs after whichever lookup returned a sheet.
            xlWorkSheet = xlWorkBook.Sheets("sheet1")
        Catch ex As Exception
            Try
                xlWorkSheet = xlWorkBook.Sheets("ورقة1")
            Catch ex2 As Exception
                xlWorkSheet = xlWorkBook.Sheets(1)
            End Try
        Finally

            K = 1
            ' K counts visible columns only, so the sheet has no gaps where grid columns are
            ' hidden.
            For I = B To DG.ColumnCount - 1
                If DG.Columns(I).Visible = False Then Continue For
                xlWorkSheet.Cells(2, K + 1) = DG.Columns(I).HeaderText
                ' For K below 26 the letter is "a" + K, which matches column K+1 (K = 1 gives
                ' "b2"). At K = 26 it rolls to "aa". For example, K = 27 has C = 1 and gives
                ' "ab2", which is column 28.
                If K < 26 Then
                    xlRange = xlWorkSheet.Range(Chr(Asc("a") + K) & "2", Chr(Asc("a") + K) & "2")
                Else
                    If K Mod 26 = 0 Then
                        C2 += 1
                        C = 0
                    End If
                    xlRange = xlWorkSheet.Range(Chr(C2) & Chr(Asc("a") + C) & "2", Chr(C2) & Chr(Asc("a") + C) & "2")
                End If
                xlRange.Font.Bold = True
                xlRange.BorderAround(XlLineStyle.xlContinuous, XlBorderWeight.xlMedium, XlColorIndex.xlColorIndexAutomatic, XlColorIndex.xlColorIndexAutomatic)
                K += 1
                C += 1
            Next

            ' Grid row J-1 goes to sheet row J+2, directly below the headers on row 2.
            For J = 1 To DG.RowCount
                K = 1
                For I = B To DG.ColumnCount - 1
                    If DG.Columns(I).Visible = False Then
                        Continue For
                    End If
                    xlWorkSheet.Cells(J + 2, K + 1) = DG(I, J - 1).Value
                    K = K + 1
                Next
                ' Lets the form process pending messages during long exports.
                System.Windows.Forms.Application.DoEvents()
            Next

            Try
                If A = 1 Then
                    xlWorkSheet.SaveAs(Filename)
                Else
                    xlWorkSheet.SaveAs(Filename, XlFileFormat.xlExcel7)
                End If
            Finally
                ' Close(False) discards the workbook without a save prompt, because SaveAs has
                ' already written the file.
                xlWorkBook.Close(False)
                xlApp.Quit()
                ReleaseObject(xlApp)
                ReleaseObject(xlWorkBook)
                ReleaseObject(xlWorkSheet)
            End Try
            MsgBox("تمت عملية التصدير بنجاح", , STitle)
        End Try
    End Sub
    ''' <summary>
    ''' Same export, but headers go on row 1 from column A, data starts on row 2, and no formatting
    ''' is applied.
    ''' </summary>
    Public Sub Create_Excel_File1(ByVal Filename As String, ByVal DG As DataGridView, ByVal A As Integer)
        Dim I, J, B As Integer
        Dim K As Single
        B = 1
        If DG.Columns(0).Visible = True Then
            B = 0
        End If
        xlApp = New Excel.ApplicationClass
        xlWorkBook = xlApp.Workbooks.Add(misValue)
        Try
            xlWorkSheet = xlWorkBook.Sheets("sheet1")
        Catch ex As Exception
            Try
                xlWorkSheet = xlWorkBook.Sheets("ورقة1")
            Catch ex2 As Exception
                xlWorkSheet = xlWorkBook.Sheets(1)
            End Try
        Finally

            K = 1
            For I = B To DG.ColumnCount - 1
                If DG.Columns(I).Visible = False Then Continue For
                xlWorkSheet.Cells(1, K) = DG.Columns(I).HeaderText
                K = K + 1
            Next

            For J = 1 To DG.RowCount
                K = 1
                For I = B To DG.ColumnCount - 1
                    If DG.Columns(I).Visible = False Then
                        Continue For
                    End If
                    xlWorkSheet.Cells(J + 1, K) = DG(I, J - 1).Value
                    K = K + 1
                Next
                System.Windows.Forms.Application.DoEvents()
            Next

            Try
                If A = 1 Then
                    xlWorkSheet.SaveAs(Filename)
                Else
                    xlWorkSheet.SaveAs(Filename, XlFileFormat.xlExcel7)
                End If
            Finally
                xlWorkBook.Close(False)
                xlApp.Quit()
                ReleaseObject(xlApp)
                ReleaseObject(xlWorkBook)
                ReleaseObject(xlWorkSheet)
            End Try
            MsgBox("تمت عملية التصدير بنجاح", , STitle)
        End Try
    End Sub

    Public Sub Reading_Excel_File(ByVal Filename As String, ByVal Sheet As String, ByRef DG As DataGridView)
        Dim I, J As Integer
        Try
            xlApp = New Excel.ApplicationClass
            xlWorkBook = xlApp.Workbooks.Open(Filename)
            xlWorkSheet = xlWorkBook.Sheets(Sheet)
            xlRange = xlWorkSheet.UsedRange
            '''''''''''''' Start Reading ''''''''''''''''
            DG.ColumnCount = xlRange.Columns.Count
            ' One row is subtracted for the header row. A sheet with only a header row gives zero
            ' grid rows.
            DG.RowCount = xlRange.Rows.Count - 1
            For I = 1 To xlRange.Rows.Count
                For J = 1 To xlRange.Columns.Count
                    If I = 1 Then
                        DG.Columns(J - 1).HeaderText = xlRange.Cells(I, J).Value()
                    Else
                        DG(J - 1, I - 2).Value = xlRange.Cells(I, J).Value()
                    End If
                Next
                System.Windows.Forms.Application.DoEvents()
            Next
            ''''''''''''' End of Reading ''''''''''''''''
            xlWorkBook.Close()
            xlApp.Quit()
            ReleaseObject(xlApp)
            ReleaseObject(xlWorkBook)
            ReleaseObject(xlWorkSheet)
        Catch ex As Exception
            MsgBox("خطأ في عملية قراءة الملف", , STitle)
            ' On error, Excel is quit and the COM references are released.
            xlApp.Quit()
            ReleaseObject(xlApp)
            ReleaseObject(xlWorkBook)
            ReleaseObject(xlWorkSheet)
            Exit Sub
        Finally
        End Try

    End Sub
    ''' <summary>
    ''' Builds a fixed sample table in B2:E9 with a merged, bordered title over B2:E3 and bold
    ''' header and total rows, then saves it to a fixed path.
    ''' </summary>
    Public Sub Edit_Excel()
        Dim Rng As Range
        xlApp = New Excel.ApplicationClass
        xlWorkBook = xlApp.Workbooks.Add(misValue)
        xlWorkSheet = xlWorkBook.Sheets("sheet1")
        With xlWorkSheet
            .Cells(4, 2) = ""
            .Cells(4, 3) = "Student1"
            .Cells(4, 4) = "Student2"
            .Cells(4, 5) = "Student3"
            .Cells(5, 2) = "Term1"
            .Cells(5, 3) = "80"
            .Cells(5, 4) = "65"
            .Cells(5, 5) = "45"
            .Cells(6, 2) = "Term2"
            .Cells(6, 3) = "78"
            .Cells(6, 4) = "72"
            .Cells(6, 5) = "60"
            .Cells(7, 2) = "Term3"
            .Cells(7, 3) = "82"
            .Cells(7, 4) = "80"
            .Cells(7, 5) = "65"
            .Cells(8, 2) = "Term4"
            .Cells(8, 3) = "75"
            .Cells(8, 4) = "82"
            .Cells(8, 5) = "68"
            .Cells(9, 2) = "Total"
            .Cells(9, 3) = "315"
            .Cells(9, 4) = "299"
            .Cells(9, 5) = "238"
            Rng = .Range("b2", "e3")
            Rng.Merge()
            Rng.FormulaR1C1 = "MARK LIST"
            Rng.HorizontalAlignment = 3
            Rng.VerticalAlignment = 3
            Rng = .Range("b4", "e4")
            Rng.Font.Bold = True
            Rng = .Range("b9", "e9")
            Rng.Font.Bold = True
            Rng = .Range("b2", "e9")
            Rng.BorderAround(XlLineStyle.xlContinuous, XlBorderWeight.xlMedium, XlColorIndex.xlColorIndexAutomatic, XlColorIndex.xlColorIndexAutomatic)
        End With

        xlWorkSheet.SaveAs("C:\vbexcel.xlsx")
        xlWorkBook.Close()
        xlApp.Quit()
        ReleaseObject(xlApp)
        ReleaseObject(xlWorkBook)
        ReleaseObject(xlWorkSheet)
        MsgBox("File created !")
    End Sub
    ''' <summary>
    ''' ReleaseComObject drops the runtime wrapper's hold on the Excel object, and the forced
    ''' collection in Finally runs whether or not the release succeeded.
    ''' </summary>
    Private Sub ReleaseObject(ByVal obj As Object)
        Try
            System.Runtime.InteropServices.Marshal.ReleaseComObject(obj)
            obj = Nothing
        Catch ex As Exception
            obj = Nothing
        Finally
            GC.Collect()
        End Try
    End Sub
End Module
