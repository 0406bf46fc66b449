' Handles the button clicks of an invoice-entry form: importing documents for the chosen customer,
' splitting the invoice over accounts, and confirming the invoice. Confirmation goes through
' HandleSaveChanges when CanRepeatLast is set, or else through ValidateRows, which checks the grid
' rows and saves through SaveInvoice2. The account split in ValidateAndFillRates first runs
' ValidateDocument, which copies grid rows into _invoiceRows and checks that the installments
' match the net total, then lets the user pick accounts and calls ValidateRows. Callers set
' _autoSplitRates and _dataChanged before ValidateRows, and _dataChanged True makes ValidateRows
' leave the post-save reload to the caller. Short result codes link the steps: checks set 99 to
' stop, and the save routines return 1 for saved and 2 for cancelled.
Imports System.ComponentModel
Imports AccountSelection2
Imports Accounting
Imports ConversionImport
Imports Formatting
Imports QuickMastro
Imports Resources2
Imports SessionState

Namespace InvoiceEntry4
    Partial Friend Class InvoiceForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Set to True only when the import dialog ends with a pending search that was not closed
        ''' with code 27; nothing shown here clears it.
        ''' </summary>
        Private _isDefaultCausal As Boolean

#Region "EVENTI"
        ''' <summary>
        ''' Opens ImportForm for the current customer and loads what it returns in one of two ways:
        ''' a single document through LoadInvoiceRows, using the dialog's InvoiceYear as number and
        ''' DocumentNumber as series, or each entry of the dialog's _selectedDocuments list through
        ''' LoadInvoice. The second branch also runs when the dialog closes with code 27, looping
        ''' over whatever the list then holds.
        ''' </summary>
        Private Sub OnOpenRatesClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdImportDDT.Click
            Dim intRecCausFT As Integer
            Dim intCont As Object
            Dim intCont2 As Object
            Dim strSerie As String
            Dim strDescEstez As String

            ' The customer code is needed because the dialog's grid is loaded with it and it is
            ' shown in the dialog title.
            If Trim(txtCliente.Text) = "" Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(91780), MsgBoxStyle.Information, StringTable.GetString2(1720))
                Return
            End If

            Dim objTipoAzioneVenditaUI As New ImportForm

            With objTipoAzioneVenditaUI

                .SelectedCode = Me.Name
                .DialogFilter = InvoiceNumberTextBox.Text & StringTable.GetString2(684) & AppState.ClientNote
                .IsDataChanged = True
                .OperationType = StringTable.GetString2(54286)
                .SequenceNumber = OperationMode
                .LoadCustomerGrid(Trim(txtCliente.Text))
                .Text = StringTable.GetString2(91858) & Trim(txtCliente.Text) & StringTable.GetString2(480) & Trim(mskDeskConto.Text)
                .ShowDialog()

                If .IsSearchPending And Not (.DialogResultCode = 27) Then
                    _isDefaultCausal = True

                    ' Val reads only leading digits, so a non-numeric year becomes 0.
                    intRecCausFT = CInt(Val(.InvoiceYear))
                    strSerie = .DocumentNumber

                    ' LoadInvoiceRows receives the dialog itself, so the dialog is closed and
                    ' disposed only after loading finishes.
                    LoadInvoiceRows(objTipoAzioneVenditaUI, intRecCausFT, StringTable.GetString2(54286), StringTable.GetString2(106), strSerie)

                    objTipoAzioneVenditaUI.Close()
                    objTipoAzioneVenditaUI.Dispose()
                    flexFatture.Focus()
                    Return

                Else
                    For intCont = 0 To ._selectedDocuments.Count - 1

                        ' Each entry holds the number in characters 1 to 5 and the series in
                        ' characters 7 and 8; for an entry starting "00042 A1", Val gives 42 and
                        ' the series is "A1". Entries whose number reads as 0 are skipped.
                        intRecCausFT = CInt(Val(Mid(._selectedDocuments.Item(intCont), 1, 5)))

                        strSerie = Mid(._selectedDocuments.Item(intCont), 7, 2)
                        strDescEstez = ._excludedDocuments.Item(intCont)

                        If intRecCausFT > 0 Then

                            ' Records the document in the first blank slot of _rowCodes (indices 1
                            ' to 300, slot 0 is not used) with its series at the same index of
                            ' _documentAmounts; if all 300 slots are taken nothing is recorded,
                            ' yet LoadInvoice below still runs.
                            For intCont2 = 1 To 300
                                If Trim(_rowCodes(intCont2)) = "" Then
                                    _rowCodes(intCont2) = intRecCausFT.ToString
                                    _documentAmounts(intCont2) = strSerie

                                    _isInstallmentsSet = True
                                    Exit For
                                End If
                            Next ' intCont2

                            LoadInvoice(intRecCausFT, StringTable.GetString2(54286), StringTable.GetString2(360), strSerie)

                        End If

                    Next intCont

                    objTipoAzioneVenditaUI.Close()
                    objTipoAzioneVenditaUI.Dispose()
                    objTipoAzioneVenditaUI = Nothing

                    flexFatture.Focus()
                End If

            End With

        End Sub
        ''' <summary>
        ''' Runs the account split with automatic rate splitting; the form is disabled meanwhile so
        ''' no other click can start while the dialogs and saves run, and the success message
        ''' appears only when ValidateAndFillRates returns True.
        ''' </summary>
        Private Sub OnCheckTotalsClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdMultipla.Click


            Me.Enabled = False
            Dim obj As Object = ValidateAndFillRates(True)
            Me.Enabled = True

            If CBool(obj) Then

                MsgBoxOverrides.MsgBox(StringTable.GetString2(108348), MsgBoxStyle.Information, "")

            End If


            ' _isBusy is cleared after every run, whatever the result.
            _isBusy = False

        End Sub
        ''' <summary>
        ''' Same as OnCheckTotalsClick but passes False, which only changes the _autoSplitRates flag
        ''' seen by the routines called later, and gives the message a title.
        ''' </summary>
        Private Sub OnVerifyClick(eventSender As Object, eventArgs As EventArgs) Handles cmdMultipleNoPrint.Click

            Me.Enabled = False

            Dim boolFLAG As Boolean = ValidateAndFillRates(False)

            Me.Enabled = True

            If boolFLAG Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(108348), MsgBoxStyle.Information, StringTable.GetString2(1720))
            End If


            _isBusy = False

        End Sub
        Private Sub OnConfirmClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click

            If CancelOnEscape Then
                Exit Sub
            End If


            If Trim(txtCliente.Text) = "" Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(92112), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                Exit Sub
            End If

            ' _dataChanged False lets ValidateRows run its own reload after a successful save;
            ' ValidateAndFillRates sets it True instead.
            _autoSplitRates = True
            _dataChanged = False

            ' Unless installments by percentage are turned off, an invoice with no first
            ' percentage or an unchecked first due date gets a single installment due on the
            ' document date with the stored default percentage; the other three are cleared and
            ' totals recalculated so the amounts follow.
            If Not chkNoScadAliq.Checked Then
                If Val(txtAliqRata0.Text) = 0 Or Not chkScade0.Checked Then
                    txtScade0.Text = txtDataDoc.Text
                    chkScade0.Checked = True
                    txtAliqRata0.Text = StringTable.GetString2(92164)
                    txtAliqRata1.Text = ""
                    txtAliqRata2.Text = ""
                    txtAliqRata3.Text = ""
                    RecalculateInvoiceTotals(False)
                End If
            End If

            ' With CanRepeatLast the save goes through HandleSaveChanges; otherwise ValidateRows
            ' checks the grid and saves.
            If CanRepeatLast Then
                HandleSaveChanges()
            Else
                ValidateRows()
            End If

            _isBusy = False

        End Sub
