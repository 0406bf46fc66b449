' These tests drive the accounting export screen's date check and its export routine against a
' throwaway company folder. Each test snapshots every writable String field of AppState, points
' ClientCode, ClientRegion and SpacerTwenty at a temp folder with company AZ1, then calls
' rll_setfile so the table paths are built from those values. The Finally block restores the
' snapshot, closes all tables and deletes the folder. The snapshot has to come before any path is
' changed, and rll_setfile has to come after the three fields are set.
Imports System.IO
Imports System.Linq

' The accounting export screen's date check, run through the program's own code.
<Collection("AppState")>
Public Class AccountingExportDateCheckTests

    ''' <summary>
    ''' Day-first culture, so strings such as "15/01/2024" are read as 15 January; under a
    ''' month-first culture the 15 would be an invalid month.
    ''' </summary>
    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
    End Sub

    ' Export screen (App.AccountingLedger.AccountingImportForm.ValidateInput), year starting 01/01/2024,
    ' the movements ticked and one register picked: the dates are compared as dates, so 15/01/2024 to
    ' 02/02/2024 passes and a start of 15/03/2023, before the year, is refused.
    <Fact>
    Public Sub ExportDateRangeIsCheckedAsDates()
        Dim dir = Path.Combine(Path.GetTempPath(), "h004i37a" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        ' Reflection picks static String fields that are neither constants nor read-only, storing
        ' each with its current value; Decimal fields are not captured here.
        Dim saved = GetType(SessionState.AppState).GetFields().Where(Function(p) Not p.IsLiteral AndAlso Not p.IsInitOnly AndAlso p.FieldType Is GetType(String)).Select(Function(p) (p, p.GetValue(Nothing))).ToList()
        Directory.CreateDirectory(dir & "AZ1")
        SessionState.AppState.ClientCode = dir : SessionState.AppState.ClientRegion = "" : SessionState.AppState.SpacerTwenty = "AZ1"
        ' These two fields carry the year's bounds, 01/01/2024 and 31/12/2024, which the start
        ' date of each checked range is held against.
        SessionState.AppState.CurrencyCode = "01/01/2024" : SessionState.AppState.CurrencySymbol = "31/12/2024"
        FileServices.FileSetup.rll_setfile()
        Dim f As App.AccountingLedger.AccountingImportForm = Nothing
        Try
            CoreTests.RunEntry(Sub() f = New App.AccountingLedger.AccountingImportForm(), Function(x) False)
            Using f
                f.chkMovimenti.Checked = True
                ' One register row "AZ1.24" is picked, so the check does not stop on an empty
                ' selection.
                f.flexSelezioni.RowCount = 1 : f.flexSelezioni.TextMatrix(0, 0) = "AZ1.24"
                ' Fills both date boxes, then calls the private ValidateInput through reflection.
                ' ok stays False unless the call completes and assigns it.
                Dim check = Function(ini As String, fine As String) As Boolean
                                Dim ok As Boolean
                                f.txtDataIni.Text = ini : f.txtDataEnd.Text = fine
                                CoreTests.RunEntry(Sub() ok = CBool(GetType(App.AccountingLedger.AccountingImportForm).GetMethod("ValidateInput", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, Nothing)), Function(x) False)
                                Return ok
                            End Function
                ' 15/01/2024 lies inside the year and before 02/02/2024, so the range is accepted.
                Assert.True(check("15/01/2024", "02/02/2024"))
                ' The end follows the start, but 15/03/2023 is before 01/01/2024, so the range is
                ' refused.
                Assert.False(check("15/03/2023", "31/03/2023"))
            End Using
        Finally
            For Each v In saved : v.Item1.SetValue(Nothing, v.Item2) : Next
            Apollo.ApolloAPI.sx_CloseAll()
            Directory.Delete(dir, True)
        End Try
    End Sub

    ' Export run (GridExportUtilities.ProcessGridRecords) with two archives selected, movements only,
    ' one ordinary document dated 05/03/2024 in each: the number mapping keeps the old-to-new pair of
    ' both archives, the second one's too.
    <Fact>
    Public Sub ExportKeepsTheNumberPairsOfEveryArchive()
        Dim dir = Path.Combine(Path.GetTempPath(), "h004i53b" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        Dim saved = GetType(SessionState.AppState).GetFields().Where(Function(p) Not p.IsLiteral AndAlso Not p.IsInitOnly AndAlso p.FieldType Is GetType(String)).Select(Function(p) (p, p.GetValue(Nothing))).ToList()
        Directory.CreateDirectory(dir & "AZ1")
        SessionState.AppState.ClientCode = dir : SessionState.AppState.ClientRegion = "" : SessionState.AppState.SpacerTwenty = "AZ1"
        FileServices.FileSetup.rll_setfile()
        Dim G = Function(n As Integer) Resources2.StringTable.GetString2(n)
        Dim grid As New UC_FLEXGRID.UC_DataGridView
        Try
            grid.Cols = 1 : grid.RowCount = 8
            ' Builds one table per archive, A1 and A2. Each holds a single record dated "05032024"
            ' with old number 7 or 9, and its path joins the folder, archive name, ReportNotesText
            ' and year "24".
            For Each a In {("A1", "7"), ("A2", "9")}
                AccountLookupAndStockTests.Fill(dir & a.Item1 & G(313882) & SessionState.AppState.ReportNotesText & "24" & G(90252), "", "",
                                                {G(134882), "05032024", G(134854), a.Item2})
            Next
            ' Only the first two of the eight rows name archives; the other six stay blank.
            grid.TextMatrix(0, 0) = "A1..24" : grid.TextMatrix(1, 0) = "A2..24"
            Dim copied As Integer
            ' The run covers 01/01/2024 to 31/12/2024, which includes the records' 05/03/2024.
            ' copied receives the routine's count by reference.
            CoreTests.RunEntry(Sub() GridExport2.GridExportUtilities.ProcessGridRecords(grid, False, True, True, False, False, False, False, False, False, False, False, False,
                                                                                         "", "01/01/2024", "31/12/2024", False, False, False, False, False, copied), Function(x) False)
            ' Walks the mapping table in record order and collects each record's old number.
            ' Expecting 7 then 9 shows the second archive's pair was not lost.
            Apollo.ApolloAPI.sx_Use(SessionState.AppState.ReportExtraColumnD, "M", 0, 3)
            Dim olds As New Collections.Generic.List(Of String)
            Do While Not Apollo.ApolloAPI.sx_Eof()
                olds.Add(Apollo.ApolloAPI.sx_GetString(G(599924)))
                Apollo.ApolloAPI.sx_Skip(1)
            Loop
            Assert.Equal({"7", "9"}, olds)
        Finally
            grid.Dispose()
            For Each v In saved : v.Item1.SetValue(Nothing, v.Item2) : Next
            Apollo.ApolloAPI.sx_CloseAll()
            Directory.Delete(dir, True)
        End Try
    End Sub

    ' Export run (GridExportUtilities.ProcessGridRecords) with the tables ticked and neither documents
    ' nor registers, the code mapping closed as the rebuild leaves it: the tertiary table's code "OLD"
    ' is rewritten to the mapping's new code "NEW".
    <Fact>
    Public Sub ExportOfTablesAloneTranslatesTheCodes()
        Dim dir = Path.Combine(Path.GetTempPath(), "h004i57d" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        Dim saved = GetType(SessionState.AppState).GetFields().Where(Function(p) Not p.IsLiteral AndAlso Not p.IsInitOnly AndAlso p.FieldType Is GetType(String)).Select(Function(p) (p, p.GetValue(Nothing))).ToList()
        Directory.CreateDirectory(dir & "AZ1")
        SessionState.AppState.ClientCode = dir : SessionState.AppState.ClientRegion = "" : SessionState.AppState.SpacerTwenty = "AZ1"
        FileServices.FileSetup.rll_setfile()
        Dim G = Function(n As Integer) Resources2.StringTable.GetString2(n)
        Dim grid As New UC_FLEXGRID.UC_DataGridView
        Try
            ' All tables are closed and the mapping's work area is reset to 0, matching the state
            ' the rebuild leaves behind.
            Apollo.ApolloAPI.sx_CloseAll()
            Data.BatchRunner.ReportExtraColumnCArea = 0
            ' A single mapping record pairs old code OLD with new code NEW, and the tertiary table
            ' holds one record with OLD.
            AccountLookupAndStockTests.Fill(SessionState.AppState.ReportExtraColumnC, "", "", {G(1222572), "OLD", G(1222582), "NEW"})
            AccountLookupAndStockTests.Fill(SessionState.AppState.ReportTertiaryTable, "", "", {G(1222706), "OLD"})
            grid.Cols = 1 : grid.RowCount = 8
            grid.TextMatrix(0, 0) = "A1..24"
            Dim copied As Integer
            ' Only the first flag is True here, unlike the previous test's movements run.
            CoreTests.RunEntry(Sub() GridExport2.GridExportUtilities.ProcessGridRecords(grid, True, False, False, False, False, False, False, False, False, False, False, False,
                                                                                         "", "01/01/2024", "31/12/2024", False, False, False, False, False, copied), Function(x) False)
            ' The tertiary table is reopened after the run, so the value read is what the export
            ' wrote.
            Apollo.ApolloAPI.sx_Use(SessionState.AppState.ReportTertiaryTable, "T", 0, 3)
            Assert.Equal("NEW", Apollo.ApolloAPI.sx_GetString(G(1222706)).Trim())
        Finally
            grid.Dispose()
            For Each v In saved : v.Item1.SetValue(Nothing, v.Item2) : Next
            ' Tables are closed before the folder is deleted, so none of its files is still open.
            Apollo.ApolloAPI.sx_CloseAll()
            Directory.Delete(dir, True)
        End Try
    End Sub
End Class
