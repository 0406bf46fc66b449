' Handles the invoice form's document import, its checks before saving and its save flow, and
' writes the invoice reference back onto imported source documents. The import button either
' passes one chosen document to ImportInvoiceRows or records each selected document's number and
' archive code in the parallel slot arrays ColumnNames and _installmentDates, starting at index 1.
' SaveInstallments later walks those slots, switching the active archive through ClientNote,
' ArchiveKey and rll_setfile, and restores the form's own archive at the end. The OK button first
' makes sure a first installment exists, then goes to RunPendingAction in cancel mode or to
' CheckGridAndSave otherwise.
Imports QuickMastro
Imports UC_FLEXGRID
Imports Apollo.ApolloAPI
Imports Resources2.StringTable
Imports Formatting.AmountFormatter
Imports SessionState.AppState
Imports FileServices.FileSetup
Imports Data.BatchRunner
Imports ApolloFormatting.ByteConverter

Namespace Invoicing4
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Selects the OK-button path in OnBeforeSave and lets ValidateAndCollectRows accept an invoice
    ''' with no rows.
    ''' </summary>
    Private _isCancelMode As Boolean
    ''' <summary>
    ''' Filled from the number typed into the ask-number dialog in RunPendingAction.
    ''' </summary>
    Public OperationNumber As String

    Private Sub cmdImportDDT_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdImportDDT.Click
        ' A customer code is required because the dialog's grid is loaded from it.
        If Trim(txtCliente.Text) = "" Then
            MsgBox(GetString2(91780), MsgBoxStyle.Information, GetString2(1720))
            Exit Sub
        End If
        Dim importDialog As New ConversionImport.ImportForm
        With importDialog
            .SelectedCode = Me.Name
            .DialogFilter = _txtNumFT.Text & GetString2(684) & ClientNote
            .IsDataChanged = True
            .OperationType = GetString2(54286)
            .SequenceNumber = ModeIndex

            .LoadCustomerGrid(Trim(txtCliente.Text))

            .Text = GetString2(91858) & Trim(txtCliente.Text) & GetString2(480) & Trim(mskDeskConto.Text)
            .ShowDialog()
            ' The single-document path runs only when the dialog reports a pending search and its
            ' result code is not 27; otherwise every entry in its selection list is examined.
            If .IsSearchPending = True And .DialogResultCode <> 27 Then
                _hasNewInstallments = True

                ' InvoiceYear goes through Val, so text that is not numeric gives 0 as the
                ' document id.
                Dim documentId As Integer = CInt(Val(.InvoiceYear))
                Dim documentNumber As String = .DocumentNumber

                ImportInvoiceRows(importDialog, documentId, GetString2(54286), GetString2(106), documentNumber)
                .Close()
                flexFatture.Focus()
            Else

                Dim slotsReset As Boolean = False
                For i As Integer = 0 To ._selectedDocuments.Count - 1
                    Dim nDoc As Integer
                    Dim archiveCode As String
                    Dim excludedDocument As String

                    ' Each selection entry holds the document number in its first five characters
                    ' and a two-character archive code at positions 7 and 8; an entry starting
                    ' 00012 gives nDoc 12. Entries whose number parses to 0 are skipped.
                    nDoc = Val(Mid(._selectedDocuments.Item(i), 1, 5))
                    archiveCode = Mid(._selectedDocuments.Item(i), 7, 2)
                    excludedDocument = ._excludedDocuments.Item(i)

                    If nDoc > 0 Then
                        ' The slot arrays are cleared once per click, on the first valid entry, so
                        ' earlier imports are discarded while later entries in this loop
                        ' accumulate; if no entry is valid the previous slots stay as they were.
                        If Not slotsReset Then
                            ReDim ColumnNames(._selectedDocuments.Count)
                            ReDim _installmentDates(._selectedDocuments.Count)
                            slotsReset = True
                        End If

                        ' Slot 0 is never used; each document takes the first empty slot from 1
                        ' upward, and with as many slots as entries one is always free.
                        For slot As Integer = 1 To ._selectedDocuments.Count
                            If Trim(ColumnNames(slot)) = "" Then
                                ColumnNames(slot) = nDoc.ToString
                                _installmentDates(slot) = archiveCode
                                _hasSurcharge = True
                                Exit For
                            End If
                        Next

                        LoadInvoice2(nDoc, GetString2(54286), GetString2(360), archiveCode)
                    End If
                Next

                .Close()
                importDialog = Nothing

                flexFatture.Focus()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Copies every grid row with a non-blank first column into _invoiceRows, packed from index 1,
    ''' then checks the checked installments against the net amount. It sets result to 99 on any
    ''' failure and otherwise leaves the caller's value unchanged.
    ''' </summary>
    Private Sub ValidateAndCollectRows(ByRef result As Short)
        ' Totals are recalculated first so txtNetto matches the grid before the installment
        ' comparison.
        RecalculateTotals(False)

        If IsDate(txtDataDoc.Text) = False Then
            txtDataDoc.Focus()
            MsgBox(GetString2(29392), MsgBoxStyle.Exclamation, GetString2(1720))
            result = 99
            Exit Sub
        End If

        Dim installment, installmentTotal As Decimal
        Dim code As String
        Dim row, rowCount As Integer

        rowCount = 0
        row = 0
        With flexFatture
            Do
                code = Trim(.TextMatrix(row, 0))

                If Trim(code) <> "" Then
                    rowCount = rowCount + 1
                    _invoiceRows(rowCount).Field1 = .TextMatrix(row, 0)
                    _invoiceRows(rowCount).Field2 = .TextMatrix(row, 1)
                    _invoiceRows(rowCount).Field12 = NormalizeDecimalText(.TextMatrix(row, 2))
                    _invoiceRows(rowCount).Field6 = .TextMatrix(row, 3)
                    _invoiceRows(rowCount).Field3 = RoundToDecimals(.TextMatrix(row, 5), 2)
                    _invoiceRows(rowCount).Field4 = .TextMatrix(row, 6)
                    ' Column 7 is normalised as a decimal only when column 6 holds a nonzero
                    ' value; otherwise it is kept as trimmed text.
                    If Val(_invoiceRows(rowCount).Field4) <> 0 Then
                        _invoiceRows(rowCount).Field10 = NormalizeDecimalText(.TextMatrix(row, 7))
                    Else
                        _invoiceRows(rowCount).Field10 = Trim(.TextMatrix(row, 7))
                    End If
                    ' Columns 9 and 10 act as flags: zero maps to one fixed string, anything else
                    ' to another.
                    If Val(.TextMatrix(row, 9)) = 0 Then
                        _invoiceRows(rowCount).Field7 = GetString2(1580)
                    Else
                        _invoiceRows(rowCount).Field7 = GetString2(16796)
                    End If

                    ' Column 4 is rounded to the number of decimals held in PaymentTermsDays, not
                    ' to a fixed two.
                    _invoiceRows(rowCount).Field8 = RoundToDecimals(.TextMatrix(row, 4), PaymentTermsDays)
                    If Val(.TextMatrix(row, 10)) = 0 Then
                        _invoiceRows(rowCount).Field11 = GetString2(1580)
                    Else
                        _invoiceRows(rowCount).Field11 = GetString2(16796)
                    End If

                End If
                row = row + 1

                ' Every grid row is read, the last one included.
                If row >= .RowCount Then Exit Do
            Loop
        End With

        ' An invoice with no rows is accepted in cancel mode or view-only mode.
        If rowCount = 0 And _isCancelMode = False And IsViewOnly = False Then
            MsgBox(GetString2(59302), MsgBoxStyle.Critical, GetString2(1720))
            result = 99
            Exit Sub
        End If

        Dim difference As String
        installmentTotal = 0
        If chkScade0.Checked = True Then
            installment = Val(NormalizeDecimalText(txtRataScad0.Text))
            installmentTotal = installmentTotal + installment
        End If
        If chkScade1.Checked = True Then
            installment = Val(NormalizeDecimalText(txtRataScad1.Text))
            installmentTotal = installmentTotal + installment
        End If
        If chkScade2.Checked = True Then
            installment = Val(NormalizeDecimalText(txtRataScad2.Text))
            installmentTotal = installmentTotal + installment
        End If
        If chkScade3.Checked = True Then
            installment = Val(NormalizeDecimalText(txtRataScad3.Text))
            installmentTotal = installmentTotal + installment
        End If

        ' A zero installment total skips the check. Installments of 100 and 50 against a net of
        ' 160 give a difference of -10, shown with two decimals in the message.
        If installmentTotal <> 0 And installmentTotal <> Val(NormalizeDecimalText(txtNetto.Text)) Then
            difference = FormatDecimal(CDec(installmentTotal - Val(NormalizeDecimalText(txtNetto.Text))), 2)
            MsgBox(GetString2(91918) & difference & GetString2(92044), MsgBoxStyle.Critical, GetString2(1720))
            result = 99
        End If
    End Sub

    ''' <summary>
    ''' Runs on the OK button: a customer is required, then the first installment is filled in if
    ''' needed before saving.
    ''' </summary>
    Private Sub OnBeforeSave(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
        If IsViewOnly = True Then Exit Sub
        If Trim(txtCliente.Text) = "" Then
            MsgBox(GetString2(92112), MsgBoxStyle.Critical, GetString2(1720))
            Exit Sub
        End If

        _forceSave = True
        _isPending = False

        ' Unless installments are disabled, a zero first rate or an unchecked first installment
        ' resets to a single installment due on the document date with a fixed rate string, clears
        ' the other three rates, and recomputes totals.
        If chkNoScadAliq.Checked = False Then
            If Val(txtAliqRata0.Text) = 0 Or chkScade0.Checked = False Then
                txtScade0.Text = txtDataDoc.Text
                chkScade0.Checked = True
                txtAliqRata0.Text = GetString2(92164)
                txtAliqRata1.Text = ""
                txtAliqRata2.Text = ""
                txtAliqRata3.Text = ""

                RecalculateTotals(False)
            End If
        End If

        If _isCancelMode = True Then
            RunPendingAction()
        Else
            CheckGridAndSave()
        End If

        _hasUnsavedChanges = False
    End Sub

    ''' <summary>
    ''' Exports, and only on result 1 saves the rates and reloads the invoice before going on; any
    ''' other result ends here with the form left open.
    ''' </summary>
    Private Function RunPendingAction() As Short
        Dim exportResult As Integer
        ExportInvoices(exportResult)
        If exportResult = 1 Then
            SaveRatesToRecord()
            LoadInvoiceData()
        Else
            Exit Function
        End If

        ' When SenderVat equals a fixed string the form closes with ExitCode 13 before any number
        ' is asked for.
        If Trim(SenderVat) = GetString2(28486) Then
            ExitCode = 13
            IsCancelled = True
            Me.Close()
            Exit Function
        End If

        If exportResult = 1 Then
            'chiede num. fattura ==> pubNUMREGISTRO
            Dim askNumberForm As New frm_FT_AskNumSingle

            askNumberForm.pubNUMREGISTRO = ModeIndex
            askNumberForm.pubTipoDOC = GetString2(54286)

            askNumberForm.ShowDialog()
            ' A dialog result of 2 closes the form as cancelled; any other result keeps the typed
            ' number in OperationNumber.
            If askNumberForm.pubResult = 2 Then
                ExitCode = 27
                IsCancelled = True
                Me.Close()
                Exit Function
            Else
                OperationNumber = askNumberForm.txtNumOp.Text
            End If
        End If

        ' A false result from SetModCancella also closes the form with ExitCode 27.
        If Not SetModCancella() Then
            ExitCode = 27
            IsCancelled = True
            Me.Close()
            Exit Function
        End If

        _txtNumFT.Focus()

    End Function


    ''' <summary>
    ''' Blocks export while any row has a nonzero amount but no usable VAT code, then exports and
    ''' maps the export result to the form's next state.
    ''' </summary>
    Private Function CheckGridAndSave() As Short
        Dim exportResult As Short
        Dim vatCode As String
        Dim amount As String
        Dim row, lastRow As Integer

        exportResult = 0
        lastRow = flexFatture.RowCount - 1
        ' Like the row collection, this scan includes the last grid row. The row reported in the
        ' message is the zero-based grid index.
        For row = 0 To lastRow
            amount = RoundToDecimals(flexFatture.TextMatrix(row, 5), 2)
            vatCode = Trim(flexFatture.TextMatrix(row, 6))
            ' A VAT code counts as missing when blank or equal to one fixed string; the first such
            ' row stops the scan and returns 27 without exporting.
            If Val(amount) <> 0 And (vatCode = "" Or vatCode = GetString2(1580)) Then
                MsgBox(GetString2(28326) & row.ToString, MsgBoxStyle.Information, GetString2(1720))
                Return 27
            End If
        Next

        ExportInvoice(exportResult)

        If exportResult = 1 Then
            UpdateInvoiceNumbers()
            UpdateReferenceNumbers()
        End If

        ' _isPending is cleared by OnBeforeSave before this call; on success the ledger number is
        ' cleared, rates are saved and the form is reset for a new invoice.
        If exportResult = 1 And _isPending = False Then
            ClearLedgerInvoiceNumber()
            SaveRatesToRecord()
            InitializeForm()
            If Me.Visible = True Then
                txtDataDoc.Focus()
            End If
        End If

        ' Result 99 returns 27 and leaves the form as it is; result 2 closes it as cancelled;
        ' every other value returns 0.
        If exportResult = 99 Then
            Return 27
        End If

        If exportResult = 2 Then
            ClearLedgerInvoiceNumber()
            ExitCode = 27
            IsCancelled = True
            Me.Close()
            Exit Function
        Else
            Return 0
        End If
    End Function

    ''' <summary>
    ''' Writes the current invoice number, joined to the form's own archive note, onto the matching
    ''' records of each imported document held in slots 1 onward.
    ''' </summary>
    Private Sub SaveInstallments()
        Dim originalNote As String
        Dim documentKey As String
        Dim fieldValue As String
        Dim index, lastIndex As Integer
        Dim isMissing As Boolean

        ' The note is saved first because ClientNote is switched for each document, and the
        ' original value is both written into records and restored at the end.
        originalNote = ClientNote
        lastIndex = UBound(ColumnNames)
        For index = 1 To lastIndex
            isMissing = False

            If Trim(ColumnNames(index)) <> "" Then
                ' The archive is switched only when a slot's code differs from the current
                ' ClientNote, so consecutive documents from the same archive reuse the one already
                ' set.
                If _installmentDates(index) <> ClientNote Then
                    ClientNote = Val(_installmentDates(index)).ToString(GetString2(498))
                    ArchiveKey = ClientNote
                    rll_setfile()
                End If

                ' If the archive file is not found, the document is reported and skipped.
                If Dir(ReportDestinationText, vbArchive) = "" Then
                    MsgBox(GetString2(92180) & ColumnNames(index) & GetString2(666) & _installmentDates(index), MsgBoxStyle.Information, GetString2(1720))
                    isMissing = True
                End If
                If isMissing = False Then
                    ' ModeIndex selects which table is opened; a value outside 1 to 4 opens none.
                    Select Case ModeIndex
                        Case 1
                            OpenReportExtraColumnADTable(GetString2(70), True)
                        Case 2
                            AcquireOrderLock(GetString2(70))
                        Case 3
                            OpenReportExtraColumnAPTable(GetString2(70), True)
                        Case 4
                            RunScanSequence(GetString2(70), True)
                    End Select

                    ' After the seek, records with the same key follow one another, so the loop
                    ' rewrites each one and stops at the first record whose key field differs or
                    ' at end of file.
                    If sx_Seek(Val(ColumnNames(index)).ToString(GetString2(894))) Then
                        documentKey = Val(ColumnNames(index)).ToString(GetString2(894))

                        Do While sx_Eof() = 0
                            fieldValue = sx_GetString(GetString2(29616)).Trim
                            If fieldValue = documentKey Then
                                sx_Replace(GetString2(29592), 1024, ToDefaultBytes(Trim(_txtNumFT.Text) & GetString2(684) & originalNote))
                                sx_Commit()
                            Else
                                Exit Do
                            End If
                            sx_Skip(1)
                        Loop
                        sx_Commit()
                    Else
                        MsgBox(GetString2(92180) & ColumnNames(index) & GetString2(666) & _installmentDates(index), MsgBoxStyle.Information, GetString2(1720))
                    End If
                    sx_Close()
                End If

            End If
        Next
        ' Restores the form's own archive so later operations work on it again.
        ClientNote = originalNote
        ArchiveKey = ClientNote
        rll_setfile()
    End Sub

End Class
End Namespace
