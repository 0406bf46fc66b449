Namespace CsvSupport
    Partial Module ExcelExport
        ''' <summary>
        ''' Copies sheet sSheet of workbook sFile into the company's book (AppState.DefaultFile) under
        ''' the same name. Returns "" on success, or the read or write error text.
        ''' </summary>
        Public Function ImportWorksheet(ByVal sFile As String, ByVal sSheet As String) As String
            Dim grid As New UC_FLEXGRID.UC_DataGridView
            Dim esito As String = ReadWorksheetIntoGrid(sFile, sSheet, grid)
            If esito <> "" Then Return esito & " " & sSheet
            Return WriteGridToWorksheet(SessionState.AppState.DefaultFile, sSheet, grid, True, 0, True)
        End Function
    End Module
End Namespace
