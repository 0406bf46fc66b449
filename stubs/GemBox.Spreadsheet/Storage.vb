' Stand-in for the GemBox.Spreadsheet library (outside library, not served): reading and writing
' xls/xlsx through NPOI, and CSV written and read here.
Imports System.Drawing
Imports System.Globalization
Imports System.IO
Imports System.Text
Imports NPOI.HSSF.UserModel
Imports NPOI.SS.UserModel
Imports NPOI.SS.Util
Imports NPOI.XSSF.UserModel
Imports NPOI.XSSF.UserModel.Extensions

Namespace GemBox.Spreadsheet

    Friend Module Storage

        Private ReadOnly Aligns As HorizontalAlignment() = {HorizontalAlignment.General, HorizontalAlignment.Left, HorizontalAlignment.Center, HorizontalAlignment.Right}
        Private ReadOnly Sides As BorderSide() = {BorderSide.TOP, BorderSide.BOTTOM, BorderSide.LEFT, BorderSide.RIGHT}

        ' ---------------- writing ----------------

        Sub WriteWorkbook(ef As ExcelFile, stream As Stream, xlsx As Boolean)
            Dim wb As IWorkbook = If(xlsx, CType(New XSSFWorkbook(), IWorkbook), New HSSFWorkbook())
            Dim sw As New StyleWriter(wb)
            For Each ws In ef.Worksheets.List
                Dim sh = wb.CreateSheet(ws.Name)
                Dim idx = wb.GetSheetIndex(sh)
                If ws.Visibility <> SheetVisibility.Visible Then wb.SetSheetHidden(idx, If(ws.Visibility = SheetVisibility.Hidden, SheetState.Hidden, SheetState.VeryHidden))
                For Each col In ws.Columns.Allocated
                    If col.WidthSet Then sh.SetColumnWidth(col.Index, Math.Max(0, Math.Min(col.Width, 255 * 256)))
                    If col.Hidden Then sh.SetColumnHidden(col.Index, True)
                Next
                For Each row In ws.Rows.List
                    Dim xr = sh.CreateRow(row.Index)
                    If row.HeightSet Then xr.Height = CShort(Math.Max(0, Math.Min(row.Height, 8180)))
                    For Each cell In row.CellList
                        Dim isDate = TypeOf cell.Value Is Date
                        If ExcelWorksheet.IsEmpty(cell.Value) AndAlso Not cell.HasStyle Then Continue For
                        Dim xc = xr.CreateCell(cell.Column)
                        SetValue(xc, cell.Value)
                        If cell.HasStyle OrElse isDate Then xc.CellStyle = sw.GetStyle(If(cell.HasStyle, cell.Style, New CellStyle()), isDate)
                    Next
                Next
                For Each m In ws.Merges
                    sh.AddMergedRegionUnsafe(New CellRangeAddress(m(0), m(2), m(1), m(3)))
                Next
                Dim po = ws.PrintOptions
                sh.PrintSetup.Landscape = Not po.Portrait
                ' Paper size is always written as A4 in this stub, whatever the worksheet's print
                ' options hold. GemBox writes the paper type set in those options.
                sh.PrintSetup.PaperSize = 9 ' A4
                If po.FitWorksheetWidthToPages > 0 OrElse po.FitWorksheetHeightToPages > 0 Then
                    sh.FitToPage = True
                    sh.PrintSetup.FitWidth = CShort(po.FitWorksheetWidthToPages)
                    sh.PrintSetup.FitHeight = CShort(po.FitWorksheetHeightToPages)
                End If
                sh.SetMargin(MarginType.LeftMargin, po.LeftMargin) : sh.SetMargin(MarginType.RightMargin, po.RightMargin)
                sh.SetMargin(MarginType.TopMargin, po.TopMargin) : sh.SetMargin(MarginType.BottomMargin, po.BottomMargin)
                sh.SetMargin(MarginType.HeaderMargin, po.HeaderMargin) : sh.SetMargin(MarginType.FooterMargin, po.FooterMargin)
                sh.PrintSetup.UsePage = po.UseStartPageNumber
                sh.PrintSetup.PageStart = CShort(Math.Max(Short.MinValue, Math.Min(po.StartPageNumber, Short.MaxValue)))
                sh.IsPrintGridlines = po.PrintGridlines
                sh.HorizontallyCenter = po.HorizontalCentered
                sh.VerticallyCenter = po.VerticalCentered
                If po.TitleRows IsNot Nothing Then sh.RepeatingRows = New CellRangeAddress(po.TitleRows(0), po.TitleRows(0) + po.TitleRows(1) - 1, -1, -1)
                If po.TitleColumns IsNot Nothing Then sh.RepeatingColumns = New CellRangeAddress(-1, -1, po.TitleColumns(0), po.TitleColumns(0) + po.TitleColumns(1) - 1)
                Dim hf = ws.HeadersFooters.DefaultPage
                sh.Header.Left = Code(hf.Header.LeftSection) : sh.Header.Center = Code(hf.Header.CenterSection) : sh.Header.Right = Code(hf.Header.RightSection)
                sh.Footer.Left = Code(hf.Footer.LeftSection) : sh.Footer.Center = Code(hf.Footer.CenterSection) : sh.Footer.Right = Code(hf.Footer.RightSection)
                If ws.Pictures.List.Count > 0 Then
                    Dim dr = sh.CreateDrawingPatriarch()
                    For Each p In ws.Pictures.List
                        Dim isJpeg = p.Data.Length > 2 AndAlso p.Data(0) = &HFF AndAlso p.Data(1) = &HD8
                        Dim pi = wb.AddPicture(If(isJpeg, p.Data, AsPng(p.Data)), If(isJpeg, PictureType.JPEG, PictureType.PNG))
                        Dim a = wb.GetCreationHelper().CreateClientAnchor()
                        a.Col1 = Render.ColumnAt(ws, p.Left) : a.Row1 = Render.RowAt(ws, p.Top)
                        a.Col2 = Render.ColumnAt(ws, p.Left + p.Width) + 1 : a.Row2 = Render.RowAt(ws, p.Top + p.Height) + 1
                        dr.CreatePicture(a, pi)
                    Next
                End If
            Next
            If ef.Worksheets.Count > 0 Then
                wb.SetActiveSheet(ef.Worksheets.ActiveWorksheet.Index) : wb.SetSelectedTab(ef.Worksheets.ActiveWorksheet.Index)
            End If
            wb.Write(stream, True)
        End Sub

        Private Sub SetValue(xc As ICell, v As Object)
            If ExcelWorksheet.IsEmpty(v) Then Return
            Select Case Type.GetTypeCode(v.GetType())
                Case TypeCode.Boolean : xc.SetCellValue(CBool(v))
                Case TypeCode.DateTime : xc.SetCellValue(CDate(v))
                Case TypeCode.String, TypeCode.Char, TypeCode.Object : xc.SetCellValue(v.ToString())
                Case Else : xc.SetCellValue(Convert.ToDouble(v, CultureInfo.InvariantCulture))
            End Select
        End Sub

        Friend Function AsPng(data As Byte()) As Byte()
            If data.Length > 4 AndAlso data(0) = &H89 AndAlso data(1) = &H50 Then Return data
            Using src As New MemoryStream(data), img = Image.FromStream(src), dst As New MemoryStream
                img.Save(dst, Imaging.ImageFormat.Png)
                Return dst.ToArray()
            End Using
        End Function

        ''' <summary>Header/footer section as Excel codes: &amp;"font,style"&amp;size, &amp;P, &amp;&amp;.</summary>
        Private Function Code(s As HeaderFooterSection) As String
            Dim sb As New StringBuilder
            For Each p In s.Parts
                If p.Item2 IsNot Nothing Then
                    sb.Append("&""" & p.Item2.Name & "," & If(p.Item2.Weight >= ExcelFont.BoldWeight, "Bold", "Regular") & """&" & Math.Max(1, p.Item2.Size \ 20) & " ")
                End If
                sb.Append(If(p.Item1 Is Nothing, "&P", p.Item1.Replace("&", "&&")))
            Next
            Return sb.ToString()
        End Function

        Private Class StyleWriter
            ReadOnly wb As IWorkbook, fmt As IDataFormat
            ReadOnly styles As New Dictionary(Of String, ICellStyle), fonts As New Dictionary(Of String, IFont)
            ReadOnly palette As New Dictionary(Of Integer, Short), taken As New HashSet(Of Short)
            Private nextIndex As Short = &H3F

            Sub New(wb As IWorkbook)
                Me.wb = wb : fmt = wb.CreateDataFormat()
            End Sub

            Function GetStyle(s As CellStyle, isDate As Boolean) As ICellStyle
                Dim key = s.Key & "|" & isDate
                Dim x As ICellStyle = Nothing
                If styles.TryGetValue(key, x) Then Return x
                x = wb.CreateCellStyle()
                x.SetFont(GetFont(s.Font))
                x.Alignment = Aligns(s.HAlign)
                x.WrapText = s.Wrap
                Dim f = If(s.Format = "" AndAlso isDate, "dd/mm/yyyy", s.Format)
                If f <> "" Then x.DataFormat = fmt.GetFormat(f)
                Dim fill = s.FillPattern.FColor.Value
                If Not fill.IsEmpty Then
                    x.FillPattern = FillPattern.SolidForeground
                    If TypeOf x Is XSSFCellStyle Then DirectCast(x, XSSFCellStyle).SetFillForegroundColor(XColor(fill)) Else x.FillForegroundColor = HIndex(fill)
                End If
                ' Every border that is drawn is written as thin in this stub, whatever its line
                ' style is. Reading also maps every border back to thin. GemBox keeps line styles
                ' such as thick, dashed or double.
                For i = 0 To 3
                    If s.Borders.Lines(i) = LineStyle.None Then Continue For
                    Dim c = s.Borders.Colors(i).Value
                    Select Case i
                        Case 0 : x.BorderTop = BorderStyle.Thin
                        Case 1 : x.BorderBottom = BorderStyle.Thin
                        Case 2 : x.BorderLeft = BorderStyle.Thin
                        Case 3 : x.BorderRight = BorderStyle.Thin
                    End Select
                    If c.IsEmpty Then Continue For
                    If TypeOf x Is XSSFCellStyle Then
                        DirectCast(x, XSSFCellStyle).SetBorderColor(Sides(i), XColor(c))
                    Else
                        Select Case i
                            Case 0 : x.TopBorderColor = HIndex(c)
                            Case 1 : x.BottomBorderColor = HIndex(c)
                            Case 2 : x.LeftBorderColor = HIndex(c)
                            Case 3 : x.RightBorderColor = HIndex(c)
                        End Select
                    End If
                Next
                styles(key) = x
                Return x
            End Function

            Private Function GetFont(f As ExcelFont) As IFont
                Dim x As IFont = Nothing
                If fonts.TryGetValue(f.Key, x) Then Return x
                x = wb.CreateFont()
                x.FontName = f.Name
                x.FontHeight = Math.Max(20, f.Size)
                x.IsBold = f.Weight >= ExcelFont.BoldWeight
                If Not f.Color.Value.IsEmpty Then
                    If TypeOf x Is XSSFFont Then DirectCast(x, XSSFFont).SetColor(XColor(f.Color.Value)) Else x.Color = HIndex(f.Color.Value)
                End If
                fonts(f.Key) = x
                Return x
            End Function

            Private Shared Function XColor(c As Color) As XSSFColor
                Return New XSSFColor(New Byte() {c.R, c.G, c.B})
            End Function

            ''' <summary>xls keeps colours in a 56-entry palette: reuse an equal entry, else take a free slot, else the nearest.</summary>
            Private Function HIndex(c As Color) As Short
                Dim i As Short
                If palette.TryGetValue(c.ToArgb(), i) Then Return i
                Dim pal = DirectCast(wb, HSSFWorkbook).GetCustomPalette()
                Dim found = pal.FindColor(c.R, c.G, c.B)
                If found IsNot Nothing Then
                    i = found.Indexed
                Else
                    Do While nextIndex > 9 AndAlso taken.Contains(nextIndex)
                        nextIndex -= 1S
                    Loop
                    If nextIndex > 9 Then
                        i = nextIndex : nextIndex -= 1S
                        pal.SetColorAtIndex(i, c.R, c.G, c.B)
                    Else
                        i = pal.FindSimilarColor(c.R, c.G, c.B).Indexed
                    End If
                End If
                taken.Add(i) : palette(c.ToArgb()) = i
                Return i
            End Function
        End Class

        ' ---------------- reading ----------------

        Function ReadWorkbook(stream As Stream) As ExcelFile
            Dim wb = WorkbookFactory.Create(stream)
            Dim ef As New ExcelFile
            Dim plain = (New CellStyle).Key
            Dim cache As New Dictionary(Of Short, CellStyle)
            For i = 0 To wb.NumberOfSheets - 1
                Dim sh = wb.GetSheetAt(i)
                Dim ws As New ExcelWorksheet(ef, sh.SheetName)
                ef.Worksheets.List.Add(ws)
                If wb.IsSheetVeryHidden(i) Then
                    ws.Visibility = SheetVisibility.VeryHidden
                ElseIf wb.IsSheetHidden(i) Then
                    ws.Visibility = SheetVisibility.Hidden
                End If
                For r = 0 To sh.LastRowNum
                    Dim xr = sh.GetRow(r)
                    If xr Is Nothing Then Continue For
                    Dim row = ws.Rows(r)
                    If xr.Height <> sh.DefaultRowHeight Then row.Height = xr.Height
                    For c = 0 To xr.LastCellNum - 1
                        Dim xc = xr.GetCell(c)
                        If xc Is Nothing Then Continue For
                        Dim cell = row.Cell(c)
                        cell.Value = GetValue(xc, xc.CellType)
                        Dim st As CellStyle = Nothing
                        If Not cache.TryGetValue(xc.CellStyle.Index, st) Then
                            st = ReadStyle(wb, xc.CellStyle)
                            cache(xc.CellStyle.Index) = st
                        End If
                        If st.Key <> plain Then cell.Style = st
                    Next
                Next
                Dim pics As New List(Of Tuple(Of IPicture, IClientAnchor))
                Dim shapes As IEnumerable = Nothing
                If TypeOf sh.DrawingPatriarch Is HSSFPatriarch Then shapes = DirectCast(sh.DrawingPatriarch, HSSFPatriarch).Children
                If TypeOf sh.DrawingPatriarch Is XSSFDrawing Then shapes = DirectCast(sh.DrawingPatriarch, XSSFDrawing).GetShapes()
                If shapes IsNot Nothing Then
                    For Each shp In shapes
                        Dim p = TryCast(shp, IPicture)
                        If p IsNot Nothing AndAlso p.ClientAnchor IsNot Nothing Then pics.Add(Tuple.Create(p, p.ClientAnchor))
                    Next
                End If
                Dim nCols = Math.Max(ws.Columns.Count, If(pics.Count = 0, 0, pics.Max(Function(p) p.Item2.Col2 + 1)))
                For c = 0 To nCols - 1
                    Dim w = CInt(sh.GetColumnWidth(c))
                    If w <> sh.DefaultColumnWidth * 256 Then ws.Columns(c).Width = w
                    If sh.IsColumnHidden(c) Then ws.Columns(c).Hidden = True
                Next
                For Each p In pics
                    Try
                        Dim ep = ExcelPictureCollection.FromBytes(p.Item1.PictureData.Data)
                        ep.Left = Render.ColumnLeft(ws, p.Item2.Col1) : ep.Top = Render.RowTop(ws, p.Item2.Row1)
                        ws.Pictures.List.Add(ep)
                    Catch ex As Exception ' a picture format System.Drawing cannot read is left out
                    End Try
                Next
                For k = 0 To sh.NumMergedRegions - 1
                    Dim a = sh.GetMergedRegion(k)
                    ws.Merges.Add({a.FirstRow, a.FirstColumn, a.LastRow, a.LastColumn})
                Next
                Dim po = ws.PrintOptions
                po.Portrait = Not sh.PrintSetup.Landscape
                If sh.FitToPage Then po.FitWorksheetWidthToPages = sh.PrintSetup.FitWidth : po.FitWorksheetHeightToPages = sh.PrintSetup.FitHeight
                po.LeftMargin = sh.GetMargin(MarginType.LeftMargin) : po.RightMargin = sh.GetMargin(MarginType.RightMargin)
                po.TopMargin = sh.GetMargin(MarginType.TopMargin) : po.BottomMargin = sh.GetMargin(MarginType.BottomMargin)
                po.HeaderMargin = sh.GetMargin(MarginType.HeaderMargin) : po.FooterMargin = sh.GetMargin(MarginType.FooterMargin)
                po.UseStartPageNumber = sh.PrintSetup.UsePage : po.StartPageNumber = sh.PrintSetup.PageStart
                po.PrintGridlines = sh.IsPrintGridlines
                po.HorizontalCentered = sh.HorizontallyCenter : po.VerticalCentered = sh.VerticallyCenter
                Dim rr = sh.RepeatingRows, rc = sh.RepeatingColumns
                If rr IsNot Nothing Then po.TitleRows = {rr.FirstRow, rr.LastRow - rr.FirstRow + 1}
                If rc IsNot Nothing Then po.TitleColumns = {rc.FirstColumn, rc.LastColumn - rc.FirstColumn + 1}
                Dim hf = ws.HeadersFooters.DefaultPage
                Parse(sh.Header.Left, hf.Header.LeftSection) : Parse(sh.Header.Center, hf.Header.CenterSection) : Parse(sh.Header.Right, hf.Header.RightSection)
                Parse(sh.Footer.Left, hf.Footer.LeftSection) : Parse(sh.Footer.Center, hf.Footer.CenterSection) : Parse(sh.Footer.Right, hf.Footer.RightSection)
            Next
            If wb.NumberOfSheets > 0 Then ef.Worksheets.ActiveWorksheet = ef.Worksheets(Math.Max(0, Math.Min(wb.ActiveSheetIndex, wb.NumberOfSheets - 1)))
            Return ef
        End Function

        Private Function GetValue(xc As ICell, t As CellType) As Object
            Select Case t
                Case CellType.Numeric
                    If DateUtil.IsCellDateFormatted(xc) Then Return xc.DateCellValue
                    Return xc.NumericCellValue
                Case CellType.String : Return xc.StringCellValue
                Case CellType.Boolean : Return xc.BooleanCellValue
                ' A formula cell gives only its cached result here, so the formula itself is lost
                ' on reading. GemBox keeps the formula on the cell as well as its value.
                Case CellType.Formula : Return GetValue(xc, xc.CachedFormulaResultType)
                Case Else : Return Nothing
            End Select
        End Function

        Private Function ReadStyle(wb As IWorkbook, x As ICellStyle) As CellStyle
            Dim s As New CellStyle
            Dim f = x.GetFont(wb)
            s.Font.FName = f.FontName : s.Font.FSize = CInt(f.FontHeight)
            ' Only the bold weight is taken from the font here. Italic, underline and other font
            ' attributes are not carried over in this stub, unlike GemBox, which reads them into
            ' the cell style.
            s.Font.FWeight = If(f.IsBold, ExcelFont.BoldWeight, ExcelFont.NormalWeight)
            s.Font.FColor = If(TypeOf f Is XSSFFont, RgbOf(DirectCast(f, XSSFFont).GetXSSFColor()), RgbOf(wb, f.Color))
            s.HAlign = If(x.Alignment = HorizontalAlignment.Left, HorizontalAlignmentStyle.Left,
                       If(x.Alignment = HorizontalAlignment.Center, HorizontalAlignmentStyle.Center,
                       If(x.Alignment = HorizontalAlignment.Right, HorizontalAlignmentStyle.Right, HorizontalAlignmentStyle.General)))
            s.Wrap = x.WrapText
            Dim nf = x.GetDataFormatString()
            s.Format = If(nf Is Nothing OrElse nf = "General", "", nf)
            If x.FillPattern = FillPattern.SolidForeground Then
                s.FillPattern.FColor = If(TypeOf x Is XSSFCellStyle, RgbOf(DirectCast(x, XSSFCellStyle).FillForegroundXSSFColor), RgbOf(wb, x.FillForegroundColor))
            End If
            Dim lines = {x.BorderTop, x.BorderBottom, x.BorderLeft, x.BorderRight}
            Dim idx = {x.TopBorderColor, x.BottomBorderColor, x.LeftBorderColor, x.RightBorderColor}
            For i = 0 To 3
                If lines(i) = BorderStyle.None Then Continue For
                s.Borders.Lines(i) = LineStyle.Thin
                s.Borders.Colors(i) = If(TypeOf x Is XSSFCellStyle, RgbOf(DirectCast(x, XSSFCellStyle).GetBorderColor(Sides(i))), RgbOf(wb, idx(i)))
            Next
            Return s
        End Function

        Private Function RgbOf(c As XSSFColor) As SpreadsheetColor
            Dim b = c?.RGB
            Return If(b Is Nothing OrElse b.Length < 3, New SpreadsheetColor, SpreadsheetColor.FromArgb(b(0), b(1), b(2)))
        End Function

        Private Function RgbOf(wb As IWorkbook, index As Short) As SpreadsheetColor
            If index = 64 OrElse index = &H7FFF Then Return New SpreadsheetColor ' automatic
            Dim c = DirectCast(wb, HSSFWorkbook).GetCustomPalette().GetColor(index)
            If c Is Nothing Then Return New SpreadsheetColor
            Dim t = c.GetTriplet()
            Return SpreadsheetColor.FromArgb(t(0), t(1), t(2))
        End Function

        ''' <summary>Reads Excel header/footer codes back into parts (text, page number, font).</summary>
        Private Sub Parse(code As String, target As HeaderFooterSection)
            If String.IsNullOrEmpty(code) Then Return
            Dim font As ExcelFont = Nothing, sb As New StringBuilder, i = 0
            Dim flush = Sub()
                            If sb.Length > 0 Then target.Append(sb.ToString(), font) : sb.Clear()
                        End Sub
            Do While i < code.Length
                Dim ch = code(i)
                If ch <> "&"c OrElse i + 1 >= code.Length Then sb.Append(ch) : i += 1 : Continue Do
                Dim n = code(i + 1)
                If n = "&"c Then
                    sb.Append("&"c) : i += 2
                ElseIf n = "P"c Then
                    flush() : target.Append(HeaderFooterFieldType.PageNumber, font) : i += 2
                ElseIf n = """"c Then
                    flush()
                    Dim e = code.IndexOf(""""c, i + 2)
                    If e < 0 Then e = code.Length - 1
                    Dim spec = code.Substring(i + 2, e - i - 2).Split(","c)
                    font = If(font?.Copy(), New ExcelFont)
                    font.Name = spec(0)
                    font.Weight = If(spec.Length > 1 AndAlso spec(1).ToLowerInvariant().Contains("bold"), ExcelFont.BoldWeight, ExcelFont.NormalWeight)
                    i = e + 1
                ElseIf Char.IsDigit(n) Then
                    flush()
                    Dim j = i + 1
                    Do While j < code.Length AndAlso Char.IsDigit(code(j))
                        j += 1
                    Loop
                    font = If(font?.Copy(), New ExcelFont)
                    font.Size = CInt(code.Substring(i + 1, j - i - 1)) * 20
                    i = j
                    If i < code.Length AndAlso code(i) = " "c Then i += 1
                Else
                    ' Any header or footer code other than the page number, font name and style,
                    ' or size is skipped and lost in this stub. GemBox reads fields such as page
                    ' count, date and sheet name back as fields.
                    i += 2
                End If
            Loop
            flush()
        End Sub

        ' ---------------- CSV ----------------

        Sub WriteCsv(ws As ExcelWorksheet, stream As Stream, separator As Char)
            Dim w As New StreamWriter(stream, New UTF8Encoding(True), 4096, True)
            If ws IsNot Nothing Then
                Dim n = ws.CalculateMaxUsedColumns()
                For Each row In ws.Rows.List
                    w.Write(String.Join(separator, Enumerable.Range(0, n).Select(Function(c) CsvField(row.TryCell(c)?.Value, separator))))
                    w.Write(vbCrLf)
                Next
            End If
            w.Flush()
        End Sub

        Private Function CsvField(v As Object, separator As Char) As String
            Dim s As String
            If ExcelWorksheet.IsEmpty(v) Then
                s = ""
            ElseIf TypeOf v Is Date Then
                s = CDate(v).ToString(If(CDate(v).TimeOfDay = TimeSpan.Zero, "yyyy-MM-dd", "yyyy-MM-dd HH:mm:ss"), CultureInfo.InvariantCulture)
            ElseIf TypeOf v Is IFormattable Then
                s = DirectCast(v, IFormattable).ToString(Nothing, CultureInfo.InvariantCulture)
            Else
                s = v.ToString()
            End If
            If s.IndexOfAny({separator, """"c, ControlChars.Cr, ControlChars.Lf}) >= 0 Then s = """" & s.Replace("""", """""") & """"
            Return s
        End Function

        ''' <summary>One sheet; every field is kept as the text read.</summary>
        Function ReadCsv(stream As Stream, separator As Char) As ExcelFile
            Dim text = New StreamReader(stream, Encoding.UTF8, True).ReadToEnd()
            Dim ef As New ExcelFile
            Dim ws = ef.Worksheets.Add("Sheet1")
            Dim r = 0, c = 0, i = 0, field As New StringBuilder, quoted = False, pending = False
            Do While i < text.Length
                Dim ch = text(i)
                If quoted Then
                    If ch = """"c AndAlso i + 1 < text.Length AndAlso text(i + 1) = """"c Then
                        field.Append(""""c) : i += 1
                    ElseIf ch = """"c Then
                        quoted = False
                    Else
                        field.Append(ch)
                    End If
                ElseIf ch = """"c AndAlso field.Length = 0 Then
                    quoted = True : pending = True
                ElseIf ch = separator Then
                    ws.Rows(r).Cell(c).Value = field.ToString() : field.Clear() : c += 1 : pending = True
                ElseIf ch = ControlChars.Cr OrElse ch = ControlChars.Lf Then
                    If ch = ControlChars.Cr AndAlso i + 1 < text.Length AndAlso text(i + 1) = ControlChars.Lf Then i += 1
                    ws.Rows(r).Cell(c).Value = field.ToString() : field.Clear() : c = 0 : r += 1 : pending = False
                Else
                    field.Append(ch) : pending = True
                End If
                i += 1
            Loop
            If pending OrElse field.Length > 0 Then ws.Rows(r).Cell(c).Value = field.ToString()
            Return ef
        End Function

    End Module

End Namespace
