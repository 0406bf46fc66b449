' Example: a form with the grid, filled through TextMatrix, sorted, merged, saved, then closed.
Module Program
    Sub Main(ByVal args As String())
        ' The first argument, when given, is the output path; otherwise the file goes to the temp
        ' folder as flexgrid_example.xlsx.
        Dim outFile As String = If(args.Length > 0, args(0), IO.Path.Combine(IO.Path.GetTempPath(), "flexgrid_example.xlsx"))
        Dim grid As New UC_DataGridView With {.Dock = DockStyle.Fill}
        Dim frm As New Form With {.Text = "FlexGrid example", .Width = 420, .Height = 220}
        frm.Controls.Add(grid)
        AddHandler frm.Shown,
            Sub()
                grid.Cols = 3
                grid.FixedRows = 1
                grid.HeaderTextValue(0, "Item")
                grid.HeaderTextValue(1, "Qty")
                grid.HeaderTextValue(2, "Price")
                grid.set_ColDataType(1, GetType(Integer))
                grid.set_ColDataType(2, GetType(Decimal))
                grid.ColNumFormat(2) = "0.00"
                grid.RowCount = 4
                Dim data = {"pens|10|2.5", "paper|2|11.9", "ink|1|24", "total|13|38.4"}
                For r = 0 To 3
                    Dim f = data(r).Split("|"c)
                    For c = 0 To 2
                        grid.TextMatrix(r, c) = f(c)
                    Next
                Next
                ' GridTests runs Sort_Manuale with a final 1 and the last row stays last. Here
                ' that keeps the total row last and sorts the others by Qty, giving ink, paper,
                ' pens, total.
                grid.Sort_Manuale(New Integer() {1}, ComponentModel.ListSortDirection.Ascending, 1)
                ' Merges row 3 from column 0 to column 1, so "total" covers the Qty cell as well.
                grid.SetMergeCells(3, 0, 1)
                ' The range runs from row 3 to row 3 and from column 0 to column 2, so it colours
                ' the whole total row.
                grid.CellBack(3, 0, 3, 2) = Drawing.Color.LightGray
                ' The ".xlsx" extension selects the XSSF workbook. The call returns False instead
                ' of throwing on any error.
                Dim ok = grid.SalvaUC_DataGridView_ToExcel(outFile)
                Console.WriteLine("saved=" & ok & " file=" & outFile)
                For r = 0 To grid.RowCount - 1
                    Console.WriteLine(grid.TextMatrix(r, 0) & " | " & grid.TextMatrix(r, 1) & " | " & grid.TextMatrix(r, 2))
                Next
                frm.Close()
            End Sub
        Application.Run(frm)
    End Sub
End Module
