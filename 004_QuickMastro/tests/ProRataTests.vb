Imports System.IO
Imports Apollo.ApolloAPI
Imports SessionState

' VAT jobs as the program opens them (behind the licence check).
<Collection("AppState")>
Public Class ProRataTests
    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
    End Sub

    ' Pro-rata (periodic VAT window, cmdProrata): the screen offers the rate kept in the company
    ' record (AppIvaPP until a rate was saved) for the year-end entry it numbers after the last one.
    <Fact>
    Public Sub ProRataOffersTheCompanyRate()
        Dim d As String = Path.Combine(Path.GetTempPath(), "h004e2" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(d)
        AppState.ClientCode = d : AppState.ClientRegion = "" : AppState.SpacerTwenty = "AZ1"
        FileServices.FileSetup.rll_setfile()
        AppState.CurrencyCode = "01/01/2024"
        Data.BatchRunner.RunUnorderedBatch(Resources2.StringTable.GetString2(70), True)
        sx_AppendBlank() : sx_Replace("AppIvaPP", 1024, "40") : sx_Commit() : sx_CloseAll()
        Try
            Using f As New ProRataDialogs.ProRataForm
                f.Show()
                Assert.Equal("40", f.txtaliqProrata.Text)
                Assert.Equal("1A", f.txtTypeDoc.Text)
            End Using
        Finally
            sx_CloseAll() ' the folder stays: the next test may still hold its table paths
        End Try
    End Sub
End Class
