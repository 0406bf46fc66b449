''' <summary>
''' xUnit tests that build grids through NewGrid and check cell access, out-of-range writes, the
''' date and decimal sorters, the manual sort, merge bookkeeping across row removal, and both
''' exports. The grids are never placed on a form. The export tests write to the temp folder and
''' read the files back with NPOI and PDFsharp.
''' </summary>
Public Class GridTests
    Private Shared Function NewGrid(ByVal rows As Integer, ByVal cols As Integer) As UC_DataGridView
        Dim g As New UC_DataGridView()
        g.RowCount = rows
        g.Cols = cols
        Return g
    End Function

    <Fact>
    Public Sub TextMatrixWritesAndReadsCells()
        Dim g = NewGrid(3, 2)
        g.TextMatrix(2, 1) = "abc"
        g.set_TextMatrix(0, 0, "x")
        Assert.Equal("abc", g.get_TextMatrix(2, 1))
        Assert.Equal("x", g.TextMatrix(0, 0))
        Assert.Equal(3, g.RowCount)
        Assert.Equal(2, g.Cols)
    End Sub

    <Fact>
    Public Sub CellsOutOfRangeAreIgnored()
        Dim g = NewGrid(2, 2)
        ' Row 2 does not exist in a two-row grid, so the write is dropped and no row is added.
        g.TextMatrix(2, 0) = "lost"
        ' A range that runs past the last row is ignored as a whole rather than clipped, so row 0
        ' keeps its colour.
        g.CellBack(0, 0, 5, 1) = Drawing.Color.Red
        Assert.Equal(2, g.RowCount)
        Assert.Equal("", g.TextMatrix(2, 0))
        Assert.NotEqual(Drawing.Color.Red, g.Rows(0).Cells(0).Style.BackColor)
        Assert.Equal(-1, g.isCellMerged(9, 9))
    End Sub

    <Fact>
    Public Sub DateSorterOrdersRowsChronologically()
        Dim g = NewGrid(0, 1)
        ' The three separators (/, - and \) and a two-digit year all parse, so "05\01\21" sorts as
        ' 5 January 2021. Text that is not a date goes last in ascending order.
        For Each s In {"15/03/2021", "01-02-2020", "05\01\21", "31/12/2019", "not a date"}
            g.AddItem(s)
        Next
        g.Sort(New DataGridViewColumnDateSorter(0, True, "DD/MM/YYYY"))
        Assert.Equal({"31/12/2019", "01-02-2020", "05\01\21", "15/03/2021", "not a date"}, Enumerable.Range(0, 5).Select(Function(i) g.TextMatrix(i, 0)))
    End Sub

    <Fact>
    Public Sub DateSorterPutsBlankCellsFirst()
        Dim g = NewGrid(0, 1)
        For Each s In {"15/03/2021", "", "01-02-2020", "31/12/2019", ""}
            g.AddItem(s)
        Next
        g.Sort(New DataGridViewColumnDateSorter(0, True, "DD/MM/YYYY"))
        Assert.Equal({"", "", "31/12/2019", "01-02-2020", "15/03/2021"}, Enumerable.Range(0, 5).Select(Function(i) g.TextMatrix(i, 0)))
    End Sub

    <Fact>
    Public Sub AddItemsOnANewTableFillsTheNewRows()
        Dim g = NewGrid(0, 2)
        For Each s In {"a", "b", "c"}
            g.AddItem(s)
        Next
        ' With IsNewTable set, AddItems replaces the three earlier rows. It returns the count
        ' added and splits each item into columns at tabs.
        g.IsNewTable = True
        Assert.Equal(2, g.AddItems(New List(Of String) From {"x" & vbTab & "1", "y" & vbTab & "2"}))
        Assert.Equal({"x1", "y2"}, Enumerable.Range(0, g.RowCount).Select(Function(i) g.TextMatrix(i, 0) & g.TextMatrix(i, 1)))
    End Sub

    <Fact>
    Public Sub ManualSortDescendingKeepsTotalsLastAndReadsEmptyNumbers()
        Dim g = NewGrid(0, 1)
        g.set_ColDataType(0, GetType(Decimal))
        For Each s In {"2", "", "10", "12"}
            g.AddItem(s)
        Next
        ' While Sort_Manuale runs, each 100 ms tick sets OK on any open form whose type is named
        ' MessageBoxForm. This closes any dialog raised during the sort without a user.
        Dim closer As New Timer With {.Interval = 100}
        AddHandler closer.Tick, Sub()
                                    For Each f As Form In Application.OpenForms.Cast(Of Form).ToList()
                                        If f.GetType().Name = "MessageBoxForm" Then f.DialogResult = DialogResult.OK
                                    Next
                                End Sub
        closer.Start()
        g.Sort_Manuale({0}, ComponentModel.ListSortDirection.Descending, 1)
        closer.Dispose()
        ' The last row ("12") is held in place by the final argument 1. The rest sort descending,
        ' with the empty cell after 2.
        Assert.Equal({"10", "2", "", "12"}, Enumerable.Range(0, 4).Select(Function(i) g.TextMatrix(i, 0)))
    End Sub

    <Fact>
    Public Sub DecimalSorterReadsGroupedCommaDecimals()
        Dim g = NewGrid(0, 1)
        For Each s In {"1.234,5", "12,3", "abc", "-5", "200"}
            g.AddItem(s)
        Next
        g.Sort(New DataGridViewColumnDecimalSorter(0, ",", False))
        ' The result shows a descending order. "1.234,5" reads as 1234.5 and "12,3" as 12.3, and
        ' "abc" falls between 12,3 and -5, the place of 0.
        Assert.Equal({"1.234,5", "200", "12,3", "abc", "-5"}, Enumerable.Range(0, 5).Select(Function(i) g.TextMatrix(i, 0)))
    End Sub

    <Fact>
    Public Sub MergedSpanFollowsItsRowOnRemove()
        Dim g = NewGrid(3, 4)
        ' The merge covers row 2 from column 1 to column 2. isCellMerged returns the span's first
        ' column for a covered cell and -1 elsewhere, including the same columns of row 1.
        g.SetMergeCells(2, 1, 2)
        Assert.Equal(-1, g.isCellMerged(1, 1))
        Assert.Equal(1, g.isCellMerged(2, 2))
        ' Removing row 0 moves the span up to row 1 with its columns intact. Column 3 stays
        ' outside it.
        g.RemoveItem(0)
        Assert.Equal(1, g.isCellMerged(1, 2))
        Assert.Equal(-1, g.isCellMerged(1, 3))
        g.ClearMergeCells(1)
        Assert.Equal(-1, g.isCellMerged(1, 1))
    End Sub

    <Fact>
    Public Sub SpreadsheetSkipsHiddenRowsAndKeepsNumberFormat()
        Dim g = NewGrid(0, 3)
        ' With "," as the separator, "1.234,5" is exported as 1234.5 and "2,25" as 2.25.
        g.DecimalSeparator = ","
        g.FixedRows = 1
        g.HeaderTextValue(0, "nome")
        g.set_ColDataType(1, GetType(Decimal))
        g.ColNumFormat(1) = "0.00"
        g.set_ColDataType(2, GetType(Double))
        g.ColNumFormat(2) = "X"
        g.AddItem("uno" & vbTab & "1.234,5" & vbTab & "3")
        g.AddItem("due" & vbTab & "7")
        g.AddItem("tre" & vbTab & "2,25")
        ' Hiding row 1 ("due") leaves header, "uno" and "tre" as sheet rows 0–2.
        g.RowHidden(1) = True
        Dim f = IO.Path.Combine(IO.Path.GetTempPath(), "flextest.xls")
        Assert.True(g.SalvaUC_DataGridView_ToExcel(f))
        Dim sh = New NPOI.HSSF.UserModel.HSSFWorkbook(IO.File.OpenRead(f)).GetSheetAt(0)
        Assert.Equal(2, sh.LastRowNum)
        Assert.Equal("nome", sh.GetRow(0).GetCell(0).StringCellValue)
        Assert.Equal("tre", sh.GetRow(2).GetCell(0).StringCellValue)
        Assert.Equal(1234.5, sh.GetRow(1).GetCell(1).NumericCellValue)
        Assert.Equal("0.00", sh.GetRow(1).GetCell(1).CellStyle.GetDataFormatString())
        ' The column set to format "X" ends up with the General format, while its value 3 is still
        ' written as a number.
        Assert.Equal("General", sh.GetRow(1).GetCell(2).CellStyle.GetDataFormatString())
        Assert.Equal(3.0, sh.GetRow(1).GetCell(2).NumericCellValue)
    End Sub

    <Fact>
    Public Sub PdfExportWritesAPage()
        Dim g = NewGrid(0, 2)
        ' Sixty rows are more than the 55 that fit on a portrait page, so the export needs exactly
        ' two pages.
        For i = 1 To 60
            g.AddItem("riga " & i & vbTab & i)
        Next
        Dim f = IO.Path.Combine(IO.Path.GetTempPath(), "flextest.pdf")
        Assert.True(g.ExportInPDF(f, False))
        Assert.Equal("%PDF", Text.Encoding.ASCII.GetString(IO.File.ReadAllBytes(f), 0, 4))
        Assert.Equal(2, PdfSharp.Pdf.IO.PdfReader.Open(f, PdfSharp.Pdf.IO.PdfDocumentOpenMode.Import).PageCount)
    End Sub
End Class
