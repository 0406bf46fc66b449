' Code-behind for a VAT settlement form: buttons open the payment form, a VAT adjustment form, a
' pro-rata dialog, a collection-date balance report or a file export. BuildVatReport is the core.
' It validates DocumentDate, opens the period table for the month taken from that date and reads
' the period's VAT totals. It then reads the posting accounts and their names and returns three
' totals through ByRef arguments. With showEntry set it also replaces any existing settlement
' entry and prefills a journal form. The sx_ calls share one current-table state, so each sx_Close
' must come before the next Open call.
Imports Apollo.ApolloAPI
Imports QuickMastro

Namespace AccountingUi
Partial Class AccountingMainForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Public so other code can reveal the button whose click runs OnOpenCollectionClick.
    ''' </summary>
    Public Sub ShowVatDiffButton()
        Me.cmdRegIvaDiff.Visible = True
    End Sub


    Private Sub OnCancelClick(sender As System.Object, e As System.EventArgs) Handles cmdExit.Click
        Me.Close()
    End Sub

    ''' <summary>
    ''' Computes the period totals without opening the entry form, then passes the VAT due and
    ''' credit to the payment form.
    ''' </summary>
    Private Sub OnOpenDetailsClick(sender As System.Object, e As System.EventArgs) Handles cmdF24.Click

        Dim periodMonth As String
        Dim vatDue As Decimal, creditAmount As Decimal, balanceAmount As Decimal
        ' Characters 4–5 of a dd/MM/yyyy-style date are the month, so "…/03/…" gives "03".
        periodMonth = Mid(Me.DocumentDate, 4, 2)

        ' If BuildVatReport exits early, the three Decimals stay at their default 0 and the
        ' payment form still opens with those zeros.
        Me.BuildVatReport(False, vatDue, creditAmount, balanceAmount)

        Dim paymentForm As New BankForms.MainForm
        paymentForm.LookupKey = ""
        paymentForm.LoadValues()
        ' The installment row is filled only when that field is editable and the protocol number
        ' or the document date differs from a table string plus characters 7–10 of the related
        ' session text.
        If Activation.LicenseChecks.IsFieldEditable(Resources2.StringTable.GetString2(474518), False) Then
            If Me.ProtocolNumber <> Resources2.StringTable.GetString2(273218) + Mid$(SessionState.AppState.DisplayFooterText, 7, 4) Or Me.DocumentDate <> Resources2.StringTable.GetString2(265356) + Mid$(SessionState.AppState.ClosingDateText, 7, 4) Then
                Call paymentForm.FillInstallmentRow(vatDue, creditAmount, periodMonth)
            End If
        End If
        ' ShowDialog with Me as owner blocks this form until the payment form closes.
        paymentForm.ShowDialog(Me)
    End Sub

    ''' <summary>
    ''' Same computation with showEntry True, so the journal entry form opens; the returned totals
    ''' are ignored here.
    ''' </summary>
    Private Sub OnPreviewClick(sender As System.Object, e As System.EventArgs) Handles cmdGCIVA.Click
        Dim vatDue As Decimal, creditAmount As Decimal, balanceAmount As Decimal
        Me.BuildVatReport(True, vatDue, creditAmount, balanceAmount)
    End Sub

    ''' <summary>
    ''' Fills vatDue with the period VAT, creditCarried with the absolute credit used and
    ''' balanceAmount with the period balance. Every validation failure exits before these are set,
    ''' leaving the caller's values unchanged.
    ''' </summary>
    Private Sub BuildVatReport(showEntry As Boolean, ByRef vatDue As Decimal, ByRef creditCarried As Decimal, ByRef balanceAmount As Decimal)

        Dim entryCode As String
        Dim advanceName As String, prorataName As String, settlementName As String, purchaseVatName As String, salesVatName As String
        Dim lookupName As String = ""
        ' Checked before IsDate so that a Nothing date ends the routine without any message box.
        If Me.DocumentDate Is Nothing Then Exit Sub

        Dim lookupKey As String, lookupCode As String
        Dim advanceAccount As String, otherAccount As String, prorataAccount As String
        Dim settlementAccount As String, purchaseVatAccount As String, salesVatAccount As String
        Dim advanceAmount As Decimal, nextPeriodCredit As Decimal, periodBalance As Decimal, prorataAmount As Decimal, salesReleased As Decimal
        Dim purchaseReleased As Decimal, purchaseDeferred As Decimal, salesDeferred As Decimal, creditUsed As Decimal, purchaseExempt As Decimal
        Dim salesExempt As Decimal, purchaseVat As Decimal, salesVat As Decimal, previousCredit As Decimal, periodVat As Decimal
        Dim archivePath As String, yearText As String, periodMonth As String
        Dim checkResult As Integer
        Dim docDate As String = Me.DocumentDate

        '--- Consistenza docuemnto/data
        If IsDate(docDate) = True Then
            ' Even a parseable date must also pass IsValidCode; otherwise the user sees the date
            ' inside the message.
            If AmountTools.AppHelpers.IsValidCode(docDate) = False Then
                Call MsgBox(Resources2.StringTable.GetString2(787698) & docDate & Resources2.StringTable.GetString2(240394),
                       MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                Exit Sub
            End If
            ' Reset before the call because CheckRemoteExpiry reports through its ByRef argument,
            ' and only the value 3 blocks the report.
            checkResult = 0
            Call Calculations.DateChecks.CheckRemoteExpiry(docDate, checkResult)
            If checkResult = 3 Then
                Call MsgBox(Resources2.StringTable.GetString2(319524), MsgBoxStyle.Exclamation,
                            Resources2.StringTable.GetString2(1720))
                Exit Sub
            End If
        Else
            Call MsgBox(Resources2.StringTable.GetString2(728988) & docDate, MsgBoxStyle.Information,
                        Resources2.StringTable.GetString2(1720))
            Exit Sub
        End If

        ' Same month extraction as the caller; its numeric value selects the row for sx_Go.
        periodMonth = Mid$(Me.DocumentDate, 4, 2)

        ' yearText is characters 7–10 of CurrencyCode, and Mid$(yearText, 3, 2) is its last two
        ' characters: 1234 gives 34.
        yearText = Mid$(SessionState.AppState.CurrencyCode, 7, 4)
        ' Opens a separately named archive when the session text matches or the two-digit suffix
        ' differs from ClientNote; otherwise the default code-column table is opened.
        If SessionState.AppState.UnitOfMeasure = Resources2.StringTable.GetString2(360) Or Mid$(yearText, 3, 2) <> SessionState.AppState.ClientNote Then
            archivePath = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.FormNoteText & Mid$(yearText, 3, 2)
            Data.BatchRunner.LastIndexFourth = Data.BatchRunner.TryOpenUniqueFile(archivePath, Resources2.StringTable.GetString2(70), Resources2.StringTable.GetString2(396))
        Else
            Data.BatchRunner.OpenReportCodeColumnTable("", True)
        End If

        ' All thirteen reads that follow use the month number passed here, so they come from that
        ' period's row.
        sx_Go(Val(periodMonth))
        periodVat = sx_GetDouble(Resources2.StringTable.GetString2(787772))
        previousCredit = sx_GetDouble(Resources2.StringTable.GetString2(674458))
        salesVat = sx_GetDouble(Resources2.StringTable.GetString2(787790))
        purchaseVat = sx_GetDouble(Resources2.StringTable.GetString2(787806))
        salesExempt = sx_GetDouble(Resources2.StringTable.GetString2(787824))
        purchaseExempt = sx_GetDouble(Resources2.StringTable.GetString2(787840))
        creditUsed = sx_GetDouble(Resources2.StringTable.GetString2(674480))
        salesDeferred = sx_GetDouble(Resources2.StringTable.GetString2(787856))
        purchaseDeferred = sx_GetDouble(Resources2.StringTable.GetString2(787872))
        purchaseReleased = sx_GetDouble(Resources2.StringTable.GetString2(787888))
        salesReleased = sx_GetDouble(Resources2.StringTable.GetString2(787908))
        prorataAmount = sx_GetDouble(Resources2.StringTable.GetString2(787928))
        periodBalance = sx_GetDouble(Resources2.StringTable.GetString2(787952))

        ' Captured now because the cursor moves to another period before the next-period read.
        balanceAmount = periodBalance
        ' With this periodicity the next period is three months on, except month 12, which moves
        ' to 13. Month 3 reads 6, month 12 reads 13, and other periodicities always read month +
        ' 1.
        If SessionState.AppState.VatPeriodicity = Resources2.StringTable.GetString2(16802) Then
            If Val(periodMonth) = 12 Then
                sx_Go(Val(periodMonth) + 1)
            Else
                sx_Go(Val(periodMonth) + 3)
            End If
        Else
            sx_Go(Val(periodMonth) + 1)
        End If
        nextPeriodCredit = sx_GetDouble(Resources2.StringTable.GetString2(270480))
        ' Returns to the current month because the advance amount belongs to this period, not the
        ' next.
        sx_Go(Val(periodMonth))
        advanceAmount = sx_GetDouble(Resources2.StringTable.GetString2(787974))


        '------------------------------------------------------------
        ' Cerco i parametri movimento
        '------------------------------------------------------------
        sx_Close()
        ' The posting accounts all come from the first row of the amount-column table.
        Data.BatchRunner.OpenReportAmountColumnTable("", True)
        sx_Go(1)
        salesVatAccount = sx_GetString(Resources2.StringTable.GetString2(320712))
        purchaseVatAccount = sx_GetString(Resources2.StringTable.GetString2(320724))
        otherAccount = sx_GetString(Resources2.StringTable.GetString2(93816))
        prorataAccount = sx_GetString(Resources2.StringTable.GetString2(233776))
        settlementAccount = sx_GetString(Resources2.StringTable.GetString2(320646))
        advanceAccount = sx_GetString(Resources2.StringTable.GetString2(410266))
        sx_Close()
        Data.BatchRunner.OpenReportTertiaryTable("", True)

        ' lookupName is shared, so each name is copied right after its FindRecord call, before the
        ' next lookup reuses the variable.
        lookupCode = salesVatAccount
        lookupKey = lookupCode
        CodeUtils.RecordLookup.FindRecord(lookupCode, lookupKey, lookupName, True)
        salesVatName = lookupName
        lookupCode = purchaseVatAccount
        lookupKey = lookupCode
        CodeUtils.RecordLookup.FindRecord(lookupCode, lookupKey, lookupName, True)
        purchaseVatName = lookupName
        lookupCode = settlementAccount
        lookupKey = lookupCode
        CodeUtils.RecordLookup.FindRecord(lookupCode, lookupKey, lookupName, True)
        settlementName = lookupName
        lookupCode = prorataAccount
        lookupKey = lookupCode
        CodeUtils.RecordLookup.FindRecord(lookupCode, lookupKey, lookupName, True)
        prorataName = lookupName
        lookupCode = advanceAccount
        lookupKey = lookupCode
        CodeUtils.RecordLookup.FindRecord(lookupCode, lookupKey, lookupName, True)
        advanceName = lookupName

        ' Closes the lookup table before any archive work so that OpenArchives starts from a
        ' closed cursor.
        sx_Close()

        ' The entry code joins a fixed prefix with the month, so each period has one settlement
        ' key to seek, delete and recreate.
        entryCode = Resources2.StringTable.GetString2(266118) & periodMonth

        ' The net deferred amount is removed from the VAT total and rounded to cents: sales VAT
        ' 1000, deferred 200 and released 50 give 1000 − 150 = 850.
        Dim salesAmount As Decimal = System.Math.Round(salesVat - (salesDeferred - salesReleased), 2)
        Dim purchaseAmount As Decimal = System.Math.Round(purchaseVat - (purchaseDeferred - purchaseReleased), 2)

        vatDue = periodVat
        ' Abs makes the carried credit positive whatever sign the stored value has.
        creditCarried = System.Math.Abs(creditUsed)

        If showEntry = True Then
            ' Under this session setting the data set is switched before the archives open, and
            ' the form closes with ExitCode 27 after the entry form.
            If SessionState.AppState.UnitOfMeasure = Resources2.StringTable.GetString2(360) Then
                Call FileMigration.FileMigrator.SwitchDataSet(Resources2.StringTable.GetString2(100), "", "")
            End If
            Dim existingNumber As String = ""
            If Data.BatchRunner.OpenArchives(Resources2.StringTable.GetString2(70), True) = True Then
                Call sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(265860)))
                ' An existing entry for this period is removed before the new one is shown. The
                ' rebalance runs after the pack so account balances no longer include it.
                If sx_Seek(entryCode) <> 0 Then
                    ' Read before sx_Delete, because the old number is reused for the replacement
                    ' entry.
                    existingNumber = sx_GetString(Resources2.StringTable.GetString2(134854))
                    sx_Delete()
                    sx_Pack()
                    sx_Close()
                    Call AccountBalancing.BalanceProcessor.RebalanceAccounts()
                Else
                    Call sx_Close()
                End If
                ' Column 0 holds the account code and column 1 its name; columns 2 and 3 hold the
                ' two amount sides. Sales VAT is offset against settlement in rows 0–1 and
                ' purchase VAT in rows 2–3, each pair with opposite columns.
                Dim entryForm As New AccountEntry.DeferredVatForm(Me)
                With entryForm
                    .PrepareNewRecord()
                    .FlexConti.TextMatrix(0, 1) = salesVatName
                    .FlexConti.TextMatrix(2, 1) = purchaseVatName
                    .FlexConti.TextMatrix(1, 1) = settlementName
                    .FlexConti.TextMatrix(3, 1) = settlementName
                    .FlexConti.TextMatrix(1, 0) = settlementAccount
                    .FlexConti.TextMatrix(3, 0) = settlementAccount
                    .FlexConti.TextMatrix(0, 0) = salesVatAccount
                    .FlexConti.TextMatrix(2, 0) = purchaseVatAccount
                    .FlexConti.TextMatrix(0, 3) = Formatting.AmountFormatter.FormatDecimal(salesAmount, 2)
                    .FlexConti.TextMatrix(1, 2) = Formatting.AmountFormatter.FormatDecimal(salesAmount, 2)
                    .FlexConti.TextMatrix(2, 2) = Formatting.AmountFormatter.FormatDecimal(purchaseAmount, 2)
                    .FlexConti.TextMatrix(3, 3) = Formatting.AmountFormatter.FormatDecimal(purchaseAmount, 2)
                    ' Rows 4 and 5 are optional. The secure-mode and report-locked blocks write
                    ' the same cells later, so when several flags are set the last matching block
                    ' wins for the cells it writes.
                    If SessionState.AppState.IsAutoSave = True Then
                        .FlexConti.TextMatrix(4, 0) = prorataAccount
                        .FlexConti.TextMatrix(5, 0) = purchaseVatAccount
                        .FlexConti.TextMatrix(4, 1) = prorataName
                        .FlexConti.TextMatrix(5, 1) = purchaseVatName
                        .FlexConti.TextMatrix(4, 2) = Formatting.AmountFormatter.FormatDecimal(prorataAmount, 2)
                        .FlexConti.TextMatrix(5, 3) = Formatting.AmountFormatter.FormatDecimal(prorataAmount, 2)
                        .FlexConti.TextMatrix(4, 4) = Resources2.StringTable.GetString2(787996)
                        .FlexConti.TextMatrix(5, 4) = Resources2.StringTable.GetString2(787996)
                    End If
                    If SessionState.AppState.IsSecureMode = True Then
                        .FlexConti.TextMatrix(4, 0) = purchaseVatAccount
                        .FlexConti.TextMatrix(5, 0) = advanceAccount
                        .FlexConti.TextMatrix(4, 1) = purchaseVatName
                        .FlexConti.TextMatrix(5, 1) = advanceName
                        .FlexConti.TextMatrix(4, 3) = Formatting.AmountFormatter.FormatDecimal(advanceAmount, 2)
                        .FlexConti.TextMatrix(5, 2) = Formatting.AmountFormatter.FormatDecimal(advanceAmount, 2)
                        .FlexConti.TextMatrix(4, 4) = Resources2.StringTable.GetString2(788032)
                        .FlexConti.TextMatrix(5, 4) = Resources2.StringTable.GetString2(788032)
                    End If

                    If SessionState.AppState.IsReportLocked = True Then
                        .FlexConti.TextMatrix(4, 0) = purchaseVatAccount
                        .FlexConti.TextMatrix(5, 0) = advanceAccount
                        .FlexConti.TextMatrix(4, 1) = purchaseVatName
                        .FlexConti.TextMatrix(5, 1) = advanceName
                        .FlexConti.TextMatrix(4, 3) = Formatting.AmountFormatter.FormatDecimal(advanceAmount, 2)
                        .FlexConti.TextMatrix(5, 2) = Formatting.AmountFormatter.FormatDecimal(advanceAmount, 2)
                        .FlexConti.TextMatrix(4, 4) = Resources2.StringTable.GetString2(788072)
                        .FlexConti.TextMatrix(5, 4) = Resources2.StringTable.GetString2(788072)
                    End If
                    .mskDeskOp.Text = Resources2.StringTable.GetString2(788114) & Me.ProtocolNumber & Resources2.StringTable.GetString2(59918) & Me.DocumentDate
                    .mskDataDoc.Text = docDate
                    .mskDataReg.Text = docDate
                    .AccountCodePrefix = entryCode
                    .txtTypeDoc.Text = .AccountCodePrefix
                    ' When an entry was deleted above, its number is formatted with the session
                    ' NumberFormat and reused, and IsDeferred is set on the form.
                    If existingNumber <> "" Then
                        .CompanyCode = Formatting.AmountFormatter.NormalizeTextSafe(Val(existingNumber).ToString(SessionState.AppState.NumberFormat))
                        .mskProgress.Text = .CompanyCode
                        .IsDeferred = True
                    End If
                End With

                Call entryForm.ShowDialog(Me)
            End If
            ' Ends the whole form with ExitCode 27, so the caller can tell that the entry form was
            ' shown in this mode.
            If SessionState.AppState.UnitOfMeasure = Resources2.StringTable.GetString2(360) Then
                Me.ExitCode = 27
                Me.Close()
            End If
        End If

    End Sub



    ''' <summary>
    ''' Passes the year part (characters 7–10 of CurrencyCode), the month and a reference built from
    ''' protocol number and date. This form always closes after the adjustment dialog returns.
    ''' </summary>
    Private Sub OnOpenSummaryClick(sender As System.Object, e As System.EventArgs) Handles cmdPagamenti.Click

        Dim adjustmentForm As New VatAdjustment.VatAdjustmentForm
        With adjustmentForm
            .FiscalCode = Mid$(SessionState.AppState.CurrencyCode, 7, 4)
            .PeriodCode = Mid$(Me.DocumentDate, 4, 2)
            .ReferenceCode = Me.ProtocolNumber & Resources2.StringTable.GetString2(59918) & Me.DocumentDate
            .LoadFromArchive()
            .ShowDialog(Me)
        End With
        Me.Close()
    End Sub

    ''' <summary>
    ''' The pro-rata dialog is refused with a message under the same session setting that redirects
    ''' data sets in BuildVatReport.
    ''' </summary>
    Private Sub OnShowInfoClick(sender As System.Object, e As System.EventArgs) Handles cmdProrata.Click

        If SessionState.AppState.UnitOfMeasure = Resources2.StringTable.GetString2(360) Then
            Call MsgBox(Resources2.StringTable.GetString2(788134), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
            Exit Sub
        Else
            Dim prorataForm As New ProRataDialogs.ProRataForm
            prorataForm.ShowDialog(Me)
        End If
    End Sub

    Private Sub OnOpenCollectionClick(sender As System.Object, e As System.EventArgs) Handles cmdRegIvaDiff.Click
        ' Hidden while the report is open and shown again only after ShowDialog returns.
        Me.Visible = False
        Dim reportForm As New BalanceReports3.BalanceReportForm
        reportForm.cmdIncassoPG.Visible = False
        reportForm.ModuleCode = ""
        reportForm.ShowZeroBalance = True
        reportForm.LoadRegistryItems()
        reportForm.chkFTSaldate.CheckState = System.Windows.Forms.CheckState.Checked
        reportForm.OptDataIncasso.Checked = True
        ' The report's date range comes from two session texts, with collection date as the chosen
        ' filter and settled invoices checked.
        reportForm.mskData1.Text = SessionState.AppState.CurrencyCode
        reportForm.mskData2.Text = SessionState.AppState.CurrencySymbol
        Call reportForm.LoadRegister("", False, True, "", True)
        reportForm.ShowDialog(Me)
        Me.Visible = True
    End Sub


    ''' <summary>
    ''' The copy is also kept in _clonedGrid, so the field refers to the most recent clone after
    ''' return.
    ''' </summary>
    Private Function CloneGrid(sourceGrid As UC_FLEXGRID.UC_DataGridView, mode As Integer) As UC_FLEXGRID.UC_DataGridView
        _clonedGrid = New UC_FLEXGRID.UC_DataGridView
        _clonedGrid.Clone(sourceGrid)
        Return _clonedGrid

    End Function

    ''' <summary>
    ''' Export with a fixed format string from the string table.
    ''' </summary>
    Private Sub OnShowMessageClick(sender As System.Object, e As System.EventArgs) Handles PdfButton.Click
        Me.ExportGridToFile(Resources2.StringTable.GetString2(103976))
    End Sub

    Private Sub ReservedStub(value As String)

    End Sub

    ''' <summary>
    ''' Escape (character code 27) closes the form. The character is written back unchanged, and
    ''' only a zero character marks the key as handled.
    ''' </summary>
    Private Sub OnKeyPressEscapeClose(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles MyBase.KeyPress
        Dim keyCode As Short

        keyCode = Asc(e.KeyChar)
        If keyCode = 27 Then
            Me.Close()
        End If
        e.KeyChar = Chr(keyCode)
        If keyCode = 0 Then
            e.Handled = True
        End If
    End Sub

End Class
End Namespace
