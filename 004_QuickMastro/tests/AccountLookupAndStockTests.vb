Imports System.IO
Imports Apollo.ApolloAPI
Imports SessionState

' Accounts: jobs of the account folders that are in the build.
Public Class AccountLookupAndStockTests
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "b1_" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Directory.CreateDirectory(_dir)
        AppState.ReportTertiaryTable = Path.Combine(_dir, "tert.dbf")
        AppState.ReportOutputText = Path.Combine(_dir, "sec.dbf")
        AppState.ReportDestinationText = Path.Combine(_dir, "page.dbf")
    End Sub

    ' Appends records (field, value pairs) to a table and gives it the tag the program's openers select.
    Friend Shared Sub Fill(table As String, tag As String, keyField As String, ParamArray records()() As String)
        sx_Use(table, "T", 0, 3)
        For Each rec In records
            sx_AppendBlank()
            For i = 0 To rec.Length - 1 Step 2
                sx_Replace(rec(i), 1024, rec(i + 1))
            Next
        Next
        sx_Commit()
        If tag <> "" Then sx_IndexTag(0, tag, keyField)
        sx_CloseAll()
    End Sub

    Private Function AccountLookupAfterTyping(code As String, description As String) As String
        Fill(AppState.ReportTertiaryTable, "#30350", "#127532",
             {"#127532", "4010001", "#44606", description, "#127542", " "})
        Using f As New AccountLookup.AccountLookupForm()
            AppState.CurrentCode = code
            f.LookupItemCode(Resources2.StringTable.GetString2(1580))
            Return AppState.CurrentDescription
        End Using
    End Function

    ' The invoice, mail and export screens put the typed code in CurrentCode and call LookupItemCode
    ' before showing the lookup: a code on file comes back with its name, so no list is shown.
    <Fact>
    Public Sub AccountLookupTakesAnAccountTypedByCode()
        Assert.Equal("Rossi Srl", AccountLookupAfterTyping("4010001", "Rossi Srl").Trim)
        Assert.Equal("4010001", AppState.CurrentCode.Trim)
    End Sub

    ' A free record (the reserved description) is not taken by code: the name stays the
    ' "not found" marker and the caller opens the list.
    <Fact>
    Public Sub AccountLookupLeavesAFreeRecordToTheList()
        Dim free As String = Resources2.StringTable.GetString2(127722)
        Assert.Equal(Resources2.StringTable.GetString2(30560), AccountLookupAfterTyping("4010001", free))
    End Sub

    ' Stock rebalancing (closing movements, archive maintenance): issued/unassigned totals of each
    ' warehouse are rebuilt from zero out of every article's ten stock slots and main reference;
    ' blank and STOCK slots add nothing.
    <Fact>
    Public Sub StockRebalanceRebuildsWarehouseTotalsFromTheArticles()
        Fill(AppState.ReportTertiaryTable, "#30350", "WCODE",
             {"WCODE", "MAG0001", "ordini_qtanonass", "99", "ordini_qtaissued", "5"},
             {"WCODE", "MAG0002"})
        Fill(AppState.ReportOutputText, "", "",
             {"magstock0", "MAG0001        8", "magstock1", "MAG0001        2", "magstock2", "STOCK          7",
              "ordini_ultimonum", "MAG0002        4"})
        AccountBalancing.BalanceProcessor.RebalanceAccounts()
        sx_Use(AppState.ReportTertiaryTable, "W", 0, 3)
        Assert.Equal(10.0, sx_GetDouble("ordini_qtanonass"))
        Assert.Equal(0.0, sx_GetDouble("ordini_qtaissued"))
        sx_Skip(1)
        Assert.Equal(4.0, sx_GetDouble("ordini_qtanonass"))
        sx_CloseAll()
    End Sub

    ' Rebalancing rebuilds only the issued and unassigned totals: a warehouse record's minimum
    ' stock and client order count are kept as stored.
    <Fact>
    Public Sub StockRebalanceKeepsMinimumStockAndClientOrders()
        Fill(AppState.ReportTertiaryTable, "#30350", "WCODE",
             {"WCODE", "MAG0001", "getScortaMinima", "12", "getNumOrdinatoClienti", "3"})
        Fill(AppState.ReportOutputText, "", "", {"magstock0", "MAG0001        8"})
        AccountBalancing.BalanceProcessor.RebalanceAccounts()
        sx_Use(AppState.ReportTertiaryTable, "W", 0, 3)
        Assert.Equal({12.0, 3.0}, {sx_GetDouble("getScortaMinima"), sx_GetDouble("getNumOrdinatoClienti")})
        sx_CloseAll()
    End Sub
End Class
