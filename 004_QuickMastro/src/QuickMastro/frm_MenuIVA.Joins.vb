Namespace QuickMastro
''' <summary>
''' The VAT page's buttons that had no handler, each joined to the job the old launcher
''' (Accounting2.MainForm) ran for it, with this page's Con_Menu/Menu_Exit/ImpostaActiveForm.
''' </summary>
Partial Public Class frm_MenuIVA
    Inherits System.Windows.Forms.Form

    ''' <summary>True while an ordinary register (btnRegVendite1/btnRegAcquisti) runs the
    ''' simplified register's steps: its options then show no simplified-register choices.</summary>
    Private _ordinaryRegister As Boolean

    Private Sub OpenOrdinaryRegister(sender As Object, e As MouseEventArgs) Handles btnRegVendite1.ClickButtonArea, btnRegAcquisti.ClickButtonArea
        _ordinaryRegister = True
        Try
            If sender Is btnRegAcquisti Then RunRegistryReportWithCheckClick(sender, e) Else RunRegistryReportClick(sender, e)
        Finally
            _ordinaryRegister = False
        End Try
    End Sub

    ''' <summary>F24 archive (its New F24 opens the F24 form).</summary>
    Private Sub OpenF24Archive(sender As Object, e As MouseEventArgs) Handles btnF24.ClickButtonArea
        Con_Menu()
        ImpostaActiveForm(New IvaRegistry.RegistryForm())
        Menu_Exit()
    End Sub

    ''' <summary>Reverse charge (old launcher's OpenAccountingReversal).</summary>
    Private Sub OpenAccountingReversal(sender As Object, e As MouseEventArgs) Handles btnInversioneContabile.ClickButtonArea
        Con_Menu()
        Dim f As New frm_FTE_InversioneContabile
        f.ShowDialog(Me)
        If f.pubOpenNext = Resources2.StringTable.GetString2(938114) Then
            Dim s As New frm_FTE_ServiziTelematici
            s.ShowDialog(Me)
        End If
        Menu_Exit()
    End Sub

    ''' <summary>Journal (old launcher's OnEditInvoiceLinesClick): the selection dialog, then the
    ''' journal or the first-entry book, until the dialog exits with 3.</summary>
    Private Sub OpenJournal(sender As Object, e As MouseEventArgs) Handles btnLibroGiornale.ClickButtonArea
        If Not ApolloChecks.ApolloValidator.ValidateItemCode(Resources2.StringTable.GetString2(1056248)) Then Exit Sub
        Con_Menu()
        Do
            Dim sel As New T6Y7eoOoOPJm5adUgaJ.frmLibroGiornale
            sel.StartDateText = SessionState.AppState.CurrencyCode
            sel.EndDateText = SessionState.AppState.CurrencySymbol
            If SessionState.AppState.UnitOfMeasure = Resources2.StringTable.GetString2(360) Then
                sel.chkProtIVA.Enabled = False
                sel.chkProtIVA.Checked = False
            End If
            sel.ShowDialog(Me)
            If sel.DialogResultCode = 3 Then Exit Do
            Me.Refresh()
            If sel.IsPrimaNotaMode = False Then
                Dim journal As New AccountOperations.AccountOperationsForm
                With journal
                    .OpenedFromDetail = sel.IncludeBrogliaccio
                    .StartNumberText = sel.StartNumber
                    ._filterTextFour = sel.EndNumber
                    ._flagTen = sel.IncludeNumRiga
                    ._flagSeven = sel.IncludeDeskAgg
                    .ShowHeaders = sel.IncludePageNumber
                    ._flagTwo = sel.IncludePrimaNota
                    ._filterTextOne = sel.StartDateText
                    ._endCode = sel.EndDateText
                    .ColumnCount = sel.PageNumber
                    ._flagEight = sel.IncludeAllegati
                    ._flagFour = sel.IncludeNumOperazione
                    ._flagOne = sel.IncludeTipoOperazione
                    ._flagFive = sel.IncludeProgressivi
                    ._flagSix = sel.IncludeProtIva
                    .chkNumDoc.Checked = Not sel.IncludeNumOperazione
                    .ShowDialog(Me)
                End With
            Else
                If Activation.LicenseChecks.IsFieldEditable(Resources2.StringTable.GetString2(252476), False) = False Then Continue Do
                Dim book As New JournalEntryForms.MainForm
                book.ShowLastColumn = sel.IncludeNumRiga
                book.PrintSummary = sel.IncludePageNumber
                book.ApplyFilter = sel.IncludePrimaNota
                book.FilterDate = sel.StartDateText
                book.FilterCode = sel.EndDateText
                book.FirstPageNumber = sel.PageNumber
                book.ShowAmountColumn = sel.IncludeNumOperazione
                book.ShowCodeColumn = sel.IncludeTipoOperazione
                book.ExtraOption = sel.IncludeProgressivi
                book.AllowEdit = sel.IncludeProtIva
                book.ShowDialog(Me)
            End If
        Loop
        Menu_Exit()
    End Sub

    ''' <summary>Ledger (old launcher's RunPrintLoop): the ledger print dialog keeps its choices
    ''' from pass to pass; each pass prints or shows a new report until the dialog exits with 27.</summary>
    Private Sub OpenLedger(sender As Object, e As MouseEventArgs) Handles btnLibroMastro.ClickButtonArea
        Con_Menu()
        Dim fromDate As String = SessionState.AppState.CurrencyCode
        Dim toDate As String = SessionState.AppState.CurrencySymbol
        Dim dList As New LedgerReports.Dialogs.LedgerPrintForm
        Dim startIndex As Integer = 0
        Dim endIndex As Integer = dList.comboMastroEnd.Items.Count - 1
        Do
            Dim report As New GridReports2.ReportForm
            With dList
                If SessionState.AppState.UnitOfMeasure = Resources2.StringTable.GetString2(360) Then
                    .chkProtIVA.Enabled = False
                    .chkProtIVA.Checked = False
                End If
                .comboMastroStart.SelectedIndex = startIndex
                .comboMastroEnd.SelectedIndex = endIndex
                .mskData1.Text = fromDate
                ._startDateText = fromDate
                .mskData2.Text = toDate
                ._endDateText = toDate
                .ShowDialog()
                fromDate = ._startDateText
                toDate = ._endDateText
                startIndex = .comboMastroStart.SelectedIndex
                endIndex = .comboMastroEnd.SelectedIndex
            End With
            If dList._exitCode = 27 Then Exit Do
            With report
                .HidePriceColumn = dList._progressiveFlag
                .LandscapeMode = dList._progressiveFlag
                .ShowTotals = dList._openingBalanceFlag
                .ShowGridTitle = dList._counterpartFlag
                .ShowLastColumn = dList._vatProtectedFlag
                .SortOrder = dList._docType
                .ShowHeader = dList._headerFlag
                .ReportTitle = fromDate
                .ReportSubtitle = toDate
                .ShowPageNumbers = dList.chkSaldiZero.Checked
                .FilterText = dList._startLedger
                .GroupName = dList._endLedger
                .Visible = False
                .LoadReport(dList._alphabeticFlag)
            End With
            If dList._reportName = Resources2.StringTable.GetString2(279914) Then
                report.STAMPA(dList._newPageFlag, dList._pageNumberEnabled, CStr(dList._pageNumber))
            Else
                report.ShowDialog()
            End If
        Loop
        Menu_Exit()
    End Sub

    ''' <summary>Periodic VAT settlement (old launcher's RunInvoiceWorkflow): the period options,
    ''' then the settlement for that period, until the options exit with 3 or the settlement with Esc.</summary>
    Private Sub OpenPeriodicSettlement(sender As Object, e As MouseEventArgs) Handles btnRescontoPeriodico.ClickButtonArea
        Con_Menu()
        Dim switched As Boolean = False
        Dim Tmp As Short
        If SessionState.AppState.UnitOfMeasure = Resources2.StringTable.GetString2(360) Then
            Dim dataFrom As String = "", dataTo As String = ""
            If Not FileMigration.FileMigrator.PromptAndRunPeriod(dataFrom, dataTo, False) Then GoTo Done
            switched = True
            FileMigration.FileMigrator.SwitchDataSet(Resources2.StringTable.GetString2(106), dataFrom, dataTo)
        End If
        AmountTools.AppHelpers.ReviewRecordDifferences()
        Do
            Dim frmG As New AccountingUi.AccountingMainForm
            Dim fFatture As New Invoicing.PrintOptions.PrintOptionsForm
            fFatture.ShowDialog()
            Tmp = fFatture.ExitCode
            Dim sDtIniz As String = fFatture.PeriodFrom
            Dim sDtFine As String = fFatture.PeriodTo
            Dim isVisibleIVAExigibilita As Boolean = fFatture.SkipPrompt
            Dim lAnno As Integer = Val(CStr(fFatture.RegistryIndex))
            With frmG
                .cmdGCIVA.Visible = True
                .ProtocolNumber = sDtIniz
                .DocumentDate = sDtFine
                ._month = Val(fFatture.txtNumPag.Text)
                ._year = lAnno
                ._isQuarterly = fFatture.PrintPageNumber
                ._vatNumber = fFatture.RegistryName
                ._isPrinted = fFatture.IncludeVatDetail
                ._isExported = fFatture.IncludeIntrastat
                fFatture.Close()
                Me.Refresh()
                If Tmp <> 3 Then
                    .FlexGrid.Visible = False
                    .ResizeLayout()
                    .FlexGrid.RowCount = 0
                    .FlexGrid.Clear()
                    ApolloGridReports.AllocationReport.WriteRow(.FlexGrid, Resources2.StringTable.GetString2(480), 0D, 0D, 0D, 0D, 0D, 0D, 0D, 0D, isVisibleIVAExigibilita, sDtIniz, sDtFine, lAnno)
                    If SessionState.AppState.IsLandscape Or SessionState.AppState.ShowPageNumbers Or SessionState.AppState.ShowLogo Or SessionState.AppState.ShowDateStamp Then
                        ApolloGridReports.AllocationReport.PopulateReportGrid(.FlexGrid, isVisibleIVAExigibilita, sDtIniz, sDtFine)
                        ApolloGridReports.AllocationReport.FillReportGrid(.FlexGrid, isVisibleIVAExigibilita, sDtIniz, sDtFine)
                    End If
                    .FlexGrid.Visible = True
                    If ._isPrinted Then
                        .EnableTabOne()
                        App.Grids.GridReferenceHelpers.BuildReportGrid(frmG, sDtIniz, sDtFine, lAnno)
                    End If
                    For i = .SSTab1.TabCount - 1 To 2 Step -1
                        .SSTab1.TabPages.RemoveAt(i)
                    Next
                    .cmdCreditoIVA.Visible = (Val(Mid(sDtIniz, 4, 2)) = 1)
                    .Text = Resources2.StringTable.GetString2(1125710)
                    .ShowDialog()
                    If .ExitCode = Keys.Escape Then Exit Do
                End If
            End With
        Loop Until Tmp = 3
Done:
        If switched Then FileMigration.FileMigrator.SwitchDataSet(Resources2.StringTable.GetString2(100), "", "")
        Menu_Exit()
    End Sub

    ''' <summary>Annual VAT (old launcher's OnStartProcessing): the annual options, then the annual
    ''' report with the grids the options ask for.</summary>
    Private Sub OpenAnnualVat(sender As Object, e As MouseEventArgs) Handles btnResocontoAnnuale.ClickButtonArea
        Con_Menu()
        Dim switched As Boolean = False
        If SessionState.AppState.UnitOfMeasure = Resources2.StringTable.GetString2(360) Then
            Dim dataFrom As String = "", dataTo As String = ""
            If Not FileMigration.FileMigrator.PromptAndRunPeriod(dataFrom, dataTo, False) Then GoTo Done
            switched = True
            FileMigration.FileMigrator.SwitchDataSet(Resources2.StringTable.GetString2(106), dataFrom, dataTo)
        End If
        AmountTools.AppHelpers.ReviewRecordDifferences()
        Dim ask As New Accounting2.frmAskIVA_Annuale
        ask.ShowDialog(Me)
        If ask.ResultCode <> 3 Then
            Dim IvaAnnuale As New AccountingUi.AccountingMainForm
            IvaAnnuale._month = ask.SelectedMonth
            IvaAnnuale._isPrinted = ask.IsPrinted
            IvaAnnuale._isExported = ask.IsExported
            IvaAnnuale.cmdComLiqPerXML.Visible = False
            IvaAnnuale.cmdGCIVA.Visible = False
            Reporting.FlexGridHelper.ExportGridData(IvaAnnuale.FlexGrid, Resources2.StringTable.GetString2(670910), 0, Resources2.StringTable.GetString2(360), ask.PortraitOrientation, ask.LandscapeOrientation, -1)
            Dim year As String = Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)
            Dim StartCheck As String = Resources2.StringTable.GetString2(273218) & year
            Dim EndCheck As String = Resources2.StringTable.GetString2(265356) & year
            If SessionState.AppState.IsLandscape Or SessionState.AppState.ShowPageNumbers Or SessionState.AppState.ShowLogo Or SessionState.AppState.ShowDateStamp Then
                ApolloGridReports.AllocationReport.PopulateReportGrid(IvaAnnuale.FlexGrid, False, StartCheck, EndCheck)
                ApolloGridReports.AllocationReport.FillReportGrid(IvaAnnuale.FlexGrid, False, StartCheck, EndCheck)
            End If
            If ask.NoDebitCredit Then Reporting.FlexGridHelper.GenerateTallyReport(IvaAnnuale.FlexGrid)
            IvaAnnuale.cmdPagamenti.Visible = False
            If IvaAnnuale._isPrinted Then
                IvaAnnuale.EnableTabOne()
                App.Grids.GridReferenceHelpers.BuildReportGrid(IvaAnnuale, StartCheck, EndCheck, 0)
            End If
            If IvaAnnuale._isExported Then
                IvaAnnuale.EnableTabTwo()
                App.Grids.GridReferenceHelpers.FillIntrastatReport(IvaAnnuale, StartCheck, EndCheck, 0)
            End If
            If SessionState.AppState.ReportOwnerText = Resources2.StringTable.GetString2(106) Then IvaAnnuale.ShowVatDiffButton()
            IvaAnnuale.InitializeFlexGrids()
            If ask.PortraitOrientation Then
                If SessionState.AppState.IsPrepaid = False Then
                    IvaAnnuale.FillSummaryGrid()
                Else
                    MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1091474), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                End If
            End If
            IvaAnnuale.ShowDialog(Me)
        End If
Done:
        If switched Then FileMigration.FileMigrator.SwitchDataSet(Resources2.StringTable.GetString2(100), "", "")
        Menu_Exit()
    End Sub

End Class
End Namespace
