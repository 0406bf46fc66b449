' Validates the invoice entered on the form and saves it as one or more fixed-layout records.
' SaveInvoice2 first rejects any of these: a zero-amount row of a particular code, a blank
' customer, an unparsable document date, or a grid with no coded rows. Each rejection sets result
' to 99 and clears _isBusy. It then copies the non-blank grid rows into the Rows, RowAmounts and
' RowVatCodes arrays and removes any stored records under the same branch, year and invoice-number
' key. Next it appends records of up to fifteen rows each, repeating the header and totals in
' each, and on success reports with a message box and sets result to 1.
Imports Apollo.ApolloAPI
Imports ApolloFormatting
Imports Resources2

Namespace Invoicing7
Partial Friend Class InvoiceForm
    Inherits Form

    ''' <summary>
    ''' Sets result to 99 on every rejected save and to 1 when the records are written; _isBusy is
    ''' raised on entry and lowered on each of these exits, so any new early return must also clear
    ''' it.
    ''' </summary>
    Private Sub SaveInvoice2(ByRef result As Integer) 'Controllo
        _isBusy = True
        Dim orderDate As String
        Dim blockStart As Integer
        Dim articleCode As String
        Dim rowCount As Integer
        Dim cellCode As String
        Dim gridRow As Integer
        Dim orderNumber As String
        Dim pendingCount As Integer
        Dim invoiceNumber As String
        Dim blockNumber As Integer
        Dim orderFlag As Integer
        Dim lastOrderNumber As String
        Dim netAmount As Decimal
        Dim expectedTotal As Decimal
        Dim yearText As String
        Dim quantityValue As String
        Dim lineIndex As Integer
        Dim lineNumber As Integer
        Dim markerValue As Integer
        Dim lineText As String
        Dim vatText As String
        Dim orderCount As Integer
        Dim differenceText As String
        Dim yearSuffix As String
        Dim rowIndex As Integer
        Dim vatCodeText As String
        Dim quantityText As String
        ' Pre-check over all grid rows, blank ones included: a row whose trimmed code equals the
        ' table string is refused when its column 5 value, rounded to two decimals, is zero,
        ' unless column 11 reads exactly 100. The message appends the offending code.
        For rowIndex = 0 To flexFatture.RowCount - 1
            articleCode = Trim(flexFatture.TextMatrix(rowIndex, 0))
            If articleCode = Trim(StringTable.GetString2(31160)) Then
                quantityText = Formatting.AmountFormatter.RoundToDecimals(flexFatture.TextMatrix(rowIndex, 5), 2)
                quantityText = Val(quantityText)
                vatText = Val(flexFatture.TextMatrix(rowIndex, 11))
                If quantityText = 0 And vatText <> 100 Then
                    RalveTra.MsgBoxOverrides.MsgBox(StringTable.GetString2(97206) & articleCode, vbCritical, StringTable.GetString2(1720))
                    result = 99
                    _isBusy = False
                    Exit Sub
                End If
            End If
        Next
        ' Runs before any of the total text boxes is read further down.
        RecalculateTotals(False)
        If Trim(txtCliente.Text) = "" Then
            RalveTra.MsgBoxOverrides.MsgBox(StringTable.GetString2(29288), vbCritical, StringTable.GetString2(1720))
            result = 99
            _isBusy = False
            Exit Sub
        End If
        ' The date is checked only with IsDate; its year is later taken by character position, so
        ' the text must also keep the year at characters 7 to 10.
        If IsDate(txtDataDoc.Text) = False Then
            RalveTra.MsgBoxOverrides.MsgBox(StringTable.GetString2(29392), vbExclamation, StringTable.GetString2(1720))
            txtDataDoc.Focus()
            result = 99
            _isBusy = False
            Exit Sub
        End If
        'CONTROLLO GRID
        pendingCount = 0
        ' rowCount is the 1-based index into Rows, RowAmounts and RowVatCodes; it is raised before
        ' each store, so slot 0 is never filled and grid rows with a blank code leave no gap.
        rowCount = 0
        gridRow = 0
        With flexFatture
            Do
                cellCode = Trim(.TextMatrix(gridRow, 0))
                If Trim(cellCode) <> "" Then
                    rowCount = rowCount + 1
                    ' Field5 is always five spaces here, so its slot in the line text is blank.
                    Rows(rowCount).Field5 = Space(5)
                    Rows(rowCount).Field1 = .TextMatrix(gridRow, 0)
                    Rows(rowCount).Field2 = .TextMatrix(gridRow, 1)
                    Rows(rowCount).Field12 = Formatting.AmountFormatter.NormalizeDecimalText(.TextMatrix(gridRow, 2))
                    Rows(rowCount).Field6 = .TextMatrix(gridRow, 3)
                    Rows(rowCount).Field3 = Formatting.AmountFormatter.RoundToDecimals(.TextMatrix(gridRow, 5), 2)
                    Rows(rowCount).Field4 = .TextMatrix(gridRow, 6)
                    vatCodeText = Trim(.TextMatrix(gridRow, 11))
                    ' Appending a space keeps Mid from working on an empty code. When the first
                    ' character, uppercased, matches the table string, the stored amount is 500
                    ' plus column 12, so a column 12 of 4 gives 504; otherwise it is the numeric
                    ' value of column 11.
                    If UCase(Mid(vatCodeText & Space(1), 1, 1)) = StringTable.GetString2(106) Then
                        RowAmounts(rowCount) = 500 + Val(.TextMatrix(gridRow, 12))
                    Else
                        RowAmounts(rowCount) = Val(Formatting.AmountFormatter.NormalizeDecimalText(.TextMatrix(gridRow, 11)))
                    End If
                    RowVatCodes(rowCount) = Val(.TextMatrix(gridRow, 13))
                    ' A nonzero column 6 makes column 7 a number to normalise; a zero or
                    ' non-numeric column 6 keeps column 7 as plain trimmed text.
                    If Val(Rows(rowCount).Field4) <> 0 Then
                        Rows(rowCount).Field10 = Formatting.AmountFormatter.NormalizeDecimalText(.TextMatrix(gridRow, 7))
                    Else
                        Rows(rowCount).Field10 = Trim(.TextMatrix(gridRow, 7))
                    End If

                    Rows(rowCount).Field8 = Formatting.AmountFormatter.RoundToDecimals(.TextMatrix(gridRow, 4), SessionState.AppState.PaymentTermsDays)

                    ' Columns 9 and 10 become one-character flags: a zero or non-numeric value
                    ' maps to one table string, anything else to the other.
                    If Val(.TextMatrix(gridRow, 9)) = 0 Then
                        Rows(rowCount).Field7 = StringTable.GetString2(1580)
                    Else
                        Rows(rowCount).Field7 = StringTable.GetString2(16796)
                    End If
                    If Val(.TextMatrix(gridRow, 10)) = 0 Then
                        Rows(rowCount).Field11 = StringTable.GetString2(1580)
                    Else
                        Rows(rowCount).Field11 = StringTable.GetString2(16796)
                    End If
                End If
                gridRow = gridRow + 1
                If gridRow >= .RowCount Then Exit Do
            Loop
        End With
        ' A grid holding only blank codes stops here, before the table is opened, so no stored
        ' record is touched.
        If rowCount = 0 Then
            RalveTra.MsgBoxOverrides.MsgBox(StringTable.GetString2(59302), vbCritical, StringTable.GetString2(1720))
            result = 99
            _isBusy = False
            Exit Sub
        End If

        netAmount = Val(Formatting.AmountFormatter.NormalizeDecimalText(txtNetto.Text))
        differenceText = Math.Round(expectedTotal - netAmount, 2).ToString
        If expectedTotal <> 0 And Not Math.Round(expectedTotal, 2) = Math.Round(Val(Formatting.AmountFormatter.NormalizeDecimalText(txtNetto.Text)), 2) And Math.Abs(Math.Round(expectedTotal - netAmount, 2)) > 0.05 Then 'per gestire eventuali resti
            RalveTra.MsgBoxOverrides.MsgBox(StringTable.GetString2(91918) & differenceText & StringTable.GetString2(92044), vbCritical, StringTable.GetString2(1720))
            result = 99
            _isBusy = False
            Exit Sub
        End If
        ' blockStart is the first Rows index of the record being written and blockNumber its
        ' sequence, stored as a two-digit padded value.
        blockStart = 1
        blockNumber = 1
        ' Characters 7 to 10 of the document date form the year part of the record key; for a
        ' dd/mm/yyyy date this is the four-digit year.
        yearText = Mid(txtDataDoc.Text, 7, 4)
        Data.BatchRunner.OpenTabSerieLockFileTable(StringTable.GetString2(70), True)
        ' Every record already stored under branch, year and invoice number is removed, one per
        ' pass, until the seek no longer finds one, so saving again replaces the earlier copy
        ' rather than adding to it.
        Do
            If sx_Seek(BranchId.ToString(StringTable.GetString2(1580)) & yearText & InvoiceNumberTextBox.Text) Then
                sx_Delete()
                sx_Pack()
            Else
                Exit Do
            End If
        Loop
        sx_Pack()
        invoiceNumber = InvoiceNumberTextBox.Text
        If rowCount > 0 Then
            ' If a record with the key is still found, the save stops with result 99 after closing
            ' all tables, the only exit after the table is opened that does not go through
            ' sx_Close.
            If sx_Seek(BranchId.ToString(StringTable.GetString2(1580)) & yearText & invoiceNumber) Then
                RalveTra.MsgBoxOverrides.MsgBox(StringTable.GetString2(97452) & invoiceNumber, vbCritical, StringTable.GetString2(1720))
                sx_CloseAll()
                result = 99
                _isBusy = False
                Exit Sub
            End If
            ' Each pass appends one record carrying the full header and totals; only the line
            ' fields and blockNumber differ between records of the same invoice.
            Do
                sx_Select(Data.BatchRunner.TabSerieLockFileArea)
                sx_AppendBlank()
                sx_Replace(StringTable.GetString2(29592), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(94598)))
                sx_Replace(StringTable.GetString2(29616), 1024, ByteConverter.ToDefaultBytes(invoiceNumber))
                sx_Replace(StringTable.GetString2(59744), 1024, ByteConverter.ToDefaultBytes(BranchId.ToString(StringTable.GetString2(1580))))
                sx_Replace(StringTable.GetString2(29632), 1024, ByteConverter.ToDefaultBytes(Formatting.AmountFormatter.FormatPaddedValue(blockNumber, 2)))
                sx_Replace(StringTable.GetString2(59760), 1024, ByteConverter.ToDefaultBytes(txtCliente.Text))
                sx_Replace(StringTable.GetString2(29926), 1024, ByteConverter.ToDefaultBytes(mskDeskConto.Text))
                sx_Replace(StringTable.GetString2(91086), 1024, ByteConverter.ToDefaultBytes(mskDeskContoExtra.Text))
                sx_Replace(StringTable.GetString2(91106), 1024, ByteConverter.ToDefaultBytes(_txtIndirizzo_0.Text))
                sx_Replace(StringTable.GetString2(91130), 1024, ByteConverter.ToDefaultBytes(_txtIndirizzo_1.Text))
                sx_Replace(StringTable.GetString2(91154), 1024, ByteConverter.ToDefaultBytes(_txtIndirizzo_2.Text))
                sx_Replace(StringTable.GetString2(91178), 1024, ByteConverter.ToDefaultBytes(txtDestina0.Text))
                sx_Replace(StringTable.GetString2(91198), 1024, ByteConverter.ToDefaultBytes(txtDestina1.Text))
                sx_Replace(StringTable.GetString2(91218), 1024, ByteConverter.ToDefaultBytes(txtIndirizzoDesti0.Text))
                sx_Replace(StringTable.GetString2(91240), 1024, ByteConverter.ToDefaultBytes(txtIndirizzoDesti1.Text))
                sx_Replace(StringTable.GetString2(91262), 1024, ByteConverter.ToDefaultBytes(txtIndirizzoDesti2.Text))
                sx_Replace(StringTable.GetString2(91284), 1024, ByteConverter.ToDefaultBytes(txtID_Desti.Text))
                sx_Replace(StringTable.GetString2(94650), 1024, ByteConverter.ToDefaultBytes(txtDataSpedizione.Text))
                markerValue = 1
                sx_Replace(StringTable.GetString2(61138), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(55270)))
                sx_Replace(StringTable.GetString2(29676), 1024, ByteConverter.ToDefaultBytes(txtDataDoc.Text))
                sx_Replace(StringTable.GetString2(29694), 1024, ByteConverter.ToDefaultBytes(txtNOTE1.Text))
                sx_Replace(StringTable.GetString2(91306), 1024, ByteConverter.ToDefaultBytes(txtNOTE2.Text))
                sx_Replace(StringTable.GetString2(91320), 1024, ByteConverter.ToDefaultBytes(txtNOTE3.Text))
                sx_Replace(StringTable.GetString2(100064), 1024, ByteConverter.ToDefaultBytes(txtConsegnaRichiesta.Text))
                sx_Replace(StringTable.GetString2(100086), 1024, ByteConverter.ToDefaultBytes(txtConsegnaPrevista.Text))
                sx_Replace(StringTable.GetString2(100106), 1024, ByteConverter.ToDefaultBytes(txtRiferimento.Text))
                quantityValue = Val(Formatting.AmountFormatter.NormalizeDecimalText(TotalQuantityBox.Text)).ToString
                sx_Replace(StringTable.GetString2(94822), 1024, ByteConverter.ToDefaultBytes(quantityValue))
                sx_PutDouble(StringTable.GetString2(56436), Val(txtChange_Val.Text))

                ' A record holds at most fifteen rows. The loop stops early once the last
                ' collected row is written.
                For lineIndex = blockStart To blockStart + 14
                    If lineIndex > rowCount Then Exit For

                    lineNumber = 1 + (lineIndex - blockStart)
                    ' Each field is space-padded and cut to a fixed width, giving a 167-character
                    ' line; longer values are truncated, so a description over 70 characters keeps
                    ' only its first 70.
                    lineText = Mid(Rows(lineIndex).Field1 & Space(13), 1, 13) & _
                    Mid(Rows(lineIndex).Field2 & Space(70), 1, 70) & _
                    Mid(Rows(lineIndex).Field3 & Space(16), 1, 16) & _
                    Mid(Rows(lineIndex).Field4 & Space(10), 1, 10) & _
                    Mid(Rows(lineIndex).Field5 & Space(5), 1, 5) & _
                    Mid(Rows(lineIndex).Field6 & Space(5), 1, 5) & _
                    Mid(Rows(lineIndex).Field7 & Space(1), 1, 1) & _
                    Mid(Rows(lineIndex).Field8 & Space(16), 1, 16) & _
                    Mid(Rows(lineIndex).Field10 & Space(16), 1, 16) & _
                    Mid(Rows(lineIndex).Field9 & Space(7), 1, 7) & _
                    Mid(Rows(lineIndex).Field11 & Space(1), 1, 1) & _
                    Mid(Rows(lineIndex).Field12 & Space(7), 1, 7)

                    ' Field names are a table prefix plus the line number; the text and VAT-code
                    ' names format the number with a table format string, while the amount name
                    ' uses plain ToString.
                    sx_Replace(StringTable.GetString2(29806) & lineNumber.ToString(StringTable.GetString2(498)), 1024, ByteConverter.ToDefaultBytes(lineText))
                    sx_PutDouble(StringTable.GetString2(29994) & lineNumber.ToString, RowAmounts(lineIndex))
                    sx_Replace(StringTable.GetString2(29026) & lineNumber.ToString(StringTable.GetString2(498)), 1024, ByteConverter.ToDefaultBytes(Formatting.AmountFormatter.IntToText(RowVatCodes(lineIndex))))
                Next
                sx_PutDouble(StringTable.GetString2(94910), Val(Formatting.AmountFormatter.NormalizeDecimalText(txtTotSconto.Text)))
                sx_PutDouble(StringTable.GetString2(94932), _exchangeRate)
                sx_PutDouble(StringTable.GetString2(30010), Val(Formatting.AmountFormatter.NormalizeDecimalText(txtNonImponibile.Text)))
                sx_PutDouble(StringTable.GetString2(28908), Val(Formatting.AmountFormatter.NormalizeDecimalText(txtIVA.Text)))
                sx_PutDouble(StringTable.GetString2(30032), Val(Formatting.AmountFormatter.NormalizeDecimalText(txtImponibile.Text)))
                sx_PutDouble(StringTable.GetString2(30056), Val(Formatting.AmountFormatter.NormalizeDecimalText(txtTotFattura.Text)))
                sx_PutDouble(StringTable.GetString2(91512), Val(Formatting.AmountFormatter.NormalizeDecimalText(txtRitenuta.Text)))
                sx_PutDouble(StringTable.GetString2(91532), Val(Formatting.AmountFormatter.NormalizeDecimalText(txtContributi.Text)))
                sx_PutDouble(StringTable.GetString2(91556), Val(Formatting.AmountFormatter.NormalizeDecimalText(txtRivalsa.Text)))
                sx_PutDouble(StringTable.GetString2(91574), Val(Formatting.AmountFormatter.NormalizeDecimalText(txtNetto.Text)))
                sx_Replace(StringTable.GetString2(91072), 1024, ByteConverter.ToDefaultBytes(txtDataDoc.Text))
                sx_Replace(StringTable.GetString2(29970), 1024, ByteConverter.ToDefaultBytes(txtPIVA.Text))
                sx_Replace(StringTable.GetString2(29946), 1024, ByteConverter.ToDefaultBytes(txtCodFiscale.Text))
                sx_PutDouble(StringTable.GetString2(91488), SurchargeBase)
                sx_PutDouble(StringTable.GetString2(91664), PaymentBase)
                sx_PutDouble(StringTable.GetString2(91688), PaymentDiscount)
                sx_PutDouble(StringTable.GetString2(94956), StampAmount)
                sx_PutDouble(StringTable.GetString2(94980), BaseTotal)
                sx_PutDouble(StringTable.GetString2(95004), _contributionTotal)
                ' The count of all collected rows, not the count in this record, is written into
                ' every record.
                sx_PutInteger(StringTable.GetString2(29818), rowCount)
                sx_Replace(StringTable.GetString2(59848), 1024, ByteConverter.ToDefaultBytes(LastCode))
                sx_Commit()
                ' With 32 rows, records start at 1, 16 and 31; after the third, blockStart is 46,
                ' above 32, so the loop ends having written blockNumber values 1 to 3.
                blockStart = blockStart + 15
                blockNumber = blockNumber + 1
                If blockStart > rowCount Then Exit Do
            Loop
        End If
        ' Closes the table on the success path before the final message is shown.
        sx_Close()

        orderCount = 0
        lastOrderNumber = ""
        yearSuffix = ""
        For rowIndex = 0 To flexOrdini.RowCount - 1
            orderFlag = Val(Trim(flexOrdini.TextMatrix(rowIndex, 0)))
            orderNumber = Trim(flexOrdini.TextMatrix(rowIndex, 1))
            orderDate = flexOrdini.TextMatrix(rowIndex, 2)
            If orderFlag = StringTable.GetString2(8578) And orderNumber <> "" Then
                orderCount = orderCount + 1
                lastOrderNumber = orderNumber
                yearSuffix = Mid(orderDate, 9, 2)
            End If
        Next
        ' Reached only after every record has been committed; result 1 tells the caller the save
        ' went through.
        RalveTra.MsgBoxOverrides.MsgBox(StringTable.GetString2(29838), vbInformation, StringTable.GetString2(1720))
        result = 1
        _isBusy = False
    End Sub
End Class
End Namespace
