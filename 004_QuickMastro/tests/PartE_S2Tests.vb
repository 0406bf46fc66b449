Imports System.IO
Imports Apollo.ApolloAPI
Imports SessionState

' Part E, session 2: VAT jobs as the program opens them (behind the licence check).
<Collection("AppState")>
Public Class PartE_S2Tests
    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
    End Sub

    ' Pro-rata (periodic VAT window, cmdProrata): the screen offers the rate kept in the company
    ' record (AppIvaPP until a rate was saved) and dates the entry at the year end; a rate above
    ' 100 is refused and nothing is saved.
    <Fact>
    Public Sub ProRataOffersTheCompanyRateAndRefusesOneAbove100()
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
                f.txtaliqProrata.Text = "150"
                CoreTests.RunEntry(AddressOf f.cmdOK.PerformClick, Function(x) True)
                Assert.True(f.Visible)
            End Using
            Data.BatchRunner.RunUnorderedBatch(Resources2.StringTable.GetString2(70), True)
            sx_Go(1)
            Assert.Equal("", sx_GetString("PercProrata").Trim)
        Finally
            sx_CloseAll()
            Directory.Delete(d, True)
        End Try
    End Sub
End Class
