Namespace QuickMastro
''' <summary>The main menu's entries joined to their jobs the way the old launcher (Accounting2.MainForm)
''' or the screen's other callers open them. Screens that return to the home page when they close
''' (MdiParent) open as a page of the main window.</summary>
Partial Public Class frm__MainMenu

    ''' <summary>The company card (first settings), as the company list's cmdCreaAzienda.</summary>
    Private Sub OpenCompanyCard(ByVal sender As Object, ByVal e As EventArgs) Handles CreazioneAziendaToolStripMenuItem.Click
        If EsisteTaskAttivo() Then Exit Sub
        Dim f As New VatDeclarationForms.VatOptionsForm
        f.AccessCode = ("Impostazioni iniziali")
        pubActiveForm = f
        ImpostaActiveForm(CreazioneAziendaToolStripMenuItem.Text)
    End Sub

    ''' <summary>Working year of the company with its opening (AnnotationEntry).</summary>
    Private Sub OpenYearCreation(ByVal sender As Object, ByVal e As EventArgs) Handles Menu_CreazioneEsercizioPrecedente.Click
        If EsisteTaskAttivo() Then Exit Sub
        pubActiveForm = New AnnotationEntry.AnnotationForm
        ImpostaActiveForm(Menu_CreazioneEsercizioPrecedente.Text)
    End Sub

    Private Sub OpenCompanyCleanup(ByVal sender As Object, ByVal e As EventArgs) Handles CancellaAziendaToolStripMenuItem.Click
        If EsisteTaskAttivo() Then Exit Sub
        Dim f As New YearDataCleanup.CleanupForm
        f.ShowDialog(Me)
    End Sub

    ''' <summary>Empties the company's archives (the model company), once confirmed; the settings are read again.</summary>
    Private Sub ResetCompanyArchives(ByVal sender As Object, ByVal e As EventArgs) Handles AzzeramentoArchiviContabiliToolStripMenuItem.Click
        If EsisteTaskAttivo() Then Exit Sub
        If MsgBoxOverrides.MsgBox(AzzeramentoArchiviContabiliToolStripMenuItem.Text & " ?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, Resources2.StringTable.GetString2(1720)) <> MsgBoxResult.Yes Then Exit Sub
        Global.Maintenance2.DatabaseMaintenance.ResetCompanyTables()
        BackGroundStart()
    End Sub

    ''' <summary>Empties the customer and supplier accounts (Maintenance2's ResetRecordTable), once confirmed.</summary>
    Private Sub ResetClientSupplierAccounts(ByVal sender As Object, ByVal e As EventArgs) Handles AzzeramentoContiClientiEFornitoriToolStripMenuItem.Click
        If EsisteTaskAttivo() Then Exit Sub
        If MsgBoxOverrides.MsgBox(AzzeramentoContiClientiEFornitoriToolStripMenuItem.Text & " ?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, Resources2.StringTable.GetString2(1720)) <> MsgBoxResult.Yes Then Exit Sub
        Global.Maintenance2.DatabaseMaintenance.ResetRecordTable()
    End Sub

    ''' <summary>Closing postings of the year and their removal (reversible), AccountCodes.</summary>
    Private Sub OpenYearClosing(ByVal sender As Object, ByVal e As EventArgs) Handles ChiusuraContabileDellesercizioscritturaDiChiusuraToolStripMenuItem1.Click, AnnullareLeScrittureContabiliDiChiusuraToolStripMenuItem1.Click
        If EsisteTaskAttivo() Then Exit Sub
        Dim f As New AccountCodes.AccountCodeForm
        f.ShowDialog(Me)
    End Sub

    ''' <summary>Removes the year's opening registrations once confirmed (as the archive resets ask): those whose
    ''' type is GetString2(282242), told apart as Maintenance's RunMaintenance tells the ones it removes (the type
    ''' the multi-year ledger keeps only in its first year, LedgerBalanceForm); each through the registration
    ''' form's own silent delete (SetModCancella with AutoPostAndClose, as DocumentDispatcher deletes one).</summary>
    Private Sub UndoOpeningRegistrations(ByVal sender As Object, ByVal e As EventArgs) Handles AnnullareLeScrittureContabiliDiAperturaToolStripMenuItem.Click
        If EsisteTaskAttivo() Then Exit Sub
        If MsgBoxOverrides.MsgBox(AnnullareLeScrittureContabiliDiAperturaToolStripMenuItem.Text & " ?", MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2, Resources2.StringTable.GetString2(1720)) <> MsgBoxResult.Yes Then Exit Sub
        Dim numbers As New List(Of String)
        Data.BatchRunner.OpenReportQuantityColumnTable("", True)
        Apollo.ApolloAPI.sx_GoTop()
        Do While Apollo.ApolloAPI.sx_Eof() = 0
            If Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134900)) = Resources2.StringTable.GetString2(282242) Then numbers.Add(Global.Formatting.AmountFormatter.NormalizeTextSafe(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134854))))
            Apollo.ApolloAPI.sx_Skip(1)
        Loop
        Apollo.ApolloAPI.sx_CloseAll()
        For Each number As String In numbers
            Dim f As New AccountEntry.DeferredVatForm(Me)
            f.DocumentSeries = number
            f.IsSilentMode = True : f.AutoPostAndClose = True : f.CustomerCode = Resources2.StringTable.GetString2(97136)
            f.SetModCancella()
        Next
    End Sub

    ''' <summary>Accruals and deferrals (ratei e risconti) of the year.</summary>
    Private Sub OpenAccruals(ByVal sender As Object, ByVal e As EventArgs) Handles TSMI_ElaborazRimozioneDelleScrittureAutomaticheDeiRATEI.Click, TSMI_ElaborazRimozioneDelleScrittureAutomaticheDeiRISCONTI.Click
        If EsisteTaskAttivo() Then Exit Sub
        Dim f As New AccrualReports.AccrualsForm
        f.ShowDialog(Me)
    End Sub

    ''' <summary>As the working-date dialog's btnDisattivaAttiva: the licence is given up and the licence dialog
    ''' shown; the program ends either way.</summary>
    Private Sub DeactivateSoftware(ByVal sender As Object, ByVal e As EventArgs) Handles DisattivazioneSoftwareToolStripMenuItem.Click
        Dim settings As New AppSettings : settings.Load()
        Dim tsMEssaggio As String = scEsci
        If AmountTools.AppHelpers.DecryptText(settings.GetProperty("tag")) = Activation.LicenseChecks.ActivationUrl Then tsMEssaggio = LocalizedStrings.ResourceStrings.LookupValue02
        If MsgBoxOverrides.MsgBox(tsMEssaggio, MsgBoxStyle.Question Or MsgBoxStyle.YesNo Or MsgBoxStyle.DefaultButton2) = MsgBoxResult.Yes Then
            ControlTheming.AppUtilities.ClearFolder() : Dim fanalcomp As New LicensingMAIN() : fanalcomp.ShowDialog()
            If fanalcomp.pubIsActivationValid = False Then End
            AmountTools.AppHelpers.ExitApplication(False, "") : End
        End If
    End Sub

    ''' <summary>Third-party fees with withholding: the form opens on a new record.</summary>
    Private Sub OpenWithholding(ByVal sender As Object, ByVal e As MouseEventArgs) Handles btnCompensiTerzi.ClickButtonArea
        If EsisteTaskAttivo() Then Exit Sub
        Dim f As New WithholdingTaxForms.WithholdingForm
        f.ShowDialog(Me)
    End Sub

    ''' <summary>Sales documents, as the old launcher's btnRegVenditeFatturazione.</summary>
    Private Sub OpenSalesDocuments(ByVal sender As Object, ByVal e As MouseEventArgs) Handles btnDocVendita.ClickButtonArea
        If EsisteTaskAttivo() Then Exit Sub
        OpenSalesDocumentList(Resources2.StringTable.GetString2(54278))
    End Sub

    ''' <summary>Sales orders or quotes: the button's two halves are offered as the launcher offers a choice
    ''' (ChoiceDialogForm); the list opens in the mode chosen, and a close without a choice opens nothing.</summary>
    Private Sub OpenOrdersOrQuotes(ByVal sender As Object, ByVal e As MouseEventArgs) Handles btnOrdiniPrev.ClickButtonArea
        If EsisteTaskAttivo() Then Exit Sub
        Dim halves() As String = btnOrdiniPrev.Text.Split(" "c)(0).Split("/"c)
        Dim f As New ChoiceDialog.ChoiceDialogForm
        f.ShowMessage(btnOrdiniPrev.Text, 500, 2, 140, 40, halves(0), halves(1))
        f.ShowDialog()
        Dim choice As Integer = f.Result
        f.Close()
        If choice = 1 Then OpenSalesDocumentList(Resources2.StringTable.GetString2(50548))
        If choice = 2 Then OpenSalesDocumentList(Resources2.StringTable.GetString2(50566))
    End Sub

    ''' <summary>The sales-document list (App.VatRegister.InvoiceExportForm) in the given mode, made as the launcher makes it.</summary>
    Private Sub OpenSalesDocumentList(mode As String)
        Dim f As New Global.App.VatRegister.InvoiceExportForm
        f._vatNumberFilter = SessionState.AppState.DisplayFooterText
        f.DateStamp = SessionState.AppState.PeriodEndText
        f._exportFileName = mode
        f.ActionMode2 = 1
        f.SetReportMode(mode)
        f.ShowDialog(Me)
    End Sub

    Private Sub OpenEts(ByVal sender As Object, ByVal e As MouseEventArgs) Handles btnETS.ClickButtonArea
        If EsisteTaskAttivo() Then Exit Sub
        Dim frmC As New frm_ETS
        frmC.ShowDialog(Me)
    End Sub

    ''' <summary>Electronic invoice services (the old launcher's cmdSDI).</summary>
    Private Sub OpenInvoiceServices(ByVal sender As Object, ByVal e As MouseEventArgs) Handles btnUtilitaFT.ClickButtonArea
        If EsisteTaskAttivo() Then Exit Sub
        Dim f As New frm_FTE_ServiziTelematici
        f.ShowDialog(Me)
    End Sub

    Private Sub OpenChartOfAccounts(ByVal sender As Object, ByVal e As MouseEventArgs) Handles btnPdCAnagrafiche.ClickButtonArea
        If EsisteTaskAttivo() Then Exit Sub
        Dim f As New ChartOfAccountsForms.ChartOfAccountsForm
        f.ShowDialog(Me)
    End Sub

    ''' <summary>Balance sheets, as the old launcher's btnBilancio: behind its licence-days checks, a new
    ''' sheet each pass while the sheet asks to be made again.</summary>
    Private Sub OpenBalanceSheets(ByVal sender As Object, ByVal e As MouseEventArgs) Handles btnBilanci.ClickButtonArea
        If EsisteTaskAttivo() Then Exit Sub
        If Not ApolloChecks.ApolloValidator.ValidateItemCode(Resources2.StringTable.GetString2(1056248)) Then Exit Sub
        If Not ApolloChecks.ApolloValidator.ValidateItemCode(Resources2.StringTable.GetString2(461254)) Then Exit Sub
        Do
            Dim f As New BalanceReports2.BalanceSheetForm
            BalanceReports.BalanceReportBuilder.BuildBalanceReport(f)
            f.ShowDialog(Me)
        Loop While SessionState.AppState.RepeatFlag = Resources2.StringTable.GetString2(305036)
    End Sub

    ''' <summary>The warehouse register, as the old launcher's btnRegistroMagazzino.</summary>
    Private Sub OpenWarehouseRegister(ByVal sender As Object, ByVal e As MouseEventArgs) Handles btnFornitoriMagazzino.ClickButtonArea
        If EsisteTaskAttivo() Then Exit Sub
        Dim f As New VatRegisters2.VatRegisterForm
        f.ShowDialog(Me)
    End Sub

End Class
End Namespace
