' Stand-in for DGVPrinterHelper.DGVPrinter (outside library, not served): prints the visible rows
' and columns of a DataGridView through a PrintDocument, with title, subtitle, footer, page numbers
' and paging; only the members 004 calls.
Imports System.Drawing
Imports System.Drawing.Printing
Imports System.Windows.Forms

Namespace DGVPrinterHelper

    ''' <summary>
    ''' Prints a DataGridView's visible rows and columns across pages: Print takes the visible
    ''' columns in display order and the visible rows other than the new-row, then starts the
    ''' PrintDocument, whose BeginPrint handler clears the layout so the first PrintPage call builds
    ''' it. Layout sizes each column (grid width, widest measured text, or grid widths scaled to the
    ''' page width), groups the columns into parts that fit across, and for each part in turn cuts
    ''' the rows into pages that fit between the title and footer blocks. Each PrintPage draws the
    ''' page at pageIndex, advances it and asks for more until every page is drawn.
    ''' </summary>
    Public Class DGVPrinter
        Public Enum ColumnWidthSetting
            ColumnWidth
            DataWidth
            Porportional
        End Enum

        Private ReadOnly printDoc As New PrintDocument
        Public Property Title As String = ""
        Public Property TitleFont As New Font("Tahoma", 18, FontStyle.Bold)
        Public Property SubTitle As String = ""
        Public Property SubTitleFont As New Font("Tahoma", 12, FontStyle.Bold)
        Public Property SubTitleFormatFlags As StringFormatFlags = StringFormatFlags.NoClip
        Public Property Footer As String = ""
        Public Property FooterFont As New Font("Tahoma", 10, FontStyle.Bold)
        Public Property FooterSpacing As Single
        Public Property PageNumbers As Boolean = True
        Public Property PageNumberInHeader As Boolean
        Public Property PageNumberAlignment As StringAlignment = StringAlignment.Near
        Public Property PageText As String = "Page "
        ''' <summary>Added to the page number, with the part number, when the columns need more than one page across.</summary>
        Public Property PartText As String = " - Part "
        Public Property HeaderCellAlignment As StringAlignment = StringAlignment.Near
        Public Property ColumnWidth As ColumnWidthSetting = ColumnWidthSetting.ColumnWidth
        Public Property PrinterName As String = ""

        Public ReadOnly Property PrintSettings As PrinterSettings
            Get
                Return printDoc.PrinterSettings
            End Get
        End Property
        Public ReadOnly Property PageSettings As PageSettings
            Get
                Return printDoc.DefaultPageSettings
            End Get
        End Property

        ' Layout made on the first page: column parts across, row ranges down.
        Private grid As DataGridView, cols As List(Of DataGridViewColumn), rows As List(Of DataGridViewRow)
        Private widths As Dictionary(Of DataGridViewColumn, Single), pages As List(Of Tuple(Of Integer, Integer, Integer)), parts As List(Of List(Of DataGridViewColumn))
        Private pageIndex As Integer

        Public Sub New()
            AddHandler printDoc.BeginPrint, Sub(s, e)
                                                pages = Nothing : pageIndex = 0
                                            End Sub
            AddHandler printDoc.PrintPage, AddressOf PrintPage
        End Sub

        ''' <summary>Asks for the printer, then prints.</summary>
        Public Sub PrintDataGridView(dgv As DataGridView)
            Using dlg As New PrintDialog With {.Document = printDoc, .UseEXDialog = True, .AllowSomePages = False}
                If dlg.ShowDialog() <> DialogResult.OK Then Return
            End Using
            Print(dgv)
        End Sub

        ''' <summary>Prints without a dialog, on PrinterName or the printer set in PrintSettings.</summary>
        Public Sub PrintNoDisplay(dgv As DataGridView)
            If Not String.IsNullOrEmpty(PrinterName) Then printDoc.PrinterSettings.PrinterName = PrinterName
            Print(dgv)
        End Sub

        Private Sub Print(dgv As DataGridView)
            grid = dgv
            cols = dgv.Columns.Cast(Of DataGridViewColumn)().Where(Function(c) c.Visible).OrderBy(Function(c) c.DisplayIndex).ToList()
            rows = dgv.Rows.Cast(Of DataGridViewRow)().Where(Function(r) r.Visible AndAlso Not r.IsNewRow).ToList()
            printDoc.Print()
        End Sub

        Private Sub Layout(g As Graphics, area As RectangleF)
            ' Column widths in page units (hundredths of an inch, one per grid pixel).
            widths = New Dictionary(Of DataGridViewColumn, Single)
            For Each c In cols
                Dim w As Single = c.Width
                If ColumnWidth = ColumnWidthSetting.DataWidth Then
                    w = g.MeasureString(c.HeaderText, If(c.HeaderCell.InheritedStyle.Font, grid.Font)).Width + 8
                    For Each r In rows
                        w = Math.Max(w, g.MeasureString(CStr(r.Cells(c.Index).FormattedValue), If(r.Cells(c.Index).InheritedStyle.Font, grid.Font)).Width + 8)
                    Next
                End If
                widths(c) = w
            Next
            Dim total = widths.Values.Sum()
            If ColumnWidth = ColumnWidthSetting.Porportional AndAlso total > 0 Then
                For Each c In cols
                    widths(c) = widths(c) * area.Width / total
                Next
            End If
            parts = New List(Of List(Of DataGridViewColumn))
            Dim cur As New List(Of DataGridViewColumn), used As Single = 0
            For Each c In cols
                If cur.Count > 0 AndAlso used + widths(c) > area.Width Then parts.Add(cur) : cur = New List(Of DataGridViewColumn) : used = 0
                cur.Add(c) : used += widths(c)
            Next
            If cur.Count > 0 OrElse parts.Count = 0 Then parts.Add(cur)
            ' Rows per page: below title, subtitle and column headers; above footer and page number.
            Dim headerH = If(grid.ColumnHeadersVisible, CSng(grid.ColumnHeadersHeight), 0)
            Dim room = area.Height - TopBlock(g, area) - BottomBlock(g, area) - headerH
            pages = New List(Of Tuple(Of Integer, Integer, Integer))
            For p = 0 To parts.Count - 1
                Dim first = 0
                Do
                    Dim last = first, h As Single = 0
                    Do While last < rows.Count AndAlso (last = first OrElse h + rows(last).Height <= room)
                        h += rows(last).Height : last += 1
                    Loop
                    pages.Add(Tuple.Create(p, first, last))
                    first = last
                Loop While first < rows.Count
            Next
        End Sub

        Private Function TopBlock(g As Graphics, area As RectangleF) As Single
            Dim h As Single = 0
            If Title <> "" Then h += g.MeasureString(Title, TitleFont, CInt(area.Width)).Height
            If SubTitle <> "" Then h += g.MeasureString(SubTitle, SubTitleFont, CInt(area.Width), New StringFormat(SubTitleFormatFlags)).Height
            If PageNumbers AndAlso PageNumberInHeader Then h += FooterFont.GetHeight(g)
            Return h
        End Function

        Private Function BottomBlock(g As Graphics, area As RectangleF) As Single
            Dim h As Single = 0
            If Footer <> "" Then h += g.MeasureString(Footer, FooterFont, CInt(area.Width)).Height + FooterSpacing
            If PageNumbers AndAlso Not PageNumberInHeader Then h += FooterFont.GetHeight(g)
            Return h
        End Function

        Private Sub PrintPage(sender As Object, e As PrintPageEventArgs)
            If Type.GetType("Mono.Runtime") Is Nothing Then
                DrawPage(e.Graphics, e.MarginBounds)
            Else
                ' Mono's printer Graphics drops text laid out in a rectangle: draw on a 200 dpi bitmap.
                Using bmp As New Bitmap(e.PageBounds.Width * 2, e.PageBounds.Height * 2)
                    bmp.SetResolution(100, 100)
                    Using g = Graphics.FromImage(bmp)
                        g.Clear(Color.White)
                        g.ScaleTransform(2, 2)
                        DrawPage(g, e.MarginBounds)
                    End Using
                    e.Graphics.DrawImage(bmp, New RectangleF(-e.PageSettings.HardMarginX, -e.PageSettings.HardMarginY, e.PageBounds.Width, e.PageBounds.Height))
                End Using
            End If
            pageIndex += 1
            e.HasMorePages = pageIndex < pages.Count
        End Sub

        ''' <summary>Draws the current page; units are hundredths of an inch.</summary>
        Private Sub DrawPage(g As Graphics, area As RectangleF)
            Dim headerH = If(grid.ColumnHeadersVisible, CSng(grid.ColumnHeadersHeight), 0)
            If pages Is Nothing Then Layout(g, area)
            Dim pg = pages(pageIndex)
            Dim y = area.Top
            Dim center As New StringFormat With {.Alignment = StringAlignment.Center}
            Dim pageLine = PageText & (pageIndex + 1).ToString() & " / " & pages.Count.ToString() & If(parts.Count > 1, PartText & (pg.Item1 + 1).ToString(), "")
            Using br As New SolidBrush(Color.Black)
                Dim numberFormat As New StringFormat With {.Alignment = PageNumberAlignment}
                If PageNumbers AndAlso PageNumberInHeader Then
                    g.DrawString(pageLine, FooterFont, br, New RectangleF(area.Left, y, area.Width, FooterFont.GetHeight(g)), numberFormat)
                    y += FooterFont.GetHeight(g)
                End If
                If Title <> "" Then
                    Dim h = g.MeasureString(Title, TitleFont, CInt(area.Width)).Height
                    g.DrawString(Title, TitleFont, br, New RectangleF(area.Left, y, area.Width, h), center)
                    y += h
                End If
                If SubTitle <> "" Then
                    Dim sf As New StringFormat(SubTitleFormatFlags) With {.Alignment = StringAlignment.Center}
                    Dim h = g.MeasureString(SubTitle, SubTitleFont, CInt(area.Width), sf).Height
                    g.DrawString(SubTitle, SubTitleFont, br, New RectangleF(area.Left, y, area.Width, h), sf)
                    y += h
                End If
                Dim part = parts(pg.Item1)
                Dim x0 = area.Left + Math.Max(0, (area.Width - part.Sum(Function(c) widths(c))) / 2)
                Using pen As New Pen(grid.GridColor)
                    If headerH > 0 Then
                        Dim x = x0
                        For Each c In part
                            Dim st = c.HeaderCell.InheritedStyle
                            Dim r As New RectangleF(x, y, widths(c), headerH)
                            Using bg As New SolidBrush(If(st.BackColor.IsEmpty, SystemColors.Control, st.BackColor))
                                g.FillRectangle(bg, r)
                            End Using
                            g.DrawRectangle(pen, r.X, r.Y, r.Width, r.Height)
                            Using fg As New SolidBrush(If(st.ForeColor.IsEmpty, Color.Black, st.ForeColor))
                                g.DrawString(c.HeaderText, If(st.Font, grid.Font), fg, r, New StringFormat With {.Alignment = HeaderCellAlignment, .LineAlignment = StringAlignment.Center, .Trimming = StringTrimming.EllipsisCharacter})
                            End Using
                            x += widths(c)
                        Next
                        y += headerH
                    End If
                    For i = pg.Item2 To pg.Item3 - 1
                        Dim row = rows(i), x = x0
                        For Each c In part
                            Dim cell = row.Cells(c.Index), st = cell.InheritedStyle
                            Dim r As New RectangleF(x, y, widths(c), row.Height)
                            If Not st.BackColor.IsEmpty Then
                                Using bg As New SolidBrush(st.BackColor)
                                    g.FillRectangle(bg, r)
                                End Using
                            End If
                            g.DrawRectangle(pen, r.X, r.Y, r.Width, r.Height)
                            Using fg As New SolidBrush(If(st.ForeColor.IsEmpty, Color.Black, st.ForeColor))
                                g.DrawString(CStr(cell.FormattedValue), If(st.Font, grid.Font), fg, r, CellFormat(st))
                            End Using
                            x += widths(c)
                        Next
                        y += row.Height
                    Next
                End Using
                Dim bottom = area.Bottom
                If PageNumbers AndAlso Not PageNumberInHeader Then
                    bottom -= FooterFont.GetHeight(g)
                    g.DrawString(pageLine, FooterFont, br, New RectangleF(area.Left, bottom, area.Width, FooterFont.GetHeight(g)), numberFormat)
                End If
                If Footer <> "" Then
                    Dim h = g.MeasureString(Footer, FooterFont, CInt(area.Width)).Height
                    g.DrawString(Footer, FooterFont, br, New RectangleF(area.Left, bottom - h, area.Width, h), center)
                End If
            End Using
        End Sub

        Private Shared Function CellFormat(st As DataGridViewCellStyle) As StringFormat
            Dim a = st.Alignment.ToString()
            Return New StringFormat With {
                .Alignment = If(a.EndsWith("Right"), StringAlignment.Far, If(a.EndsWith("Center"), StringAlignment.Center, StringAlignment.Near)),
                .LineAlignment = If(a.StartsWith("Top"), StringAlignment.Near, If(a.StartsWith("Bottom"), StringAlignment.Far, StringAlignment.Center)),
                .Trimming = StringTrimming.EllipsisCharacter,
                .FormatFlags = If(st.WrapMode = DataGridViewTriState.True, 0, StringFormatFlags.NoWrap)}
        End Function
    End Class

End Namespace
