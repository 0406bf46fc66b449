Imports System.IO
Imports System.Linq

' The cash report, run through the program's own code.
<Collection("AppState")>
Public Class CashReportTests

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
    End Sub

    ' Cash report (CashReports.ReportGridBuilder.BuildReport, as the VAT register screen runs it)
    ' with 31 type-C codes in the code table: the report is built instead of failing on the 31st.
    <Fact>
    Public Sub CashReportTakesMoreThanThirtyCodes()
        Dim dir = Path.Combine(Path.GetTempPath(), "h004i39f" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        Dim saved = GetType(SessionState.AppState).GetFields().Where(Function(p) Not p.IsLiteral AndAlso Not p.IsInitOnly AndAlso p.FieldType Is GetType(String)).Select(Function(p) (p, p.GetValue(Nothing))).ToList()
        Directory.CreateDirectory(dir & "AZ1")
        SessionState.AppState.ClientCode = dir : SessionState.AppState.ClientRegion = "" : SessionState.AppState.SpacerTwenty = "AZ1"
        FileServices.FileSetup.rll_setfile()
        Dim grid As New UC_FLEXGRID.UC_DataGridView With {.Cols = 19}
        Try
            AccountLookupAndStockTests.Fill(SessionState.AppState.ReportOutputText, "", "", Enumerable.Range(1, 31).Select(Function(i) {"#256366", "C" & i.ToString("00"), "#586474", "C"}).ToArray())
            Dim n As Integer, tipo As Integer = 1, pag As Integer = 1, d1 = "01/01/2024", d2 = "31/12/2024", e = ""
            CoreTests.RunEntry(Sub() CashReports.ReportGridBuilder.BuildReport(grid, n, d1, d2, tipo, e, e, e, e, e, e, e, pag, e, "", False, ""), AddressOf CoreTests.CloseForm)
            Assert.True(grid.RowCount > 0)
        Finally
            grid.Dispose()
            For Each v In saved : v.Item1.SetValue(Nothing, v.Item2) : Next
            Apollo.ApolloAPI.sx_CloseAll()
            Directory.Delete(dir, True)
        End Try
    End Sub
End Class