#End Region

#Region "FUNZIONI"

        ''' <summary>
        ''' Checks the document, lets the user pick accounts in AccountSelectionForm and, if
        ''' confirmed, saves the rows and reloads the invoice. Returns False when ValidateDocument
        ''' sets 99, when too many accounts or none are picked, or when the user cancels the save
        ''' prompt.
        ''' </summary>
        Private Function ValidateAndFillRates(ByVal blnAutoSplit As Boolean) As Boolean

            Dim boolEXIT As Boolean = True
            ' Both flags are read by routines called later; _dataChanged True makes ValidateRows
            ' skip its reload, which this function then performs itself.
            _autoSplitRates = blnAutoSplit
            _dataChanged = True

            Dim strConto As String
            Dim i As Integer
            Dim shtTmpFrmEscape As Short
            Dim intMaxConti As Integer = UBound(_contiNames)
            Dim intNumConti As Integer


            ' Every slot up to UBound is cleared so names from a previous run don't remain beyond
            ' the new count.
            For i = 0 To intMaxConti
                _contiNames(i) = ""
            Next

            If Val(txtAliqRata0.Text) = 0 Then
                txtAliqRata0.Text = StringTable.GetString2(92164)
                txtAliqRata1.Text = ""
                txtAliqRata2.Text = ""
                txtAliqRata3.Text = ""
            End If

            ' shtTmpFrmEscape starts at 0 and only the failed checks in ValidateDocument set it to
            ' 99.
            ValidateDocument(shtTmpFrmEscape)


            If CInt(shtTmpFrmEscape) <> 99 Then

                Dim strStringForField As String = ""

                strStringForField = Replace(strStringForField, StringTable.GetString2(1308), StringTable.GetString2(480), , , CompareMethod.Binary)

                ' These AppState values set up the account dialog; after it closes, a non-empty
                ' CurrentCode is taken to mean a selection was made.
                AppState.CurrentCode = strStringForField
                AppState.CurrentDescription = StringTable.GetString2(30560)
                AppState.SelectionEnabled = True

                AppState.ExtraField1 = StringTable.GetString2(36966)
                AppState.ExtraField2 = StringTable.GetString2(36966)
                AppState.ExtraField3 = StringTable.GetString2(36966)
                AppState.ExtraField4 = StringTable.GetString2(36966)
                AppState.ExtraField5 = StringTable.GetString2(36966)
                AppState.ExtraField6 = StringTable.GetString2(36966)
                AppState.ExtraField7 = StringTable.GetString2(36966)
                AppState.ExtraField8 = StringTable.GetString2(36966)
                AppState.ExtraField9 = StringTable.GetString2(58)

                Dim dlgSetMore9 As New AccountSelectionForm()

                If AppState.CurrentDescription = StringTable.GetString2(30560) Then dlgSetMore9.ShowDialog()

                If AppState.CurrentCode <> "" Then

                    intNumConti = 0

                    With dlgSetMore9.FlexConti
                        ' Rows are sorted on column 2 so accounts are stored in that order; column
                        ' 1 gives the name kept, and rows whose column 0 matches string 1580 are
                        ' skipped.
                        .Sort_Manuale(New Integer() {2}, ListSortDirection.Ascending, 0)

                        For i = 0 To .RowCount - 1
                            strConto = .TextMatrix(i, 0).Trim()

                            If strConto <> StringTable.GetString2(1580) Then
                                ' The check fires when another account arrives after UBound
                                ' accounts are kept, so at most UBound accounts are kept and the
                                ' last slot stays empty. With UBound 10, an eleventh account stops
                                ' the loop. The accounts already read are still offered for saving
                                ' below, but the function then returns False.
                                If Not (intNumConti < intMaxConti) Then
                                    MsgBoxOverrides.MsgBox(StringTable.GetString2(108398) & UBound(_contiNames).ToString() & StringTable.GetString2(108466),
                                                           MsgBoxStyle.Information,
                                                           StringTable.GetString2(53912))
                                    boolEXIT = False
                                    Exit For
                                End If

                                _contiNames(intNumConti) = .TextMatrix(i, 1)
                                intNumConti = intNumConti + 1
                            End If
                        Next
                    End With

                    dlgSetMore9.Close()
                    dlgSetMore9.Dispose()

                    If intNumConti > 0 Then

                        ' Cancel is the default button, so pressing Enter declines the save.
                        If MsgBoxOverrides.MsgBox(StringTable.GetString2(108474),
                            MsgBoxStyle.OkCancel Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2,
                            StringTable.GetString2(53912)) = MsgBoxResult.Ok Then

                            ' ValidateRows saves but skips its own reload because _dataChanged is
                            ' True, so the reload steps follow here.
                            ValidateRows()
                            ReplaceInvoiceNumber()
                            SaveAliquotSettings()
                            LoadInvoiceData()

                            If Me.Visible Then txtDataDoc.Focus()

                        Else

                            boolEXIT = False

                        End If
                    Else
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(108570),
                                               MsgBoxStyle.Information,
                                               StringTable.GetString2(53912))
                        boolEXIT = False
                    End If

                Else
                    dlgSetMore9.Close()
                    dlgSetMore9.Dispose()
                End If

            Else
                boolEXIT = False

            End If

            Return boolEXIT

        End Function


        '-------------------------------------------------------------------------------------------------

        Private Sub ValidateDocument(ByRef shtEscape As Short)

            Dim curRATA As Decimal
            Dim strTmp As String

            ' Totals are recalculated first so txtNetto and the installment fields hold current
            ' values for the check at the end.
            RecalculateInvoiceTotals(False)

            ' An invalid date stops with 99 before any row is read.
            If Not IsDate(txtDataDoc.Text) Then

                txtDataDoc.Focus()
                MsgBoxOverrides.MsgBox(StringTable.GetString2(29392), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                shtEscape = 99
                Exit Sub
            End If

            Dim sngTotALManualSum As Decimal
            Dim strGruppoTmp As String
            Dim j As Integer
            Dim intCounter As Integer = 0
            Dim decContributi As Decimal
            Dim decImportoENASARCO As Decimal

            j = 0

            ' Copies each grid row with a non-blank column 0 into _invoiceRows, starting at index
            ' 1 because the counter is raised before use; blank rows are skipped, so the copied
            ' rows have no gaps between them.
            With flexFatture

                Do

                    strGruppoTmp = Trim(.TextMatrix(j, 0))

                    If Not (Trim(strGruppoTmp) = "") Then

                        intCounter = intCounter + 1

                        _invoiceRows(intCounter).Field1 = .TextMatrix(j, 0)
                        _invoiceRows(intCounter).Field2 = .TextMatrix(j, 1)
                        _invoiceRows(intCounter).Field12 = AmountFormatter.DecodeAmountText(.TextMatrix(j, 2))
                        _invoiceRows(intCounter).Field6 = .TextMatrix(j, 3)
                        _invoiceRows(intCounter).Field3 = AmountFormatter.RoundToDecimals(.TextMatrix(j, 5), 2)
                        _invoiceRows(intCounter).Field4 = .TextMatrix(j, 6)

                        ' Column 7 is decoded as an amount only when column 6 reads as a nonzero
                        ' number; otherwise its trimmed text is kept.
                        If Not (Val(_invoiceRows(intCounter).Field4) = 0) Then
                            _invoiceRows(intCounter).Field10 = AmountFormatter.DecodeAmountText(.TextMatrix(j, 7))
                        Else
                            _invoiceRows(intCounter).Field10 = Trim(.TextMatrix(j, 7))
                        End If

                        ' Columns 9 and 10 each become one of two string-table values: zero or
                        ' non-numeric text gives 1580, anything else 16796.
                        If Val(.TextMatrix(j, 9)) = 0 Then
                            _invoiceRows(intCounter).Field7 = StringTable.GetString2(1580)
                        Else
                            _invoiceRows(intCounter).Field7 = StringTable.GetString2(16796)
                        End If

                        ' Column 4 is rounded to the number of decimals held in
                        ' AppState.PaymentTermsDays.
                        _invoiceRows(intCounter).Field8 = AmountFormatter.RoundToDecimals(.TextMatrix(j, 4), CShort(AppState.PaymentTermsDays))

                        _invoiceRows(intCounter).Field9 = .TextMatrix(j, 8)

                        If Val(.TextMatrix(j, 10)) = 0 Then
                            _invoiceRows(intCounter).Field11 = StringTable.GetString2(1580)
                        Else
                            _invoiceRows(intCounter).Field11 = StringTable.GetString2(16796)
                        End If

                    End If

                    j = j + 1

                    ' Rows 0 to the last row (index RowCount - 1) are read.
                    If j >= .RowCount Then Exit Do

                Loop

            End With

            ' An empty grid is an error unless CanRepeatLast or CancelOnEscape is set.
            If intCounter = 0 And Not CanRepeatLast And Not CancelOnEscape Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(108698), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                shtEscape = 99
                Return
            End If


            ' Only checked installments count toward the sum.
            sngTotALManualSum = 0

            If chkScade0.Checked Then
                curRATA = CDec(Val(AmountFormatter.DecodeAmountText(txtRataScad0.Text)))
                sngTotALManualSum = sngTotALManualSum + curRATA
            End If

            If chkScade1.Checked Then
                curRATA = CDec(Val(AmountFormatter.DecodeAmountText(txtRataScad1.Text)))
                sngTotALManualSum = sngTotALManualSum + curRATA
            End If

            If chkScade2.Checked Then
                curRATA = CDec(Val(AmountFormatter.DecodeAmountText(txtRataScad2.Text)))
                sngTotALManualSum = sngTotALManualSum + curRATA
            End If

            If chkScade3.Checked Then
                curRATA = CDec(Val(AmountFormatter.DecodeAmountText(txtRataScad3.Text)))
                sngTotALManualSum = sngTotALManualSum + curRATA
            End If

            decContributi = CDec(Val(AmountFormatter.DecodeAmountText(txtContributi.Text)))
            decImportoENASARCO = 0

            If optENASARCO.Checked Then
                decImportoENASARCO = decContributi
            End If

            ' A nonzero sum must equal the net: 60.00 and 40.00 checked against a net of 110.00
            ' sum to 100.00, and the message shows -10.00. A zero sum skips the check.
            If sngTotALManualSum <> 0 And sngTotALManualSum <>
               Val(AmountFormatter.DecodeAmountText(txtNetto.Text)) Then
                strTmp = AmountFormatter.FormatDecimal(CDec(sngTotALManualSum - Val(AmountFormatter.DecodeAmountText(txtNetto.Text))), 2)
                MsgBoxOverrides.MsgBox(StringTable.GetString2(91918) & strTmp & StringTable.GetString2(92044),
                        MsgBoxStyle.Critical,
                        StringTable.GetString2(1720))

                shtEscape = 99

            End If

        End Sub

        ''' <summary>
        ''' Saves through SaveInvoice, whose result picks the path: 1 saves the linked documents and
        ''' continues, 2 restores the invoice number and closes the form with code 27, and any other
        ''' value stops with nothing more done.
        ''' </summary>
        Private Function HandleSaveChanges() As Short
            Dim intResult As Integer

            SaveInvoice(intResult)

            If intResult = 1 Then
                SaveInvoiceDocuments()
            ElseIf intResult <> 2 Then
                Exit Function
            End If

            If intResult = 2 Then
                ReplaceInvoiceNumber()

                'ANNULLA TASTO
                _exitCode = 27
                Aborted = True
                Me.Close()

            Else
                ' This branch is reached only with result 1. A ReferenceNumber matching string
                ' 28486 closes the form with code 13; otherwise the user is asked for the next
                ' number, and a result of 2 from that dialog closes with code 27.
                If Trim(ReferenceNumber) = StringTable.GetString2(28486) Then

                    _exitCode = 13
                    Aborted = True
                    Me.Close()

                Else

                    If intResult = 1 Then
                        Dim dlg As New frm_FT_AskNumSingle()
                        dlg.pubNUMREGISTRO = OperationMode
                        dlg.ShowDialog()


                        If dlg.pubResult = 2 Then

                            'ANNULLA TASTO
                            _exitCode = 27
                            Aborted = True
                            Me.Close()

                            Exit Function

                        End If

                        InvoiceNumber = dlg.txtNumOp.Text

                    End If
                    ' SetModCancella decides whether the form stays open for the next entry, with
                    ' focus on the number, or closes with code 27.
                    If Not (SetModCancella()) Then

                        'ANNULLA TASTO
                        _exitCode = 27
                        Aborted = True
                        Me.Close()

                    Else

                        InvoiceNumberTextBox.Focus()

                    End If

                End If

            End If

        End Function

        ''' <summary>
        ''' Checks every grid row before saving and returns 27 on the first failure, with a message
        ''' giving the zero-based row index; after SaveInvoice2 it also returns 27 when the save
        ''' reports 99, and 0 otherwise.
        ''' </summary>
        Private Function ValidateRows() As Short

            Dim myRangeBBB As String
            Dim myRangeFormula As String
            Dim I As Integer
            Dim curARR_matrix_Operate As Decimal
            Dim decPercTerzi As Decimal
            Dim strFattMailBox As String
            Dim shtTmpFrmEscape As Short = 0

            For I = 0 To flexFatture.RowCount - 1

                strFattMailBox = AmountFormatter.RoundToDecimals(flexFatture.TextMatrix(I, 5), 2)

                myRangeFormula = Trim(flexFatture.TextMatrix(I, 6))

                ' A nonzero amount in column 5 needs a value in column 6; a blank or string 1580
                ' there counts as missing.
                If Not (Val(strFattMailBox) = 0) And (myRangeFormula = "" Or myRangeFormula = StringTable.GetString2(1580)) Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(28326) & I.ToString, MsgBoxStyle.Information,
                            StringTable.GetString2(1720))
                    ValidateRows = 27
                    Exit Function
                End If

                myRangeBBB = Trim(flexFatture.TextMatrix(I, 0))

                ' For rows whose code is string 31160, a zero amount is allowed only when column
                ' 11 holds exactly 100.
                If myRangeBBB = Trim(StringTable.GetString2(31160)) Then

                    decPercTerzi = CDec(Val(flexFatture.TextMatrix(I, 11)))
                    curARR_matrix_Operate = CDec(Val(AmountFormatter.RoundToDecimals(
                                                      flexFatture.TextMatrix(I, 5), 2)))

                    If curARR_matrix_Operate = 0 And decPercTerzi <> 100 Then
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(97206) & myRangeBBB, MsgBoxStyle.Critical,
                                                          StringTable.GetString2(1720))
                        ValidateRows = 27
                        Exit Function
                    End If
                End If
            Next

            ' SaveInvoice2 reports through shtTmpFrmEscape: 1 saved, 2 cancelled, 99 failed.
            SaveInvoice2(shtTmpFrmEscape)


            ' Documents, ticket rows and rate rows are saved only after the invoice itself has
            ' been saved.
            If shtTmpFrmEscape = 1 Then

                SaveInvoiceDocuments()

                SaveTicketRows()

                SaveRateRows()


            End If

            ' The reload runs here only when _dataChanged is False, as OnConfirmClick sets it;
            ' ValidateAndFillRates runs the same steps itself.
            If shtTmpFrmEscape = 1 And Not (_dataChanged = True) Then

                ReplaceInvoiceNumber()

                SaveAliquotSettings()

                LoadInvoiceData()

                If Me.Visible Then txtDataDoc.Focus()

            End If

            If shtTmpFrmEscape = 99 Then

                ValidateRows = 27

            ElseIf shtTmpFrmEscape = 2 Then

                'ANNULLA TASTO

                ReplaceInvoiceNumber()

                ' With result 2 the invoice number is restored and the form closes with code 27,
                ' and the function returns 0.
                _exitCode = 27
                Aborted = True
                Me.Close()

                Exit Function
            Else

                ValidateRows = 0
            End If

        End Function

#End Region

    End Class
End Namespace
