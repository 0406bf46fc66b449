Imports System.IO

' The balance sheet's comparative grid, run through the program's own code.
<Collection("AppState")>
Public Class BalanceSheetComparativeGridTests
    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
    End Sub

    ' Balance sheet, Statistica: the two year rows and four rows without an account code fill the
    ' comparative grid (its zero-width columns 0 and 4 are set first), left side in columns 0-1,
    ' right side in columns 4-5, each text row after a blank one.
    <Fact>
    Public Sub StatisticaBuildsTheComparativeGrid()
        Dim menu = SessionState.AppState.MainMenuForm
        Dim dir = ReportScreensTests.NewData()
        Dim f As New BalanceReports2.BalanceSheetForm
        Try
            f._FlexBilancio_1.Cols = 4
            For Each r In {"2024|100|2023|90", "||", "Crediti|10|Debiti|20", "Cassa|30|Capitale|40", "Banca|50|Fondi|60", "Utile|70|Perdita|80"}
                f._FlexBilancio_1.AddItem(r.Replace("|", vbTab))
            Next
            MonoHangTests.RunGuarded(Sub() f.BuildBalanceReport(Nothing, Nothing), AddressOf CoreTests.CloseForm)
            Dim g = f._FlexBilancio_4
            Assert.Equal(10, g.RowCount)
            Assert.Equal({"Anno:2024", "100", "Anno:2023", "90"}, {g.get_TextMatrix(0, 0), g.get_TextMatrix(0, 1), g.get_TextMatrix(0, 4), g.get_TextMatrix(0, 5)})
            Assert.Equal({"", "Col-DX", "Anno:Cassa", "30", "Anno:Capitale", "40"}, {g.get_TextMatrix(4, 0), g.get_TextMatrix(4, 4), g.get_TextMatrix(5, 0), g.get_TextMatrix(5, 1), g.get_TextMatrix(5, 4), g.get_TextMatrix(5, 5)})
        Finally
            f.Dispose() : Apollo.ApolloAPI.sx_CloseAll()
            SessionState.AppState.MainMenuForm.Dispose() : SessionState.AppState.MainMenuForm = menu
            Directory.Delete(dir, True)
        End Try
    End Sub
End Class
