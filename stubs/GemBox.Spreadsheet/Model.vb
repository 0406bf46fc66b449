' Stand-in for the GemBox.Spreadsheet library (outside library, not served): the in-memory workbook
' model with the members 004 calls (worksheets, rows, columns, cells, ranges, styles, print setup,
' headers/footers, pictures). Loading and saving are in Storage.vb, paging, PDF and print in Render.vb.
Imports System.Drawing

Namespace GemBox.Spreadsheet

    Public Enum SheetVisibility
        Visible
        Hidden
        VeryHidden
    End Enum

    ''' <summary>
    ''' Only four alignments exist in this stub, while GemBox.Spreadsheet's HorizontalAlignmentStyle
    ''' also offers Fill, Justify, Distributed and CenterAcrossSelection.
    ''' </summary>
    Public Enum HorizontalAlignmentStyle
        General
        Left
        Center
        Right
    End Enum

    ''' <summary>
    ''' Only None and Thin exist here, and every border is drawn as a half-point line, while
    ''' GemBox.Spreadsheet's LineStyle also has medium, thick, dashed, dotted, double and other line
    ''' styles.
    ''' </summary>
    Public Enum LineStyle
        None
        Thin
    End Enum

    <Flags> Public Enum MultipleBorders
        None = 0
        Top = 1
        Bottom = 2
        Left = 4
        Right = 8
        Outside = 15
        InsideHorizontal = 16
        InsideVertical = 32
        Inside = 48
    End Enum

    ''' <summary>
    ''' Only centimetres and pixels exist here, and ToPoints treats every unit other than Centimeter
    ''' as pixels at 0.75 pt each, while GemBox.Spreadsheet's LengthUnit has more units, such as
    ''' inches and points.
    ''' </summary>
    Public Enum LengthUnit
        Centimeter
        Pixel
    End Enum

    ''' <summary>
    ''' A4 is the only paper type here, and the rendering always lays pages out at 595.28 by 841.89
    ''' points, while GemBox.Spreadsheet's PaperType lists many paper sizes, such as Letter and
    ''' Legal.
    ''' </summary>
    Public Enum PaperType
        A4
    End Enum

    ''' <summary>
    ''' Black is the only named colour in this stub, while GemBox.Spreadsheet's ColorName has many
    ''' more, including theme colours.
    ''' </summary>
    Public Enum ColorName
        Black
    End Enum

    Public Enum HeaderFooterFieldType
        PageNumber
    End Enum

    ''' <summary>A colour; Empty means automatic (black text, no fill).</summary>
    Public Structure SpreadsheetColor
        Friend ReadOnly Value As Color
        Private Sub New(c As Color)
            Value = If(c.IsEmpty, Color.Empty, Color.FromArgb(c.ToArgb()))
        End Sub
        Public Shared Function FromArgb(red As Integer, green As Integer, blue As Integer) As SpreadsheetColor
            Return New SpreadsheetColor(Color.FromArgb(red, green, blue))
        End Function
        Public Shared Function FromName(name As ColorName) As SpreadsheetColor
            Return New SpreadsheetColor(Color.FromName(name.ToString()))
        End Function
        Public Shared Widening Operator CType(c As Color) As SpreadsheetColor
            Return New SpreadsheetColor(c)
        End Operator
        Public Shared Widening Operator CType(c As SpreadsheetColor) As Color
            Return c.Value
        End Operator
        Public Shared Operator =(a As SpreadsheetColor, b As SpreadsheetColor) As Boolean
            Return a.Value.ToArgb() = b.Value.ToArgb() AndAlso a.Value.IsEmpty = b.Value.IsEmpty
        End Operator
        Public Shared Operator <>(a As SpreadsheetColor, b As SpreadsheetColor) As Boolean
            Return Not a = b
        End Operator
    End Structure

    ''' <summary>Font of a style or of a header/footer part. Size and Weight as in the library:
    ''' size in twentieths of a point, weight 400 normal and 700 bold.</summary>
    Public Class ExcelFont
        Public Const NormalWeight As Integer = 400
        Public Const BoldWeight As Integer = 700
        Friend Owner As CellStyle
        Friend FName As String = "Arial", FSize As Integer = 200, FWeight As Integer = NormalWeight, FColor As SpreadsheetColor

        Public Property Name As String
            Get
                Return FName
            End Get
            Set(v As String)
                Edit(Sub(f) f.FName = v)
            End Set
        End Property
        Public Property Size As Integer
            Get
                Return FSize
            End Get
            Set(v As Integer)
                Edit(Sub(f) f.FSize = v)
            End Set
        End Property
        Public Property Weight As Integer
            Get
                Return FWeight
            End Get
            Set(v As Integer)
                Edit(Sub(f) f.FWeight = v)
            End Set
        End Property
        Public Property Color As SpreadsheetColor
            Get
                Return FColor
            End Get
            Set(v As SpreadsheetColor)
                Edit(Sub(f) f.FColor = v)
            End Set
        End Property
        Private Sub Edit(a As Action(Of ExcelFont))
            If Owner Is Nothing Then a(Me) Else Owner.Edit(Sub(s) a(s.Font))
        End Sub
        Friend Function Copy() As ExcelFont
            Return New ExcelFont With {.FName = FName, .FSize = FSize, .FWeight = FWeight, .FColor = FColor}
        End Function
        Friend ReadOnly Property Key As String
            Get
                Return FName & "|" & FSize & "|" & FWeight & "|" & FColor.Value.ToArgb()
            End Get
        End Property
    End Class

    Public Class CellFill
        Friend Owner As CellStyle
        Friend FColor As SpreadsheetColor
        Public Sub SetSolid(color As Color)
            Owner.Edit(Sub(s) s.FillPattern.FColor = color)
        End Sub
    End Class

    Public Class CellBorders
        Friend Owner As CellStyle
        ' Edges: 0 top, 1 bottom, 2 left, 3 right.
        Friend Lines(3) As LineStyle, Colors(3) As SpreadsheetColor
        ''' <summary>Sets the chosen edges. On a range, Outside means the range's outer edges and
        ''' Inside the edges between its cells.</summary>
        Public Sub SetBorders(borders As MultipleBorders, color As Color, style As LineStyle)
            Dim rg As CellRange = Owner.Range
            If rg Is Nothing Then
                Apply(Me, borders, True, True, True, True, color, style)
            Else
                For Each cell In rg.AllCells()
                    Dim r = cell.Row, c = cell.Column
                    Apply(cell.Style.Borders, borders, r = rg.R1, r = rg.LastRow, c = rg.C1, c = rg.LastColumn, color, style)
                Next
            End If
        End Sub
        Private Shared Sub Apply(b As CellBorders, m As MultipleBorders, top As Boolean, bottom As Boolean, left As Boolean, right As Boolean, color As SpreadsheetColor, style As LineStyle)
            Dim want = {If(top, m And MultipleBorders.Top, m And MultipleBorders.InsideHorizontal),
                        If(bottom, m And MultipleBorders.Bottom, m And MultipleBorders.InsideHorizontal),
                        If(left, m And MultipleBorders.Left, m And MultipleBorders.InsideVertical),
                        If(right, m And MultipleBorders.Right, m And MultipleBorders.InsideVertical)}
            For i = 0 To 3
                If want(i) <> 0 Then b.Lines(i) = style : b.Colors(i) = color
            Next
        End Sub
    End Class

    ''' <summary>Style of a cell, or of a range or column (then every change goes to each of its
    ''' cells too).</summary>
    Public Class CellStyle
        Friend Range As CellRange
        Private ReadOnly _font As New ExcelFont, _fill As New CellFill, _borders As New CellBorders
        Friend HAlign As HorizontalAlignmentStyle, Wrap As Boolean, Format As String = ""

        Public Sub New()
            _font.Owner = Me : _fill.Owner = Me : _borders.Owner = Me
        End Sub
        Public ReadOnly Property Font As ExcelFont
            Get
                Return _font
            End Get
        End Property
        Public ReadOnly Property FillPattern As CellFill
            Get
                Return _fill
            End Get
        End Property
        Public ReadOnly Property Borders As CellBorders
            Get
                Return _borders
            End Get
        End Property
        Public Property HorizontalAlignment As HorizontalAlignmentStyle
            Get
                Return HAlign
            End Get
            Set(v As HorizontalAlignmentStyle)
                Edit(Sub(s) s.HAlign = v)
            End Set
        End Property
        Public Property WrapText As Boolean
            Get
                Return Wrap
            End Get
            Set(v As Boolean)
                Edit(Sub(s) s.Wrap = v)
            End Set
        End Property
        Public Property NumberFormat As String
            Get
                Return Format
            End Get
            Set(v As String)
                Edit(Sub(s) s.Format = If(v, ""))
            End Set
        End Property

        Friend Sub Edit(a As Action(Of CellStyle))
            a(Me)
            If Range IsNot Nothing Then
                For Each cell In Range.AllCells()
                    a(cell.Style)
                Next
            End If
        End Sub
        Friend Function Copy() As CellStyle
            Dim s As New CellStyle With {.HAlign = HAlign, .Wrap = Wrap, .Format = Format}
            s._font.FName = _font.FName : s._font.FSize = _font.FSize : s._font.FWeight = _font.FWeight : s._font.FColor = _font.FColor
            s._fill.FColor = _fill.FColor
            s._borders.Lines = CType(_borders.Lines.Clone(), LineStyle()) : s._borders.Colors = CType(_borders.Colors.Clone(), SpreadsheetColor())
            Return s
        End Function
        Friend ReadOnly Property Key As String
            Get
                Dim k = _font.Key & "|" & _fill.FColor.Value.ToArgb() & "|" & HAlign & "|" & Wrap & "|" & Format
                For i = 0 To 3
                    k &= "|" & _borders.Lines(i) & ":" & _borders.Colors(i).Value.ToArgb()
                Next
                Return k
            End Get
        End Property
    End Class

    Public Class ExcelCell
        Friend RowObj As ExcelRow, Column As Integer
        Private _style As CellStyle
        Public Property Value As Object

        Friend ReadOnly Property Row As Integer
            Get
                Return RowObj.Index
            End Get
        End Property
        Public Property Style As CellStyle
            Get
                If _style Is Nothing Then
                    Dim cols = RowObj.Sheet.Columns
                    _style = If(Column < cols.Allocated.Count AndAlso cols.Allocated(Column).HasStyle, cols.Allocated(Column).Style.Copy(), New CellStyle())
                End If
                Return _style
            End Get
            Set(v As CellStyle)
                _style = If(v Is Nothing, Nothing, v.Copy())
            End Set
        End Property
        Friend ReadOnly Property HasStyle As Boolean
            Get
                Return _style IsNot Nothing
            End Get
        End Property
        ''' <summary>Cell name such as "B3".</summary>
        Public ReadOnly Property Name As String
            Get
                Return ColumnName(Column) & (Row + 1).ToString()
            End Get
        End Property
        Friend Shared Function ColumnName(c As Integer) As String
            Dim s = ""
            c += 1
            Do While c > 0
                s = ChrW(AscW("A"c) + (c - 1) Mod 26) & s
                c = (c - 1) \ 26
            Loop
            Return s
        End Function
    End Class

    Public Class ExcelRow
        Friend Sheet As ExcelWorksheet, Index As Integer, HeightSet As Boolean
        Friend ReadOnly CellList As New List(Of ExcelCell)
        Private _height As Integer = 300

        Public ReadOnly Property Cells As RowCells
            Get
                Return New RowCells(Me)
            End Get
        End Property
        ''' <summary>Height in twentieths of a point.</summary>
        Public Property Height As Integer
            Get
                Return _height
            End Get
            Set(v As Integer)
                _height = v : HeightSet = True
            End Set
        End Property
        Public ReadOnly Property AllocatedCells As IEnumerable(Of ExcelCell)
            Get
                Return CellList.ToArray()
            End Get
        End Property
        Friend Function Cell(c As Integer) As ExcelCell
            Do While CellList.Count <= c
                CellList.Add(New ExcelCell With {.RowObj = Me, .Column = CellList.Count})
            Loop
            Return CellList(c)
        End Function
        Friend Function TryCell(c As Integer) As ExcelCell
            Return If(c < CellList.Count, CellList(c), Nothing)
        End Function
    End Class

    Public Class RowCells
        Private ReadOnly _row As ExcelRow
        Friend Sub New(row As ExcelRow)
            _row = row
        End Sub
        Default Public ReadOnly Property Item(column As Integer) As ExcelCell
            Get
                Return _row.Cell(column)
            End Get
        End Property
    End Class

    Public Class ExcelRowCollection
        Implements IEnumerable(Of ExcelRow)
        Friend Sheet As ExcelWorksheet
        Friend ReadOnly List As New List(Of ExcelRow)

        Default Public ReadOnly Property Item(index As Integer) As ExcelRow
            Get
                Do While List.Count <= index
                    List.Add(New ExcelRow With {.Sheet = Sheet, .Index = List.Count})
                Loop
                Return List(index)
            End Get
        End Property
        Public ReadOnly Property Count As Integer
            Get
                Return List.Count
            End Get
        End Property
        Public Sub Remove(index As Integer)
            List.RemoveAt(index)
            For i = index To List.Count - 1
                List(i).Index = i
            Next
        End Sub
        Public Function GetEnumerator() As IEnumerator(Of ExcelRow) Implements IEnumerable(Of ExcelRow).GetEnumerator
            Return DirectCast(List.ToArray(), IEnumerable(Of ExcelRow)).GetEnumerator()
        End Function
        Private Function GetEnumerator1() As IEnumerator Implements IEnumerable.GetEnumerator
            Return GetEnumerator()
        End Function
    End Class

    Public Class ExcelColumn
        Friend Sheet As ExcelWorksheet, Index As Integer, WidthSet As Boolean
        Private _style As CellStyle, _width As Integer = 2340
        Public Property Hidden As Boolean

        ''' <summary>Width in 1/256 of a character (7 pixels).</summary>
        Public Property Width As Integer
            Get
                Return _width
            End Get
            Set(v As Integer)
                _width = v : WidthSet = True
            End Set
        End Property
        Public Sub SetWidth(value As Double, unit As LengthUnit)
            Width = CInt(ToPoints(value, unit) / 0.75 * 256 / 7)
        End Sub
        ''' <summary>Changes reach every cell of the column; new cells start from it.</summary>
        Public ReadOnly Property Style As CellStyle
            Get
                If _style Is Nothing Then _style = New CellStyle With {.Range = New CellRange(Sheet, 0, Index, -1, Index)}
                Return _style
            End Get
        End Property
        Friend ReadOnly Property HasStyle As Boolean
            Get
                Return _style IsNot Nothing
            End Get
        End Property
        Friend Shared Function ToPoints(value As Double, unit As LengthUnit) As Double
            Return If(unit = LengthUnit.Centimeter, value * 72 / 2.54, value * 0.75)
        End Function
    End Class

    Public Class ExcelColumnCollection
        Friend Sheet As ExcelWorksheet
        Friend ReadOnly Allocated As New List(Of ExcelColumn)

        Default Public ReadOnly Property Item(index As Integer) As ExcelColumn
            Get
                Do While Allocated.Count <= index
                    Allocated.Add(New ExcelColumn With {.Sheet = Sheet, .Index = Allocated.Count})
                Loop
                Return Allocated(index)
            End Get
        End Property
        ''' <summary>Columns allocated by use or by a cell in any row.</summary>
        Public ReadOnly Property Count As Integer
            Get
                Dim n = Allocated.Count
                For Each r In Sheet.Rows.List
                    n = Math.Max(n, r.CellList.Count)
                Next
                Return n
            End Get
        End Property
        Public Sub Remove(index As Integer)
            If index < Allocated.Count Then Allocated.RemoveAt(index)
            For Each r In Sheet.Rows.List
                If index < r.CellList.Count Then r.CellList.RemoveAt(index)
            Next
            Renumber()
        End Sub
        Public Sub InsertEmpty(index As Integer)
            If index < Allocated.Count Then Allocated.Insert(index, New ExcelColumn With {.Sheet = Sheet})
            For Each r In Sheet.Rows.List
                If index < r.CellList.Count Then r.CellList.Insert(index, New ExcelCell With {.RowObj = r})
            Next
            Renumber()
        End Sub
        Private Sub Renumber()
            For i = 0 To Allocated.Count - 1
                Allocated(i).Index = i
            Next
            For Each r In Sheet.Rows.List
                For i = 0 To r.CellList.Count - 1
                    r.CellList(i).Column = i
                Next
            Next
        End Sub
    End Class

    ''' <summary>A block of cells; the worksheet's Cells is the whole sheet.</summary>
    Public Class CellRange
        Friend Sheet As ExcelWorksheet, R1 As Integer, C1 As Integer, R2 As Integer, C2 As Integer

        Friend Sub New(sheet As ExcelWorksheet, r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer)
            Me.Sheet = sheet : Me.R1 = r1 : Me.C1 = c1 : Me.R2 = r2 : Me.C2 = c2
        End Sub
        ''' <summary>Last row; -1 in R2 means the last allocated row.</summary>
        Friend ReadOnly Property LastRow As Integer
            Get
                Return If(R2 < 0, Sheet.Rows.Count - 1, R2)
            End Get
        End Property
        Friend ReadOnly Property LastColumn As Integer
            Get
                Return If(C2 < 0, Sheet.Columns.Count - 1, C2)
            End Get
        End Property
        Default Public ReadOnly Property Item(row As Integer, column As Integer) As ExcelCell
            Get
                Return Sheet.Rows(R1 + row).Cell(C1 + column)
            End Get
        End Property
        ''' <summary>Cell by name, e.g. "B3".</summary>
        Default Public ReadOnly Property Item(name As String) As ExcelCell
            Get
                Dim m = System.Text.RegularExpressions.Regex.Match(name.Trim().ToUpperInvariant(), "^([A-Z]+)([0-9]+)$")
                If Not m.Success Then Throw New ArgumentException("Invalid cell name: " & name)
                Dim c = 0
                For Each ch In m.Groups(1).Value
                    c = c * 26 + (AscW(ch) - AscW("A"c) + 1)
                Next
                Return Item(CInt(m.Groups(2).Value) - 1, c - 1)
            End Get
        End Property
        Public Function GetSubrangeAbsolute(firstRow As Integer, firstColumn As Integer, lastRow As Integer, lastColumn As Integer) As CellRange
            Return New CellRange(Sheet, firstRow, firstColumn, lastRow, lastColumn)
        End Function
        Public Function GetSubrangeRelative(relativeRow As Integer, relativeColumn As Integer, width As Integer, height As Integer) As CellRange
            Return New CellRange(Sheet, R1 + relativeRow, C1 + relativeColumn, R1 + relativeRow + height - 1, C1 + relativeColumn + width - 1)
        End Function
        Public Property Merged As Boolean
            Get
                Return Sheet.Merges.Any(Function(m) m.SequenceEqual({R1, C1, LastRow, LastColumn}))
            End Get
            Set(v As Boolean)
                Sheet.Merges.RemoveAll(Function(m) m(0) <= LastRow AndAlso m(2) >= R1 AndAlso m(1) <= LastColumn AndAlso m(3) >= C1)
                If v AndAlso (LastRow > R1 OrElse LastColumn > C1) Then Sheet.Merges.Add({R1, C1, LastRow, LastColumn})
            End Set
        End Property
        ''' <summary>Changes made through this style reach every cell of the range.</summary>
        Public ReadOnly Property Style As CellStyle
            Get
                Return New CellStyle With {.Range = Me}
            End Get
        End Property
        Friend Iterator Function AllCells() As IEnumerable(Of ExcelCell)
            For r = R1 To LastRow
                For c = C1 To LastColumn
                    Yield Sheet.Rows(r).Cell(c)
                Next
            Next
        End Function
    End Class

    Public Class ExcelPrintOptions
        Public Property Portrait As Boolean = True
        Public Property PaperType As PaperType = PaperType.A4
        ''' <summary>Margins in inches.</summary>
        Public Property LeftMargin As Double = 0.7
        Public Property RightMargin As Double = 0.7
        Public Property TopMargin As Double = 0.75
        Public Property BottomMargin As Double = 0.75
        Public Property HeaderMargin As Double = 0.3
        Public Property FooterMargin As Double = 0.3
        ''' <summary>0 = no fitting in that direction.</summary>
        Public Property FitWorksheetWidthToPages As Integer
        Public Property FitWorksheetHeightToPages As Integer
        Public Property StartPageNumber As Integer = 1
        Public Property UseStartPageNumber As Boolean
        Public Property HorizontalCentered As Boolean
        Public Property VerticalCentered As Boolean
        Public Property PrintGridlines As Boolean
        ''' <summary>
        ''' PrintHeadings is stored, but the rendering in this stub never reads it, so row and
        ''' column headings are never printed, unlike GemBox.Spreadsheet, which prints them when
        ''' this is set.
        ''' </summary>
        Public Property PrintHeadings As Boolean
        Public Property PrintNotesSheetEnd As Boolean
        ' Print titles (rows repeated on each page, columns repeated on the left): first, count.
        Friend TitleRows As Integer() = Nothing, TitleColumns As Integer() = Nothing

        Friend Function Copy() As ExcelPrintOptions
            Return DirectCast(MemberwiseClone(), ExcelPrintOptions)
        End Function
    End Class

    Public Class HeaderFooterSection
        ' Each part: text (Nothing for the page number field) and its font (may be Nothing).
        Friend ReadOnly Parts As New List(Of Tuple(Of String, ExcelFont))
        Public Function Append(text As String, Optional font As ExcelFont = Nothing) As HeaderFooterSection
            Parts.Add(Tuple.Create(If(text, ""), font?.Copy()))
            Return Me
        End Function
        ''' <summary>
        ''' The field argument is ignored, so every field part renders as the page number, unlike
        ''' GemBox.Spreadsheet, where the field type decides what is printed, such as the page
        ''' count, the date or the sheet name.
        ''' </summary>
        Public Function Append(field As HeaderFooterFieldType, Optional font As ExcelFont = Nothing) As HeaderFooterSection
            Parts.Add(Tuple.Create(CStr(Nothing), font?.Copy()))
            Return Me
        End Function
        Friend Function Text(page As Integer) As String
            Return String.Concat(Parts.Select(Function(p) If(p.Item1, page.ToString())))
        End Function
        Friend ReadOnly Property Font As ExcelFont
            Get
                Return If(Parts.Select(Function(p) p.Item2).FirstOrDefault(Function(f) f IsNot Nothing), New ExcelFont())
            End Get
        End Property
    End Class

    Public Class HeaderFooterPageItem
        Public ReadOnly Property LeftSection As New HeaderFooterSection
        Public ReadOnly Property CenterSection As New HeaderFooterSection
        Public ReadOnly Property RightSection As New HeaderFooterSection
        Friend ReadOnly Property Sections As HeaderFooterSection()
            Get
                Return {LeftSection, CenterSection, RightSection}
            End Get
        End Property
    End Class

    Public Class HeaderFooterPage
        Public ReadOnly Property Header As New HeaderFooterPageItem
        Public ReadOnly Property Footer As New HeaderFooterPageItem
    End Class

    Public Class SheetHeaderFooter
        Public ReadOnly Property DefaultPage As New HeaderFooterPage
    End Class

    Public Class NamedRangeCollection
        Friend Sheet As ExcelWorksheet
        ''' <summary>Rows and columns printed again on every page.</summary>
        Public Sub SetPrintTitles(firstRow As ExcelRow, rowsCount As Integer, firstColumn As ExcelColumn, columnsCount As Integer)
            Sheet.PrintOptions.TitleRows = If(rowsCount > 0, {firstRow.Index, rowsCount}, Nothing)
            Sheet.PrintOptions.TitleColumns = If(columnsCount > 0, {firstColumn.Index, columnsCount}, Nothing)
        End Sub
    End Class

    Public Class ExcelPicture
        ' Image bytes, position and size in points from the sheet's top-left corner.
        Friend Data As Byte(), Left As Double, Top As Double, Width As Double, Height As Double
        Friend Function Copy() As ExcelPicture
            Return DirectCast(MemberwiseClone(), ExcelPicture)
        End Function
    End Class

    Public Class ExcelPictureCollection
        Friend ReadOnly List As New List(Of ExcelPicture)
        ''' <summary>Places the image file at (left, top) in its own size; the file is read at once.</summary>
        Public Function Add(path As String, left As Double, top As Double, unit As LengthUnit) As ExcelPicture
            Dim p = FromBytes(IO.File.ReadAllBytes(path))
            p.Left = ExcelColumn.ToPoints(left, unit) : p.Top = ExcelColumn.ToPoints(top, unit)
            List.Add(p)
            Return p
        End Function
        Friend Shared Function FromBytes(data As Byte()) As ExcelPicture
            Using ms As New IO.MemoryStream(data), img = Image.FromStream(ms)
                Return New ExcelPicture With {.Data = data,
                    .Width = img.Width * 72.0 / If(img.HorizontalResolution > 0, img.HorizontalResolution, 96),
                    .Height = img.Height * 72.0 / If(img.VerticalResolution > 0, img.VerticalResolution, 96)}
            End Using
        End Function
    End Class

End Namespace
