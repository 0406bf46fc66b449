' Joins the VAT page's report buttons to the jobs of Accounting2.MainForm and related forms. Every
' handler brackets its work between Con_Menu and Menu_Exit, so the page shows the wait cursor
' while the job runs: modal jobs keep it until their dialog closes, while the F24 archive is shown
' modeless and the cursor returns at once. The ordinary-register handler raises _ordinaryRegister
' around a shared report routine. The annual VAT handler may switch the data set for a chosen
' period and switches it back on each path that reaches Done.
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
        ' The register routines read this flag while they run.
        _ordinaryRegister = True
        ' Finally clears the flag even when the report throws, so a later simplified register is
        ' not shown as ordinary.
        Try
            ' Purchases go to the check variant; sales use the plain report routine.
            If sender Is btnRegAcquisti Then RunRegistryReportWithCheckClick(sender, e) Else RunRegistryReportClick(sender, e)
        Finally
            _ordinaryRegister = False
        End Try
    End Sub

    ''' <summary>F24 archive (its New F24 opens the F24 form).</summary>
    Private Sub OpenF24Archive(sender As Object, e As MouseEventArgs) Handles btnF24.ClickButtonArea
        Con_Menu()
        ' ImpostaActiveForm shows the form modeless, so Menu_Exit below runs right after it
        ' appears.
        ImpostaActiveForm(New IvaRegistry.RegistryForm())
        Menu_Exit()
    End Sub

    ''' <summary>Reverse charge (old launcher's OpenAccountingReversal).</summary>
    Private Sub OpenAccountingReversal(sender As Object, e As MouseEventArgs) Handles btnInversioneContabile.ClickButtonArea
        Con_Menu()
        Dim f As New frm_FTE_InversioneContabile
        f.ShowDialog(Me)
        ' The telematic services form opens only when the reversal form leaves pubOpenNext equal
        ' to this resource string.
        If f.pubOpenNext = Resources2.StringTable.GetString2(938114) Then
            Dim s As New frm_FTE_ServiziTelematici
            s.ShowDialog(Me)
        End If
        Menu_Exit()
    End Sub

    ''' <summary>Journal book, as the old launcher's cmdLibroGiornale.</summary>
    Private Sub OpenJournal(sender As Object, e As MouseEventArgs) Handles btnLibroGiornale.ClickButtonArea
        Con_Menu()
        Global.Accounting2.MainForm.RunJournalBook(Me)
        Menu_Exit()
    End Sub

    ''' <summary>Ledger book, as the old launcher's btnPartitario.</summary>
    Private Sub OpenLedger(sender As Object, e As MouseEventArgs) Handles btnLibroMastro.ClickButtonArea
        Con_Menu()
        Global.Accounting2.MainForm.RunLedgerBook()
        Menu_Exit()
    End Sub

    ''' <summary>Periodic VAT settlement, as the old launcher's cmdIVAPeriodica.</summary>
    Private Sub OpenPeriodicSettlement(sender As Object, e As MouseEventArgs) Handles btnRescontoPeriodico.ClickButtonArea
        Con_Menu()
        Global.Accounting2.MainForm.RunInvoiceWorkflow(Me)
        Menu_Exit()
    End Sub

    ''' <summary>Annual VAT (old launcher's OnStartProcessing): the annual options, then the annual
    ''' report with the grids the options ask for.</summary>
    Private Sub OpenAnnualVat(sender As Object, e As MouseEventArgs) Handles btnResocontoAnnuale.ClickButtonArea
        Con_Menu()
        ' Records whether the data set was switched, so only a switched set is switched back at
        ' Done.
        Dim switched As Boolean = False
        If SessionState.AppState.UnitOfMeasure = Resources2.StringTable.GetString2(360) Then
            Dim dataFrom As String = "", dataTo As String = ""
            ' A cancelled period prompt jumps to Done with switched still False, so nothing is
            ' restored.
            If Not FileMigration.FileMigrator.PromptAndRunPeriod(dataFrom, dataTo, False) Then GoTo Done
            switched = True
            FileMigration.FileMigrator.SwitchDataSet(Resources2.StringTable.GetString2(106), dataFrom, dataTo)
        End If
        AmountTools.AppHelpers.ReviewRecordDifferences()
        Dim ask As New Accounting2.frmAskIVA_Annuale
        ask.ShowDialog(Me)
        ' Any result other than 3 builds and shows the annual report; 3 goes straight to cleanup.
        If ask.ResultCode <> 3 Then
            Dim IvaAnnuale As New AccountingUi.AccountingMainForm
            IvaAnnuale._month = ask.SelectedMonth
            IvaAnnuale._isPrinted = ask.IsPrinted
            IvaAnnuale._isExported = ask.IsExported
            IvaAnnuale.cmdComLiqPerXML.Visible = False
            IvaAnnuale.cmdGCIVA.Visible = False
            Reporting.FlexGridHelper.ExportGridData(IvaAnnuale.FlexGrid, Resources2.StringTable.GetString2(670910), 0, Resources2.StringTable.GetString2(360), ask.PortraitOrientation, ask.LandscapeOrientation, -1)
            ' Takes four characters from the seventh on, which is the year when the text is laid
            ' out as day/month/year.
            Dim year As String = Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)
            Dim StartCheck As String = Resources2.StringTable.GetString2(273218) & year
            Dim EndCheck As String = Resources2.StringTable.GetString2(265356) & year
            ' Any one of the four layout flags makes the allocation grid be populated and filled.
            If SessionState.AppState.IsLandscape Or SessionState.AppState.ShowPageNumbers Or SessionState.AppState.ShowLogo Or SessionState.AppState.ShowDateStamp Then
                ApolloGridReports.AllocationReport.PopulateReportGrid(IvaAnnuale.FlexGrid, False, StartCheck, EndCheck)
                ApolloGridReports.AllocationReport.FillReportGrid(IvaAnnuale.FlexGrid, False, StartCheck, EndCheck)
            End If
            If ask.NoDebitCredit Then Reporting.FlexGridHelper.GenerateTallyReport(IvaAnnuale.FlexGrid)
            IvaAnnuale.cmdPagamenti.Visible = False
            ' Each of the printed and exported choices enables its own tab and fills it over the
            ' same StartCheck–EndCheck range.
            If IvaAnnuale._isPrinted Then
                IvaAnnuale.EnableTabOne()
                App.Grids.GridReferenceHelpers.BuildReportGrid(IvaAnnuale, StartCheck, EndCheck, 0)
            End If
            If IvaAnnuale._isExported Then
                IvaAnnuale.EnableTabTwo()
                App.Grids.GridReferenceHelpers.FillIntrastatReport(IvaAnnuale, StartCheck, EndCheck, 0)
            End If
            ' Uses the same resource string that the period switch passes to SwitchDataSet.
            If SessionState.AppState.ReportOwnerText = Resources2.StringTable.GetString2(106) Then IvaAnnuale.ShowVatDiffButton()
            IvaAnnuale.InitializeFlexGrids()
            If ask.PortraitOrientation Then
                ' For prepaid sessions the summary is not filled; a message is shown instead.
                If SessionState.AppState.IsPrepaid = False Then
                    IvaAnnuale.FillSummaryGrid()
                Else
                    MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1091474), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                End If
            End If
            IvaAnnuale.ShowDialog(Me)
        End If
Done:
        ' Switches the data set back once the annual job is done or the prompt was cancelled.
        If switched Then FileMigration.FileMigrator.SwitchDataSet(Resources2.StringTable.GetString2(100), "", "")
        Menu_Exit()
    End Sub

End Class
End Namespace
