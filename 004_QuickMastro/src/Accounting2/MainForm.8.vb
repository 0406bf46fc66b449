' Launches the modal accounting workflows behind MainForm's buttons and the matching shared entry
' points that other pages call with their own owner form. Each workflow gathers options in one
' dialog, copies the chosen values into the next form's properties, and shows that form modally.
' Most bracket their work with BeginStep and EndStep, and license or validation gates run before
' BeginStep so that an early exit leaves nothing to close. The VAT settlement and journal book
' loop back to their options dialog until it returns exit code 3 (or Escape for the settlement
' form).
Namespace Accounting2

Partial Friend Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>The periodic VAT settlement over owner (also the VAT page's btnRescontoPeriodico).</summary>
    Friend Shared Sub RunInvoiceWorkflow(owner As Form)
        BeginStep()

        Dim Tmp As Short

        ' Records whether the dataset was switched here, so the switch back at label 456 happens
        ' only after a successful switch.
        Dim EseguitoCaricaDittaSTD As Boolean = False
        If SessionState.AppState.UnitOfMeasure = Resources2.StringTable.GetString2(360) Then
            Dim sCaricaCaricaDittaSTD As String
            Dim sResponseCaricaDittaSTD As String
            ' On success, the two strings are passed to SwitchDataSet together with another table
            ' string; on failure, Tmp is set to 3 and the GoTo skips the whole loop, so EndStep
            ' still runs.
            If FileMigration.FileMigrator.PromptAndRunPeriod(sCaricaCaricaDittaSTD, sResponseCaricaDittaSTD, False) Then
                EseguitoCaricaDittaSTD = True
                FileMigration.FileMigrator.SwitchDataSet(Resources2.StringTable.GetString2(106), sCaricaCaricaDittaSTD, sResponseCaricaDittaSTD)
            Else
                Tmp = 3 : GoTo 456
            End If
        End If

        AmountTools.AppHelpers.ReviewRecordDifferences()

        Do
            ' A new settlement form is built on each pass, and the options dialog is shown first
            ' so its values can be copied into it.
            Dim frmG As New AccountingUi.AccountingMainForm
            Dim fFatture As New Invoicing.PrintOptions.PrintOptionsForm
            fFatture.ShowDialog()
            ' ExitCode is read before the options dialog is closed. A value of 3 skips the
            ' settlement form and also ends the loop at Loop Until.
            Tmp = fFatture.ExitCode

            Dim sDtIniz As String
            Dim sDtFine As String
            Dim isVisibleIVAExigibilita As Boolean
            Dim lAnno As Integer
            With frmG
                .cmdGCIVA.Visible = True
                .ProtocolNumber = fFatture.PeriodFrom
                .DocumentDate = fFatture.PeriodTo
                ' Val turns the page-number text into a number, and empty or non-numeric text
                ' gives 0.
                ._month = Val(fFatture.txtNumPag.Text)
                ._year = Val(CStr(fFatture.RegistryIndex))
                ._isQuarterly = fFatture.PrintPageNumber
                ._vatNumber = fFatture.RegistryName
                ._isPrinted = fFatture.IncludeVatDetail
                ._isExported = fFatture.IncludeIntrastat
                isVisibleIVAExigibilita = fFatture.SkipPrompt
                sDtIniz = fFatture.PeriodFrom
                sDtFine = fFatture.PeriodTo
                lAnno = Val(CStr(fFatture.RegistryIndex))

                fFatture.Close()
                owner.Refresh()

                If Tmp <> 3 Then

                    Dim sCodice As String = Resources2.StringTable.GetString2(480)
                    Dim sTotF As String = 0.0
                    Dim sTotI As String = 0
                    Dim sTotIV As String = 0
                    Dim sTotR As String = 0
                    Dim sTotE As String = 0
                    Dim sTotIVAE As String = 0
                    Dim sTotB As String = 0
                    Dim decTotIVA848 As Decimal = vbEmpty

                    ' The grid stays hidden while it is emptied and refilled, and it is shown
                    ' again only after WriteRow and the optional fills have run.
                    .FlexGrid.Visible = False
                    .ResizeLayout()
                    .FlexGrid.RowCount = 0
                    .FlexGrid.Clear()
                    ApolloGridReports.AllocationReport.WriteRow(frmG.FlexGrid, sCodice, sTotF, sTotI, sTotIV, sTotR, sTotE, sTotIVAE, sTotB, decTotIVA848, isVisibleIVAExigibilita,
                                          sDtIniz, sDtFine, lAnno)

                    ' The extra populate and fill passes run when any one of these four AppState
                    ' flags is set.
                    If SessionState.AppState.IsLandscape Or SessionState.AppState.ShowPageNumbers Or SessionState.AppState.ShowLogo Or SessionState.AppState.ShowDateStamp Then
                        ApolloGridReports.AllocationReport.PopulateReportGrid(frmG.FlexGrid, isVisibleIVAExigibilita, sDtIniz, sDtFine)
                        ApolloGridReports.AllocationReport.FillReportGrid(frmG.FlexGrid, isVisibleIVAExigibilita, sDtIniz, sDtFine)
                    End If

                    .FlexGrid.Visible = True

                    ' _isPrinted was taken from the options dialog's IncludeVatDetail, so the
                    ' first tab is enabled and its grid built only when that option was chosen.
                    If ._isPrinted Then
                        .EnableTabOne()
                        App.Grids.GridReferenceHelpers.BuildReportGrid(frmG, sDtIniz, sDtFine, lAnno)
                    End If

                    ' Takes characters 4 and 5 of the start date: for "15/01/2023" this gives
                    ' "01", and Val gives 1, which makes the credit button visible below.
                    Dim MeseLetto As Short = Val(Mid(sDtIniz, 4, 2))

                    If SessionState.AppState.DocumentKind = Resources2.StringTable.GetString2(16802) Then
                    Else
                    End If

                    ' Removes every tab from the last one down to index 2, so only the first two
                    ' remain; going backwards keeps the remaining indices valid during removal.
                    For i = frmG.SSTab1.TabCount - 1 To 2 Step -1
                        frmG.SSTab1.TabPages.RemoveAt(i)
                    Next
                    If MeseLetto = 1 Then frmG.cmdCreditoIVA.Visible = True Else frmG.cmdCreditoIVA.Visible = False
                    frmG.Text = Resources2.StringTable.GetString2(1125710)
                    frmG.ShowDialog()
                    ' Escape (27) on the settlement form leaves the loop. Any other exit code goes
                    ' back to the options dialog.
                    Dim TmpRit As Short = frmG.ExitCode
                    If TmpRit = Keys.Escape Then Exit Do
                End If
            End With
        Loop Until Tmp = 3

456:    If SessionState.AppState.UnitOfMeasure = Resources2.StringTable.GetString2(360) And EseguitoCaricaDittaSTD Then
            ' Switches back with another table string and empty arguments, which undoes the switch
            ' made at the start.
            FileMigration.FileMigrator.SwitchDataSet(Resources2.StringTable.GetString2(100), "", "")
        End If

        EndStep()

    End Sub
    Private Sub OpenEtsForm(sender As Object, e As EventArgs) Handles btnETS.Click

        BeginStep()

        ' Shown modally with this form as owner, between BeginStep and EndStep.
        Dim frmC As New QuickMastro.frm_ETS
        frmC.ShowDialog(Me)

        EndStep()

    End Sub
    Private Sub OnCreateXmlInvoiceClick(sender As Object, e As EventArgs) Handles btnXMLMANUALE.Click
        ' gsOrigine is set before the XML form is created and CreaFatturaManuale is called on it.
        SessionState.AppState.gsOrigine = Resources2.StringTable.GetString2(173948)
        Dim frmXml As New QuickMastro.frm_FT_CREA_XML_15
        frmXml.CreaFatturaManuale()
        frmXml.ShowDialog(Me)
        ' Runs only after the modal XML dialog has closed.
        AmountTools.AppHelpers.ExitApplication(False, "")
    End Sub
    Private Sub OnHelpClick(sender As Object, e As EventArgs) Handles btnIndici.Click
        Connections.LicenseVerifier.RunProcess("", False, False, False)
    End Sub

    Private Sub OnClientsClick(sender As Object, e As EventArgs) Handles cmdRestore.Click

        ' ResetState runs before the restore dialog opens, and RefreshLabels runs after it
        ' returns.
        ResetState()

        Dim objRestore As New ArchiveExtractor.MainForm
        objRestore.ShowDialog(Me)

        RefreshLabels()

    End Sub
    Private Sub OnImportClick(sender As Object, e As EventArgs) Handles cmdAnagrafica.Click

        ResetState()

        Dim oFrmAnag As New Invoicing2.AccountEntryForm
        oFrmAnag.ShowDialog(Me)

        RefreshLabels()

    End Sub
    Private Sub OnImportWithFileClick(sender As Object, e As EventArgs) Handles cmdSeekCliente.Click

        ResetState()

        Dim oFrmAnag As New Invoicing2.AccountEntryForm
        ' LoadAccount is called with an empty string before the dialog is shown, which is the only
        ' difference from OnImportClick.
        oFrmAnag.LoadAccount("")

        oFrmAnag.ShowDialog(Me)

        RefreshLabels()

    End Sub

    Private Sub OnMultiplaClick(sender As Object, e As EventArgs) Handles btnMultipla.Click

        BeginStep()

        Dim FrmFatEmesse As New Accounting4.AccountForm
        FrmFatEmesse.ShowDialog(Me)

        EndStep()

    End Sub

    Private Sub OnModCanRegClick(sender As Object, e As EventArgs) Handles btnModCanReg.Click
        ' Delegates to RunStartupChecks with this form as owner.
        RunStartupChecks(Me)
    End Sub
    Private Sub OnLogoutClick(sender As Object, e As EventArgs) Handles cmdInsRegistrazione.Click
        ' Goes through the shared main menu form rather than through this instance.
        SessionState.AppState.MainMenuForm.OpenReportForm("")
    End Sub

    Private Sub OnEditInvoiceLinesClick(sender As Object, e As EventArgs) Handles cmdLibroGiornale.Click
        RunJournalBook(Me)
    End Sub

    ''' <summary>The journal book over owner (also the VAT page's btnLibroGiornale).</summary>
    Friend Shared Sub RunJournalBook(owner As Form)

        ' The validation gate runs before BeginStep, so a failed check exits with nothing to end.
        If Not ApolloChecks.ApolloValidator.ValidateItemCode(Resources2.StringTable.GetString2(1056248)) Then Exit Sub

        BeginStep()

        Do
            Dim FrmRegContab5 As New JournalBook.frmLibroGiornale
            ' The default range comes from AppState.CurrencyCode and CurrencySymbol, which are
            ' assigned to the start and end texts.
            FrmRegContab5.StartDateText = SessionState.AppState.CurrencyCode
            FrmRegContab5.EndDateText = SessionState.AppState.CurrencySymbol

            ' When UnitOfMeasure matches table string 360, the VAT protocol option is forced off
            ' and cannot be changed.
            If SessionState.AppState.UnitOfMeasure = Resources2.StringTable.GetString2(360) Then
                FrmRegContab5.chkProtIVA.Enabled = False
                FrmRegContab5.chkProtIVA.Checked = False
            End If
            FrmRegContab5.ShowDialog(owner)
            ' DialogResultCode 3 is the only way out of this loop. Every other result opens one of
            ' the two forms below and then shows the options dialog again.
            If FrmRegContab5.DialogResultCode = 3 Then Exit Do
            owner.Refresh()
            ' IsPrimaNotaMode chooses the target: AccountOperationsForm when it is False, and
            ' JournalEntryForm's MainForm when it is True.
            If FrmRegContab5.IsPrimaNotaMode = False Then

                Dim FrmReg5Senza As New AccountOperations.AccountOperationsForm
                With FrmReg5Senza
                    .OpenedFromDetail = FrmRegContab5.IncludeBrogliaccio
                    .StartNumberText = FrmRegContab5.StartNumber
                    ._filterTextFour = FrmRegContab5.EndNumber
                    ._flagTen = FrmRegContab5.IncludeNumRiga
                    ._flagSeven = FrmRegContab5.IncludeDeskAgg
                    .ShowHeaders = FrmRegContab5.IncludePageNumber
                    ._flagTwo = FrmRegContab5.IncludePrimaNota
                    ._filterTextOne = FrmRegContab5.StartDateText
                    ._endCode = FrmRegContab5.EndDateText
                    .ColumnCount = FrmRegContab5.PageNumber
                    ._flagEight = FrmRegContab5.IncludeAllegati
                    ._flagFour = FrmRegContab5.IncludeNumOperazione
                    ._flagOne = FrmRegContab5.IncludeTipoOperazione
                    ._flagFive = FrmRegContab5.IncludeProgressivi
                    ._flagSix = FrmRegContab5.IncludeProtIva

                    ' chkNumDoc is set to the opposite of IncludeNumOperazione.
                    If FrmRegContab5.IncludeNumOperazione Then .chkNumDoc.Checked = False Else .chkNumDoc.Checked = True

                    .ShowDialog(owner)
                End With

            Else
                ' If the field is not editable, the entry form is skipped and the options dialog
                ' is shown again.
                If Activation.LicenseChecks.IsFieldEditable(Resources2.StringTable.GetString2(252476), False) = False Then
                    Continue Do
                End If
                Dim frmCausale5 As New JournalEntryForms.MainForm
                frmCausale5.ShowLastColumn = FrmRegContab5.IncludeNumRiga
                frmCausale5.PrintSummary = FrmRegContab5.IncludePageNumber
                frmCausale5.ApplyFilter = FrmRegContab5.IncludePrimaNota
                frmCausale5.FilterDate = FrmRegContab5.StartDateText
                frmCausale5.FilterCode = FrmRegContab5.EndDateText
                frmCausale5.FirstPageNumber = FrmRegContab5.PageNumber
                frmCausale5.ShowAmountColumn = FrmRegContab5.IncludeNumOperazione
                frmCausale5.ShowCodeColumn = FrmRegContab5.IncludeTipoOperazione
                frmCausale5.ExtraOption = FrmRegContab5.IncludeProgressivi
                frmCausale5.AllowEdit = FrmRegContab5.IncludeProtIva

                frmCausale5.ShowDialog(owner)
            End If
        Loop

        EndStep()

    End Sub

    Private Sub RunFilterPreview()
        BeginStep()

        Dim sFiltro, sTipo, sOrdine, sCliFor As String
        ' The report range starts from AppState.CurrencyCode and CurrencySymbol, as in
        ' RunJournalBook.
        Dim sDtIniz As String = SessionState.AppState.CurrencyCode
        Dim sDtFine As String = SessionState.AppState.CurrencySymbol
        Dim bIncludiZero As Boolean

        Dim frmOpzioni As New ReportDialogs.ReportOptionsDialog
        With frmOpzioni
            .IsEmbedded = False
            .ShowDialog()
        End With

        ' Exit code 27 (Escape) cancels the dialog, and in that case no balance form is built.
        If frmOpzioni.ExitCode <> 27 Then
            sTipo = frmOpzioni.ReportType
            sOrdine = frmOpzioni.SortOrder
            sFiltro = frmOpzioni.ReportFilter
            sCliFor = frmOpzioni.ClientType
            bIncludiZero = frmOpzioni.IncludeZeroBalances

            Dim frmSaldi As New LedgerBalances.LedgerBalanceForm
            frmSaldi._startDateText = sDtIniz
            frmSaldi._endDateText = sDtFine
            ' The balance form's options are set while it is hidden, and SetReportName runs before
            ' ShowDialog.
            frmSaldi.Visible = False
            frmSaldi.ReportMode = sCliFor
            frmSaldi._isFilterEnabled = bIncludiZero
            frmSaldi.SetReportName(sOrdine)
            frmSaldi.ShowDialog()

            EndStep()
        End If
    End Sub

    Private Sub OnProtocolClick(sender As Object, e As EventArgs) Handles cmdScadClienti.Click
        RunCustomerSchedule(Me)
    End Sub

    ''' <summary>The customers' due dates over owner (also the searches page's cmdScadClienti).</summary>
    Friend Shared Sub RunCustomerSchedule(owner As Form)
        ' The license gate is checked before BeginStep, so a failed check leaves the method before
        ' the step begins.
        If Activation.LicenseChecks.IsFieldEditable(Resources2.StringTable.GetString2(104054), False) = False Then Exit Sub
        BeginStep()

        Dim frmScadC As New Accounting3.AccountingForm
        ' The customer and supplier schedules share AccountingForm and the same license key, and
        ' they differ only in the OperationMode string set here before LoadPeriods.
        frmScadC.OperationMode = Resources2.StringTable.GetString2(58)
        frmScadC.LoadPeriods()
        frmScadC.ShowDialog(owner)

        EndStep()
    End Sub

    Private Sub OnProtocolAltClick(sender As Object, e As EventArgs) Handles cmdScadeForni.Click
        RunSupplierSchedule(Me)
    End Sub

    ''' <summary>The suppliers' due dates over owner (also the searches and suppliers pages' cmdScadeForni).</summary>
    Friend Shared Sub RunSupplierSchedule(owner As Form)
        If Activation.LicenseChecks.IsFieldEditable(Resources2.StringTable.GetString2(104054), False) = False Then Exit Sub

        BeginStep()

        Dim frmScadF As New Accounting3.AccountingForm
        ' This OperationMode string marks the supplier schedule, and it is set before LoadPeriods
        ' in the same way as in RunCustomerSchedule.
        frmScadF.OperationMode = Resources2.StringTable.GetString2(330)
        frmScadF.LoadPeriods()
        frmScadF.ShowDialog(owner)

        EndStep()
    End Sub
    Private Sub OnPlaceholderClick(sender As Object, e As EventArgs) Handles cmdConfig.Click
    End Sub
End Class
End Namespace
