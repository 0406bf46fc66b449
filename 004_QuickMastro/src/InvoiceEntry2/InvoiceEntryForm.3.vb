Imports Accounting
Imports Data
Imports Formatting
Imports Lookup
Imports ProductLookup
Imports QuickMastro
Imports SessionState

Namespace InvoiceEntry2
Partial Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    Private Sub ImportInvoiceLines(ByVal orderNumber As Integer, ByVal notes As String, Optional ByVal mode As String = "S", Optional ByVal aslCode As String = "")
        Dim rowIndex, pageCount As Integer, noteText As String
        Dim grossPrice, unitPrice, rateValue As Decimal, quantity As Decimal, discount As Decimal, productLine As String
        Dim lineIndex, slot As Integer, headerLabel As String, scanRow, targetRow As Integer, docCode, docSuffix, aslPrefix, codeText, seekKey As String
        Dim firstSlot As Integer, orderKey, orderText As String
        Dim isFirst As Boolean, docNumber As String
        ' Val returns 0 for an empty or non-numeric code, so the import stops before any table is
        ' opened or any grid row is touched.
        If Val(aslCode) = 0 Then
            MsgBoxOverrides.MsgBox("Il gruppo contabile selezionato non ha una ASL di riferimento", MsgBoxStyle.Information, "")
            Exit Sub
        End If
        orderText = orderNumber.ToString("0")
        orderKey = orderText
        ' If the table cannot be opened nothing is loaded, but RecalculateGrid and the cursor
        ' placement at the end of the method still run.
        If BatchRunner.OpenReportExtraColumnALTable("STACO", True) Then
            firstSlot = 1
            isFirst = True
            seekKey = DocumentKind.ToString("N") + "###" + aslCode + orderText
            If Apollo.ApolloAPI.sx_Seek(seekKey) Then
                Do
                    codeText = Apollo.ApolloAPI.sx_GetString("STACO.CODICE")
                    aslPrefix = Mid$(Apollo.ApolloAPI.sx_GetString("STACO.ASL"), 1, 5)
                    docSuffix = Mid$(Apollo.ApolloAPI.sx_GetString("STACO.NUMERO_DOCUMENTO"), 9, 2)
                    ' Records are read only while they match, so only the run of records that
                    ' follows the seek is imported. The first mismatch ends the loop. firstSlot
                    ' grows by 15 for each record (1, 16, 31, …), and 1 + 15 × 66 = 991 is the
                    ' first value not below 984, so at most 66 records are imported.
                    If docSuffix = aslCode And aslPrefix = orderKey And Val(codeText) = DocumentKind And firstSlot < 984 Then
                        txtFornitore.Text = Apollo.ApolloAPI.sx_GetString("STACO.RAGSOC_F").Trim
                        txtDeskFornitore.Text = Apollo.ApolloAPI.sx_GetString("STACO.DESCRIZIONE").Trim
                        docNumber = Apollo.ApolloAPI.sx_GetString("STACO.NUMERO_DOCUMENTO")
                        docCode = Apollo.ApolloAPI.sx_GetString("STACO.ABARS").Trim
                        ' The target is the first grid row whose column 0 is blank. If every row
                        ' is filled, targetRow stays at 1 and row 1 is overwritten.
                        targetRow = 1
                        With flexFatture
                            For scanRow = 0 To .RowCount - 1
                                If Trim$(.TextMatrix(scanRow, 0)) = "" Then
                                    targetRow = scanRow
                                    Exit For
                                End If
                            Next
                        End With
                        ' The header row is written once, before the first matched record, and
                        ' only in mode "E" or when AppState.ConfirmOnExit is set. targetRow then
                        ' moves past it.
                        If isFirst = True Then
                            isFirst = False
                            If mode = "E" Or AppState.ConfirmOnExit Then
                                With flexFatture
                                    .TextMatrix(targetRow, 0) = "List Price"
                                    headerLabel = "Ordine"
                                    .TextMatrix(targetRow, 1) = headerLabel + vbTab + aslPrefix + "   n.ro " + docNumber
                                    .TextMatrix(targetRow, 5) = ""
                                    .TextMatrix(targetRow, 6) = ""
                                    .TextMatrix(targetRow, 7) = ""

                                    .TextMatrix(targetRow, 2) = ""
                                    .TextMatrix(targetRow, 3) = ""
                                    .TextMatrix(targetRow, 4) = ""
                                    targetRow = targetRow + 1
                                End With
                            End If
                        End If
                        ' The loop runs 16 times, so lineIndex always covers 1 to 16 and reads
                        ' PRODOTTI1 to PRODOTTI16 whatever firstSlot is. _invoiceLines keeps only
                        ' the last record's values.
                        For slot = firstSlot To firstSlot + 15
                            lineIndex = 1 + (slot - firstSlot)
                            With flexFatture
                                ' Layout of each product string, by 1-based position: code 1–13,
                                ' description 14–83, quantity 84–99, Field4 100–109, Field6
                                ' 115–119, flag 120, unit price 121–136, Field10 137–152, Field9
                                ' 153–159, flag 160, rate 161–167.
                                productLine = Apollo.ApolloAPI.sx_GetString("STACO.PRODOTTI" + lineIndex.ToString("0"))
                                _invoiceLines(lineIndex).Field1 = Trim$(Mid$(productLine, 1, 13))
                                _invoiceLines(lineIndex).Field2 = Trim$(Mid$(productLine, 14, 70))
                                ' A slot with a blank code gets empty fields and "N" flags. No
                                ' grid row is written and targetRow does not advance, so empty
                                ' slots leave no gaps in the grid.
                                If Trim$(_invoiceLines(lineIndex).Field1) = "" Then
                                    _invoiceLines(lineIndex).Field3 = ""
                                    _invoiceLines(lineIndex).Field4 = ""
                                    _invoiceLines(lineIndex).Field12 = ""
                                    _invoiceLines(lineIndex).Field6 = ""
                                    _invoiceLines(lineIndex).Field7 = "N"
                                    _invoiceLines(lineIndex).Field8 = ""
                                    _invoiceLines(lineIndex).Field10 = ""
                                    _invoiceLines(lineIndex).Field9 = ""
                                    _invoiceLines(lineIndex).Field11 = "N"
                                Else
                                    discount = Apollo.ApolloAPI.sx_GetDouble("STACO.SCONTO_" + CStr(lineIndex))
                                    quantity = Val(Mid$(productLine, 84, 16))
                                    _invoiceLines(lineIndex).Field3 = AmountFormatter.FormatDecimal(quantity, 2)
                                    ' A non-zero number in positions 100–109 is stored as its
                                    ' integer part, and positions 137–152 are formatted to 2
                                    ' decimals. Otherwise both are kept as raw text, so
                                    ' non-numeric content survives unchanged.
                                    If Val(Mid$(productLine, 100, 10)) <> 0 Then
                                        _invoiceLines(lineIndex).Field4 = Int(Val(Mid$(productLine, 100, 10)))
                                        _invoiceLines(lineIndex).Field10 = AmountFormatter.FormatDecimal(Val(Mid$(productLine, 137, 16)), 2)
                                    Else
                                        _invoiceLines(lineIndex).Field4 = Trim$(Mid$(productLine, 100, 10))
                                        _invoiceLines(lineIndex).Field10 = Mid$(productLine, 137, 16)
                                    End If
                                    rateValue = Val(Mid$(productLine, 161, 7))
                                    _invoiceLines(lineIndex).Field12 = AmountFormatter.FormatDecimal(rateValue, AppState.ColumnWeights(DocumentKind))
                                    _invoiceLines(lineIndex).Field6 = Trim$(Mid$(productLine, 115, 5))
                                    ' Any character other than "N", including a blank, sets the
                                    ' flag to "S".
                                    If Mid$(productLine, 120, 1) = "N" Then
                                        _invoiceLines(lineIndex).Field7 = "N"
                                    Else
                                        _invoiceLines(lineIndex).Field7 = "S"
                                    End If
                                    unitPrice = Val(Mid$(productLine, 121, 16))
                                    ' The discount is a percentage, and both the deduction and the
                                    ' result are rounded to 2 decimals. For example, 12.50 with 10
                                    ' gives 12.50 − 1.25 = 11.25.
                                    If discount <> 0 Then
                                        grossPrice = unitPrice
                                        unitPrice = Math.Round(grossPrice - Math.Round(((grossPrice * discount) / 100), 2), 2)
                                    End If
                                    ' AppState.PaymentTermsDays is passed as the precision
                                    ' argument, where the other amounts here pass 2.
                                    _invoiceLines(lineIndex).Field8 = AmountFormatter.FormatDecimal(unitPrice, AppState.PaymentTermsDays)
                                    _invoiceLines(lineIndex).Field9 = Trim$(Mid$(productLine, 153, 7))
                                    If Mid$(productLine, 160, 1) = "N" Then
                                        _invoiceLines(lineIndex).Field11 = "N"
                                    Else
                                        _invoiceLines(lineIndex).Field11 = "S"
                                    End If
                                    .TextMatrix(targetRow, 0) = _invoiceLines(lineIndex).Field1
                                    .TextMatrix(targetRow, 1) = _invoiceLines(lineIndex).Field2
                                    .TextMatrix(targetRow, 5) = _invoiceLines(lineIndex).Field3
                                    .TextMatrix(targetRow, 6) = _invoiceLines(lineIndex).Field4
                                    .TextMatrix(targetRow, 7) = _invoiceLines(lineIndex).Field10

                                    .TextMatrix(targetRow, 2) = _invoiceLines(lineIndex).Field12
                                    .TextMatrix(targetRow, 3) = _invoiceLines(lineIndex).Field6
                                    .TextMatrix(targetRow, 4) = _invoiceLines(lineIndex).Field8

                                    targetRow = targetRow + 1
                                End If
                            End With
                        Next
                        ' The total is overwritten for every matched record, so the last record's
                        ' total is the one shown.
                        txtTotFattura.Text = AmountFormatter.FormatDecimal(Apollo.ApolloAPI.sx_GetDouble("STACO.TOTALE_DOCUMENTO"), 2)
                        noteText = Apollo.ApolloAPI.sx_GetString("STACO.NOTE_ALL")
                    Else
                        Exit Do
                    End If
                    ' The cursor advances only after a match has been processed. The end of the
                    ' file ends the loop before firstSlot and pageCount change.
                    Apollo.ApolloAPI.sx_Skip(1)
                    If Apollo.ApolloAPI.sx_Eof() Then Exit Do
                    firstSlot = firstSlot + 15
                    pageCount = pageCount + 1
                Loop
                ' The cursor is closed on both branches, so the table is never left open after the
                ' import.
                Apollo.ApolloAPI.sx_Close()
            Else
                Apollo.ApolloAPI.sx_Close()
                ' This is reached only when the seek finds no record starting with the composed
                ' key.
                MsgBoxOverrides.MsgBox("L'ordine n.ro " + orderText + " ASL " + aslCode, MsgBoxStyle.Exclamation, "Errore")
            End If
        End If
        RecalculateGrid()
        ' The current cell moves to column 0 of the first blank row, where the next entry will go.
        For rowIndex = 0 To flexFatture.RowCount - 1
            If Trim$(flexFatture.TextMatrix(rowIndex, 0)) = "" Then
                flexFatture.Row = rowIndex
                flexFatture.Col = 0
                Exit For
            End If
        Next
    End Sub

    ''' <summary>
    ''' Fills the grid from the current row downward with MVENDITE rows whose article code is found
    ''' under the selected group.
    ''' </summary>
    Private Sub FillInvoicesByGroup(ByVal sender As Object, ByVal e As EventArgs) Handles cmdLoadGruppo.Click
        Dim userName As String
        Dim company As String
        Dim appCompany As String
        Dim fiscalName As String
        Dim priceText As String
        Dim invoiceNumber As String
        Dim description As String
        Dim padding As String
        Dim articleCode As String
        Dim gridRow As Integer
        Dim matchCount As Integer
        Dim groupKey As String
        Dim matchedCodes(9000) As String
        ' The group is padded or cut to exactly 15 characters, for example "ABC" plus 12 spaces,
        ' so that it lines up with the article code in the combined seek key.
        groupKey = Mid$(Trim$(cmbGruppo.Text) & Space(15), 1, 15)
        If Trim$(groupKey) <> "" Then
            BatchRunner.OpenReportExtraColumnAOTable("", True)
            BatchRunner.OpenReportExtraColumnAFTable("", True)
            Apollo.ApolloAPI.sx_GoTop()
            With flexFatture
                ' The grid stays hidden while rows are written. An early Exit Do still reaches
                ' CloseAll and makes the grid visible again.
                .Visible = False
                matchCount = 0
                gridRow = .Row
                ' Filling never starts above row 1, because row 0 is skipped.
                If gridRow < 1 Then gridRow = 1
                Do While Not Apollo.ApolloAPI.sx_Eof()
                    ' The grid grows one row at a time as needed, but the loop stops with a
                    ' message once the write position reaches 999.
                    If gridRow > .RowCount - 1 Then .RowCount = .RowCount + 1
                    If gridRow >= 999 Then
                        MsgBoxOverrides.MsgBox("Hai raggiunto il limite massimo di righe", MsgBoxStyle.Critical, "Avviso")
                        Exit Do
                    End If
                    ' Fields are read from the MVENDITE area before switching to the primary
                    ' cursor for the seek. The area is reselected at the end of the pass so that
                    ' Skip and Eof act on MVENDITE.
                    Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
                    articleCode = Apollo.ApolloAPI.sx_GetString("MVENDITE.CODICE_ARTICOLO")
                    padding = Space(10)
                    ' Column 0 shows the trimmed article code, while the untrimmed code forms the
                    ' seek key.
                    description = Apollo.ApolloAPI.sx_GetString("MVENDITE.CODICE_ARTICOLO").Trim
                    invoiceNumber = Apollo.ApolloAPI.sx_GetString("MVENDITE.NUMERO_FATTURA")

                    priceText = AmountFormatter.FormatDecimal(Apollo.ApolloAPI.sx_GetDouble("MVENDITE.QTA_MOV"), 2)
                    fiscalName = Apollo.ApolloAPI.sx_GetString("MVENDITE.NomeFiscalizzato")
                    appCompany = Apollo.ApolloAPI.sx_GetString("MVENDITE.Ditta_app")

                    company = Apollo.ApolloAPI.sx_GetString("MVENDITE.Ditta")
                    userName = Apollo.ApolloAPI.sx_GetString("MVENDITE.USERNAME")

                    ' Unless chkPrezzoVendita is checked, the formatted QTA_MOV value is replaced
                    ' by "List Price". The same text then goes into columns 4 and 5.
                    If chkPrezzoVendita.CheckState <> CheckState.Checked Then
                        priceText = "List Price"
                    End If
                    Apollo.ApolloAPI.sx_Select(BatchRunner.PrimaryCursor)
                    ' A row is written only when the group-plus-article key exists in the primary
                    ' cursor, and gridRow advances only on a match. matchedCodes fills from index
                    ' 1.
                    If Apollo.ApolloAPI.sx_Seek(groupKey & articleCode) Then
                        matchCount = matchCount + 1
                        matchedCodes(matchCount) = articleCode
                        .TextMatrix(gridRow, 0) = description
                        .TextMatrix(gridRow, 2) = "S"
                        .TextMatrix(gridRow, 3) = company
                        .TextMatrix(gridRow, 4) = priceText
                        .TextMatrix(gridRow, 5) = priceText
                        .TextMatrix(gridRow, 6) = fiscalName
                        .TextMatrix(gridRow, 1) = invoiceNumber
                        .TextMatrix(gridRow, 8) = userName
                        gridRow = gridRow + 1
                    End If
                    Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
                    Apollo.ApolloAPI.sx_Skip(1)

                Loop
                Apollo.ApolloAPI.sx_CloseAll()
                .Visible = True
            End With
        End If
    End Sub

    ''' <summary>
    ''' Finds the header row above the selection and the block of marker rows below it. It passes
    ''' the rows carrying discount text to ProductLookupForm, then rebuilds the block from the
    ''' "SELEZ" cache.
    ''' </summary>
    Private Sub EditSelectedInvoice(ByVal sender As Object, ByVal e As EventArgs) Handles cmdMatricola.Click
        Dim selNote, selCode As String
        Dim insertOffset, endRow, idx As Integer
        Dim columnTwo, columnThree As String
        Dim discountPos As Integer
        Dim rowText As String
        Dim pairCount As Integer
        Dim nextText As String
        Dim lastRow As Integer
        Dim cellText As String
        Dim headerRow, scanRow, selectedRow As Integer
        Dim discountRows(1000, 4) As String
        Dim selection(1000, 4) As Object

        With flexFatture
            selectedRow = .Row
            ' The current cell, when present, takes precedence over .Row.
            If .CurrentCell IsNot Nothing Then selectedRow = .CurrentCell.RowIndex
            If selectedRow >= 0 Then
                scanRow = selectedRow
                headerRow = 0
                ' The scan goes upward to the nearest row whose column 0 is neither blank nor a
                ' "List Price"/"Modifiche" marker. Row 0 is never tested, so a header there gives
                ' headerRow 0 and the "no serial number" message.
                Do
                    cellText = .TextMatrix(scanRow, 0)
                    If cellText <> "" And cellText <> "List Price" And cellText <> "Modifiche" Then
                        headerRow = scanRow
                        Exit Do
                    End If
                    scanRow = scanRow - 1
                    If scanRow < 1 Then Exit Do
                Loop
                If headerRow > 0 Then
                    scanRow = headerRow + 1
                    lastRow = 0
                    ' The block ends just before the first row below the header that is not a
                    ' marker row. For example, with header 4 and markers on 5–7, lastRow is 7.
                    Do
                        nextText = .TextMatrix(scanRow, 0)
                        If nextText <> "List Price" And nextText <> "Modifiche" Then
                            lastRow = scanRow - 1
                            Exit Do
                        End If
                        scanRow = scanRow + 1
                    Loop
                    pairCount = 0
                    ' Each row whose column 1 contains " | Sconti: " contributes up to 15
                    ' characters after that marker, its row index and columns 2–3. Entries are
                    ' packed from index 0.
                    For scanRow = headerRow To lastRow
                        rowText = .TextMatrix(scanRow, 1)
                        discountPos = InStr(1, rowText, " | Sconti: ")
                        If discountPos > 0 Then
                            discountRows(pairCount, 0) = Mid$(rowText, discountPos + Len(" | Sconti: "), 15)
                            discountRows(pairCount, 1) = scanRow
                            discountRows(pairCount, 2) = .TextMatrix(scanRow, 2)
                            discountRows(pairCount, 3) = .TextMatrix(scanRow, 3)
                            pairCount = pairCount + 1
                        End If
                    Next
                    cellText = .TextMatrix(headerRow, 0)
                    rowText = .TextMatrix(headerRow, 1)
                    columnThree = .TextMatrix(headerRow, 3)
                    columnTwo = .TextMatrix(headerRow, 2)
                    Dim lookupForm As New ProductLookupForm
                    lookupForm.LoadServiceRows(cellText, rowText, columnTwo, columnThree, discountRows)
                    ' The dialog is modal, so the grid changes below happen only after it closes.
                    lookupForm.ShowDialog()
                    ' The rows recorded in discountRows are blanked, stopping at the first entry
                    ' with an empty text. This leaves them to be removed by the next loop.
                    For idx = 0 To UBound(discountRows)
                        If discountRows(idx, 0) <> "" Then
                            selectedRow = CInt(discountRows(idx, 1))
                            .TextMatrix(selectedRow, 0) = ""
                            .TextMatrix(selectedRow, 1) = ""
                            .TextMatrix(selectedRow, 2) = ""
                            .TextMatrix(selectedRow, 3) = ""
                        Else
                            Exit For
                        End If
                    Next

                    scanRow = headerRow
                    endRow = lastRow
                    ' Rows with a blank column 0 are removed from the block. RemoveItem shifts the
                    ' later rows up, so endRow shrinks and scanRow stays put to test the row that
                    ' moved into place.
                    Do
                        If scanRow > endRow Or scanRow > .RowCount - 1 Then Exit Do
                        cellText = Trim$(.TextMatrix(scanRow, 0))
                        If cellText = "" Then
                            .RemoveItem(scanRow)
                            endRow = endRow - 1
                        Else
                            scanRow = scanRow + 1
                        End If
                    Loop

                    ' The cache fills selection. Each non-blank code is inserted as a
                    ' tab-separated row "T", code, column 2, column 3 directly under the header,
                    ' keeping the cache order. The first blank code stops the inserts.
                    ScheduleHelper.TransferGridCache("SELEZ", selection)
                    insertOffset = 1
                    For pairCount = 0 To UBound(selection)
                        selCode = Trim$(selection(pairCount, 0))
                        columnTwo = selection(pairCount, 1)
                        columnThree = selection(pairCount, 2)
                        selNote = selection(pairCount, 3)
                        If selCode <> "" Then
                            .AddItem("T" & vbTab & selCode & vbTab & columnTwo & vbTab + columnThree, headerRow + insertOffset)
                            insertOffset = insertOffset + 1
                        Else
                            Exit For
                        End If
                    Next
                Else
                    MsgBoxOverrides.MsgBox("Non c'e' una matricola da estrarre", MsgBoxStyle.Information, "Avviso")
                End If
            Else
                MsgBoxOverrides.MsgBox("Non c'e' una matricola da estrarre", MsgBoxStyle.Information, "Avviso")
            End If
        End With
    End Sub

    Private Sub ConfirmImport(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        Dim storeText As String
        Dim amountText As String
        Dim rowIndex As Integer
        Dim result As Short = 0
        For rowIndex = 0 To flexFatture.RowCount - 1
            amountText = AmountFormatter.DecodeAmountText(flexFatture.TextMatrix(rowIndex, 5))
            storeText = Trim$(flexFatture.TextMatrix(rowIndex, 6))
        Next
        ' result starts at 0 and the branches below read it after ExportInvoices. Code 1 saves and
        ' reloads, 99 leaves the form open, and 2 closes it.
        ExportInvoices(result)
        If result = 1 Then
            SaveInvoiceNumbers()
            ' _importCancelled is tested after SaveInvoiceNumbers. When it is set, the code-1
            ' message and reload are skipped and the form closes.
            If _importCancelled = False Then MsgBoxOverrides.MsgBox("Un valore è null per magazzino e quantita", MsgBoxStyle.Information, "Avviso")
        End If
        If _importCancelled = False Then
            If result = 1 Then
                LoadInvoiceData()
                txtDataDoc.Focus()
            End If
            ' Code 99 returns immediately, keeping the form open with its current grid.
            If result = 99 Then
                Exit Sub
            End If

            If result = 2 Then
                Close()
            Else

            End If
        Else
            ' A cancelled import closes the form whatever code ExportInvoices returned.
            Close()
            Exit Sub
        End If


    End Sub

End Class
End Namespace
