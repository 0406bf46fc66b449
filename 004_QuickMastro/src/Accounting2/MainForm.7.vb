' Wires main-form buttons to the dialogs and report flows of the accounting area. Most handlers
' share one shape: optional ValidateItemCode gate checks, then BeginStep, then build and configure
' a form, show it modally, and finally EndStep. Several flows loop with GoTo labels, reopening a
' dialog until a flag matches or an exit code of 27 tells them to stop. Values from AppState and
' strings fetched from StringTable by numeric key are set on forms before ShowDialog. Some values
' chosen in a dialog are read back afterwards to drive the next pass.
Imports QuickMastro
Imports Resources2
Imports SessionState

Namespace Accounting2
Partial Friend Class MainForm
    Inherits Form

    ''' <summary>
    ''' Plain modal launcher bracketed by BeginStep and EndStep; OpenAccountingReversal also calls
    ''' this handler directly with Nothing arguments.
    ''' </summary>
    Private Sub OpenTelematicsServices(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSDI.Click
        BeginStep()

        Dim f As New frm_FTE_ServiziTelematici
        f.ShowDialog(Me)

        EndStep()

    End Sub

    Private Sub OpenReportDialog(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnRegistroMagazzino.Click

        BeginStep()

        Dim f As New VatRegisters2.VatRegisterForm
        f.ShowDialog(Me)
        EndStep()

    End Sub


    Private Sub OpenMarginReport(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnMargineSuVendite.Click
        BeginStep()

        Dim f As New VatRegisterReports.VatRegisterForm
        f.ShowDialog(Me)
        EndStep()
    End Sub

    Private Sub OpenParametersDialog(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Button2.Click
        BeginStep()

        Dim f As New TrimesterForms.DeclarationForm
        ' The form receives two AppState texts before ShowDialog, so these assignments must stay
        ' ahead of the modal call to be in place while the dialog is open.
        f.FirstText = AppState.DisplayFooterText
        f.SecondText = AppState.PeriodEndText
        f.ShowDialog(Me)
        EndStep()
    End Sub

    Private Sub OpenPeriodReport(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnRegVenditeFatturazione.Click
        BeginStep()

        Dim f As New App.VatRegister.InvoiceExportForm
        f._vatNumberFilter = AppState.DisplayFooterText
        f.DateStamp = AppState.PeriodEndText
        ' The same string-table entry serves as export file name and as the argument to
        ' SetReportMode, and ActionMode2 is set to 1 before SetReportMode runs.
        f._exportFileName = StringTable.GetString2(54278)
        f.ActionMode2 = 1
        f.SetReportMode(StringTable.GetString2(54278))
        f.ShowDialog(Me)
        EndStep()

    End Sub

    ''' <summary>
    ''' Shows an information message only when AppState.IsAutoSave is True and does nothing
    ''' otherwise; RunSelectionWorkflow and RunInputWizard call it before their dialogs.
    ''' </summary>
    Public Sub ShowLicenseWarning()

        If AppState.IsAutoSave Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(1064228), MsgBoxStyle.Information, StringTable.GetString2(1720))
        End If

    End Sub

    Private Sub RunSelectionWorkflow(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnBilancio.Click
        ' Both ValidateItemCode checks run before BeginStep, so a failed check exits with no step
        ' opened and no EndStep needed.
        If Not ApolloChecks.ApolloValidator.ValidateItemCode(StringTable.GetString2(1056248)) Then Exit Sub
        If Not ApolloChecks.ApolloValidator.ValidateItemCode(StringTable.GetString2(461254)) Then Exit Sub
        BeginStep()
        ShowLicenseWarning()

' Loop label: each pass builds a new BalanceSheetForm, fills it through BuildBalanceReport and
' shows it. The loop repeats while AppState.RepeatFlag equals the table string after the dialog
' closes, and EndStep runs once, after the final pass.
Rifaccio:
        Dim f As New BalanceReports2.BalanceSheetForm
        BalanceReports.BalanceReportBuilder.BuildBalanceReport(f)
        f.ShowDialog()
        If AppState.RepeatFlag = StringTable.GetString2(305036) Then GoTo Rifaccio

        EndStep()

    End Sub

    ''' <summary>
    ''' Same two-check gate as btnBilancio before the step opens; ShowBalanceSheet does the work
    ''' between BeginStep and EndStep.
    ''' </summary>
    Private Sub RunFinalization(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnBilancioCEE.Click
        If Not ApolloChecks.ApolloValidator.ValidateItemCode(StringTable.GetString2(1056248)) Then Exit Sub
        If Not ApolloChecks.ApolloValidator.ValidateItemCode(StringTable.GetString2(461254)) Then Exit Sub
        BeginStep()

        ShowBalanceSheet()

        EndStep()

    End Sub

    ''' <summary>
    ''' Asks for one of three layouts through a ChoiceDialogForm, then builds and shows an
    ''' XbrlExportForm set up for that choice. Results 1, 2 and 3 pick the layout; any other result
    ''' skips straight to EndStep, and a result of 27 also sets _currentMode to 3 first.
    ''' </summary>
    Private Sub RunInputWizard()

        Call ShowLicenseWarning()

        Dim nomeForm As String
        Dim mU As Short
        Dim d As String
        Dim pIndexPagina As Short
        Dim f As New ChoiceDialog.ChoiceDialogForm
        mU = 1
        nomeForm = StringTable.GetString2(1064536)
        f.Text = StringTable.GetString2(1064618)
        f.ShowMessage(nomeForm, 800, 4, 140, 40, StringTable.GetString2(1064662), StringTable.GetString2(1064688), StringTable.GetString2(1064716), StringTable.GetString2(1064734), "")
        f.ShowDialog()
        mU = f.Result
        If f.Result = 27 Then _currentMode = 3
        f.Close()
        If mU = 1 Or mU = 2 Or mU = 3 Then


            ' The error handler is installed only from here, so failures in the choice dialog
            ' above are not routed to RunInputWizard_Error.
            On Error GoTo RunInputWizard_Error
            _currentFilter = 0
            _currentMode = 0

            Dim appo As New FinancialStatements.XbrlExportForm
            appo.SSTabCEE.Visible = False
            appo.SSTabCEE.TabPages(3).Visible = False
            'Filtro sul tipo di stampa
            If mU = 1 Then appo.ExportMode = StringTable.GetString2(50556) 'CEE
            If mU = 2 Then appo.ExportMode = StringTable.GetString2(254296) 'CEE Ordinario
            If mU = 3 Then appo.ExportMode = StringTable.GetString2(732506) 'Abbreviato
            Call appo.ConfigureReportMode()

            If (DataMaintenance.DatabaseMaintenance.ReadStoredValue() = StringTable.GetString2(106)) And 0 Then
                GoTo PulitoMrForm
            End If

            ' Layout 1 builds the grid on FlexPrint. Removing TabPages(3) twice drops the pages
            ' first at indices 3 and 4, because after the first removal the old index 4 shifts
            ' down to 3.
            If mU = 1 Then
                appo.SSTabCEE.TabPages(4).Visible = False 'tolgo la parte delle classificazioni
                d = ReportGrid.ReportBuilder.BuildBalanceGrid(appo.FlexPrint, StringTable.GetString2(480), True, False)
                ' Val turns the returned code into a number; only -1 closes the form without
                ' showing it, while a non-numeric string gives 0 and continues.
                If Val(d) <> -1 Then
                    BalanceReports.BalanceReportBuilder.ValidateRecords()
                    appo.BaseCode = d
                    pIndexPagina = FinancialReports.ReportBuilder.GenerateReport(appo.FlexPrint, appo.flexRiclassi, appo.flexIndici, d, StringTable.GetString2(50556))
                    appo.SSTabCEE.TabPages.Remove(appo.SSTabCEE.TabPages(3))
                    appo.SSTabCEE.TabPages.Remove(appo.SSTabCEE.TabPages(3))
                    appo.FrameRicla.Visible = True
                    appo.Text = StringTable.GetString2(1064750)
                    appo.FlexPrint.Visible = True
                    appo.SSTabCEE.Visible = True
                    appo.ShowDialog()
                    GoTo PulitoMrForm
                Else
                    appo.Close()
                End If

            End If


            ' Layout 2 builds the grid on flexOrdinario, then takes d from
            ' CodeResolver.BuildReport on FlexPrint; only that second value is tested and stored
            ' in BaseCode, and only tab 4 is removed.
            If mU = 2 Then
                appo.SSTabCEE.TabPages(3).Visible = True
                appo.SSTabCEE.TabPages(4).Visible = False 'nascondo la pagina delle classificazione

                d = ReportGrid.ReportBuilder.BuildBalanceGrid(appo.flexOrdinario, StringTable.GetString2(480), False, False)
                d = App.Reports.CodeResolver.BuildReport(appo.FlexPrint, StringTable.GetString2(480), False)
                If Val(d) <> -1 Then
                    BalanceReports.BalanceReportBuilder.ValidateRecords()
                    appo.BaseCode = d
                    pIndexPagina = FinancialReports.ReportBuilder.GenerateReport(appo.FlexPrint, appo.flexRiclassi, appo.flexIndici, d, StringTable.GetString2(254296))
                    appo.FrameRicla.Visible = True
                    appo.Text = StringTable.GetString2(1064814)
                    appo.SSTabCEE.TabPages.Remove(appo.SSTabCEE.TabPages(4))
                    appo.SSTabCEE.Visible = True
                    appo.ShowDialog()
                    GoTo PulitoMrForm
                Else
                    appo.Close()
                End If
            End If

            ' Layout 3 makes no GenerateReport call and keeps FrameRicla hidden. The four removals
            ' take out old tabs 3 and 4, then old tabs 1 and 2; with tabs 0 to 4 present, only tab
            ' 0 remains.
            If mU = 3 Then
                appo.SSTabCEE.TabPages(3).Visible = True
                appo.SSTabCEE.TabPages(4).Visible = False 'nascondo la pagina delle classificazione
                d = ReportGrid.ReportBuilder.BuildBalanceGrid(appo.flexOrdinario, StringTable.GetString2(480), False, False)
                d = App.Reports.CodeResolver.ValidateGridEntries(appo.FlexPrint, StringTable.GetString2(480), False)
                If Val(d) <> -1 Then
                    BalanceReports.BalanceReportBuilder.ValidateRecords()
                    appo.BaseCode = d
                    appo.FrameRicla.Visible = False
                    appo.Text = StringTable.GetString2(1064880)
                    appo.SSTabCEE.TabPages.Remove(appo.SSTabCEE.TabPages(3))
                    appo.SSTabCEE.TabPages.Remove(appo.SSTabCEE.TabPages(3))
                    appo.SSTabCEE.TabPages.Remove(appo.SSTabCEE.TabPages(1))
                    appo.SSTabCEE.TabPages.Remove(appo.SSTabCEE.TabPages(1))
                    appo.SSTabCEE.Visible = True
                    appo.ShowDialog()
                    GoTo PulitoMrForm
                Else
                    appo.Close()
                End If
            End If

        End If
' Normal paths end here, whether a dialog was shown, the form was closed on -1, or the choice was
' outside 1 to 3.
PulitoMrForm:
        Call EndStep()
        Exit Sub

RunInputWizard_Error:

        ' Shows the error description and number; answering Yes runs Resume, which retries the
        ' failing statement, otherwise the default XbrlExportForm instance is closed and the
        ' method returns.
        If MsgBoxOverrides.MsgBox(StringTable.GetString2(1064936) & Err.Description & StringTable.GetString2(480) & CStr(Err.Number) & StringTable.GetString2(1065002), MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
            Resume
        End If

        My.Forms.XbrlExportForm.Close()


    End Sub

    ''' <summary>
    ''' The same two checks gate this handler before BeginStep opens the step.
    ''' </summary>
    Private Sub OpenProgressDialog(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnCentriCostoRicavo.Click
        If Not ApolloChecks.ApolloValidator.ValidateItemCode(StringTable.GetString2(1056248)) Then Exit Sub
        If Not ApolloChecks.ApolloValidator.ValidateItemCode(StringTable.GetString2(461254)) Then Exit Sub
        BeginStep()

        Dim f As New CostAllocation.CostAllocationForm
        ' BuildReport runs before the form is shown; when it leaves DisplayMode at 27 the dialog
        ' is skipped and only EndStep runs.
        f.BuildReport()
        If f.DisplayMode <> 27 Then
            f.ShowDialog()
        End If
        EndStep()

    End Sub
    Private Sub OpenExportData(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnEsportaDati.Click
        BeginStep()

        Dim f As New ClientSupplierExport.ExportForm
        f.ShowDialog(Me)
        EndStep()
    End Sub

    Private Sub OpenAccountingReversal(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnInversioneContab.Click
        BeginStep()

        Dim f As New frm_FTE_InversioneContabile
        f.ShowDialog(Me)
        ' When pubOpenNext equals the table string, the flow goes straight into the telematics
        ' dialog, which runs its own BeginStep and EndStep; otherwise this step is closed here.
        If f.pubOpenNext = StringTable.GetString2(938114) Then
            OpenTelematicsServices(Nothing, Nothing)
        Else
            EndStep()
        End If

    End Sub
    Private Sub RunPrintLoop(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnPartitario.Click
        RunLedgerBook()
    End Sub

    ''' <summary>The ledger book print loop (also the VAT page's btnLibroMastro).</summary>
    Friend Shared Sub RunLedgerBook()
        ' The same LedgerPrintForm is reopened each pass, prefilled with the previous pass's
        ' ledger range and texts, while a new ReportForm is built for each pass. The loop ends
        ' only when the dialog's _exitCode is 27.
        BeginStep()

        Dim D1 As String
        Dim D2 As String
        Dim D3 As String

        ' Start values come from AppState.CurrencyCode and AppState.CurrencySymbol; after the
        ' first pass these variables hold the texts last returned by the dialog.
        Dim DATAINIZIO As String = AppState.CurrencyCode
        Dim DATAFINE As String = AppState.CurrencySymbol

        Dim fromconto As String
        Dim toconto As String, Tipoconto As String
        Dim numPagina As String
        Dim numeraPagine As Boolean
        Dim inclag As Boolean
        Dim intestazione As Boolean
        Dim IndexMastroStart As Integer
        Dim IndexMastroEnd As Integer
        Dim dList As New LedgerReports.Dialogs.LedgerPrintForm

        IndexMastroStart = 0
        ' The first pass covers every ledger. With 5 items the range is index 0 to 4.
        IndexMastroEnd = dList.comboMastroEnd.Items.Count - 1

Inizio:

        Dim mAllReturn As New GridReports2.ReportForm

        With dList
            ' When UnitOfMeasure matches the table string, chkProtIVA is unchecked and disabled
            ' before the dialog is shown.
            If AppState.UnitOfMeasure = StringTable.GetString2(360) Then
                .chkProtIVA.Enabled = False
                .chkProtIVA.Checked = False
            End If
            .comboMastroStart.SelectedIndex = IndexMastroStart
            .comboMastroEnd.SelectedIndex = IndexMastroEnd
            .mskData1.Text = DATAINIZIO
            ._startDateText = DATAINIZIO
            .mskData2.Text = DATAFINE
            ._endDateText = DATAFINE
            .ShowDialog()
            fromconto = ._startLedger
            toconto = ._endLedger
            DATAINIZIO = ._startDateText
            DATAFINE = ._endDateText
            Tipoconto = ._docType
            numeraPagine = ._pageNumberEnabled
            numPagina = CStr(._pageNumber)
            inclag = ._vatProtectedFlag
            intestazione = ._headerFlag
            ' Reading the combo indexes back makes the next pass open on the same range; picking
            ' indexes 2 to 3 reopens at 2 to 3 instead of the full range.
            IndexMastroStart = .comboMastroStart.SelectedIndex
            IndexMastroEnd = .comboMastroEnd.SelectedIndex
        End With

        'intercetto l'uscita
        If dList._exitCode <> 27 Then

            D1 = dList._newPageFlag
            D2 = dList._alphabeticFlag
            D3 = dList._reportName

            With mAllReturn
                ' _progressiveFlag drives both HidePriceColumn and LandscapeMode, and the form
                ' stays hidden until STAMPA or ShowDialog.
                .HidePriceColumn = dList._progressiveFlag
                .LandscapeMode = dList._progressiveFlag
                .ShowTotals = dList._openingBalanceFlag
                .ShowGridTitle = dList._counterpartFlag
                .ShowLastColumn = inclag
                .SortOrder = Tipoconto
                .ShowHeader = intestazione
                .ReportTitle = DATAINIZIO
                .ReportSubtitle = DATAFINE
                .ShowPageNumbers = dList.chkSaldiZero.Checked
                .FilterText = fromconto
                .GroupName = toconto
                .Visible = False
                .LoadReport(D2)
            End With
            ' When the report name D3 equals the table string, the report goes through STAMPA with
            ' the new-page flag and page numbering; otherwise the report form is shown modally.
            If D3 = StringTable.GetString2(279914) Then
                mAllReturn.STAMPA(D1, numeraPagine, numPagina)
            Else
                mAllReturn.ShowDialog()
            End If

            ' Each completed pass returns to Inizio to show the print dialog again.
            GoTo Inizio
        Else
            GoTo Fine
        End If
Fine:
        EndStep()
    End Sub

    ''' <summary>
    ''' Forwards to RunInvoiceWorkflow with this form; no BeginStep or EndStep happens here.
    ''' </summary>
    Private Sub ExitApplication(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdIVAPeriodica.Click
        RunInvoiceWorkflow(Me)
    End Sub
End Class
End Namespace
