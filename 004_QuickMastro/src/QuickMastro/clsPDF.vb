Namespace QuickMastro
''' <summary>
''' Grid and page captures to PDF (QuickMastro.clsPDF, missing from the first commit), from its two
''' callers in PdfExporter: pages are drawn as images and written by PdfExporter.SaveImagesAsPdf.
''' </summary>
Public Class clsPDF
    ''' <summary>Draws the title, the header row (in headerColor) and the visible rows of grid on
    ''' A4 pages at 100 DPI, with cell lines when showGrid, and saves them as filePath.</summary>
    Public Sub rll_CreaPDF(grid As DataGridView, filePath As String, landscape As Boolean, mode As Integer, showHeader As Boolean, headerColor As Color, title As String, showGrid As Boolean, reserved As Boolean, showMessages As Boolean)
        Dim pw As Integer = If(landscape, 1169, 827), ph As Integer = If(landscape, 827, 1169), margin As Integer = 40
        Dim cols = grid.Columns.Cast(Of DataGridViewColumn)().Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList()
        Dim total As Single = Math.Max(1, cols.Sum(Function(c) c.Width))
        Dim pages As New List(Of Image) From {Nothing}
        Dim rows = grid.Rows.Cast(Of DataGridViewRow)().Where(Function(r) r.Visible AndAlso Not r.IsNewRow).ToList()
        Dim idx As Integer = 0
        Using f As New Font(FontFamily.GenericSansSerif, 8)
            Do
                Dim bmp As New Bitmap(pw, ph) : bmp.SetResolution(100, 100)
                Using g As Graphics = Graphics.FromImage(bmp)
                    g.Clear(Color.White)
                    Dim lineH As Single = f.GetHeight(g) + 4, y As Single = margin
                    If title <> "" Then g.DrawString(title, f, Brushes.Black, margin, y) : y += lineH
                    Dim drawRow = Sub(texts As IList(Of String), back As Color)
                                      Dim x As Single = margin
                                      For i As Integer = 0 To cols.Count - 1
                                          Dim w As Single = cols(i).Width * (pw - 2 * margin) / total
                                          If back <> Color.Empty Then Using b As New SolidBrush(back) : g.FillRectangle(b, x, y, w, lineH) : End Using
                                          g.DrawString(texts(i), f, Brushes.Black, New RectangleF(x + 2, y + 2, w - 4, lineH))
                                          If showGrid Then g.DrawRectangle(Pens.Gray, x, y, w, lineH)
                                          x += w
                                      Next
                                      y += lineH
                                  End Sub
                    If showHeader Then drawRow(cols.Select(Function(c) c.HeaderText).ToList(), headerColor)
                    While idx < rows.Count AndAlso y + lineH <= ph - margin
                        drawRow(cols.Select(Function(c) Convert.ToString(rows(idx).Cells(c.Index).FormattedValue)).ToList(), Color.Empty)
                        idx += 1
                    End While
                End Using
                pages.Add(bmp)
            Loop While idx < rows.Count
        End Using
        PdfExport.PdfExporter.SaveImagesAsPdf(filePath, pages.ToArray(), landscape, showMessages)
    End Sub

    ''' <summary>Writes the page capture that PdfExporter.ExportBrowserToPdf saved to the temp image
    ''' file as a one-page PDF.</summary>
    Public Sub rll_CreaPDF_FromDoc(browser As WebBrowser, filePath As String, landscape As Boolean, showMessages As Boolean, reserved As String, p6 As Boolean, p7 As Boolean)
        Dim tempImagePath As String = IO.Path.GetTempPath() & Resources2.StringTable.GetString2(16906)
        If Not IO.File.Exists(tempImagePath) Then Exit Sub
        Dim img As Image
        Using s As New IO.FileStream(tempImagePath, IO.FileMode.Open, IO.FileAccess.Read) : img = Image.FromStream(s) : End Using
        PdfExport.PdfExporter.SaveImagesAsPdf(filePath, New Image() {Nothing, img}, landscape, showMessages)
    End Sub
End Class
End Namespace
