' Saves the invoice being edited from the grid flexFatture into the document store, then adds its
' quantities to per-article totals. RecalculateTotals runs first. The filled grid rows are copied
' into the _invoiceRows buffer. Any stored page records for the same index and invoice number are
' deleted, and new records are written, one per page of up to fifteen lines. The work-area handle
' selected through sx_Select is shared state, so each sx_ call acts on whichever table was
' selected last. Finally SaveInvoiceRows stores the rows and result is set to 1, or to 99 when the
' grid holds no filled rows.
Imports Apollo.ApolloAPI
Imports ApolloFormatting
Imports Data
Imports Formatting
Imports QuickMastro
Imports Resources2
Imports SessionState

Namespace InvoiceEntry6
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' result is assigned only at the two exits. If RunOrderOne fails, no page record is written,
    ''' yet the article update and SaveInvoiceRows still run and result still ends at 1.
    ''' </summary>
    Private Sub ExportInvoices(ByRef result As Integer)

        Dim creditField As String, qtyField As String, articleCode As String
        Dim gridRow As Integer
        Dim formatMask As String, lineText As String
        Dim slotNumber As Integer, lineIndex As Integer, documentKind As Integer
        Dim foundIndex As String, foundNumber As String, searchKey As String, invoiceNumber As String
        Dim pageNumber As Integer, startRow As Integer
        Dim rowCode As String
        Dim rowIndex As Integer
        Dim rowCount As Integer
        Dim formatter As DateFormatter
        Dim storedQuantity As Decimal, quantity As Decimal, storedCredit As Decimal, amount As Decimal

        ' Totals are refreshed first because txtTotFattura and txtTotQuantita are copied into
        ' every page record below.
        Call RecalculateTotals()

        rowCount = 0
        rowIndex = 0

        ' Rows with a blank column 0 are skipped, so _invoiceRows is filled from index 1 without
        ' gaps. For example, grid rows 0 to 4 with row 2 blank become entries 1 to 4, and rowCount
        ' ends at 4.
        With flexFatture
            Do
                rowCode = Trim(.TextMatrix(rowIndex, 0))
                If Trim(rowCode) <> "" Then
                    rowCount = rowCount + 1
                    ' These fields are preset to blanks of their slot width, so fields the grid
                    ' never sets still fill their place in the fixed-width line. Field9 and
                    ' Field10 are overwritten further down.
                    _invoiceRows(rowCount).Field5 = Space(5)
                    _invoiceRows(rowCount).Field7 = Space(1)
                    _invoiceRows(rowCount).Field10 = Space(16)
                    _invoiceRows(rowCount).Field9 = Space(7)
                    _invoiceRows(rowCount).Field11 = Space(1)
                    _invoiceRows(rowCount).Field1 = .TextMatrix(rowIndex, 0)
                    _invoiceRows(rowCount).Field2 = .TextMatrix(rowIndex, 1)
                    ' Column 2 is rounded to the decimal count held in
                    ' ColumnWeights(CurrentIndex), while columns 4 and 5 use PaymentTermsDays as
                    ' the decimal count.
                    _invoiceRows(rowCount).Field12 = AmountFormatter.RoundToDecimals(.TextMatrix(rowIndex, 2), CShort(AppState.ColumnWeights(CurrentIndex)))
                    _invoiceRows(rowCount).Field6 = .TextMatrix(rowIndex, 3)

                    _invoiceRows(rowCount).Field3 = AmountFormatter.RoundToDecimals(.TextMatrix(rowIndex, 5), CShort(AppState.PaymentTermsDays))
                    _invoiceRows(rowCount).Field4 = .TextMatrix(rowIndex, 6)
                    ' Column 7 is decoded as an amount only when column 6 has a nonzero numeric
                    ' value; otherwise its trimmed text is kept.
                    If Val(_invoiceRows(rowCount).Field4) <> 0 Then
                        _invoiceRows(rowCount).Field10 = AmountFormatter.DecodeAmountText(.TextMatrix(rowIndex, 7))
                    Else
                        _invoiceRows(rowCount).Field10 = Trim(.TextMatrix(rowIndex, 7))
                    End If
                    _invoiceRows(rowCount).Field8 = AmountFormatter.RoundToDecimals(.TextMatrix(rowIndex, 4), CShort(AppState.PaymentTermsDays))

                    _invoiceRows(rowCount).Field9 = .TextMatrix(rowIndex, 8)

                End If

                rowIndex = rowIndex + 1
                If rowIndex > .RowCount - 1 Then Exit Do
            Loop

        End With

        ' With no filled rows the user is warned and nothing is written.
        If rowCount = 0 Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(59302), vbCritical, StringTable.GetString2(1720))
            result = 99
            Exit Sub
        End If

        ' startRow is the _invoiceRows index of the first line on the current page.
        startRow = 1 : pageNumber = 1
        invoiceNumber = InvoiceNumberBox.Text

        If BatchRunner.RunOrderOne(StringTable.GetString2(70), True) Then
            If rowCount > 0 Then

                sx_Select(BatchRunner.ScanCursorOne)

                ' cancella tutto le rige della fattura 
                searchKey = Trim(Str(CurrentIndex)) & InvoiceNumberBox.Text
                ' The loop deletes each record found by the key of index plus invoice number. It
                ' stops at the first found record whose number or index differs.
                Do While sx_Seek(searchKey)
                    foundNumber = sx_GetString(StringTable.GetString2(60826))
                    foundIndex = Val(sx_GetString(StringTable.GetString2(59744)))
                    If foundNumber = InvoiceNumberBox.Text And CurrentIndex = foundIndex Then
                        sx_Delete()
                    Else
                        Exit Do
                    End If
                Loop

                ' Deleted records are packed away before the new pages are appended.
                sx_Pack()
                ' Each pass appends one page record. The header fields are the same on every page
                ' except the page number, which is padded to two places.
                Do
                    sx_Select(BatchRunner.ScanCursorOne)

                    sx_AppendBlank()

                    sx_Replace(StringTable.GetString2(59744), 1024, ByteConverter.ToDefaultBytes(CurrentIndex))
                    sx_Replace(StringTable.GetString2(60826), 1024, ByteConverter.ToDefaultBytes(invoiceNumber))
                    sx_Replace(StringTable.GetString2(29632), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatPaddedValue(pageNumber, 2)))
                    sx_Replace(StringTable.GetString2(61082), 1024, ByteConverter.ToDefaultBytes(UCase(txtCodCausale.Text)))
                    sx_Replace(StringTable.GetString2(61106), 1024, ByteConverter.ToDefaultBytes(Trim(txtFornitore.Text)))
                    sx_Replace(StringTable.GetString2(61126), 1024, ByteConverter.ToDefaultBytes(Trim(txtNOTE.Text)))

                    documentKind = 1
                    If optFattura.Checked Then
                        sx_Replace(StringTable.GetString2(61138), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(61156)))
                    Else
                        sx_Replace(StringTable.GetString2(61138), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(61164)))
                    End If

                    sx_Replace(StringTable.GetString2(29676), 1024, ByteConverter.ToDefaultBytes(txtDataDoc.Text))

                    ' A page record has 16 line slots, of which a page fills up to fifteen, as the
                    ' next page starts fifteen lines on. The loop leaves early on the last page.
                    For lineIndex = startRow To startRow + 14

                        If lineIndex > rowCount Then Exit For

                        ' slotNumber runs from 1 to 15 within the page. For example, on page 2
                        ' startRow is 16, so lineIndex 20 goes into slot 5.
                        slotNumber = 1 + (lineIndex - startRow)
                        ' Each field is padded and then cut to a fixed width, with Field10 placed
                        ' before Field9 and Field12 placed last. The widths
                        ' 13+70+16+10+5+5+1+16+16+7+1+7 give a 167-character line.
                        lineText = Mid(_invoiceRows(lineIndex).Field1 & Space(13), 1, 13) & Mid(_invoiceRows(lineIndex).Field2 & Space(70), 1, 70) & Mid(_invoiceRows(lineIndex).Field3 & Space(16), 1, 16) & Mid(_invoiceRows(lineIndex).Field4 & Space(10), 1, 10) & Mid(_invoiceRows(lineIndex).Field5 & Space(5), 1, 5) & Mid(_invoiceRows(lineIndex).Field6 & Space(5), 1, 5) & Mid(_invoiceRows(lineIndex).Field7 & Space(1), 1, 1) & Mid(_invoiceRows(lineIndex).Field8 & Space(16), 1, 16) & Mid(_invoiceRows(lineIndex).Field10 & Space(16), 1, 16) & Mid(_invoiceRows(lineIndex).Field9 & Space(7), 1, 7) & Mid(_invoiceRows(lineIndex).Field11 & Space(1), 1, 1) & Mid(_invoiceRows(lineIndex).Field12 & Space(7), 1, 7)
                        sx_Replace(StringTable.GetString2(29806) & slotNumber.ToString(StringTable.GetString2(498)), 1024, ByteConverter.ToDefaultBytes(lineText & Space(140)))
                    Next lineIndex
                    ' The invoice total, the total quantity and rowCount are the figures for the
                    ' whole invoice, written unchanged on every page.
                    sx_PutDouble(StringTable.GetString2(61172), Val(AmountFormatter.DecodeAmountText(txtTotFattura.Text)))

                    sx_PutDouble(StringTable.GetString2(61190), Val(AmountFormatter.RoundToDecimals(txtTotQuantita.Text, CShort(AppState.ColumnWeights(CurrentIndex)))))

                    sx_PutDouble(StringTable.GetString2(29818), rowCount)

                    sx_Replace(StringTable.GetString2(59848), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
                    sx_Commit()


                    ' Pages advance by fifteen lines. With rowCount 32, pages start at rows 1, 16
                    ' and 31, giving three records; the next startRow, 46, ends the loop.
                    startRow = startRow + 15
                    pageNumber = pageNumber + 1
                    If startRow > rowCount Then Exit Do
                Loop
            End If
        End If
        ' All areas are closed before the article table is opened on its own.
        sx_CloseAll()

        formatMask = StringTable.GetString2(31134)

        ' Weights outside 0 to 4 keep the default mask set above, which is the same as case 2.
        Select Case AppState.ColumnWeights(CurrentIndex)
            Case 0
                formatMask = StringTable.GetString2(1580)
            Case 1
                formatMask = StringTable.GetString2(1464)
            Case 2
                formatMask = StringTable.GetString2(31134)
            Case 3
                formatMask = StringTable.GetString2(31146)
            Case 4
                formatMask = StringTable.GetString2(62418)
        End Select

        formatter = New DateFormatter()


        With flexFatture
            If BatchRunner.OpenReportExtraColumnAFTable(StringTable.GetString2(70), True) Then
                For gridRow = 0 To .RowCount - 1
                    ' The code is padded to 13 characters, as in the page lines, and used as the
                    ' seek key.
                    articleCode = Mid(Trim(.TextMatrix(gridRow, 0)) & Space(13), 1, 13)
                    amount = Val(AmountFormatter.DecodeAmountText(.TextMatrix(gridRow, 4)))
                    quantity = 0
                    ' Blank codes and the two codes read from the string table are passed over, so
                    ' they neither update totals nor raise the not-found message.
                    If Trim(articleCode) <> "" And Trim(articleCode) <> Trim(StringTable.GetString2(31160)) And Trim(articleCode) <> Trim(StringTable.GetString2(30530)) Then
                        quantity = Val(AmountFormatter.RoundToDecimals(.TextMatrix(gridRow, 2), CShort(AppState.ColumnWeights(CurrentIndex))))

                        sx_Select(BatchRunner.ReportExtraColumnAFArea)
                        If sx_Seek(articleCode) Then
                            If optFattura.Checked Then
                                ' The field name is a prefix plus CurrentIndex. The row's quantity
                                ' is added to the stored value and formatted with the mask. This
                                ' branch also overwrites an amount field with this row's amount,
                                ' so for a repeated article the last row's amount remains.
                                qtyField = StringTable.GetString2(61206) & Trim(CurrentIndex)
                                storedQuantity = sx_GetDouble(qtyField)
                                sx_PutDouble(qtyField, formatter.Format(storedQuantity + quantity, formatMask))
                                sx_PutDouble(StringTable.GetString2(61236), formatter.Format(amount, StringTable.GetString2(31134)))
                            Else
                                amount = Val(AmountFormatter.RoundToDecimals(.TextMatrix(gridRow, 4), CShort(AppState.PaymentTermsDays)))

                                ' The other document option adds the same grid quantity to a
                                ' different per-index field.
                                creditField = StringTable.GetString2(61256) & Trim(CurrentIndex)
                                storedCredit = sx_GetDouble(creditField)
                                sx_PutDouble(creditField, formatter.Format(storedCredit + quantity, formatMask))
                            End If
                            sx_Commit()
                        Else
                            ' A missing article only raises a message, and processing goes on with
                            ' the next grid row.
                            MsgBoxOverrides.MsgBox(StringTable.GetString2(61274) + articleCode, vbInformation, StringTable.GetString2(53912))
                        End If

                    End If
                Next

                ' The article area is selected again so that sx_Close acts on that table.
                sx_Select(BatchRunner.ReportExtraColumnAFArea)
                sx_Close()

            End If
        End With

        ' The rows are saved under the invoice number read before the export, with the client note
        ' and the formatted index.
        Call SaveInvoiceRows(invoiceNumber, AppState.ClientNote, CurrentIndex.ToString(StringTable.GetString2(1580)))

        MsgBoxOverrides.MsgBox(StringTable.GetString2(60242), vbInformation, StringTable.GetString2(1720))
        result = 1
        ' Focus returns to the document date field.
        txtDataDoc.Focus()
    End Sub
End Class
End Namespace
