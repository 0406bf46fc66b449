' Exports the grid to a spreadsheet through NPOI and to a PDF table through PDFsharp. Both
' routines take their columns from ExportColumns and their cell text from get_TextMatrix. Both
' treat row index -1 as the header pass and skip hidden rows. The spreadsheet routine also reads
' prvColType, prvColNumFormat and _DecimalSeparator so that text in numeric columns is written as
' numbers. The PDF routine installs FileFontResolver process-wide the first time no resolver is
' set. Each routine reports failure only as a False result and discards the exception.
Partial Public Class UC_DataGridView

    ''' <summary>Visible columns (all with bAncheInvisibili) in column order.</summary>
    Private Function ExportColumns(ByVal bAncheInvisibili As Boolean) As List(Of DataGridViewColumn)
        Dim lst As New List(Of DataGridViewColumn)
        ' Columns enumerates in collection (Index) order, not DisplayIndex, so a column moved on
        ' screen still exports at its original position.
        For Each c As DataGridViewColumn In Columns
            If bAncheInvisibili OrElse c.Visible Then lst.Add(c)
        Next
        Return lst
    End Function

    ''' <summary>
    ''' Saves the grid as a spreadsheet, .xlsx by that extension and .xls otherwise: a header
    ''' row when headers show or arrColumNames (names by column index) is given, then every
    ''' visible row. Cells of Integer/Decimal/Double columns are written as numbers, with the
    ''' format of arrFormatCell or ColNumFormat for that column. arrProperties is accepted and not
    ''' read. False on any error.
    ''' </summary>
    Function SalvaUC_DataGridView_ToExcel(ByVal sNomeFile As String, Optional ByVal sNomeFoglio As String = Nothing, Optional ByVal bAncheInvisibili As Boolean = False, Optional ByVal arrColumNames As Object = Nothing, Optional ByVal arrFormatCell As Object = Nothing, Optional ByVal arrProperties As Object = Nothing) As Boolean
        Try
            Dim wb As NPOI.SS.UserModel.IWorkbook
            ' The test ignores case, so ".XLSX" also gives XSSF. Every other extension, ".csv"
            ' included, gets the binary .xls format.
            If sNomeFile.ToLower().EndsWith(".xlsx") Then wb = New NPOI.XSSF.UserModel.XSSFWorkbook() Else wb = New NPOI.HSSF.UserModel.HSSFWorkbook()
            Dim sh As NPOI.SS.UserModel.ISheet = wb.CreateSheet(If(String.IsNullOrEmpty(sNomeFoglio), "Sheet1", sNomeFoglio))
            Dim cols As List(Of DataGridViewColumn) = ExportColumns(bAncheInvisibili)
            ' Styles are cached by format string, so each distinct format creates one cell style
            ' and a data format, instead of one per cell.
            Dim styles As New Dictionary(Of String, NPOI.SS.UserModel.ICellStyle)
            ' n is the sheet row index and advances only for rows actually written. Skipped hidden
            ' rows therefore leave no gaps: header plus three rows with one hidden gives
            ' LastRowNum 2.
            Dim n As Integer = 0
            ' The -1 pass writes the header row. It runs when headers show or when names are
            ' supplied.
            For i As Integer = If(ColumnHeadersVisible OrElse arrColumNames IsNot Nothing, -1, 0) To RowCount - 1
                If i >= 0 AndAlso Not Rows(i).Visible AndAlso Not bAncheInvisibili Then Continue For
                Dim xr As NPOI.SS.UserModel.IRow = sh.CreateRow(n)
                n += 1
                For j As Integer = 0 To cols.Count - 1
                    ' k is the grid column index and j is the sheet column index. With column 1
                    ' hidden, grid column 2 lands in sheet column 1.
                    Dim k As Integer = cols(j).Index
                    If i < 0 Then
                        ' arrColumNames and arrFormatCell are indexed by grid column k, not sheet
                        ' column j. An entry beyond the array's end falls back to HeaderText.
                        xr.CreateCell(j).SetCellValue(If(arrColumNames IsNot Nothing AndAlso k <= UBound(arrColumNames), CStr(arrColumNames(k)), cols(j).HeaderText))
                        Continue For
                    End If
                    ' After trimming, a blank cell is written as an empty string even in a numeric
                    ' column.
                    Dim s As String = get_TextMatrix(i, k).Trim()
                    ' A column beyond prvColType has no type and is written as text.
                    Dim t As Type = If(k < prvColType.Length, prvColType(k), Nothing)
                    If s <> "" AndAlso (t Is GetType(Integer) OrElse t Is GetType(Decimal) OrElse t Is GetType(Double)) Then
                        ' Normalises to a dot decimal for Val. With "," as the separator, dots are
                        ' removed as thousands marks and the comma becomes a dot: "1.234,5"
                        ' becomes "1234.5". Otherwise commas are dropped: "1,234.5" becomes
                        ' "1234.5". Val reads the leading number, so text that is not numeric
                        ' gives 0.
                        If _DecimalSeparator = "," Then s = s.Replace(".", "").Replace(",", ".") Else s = s.Replace(",", "")
                        xr.CreateCell(j).SetCellValue(Val(s))
                        ' The format comes from arrFormatCell if given, else from ColNumFormat for
                        ' that column, else there is none.
                        Dim f As String = If(arrFormatCell IsNot Nothing AndAlso k <= UBound(arrFormatCell), CStr(arrFormatCell(k)), If(k < prvColNumFormat.Length, prvColNumFormat(k), ""))
                        If Not String.IsNullOrEmpty(f) Then
                            If Not styles.ContainsKey(f) Then
                                styles(f) = wb.CreateCellStyle()
                                styles(f).DataFormat = wb.CreateDataFormat().GetFormat(f)
                            End If
                            ' GetCell(j) returns the cell created just above.
                            xr.GetCell(j).CellStyle = styles(f)
                        End If
                    Else
                        ' Cells of non-numeric columns and blank cells are written as plain
                        ' strings.
                        xr.CreateCell(j).SetCellValue(s)
                    End If
                Next
            Next
            ' FileMode.Create truncates an existing file. Errors while building the workbook occur
            ' before this point and leave any existing file untouched.
            Using fs As New IO.FileStream(sNomeFile, IO.FileMode.Create)
                wb.Write(fs)
            End Using
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Writes the visible columns and rows as a table to a PDF file (landscape A4 with
    ''' bOrizzontale), column widths in the grid's proportions, shown headers repeated on every page.
    ''' False on any error.
    ''' </summary>
    Function ExportInPDF(ByVal sNomeFile As String, ByVal bOrizzontale As Boolean) As Boolean
        Try
            ' The resolver is a process-wide static setting. It is installed only when none
            ' exists, so a resolver set elsewhere stays in force.
            If PdfSharp.Fonts.GlobalFontSettings.FontResolver Is Nothing Then PdfSharp.Fonts.GlobalFontSettings.FontResolver = New FileFontResolver()
            Dim cols As List(Of DataGridViewColumn) = ExportColumns(False)
            ' The summed grid widths give each column's share of the printable width.
            Dim total As Double = 0
            For Each c As DataGridViewColumn In cols
                total += c.Width
            Next
            Dim doc As New PdfSharp.Pdf.PdfDocument()
            Dim fnt As New PdfSharp.Drawing.XFont("Flex", 8), fntB As New PdfSharp.Drawing.XFont("Flex", 8, PdfSharp.Drawing.XFontStyleEx.Bold)
            ' gfx stays Nothing until the first page exists. y is the top of the next row. The row
            ' height (14) and margin (30) are in PDF points.
            Dim gfx As PdfSharp.Drawing.XGraphics = Nothing, y As Double = 0, rowH As Double = 14, m As Double = 30
            ' The lambda reads gfx and y from the enclosing scope and advances y. It must
            ' therefore only run after a page has been created.
            Dim drawRow = Sub(r As Integer)
                              Dim x As Double = m, w As Double = gfx.PageSize.Width - 2 * m
                              For Each c As DataGridViewColumn In cols
                                  ' Example for a portrait A4 page of 595 points: w is 535, and
                                  ' grid widths 100 and 300 give 133.75 and 401.25. If every width
                                  ' is 0, the columns split w equally.
                                  Dim rc As New PdfSharp.Drawing.XRect(x, y, If(total > 0, w * c.Width / total, w / cols.Count), rowH)
                                  gfx.DrawRectangle(PdfSharp.Drawing.XPens.Gray, rc)
                                  x += rc.Width
                                  ' x has already advanced by the full cell width. The shrink only
                                  ' pads the text 2 points inside the border.
                                  rc.Inflate(-2, 0)
                                  gfx.DrawString(If(r < 0, c.HeaderText, get_TextMatrix(r, c.Index)), If(r < 0, fntB, fnt), PdfSharp.Drawing.XBrushes.Black, rc, PdfSharp.Drawing.XStringFormats.CenterLeft)
                              Next
                              y += rowH
                          End Sub
            For i As Integer = If(ColumnHeadersVisible, -1, 0) To RowCount - 1
                If i >= 0 AndAlso Not Rows(i).Visible Then Continue For
                ' A page is opened before the first row and whenever the next row would pass the
                ' bottom margin. Portrait A4 (842 high) fits rows while y+14 ≤ 812, which is 55
                ' rows per page from y=30. Landscape fits 38.
                If gfx Is Nothing OrElse y + rowH > gfx.PageSize.Height - m Then
                    Dim pg As PdfSharp.Pdf.PdfPage = doc.AddPage()
                    pg.Size = PdfSharp.PageSize.A4
                    If bOrizzontale Then pg.Orientation = PdfSharp.PageOrientation.Landscape
                    gfx = PdfSharp.Drawing.XGraphics.FromPdfPage(pg)
                    y = m
                    If i >= 0 AndAlso ColumnHeadersVisible Then drawRow(-1)
                End If
                drawRow(i)
            Next
            doc.Save(sNomeFile)
            Return True
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>Serves PDFsharp one TrueType file from the system for every face (bold simulated).</summary>
    Private Class FileFontResolver
        Implements PdfSharp.Fonts.IFontResolver
        ''' <summary>
        ''' Every family and style maps to the single face "FlexFace". The bold and italic flags go
        ''' back as simulation flags, so PDFsharp derives those styles from the one regular font.
        ''' </summary>
        Public Function ResolveTypeface(ByVal familyName As String, ByVal isBold As Boolean, ByVal isItalic As Boolean) As PdfSharp.Fonts.FontResolverInfo Implements PdfSharp.Fonts.IFontResolver.ResolveTypeface
            Return New PdfSharp.Fonts.FontResolverInfo("FlexFace", isBold, isItalic)
        End Function
        ''' <summary>
        ''' faceName is not read. The method returns the bytes of the first of the two font files
        ''' that exists, or Nothing if neither does.
        ''' </summary>
        Public Function GetFont(ByVal faceName As String) As Byte() Implements PdfSharp.Fonts.IFontResolver.GetFont
            For Each f As String In {"/usr/share/fonts/truetype/dejavu/DejaVuSans.ttf", IO.Path.Combine(Environment.GetFolderPath(Environment.SpecialFolder.Windows), "Fonts", "arial.ttf")}
                If IO.File.Exists(f) Then Return IO.File.ReadAllBytes(f)
            Next
            Return Nothing
        End Function
    End Class
End Class
