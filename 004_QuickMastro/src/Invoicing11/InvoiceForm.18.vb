' Validates the invoice form and, once every check passes, writes the invoice as one or more
' header records into the table that ActionKind selects, then updates per-item totals, saves
' linked documents and grids, and confirms to the user. Each failed check shows a message, sets
' the ByRef result to 99, clears _suppressWarnings and returns; only a run that reaches the end
' sets the result to 1. Grid rows from flexFatture are first copied into the parallel Items,
' ItemQuantities and ItemFlags arrays, and the record-writing loop then reads those arrays in
' blocks of fifteen lines. ApolloAPI work areas are opened, selected and closed one after another,
' and each run of sx_ calls acts on the area opened or selected just before it.
Imports Apollo
Imports Data
Imports Formatting
Imports AmountTools
Imports SessionState
Imports CodeValues
Imports Lookup
Imports ApolloFormatting
Imports Resources2
Imports QuickMastro.MsgBoxOverrides

Namespace Invoicing11
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The result in a is 99 after any rejected check or duplicate invoice number, and 1 only after
    ''' the whole save has finished.
    ''' </summary>
    Private Sub SaveInvoiceDocument(ByRef a As Integer)
        Dim firstRow As Integer
        Dim recordNumber As Integer
        Dim invoiceNumber As String
        Dim invoiceFile As String
        Dim differenceText As String
        Dim netAmount As Decimal
        Dim installment As Decimal
        Dim scheduleIndex As Integer
        Dim installmentsTotal As Decimal
        Dim quantityText As String
        Dim code As String
        Dim rowIndex As Integer
        Dim itemCount As Integer
        Dim bankIndex As Integer
        Dim percentText As String
        Dim vatText As String
        Dim row As Integer
        Dim itemCode As String
        ' This is set before the first check, and every exit path below sets it back to False, so
        ' any new early return must do the same.
        _suppressWarnings = True
        ' This first check scans every grid row before the totals are recalculated. A row whose
        ' trimmed code equals string 31160 is rejected when its column 5 value is 0 and column 11
        ' is not 100. For example, column 5 "0" with column 11 "50" stops the save, while column
        ' 11 "100" lets it continue.
        For row = 0 To flexFatture.RowCount - 1
            itemCode = Trim(flexFatture.TextMatrix(row, 0))
            If itemCode = Trim(StringTable.GetString2(31160)) Then
                vatText = AmountFormatter.RoundToDecimals(flexFatture.TextMatrix(row, 5), 2)
                vatText = Val(vatText)
                percentText = Val(flexFatture.TextMatrix(row, 11))
                'Se l'IVA e' 0 e la percentuale non va al 100 messaggio di errore
                If vatText = 0 And percentText <> 100 Then
                    MsgBox(StringTable.GetString2(97206) & itemCode, vbCritical + vbOKOnly, StringTable.GetString2(1720))
                    a = 99
                    _suppressWarnings = False
                    Exit Sub
                End If

            End If
        Next row
        ' This runs before txtNetto is read for the installment comparison further down.
        RecalculateTotals(False)
        'Leggi le righe di dettaglio
        If Trim(txtCliente.Text) = "" Then
            MsgBox(StringTable.GetString2(29288), vbCritical + vbOKOnly, StringTable.GetString2(1720))
            a = 99
            _suppressWarnings = False
            Exit Sub
        End If

        ' Only the document date box gets focus on this failure.
        If IsDate(txtDataDoc.Text) = False Then
            MsgBox(StringTable.GetString2(29392), vbExclamation + vbOKOnly, StringTable.GetString2(1720))
            txtDataDoc.Focus()
            a = 99
            _suppressWarnings = False
            Exit Sub
        End If
        ' All four due-date boxes must hold valid dates, even those whose checkbox is off.
        If IsDate(txtScade0.Text) = False Or IsDate(txtScade1.Text) = False Or IsDate(txtScade2.Text) = False Or IsDate(txtScade3.Text) = False Then
            MsgBox(StringTable.GetString2(94378), vbExclamation + vbOKOnly, StringTable.GetString2(1720))
            txtDataDoc.Focus()
            a = 99
            _suppressWarnings = False
            Exit Sub
        End If
        ' Rows with a blank code are skipped, so itemCount counts only filled rows and Items is
        ' filled from index 1 with no gaps. Items, ItemQuantities and ItemFlags share the same
        ' index.
        bankIndex = 0
        itemCount = 0
        rowIndex = 0
        Do
            code = Trim(flexFatture.TextMatrix(rowIndex, 0))
            If Trim(code) <> "" Then
                itemCount = itemCount + 1
                ' Field5 is five spaces, which exactly fills its five-character slot in the line
                ' layout written later.
                Items(itemCount).Field5 = Space(5)
                Items(itemCount).Field1 = flexFatture.TextMatrix(rowIndex, 0)
                Items(itemCount).Field2 = flexFatture.TextMatrix(rowIndex, 1)
                Items(itemCount).Field12 = AmountFormatter.NormalizeDecimalText(flexFatture.TextMatrix(rowIndex, 2))
                Items(itemCount).Field6 = flexFatture.TextMatrix(rowIndex, 3)
                Items(itemCount).Field3 = AmountFormatter.RoundToDecimals(flexFatture.TextMatrix(rowIndex, 5), 2)
                Items(itemCount).Field4 = flexFatture.TextMatrix(rowIndex, 6)
                quantityText = Trim(flexFatture.TextMatrix(rowIndex, 11))
                ' The appended space keeps Mid valid on empty text. If the first character,
                ' uppercased, equals string 106, the quantity is 500 plus the value in column 12,
                ' so column 12 "3" gives 503. Otherwise column 11 is normalised and converted.
                If UCase(Mid(quantityText & Space(1), 1, 1)) = StringTable.GetString2(106) Then
                    ItemQuantities(itemCount) = CDec(500 + Val(flexFatture.TextMatrix(rowIndex, 12)))
                Else
                    ItemQuantities(itemCount) = CDec(Val(AmountFormatter.NormalizeDecimalText(flexFatture.TextMatrix(rowIndex, 11))))
                End If
                ItemFlags(itemCount) = Val(flexFatture.TextMatrix(rowIndex, 13))
                ' Column 7 is normalised as a decimal only when Field4, taken from column 6, is
                ' non-zero. When Field4 is zero, column 7 is kept as trimmed text.
                If Val(Items(itemCount).Field4) <> 0 Then
                    Items(itemCount).Field10 = AmountFormatter.NormalizeDecimalText(flexFatture.TextMatrix(rowIndex, 7))
                Else
                    Items(itemCount).Field10 = Trim(flexFatture.TextMatrix(rowIndex, 7))
                End If

                ' The value is rounded to the number of decimals held in
                ' AppState.PaymentTermsDays.
                Items(itemCount).Field8 = AmountFormatter.RoundToDecimals(flexFatture.TextMatrix(rowIndex, 4), AppState.PaymentTermsDays)
                ' Columns 9 and 10 become one of two marks, string 1580 when the value is zero and
                ' string 16796 otherwise. Only the first character of each mark fits its
                ' one-character slot in the line layout.
                If Val(flexFatture.TextMatrix(rowIndex, 9)) = 0 Then
                    Items(itemCount).Field7 = StringTable.GetString2(1580)
                Else
                    Items(itemCount).Field7 = StringTable.GetString2(16796)
                End If
                If Val(flexFatture.TextMatrix(rowIndex, 10)) = 0 Then
                    Items(itemCount).Field11 = StringTable.GetString2(1580)
                Else
                    Items(itemCount).Field11 = StringTable.GetString2(16796)
                End If
            End If
            rowIndex = rowIndex + 1
        Loop While rowIndex < flexFatture.RowCount
        ' When no row has a code, nothing would be written, so the save stops here.
        If itemCount = 0 Then
            MsgBox(StringTable.GetString2(59302), vbCritical + vbOKOnly, StringTable.GetString2(1720))
            a = 99
            _suppressWarnings = False
            Exit Sub
        End If

        ' Adds up the installment amounts of the four due slots, counting only slots whose
        ' checkbox is ticked. Unticked slots add 0.
        installmentsTotal = 0
        scheduleIndex = 0
        Do While scheduleIndex <= 3
            installment = 0
            If scheduleIndex = 0 And chkScade0.Checked = True Then installment = Val(AmountFormatter.NormalizeDecimalText(txtRataScad0.Text))
            If scheduleIndex = 1 And chkScade1.Checked = True Then installment = Val(AmountFormatter.NormalizeDecimalText(txtRataScad1.Text))
            If scheduleIndex = 2 And chkScade2.Checked = True Then installment = Val(AmountFormatter.NormalizeDecimalText(txtRataScad2.Text))
            If scheduleIndex = 3 And chkScade3.Checked = True Then installment = Val(AmountFormatter.NormalizeDecimalText(txtRataScad3.Text))
            installmentsTotal = installmentsTotal + installment
            scheduleIndex = scheduleIndex + 1
        Loop

        netAmount = Val(AmountFormatter.NormalizeDecimalText(txtNetto.Text))
        ' The difference is installments minus net, rounded to 2 decimals, and it is shown inside
        ' the error message.
        differenceText = Math.Round(installmentsTotal - netAmount, 2).ToString

        ' The save is rejected only when the installments are non-zero, differ from the net at 2
        ' decimals, and the absolute difference exceeds 0.05. For example, installments 100.00
        ' against a net of 100.04 differ by 0.04 and pass, while a net of 99.90 differs by 0.10
        ' and is rejected. With no ticked slots the total is 0 and this check is skipped.
        If installmentsTotal <> 0 And Math.Round(installmentsTotal, 2) <> Math.Round(Val(AmountFormatter.NormalizeDecimalText(txtNetto.Text)), 2) And Math.Abs(Math.Round(installmentsTotal - netAmount, 2)) > 0.05D Then
            MsgBox(StringTable.GetString2(91918) & differenceText & StringTable.GetString2(92044), vbCritical + vbOKOnly, StringTable.GetString2(1720))
            a = 99
            _suppressWarnings = False
            Exit Sub
        End If
        ' This runs only after every check above has passed.
        CancelInvoiceAmounts()
        'L'ARRAY DEL NUMERO DI RGH TOT VA DA 1 A 15
        firstRow = 1  'Prima riga
        ' firstRow is the Items index of the first line in the current block of 15. recordNumber
        ' numbers each header record written for the invoice, starting at 1.
        recordNumber = 1  'Una rigo null
        'Apri il file delle fatture TEMPORANEO...
        If Trim(TemporaryNote) = "" And _attachmentPath <> "" Then
            If System.IO.File.Exists(_attachmentPath) Then
                invoiceFile = AppHelpers.NextProgressiveNumber()
            Else
                invoiceFile = TemporaryNote
            End If
        Else
            invoiceFile = TemporaryNote
        End If

        ' ActionKind values 1 to 4 each open their own table. The Select inside the write loop
        ' picks the matching area, so these two lists must stay in step.
        Select Case ActionKind
            Case 1
                BatchRunner.RunOrderFive(StringTable.GetString2(70), True)
            Case 2
                BatchRunner.OpenReportExtraColumnBBTable(StringTable.GetString2(70), True)
            Case 3
                BatchRunner.OpenReportExtraColumnBFTable(StringTable.GetString2(70), True)
            Case 4
                BatchRunner.OpenReportExtraColumnBGTable(StringTable.GetString2(70), True)
        End Select
        'TOGLI DALLE FAITURE IL DOC CON QUEL NUMERO... IN CASO E' UN CODICE DOPPIO
        Do While ApolloAPI.sx_Seek(InvoiceNumberTextBox.Text) <> 0
            ' Removes every record found under the raw text of InvoiceNumberTextBox, packing after
            ' each delete, until the seek no longer finds one. The check below seeks the formatted
            ' number instead.
            ApolloAPI.sx_Delete()
            ApolloAPI.sx_Pack()
        Loop
        ' This pack runs even when nothing was deleted.
        ApolloAPI.sx_Pack()

        'PRIMA DI CHIUDERE CONTROLLA CHE LA FATTURA SIA NUOVA
        invoiceNumber = Val(InvoiceNumberTextBox.Text).ToString(StringTable.GetString2(894))
        If itemCount > 0 Then
            ' When the formatted number is still found, all areas are closed before returning,
            ' which no other early exit does.
            If ApolloAPI.sx_Seek(invoiceNumber) <> 0 Then
                MsgBox(StringTable.GetString2(97452) & invoiceNumber, vbCritical + vbOKOnly, StringTable.GetString2(1720))
                ApolloAPI.sx_CloseAll()
                a = 99
                _suppressWarnings = False
                Exit Sub
            End If
        End If

        ' Writes one header record per block of up to 15 items and repeats every header field on
        ' each record. For example, with 32 items the blocks start at 1, 16 and 31, giving three
        ' records numbered 1, 2 and 3. The loop exits once firstRow passes itemCount.
        While True
            Select Case ActionKind
                Case 1
                    ApolloAPI.sx_Select(BatchRunner.ScanCursorFive)
                Case 2
                    ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnBBArea)
                Case 3
                    ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnBFArea)
                Case 4
                    ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnBGArea)
            End Select
            ' The new blank record receives every Replace and Put call below until sx_Commit.
            ApolloAPI.sx_AppendBlank()

            ApolloAPI.sx_Replace(StringTable.GetString2(29592), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(94598)))
            ApolloAPI.sx_Replace(StringTable.GetString2(29616), 1024, ByteConverter.ToDefaultBytes(invoiceNumber))
            ' The block's record number is passed through FormatPaddedValue with width 2.
            ApolloAPI.sx_Replace(StringTable.GetString2(29632), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatPaddedValue("" & recordNumber, 2)))
            ApolloAPI.sx_Replace(StringTable.GetString2(29648), 1024, ByteConverter.ToDefaultBytes(txtCliente.Text))
            ApolloAPI.sx_Replace(StringTable.GetString2(29926), 1024, ByteConverter.ToDefaultBytes(mskDeskConto.Text))
            ApolloAPI.sx_Replace(StringTable.GetString2(91086), 1024, ByteConverter.ToDefaultBytes(mskDeskContoExtra.Text))
            ApolloAPI.sx_Replace(StringTable.GetString2(91106), 1024, ByteConverter.ToDefaultBytes(_txtIndirizzo_0.Text))
            ApolloAPI.sx_Replace(StringTable.GetString2(91130), 1024, ByteConverter.ToDefaultBytes(_txtIndirizzo_1.Text))
            ApolloAPI.sx_Replace(StringTable.GetString2(91154), 1024, ByteConverter.ToDefaultBytes(_txtIndirizzo_2.Text))
            ' The attachment field is left empty when there is no attachment path and the invoice
            ' is split VAT. Otherwise it stores invoiceFile.
            If Trim(_attachmentPath) = "" And IsSplitVat = True Then
                ApolloAPI.sx_Replace(StringTable.GetString2(97532), 1024, ByteConverter.ToDefaultBytes(""))
            Else
                ApolloAPI.sx_Replace(StringTable.GetString2(97532), 1024, ByteConverter.ToDefaultBytes(invoiceFile))
            End If


            Dim ceeText As String
            ceeText = Trim(UCase(CeeCode.Text))
            ' A blank CEE code is replaced with string 360 before it is stored.
            If ceeText = "" Then ceeText = StringTable.GetString2(360)
            ApolloAPI.sx_Replace(StringTable.GetString2(94630), 1024, ByteConverter.ToDefaultBytes(ceeText))
            ApolloAPI.sx_Replace(StringTable.GetString2(91178), 1024, ByteConverter.ToDefaultBytes(txtDestina0.Text))
            ApolloAPI.sx_Replace(StringTable.GetString2(91198), 1024, ByteConverter.ToDefaultBytes(txtDestina1.Text))
            ApolloAPI.sx_Replace(StringTable.GetString2(91218), 1024, ByteConverter.ToDefaultBytes(txtIndirizzoDesti0.Text))
            ApolloAPI.sx_Replace(StringTable.GetString2(91240), 1024, ByteConverter.ToDefaultBytes(txtIndirizzoDesti1.Text))
            ApolloAPI.sx_Replace(StringTable.GetString2(91262), 1024, ByteConverter.ToDefaultBytes(txtIndirizzoDesti2.Text))
            ApolloAPI.sx_Replace(StringTable.GetString2(94650), 1024, ByteConverter.ToDefaultBytes(txtDataSped.Text))
            ApolloAPI.sx_Replace(StringTable.GetString2(85936), 1024, ByteConverter.ToDefaultBytes(cmbVettore.Text))
            ApolloAPI.sx_Replace(StringTable.GetString2(90406), 1024, ByteConverter.ToDefaultBytes(cmbPagamento.Text))

            ApolloAPI.sx_Replace(StringTable.GetString2(90428), 1024, ByteConverter.ToDefaultBytes(txtCodPagamento.Text))
            ApolloAPI.sx_PutDouble(StringTable.GetString2(94734), Val(AmountFormatter.NormalizeDecimalText(txtRataScad0.Text)))
            ApolloAPI.sx_PutDouble(StringTable.GetString2(94756), Val(AmountFormatter.NormalizeDecimalText(txtRataScad1.Text)))
            ApolloAPI.sx_PutDouble(StringTable.GetString2(94778), Val(AmountFormatter.NormalizeDecimalText(txtRataScad2.Text)))
            ApolloAPI.sx_PutDouble(StringTable.GetString2(94800), Val(AmountFormatter.NormalizeDecimalText(txtRataScad3.Text)))
            'SVUOTA LE SCADENZE
            ApolloAPI.sx_Replace(StringTable.GetString2(94670), 1024, ByteConverter.ToDefaultBytes(Space(8)))
            ApolloAPI.sx_Replace(StringTable.GetString2(94686), 1024, ByteConverter.ToDefaultBytes(Space(8)))
            ApolloAPI.sx_Replace(StringTable.GetString2(94702), 1024, ByteConverter.ToDefaultBytes(Space(8)))
            ApolloAPI.sx_Replace(StringTable.GetString2(94718), 1024, ByteConverter.ToDefaultBytes(Space(8)))
            ApolloAPI.sx_PutDouble(StringTable.GetString2(94734), 0)
            ApolloAPI.sx_PutDouble(StringTable.GetString2(94756), 0)
            ApolloAPI.sx_PutDouble(StringTable.GetString2(94778), 0)
            ApolloAPI.sx_PutDouble(StringTable.GetString2(94800), 0)
            ' dueNumber packs the ticked installments into consecutive numbered fields. If only
            ' slots 0 and 2 are ticked, they go to fields 1 and 2, and fields 3 and 4 keep the
            ' blank dates and zero amounts written just above.
            Dim dueNumber As Integer
            dueNumber = 1
            scheduleIndex = 0
            Do While scheduleIndex <= 3
                Dim amountField As String
                Dim dateField As String
                amountField = StringTable.GetString2(91760) & dueNumber.ToString
                dateField = StringTable.GetString2(94842) & dueNumber.ToString
                If scheduleIndex = 0 And chkScade0.Checked = True Then
                    ApolloAPI.sx_Replace(dateField, 1024, ByteConverter.ToDefaultBytes(txtScade0.Text))
                    ApolloAPI.sx_PutDouble(amountField, Val(AmountFormatter.NormalizeDecimalText(txtRataScad0.Text)))
                    dueNumber = dueNumber + 1
                End If
                If scheduleIndex = 1 And chkScade1.Checked = True Then
                    ApolloAPI.sx_Replace(dateField, 1024, ByteConverter.ToDefaultBytes(txtScade1.Text))
                    ApolloAPI.sx_PutDouble(amountField, Val(AmountFormatter.NormalizeDecimalText(txtRataScad1.Text)))
                    dueNumber = dueNumber + 1
                End If
                If scheduleIndex = 2 And chkScade2.Checked = True Then
                    ApolloAPI.sx_Replace(dateField, 1024, ByteConverter.ToDefaultBytes(txtScade2.Text))
                    ApolloAPI.sx_PutDouble(amountField, Val(AmountFormatter.NormalizeDecimalText(txtRataScad2.Text)))
                    dueNumber = dueNumber + 1
                End If
                If scheduleIndex = 3 And chkScade3.Checked = True Then
                    ApolloAPI.sx_Replace(dateField, 1024, ByteConverter.ToDefaultBytes(txtScade3.Text))
                    ApolloAPI.sx_PutDouble(amountField, Val(AmountFormatter.NormalizeDecimalText(txtRataScad3.Text)))
                    dueNumber = dueNumber + 1
                End If
                scheduleIndex = scheduleIndex + 1
            Loop


            ' The document-type field gets string 50548 when optFattura is checked, and string
            ' 94856 otherwise.
            If optFattura.Checked = True Then
                ApolloAPI.sx_Replace(StringTable.GetString2(61138), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(50548)))
            Else
                ApolloAPI.sx_Replace(StringTable.GetString2(61138), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(94856)))
            End If
            ApolloAPI.sx_Replace(StringTable.GetString2(29676), 1024, ByteConverter.ToDefaultBytes(txtDataDoc.Text))
            ApolloAPI.sx_Replace(StringTable.GetString2(90406), 1024, ByteConverter.ToDefaultBytes(cmbPagamento.Text))
            ApolloAPI.sx_Replace(StringTable.GetString2(29694), 1024, ByteConverter.ToDefaultBytes(txtNOTE1.Text))
            ApolloAPI.sx_Replace(StringTable.GetString2(91306), 1024, ByteConverter.ToDefaultBytes(txtNOTE2.Text))
            ApolloAPI.sx_Replace(StringTable.GetString2(91320), 1024, ByteConverter.ToDefaultBytes(txtNOTE3.Text))
            ApolloAPI.sx_Replace(StringTable.GetString2(100064), 1024, ByteConverter.ToDefaultBytes(txtConsegnaRichiesta.Text))
            ApolloAPI.sx_Replace(StringTable.GetString2(100086), 1024, ByteConverter.ToDefaultBytes(txtConsegnaPrevista.Text))
            ApolloAPI.sx_Replace(StringTable.GetString2(100106), 1024, ByteConverter.ToDefaultBytes(txtRiferimento.Text))
            Dim totalQuantity As String
            ' The total quantity is stored as the text of its numeric value, not as a number
            ' field.
            totalQuantity = Val(AmountFormatter.NormalizeDecimalText(TotalQuantityTextBox.Text)).ToString()
            ApolloAPI.sx_Replace(StringTable.GetString2(94822), 1024, ByteConverter.ToDefaultBytes(totalQuantity))
            ApolloAPI.sx_PutDouble(StringTable.GetString2(56436), Val(txtChange_Val.Text))

            Dim lineIndex As Integer
            Dim lineNumber As Integer
            Dim lineText As String
            ' Walks the 15 line slots of the current block and writes only the slots that hold an
            ' item. In the last block, the slots past itemCount keep the values of the blank
            ' record. lineNumber restarts at 1 in each block.
            For lineIndex = firstRow To firstRow + 14 'FINO AL 15 RIGO
                If lineIndex <= itemCount Then
                    lineNumber = 1 + (lineIndex - firstRow)
                    ' Builds one fixed-width line. Each field is padded with spaces and cut to its
                    ' width, in order 13, 70, 16, 10, 5, 5, 1, 16, 16, 7, 1 and 7 characters, for
                    ' 167 in all. Changing a width shifts every field after it.
                    lineText = Mid(Items(lineIndex).Field1 & Space(13), 1, 13) & Mid(Items(lineIndex).Field2 & Space(70), 1, 70) & Mid(Items(lineIndex).Field3 & Space(16), 1, 16) & Mid(Items(lineIndex).Field4 & Space(10), 1, 10) & Mid(Items(lineIndex).Field5 & Space(5), 1, 5) & Mid(Items(lineIndex).Field6 & Space(5), 1, 5) & Mid(Items(lineIndex).Field7 & Space(1), 1, 1) & Mid(Items(lineIndex).Field8 & Space(16), 1, 16) & Mid(Items(lineIndex).Field10 & Space(16), 1, 16) & Mid(Items(lineIndex).Field9 & Space(7), 1, 7) & Mid(Items(lineIndex).Field11 & Space(1), 1, 1) & Mid(Items(lineIndex).Field12 & Space(7), 1, 7)
                    ' The text and flag field names end in lineNumber formatted with the format
                    ' string 498. The quantity field name uses the unformatted number.
                    ApolloAPI.sx_Replace(StringTable.GetString2(29806) & lineNumber.ToString(StringTable.GetString2(498)), 1024, ByteConverter.ToDefaultBytes(lineText))
                    ApolloAPI.sx_PutDouble(StringTable.GetString2(29994) & lineNumber.ToString(), CDbl(ItemQuantities(lineIndex)))
                    ApolloAPI.sx_Replace(StringTable.GetString2(29026) & lineNumber.ToString(StringTable.GetString2(498)), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.IntToText(ItemFlags(lineIndex))))
                End If
            Next lineIndex
            'Aggiornamento dei porti
            bankIndex = Val(Mid(UCase(cmbContoBancarioPG.Text & Space(1)), 1, 2))
            ' The bank index is read from the first two characters of the bank combo, so "03 ..."
            ' gives 3. Empty or non-numeric text gives 0, which falls back to 1.
            If bankIndex = 0 Then bankIndex = 1
            ApolloAPI.sx_Replace(StringTable.GetString2(91334), 1024, ByteConverter.ToDefaultBytes(bankIndex.ToString().Trim))

            ApolloAPI.sx_PutDouble(StringTable.GetString2(94910), Val(AmountFormatter.NormalizeDecimalText(txtTotSconto.Text)))

            ApolloAPI.sx_PutDouble(StringTable.GetString2(94932), ExchangeRate)
            ApolloAPI.sx_PutDouble(StringTable.GetString2(30010), Val(AmountFormatter.NormalizeDecimalText(txtNonImponibile.Text)))
            ApolloAPI.sx_PutDouble(StringTable.GetString2(28908), Val(AmountFormatter.NormalizeDecimalText(txtIVA.Text)))
            ApolloAPI.sx_PutDouble(StringTable.GetString2(30032), Val(AmountFormatter.NormalizeDecimalText(txtImponibile.Text)))
            ApolloAPI.sx_PutDouble(StringTable.GetString2(30056), Val(AmountFormatter.NormalizeDecimalText(txtTotFattura.Text)))
            ApolloAPI.sx_PutDouble(StringTable.GetString2(91512), Val(AmountFormatter.NormalizeDecimalText(txtRitenuta.Text)))
            ApolloAPI.sx_PutDouble(StringTable.GetString2(91532), Val(AmountFormatter.NormalizeDecimalText(txtContributi.Text)))
            ApolloAPI.sx_PutDouble(StringTable.GetString2(91556), Val(AmountFormatter.NormalizeDecimalText(txtRivalsa.Text)))
            ApolloAPI.sx_PutDouble(StringTable.GetString2(91574), Val(AmountFormatter.NormalizeDecimalText(txtNetto.Text)))

            ApolloAPI.sx_Replace(StringTable.GetString2(91072), 1024, ByteConverter.ToDefaultBytes(txtDataDoc.Text))
            ApolloAPI.sx_Replace(StringTable.GetString2(29970), 1024, ByteConverter.ToDefaultBytes(txtPIVA.Text))
            ApolloAPI.sx_Replace(StringTable.GetString2(29946), 1024, ByteConverter.ToDefaultBytes(txtCodFiscale.Text))
            ApolloAPI.sx_PutDouble(StringTable.GetString2(91488), TotalWithholding)
            ApolloAPI.sx_PutDouble(StringTable.GetString2(91664), TotalTaxable)
            ApolloAPI.sx_PutDouble(StringTable.GetString2(91688), TotalVat)
            ApolloAPI.sx_PutDouble(StringTable.GetString2(94956), TotalGross)
            ApolloAPI.sx_PutDouble(StringTable.GetString2(94980), TotalNet)
            ApolloAPI.sx_PutDouble(StringTable.GetString2(95004), TotalDiscount)
            ' itemCount is the item count of the whole invoice, so every block record stores the
            ' same value.
            ApolloAPI.sx_PutInteger(StringTable.GetString2(29818), itemCount)

            ApolloAPI.sx_Replace(StringTable.GetString2(59848), 1024, ByteConverter.ToDefaultBytes(LastSearchText))
            Dim firstMark As String
            Dim secondMark As String
            Dim defaultMark As String
            firstMark = StringTable.GetString2(36966)
            secondMark = StringTable.GetString2(36966)
            defaultMark = StringTable.GetString2(1580)

            ' firstMark and secondMark hold the same string.
            ApolloAPI.sx_Replace(StringTable.GetString2(91712), 1024, ByteConverter.ToDefaultBytes(secondMark))
            ApolloAPI.sx_Replace(StringTable.GetString2(91736), 1024, ByteConverter.ToDefaultBytes(firstMark))
            ApolloAPI.sx_Replace(StringTable.GetString2(77498), 1024, ByteConverter.ToDefaultBytes(defaultMark))
            ' This commits the record for the current block before the pointer moves on to the
            ' next 15 items.
            ApolloAPI.sx_Commit()


            'INCREMENTA IL PUNTATORE A QUELLO SUCCESSIVO
            firstRow = firstRow + 15
            recordNumber = recordNumber + 1
            ' For example, with exactly 15 items firstRow becomes 16 and the loop stops after a
            ' single record.
            If firstRow > itemCount Then Exit While
        End While

        ' This closes the area that received the invoice records.
        ApolloAPI.sx_Close()

        ' The bank index is worked out again the same way and used as a record number for sx_Go in
        ' the table that RunUnorderedBatch opens.
        bankIndex = Val(Mid(UCase(cmbContoBancarioPG.Text & Space(1)), 1, 2))

        If bankIndex = 0 Then bankIndex = 1

        BatchRunner.RunUnorderedBatch("", True)
        ApolloAPI.sx_Go(bankIndex)
        Dim bankName As String
        Dim bankBranch As String
        Dim bankAccount As String
        Dim bankDecoded As String
        Dim bankExtra As String
        ' Several fields are read from that record, one of them passed through
        ' DataHelper.DecodeField, before the area is closed.
        bankName = ApolloAPI.sx_GetString(StringTable.GetString2(9270)).Trim
        bankBranch = ApolloAPI.sx_GetString(StringTable.GetString2(9280)).Trim
        bankAccount = ApolloAPI.sx_GetString(StringTable.GetString2(93864)).Trim
        bankDecoded = DataHelper.DecodeField(ApolloAPI.sx_GetString(StringTable.GetString2(9258)).Trim)
        bankExtra = ApolloAPI.sx_GetString(StringTable.GetString2(85588)).Trim
        ApolloAPI.sx_Close()
        ' Each adjustment step runs only when its flag is set.
        If IsDiscountApplied Then
            AdjustBalances()
        End If
        If IsTotalsValid Then
            ApplyRowAdjustments() 'Storicizza
        End If

        ' Adds each item row's column 2 amount to a running total on the matching item record.
        ' Rows are skipped when the code is blank or equals string 31160 or 30530.
        BatchRunner.OpenReportExtraColumnAFTable(StringTable.GetString2(70), True)
        Dim scanRow As Integer
        For scanRow = 0 To flexFatture.RowCount - 1
            Dim itemKey As String
            Dim rowAmount As Object
            ' The key is padded and cut to 13 characters, the same width as the item code in the
            ' line layout.
            itemKey = Mid(Trim(flexFatture.TextMatrix(scanRow, 0)) & Space(13), 1, 13)
            rowAmount = 0
            If Trim(itemKey) <> "" And Trim(itemKey) <> Trim(StringTable.GetString2(31160)) And Trim(itemKey) <> Trim(StringTable.GetString2(30530)) Then
                rowAmount = Val(AmountFormatter.NormalizeDecimalText(flexFatture.TextMatrix(scanRow, 2)))
                ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
                ' The total field name is its prefix followed by ActionKind, and the invoiced
                ' prefix is used when optFattura is checked, the credited one otherwise. The sum
                ' is rounded to 2 decimals, so a stored 120.50 plus a row of 30.25 gives 150.75.
                ' An item that is not found only shows a notice, and the loop goes on.
                If ApolloAPI.sx_Seek(itemKey) <> 0 Then
                    If optFattura.Checked = True Then
                        Dim invoicedField As String
                        Dim invoicedTotal As Double
                        invoicedField = StringTable.GetString2(61256) & Trim(ActionKind.ToString())
                        invoicedTotal = ApolloAPI.sx_GetDouble(invoicedField)
                        ApolloAPI.sx_PutDouble(invoicedField, Math.Round(invoicedTotal + rowAmount, 2))
                    Else
                        Dim creditedField As String
                        Dim creditedTotal As Object
                        creditedField = StringTable.GetString2(61206) & Trim(ActionKind.ToString())
                        creditedTotal = ApolloAPI.sx_GetDouble(creditedField)
                        ApolloAPI.sx_PutDouble(creditedField, Math.Round(creditedTotal + rowAmount, 2))
                    End If
                    ApolloAPI.sx_Commit()
                Else
                    MsgBox(StringTable.GetString2(61274) & itemKey, vbInformation + vbOKOnly, StringTable.GetString2(53912))
                End If
            End If
        Next scanRow
        ' The item area is selected explicitly before closing, because the seek loop may have
        ' skipped every row.
        ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
        ApolloAPI.sx_Close()

        'Salva il file LOG della fattura emessa:
        ExportInvoiceRows(invoiceNumber, AppState.ClientNote, ActionKind.ToString(StringTable.GetString2(1580)))
        'FINE
        'Salvataggio del file: clx dentro il Path per il legame BOLLETTA-FATTURA
        If Trim(invoiceFile) <> "" Then
            ' And binds tighter than Or. The document is saved whenever an attachment path is set,
            ' or when there is none and the invoice is split VAT, and only if invoiceFile is not
            ' blank.
            If Trim(_attachmentPath) = "" And IsSplitVat = True Or Trim(_attachmentPath) <> "" Then
                AppHelpers.SaveDocument(_attachmentPath, invoiceFile) 'Salvo la commessa (.fat) del cliente dentro il file della vendita
            End If
        End If

        Dim clientCode As String
        ' When the carrier and bank codes differ, the carrier code padded with 50 spaces is
        ' written to the customer record found under the trimmed customer code.
        If SelectedCarrierCode <> SelectedBankCode Then
            clientCode = Trim(txtCliente.Text)
            BatchRunner.RunOrderedPageBatch(StringTable.GetString2(70), True)
            If ApolloAPI.sx_Seek(clientCode) <> 0 Then
                Dim carrierText As String
                carrierText = SelectedCarrierCode & Space(50)
                ApolloAPI.sx_Replace(StringTable.GetString2(94010), 1024, ByteConverter.ToDefaultBytes(carrierText))
                ApolloAPI.sx_Commit()
            End If
            ApolloAPI.sx_Close()
        End If

        Dim documentKey As String
        ' The document key is the formatted invoice number followed by string 330. It is passed
        ' with ActionKind to all four ScheduleHelper calls, two of which also receive the quotes
        ' grid or the orders grid.
        documentKey = invoiceNumber & StringTable.GetString2(330)
        ScheduleHelper.UpdateRecordsByKey(ActionKind,
            documentKey)
        ScheduleHelper.SaveGridItems(ActionKind,
            documentKey, flexPreventivi)
        ScheduleHelper.UpdateRecordsByCode(ActionKind,
            documentKey)
        ScheduleHelper.SaveGridRecords(ActionKind,
            documentKey, flexOrdini)

        Dim ordersCount As Integer
        Dim lastOrderNumber As String
        Dim orderType As Integer
        Dim orderNumber As String
        Dim orderDate As String
        Dim orderMonth = ""
        ordersCount = 0
        lastOrderNumber = ""
        ' Counts orders grid rows whose type matches string 8578 and whose number is not blank. It
        ' keeps the last such number and characters 9 and 10 of its date text.
        For row = 0 To flexOrdini.RowCount - 1
            orderType = CInt(Val(Trim(flexOrdini.TextMatrix(row, 0))))
            orderNumber = Trim(flexOrdini.TextMatrix(row, 1))
            orderDate = flexOrdini.TextMatrix(row, 2)
            If orderType = StringTable.GetString2(8578) And orderNumber <> "" Then
                ordersCount = ordersCount + 1
                lastOrderNumber = orderNumber
                orderMonth = Mid(orderDate, 9, 2)
            End If
        Next row
        If ordersCount = 1 Then
        End If
        ' The confirmation appears only after every write and update above has finished.
        MsgBox(StringTable.GetString2(29838), vbInformation + vbOKOnly,
                                    StringTable.GetString2(1720))

        ' Success is reported through a only at this point.
        a = 1
        _suppressWarnings = False
    End Sub
End Class
End Namespace
