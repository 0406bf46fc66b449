' Saves the invoice being edited on the form as one or more page records in a file accessed
' through the Apollo work-area API. It first reprices each goods row in the grid from a
' customer-specific price table or a standard price table, then recalculates totals. It then
' copies the non-blank grid rows into the Rows, RowAmounts and RowVatCodes arrays, picks the next
' document number, and rejects the save if that number already exists. Each page record repeats
' the header and totals and holds up to 15 fixed-width lines. Esito returns 99 on a validation
' failure, a string-table value on a duplicate number, and 1 on success.
Imports Apollo
Imports QuickMastro

Namespace Invoicing7
    Partial Friend Class InvoiceForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Esito is the result code handed back to the caller; every early exit sets it before
        ''' returning. The method reads the form's text boxes and the flexFatture grid, and leaves
        ''' the Apollo work areas closed whether it saves or finds a duplicate number.
        ''' </summary>
        Private Sub SaveInvoice(ByRef Esito As Integer)

            ' Totals are recalculated before validation and again after repricing, so the text
            ' boxes read later reflect the final grid prices.
            Call RecalculateTotals(False)

            Dim MsgBollo As String
            Dim StringaRiga As String 'qui scrivo ogni stringa di riga
            Dim NumRiga As Integer
            Dim K As Integer
            Dim TotQta As String
            Dim mybonus As String
            Dim ProgPagina As Integer
            Dim PrimaRiga As Integer
            Dim Differenza As String
            Dim TotFatturaImmaginario As Decimal
            Dim ControlloImp As Decimal
            Dim RIGAS As String
            Dim CodRiga As String
            Dim PrzListinoStd As Decimal
            Dim TrimmedConto As String
            Dim CodCliente As String
            Dim AppCod As String
            Dim j As Integer
            Dim IndRiga As Integer
            Dim nRowsNEW As Integer
            Dim i1 As Integer
            Dim RetOBJNumFT As String

            ' A blank customer code or a document date that IsDate rejects stops the save with
            ' Esito = 99, before any table is opened.
            If Trim(txtCliente.Text) = "" Then
                Call MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(99956), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                Esito = 99
            ElseIf Not IsDate(txtDataDoc.Text) Then
                Call MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(29392), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                txtDataDoc.Focus()
                Esito = 99
            Else
                ' With Cicli at 0 the outer For runs its body exactly once.
                Dim Cicli As Integer = 0
                RetOBJNumFT = ""
                For i1 = 0 To Cicli

                    nRowsNEW = 0
                    IndRiga = 0

                    _isBusy = True
                    ' LoadClientDetails refreshes the client data on the form before the grid is
                    ' priced and copied.
                    Call LoadClientDetails()
                    _isBusy = False

                    With flexFatture

                        ' Both price tables are opened before the loop because the loop switches
                        ' between their work areas by number with sx_Select.
                        Call Data.BatchRunner.OpenReportExtraColumnAFTable("", True)
                        Call Data.BatchRunner.RunPrimaryIndexedBatch("", True)

                        For j = 0 To .RowCount - 1

                            ' The item code is padded or cut to exactly 13 characters and the
                            ' customer code to 7, so the composite seek key is always 20
                            ' characters. For example, code "AB1" becomes "AB1" followed by 10
                            ' spaces.
                            AppCod = Mid(Trim(.TextMatrix(j, 0)) & Space(13), 1, 13)

                            CodCliente = Mid(Trim(txtCliente.Text) & Space(7), 1, 7)
                            ' Rows with a blank code, or with one of the two codes taken from the
                            ' string table, are not looked up and keep the price already in the
                            ' grid.
                            If Trim(AppCod) <> "" And Trim(AppCod) <> Trim(Resources2.StringTable.GetString2(31160)) And Trim(AppCod) <> Trim(Resources2.StringTable.GetString2(30530)) Then
                                'se è una merce
                                Call ApolloAPI.sx_Select(CShort(Data.BatchRunner.Counter64))

                                TrimmedConto = CodCliente
                                ' The customer-plus-item key is tried first; a nonzero sx_Seek
                                ' result means a match. Only when it fails is the standard table
                                ' searched by item code alone.
                                If ApolloAPI.sx_Seek(TrimmedConto & AppCod) <> 0 Then
                                    PrzListinoStd = CDec(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(31378)))
                                Else
                                    Call ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
                                    If ApolloAPI.sx_Seek(AppCod) <> 0 Then
                                        PrzListinoStd = CDec(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(28878)))
                                    Else
                                        ' When neither table has the item, the user is told and
                                        ' the price falls back to a value parsed from the string
                                        ' table.
                                        Call MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(61274) & AppCod, MsgBoxStyle.Information, Resources2.StringTable.GetString2(53912))
                                        PrzListinoStd = CDec(Resources2.StringTable.GetString2(31134))
                                    End If
                                End If

                                ' Column 4 is overwritten for every priced row, so any price typed
                                ' there by the user is replaced.
                                .TextMatrix(j, 4) = CStr(PrzListinoStd)

                            End If

                        Next

                        ' Both lookup work areas are closed here, before the series file is opened
                        ' later.
                        Call ApolloAPI.sx_Select(CShort(Data.BatchRunner.Counter64))
                        Call ApolloAPI.sx_Close()
                        Call ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
                        Call ApolloAPI.sx_Close()

                        Call RecalculateTotals(False)
                        ' This loop compacts the grid: rows with a blank code are skipped, and
                        ' kept rows fill Rows, RowAmounts and RowVatCodes from index 1 upward with
                        ' no gaps. nRowsNEW ends as the count of kept rows.
                        Do

                            CodRiga = Trim(.TextMatrix(IndRiga, 0))
                            If Trim(CodRiga) <> "" Then

                                nRowsNEW = nRowsNEW + 1

                                ' Field5 is always five spaces, so its 5-character slot in the
                                ' line layout is blank.
                                Rows(nRowsNEW).Field5 = Space(5)
                                Rows(nRowsNEW).Field1 = .TextMatrix(IndRiga, 0) 'Codice
                                Rows(nRowsNEW).Field2 = .TextMatrix(IndRiga, 1) 'Descrizione
                                ' The VAT text goes through NormalizeDecimalText so Val can parse
                                ' it later.
                                Rows(nRowsNEW).Field12 = Formatting.AmountFormatter.NormalizeDecimalText((.TextMatrix(IndRiga, 2))) 'Iva

                                Rows(nRowsNEW).Field6 = .TextMatrix(IndRiga, 3) 'gruppo provvigione

                                Rows(nRowsNEW).Field3 = Formatting.AmountFormatter.RoundToDecimals(.TextMatrix(IndRiga, 5), 2) 'Quantità
                                Rows(nRowsNEW).Field4 = .TextMatrix(IndRiga, 6) 'unita di misura
                                RIGAS = Trim(.TextMatrix(IndRiga, 11))
                                ' When column 11 starts with the marker character from the string
                                ' table, the stored amount is 500 plus the value in column 12. For
                                ' example, if column 12 normalizes to 12.5, RowAmounts gets 512.5.
                                ' Otherwise column 11 itself is parsed as the amount.
                                If Mid(RIGAS, 1, 1) = Resources2.StringTable.GetString2(106) Then
                                    'devo scrivere la riga totale!!!
                                    RowAmounts(nRowsNEW) = CDec(500 + Val(Formatting.AmountFormatter.NormalizeDecimalText(.TextMatrix(IndRiga, 12)))) 'TOTALE
                                Else
                                    RowAmounts(nRowsNEW) = CDec(Val(Formatting.AmountFormatter.NormalizeDecimalText(.TextMatrix(IndRiga, 11)))) 'TOTALE
                                End If
                                ' Val returns 0 for non-numeric text, so a blank VAT-code column
                                ' stores 0.
                                RowVatCodes(nRowsNEW) = CShort(Val(.TextMatrix(IndRiga, 13)))

                                ' Field4 holds the column 6 text. When that text parses to a
                                ' nonzero number, the unit price is normalized; otherwise it is
                                ' kept as trimmed raw text.
                                If Val(Rows(nRowsNEW).Field4) <> 0 Then
                                    Rows(nRowsNEW).Field10 = Formatting.AmountFormatter.NormalizeDecimalText(.TextMatrix(IndRiga, 7)) 'PREZZO UNITARIO
                                Else
                                    Rows(nRowsNEW).Field10 = Trim(.TextMatrix(IndRiga, 7)) 'PREZZO UNITARIO
                                End If

                                ' Columns 9 and 10 become one of two string-table values. Each
                                ' lands in a one-character slot of the line layout, so only its
                                ' first character is written.
                                If Val(.TextMatrix(IndRiga, 9)) = 0 Then
                                    Rows(nRowsNEW).Field7 = Resources2.StringTable.GetString2(1580)
                                Else
                                    Rows(nRowsNEW).Field7 = Resources2.StringTable.GetString2(16796)
                                End If

                                Rows(nRowsNEW).Field8 = Formatting.AmountFormatter.RoundToDecimals(.TextMatrix(IndRiga, 4), CShort(SessionState.AppState.PaymentTermsDays)) 'Sconto 1

                                If Val(.TextMatrix(IndRiga, 10)) = 0 Then
                                    Rows(nRowsNEW).Field11 = Resources2.StringTable.GetString2(1580)
                                Else
                                    Rows(nRowsNEW).Field11 = Resources2.StringTable.GetString2(16796)
                                End If

                            End If

                            ' The loop stops once IndRiga passes the last grid row, so each grid
                            ' row is visited once.
                            IndRiga = IndRiga + 1 'incr puntatore righe flex

                            If IndRiga > (.RowCount - 1) Then
                                Exit Do
                            End If
                        Loop

                    End With

                    ' A grid with no coded rows cannot be saved; the method returns with Esito =
                    ' 99, before the series file is opened.
                    If nRowsNEW = 0 Then
                        Call MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(59302), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                        Esito = 99
                        Return
                    End If

                    TotFatturaImmaginario = CDec(Val(Formatting.AmountFormatter.NormalizeDecimalText(txtNetto.Text)))

                    Differenza = Math.Round(ControlloImp - TotFatturaImmaginario, 2).ToString(Resources2.StringTable.GetString2(1490))
                    If ControlloImp <> 0 And Math.Round(ControlloImp, 2) <> Math.Round(Val(Formatting.AmountFormatter.NormalizeDecimalText(txtNetto.Text)), 2) And Math.Abs(Math.Round(ControlloImp - TotFatturaImmaginario, 2)) > 0.05 Then
                        Call MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(91918) & Differenza & Resources2.StringTable.GetString2(92044), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                        Esito = 99
                        Return
                    End If

                    ' PrimaRiga is the first array index written to the current page record, and
                    ' ProgPagina is that record's page number; both start at 1.
                    PrimaRiga = 1
                    ProgPagina = 1
                    Call Data.BatchRunner.OpenTabSerieLockFileTable(Resources2.StringTable.GetString2(70), True)

                    ' After sx_GoBottom, sx_Eof is nonzero only when the table has no records. In
                    ' that case the number comes from the text box, formatted with the
                    ' string-table pattern.
                    Call ApolloAPI.sx_GoBottom()

                    If ApolloAPI.sx_Eof() <> 0 Then
                        RetOBJNumFT = Val(InvoiceNumberTextBox.Text).ToString(Resources2.StringTable.GetString2(894))
                    Else
                        'se sono qui è andato a trovare l'ultimo record
                        mybonus = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29676))
                        ' The next number is the last record's number plus one. For example, a
                        ' stored "41" gives 42, which is then formatted with the same pattern.
                        RetOBJNumFT = (CInt(Val(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29616)))) + 1).ToString(Resources2.StringTable.GetString2(894))
                    End If
                    ' When ultimononnullo is False, the computed number is shown in the text box.
                    ' Otherwise the number the user typed wins and replaces the computed one.
                    If Not ultimononnullo Then
                        InvoiceNumberTextBox.Text = RetOBJNumFT
                    Else
                        RetOBJNumFT = InvoiceNumberTextBox.Text
                    End If

                    If nRowsNEW > 0 Then
                        ' The duplicate check seeks branch id, then characters 7 to 10 of the date
                        ' text (the four-digit year for a dd/mm/yyyy text), then the number. A
                        ' match closes every work area and returns without writing anything.
                        If ApolloAPI.sx_Seek(BranchId.ToString(Resources2.StringTable.GetString2(1580)) & Mid(txtDataDoc.Text, 7, 4) & RetOBJNumFT) <> 0 Then
                            Call MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(94516) & RetOBJNumFT, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                            Call ApolloAPI.sx_CloseAll()
                            Esito = CInt(Resources2.StringTable.GetString2(61058))
                            Return
                        End If

                        ' Each pass appends one blank record and fills it with the full header, up
                        ' to 15 lines and all totals. A 32-row invoice produces three records:
                        ' PrimaRiga 1, 16 and 31, with ProgPagina 1, 2 and 3.
                        Do
                            Call ApolloAPI.sx_AppendBlank()
                            Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(29592), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(94598)))
                            Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(29616), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(RetOBJNumFT))
                            Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(59744), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(BranchId.ToString(Resources2.StringTable.GetString2(1580))))
                            ' The page number is padded to two characters, so pages of one
                            ' document are told apart within the same number.
                            Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(29632), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Formatting.AmountFormatter.FormatPaddedValue(CStr(ProgPagina), 2)))
                            Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(59760), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtCliente.Text)))
                            Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(29926), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(mskDeskConto.Text))
                            Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(91086), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(mskDeskContoExtra.Text))
                            Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(91106), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_txtIndirizzo_0.Text))
                            Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(91130), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_txtIndirizzo_1.Text))
                            Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(91154), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_txtIndirizzo_2.Text))
                            Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(91178), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtDestina0.Text))
                            Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(91198), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtDestina1.Text))
                            Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(91218), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtIndirizzoDesti0.Text))
                            Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(91240), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtIndirizzoDesti1.Text))
                            Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(91262), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtIndirizzoDesti2.Text))
                            Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(91284), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtID_Desti.Text))
                            Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(94650), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtDataSpedizione.Text))
                            ' Total quantity is parsed and written back through ToString, which
                            ' drops any thousands or decimal formatting the text box shows.
                            TotQta = Val(Formatting.AmountFormatter.NormalizeDecimalText(TotalQuantityBox.Text)).ToString()
                            Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(94822), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(TotQta))
                            Call ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(56436), Val(txtChange_Val.Text))
                            Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(61138), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(55270)))
                            Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(29676), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtDataDoc.Text))
                            Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(29694), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtNOTE1.Text))
                            Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(91306), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtNOTE2.Text))
                            Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(91320), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtNOTE3.Text))
                            Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(100064), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtConsegnaRichiesta.Text))
                            Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(100086), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtConsegnaPrevista.Text))
                            Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(100106), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtRiferimento.Text))

                            ' The window starts at PrimaRiga and covers 15 slots. NumRiga numbers
                            ' the slots from 1 inside each page record, so the per-line field
                            ' names repeat on every page.
                            For K = PrimaRiga To PrimaRiga + 14
                                ' Slots past the last row are skipped, so on the final page they
                                ' stay as sx_AppendBlank left them.
                                If Not K > nRowsNEW Then
                                    ' For example, on the second page (PrimaRiga = 16), row K = 18
                                    ' is written to slot NumRiga = 3.
                                    NumRiga = 1 + (K - PrimaRiga)
                                    ' The line is a fixed-width concatenation. Widths are 13, 70,
                                    ' 16, 10, 5, 5, 1, 16, 16, 7, 1 and 7, for 167 characters.
                                    ' Longer values are truncated, and Field10 comes before
                                    ' Field9. Changing any width shifts every later column in the
                                    ' stored line.
                                    StringaRiga = Mid(Rows(K).Field1 & Space(13), 1, 13) &
                                        Mid(Rows(K).Field2 & Space(70), 1, 70) &
                                        Mid(Rows(K).Field3 & Space(16), 1, 16) &
                                        Mid(Rows(K).Field4 & Space(10), 1, 10) &
                                        Mid(Rows(K).Field5 & Space(5), 1, 5) &
                                        Mid(Rows(K).Field6 & Space(5), 1, 5) &
                                        Mid(Rows(K).Field7 & Space(1), 1, 1) &
                                        Mid(Rows(K).Field8 & Space(16), 1, 16) &
                                        Mid(Rows(K).Field10 & Space(16), 1, 16) &
                                        Mid(Rows(K).Field9 & Space(7), 1, 7) &
                                        Mid(Rows(K).Field11 & Space(1), 1, 1) &
                                        Mid(Rows(K).Field12 & Space(7), 1, 7)
                                    ' The line text, amount and VAT code each go into a field
                                    ' whose name is a string-table prefix plus the slot number.
                                    ' For the text and VAT fields the slot number is formatted
                                    ' with a string-table pattern, while the amount field uses the
                                    ' plain number.
                                    Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(29806) & NumRiga.ToString(Resources2.StringTable.GetString2(498)), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(StringaRiga & Space(140)))
                                    Call ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(29994) & NumRiga.ToString(), CDbl(RowAmounts(K)))
                                    Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(29026) & NumRiga.ToString(Resources2.StringTable.GetString2(498)), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Formatting.AmountFormatter.IntToText(RowVatCodes(K))))
                                End If
                            Next

                            'TOTALI
                            Call ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(94910), Val(Formatting.AmountFormatter.NormalizeDecimalText(txtTotSconto.Text)))
                            ' Every page record gets the same totals, taken from the form's text
                            ' boxes and fields, not from the lines on that page.
                            Call ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(94932), _exchangeRate)
                            Call ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(30010), Val(Formatting.AmountFormatter.NormalizeDecimalText(txtNonImponibile.Text)))
                            Call ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(28908), Val(Formatting.AmountFormatter.NormalizeDecimalText(txtIVA.Text)))
                            Call ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(30032), Val(Formatting.AmountFormatter.NormalizeDecimalText(txtImponibile.Text)))
                            Call ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(30056), Val(Formatting.AmountFormatter.NormalizeDecimalText(txtTotFattura.Text)))
                            Call ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(91512), Val(Formatting.AmountFormatter.NormalizeDecimalText(txtRitenuta.Text)))
                            Call ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(91532), Val(Formatting.AmountFormatter.NormalizeDecimalText(txtContributi.Text)))
                            Call ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(91556), Val(Formatting.AmountFormatter.NormalizeDecimalText(txtRivalsa.Text)))
                            Call ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(91574), Val(Formatting.AmountFormatter.NormalizeDecimalText(txtNetto.Text)))
                            Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(91072), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtDataDoc.Text))
                            Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(29970), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtPIVA.Text))
                            Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(29946), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodFiscale.Text))
                            Call ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(91488), CDbl(SurchargeBase))
                            Call ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(91664), CDbl(PaymentBase))
                            Call ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(91688), CDbl(PaymentDiscount))
                            ' The stored row count is the whole invoice's nRowsNEW on every page,
                            ' not the number of lines on that page.
                            Call ApolloAPI.sx_PutInteger(Resources2.StringTable.GetString2(29818), CShort(nRowsNEW))
                            Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(59848), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(480)))
                            Call ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(94956), CDbl(StampAmount))
                            Call ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(94980), CDbl(BaseTotal))
                            Call ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(95004), CDbl(_contributionTotal))

                            ' Each page is committed before the window moves on 15 rows, so pages
                            ' that were already written stay saved even if a later page fails.
                            Call ApolloAPI.sx_Commit()
                            PrimaRiga = PrimaRiga + 15
                            ProgPagina = ProgPagina + 1

                            ' The loop ends once the window start passes the last row. Because
                            ' PrimaRiga starts at 1 and nRowsNEW is at least 1 here, at least one
                            ' record is written.
                            If PrimaRiga > nRowsNEW Then
                                Exit Do
                            End If
                        Loop

                    End If

                    ' sx_CloseAll releases the series file opened for numbering and saving.
                    Call ApolloAPI.sx_CloseAll()

                    ' A print preview is offered only when _includeDetails is True and the user
                    ' answers Yes. The document is then found by branch, the number reformatted
                    ' from the text box, and a document type from the string table.
                    If _includeDetails = True Then
                        If MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(95024) & MsgBollo, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                            With New ReportPrinting2.PrintPreviewForm
                                .Category = BranchId
                                .BaseAddress = Val(InvoiceNumberTextBox.Text).ToString(Resources2.StringTable.GetString2(894))
                                .DocumentType = Resources2.StringTable.GetString2(55270)
                                .ShowDialog()
                            End With
                        End If
                    End If
                Next

                ' Esito = 1 is reached only after every page has been committed and the optional
                ' preview is done.
                Esito = 1

                ' The document date text is kept in the shared AppState after a successful save.
                SessionState.AppState.LastRunStamp = txtDataDoc.Text 'messo per pemettere passaggio tra esci e scarica

                txtDataDoc.Focus()
            End If

        End Sub

    End Class
End Namespace
