Imports System.IO
Imports System.Linq
Imports System.Collections.Generic
Imports System.Windows.Forms

' The VAT page (QuickMastro.frm_MenuIVA) behind the licence check: its entries open their
' screens, and the entries the licence gates open nothing while the licence is refused.
<Collection("AppState")>
Public Class VatPageTests
    Implements IDisposable

    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "h004iva" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar
    Private ReadOnly page As QuickMastro.frm_MenuIVA, menu As QuickMastro.frm__MainMenu = SessionState.AppState.MainMenuForm

    ' The program's state text (table paths, dates, modes) as the test found it, put back after it.
    Private ReadOnly saved = GetType(SessionState.AppState).GetFields().Where(Function(f) f.FieldType Is GetType(String) AndAlso Not f.IsLiteral AndAlso Not f.IsInitOnly).Select(Function(f) (f, f.GetValue(Nothing))).ToList()

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        Directory.CreateDirectory(dir)
        SessionState.AppState.ClientCode = dir : SessionState.AppState.ClientRegion = "" : SessionState.AppState.SpacerTwenty = "AZ1"
        SessionState.AppState.UnitOfMeasure = "N" : SessionState.AppState.nr_days_to_go = ""
        SessionState.AppState.CurrencyCode = "01/01/2024" : SessionState.AppState.CurrencySymbol = "31/12/2024" : SessionState.AppState.CurrentDateTimeText = "31/12/2024"
        SessionState.AppState.MainMenuForm = New QuickMastro.frm__MainMenu()
        SessionState.AppState.MainMenuForm.pubMainScreen = Screen.FromPoint(Cursor.Position)
        FileServices.FileSetup.rll_setfile()
        page = New QuickMastro.frm_MenuIVA()
        page.Show()
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        page.Dispose()
        SessionState.AppState.MainMenuForm.Dispose()
        SessionState.AppState.MainMenuForm = menu
        For Each v In saved : v.Item1.SetValue(Nothing, v.Item2) : Next
        Apollo.ApolloAPI.sx_CloseAll()
        Directory.Delete(dir, True)
    End Sub

    ' Clicks a page button; each modal screen on the way is answered: the expected screen is closed,
    ' an options dialog is confirmed with its button named (or captioned) go the first time and
    ' closed (cancel) when it shows again.
    ' Returns the type names of the screens the entry opened (modal or shown on the page).
    Private Function Run(p As Form, name As String, expected As String, go As String) As List(Of String)
        Dim button = DirectCast(p.Controls.Find(name, True)(0), Button)
        Dim before As New HashSet(Of Form)(Application.OpenForms.Cast(Of Form)), confirmed As New HashSet(Of Type)
        Dim seen = CoreTests.RunEntry(AddressOf button.PerformClick,
            Function(f)
                Dim b = If(go = "" OrElse f.GetType().FullName = expected, {}, f.Controls.Find(go, True).Concat(f.Controls.OfType(Of Button).Where(Function(x) x.Text = go)).ToArray())
                If b.Length = 0 OrElse Not confirmed.Add(f.GetType()) Then Return CoreTests.CloseForm(f)
                AddHandler f.VisibleChanged, Sub() If f.Visible Then f.BeginInvoke(New Action(AddressOf f.Close))
                DirectCast(b(0), Button).PerformClick()
                Return False
            End Function)
        For Each f In Application.OpenForms.Cast(Of Form).Where(Function(x) Not before.Contains(x)).ToList()
            seen.Add(f.GetType().FullName)
            CoreTests.RunEntry(AddressOf f.Close, AddressOf CoreTests.CloseForm)
        Next
        Return seen
    End Function

    ' Writes ledgers (level, description, number) to the company's ledger table with the program's opener.
    Private Shared Sub WriteLedgers(ParamArray rows As String()())
        Data.BatchRunner.OpenReportOutputTextTable(Resources2.StringTable.GetString2(70), False)
        For Each r In rows
            Apollo.ApolloAPI.sx_AppendBlank()
            Apollo.ApolloAPI.sx_Replace("Livello1", 1024, r(0)) : Apollo.ApolloAPI.sx_Replace("DescrCont", 1024, r(1)) : Apollo.ApolloAPI.sx_Replace("Prg", 1024, r(2))
        Next
        Apollo.ApolloAPI.sx_Commit() : Apollo.ApolloAPI.sx_CloseAll()
    End Sub

    <Fact>
    Public Sub EachOpenEntryOpensItsScreen()
        WriteLedgers({"01", "Cassa", "10"})
        For Each t In {("btnRegCorrispettivi", "PrintDialogs.PrintOptionsForm", ""),
                       ("btnLibroInventari", "FixedAssetAnnotations.AnnotationForm", ""),
                       ("cmdLibroCespiti", "FixedAssetForms.FixedAssets", ""),
                       ("btnPlafondIVA", "CeilingReports.CeilingForm", ""),
                       ("btnEsterometro", "App.Forms.FiscalRepresentative.ContributorForm", ""),
                       ("btnAnnotazioni", "Annotations.AnnotationForm", ""),
                       ("btnF24", "IvaRegistry.RegistryForm", ""),
                       ("btnInversioneContabile", "QuickMastro.frm_FTE_InversioneContabile", ""),
                       ("btnLibroMastro", "GridReports2.ReportForm", "cmdVideo"),
                       ("btnResocontoAnnuale", "AccountingUi.AccountingMainForm", "OK"),
                       ("btnRescontoPeriodico", "AccountingUi.AccountingMainForm", "cmdOK")}
            ' Each entry starts from a page of its own, as the menu opens it.
            Using p As New QuickMastro.frm_MenuIVA()
                p.Show()
                Assert.Contains(t.Item2, Run(p, t.Item1, t.Item2, t.Item3))
            End Using
        Next
    End Sub

    ' Ledger book: its dialog lists the ledgers of the chart (those whose level starts with * only as
    ' an end ledger), and the first pass runs from the first ledger to the last.
    <Fact>
    Public Sub LedgerBookOffersTheChartsLedgersFromFirstToLast()
        WriteLedgers({"01", "Cassa", "10"}, {"*9", "Chiusura", "90"}, {"02", "Banca", "20"})
        Dim starts As New List(Of String), ends As New List(Of String), sel As (Integer, Integer)
        CoreTests.RunEntry(AddressOf page.btnLibroMastro.PerformClick,
            Function(f)
                Dim d = DirectCast(f, LedgerReports.Dialogs.LedgerPrintForm)
                starts.AddRange(d.comboMastroStart.Items.Cast(Of String)) : ends.AddRange(d.comboMastroEnd.Items.Cast(Of String))
                sel = (d.comboMastroStart.SelectedIndex, d.comboMastroEnd.SelectedIndex)
                d.cmdCancel.PerformClick()
                Return True
            End Function)
        Assert.Equal(2, starts.Count)
        Assert.Equal(3, ends.Count)
        Assert.Contains("Chiusura", ends(1))
        Assert.StartsWith("02", starts(1))
        Assert.Equal((0, 2), sel)
    End Sub

    ' The registers, the deferred VAT, the cash-basis reports and the journal need licence days
    ' left (ApolloValidator): with the licence refused none of them opens a screen.
    <Fact>
    Public Sub LicenceGatedEntriesOpenNothingWhileTheLicenceIsRefused()
        For Each b In {page.btnRegIvaDifferita, page.btnCronRegIncPag, page.cmdFattureIncPgPendenti, page.btnRegCorrispettivi_Semp,
                       page.btnRegAcquisti_Semp, page.btnRegVendite_Semp_1, page.btnRegVendite1, page.btnRegAcquisti, page.btnLibroGiornale}
            Assert.Empty(Run(page, b.Name, "", ""))
        Next
    End Sub

    ' Reverse charge, as the page opens it: two received invoices as the telematic services'
    ' supply unpack writes them (frm_FTE_ServiziTelematici.3.vb), a search of March lists the March one
    ' (and the count row), and the XML button opens the e-invoice screen on the invoice selected in column 0.
    <Fact>
    Public Sub ReverseChargeListsThePeriodsInvoiceAndOpensItsXml()
        Dim S = Function(n As Integer) Resources2.StringTable.GetString2(n)
        For Each r In {({"15/03/2024", "1", "IT01234567890_00001.xml"}), ({"20/05/2024", "2", "IT01234567890_00002.xml"})}
            Data.BatchRunner.OpenAltFileWithRetry(S(70))
            Apollo.ApolloAPI.sx_AppendBlank()
            For Each v In {(949448, r(0)), (870062, r(1)), (949428, r(2)), (490636, "1"), (113424, "F1"), (949466, S(16796)), (949406, S(903598))}
                Apollo.ApolloAPI.sx_Replace(S(v.Item1), 1024, v.Item2)
            Next
            Apollo.ApolloAPI.sx_Commit() : Apollo.ApolloAPI.sx_CloseAll()
        Next
        Dim rows As New List(Of String), xml As QuickMastro.frm_FT_CREA_XML_15 = Nothing
        CoreTests.RunEntry(AddressOf page.btnInversioneContabile.PerformClick,
            Function(f)
                Dim rc = TryCast(f, QuickMastro.frm_FTE_InversioneContabile)
                If rc Is Nothing Then xml = TryCast(f, QuickMastro.frm_FT_CREA_XML_15) : Return CoreTests.CloseForm(f)
                Try
                    rc.mskData1.Text = "01/03/2024" : rc.mskData2.Text = "31/03/2024"
                    rc.cmdFiltro.PerformClick()
                    For i = 0 To rc.dgvGriglia.RowCount - 1
                        rows.Add(rc.dgvGriglia.TextMatrix(i, 1) & "|" & rc.dgvGriglia.TextMatrix(i, 2) & "|" & rc.dgvGriglia.TextMatrix(i, 19))
                    Next
                    GetType(DataGridView).GetMethod("OnCellClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(rc.dgvGriglia, {New DataGridViewCellEventArgs(0, 0)})
                    rc.cmdXML.PerformClick()
                Finally
                    rc.Close()
                End Try
                Return True
            End Function)
        Assert.Equal({"|15/03/2024|IT01234567890_00001.xml", "1||"}, rows)
        Assert.Equal(("1", "IT01234567890_00001.xml", True), (xml.PubNumFattura, xml.pubFileXML_Imported, xml.pubIsInversione))
    End Sub
End Class
