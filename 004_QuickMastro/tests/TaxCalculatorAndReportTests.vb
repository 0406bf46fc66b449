Imports System.IO
Imports System.Windows.Forms
Imports Apollo.ApolloAPI

' Screens of the first commit that nothing opens, brought into the build with small
' mends. Each is created the way a caller would, behind the main menu (its size follows the main
' screen), for a company of year 24.
<Collection("AppState")>
Public Class TaxCalculatorAndReportTests
    Private ReadOnly _dir As String

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        _dir = Path.Combine(Path.GetTempPath(), "h004i27" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
        Directory.CreateDirectory(_dir)
        SessionState.AppState.ClientCode = _dir : SessionState.AppState.ClientRegion = "" : SessionState.AppState.SpacerTwenty = "AZ1"
        SessionState.AppState.ClientNote = "24" : SessionState.AppState.CurrentDateTimeText = "31/12/2024"
        FileServices.FileSetup.rll_setfile()
        SessionState.AppState.MainMenuForm = New QuickMastro.frm__MainMenu() With {.pubMainScreen = Screen.PrimaryScreen}
    End Sub

    ' The date prompt of the report builders is given the year's last day; other screens close.
    Private Shared Function AnswerDate(x As Form) As Boolean
        Dim d = TryCast(x, DateEntry2.DateInputForm)
        If d Is Nothing Then Return CoreTests.CloseForm(x)
        d.mskData.Text = "31/12/2024" : d.cmdOK.PerformClick()
        Return True
    End Function

    ' Tax calculator, OK on the fiscal tab: the variation row, its amount and the IRES rate are
    ' stored in record 1 of the calculator's table, then the balance is rebuilt.
    <Fact>
    Public Sub TaxCalculatorOkStoresTheVariationsAndRateInItsTable()
        sx_Use(SessionState.AppState.ReportExtraColumnY, "T", 2, 3)
        For i = 1 To 3 : sx_AppendBlank() : Next
        sx_CloseAll()
        Dim f As New TaxCalculator.TaxCalculatorForm()
        Try
            f.Show()
            f.SSTab.SelectedIndex = 2
            f.flexVarIres.TextMatrix(0, 0) = "Spese auto"
            f.flexVarIres.TextMatrix(0, 1) = "1234.56"
            f.txtAliqIRES.Text = "24.00"
            Assert.Contains("DateEntry2.DateInputForm", CoreTests.RunEntry(AddressOf f.cmdOK.PerformClick, AddressOf AnswerDate))
            sx_Use(SessionState.AppState.ReportExtraColumnY, "T", 1, 3)
            sx_Go(1)
            Assert.Equal("Spese auto", sx_GetString("VARIRES1").Trim)
            Assert.Equal(1234.56, sx_GetDouble("IMPORTOIRE1"), 2)
            Assert.Equal(24.0, sx_GetDouble("ALIQUOTA_IRES"), 2)
        Finally
            sx_CloseAll()
            f.Dispose()
            Directory.Delete(_dir, True)
        End Try
    End Sub

    ' The date prompt a report opens from no menu (DialogPrompts.PromptForText with the flag off, as
    ' the report builder asks it) keeps its own colour, not the menu header's.
    <Fact>
    Public Sub DatePromptNotFromTheMenuKeepsItsOwnColour()
        Dim header = SessionState.AppState.HeaderColor, seen As Drawing.Color, v As String = "", r As Integer
        SessionState.AppState.HeaderColor = Drawing.Color.DarkRed
        Try
            CoreTests.RunEntry(Sub() PromptDialogs.DialogPrompts.PromptForText(v, r, False, False), Function(x)
                                                                                                      seen = x.BackColor
                                                                                                      Return CoreTests.CloseForm(x)
                                                                                                  End Function)
            Assert.NotEqual(Drawing.Color.DarkRed, seen)
        Finally
            SessionState.AppState.HeaderColor = header
            Directory.Delete(_dir, True)
        End Try
    End Sub

    ' Tax report: after an edit in the IRES adjustments grid every amount of the grid is shown
    ' rounded to two decimals.
    <Fact>
    Public Sub TaxReportEditRoundsTheAdjustmentAmountsToTwoDecimals()
        Dim f As New TaxReports.TaxReportForm()
        Try
            Assert.Contains("DateEntry2.DateInputForm", CoreTests.RunEntry(AddressOf f.Show, AddressOf AnswerDate))
            f.SSTabCEE.SelectedIndex = 2
            Dim g = f.flexRettificheIRES
            g.TextMatrix(1, 1) = "7.456"
            g.CurrentCell = g.Rows(0).Cells(1)
            g.BeginEdit(True)
            g.EditingControl.Text = "1234.5"
            g.EndEdit()
            Assert.Equal("1234.50", g.TextMatrix(0, 1))
            Assert.Equal("7.46", g.TextMatrix(1, 1))
        Finally
            sx_CloseAll()
            f.Dispose()
            Directory.Delete(_dir, True)
        End Try
    End Sub
End Class
