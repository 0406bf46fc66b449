Imports System.IO
Imports System.Windows.Forms
Imports Apollo.ApolloAPI
Imports Resources2.StringTable

' The main window's entries joined to their screens, behind the licence check (the menu is
' made the way RunStartup makes it; its buttons are clicked as a click reaches them).
<Collection("AppState")>
Public Class MainMenuTests
    Private ReadOnly dir As String = Path.Combine(Path.GetTempPath(), "h004i5" & Guid.NewGuid().ToString("N")) & Path.DirectorySeparatorChar

    Public Sub New()
        Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("it-IT")
        Directory.CreateDirectory(dir & "AZ1")
        SessionState.AppState.ClientCode = dir : SessionState.AppState.ClientRegion = "" : SessionState.AppState.SpacerTwenty = "AZ1"
        FileServices.FileSetup.rll_setfile()
    End Sub

    Friend Shared Sub Click(b As Control)
        GetType(Control).GetMethod("OnClick", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(b, {EventArgs.Empty})
    End Sub

    ' Each entry opens its screen: as a dialog (answered and closed) or as a page of the main window.
    <Fact>
    Public Sub EachJoinedEntryOpensItsScreen()
        SessionState.AppState.MainMenuForm = New QuickMastro.frm__MainMenu()
        Dim menu As QuickMastro.frm__MainMenu = SessionState.AppState.MainMenuForm
        menu.Location = New Drawing.Point(1, 1) ' the main window's Move records its screen
        SessionState.AppState.PaddedSpacer = "ALFA SRL" : SessionState.AppState.KeyInput = "15/03/2024" ' company and working date, as the start reads them (the e-invoice services screen shows them)
        Try
            Dim entries As New Collections.Generic.List(Of (Action, String)) From {
                (AddressOf menu.CreazioneAziendaToolStripMenuItem.PerformClick, "VatDeclarationForms.VatOptionsForm"),
                (AddressOf menu.Menu_CreazioneEsercizioPrecedente.PerformClick, "AnnotationEntry.AnnotationForm"),
                (AddressOf menu.AperturaContabileToolStripMenuItem.PerformClick, "DocumentTypes.DocumentTypeForm"),
                (AddressOf menu.InserimentoDeiSaldiDiAperturaToolStripMenuItem.PerformClick, "DocumentTypes.DocumentTypeForm"),
                (AddressOf menu.ChiusuraContabileDellesercizioscritturaDiChiusuraToolStripMenuItem1.PerformClick, "AccountCodes.AccountCodeForm"),
                (AddressOf menu.AnnullareLeScrittureContabiliDiChiusuraToolStripMenuItem1.PerformClick, "AccountCodes.AccountCodeForm"),
                (AddressOf menu.TSMI_ElaborazRimozioneDelleScrittureAutomaticheDeiRATEI.PerformClick, "AccrualReports.AccrualsForm"),
                (AddressOf menu.TSMI_ElaborazRimozioneDelleScrittureAutomaticheDeiRISCONTI.PerformClick, "AccrualReports.AccrualsForm"),
                (Sub() Click(menu.btnCompensiTerzi), "WithholdingTaxForms.WithholdingForm"),
                (Sub() Click(menu.btnDocVendita), "App.VatRegister.InvoiceExportForm"),
                (Sub() Click(menu.btnETS), "QuickMastro.frm_ETS"),
                (Sub() Click(menu.btnUtilitaFT), "QuickMastro.frm_FTE_ServiziTelematici"),
                (Sub() Click(menu.btnPdCAnagrafiche), "ChartOfAccountsForms.ChartOfAccountsForm"),
                (Sub() Click(menu.btnFornitoriMagazzino), "VatRegisters2.VatRegisterForm")}
            For Each entry In entries
                Dim seen = CoreTests.RunEntry(entry.Item1, AddressOf CoreTests.CloseForm)
                Dim page = menu.MdiChildren.FirstOrDefault(Function(c) c.GetType().FullName = entry.Item2)
                Assert.True(seen.Contains(entry.Item2) OrElse page IsNot Nothing, entry.Item2)
                If page IsNot Nothing Then page.Close()
            Next
        Finally
            menu.Dispose()
            sx_CloseAll()
            Directory.Delete(dir, True)
        End Try
    End Sub

    ' Ordini/Preventivi: the choice's first half opens the sales-document list on orders, the second on
    ' quotes (the list's title once its period is given); closing the choice opens nothing.
    <Fact>
    Public Sub OrdersQuotesButtonOpensTheListInTheChosenMode()
        SessionState.AppState.MainMenuForm = New QuickMastro.frm__MainMenu() With {.pubMainScreen = Screen.PrimaryScreen}
        Dim menu As QuickMastro.frm__MainMenu = SessionState.AppState.MainMenuForm
        Try
            For Each c In {(1, GetString2(921210) & "1"), (2, GetString2(226886) & "1"), (27, Nothing)}
                Dim title As String = Nothing
                Dim seen = CoreTests.RunEntry(Sub() Click(menu.btnOrdiniPrev),
                    Function(f)
                        Dim q = TryCast(f, ChoiceDialog.ChoiceDialogForm), p = TryCast(f, QuickMastro.frm_AskDataPeriodo)
                        If q IsNot Nothing Then
                            If c.Item1 = 27 Then q.Close() Else If c.Item1 = 1 Then q.Button1.PerformClick() Else q.Button2.PerformClick()
                        ElseIf p IsNot Nothing Then
                            p.mskData.Text = "01/01/2025" : p.mskData2.Text = "31/12/2025" : p.AcceptButton.PerformClick()
                        Else ' the list loads on activation (raised here: Xvfb has no window manager to activate it)
                            Try
                                GetType(Form).GetMethod("OnActivated", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(f, {EventArgs.Empty})
                                title = f.Text
                            Finally
                                f.Close()
                            End Try
                        End If
                        Return True
                    End Function)
                Assert.Equal(c.Item2, title)
                Assert.Equal(c.Item1 <> 27, seen.Contains("App.VatRegister.InvoiceExportForm"))
            Next
        Finally
            menu.Dispose()
            sx_CloseAll()
            Directory.Delete(dir, True)
        End Try
    End Sub

    ' Resetting the model company's archives (once confirmed) empties its name and counters and
    ' leaves the 13 blank monthly records of the VAT table; the settings are read again.
    <Fact>
    Public Sub ResetArchivesEntryClearsTheCompanyTables()
        Dim menu As New QuickMastro.frm__MainMenu()
        Try
            Data.BatchRunner.RunUnorderedBatch(GetString2(70), False)
            sx_AppendBlank() : sx_Replace(GetString2(79050), 1024, "ACME SRL") : sx_Commit() : sx_CloseAll()
            Data.BatchRunner.OpenReportCodeColumnTable(GetString2(70), False)
            For i = 1 To 3 : sx_AppendBlank() : sx_Replace("CODE", 1024, "X" & i) : Next
            sx_Commit() : sx_CloseAll()
            CoreTests.RunEntry(AddressOf menu.AzzeramentoArchiviContabiliToolStripMenuItem.PerformClick, AddressOf CoreTests.CloseForm)
            Data.BatchRunner.OpenReportCodeColumnTable(GetString2(70), False)
            Assert.Equal(13, sx_RecCount())
            sx_GoTop()
            Assert.Equal("", sx_GetString("CODE").Trim)
            sx_CloseAll()
            Data.BatchRunner.RunUnorderedBatch(GetString2(70), False)
            sx_Go(1)
            Assert.Equal("", sx_GetString(GetString2(79050)).Trim)
        Finally
            menu.Dispose()
            sx_CloseAll()
            Directory.Delete(dir, True)
        End Try
    End Sub

    ' Resetting the customer and supplier accounts (once confirmed) empties the accounts table.
    <Fact>
    Public Sub ResetAccountsEntryEmptiesTheAccountsTable()
        Dim menu As New QuickMastro.frm__MainMenu()
        Try
            Data.BatchRunner.RunOrderedPageBatch(GetString2(70), False)
            For i = 1 To 2 : sx_AppendBlank() : sx_Replace("CODE", 1024, "C" & i) : Next
            sx_Commit() : sx_CloseAll()
            CoreTests.RunEntry(AddressOf menu.AzzeramentoContiClientiEFornitoriToolStripMenuItem.PerformClick, AddressOf CoreTests.CloseForm)
            Data.BatchRunner.RunOrderedPageBatch(GetString2(70), False)
            Assert.Equal(0, sx_RecCount())
        Finally
            menu.Dispose()
            sx_CloseAll()
        End Try
    End Sub
End Class
