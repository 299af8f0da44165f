Imports System.Drawing.Printing

''' <summary>
''' Prints a list grid (visible columns in display order, header row, rows, page by page) under
''' the global Header, with the global Footer (the list's totals) after the last row. The pages
''' are shown in a print preview; its print button sends them to a printer.
''' </summary>
Public Class ClassPrinter
    Private Shared PDG As DataGridView
    Private Shared PRow As Integer, PPage As Integer

    Public Shared Sub Print_DataGridView(ByVal DG As DataGridView)
        Dim Doc As New PrintDocument
        Dim Dlg As New PrintPreviewDialog
        PDG = DG
        Doc.DocumentName = Header
        AddHandler Doc.BeginPrint, AddressOf Begin_Print
        AddHandler Doc.PrintPage, AddressOf Print_Page
        Dlg.Document = Doc
        Dlg.WindowState = FormWindowState.Maximized
        Dlg.ShowDialog()
        Dlg.Dispose() : Doc.Dispose()
    End Sub

    ' The preview and its print button each run the document from the first row.
    Private Shared Sub Begin_Print(ByVal sender As Object, ByVal e As PrintEventArgs)
        PRow = 0 : PPage = 0
    End Sub

    Private Shared Sub Print_Page(ByVal sender As Object, ByVal e As PrintPageEventArgs)
        Dim G As Graphics = e.Graphics, M As Rectangle = e.MarginBounds
        Dim F As New Font("Tahoma", 8), FB As New Font("Tahoma", 8, FontStyle.Bold), FH As New Font("Tahoma", 11, FontStyle.Bold)
        Dim RTL As Boolean = (PDG.RightToLeft = RightToLeft.Yes)
        Dim SF As New StringFormat With {.Alignment = StringAlignment.Near, .LineAlignment = StringAlignment.Center, .Trimming = StringTrimming.EllipsisCharacter}
        Dim SC As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center}
        If RTL Then SF.FormatFlags = StringFormatFlags.DirectionRightToLeft : SC.FormatFlags = StringFormatFlags.DirectionRightToLeft
        SF.FormatFlags = SF.FormatFlags Or StringFormatFlags.NoWrap

        ' Visible columns in display order, shrunk together when wider than the page.
        Dim Cols = (From C As DataGridViewColumn In PDG.Columns Where C.Visible And C.Width > 0 Order By C.DisplayIndex).ToList
        Dim W As Integer = 0
        For Each C In Cols : W += C.Width : Next
        Dim K As Single = IIf(W > M.Width, M.Width / W, 1)
        Dim RH As Single = F.GetHeight(G) + 6, Y As Single = M.Top, X As Single

        PPage += 1
        G.DrawString(Header, FH, Brushes.Black, New RectangleF(M.Left, Y, M.Width, FH.GetHeight(G) + 4), SC)
        Y += FH.GetHeight(G) + 10

        ' Column headers; right to left grids start at the right margin.
        X = IIf(RTL, M.Left + W * K, M.Left)
        For Each C In Cols
            If RTL Then X -= C.Width * K
            Dim R As New RectangleF(X, Y, C.Width * K, RH)
            G.FillRectangle(Brushes.Lavender, R) : G.DrawRectangle(Pens.Black, R.X, R.Y, R.Width, R.Height)
            G.DrawString(C.HeaderText, FB, Brushes.Navy, R, SC)
            If Not RTL Then X += C.Width * K
        Next
        Y += RH

        Do While PRow < PDG.RowCount
            Dim Row As DataGridViewRow = PDG.Rows(PRow)
            If Not Row.IsNewRow And Row.Visible Then
                If Y + RH > M.Bottom - 2 * RH Then Exit Do
                X = IIf(RTL, M.Left + W * K, M.Left)
                For Each C In Cols
                    If RTL Then X -= C.Width * K
                    Dim R As New RectangleF(X, Y, C.Width * K, RH)
                    G.DrawRectangle(Pens.Gray, R.X, R.Y, R.Width, R.Height)
                    G.DrawString(Row.Cells(C.Index).FormattedValue & "", F, Brushes.Black, R, SF)
                    If Not RTL Then X += C.Width * K
                Next
                Y += RH
            End If
            PRow += 1
        Loop

        e.HasMorePages = (PRow < PDG.RowCount)
        If Not e.HasMorePages Then G.DrawString(Footer, FB, Brushes.Black, New RectangleF(M.Left, Y + 4, M.Width, RH), SC)
        G.DrawString(PPage.ToString, F, Brushes.Black, New RectangleF(M.Left, M.Bottom, M.Width, RH), SC)
    End Sub
End Class
