Imports System.IO
Imports System.Windows.Forms
Imports Apollo.ApolloAPI

' Load handlers joined to their forms.
<Collection("AppState")>
Public Class EsterometroAndSchedulesLoadTests
    Implements IDisposable

    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "h004s3od3" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
    Private ReadOnly menu As QuickMastro.frm__MainMenu = SessionState.AppState.MainMenuForm

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        Directory.CreateDirectory(dir)
        SessionState.AppState.ClientCode = dir : SessionState.AppState.ClientRegion = "" : SessionState.AppState.SpacerTwenty = "AZ1"
        SessionState.AppState.CurrencyCode = "01/01/2024" : SessionState.AppState.CurrencySymbol = "31/12/2024"
        SessionState.AppState.MainMenuForm = New QuickMastro.frm__MainMenu() With {.pubMainScreen = Screen.PrimaryScreen}
        FileServices.FileSetup.rll_setfile()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        SessionState.AppState.MainMenuForm.Dispose()
        SessionState.AppState.MainMenuForm = menu
        SessionState.AppState.Tipo_Aggr = ""
        sx_CloseAll()
        Directory.Delete(dir, True)
    End Sub

    ' VAT page, Esterometro button (frm_MenuIVA.OpenSettingsForm): the contributor form it shows.
    Private Shared Function OpenEsterometro(page As QuickMastro.frm_MenuIVA) As App.Forms.FiscalRepresentative.ContributorForm
        page.Show()
        page.btnEsterometro.PerformClick()
        Return Linq.Enumerable.OfType(Of App.Forms.FiscalRepresentative.ContributorForm)(Application.OpenForms).Single()
    End Function

    ' Esterometro: for a monthly company the form opens on the working date's month,
    ' with the period running from its first to its last day.
    <Fact>
    Public Sub EsterometroOfAMonthlyCompanyOpensOnTheWorkingMonth()
        SessionState.AppState.Tipo_Aggr = "C" : SessionState.AppState.CurrentDateTimeText = "15/03/2024"
        Dim page As New QuickMastro.frm_MenuIVA()
        Dim f = OpenEsterometro(page)
        Assert.Equal(12, f.cmbMese.Items.Count)
        Assert.Equal("Marzo", f.cmbMese.Text)
        Assert.Equal({"01/03/2024", "31/03/2024"}, {f.mskData1.Text, f.mskData2.Text})
        Assert.False(f.cmdPrimoSem.Visible)
        f.Dispose() : page.Dispose()
    End Sub

    ' The same for a quarterly company: no month list, the period is the accounting year's.
    <Fact>
    Public Sub EsterometroOfAQuarterlyCompanyKeepsTheYearPeriod()
        SessionState.AppState.Tipo_Aggr = "T" : SessionState.AppState.CurrentDateTimeText = "15/03/2024"
        Dim page As New QuickMastro.frm_MenuIVA()
        Dim f = OpenEsterometro(page)
        Assert.False(f.cmbMese.Visible)
        Assert.Equal({"01/01/2024", "31/12/2024"}, {f.mskData1.Text, f.mskData2.Text})
        f.Dispose() : page.Dispose()
    End Sub

    ' Customer schedules (Accounting2.MainForm's cmdScadClienti steps): with no month left to
    ' resume, the form opens with its resume-sending button hidden.
    <Fact>
    Public Sub CustomerSchedulesHideTheResumeButtonWithoutAMonthToResume()
        Dim frm As New Accounting3.AccountingForm
        frm.OperationMode = Resources2.StringTable.GetString2(58)
        frm.LoadPeriods()
        Dim shown As String = ""
        CoreTests.RunEntry(Sub() frm.ShowDialog(),
            Function(f)
                shown = frm.btnRipresaScad.Visible & "|" & frm.btnRipresaScad.Text
                Return CoreTests.CloseForm(f)
            End Function)
        Assert.Equal("False|Ripresa invio email da mese di ", shown)
    End Sub
End Class
