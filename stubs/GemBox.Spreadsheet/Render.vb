' Stand-in for the GemBox.Spreadsheet library (outside library, not served): page layout of the
' worksheets (paper, margins, fit to pages, print titles, page numbers), drawn as a simple table
' into a PDF (PDFsharp) or onto a printer (PrintDocument).
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.IO
Imports System.Text.RegularExpressions
Imports PdfSharp.Drawing
Imports PdfSharp.Drawing.Layout
Imports PdfSharp.Fonts
Imports PdfSharp.Pdf

Namespace GemBox.Spreadsheet

    Friend Class PageInfo
        Friend Sheet As ExcelWorksheet, Rows As List(Of Integer), Cols As List(Of Integer)
        Friend Scale As Double, Number As Integer, Width As Double, Height As Double
    End Class

    Friend Module Render

        Function ColumnWidthPt(ws As ExcelWorksheet, c As Integer) As Double
            Dim a = ws.Columns.Allocated
            If c < a.Count Then Return If(a(c).Hidden, 0, a(c).Width * 5.25 / 256)
            Return 2340 * 5.25 / 256
        End Function
        Function RowHeightPt(ws As ExcelWorksheet, r As Integer) As Double
            Return If(r < ws.Rows.List.Count, ws.Rows.List(r).Height / 20.0, 15.0)
        End Function
        Function ColumnLeft(ws As ExcelWorksheet, c As Integer) As Double
            Return Enumerable.Range(0, Math.Max(0, c)).Sum(Function(k) ColumnWidthPt(ws, k))
        End Function
        Function RowTop(ws As ExcelWorksheet, r As Integer) As Double
            Return Enumerable.Range(0, Math.Max(0, r)).Sum(Function(k) RowHeightPt(ws, k))
        End Function
        Function ColumnAt(ws As ExcelWorksheet, x As Double) As Integer
            Dim c = 0, edge = ColumnWidthPt(ws, 0)
            Do While edge <= x AndAlso c < 16383
                c += 1 : edge += ColumnWidthPt(ws, c)
            Loop
            Return c
        End Function
        Function RowAt(ws As ExcelWorksheet, y As Double) As Integer
            Dim r = 0, edge = RowHeightPt(ws, 0)
            Do While edge <= y AndAlso r < 1048575
                r += 1 : edge += RowHeightPt(ws, r)
            Loop
            Return r
        End Function

        ''' <summary>Pages of the chosen sheets: columns across, then rows down, scaled to fit when
        ''' asked; page numbers start at StartPageNumber or go on from the previous sheet.</summary>
        Function Paginate(ef As ExcelFile, selection As SelectionType) As List(Of PageInfo)
            Dim sheets = If(selection = SelectionType.EntireFile,
                            ef.Worksheets.List.Where(Function(w) w.Visibility = SheetVisibility.Visible).ToList(),
                            New List(Of ExcelWorksheet) From {ef.Worksheets.ActiveWorksheet})
            Dim pages As New List(Of PageInfo), nextNumber = 1
            For Each ws In sheets.Where(Function(w) w IsNot Nothing)
                Dim po = ws.PrintOptions
                Dim pw = If(po.Portrait, 595.28, 841.89), ph = If(po.Portrait, 841.89, 595.28)
                Dim bodyW = pw - (po.LeftMargin + po.RightMargin) * 72, bodyH = ph - (po.TopMargin + po.BottomMargin) * 72
                Dim lastR = -1, lastC = -1
                For Each row In ws.Rows.List
                    For Each cell In row.CellList
                        If Not ExcelWorksheet.IsEmpty(cell.Value) OrElse (cell.HasStyle AndAlso (Not cell.Style.FillPattern.FColor.Value.IsEmpty OrElse cell.Style.Borders.Lines.Any(Function(l) l <> LineStyle.None))) Then
                            lastR = Math.Max(lastR, row.Index) : lastC = Math.Max(lastC, cell.Column)
                        End If
                    Next
                Next
                For Each p In ws.Pictures.List
                    lastR = Math.Max(lastR, RowAt(ws, p.Top + p.Height - 0.01)) : lastC = Math.Max(lastC, ColumnAt(ws, p.Left + p.Width - 0.01))
                Next
                If lastR < 0 Then Continue For
                Dim colW = Enumerable.Range(0, lastC + 1).Select(Function(c) ColumnWidthPt(ws, c)).ToArray()
                Dim rowH = Enumerable.Range(0, lastR + 1).Select(Function(r) RowHeightPt(ws, r)).ToArray()
                Dim scale = 1.0
                If po.FitWorksheetWidthToPages > 0 Then scale = Math.Min(scale, po.FitWorksheetWidthToPages * bodyW / Math.Max(colW.Sum(), 1))
                If po.FitWorksheetHeightToPages > 0 Then scale = Math.Min(scale, po.FitWorksheetHeightToPages * bodyH / Math.Max(rowH.Sum(), 1))
                Dim tRows = Titles(po.TitleRows, lastR), tCols = Titles(po.TitleColumns, lastC)
                Dim first = If(po.UseStartPageNumber, po.StartPageNumber, nextNumber), n = 0
                For Each cb In Bands(colW, tCols, bodyW / scale)
                    For Each rb In Bands(rowH, tRows, bodyH / scale)
                        pages.Add(New PageInfo With {.Sheet = ws, .Rows = rb, .Cols = cb, .Scale = scale, .Number = first + n, .Width = pw, .Height = ph})
                        n += 1
                    Next
                Next
                nextNumber = first + n
            Next
            Return pages
        End Function

        Private Function Titles(t As Integer(), last As Integer) As Integer()
            If t Is Nothing Then Return New Integer() {}
            Return Enumerable.Range(t(0), t(1)).Where(Function(i) i <= last).ToArray()
        End Function

        ''' <summary>Splits rows (or columns) into runs that fit the room; runs after the first start
        ''' with the title ones.</summary>
        Private Function Bands(sizes As Double(), titles As Integer(), room As Double) As List(Of List(Of Integer))
            Dim res As New List(Of List(Of Integer)), cur As New List(Of Integer), used = 0.0, own = 0
            For i = 0 To sizes.Length - 1
                If own > 0 AndAlso used + sizes(i) > room + 0.01 Then
                    res.Add(cur)
                    cur = titles.Where(Function(t) t < i).ToList()
                    used = cur.Sum(Function(t) sizes(t)) : own = 0
                End If
                cur.Add(i) : used += sizes(i) : own += 1
            Next
            If own > 0 Then res.Add(cur)
            Return res
        End Function

        Friend Function Display(v As Object, fmt As String) As String
            If ExcelWorksheet.IsEmpty(v) Then Return ""
            ' Excel number formats are only approximated here by .NET format strings: bracketed
            ' sections and the _ and * codes are dropped, m becomes a month unless it is next to a
            ' colon, and a format that .NET rejects falls back to plain ToString.
            ' GemBox.Spreadsheet reads Excel format codes itself, so the shown text can differ.
            fmt = Regex.Replace(If(fmt, ""), "\[[^\]]*\]|_.|\*.", "")
            If TypeOf v Is Date Then
                Dim d = CDate(v)
                If fmt = "" Then Return If(d.TimeOfDay = TimeSpan.Zero, d.ToShortDateString(), d.ToString())
                Dim f = Regex.Replace(fmt, "(?<!:)m+(?!:)", Function(m) m.Value.ToUpperInvariant())
                If Not fmt.Contains("AM/PM") Then f = f.Replace("h", "H")
                Return d.ToString(f)
            End If
            If TypeOf v Is Boolean Then Return If(CBool(v), "TRUE", "FALSE")
            If IsNumber(v) Then
                Dim d = Convert.ToDouble(v)
                If fmt = "" OrElse fmt = "@" OrElse fmt = "General" Then Return d.ToString("0.##########")
                Try
                    Return d.ToString(fmt.Replace("\", ""))
                Catch ex As FormatException
                    Return d.ToString()
                End Try
            End If
            Return v.ToString()
        End Function

        Private Function IsNumber(v As Object) As Boolean
            Dim t = Type.GetTypeCode(v.GetType())
            Return t >= TypeCode.SByte AndAlso t <= TypeCode.Decimal
        End Function

        ''' <summary>Draws one page: fills and gridlines, texts, borders, pictures, header and footer.</summary>
        Sub DrawPage(p As PageInfo, cv As Canvas)
            Dim ws = p.Sheet, po = ws.PrintOptions, s = p.Scale
            Dim colW = p.Cols.Select(Function(c) ColumnWidthPt(ws, c) * s).ToArray()
            Dim rowH = p.Rows.Select(Function(r) RowHeightPt(ws, r) * s).ToArray()
            Dim left = po.LeftMargin * 72, top = po.TopMargin * 72
            Dim bodyW = p.Width - left - po.RightMargin * 72, bodyH = p.Height - top - po.BottomMargin * 72
            If po.HorizontalCentered Then left += Math.Max(0, (bodyW - colW.Sum()) / 2)
            If po.VerticalCentered Then top += Math.Max(0, (bodyH - rowH.Sum()) / 2)
            Dim xs(colW.Length) As Double, ys(rowH.Length) As Double
            xs(0) = left : ys(0) = top
            For i = 0 To colW.Length - 1 : xs(i + 1) = xs(i) + colW(i) : Next
            For i = 0 To rowH.Length - 1 : ys(i + 1) = ys(i) + rowH(i) : Next
            ' Cell box, spanning the visible part of a merged block from its top-left cell.
            Dim box = Function(ri As Integer, ci As Integer) As RectangleF
                          Dim m = ws.MergedAt(p.Rows(ri), p.Cols(ci))
                          Dim ri2 = ri, ci2 = ci
                          If m IsNot Nothing Then
                              If m(0) <> p.Rows(ri) OrElse m(1) <> p.Cols(ci) Then Return RectangleF.Empty
                              Do While ri2 + 1 < p.Rows.Count AndAlso p.Rows(ri2 + 1) <= m(2) : ri2 += 1 : Loop
                              Do While ci2 + 1 < p.Cols.Count AndAlso p.Cols(ci2 + 1) <= m(3) : ci2 += 1 : Loop
                          End If
                          Return New RectangleF(CSng(xs(ci)), CSng(ys(ri)), CSng(xs(ci2 + 1) - xs(ci)), CSng(ys(ri2 + 1) - ys(ri)))
                      End Function
            For pass = 0 To 2
                If pass = 1 Then DrawPictures(p, cv, xs, ys)
                For ri = 0 To p.Rows.Count - 1
                    For ci = 0 To p.Cols.Count - 1
                        If colW(ci) <= 0 Then Continue For
                        Dim cell = ws.TryCell(p.Rows(ri), p.Cols(ci))
                        Dim st = If(cell IsNot Nothing AndAlso cell.HasStyle, cell.Style, Nothing)
                        If pass = 0 AndAlso po.PrintGridlines Then cv.Rect(xs(ci), ys(ri), colW(ci), rowH(ri), Color.LightGray)
                        If cell Is Nothing Then Continue For
                        Dim b = box(ri, ci)
                        If pass = 0 AndAlso st IsNot Nothing AndAlso Not st.FillPattern.FColor.Value.IsEmpty AndAlso Not b.IsEmpty Then
                            cv.Fill(b.X, b.Y, b.Width, b.Height, st.FillPattern.FColor.Value)
                        ElseIf pass = 1 AndAlso Not b.IsEmpty Then
                            Dim text = Display(cell.Value, st?.Format)
                            If text = "" Then Continue For
                            Dim al = If(st Is Nothing, HorizontalAlignmentStyle.General, st.HAlign)
                            If al = HorizontalAlignmentStyle.General Then al = If(IsNumber(cell.Value) OrElse TypeOf cell.Value Is Date, HorizontalAlignmentStyle.Right, If(TypeOf cell.Value Is Boolean, HorizontalAlignmentStyle.Center, HorizontalAlignmentStyle.Left))
                            Dim wrap = st IsNot Nothing AndAlso st.Wrap
                            Dim w = b.Width
                            If al = HorizontalAlignmentStyle.Left AndAlso Not wrap AndAlso ws.MergedAt(p.Rows(ri), p.Cols(ci)) Is Nothing Then
                                ' Text runs on over the empty cells to its right, as in Excel.
                                For k = ci + 1 To p.Cols.Count - 1
                                    Dim nx = ws.TryCell(p.Rows(ri), p.Cols(k))
                                    If nx IsNot Nothing AndAlso Not ExcelWorksheet.IsEmpty(nx.Value) OrElse ws.MergedAt(p.Rows(ri), p.Cols(k)) IsNot Nothing Then Exit For
                                    w += CSng(colW(k))
                                Next
                            End If
                            cv.Text(text, If(st?.Font, New ExcelFont), s, b.X + 1.5 * s, b.Y, w - 3 * s, b.Height, al, 2, wrap)
                        ElseIf pass = 2 AndAlso st IsNot Nothing Then
                            Dim x1 = xs(ci), x2 = xs(ci + 1), y1 = ys(ri), y2 = ys(ri + 1)
                            Dim edges = {New Double() {x1, y1, x2, y1}, New Double() {x1, y2, x2, y2}, New Double() {x1, y1, x1, y2}, New Double() {x2, y1, x2, y2}}
                            For e = 0 To 3
                                If st.Borders.Lines(e) <> LineStyle.None Then cv.Line(edges(e)(0), edges(e)(1), edges(e)(2), edges(e)(3), If(st.Borders.Colors(e).Value.IsEmpty, Color.Black, st.Borders.Colors(e).Value), 0.5)
                            Next
                        End If
                    Next
                Next
            Next
            ' Header and footer.
            Dim hf = ws.HeadersFooters.DefaultPage
            Dim hx = po.LeftMargin * 72, hw = p.Width - hx - po.RightMargin * 72
            For k = 0 To 2
                Dim al = {HorizontalAlignmentStyle.Left, HorizontalAlignmentStyle.Center, HorizontalAlignmentStyle.Right}(k)
                Dim hs = hf.Header.Sections(k), fs = hf.Footer.Sections(k)
                If hs.Parts.Count > 0 Then cv.Text(hs.Text(p.Number), hs.Font, 1, hx, po.HeaderMargin * 72, hw, po.TopMargin * 72, al, 0, False)
                If fs.Parts.Count > 0 Then cv.Text(fs.Text(p.Number), fs.Font, 1, hx, 0, hw, p.Height - po.FooterMargin * 72, al, 2, False)
            Next
        End Sub

        ''' <summary>Pictures over the cell fills and under the texts, placed from the first row and
        ''' column of the page that is not a repeated title.</summary>
        Private Sub DrawPictures(p As PageInfo, cv As Canvas, xs As Double(), ys As Double())
            Dim ws = p.Sheet, po = ws.PrintOptions, s = p.Scale
            Dim own = Function(v As Integer, t As Integer()) t Is Nothing OrElse v < t(0) OrElse v >= t(0) + t(1)
            Dim fr = Math.Max(0, p.Rows.FindIndex(Function(r) own(r, po.TitleRows)))
            Dim fc = Math.Max(0, p.Cols.FindIndex(Function(c) own(c, po.TitleColumns)))
            Dim ox = xs(fc) - ColumnLeft(ws, p.Cols(fc)) * s, oy = ys(fr) - RowTop(ws, p.Rows(fr)) * s
            Dim cx = If(p.Cols(fc) - p.Cols(0) = fc, xs(0), xs(fc)), cy = If(p.Rows(fr) - p.Rows(0) = fr, ys(0), ys(fr))
            For Each pic In ws.Pictures.List
                cv.Image(pic.Data, ox + pic.Left * s, oy + pic.Top * s, pic.Width * s, pic.Height * s, cx, cy, xs(xs.Length - 1) - cx, ys(ys.Length - 1) - cy)
            Next
        End Sub

        Sub SavePdf(ef As ExcelFile, stream As Stream, selection As SelectionType)
            FontFiles.Register()
            Using doc As New PdfDocument
                For Each p In Paginate(ef, selection)
                    Dim page = doc.AddPage()
                    page.Width = XUnit.FromPoint(p.Width) : page.Height = XUnit.FromPoint(p.Height)
                    Using g = XGraphics.FromPdfPage(page)
                        DrawPage(p, New PdfCanvas(g))
                    End Using
                Next
                If doc.PageCount = 0 Then doc.AddPage()
                doc.Save(stream, False)
            End Using
        End Sub

        Sub Print(ef As ExcelFile, printerName As String, selection As SelectionType)
            Dim pages = Paginate(ef, selection)
            If pages.Count = 0 Then Return
            Using doc As New PrintDocument
                If Not String.IsNullOrEmpty(printerName) Then doc.PrinterSettings.PrinterName = printerName
                Dim a4 = doc.PrinterSettings.PaperSizes.Cast(Of PaperSize)().FirstOrDefault(Function(z) z.Kind = PaperKind.A4)
                If a4 IsNot Nothing Then doc.DefaultPageSettings.PaperSize = a4
                Dim i = 0
                AddHandler doc.QueryPageSettings, Sub(sender, e) e.PageSettings.Landscape = pages(i).Width > pages(i).Height
                AddHandler doc.PrintPage,
                    Sub(sender, e)
                        Dim page = pages(i), pageW = CSng(page.Width * 100 / 72), pageH = CSng(page.Height * 100 / 72)
                        e.Graphics.PageUnit = GraphicsUnit.Display ' 1/100 inch; drawing is in points
                        If Type.GetType("Mono.Runtime") Is Nothing Then
                            e.Graphics.TranslateTransform(-e.PageSettings.HardMarginX, -e.PageSettings.HardMarginY)
                            e.Graphics.ScaleTransform(100 / 72.0F, 100 / 72.0F)
                            DrawPage(page, New GdiCanvas(e.Graphics))
                        Else
                            ' Mono's printer Graphics drops text laid out in a rectangle: draw on a 200 dpi bitmap.
                            Using bmp As New Bitmap(CInt(pageW * 2), CInt(pageH * 2)), g = Graphics.FromImage(bmp)
                                g.Clear(Color.White)
                                g.ScaleTransform(200 / 72.0F, 200 / 72.0F)
                                DrawPage(page, New GdiCanvas(g))
                                e.Graphics.DrawImage(bmp, New RectangleF(-e.PageSettings.HardMarginX, -e.PageSettings.HardMarginY, pageW, pageH))
                            End Using
                        End If
                        i += 1
                        e.HasMorePages = i < pages.Count
                    End Sub
                doc.Print()
            End Using
        End Sub
    End Module

    ''' <summary>Drawing surface in points; vAlign 0 top, 1 middle, 2 bottom.</summary>
    Friend MustInherit Class Canvas
        MustOverride Sub Fill(x As Double, y As Double, w As Double, h As Double, c As Color)
        MustOverride Sub Line(x1 As Double, y1 As Double, x2 As Double, y2 As Double, c As Color, width As Double)
        MustOverride Sub Text(s As String, font As ExcelFont, scale As Double, x As Double, y As Double, w As Double, h As Double, align As HorizontalAlignmentStyle, vAlign As Integer, wrap As Boolean)
        ''' <summary>Draws the image at (x, y, w, h), clipped to the clip box.</summary>
        MustOverride Sub Image(data As Byte(), x As Double, y As Double, w As Double, h As Double, cx As Double, cy As Double, cw As Double, ch As Double)
        Sub Rect(x As Double, y As Double, w As Double, h As Double, c As Color)
            Line(x, y, x + w, y, c, 0.25) : Line(x, y + h, x + w, y + h, c, 0.25)
            Line(x, y, x, y + h, c, 0.25) : Line(x + w, y, x + w, y + h, c, 0.25)
        End Sub
        Protected Shared Function Ink(f As ExcelFont) As Color
            Return If(f.Color.Value.IsEmpty, Color.Black, f.Color.Value)
        End Function
    End Class

    ''' <summary>GDI+ surface whose world unit is one point (the caller sets the transform).</summary>
    Friend Class GdiCanvas
        Inherits Canvas
        Private ReadOnly g As Graphics
        Sub New(g As Graphics)
            Me.g = g
        End Sub
        Overrides Sub Fill(x As Double, y As Double, w As Double, h As Double, c As Color)
            Using b As New SolidBrush(c)
                g.FillRectangle(b, CSng(x), CSng(y), CSng(w), CSng(h))
            End Using
        End Sub
        Overrides Sub Line(x1 As Double, y1 As Double, x2 As Double, y2 As Double, c As Color, width As Double)
            Using p As New Pen(c, CSng(width))
                g.DrawLine(p, CSng(x1), CSng(y1), CSng(x2), CSng(y2))
            End Using
        End Sub
        Overrides Sub Text(s As String, font As ExcelFont, scale As Double, x As Double, y As Double, w As Double, h As Double, align As HorizontalAlignmentStyle, vAlign As Integer, wrap As Boolean)
            If w <= 0 OrElse h <= 0 Then Return
            Dim st = If(font.Weight >= ExcelFont.BoldWeight, FontStyle.Bold, FontStyle.Regular)
            Using f As New Font(font.Name, CSng(Math.Max(1, font.Size / 20.0 * scale)), st, GraphicsUnit.World), b As New SolidBrush(Ink(font)), sf As New StringFormat
                sf.Alignment = {StringAlignment.Near, StringAlignment.Near, StringAlignment.Center, StringAlignment.Far}(align)
                sf.LineAlignment = {StringAlignment.Near, StringAlignment.Center, StringAlignment.Far}(vAlign)
                If Not wrap Then sf.FormatFlags = StringFormatFlags.NoWrap
                g.DrawString(s, f, b, New RectangleF(CSng(x), CSng(y), CSng(w), CSng(h)), sf)
            End Using
        End Sub
        Overrides Sub Image(data As Byte(), x As Double, y As Double, w As Double, h As Double, cx As Double, cy As Double, cw As Double, ch As Double)
            Dim state = g.Save()
            g.IntersectClip(New RectangleF(CSng(cx), CSng(cy), CSng(cw), CSng(ch)))
            Using ms As New MemoryStream(data), img = Drawing.Image.FromStream(ms)
                g.DrawImage(img, New RectangleF(CSng(x), CSng(y), CSng(w), CSng(h)))
            End Using
            g.Restore(state)
        End Sub
    End Class

    Friend Class PdfCanvas
        Inherits Canvas
        Private ReadOnly g As XGraphics
        Sub New(g As XGraphics)
            Me.g = g
        End Sub
        Overrides Sub Fill(x As Double, y As Double, w As Double, h As Double, c As Color)
            g.DrawRectangle(New XSolidBrush(XColor.FromArgb(c.ToArgb())), x, y, w, h)
        End Sub
        Overrides Sub Line(x1 As Double, y1 As Double, x2 As Double, y2 As Double, c As Color, width As Double)
            g.DrawLine(New XPen(XColor.FromArgb(c.ToArgb()), width), x1, y1, x2, y2)
        End Sub
        Overrides Sub Text(s As String, font As ExcelFont, scale As Double, x As Double, y As Double, w As Double, h As Double, align As HorizontalAlignmentStyle, vAlign As Integer, wrap As Boolean)
            If w <= 0 OrElse h <= 0 Then Return
            Dim f As New XFont(font.Name, Math.Max(1, font.Size / 20.0 * scale), If(font.Weight >= ExcelFont.BoldWeight, XFontStyleEx.Bold, XFontStyleEx.Regular))
            Dim b As New XSolidBrush(XColor.FromArgb(Ink(font).ToArgb()))
            Dim r As New XRect(x, y, w, h)
            Dim state = g.Save()
            g.IntersectClip(r)
            If wrap Then
                Dim tf As New XTextFormatter(g) With {.Alignment = {XParagraphAlignment.Left, XParagraphAlignment.Left, XParagraphAlignment.Center, XParagraphAlignment.Right}(align)}
                tf.DrawString(s, f, b, r)
            Else
                Dim sf As New XStringFormat With {
                    .Alignment = {XStringAlignment.Near, XStringAlignment.Near, XStringAlignment.Center, XStringAlignment.Far}(align),
                    .LineAlignment = {XLineAlignment.Near, XLineAlignment.Center, XLineAlignment.Far}(vAlign)}
                g.DrawString(s, f, b, r, sf)
            End If
            g.Restore(state)
        End Sub
        Overrides Sub Image(data As Byte(), x As Double, y As Double, w As Double, h As Double, cx As Double, cy As Double, cw As Double, ch As Double)
            Dim state = g.Save()
            g.IntersectClip(New XRect(cx, cy, cw, ch))
            Dim isJpeg = data.Length > 2 AndAlso data(0) = &HFF AndAlso data(1) = &HD8
            Using ms As New MemoryStream(If(isJpeg, data, Storage.AsPng(data))), img = XImage.FromStream(ms)
                g.DrawImage(img, x, y, w, h)
            End Using
            g.Restore(state)
        End Sub
    End Class

    ''' <summary>TrueType files of the machine for PDFsharp (Windows fonts folder or /usr/share/fonts),
    ''' found by family name, else a common sans font.</summary>
    Friend Class FontFiles
        Implements IFontResolver
        Private Shared ReadOnly Files As New Dictionary(Of String, String)
        Private Shared registered As Boolean

        Shared Sub Register()
            SyncLock Files
                If registered Then Return
                registered = True
                Dim home = Environment.GetFolderPath(Environment.SpecialFolder.UserProfile)
                For Each d In {Environment.GetFolderPath(Environment.SpecialFolder.Fonts), "/usr/share/fonts", "/usr/local/share/fonts", Path.Combine(home, ".fonts"), Path.Combine(home, ".local/share/fonts")}
                    If String.IsNullOrEmpty(d) OrElse Not Directory.Exists(d) Then Continue For
                    For Each f In Directory.EnumerateFiles(d, "*.*", SearchOption.AllDirectories).Where(Function(n) n.EndsWith(".ttf", StringComparison.OrdinalIgnoreCase))
                        Dim k = Key(Path.GetFileNameWithoutExtension(f))
                        If Not Files.ContainsKey(k) Then Files(k) = f
                    Next
                Next
                If GlobalFontSettings.FallbackFontResolver Is Nothing Then GlobalFontSettings.FallbackFontResolver = New FontFiles
            End SyncLock
        End Sub

        Private Shared Function Key(name As String) As String
            Return New String(name.ToLowerInvariant().Where(Function(ch) Char.IsLetterOrDigit(ch)).ToArray())
        End Function

        Public Function ResolveTypeface(familyName As String, bold As Boolean, italic As Boolean) As FontResolverInfo Implements IFontResolver.ResolveTypeface
            For Each fam In {Key(familyName), "liberationsans", "dejavusans", "arial"}
                Dim found As String = Nothing
                For Each suffix In If(bold, {"bd", "bold", "b"}, {"", "regular", "book"})
                    If Files.TryGetValue(fam & suffix, found) Then Return New FontResolverInfo(found)
                Next
                For Each suffix In {"", "regular", "book"}
                    If Files.TryGetValue(fam & suffix, found) Then Return New FontResolverInfo(found, bold, False)
                Next
            Next
            Return If(Files.Count = 0, Nothing, New FontResolverInfo(Files.Values.First(), bold, False))
        End Function

        Public Function GetFont(faceName As String) As Byte() Implements IFontResolver.GetFont
            Return File.ReadAllBytes(faceName)
        End Function
    End Class

End Namespace
