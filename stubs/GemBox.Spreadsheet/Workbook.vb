' Stand-in for the GemBox.Spreadsheet library (outside library, not served): ExcelFile, worksheets,
' load/save/print options, DataTable import/export and SpreadsheetInfo, as far as 004 calls them.
Imports System.Data
Imports System.IO

Namespace GemBox.Spreadsheet

    ''' <summary>The library's own key registration. The stand-in has nothing to unlock: the key is
    ''' accepted and not kept.</summary>
    Public NotInheritable Class SpreadsheetInfo
        ''' <summary>
        ''' Unlike GemBox.Spreadsheet, where a free key puts limits on how much a workbook may hold,
        ''' this stub sets no limit whatever key it is given.
        ''' </summary>
        Public Shared Sub SetLicense(serialKey As String)
        End Sub
    End Class

    Public Enum SelectionType
        ActiveSheet
        EntireFile
    End Enum

    Public Enum ColumnTypeResolution
        AutoPreferString
    End Enum

    Friend Enum FileFormat
        Xls
        Xlsx
        Csv
        Pdf
    End Enum

    Public Class LoadOptions
        Friend Format As FileFormat
        Public Shared ReadOnly Property XlsDefault As LoadOptions = New LoadOptions With {.Format = FileFormat.Xls}
        Public Shared ReadOnly Property XlsxDefault As LoadOptions = New LoadOptions With {.Format = FileFormat.Xlsx}
    End Class

    Public Class CsvLoadOptions
        Inherits LoadOptions
        Friend Separator As Char
        Public Sub New(separator As Char)
            Format = FileFormat.Csv : Me.Separator = separator
        End Sub
    End Class

    Public Class SaveOptions
        Friend Format As FileFormat
        Public Shared ReadOnly Property XlsDefault As SaveOptions = New SaveOptions With {.Format = FileFormat.Xls}
        Public Shared ReadOnly Property CsvDefault As SaveOptions = New SaveOptions With {.Format = FileFormat.Csv}
        Public Shared ReadOnly Property PdfDefault As SaveOptions = New PdfSaveOptions
    End Class

    Public Class PdfSaveOptions
        Inherits SaveOptions
        Public Property SelectionType As SelectionType = SelectionType.ActiveSheet
        Public Sub New()
            Format = FileFormat.Pdf
        End Sub
    End Class

    Public Class PrintOptions
        Public Property SelectionType As SelectionType = SelectionType.ActiveSheet
    End Class

    Public Class PaginatorOptions
        Public Property SelectionType As SelectionType = SelectionType.ActiveSheet
    End Class

    Public Class ExcelFilePaginator
        ''' <summary>One entry per page: its printed page number.</summary>
        Public ReadOnly Property Pages As IList(Of Integer)
        Friend Sub New(pages As IList(Of Integer))
            Me.Pages = pages
        End Sub
    End Class

    Public Class CreateDataTableOptions
        Public Property ColumnHeaders As Boolean
        Public Property StartRow As Integer
        Public Property StartColumn As Integer
        Public Property NumberOfRows As Integer = -1
        Public Property NumberOfColumns As Integer = -1
        Public Property Resolution As ColumnTypeResolution
    End Class

    Public Class DataTableCellToExcelCellConvertingEventArgs
        Inherits EventArgs
        Public ReadOnly Property DataTableColumnIndex As Integer
        Public ReadOnly Property DataTableRowIndex As Integer
        ''' <summary>The DataTable value; Nothing for DBNull.</summary>
        Public ReadOnly Property DataTableValue As Object
        Public ReadOnly Property ExcelCell As ExcelCell
        Public Property ExcelCellValue As Object
        Friend Sub New(row As Integer, column As Integer, value As Object, cell As ExcelCell)
            DataTableRowIndex = row : DataTableColumnIndex = column : DataTableValue = value : ExcelCell = cell : ExcelCellValue = value
        End Sub
    End Class

    Public Class InsertDataTableOptions
        Public Property ColumnHeaders As Boolean
        Public Property StartRow As Integer
        Public Property StartColumn As Integer
        Public Event DataTableCellToExcelCellConverting As EventHandler(Of DataTableCellToExcelCellConvertingEventArgs)
        Friend Sub OnConverting(e As DataTableCellToExcelCellConvertingEventArgs)
            RaiseEvent DataTableCellToExcelCellConverting(Me, e)
        End Sub
    End Class

    Public Class ExcelWorksheet
        Friend Parent As ExcelFile
        Friend ReadOnly Merges As New List(Of Integer()) ' {firstRow, firstColumn, lastRow, lastColumn}
        Public Property Name As String
        Public Property Visibility As SheetVisibility
        Public ReadOnly Property Rows As New ExcelRowCollection
        Public ReadOnly Property Columns As New ExcelColumnCollection
        Public ReadOnly Property PrintOptions As New ExcelPrintOptions
        Public ReadOnly Property HeadersFooters As New SheetHeaderFooter
        Public ReadOnly Property NamedRanges As New NamedRangeCollection
        Public ReadOnly Property Pictures As New ExcelPictureCollection
        Public ReadOnly Property Cells As CellRange

        Friend Sub New(parent As ExcelFile, name As String)
            Me.Parent = parent : Me.Name = name
            Rows.Sheet = Me : Columns.Sheet = Me : NamedRanges.Sheet = Me
            Cells = New CellRange(Me, 0, 0, -1, -1)
        End Sub

        Public ReadOnly Property Index As Integer
            Get
                Return Parent.Worksheets.List.IndexOf(Me)
            End Get
        End Property

        Friend Function TryCell(r As Integer, c As Integer) As ExcelCell
            Return If(r < Rows.List.Count, Rows.List(r).TryCell(c), Nothing)
        End Function

        Friend Function MergedAt(r As Integer, c As Integer) As Integer()
            Return Merges.FirstOrDefault(Function(m) r >= m(0) AndAlso r <= m(2) AndAlso c >= m(1) AndAlso c <= m(3))
        End Function

        Friend Shared Function IsEmpty(v As Object) As Boolean
            Return v Is Nothing OrElse TypeOf v Is DBNull OrElse (TypeOf v Is String AndAlso CStr(v) = "")
        End Function

        ''' <summary>Number of columns up to the last one holding a value in any row.</summary>
        Public Function CalculateMaxUsedColumns() As Integer
            Dim n = 0
            For Each r In Rows.List
                For c = r.CellList.Count - 1 To n Step -1
                    If Not IsEmpty(r.CellList(c).Value) Then n = c + 1 : Exit For
                Next
            Next
            Return n
        End Function

        ''' <summary>Reads a block of cells into a DataTable of strings.</summary>
        Public Function CreateDataTable(options As CreateDataTableOptions) As DataTable
            Dim nCols = If(options.NumberOfColumns >= 0, options.NumberOfColumns, CalculateMaxUsedColumns() - options.StartColumn)
            Dim lastRow = If(options.NumberOfRows >= 0, options.StartRow + options.NumberOfRows, Rows.Count) - 1
            Dim dt As New DataTable
            Dim firstData = options.StartRow
            For c = 0 To nCols - 1
                Dim colName = "Column" & (c + 1)
                If options.ColumnHeaders Then
                    Dim h = TryCell(options.StartRow, options.StartColumn + c)
                    If h IsNot Nothing AndAlso Not IsEmpty(h.Value) Then colName = h.Value.ToString()
                End If
                Dim unique = colName, k = 1
                Do While dt.Columns.Contains(unique)
                    k += 1 : unique = colName & k
                Loop
                dt.Columns.Add(unique, GetType(String))
            Next
            If options.ColumnHeaders Then firstData += 1
            For r = firstData To lastRow
                Dim values(nCols - 1) As Object
                For c = 0 To nCols - 1
                    Dim cell = TryCell(r, options.StartColumn + c)
                    values(c) = If(cell Is Nothing OrElse IsEmpty(cell.Value), CObj(DBNull.Value), cell.Value.ToString())
                Next
                dt.Rows.Add(values)
            Next
            Return dt
        End Function

        ''' <summary>Writes the DataTable into the cells, raising the converting event per value.</summary>
        Public Sub InsertDataTable(dataTable As DataTable, options As InsertDataTableOptions)
            Dim r = options.StartRow
            If options.ColumnHeaders Then
                For c = 0 To dataTable.Columns.Count - 1
                    Rows(r).Cell(options.StartColumn + c).Value = dataTable.Columns(c).ColumnName
                Next
                r += 1
            End If
            For i = 0 To dataTable.Rows.Count - 1
                For c = 0 To dataTable.Columns.Count - 1
                    Dim v = dataTable.Rows(i)(c)
                    Dim cell = Rows(r + i).Cell(options.StartColumn + c)
                    Dim e As New DataTableCellToExcelCellConvertingEventArgs(i, c, If(TypeOf v Is DBNull, Nothing, v), cell)
                    options.OnConverting(e)
                    cell.Value = e.ExcelCellValue
                Next
            Next
        End Sub

        Friend Sub CopyFrom(src As ExcelWorksheet)
            Visibility = src.Visibility
            For Each sr In src.Rows.List
                Dim tr = Rows(sr.Index)
                If sr.HeightSet Then tr.Height = sr.Height
                For Each sc In sr.CellList
                    Dim tc = tr.Cell(sc.Column)
                    tc.Value = sc.Value
                    If sc.HasStyle Then tc.Style = sc.Style
                Next
            Next
            For Each scol In src.Columns.Allocated
                Dim tcol = Columns(scol.Index)
                If scol.WidthSet Then tcol.Width = scol.Width
                tcol.Hidden = scol.Hidden
            Next
            Merges.AddRange(src.Merges.Select(Function(m) CType(m.Clone(), Integer())))
            _PrintOptions = src.PrintOptions.Copy()
            For Each pair In {Tuple.Create(src.HeadersFooters.DefaultPage.Header, HeadersFooters.DefaultPage.Header),
                              Tuple.Create(src.HeadersFooters.DefaultPage.Footer, HeadersFooters.DefaultPage.Footer)}
                For s = 0 To 2
                    pair.Item2.Sections(s).Parts.AddRange(pair.Item1.Sections(s).Parts)
                Next
            Next
            Pictures.List.AddRange(src.Pictures.List.Select(Function(p) p.Copy()))
        End Sub
    End Class

    Public Class ExcelWorksheetCollection
        Implements IEnumerable(Of ExcelWorksheet)
        Friend Parent As ExcelFile
        Friend ReadOnly List As New List(Of ExcelWorksheet)
        Private _active As ExcelWorksheet

        Default Public ReadOnly Property Item(index As Integer) As ExcelWorksheet
            Get
                Return List(index)
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property
        ''' <summary>The sheet printed or saved when only the active sheet is chosen; the first by default.</summary>
        Public Property ActiveWorksheet As ExcelWorksheet
            Get
                If _active Is Nothing OrElse Not List.Contains(_active) Then _active = List.FirstOrDefault()
                Return _active
            End Get
            Set(v As ExcelWorksheet)
                _active = v
            End Set
        End Property
        Public Function Add(name As String) As ExcelWorksheet
            If List.Any(Function(w) String.Equals(w.Name, name, StringComparison.OrdinalIgnoreCase)) Then
                Throw New ArgumentException("A worksheet named '" & name & "' already exists.", NameOf(name))
            End If
            Dim ws As New ExcelWorksheet(Parent, name)
            List.Add(ws)
            Return ws
        End Function
        Public Function AddCopy(name As String, sourceWorksheet As ExcelWorksheet) As ExcelWorksheet
            Dim ws = Add(name)
            ws.CopyFrom(sourceWorksheet)
            Return ws
        End Function
        Public Sub Remove(index As Integer)
            List.RemoveAt(index)
        End Sub
        Public Function GetEnumerator() As IEnumerator(Of ExcelWorksheet) Implements IEnumerable(Of ExcelWorksheet).GetEnumerator
            Return DirectCast(List.ToArray(), IEnumerable(Of ExcelWorksheet)).GetEnumerator()
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    ''' <summary>Normal style plus the styles of all allocated cells.</summary>
    Public Class CellStyleCollection
        Implements IEnumerable(Of CellStyle)
        Friend Parent As ExcelFile
        Public ReadOnly Property Normal As New CellStyle
        ''' <summary>
        ''' This stub enumerates Normal followed by the style of every allocated cell that has one,
        ''' one entry per cell, so the same style can appear more than once; in GemBox.Spreadsheet
        ''' this collection holds the workbook's named cell styles instead.
        ''' </summary>
        Public Function GetEnumerator() As IEnumerator(Of CellStyle) Implements IEnumerable(Of CellStyle).GetEnumerator
            Dim all As New List(Of CellStyle) From {Normal}
            For Each ws In Parent.Worksheets.List
                For Each r In ws.Rows.List
                    all.AddRange(r.CellList.Where(Function(c) c.HasStyle).Select(Function(c) c.Style))
                Next
            Next
            Return all.GetEnumerator()
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class ExcelFile
        Public ReadOnly Property Worksheets As New ExcelWorksheetCollection
        Public ReadOnly Property Styles As New CellStyleCollection

        Public Sub New()
            Worksheets.Parent = Me : Styles.Parent = Me
        End Sub

        ''' <summary>Loads xls, xlsx (told apart by content) or CSV (CsvLoadOptions or a .csv name).</summary>
        Public Shared Function Load(path As String, Optional options As LoadOptions = Nothing) As ExcelFile
            If options Is Nothing AndAlso path.EndsWith(".csv", StringComparison.OrdinalIgnoreCase) Then options = New CsvLoadOptions(","c)
            Using fs = File.OpenRead(path)
                Return Load(fs, options)
            End Using
        End Function

        Public Shared Function Load(stream As Stream, Optional options As LoadOptions = Nothing) As ExcelFile
            Dim ms As New MemoryStream
            stream.CopyTo(ms)
            Dim b = ms.ToArray()
            ms.Position = 0
            Dim binary = b.Length >= 4 AndAlso ((b(0) = &HD0 AndAlso b(1) = &HCF) OrElse (b(0) = &H50 AndAlso b(1) = &H4B))
            If Not binary AndAlso TypeOf options Is CsvLoadOptions Then Return Storage.ReadCsv(ms, DirectCast(options, CsvLoadOptions).Separator)
            Return Storage.ReadWorkbook(ms)
        End Function

        ''' <summary>Saves in the format of the options, else of the extension (xls when unknown).</summary>
        Public Sub Save(path As String, Optional options As SaveOptions = Nothing)
            If options Is Nothing Then
                Select Case IO.Path.GetExtension(path).ToLowerInvariant()
                    Case ".xlsx", ".xlsm" : options = New SaveOptions With {.Format = FileFormat.Xlsx}
                    Case ".csv" : options = SaveOptions.CsvDefault
                    Case ".pdf" : options = New PdfSaveOptions
                    Case Else : options = SaveOptions.XlsDefault
                End Select
            End If
            Dim ms As New MemoryStream
            Save(ms, options)
            File.WriteAllBytes(path, ms.ToArray())
        End Sub

        Public Sub Save(stream As Stream, options As SaveOptions)
            Select Case options.Format
                Case FileFormat.Csv : Storage.WriteCsv(Worksheets.ActiveWorksheet, stream, ","c)
                Case FileFormat.Pdf : Render.SavePdf(Me, stream, DirectCast(options, PdfSaveOptions).SelectionType)
                Case Else : Storage.WriteWorkbook(Me, stream, options.Format = FileFormat.Xlsx)
            End Select
        End Sub

        Public Function GetPaginator(Optional options As PaginatorOptions = Nothing) As ExcelFilePaginator
            Dim pages = Render.Paginate(Me, If(options Is Nothing, SelectionType.ActiveSheet, options.SelectionType))
            Return New ExcelFilePaginator(pages.Select(Function(p) p.Number).ToList().AsReadOnly())
        End Function

        ''' <summary>Prints on the named printer (the default one when empty).</summary>
        Public Sub Print(printerName As String, Optional options As PrintOptions = Nothing)
            Render.Print(Me, printerName, If(options Is Nothing, SelectionType.ActiveSheet, options.SelectionType))
        End Sub
    End Class

End Namespace
