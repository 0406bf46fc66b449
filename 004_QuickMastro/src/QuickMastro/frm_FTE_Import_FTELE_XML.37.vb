' ImportDailyRecords turns the block of consecutive grid rows that come from one imported file
' into accounting records. It reads the takings amounts (importoContanti, importoElettronico,
' importoTicket) from the starting row and picks the account codes for the register chosen in
' cmbNumReg. It then fills _vatRecordArrayTwo with up to nine lines and checks the dates, accounts
' and amount limits. After that it appends a header record to the LastIndexThird table, plus a
' second one when more than one takings amount is non-zero, and a record to the Setting144 table.
' Last, it stamps the new header number onto each invoice line's record in TertiaryResult. The
' form-level arrays are cleared at the start of every call, so only the current invoice's lines
' are ever written.
Imports System.IO

Namespace QuickMastro
    Partial Public Class frm_FTE_Import_FTELE_XML
        Inherits System.Windows.Forms.Form

#Region " Metodi Private "

        ''' <summary>
        ''' indiceFattura indexes FiscalDocuments.InvoiceLoader.Invoices and riga is the grid row
        ''' where this invoice's block starts. The result is "" when the records were written.
        ''' Resource string 1008530 is returned when the invoice is skipped: too many lines, no
        ''' lines, an unparseable date, or the numbering sentinel. Resource string 1002764 is
        ''' returned when a period, date-order, account or amount check stops it after a message.
        ''' </summary>
        Private Function ImportDailyRecords(ByVal indiceFattura As Int64, ByVal riga As Int64) As String
            Dim formatoData As Integer
            Dim matcher As IvaValueMatcher

            ' When chkImportiZero is checked, grid rows whose amount and percentage are both zero
            ' are still turned into VAT lines.
            Dim importiZero As Boolean = chkImportiZero.Checked
            Dim importoRiga As Double = Val(DGWLista.TextMatrix(riga, BaseColumn + 21))
            Dim aliquotaRiga As Double = Val(DGWLista.TextMatrix(riga, BaseColumn + 22))
            ' imponibileRiga becomes TotaleFat, which is checked against AppState.Increment before
            ' it is replaced by the computed total.
            Dim imponibileRiga As Double = Val(DGWLista.TextMatrix(riga, BaseColumn + 12))
            Dim totaleImponibile As Double = Math.Round(FiscalDocuments.InvoiceLoader.Invoices(indiceFattura).Amount, 2)
            ' Val reads only up to the first character it cannot parse as a number and uses "." as
            ' the decimal mark, so "12,50" gives 12 and blank text gives 0.
            Dim importoContanti As Double = Val(DGWLista.TextMatrix(riga, BaseColumn + 23))
            Dim importoElettronico As Double = Val(DGWLista.TextMatrix(riga, BaseColumn + 24))
            Dim importoTicket As Double = Val(DGWLista.TextMatrix(riga, BaseColumn + 25))

            ' contaIncassi is 0 to 3 and counts the non-zero takings amounts. Each one uses a line
            ' slot in the header, and more than one forces a second header record. For example,
            ' importoContanti 100, importoElettronico 30 and importoTicket 0 give 2, leaving room
            ' for 7 VAT lines.
            Dim contaIncassi As Integer = 0
            If importoTicket <> 0 Then contaIncassi = contaIncassi + 1
            If importoElettronico <> 0 Then contaIncassi = contaIncassi + 1
            If importoContanti <> 0 Then contaIncassi = contaIncassi + 1

            Dim TotaleFat As Double = imponibileRiga
            Dim codIvaCorrispettivi As String = txtCodIvaCorrispettivi.Text
            Dim segno As String = Resources2.StringTable.GetString2(64)
            Dim tipoRiga As String = Resources2.StringTable.GetString2(46)
            Dim tipoFiltro As String = Resources2.StringTable.GetString2(342)
            Dim dataRegistrazione, dataRegistrazione1 As String
            Dim DataDocum As String = ""
            Dim codCaus1 As String = ""
            Dim numDocum As String = ""
            Dim arti(50) As String
            Dim caus As Integer = 9
            Dim listino As String = Resources2.StringTable.GetString2(233792)
            ' SelectedIndex is zero-based, so after the increment below the register runs 1 to 4.
            ' With no selection it is 0 and no branch matches, so all six account strings stay
            ' empty and any non-zero takings amount then fails the account-length check.
            Dim numeroReg As Integer = cmbNumReg.SelectedIndex
            Dim codiceModo As Integer = 0
            ' codiceModo is later written, less AppState.HeaderRowHeight, into the main header
            ' record.
            ModeRouting.ModeRouter.ParseModeCode(listino, codiceModo)
            numeroReg = numeroReg + 1
            Dim desCaus1 As String = ""
            Dim contAtt As String = numeroReg.ToString(Resources2.StringTable.GetString2(1580))
            Dim codCaus2 As String = ""
            Dim desCaus2 As String = ""
            Dim codCaus3 As String = ""
            Dim desCaus3 As String = ""

            ' Each register has its own three account/description pairs: codCaus1 goes with
            ' importoContanti, codCaus2 with importoElettronico and codCaus3 with importoTicket,
            ' as the account checks and header lines below pair them.
            If numeroReg = 1 Then
                codCaus1 = txtCodIncasso1.Text.Trim
                desCaus1 = txtDeskIncasso1.Text.Trim
                codCaus2 = txtCodIncaElettr1.Text.Trim
                desCaus2 = txtDeskIncasElettr1.Text.Trim
                codCaus3 = txtCodIncaTicket1.Text.Trim
                desCaus3 = txtDeskIncasTicket1.Text.Trim
            End If
            If numeroReg = 2 Then
                codCaus1 = txtCodIncasso2.Text.Trim
                desCaus1 = txtDeskIncasso2.Text.Trim
                codCaus2 = txtCodIncaElettr2.Text.Trim
                desCaus2 = txtDeskIncasElettr2.Text.Trim
                codCaus3 = txtCodIncaTicket2.Text.Trim
                desCaus3 = txtDeskIncasTicket2.Text.Trim
            End If
            If numeroReg = 3 Then
                codCaus1 = txtCodIncasso3.Text.Trim
                desCaus1 = txtDeskIncasso3.Text.Trim
                codCaus2 = txtCodIncaElettr3.Text.Trim
                desCaus2 = txtDeskIncasElettr3.Text.Trim
                codCaus3 = txtCodIncaTicket3.Text.Trim
                desCaus3 = txtDeskIncasTicket3.Text.Trim
            End If
            If numeroReg = 4 Then
                codCaus1 = txtCodIncasso4.Text.Trim
                desCaus1 = txtDeskIncasso4.Text.Trim
                codCaus2 = txtCodIncaElettr4.Text.Trim
                desCaus2 = txtDeskIncasElettr4.Text.Trim
                codCaus3 = txtCodIncaTicket4.Text.Trim
                desCaus3 = txtDeskIncasTicket4.Text.Trim
            End If

            ' clieFor is both the description written into the header and Setting144 records and
            ' the context text appended to most error messages.
            Dim clieFor As String = Resources2.StringTable.GetString2(1026050) & desCaus1
            Dim proFatt As String = ""
            Dim qta As String = ""

            Dim documento As FiscalDocuments.InvoiceLoader.InvoiceDocument = FiscalDocuments.InvoiceLoader.Invoices(indiceFattura)
            ' Only the file name part of documento.Notes is kept. Grid rows belong to this invoice
            ' while their column BaseColumn + 6 equals this name.
            Dim fileImportato As String = Path.GetFileName(documento.Notes)
            Dim alternativo As String = ""

            tipoRiga = Resources2.StringTable.GetString2(46)
            segno = Resources2.StringTable.GetString2(64)

            Dim rigaNum As Integer
            Dim iva7 As List(Of String)
            Dim ultimaRiga As Integer

            ' ------------------------------------------
            ' Pulisco l'array prima dell'importazione
            ' ------------------------------------------
            For i As Integer = 0 To UBound(_vatRecordArrayTwo)
                ' Both record arrays and both code arrays are reset to blanks of each field's
                ' width (7, 20, 10, 10, 6), so nothing from the previous invoice reaches the nine
                ' line fields written later. The same index i is used for arti and the other three
                ' arrays, so they must be at least as long as _vatRecordArrayTwo. Index 0 is
                ' cleared but never filled.
                _vatRecordArrayTwo(i).bytCODCON = Space(7)
                _vatRecordArrayTwo(i).bytDESCRI = Space(20)
                _vatRecordArrayTwo(i).bytNATIVA = Resources2.StringTable.GetString2(360)
                _vatRecordArrayTwo(i).bytIMPON = Space(10)
                _vatRecordArrayTwo(i).bytIVA = Space(10)
                _vatRecordArrayTwo(i).bytTIPREG = Space(6)
                _vatRecordArrayTwo(i).bytPROTPR = tipoRiga
                arti(i) = Space(10)
                _stringArrayTwo(i) = Space(6)
                _vatRecordArrayOne(i).bytCODCON = Space(7)
                _vatRecordArrayOne(i).bytDESCRI = Space(20)
                _vatRecordArrayOne(i).bytNATIVA = Resources2.StringTable.GetString2(360)
                _vatRecordArrayOne(i).bytIMPON = Space(10)
                _vatRecordArrayOne(i).bytIVA = Space(10)
                _vatRecordArrayOne(i).bytTIPREG = Space(6)
                _vatRecordArrayOne(i).bytPROTPR = tipoRiga
                _stringArrayOne(i) = Space(6)
            Next i

            ' DataDocum always comes from the block's first row, even when later rows of the same
            ' file carry other values.
            DataDocum = DGWLista.TextMatrix(riga, BaseColumn + 3)
            rigaNum = 0
            tipoFiltro = ""
            iva7 = New List(Of String)

            ' -------------------------------------------
            ' LOOP RIGHE DELLO STESSO FILE IMPORTATO
            ' -------------------------------------------
            With DGWLista
                ' The scan starts at riga and stops at the end of the grid or at the first row
                ' from another file. Rows of one file must therefore be contiguous in the grid, or
                ' a later run of them is missed.
                Dim ascd As Long = riga
                Do
                    matcher = New IvaValueMatcher(matcher)
                    If ascd > .RowCount - 1 Then Exit Do

                    Dim fileImportatoRow As String = .TextMatrix(ascd, BaseColumn + 6).Trim
                    Dim numDocumDettaglio As Integer = CInt(Val(DGWLista.TextMatrix(ascd, BaseColumn + 2)))
                    ' numDocum is overwritten on every row, so after the loop it holds the last
                    ' grouped row's value. That value goes into the too-many-lines message, the
                    ' Setting144 record and the TertiaryResult message.
                    numDocum = .TextMatrix(ascd, BaseColumn + 4).Trim

                    If fileImportatoRow <> fileImportato Then
                        Exit Do
                    End If
                    iva7.Add(numDocumDettaglio)

                    Dim importoRow As String = .TextMatrix(ascd, BaseColumn + 10).Trim
                    Dim percIVARow As String = .TextMatrix(ascd, BaseColumn + 11).Trim
                    Dim codPartRow As String = .TextMatrix(ascd, BaseColumn + 13).Trim
                    Dim descrPartRow As String = .TextMatrix(ascd, BaseColumn + 8).Trim
                    ' The VAT value is trimmed here. For rows marked by resource 30576 in the
                    ' description, an empty value is replaced by resource 505050 just below, so
                    ' the lookup still has something to match.
                    matcher.IvaValue = .TextMatrix(ascd, BaseColumn + 9).Trim
                    Dim descrRow As String = Resources2.StringTable.GetString2(360)

                    If alternativo.Trim <> "" Then codPartRow = alternativo
                    If descrPartRow.Contains(Resources2.StringTable.GetString2(30576)) Then
                        descrRow = Resources2.StringTable.GetString2(106)
                        If matcher.IvaValue.Trim = "" Then matcher.IvaValue = Resources2.StringTable.GetString2(505050)
                    End If

                    Dim rifDocumento As String = .TextMatrix(ascd, BaseColumn + 18).Trim
                    ' The column value read just above is replaced. The reference is built from
                    ' the detail number, where Str adds a leading space that Trim removes, then
                    ' separator resource 480, then the file name. So detail 15 gives "15", the
                    ' separator, and the file name.
                    rifDocumento = Str(numDocumDettaglio).Trim & Resources2.StringTable.GetString2(480) & fileImportato

                    ' A row is skipped only when both the amount and the percentage are zero and
                    ' importiZero is off. Every other row takes the next slot, starting at 1.
                    If Val(importoRow) = 0 And Val(percIVARow) = 0 And Not importiZero Then
                    Else
                        rigaNum = rigaNum + 1

                        _vatRecordArrayTwo(rigaNum).bytCODCON = codPartRow
                        _vatRecordArrayTwo(rigaNum).bytDESCRI = rifDocumento
                        arti(rigaNum) = rifDocumento
                        _vatRecordArrayTwo(rigaNum).bytNATIVA = descrRow
                        ' Str(Val(...)) rewrites the amount with "." as the decimal mark and a
                        ' leading space for positives, so "100.5" is stored as " 100.5".
                        _vatRecordArrayTwo(rigaNum).bytIMPON = Str(Val(importoRow))
                        _vatRecordArrayTwo(rigaNum).bytIVA = Str(Val(percIVARow))
                        ' The raw VAT value padded or cut to six characters is the fallback code
                        ' when neither lookup below replaces it.
                        _vatRecordArrayTwo(rigaNum).bytTIPREG = Mid(matcher.IvaValue & Space(6), 1, 6)
                        _vatRecordArrayTwo(rigaNum).bytPROTPR = tipoRiga

                        ' Values that are not a formatted code, or that are numerically zero, are
                        ' looked up with MatchesIvaValue, and a hit also replaces the VAT text
                        ' with deskIVA. Numeric values go through MatchesNumericIvaValue and,
                        ' without a hit, fall back to their trimmed numeric form. A miss is
                        ' detected through an empty VatCode on the result.
                        If Not AmountTools.AppHelpers.IsFormattedCode(matcher.IvaValue) Or Val(matcher.IvaValue) = 0 Then
                            Dim stt As VatCodeEntry = listaCodIVA.Find(AddressOf matcher.MatchesIvaValue)
                            If stt.VatCode IsNot Nothing Then
                                _vatRecordArrayTwo(rigaNum).bytTIPREG = stt.VatCode
                                _vatRecordArrayTwo(rigaNum).bytIVA = stt.deskIVA
                            End If
                        Else
                            Dim ppp As VatCodeEntry = listaCodIVA.Find(AddressOf matcher.MatchesNumericIvaValue)
                            If ppp.VatCode IsNot Nothing Then
                                _vatRecordArrayTwo(rigaNum).bytTIPREG = ppp.VatCode
                            Else
                                _vatRecordArrayTwo(rigaNum).bytTIPREG = Str(Val(matcher.IvaValue)).Trim
                            End If
                        End If

                        ' _stringArrayTwo keeps the final code as plain text. The totals use it to
                        ' decide whether a line's VAT counts, and the Setting144 record writes it
                        ' into its own field.
                        _stringArrayTwo(rigaNum) = New String(_vatRecordArrayTwo(rigaNum).bytTIPREG)
                        _vatRecordArrayTwo(rigaNum).bytPROTPR = tipoRiga
                    End If
                    ascd = ascd + 1
                Loop
            End With

            If tipoFiltro = "" Then tipoFiltro = Resources2.StringTable.GetString2(342)

            ultimaRiga = 0
            ' ultimaRiga is the highest slot with a non-blank account. Rows with a blank account
            ' code are counted only when a later row has one.
            For iac As Integer = 1 To UBound(_vatRecordArrayTwo)
                If Trim(New String(_vatRecordArrayTwo(iac).bytCODCON)) <> "" Then ultimaRiga = iac
            Next

            ' The header holds nine line fields and each non-zero takings amount needs one, so the
            ' VAT lines may use at most 9 - contaIncassi. For example, with contaIncassi 2 and
            ' ultimaRiga 8, 8 > 7 and the invoice is refused.
            If ultimaRiga > 9 - contaIncassi Then
                Dim numFatt As String = numDocum & Resources2.StringTable.GetString2(480) & codCaus1
                MsgBox(Resources2.StringTable.GetString2(902724) & numFatt & Resources2.StringTable.GetString2(1008404), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                Return Resources2.StringTable.GetString2(1008530)
            End If

            If ultimaRiga = 0 Then
                Return Resources2.StringTable.GetString2(1008530)
            End If

            ' The invoice is read again from FiscalDocuments.InvoiceLoader.Invoices when the
            ' invoice lines are stamped at the end, so the local reference is not needed after
            ' this point.
            documento = Nothing

            ' The registration date is the document date by default. RB_DataManuale takes
            ' txtDataReg and RB_DataRicezione takes column BaseColumn + 3 of the starting row.
            ' dataRegistrazione1 keeps this choice untrimmed for the month and Setting144 date
            ' fields.
            dataRegistrazione = DataDocum
            If RB_DataManuale.Checked = True Then dataRegistrazione = txtDataReg.Text
            If RB_DataRicezione.Checked = True Then dataRegistrazione = DGWLista.TextMatrix(riga, BaseColumn + 3)
            dataRegistrazione1 = dataRegistrazione

            Dim annoRegistrazione As String = Mid(dataRegistrazione1, 7, 4)

            If (Not IsDate(dataRegistrazione)) Or (Not IsDate(DataDocum)) Then
                Dim fff As New Dialogs.MessageDialog
                ' When both dates fail IsDate, the second assignment wins, so the dialog shows
                ' only the document-date message.
                If Not IsDate(dataRegistrazione) Then fff.lblTesto.Text = Resources2.StringTable.GetString2(1018828) & clieFor
                If Not IsDate(DataDocum) Then fff.lblTesto.Text = Resources2.StringTable.GetString2(1018958) & clieFor
                fff.ShowDialog(Me)
                Return Resources2.StringTable.GetString2(1008530)
            End If

            Dim dta As String = DataDocum
            Dim rif As String = dataRegistrazione

            Dim dataRegRichiesta1 As String = ""
            If RB_DataManuale.Checked = True Then
                dataRegistrazione = txtDataReg.Text.Trim
                dataRegRichiesta1 = dataRegistrazione
            Else
                rif = DataDocum
                dataRegRichiesta1 = dataRegistrazione
            End If
            dta = DataDocum
            ' Whatever the branch above set, rif ends up equal to dataRegistrazione, which is
            ' trimmed in manual mode. rif is the registration date used by every check below and
            ' by the header's second date.
            rif = dataRegistrazione

            ' -------------------------------------------------------
            ' Controllo DataRegistrazione
            ' -------------------------------------------------------
            Calculations.DateChecks.CheckAgainstConfiguredDates(rif, formatoData)

            ' A result of 3 from the configured-date check stops the import. The message shows the
            ' date with AppState.DisplayFooterText and PeriodYearText.
            If formatoData = 3 Then
                MsgBox(Resources2.StringTable.GetString2(1009600) & dataRegistrazione &
                       Resources2.StringTable.GetString2(1009782) & SessionState.AppState.DisplayFooterText & Resources2.StringTable.GetString2(480) & SessionState.AppState.PeriodYearText & Resources2.StringTable.GetString2(1009816),
                       MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                Return Resources2.StringTable.GetString2(1002764)
            End If

            ' ------------------------------------------
            '  Data protocollo
            ' ------------------------------------------
            Calculations.DateChecks.IsSecondDateEarlier(dta, rif, formatoData)

            ' A result of 1 asks a question whose default button is the second one. Answering Yes
            ' here stops the import, while for the _textFour question below it is No that stops
            ' it.
            If formatoData = 1 Then
                If MsgBox(Resources2.StringTable.GetString2(1009884), MsgBoxStyle.Exclamation + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                    Return Resources2.StringTable.GetString2(1002764)
                End If
            End If

            ' _textFour is checked only when it is not blank. It is compared with the registration
            ' date, and a result of 1 asks whether to go on.
            If Trim(_textFour) <> "" Then
                Calculations.DateChecks.IsSecondDateEarlier(_textFour, rif, formatoData)
                If formatoData = 1 Then
                    If MsgBox(Resources2.StringTable.GetString2(492236) & rif & Resources2.StringTable.GetString2(492278) & _textFour & Resources2.StringTable.GetString2(492344), MsgBoxStyle.Question + vbYesNo + MsgBoxStyle.DefaultButton2, Resources2.StringTable.GetString2(1720)) = vbNo Then
                        Return Resources2.StringTable.GetString2(1002764)
                    End If
                End If
            End If

            ' -------------------------------------------------------------
            ' Controllo se sono valorizzati i sottoconti degli incassi
            ' -------------------------------------------------------------
            If importoContanti <> 0 And (Trim(codCaus1) = "" Or Len(Trim(codCaus1)) < 7) Then
                MsgBox(Resources2.StringTable.GetString2(1025698) & codCaus1, MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                Return Resources2.StringTable.GetString2(1002764)

            ElseIf importoElettronico <> 0 And (Trim(codCaus2) = "" Or Len(Trim(codCaus2)) < 7) Then
                MsgBox(Resources2.StringTable.GetString2(1025788) & codCaus2, MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                Return Resources2.StringTable.GetString2(1002764)

            ElseIf importoTicket <> 0 And (Trim(codCaus3) = "" Or Len(Trim(codCaus3)) < 7) Then
                MsgBox(Resources2.StringTable.GetString2(1025884) & codCaus3, MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                Return Resources2.StringTable.GetString2(1002764)

            End If

            ' The first VAT line must have a full seven-character account. Slot 1 is the first row
            ' kept by the scan.
            If Trim(New String(_vatRecordArrayTwo(1).bytCODCON)) = "" Or Len(Trim(New String(_vatRecordArrayTwo(1).bytCODCON))) < 7 Then
                MsgBox(Resources2.StringTable.GetString2(1019174) & clieFor, MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                Return Resources2.StringTable.GetString2(1002764)
            End If

            ' --------------------------------------------------
            ' Controllo Data
            ' --------------------------------------------------
            Dim dataControllo As String = dataRegistrazione
            Dim dataControllo1 As String = dataRegistrazione1
            ' Both dates come from the same chosen registration date, with dataControllo trimmed
            ' in manual mode. A result of 1 stops the import.
            Calculations.DateChecks.IsSecondDateEarlier(dataControllo, dataControllo1, formatoData)

            If formatoData = 1 Then
                MsgBox(Resources2.StringTable.GetString2(1010218) & clieFor, MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                Return Resources2.StringTable.GetString2(1002764)
            End If

            ' -----------------------
            ' Calcolo Totale Fattura
            ' -----------------------
            Dim TotFatt1 As Double
            Dim TotFatt2 As Double

            ' TotFatt2 sums the taxable amounts of all nine slots. TotFatt1 sums the VAT amounts
            ' only where the line's code has a non-zero Val, so a non-numeric code adds no VAT.
            ' For example, lines of 100 and 50 with VAT 22 and 5 and codes "22" and "5" give 150
            ' and 27, so the total is 177.
            TotFatt1 = 0
            TotFatt2 = 0

            For i As Integer = 1 To 9
                ' Each line's taxable amount, rounded to two decimals, must not exceed
                ' AppState.Increment. The first line over the limit stops the import with a
                ' message.
                If Math.Round(Val(New String(_vatRecordArrayTwo(i).bytIMPON)), 2) > SessionState.AppState.Increment Then
                    MsgBox(Resources2.StringTable.GetString2(134112) & SessionState.AppState.Increment & Resources2.StringTable.GetString2(1866) & clieFor, MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                    Return Resources2.StringTable.GetString2(1002764)
                End If

                If Val(_stringArrayTwo(i)) <> 0 Then
                    Dim appCalcoli As Double = Math.Round(Val(New String(_vatRecordArrayTwo(i).bytIVA)), 2)
                    TotFatt1 = Math.Round(TotFatt1 + appCalcoli, 2)
                End If

                TotFatt2 = TotFatt2 + Math.Round(Val(New String(_vatRecordArrayTwo(i).bytIMPON)), 2)
            Next i

            If TotaleFat > SessionState.AppState.Increment Then
                MsgBox(Resources2.StringTable.GetString2(134112) & SessionState.AppState.Increment & Resources2.StringTable.GetString2(1866) & clieFor, MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                Return Resources2.StringTable.GetString2(1002764)
            End If
            ' From here on the total is the computed VAT plus taxable amount, not the grid's
            ' column BaseColumn + 12 value.
            TotaleFat = Math.Round(TotFatt1 + TotFatt2, 2)

            ' ----------------------
            ' Intestazione
            ' ----------------------
            Dim anno As String = ""
            Dim codDocum As String = Resources2.StringTable.GetString2(360)
            Dim tipoDoc As String = Resources2.StringTable.GetString2(894)
            Dim importoCalcolato As Double = 0
            Dim lsData As String = ""
            Dim newNumeroCodice As String = ""

            ' The next header number is the last one under tag 30350 in the LastIndexThird table,
            ' moved on by IncrementWithLimits. When the table is empty, Eof is non-zero and the
            ' starting value is resource 894.
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.LastIndexThird)
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
            Apollo.ApolloAPI.sx_GoBottom()
            If Apollo.ApolloAPI.sx_Eof() = 0 Then
                Dim ultimoCodice As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134854))
                tipoDoc = Formatting.AmountFormatter.NormalizeTextSafe(ultimoCodice)
            End If
            tipoDoc = Formatting.AmountFormatter.IncrementWithLimits(tipoDoc)
            ' This sentinel ends the import before any record is appended, and the document is not
            ' counted as imported.
            If tipoDoc = Resources2.StringTable.GetString2(30804) Then Return Resources2.StringTable.GetString2(1008530)

            Dim codiceLetto As String = tipoDoc
            Dim codiceArchivio As String = tipoDoc
            ' newNumeroCodice is the formatted number written to the header. The same value goes
            ' into the Setting144 record and onto every invoice line, which links the three.
            newNumeroCodice = Formatting.AmountFormatter.FormatNumberText(tipoDoc)

            Dim statoServizio As String = ""
            ' The second number is reserved before anything is appended. If it hits the sentinel,
            ' the import still ends with nothing written.
            If contaIncassi > 1 Then
                ' leggo l'ultimo codice e assegno un nuovo progressivo
                statoServizio = Formatting.AmountFormatter.IncrementWithLimits(tipoDoc)
                If statoServizio = Resources2.StringTable.GetString2(30804) Then Return Resources2.StringTable.GetString2(1008530)
            End If

            ' sx_AppendBlank makes the new record current, and each following sx_Replace fills one
            ' of its fields.
            Apollo.ApolloAPI.sx_AppendBlank()

            ' The dates are taken as dd/mm/yyyy, and characters 1-2, 4-5 and 7-10 become ddmmyyyy.
            ' The document date goes into one field and the registration date rif into the other.
            Dim aplData As String = Mid(dta, 1, 2) & Mid(dta, 4, 2) & Mid(dta, 7, 4)
            Dim aplData1 As String = Mid(rif, 1, 2) & Mid(rif, 4, 2) & Mid(rif, 7, 4)

            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134854), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(newNumeroCodice))
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(aplData))
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134882), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(aplData1))
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(132866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(clieFor))
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134900), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(listino))
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134916), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(codDocum))

            Dim aplSottoConto As String
            Dim aplSubcod1 As String
            Dim importoFormattato As String
            Dim aplCodIva1 As String
            Dim codIVAN1 As String
            Dim codIVANN1 As String
            Dim codIVANNP As String
            Dim descrIvaPartitario As String
            Dim CodiceRigoIva As String

            aplSottoConto = ""
            ' And binds tighter than Or, so this reads importoContanti <> 0 Or (importoElettronico
            ' = 0 And importoTicket = 0). The main account is codCaus1 when cash is non-zero or
            ' all three are zero; otherwise it is the first non-zero of codCaus2 and codCaus3.
            If importoContanti <> 0 Or importoElettronico = 0 And importoTicket = 0 Then
                aplSottoConto = codCaus1
                aplSubcod1 = Mid(codCaus1, 1, 7)
                importoCalcolato = Math.Round(TotFatt1 + TotFatt2, 2)
                ' The amount field is FormatAmountText to nine characters, trimmed, then padded or
                ' cut back to exactly nine. The line is 7 account characters, 9 amount characters
                ' and 1 sign character taken from segno.
                importoFormattato = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(Str(importoCalcolato), 9)) & Space(9), 1, 9)
                aplCodIva1 = Mid(segno, 1, 1)
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135150), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(aplSubcod1 & importoFormattato & aplCodIva1))
            End If

            If importoElettronico <> 0 And aplSottoConto = "" Then
                aplSottoConto = codCaus2
                aplSubcod1 = Mid(codCaus2, 1, 7)
                importoCalcolato = Math.Round(TotFatt1 + TotFatt2, 2)
                importoFormattato = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(Str(importoCalcolato), 9)) & Space(9), 1, 9)
                aplCodIva1 = Mid(segno, 1, 1)
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135150), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(aplSubcod1 & importoFormattato & aplCodIva1))
            End If

            If importoTicket <> 0 And aplSottoConto = "" Then
                aplSottoConto = codCaus3
                aplSubcod1 = Mid(codCaus3, 1, 7)
                importoCalcolato = Math.Round(TotFatt1 + TotFatt2, 2)
                importoFormattato = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(Str(importoCalcolato), 9)) & Space(9), 1, 9)
                aplCodIva1 = Mid(segno, 1, 1)
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135150), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(aplSubcod1 & importoFormattato & aplCodIva1))
            End If

            ' All nine line fields are written, including blank slots. Each holds 7 account, 9
            ' amount, 1 sign, 14 description and 1 nature character, 32 in all, and its companion
            ' field 134940 receives the row reference from arti.
            For i As Integer = 1 To 9
                Dim importoRecord As String = New String(_vatRecordArrayTwo(i).bytIMPON)
                aplSubcod1 = Mid(New String(_vatRecordArrayTwo(i).bytCODCON), 1, 7)
                importoFormattato = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(New String(_vatRecordArrayTwo(i).bytIMPON), 9)) & Space(9), 1, 9)
                aplCodIva1 = Mid(New String(_vatRecordArrayTwo(i).bytPROTPR), 1, 1)
                codIVAN1 = Mid(New String(_vatRecordArrayTwo(i).bytDESCRI), 1, 14)
                codIVANN1 = Mid(New String(_vatRecordArrayTwo(i).bytNATIVA), 1, 1)
                CodiceRigoIva = Resources2.StringTable.GetString2(134930) & Trim(Str(i))
                Apollo.ApolloAPI.sx_Replace(CodiceRigoIva, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(aplSubcod1 & importoFormattato & aplCodIva1 & codIVAN1 & codIVANN1))
                Dim campoRigoIva As String = Resources2.StringTable.GetString2(134940) & Trim(Str(i))
                Apollo.ApolloAPI.sx_Replace(campoRigoIva, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(arti(i)))
            Next i

            ' The closing line puts TotFatt1, the VAT total, on txtCodIvaCorrispettivi's account
            ' with tipoRiga's sign and the first 14 characters of clieFor.
            aplSubcod1 = Mid(codIvaCorrispettivi, 1, 7)
            importoFormattato = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(Str(TotFatt1), 9)) & Space(9), 1, 9)
            aplCodIva1 = Mid(tipoRiga, 1, 1)
            codIVAN1 = Mid(clieFor, 1, 14)
            codIVANN1 = Resources2.StringTable.GetString2(360)

            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134958), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(aplSubcod1 & importoFormattato & aplCodIva1 & codIVAN1 & codIVANN1))
            Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(134974), codiceModo - SessionState.AppState.HeaderRowHeight)

            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.LastIndexThird)

            ' The second header carries statoServizio's number and fixed resource values. For each
            ' other non-zero takings amount it writes a pair of lines: one moves the amount off
            ' aplSottoConto with the opposite sign, and one puts it on that takings' own account
            ' with segno. With cash 100, electronic 30 and ticket 20, slots 0 and 1 carry 30, and
            ' slots 2 and 3 carry 20.
            If contaIncassi > 1 Then
                Dim newNumeroCodice2 As String = Formatting.AmountFormatter.FormatNumberText(statoServizio)

                Apollo.ApolloAPI.sx_AppendBlank()
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134854), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(newNumeroCodice2))
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(aplData))
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134882), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(aplData1))
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(132866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1025970) & clieFor))
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134900), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(88)))
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134916), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(360)))

                Dim posRigoCliente As Integer = 0
                Dim campoRigoIva As String

                ' This block is skipped when the electronic account is already the main one, which
                ' happens when cash is zero. In that case the ticket pair starts at slot 0.
                If importoElettronico <> 0 And aplSottoConto <> codCaus2 Then
                    aplSubcod1 = Mid(aplSottoConto, 1, 7)
                    importoCalcolato = Math.Round(importoElettronico, 2)
                    importoFormattato = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(Str(importoCalcolato), 9)) & Space(9), 1, 9)
                    ' The sign is swapped between resources 64 and 46, the two values segno and
                    ' tipoRiga start with.
                    If segno = Resources2.StringTable.GetString2(64) Then
                        aplCodIva1 = Resources2.StringTable.GetString2(46)
                    Else
                        aplCodIva1 = Resources2.StringTable.GetString2(64)
                    End If
                    codIVAN1 = Mid(Resources2.StringTable.GetString2(1025996) & Space(14), 1, 14)
                    codIVANN1 = Space(1)
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(113250) & posRigoCliente.ToString.Trim, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(aplSubcod1 & importoFormattato & aplCodIva1 & codIVAN1 & codIVANN1))
                    campoRigoIva = Resources2.StringTable.GetString2(134940) & posRigoCliente.ToString.Trim
                    Apollo.ApolloAPI.sx_Replace(campoRigoIva, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(codIVAN1))
                    posRigoCliente = posRigoCliente + 1

                    aplSubcod1 = Mid(codCaus2, 1, 7)
                    importoFormattato = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(Str(importoCalcolato), 9)) & Space(9), 1, 9)
                    aplCodIva1 = Mid(segno, 1, 1)
                    ' The paired line's description and reference come from the VAT slot at the
                    ' same position, slot 1 or 3, not from the takings row itself.
                    codIVAN1 = Mid(New String(_vatRecordArrayTwo(posRigoCliente).bytDESCRI), 1, 14)
                    codIVANN1 = Resources2.StringTable.GetString2(360)
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(113250) & posRigoCliente.ToString.Trim, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(aplSubcod1 & importoFormattato & aplCodIva1 & codIVAN1 & codIVANN1))
                    campoRigoIva = Resources2.StringTable.GetString2(134940) & posRigoCliente.ToString.Trim
                    Apollo.ApolloAPI.sx_Replace(campoRigoIva, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(arti(posRigoCliente)))
                    Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(134974), CDbl(Resources2.StringTable.GetString2(1580)))
                    posRigoCliente = posRigoCliente + 1
                End If

                If importoTicket <> 0 And aplSottoConto <> codCaus3 Then
                    aplSubcod1 = Mid(aplSottoConto, 1, 7)
                    importoCalcolato = Math.Round(importoTicket, 2)
                    importoFormattato = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(Str(importoCalcolato), 9)) & Space(9), 1, 9)
                    If segno = Resources2.StringTable.GetString2(64) Then
                        aplCodIva1 = Resources2.StringTable.GetString2(46)
                    Else
                        aplCodIva1 = Resources2.StringTable.GetString2(64)
                    End If
                    codIVAN1 = Mid(Resources2.StringTable.GetString2(1026028) & Space(14), 1, 14)
                    codIVANN1 = Space(1)
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(113250) & posRigoCliente.ToString.Trim, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(aplSubcod1 & importoFormattato & aplCodIva1 & codIVAN1 & codIVANN1))
                    campoRigoIva = Resources2.StringTable.GetString2(134940) & posRigoCliente.ToString.Trim
                    Apollo.ApolloAPI.sx_Replace(campoRigoIva, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(codIVAN1))
                    posRigoCliente = posRigoCliente + 1

                    aplSubcod1 = Mid(codCaus3, 1, 7)
                    importoFormattato = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(Str(importoCalcolato), 9)) & Space(9), 1, 9)
                    aplCodIva1 = Mid(segno, 1, 1)
                    codIVAN1 = Mid(New String(_vatRecordArrayTwo(posRigoCliente).bytDESCRI), 1, 14)
                    codIVANN1 = Resources2.StringTable.GetString2(360)
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(113250) & posRigoCliente.ToString.Trim, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(aplSubcod1 & importoFormattato & aplCodIva1 & codIVAN1 & codIVANN1))
                    campoRigoIva = Resources2.StringTable.GetString2(134940) & posRigoCliente.ToString.Trim
                    Apollo.ApolloAPI.sx_Replace(campoRigoIva, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(arti(posRigoCliente)))
                    Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(134974), CDbl(Resources2.StringTable.GetString2(1580)))
                    posRigoCliente = posRigoCliente + 1
                End If
            End If

            ' ----------------------
            ' Partitario IVA
            ' ----------------------
            Dim depotLetto As String = ""
            ' The next Setting144 progressive follows the last record's field 135010. When the
            ' table is empty, a batch is run and the value comes from numeric field 233818 of
            ' record 1 minus one, so after the +1 below it equals that field. When the last value
            ' is "41", the new one is "42".
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
            Apollo.ApolloAPI.sx_GoBottom()
            If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                Data.BatchRunner.RunUnorderedBatch("", True)
                Apollo.ApolloAPI.sx_Go(1)
                depotLetto = Trim(Int(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(233818))) - 1)
                Apollo.ApolloAPI.sx_Close()
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
            Else
                Dim ultimoProgressivo As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(135010))
                depotLetto = Formatting.AmountFormatter.NormalizeText(ultimoProgressivo)
            End If

            depotLetto = Str(Val(depotLetto) + 1).Trim

            Dim mese As String
            ' When the year in dataRegistrazione1 is later than the one in dataRegistrazione, the
            ' month is pushed past 12, so month 02 becomes 14, formatted with resource 498.
            If Val(Mid(dataRegistrazione1, 7, 4)) > Val(Mid(dataRegistrazione, 7, 4)) Then
                mese = (Val(Mid(dataRegistrazione1, 4, 2)) + 12).ToString(Resources2.StringTable.GetString2(498))
            Else
                mese = Mid(dataRegistrazione1, 4, 2)
            End If

            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
            Apollo.ApolloAPI.sx_AppendBlank()
            aplData = Mid(dta, 1, 2) & Mid(dta, 4, 2) & Mid(dta, 7, 4)
            ' Unlike the header, this record's second date comes from dataRegistrazione1, the
            ' untrimmed choice made before the checks.
            aplData1 = Mid(dataRegistrazione1, 1, 2) & Mid(dataRegistrazione1, 4, 2) & Mid(dataRegistrazione1, 7, 4)

            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135010), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Formatting.AmountFormatter.FormatNumber(depotLetto)))
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134854), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(newNumeroCodice))
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135022), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(numDocum))
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(aplData))
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134882), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(aplData1))
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(132866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(clieFor))
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135036), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(mese))

            ' The takings line here always carries the full total on aplSottoConto. The split
            ' across other takings accounts exists only in the second header.
            aplSubcod1 = Mid(aplSottoConto, 1, 7)
            importoCalcolato = Math.Round(TotFatt1 + TotFatt2, 2)
            importoFormattato = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(Str(importoCalcolato), 9)) & Space(9), 1, 9)
            aplCodIva1 = Mid(segno, 1, 1)
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135150), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(aplSubcod1 & importoFormattato & aplCodIva1))

            ' These line fields are wider than the header's: 7 account, 9 amount, 3 code, 9 VAT, 1
            ' nature, 1 sign and 14 description characters, 44 in all. A field 135162 per slot
            ' also holds the six-character code.
            For z As Integer = 1 To 9
                aplSubcod1 = Mid(New String(_vatRecordArrayTwo(z).bytCODCON), 1, 7)
                importoFormattato = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(New String(_vatRecordArrayTwo(z).bytIMPON), 9)) & Space(9), 1, 9)
                aplCodIva1 = Mid(Trim(New String(_vatRecordArrayTwo(z).bytTIPREG)) & Space(3), 1, 3)
                ' When both the code and the VAT text are numerically zero, the VAT text is copied
                ' as it stands instead of going through FormatAmountText. Blank slots therefore
                ' stay blank.
                If Val(_stringArrayTwo(z)) = 0 And Val(New String(_vatRecordArrayTwo(z).bytIVA)) = 0 Then
                    codIVAN1 = Mid(Trim(New String(_vatRecordArrayTwo(z).bytIVA)) & Space(9), 1, 9)
                Else
                    codIVAN1 = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(New String(_vatRecordArrayTwo(z).bytIVA), 9)) & Space(9), 1, 9)
                End If
                codIVANN1 = Mid(New String(_vatRecordArrayTwo(z).bytNATIVA), 1, 1)
                codIVANNP = Mid(New String(_vatRecordArrayTwo(z).bytPROTPR), 1, 1)
                descrIvaPartitario = Mid(New String(_vatRecordArrayTwo(z).bytDESCRI), 1, 14)
                CodiceRigoIva = Resources2.StringTable.GetString2(134930) & Trim(Str(z))
                Apollo.ApolloAPI.sx_Replace(CodiceRigoIva, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(aplSubcod1 & importoFormattato & aplCodIva1 & codIVAN1 & codIVANN1 & codIVANNP & descrIvaPartitario))
                Dim campoCodIva As String = Resources2.StringTable.GetString2(135162) & Trim(Str(z))
                Dim valIva As String = Mid(Trim(_stringArrayTwo(z)) & Space(6), 1, 6)
                Apollo.ApolloAPI.sx_Replace(campoCodIva, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(valIva))
            Next z
            Apollo.ApolloAPI.sx_Commit()
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)

            ' In AppState.IsReadOnly mode the unformatted header numbers are queued in
            ' PendingRecords, with a second entry for statoServizio when a second header was
            ' written.
            If SessionState.AppState.IsReadOnly Then
                Dim ka As New DataFileTools.FileHelper.RecordEntry
                ka.Title = codiceArchivio
                ka.Detail = Resources2.StringTable.GetString2(342)
                ka.Note = SessionState.AppState.ArchiveDocumentType
                PendingRecords.Add(ka)
                If contaIncassi > 1 Then
                    ka = New DataFileTools.FileHelper.RecordEntry
                    ka.Title = statoServizio
                    ka.Detail = Resources2.StringTable.GetString2(342)
                    ka.Note = SessionState.AppState.ArchiveDocumentType
                    PendingRecords.Add(ka)
                End If
            End If

            ' Each invoice line's Code is looked up in TertiaryResult under tag 30350 and, when
            ' found, stamped with the main header number and committed on its own. A missing code
            ' shows a message but does not stop the loop or change the result.
            For Each xxxd As FiscalDocuments.InvoiceLoader.InvoiceLine In FiscalDocuments.InvoiceLoader.Invoices(indiceFattura).GetLines()
                Dim codiceCliente As String = xxxd.Code

                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.TertiaryResult)
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))

                If Apollo.ApolloAPI.sx_Seek(codiceCliente) <> 0 Then
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(59848), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(newNumeroCodice))
                    Apollo.ApolloAPI.sx_Commit()
                Else
                    MsgBox(Resources2.StringTable.GetString2(1019810) & codiceCliente & Resources2.StringTable.GetString2(1866) & numDocum, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                End If
            Next

            ' An empty string tells the caller that every record for this invoice was written.
            Return ""
        End Function

#End Region

    End Class
End Namespace
