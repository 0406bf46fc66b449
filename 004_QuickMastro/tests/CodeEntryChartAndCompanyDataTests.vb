Imports System.IO
Imports Apollo.ApolloAPI
Imports SessionState

' The unit codes of the code entry screen, the chart of accounts' date check
' and the company data's staff rows, run through the program's own code.
<Collection("AppState")>
Public Class CodeEntryChartAndCompanyDataTests
    Implements IDisposable
    Private ReadOnly _dir As String = Path.Combine(Path.GetTempPath(), "i37h_" & Guid.NewGuid().ToString("N"))

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        Directory.CreateDirectory(_dir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        sx_CloseAll()
        Try : Directory.Delete(_dir, True) : Catch : End Try
    End Sub

    ' Code entry, save (cmdAutoCod): two units from a code whose digits follow a letter are both
    ' stored, the second with the next number in the same width.
    <Fact>
    Public Sub SavingTwoUnitsStoresBothWithTheNextCode()
        AppState.NextNumeroLockFile = Path.Combine(_dir, "matr.dbf")
        AccountLookupAndStockTests.Fill(AppState.NextNumeroLockFile, "FAffe01", "CODMATR", {"CODMATR", "LOT00000009", "CODART", "ART1"})
        Using f As New CodeEntry.ProductEntryForm()
            f.txtCodArticolo.Text = "ART1" : f.txtCodMatricola.Text = "LOT00000010" : f.txtNumColli.Text = "2"
            CoreTests.RunEntry(Sub() GetType(CodeEntry.ProductEntryForm).GetMethod("cmdAutoCod_Click", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {f.cmdAutoCod, EventArgs.Empty}), AddressOf CoreTests.CloseForm)
        End Using
        sx_Use(AppState.NextNumeroLockFile, "M", 0, 3)
        Dim codes As New List(Of String)
        For r = 1 To sx_RecCount()
            sx_Go(r) : codes.Add(sx_GetString("CODMATR").Trim())
        Next
        sx_CloseAll()
        Assert.Equal({"LOT00000009", "LOT00000010", "LOT00000011"}, codes.ToArray())
    End Sub

    ' Chart of accounts, confirm (cmdOK): a registration date that is not a date is turned away
    ' with the warning instead of failing. RunEntry answers message boxes itself, so a watch
    ' collects their texts.
    <Fact>
    Public Sub ConfirmWithATextThatIsNoDateWarns()
        Using f As New ChartOfAccountsForms.ChartOfAccountsForm()
            f.txtDataReg.Text = "31/02/2024"
            Dim seen As List(Of String), messages As New List(Of String), boxes As New HashSet(Of Windows.Forms.Form)
            Using watch As New Windows.Forms.Timer With {.Interval = 50}
                AddHandler watch.Tick, Sub()
                                           For Each m In Windows.Forms.Application.OpenForms.Cast(Of Windows.Forms.Form).ToList()
                                               If m.GetType().Name = "MessageBoxForm" AndAlso boxes.Add(m) Then messages.Add(CStr(m.GetType().GetField("msgbox_text", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(m)))
                                           Next
                                       End Sub
                watch.Start()
                seen = CoreTests.RunEntry(Sub() GetType(ChartOfAccountsForms.ChartOfAccountsForm).GetMethod("OnConfirmClicked", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {f.cmdOK, EventArgs.Empty}), AddressOf CoreTests.CloseForm)
            End Using
            Assert.Empty(seen)
            Assert.Equal({Resources2.StringTable.GetString2(374238)}, messages)
        End Using
    End Sub

    ' Company data, save: on a company table of two rows (as a new company has), the other-staff
    ' count and the consultancy fee (row 4) and the non-audit fee (row 5) are stored.
    <Fact>
    Public Sub SavingCompanyDataStoresRowsFourAndFive()
        AppState.ClientCode = _dir & Path.DirectorySeparatorChar : AppState.ClientRegion = "" : AppState.SpacerTwenty = "AZ1" : AppState.ClientNote = "2024"
        AppState.ReportKeyColumn = Path.Combine(_dir, "azienda.dbf")
        AccountLookupAndStockTests.Fill(AppState.ReportKeyColumn, "", "", {"#104080", "RSSMRA80A01H501U"}, {"#251538", "10000"})
        Using f As New CompanyInfo.CompanyInfoForm()
            f.txtAltridipendenti.Text = "4" : f.txtServiziConsulenza.Text = "250" : f.txtAltriServiziDiversi.Text = "300"
            CoreTests.RunEntry(Sub() GetType(CompanyInfo.CompanyInfoForm).GetMethod("SaveCompanyData", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, Nothing), AddressOf CoreTests.CloseForm)
        End Using
        sx_Use(AppState.ReportKeyColumn, "A", 0, 3)
        sx_Go(4)
        Dim staff As String = sx_GetString("#415368").Trim(), fee As String = sx_GetString("#415350").Trim()
        sx_Go(5)
        Dim other As String = sx_GetString("#415350").Trim()
        sx_CloseAll()
        Assert.Equal({"4", "250", "300"}, {staff, fee, other})
    End Sub

    ' The company and bank window (AccountingTools.BankDetailsForm) opens these tables when it
    ' loads; all are kept in this test's folder, with the users table's template beside them.
    Private Sub UseCompanyTables()
        AppState.ClientCode = _dir & Path.DirectorySeparatorChar : AppState.ClientRegion = "" : AppState.SpacerTwenty = "AZ1" : AppState.ClientNote = "2024"
        AppState.ReportKeyColumn = Path.Combine(_dir, "azienda.dbf")
        AppState.ReportExtraColumnW = Path.Combine(_dir, "aliquote.dbf") : AppState.ReportAmountColumn = Path.Combine(_dir, "bolli.dbf")
        AppState.ReportCodeColumn = Path.Combine(_dir, "crediti.dbf") : AppState.ReportTertiaryTable = Path.Combine(_dir, "conti.dbf")
        AppState.ReportOutputText = Path.Combine(_dir, "ritenute.dbf")
        File.WriteAllText(Path.Combine(_dir, "#1264440"), "")
    End Sub

    ' Company and bank data, load: the ten bank rows are read from records 1 to 10, so the
    ' fifth row's account number (record 5) shows in its own box.
    <Fact>
    Public Sub LoadingCompanyDataShowsTheFifthBankAccount()
        UseCompanyTables()
        AccountLookupAndStockTests.Fill(AppState.ReportKeyColumn, "", "", {"#93864", ""}, {"#93864", ""}, {"#93864", ""}, {"#93864", ""}, {"#93864", "000012345678"})
        Using f As New AccountingTools.BankDetailsForm()
            CoreTests.RunEntry(Sub() GetType(AccountingTools.BankDetailsForm).GetMethod("LoadCompanyData", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, Nothing), AddressOf CoreTests.CloseForm)
            Assert.Equal("000012345678", f.txtNumCC(4).Text)
        End Using
    End Sub

    ' Company and bank data, load: each of the first two group flags shows its own stored field
    ' (the fields the save writes them to), so a company with only the first one set shows only
    ' that box checked.
    <Fact>
    Public Sub LoadingCompanyDataShowsEachGroupFlagFromItsOwnField()
        UseCompanyTables()
        AccountLookupAndStockTests.Fill(AppState.ReportKeyColumn, "", "", {"#415390", "#106", "#415412", "#360"})
        Using f As New AccountingTools.BankDetailsForm()
            CoreTests.RunEntry(Sub() GetType(AccountingTools.BankDetailsForm).GetMethod("LoadCompanyData", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, Nothing), AddressOf CoreTests.CloseForm)
            Assert.Equal({Windows.Forms.CheckState.Checked, Windows.Forms.CheckState.Unchecked}, {f.chkCapSocIntVers.CheckState, f.chkCoordEsterno.CheckState})
        End Using
    End Sub
End Class
