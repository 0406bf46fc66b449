Imports System.IO
Imports Apollo.ApolloAPI
Imports Resources2.StringTable
Imports SessionState

' The program keeps its session in shared modules (AppState, open work areas): tests run one at a time.
<Assembly: CollectionBehavior(DisableTestParallelization:=True)>

' VAT, tax and withholding: jobs of their folders that are in the build.
Public Class VatScreensTests
    Implements IDisposable

    ' The VAT-payments tests switch the VAT books' mode; later VAT-page tests expect the plain mode.
    Public Sub Dispose() Implements IDisposable.Dispose
        AppState.UnitOfMeasure = "N"
    End Sub

    ' The receipts import (frm_FTE_Import_FTELE_XML) loads each file through InvoiceLoader; a file
    ' that is not the expected document must fail whole rather than give a half-filled invoice.
    <Fact>
    Public Sub ReceiptLoaderRefusesAFileWithoutTheExpectedRoot()
        Dim f As String = Path.Combine(Path.GetTempPath(), "parte" & Guid.NewGuid().ToString("N") & ".xml")
        File.WriteAllText(f, "<other><x>1</x></other>")
        Try
            Assert.ThrowsAny(Of Exception)(Function() FiscalDocuments.InvoiceLoader.LoadInvoice(f))
        Finally
            File.Delete(f)
        End Try
    End Sub

    ' A company folder: the program composes its table paths as ClientCode & ClientRegion & SpacerTwenty & name & yy.
    Private Shared Function NewCompanyFolder() As String
        Dim d As String = Path.Combine(Path.GetTempPath(), "parte" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(d)
        AppState.ClientCode = d & "/" : AppState.ClientRegion = "" : AppState.SpacerTwenty = ""
        Return d
    End Function

    ' Writes 13 monthly records (record n = period n) into a table of the company folder.
    Private Shared Sub SeedPeriods(d As String, name As String, period As Integer, ParamArray fields() As Object)
        Dim area = sx_Use(Path.Combine(d, name), "", 2, 3)
        For r = 1 To 13
            sx_AppendBlank()
            If r = period Then
                For i = 0 To fields.Length - 1 Step 2
                    If TypeOf fields(i + 1) Is String Then sx_Replace(fields(i), 1024, fields(i + 1)) Else sx_PutDouble(fields(i), CDbl(fields(i + 1)))
                Next
            End If
        Next
        sx_Commit() : sx_Close()
    End Sub

    ' VAT payments (Accounting2 OnPaymentsClick, the IVA menu's btnVersamentiIVA): year and period are
    ' set, LoadFromArchive reads the rate, the period adjustments and the balances, and the screen
    ' shows the period balance and the interest owed on it.
    Private Shared Function OpenVatPayments(period As Integer, credit As Double, advance As Double) As VatAdjustment.VatAdjustmentForm
        Dim d = NewCompanyFolder()
        AppState.UnitOfMeasure = GetString2(360)
        AppState.ButtonStopText = "RS" : AppState.ButtonGoText = "RG" : AppState.FormNoteText = "PL"
        AppState.PageMarginInches = 1000000000.0
        AppState.MotoreAttivo = GetString2(16802)
        SeedPeriods(d, "RS24", 1, GetString2(389292), "1")
        SeedPeriods(d, "RG24", period)
        SeedPeriods(d, "PL24", period, GetString2(787790), 500.0, GetString2(787806), credit, GetString2(753172), advance)
        Dim f As New VatAdjustment.VatAdjustmentForm()
        f.FiscalCode = "2024" : f.PeriodCode = CStr(period) : f.ReferenceCode = "03/2024"
        f.LoadFromArchive()
        Return f
    End Function

    <Fact>
    Public Sub VatPaymentsShowThePeriodCreditAndItsInterest()
        Using f = OpenVatPayments(3, 1500.0, 0)
            Assert.Equal(-1000D, f.CreditBalance)
            Assert.Equal("1000.00", f.txtIVACredDeb.Text)
            Assert.Equal(Drawing.Color.Red, f.txtIVACredDeb.ForeColor)
            Assert.Equal("10.00", f.txtIntTrim.Text)
            Assert.Equal(-1010D, f.MaturedCredit)
            Assert.False(f.txtAccontoIVA.Visible)
        End Using
    End Sub

    ' Period 12: the December advance joins the base the interest is reckoned on.
    <Fact>
    Public Sub VatPaymentsOfDecemberReckonInterestAfterTheAdvance()
        Using f = OpenVatPayments(12, 1500.0, 200.0)
            f.Show()
            Assert.True(f.txtAccontoIVA.Visible)
            Assert.Equal("200.00", f.txtAccontoIVA.Text)
            Assert.Equal("8.00", f.txtIntTrim.Text)
            Assert.Equal(-808D, f.MaturedCredit)
        End Using
    End Sub

    ' The VAT ceiling screen (IVA menu btnPlafondIVA): the previous two years fill 24 month rows, and
    ' only a year whose balance files do not exist yet may be typed in (green), others are locked.
    <Fact>
    Public Sub CeilingScreenLocksTheYearsThatHaveBalanceFiles()
        Dim d = NewCompanyFolder()
        AppState.CurrencyCode = "01/01/2024" : AppState.CurrencySymbol = "01/01/2024" : AppState.CurrentDateTimeText = "15/03/2024"
        AppState.ReportSourceText = "FA" : AppState.WebsiteUrl = "NC" : AppState.FormNoteText = "PL" : AppState.ReportBodyText = "FB"
        AppState.MainMenuForm = New QuickMastro.frm__MainMenu() With {.pubMainScreen = Windows.Forms.Screen.PrimaryScreen}
        File.WriteAllText(Path.Combine(d, "FA22.DBF"), "")
        Using f As New CeilingReports.CeilingForm()
            f.Show()
            f.FillPreviousYearGrid()
            Dim g = f.flexEsercizioPrec
            Assert.Equal(24, g.RowCount)
            Assert.Equal("01/01/2022", g.TextMatrix(0, 0))
            Assert.Equal(Drawing.Color.Maroon, g.Rows(0).Cells(1).Style.ForeColor)
            Assert.Equal("01/12/2023", g.TextMatrix(23, 0))
            Assert.Equal(Drawing.Color.FromArgb(22, 116, 50), g.Rows(23).Cells(1).Style.ForeColor)
        End Using
    End Sub

    ' Cost credit (AccountingUi cmdCreditoIVA): the screen shows the company record's amounts; the
    ' record key chooses record 1, any other key record 3.
    <Fact>
    Public Sub CostCreditShowsTheAmountsOfTheRecordTheKeyChooses()
        Dim d = NewCompanyFolder()
        AppState.ReportCodeColumn = Path.Combine(d, "CR")
        SeedPeriods(d, "CR", 1, "NPO", 12.5, "NPOOK", 7.0)
        SeedPeriods(d, "CR", 3, "NPO", 30.0)
        AppState.RecordKey = GetString2(16796) : AppState.IsConnected = True
        Using f As New CreditoCosto.CreditoCostoForm()
            f.Show()
            Assert.Equal("12.50", f.mskImporto.Text)
            Assert.True(f.FrameMargine.Visible)
            Assert.Equal("7.00", f.txtCreditoDiCosto.Text)
        End Using
        AppState.IsConnected = False
    End Sub

    ' EEC scale settings (AccountListing cmdSetCee): scale rows then notice rows are listed, rows with
    ' a check field set are shaded and locked, and a value typed in column 4 goes back to its record.
    <Fact>
    Public Sub EecSettingsListTheRowsAndStoreAnEditedValue()
        Dim d = NewCompanyFolder()
        AppState.ReportSortText = Path.Combine(d, "SC") : AppState.ReportTextColumn = Path.Combine(d, "AV")
        SeedPeriods(d, "SC", 2, "ScaleScaleZ", "B2", "ScaleCheckS", "X")
        SeedPeriods(d, "AV", 1, "ScaleScaleZ", "N1")
        AppState.MainMenuForm = New QuickMastro.frm__MainMenu() With {.pubMainScreen = Windows.Forms.Screen.PrimaryScreen}
        AppState.ScreenInfo = AppState.MainMenuForm
        Using f As New EecSettingsForms.RecordListForm()
            f.Show()
            Dim g = f.FlexCee
            Assert.Equal(26, g.RowCount)
            Assert.Equal("bilance", g.TextMatrix(1, 1))
            Assert.Equal("B2", g.TextMatrix(1, 4))
            Assert.Equal(Drawing.Color.WhiteSmoke, g.Rows(1).Cells(0).Style.BackColor)
            Assert.Equal("avvisi", g.TextMatrix(13, 1))
            Dim args As New Windows.Forms.DataGridViewCellCancelEventArgs(4, 1)
            GetType(Windows.Forms.DataGridView).GetMethod("OnCellBeginEdit", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(g, {args})
            Assert.True(args.Cancel)
            g.TextMatrix(0, 4) = "Z9"
            GetType(Windows.Forms.DataGridView).GetMethod("OnCellEndEdit", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(g, {New Windows.Forms.DataGridViewCellEventArgs(4, 0)})
        End Using
        sx_Use(Path.Combine(d, "SC"), "", 1, 3)
        sx_Go(1)
        Assert.Equal("Z9", sx_GetString("ScaleScaleZ"))
        sx_Close()
    End Sub

    ' Penalty reduction (F24 archive's RavvedimentoForm): a payment late across the year end counts
    ' the days of each year apart, and 31 days in all fall in the 30-90 day penalty band.
    <Fact>
    Public Sub PenaltyReductionSplitsTheLateDaysAtTheYearEnd()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        Using f As New PenaltyReductionForms.RavvedimentoForm()
            f.Show()
            f.txtDataScadenza.Text = "16/12/2013" : f.txtDataRavv.Text = "15/01/2014" : f.txtImportoDaRavvedere.Text = "1000"
            f.cmdElaboraRavv.PerformClick()
            Assert.Equal("16", f.txtGiorniRavv1.Text)
            Assert.Equal("15", f.txtGiorniRavv2.Text)
            Assert.Equal("1.6700", f.txtAliqSanz.Text.Replace(",", "."))
        End Using
    End Sub

    ' Penalty reduction: after a valid calculation the payment date is moved before the due date and
    ' Aggiungi is pressed; the date check stops it, so nothing is confirmed. (The rate of the earlier
    ' calculation stayed, so the checks passed and a penalty at that rate was returned.)
    <Fact>
    Public Sub PenaltyReductionRefusesAPaymentBeforeTheDueDate()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        Using f As New PenaltyReductionForms.RavvedimentoForm()
            f.Show()
            f.txtDataScadenza.Text = "16/12/2013" : f.txtDataRavv.Text = "15/01/2014" : f.txtImportoDaRavvedere.Text = "1000"
            f.txtAnnoRif.Text = "2013" : f.cmbCodTrib.SelectedIndex = 1
            f.cmdElaboraRavv.PerformClick()
            f.txtDataRavv.Text = "10/12/2013"
            CoreTests.RunEntry(AddressOf f.cmdAggRavv.PerformClick, AddressOf CoreTests.CloseForm)
            Assert.False(f.Confirmed)
        End Using
    End Sub
End Class
