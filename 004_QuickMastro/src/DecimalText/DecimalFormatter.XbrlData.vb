Namespace DecimalText
Partial Module DecimalFormatter
    ''' <summary>
    ''' Fills data (rows from 1, columns 1 and 2) from the statement grid for the XBRL export. Each
    ''' grid line whose code (column 5, sheet in characters 1-5, cell in 7-10) has at least 10
    ''' characters gives two rows: its code with the current amount (column 1), and the code of the
    ''' next cell (first cell character moved up by one, as the export's code rewrites do) with the
    ''' previous amount (column 2). The rows after the last one filled are blanked, so readers stop
    ''' there.
    ''' </summary>
    Public Sub LoadGridData(ByVal grid As UC_FLEXGRID.UC_DataGridView, ByRef data(,) As String, ByVal mode As String)
        Dim n As Integer = 0
        For r As Integer = 0 To grid.RowCount - 1
            Dim code As String = If(grid.ColumnCount > 5, Trim(grid.TextMatrix(r, 5)), "")
            If Len(code) > 9 AndAlso n + 1 < UBound(data, 1) Then
                data(n + 1, 1) = code
                data(n + 1, 2) = Trim(grid.TextMatrix(r, 1))
                data(n + 2, 1) = Mid(code, 1, 6) & Chr(Asc(Mid(code, 7, 1)) + 1) & Mid(code, 8)
                data(n + 2, 2) = Trim(grid.TextMatrix(r, 2))
                n += 2
            End If
        Next
        For r As Integer = n + 1 To UBound(data, 1)
            data(r, 1) = "" : data(r, 2) = ""
        Next
    End Sub

    ''' <summary>The tables (5-character sheet codes) the balance sheet fills, one a line, each with the description of its first line.</summary>
    Public Function BuildBalanceTableList(ByRef data(,) As String, ByVal grid As UC_FLEXGRID.UC_DataGridView) As String
        Return BuildTableList(data, grid)
    End Function

    ''' <summary>The tables the notes fill, listed as BuildBalanceTableList does from the notes grid.</summary>
    Public Function BuildNotesTableList(ByRef data(,) As String, ByVal grid As UC_FLEXGRID.UC_DataGridView) As String
        Return BuildTableList(data, grid)
    End Function

    ''' <summary>
    ''' Distinct sheet codes (characters 1-5 of data column 1) of the rows that carry a non-zero
    ''' amount, in order, each followed by the description (column 0) of the first grid line whose
    ''' code starts with it.
    ''' </summary>
    Private Function BuildTableList(ByRef data(,) As String, ByVal grid As UC_FLEXGRID.UC_DataGridView) As String
        Dim seen As New List(Of String), sb As New System.Text.StringBuilder
        For i As Integer = 1 To UBound(data, 1)
            If Trim(data(i, 1)) = "" Then Exit For
            Dim sheet As String = Mid(data(i, 1), 1, 5)
            If Val(Formatting.AmountFormatter.NormalizeDecimalText(CStr(data(i, 2)))) = 0 OrElse seen.Contains(sheet) Then Continue For
            seen.Add(sheet)
            Dim desc As String = ""
            For r As Integer = 0 To grid.RowCount - 1
                If grid.ColumnCount > 5 AndAlso Mid(Trim(grid.TextMatrix(r, 5)), 1, 5) = sheet Then desc = Trim(grid.TextMatrix(r, 0)) : Exit For
            Next
            sb.AppendLine(sheet & " " & desc)
        Next
        Return sb.ToString()
    End Function
End Module
End Namespace
