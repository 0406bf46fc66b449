Imports System.IO
Imports System.Linq

' The accounting export screen's date check, run through the program's own code.
<Collection("AppState")>
Public Class AccountingExportDateCheckTests

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
    End Sub

    ' Export screen (App.AccountingLedger.AccountingImportForm.ValidateInput), year starting 01/01/2024,
    ' the movements ticked and one register picked: the dates are compared as dates, so 15/01/2024 to
    ' 02/02/2024 passes and a start of 15/03/2023, before the year, is refused.
    <Fact>
    Public Sub ExportDateRangeIsCheckedAsDates()
        Dim dir = Path.Combine(Path.GetTempPath(), "h004i37a" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        Dim saved = GetType(SessionState.AppState).GetFields().Where(Function(p) Not p.IsLiteral AndAlso Not p.IsInitOnly AndAlso p.FieldType Is GetType(String)).Select(Function(p) (p, p.GetValue(Nothing))).ToList()
        Directory.CreateDirectory(dir & "AZ1")
        SessionState.AppState.ClientCode = dir : SessionState.AppState.ClientRegion = "" : SessionState.AppState.SpacerTwenty = "AZ1"
        SessionState.AppState.CurrencyCode = "01/01/2024" : SessionState.AppState.CurrencySymbol = "31/12/2024"
        FileServices.FileSetup.rll_setfile()
        Dim f As App.AccountingLedger.AccountingImportForm = Nothing
        Try
            CoreTests.RunEntry(Sub() f = New App.AccountingLedger.AccountingImportForm(), Function(x) False)
            Using f
                f.chkMovimenti.Checked = True
                f.flexSelezioni.RowCount = 1 : f.flexSelezioni.TextMatrix(0, 0) = "AZ1.24"
                Dim check = Function(ini As String, fine As String) As Boolean
                                Dim ok As Boolean
                                f.txtDataIni.Text = ini : f.txtDataEnd.Text = fine
                                CoreTests.RunEntry(Sub() ok = CBool(GetType(App.AccountingLedger.AccountingImportForm).GetMethod("ValidateInput", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, Nothing)), Function(x) False)
                                Return ok
                            End Function
                Assert.True(check("15/01/2024", "02/02/2024"))
                Assert.False(check("15/03/2023", "31/03/2023"))
            End Using
        Finally
            For Each v In saved : v.Item1.SetValue(Nothing, v.Item2) : Next
            Apollo.ApolloAPI.sx_CloseAll()
            Directory.Delete(dir, True)
        End Try
    End Sub
End Class
