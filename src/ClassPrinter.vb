Imports System.Drawing.Printing

''' <summary>
''' Prints a list grid (visible columns in display order, header row, rows, page by page) under
''' the global Header, with the global Footer (the list's totals) after the last row. With a
''' printer installed the pages go through a PrintDocument shown in a print preview (whose print
''' button prints them); with none, the same pages are drawn on A4-size images and shown.
''' </summary>
Public Class ClassPrinter
    Private Shared PDG As DataGridView
    Private Shared PRow As Integer, PPage As Integer

    Public Shared Sub Print_DataGridView(ByVal DG As DataGridView)
        PDG = DG
        If PrinterSettings.InstalledPrinters.Count > 0 Then
            Dim Doc As New PrintDocument, Dlg As New PrintPreviewDialog
            Doc.DocumentName = Header
            ' The preview and its print button each run the document from the first row.
            AddHandler Doc.BeginPrint, Sub(s, e)
                                           PRow = 0 : PPage = 0
                                       End Sub
            AddHandler Doc.PrintPage, Sub(s, e)
                                          e.HasMorePages = Print_Page(e.Graphics, e.MarginBounds)
                                      End Sub
            Dlg.Document = Doc
            Dlg.WindowState = FormWindowState.Maximized
            Dlg.ShowDialog()
            Dlg.Dispose() : Doc.Dispose()
        Else
            ' A4 at 1/100 inch, the unit of a printer page, with 1 inch margins.
            Dim Frm As New Form With {.Text = Header, .Size = New Size(880, 700), .StartPosition = FormStartPosition.CenterScreen, .WindowState = FormWindowState.Maximized, .ShowInTaskbar = False}
            Dim Flow As New FlowLayoutPanel With {.Dock = DockStyle.Fill, .AutoScroll = True, .FlowDirection = FlowDirection.TopDown, .WrapContents = False, .BackColor = Color.Gray}
            Dim More As Boolean = True
            PRow = 0 : PPage = 0
            Do While More
                Dim B As New Bitmap(827, 1169)
                Using G As Graphics = Graphics.FromImage(B)
                    G.Clear(Color.White)
                    More = Print_Page(G, New Rectangle(100, 100, 627, 969))
                End Using
                Flow.Controls.Add(New PictureBox With {.Image = B, .SizeMode = PictureBoxSizeMode.AutoSize, .BorderStyle = BorderStyle.FixedSingle})
            Loop
            Frm.Controls.Add(Flow)
            Frm.ShowDialog()
            Frm.Dispose()
        End If
    End Sub

    ''' <summary>Draws the next page inside margins M; True while rows remain for another page.</summary>
    Private Shared Function Print_Page(ByVal G As Graphics, ByVal M As Rectangle) As Boolean
        Dim F As New Font("Tahoma", 8), FB As New Font("Tahoma", 8, FontStyle.Bold), FH As New Font("Tahoma", 11, FontStyle.Bold)
        Dim RTL As Boolean = (PDG.RightToLeft = RightToLeft.Yes)
        Dim SF As New StringFormat With {.LineAlignment = StringAlignment.Center, .Trimming = StringTrimming.EllipsisCharacter, .FormatFlags = StringFormatFlags.NoWrap}
        Dim SC As New StringFormat With {.Alignment = StringAlignment.Center, .LineAlignment = StringAlignment.Center, .Trimming = StringTrimming.EllipsisCharacter, .FormatFlags = StringFormatFlags.NoWrap}
        If RTL Then SF.FormatFlags = SF.FormatFlags Or StringFormatFlags.DirectionRightToLeft : SC.FormatFlags = SC.FormatFlags Or StringFormatFlags.DirectionRightToLeft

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
        X = IIf(RTL, M.Right, M.Left)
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
                X = IIf(RTL, M.Right, M.Left)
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

        If PRow >= PDG.RowCount Then G.DrawString(Footer, FB, Brushes.Black, New RectangleF(M.Left, Y + 4, M.Width, RH), SC)
        G.DrawString(PPage.ToString, F, Brushes.Black, New RectangleF(M.Left, M.Bottom, M.Width, RH), SC)
        Return PRow < PDG.RowCount
    End Function
End Class
