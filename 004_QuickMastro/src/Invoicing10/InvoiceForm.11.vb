' Saves the invoice on the form, either for the single customer typed in or once for each pending
' extra customer code. For each customer it can reprice the grid from price lists, copies the
' filled grid rows into _invoiceRows, picks the next six-digit number from the numbering table
' chosen by ActionMode, and writes the rows as records of 15 rows each. It then adds the
' quantities to each article's invoiced or receipt counter, stores any attachment, marks and
' exports the rows, updates the customer account and can show a print preview. All database work
' goes through sx_ calls that act on the table last opened or selected, so the order of open,
' select, seek and close calls matters. The caller reads result, which is 99 when the save stops
' and 1 when every customer is done.
Imports System.IO
Imports Apollo.ApolloAPI
Imports QuickMastro
Imports Data
Imports Formatting
Imports ApolloFormatting

Namespace Invoicing10
    Partial Friend Class InvoiceForm
        Inherits Form

        ''' <summary>
        ''' An Exit Sub inside the customer loop keeps the invoices already committed for earlier
        ''' customers, skips the remaining customers and leaves result at 99.
        ''' </summary>
        Private Sub SaveInvoice(ByRef result As Integer)

            Dim rowIndex As Integer

            ' Totals are recalculated before anything is checked, so the total boxes copied into
            ' each record later match the grid as it is now.
            RecalculateTotals(False)

            ' A customer code in the box or a first pending extra code is enough to go on; only
            ' when both are blank is nothing saved.
            If Trim(txtCliente.Text) = "" And Trim(_extraCodes(0)) = "" Then
                MsgBox(vbCrLf & "Cliente non definito...", MsgBoxStyle.Critical, "ATTENZIONE")
                result = 99
            ElseIf Not IsDate(txtDataDoc.Text) Then
                MsgBox("Data documento non valida...", MsgBoxStyle.Exclamation, "ATTENZIONE")
                txtDataDoc.Focus()
                result = 99
            Else
                Dim mark As String
                Dim pageFirstRow As Integer
                Dim pageNumber As Integer
                Dim slot As Integer
                Dim rowText As String
                Dim paInvoiceNumber As String
                Dim paInvoiceDate As String
                Dim taxCodeFlag As String
                Dim lastNumber As Integer
                Dim lastDateText As String
                Dim gridRow As Integer
                Dim priceRow As Integer

                Dim count As Integer = 0

                ' Pending extra codes are counted only when FlagPending is set, so without it the
                ' loop below runs once for the customer in the box.
                If FlagPending Then

                    For index = 0 To UBound(_extraCodes)
                        If Trim(_extraCodes(index)) <> "" Then count += 1
                    Next
                End If

                ' Example: three non-blank extra codes give count 3, which turns into
                ' singleCustomer 0 and count 2, so the loop takes _extraCodes(0) to _extraCodes(2)
                ' in turn; with none, count stays 0 and the loop runs once.
                Dim singleCustomer As Integer = 1
                If count > 0 Then
                    singleCustomer = 0
                    count -= 1
                Else
                    count = 0
                End If

                Dim invoiceNumber As String = ""
                Dim vatTotals(4) As Decimal
                Dim vatCodes(4) As String
                Dim invoiceField As String
                Dim currentInvoiceQty As Decimal
                Dim receiptField As String
                Dim currentReceiptQty As Decimal

                For customer = 0 To count

                    rowIndex = 0
                    gridRow = 0
                    ' In multi-customer mode the customer box is overwritten with each code and
                    ' the customer details are reloaded, with warnings muted only during that
                    ' load, so the address, VAT number and tax code boxes written below belong to
                    ' that customer.
                    If singleCustomer = 0 Then
                        txtCliente.Text = Trim(_extraCodes(customer))
                        _suppressWarnings = True
                        LoadCustomerDetails()
                        _suppressWarnings = False
                    End If

                    Dim vatNumber As String = Trim(txtPIVA.Text)
                    Dim countryCode As String = UCase(Mid(txtPIVA.Text, 1, 2))
                    Dim taxFreeTotal As Decimal = 0

                    With flexFatture

                        ' Repricing happens only when several customers are being invoiced and the
                        ' multi price list option is checked; it opens the article table and the
                        ' price list table before the row loop.
                        If singleCustomer = 0 And chkMultiConListini.Checked Then
                            BatchRunner.OpenReportExtraColumnAFTable("", True)
                            BatchRunner.RunPrimaryIndexedBatch("", True)

                            For priceRow = 0 To .RowCount - 1
                                ' Codes are padded or cut to exactly 13 characters, and client
                                ' keys to 7, because the seek keys are fixed-width strings built
                                ' from these pieces.
                                Dim articleCode As String = Mid(Trim(.TextMatrix(priceRow, 0)) & Space(13), 1, 13)
                                Dim clientKey As String = Mid(Trim(txtCliente.Text) & Space(7), 1, 7)

                                ' Blank rows and the SPESE and DESCR rows have no price list entry
                                ' and keep the price already in the grid.
                                If Trim(articleCode) <> "" And Trim(articleCode) <> Trim("SPESE") And Trim(articleCode) <> Trim("DESCR") Then
                                    sx_Select(CShort(BatchRunner.Counter64))
                                    Dim priceKey As String
                                    ' When a client code prefix is set, the key becomes "LIST"
                                    ' followed by that prefix, so every client with the same
                                    ' prefix shares one price list; otherwise the 7-character
                                    ' client code is used.
                                    If _clientCodePrefix <> "" Then
                                        priceKey = "LIST" & _clientCodePrefix
                                    Else
                                        priceKey = clientKey
                                    End If
                                    Dim price As Decimal
                                    ' The client or list price is tried first; if it is missing,
                                    ' the article's SELL_PRICE is used; if the article itself is
                                    ' missing, the user is told and the price becomes 0.
                                    If sx_Seek(priceKey & articleCode) Then
                                        price = sx_GetDouble("PRICE")
                                    Else
                                        sx_Select(BatchRunner.ReportExtraColumnAFArea)
                                        If sx_Seek(articleCode) Then
                                            price = sx_GetDouble("SELL_PRICE")
                                        Else
                                            MsgBox("Articolo non trovato:" & articleCode, MsgBoxStyle.Information, "ATTENZIONE" + " !!!")
                                            price = 0
                                        End If
                                    End If
                                    .TextMatrix(priceRow, 4) = AmountFormatter.NormalizeDecimalText(Str(price))
                                End If
                            Next
                            ' Both tables are closed by selecting each area in turn, and the
                            ' totals are recalculated because column 4 now holds the new prices.
                            sx_Select(CShort(BatchRunner.Counter64))
                            sx_Close()
                            sx_Select(BatchRunner.ReportExtraColumnAFArea)
                            sx_Close()

                            RecalculateTotals(False)
                        End If

                        ' Every grid row is visited, but only rows with a code move rowIndex
                        ' forward, so _invoiceRows is filled from index 1 with no gaps and
                        ' rowIndex ends as the number of rows to save.
                        Do While True
                            Dim rowCode As String = Trim(.TextMatrix(gridRow, 0))

                            If Trim(rowCode) <> "" Then

                                rowIndex += 1
                                _invoiceRows(rowIndex).Field5 = Space(5)
                                _invoiceRows(rowIndex).Field1 = .TextMatrix(gridRow, 0)
                                _invoiceRows(rowIndex).Field2 = .TextMatrix(gridRow, 1)
                                Dim cellText As String = .TextMatrix(gridRow, 2)
                                _invoiceRows(rowIndex).Field12 = AmountFormatter.NormalizeDecimalText(cellText)
                                _invoiceRows(rowIndex).Field6 = .TextMatrix(gridRow, 3)
                                _invoiceRows(rowIndex).Field3 = AmountFormatter.RoundToDecimals(.TextMatrix(gridRow, 5), 2)
                                _invoiceRows(rowIndex).Field4 = .TextMatrix(gridRow, 6)
                                ' Rows whose VAT code matches an entry in _vatRates with an empty
                                ' sNatura add their rounded amount to taxFreeTotal; a code that is
                                ' not in the list adds nothing.
                                Dim vatIndex As Integer = _vatRates.FindIndex(Function(vat As classIVA) vat.sCodIVA = _invoiceRows(rowIndex).Field4)
                                If vatIndex >= 0 Then
                                    If _vatRates(vatIndex).sNatura = "" Then
                                        taxFreeTotal += Val(_invoiceRows(rowIndex).Field3)
                                    End If
                                End If
                                mark = Trim(.TextMatrix(gridRow, 11))
                                ' A mark starting with "m" stores 500 plus the value in column 12,
                                ' so a column 12 value of 3 gives 503; any other mark stores the
                                ' value in column 11 as it is.
                                If Mid(mark, 1, 1) = "m" Then
                                    RowAmounts(rowIndex) = 500 + Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(gridRow, 12)))
                                Else
                                    RowAmounts(rowIndex) = Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(gridRow, 11)))
                                End If
                                RowFlags(rowIndex) = Val(.TextMatrix(gridRow, 13))
                                ' Field10 is normalized as a decimal only when the VAT code has a
                                ' non-zero numeric value; otherwise the cell text is kept as is,
                                ' only trimmed.
                                If Val(_invoiceRows(rowIndex).Field4) <> 0 Then
                                    _invoiceRows(rowIndex).Field10 = AmountFormatter.NormalizeDecimalText(.TextMatrix(gridRow, 7))
                                Else
                                    _invoiceRows(rowIndex).Field10 = Trim(.TextMatrix(gridRow, 7))
                                End If
                                ' Columns 9 and 10 are reduced to single-character flags, "0" for
                                ' zero or non-numeric text and "1" for anything else, to fit their
                                ' one-character slots in the row text.
                                If Val(.TextMatrix(gridRow, 9)) = 0 Then
                                    _invoiceRows(rowIndex).Field7 = "0"
                                Else
                                    _invoiceRows(rowIndex).Field7 = "1"
                                End If
                                ' Field8 is rounded to the number of decimals held in
                                ' SessionState.AppState.PaymentTermsDays, while Field3 above is
                                ' always rounded to 2.
                                _invoiceRows(rowIndex).Field8 = AmountFormatter.RoundToDecimals(.TextMatrix(gridRow, 4), CShort(SessionState.AppState.PaymentTermsDays))
                                _invoiceRows(rowIndex).Field9 = .TextMatrix(gridRow, 8)
                                ' Description rows keep their code, text and flags, but their
                                ' quantity, price, amount, Field10 and VAT code are cleared so
                                ' they print as text only.
                                If rowCode.StartsWith("DESCR".Trim) Then
                                    _invoiceRows(rowIndex).Field12 = ""
                                    _invoiceRows(rowIndex).Field8 = ""
                                    _invoiceRows(rowIndex).Field3 = ""
                                    _invoiceRows(rowIndex).Field10 = ""
                                    _invoiceRows(rowIndex).Field4 = ""

                                End If
                                If Val(.TextMatrix(gridRow, 10)) = 0 Then
                                    _invoiceRows(rowIndex).Field11 = "0"
                                Else
                                    _invoiceRows(rowIndex).Field11 = "1"
                                End If
                            End If

                            gridRow += 1

                            If gridRow > (.RowCount - 1) Then Exit Do
                        Loop
                    End With

                    ' If the grid has no filled rows, nothing is written for this customer and the
                    ' whole save stops.
                    If rowIndex = 0 Then
                        MsgBox("Non ci sono più articoli da stampare..." & vbCrLf &
                        "IMPOSSIBILE EMETTERE" & vbCrLf & "IL DOCUMENTO", MsgBoxStyle.Critical, "ATTENZIONE")
                        result = 99
                        Exit Sub
                    End If

                    Dim computedNet As Decimal = 0
                    Dim netAmount As Decimal = Val(AmountFormatter.NormalizeDecimalText(txtNetto.Text))
                    Dim difference As String = Math.Round(Decimal.Subtract(computedNet, netAmount), 2).ToString("0.00")

                    If computedNet <> 0 And Math.Round(computedNet, 2) <> Math.Round(Val(AmountFormatter.NormalizeDecimalText(txtNetto.Text)), 2) And Math.Abs(Val(difference)) > 0.05 Then
                        MsgBox("Sono problemi di arrotondamenti del netto a pagare" & vbCrLf & "di questa fattura " & difference & vbCrLf & vbCrLf &
                       "IMPOSIBILE CREARE IL DOCUMENTO FATTURA", MsgBoxStyle.Critical, "ATTENZIONE")
                        result = 99
                        Exit Sub
                    End If

                    Dim note As String

                    ' A progressive note number is taken only when the attachment path names a
                    ' file that exists; it is stored in FNOTE and later passed to SaveDocument.
                    If Trim(_attachmentPath) <> "" AndAlso File.Exists(_attachmentPath) Then
                        note = AmountTools.AppHelpers.NextProgressiveNumber()
                    Else
                        note = ""
                    End If
                    Dim vatFlag As String = "01"
                    pageFirstRow = 1
                    pageNumber = 1
                    ' ActionMode chooses which numbering table is opened; the GoBottom, Seek,
                    ' AppendBlank and Replace calls that follow all act on that table.
                    Select Case ActionMode
                        Case 1
                            BatchRunner.OpenReportExtraColumnAETable("NUMFAF", True)
                        Case 2
                            BatchRunner.OpenReportExtraColumnAATable("NUMFAF", True)
                        Case 3
                            BatchRunner.OpenReportExtraColumnASTable("NUMFAF", True)
                        Case 4
                            BatchRunner.OpenReportExtraColumnATTable("NUMFAF", True)
                    End Select

                    ' An empty table takes its first number from the invoice number box, so "42"
                    ' becomes "000042"; otherwise the last record's NUMFTM plus one is used, so
                    ' "000123" becomes "000124".
                    sx_GoBottom()
                    If sx_Eof() Then
                        invoiceNumber = Val(InvoiceNumberBox.Text).ToString("000000")
                    Else
                        lastDateText = sx_GetString("DATFAT")

                        If Trim(lastDateText) <> "" Then
                            Dim lastInvoiceDate As Date
                            Dim documentDate As Date

                            lastInvoiceDate = CDate(lastDateText)
                            documentDate = CDate(txtDataDoc.Text)

                            ' DateDiff is positive when the last stored invoice date is later than
                            ' the document date; the dialog defaults to Cancel, which closes the
                            ' table and stops, while OK goes on with the earlier date.
                            If DateDiff(DateInterval.Day, documentDate, lastInvoiceDate) > 0 Then
                                Select Case MsgBox("invoice date is *** GREATER *** of the document date" & vbCrLf &
                                           vbCrLf & "[OK] = Continua, [Annulla] Esci...", MsgBoxStyle.Exclamation + MsgBoxStyle.OkCancel + MsgBoxStyle.DefaultButton2, "ATTENZIONE")
                                    Case MsgBoxResult.Cancel
                                        result = 99
                                        sx_Close()
                                        Exit Sub
                                End Select
                            End If

                        End If

                        lastNumber = Val(sx_GetString("NUMFTM"))

                        invoiceNumber = (lastNumber + 1).ToString("000000")
                    End If

                    ' When _isDirty is set, the number the user typed in the box wins over the
                    ' computed one; otherwise the computed number is shown in the box.
                    If Not _isDirty Then
                        InvoiceNumberBox.Text = invoiceNumber
                    Else
                        invoiceNumber = InvoiceNumberBox.Text
                    End If

                    If rowIndex > 0 Then
                        ' An existing record with this number stops the save and closes every open
                        ' table, so no two invoices share a number.
                        If sx_Seek(invoiceNumber) Then
                            MsgBox("Questo numero fattura:" & invoiceNumber, MsgBoxStyle.Critical, "ATTENZIONE")
                            sx_CloseAll()
                            result = 99
                            Exit Sub
                        End If

                        ' Each pass writes one record holding up to 15 rows; PROGRE carries the
                        ' page number, and the header fields and totals are repeated on every page
                        ' of the same invoice.
                        Do While True

                            sx_AppendBlank()

                            sx_Replace("TIPO", 1024, ByteConverter.ToDefaultBytes("m"))
                            sx_Replace("NUMDOC", 1024, ByteConverter.ToDefaultBytes(""))
                            sx_Replace("NUMFTM", 1024, ByteConverter.ToDefaultBytes(invoiceNumber))
                            sx_Replace("PROGRE", 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatPaddedValue(CStr(pageNumber), 2)))
                            sx_Replace("CODCLI", 1024, ByteConverter.ToDefaultBytes(UCase(txtCliente.Text)))
                            sx_Replace("FNOTE", 1024, ByteConverter.ToDefaultBytes(note))
                            sx_Replace("IVA", 1024, ByteConverter.ToDefaultBytes(vatFlag))
                            sx_Replace("SCC", 1024, ByteConverter.ToDefaultBytes("0"))
                            sx_Replace("INPW", 1024, ByteConverter.ToDefaultBytes(mskDeskConto.Text))
                            sx_Replace("INPX", 1024, ByteConverter.ToDefaultBytes(mskDeskContoExtra.Text))
                            sx_Replace("CUSTNO1", 1024, ByteConverter.ToDefaultBytes(_txtIndirizzo_0.Text))
                            sx_Replace("CUSTNO2", 1024, ByteConverter.ToDefaultBytes(_txtIndirizzo_1.Text))
                            sx_Replace("CUSTNO3", 1024, ByteConverter.ToDefaultBytes(_txtIndirizzo_2.Text))
                            sx_Replace("CPAG", 1024, ByteConverter.ToDefaultBytes("01"))
                            sx_Replace("DESTP", 1024, ByteConverter.ToDefaultBytes("N"))
                            sx_Replace("CODB1", 1024, ByteConverter.ToDefaultBytes(Space(8)))
                            sx_Replace("CODB2", 1024, ByteConverter.ToDefaultBytes(Space(8)))
                            sx_Replace("CODB3", 1024, ByteConverter.ToDefaultBytes(Space(8)))
                            sx_Replace("CODB4", 1024, ByteConverter.ToDefaultBytes(Space(8)))
                            sx_PutDouble("PERCB1", CDbl(0))
                            sx_PutDouble("PERCB2", CDbl(0))
                            sx_PutDouble("PERCB3", CDbl(0))
                            sx_PutDouble("PERCB4", CDbl(0))
                            sx_PutDouble("ORIGPR1", CDbl(1))

                            ' NATURA is "A" for an invoice and "Q" for a receipt; the same option
                            ' later decides which quantity counter is updated.
                            If optFattura.Checked Then
                                sx_Replace("NATURA", 1024, ByteConverter.ToDefaultBytes("A"))
                            Else
                                sx_Replace("NATURA", 1024, ByteConverter.ToDefaultBytes("Q"))
                            End If

                            sx_Replace("DATFAT", 1024, ByteConverter.ToDefaultBytes(txtDataDoc.Text))

                            ' Slots run from 1 to 15 within each page. Example: 20 rows give page
                            ' 1 with rows 1 to 15 in slots 1 to 15, and page 2 with rows 16 to 20
                            ' in slots 1 to 5, leaving slots 6 to 15 unwritten.
                            For row = pageFirstRow To (pageFirstRow + 14)

                                If row <= rowIndex Then

                                    slot = 1 + (row - pageFirstRow)

                                    ' Each field is padded or cut to a fixed width (13, 70, 16,
                                    ' 10, 5, 5, 1, 16, 16, 7, 1, 7), giving 167 characters.
                                    ' Field10 comes before Field9, so code that reads this text
                                    ' back must use the same order.
                                    rowText = Mid(_invoiceRows(row).Field1 & Space(13), 1, 13) &
                                                    Mid(_invoiceRows(row).Field2 & Space(70), 1, 70) &
                                                                                       Mid(_invoiceRows(row).Field3 &
                                                                                        Space(16), 1, 16) &
                                                                                        Mid(_invoiceRows(row).Field4 &
                                                                                        Space(10), 1, 10) &
                                                                                        Mid(_invoiceRows(row).Field5 &
                                                                                        Space(5), 1, 5) &
                                                                                        Mid(_invoiceRows(row).Field6 &
                                                                                        Space(5), 1, 5) &
                                                                 Mid(_invoiceRows(row).Field7 & Space(1), 1, 1) &
                                                                                        Mid(_invoiceRows(row).Field8 &
                                                                                        Space(16), 1, 16) &
                                                                                        Mid(_invoiceRows(row).Field10 &
                                                                                        Space(16), 1, 16) &
                                         Mid(_invoiceRows(row).Field9 &
                                                                                        Space(7), 1, 7) &
                                                                 Mid(_invoiceRows(row).Field11 &
                                                                                        Space(1), 1, 1) &
                                                                                        Mid(_invoiceRows(row).Field12 &
                                                                                        Space(7), 1, 7)

                                    ' DESART and COEFIVA use two-digit slot suffixes such as
                                    ' DESART01, while QTAPRO uses the plain number such as
                                    ' QTAPRO1.
                                    sx_Replace("DESART" & slot.ToString("00"), 1024, ByteConverter.ToDefaultBytes(rowText & Space(400 - 260)))
                                    sx_PutDouble("QTAPRO" & slot.ToString, CDbl(RowAmounts(row)))
                                    sx_Replace("COEFIVA" & slot.ToString("00"), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.IntToText(RowFlags(row))))

                                End If

                            Next

                            sx_PutDouble("SCONTTOT", Val(AmountFormatter.NormalizeDecimalText(txtTotSconto.Text)))
                            sx_PutDouble("TOTSCON", CDbl(_exchangeRate))
                            sx_PutDouble("TOTNONIMPO", Val(AmountFormatter.NormalizeDecimalText(txtNonImponibile.Text)))
                            sx_PutDouble("IVA_VAL", Val(AmountFormatter.NormalizeDecimalText(txtIVA.Text)))
                            sx_PutDouble("TOTIMPONI", Val(AmountFormatter.NormalizeDecimalText(txtImponibile.Text)))
                            sx_PutDouble("TOTFAT", Val(AmountFormatter.NormalizeDecimalText(txtTotFattura.Text)))
                            sx_PutDouble("NETTO", Val(AmountFormatter.NormalizeDecimalText(txtNetto.Text)))
                            sx_Replace("DATASCAD", 1024, ByteConverter.ToDefaultBytes(txtDataDoc.Text))
                            sx_Replace("COLLETTAME", 1024, ByteConverter.ToDefaultBytes(txtPIVA.Text))
                            sx_Replace("PIVAFISCAL", 1024, ByteConverter.ToDefaultBytes(txtCodFiscale.Text))
                            sx_PutDouble("BASE_FRCO", Convert.ToDouble(StampDuty))
                            sx_PutDouble("BASE_TRAS", Convert.ToDouble(TotalAmountDue))
                            sx_PutDouble("BASE_DEST", Convert.ToDouble(NetAmountRaw))
                            ' NUMROW stores the total number of rows of the invoice, not the
                            ' number of rows on this page.
                            sx_PutInteger("NUMROW", CShort(rowIndex))
                            sx_Replace("SPESASTAM", 1024, ByteConverter.ToDefaultBytes("N"))
                            sx_PutDouble("BOLLITOT", Convert.ToDouble(TaxableAmount))
                            sx_PutDouble("ACCREDITI", Convert.ToDouble(RoundingAmount))
                            sx_PutDouble("TOT_RATEI", Convert.ToDouble(_discountAmount))

                            ' The public administration invoice number, date and tax code flag are
                            ' always written as "0".
                            paInvoiceDate = "0"
                            paInvoiceNumber = "0"
                            taxCodeFlag = "0"

                            sx_Replace("NUMFATPA", 1024, ByteConverter.ToDefaultBytes(paInvoiceNumber))
                            sx_Replace("DATFATPA", 1024, ByteConverter.ToDefaultBytes(paInvoiceDate))
                            sx_Replace("CODFIS", 1024, ByteConverter.ToDefaultBytes(taxCodeFlag))

                            sx_Commit()

                            ' If the next page would start after the last row, the loop ends, so
                            ' an invoice of exactly 15 rows makes one record.
                            pageFirstRow += 15
                            pageNumber += 1

                            If pageFirstRow > rowIndex Then Exit Do
                        Loop

                    End If

                    ' Every table is closed before the import and posting steps, which open their
                    ' own tables.
                    sx_CloseAll()

                    If SlotsChanged2 Then ImportInvoices()
                    If SlotsChanged Then PostDocumentBalances()

                    With flexFatture
                        ' The article table is reopened after the invoice is written, so the
                        ' quantity counters are updated only for invoices that were actually
                        ' saved.
                        BatchRunner.OpenReportExtraColumnAFTable("NUMFAF", True)

                        For priceRow = 0 To .RowCount - 1

                            Dim articleCode As String = Mid(Trim(.TextMatrix(priceRow, 0)) & Space(13), 1, 13)

                            Dim quantity As Decimal = 0

                            If Trim(articleCode) <> "" And Trim(articleCode) <> Trim("SPESE") And Trim(articleCode) <> Trim("DESCR") Then

                                ' The quantity comes from grid column 2; SPESE, DESCR and blank
                                ' rows are skipped, as in the repricing step.
                                quantity = Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(priceRow, 2)))

                                sx_Select(BatchRunner.ReportExtraColumnAFArea)
                                If sx_Seek(articleCode) Then
                                    If optFattura.Checked Then
                                        ' The counter field name ends with ActionMode, so a value
                                        ' of 2 updates QTAFAT2 for an invoice or QTAQUI2 for a
                                        ' receipt, adding the quantity to the stored value.
                                        invoiceField = "QTAFAT" & Trim(ActionMode.ToString)
                                        currentInvoiceQty = sx_GetDouble(invoiceField)
                                        sx_PutDouble(invoiceField, Convert.ToDouble(currentInvoiceQty + quantity))
                                    Else
                                        receiptField = "QTAQUI" & Trim(ActionMode.ToString)
                                        currentReceiptQty = sx_GetDouble(receiptField)
                                        sx_PutDouble(receiptField, Convert.ToDouble(currentReceiptQty + quantity))
                                    End If

                                    sx_Commit()
                                Else
                                    MsgBox("Articolo non trovato:" & articleCode, MsgBoxStyle.Information, "ATTENZIONE" + " !!!")
                                End If
                            End If
                        Next priceRow

                        sx_Select(BatchRunner.ReportExtraColumnAFArea)
                        sx_Close()

                    End With

                    ' SaveDocument is called whenever the path is not blank, paired with the note
                    ' number taken earlier.
                    If Trim(_attachmentPath) <> "" Then AmountTools.AppHelpers.SaveDocument(_attachmentPath, note)

                    MarkInvoiceRows()

                    ' The customer's CONTO field is rewritten, padded with 50 spaces, only when
                    ' the pending search key differs from the current pattern and the customer is
                    ' found.
                    If _pendingSearchKey <> _searchPattern Then

                        Dim clientCode As String
                        Dim accountText As String

                        clientCode = Trim(txtCliente.Text)

                        BatchRunner.RunOrderedPageBatch("NUMFAF", True)

                        If sx_Seek(clientCode) Then
                            accountText = _pendingSearchKey & Space(50)
                            sx_Replace("CONTO", 1024, ByteConverter.ToDefaultBytes(accountText))
                            sx_Commit()
                        End If

                        sx_Close()

                    End If

                    ExportInvoiceRows(invoiceNumber)

                    ' The user can print the main invoice right away, and the prompt adds a fax
                    ' tag when the customer has a fax number.
                    If ConfirmOnly Then
                        Dim faxSuffix As String = ""
                        If Trim(_customerFax) <> "" Then faxSuffix = vbCrLf & vbCrLf & " [FAX]"

                        Dim question As String = "Vuoi stampare l'Invoice principle" & vbCrLf &
                                      "invoice num. " & " " & invoiceNumber & faxSuffix

                        If MsgBox(question, MsgBoxStyle.Question + MsgBoxStyle.YesNo, "ATTENZIONE") = MsgBoxResult.Yes Then

                            Dim preview As New ReportPrinting2.PrintPreviewForm
                            preview.Category = ActionMode
                            ' The preview is given the number from the box, which by now matches
                            ' invoiceNumber whichever way it was chosen.
                            preview.BaseAddress = CStr(Val(InvoiceNumberBox.Text).ToString("000000"))
                            preview.DocumentType = "A"
                            preview.ShowDialog()

                        End If
                    End If

                Next customer

                ' result becomes 1 only after every customer has gone through the loop, and the
                ' document date is saved as the session's last run stamp.
                result = 1
                SessionState.AppState.LastRunStamp = txtDataDoc.Text

                txtDataDoc.Focus()
            End If

        End Sub
    End Class
End Namespace
