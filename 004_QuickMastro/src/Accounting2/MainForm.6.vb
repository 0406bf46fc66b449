' Runs the main window's command buttons and menu items, each of which opens a modal dialog or a
' loop of dialogs. When AppState.UnitOfMeasure equals string-table entry 360, the VAT, payment and
' import commands first ask for a period. The annual VAT command also switches the data set to
' that period and switches it back afterwards. BeginStep and EndStep bracket most handlers, and
' every early exit calls EndStep first so the pairs stay matched. RefreshLabels rewrites the
' header labels from AppState after the backup and update dialogs. The ledger search and payment
' commands repeat until the user cancels.
Imports System.Threading
Imports System.Windows.Forms.DataVisualization.Charting
Imports GemBox.Spreadsheet
Imports QuickMastro
Imports Resources2
Imports LocalizedStrings
Imports SessionState
Imports AmountTools
Imports BackupTool
Imports App.VatDetails
Imports Activation
Imports FileMigration
Imports AccountingUi
Imports Reporting
Imports ApolloGridReports
Imports App.Grids
Imports PeriodSelection
Imports PeriodSelection2
Imports VatAdjustment
Imports ApolloChecks
Imports AccountDialogs
Imports LedgerViewer
Imports EmailSender

Namespace Accounting2
Partial Friend Class MainForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns True unconditionally; no state is consulted.
    ''' </summary>
    Private Function IsAllowed() As Boolean
        IsAllowed = True
    End Function

    Private Sub ShowInfoMessage()
        On Error GoTo L0
        Exit Sub
L0:
        ' Shows the pending Err.Description in an information box titled with string-table entry
        ' 1720.
        MsgBoxOverrides.MsgBox(Err.Description, MsgBoxStyle.Information, StringTable.GetString2(1720))
    End Sub

    ''' <summary>
    ''' Moves the form to the top-left corner of the monitor under the mouse cursor. It then returns
    ''' False if that monitor is narrower than 1024 or shorter than 590 pixels. For example,
    ''' 1366x768 gives True, while 800x600 fails on width and 1280x576 fails on height.
    ''' </summary>
    Public Function CheckScreenSize() As Boolean
        Me.Location = New Point(System.Windows.Forms.Screen.FromPoint(System.Windows.Forms.Cursor.Position).Bounds.Left, System.Windows.Forms.Screen.FromPoint(System.Windows.Forms.Cursor.Position).Bounds.Top)
        Dim DimX As Short = System.Windows.Forms.Screen.FromPoint(System.Windows.Forms.Cursor.Position).Bounds.Width
        Dim DimY As Short = System.Windows.Forms.Screen.FromPoint(System.Windows.Forms.Cursor.Position).Bounds.Height

        CheckScreenSize = True
        'siccome non riesco a cambiare monitor devo impedire che parta
        If (DimX < 1024) Then CheckScreenSize = False
        If (DimY < 590) Then CheckScreenSize = False

        Exit Function

    End Function

    ''' <summary>
    ''' Opens the backup dialog modally, then rereads AppState into the header labels once it
    ''' closes.
    ''' </summary>
    Private Sub OnSettingsButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdBackup.Click
        ResetState()

        Dim BaCu = New BackupForm

        BaCu.ShowDialog(Me)

        RefreshLabels()

    End Sub

    ''' <summary>
    ''' End stops the process immediately after ExitApplication, so no code after a click on this
    ''' button runs. CheckForUpdates relies on this through PerformClick.
    ''' </summary>
    Private Sub OnExitButtonClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        AppHelpers.ExitApplication(True, "")
        End

    End Sub
    ''' <summary>
    ''' Empty; it is called before the backup and update dialogs.
    ''' </summary>
    Private Sub ResetState()

    End Sub
    ''' <summary>
    ''' Builds the header texts from AppState. CurrencyCode and CurrencySymbol are used here as the
    ''' start and end dates of the archive period, each formatted by BuildDateFromInput and joined
    ''' by separator entry 59918.
    ''' </summary>
    Private Sub RefreshLabels()

        lblAnno.Text = StringTable.GetString2(59736) & AppState.ArchiveYear

        lblPeriodo.Text = AppHelpers.BuildDateFromInput(AppState.CurrencyCode) & StringTable.GetString2(59918) & AppHelpers.BuildDateFromInput(AppState.CurrencySymbol)

        lblAnnoArchivi.Text = AppState.ArchiveYear
        lblAzienda.Text = AppState.SpacerThirty

        ' The active period starts from a string-table entry and ends at AppState.ActivePeriodEnd,
        ' with both formatted the same way as the archive period.
        lblPeriodoAttivo.Text = ResourceStrings.LookupValue04 & AppHelpers.BuildDateFromInput(StringTable.GetString2(218702)) & StringTable.GetString2(59918) & AppHelpers.BuildDateFromInput(AppState.ActivePeriodEnd)

    End Sub

    ''' <summary>
    ''' Opens the VAT rate form. Before the modal show it is hidden, marked IsClosing, given a
    ''' preset SelectedCode and filled through PopulateForm.
    ''' </summary>
    Public Sub OpenArchiveDialog(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles mnuAliqIVA.Click
        Dim Frm As New VatRateForm
        Frm.Hide()
        Frm.IsClosing = True
        Frm.SelectedCode = StringTable.GetString2(387408)
        Frm.PopulateForm()

        Frm.ShowDialog(Me)

    End Sub

    Private Sub OnUpdateCheckClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAggiornamenti.Click
        CheckForUpdates()
    End Sub


    ''' <summary>
    ''' Downloads a line of text from LicenseChecks.BuildTag and compares it numerically with
    ''' LicenseChecks.AppName. Any failure, such as a network error, is caught and its message
    ''' shown, after which the labels are still refreshed.
    ''' </summary>
    Private Sub CheckForUpdates()
        ResetState()

        Try
            Dim WebClient As Net.WebClient = New Net.WebClient
            Dim Versione As String = WebClient.DownloadString(LicenseChecks.BuildTag) 'Line of text

            ' Val reads only the leading number. For example, "5.2 build" gives 5.2, which beats
            ' "5.1" and triggers the offer. Text with no leading digits gives 0, so no update is
            ' offered.
            If Val(Versione) > Val(LicenseChecks.AppName) Then
                If MsgBoxOverrides.MsgBox(Versione & StringTable.GetString2(1059340), MsgBoxStyle.Question + MsgBoxStyle.YesNo, StringTable.GetString2(1720)) = vbYes Then

                    System.Diagnostics.Process.Start(LicenseChecks.RenewUrl)
                    ' Clicking Exit ends the process, so RefreshLabels below is not reached when
                    ' the user accepts the update.
                    cmdExit.PerformClick()

                End If
            Else
                MsgBoxOverrides.MsgBox(StringTable.GetString2(1059568), MsgBoxStyle.Information, StringTable.GetString2(1720))
            End If
        Catch ex As Exception
            MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.OkOnly, "")
        End Try

        RefreshLabels()
    End Sub

    ''' <summary>
    ''' Produces the annual VAT report. It gathers options from frmAskIVA_Annuale, fills the grids
    ''' of a new AccountingMainForm according to those options, and then shows it.
    ''' </summary>
    Private Sub OnStartProcessing(ByVal Sender As Object, ByVal e As System.EventArgs) Handles cmdIVAAnnuale.Click
        BeginStep()

        Dim LocS As String = ""
        Dim LocP As String = ""
        Dim bEsisteRecord As Boolean = False

        '############## AGGIUNTA PER CREARE UN RECORD IN FILE DATA
        If AppState.UnitOfMeasure = StringTable.GetString2(360) Then
            ' In period mode the user picks a period. On success the data set is switched to entry
            ' 106 using LocS and LocP, and bEsisteRecord remembers the switch. A cancel ends the
            ' step and leaves without touching the data set.
            If (FileMigrator.PromptAndRunPeriod(LocS, LocP, False)) Then
                bEsisteRecord = True
                FileMigrator.SwitchDataSet(StringTable.GetString2(106), LocS, LocP)
            Else
                EndStep()
                Exit Sub
            End If
        End If

        AppHelpers.ReviewRecordDifferences()

        Dim LocTB As String
        LocTB = StringTable.GetString2(360)
        _currentMode = 0

        ' frmAskIVA_Annuale is the default form instance, so its result properties are read after
        ' it closes.
        frmAskIVA_Annuale.ShowDialog(Me)

        Dim AskResult As Short = frmAskIVA_Annuale.ResultCode
        Dim PageOr As Boolean = frmAskIVA_Annuale.PortraitOrientation
        Dim fNoDC As Boolean = frmAskIVA_Annuale.NoDebitCredit
        Dim LandOr As Boolean = frmAskIVA_Annuale.LandscapeOrientation

        Dim IvaAnnuale As New AccountingMainForm
        IvaAnnuale._month = frmAskIVA_Annuale.SelectedMonth
        IvaAnnuale._isPrinted = frmAskIVA_Annuale.IsPrinted
        IvaAnnuale._isExported = frmAskIVA_Annuale.IsExported

        IvaAnnuale.cmdComLiqPerXML.Visible = False
        IvaAnnuale.cmdGCIVA.Visible = False

        'IL VALORE -1 INDICA LA LINEA A 0 DI SINISTRA IL LOR PASSATO DOVREBBE ESSERE IL MENUIDX CHE CHIAMA LA FUNZIONE
        If AskResult <> 3 Then
            Dim StartCheck As String
            Dim EndCheck As String

            FlexGridHelper.ExportGridData(IvaAnnuale.FlexGrid, StringTable.GetString2(670910), _currentMode, LocTB, PageOr, LandOr, -1)

            ' The allocation report is filled only when at least one of these four layout flags is
            ' set. StartCheck and EndCheck take characters 7 to 10 of CurrentDateTimeText, which
            ' is the year in a dd/mm/yyyy text, after two string-table prefixes.
            If AppState.IsLandscape Or AppState.ShowPageNumbers Or AppState.ShowLogo Or AppState.ShowDateStamp Then
                StartCheck = StringTable.GetString2(273218) & Mid(AppState.CurrentDateTimeText, 7, 4)
                EndCheck = StringTable.GetString2(265356) & Mid(AppState.CurrentDateTimeText, 7, 4)
                AllocationReport.PopulateReportGrid(IvaAnnuale.FlexGrid, False, StartCheck, EndCheck)

                AllocationReport.FillReportGrid(IvaAnnuale.FlexGrid, False, StartCheck, EndCheck)
            End If

            If fNoDC Then
                FlexGridHelper.GenerateTallyReport((IvaAnnuale.FlexGrid))
            End If

            ' Any _currentMode other than 3 builds the tabs and shows the form. A value of 3 only
            ' shows the exclamation message.
            If _currentMode <> 3 Then
                IvaAnnuale.cmdPagamenti.Visible = False

                StartCheck = StringTable.GetString2(273218) & Mid(AppState.CurrentDateTimeText, 7, 4)
                EndCheck = StringTable.GetString2(265356) & Mid(AppState.CurrentDateTimeText, 7, 4)


                ' The printed and exported flags are independent, so both tabs can be enabled and
                ' filled in the same run.
                If IvaAnnuale._isPrinted = True Then
                    IvaAnnuale.EnableTabOne()
                    GridReferenceHelpers.BuildReportGrid(IvaAnnuale, StartCheck, EndCheck, 0)
                End If
                If IvaAnnuale._isExported = True Then
                    IvaAnnuale.EnableTabTwo()
                    StartCheck = StringTable.GetString2(273218) & Mid(AppState.CurrentDateTimeText, 7, 4)
                    EndCheck = StringTable.GetString2(265356) & Mid(AppState.CurrentDateTimeText, 7, 4)
                    GridReferenceHelpers.FillIntrastatReport(IvaAnnuale, StartCheck, EndCheck, 0)
                End If
                If AppState.ReportOwnerText = StringTable.GetString2(106) Then
                    IvaAnnuale.ShowVatDiffButton()
                End If
                ' The grids are initialised after the tab data is loaded and before the summary is
                ' filled.
                IvaAnnuale.InitializeFlexGrids()

                ' The summary grid is filled only in portrait orientation and when
                ' AppState.IsPrepaid is False. Prepaid configurations get an information box
                ' instead.
                If PageOr = True Then
                    If AppState.IsPrepaid = False Then
                        IvaAnnuale.FillSummaryGrid()
                    Else
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(1091474), MsgBoxStyle.Information, StringTable.GetString2(1720))
                    End If
                End If

                IvaAnnuale.ShowDialog(Me)
            Else
                MsgBoxOverrides.MsgBox(StringTable.GetString2(1091756), MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) 'la configurazione del programam non prevede un metodo iva definitivo
            End If
        End If

        ' The data set is restored to entry 100 only if the earlier switch happened, so a
        ' non-period run never switches.
        If AppState.UnitOfMeasure = StringTable.GetString2(360) And bEsisteRecord = True Then
            FileMigrator.SwitchDataSet(StringTable.GetString2(100), "", "")
        End If

        EndStep()
    End Sub

    ''' <summary>
    ''' Empty, like EndStep; both are kept paired around the command handlers.
    ''' </summary>
    Private Shared Sub BeginStep()

    End Sub

    Private Shared Sub EndStep()

    End Sub

    ''' <summary>
    ''' Takes the year from characters 7 to 10 of AppState.CurrencyCode. In period mode PeriodDialog
    ''' replaces it with the year of FromPeriod, and any ResultCode other than 0 cancels. The loop
    ''' then asks for a period and shows the matching VAT adjustment until PeriodForm returns 3.
    ''' </summary>
    Private Sub OnPaymentsClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnVersamentiIVA.Click
        BeginStep()

        Dim VaiaRisultati As Integer
        Dim StartCheck As String

        StartCheck = Mid(AppState.CurrencyCode, 7, 4)

        If AppState.UnitOfMeasure = StringTable.GetString2(360) Then
            Dim StrpData1, StrData2 As String
            Dim selected = New PeriodDialog
            selected.ShowDialog(Me)
            VaiaRisultati = selected.ResultCode
            StrpData1 = selected.FromPeriod
            StrData2 = selected.ToPeriod
            selected = Nothing

            Select Case VaiaRisultati
                Case 0
                    StartCheck = Mid(StrpData1, 7, 4)
                Case Else
                    EndStep()
                    Exit Sub
            End Select
        End If

        Do
            Dim Frm As New PeriodForm
            Frm.YearSuffix = StartCheck
            Frm.ShowDialog(Me)

            ' The adjustment form is created before the result is checked, so the cancel branch
            ' disposes it too.
            Dim conti = New VatAdjustmentForm
            conti.FiscalCode = StartCheck
            ' Characters 4 and 5 of SelectedEnd are the month, so a dd/mm/yyyy end date of
            ' 30/06/... gives "06".
            conti.PeriodCode = Mid(Frm.SelectedEnd, 4, 2) 'MESE DA STAMPARE
            conti.ReferenceCode = Frm.SelectedLabel + StringTable.GetString2(106850) + Frm.SelectedStart + StringTable.GetString2(59918) + Frm.SelectedEnd 'NOME FILE DA STAMPARE

            Select Case Frm.ResultCode
                Case 3
                    conti.Dispose()
                    Frm.Dispose()
                    Exit Do
                Case Else
                    conti.LoadFromArchive()
                    conti.ShowDialog(Me)
            End Select

            conti.Dispose()
            conti = Nothing
            Frm.Dispose()

        Loop

        EndStep()
    End Sub
    Private Sub OnImportQuickClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdImportQuickComanda.Click
        BeginStep()

        ImportQuickOrder()

        EndStep()
    End Sub

    ''' <summary>
    ''' The import range defaults to the two AppState date fields. In period mode the dialog's From
    ''' and To periods replace them, and any ResultCode other than 0 returns without opening the
    ''' import form.
    ''' </summary>
    Private Sub ImportQuickOrder()
        Dim VaiaRisultati As Integer
        Dim LocAnno As String
        Dim Data1 As String = AppState.CurrencyCode
        Dim Data2 As String = AppState.CurrencySymbol
        LocAnno = Mid(AppState.CurrencyCode, 7, 4)

        If AppState.UnitOfMeasure = StringTable.GetString2(360) Then
            Dim selected As New PeriodDialog
            selected.ShowDialog(Me)
            VaiaRisultati = selected.ResultCode
            Data1 = selected.FromPeriod
            Data2 = selected.ToPeriod
            selected = Nothing

            Select Case VaiaRisultati
                Case 0
                    LocAnno = Mid(Data1, 7, 4)
                Case Else
                    Exit Sub
            End Select
        End If

        Dim FrmImport As New frmImportQuickComanda
        FrmImport.mskData1.Text = Data1
        FrmImport.mskData2.Text = Data2
        FrmImport.ShowDialog(Me)

    End Sub

    Public Sub OnRegistryButtonClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMastrini.Click
        ShowLedgerSearch()

    End Sub

    ''' <summary>The ledger search loop (also the searches page's cmdMastrini).</summary>
    Public Shared Sub ShowLedgerSearch()
        ' The check runs before BeginStep, so returning here needs no EndStep. Each pass creates a
        ' new search form and ledger form. Filters from the previous pass are restored only when
        ' both of its dates were non-empty, so the first pass starts with the form's defaults.
        If Not ApolloValidator.ValidateItemCode(StringTable.GetString2(509112)) Then Exit Sub

        BeginStep()

        Dim LocGruppo As String
        Dim LocData1 As String = ""
        Dim LocData2 As String = ""
        Dim LocConto As String = ""
        LocGruppo = ""
        Dim LocImporto1, LocImporto2 As String
        Dim bFatVen, bFatAcq, bCorr, bMov, bInc, bPag, bProtIVA, bDataDoc, bSoloCEE, bSoloExtra, bSoloRevCharge As Boolean
        Dim LocDataProg As String

        Do
            Dim Ricerca As New DocumentSearchForm
            Dim Mast As New LedgerForm
            Ricerca._resultRecord = Mast

            If AppState.UnitOfMeasure = StringTable.GetString2(360) Then
                ' In period mode the VAT protocol box is disabled and cleared. The restore block
                ' below can still set its Checked state.
                Ricerca.chkProtIVA.Enabled = False
                Ricerca.chkProtIVA.Checked = False
            End If

            If LocData1 <> "" And LocData2 <> "" Then
                With Ricerca
                    .txtDataProg.Text = LocDataProg
                    .mskData1.Text = LocData1
                    ._dateFromText = LocData1
                    .mskData2.Text = LocData2
                    ._dateToText = LocData2
                    .mskConto.Text = LocConto
                    ._accountText = LocConto
                    ._groupText = LocGruppo
                    .mskGruppo.Text = LocGruppo
                    .SalesInvoiceCheck.Checked = bFatVen
                    .PurchaseInvoiceCheck.Checked = bFatAcq
                    .chkCorr.Checked = bCorr
                    .MovementsCheck.Checked = bMov
                    .chkInc.Checked = bInc
                    .PaymentsCheck.Checked = bPag
                    .chkProtIVA.Checked = bProtIVA
                    .chkDataDocumento.Checked = bDataDoc
                    .chkSOLOCEE.Checked = bSoloCEE
                    .chkSOLOEXTRA.Checked = bSoloExtra
                    .chkSOLOREVCHARGE.Checked = bSoloRevCharge
                    .mskImporto1.Text = LocImporto1
                    .mskImporto2.Text = LocImporto2
                    ._docTypeText = ""
                End With
            End If

            Ricerca.ShowDialog()

            ' Exit key 27, Escape, ends the loop. Any other key applies the filters, opens the
            ' ledger, and then returns to the search form.
            Select Case Ricerca.ExitKey
                Case 27
                    'USCITA
                    Exit Do
                Case Else
                    With Ricerca
                        Mast.FilterCategory2 = ._salesInvoices
                        Mast.FilterCategory3 = ._purchaseInvoices
                        Mast.FilterCategory1 = ._corrections
                        Mast.FilterCategory5 = ._movements
                        Mast.FilterCategory4 = ._receipts
                        Mast.FilterCategory6 = ._payments
                        Mast.FilterCategory7 = ._vatProtected
                        Mast.AlternateOrder = ._documentDate
                        Mast.FirstAccount = ._groupText
                        Mast.AccountCode = ._accountText
                        Mast.FirstDate = ._dateFromText
                        Mast.LastDate = ._dateToText
                        Mast.AmountFrom = ._amountFromText
                        Mast.AmountTo = ._amountToText
                        Mast.FilterCode = ._vatRateText
                        Mast.FilterCauseA = ._eceOnly
                        Mast.FilterCauseB = ._extraOnly
                        Mast.FilterCauseC = ._reverseChargeOnly
                        Mast.FilterValue = ._docTypeText

                        ' The flags are cleared and then set from the search form, so the next
                        ' pass sees exactly this pass's choices.
                        bFatVen = False
                        bFatAcq = False
                        bCorr = False
                        bMov = False
                        bInc = False
                        bPag = False
                        bProtIVA = False
                        bDataDoc = False
                        bSoloCEE = False
                        bSoloExtra = False
                        bSoloRevCharge = False

                        LocImporto1 = ._amountFromText
                        LocImporto2 = ._amountToText

                        If ._salesInvoices Then bFatVen = True
                        If ._purchaseInvoices Then bFatAcq = True
                        If ._corrections Then bCorr = True
                        If ._movements Then bMov = True
                        If ._receipts Then bInc = True
                        If ._payments Then bPag = True
                        If ._vatProtected Then bProtIVA = True
                        If ._documentDate Then bDataDoc = True
                        If ._eceOnly Then bSoloCEE = True
                        If ._extraOnly Then bSoloExtra = True
                        If ._reverseChargeOnly Then bSoloRevCharge = True

                        ' ExcludeOpening, the VAT rate and the document type reach the ledger but
                        ' are not kept for the next pass. The document type is cleared at each
                        ' restore.
                        Mast.ExcludeOpening = ._excludeOpening

                        LocData1 = Ricerca._dateFromText
                        LocData2 = Ricerca._dateToText
                        LocConto = Ricerca._accountText
                        LocGruppo = Ricerca._groupText
                        LocDataProg = Ricerca.txtDataProg.Text
                    End With

                    Mast.ShowDialog()
            End Select

        Loop

        EndStep()
    End Sub

    ''' <summary>
    ''' Opens the e-mail sender only when InvioMultiNoAllegatoPredef returns True. Otherwise it ends
    ''' the step and leaves.
    ''' </summary>
    Private Sub cmdSendEmail_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdSendEmail.Click
        BeginStep()

        Dim frm As New EmailSenderForm

        If frm.InvioMultiNoAllegatoPredef() = False Then
            EndStep()
            Exit Sub
        End If

        frm.ShowDialog(Me)

        EndStep()

    End Sub

    Private Sub OnFteImportClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdImportFEXML.Click
        RunFteImport(Me)
    End Sub

    ''' <summary>The e-invoice import over owner (also the suppliers page's cmdImportFEXML, which opens it on the received, purchase, invoices).</summary>
    Friend Shared Sub RunFteImport(owner As Form, Optional acquisti As Boolean = False)
        BeginStep()

        Dim FrmImport As New frm_FTE_Import_FTELE_XML
        FrmImport.pubIsAcquisti = acquisti
        FrmImport.ShowDialog(owner)

        EndStep()
    End Sub

End Class
End Namespace
