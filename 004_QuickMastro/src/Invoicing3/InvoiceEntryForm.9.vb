' Saves the invoice being edited as fixed-layout table records, adds its quantities to per-article
' counters, and deletes a saved invoice. ExportInvoices validates the grid and form, then copies
' non-blank grid rows into the form's _invoiceRows, _rowAmounts and LineVatCodes arrays. It
' removes any records already stored under the invoice number and writes new ones, then updates
' article counters and reports 99 on a validation failure or 1 on success through result. Both
' methods set _dataLoaded to True while working and back to False on every exit taken after that
' point.
Imports System.ComponentModel
Imports Microsoft.Web.WebView2.WinForms
Imports Microsoft.Web.WebView2.Core
Imports System.Drawing.Printing
Imports Apollo.ApolloAPI
Imports Resources2.StringTable
Imports Formatting
Imports Data
Imports ApolloFormatting
Imports SessionState
Imports Accounting
Imports QuickMastro
Namespace Invoicing3
Partial Friend Class InvoiceEntryForm
    Inherits Form

    ''' <summary>
    ''' result is only an output: 99 marks a rejected export (a message has already been shown), and
    ''' 1 marks completion.
    ''' </summary>
    Private Sub ExportInvoices(ByRef result As Integer)
        _dataLoaded = True

        Dim vatCodeText, amountText As String
        Dim rowIndex As Integer
        Dim itemCode As String


        'questo controllo serve ad evitare che venga stampato un 
        'documento commerciale a seguito di una fattura 
        'proveniente da ordini con costi a consuntivo con richiesta di aliquota
        For rowIndex = 0 To flexFatture.RowCount - 1
            ' Only rows whose code matches one string-table code are checked here; any other code
            ' skips the test.
            itemCode = Trim(flexFatture.TextMatrix(rowIndex, 0))
            If itemCode = Trim(GetString2(31160)) Then
                ' The amount is rounded to two decimals before Val, so a value that rounds to
                ' zero, such as 0.004, counts as zero and is rejected unless column 11 holds
                ' exactly 100.
                amountText = AmountFormatter.RoundToDecimals(flexFatture.TextMatrix(rowIndex, 5), 2)
                amountText = Val(amountText)
                vatCodeText = Val(flexFatture.TextMatrix(rowIndex, 11))
                If amountText = 0 And vatCodeText <> 100.0# Then
                    MsgBoxOverrides.MsgBox(GetString2(97206) & itemCode, vbCritical, GetString2(1720))
                    result = 99
                    _dataLoaded = False
                    Exit Sub
                End If
            End If
        Next

        ' Totals are recalculated before the payment check below, so that check compares against
        ' the current grid rather than stale total boxes.
        RecalculateTotals(False)
        If IsDate(txtDataDoc.Text) = False Then
            MsgBoxOverrides.MsgBox(GetString2(29392), vbExclamation, GetString2(1720))
            txtDataDoc.Focus()
            result = 99
            _dataLoaded = False
            Exit Sub
        End If
        Dim invoiceTotal As Decimal = Val(AmountFormatter.NormalizeDecimalText(txtTotFattura.Text))
        Dim cashAmount As Decimal = Val(AmountFormatter.NormalizeDecimalText(txtContanti.Text))
        Dim electronicAmount As Decimal = Val(AmountFormatter.NormalizeDecimalText(txtElettronico.Text))
        ' Decimal comparison is exact: a total of 122.00 with 100.00 cash and 22.00 electronic
        ' passes, but 21.99 electronic is rejected.
        If invoiceTotal <> cashAmount + electronicAmount Then
            MsgBoxOverrides.MsgBox(GetString2(233076), vbCritical, GetString2(1720))
            result = 99
            _dataLoaded = False
            Exit Sub
        End If


        ' _invoiceRows, _rowAmounts and LineVatCodes are filled from index 1, and blank-code rows
        ' are skipped, so lineCount ends as the number of non-blank rows.
        Dim lineCount As Integer = 0
        Dim gridRow As Integer = 0
        Dim cellCode As String
        Do
            cellCode = Trim(flexFatture.TextMatrix(gridRow, 0))
            If Trim(cellCode) <> "" Then
                lineCount += 1
                ' Field5 is always five spaces, which fills its five-character slot in the record
                ' built later.
                _invoiceRows(lineCount).Field5 = Space(5)
                _invoiceRows(lineCount).Field1 = flexFatture.TextMatrix(gridRow, 0)
                _invoiceRows(lineCount).Field2 = flexFatture.TextMatrix(gridRow, 1)
                _invoiceRows(lineCount).Field12 = AmountFormatter.NormalizeDecimalText((flexFatture.TextMatrix(gridRow, 2)))
                _invoiceRows(lineCount).Field6 = flexFatture.TextMatrix(gridRow, 3)
                _invoiceRows(lineCount).Field3 = AmountFormatter.RoundToDecimals(flexFatture.TextMatrix(gridRow, 5), 2)
                _invoiceRows(lineCount).Field4 = flexFatture.TextMatrix(gridRow, 6)
                Dim vatColumn As String = Trim(flexFatture.TextMatrix(gridRow, 11))
                ' If column 11 starts with the string-table letter, the stored amount is 500 plus
                ' column 12's value (column 12 "3" gives 503); otherwise column 11's own numeric
                ' value is stored.
                If UCase(Mid(vatColumn & Space(1), 1, 1)) = GetString2(106) Then
                    _rowAmounts(lineCount) = 500.0# + Val(flexFatture.TextMatrix(gridRow, 12))
                Else
                    _rowAmounts(lineCount) = Val(AmountFormatter.NormalizeDecimalText(flexFatture.TextMatrix(gridRow, 11)))
                End If
                LineVatCodes(lineCount) = Val(flexFatture.TextMatrix(gridRow, 13))
                ' Column 7 is normalized as a number only when Field4 holds a nonzero value;
                ' otherwise its trimmed text is kept as it is.
                If Val(_invoiceRows(lineCount).Field4) <> 0 Then
                    _invoiceRows(lineCount).Field10 = AmountFormatter.NormalizeDecimalText(flexFatture.TextMatrix(gridRow, 7))
                Else
                    _invoiceRows(lineCount).Field10 = Trim(flexFatture.TextMatrix(gridRow, 7))
                End If
                ' Column 4 is rounded to the number of decimals held in AppState.PaymentTermsDays.
                _invoiceRows(lineCount).Field8 = AmountFormatter.RoundToDecimals(flexFatture.TextMatrix(gridRow, 4), AppState.PaymentTermsDays)

                ' Columns 9 and 10 become one-character flags: zero maps to one string-table value
                ' and any nonzero value to the other.
                If Val(flexFatture.TextMatrix(gridRow, 9)) = 0 Then
                    _invoiceRows(lineCount).Field7 = GetString2(1580)
                Else
                    _invoiceRows(lineCount).Field7 = GetString2(16796)
                End If
                If Val(flexFatture.TextMatrix(gridRow, 10)) = 0 Then
                    _invoiceRows(lineCount).Field11 = GetString2(1580)
                Else
                    _invoiceRows(lineCount).Field11 = GetString2(16796)
                End If
            End If
            gridRow += 1
        Loop Until gridRow >= flexFatture.RowCount

        ' The row scan copies nothing from a grid with only blank codes, so that case is rejected
        ' before the table is touched.
        If lineCount = 0 Then
            MsgBoxOverrides.MsgBox(GetString2(59302), vbCritical, GetString2(1720))
            result = 99
            _dataLoaded = False
            Exit Sub
        End If

        ' firstLine is the first grid line held by the current record, and recordNumber is that
        ' record's sequence number under the same invoice number.
        Dim firstLine As Integer = 1
        Dim recordNumber As Integer = 1
        BatchRunner.OpenReportNameColumnTable(GetString2(70), True)
        Do
            ' Every record already stored under this invoice number is deleted, with a pack after
            ' each, so saving again replaces the earlier export.
            If sx_Seek(InvoiceNumberBox.Text) Then
                sx_Delete()
                sx_Pack()
            Else
                Exit Do
            End If
        Loop
        sx_Pack()

        Dim invoiceNumber As String = InvoiceNumberBox.Text
        If lineCount > 0 Then
            ' If a record with the number is still found after the deletions, the export stops and
            ' all tables are closed.
            If sx_Seek(invoiceNumber) Then
                MsgBoxOverrides.MsgBox(GetString2(97452) & invoiceNumber, vbCritical, GetString2(1720))
                sx_CloseAll()
                result = 99
                _dataLoaded = False
                Exit Sub
            End If
            Do
                sx_Select(BatchRunner.PrimaryCursor)
                sx_AppendBlank()
                sx_Replace(GetString2(29616), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(invoiceNumber))
                ' The sequence number is padded to two characters, so an invoice spread over three
                ' records is stored as records 1, 2 and 3 under the same number.
                sx_Replace(GetString2(29632), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(AmountFormatter.FormatPaddedValue(recordNumber, 2)))
                sx_Replace(GetString2(61138), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(GetString2(94856)))
                sx_Replace(GetString2(122798), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtnote.Text.TrimEnd))
                sx_Replace(GetString2(29676), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtDataDoc.Text))
                Dim quantityText As String = Val(AmountFormatter.NormalizeDecimalText(TotalQuantityBox.Text)).ToString
                sx_Replace(GetString2(94822), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(quantityText))
                Dim slot As Integer
                For lineIndex As Integer = firstLine To firstLine + 14
                    If lineIndex <= lineCount Then
                        slot = 1 + (lineIndex - firstLine)
                        ' Each field is padded with spaces and cut to a fixed width (13, 70, 16,
                        ' 10, 5, 5, 1, 16, 16, 7, 1, 7), giving a 167-character line whose
                        ' positions readers of the record depend on.
                        Dim lineRecord As String = Mid(_invoiceRows(lineIndex).Field1 & Space(13), 1, 13) & Mid(_invoiceRows(lineIndex).Field2 & Space(70), 1, 70) & Mid(_invoiceRows(lineIndex).Field3 & Space(16), 1, 16) & Mid(_invoiceRows(lineIndex).Field4 & Space(10), 1, 10) _
                        & Mid(_invoiceRows(lineIndex).Field5 & Space(5), 1, 5) & Mid(_invoiceRows(lineIndex).Field6 & Space(5), 1, 5) & Mid(_invoiceRows(lineIndex).Field7 & Space(1), 1, 1) _
                        & Mid(_invoiceRows(lineIndex).Field8 & Space(16), 1, 16) & Mid(_invoiceRows(lineIndex).Field10 & Space(16), 1, 16) & Mid(_invoiceRows(lineIndex).Field9 & Space(7), 1, 7) _
                        & Mid(_invoiceRows(lineIndex).Field11 & Space(1), 1, 1) & Mid(_invoiceRows(lineIndex).Field12 & Space(7), 1, 7)
                        ' The slot number names the target field. It is formatted with a
                        ' string-table format for the text fields, but written unformatted in the
                        ' amount field name.
                        sx_Replace(GetString2(29806) & slot.ToString(GetString2(498)), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(lineRecord))
                        sx_PutDouble(GetString2(29994) & slot.ToString, _rowAmounts(lineIndex))

                        sx_Replace(GetString2(29026) & slot.ToString(GetString2(498)), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(AmountFormatter.IntToText(LineVatCodes(lineIndex))))
                    End If
                Next
                ' The totals, payment split and total line count are written again on every
                ' record, not only on the first.
                sx_PutDouble(GetString2(94910), Val(AmountFormatter.NormalizeDecimalText(txtTotSconto.Text)))
                sx_PutDouble(GetString2(30010), Val(AmountFormatter.NormalizeDecimalText(txtNonImponibile.Text)))
                sx_PutDouble(GetString2(28908), Val(AmountFormatter.NormalizeDecimalText(txtIVA.Text)))
                sx_PutDouble(GetString2(30032), Val(AmountFormatter.NormalizeDecimalText(txtImponibile.Text)))
                sx_PutDouble(GetString2(30056), Val(AmountFormatter.NormalizeDecimalText(txtTotFattura.Text)))
                sx_PutInteger(GetString2(29818), lineCount)
                sx_Replace(GetString2(59848), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_lastInvoiceNumber))

                'poniamo i contanti e il pos
                sx_PutDouble(GetString2(233176), Val(AmountFormatter.NormalizeDecimalText(txtContanti.Text)))
                sx_PutDouble(GetString2(233196), Val(AmountFormatter.NormalizeDecimalText(txtElettronico.Text)))

                sx_Commit()

                firstLine += 15
                recordNumber += 1
                ' After 32 lines, firstLine moves 1, 16, 31, 46, and the loop ends once it passes
                ' 32.
                If firstLine > lineCount Then Exit Do
            Loop
        End If
        sx_Close()

        'CARICO GIACENZE/ORDINATO SULL'ARTICOLO
        With flexFatture
            ' For each article line, the quantity from column 2 is added to a counter field on the
            ' article record; the counter field name depends on the document type and on
            ' optFattura.
            BatchRunner.OpenReportExtraColumnAFTable(GetString2(70), True)
            For articleRow As Integer = 0 To .RowCount - 1
                Dim articleCode As String = Mid(Trim(.TextMatrix(articleRow, 0)) & Space(13), 1, 13)
                Dim quantity As Decimal = Nothing
                ' Blank codes and the two special codes have no article record, so they are left
                ' out of the counters.
                If Trim(articleCode) <> "" And Trim(articleCode) <> Trim(GetString2(31160)) And Trim(articleCode) <> Trim(GetString2(30530)) Then 'codice cliente fittizio ed anonimo  
                    quantity = Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(articleRow, 2)))
                    sx_Select(BatchRunner.ReportExtraColumnAFArea)
                    If sx_Seek(articleCode) Then
                        ' The counter field name is a prefix chosen by optFattura followed by the
                        ' trimmed _documentType, and the new sum is rounded to two decimals.
                        If optFattura.Checked Then
                            Dim invoicedField As String = GetString2(61256) & Trim(_documentType.ToString)
                            Dim currentInvoiced As Double = sx_GetDouble(invoicedField)
                            sx_PutDouble(invoicedField, Math.Round((currentInvoiced + quantity), 2))
                        Else
                            Dim otherField As String = GetString2(61206) & Trim(_documentType.ToString)
                            Dim currentOther As Decimal = sx_GetDouble(otherField)
                            sx_PutDouble(otherField, Math.Round((currentOther + quantity), 2))
                        End If

                        sx_Commit()
                    Else
                        ' A missing article record only shows an informational message; the loop
                        ' goes on with the next row and the export still succeeds.
                        MsgBoxOverrides.MsgBox(GetString2(61274) & articleCode, vbInformation, GetString2(53912))
                    End If
                End If
            Next
            sx_Select(BatchRunner.ReportExtraColumnAFArea)
            sx_Close()
        End With

        With flexOrdini
            Dim orderCount As Integer = 0
            Dim lastOrder As String = ""
            Dim orderMonth As String = ""
            ' Rows selected in column 0 with a non-blank code are counted, keeping the last order
            ' code and characters 9–10 of its text.
            For rowIndex = 0 To flexOrdini.RowCount - 1
                Dim selected As Integer = Val(Trim(.TextMatrix(rowIndex, 0)))
                Dim orderCode As String = Trim(.TextMatrix(rowIndex, 1))
                Dim orderText As String = .TextMatrix(rowIndex, 2)
                If selected = GetString2(8578) And orderCode <> "" Then
                    orderCount = orderCount + 1
                    lastOrder = orderCode
                    orderMonth = Mid(orderText, 9, 2)
                End If

            Next

            result = 1
            _dataLoaded = False
        End With
    End Sub

    ''' <summary>
    ''' force lets callers delete even when cmdOK is hidden; the user must still confirm, and the
    ''' default button is the second one.
    ''' </summary>
    Public Sub DeleteInvoice(Optional force As Boolean = False)

        If cmdOK.Visible = False And Not force Then Exit Sub
        If MsgBoxOverrides.MsgBox(GetString2(233518) & InvoiceNumberBox.Text, vbOKCancel + vbQuestion + vbDefaultButton2, GetString2(1720)) = vbCancel Then Exit Sub
        _dataLoaded = True

        BatchRunner.OpenReportNameColumnTable(GetString2(70), True)

        Dim rc, nofrsp As Integer
        Dim dateLiteral As String
        Dim periodText, lastNumber, queryText As String
        periodText = AppState.CurrencyCode
        ' Characters 1–2, 4–5 and 7–10 of AppState.CurrencyCode are joined with one string-table
        ' separator, and the result is enclosed in another string-table delimiter to form the
        ' literal placed in the query.
        dateLiteral = GetString2(1978) & Mid(periodText, 1, 2) & GetString2(684) & Mid(periodText, 4, 2) & GetString2(684) & Mid(periodText, 7, 4) & GetString2(1978)
        queryText = GetString2(54522) & dateLiteral & GetString2(54702)
        rc = sx_Query(queryText)
        nofrsp = sx_QueryRecCount

        sx_GoBottom()

        ' Only whether the query returns any record decides if anything is deleted; with no match,
        ' the tables are closed and nothing changes.
        If sx_Eof Then
            _dataLoaded = False
            sx_CloseAll()
        Else
            Dim invoiceNumber As String = Trim(sx_GetString(GetString2(29616)))
            lastNumber = sx_GetString(GetString2(59848)).Trim
            sx_CloseAll()

            BatchRunner.OpenReportNameColumnTable(GetString2(70), True)
            ' The records removed are those keyed by InvoiceNumberBox.Text, using the same seek,
            ' delete and pack loop as the export.
            Do
                If sx_Seek(InvoiceNumberBox.Text) Then
                    sx_Delete()
                    sx_Pack()
                Else
                    Exit Do
                End If
            Loop
            sx_Pack()

            sx_Close()
            _dataLoaded = False

        End If

    End Sub

End Class
End Namespace
