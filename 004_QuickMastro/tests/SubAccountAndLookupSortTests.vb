Imports System.IO
Imports System.Windows.Forms
Imports Apollo.ApolloAPI
Imports SessionState

' Adding sub-accounts to a master and the account list's sort keys,
' run through the program's own code.
<Collection("AppState")>
Public Class SubAccountAndLookupSortTests
    Implements IDisposable
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "i35l_" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        Directory.CreateDirectory(_dir)
        AppState.ReportTertiaryTable = Path.Combine(_dir, "tert.dbf")
        AppState.ReportOutputText = Path.Combine(_dir, "sec.dbf")
        AppState.ReportDestinationText = Path.Combine(_dir, "page.dbf")
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        sx_CloseAll()
        Try : Directory.Delete(_dir, True) : Catch : End Try
    End Sub

    ' Account maintenance, "add accounts" (cmdAggiungeConti): two new sub-accounts asked for master
    ' 401 give two new accounts in the chart, not three.
    <Fact>
    Public Sub AddingSubAccountsCreatesAsManyAsAsked()
        AccountLookupAndStockTests.Fill(AppState.ReportOutputText, "#30350", "#79034", {"#79034", "401", "#79050", "X"})
        AccountLookupAndStockTests.Fill(AppState.ReportTertiaryTable, "#30350", "#127532", {"#127532", "5010001", "#44606", "Cassa"})
        Using f As New AccountMaintenance.AccountCopyForm()
            CoreTests.RunEntry(Sub() f.ShowDialog(),
                Function(x)
                    f.TabControl1.SelectedTab = f.TabPagAggiunge
                    f.txtMastroAdd.Text = "401"
                    f.txtNumConti.Text = "2"
                    f.cmdAggiungeConti.PerformClick()
                    Return CoreTests.CloseForm(x)
                End Function)
        End Using
        sx_Use(AppState.ReportTertiaryTable, "T", 0, 3)
        Dim accounts As Integer = sx_RecCount()
        sx_CloseAll()
        Assert.Equal(3, accounts)
    End Sub

    ' Account lookup: F2 (sort by code) on a list with no current row reloads the list and shows it
    ' again instead of failing with the grid hidden.
    <Fact>
    Public Sub AccountLookupSortKeyOnAnEmptyListShowsTheListAgain()
        AccountLookupAndStockTests.Fill(AppState.ReportTertiaryTable, "#30350", "#127532", {"#127532", "4010001", "#44606", "Rossi Srl", "#127542", " "})
        Using f As New AccountLookup.AccountLookupForm()
            AppState.CurrentCode = ""
            GetType(Form).GetMethod("OnKeyDown", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {New KeyEventArgs(Keys.F2)})
            Assert.StartsWith("4010001", f.flexConti.TextMatrix(0, 0))
        End Using
    End Sub
End Class
