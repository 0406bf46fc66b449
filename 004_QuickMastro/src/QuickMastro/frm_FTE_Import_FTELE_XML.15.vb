' Turns one parsed electronic purchase invoice body, either simplified or ordinary, into
' accounting records. It first builds up to nine fixed-width posting rows from the invoice lines
' or VAT summaries, splitting non-deductible VAT and merging rows by rate when there are too many.
' It then checks dates, accounts and totals, and appends a journal entry and a VAT register entry
' through the Apollo table API. Depending on the invoice kind, register type and form options, it
' also writes withholding and fund postings, supplier and withholding-model records, due-date
' lines and an immediate settlement entry. It returns an empty string on success and a
' string-table code otherwise.
Imports Resources2
Imports ApolloFormatting
Imports Formatting
Imports SessionState

Namespace QuickMastro
    Partial Public Class frm_FTE_Import_FTELE_XML
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' invoiceIndex picks the entry in listaFATTURE and bodyIndex picks the body inside that
        ''' invoice. postedCount is raised by one only after a settlement journal entry has been
        ''' written. accountContext supplies the fallback cost account for zero-total documents, and
        ''' only the first space-separated token of defaultVatCode is used as the fallback rate.
        ''' Failures return the string-table entry 1002764 for validation and write problems, or
        ''' entry 1008530 when the user declines or the rows overflow.
        ''' </summary>
        Private Function BuildAccountingEntries(ByVal invoiceIndex As Long, ByVal bodyIndex As Long, ByRef postedCount As Integer, ByVal accountContext As IAccountContext, ByVal defaultVatCode As String) As String
            ' Every call to DateChecks overwrites this shared result, so each test reads it
            ' immediately after its own call and before the next check runs.
            Dim dateCheckResult As Integer
            Dim result As String = ""
            Dim hasWithholding As Boolean = False
            ' Starts as a string-table default. For ordinary invoices it is replaced by the
            ' CausalePagamento of the first withholding block with a positive amount, and it ends
            ' up in the withholding model record.
            Dim withholdingCause As String = StringTable.GetString2(1007624)
            Dim paymentCodes As New List(Of CodeRecord)

            'codici di pagamento impostati nella griglia
            For rowIndex As Long = 0 To gridModPag.RowCount - 1
                Dim paymentCode As New CodeRecord
                ' Only grid rows with a non-blank cost code in column 1 enter the list. Blank rows
                ' are skipped, so the later FindIndex lookups only ever match payment modes that
                ' have a cost account.
                Dim costCode As String = gridModPag.TextMatrix(CInt(rowIndex), 1).Trim()
                If costCode <> "" Then
                    ' The payment code is the first four characters of column 0. It is matched
                    ' later against ModalitaPagamento, or against a fixed string-table value, to
                    ' pick the due-line bank account.
                    paymentCode.Code = gridModPag.TextMatrix(CInt(rowIndex), 0).Substring(0, 4)
                    paymentCode.CostCode = costCode
                    paymentCodes.Add(paymentCode)
                End If
            Next

            ' These are the default posting sides. customerSide is used for the supplier total
            ' line and vatSide for the cost and VAT rows. Each invoice branch sets them again and
            ' swaps them for credit notes.
            Dim customerSide As String = StringTable.GetString2(46)
            Dim vatSide As String = StringTable.GetString2(64)
            ' The purchase VAT account comes from the form. When ReportOwnerText matches entry 106
            ' and the invoice is not FARC, the deferred-VAT account is used instead and
            ' registerType becomes entry 64. registerType decides the register flag field and
            ' whether the second VAT record is written.
            Dim vatAccount As String = txtCodIVAACQ.Text
            Dim registerType As String = StringTable.GetString2(342)
            If AppState.ReportOwnerText = StringTable.GetString2(106) Then
                If Not listaFATTURE(invoiceIndex).IsFARC Then
                    registerType = StringTable.GetString2(64)
                    vatAccount = txtCodIVADIFF_ACQ.Text
                End If
            End If

            ' These seven buckets collect taxable amounts by the first two characters of Natura.
            ' Only buckets 2, 3 and 4 are written later, into the withholding model record, and
            ' bucket 2 also drives the regime flag there.
            Dim natureTotal1 As Double = 0
            Dim natureTotal2 As Double = 0
            Dim natureTotal3 As Double = 0
            Dim natureTotal4 As Double = 0
            Dim natureTotal5 As Double = 0
            Dim natureTotal6 As Double = 0
            Dim natureTotal7 As Double = 0
            ' The fund totals are summed only in the ordinary branch, and only when that invoice
            ' carries at least one withholding with a positive amount.
            Dim cassaContribution As Double = 0
            Dim cassaTaxable As Double = 0
            Dim cassaWithholding As Double = 0
            Dim fiscalCode As String = ""
            Dim vatNumber As String = ""
            Dim registrationDate As String
            Dim competenceDate As String
            Dim documentDate As String = ""
            Dim competenceYear As String = ""
            Dim supplierAccount As String = ""
            Dim supplierName As String = ""
            Dim journalDescription As String = ""
            Dim documentNumber As String = ""
            ' Each array has slots 0 to 50, but only slots 1 to 9 are written to the journal and
            ' VAT register fields. secondaryRows mirror rows and are shifted with them. rowRates
            ' keeps a separate text copy of each rate code, and rowDescriptions holds the note
            ' text written beside each row.
            Dim secondaryRows(50) As Accounting.RecordExporter.FixedCharLayoutOne
            Dim secondaryRates(50) As String
            Dim rows(50) As Accounting.RecordExporter.FixedCharLayoutOne
            Dim rowRates(50) As String
            Dim rowDescriptions(50) As String
            ' Slot 9 is the last written row. It is reserved as the transit row that collects the
            ' split VAT of every non-deductible line, which is why a split is refused unless
            ' rowCount + 1 stays below 9.
            Dim lastRow As Integer = 9
            Dim documentTotal As Double = 0
            Dim withholdingTaxable As Decimal = 0
            Dim hasNonDeductible As Boolean = False
            Dim withholdingAmount As Decimal = 0
            Dim cassaWithholdingAmount As Decimal = 0
            Dim withholdingRate As Decimal = 0

            ' The register code is the base entry, with the one-based register number appended
            ' only for registers after the first. For example, combo index 0 gives the base code
            ' alone and index 2 gives the base followed by 3. ParseModeCode fills registerNumber
            ' from it, and registerIndex is then turned one-based, so index 2 becomes 3.
            Dim registerCode As String = StringTable.GetString2(59224)
            Dim registerIndex As Integer = cmbNumReg.SelectedIndex
            If registerIndex > 0 Then registerCode &= (registerIndex + 1).ToString()
            Dim registerNumber As Integer = 0
            ModeRouting.ModeRouter.ParseModeCode(registerCode, registerNumber)
            registerIndex = registerIndex + 1

            Dim reverseChargeLabel As String = ""
            Dim documentLabel As String = ""
            ' The FARC, FAI and FAES blocks each pick a label pair, and for registers after the
            ' first the register number is placed between two string-table fragments. If more than
            ' one flag is set, the later block wins. reverseChargeLabel goes to lines marked in
            ' arrRevChargeRows, and documentLabel goes to the other lines and to the split rows.
            If listaFATTURE(invoiceIndex).IsFARC Then
                reverseChargeLabel = StringTable.GetString2(1007678)
                documentLabel = StringTable.GetString2(1007724)
                If registerIndex > 1 Then
                    reverseChargeLabel = StringTable.GetString2(499734) & registerIndex.ToString().Trim() & StringTable.GetString2(944362)
                    documentLabel = StringTable.GetString2(499734) & registerIndex.ToString().Trim() & StringTable.GetString2(318524)
                End If
            End If
            If listaFATTURE(invoiceIndex).IsFAI Then
                reverseChargeLabel = StringTable.GetString2(1007776)
                documentLabel = StringTable.GetString2(1007820)
                If registerIndex > 1 Then
                    reverseChargeLabel = StringTable.GetString2(507494) & registerIndex.ToString().Trim() & StringTable.GetString2(944362)
                    documentLabel = StringTable.GetString2(507494) & registerIndex.ToString().Trim() & StringTable.GetString2(318524)
                End If
            End If
            If listaFATTURE(invoiceIndex).IsFAES Then
                reverseChargeLabel = StringTable.GetString2(1007870)
                documentLabel = StringTable.GetString2(1007916)
                If registerIndex > 1 Then
                    reverseChargeLabel = StringTable.GetString2(502932) & registerIndex.ToString().Trim() & StringTable.GetString2(944362)
                    documentLabel = StringTable.GetString2(502932) & registerIndex.ToString().Trim() & StringTable.GetString2(318524)
                End If
            End If

            Dim documentType As String = ""
            Dim isCreditNote As Boolean = False
            Dim documentInfo As String = ""
            ' dueLines collects the due-date entries that SaveInvoiceLines stores later, and
            ' dueTotal holds their sum, or the net amount when a single line needs adjusting near
            ' the end.
            Dim dueLines As New List(Of InvoiceLine)
            Dim dueTotal As Double = 0
            Dim taxRegime As String = ""
            Dim city As String = ""
            Dim postalCode As String = ""
            Dim address As String = ""
            Dim documentKind As String = ""
            Dim declaredTotal As Decimal = 0
            Dim rounding As Decimal = 0
            Dim summaryRounding As Decimal = 0

            '########## FATTURA SEMPLIFICATA
            If listaFATTURE(invoiceIndex).IsFatturaSemplificata Then
                ' The simplified branch reads the supplier data from the FTE_SEMP header. Each
                ' address part has its own empty Try, so a missing Sede element leaves that string
                ' empty instead of stopping the import.
                taxRegime = listaFATTURE(invoiceIndex).FTE_SEMP.FatturaElettronicaHeader.CedentePrestatore.RegimeFiscale.Trim()
                declaredTotal = CDec(Val(listaFATTURE(invoiceIndex).FTE_SEMP.FatturaElettronicaBody(bodyIndex).DatiGenerali.DatiGeneraliDocumento.TotaleDoc))
                Try
                    city = listaFATTURE(invoiceIndex).FTE_SEMP.FatturaElettronicaHeader.CedentePrestatore.Sede.Comune.Trim()
                Catch ex As Exception
                End Try
                Try
                    postalCode = listaFATTURE(invoiceIndex).FTE_SEMP.FatturaElettronicaHeader.CedentePrestatore.Sede.CAP.Trim()
                Catch ex As Exception
                End Try
                Try
                    address = listaFATTURE(invoiceIndex).FTE_SEMP.FatturaElettronicaHeader.CedentePrestatore.Sede.Indirizzo.Trim()
                Catch ex As Exception
                End Try
                Try
                    ' The VAT id and the fiscal code share one Try. If reading the VAT id throws,
                    ' the fiscal code is skipped as well and stays empty, which later also skips
                    ' the supplier registry write.
                    vatNumber = listaFATTURE(invoiceIndex).FTE_SEMP.FatturaElettronicaHeader.CedentePrestatore.IdFiscaleIVA.IdCodice.Trim()
                    fiscalCode = listaFATTURE(invoiceIndex).FTE_SEMP.FatturaElettronicaHeader.CedentePrestatore.CodiceFiscale.Trim()
                Catch ex As Exception
                End Try

                Dim body As clsFatturaXML_Semplificata._FatturaElettronicaBody = listaFATTURE(invoiceIndex).FTE_SEMP.FatturaElettronicaBody(bodyIndex)
                ' lineState.CurrentLine is set for each line before listaCodIVA.Find calls
                ' lineState.MatchesRate, so the predicate always compares against the line being
                ' processed.
                Dim lineState As New LineItemState(Nothing)
                documentType = body.DatiGenerali.DatiGeneraliDocumento.TipoDocumento
                documentKind = body.DatiGenerali.DatiGeneraliDocumento.TipoDocumento
                Try
                    ' This first documentInfo is only shown by the blank-rate dialog and the
                    ' non-deductible overflow message inside the line loop. It is rebuilt after
                    ' the loop with the date, number and supplier name.
                    documentInfo = body.DatiGenerali.DatiGeneraliDocumento.Data & StringTable.GetString2(480) & body.DatiGenerali.DatiGeneraliDocumento.TipoDocumento & StringTable.GetString2(1007968) & body.DatiGenerali.DatiGeneraliDocumento.Numero
                Catch ex As Exception
                End Try
                supplierName = listaFATTURE(invoiceIndex).FTE_SEMP.FatturaElettronicaHeader.CedentePrestatore.xxxDescrizioneConto.ToUpper()
                vatSide = StringTable.GetString2(64)
                customerSide = StringTable.GetString2(46)
                ' For a credit note the two sides swap, so the cost and VAT rows post on the side
                ' the supplier total would normally use. isCreditNote also selects the credit-note
                ' wording for due lines, the journal description and settlement texts.
                If listaFATTURE(invoiceIndex).IsNotaDiCredito Then
                    vatSide = StringTable.GetString2(46)
                    customerSide = StringTable.GetString2(64)
                    isCreditNote = True
                End If

                ' All 51 slots of both row arrays are reset to a blank account, a 20-character
                ' text, the flag entry 360, blank amounts, a six-character rate and vatSide. This
                ' runs after the side swap so that unused rows already carry the correct side.
                For rowIndex As Integer = 0 To UBound(rows)
                    rows(rowIndex).Part1 = Space(7)
                    rows(rowIndex).Part7 = Space(20)
                    rows(rowIndex).Part5 = StringTable.GetString2(360)
                    rows(rowIndex).Part2 = Space(10)
                    rows(rowIndex).Part4 = Space(10)
                    rows(rowIndex).Part3 = Space(6)
                    rows(rowIndex).Part6 = vatSide
                    rowDescriptions(rowIndex) = Space(10)
                    rowRates(rowIndex) = Space(6)
                    secondaryRows(rowIndex).Part1 = Space(7)
                    secondaryRows(rowIndex).Part7 = Space(20)
                    secondaryRows(rowIndex).Part5 = StringTable.GetString2(360)
                    secondaryRows(rowIndex).Part2 = Space(10)
                    secondaryRows(rowIndex).Part4 = Space(10)
                    secondaryRows(rowIndex).Part3 = Space(6)
                    secondaryRows(rowIndex).Part6 = vatSide
                    secondaryRates(rowIndex) = Space(6)
                Next

                ' Val parses only the leading number, so a missing or non-numeric TotaleDoc gives
                ' 0. That sends the document through the zero-total placeholder row below.
                documentTotal = Val(body.DatiGenerali.DatiGeneraliDocumento.TotaleDoc)
                withholdingAmount = 0
                cassaWithholdingAmount = 0
                withholdingRate = 0
                withholdingTaxable = 0

                ' For a zero total, row 1 gets the first token of defaultVatCode as its rate; for
                ' example a code of 22 followed by a space and text yields 22. A failing split is
                ' ignored. The account is _textNineteen unless DefaultCostCode is non-blank, and
                ' both amounts come from entry 31134, so row 1 has an account for the later row-1
                ' check.
                If documentTotal = 0 Then
                    Try
                        Dim codeParts() As String = defaultVatCode.Split(" "c)
                        rows(1).Part3 = codeParts(0)
                        rowRates(1) = codeParts(0)
                        secondaryRates(1) = rowRates(1)
                    Catch ex As Exception
                    End Try
                    rows(1).Part1 = _textNineteen
                    If accountContext.DefaultCostCode.Trim() <> "" Then rows(1).Part1 = accountContext.DefaultCostCode
                    rows(1).Part2 = StringTable.GetString2(31134)
                    rows(1).Part4 = StringTable.GetString2(31134)
                End If

                ' rowCount is the last used main row and secondaryCount the last used mirror row;
                ' the mirror does not get the extra deductible rows. lineNumber counts every XML
                ' line from 1, including skipped ones, because it indexes arrRevChargeRows.
                Dim rowCount As Integer = 0
                Dim secondaryCount As Integer = 0
                Dim lineNumber As Integer = 0

                For Each line As clsFatturaXML_Semplificata._FatturaElettronicaBody._DatiBeniServizi In body.DatiBeniServizi
                    lineState.CurrentLine = line
                    lineNumber = lineNumber + 1
                    ' Lines where both Importo and Imposta are zero produce no row. lineNumber has
                    ' already moved on, so the reverse-charge markers stay aligned with the XML
                    ' line positions.
                    If Val(line.Importo) = 0 And Val(line.Imposta) = 0 Then
                    Else
                        rowCount = rowCount + 1
                        secondaryCount = secondaryCount + 1
                        ' Str puts a leading space before non-negative numbers, so an Importo of
                        ' 100.5 is stored as " 100.5". The rate is padded with spaces and cut to
                        ' six characters. The same values go to the mirror row.
                        rows(rowCount).Part1 = line.xxxCodConto
                        rows(rowCount).Part7 = line.xxxDeskAgg & Space(14)
                        rowDescriptions(rowCount) = line.xxxDeskAgg & Space(14)
                        rows(rowCount).Part5 = line.xxxVentilazione
                        rows(rowCount).Part2 = Str(Val(line.Importo))
                        rows(rowCount).Part4 = Str(Val(line.Imposta))
                        rows(rowCount).Part3 = Mid(line.Aliquota & Space(6), 1, 6)
                        rowRates(rowCount) = New String(rows(rowCount).Part3)
                        rows(rowCount).Part6 = vatSide

                        secondaryRows(secondaryCount).Part1 = line.xxxCodConto
                        secondaryRows(secondaryCount).Part7 = line.xxxDeskAgg & Space(14)
                        secondaryRows(secondaryCount).Part5 = line.xxxVentilazione
                        secondaryRows(secondaryCount).Part2 = Str(Val(line.Importo))
                        secondaryRows(secondaryCount).Part4 = Str(Val(line.Imposta))
                        secondaryRows(secondaryCount).Part3 = Mid(line.Aliquota & Space(6), 1, 6)
                        secondaryRates(secondaryCount) = New String(secondaryRows(secondaryCount).Part3)
                        secondaryRows(secondaryCount).Part6 = vatSide

                        ' When the rate is not a formatted code, listaCodIVA is searched with the
                        ' line predicate. On a match the VAT column is replaced by the entry's
                        ' deskIVA text. With no match and a blank rate, a dialog is shown and the
                        ' error code is returned before anything is written; with no match and a
                        ' non-blank rate, the numeric VAT stays.
                        If Not AmountTools.AppHelpers.IsFormattedCode(line.Aliquota) Then
                            Dim vatEntry As VatCodeEntry = listaCodIVA.Find(AddressOf lineState.MatchesRate)
                            If vatEntry.VatCode IsNot Nothing Then
                                rows(rowCount).Part4 = vatEntry.deskIVA
                                secondaryRows(secondaryCount).Part4 = vatEntry.deskIVA
                            Else
                                If line.Aliquota.Trim() = "" Then
                                    Dim messageDialog As New Dialogs.MessageDialog
                                    messageDialog.lblTesto.Text = StringTable.GetString2(1007982) & documentInfo
                                    messageDialog.ShowDialog(Me)
                                    Return StringTable.GetString2(1002764)
                                End If
                            End If
                        End If

                        Try
                            ' Natura is padded to two characters so short or empty values still
                            ' compare. Codes that match no bucket add nothing, and the Try ignores
                            ' any failure while reading Natura.
                            Select Case Mid(line.Natura & Space(2), 1, 2)
                                Case StringTable.GetString2(1572)
                                    natureTotal1 += Val(line.Importo)
                                Case StringTable.GetString2(1490)
                                    natureTotal2 += Val(line.Importo)
                                Case StringTable.GetString2(1510)
                                    natureTotal3 += Val(line.Importo)
                                Case StringTable.GetString2(1532)
                                    natureTotal4 += Val(line.Importo)
                                Case StringTable.GetString2(1556)
                                    natureTotal5 += Val(line.Importo)
                                Case StringTable.GetString2(8570)
                                    natureTotal6 += Val(line.Importo)
                                Case StringTable.GetString2(998150)
                                    natureTotal7 += Val(line.Importo)
                            End Select
                        Catch ex As Exception
                        End Try

                        ' The rate copies are refreshed from Part3 after the lookup. The
                        ' reverse-charge and non-deductible steps below read Part3 and rowRates,
                        ' and they must agree.
                        rowRates(rowCount) = New String(rows(rowCount).Part3)
                        rows(rowCount).Part6 = vatSide
                        secondaryRates(secondaryCount) = New String(secondaryRows(secondaryCount).Part3)
                        secondaryRows(secondaryCount).Part6 = vatSide

                        If listaFATTURE(invoiceIndex).IsFARC Or listaFATTURE(invoiceIndex).IsFAI Or listaFATTURE(invoiceIndex).IsFAES Then
                            ' The tail of the description starting at the tag entry 1474 is kept
                            ' only when the tag is found after position 0. A tag at the start, or
                            ' no tag, leaves the tail empty, and the label plus separator replace
                            ' the text.
                            Dim tagPosition As Integer = rowDescriptions(rowCount).IndexOf(StringTable.GetString2(1474))
                            Dim tagText As String = ""
                            If tagPosition > 0 Then tagText = rowDescriptions(rowCount).Substring(tagPosition)
                            ' A line whose arrRevChargeRows slot equals entry 8578 gets the
                            ' reverse-charge label; any other line gets the document label. In
                            ' this branch both Part7 and rowDescriptions receive the new text.
                            If listaFATTURE(invoiceIndex).arrRevChargeRows(lineNumber) = StringTable.GetString2(8578) Then
                                rowDescriptions(rowCount) = reverseChargeLabel & StringTable.GetString2(480) & tagText
                                secondaryRows(secondaryCount).Part7 = rowDescriptions(rowCount)
                                rows(rowCount).Part7 = rowDescriptions(rowCount)
                            Else
                                rowDescriptions(rowCount) = documentLabel & StringTable.GetString2(480) & tagText
                                secondaryRows(secondaryCount).Part7 = rowDescriptions(rowCount)
                                rows(rowCount).Part7 = rowDescriptions(rowCount)
                            End If
                        End If

                        ' A line is split only when it has a non-zero non-deductible percentage
                        ' and a positive rate. The overflow test needs both the split row and its
                        ' deductible companion to stay below row 9. For example, rowCount 7 passes
                        ' because 8 is below 9, while rowCount 8 shows the critical message and
                        ' returns the cancel code.
                        If Val(line.xxxIndetraibile) <> 0 And Val(line.Aliquota) > 0 Then
                            hasNonDeductible = True
                            If Not (rowCount + 1 < lastRow) Then
                                MsgBox(StringTable.GetString2(1008110) & documentInfo, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                                Return StringTable.GetString2(1008530)
                            End If
                            ' The original rate is kept for the deductible companion row. This
                            ' row's rate is prefixed with entry 342, which marks it as the
                            ' non-deductible portion in Part3 and rowRates.
                            Dim originalRate As String = Trim(New String(rows(rowCount).Part3))
                            rows(rowCount).Part3 = StringTable.GetString2(342) & Trim(New String(rows(rowCount).Part3))
                            rowRates(rowCount) = New String(rows(rowCount).Part3)
                            'dati indetraibile
                            Dim nonDeductiblePercent As Double = Val(line.xxxIndetraibile)
                            Dim taxableAmount As Double = Val(New String(rows(rowCount).Part2))
                            ' The row keeps only the non-deductible share of the taxable amount,
                            ' rounded to cents. For example, a taxable amount of 1000 at 40
                            ' percent leaves 400 here. Its VAT column becomes entry 488440 because
                            ' its VAT moves to the transit row.
                            Dim splitAmount As Double = Math.Round(taxableAmount * nonDeductiblePercent / 100, 2)
                            rows(rowCount).Part2 = Str(splitAmount)
                            rows(rowCount).Part4 = StringTable.GetString2(488440)
                            Dim tagPosition2 As Integer = rowDescriptions(rowCount).IndexOf(StringTable.GetString2(1474))
                            Dim tagText2 As String = ""
                            If tagPosition2 > 0 Then tagText2 = rowDescriptions(rowCount).Substring(tagPosition2)
                            ' The description becomes the document label, the separator and any
                            ' tag tail. The fallback with the percentage text runs only if that
                            ' concatenation comes out empty.
                            rowDescriptions(rowCount) = documentLabel & StringTable.GetString2(480) & tagText2
                            If rowDescriptions(rowCount) = "" Then
                                rows(rowCount).Part7 = StringTable.GetString2(483160) & CStr(nonDeductiblePercent) & StringTable.GetString2(1458)
                                rowDescriptions(rowCount) = New String(rows(rowCount).Part7)
                            End If

                            Dim deductiblePercent As Double = 100 - nonDeductiblePercent
                            'qui faccio la Scissione dell'IVA
                            Dim splitVat As Double = 0
                            Dim rateCode As String = Trim(New String(rows(rowCount).Part3))
                            ' When the rate starts with the same prefix entry, the rest of the
                            ' code is parsed as the rate. For example, a prefixed 22 on a base of
                            ' 400 gives 88. That figure is formatted with entry 31146 and then
                            ' passed through RoundAmount.
                            If UCase(Mid(rateCode, 1, 1)) = StringTable.GetString2(342) Then
                                Dim splitRate As Double = Val(rateCode.Substring(1))
                                Dim splitBase As Double = Val(New String(rows(rowCount).Part2))
                                Dim formattedSplit As Double = CDbl(Format(splitRate / 100 * splitBase, StringTable.GetString2(31146)))
                                splitVat = CDbl(AmountTools.AppHelpers.RoundAmount(CDec(formattedSplit)))
                            End If

                            ' The split VAT is added to whatever row 9 already holds, so several
                            ' non-deductible lines build up there. For example, 88 from one line
                            ' and 44 from another leave 132. Row 9 takes the account of the latest
                            ' split row and the transit rate entry 386244.
                            Dim transitAmount As Double = Math.Round(Val(New String(rows(lastRow).Part2)) + splitVat, 2)
                            rows(lastRow).Part1 = rows(rowCount).Part1
                            rows(lastRow).Part6 = vatSide
                            rows(lastRow).Part2 = Str(transitAmount).Trim()
                            rows(lastRow).Part3 = StringTable.GetString2(386244)
                            rowRates(lastRow) = New String(rows(lastRow).Part3)
                            rows(lastRow).Part4 = StringTable.GetString2(488440)
                            tagPosition2 = rowDescriptions(lastRow).IndexOf(StringTable.GetString2(1474))
                            tagText2 = ""
                            If tagPosition2 > 0 Then tagText2 = rowDescriptions(lastRow).Substring(tagPosition2)
                            rowDescriptions(lastRow) = documentLabel & StringTable.GetString2(480) & tagText2

                            ' When part of the amount is deductible, the next row gets the same
                            ' account, the original rate and the deductible share: 60 percent of
                            ' 1000 is 600. Its VAT is truncated to tenths before rounding: Fix(22
                            ' × 600 × 10) = 132000, divided by 10 and by 100 gives 132. For a base
                            ' of 123.45, Fix(27159) gives 27.159 before RoundAmount.
                            If Not (deductiblePercent = 0) Then
                                Dim nextRow As Integer = rowCount + 1
                                rows(nextRow).Part1 = rows(rowCount).Part1
                                rows(nextRow).Part6 = vatSide
                                splitAmount = Math.Round(taxableAmount * deductiblePercent / 100, 2)
                                rows(nextRow).Part3 = originalRate
                                rowRates(nextRow) = New String(rows(nextRow).Part3)
                                rows(nextRow).Part2 = Str(splitAmount)
                                Dim vatTimesTen As Double = Fix(Val(originalRate) * splitAmount * 10)
                                vatTimesTen /= 10
                                Dim roundedVat As Double = Math.Round(vatTimesTen / 100, 3)
                                Dim nextVat As Double = CDbl(AmountTools.AppHelpers.RoundAmount(CDec(roundedVat)))
                                rows(nextRow).Part4 = Str(nextVat)
                                ' The deductible companion row gets the same reverse-charge or
                                ' document label as its source line, chosen by the same
                                ' arrRevChargeRows slot. rowCount then advances past it, so the
                                ' next invoice line starts one row lower.
                                If listaFATTURE(invoiceIndex).IsFARC Or listaFATTURE(invoiceIndex).IsFAI Or listaFATTURE(invoiceIndex).IsFAES Then
                                    tagPosition2 = rowDescriptions(nextRow).IndexOf(StringTable.GetString2(1474))
                                    tagText2 = ""
                                    If tagPosition2 > 0 Then tagText2 = rowDescriptions(nextRow).Substring(tagPosition2)
                                    If listaFATTURE(invoiceIndex).arrRevChargeRows(lineNumber) = StringTable.GetString2(8578) Then
                                        rowDescriptions(nextRow) = reverseChargeLabel & StringTable.GetString2(480) & tagText2
                                        rows(nextRow).Part7 = rowDescriptions(nextRow)
                                    Else
                                        rowDescriptions(nextRow) = documentLabel & StringTable.GetString2(480) & tagText2
                                        rows(nextRow).Part7 = rowDescriptions(nextRow)
                                    End If
                                End If
                                rowCount = rowCount + 1
                            End If
                        End If
                    End If
                    ' This runs on every line, including skipped ones, so any simplified invoice
                    ' with at least one line leaves the loop with registerType set to entry 342,
                    ' whatever was chosen above.
                    registerType = StringTable.GetString2(342)
                Next

                ' After a split, the rows are re-totalled across all 51 slots: each taxable
                ' amount, plus the VAT of rows whose rate parses as non-zero. A non-zero gap under
                ' 0.05 goes onto row 9. For example, a total of 1220 against rows summing to
                ' 1219.98 adds 0.02 to the transit row.
                If hasNonDeductible Then
                    Dim computedTotal As Double = 0
                    Dim difference As Double
                    For rowIndex As Integer = 0 To UBound(rows)
                        computedTotal += Val(New String(rows(rowIndex).Part2))
                        If Val(New String(rows(rowIndex).Part3)) > 0 Then computedTotal += Val(New String(rows(rowIndex).Part4))
                    Next
                    difference = Math.Round(documentTotal - computedTotal, 2)
                    If Not (difference = 0) And Math.Abs(difference) < 0.05 Then
                        Dim adjustedAmount As Double = Math.Round(Val(New String(rows(lastRow).Part2)) + difference, 2)
                        rows(lastRow).Part2 = Str(adjustedAmount)
                    End If
                End If

                ' The header fields are read once the rows are built. documentInfo is rebuilt from
                ' the date, number and supplier name for every later message.
                documentDate = body.DatiGenerali.DatiGeneraliDocumento.Data
                supplierAccount = listaFATTURE(invoiceIndex).FTE_SEMP.FatturaElettronicaHeader.CedentePrestatore.xxxCodiceConto
                supplierName = listaFATTURE(invoiceIndex).FTE_SEMP.FatturaElettronicaHeader.CedentePrestatore.xxxDescrizioneConto.ToUpper()
                documentNumber = body.DatiGenerali.DatiGeneraliDocumento.Numero.Trim()
                journalDescription = ""
                documentInfo = StringTable.GetString2(842960) & documentDate & StringTable.GetString2(210698) & documentNumber & StringTable.GetString2(45662) & supplierName

                ' A simplified invoice always gets exactly one due line. It is dated on the
                ' document date, carries the full TotaleDoc with zero days offset and uses the
                ' default cost-code account. dueTotal equals its amount.
                Dim dueLine As New InvoiceLine
                dueLine.DueDate = body.DatiGenerali.DatiGeneraliDocumento.Data
                If isCreditNote Then
                    dueLine.Description = StringTable.GetString2(1008220) & documentNumber & StringTable.GetString2(480) & supplierName
                Else
                    dueLine.Description = StringTable.GetString2(1008236) & documentNumber & StringTable.GetString2(480) & supplierName
                End If
                dueLine.Amount = Val(body.DatiGenerali.DatiGeneraliDocumento.TotaleDoc)
                dueLine.BankCode = txtCodCostoPred.Text.Trim()
                dueLine.DaysFromInvoice = 0
                dueLines.Add(dueLine)
                dueTotal = dueLine.Amount
                body = Nothing
            End If

            '########## FATTURA ORDINARIA
            If listaFATTURE(invoiceIndex).IsFatturaOrdinaria Then
                ' In the ordinary branch only the address parts are protected by Try blocks. A
                ' missing RegimeFiscale or DatiAnagrafici raises an exception that is not caught
                ' inside this function.
                taxRegime = listaFATTURE(invoiceIndex).FTE_ORD.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.RegimeFiscale.Trim()
                Try
                    city = listaFATTURE(invoiceIndex).FTE_ORD.FatturaElettronicaHeader.CedentePrestatore.Sede.Comune.Trim()
                Catch ex As Exception
                End Try
                Try
                    postalCode = listaFATTURE(invoiceIndex).FTE_ORD.FatturaElettronicaHeader.CedentePrestatore.Sede.CAP.Trim()
                Catch ex As Exception
                End Try
                Try
                    address = listaFATTURE(invoiceIndex).FTE_ORD.FatturaElettronicaHeader.CedentePrestatore.Sede.Indirizzo.Trim()
                Catch ex As Exception
                End Try

                Dim body As clsFatturaXML_Ordinaria._FatturaElettronicaBody = listaFATTURE(invoiceIndex).FTE_ORD.FatturaElettronicaBody(bodyIndex)
                ' summaryContext.VatSummary is set before each Find over listaCodIVA, so
                ' MatchesRate compares against the current DatiRiepilogo entry.
                Dim summaryContext As New SummaryState(Nothing)
                Dim rowCount As Integer
                Dim secondaryCount As Integer
                Dim lineNumber As Integer
                Dim lastFilledRow As Integer
                Try
                    vatNumber = listaFATTURE(invoiceIndex).FTE_ORD.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.IdFiscaleIVA.IdCodice.Trim()
                    fiscalCode = listaFATTURE(invoiceIndex).FTE_ORD.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.CodiceFiscale.Trim()
                Catch ex As Exception
                End Try
                documentKind = body.DatiGenerali.DatiGeneraliDocumento.TipoDocumento
                documentType = body.DatiGenerali.DatiGeneraliDocumento.TipoDocumento
                vatSide = StringTable.GetString2(64)
                customerSide = StringTable.GetString2(46)
                ' As in the simplified branch, a credit note swaps the sides and sets isCreditNote
                ' before the row slots are initialised with vatSide.
                If listaFATTURE(invoiceIndex).IsNotaDiCredito Then
                    vatSide = StringTable.GetString2(46)
                    customerSide = StringTable.GetString2(64)
                    isCreditNote = True
                End If

                For rowIndex As Integer = 0 To UBound(rows)
                    rows(rowIndex).Part1 = Space(7)
                    rows(rowIndex).Part7 = Space(20)
                    rows(rowIndex).Part5 = StringTable.GetString2(360)
                    rows(rowIndex).Part2 = Space(10)
                    rows(rowIndex).Part4 = Space(10)
                    rows(rowIndex).Part3 = Space(6)
                    rows(rowIndex).Part6 = vatSide
                    rowDescriptions(rowIndex) = Space(10)
                    rowRates(rowIndex) = Space(6)
                    secondaryRows(rowIndex).Part1 = Space(7)
                    secondaryRows(rowIndex).Part7 = Space(20)
                    secondaryRows(rowIndex).Part5 = StringTable.GetString2(360)
                    secondaryRows(rowIndex).Part2 = Space(10)
                    secondaryRows(rowIndex).Part4 = Space(10)
                    secondaryRows(rowIndex).Part3 = Space(6)
                    secondaryRows(rowIndex).Part6 = vatSide
                    secondaryRates(rowIndex) = Space(6)
                Next

                ' The total comes from ImportoTotaleDocumento. Both withholding accumulators are
                ' reset because each one sums over every DatiRitenuta block.
                documentTotal = Val(body.DatiGenerali.DatiGeneraliDocumento.ImportoTotaleDocumento)
                withholdingAmount = 0
                withholdingTaxable = 0
                ' Each withholding amount is added to the total, and its taxable base is worked
                ' back from the rate. For example, 200 at 20 percent gives 200 / 0.20 = 1000. A
                ' block with a zero rate adds to the amount but not to the taxable base, and
                ' withholdingRate keeps the rate of the last block.
                For Each withholding As clsFatturaXML_Ordinaria._FatturaElettronicaBody._DatiGenerali._DatiGeneraliDocumento._DatiRitenuta In body.DatiGenerali.DatiGeneraliDocumento.DatiRitenuta
                    withholdingAmount = withholdingAmount + Val(withholding.ImportoRitenuta)
                    withholdingRate = CDec(Val(withholding.AliquotaRitenuta))
                    If withholdingRate = 0 Then
                    Else
                        withholdingTaxable = withholdingTaxable + Math.Round(CDec(Val(withholding.ImportoRitenuta)) / (withholdingRate / 100), 2)
                    End If
                Next
                ' Only the Ritenuta of the first fund block is used here, through Val. Text that
                ' does not start with a number therefore gives 0, and nothing is posted for the
                ' fund in that case.
                If body.DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale.Count > 0 Then cassaWithholdingAmount = CDec(Val(body.DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale(0).Ritenuta))

                If documentTotal = 0 Then
                    Try
                        Dim codeParts() As String = defaultVatCode.Split(" "c)
                        rows(1).Part3 = codeParts(0)
                        rowRates(1) = codeParts(0)
                        secondaryRates(1) = rowRates(1)
                    Catch ex As Exception
                    End Try
                    rows(1).Part1 = _textNineteen
                    If accountContext.DefaultCostCode.Trim() <> "" Then rows(1).Part1 = accountContext.DefaultCostCode
                    rows(1).Part2 = StringTable.GetString2(31134)
                    rows(1).Part4 = StringTable.GetString2(31134)
                End If

                documentDate = body.DatiGenerali.DatiGeneraliDocumento.Data
                supplierAccount = listaFATTURE(invoiceIndex).FTE_ORD.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.xxxCodiceConto
                supplierName = listaFATTURE(invoiceIndex).FTE_ORD.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.xxxDescrizioneConto.ToUpper()
                documentNumber = body.DatiGenerali.DatiGeneraliDocumento.Numero.Trim()
                documentInfo = StringTable.GetString2(842960) & documentDate & StringTable.GetString2(210698) & documentNumber & StringTable.GetString2(45662) & supplierName
                rowCount = 0
                secondaryCount = 0
                lineNumber = 0
                rounding = 0
                ' declaredTotal and the document-level rounding are read here. A rounding above 10
                ' in absolute value only shows a warning, and the import continues with it.
                declaredTotal = CDec(Val(body.DatiGenerali.DatiGeneraliDocumento.ImportoTotaleDocumento))
                Try
                    rounding = CDec(Val(body.DatiGenerali.DatiGeneraliDocumento.Arrotondamento))
                Catch ex As Exception
                End Try
                If Math.Abs(rounding) > 10 Then MsgBox(StringTable.GetString2(1008252) & rounding.ToString(StringTable.GetString2(1490)), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))

                '########## DATI RIEPILOGO
                For Each summary As clsFatturaXML_Ordinaria._FatturaElettronicaBody._DatiBeniServizi._DatiRiepilogo In body.DatiBeniServizi.DatiRiepilogo
                    summaryContext.VatSummary = summary
                    lineNumber = lineNumber + 1
                    ' A VAT summary whose taxable amount plus tax is zero produces no row.
                    ' lineNumber still advances, so arrRevChargeRows stays indexed by summary
                    ' position.
                    Dim summaryTotal As Decimal = CDec(Val(summary.ImponibileImporto) + Val(summary.Imposta))
                    If summaryTotal <> 0 Then
                        ' Per-summary rounding values are added up, and the sum is later compared
                        ' with the document-level Arrotondamento to size the rounding row.
                        If summary.Arrotondamento IsNot Nothing Then
                            Dim summaryRoundingValue As Double = Val(summary.Arrotondamento)
                            summaryRounding = summaryRounding + summaryRoundingValue
                        End If
                        secondaryCount = secondaryCount + 1
                        rowCount = rowCount + 1
                        rows(rowCount).Part1 = summary.xxxCodConto
                        rows(rowCount).Part7 = summary.xxxDeskAgg & Space(14)
                        rowDescriptions(rowCount) = summary.xxxDeskAgg & Space(14)
                        rows(rowCount).Part5 = summary.xxxVentilazione
                        rows(rowCount).Part2 = Str(Val(summary.ImponibileImporto))
                        rows(rowCount).Part4 = Str(Val(summary.Imposta))
                        rows(rowCount).Part3 = Mid(summary.AliquotaIVA & Space(6), 1, 6)
                        rows(rowCount).Part6 = vatSide
                        secondaryRows(secondaryCount).Part6 = vatSide
                        secondaryRows(secondaryCount).Part1 = summary.xxxCodConto
                        secondaryRows(secondaryCount).Part7 = summary.xxxDeskAgg & Space(14)
                        secondaryRows(secondaryCount).Part5 = summary.xxxVentilazione
                        secondaryRows(secondaryCount).Part2 = Str(Val(summary.ImponibileImporto))
                        secondaryRows(secondaryCount).Part4 = Str(Val(summary.Imposta))
                        secondaryRows(secondaryCount).Part3 = Mid(summary.AliquotaIVA & Space(6), 1, 6)

                        ' Same rate lookup as the simplified branch. A match replaces the VAT
                        ' column with deskIVA, but here an unmatched or blank rate does not stop
                        ' the import.
                        If Not AmountTools.AppHelpers.IsFormattedCode(summary.AliquotaIVA) Then
                            Dim vatEntry As VatCodeEntry = listaCodIVA.Find(AddressOf summaryContext.MatchesRate)
                            If vatEntry.VatCode IsNot Nothing Then
                                rows(rowCount).Part4 = vatEntry.deskIVA
                                secondaryRows(secondaryCount).Part4 = vatEntry.deskIVA
                            End If
                        End If

                        rowRates(rowCount) = New String(rows(rowCount).Part3)
                        rows(rowCount).Part6 = vatSide
                        secondaryRates(secondaryCount) = New String(secondaryRows(secondaryCount).Part3)
                        secondaryRows(secondaryCount).Part6 = vatSide

                        ' Nature buckets are updated only for rates that are not formatted codes,
                        ' so summaries carrying a formatted rate code add nothing to the totals
                        ' used by the withholding model.
                        If Not AmountTools.AppHelpers.IsFormattedCode(summary.AliquotaIVA) Then
                            Select Case Mid(summary.Natura & Space(2), 1, 2)
                                Case StringTable.GetString2(1572)
                                    natureTotal1 += Val(summary.ImponibileImporto)
                                Case StringTable.GetString2(1490)
                                    natureTotal2 += Val(summary.ImponibileImporto)
                                Case StringTable.GetString2(1510)
                                    natureTotal3 += Val(summary.ImponibileImporto)
                                Case StringTable.GetString2(1532)
                                    natureTotal4 += Val(summary.ImponibileImporto)
                                Case StringTable.GetString2(1556)
                                    natureTotal5 += Val(summary.ImponibileImporto)
                                Case StringTable.GetString2(8570)
                                    natureTotal6 += Val(summary.ImponibileImporto)
                                Case StringTable.GetString2(998150)
                                    natureTotal7 += Val(summary.ImponibileImporto)
                            End Select
                        End If

                        ' In this branch the reverse-charge labelling changes only
                        ' rowDescriptions. Part7 keeps the xxxDeskAgg text written above, so the
                        ' journal text field and the note field can differ.
                        If listaFATTURE(invoiceIndex).IsFARC Or listaFATTURE(invoiceIndex).IsFAI Or listaFATTURE(invoiceIndex).IsFAES Then
                            Dim tagPosition As Integer = rowDescriptions(rowCount).IndexOf(StringTable.GetString2(1474))
                            Dim tagText As String = ""
                            If tagPosition > 0 Then tagText = rowDescriptions(rowCount).Substring(tagPosition)
                            If listaFATTURE(invoiceIndex).arrRevChargeRows(lineNumber) = StringTable.GetString2(8578) Then
                                rowDescriptions(rowCount) = reverseChargeLabel & StringTable.GetString2(480) & tagText
                            Else
                                rowDescriptions(rowCount) = documentLabel & StringTable.GetString2(480) & tagText
                            End If
                        End If

                        ' The same non-deductible split as in the simplified branch, with the same
                        ' row-9 transit slot and the same limit. The only difference is that the
                        ' empty-description fallback here also appends the tag tail.
                        If Val(summary.xxxIndetraibile) <> 0 And Val(summary.AliquotaIVA) > 0 Then
                            hasNonDeductible = True
                            If Not (rowCount + 1 < lastRow) Then
                                MsgBox(StringTable.GetString2(1008110) & documentInfo, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                                Return StringTable.GetString2(1008530)
                            End If
                            Dim originalRate As String = Trim(New String(rows(rowCount).Part3))
                            rows(rowCount).Part3 = StringTable.GetString2(342) & Trim(New String(rows(rowCount).Part3))
                            rowRates(rowCount) = New String(rows(rowCount).Part3)
                            'dati indetraibile
                            Dim nonDeductiblePercent As Double = Val(summary.xxxIndetraibile)
                            Dim taxableAmount As Double = Val(New String(rows(rowCount).Part2))
                            Dim splitAmount As Double = Math.Round(taxableAmount * nonDeductiblePercent / 100, 2)
                            rows(rowCount).Part2 = Str(splitAmount)
                            rows(rowCount).Part4 = StringTable.GetString2(488440)
                            Dim tagPosition2 As Integer = rowDescriptions(rowCount).IndexOf(StringTable.GetString2(1474))
                            Dim tagText2 As String = ""
                            If tagPosition2 > 0 Then tagText2 = rowDescriptions(rowCount).Substring(tagPosition2)
                            rowDescriptions(rowCount) = documentLabel & StringTable.GetString2(480) & tagText2
                            If rowDescriptions(rowCount) = "" Then
                                rows(rowCount).Part7 = StringTable.GetString2(483160) & CStr(nonDeductiblePercent) & StringTable.GetString2(1458)
                                rowDescriptions(rowCount) = New String(rows(rowCount).Part7) & StringTable.GetString2(480) & tagText2
                            End If

                            Dim deductiblePercent As Double = 100 - nonDeductiblePercent
                            'qui faccio la Scissione dell'IVA
                            Dim splitVat As Double = 0
                            Dim rateCode As String = Trim(New String(rows(rowCount).Part3))
                            If UCase(Mid(rateCode, 1, 1)) = StringTable.GetString2(342) Then
                                Dim splitRate As Double = Val(rateCode.Substring(1))
                                Dim splitBase As Double = Val(New String(rows(rowCount).Part2))
                                Dim formattedSplit As Double = CDbl(Format(splitRate / 100 * splitBase, StringTable.GetString2(31146)))
                                splitVat = CDbl(AmountTools.AppHelpers.RoundAmount(CDec(formattedSplit)))
                            End If

                            Dim transitAmount As Double = Math.Round(Val(New String(rows(lastRow).Part2)) + splitVat, 2)
                            rows(lastRow).Part1 = rows(rowCount).Part1
                            rows(lastRow).Part6 = vatSide
                            rows(lastRow).Part2 = Str(transitAmount).Trim()
                            rows(lastRow).Part3 = StringTable.GetString2(386244)
                            rowRates(lastRow) = New String(rows(lastRow).Part3)
                            rows(lastRow).Part4 = StringTable.GetString2(488440)
                            tagPosition2 = rowDescriptions(lastRow).IndexOf(StringTable.GetString2(1474))
                            tagText2 = ""
                            If tagPosition2 > 0 Then tagText2 = rowDescriptions(lastRow).Substring(tagPosition2)
                            rowDescriptions(lastRow) = documentLabel & StringTable.GetString2(480) & tagText2

                            If Not (deductiblePercent = 0) Then
                                Dim nextRow As Integer = rowCount + 1
                                rows(nextRow).Part1 = rows(rowCount).Part1
                                rows(nextRow).Part6 = vatSide
                                splitAmount = Math.Round(taxableAmount * deductiblePercent / 100, 2)
                                rows(nextRow).Part3 = originalRate
                                rowRates(nextRow) = New String(rows(nextRow).Part3)
                                rows(nextRow).Part2 = Str(splitAmount)
                                Dim vatTimesTen As Double = Fix(Val(originalRate) * splitAmount * 10)
                                vatTimesTen /= 10
                                Dim roundedVat As Double = Math.Round(vatTimesTen / 100, 3)
                                Dim nextVat As Double = CDbl(AmountTools.AppHelpers.RoundAmount(CDec(roundedVat)))
                                rows(nextRow).Part4 = Str(nextVat)
                                If listaFATTURE(invoiceIndex).IsFARC Or listaFATTURE(invoiceIndex).IsFAI Or listaFATTURE(invoiceIndex).IsFAES Then
                                    tagPosition2 = rowDescriptions(nextRow).IndexOf(StringTable.GetString2(1474))
                                    tagText2 = ""
                                    If tagPosition2 > 0 Then tagText2 = rowDescriptions(nextRow).Substring(tagPosition2)
                                    If listaFATTURE(invoiceIndex).arrRevChargeRows(lineNumber) = StringTable.GetString2(8578) Then
                                        rowDescriptions(nextRow) = reverseChargeLabel & StringTable.GetString2(480) & tagText2
                                    Else
                                        rowDescriptions(nextRow) = documentLabel & StringTable.GetString2(480) & tagText2
                                    End If
                                End If
                                rowCount = rowCount + 1
                            End If
                        End If
                    End If
                Next

                'riga di arrotondamento
                If rounding <> 0 Or summaryRounding <> 0 Then
                    ' When the document and summary roundings differ, the row posts their
                    ' difference. For example, 0.02 against 0.01 gives 0.01, and 0 against 0.03
                    ' gives -0.03. When they are equal, the full document rounding is posted.
                    ' Account, text, flag and side are copied from row 1.
                    If rounding <> summaryRounding Then
                        summaryRounding = summaryRounding * -1
                        rounding = rounding + summaryRounding
                    End If
                    secondaryCount = secondaryCount + 1
                    rowCount = rowCount + 1
                    rows(rowCount).Part1 = rows(1).Part1
                    rows(rowCount).Part7 = rows(1).Part7
                    ' The rounding row's description reuses any tag tail already in its slot. The
                    ' mirror side looks up the slot at secondaryCount, which can differ from
                    ' rowCount after deductible rows were added.
                    Dim tagPosition As Integer = rowDescriptions(rowCount).IndexOf(StringTable.GetString2(1474))
                    Dim tagText As String = ""
                    If tagPosition > 0 Then tagText = rowDescriptions(rowCount).Substring(tagPosition)
                    rowDescriptions(rowCount) = StringTable.GetString2(1008360) & tagText
                    rows(rowCount).Part5 = rows(1).Part5
                    rows(rowCount).Part2 = Str(rounding)
                    rows(rowCount).Part6 = rows(1).Part6
                    secondaryRows(secondaryCount).Part6 = secondaryRows(1).Part6
                    secondaryRows(secondaryCount).Part1 = secondaryRows(1).Part1
                    secondaryRows(secondaryCount).Part7 = secondaryRows(1).Part7
                    tagPosition = rowDescriptions(secondaryCount).IndexOf(StringTable.GetString2(1474))
                    tagText = ""
                    If tagPosition > 0 Then tagText = rowDescriptions(secondaryCount).Substring(tagPosition)
                    rowDescriptions(secondaryCount) = StringTable.GetString2(1008360) & tagText
                    secondaryRows(secondaryCount).Part5 = secondaryRows(1).Part5
                    secondaryRows(secondaryCount).Part2 = Str(rounding)
                    rowRates(rowCount) = ""
                    secondaryRates(secondaryCount) = ""
                    rows(rowCount).Part3 = ""
                    secondaryRows(secondaryCount).Part3 = ""
                    ' The rounding rate comes from the first listaCodIVA entry that matches the
                    ' rounding predicate, and otherwise from the fallback predicate. If neither
                    ' matches, rate and rate copy stay empty and the VAT column keeps its blank
                    ' value.
                    Dim roundingVat As VatCodeEntry = listaCodIVA.Find(AddressOf PredicateCache.Instance.MatchRoundingCode)
                    If roundingVat.VatCode Is Nothing Then
                        roundingVat = listaCodIVA.Find(AddressOf PredicateCache.Instance.MatchFallbackCode)
                    End If
                    If roundingVat.VatCode IsNot Nothing Then
                        rows(rowCount).Part3 = roundingVat.VatCode
                        secondaryRows(secondaryCount).Part3 = roundingVat.VatCode
                        rows(rowCount).Part4 = roundingVat.deskIVA
                        secondaryRows(secondaryCount).Part4 = roundingVat.deskIVA
                    End If
                    rowRates(rowCount) = New String(rows(rowCount).Part3)
                    secondaryRates(secondaryCount) = New String(secondaryRows(secondaryCount).Part3)
                End If

                ' The last filled row is the highest slot from 1 to 50 with a non-blank account.
                ' Slots above 9 cannot be written, so this count decides whether merging is
                ' needed.
                lastFilledRow = 0
                For rowIndex As Integer = 1 To UBound(rows)
                    Dim accountCode As String = New String(rows(rowIndex).Part1).Trim()
                    If accountCode <> "" Then lastFilledRow = rowIndex
                Next

                'raggruppa le righe con la stessa aliquota
                If lastFilledRow > 9 Then
                    For currentIndex As Integer = 1 To UBound(rows) - 1
                        Dim currentAccount As String = New String(rows(currentIndex).Part1).Trim()
                        Dim currentDescription As String = rowDescriptions(currentIndex).Trim()
                        If currentAccount <> "" And Not currentDescription.StartsWith(StringTable.GetString2(6396)) Then
                            Dim firstIndex As Integer = currentIndex
                            Dim lastIndex As Integer = UBound(rows) - 1
                            For otherIndex As Integer = firstIndex To lastIndex
                                If Not (otherIndex = currentIndex) Then
                                    Dim otherAccount As String = New String(rows(otherIndex).Part1).Trim()
                                    Dim currentRate As String = New String(rows(currentIndex).Part3).Trim()
                                    Dim otherRate As String = New String(rows(otherIndex).Part3).Trim()
                                    Dim otherDescription As String = rowDescriptions(otherIndex).Trim()
                                    If otherAccount <> "" And otherRate <> "" And otherRate = currentRate And Not otherDescription.StartsWith(StringTable.GetString2(6396)) Then
                                        Dim currentTaxable As String = New String(rows(currentIndex).Part2).Trim()
                                        Dim otherTaxable As String = New String(rows(otherIndex).Part2).Trim()
                                        Dim currentVat As String = New String(rows(currentIndex).Part4).Trim()
                                        Dim otherVat As String = New String(rows(otherIndex).Part4).Trim()
                                        rows(currentIndex).Part2 = Str(Val(currentTaxable) + Val(otherTaxable)).ToCharArray()
                                        rows(currentIndex).Part4 = Str(Val(currentVat) + Val(otherVat)).ToCharArray()

                                        'fa scorrere le righe successive
                                        Dim shiftStart As Integer = otherIndex
                                        Dim shiftEnd As Integer = UBound(rows) - 1
                                        For shiftIndex As Integer = shiftStart To shiftEnd
                                            rows(shiftIndex).Part4 = rows(shiftIndex + 1).Part4
                                            rows(shiftIndex).Part2 = rows(shiftIndex + 1).Part2
                                            rows(shiftIndex).Part5 = rows(shiftIndex + 1).Part5
                                            rows(shiftIndex).Part7 = rows(shiftIndex + 1).Part7
                                            rows(shiftIndex).Part1 = rows(shiftIndex + 1).Part1
                                            rows(shiftIndex).Part6 = rows(shiftIndex + 1).Part6
                                            rows(shiftIndex).Part3 = rows(shiftIndex + 1).Part3
                                            secondaryRows(shiftIndex).Part4 = secondaryRows(shiftIndex + 1).Part4
                                            secondaryRows(shiftIndex).Part2 = secondaryRows(shiftIndex + 1).Part2
                                            secondaryRows(shiftIndex).Part5 = secondaryRows(shiftIndex + 1).Part5
                                            secondaryRows(shiftIndex).Part7 = secondaryRows(shiftIndex + 1).Part7
                                            secondaryRows(shiftIndex).Part1 = secondaryRows(shiftIndex + 1).Part1
                                            secondaryRows(shiftIndex).Part6 = secondaryRows(shiftIndex + 1).Part6
                                            secondaryRows(shiftIndex).Part3 = secondaryRows(shiftIndex + 1).Part3
                                            rowRates(shiftIndex) = rowRates(shiftIndex + 1)
                                            secondaryRates(shiftIndex) = secondaryRates(shiftIndex + 1)
                                            rowDescriptions(shiftIndex) = rowDescriptions(shiftIndex + 1)
                                        Next
                                        Dim lastSlot As Integer = UBound(rows)
                                        rows(lastSlot).Part4 = Space(9).ToCharArray()
                                        rows(lastSlot).Part2 = Space(9).ToCharArray()
                                        rows(lastSlot).Part5 = Space(1).ToCharArray()
                                        rows(lastSlot).Part7 = Space(10).ToCharArray()
                                        rows(lastSlot).Part1 = Space(7).ToCharArray()
                                        rows(lastSlot).Part6 = Space(1).ToCharArray()
                                        rows(lastSlot).Part3 = Space(6).ToCharArray()
                                        secondaryRows(lastSlot).Part4 = Space(9).ToCharArray()
                                        secondaryRows(lastSlot).Part2 = Space(9).ToCharArray()
                                        secondaryRows(lastSlot).Part5 = Space(1).ToCharArray()
                                        secondaryRows(lastSlot).Part7 = Space(10).ToCharArray()
                                        secondaryRows(lastSlot).Part1 = Space(7).ToCharArray()
                                        secondaryRows(lastSlot).Part6 = Space(1).ToCharArray()
                                        secondaryRows(lastSlot).Part3 = Space(6).ToCharArray()
                                        secondaryRates(lastSlot) = Space(10).ToCharArray()
                                        rowRates(lastSlot) = Space(10).ToCharArray()
                                        rowDescriptions(lastSlot) = Space(10).ToCharArray()
                                        ' The loop variable is stepped back so the slot that just
                                        ' received the next row is checked again, and two further
                                        ' rows of the same rate are both folded in.
                                        otherIndex = otherIndex - 1
                                    End If
                                End If
                            Next
                        End If
                    Next

                    ' The fill count is taken again after merging. If distinct rates still need
                    ' more than nine slots, the next check refuses the document.
                    lastFilledRow = 0
                    For rowIndex As Integer = 1 To UBound(rows)
                        Dim accountCode As String = New String(rows(rowIndex).Part1).Trim()
                        If accountCode <> "" Then lastFilledRow = rowIndex
                    Next
                End If

                ' Ten or more rows after merging cannot fit the nine posting fields, so a critical
                ' message names the document and the cancel code is returned before anything is
                ' written.
                If lastFilledRow > 9 Then
                    Dim documentReference As String = StringTable.GetString2(1008394) & documentNumber & StringTable.GetString2(480) & supplierName
                    If isCreditNote Then documentReference = StringTable.GetString2(686760) & documentNumber & StringTable.GetString2(480) & supplierName
                    MsgBox(StringTable.GetString2(902724) & documentReference & StringTable.GetString2(1008404), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                    Return StringTable.GetString2(1008530)
                End If

                '########## SCADENZE
                dueTotal = 0
                ' Each DettaglioPagamento in every DatiPagamento block becomes one due line. The
                ' description uses the credit-note or invoice wording, and dueTotal is the sum of
                ' ImportoPagamento.
                If body.DatiPagamento.Count > 0 Then
                    Dim paymentMatch As PaymentState = Nothing
                    For Each payment As clsFatturaXML_Ordinaria._FatturaElettronicaBody._DatiPagamento In body.DatiPagamento
                        For Each detail As clsFatturaXML_Ordinaria._FatturaElettronicaBody._DatiPagamento._DettaglioPagamento In payment.DettaglioPagamento
                            paymentMatch = New PaymentState(paymentMatch)
                            Dim dueLine As New InvoiceLine
                            dueLine.DueDate = detail.DataScadenzaPagamento
                            ' An empty due date, or one that IsDate does not accept, falls back to
                            ' the document date, which gives that line zero days from the invoice.
                            If dueLine.DueDate = "" Or Not IsDate(dueLine.DueDate) Then dueLine.DueDate = documentDate
                            If isCreditNote Then
                                dueLine.Description = StringTable.GetString2(1008220) & documentNumber & StringTable.GetString2(480) & supplierName
                            Else
                                dueLine.Description = StringTable.GetString2(1008236) & documentNumber & StringTable.GetString2(480) & supplierName
                            End If
                            dueLine.Amount = Val(detail.ImportoPagamento)
                            dueTotal += dueLine.Amount
                            ' The dates are split by position: characters 7 to 10 are the year, 4
                            ' to 5 the month and 1 to 2 the day. A string in another layout throws
                            ' here, and no Try protects this loop.
                            Dim dueDate As New DateTime(CInt(dueLine.DueDate.Substring(6, 4)), CInt(dueLine.DueDate.Substring(3, 2)), CInt(dueLine.DueDate.Substring(0, 2)))
                            Dim invoiceDate As New DateTime(CInt(documentDate.Substring(6, 4)), CInt(documentDate.Substring(3, 2)), CInt(documentDate.Substring(0, 2)))
                            dueLine.DaysFromInvoice = CInt(DateDiff(StringTable.GetString2(98066), invoiceDate, dueDate))
                            ' The default bank account is the payment-code box. When
                            ' ModalitaPagamento is non-blank, the first grid payment code accepted
                            ' by StartsWithPrefix with a non-blank cost code replaces it, and the
                            ' mode itself is saved on the line.
                            dueLine.BankCode = txtCodPagamento.Text.Trim().ToUpper()
                            Dim iban As String = detail.IBAN.Trim().ToUpper()
                            paymentMatch.Prefix = detail.ModalitaPagamento.Trim().ToUpper()
                            Dim codeIndex As Integer = -1
                            dueLine.BankCode = txtCodPagamento.Text.Trim()
                            If codeIndex < 0 And paymentMatch.Prefix <> "" Then
                                codeIndex = paymentCodes.FindIndex(AddressOf paymentMatch.StartsWithPrefix)
                                If codeIndex >= 0 AndAlso paymentCodes(codeIndex).CostCode.Trim() <> "" Then dueLine.BankCode = paymentCodes(codeIndex).CostCode
                            End If
                            dueLine.PaymentMode = paymentMatch.Prefix
                            dueLines.Add(dueLine)
                        Next
                    Next
                Else
                    ' With no payment data, a due line is built only when both the due-date option
                    ' and the schedule option are on. It is dated on the document date for the
                    ' total minus the withholding, with the fund withholding not subtracted. Its
                    ' account comes from the default cost box or the grid code matching entry
                    ' 852678.
                    If rbScadenzario.Checked And chkScadenze.Checked Then
                        Try
                            Dim dueDateMatch As New DueDateState(Nothing)
                            Dim dueLine As New InvoiceLine
                            dueLine.DueDate = documentDate
                            If isCreditNote Then
                                dueLine.Description = StringTable.GetString2(1008220) & documentNumber & StringTable.GetString2(480) & supplierName
                            Else
                                dueLine.Description = StringTable.GetString2(1008236) & documentNumber & StringTable.GetString2(480) & supplierName
                            End If
                            dueTotal = documentTotal - CDbl(withholdingAmount)
                            dueLine.Amount = dueTotal
                            Dim dueDate As New DateTime(CInt(dueLine.DueDate.Substring(6, 4)), CInt(dueLine.DueDate.Substring(3, 2)), CInt(dueLine.DueDate.Substring(0, 2)))
                            Dim invoiceDate As New DateTime(CInt(documentDate.Substring(6, 4)), CInt(documentDate.Substring(3, 2)), CInt(documentDate.Substring(0, 2)))
                            dueLine.DaysFromInvoice = CInt(DateDiff(StringTable.GetString2(98066), invoiceDate, dueDate))
                            dueLine.BankCode = txtCodCostoPred.Text.Trim().ToUpper()
                            dueDateMatch.Value = StringTable.GetString2(852678)
                            Dim codeIndex As Integer = -1
                            codeIndex = paymentCodes.FindIndex(AddressOf dueDateMatch.EqualsValue)
                            If codeIndex >= 0 AndAlso paymentCodes(codeIndex).CostCode.Trim() <> "" Then dueLine.BankCode = paymentCodes(codeIndex).CostCode
                            dueLines.Add(dueLine)
                        Catch ex As Exception
                            MsgBox(StringTable.GetString2(1008544) & ex.Message, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                        End Try
                    End If
                End If

                '########## RITENUTE E CASSA PREVIDENZIALE
                Try
                    ' hasWithholding and the cause come from the first withholding block with a
                    ' positive amount. Fund contribution, taxable and withholding are summed over
                    ' all fund blocks only in that case, and an error here is shown but does not
                    ' stop the import.
                    Dim withholdingFound As Boolean = False
                    For Each withholding As clsFatturaXML_Ordinaria._FatturaElettronicaBody._DatiGenerali._DatiGeneraliDocumento._DatiRitenuta In body.DatiGenerali.DatiGeneraliDocumento.DatiRitenuta
                        If Val(withholding.ImportoRitenuta) > 0 Then
                            hasWithholding = True
                            withholdingCause = withholding.CausalePagamento.TrimEnd()
                            withholdingFound = True
                            Exit For
                        End If
                    Next
                    If withholdingFound Then
                        For Each cassa As clsFatturaXML_Ordinaria._FatturaElettronicaBody._DatiGenerali._DatiGeneraliDocumento._DatiCassaPrevidenziale In body.DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale
                            cassaContribution += Val(cassa.ImportoContributoCassa)
                            cassaTaxable += Val(cassa.ImponibileCassa)
                            cassaWithholding += Val(cassa.Ritenuta)
                        Next
                    End If
                Catch ex As Exception
                    MsgBox(ex.Message, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                End Try
                body = Nothing
            End If

            ' Without a description, one is built from the credit-note or invoice prefix, eleven
            ' spaces and the supplier name. Both branches leave journalDescription empty at this
            ' point, so this always runs.
            If journalDescription = "" Or journalDescription Is Nothing Then
                If isCreditNote Then
                    journalDescription = StringTable.GetString2(686760) & Space(11) & supplierName
                Else
                    journalDescription = StringTable.GetString2(1008394) & Space(11) & supplierName
                End If
            End If
            ' Characters 4 to 14 of the padded description are replaced by the document number,
            ' left-aligned in ten characters and followed by the separator entry. Text from
            ' character 15 onward is kept. For example, number 123 becomes "123" plus seven spaces
            ' and the separator.
            Dim numberPart As String = Strings.Right(Space(10) & documentNumber, 10)
            Dim paddedDescription As String = journalDescription & Space(30)
            numberPart = Mid(Trim(numberPart) & Space(10), 1, 10) & StringTable.GetString2(480)
            journalDescription = Mid(paddedDescription, 1, 3) & numberPart & Mid(paddedDescription, 15, Len(paddedDescription) - 14)

            'documento gia' registrato?
            Dim existingRecord As String = LookupTagValue(supplierAccount, registerCode, documentNumber, journalDescription)
            ' LookupTagValue gets the supplier, register, number and description. A non-empty
            ' result shows the existing record, and answering No returns the cancel code. The
            ' default button is No.
            If existingRecord <> "" Then
                If MsgBox(StringTable.GetString2(1008572) & AmountFormatter.NormalizeTextSafe(existingRecord) & StringTable.GetString2(1866) & supplierAccount & StringTable.GetString2(480) & supplierName & StringTable.GetString2(202006) & documentNumber & StringTable.GetString2(1008694), MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.No Then
                    Return StringTable.GetString2(1008530)
                End If
            End If

            ' The registration date defaults to the document date. The manual and receipt-date
            ' radio buttons override it, and receipt wins if both are checked because it is tested
            ' last. Competence always equals the registration date, and the competence year is
            ' characters 7 to 10.
            registrationDate = documentDate
            If RB_DataManuale.Checked Then registrationDate = txtDataReg.Text
            If RB_DataRicezione.Checked Then registrationDate = listaFATTURE(invoiceIndex).DATARICEZIONE
            competenceDate = registrationDate
            competenceYear = Mid(competenceDate, 7, 4)

            ' A document whose withholdings exceed its total is refused. The exception is when
            ' both are negative, as for credit amounts: a total of -200 with a withholding of -100
            ' passes with a warning. A total of 100 with a withholding of 150 is blocked.
            If withholdingAmount + cassaWithholdingAmount > documentTotal And withholdingAmount + cassaWithholdingAmount <> 0 Then
                Dim blockImport As Boolean = True
                If documentTotal < 0 And withholdingAmount + cassaWithholdingAmount < 0 Then
                    blockImport = False
                    MsgBox(StringTable.GetString2(1008784) & documentKind & StringTable.GetString2(1008838) & documentTotal.ToString() & StringTable.GetString2(1008886) & documentInfo, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                End If
                If blockImport Then
                    MsgBox(StringTable.GetString2(1008986) & documentInfo, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                    Return StringTable.GetString2(1008530)
                End If
            End If

            ' If either date fails IsDate, a dialog is shown and the error code is kept. When both
            ' fail, the document-date message wins because it is assigned last.
            If Not IsDate(registrationDate) Or Not IsDate(documentDate) Then
                Dim dateDialog As New Dialogs.MessageDialog
                If Not IsDate(registrationDate) Then dateDialog.lblTesto.Text = StringTable.GetString2(1009176) & documentInfo
                If Not IsDate(documentDate) Then dateDialog.lblTesto.Text = StringTable.GetString2(1009306) & documentInfo
                dateDialog.ShowDialog(Me)
                result = StringTable.GetString2(1002764)
            Else
                Dim documentDateText As String = documentDate
                Dim registrationDateText As String = registrationDate
                ' The registration date is first compared with AppState.CurrencySymbol; a result
                ' of 1 refuses the import. CheckAgainstConfiguredDates then gives 3 for a date
                ' outside the configured period, which also refuses it.
                Calculations.DateChecks.IsSecondDateEarlier(registrationDateText, AppState.CurrencySymbol, dateCheckResult)
                If dateCheckResult = 1 Then
                    MsgBox(StringTable.GetString2(1009432) & registrationDateText & StringTable.GetString2(1009504) & AppState.CurrencySymbol & StringTable.GetString2(1009590), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                    result = StringTable.GetString2(1002764)
                Else
                    Calculations.DateChecks.CheckAgainstConfiguredDates(registrationDateText, dateCheckResult)
                    If dateCheckResult = 3 Then
                        MsgBox(StringTable.GetString2(1009600) & registrationDate & StringTable.GetString2(1009782) & AppState.DisplayFooterText & StringTable.GetString2(480) & AppState.PeriodEndText & StringTable.GetString2(1009816), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                        result = StringTable.GetString2(1002764)
                    Else
                        ' When the document date and registration date compare as 1, the user is
                        ' asked; answering Yes stops the import with the error code. A non-blank
                        ' _textFour is compared with the registration date the same way, and there
                        ' answering No stops it.
                        Calculations.DateChecks.IsSecondDateEarlier(documentDateText, registrationDateText, dateCheckResult)
                        If dateCheckResult = 1 Then
                            If MsgBox(StringTable.GetString2(1009884), MsgBoxStyle.YesNo Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                                Return StringTable.GetString2(1002764)
                            End If
                        End If
                        If Trim(_textFour) <> "" Then
                            Calculations.DateChecks.IsSecondDateEarlier(_textFour, registrationDateText, dateCheckResult)
                            If dateCheckResult = 1 Then
                                If MsgBox(StringTable.GetString2(1009432) & registrationDateText & StringTable.GetString2(492278) & _textFour & StringTable.GetString2(492344), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.No Then
                                    Return StringTable.GetString2(1002764)
                                End If
                            End If
                        End If

                        ' Both the supplier account and the row-1 account must have at least seven
                        ' characters after trimming, because the journal fields take exactly seven
                        ' characters of account.
                        If Trim(supplierAccount) = "" Or Len(Trim(supplierAccount)) < 7 Then
                            MsgBox(StringTable.GetString2(1010032) & documentInfo, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                            result = StringTable.GetString2(1002764)
                        Else
                            If Trim(New String(rows(1).Part1)) = "" Or Len(Trim(New String(rows(1).Part1))) < 7 Then
                                MsgBox(StringTable.GetString2(1010126) & documentInfo, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                                result = StringTable.GetString2(1002764)
                            Else
                                Dim checkRegistrationDate As String = registrationDate
                                Dim checkCompetenceDate As String = competenceDate
                                Calculations.DateChecks.IsSecondDateEarlier(checkRegistrationDate, checkCompetenceDate, dateCheckResult)
                                If dateCheckResult = 1 Then
                                    MsgBox(StringTable.GetString2(1010218) & documentInfo, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                                    result = StringTable.GetString2(1002764)
                                Else
                                    Dim totalVat As Double = 0
                                    Dim totalTaxable As Double = 0
                                    Dim totalTaxableWithRate As Double = 0
                                    ' Any row from 1 to 9 whose taxable amount exceeds
                                    ' AppState.Increment stops the import. Rows whose rate copy
                                    ' parses as non-zero add to totalVat and totalTaxableWithRate,
                                    ' and every row adds to totalTaxable.
                                    For rowIndex As Integer = 1 To 9
                                        If Math.Round(Val(New String(rows(rowIndex).Part2)), 2) > AppState.Increment Then
                                            MsgBox(StringTable.GetString2(134112) & AppState.Increment & StringTable.GetString2(1866) & documentInfo, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                                            Return StringTable.GetString2(1002764)
                                        End If
                                        If Not (Val(rowRates(rowIndex)) = 0) Then
                                            Dim rowVat As Double = Math.Round(Val(New String(rows(rowIndex).Part4)), 2)
                                            Dim rowTaxable As Double = Math.Round(Val(New String(rows(rowIndex).Part2)), 2)
                                            totalVat = Math.Round(totalVat + rowVat, 2)
                                            totalTaxableWithRate = Math.Round(totalTaxableWithRate + rowTaxable, 2)
                                        End If
                                        totalTaxable += Math.Round(Val(New String(rows(rowIndex).Part2)), 2)
                                    Next

                                    If documentTotal > AppState.Increment Then
                                        MsgBox(StringTable.GetString2(134112) & AppState.Increment & StringTable.GetString2(1866) & documentInfo, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                                        result = StringTable.GetString2(1002764)
                                    Else
                                        ' After a non-deductible split, a gap under 0.5 between
                                        ' the document total and the row totals is pushed onto row
                                        ' 9 if it holds the transit rate. Otherwise it goes onto
                                        ' the first row whose rate is not a formatted code. For
                                        ' example, 1220 against 1000 + 219.99 adds 0.01.
                                        If hasNonDeductible Then
                                            Dim roundingDifference As Double = Math.Round(documentTotal - (totalVat + totalTaxable), 2)
                                            If Math.Abs(roundingDifference) < 0.5 Then
                                                If rowRates(9).StartsWith(StringTable.GetString2(386244)) Then
                                                    rows(9).Part2 = Str(Val(New String(rows(9).Part2)) + roundingDifference)
                                                    totalTaxable += roundingDifference
                                                Else
                                                    For adjustIndex As Integer = 1 To 9
                                                        If Not AmountTools.AppHelpers.IsFormattedCode(rowRates(adjustIndex)) Then
                                                            rows(adjustIndex).Part2 = Str(Val(New String(rows(adjustIndex).Part2)) + roundingDifference)
                                                            totalTaxable += roundingDifference
                                                            Exit For
                                                        End If
                                                    Next
                                                End If
                                            End If
                                        End If
                                        ' From here on documentTotal is the sum of the rows, not
                                        ' the XML total, so every later posting, withholding net
                                        ' and settlement amount balances with the written rows.
                                        documentTotal = Math.Round(totalVat + totalTaxable, 2)

                                        Dim emptyField As String = ""
                                        ' The flag starts at entry 360 and becomes entry 58 for
                                        ' FAI, 100 for FARC or 396 for FAES. FAES wins if several
                                        ' are set, and flags 58 and 100 later remove VAT from the
                                        ' net amounts.
                                        Dim documentFlag As String = StringTable.GetString2(360)
                                        If listaFATTURE(invoiceIndex).IsFAI Then documentFlag = StringTable.GetString2(58)
                                        If listaFATTURE(invoiceIndex).IsFARC Then documentFlag = StringTable.GetString2(100)
                                        If listaFATTURE(invoiceIndex).IsFAES Then documentFlag = StringTable.GetString2(396)
                                        Dim protocol As String = StringTable.GetString2(894)
                                        Dim grandAmount As Double = 0
                                        Dim protocolNumber As String = ""
                                        Dim lastProtocolText As String
                                        Dim originalProtocol As String
                                        Dim protocolCopy As String
                                        Dim documentDateDigits As String
                                        Dim registrationDateDigits As String
                                        Dim accountPart As String
                                        Dim amountPart As String
                                        Dim sidePart As String
                                        Dim textPart As String
                                        Dim flagPart As String
                                        Dim sidePart2 As String
                                        Dim textPart2 As String
                                        Dim fieldName As String

                                        '########## PRIMA NOTA
                                        If Data.BatchRunner.OpenJournal(StringTable.GetString2(70), True) Then
                                            Apollo.ApolloAPI.sx_GoBottom()
                                            If Apollo.ApolloAPI.sx_Eof() = 0 Then
                                                lastProtocolText = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134854))
                                                protocol = AmountFormatter.NormalizeTextSafe(lastProtocolText)
                                            End If
                                            protocol = AmountFormatter.IncrementWithLimits(protocol)
                                            If protocol = StringTable.GetString2(30804) Then
                                                Apollo.ApolloAPI.sx_Close()
                                                Return StringTable.GetString2(1002764)
                                            End If
                                            originalProtocol = protocol
                                            protocolCopy = protocol
                                            protocolNumber = AmountFormatter.FormatNumberText(protocol)
                                            Apollo.ApolloAPI.sx_AppendBlank()
                                            ' The dates are stored as eight digits: day, month and
                                            ' four-digit year taken from positions 1-2, 4-5 and
                                            ' 7-10, with the separators dropped.
                                            documentDateDigits = Mid(documentDateText, 1, 2) & Mid(documentDateText, 4, 2) & Mid(documentDateText, 7, 4)
                                            registrationDateDigits = Mid(registrationDateText, 1, 2) & Mid(registrationDateText, 4, 2) & Mid(registrationDateText, 7, 4)
                                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(protocolNumber))
                                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(documentDateDigits))
                                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(registrationDateDigits))
                                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(journalDescription))
                                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(registerCode))
                                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134916), 1024, ByteConverter.ToDefaultBytes(documentFlag))
                                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(94606), 1024, ByteConverter.ToDefaultBytes(emptyField))
                                            ' The supplier line is seven characters of account,
                                            ' nine of formatted amount and one side character. Its
                                            ' amount is totalVat + totalTaxable, which equals the
                                            ' recomputed documentTotal.
                                            accountPart = Mid(supplierAccount, 1, 7)
                                            grandAmount = Math.Round(totalVat + totalTaxable, 2)
                                            amountPart = Mid(Trim(AmountFormatter.FormatCheckAmount(Str(grandAmount), 9)) & Space(9), 1, 9)
                                            sidePart = Mid(customerSide, 1, 1)
                                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135150), 1024, ByteConverter.ToDefaultBytes(accountPart & amountPart & sidePart))
                                            ' Only rows 1 to 9 are written. Each 32-character
                                            ' field is account (7), amount (9), side (1), text
                                            ' (14) and flag (1), and the matching note field
                                            ' receives the row description.
                                            For fieldIndex As Integer = 1 To 9
                                                accountPart = Mid(New String(rows(fieldIndex).Part1), 1, 7)
                                                amountPart = Mid(Trim(AmountFormatter.FormatCheckAmount(New String(rows(fieldIndex).Part2), 9)) & Space(9), 1, 9)
                                                sidePart = Mid(New String(rows(fieldIndex).Part6), 1, 1)
                                                textPart = Mid(New String(rows(fieldIndex).Part7), 1, 14)
                                                flagPart = Mid(New String(rows(fieldIndex).Part5), 1, 1)
                                                fieldName = StringTable.GetString2(134930) & Trim(Str(fieldIndex))
                                                Apollo.ApolloAPI.sx_Replace(fieldName, 1024, ByteConverter.ToDefaultBytes(accountPart & amountPart & sidePart & textPart & flagPart))
                                                Dim noteField As String = StringTable.GetString2(134940) & Trim(Str(fieldIndex))
                                                Apollo.ApolloAPI.sx_Replace(noteField, 1024, ByteConverter.ToDefaultBytes(rowDescriptions(fieldIndex)))
                                            Next
                                            ' The VAT line posts totalVat to the purchase or
                                            ' deferred VAT account on vatSide, with the first 14
                                            ' characters of the journal description as its text.
                                            accountPart = Mid(vatAccount, 1, 7)
                                            amountPart = Mid(Trim(AmountFormatter.FormatCheckAmount(Str(totalVat), 9)) & Space(9), 1, 9)
                                            sidePart = Mid(vatSide, 1, 1)
                                            textPart = Mid(journalDescription, 1, 14)
                                            flagPart = StringTable.GetString2(360)
                                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134958), 1024, ByteConverter.ToDefaultBytes(accountPart & amountPart & sidePart & textPart & flagPart))
                                            ' The register number minus AppState.HeaderRowHeight
                                            ' is stored numerically on the journal record. The
                                            ' same difference is written as text on the second VAT
                                            ' record.
                                            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(134974), registerNumber - AppState.HeaderRowHeight)
                                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.LastIndexThird)
                                            Apollo.ApolloAPI.sx_Close()
                                        Else
                                            Return StringTable.GetString2(1002764)
                                        End If

                                        Dim modeResult As Integer = 0
                                        ' A mode result of 3 stops before the VAT register is
                                        ' written. The journal entry appended above is kept as it
                                        ' stands, and the function returns the error code.
                                        ModeRouting.ModeRouter.ApplyMode(registerNumber, modeResult, StringTable.GetString2(70))
                                        If modeResult = 3 Then
                                            Apollo.ApolloAPI.sx_Close()
                                            result = StringTable.GetString2(1002764)
                                        Else
                                            '########## REGISTRO IVA
                                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                                            Apollo.ApolloAPI.sx_GoBottom()
                                            Dim sequenceText As String = ""
                                            ' The next VAT register sequence is the last record's
                                            ' value plus one, or 1 on an empty table, because Val
                                            ' of an empty string is 0.
                                            If Apollo.ApolloAPI.sx_Eof() = 0 Then sequenceText = AmountFormatter.NormalizeTextSafe(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135010)))
                                            sequenceText = CStr(Val(sequenceText) + 1)
                                            Dim competenceMonth As String
                                            ' When the competence year is later than the
                                            ' registration year, the month is shifted by 12; month
                                            ' 02 becomes 14 and is formatted with entry 498.
                                            ' Otherwise the two month digits are used as they are.
                                            If Val(Mid(competenceDate, 7, 4)) > Val(Mid(registrationDate, 7, 4)) Then
                                                competenceMonth = (Val(Mid(competenceDate, 4, 2)) + 12).ToString(StringTable.GetString2(498))
                                            Else
                                                competenceMonth = Mid(competenceDate, 4, 2)
                                            End If
                                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                                            Apollo.ApolloAPI.sx_AppendBlank()
                                            documentDateDigits = Mid(documentDateText, 1, 2) & Mid(documentDateText, 4, 2) & Mid(documentDateText, 7, 4)
                                            ' In the VAT register the registration-date field is
                                            ' filled from competenceDate, while the journal record
                                            ' used registrationDate.
                                            registrationDateDigits = Mid(competenceDate, 1, 2) & Mid(competenceDate, 4, 2) & Mid(competenceDate, 7, 4)
                                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135010), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumber(sequenceText)))
                                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(protocolNumber))
                                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135022), 1024, ByteConverter.ToDefaultBytes(documentNumber))
                                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(documentDateDigits))
                                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(registrationDateDigits))
                                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(journalDescription))
                                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135036), 1024, ByteConverter.ToDefaultBytes(competenceMonth))
                                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135108), 1024, ByteConverter.ToDefaultBytes(competenceYear))
                                            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(91512), CDbl(withholdingAmount))
                                            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(490670), CDbl(withholdingTaxable))
                                            ' The register-type field is entry 64 or 106 when
                                            ' registerType equals one of them, and the separator
                                            ' entry 480 otherwise.
                                            If registerType = StringTable.GetString2(64) Then
                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135128), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(64)))
                                            ElseIf registerType = StringTable.GetString2(106) Then
                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135128), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(106)))
                                            Else
                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135128), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
                                            End If
                                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(490652), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
                                            accountPart = Mid(supplierAccount, 1, 7)
                                            grandAmount = Math.Round(totalVat + totalTaxable, 2)
                                            amountPart = Mid(Trim(AmountFormatter.FormatCheckAmount(Str(grandAmount), 9)) & Space(9), 1, 9)
                                            sidePart = Mid(customerSide, 1, 1)
                                            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135150), 1024, ByteConverter.ToDefaultBytes(accountPart & amountPart & sidePart))
                                            ' The VAT register fields are 44 characters: account
                                            ' (7), amount (9), rate (3), VAT (9), flag (1), side
                                            ' (1) and text (14). When both the rate and the VAT
                                            ' parse as zero, the raw VAT column text is kept, such
                                            ' as a deskIVA description, instead of a formatted
                                            ' amount.
                                            For fieldIndex As Integer = 1 To 9
                                                accountPart = Mid(New String(rows(fieldIndex).Part1), 1, 7)
                                                amountPart = Mid(Trim(AmountFormatter.FormatCheckAmount(New String(rows(fieldIndex).Part2), 9)) & Space(9), 1, 9)
                                                sidePart = Mid(Trim(New String(rows(fieldIndex).Part3)) & Space(3), 1, 3)
                                                If Val(rowRates(fieldIndex)) = 0 And Val(New String(rows(fieldIndex).Part4)) = 0 Then
                                                    textPart = Mid(Trim(New String(rows(fieldIndex).Part4)) & Space(9), 1, 9)
                                                Else
                                                    textPart = Mid(Trim(AmountFormatter.FormatCheckAmount(New String(rows(fieldIndex).Part4), 9)) & Space(9), 1, 9)
                                                End If
                                                flagPart = Mid(New String(rows(fieldIndex).Part5), 1, 1)
                                                sidePart2 = Mid(New String(rows(fieldIndex).Part6), 1, 1)
                                                textPart2 = Mid(New String(rows(fieldIndex).Part7), 1, 14)
                                                fieldName = StringTable.GetString2(134930) & Trim(Str(fieldIndex))
                                                Apollo.ApolloAPI.sx_Replace(fieldName, 1024, ByteConverter.ToDefaultBytes(accountPart & amountPart & sidePart & textPart & flagPart & sidePart2 & textPart2))
                                                Dim rateField As String = StringTable.GetString2(135162) & Trim(Str(fieldIndex))
                                                Dim rateValue As String = Mid(Trim(rowRates(fieldIndex)) & Space(6), 1, 6)
                                                Apollo.ApolloAPI.sx_Replace(rateField, 1024, ByteConverter.ToDefaultBytes(rateValue))
                                            Next
                                            Apollo.ApolloAPI.sx_Commit()
                                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                                            Apollo.ApolloAPI.sx_Close()

                                            ' In read-only state the journal protocol is queued in
                                            ' PendingRecords with the archive document type, to be
                                            ' handled outside this function.
                                            If AppState.IsReadOnly Then
                                                Dim pendingEntry As New DataFileTools.FileHelper.RecordEntry
                                                pendingEntry.Title = protocolCopy
                                                pendingEntry.Detail = StringTable.GetString2(342)
                                                pendingEntry.Note = AppState.ArchiveDocumentType
                                                PendingRecords.Add(pendingEntry)
                                            End If

                                            ' Invoices flagged FAI or FARC get extra records from
                                            ' WriteFatturaRecords and FAES ones from
                                            ' ExportFatturaRecords, all fed with the finished
                                            ' rows, totals and protocol number.
                                            If listaFATTURE(invoiceIndex).IsFAI Then WriteFatturaRecords(invoiceIndex, bodyIndex, documentDate, registrationDate, competenceDate, registerIndex, registerType, isCreditNote, documentNumber, competenceMonth, supplierAccount, supplierName, documentTotal, totalVat, rows, rowRates, rowDescriptions, protocolNumber)
                                            If listaFATTURE(invoiceIndex).IsFARC Then WriteFatturaRecords(invoiceIndex, bodyIndex, documentDate, registrationDate, competenceDate, registerIndex, registerType, isCreditNote, documentNumber, competenceMonth, supplierAccount, supplierName, documentTotal, totalVat, rows, rowRates, rowDescriptions, protocolNumber)
                                            If listaFATTURE(invoiceIndex).IsFAES Then ExportFatturaRecords(invoiceIndex, bodyIndex, documentDate, registrationDate, competenceDate, registerIndex, registerType, isCreditNote, documentNumber, competenceMonth, supplierAccount, supplierName, documentTotal, totalVat, rows, rowRates, rowDescriptions, protocolNumber)

                                            ' Deferred-VAT registrations (register type entry 64)
                                            ' add a second record in the table opened by
                                            ' ScanBetaTags. It carries the journal protocol,
                                            ' ClientNote, the register number as text and the same
                                            ' row fields, with the protocol and sequence fields
                                            ' left blank.
                                            If registerType = StringTable.GetString2(64) Then
                                                If Data.BatchRunner.ScanBetaTags(StringTable.GetString2(70), True) Then
                                                    Apollo.ApolloAPI.sx_AppendBlank()
                                                    documentDateDigits = Mid(documentDateText, 1, 2) & Mid(documentDateText, 4, 2) & Mid(documentDateText, 7, 4)
                                                    registrationDateDigits = Mid(competenceDate, 1, 2) & Mid(competenceDate, 4, 2) & Mid(competenceDate, 7, 4)
                                                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135182), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(protocol)))
                                                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135200), 1024, ByteConverter.ToDefaultBytes(AppState.ClientNote))
                                                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135216), 1024, ByteConverter.ToDefaultBytes(Str(registerNumber - AppState.HeaderRowHeight)))
                                                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(""))
                                                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135010), 1024, ByteConverter.ToDefaultBytes(""))
                                                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135022), 1024, ByteConverter.ToDefaultBytes(documentNumber))
                                                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(documentDateDigits))
                                                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(registrationDateDigits))
                                                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(journalDescription))
                                                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135036), 1024, ByteConverter.ToDefaultBytes(competenceMonth))
                                                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135108), 1024, ByteConverter.ToDefaultBytes(competenceYear))
                                                    accountPart = Mid(supplierAccount, 1, 7)
                                                    amountPart = Mid(Trim(AmountFormatter.FormatCheckAmount(Str(totalTaxable + totalVat), 9)) & Space(9), 1, 9)
                                                    sidePart = Mid(customerSide, 1, 1)
                                                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135150), 1024, ByteConverter.ToDefaultBytes(accountPart & amountPart & sidePart))
                                                    accountPart = Mid(vatAccount, 1, 7)
                                                    amountPart = Mid(Trim(AmountFormatter.FormatCheckAmount(Str(totalVat), 9)) & Space(9), 1, 9)
                                                    sidePart = Mid(vatSide, 1, 1)
                                                    textPart = Mid(journalDescription, 1, 14)
                                                    flagPart = StringTable.GetString2(360)
                                                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134958), 1024, ByteConverter.ToDefaultBytes(accountPart & amountPart & sidePart & textPart & flagPart))
                                                    For fieldIndex As Integer = 1 To 9
                                                        accountPart = Mid(New String(rows(fieldIndex).Part1), 1, 7)
                                                        amountPart = Mid(Trim(AmountFormatter.FormatCheckAmount(New String(rows(fieldIndex).Part2), 9)) & Space(9), 1, 9)
                                                        sidePart = Mid(Trim(New String(rows(fieldIndex).Part3)) & Space(3), 1, 3)
                                                        If Val(rowRates(fieldIndex)) = 0 And Val(New String(rows(fieldIndex).Part4)) = 0 Then
                                                            textPart = Mid(Trim(New String(rows(fieldIndex).Part4)) & Space(9), 1, 9)
                                                        Else
                                                            textPart = Mid(Trim(AmountFormatter.FormatCheckAmount(New String(rows(fieldIndex).Part4), 9)) & Space(9), 1, 9)
                                                        End If
                                                        flagPart = Mid(New String(rows(fieldIndex).Part5), 1, 1)
                                                        sidePart2 = Mid(New String(rows(fieldIndex).Part6), 1, 1)
                                                        textPart2 = Mid(New String(rows(fieldIndex).Part7), 1, 14)
                                                        fieldName = StringTable.GetString2(134930) & Trim(Str(fieldIndex))
                                                        Apollo.ApolloAPI.sx_Replace(fieldName, 1024, ByteConverter.ToDefaultBytes(accountPart & amountPart & sidePart & textPart & flagPart & sidePart2 & textPart2))
                                                        Dim rateField As String = StringTable.GetString2(135162) & Trim(Str(fieldIndex))
                                                        Dim rateValue As String = Mid(Trim(rowRates(fieldIndex)) & Space(6), 1, 6)
                                                        Apollo.ApolloAPI.sx_Replace(rateField, 1024, ByteConverter.ToDefaultBytes(rateValue))
                                                    Next
                                                    ' Three numeric fields of the second record are
                                                    ' zeroed, and the fourth holds the full document
                                                    ' amount.
                                                    Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(492912), 0)
                                                    Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(492932), 0)
                                                    Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(492948), 0)
                                                    Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(492972), totalTaxable + totalVat)
                                                    Apollo.ApolloAPI.sx_Commit()
                                                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.BetaCursor)
                                                    Apollo.ApolloAPI.sx_Close()
                                                End If
                                            End If

                                            '########## REGISTRAZIONE RITENUTE
                                            Dim withholdingProtocol As String = ""
                                            Dim protocolShort As String = Mid(AmountFormatter.FormatNumberText(protocol) & Space(7), 1, 7)
                                            ' Withholdings are posted only when vatSide equals
                                            ' entry 64, which excludes credit notes, and when
                                            ' either withholding is positive. The withholding
                                            ' entry gets its own protocol, and the journal
                                            ' protocol is stored on it as a cross-reference.
                                            If vatSide = StringTable.GetString2(64) And (withholdingAmount > 0 Or cassaWithholdingAmount > 0) Then
                                                Dim withholdingAccount As String = supplierAccount
                                                If Data.BatchRunner.OpenJournal(StringTable.GetString2(70), True) Then
                                                    Apollo.ApolloAPI.sx_GoBottom()
                                                    lastProtocolText = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134854))
                                                    protocol = AmountFormatter.NormalizeTextSafe(lastProtocolText)
                                                    protocol = AmountFormatter.IncrementWithLimits(protocol)
                                                    If protocol = StringTable.GetString2(30804) Then
                                                        Apollo.ApolloAPI.sx_Close()
                                                        Return StringTable.GetString2(1002764)
                                                    End If
                                                    withholdingProtocol = protocol
                                                    Dim registerLabel As String = ""
                                                    Dim recordKey As String
                                                    ' The first four characters of the register code
                                                    ' pick one of four labels for the record key. A code
                                                    ' that matches none leaves the label empty.
                                                    Select Case Mid(registerCode & Space(4), 1, 4)
                                                        Case StringTable.GetString2(318564)
                                                            registerLabel = StringTable.GetString2(318382)
                                                        Case StringTable.GetString2(318576)
                                                            registerLabel = StringTable.GetString2(318390)
                                                        Case StringTable.GetString2(318588)
                                                            registerLabel = StringTable.GetString2(318398)
                                                        Case StringTable.GetString2(318600)
                                                            registerLabel = StringTable.GetString2(318406)
                                                    End Select
                                                    recordKey = ClinicLedger.LedgerOperations.BuildRecordKey(supplierName, Mid(Trim(documentNumber) & Space(8), 1, 8), registerLabel)
                                                    Apollo.ApolloAPI.sx_AppendBlank()
                                                    documentDateDigits = Mid(documentDateText, 1, 2) & Mid(documentDateText, 4, 2) & Mid(documentDateText, 7, 4)
                                                    registrationDateDigits = Mid(registrationDateText, 1, 2) & Mid(registrationDateText, 4, 2) & Mid(registrationDateText, 7, 4)
                                                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(322432), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(originalProtocol)))
                                                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(protocol)))
                                                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(documentDateDigits))
                                                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(registrationDateDigits))
                                                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(recordKey))
                                                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(279772)))
                                                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134916), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(360)))
                                                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(320126), 1024, ByteConverter.ToDefaultBytes(protocolShort))

                                                    ' The first line posts the withholding amount
                                                    ' against the supplier on side entry 64. The second
                                                    ' posts the same amount to the account held in
                                                    ' AppState.TempPath on side entry 46. Both are
                                                    ' written even when only the fund withholding is
                                                    ' positive.
                                                    accountPart = Mid(withholdingAccount, 1, 7)
                                                    amountPart = Mid(Trim(AmountFormatter.FormatCheckAmount(Str(withholdingAmount), 9)) & Space(9), 1, 9)
                                                    sidePart = StringTable.GetString2(64)
                                                    textPart = ""
                                                    flagPart = StringTable.GetString2(360)
                                                    fieldName = StringTable.GetString2(135150)
                                                    Apollo.ApolloAPI.sx_Replace(fieldName, 1024, ByteConverter.ToDefaultBytes(accountPart & amountPart & sidePart & textPart & flagPart))
                                                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135248), 1024, ByteConverter.ToDefaultBytes(""))

                                                    accountPart = AppState.TempPath
                                                    amountPart = Mid(Trim(AmountFormatter.FormatCheckAmount(Str(withholdingAmount), 9)) & Space(9), 1, 9)
                                                    sidePart = StringTable.GetString2(46)
                                                    textPart = ""
                                                    flagPart = StringTable.GetString2(360)
                                                    fieldName = StringTable.GetString2(135268)
                                                    Apollo.ApolloAPI.sx_Replace(fieldName, 1024, ByteConverter.ToDefaultBytes(accountPart & amountPart & sidePart & textPart & flagPart))
                                                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135280), 1024, ByteConverter.ToDefaultBytes(""))

                                                    ' The two fund lines are filled only when the fund
                                                    ' withholding is positive: supplier on side entry
                                                    ' 64, and the AppState.SignatureText account on side
                                                    ' entry 46. Otherwise they stay blank.
                                                    accountPart = Space(7)
                                                    amountPart = Space(9)
                                                    sidePart = StringTable.GetString2(64)
                                                    If cassaWithholdingAmount > 0 Then
                                                        accountPart = Mid(withholdingAccount, 1, 7)
                                                        amountPart = Mid(Trim(AmountFormatter.FormatCheckAmount(Str(cassaWithholdingAmount), 9)) & Space(9), 1, 9)
                                                        sidePart = StringTable.GetString2(64)
                                                    End If
                                                    textPart = ""
                                                    flagPart = StringTable.GetString2(360)
                                                    fieldName = StringTable.GetString2(589642)
                                                    Apollo.ApolloAPI.sx_Replace(fieldName, 1024, ByteConverter.ToDefaultBytes(accountPart & amountPart & sidePart & textPart & flagPart))
                                                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135248), 1024, ByteConverter.ToDefaultBytes(""))

                                                    accountPart = Space(7)
                                                    amountPart = Space(9)
                                                    sidePart = StringTable.GetString2(64)
                                                    If cassaWithholdingAmount > 0 Then
                                                        accountPart = AppState.SignatureText
                                                        amountPart = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(cassaWithholdingAmount, 9)) & Space(9), 1, 9)
                                                        sidePart = StringTable.GetString2(46)
                                                    End If
                                                    textPart = ""
                                                    flagPart = StringTable.GetString2(360)
                                                    fieldName = StringTable.GetString2(589654)
                                                    Apollo.ApolloAPI.sx_Replace(fieldName, 1024, ByteConverter.ToDefaultBytes(accountPart & amountPart & sidePart & textPart & flagPart))
                                                    Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135280), 1024, ByteConverter.ToDefaultBytes(""))
                                                    Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(134974), 0)
                                                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.LastIndexThird)
                                                    Apollo.ApolloAPI.sx_Close()
                                                End If
                                            End If

                                            ' The source record is found by IDPROG_RECORD and
                                            ' stamped with the journal protocol. When the seek
                                            ' fails, nothing is updated and the import continues.
                                            Dim recordId As String = listaFATTURE(invoiceIndex).IDPROG_RECORD
                                            Apollo.ApolloAPI.sx_Select(CShort(Data.BatchRunner.PrimaryResult))
                                            If Apollo.ApolloAPI.sx_Seek(recordId) <> 0 Then
                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(59848), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(protocolCopy)))
                                                Apollo.ApolloAPI.sx_Commit()
                                            End If

                                            ' For mode 4 the ledger gets the net amount, which is
                                            ' total minus both withholdings. For example, 1220 -
                                            ' 200 = 1020. For flags 100 and 58 the VAT is taken
                                            ' out too (1220 - 200 - 220 = 800), and the VAT part
                                            ' is posted as 0.
                                            If AppState.CacheMinutes = 4 Then
                                                Dim netAmount As Double
                                                Dim totalWithholding As Double = CDbl(withholdingAmount + cassaWithholdingAmount)
                                                Dim cassaPart As Double = CDbl(cassaWithholdingAmount)
                                                Dim withholdingPart As Double = CDbl(withholdingAmount)
                                                Dim vatPart As Double = totalVat
                                                netAmount = documentTotal - CDbl(withholdingAmount + cassaWithholdingAmount)
                                                If Mid(documentFlag & Space(1), 1, 1) = StringTable.GetString2(100) Or Mid(documentFlag & Space(1), 1, 1) = StringTable.GetString2(58) Then
                                                    vatPart = 0
                                                    netAmount = documentTotal - (CDbl(withholdingAmount + cassaWithholdingAmount) + totalVat)
                                                End If
                                                ClinicLedger.LedgerOperations.PostRecord(StringTable.GetString2(135300), AppState.ClientNote, AmountFormatter.FormatNumberText(protocolCopy), registerCode, supplierAccount, customerSide, netAmount, vatPart, totalWithholding, CDbl(withholdingTaxable), cassaPart, withholdingPart, 0)
                                            End If

                                            '########## ANAGRAFICA E MODELLO RITENUTE
                                            If hasWithholding Then
                                                If Data.BatchRunner.OpenSecondFolderPathTable(StringTable.GetString2(70), True) Then
                                                    ' A supplier registry record is appended only when
                                                    ' the fiscal code is longer than ten characters and
                                                    ' its upper-cased, 16-character padded form is not
                                                    ' found by the seek.
                                                    If Len(fiscalCode) > 10 Then
                                                        Try
                                                            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(46454)))
                                                            If Apollo.ApolloAPI.sx_Seek(Mid(fiscalCode.ToUpper() & Space(16), 1, 16)) = 0 Then
                                                                Apollo.ApolloAPI.sx_AppendBlank()
                                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(31548), 1024, ByteConverter.ToDefaultBytes(supplierName.ToUpper()))
                                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(31592), 1024, ByteConverter.ToDefaultBytes(vatNumber))
                                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(31608), 1024, ByteConverter.ToDefaultBytes(address.TrimEnd()))
                                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(94182), 1024, ByteConverter.ToDefaultBytes(fiscalCode.ToUpper().Trim()))
                                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(31624), 1024, ByteConverter.ToDefaultBytes(UCase(city.ToUpper())))
                                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(31616), 1024, ByteConverter.ToDefaultBytes(postalCode.Trim()))
                                                            End If
                                                        Catch ex As Exception
                                                            MsgBox(ex.Message, MsgBoxStyle.Critical, StringTable.GetString2(1010348))
                                                        End Try
                                                    End If
                                                    Apollo.ApolloAPI.sx_Close()
                                                End If

                                                ' The next id is the bottom record's value plus one.
                                                ' The query looks for the same number, VAT, fiscal
                                                ' code, date and total, so a re-import with
                                                ' identical values adds no second model record.
                                                If Data.BatchRunner.OpenSecondaryTablePathTable(StringTable.GetString2(70), True) Then
                                                    Dim totalText As String = Trim(Str(documentTotal))
                                                    Dim vatText As String = Trim(Str(totalVat))
                                                    Dim nextId As Integer = 0
                                                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(61350)))
                                                    Apollo.ApolloAPI.sx_GoBottom()
                                                    nextId = Apollo.ApolloAPI.sx_GetInteger(StringTable.GetString2(1010384))
                                                    nextId = nextId + 1
                                                    Dim queryText As String = StringTable.GetString2(1010396) & documentNumber & StringTable.GetString2(1010418) & vatText & StringTable.GetString2(490070)
                                                    queryText = queryText & StringTable.GetString2(1010458) & fiscalCode & StringTable.GetString2(151490)
                                                    queryText = queryText & StringTable.GetString2(490136) & documentDate & StringTable.GetString2(151490)
                                                    queryText = queryText & StringTable.GetString2(490172) & totalText & StringTable.GetString2(151490)
                                                    Dim queryHandle As Integer = Apollo.ApolloAPI.sx_Query(queryText)
                                                    Dim matchCount As Integer = Apollo.ApolloAPI.sx_QueryRecCount()
                                                    If matchCount = 0 Then
                                                        ' A record keyed -9999 is reused when the seek finds
                                                        ' it; otherwise a blank one is appended. Indexes are
                                                        ' closed before the fields are written.
                                                        If Apollo.ApolloAPI.sx_Seek(CStr(-9999)) = 0 Then Apollo.ApolloAPI.sx_AppendBlank()
                                                        Apollo.ApolloAPI.sx_CloseIndexes()
                                                        Dim withholdingCode As String = StringTable.GetString2(722080)
                                                        Dim taxableText As String = AmountFormatter.NormalizeDecimalText(Trim(Str(withholdingTaxable)))
                                                        Dim withholdingText As String = AmountFormatter.NormalizeDecimalText(Trim(Str(withholdingAmount)))
                                                        Dim rateTaxableText As String = AmountFormatter.NormalizeDecimalText(Trim(Str(totalTaxableWithRate)))
                                                        Dim nature2Text As String = AmountFormatter.NormalizeDecimalText(Trim(Str(natureTotal2)))
                                                        Dim nature3Text As String = AmountFormatter.NormalizeDecimalText(Trim(Str(natureTotal3)))
                                                        Dim nature4Text As String = AmountFormatter.NormalizeDecimalText(Trim(Str(natureTotal4)))
                                                        ' The remainder is the total less VAT and fund
                                                        ' contribution. For example, 1220 with VAT 220 and
                                                        ' fund 40 gives 960.
                                                        Dim remainderText As String = AmountFormatter.NormalizeDecimalText(Trim(Str(documentTotal - (totalVat + cassaContribution))))
                                                        Dim regimeFlag As String = ""
                                                        ' And binds tighter than Or, so the flag is set when
                                                        ' nature bucket 2 equals the whole total with no
                                                        ' withholding, or whenever the tax regime equals
                                                        ' entry 425776.
                                                        If natureTotal2 = documentTotal And withholdingAmount = 0 Or taxRegime = StringTable.GetString2(425776) Then regimeFlag = StringTable.GetString2(46098)
                                                        Dim cassaText As String = Trim(Str(cassaContribution))
                                                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(463048), 1024, ByteConverter.ToDefaultBytes(""))
                                                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(463058), 1024, ByteConverter.ToDefaultBytes(documentDate))
                                                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(463068), 1024, ByteConverter.ToDefaultBytes(supplierName.ToUpper()))
                                                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(463078), 1024, ByteConverter.ToDefaultBytes(withholdingCause))
                                                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(463088), 1024, ByteConverter.ToDefaultBytes(withholdingCode))
                                                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(463098), 1024, ByteConverter.ToDefaultBytes(documentNumber))
                                                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(463108), 1024, ByteConverter.ToDefaultBytes(totalText))
                                                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(463118), 1024, ByteConverter.ToDefaultBytes(vatText))
                                                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(463128), 1024, ByteConverter.ToDefaultBytes(rateTaxableText))
                                                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(463160), 1024, ByteConverter.ToDefaultBytes(nature2Text))
                                                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(463184), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(1580)))
                                                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(463196), 1024, ByteConverter.ToDefaultBytes(taxableText))
                                                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(463208), 1024, ByteConverter.ToDefaultBytes(withholdingText))
                                                        Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(463644), 0)
                                                        Apollo.ApolloAPI.sx_PutInteger(StringTable.GetString2(463608), CShort(nextId))
                                                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(463656), 1024, ByteConverter.ToDefaultBytes(nature3Text))
                                                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(463680), 1024, ByteConverter.ToDefaultBytes(nature4Text))
                                                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(463696), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(1580)))
                                                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(463720), 1024, ByteConverter.ToDefaultBytes(cassaText))
                                                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(463744), 1024, ByteConverter.ToDefaultBytes(remainderText))
                                                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(1010496), 1024, ByteConverter.ToDefaultBytes(fiscalCode))
                                                        Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(463268), 1024, ByteConverter.ToDefaultBytes(regimeFlag))
                                                    End If
                                                    Apollo.ApolloAPI.sx_Close()
                                                    ' Maintenance runs only after a new model record was
                                                    ' written and the table has been closed.
                                                    If matchCount = 0 Then App.Maintenance.MaintenanceTasks.RunMaintenance(True, App.Launcher.Bootstrapper.ThirdFolderName)
                                                End If
                                            End If

                                            ' In read-only state the withholding protocol is
                                            ' exported at once to a stamped archive file, unlike
                                            ' the journal protocol, which was only queued.
                                            If withholdingProtocol <> "" Then
                                                If AppState.IsReadOnly Then
                                                    Dim archiveName As String = DataFileTools.FileHelper.BuildStampedName(AppState.ArchiveKey)
                                                    Dim archiveEntries As New List(Of DataFileTools.FileHelper.RecordEntry)
                                                    Dim archiveEntry As New DataFileTools.FileHelper.RecordEntry
                                                    archiveEntry.Title = withholdingProtocol
                                                    archiveEntry.Detail = StringTable.GetString2(342)
                                                    archiveEntry.Note = AppState.ArchiveDocumentType
                                                    archiveEntries.Add(archiveEntry)
                                                    DataFileTools.FileHelper.ExportRecords(archiveName, archiveEntries)
                                                End If
                                            End If

                                            ' A single due line with a zero dueTotal is reset to
                                            ' the net amount: total minus both withholdings, less
                                            ' VAT for flags 100 and 58. For example, 1220 - 200
                                            ' becomes 1020.
                                            If dueTotal = 0 And dueLines.Count = 1 Then
                                                Dim adjustedDue As Double
                                                adjustedDue = documentTotal - CDbl(withholdingAmount + cassaWithholdingAmount)
                                                If Mid(documentFlag & Space(1), 1, 1) = StringTable.GetString2(100) Or Mid(documentFlag & Space(1), 1, 1) = StringTable.GetString2(58) Then
                                                    adjustedDue = documentTotal - (CDbl(withholdingAmount + cassaWithholdingAmount) + totalVat)
                                                End If
                                                dueTotal = adjustedDue
                                                dueLines(0).Amount = adjustedDue
                                            End If

                                            Dim dueLinesSaved As Boolean = False
                                            ' The due lines are saved once when both options are
                                            ' on. dueLinesSaved stops the schedule block below
                                            ' from saving them a second time.
                                            If chkScadenze.Checked And rbScadenzario.Checked And dueLines.Count > 0 Then
                                                Dim yearSuffix As String = competenceYear.Substring(2)
                                                SaveInvoiceLines(dueLines, protocolNumber, isCreditNote, documentNumber, registrationDate, documentDate, yearSuffix, registerIndex, dueTotal, supplierAccount)
                                                dueLinesSaved = True
                                            End If

                                            If chkScadenze.Checked Then
                                                '########## SALDO IMMEDIATO DELLA FATTURA
                                                If rbSaldaFattura.Checked Then
                                                    ' The settlement account is the payment-code box,
                                                    ' unless the first due line carries its own bank
                                                    ' code. With no account, no settlement is written.
                                                    Dim settlementCode As String = txtCodPagamento.Text
                                                    If dueLines.Count > 0 Then
                                                        If dueLines(0).BankCode.Trim() <> "" Then settlementCode = dueLines(0).BankCode.Trim()
                                                    End If
                                                    If settlementCode <> "" Then
                                                        Try
                                                            Dim settlementRegister As String = StringTable.GetString2(279626)
                                                            If Data.BatchRunner.OpenJournal(StringTable.GetString2(70), True) Then
                                                                Apollo.ApolloAPI.sx_GoBottom()
                                                                lastProtocolText = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134854))
                                                                Dim settlementProtocol As String = AmountFormatter.NormalizeTextSafe(lastProtocolText)
                                                                settlementProtocol = AmountFormatter.IncrementWithLimits(settlementProtocol)
                                                                ' When the protocol limit is reached, all tables are
                                                                ' closed and the current result is returned, which
                                                                ' is still empty, so the invoice counts as imported
                                                                ' without a settlement.
                                                                If settlementProtocol = StringTable.GetString2(30804) Then
                                                                    Apollo.ApolloAPI.sx_CloseAll()
                                                                    Return result
                                                                End If
                                                                Dim settlementDescription As String = StringTable.GetString2(1008236) & documentNumber & StringTable.GetString2(480) & supplierName
                                                                If isCreditNote Then settlementDescription = StringTable.GetString2(1008220) & documentNumber & StringTable.GetString2(480) & supplierName
                                                                Apollo.ApolloAPI.sx_AppendBlank()
                                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(318028), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(106)))
                                                                Dim settlementDateDigits As String = Mid(registrationDate, 1, 2) & Mid(registrationDate, 4, 2) & Mid(registrationDate, 7, 4)
                                                                Dim settlementRegistrationDigits As String = Mid(registrationDate, 1, 2) & Mid(registrationDate, 4, 2) & Mid(registrationDate, 7, 4)
                                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(settlementProtocol)))
                                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(settlementDateDigits))
                                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(settlementRegistrationDigits))
                                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(settlementDescription))
                                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(settlementRegister))
                                                                Dim settlementAccount As String = Mid(supplierAccount, 1, 7)
                                                                Dim settlementAmountText As String
                                                                Dim settlementSide As String
                                                                Dim settlementText As String
                                                                Dim settlementFlag As String
                                                                ' The settlement pays total minus both withholdings,
                                                                ' for example 1220 - 40 - 200 = 980, and the VAT is
                                                                ' taken out as well for flags 100 and 58. The
                                                                ' supplier line uses the side opposite customerSide,
                                                                ' and the payment account uses customerSide.
                                                                Dim settlementAmount As Double = documentTotal - CDbl(cassaWithholdingAmount) - CDbl(withholdingAmount)
                                                                If Mid(documentFlag & Space(1), 1, 1) = StringTable.GetString2(100) Or Mid(documentFlag & Space(1), 1, 1) = StringTable.GetString2(58) Then settlementAmount = documentTotal - CDbl(cassaWithholdingAmount) - (CDbl(withholdingAmount) + totalVat)
                                                                settlementAmountText = Mid(Trim(Str(settlementAmount)) & Space(9), 1, 9)
                                                                settlementSide = StringTable.GetString2(46)
                                                                If customerSide = StringTable.GetString2(46) Then settlementSide = StringTable.GetString2(64)
                                                                settlementText = Mid(settlementDescription & Space(14), 1, 14)
                                                                settlementFlag = Mid(Space(1), 1, 1)
                                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135150), 1024, ByteConverter.ToDefaultBytes(settlementAccount & settlementAmountText & settlementSide & settlementText & settlementFlag))
                                                                settlementAccount = Mid(settlementCode, 1, 7)
                                                                settlementAmountText = Mid(Trim(Str(settlementAmount)) & Space(9), 1, 9)
                                                                settlementSide = Mid(customerSide, 1, 1)
                                                                settlementText = Mid(Space(14), 1, 14)
                                                                settlementFlag = Mid(Space(1), 1, 1)
                                                                Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135268), 1024, ByteConverter.ToDefaultBytes(settlementAccount & settlementAmountText & settlementSide & settlementText & settlementFlag))
                                                                Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(134974), 0)
                                                                Apollo.ApolloAPI.sx_Close()
                                                                postedCount = postedCount + 1
                                                                ' For mode 4 with a positive settlement and a
                                                                ' ClientNote of 11 or more, two report areas are
                                                                ' closed. The allocation form then opens on the
                                                                ' settlement and invoice protocols, and the report
                                                                ' table is reopened afterwards.
                                                                If AppState.CacheMinutes = 4 And settlementAmount > 0 Then
                                                                    If Val(AppState.ClientNote) >= 11 Then
                                                                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                                                                        Apollo.ApolloAPI.sx_Close()
                                                                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportOutputTextArea)
                                                                        Apollo.ApolloAPI.sx_Close()
                                                                        Dim allocationForm As New PaymentAllocation.FlexGridForm
                                                                        allocationForm.DocumentType = settlementRegister
                                                                        allocationForm.DocumentCode = settlementProtocol
                                                                        allocationForm.PendingDocument = protocolNumber
                                                                        allocationForm._creditAmount = settlementAmount
                                                                        If allocationForm.LoadSettlement() Then allocationForm.ShowDialog()
                                                                        allocationForm.Close()
                                                                        allocationForm.Dispose()
                                                                        If Data.BatchRunner.OpenReportTertiaryTable(StringTable.GetString2(70), True) Then
                                                                            If Data.BatchRunner.RunOrderedPageBatch(StringTable.GetString2(70), True) Then
                                                                            End If
                                                                        End If
                                                                    End If
                                                                End If
                                                            End If
                                                        Catch ex As Exception
                                                            MsgBox(StringTable.GetString2(1010508) & ex.Message, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                                                        End Try
                                                    End If
                                                End If

                                                '########## SCADENZARIO
                                                If rbScadenzario.Checked Then
                                                    Try
                                                        ' When schedule mode has no due lines, one default
                                                        ' line is built for the total minus the withholding,
                                                        ' with the fund withholding not subtracted. It is
                                                        ' dated on the document date with zero days and uses
                                                        ' the payment-code box. Errors are reported but do
                                                        ' not stop the import.
                                                        If dueLines.Count = 0 Then
                                                            Dim defaultDue As New InvoiceLine
                                                            defaultDue.DueDate = documentDate
                                                            If isCreditNote Then
                                                                defaultDue.Description = StringTable.GetString2(1008220) & documentNumber & StringTable.GetString2(480) & supplierName
                                                            Else
                                                                defaultDue.Description = StringTable.GetString2(1008236) & documentNumber & StringTable.GetString2(480) & supplierName
                                                            End If
                                                            dueTotal = documentTotal - CDbl(withholdingAmount)
                                                            defaultDue.Amount = dueTotal
                                                            Dim dueDate As New DateTime(CInt(defaultDue.DueDate.Substring(6, 4)), CInt(defaultDue.DueDate.Substring(3, 2)), CInt(defaultDue.DueDate.Substring(0, 2)))
                                                            Dim invoiceDate As New DateTime(CInt(documentDate.Substring(6, 4)), CInt(documentDate.Substring(3, 2)), CInt(documentDate.Substring(0, 2)))
                                                            defaultDue.DaysFromInvoice = CInt(DateDiff(StringTable.GetString2(98066), invoiceDate, dueDate))
                                                            defaultDue.PaymentMode = ""
                                                            defaultDue.BankCode = txtCodPagamento.Text.Trim().ToUpper()
                                                            dueLines.Add(defaultDue)
                                                        End If
                                                    Catch ex As Exception
                                                        MsgBox(StringTable.GetString2(1008544) & ex.Message, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                                                    End Try
                                                    If dueLines.Count > 0 And Not dueLinesSaved Then
                                                        Dim yearSuffix As String = competenceYear.Substring(2)
                                                        SaveInvoiceLines(dueLines, protocolNumber, isCreditNote, documentNumber, registrationDate, documentDate, yearSuffix, registerIndex, dueTotal, supplierAccount)
                                                    End If
                                                End If
                                            End If
                                            ' Every record has now been written, so the invoice is
                                            ' reported as imported by returning an empty result.
                                            result = ""
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If
                End If
            End If
            ' result is empty after a full import, or holds the error code set by one of the
            ' validation branches above.
            Return result
        End Function

    End Class
End Namespace
