' Saves the invoice or credit note shown on the form as one or more header records in a numbering
' table, then updates related archives. It first recalculates totals and validates the client, the
' dates, the grid rows and the installment sum, setting result to 99 and leaving on any failure.
' Filled grid rows are copied into the 1-based Items, ItemQuantities and ItemFlags arrays, which
' the page-writing loop later reads 15 entries at a time. The document number comes from the last
' record matching a date filter, or from the form when no record matches. After the records are
' written, the code updates per-article accumulators, the attachment, linked orders and the client
' record, and can offer a print preview.
Imports System.IO
Imports QuickMastro
Imports Resources2
Imports Data
Imports SessionState
Imports ApolloFormatting
Imports AmountTools
Imports Formatting
Imports CodeValues
Imports ReportPrinting2
Imports Query = Apollo.ApolloAPI

Namespace Invoicing11
Partial Friend Class InvoiceForm
    Inherits Form

    ''' <summary>
    ''' result is an output code for the caller: 99 when a check fails or the user cancels, 1 once
    ''' the whole save has completed.
    ''' </summary>
    Private Sub SaveDocument(ByRef result As Integer)
        ' Totals are recomputed before anything is read, so txtNetto and the total boxes used in
        ' the installment check and in the written record match the current grid.
        Call RecalculateTotals(False)

        Dim messageSuffix As String
        Dim CostoVar As String
        Dim CostoMedio As String
        Dim bankInfo5 As String
        Dim bankInfo4 As String
        Dim bankInfo3 As String
        Dim bankInfo2 As String
        Dim bankInfo1 As String
        Dim ContoBancario As Integer
        Dim lineIndex As Integer, itemIndex As Integer
        Dim dueIndex As Integer
        Dim attachmentData As String
        Dim codeText, Trovato As String
        Dim CostoPer As Decimal
        Dim ClientKey, AlphaCliente, Alph As String
        Dim rowLoop As Integer
        Dim itemCount, clientIndex As Integer


        ' The save stops only when both the client box and the first ItemCosts entry are blank;
        ' either one being filled is enough to continue.
        If Trim(txtCliente.Text) = "" And Trim(ItemCosts(0)) = "" Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(29288), vbCritical, StringTable.GetString2(1720))
            result = 99
            Exit Sub
        End If

        ' IsDate parses with the current culture, so the document date must be valid in that
        ' format before it is later passed to CDate and written out.
        If IsDate(txtDataDoc.Text) = False Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(29392), vbExclamation, StringTable.GetString2(1720))
            txtDataDoc.Focus()
            result = 99
            Exit Sub
        End If

        ' All four due-date boxes must parse, including those whose checkbox is unchecked. Focus
        ' goes to the document date box, not to the failing due date.
        If IsDate(txtScade0.Text) = False Or IsDate(txtScade1.Text) = False Or IsDate(txtScade2.Text) = False Or IsDate(txtScade3.Text) = False Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(94378), vbExclamation, StringTable.GetString2(1720))
            txtDataDoc.Focus()
            result = 99
            Exit Sub
        End If

        ' *************************
        ' *** Gen Documento Ok ****
        ' *************************
        Dim clientUpperBound As Integer = 0
        ' clientMode and clientUpperBound control the per-client pass below. With these starting
        ' values the body runs for clientIndex 0 using the client already in txtCliente.
        Dim clientMode As Integer = 1
        Dim documentNumber As String = ""

        ' The While True block exists only so that Exit While can leave after the client loop.
        ' Every path either exits the Sub or reaches the Exit While at the end.
        While True

            For clientIndex = 0 To clientUpperBound

                ' The counters are reset for each client pass, so Items is refilled from index 1
                ' and rows from an earlier pass cannot carry over.
                itemCount = 0
                Dim rowIndex As Integer = 0
                If clientMode = 0 Then
                    txtCliente.Text = Trim(ItemCosts(clientIndex))
                    _suppressWarnings = True
                    LoadClientData()
                    _suppressWarnings = False
                End If

                If clientMode = 0 And chkMultiConListini.Checked = True Then
                    Call BatchRunner.OpenReportExtraColumnAFTable("", True)
                    Call BatchRunner.RunPrimaryIndexedBatch("", True)
                    For rowLoop = 0 To flexFatture.RowCount - 1
                        ' Se trovata un rigo aggiorna i dati dell' articolo.
                        Alph = Mid(Trim(flexFatture.get_TextMatrix(rowLoop, 0)) & Space(13), 1, 13)
                        ' The client code is fixed to 7 characters in the same way, so client +
                        ' article forms a 20-character key.
                        AlphaCliente = Mid(Trim(txtCliente.Text) & Space(7), 1, 7)
                        ' Aggiorna il prezzo al cambio del listino (in EURO/LIRE) presente nella registrazione del documento.
                        If Trim(Alph) <> "" And Trim(Alph) <> Trim(StringTable.GetString2(31160)) And Trim(Alph) <> Trim(StringTable.GetString2(30530)) Then
                            ' The price is looked up first in the price-list area, keyed by a
                            ' currency-prefixed key when CurrencyIso is set and by the client code
                            ' otherwise. When that seek fails, the code falls back to the article
                            ' area. When the article is also missing, the user sees a message.
                            Query.sx_Select(BatchRunner.Counter64)
                            If CurrencyIso <> "" Then
                                ClientKey = StringTable.GetString2(31362) & CurrencyIso
                            Else
                                ClientKey = AlphaCliente
                            End If
                            If Query.sx_Seek(ClientKey & Alph) <> 0 Then
                                CostoPer = Query.sx_GetDouble(StringTable.GetString2(31378))
                            Else
                                Query.sx_Select(BatchRunner.ReportExtraColumnAFArea)
                                If Query.sx_Seek(Alph) <> 0 Then
                                    CostoPer = Query.sx_GetDouble(StringTable.GetString2(28878))
                                Else
                                    MsgBoxOverrides.MsgBox(StringTable.GetString2(61274) & Alph, vbInformation, StringTable.GetString2(53912))
                                    CostoPer = StringTable.GetString2(31134)
                                End If
                            End If
                            ' Column 4 of the grid receives the looked-up price. RecalculateTotals
                            ' after the loop then rebuilds the totals from the changed prices.
                            flexFatture.set_TextMatrix(rowLoop, 4, CostoPer)
                        End If
                    Next
                    ' Both work areas are selected and closed in turn, because sx_Close acts on
                    ' the currently selected area.
                    Query.sx_Select(BatchRunner.Counter64)
                    Query.sx_Close()
                    Query.sx_Select(BatchRunner.ReportExtraColumnAFArea)
                    Query.sx_Close()
                    Call RecalculateTotals(False)
                End If

                With flexFatture
                    ' Rows whose column 0 is blank are skipped, so Items stays compact. When rows
                    ' 0 and 2 are filled and row 1 is empty, Items(1) takes row 0 and Items(2)
                    ' takes row 2, with itemCount ending at 2.
                    Do

                        ' Rileva presenza di articoli manuali.
                        Trovato = Trim(.get_TextMatrix(rowIndex, 0))

                        ' Se trovata un rigo aggiorna i dati dell' articolo.
                        If Trim(Trovato) <> "" Then
                            itemCount = itemCount + 1
                            Items(itemCount).Field5 = Space(5)
                            Items(itemCount).Field1 = .get_TextMatrix(rowIndex, 0)
                            Items(itemCount).Field2 = .get_TextMatrix(rowIndex, 1)
                            Items(itemCount).Field12 = AmountFormatter.NormalizeDecimalText(.get_TextMatrix(rowIndex, 2))
                            Items(itemCount).Field6 = .get_TextMatrix(rowIndex, 3)
                            Items(itemCount).Field3 = AmountFormatter.FormatAmountText(.get_TextMatrix(rowIndex, 5), 2)
                            Items(itemCount).Field4 = .get_TextMatrix(rowIndex, 6)
                            codeText = Trim(.get_TextMatrix(rowIndex, 11))
                            ' When column 11 begins with a specific marker character, the stored
                            ' quantity is 500 plus the number in column 12. A column 12 value of
                            ' "3" gives 503. Otherwise the quantity is the number in column 11
                            ' itself.
                            If Mid(codeText, 1, 1) = StringTable.GetString2(106) Then
                                ItemQuantities(itemCount) = 500 + Val(AmountFormatter.NormalizeDecimalText(.get_TextMatrix(rowIndex, 12)))
                            Else
                                ItemQuantities(itemCount) = Val(AmountFormatter.NormalizeDecimalText(.get_TextMatrix(rowIndex, 11)))
                            End If
                            ItemFlags(itemCount) = Val(.get_TextMatrix(rowIndex, 13))
                            ' Column 7 is normalized as a decimal only when column 6 holds a
                            ' non-zero number. Otherwise it is kept as trimmed text.
                            If Val(Items(itemCount).Field4) <> 0 Then
                                Items(itemCount).Field10 = AmountFormatter.NormalizeDecimalText(.get_TextMatrix(rowIndex, 7))
                            Else
                                Items(itemCount).Field10 = Trim(.get_TextMatrix(rowIndex, 7))
                            End If
                            ' Columns 9 and 10 are each reduced to one of two single-character
                            ' flag values, depending on whether their number is zero.
                            If Val(.get_TextMatrix(rowIndex, 9)) = 0 Then
                                Items(itemCount).Field7 = StringTable.GetString2(1580)
                            Else
                                Items(itemCount).Field7 = StringTable.GetString2(16796)
                            End If
                            Items(itemCount).Field8 = AmountFormatter.FormatAmountText(.get_TextMatrix(rowIndex, 4), AppState.PaymentTermsDays)
                            If Val(.get_TextMatrix(rowIndex, 10)) = 0 Then
                                Items(itemCount).Field11 = StringTable.GetString2(1580)
                            Else
                                Items(itemCount).Field11 = StringTable.GetString2(16796)
                            End If
                        End If
                        rowIndex = rowIndex + 1
                    Loop While rowIndex <= .RowCount - 1
                End With

                ' *************************************************
                ' ****** Verifica Calcolo Scadenze
                ' *************************************************
                If itemCount = 0 Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(59302), vbCritical, StringTable.GetString2(1720))
                    result = 99
                    Exit Sub
                End If
                ' Only installments whose checkbox is ticked count toward the sum. The same ticked
                ' set is written to the record later, so both steps agree.
                Dim installmentsTotal As Decimal = 0
                Dim rataAmount As Decimal = 0
                If chkScade0.Checked = True Then
                    rataAmount = Val(AmountFormatter.NormalizeDecimalText(txtRataScad0.Text))
                    installmentsTotal = installmentsTotal + rataAmount
                End If
                If chkScade1.Checked = True Then
                    rataAmount = Val(AmountFormatter.NormalizeDecimalText(txtRataScad1.Text))
                    installmentsTotal = installmentsTotal + rataAmount
                End If
                If chkScade2.Checked = True Then
                    rataAmount = Val(AmountFormatter.NormalizeDecimalText(txtRataScad2.Text))
                    installmentsTotal = installmentsTotal + rataAmount
                End If
                If chkScade3.Checked = True Then
                    rataAmount = Val(AmountFormatter.NormalizeDecimalText(txtRataScad3.Text))
                    installmentsTotal = installmentsTotal + rataAmount
                End If
                Dim netAmount As Decimal = Val(AmountFormatter.NormalizeDecimalText(txtNetto.Text))
                ' The difference text is built before the check so the error message can show the
                ' signed gap, rounded to two decimals.
                Dim differenceText As String = Math.Round((installmentsTotal - netAmount), 2).ToString(StringTable.GetString2(1490))
                ' The check is skipped when no installment is ticked, because the sum is then 0.
                ' Otherwise a gap up to 0.05 is tolerated. Installments 100.00 + 50.03 against a
                ' net of 150.00 give a gap of 0.03 and pass. A total of 150.10 gives 0.10 and
                ' stops the save.
                If installmentsTotal <> 0 And Math.Round(installmentsTotal, 2) <> Math.Round(Val(AmountFormatter.NormalizeDecimalText(txtNetto.Text)), 2) Then
                    If Math.Abs(Math.Round(installmentsTotal - netAmount, 2)) > 0.05D Then
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(91918) & differenceText & StringTable.GetString2(92044), vbCritical, StringTable.GetString2(1720))
                        result = 99
                        Exit Sub
                    End If
                End If


                ' ***********************************************************************
                ' *** Conversione e tenuta cambio ( se tabella del cambio presente e configurata
                ' ***********************************************************************
                If Trim(_attachmentPath) <> "" AndAlso File.Exists(_attachmentPath) = True Then
                    attachmentData = AppHelpers.NextProgressiveNumber()
                Else
                    attachmentData = ""
                End If


                Dim startIndex As Integer = 1
                Dim pageNumber As Integer = 1
                Dim queryResult As Integer
                ' ActionKind selects which numbering table is opened, and that table becomes the
                ' current area for the filter, seek and append calls that follow.
                Select Case ActionKind
                    Case 1
                        Call BatchRunner.RunOrderFive(StringTable.GetString2(70), True)
                    Case 2
                        Call BatchRunner.OpenReportExtraColumnBBTable(StringTable.GetString2(70), True)
                    Case 3
                        Call BatchRunner.OpenReportExtraColumnBFTable(StringTable.GetString2(70), True)
                    Case 4
                        Call BatchRunner.OpenReportExtraColumnBGTable(StringTable.GetString2(70), True)
                End Select

                Dim filterDate As String = StringTable.GetString2(54502) & AppState.ClientNote
                ' Characters 1–2, 4–5 and 7–10 of the combined text are taken and joined with a
                ' separator, then wrapped in delimiter text, to build a date value for the filter
                ' expression.
                Dim filterValue As String = StringTable.GetString2(1978) & Mid(filterDate, 1, 2) & StringTable.GetString2(684) & Mid(filterDate, 4, 2) & StringTable.GetString2(684) & Mid(filterDate, 7, 4) & StringTable.GetString2(1978)
                Dim filterText As String = StringTable.GetString2(54522) & filterValue & StringTable.GetString2(54702)
                Query.sx_SetFilter(filterText)
                queryResult = Query.sx_Query(filterText)
                Dim recordCount As Integer = Query.sx_QueryRecCount
                ' Numero documento
                Query.sx_GoBottom()
                ' sx_GoBottom moves to the last record of the filtered set. Eof here means no
                ' record matched, so the number typed on the form is used as is.
                If Query.sx_Eof() <> 0 Then
                    documentNumber = Val(InvoiceNumberTextBox.Text).ToString(StringTable.GetString2(894))
                Else
                    ' *** Check 1:  data di registrazione più piccola dell' ultima del database numeratore
                    If IsSplitPayment = False Then
                        Dim lastDateText As String = Query.sx_GetString(StringTable.GetString2(29676))
                        If Trim(lastDateText) <> "" Then
                            Dim lastDate As Date = CDate(lastDateText)
                            Dim documentDate As Date = CDate(txtDataDoc.Text)
                            Dim dayDifference As Long = DateDiff(DateInterval.Day, documentDate, lastDate)
                            If dayDifference > 0 Then
                                Dim answer As Integer = MsgBoxOverrides.MsgBox(StringTable.GetString2(60858), vbOKCancel + vbCritical + vbDefaultButton2, StringTable.GetString2(1720))
                                If answer = vbCancel Then
                                    result = 99
                                    Query.sx_Close()
                                    Exit Sub
                                End If
                            End If
                        End If
                    End If
                    ' A document not yet printed takes the last stored number plus one. A stored
                    ' value of 41 gives 42, formatted with the number format from the string
                    ' table. An already printed document keeps the number on the form.
                    If IsPrinted = False Then
                        Dim lastNumber As Double = Val(Query.sx_GetString(StringTable.GetString2(29616)))
                        documentNumber = (CInt(lastNumber) + 1).ToString(StringTable.GetString2(894))
                    Else
                        documentNumber = Val(InvoiceNumberTextBox.Text).ToString(StringTable.GetString2(894))
                    End If
                End If

                ' When the grid is unmodified, the computed number is shown on the form. When it
                ' was modified, the form's number overrides the computed one.
                If IsGridModified = False Then
                    InvoiceNumberTextBox.Text = documentNumber
                Else
                    documentNumber = Val(InvoiceNumberTextBox.Text).ToString(StringTable.GetString2(894))
                End If

                ' **************************************************************************
                ' *** Assegnazione fisica dei dati  (testata del documento gia' creata)
                ' **************************************************************************

                If itemCount > 0 Then
                    ' The index is checked for the chosen number before any record is appended, so
                    ' an existing document with that number is never overwritten. All areas are
                    ' closed before leaving.
                    If Query.sx_Seek(documentNumber) <> 0 Then
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(94516) & documentNumber, vbCritical, StringTable.GetString2(1720))
                        Query.sx_CloseAll()
                        result = StringTable.GetString2(61058)
                        Exit Sub
                    End If
                    ' Each pass appends one record holding up to 15 item lines, with the page
                    ' number counting up from 1. For 32 items, pages 1, 2 and 3 hold items 1–15,
                    ' 16–30 and 31–32.
                    Do
                        Query.sx_AppendBlank()

                        ' ****************************************************
                        ' *** Testata Ordine, su AR1
                        ' ****************************************************
                        Query.sx_Replace(StringTable.GetString2(29592), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(94598)))
                        Query.sx_Replace(StringTable.GetString2(29616), 1024, ByteConverter.ToDefaultBytes(documentNumber))
                        ' The page number is padded to two characters, so page 1 is stored as a
                        ' two-character value.
                        Query.sx_Replace(StringTable.GetString2(29632), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatPaddedValue(CStr(pageNumber), 2)))

                        ' ******* Dati intestatario fattura  *****************************
                        Query.sx_Replace(StringTable.GetString2(29648), 1024, ByteConverter.ToDefaultBytes(UCase(txtCliente.Text)))
                        Query.sx_Replace(StringTable.GetString2(94606), 1024, ByteConverter.ToDefaultBytes(attachmentData))

                        ' *** Dati Saldo tot.Fattura
                        Query.sx_Replace(StringTable.GetString2(29926), 1024, ByteConverter.ToDefaultBytes(mskDeskConto.Text))
                        Query.sx_Replace(StringTable.GetString2(91086), 1024, ByteConverter.ToDefaultBytes(mskDeskContoExtra.Text))

                        ' *** Dati indirizzi consegna, intestaz, piva, c.f.
                        Query.sx_Replace(StringTable.GetString2(91106), 1024, ByteConverter.ToDefaultBytes(_txtIndirizzo_0.Text))
                        Query.sx_Replace(StringTable.GetString2(91130), 1024, ByteConverter.ToDefaultBytes(_txtIndirizzo_1.Text))
                        Query.sx_Replace(StringTable.GetString2(91154), 1024, ByteConverter.ToDefaultBytes(_txtIndirizzo_2.Text))

                        Dim ceeCodeText As String = Trim(UCase(CeeCode.Text))
                        ' A blank CEE code is replaced by a default value from the string table
                        ' before it is written.
                        If ceeCodeText = "" Then ceeCodeText = StringTable.GetString2(360)
                        Query.sx_Replace(StringTable.GetString2(94630), 1024, ByteConverter.ToDefaultBytes(ceeCodeText))
                        ' *** Dati Destinazione Alternativa.
                        Query.sx_Replace(StringTable.GetString2(91178), 1024, ByteConverter.ToDefaultBytes(txtDestina0.Text))
                        Query.sx_Replace(StringTable.GetString2(91198), 1024, ByteConverter.ToDefaultBytes(txtDestina1.Text))
                        Query.sx_Replace(StringTable.GetString2(91218), 1024, ByteConverter.ToDefaultBytes(txtIndirizzoDesti0.Text))
                        Query.sx_Replace(StringTable.GetString2(91240), 1024, ByteConverter.ToDefaultBytes(txtIndirizzoDesti1.Text))
                        Query.sx_Replace(StringTable.GetString2(91262), 1024, ByteConverter.ToDefaultBytes(txtIndirizzoDesti2.Text))
                        Query.sx_Replace(StringTable.GetString2(94650), 1024, ByteConverter.ToDefaultBytes(txtDataSped.Text))
                        Query.sx_Replace(StringTable.GetString2(85936), 1024, ByteConverter.ToDefaultBytes(cmbVettore.Text))
                        ' *** Dati Pagamento.
                        Query.sx_Replace(StringTable.GetString2(90406), 1024, ByteConverter.ToDefaultBytes(cmbPagamento.Text))
                        Query.sx_Replace(StringTable.GetString2(90428), 1024, ByteConverter.ToDefaultBytes(txtCodPagamento.Text))
                        ' The document date is written to four separate date fields of the header.
                        Query.sx_Replace(StringTable.GetString2(94670), 1024, ByteConverter.ToDefaultBytes(txtDataDoc.Text))
                        Query.sx_Replace(StringTable.GetString2(94686), 1024, ByteConverter.ToDefaultBytes(txtDataDoc.Text))
                        Query.sx_Replace(StringTable.GetString2(94702), 1024, ByteConverter.ToDefaultBytes(txtDataDoc.Text))
                        Query.sx_Replace(StringTable.GetString2(94718), 1024, ByteConverter.ToDefaultBytes(txtDataDoc.Text))

                        ' Four numeric fields are explicitly set to zero on each appended record.
                        Query.sx_PutDouble(StringTable.GetString2(94734), 0)
                        Query.sx_PutDouble(StringTable.GetString2(94756), 0)
                        Query.sx_PutDouble(StringTable.GetString2(94778), 0)
                        Query.sx_PutDouble(StringTable.GetString2(94800), 0)
                        Dim totalQuantity As String = Val(AmountFormatter.NormalizeDecimalText(TotalQuantityTextBox.Text)).ToString()
                        Query.sx_Replace(StringTable.GetString2(94822), 1024, ByteConverter.ToDefaultBytes(totalQuantity))
                        Query.sx_PutDouble(StringTable.GetString2(56436), Val(txtChange_Val.Text))

                        ' scadenze
                        Dim dueCount As Integer = 1
                        ' dueCount advances only for ticked installments, so they fill numbered
                        ' fields with no gaps. When only the second and fourth boxes are ticked,
                        ' they go to fields 1 and 2. Fields that are not reached keep their blank
                        ' appended values.
                        For dueIndex = 0 To 3

                            Dim amountField As String = StringTable.GetString2(91760) & dueCount.ToString  ' imp
                            Dim dueDateField As String = StringTable.GetString2(94842) & dueCount.ToString  ' data


                            If dueIndex = 0 Then
                                If chkScade0.Checked = True Then
                                    Query.sx_Replace(dueDateField, 1024, ByteConverter.ToDefaultBytes(txtScade0.Text))
                                    Query.sx_PutDouble(amountField, Val(AmountFormatter.NormalizeDecimalText(txtRataScad0.Text)))
                                    dueCount = dueCount + 1
                                End If
                            End If
                            If dueIndex = 1 Then
                                If chkScade1.Checked = True Then
                                    Query.sx_Replace(dueDateField, 1024, ByteConverter.ToDefaultBytes(txtScade1.Text))
                                    Query.sx_PutDouble(amountField, Val(AmountFormatter.NormalizeDecimalText(txtRataScad1.Text)))
                                    dueCount = dueCount + 1
                                End If
                            End If
                            If dueIndex = 2 Then
                                If chkScade2.Checked = True Then
                                    Query.sx_Replace(dueDateField, 1024, ByteConverter.ToDefaultBytes(txtScade2.Text))
                                    Query.sx_PutDouble(amountField, Val(AmountFormatter.NormalizeDecimalText(txtRataScad2.Text)))
                                    dueCount = dueCount + 1
                                End If
                            End If
                            If dueIndex = 3 Then
                                If chkScade3.Checked = True Then
                                    Query.sx_Replace(dueDateField, 1024, ByteConverter.ToDefaultBytes(txtScade3.Text))
                                    Query.sx_PutDouble(amountField, Val(AmountFormatter.NormalizeDecimalText(txtRataScad3.Text)))
                                    dueCount = dueCount + 1
                                End If
                            End If
                        Next

                        ' The document-type field depends on the invoice option, and the same two
                        ' values are passed later to the print preview.
                        If optFattura.Checked = True Then
                            Query.sx_Replace(StringTable.GetString2(61138), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(50548)))
                        Else
                            Query.sx_Replace(StringTable.GetString2(61138), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(94856)))
                        End If
                        Query.sx_Replace(StringTable.GetString2(29676), 1024, ByteConverter.ToDefaultBytes(txtDataDoc.Text))
                        Query.sx_Replace(StringTable.GetString2(29694), 1024, ByteConverter.ToDefaultBytes(txtNOTE1.Text))
                        Query.sx_Replace(StringTable.GetString2(91306), 1024, ByteConverter.ToDefaultBytes(txtNOTE2.Text))
                        Query.sx_Replace(StringTable.GetString2(91320), 1024, ByteConverter.ToDefaultBytes(txtNOTE3.Text))
                        Query.sx_Replace(StringTable.GetString2(100064), 1024, ByteConverter.ToDefaultBytes(txtConsegnaRichiesta.Text))
                        Query.sx_Replace(StringTable.GetString2(100086), 1024, ByteConverter.ToDefaultBytes(txtConsegnaPrevista.Text))
                        Query.sx_Replace(StringTable.GetString2(100106), 1024, ByteConverter.ToDefaultBytes(txtRiferimento.Text))


                        ' itemIndex covers startIndex to startIndex+14 and lineIndex maps it to
                        ' 1–15 within the page. Indexes past itemCount are skipped, so unused
                        ' lines on the last page stay blank.
                        For itemIndex = startIndex To startIndex + 14

                            If itemIndex <= itemCount Then
                                lineIndex = 1 + (itemIndex - startIndex)

                                ' Each field is padded or truncated to a fixed width with Mid over
                                ' text plus spaces. The widths are 13, 70, 16, 10, 5, 5, 1, 16,
                                ' 16, 7, 1 and 7, which gives 167 characters. Field9 is placed
                                ' between Field10 and Field11.
                                Dim rowRecord As String = Mid(Items(itemIndex).Field1 & Space(13), 1, 13) & Mid(Items(itemIndex).Field2 & Space(70), 1, 70) & Mid(Items(itemIndex).Field3 & Space(16), 1, 16) & Mid(Items(itemIndex).Field4 & Space(10), 1, 10) & Mid(Items(itemIndex).Field5 & Space(5), 1, 5) & Mid(Items(itemIndex).Field6 & Space(5), 1, 5) & Mid(Items(itemIndex).Field7 & Space(1), 1, 1) & Mid(Items(itemIndex).Field8 & Space(16), 1, 16) & Mid(Items(itemIndex).Field10 & Space(16), 1, 16) & Mid(Items(itemIndex).Field9 & Space(7), 1, 7) & Mid(Items(itemIndex).Field11 & Space(1), 1, 1) & Mid(Items(itemIndex).Field12 & Space(7), 1, 7)

                                ' The line field name uses lineIndex formatted with a format from
                                ' the string table, while the quantity field name below uses plain
                                ' ToString().
                                Query.sx_Replace(StringTable.GetString2(29806) & lineIndex.ToString(StringTable.GetString2(498)), 1024, ByteConverter.ToDefaultBytes(rowRecord & Space(164)))
                                Query.sx_PutDouble(StringTable.GetString2(29994) & lineIndex.ToString(), ItemQuantities(itemIndex))
                                Query.sx_Replace(StringTable.GetString2(29026) & lineIndex.ToString(StringTable.GetString2(498)), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.IntToText(ItemFlags(itemIndex))))
                            End If

                        Next
                        ' The account number is taken from the first two characters of the combo
                        ' text. "03 ..." gives 3. A blank or non-numeric start gives 0, which then
                        ' defaults to 1.
                        ContoBancario = Val(Mid(UCase(cmbContoBancarioPG.Text & Space(1)), 1, 2))
                        If ContoBancario = 0 Then ContoBancario = 1
                        Query.sx_Replace(StringTable.GetString2(91334), 1024, ByteConverter.ToDefaultBytes(ContoBancario.ToString.Trim))

                        ' Dati del tot Fattura.
                        Query.sx_PutDouble(StringTable.GetString2(94910), Val(AmountFormatter.NormalizeDecimalText(txtTotSconto.Text)))
                        Query.sx_PutDouble(StringTable.GetString2(94932), ExchangeRate)
                        Query.sx_PutDouble(StringTable.GetString2(30010), Val(AmountFormatter.NormalizeDecimalText(txtNonImponibile.Text)))
                        Query.sx_PutDouble(StringTable.GetString2(28908), Val(AmountFormatter.NormalizeDecimalText(txtIVA.Text)))
                        Query.sx_PutDouble(StringTable.GetString2(30032), Val(AmountFormatter.NormalizeDecimalText(txtImponibile.Text)))
                        Query.sx_PutDouble(StringTable.GetString2(30056), Val(AmountFormatter.NormalizeDecimalText(txtTotFattura.Text)))
                        Query.sx_PutDouble(StringTable.GetString2(91512), Val(AmountFormatter.NormalizeDecimalText(txtRitenuta.Text)))
                        Query.sx_PutDouble(StringTable.GetString2(91532), Val(AmountFormatter.NormalizeDecimalText(txtContributi.Text)))
                        Query.sx_PutDouble(StringTable.GetString2(91556), Val(AmountFormatter.NormalizeDecimalText(txtRivalsa.Text)))
                        Query.sx_PutDouble(StringTable.GetString2(91574), Val(AmountFormatter.NormalizeDecimalText(txtNetto.Text)))


                        Query.sx_Replace(StringTable.GetString2(91072), 1024, ByteConverter.ToDefaultBytes(txtDataDoc.Text))
                        Query.sx_Replace(StringTable.GetString2(29970), 1024, ByteConverter.ToDefaultBytes(txtPIVA.Text))
                        Query.sx_Replace(StringTable.GetString2(29946), 1024, ByteConverter.ToDefaultBytes(txtCodFiscale.Text))
                        Query.sx_PutDouble(StringTable.GetString2(91488), CDbl(TotalWithholding))
                        Query.sx_PutDouble(StringTable.GetString2(91664), CDbl(TotalTaxable))
                        Query.sx_PutDouble(StringTable.GetString2(91688), CDbl(TotalVat))

                        ' The item count is stored as a Short, so CShort raises an overflow above
                        ' 32767.
                        Query.sx_PutInteger(StringTable.GetString2(29818), CShort(itemCount))
                        Query.sx_Replace(StringTable.GetString2(59848), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
                        Query.sx_PutDouble(StringTable.GetString2(94956), CDbl(TotalGross))
                        Query.sx_PutDouble(StringTable.GetString2(94980), CDbl(TotalNet))
                        Query.sx_PutDouble(StringTable.GetString2(95004), CDbl(TotalDiscount))

                        ' The record is committed before startIndex moves on by 15. The loop ends
                        ' once startIndex passes itemCount.
                        Query.sx_Commit()
                        startIndex = startIndex + 15
                        pageNumber = pageNumber + 1
                    Loop Until startIndex > itemCount
                End If
                ' Every area, including the numbering table, is closed before the other archives
                ' are opened with their own batches.
                Query.sx_CloseAll()
                ' Tenuta in conto
                ContoBancario = Val(Mid(UCase(cmbContoBancarioPG.Text & Space(1)), 1, 2))
                If ContoBancario = 0 Then ContoBancario = 1
                Call BatchRunner.RunUnorderedBatch("", True)
                ' sx_Go positions the table by record number, so ContoBancario is used here as a
                ' physical record position, not as a key.
                Query.sx_Go(ContoBancario)
                bankInfo1 = Query.sx_GetString(StringTable.GetString2(9270)).Trim
                bankInfo2 = Query.sx_GetString(StringTable.GetString2(9280)).Trim
                bankInfo3 = Query.sx_GetString(StringTable.GetString2(93864)).Trim
                bankInfo4 = DataHelper.DecodeField(Query.sx_GetString(StringTable.GetString2(9258)).Trim)
                bankInfo5 = Query.sx_GetString(StringTable.GetString2(85588)).Trim
                Query.sx_Close()

                ' Operazioni di correlazione documento F. nei vari archivi.
                If IsDiscountApplied Then
                    ' Balance adjustment runs only when a discount was applied.
                    Call AdjustBalances()
                End If


                ' ********************************************************
                ' ** Aggiornamento Giacenze
                ' ********************************************************

                Call BatchRunner.OpenReportExtraColumnAFTable(StringTable.GetString2(70), True)
                ' For each grid row with a real article code, the column 2 value is added to a
                ' per-article accumulator whose field name ends with ActionKind. With ActionKind
                ' 2, a stored 10 and a row value of 3, the field becomes 13. The invoice option
                ' selects which of the two fields is updated.
                For rowLoop = 0 To flexFatture.RowCount - 1
                    ' Se trovata un rigo aggiorna i dati dell' articolo.
                    Alph = Mid(Trim(flexFatture.get_TextMatrix(rowLoop, 0)) & Space(13), 1, 13)
                    Dim PrzMed0 As Decimal = 0
                    If Trim(Alph) <> "" And Trim(Alph) <> Trim(StringTable.GetString2(31160)) And Trim(Alph) <> Trim(StringTable.GetString2(30530)) Then
                        PrzMed0 = Val(AmountFormatter.NormalizeDecimalText(flexFatture.get_TextMatrix(rowLoop, 2)))

                        Query.sx_Select(BatchRunner.ReportExtraColumnAFArea)
                        If Query.sx_Seek(Alph) <> 0 Then
                            If optFattura.Checked = True Then
                                CostoMedio = StringTable.GetString2(61256) & Trim(ActionKind.ToString)
                                Dim PrezzoMedio0, MContabilePeriodo0 As Decimal
                                PrezzoMedio0 = Query.sx_GetDouble(CostoMedio)
                                MContabilePeriodo0 = PrezzoMedio0 + PrzMed0
                                Query.sx_PutDouble(CostoMedio, MContabilePeriodo0)
                            Else
                                CostoVar = StringTable.GetString2(61206) & Trim(ActionKind.ToString)
                                Dim Costo0, PrevPeriodo0 As Decimal
                                Costo0 = Query.sx_GetDouble(CostoVar)
                                PrevPeriodo0 = Costo0 + PrzMed0
                                Query.sx_PutDouble(CostoVar, PrevPeriodo0)
                            End If
                            Query.sx_Commit()
                        Else
                            ' A missing article only produces a message. The loop continues with
                            ' the next row, and rows already committed stay updated.
                            MsgBoxOverrides.MsgBox(StringTable.GetString2(61274) & Alph, vbInformation, StringTable.GetString2(53912))
                        End If

                    End If
                Next
                Query.sx_Select(BatchRunner.ReportExtraColumnAFArea)
                Query.sx_Close()

                ' ***********************************************************************
                ' *** Conversione e tenuta cambio ( se tabella del cambio presente e configurata
                ' ***********************************************************************
                If Trim(_attachmentPath) <> "" Then
                    ' The attachment is saved under the progressive number reserved earlier, which
                    ' is the value also stored in the header record.
                    Call AppHelpers.SaveDocument(_attachmentPath, attachmentData)
                End If


                Call AssignInvoiceToOrders()

                ' The client record is located by its trimmed code. SelectedCarrierCode, padded
                ' with 50 spaces, is written to it only when the code differs from
                ' SelectedBankCode.
                If SelectedCarrierCode <> SelectedBankCode Then
                    ' *** Scrive il nuovo codice su anagrafica
                    Dim clientCode As String = Trim(txtCliente.Text)
                    Call BatchRunner.RunOrderedPageBatch(StringTable.GetString2(70), True)
                    If Query.sx_Seek(clientCode) <> 0 Then
                        Dim paddedCarrier As String = SelectedCarrierCode & Space(50)
                        Query.sx_Replace(StringTable.GetString2(94010), 1024, ByteConverter.ToDefaultBytes(paddedCarrier))
                        Query.sx_Commit()
                    End If
                    Query.sx_Close()
                End If

                If IsSplitPayment = False And IsPaymentFlagged Then
                    ' The preview receives the same category, document number format and document
                    ' type that were written to the header, so it opens the record just saved.
                    Dim answer As Integer = MsgBoxOverrides.MsgBox(StringTable.GetString2(95024) & messageSuffix, vbYesNo + vbQuestion, StringTable.GetString2(1720))
                    If answer = vbYes Then
                        Dim previewForm As PrintPreviewForm = New PrintPreviewForm
                        previewForm.Category = ActionKind
                        previewForm.BaseAddress = Val(InvoiceNumberTextBox.Text).ToString(StringTable.GetString2(894))    ' numero documento
                        previewForm.DocumentType = If(optFattura.Checked = True, StringTable.GetString2(50548), StringTable.GetString2(94856))
                        previewForm.ShowDialog()
                    End If
                End If


            Next
            ' result is set to 1 only after every step above has completed, and the document date
            ' is stored in AppState.LastRunStamp.
            result = 1
            AppState.LastRunStamp = txtDataDoc.Text
            If IsSplitPayment = False Then txtDataDoc.Focus()


            ' Exit While ends the outer block after one pass of the client loop.
            Exit While

        End While

    End Sub
End Class
End Namespace
