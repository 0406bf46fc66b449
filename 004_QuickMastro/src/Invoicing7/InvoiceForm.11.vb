' Resets, clears, totals, loads and batch-generates invoice documents on an invoice form whose
' grids and text boxes hold the document being edited. ResetForm and ClearAfterConfirm empty a
' shared group of parallel string arrays (document keys and values, discount codes and labels,
' pending quantities and references, customer names). LoadRowsFromArchive copies fixed-width
' archive records into the FlexTemp grid, and RecalculateTotals then reprices those rows and
' writes the totals boxes. ProcessDocument drives the batch path: for each order number it reloads
' the form, appends orders to the pending slots and commits them with ValidateAndCommitRows.
Namespace Invoicing7
Partial Class InvoiceForm
    Inherits System.Windows.Forms.Form
    Dim _isLoaded As Boolean
    ''' <summary>
    ''' Parallel to _pendingQuantities: slot i holds the reference for the order number in
    ''' _pendingQuantities(i), and ProcessDocument fills the first slot whose quantity is blank.
    ''' </summary>
    Dim _pendingReferences() As String
    ''' <summary>
    ''' Parallel to _documentValues; both are cleared together from index 1, so index 0 is never
    ''' reset here.
    ''' </summary>
    Dim _documentKeys() As String
    Dim _discountCodes() As String

    ''' <summary>
    ''' Returns the form to an empty new document. Apart from _cellMatrix, which always has rows 0
    ''' to 1480 cleared, every array loop starts at index 1. The pending loop uses a fixed bound of
    ''' 300, so both pending arrays must have an upper bound of at least 300.
    ''' </summary>
    Private Sub ResetForm()
        _hasImported = False
        _dataChanged = False
        _isPrinting = False
        _customerCode = ""
        _lastSource = ""
        Dim i As Integer
        Dim changeFlag As Boolean
        Dim changeValue As Integer
        Dim changeText As String
        ' Only columns 1 to 3 of each _cellMatrix row are blanked; column 0 keeps its contents.
        For row As Integer = 0 To 1480
            _cellMatrix(row, 1) = ""
            _cellMatrix(row, 2) = ""
            _cellMatrix(row, 3) = ""
        Next
        _isLoaded = False
        ' These defaults stand when BranchId is not 1 to 4, because no Case Else exists.
        changeText = Resources2.StringTable.GetString2(96226)
        changeValue = 1
        changeFlag = False
        ' Each branch takes a label, a scale value truncated to Integer by CInt and a Boolean from
        ' the session state. The Boolean ends up in _isFiltered.
        Select Case BranchId
            Case 1
                changeText = SessionState.AppState.HeaderLabel
                changeValue = CInt(SessionState.AppState.ScaleFactorY)
                changeFlag = SessionState.AppState.ShowTotals
            Case 2
                changeText = SessionState.AppState.FooterLabel
                changeValue = CInt(SessionState.AppState.ScaleFactorX)
                changeFlag = SessionState.AppState.ShowPrices
            Case 3
                changeText = SessionState.AppState.SubtotalLabel
                changeValue = CInt(SessionState.AppState.ZoomLevel)
                changeFlag = SessionState.AppState.IsCompact
            Case 4
                changeText = SessionState.AppState.TotalLabel
                changeValue = CInt(SessionState.AppState.PrintScale)
                changeFlag = SessionState.AppState.ShowFooter
        End Select
        txtChange_ISO.Text = changeText
        ' Str keeps a leading space for non-negative numbers, so a scale of 1 shows as " 1".
        txtChange_Val.Text = Str(changeValue)
        _isFiltered = changeFlag
        Dim count As Integer
        For i = 1 To UBound(_documentKeys)
            _documentKeys(i) = ""
            _documentValues(i) = ""
        Next
        _hasChanges = False
        For i = 1 To UBound(_discountCodes)
            _discountCodes(i) = ""
            _discountLabels(i) = ""
        Next
        _isCopy = False
        _hasPending = False
        ' Unlike ClearAfterConfirm, which loops to UBound(_pendingQuantities), this loop has a
        ' fixed bound of 300.
        For i = 1 To 300
            _pendingQuantities(i) = ""
            _pendingReferences(i) = ""
        Next
        count = UBound(_customerNames)
        For i = 1 To count
            _customerNames(i) = ""
        Next
        cmdPromemoria.Visible = False
        txtCliente.Text = ""
        optFattura.Checked = True
        ' The document date and the requested-delivery date come from the session state rather
        ' than being blanked.
        txtDataDoc.Text = SessionState.AppState.LastRunStamp
        txtNOTE1.Text = ""
        txtNOTE2.Text = ""
        txtNOTE3.Text = ""
        mskDeskContoExtra.Text = ""
        ' The address, tax-code, VAT-number and account boxes are reset to ten spaces, not to an
        ' empty string.
        _txtIndirizzo_0.Text = Space(10)
        _txtIndirizzo_1.Text = Space(10)
        _txtIndirizzo_2.Text = Space(10)
        txtCodFiscale.Text = Space(10)
        txtPIVA.Text = Space(10)
        mskDeskConto.Text = Space(10)
        ' Every total box gets the same resource string, which RecalculateTotals later overwrites
        ' with formatted amounts.
        txtNonImponibile.Text = Resources2.StringTable.GetString2(1580)
        txtImponibileRivalsa.Text = Resources2.StringTable.GetString2(1580)
        txtIVA.Text = Resources2.StringTable.GetString2(1580)
        txtImponibile.Text = Resources2.StringTable.GetString2(1580)
        txtTotFattura.Text = Resources2.StringTable.GetString2(1580)
        txtRitenuta.Text = Resources2.StringTable.GetString2(1580)
        txtContributi.Text = Resources2.StringTable.GetString2(1580)
        txtRivalsa.Text = Resources2.StringTable.GetString2(1580)
        txtNetto.Text = Resources2.StringTable.GetString2(1580)
        txtTotSconto.Text = Resources2.StringTable.GetString2(1580)
        txtConsegnaRichiesta.Text = SessionState.AppState.CurrentDateTimeText
    End Sub

    ''' <summary>
    ''' Clears only the parallel arrays and the flexFatture grid. Text boxes, flags other than
    ''' _hasChanges, _isCopy and _hasPending, and _cellMatrix stay as they are.
    ''' </summary>
    Private Sub ClearAfterConfirm(sender As Object, e As EventArgs) Handles cmdAzzera.Click
        Dim index As Object
        Dim upper As Integer
        ' DefaultButton2 makes No the default, so pressing Enter leaves everything unchanged;
        ' clearing happens only on Yes.
        If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(28640), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, "") = MsgBoxResult.Yes Then
            For index = 1 To UBound(_documentKeys)
                _documentKeys(index) = ""
                _documentValues(index) = ""
            Next
            _hasChanges = False
            For index = 1 To UBound(_discountCodes)
                _discountCodes(index) = ""
                _discountLabels(index) = ""
            Next
            _isCopy = False
            _hasPending = False
            For index = 1 To UBound(_pendingQuantities)
                _pendingQuantities(index) = ""
                _pendingReferences(index) = ""
            Next
            upper = UBound(_customerNames)
            For index = 1 To upper
                _customerNames(index) = ""
            Next
            ' Setting RowCount to 0 drops every existing row, and setting it back to 600 recreates
            ' 600 empty rows.
            With flexFatture
                .RowCount = 0
                .RowCount = 600
            End With
        End If
    End Sub

    ''' <summary>
    ''' Reprices each non-blank FlexTemp row in place and fills the totals boxes from the
    ''' accumulated sums. Rows with a blank column 0 are skipped entirely.
    ''' </summary>
    Private Sub RecalculateTotals()
        Dim netAmount, grandTotal, withholding, surcharge As Decimal
        Dim contributions, discountFlag, freeFlag As Integer
        Dim vatAmount As Decimal
        Dim exemptIndex As Integer
        Dim rowValue As Decimal
        Dim vatCode As String
        Dim vatRate As Decimal
        Dim quantity, price As Decimal
        Dim row As Integer
        Dim exemptTotal, discountTotal, freeTotal As Decimal
        Dim priceText, valueText As String
        Dim vatTotal As Decimal = 0
        Dim nonTaxable As Decimal = 0
        Dim taxable As Decimal = 0
        Dim quantityTotal As Decimal = 0
        Dim multiplier As Decimal = 0
        valueText = Resources2.StringTable.GetString2(480)
        priceText = Resources2.StringTable.GetString2(480)
        freeTotal = 0
        discountTotal = 0
        exemptTotal = 0
        Dim vatText As String = Nothing
        With FlexTemp
            ' Column map used here: 0 code, 2 quantity, 4 price, 5 row value, 6 VAT code or rate,
            ' 7 VAT amount, 9 and 10 numeric flags, 13 multiplier.
            For row = 0 To .RowCount - 1
                If Len(Trim(.TextMatrix(row, 0))) > 0 Then
                    ' The price is rounded to as many decimals as PaymentTermsDays gives. Val
                    ' yields 0 for text it cannot parse, so a blank cell counts as zero.
                    price = CDec(Val(Formatting.AmountFormatter.RoundToDecimals(.TextMatrix(row, 4), CShort(SessionState.AppState.PaymentTermsDays))))
                    quantity = CDec(Val(Formatting.AmountFormatter.NormalizeDecimalText(.TextMatrix(row, 2))))
                    vatRate = CDec(Val(Formatting.AmountFormatter.NormalizeDecimalText(.TextMatrix(row, 6))))
                    vatCode = Trim(.TextMatrix(row, 6))
                    multiplier = CDec(Val(Formatting.AmountFormatter.NormalizeDecimalText(.TextMatrix(row, 13))))
                    ' A row adds to the quantity total unless column 13 holds this resource value.
                    ' When BatchNote matches, the quantity is weighted by the column 13
                    ' multiplier: quantity 4 with multiplier 6 adds 24 instead of 4.
                    If Trim(.TextMatrix(row, 13)) <> Resources2.StringTable.GetString2(30566) Then
                        If SessionState.AppState.BatchNote = Resources2.StringTable.GetString2(30576) Then
                            quantityTotal = quantityTotal + quantity * multiplier
                        Else
                            quantityTotal = quantityTotal + quantity
                        End If
                    End If
                    ' Example: price 10.00 and quantity 3 give a row value of 30.00.
                    rowValue = price * quantity
                    ' Only the first 100 entries of the exemption table are searched, and the
                    ' search stops at the first code match even if its second field does not
                    ' qualify.
                    For exemptIndex = 1 To 100
                        If _exemptionTable(1, exemptIndex) = vatCode Then
                            If _exemptionTable(2, exemptIndex) = Resources2.StringTable.GetString2(106) Then exemptTotal = exemptTotal + rowValue
                            Exit For
                        End If
                    Next
                    ' The same column 6 text is read both as a rate and as a code. A code that Val
                    ' reads as 0 puts the row in the non-taxable sum, and no VAT is computed or
                    ' written to column 7.
                    If vatRate > 0 Then
                        taxable = taxable + rowValue
                        ' Continuing the example, a rate of 22 gives 30 × 22 / 100 = 6.60, written
                        ' to column 7 with width 15 and 2 decimals.
                        vatAmount = rowValue * vatRate / 100
                        vatTotal = vatTotal + vatAmount
                        Calculation.DecimalFieldFormatter.FormatDecimalField(vatAmount, vatText, 15, 2)
                        ' The trimmed code is written back to column 6 unless its first character
                        ' equals this resource string.
                        If Mid(vatCode, 1, 1) <> Resources2.StringTable.GetString2(46) Then .TextMatrix(row, 6) = vatCode
                        .TextMatrix(row, 7) = vatText
                    Else
                        nonTaxable = nonTaxable + rowValue
                    End If
                    ' Columns 9 and 10 are read as integer flags, and any non-zero value adds the
                    ' whole row value to its sum.
                    freeFlag = CInt(Val(.TextMatrix(row, 9)))
                    If freeFlag <> 0 Then freeTotal = freeTotal + rowValue
                    discountFlag = CInt(Val(.TextMatrix(row, 10)))
                    If discountFlag <> 0 Then discountTotal = discountTotal + rowValue
                    ' The price is rewritten with the same decimal count used for rounding above,
                    ' and the row value always with 2 decimals.
                    Calculation.DecimalFieldFormatter.FormatDecimalField(price, priceText, 15, CShort(SessionState.AppState.PaymentTermsDays))
                    .TextMatrix(row, 4) = priceText
                    Calculation.DecimalFieldFormatter.FormatDecimalField(rowValue, valueText, 15, 2)
                    .TextMatrix(row, 5) = valueText
                End If
            Next
        End With
        contributions = 0
        surcharge = 0
        withholding = 0
        ' The quantity box is left alone while chkColli is checked, so a value typed there is not
        ' overwritten.
        If Not chkColli.Checked Then TotalQuantityBox.Text = Formatting.AmountFormatter.FormatDecimal(quantityTotal, 2)
        ' With the example row plus a non-taxable row worth 5.00, the total is 30.00 + 5.00 + 6.60
        ' = 41.60. Withholding is set to zero just above, so the net amount equals this total.
        grandTotal = taxable + nonTaxable + vatTotal
        netAmount = grandTotal - withholding
        txtImponibileRivalsa.Text = Formatting.AmountFormatter.FormatDecimal(SurchargeBase, 2)
        txtImponibile.Text = Formatting.AmountFormatter.FormatDecimal(taxable, 2)
        txtNonImponibile.Text = Formatting.AmountFormatter.FormatDecimal(nonTaxable, 2)
        txtIVA.Text = Formatting.AmountFormatter.FormatDecimal(vatTotal, 2)
        txtTotFattura.Text = Formatting.AmountFormatter.FormatDecimal(grandTotal, 2)
        txtNetto.Text = Formatting.AmountFormatter.FormatDecimal(netAmount, 2)
        txtRivalsa.Text = Formatting.AmountFormatter.FormatDecimal(surcharge, 2)
        txtContributi.Text = Formatting.AmountFormatter.FormatDecimal(contributions, 2)
        txtRitenuta.Text = Formatting.AmountFormatter.FormatDecimal(withholding, 2)
    End Sub

    ''' <summary>
    ''' Reads consecutive records from the current position of the Apollo table while their key
    ''' equals documentKey. The table must already be open and positioned by the caller, because no
    ''' seek is done here, and it is closed on every normal exit.
    ''' </summary>
    Private Sub LoadRowsFromArchive(ByVal documentKey As String)
        Dim record As String
        Dim rowIndex, position As Integer
        Dim currentKey As String
        Dim gridRow As Integer
        ' startPosition only limits how many records are read. At 1, 16, 31 and so on it stays
        ' below 1465 for 98 records (1 + 15 × 97 = 1456), and the 99th record is not read.
        Dim startPosition As Integer = 1
        gridRow = 1
        Do
            ' The stored key is trimmed before the comparison but documentKey is not, so a
            ' documentKey with padding never matches.
            currentKey = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29616)))
            If currentKey = documentKey And startPosition < 1465 Then
                ' Each record carries 16 row slots. rowIndex always runs from 1 to 16, whatever
                ' startPosition is, so the Rows buffer is overwritten by each record.
                For position = startPosition To startPosition + 15
                    rowIndex = 1 + (position - startPosition)
                    With FlexTemp
                        ' Each slot is a separate field whose name is the base name followed by
                        ' the slot number in the resource format.
                        record = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29806) & rowIndex.ToString(Resources2.StringTable.GetString2(498)))
                        ' Fixed-width layout: 1 to 13 code, 14 to 83 description, 84 to 99 amount,
                        ' 100 to 109 VAT code, 115 to 119 unit, 120 flag, 121 to 136 price, 137 to
                        ' 152 VAT amount, 153 to 159 extra field, 161 to 167 quantity.
                        Rows(rowIndex).Field1 = Trim(Mid(record, 1, 13))
                        Rows(rowIndex).Field2 = Trim(Mid(record, 14, 70))
                        ' A slot with a blank code is cleared in the buffer and not copied to the
                        ' grid, and gridRow does not advance. Blank slots are therefore skipped
                        ' and the grid rows stay contiguous from row 1.
                        If Trim(Rows(rowIndex).Field1) = "" Then
                            Rows(rowIndex).Field3 = ""
                            Rows(rowIndex).Field4 = ""
                            Rows(rowIndex).Field12 = ""
                            Rows(rowIndex).Field6 = ""
                            Rows(rowIndex).Field7 = Resources2.StringTable.GetString2(1580)
                            Rows(rowIndex).Field8 = ""
                            Rows(rowIndex).Field10 = ""
                            Rows(rowIndex).Field9 = ""
                            Rows(rowIndex).Field11 = Resources2.StringTable.GetString2(1580)
                        Else
                            Rows(rowIndex).Field3 = Formatting.AmountFormatter.FormatDecimal(CDec(Val(Mid(record, 84, 16))), 2)
                            ' When the VAT code reads as a non-zero number, the VAT amount is
                            ' formatted to 2 decimals; otherwise the raw 16 characters are kept
                            ' untrimmed.
                            If Val(Mid(record, 100, 10)) <> 0 Then
                                Rows(rowIndex).Field4 = Trim(Mid(record, 100, 10))
                                Rows(rowIndex).Field10 = Formatting.AmountFormatter.FormatDecimal(CDec(Val(Mid(record, 137, 16))), 2)
                            Else
                                Rows(rowIndex).Field4 = Trim(Mid(record, 100, 10))
                                Rows(rowIndex).Field10 = Mid(record, 137, 16)
                            End If
                            Rows(rowIndex).Field12 = Formatting.AmountFormatter.FormatDecimal(CDec(Val(Mid(record, 161, 7))), 2)
                            Rows(rowIndex).Field6 = Trim(Mid(record, 115, 5))
                            ' The single flag character is normalised to one of two resource
                            ' values, and that value decides column 9 below.
                            If Mid(record, 120, 1) = Resources2.StringTable.GetString2(1580) Then
                                Rows(rowIndex).Field7 = Resources2.StringTable.GetString2(1580)
                            Else
                                Rows(rowIndex).Field7 = Resources2.StringTable.GetString2(16796)
                            End If
                            Rows(rowIndex).Field8 = Formatting.AmountFormatter.FormatDecimal(CDec(Val(Mid(record, 121, 16))), SessionState.AppState.PaymentTermsDays)
                            Rows(rowIndex).Field9 = Trim(Mid(record, 153, 7))
                            ' Grid columns are written in the layout that RecalculateTotals reads:
                            ' code, description, quantity in 2, unit in 3, price in 4, amount in
                            ' 5, VAT code in 6 and VAT amount in 7.
                            .TextMatrix(gridRow, 0) = Rows(rowIndex).Field1
                            .TextMatrix(gridRow, 1) = Rows(rowIndex).Field2
                            .TextMatrix(gridRow, 5) = Rows(rowIndex).Field3
                            .TextMatrix(gridRow, 6) = Rows(rowIndex).Field4
                            .TextMatrix(gridRow, 7) = Rows(rowIndex).Field10
                            .TextMatrix(gridRow, 2) = Rows(rowIndex).Field12
                            .TextMatrix(gridRow, 3) = Rows(rowIndex).Field6
                            .TextMatrix(gridRow, 4) = Rows(rowIndex).Field8
                            If Rows(rowIndex).Field7 = Resources2.StringTable.GetString2(1580) Then
                                .TextMatrix(gridRow, 9) = Resources2.StringTable.GetString2(1580)
                            Else
                                .TextMatrix(gridRow, 9) = Resources2.StringTable.GetString2(8578)
                            End If
                            gridRow = gridRow + 1
                        End If
                    End With
                Next
            Else
                Exit Do
            End If
            ' Moves to the next record. Reaching end of file ends the loop, just as a key mismatch
            ' or reaching the 1465 limit does.
            Apollo.ApolloAPI.sx_Skip(1)
            If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                Exit Do
            End If
            startPosition = startPosition + 15
        Loop
        ' Reached after both Exit Do paths, so the table is closed whether the loop stopped on a
        ' key change, the limit or end of file.
        Apollo.ApolloAPI.sx_Close()
    End Sub

    ''' <summary>
    ''' Returns 0 for a blank customer, -99 if the user declines a confirmation, and otherwise the
    ''' first order number limited to the Short range. lastValue gets the thirtieth order number, and
    ''' processedCount the number of documents committed.
    ''' </summary>
    Public Function ProcessDocument(ByVal processAll As Boolean, ByVal askConfirmation As Boolean, ByVal withDetails As Boolean, ByVal customerName As String, ByVal periodFrom As String, ByVal periodTo As String, ByVal docDate As String, ByRef lastValue As Object, ByRef processedCount As Short, ByVal onlyPending As Boolean) As Short
        processedCount = 0
        lastValue = 0
        Dim result As Short = 0
        If Trim(customerName) <> "" Then
            Dim slot As Integer
            Dim reference As String
            Dim index, lastIndex, firstIndex, orderNumber As Integer
            Dim orderNumbers(30) As String
            Dim references(30) As String
            Dim found, skip As Boolean
            ' LoadInvoiceRows is given the two 31-element arrays and onlyPending; only indexes 1
            ' to 30 are read here. A zero or unparseable first order number means nothing is
            ' processed.
            LoadInvoiceRows(customerName, periodFrom, periodTo, orderNumbers, references, onlyPending)
            If Val(orderNumbers(1)) > 0 Then
                firstIndex = 1
                lastIndex = 30
                ' With processAll set, the first pass covers indexes 1 to 30 and merges every
                ' valid order into one document. The loop then stops, because lastIndex is already
                ' 30. Otherwise lastIndex follows firstIndex, so each of the 30 slots becomes its
                ' own document.
                Do
                    skip = False
                    If Not processAll Then
                        lastIndex = firstIndex
                        ' In single mode a slot is skipped when its order number is below 1 or its
                        ' reference reads as 0.
                        If Val(orderNumbers(firstIndex)) < 1 Or Val(references(firstIndex)) = 0 Then skip = True
                    End If
                    If Not skip Then
                        LoadInvoice()
                        txtCliente.Text = customerName
                        Me.Refresh()
                        LoadClientDetails()
                        found = False
                        optFattura.Checked = True
                        ' In merge mode, slots with a zero order or reference are passed over
                        ' inside this loop rather than skipped as a whole.
                        For index = firstIndex To lastIndex
                            orderNumber = CInt(Val(orderNumbers(index)))
                            reference = references(index)
                            If orderNumber > 0 And Not (Val(reference) = 0) Then
                                ' The order is recorded in the first free pending slot. If all 300
                                ' slots are full it is not recorded, but LoadFatturaData still
                                ' loads it.
                                For slot = 1 To 300
                                    If Trim(_pendingQuantities(slot)) = "" Then
                                        _pendingQuantities(slot) = orderNumber.ToString()
                                        _pendingReferences(slot) = reference
                                        _hasPending = True
                                        Exit For
                                    End If
                                Next
                                LoadFatturaData(orderNumber, Resources2.StringTable.GetString2(54286), Resources2.StringTable.GetString2(360), reference)
                                found = True
                            End If
                        Next
                        If found Then
                            txtCliente.Text = customerName
                            Me.Refresh()
                            LoadClientDetails()
                            _includeDetails = False
                            _isCancelled = False
                            txtDataDoc.Text = docDate
                            DocumentDate = docDate
                            Me.Refresh()
                            _includeDetails = False
                            If withDetails Then _includeDetails = True
                            ' Declining returns at once with -99 and lastValue 0. Documents
                            ' committed on earlier passes stay committed, and processedCount still
                            ' counts them.
                            If askConfirmation Then
                                If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(96236), MsgBoxStyle.YesNo, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.No Then
                                    lastValue = 0
                                    result = -99
                                    Return result
                                End If
                            End If
                            ' Commits only when at least one order was loaded in this pass;
                            ' processedCount counts these commits.
                            ValidateAndCommitRows()
                            processedCount = CShort(processedCount + 1)
                        End If
                    End If
                    ' firstIndex moves one slot per pass, and the loop continues while lastIndex
                    ' is below 30.
                    firstIndex = firstIndex + 1
                Loop While lastIndex < 30
            End If
            lastValue = Val(orderNumbers(30))
            ' CShort rounds the clamped value, so an order number of 40000 is returned as 32767.
            result = CShort(Math.Max(Math.Min(Val(orderNumbers(1)), Short.MaxValue), Short.MinValue))
        End If
        Return result
    End Function
End Class
End Namespace
