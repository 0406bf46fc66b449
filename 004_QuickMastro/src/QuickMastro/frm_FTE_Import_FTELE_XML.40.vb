' Posts one body of an imported electronic invoice into the archive. Simplified and ordinary
' invoices are both turned into a fixed table of account rows in the shared arrays
' _vatRecordArrayTwo and _vatRecordArrayOne. Rows 1 to nRIGA hold the lines and row nRIGA + 1
' holds the VAT total. Validation checks follow; each can show a message and return a failure
' string, and all of them run before the first archive append. The writes then run in order: the
' journal entry, the VAT-register entry, then the optional ledger, deferred-VAT, withholding,
' split-payment and settlement or due-date entries. Last, the source invoice record is stamped
' with the new document number.
Namespace QuickMastro
Partial Public Class frm_FTE_Import_FTELE_XML
    Inherits Form

    ''' <summary>
    ''' indice selects the entry in listaFATTURE and indiceBody selects the body inside it.
    ''' nRecordOut goes up by one for each settlement entry written. sFileOutput supplies the file
    ''' name for the fallback lookup of the source record at the end. Table entries 1008530 and
    ''' 1002764 are returned on the two kinds of failure. An empty string is returned after a full
    ''' posting, when a protocol number cannot be advanced, and when ApplyMode reports 3.
    ''' </summary>
    Private Function BuildInvoiceExport(ByVal indice As Long, ByVal indiceBody As Long, ByRef nRecordOut As Integer, ByVal sFileOutput As String, ByVal IDPROG_RECORD As String) As String
        Dim nDOCUM As Decimal = 0
        Dim i_giro As Integer = 0
        Dim sTESTO As String = ""
        ' nRIGA is the number of account rows a journal or VAT-register record carries, rows 1 to
        ' 9. Row nRIGA + 1 is reserved for the VAT total, so an invoice that fills more than nine
        ' rows is rejected rather than truncated.
        Dim nRIGA As Integer = 9
        Dim nDIFFERENZA As Double = 0
        Dim listaScLinee As New List(Of CodeRecord)

        ' Builds the lookup used for due-date bank codes. The trimmed, upper-cased text of column
        ' 0 becomes the key compared with the invoice's upper-cased IBAN, and column 1 becomes the
        ' bank code assigned on a match. Rows whose column 1 is blank are left out, so a key
        ' without a code never overrides the default.
        For K1 As Long = 0 To gridIBAN.RowCount - 1
            Dim strItem As New CodeRecord
            Dim sIBAN As String = gridIBAN.TextMatrix(K1, 1).Trim
            If sIBAN <> "" Then
                strItem.Code = gridIBAN.TextMatrix(K1, 0).Trim.ToUpper
                strItem.CostCode = sIBAN
                listaScLinee.Add(strItem)
            End If
        Next

        ' The two sign strings start as table entries 64 and 46, and each branch swaps them for
        ' credit notes. Every posting that takes its first character from sDATARIF (customer side)
        ' or from sPROMEMORIA (account rows and VAT total) then changes side.
        Dim sDATARIF As String = Resources2.StringTable.GetString2(64)
        Dim sPROMEMORIA As String = Resources2.StringTable.GetString2(46)
        ' Account for the VAT total row and for the VAT line of the journal. It switches to
        ' txtCodIVADIFF_VEN when the ordinary invoice's exigibility equals table entry 64.
        Dim sCOD_IVADIFF As String = CType(txtCodIVAVEN, TextBox).Text
        Dim sVOCE_IVA_IMPON As String = Resources2.StringTable.GetString2(342)
        Dim sDATAFT As String = ""
        Dim sNOTA_IVA As String = ""
        Dim sCODICE_CONTO As String = ""
        Dim sDESCRIZIONE_CONTO As String = ""
        Dim sNOTE_FT As String = ""
        Dim sNUMERO_FATTURA As String = ""
        Dim aSTRINGA(50) As String
        Dim nRIGA_IV As Integer = 9
        Dim nTOTBOLLO As Decimal = 0
        Dim bINDETR As Boolean = False
        Dim nRITENUTA As Decimal = 0
        Dim TOTRITEN As Decimal = 0
        Dim nARROT As Decimal = 0
        Dim nPERRITEN As Decimal = 0
        ' The register code is the base string plus the 1-based position of the selected register,
        ' from the second item on: index 0 adds nothing and index 2 appends 3. ParseModeCode fills
        ' nNUMPROT from that code. nNUMREG then becomes the 1-based register number, so the later
        ' test nNUMREG = 4 means the fourth item.
        Dim sNUMREGSTR As String = Resources2.StringTable.GetString2(132828)
        Dim nNUMREG As Integer = cmbNumReg.SelectedIndex
        If nNUMREG > 0 Then
            sNUMREGSTR += (nNUMREG + 1).ToString
        End If
        Dim nNUMPROT As Integer = 0
        ModeRouting.ModeRouter.ParseModeCode(sNUMREGSTR, nNUMPROT)
        nNUMREG = nNUMREG + 1
        ' Formatted counter that serves as the first key of the query marking the source invoice
        ' as posted.
        Dim sNUMERO_ANAGRAFICA As String = _counterSeven.ToString(Resources2.StringTable.GetString2(1580))
        Dim sTIPO_DOCUMENTO As String = ""
        Dim bNOTADICREDITO As Boolean = False
        ' Due-date lines. A simplified invoice gets one line for its whole total and an ordinary
        ' invoice gets one per payment detail. The list feeds the choice of settlement account and
        ' ScriviScadenze, and an empty list gets a single fallback line when due dates are
        ' written.
        Dim listaDatiScad As New List(Of InvoiceLine)
        Dim dImporto As Double = 0
        Dim dImponibileCassa As Double = 0
        Dim dCassa As Double = 0
        Dim sCassa_R As String = ""
        Dim sTIPO_CASSA As String = ""
        ' Tax per VAT code, taken straight from the invoice lines and keyed on the trimmed code.
        ' The rounding reconciliation compares the row totals against it.
        Dim listaCodAcc As New List(Of classGenerica)

        ' Simplified invoices: each line with an amount or a tax becomes one row, and a single due
        ' line covers the whole document.
        If listaFATTURE(indice).IsFatturaSemplificata Then

            Dim invoice As clsFatturaXML_Semplificata._FatturaElettronicaBody = listaFATTURE(indice).FTE_SEMP.FatturaElettronicaBody.Item(indiceBody)

            sTIPO_DOCUMENTO = invoice.DatiGenerali.DatiGeneraliDocumento.TipoDocumento
            sPROMEMORIA = Resources2.StringTable.GetString2(46)
            sDATARIF = Resources2.StringTable.GetString2(64)

            ' The credit-note swap runs before the reset loop below, so even the blank rows carry
            ' the swapped sign.
            If listaFATTURE(indice).IsNotaDiCredito Then
                sPROMEMORIA = Resources2.StringTable.GetString2(64)
                sDATARIF = Resources2.StringTable.GetString2(46)
                bNOTADICREDITO = True
            End If
            'PULISCO IL VETTORE DEI CONTI
            For ii As Integer = 0 To UBound(_vatRecordArrayTwo)
                ' Every row of both record arrays, both rate-text arrays and aSTRINGA is blanked,
                ' from row 0 through the VAT total row, so nothing from the previous invoice
                ' survives in the shared arrays. Blank rows get entry 360 as nature and the
                ' current sPROMEMORIA as sign. aSTRINGA has 51 slots and uses the same index, so
                ' the record arrays must not have more than 51 rows.
                _vatRecordArrayTwo(ii).bytCODCON = Space(7)
                _vatRecordArrayTwo(ii).bytDESCRI = Space(20)
                _vatRecordArrayTwo(ii).bytNATIVA = Resources2.StringTable.GetString2(360)
                _vatRecordArrayTwo(ii).bytIMPON = Space(10)
                _vatRecordArrayTwo(ii).bytIVA = Space(10)
                _vatRecordArrayTwo(ii).bytTIPREG = Space(6)
                _vatRecordArrayTwo(ii).bytPROTPR = sPROMEMORIA
                aSTRINGA(ii) = Space(10)
                _stringArrayTwo(ii) = Space(6)
                _vatRecordArrayOne(ii).bytCODCON = Space(7)
                _vatRecordArrayOne(ii).bytDESCRI = Space(20)
                _vatRecordArrayOne(ii).bytNATIVA = Resources2.StringTable.GetString2(360)
                _vatRecordArrayOne(ii).bytIMPON = Space(10)
                _vatRecordArrayOne(ii).bytIVA = Space(10)
                _vatRecordArrayOne(ii).bytTIPREG = Space(6)
                _vatRecordArrayOne(ii).bytPROTPR = sPROMEMORIA
                _stringArrayOne(ii) = Space(6)
            Next
            ' Document total from the XML. Before posting it is replaced by the sum of the rows.
            nDOCUM = Val(invoice.DatiGenerali.DatiGeneraliDocumento.TotaleDoc)
            TOTRITEN = 0
            nARROT = 0
            nPERRITEN = 0
            nRITENUTA = 0
            Dim ix As Integer = 0
            Dim iy As Integer = 0
            ' Lines whose amount and tax both read as zero are skipped. ix and iy advance
            ' together, so both arrays receive the same rows starting at row 1, and row 0 stays
            ' blank.
            For Each ln As clsFatturaXML_Semplificata._FatturaElettronicaBody._DatiBeniServizi In invoice.DatiBeniServizi
                If Val(ln.Importo) <> 0 Or Val(ln.Imposta) <> 0 Then
                    ix = ix + 1
                    iy = iy + 1
                    _vatRecordArrayTwo(ix).bytCODCON = ln.xxxCodConto
                    ' The 14 trailing spaces make the later Mid(..., 1, 14) always yield a full
                    ' 14-character description field, even for short or empty text.
                    _vatRecordArrayTwo(ix).bytDESCRI = ln.xxxDeskAgg & Space(14)
                    aSTRINGA(ix) = ln.xxxDeskAgg & Space(14)
                    _vatRecordArrayTwo(ix).bytNATIVA = ln.xxxVentilazione
                    ' Str renders the parsed amount with a leading space for positive values. Val
                    ' reads it back later, so the field is text but stays numeric.
                    _vatRecordArrayTwo(ix).bytIMPON = Str(Val(ln.Importo))
                    _vatRecordArrayTwo(ix).bytIVA = Str(Val(ln.Imposta))
                    ' ALIQUOTE SOLO PER MEMORIZZARE LE PERCENTUALI DI IVA
                    _vatRecordArrayTwo(ix).bytTIPREG = Mid((ln.Aliquota & Space(6)), 1, 6)
                    ' The rate text is kept apart in _stringArrayTwo because later steps use Val
                    ' of it to decide whether a row's VAT counts toward the total.
                    _stringArrayTwo(ix) = New String(_vatRecordArrayTwo(ix).bytTIPREG)
                    _vatRecordArrayTwo(ix).bytPROTPR = sPROMEMORIA
                    _vatRecordArrayOne(iy).bytCODCON = ln.xxxCodConto
                    _vatRecordArrayOne(iy).bytDESCRI = ln.xxxDeskAgg & Space(14)
                    _vatRecordArrayOne(iy).bytNATIVA = ln.xxxVentilazione
                    _vatRecordArrayOne(iy).bytIMPON = Str(Val(ln.Importo))
                    _vatRecordArrayOne(iy).bytIVA = Str(Val(ln.Imposta))
                    _vatRecordArrayOne(iy).bytTIPREG = Mid((ln.Aliquota & Space(6)), 1, 6)
                    _stringArrayOne(iy) = New String(_vatRecordArrayOne(iy).bytTIPREG)
                    _vatRecordArrayOne(iy).bytPROTPR = sPROMEMORIA
                    sVOCE_IVA_IMPON = Resources2.StringTable.GetString2(342)
                    ' The tax is accumulated per trimmed code for codes that IsFormattedCode
                    ' accepts. A first line with code X and tax 22.00 adds an entry, and a second
                    ' line with X and 11.00 raises it to 33.00.
                    If AmountTools.AppHelpers.IsFormattedCode(ln.Aliquota) Then
                        Dim indx As Integer = listaCodAcc.FindIndex(Function(x) x.sCodice = ln.Aliquota.Trim)
                        If indx >= 0 Then
                            listaCodAcc(indx).dImporto1 = listaCodAcc(indx).dImporto1 + Val(ln.Imposta)
                        Else
                            Dim codAcc As New classGenerica
                            codAcc.sCodice = ln.Aliquota.Trim
                            codAcc.dImporto1 = Val(ln.Imposta)
                            listaCodAcc.Add(codAcc)
                        End If
                    End If
                End If
            Next
            sDATAFT = invoice.DatiGenerali.DatiGeneraliDocumento.Data
            ' Here the account code and description come from the customer's
            ' AltriDatiIdentificativi; the ordinary branch takes them from Anagrafica.
            sCODICE_CONTO = listaFATTURE(indice).FTE_SEMP.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.xxxCodiceConto 'CODICE CLIENTE
            sDESCRIZIONE_CONTO = listaFATTURE(indice).FTE_SEMP.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.xxxDescrizioneConto
            sNUMERO_FATTURA = invoice.DatiGenerali.DatiGeneraliDocumento.Numero.Trim
            sNOTE_FT = ""
            ' The single due line is dated on the invoice date with zero days offset and carries
            ' the whole TotaleDoc and the txtCodIncassi bank code. Its description starts with
            ' entry 1017514 for credit notes and entry 1017532 otherwise.
            Dim daS As New InvoiceLine
            daS.DueDate = invoice.DatiGenerali.DatiGeneraliDocumento.Data
            If bNOTADICREDITO = True Then
                daS.Description = String.Concat(Resources2.StringTable.GetString2(1017514), sNUMERO_FATTURA, Resources2.StringTable.GetString2(480), sDESCRIZIONE_CONTO)
            Else
                daS.Description = String.Concat(Resources2.StringTable.GetString2(1017532), sNUMERO_FATTURA, Resources2.StringTable.GetString2(480), sDESCRIZIONE_CONTO)
            End If
            daS.Amount = Val(invoice.DatiGenerali.DatiGeneraliDocumento.TotaleDoc)
            daS.BankCode = (CType(txtCodIncassi, TextBox)).Text.Trim
            daS.DaysFromInvoice = 0
            daS.PaymentMode = ""
            listaDatiScad.Add(daS)
            dImporto = daS.Amount
            nDIFFERENZA = 0
            Dim ultRIGA As Integer = 0
            ' Scans the rows from 1. ultRIGA ends at the last row with an account code, and
            ' nDIFFERENZA becomes the sum of those rows' VAT. Row nRIGA + 1 is still blank from
            ' the reset, so it is not counted.
            For I As Integer = 1 To UBound(_vatRecordArrayTwo)
                If Trim(New String(_vatRecordArrayTwo(I).bytCODCON)) <> "" Then
                    ultRIGA = I
                    nDIFFERENZA = nDIFFERENZA + Val(New String(_vatRecordArrayTwo(I).bytIVA))
                End If
            Next
            ' More rows than nRIGA would collide with the VAT total row, so the invoice is
            ' refused. The message text differs for credit notes.
            If ultRIGA > nRIGA Then
                sTESTO = String.Concat(Resources2.StringTable.GetString2(1008394), sNUMERO_FATTURA, Resources2.StringTable.GetString2(480), sDESCRIZIONE_CONTO)
                If bNOTADICREDITO = True Then
                    sTESTO = String.Concat(Resources2.StringTable.GetString2(686760), sNUMERO_FATTURA, Resources2.StringTable.GetString2(480), sDESCRIZIONE_CONTO)
                End If
                MsgBox(Resources2.StringTable.GetString2(902724) & sTESTO & Resources2.StringTable.GetString2(1017550) & nRIGA.ToString & Resources2.StringTable.GetString2(1017604), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                Return Resources2.StringTable.GetString2(1008530)
            End If
            'SCRIVO IL TOTALE DEI CONTI CLIENTE/FORNITORE NELL'ULTIMA RIGA.
            _vatRecordArrayTwo(nRIGA + 1).bytCODCON = sCOD_IVADIFF
            ' The VAT total row carries the summed VAT as its amount, with empty VAT and rate
            ' fields. The ledger posting later reads the figure back from this row.
            _vatRecordArrayTwo(nRIGA + 1).bytIMPON = Str(nDIFFERENZA)
            _vatRecordArrayTwo(nRIGA + 1).bytIVA = ""
            _vatRecordArrayTwo(nRIGA + 1).bytTIPREG = ""
            _vatRecordArrayTwo(nRIGA + 1).bytPROTPR = sPROMEMORIA
        End If

        Dim sNAGGIUNTIVO As String = ""
        Dim listaCassePrevidenziali As New List(Of clsFatturaXML_Ordinaria._FatturaElettronicaBody._DatiGenerali._DatiGeneraliDocumento._DatiCassaPrevidenziale)
        Dim listaRitenute As New List(Of clsFatturaXML_Ordinaria._FatturaElettronicaBody._DatiGenerali._DatiGeneraliDocumento._DatiRitenuta)

        ' Ordinary invoices: summary lines become rows, with extra handling for withholding, fund
        ' contributions, stamp duty, non-deductible VAT and payment details.
        If listaFATTURE(indice).IsFatturaOrdinaria Then
            Dim invoice As clsFatturaXML_Ordinaria._FatturaElettronicaBody = listaFATTURE(indice).FTE_ORD.FatturaElettronicaBody.Item(indiceBody)
            sTIPO_DOCUMENTO = invoice.DatiGenerali.DatiGeneraliDocumento.TipoDocumento
            sPROMEMORIA = Resources2.StringTable.GetString2(46)
            sDATARIF = Resources2.StringTable.GetString2(64)

            'DATI CASSA PREVIDENZIALE
            For Each dcp In invoice.DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale
                listaCassePrevidenziali.Add(dcp)
            Next
            nRITENUTA = 0
            ' First pass over the withholding entries. nRITENUTA must be known before the reversal
            ' step below decides whether taxable amount has to be moved, and the same sums are
            ' rebuilt from scratch once the rows are filled.
            For Each dri In invoice.DatiGenerali.DatiGeneraliDocumento.DatiRitenuta
                listaRitenute.Add(dri)
                TOTRITEN = TOTRITEN + Val(dri.ImportoRitenuta)
                nPERRITEN = Val(dri.AliquotaRitenuta)
                If nPERRITEN = 0 Then Continue For
                ' Rebuilds the taxable base from each entry's withholding amount and rate (200.00 at
                ' 20 gives 1000.00). A zero rate skips the division, so that entry adds to
                ' TOTRITEN but not to nRITENUTA.
                nRITENUTA = nRITENUTA + Math.Round(Val(dri.ImportoRitenuta) / (nPERRITEN / 100), 2)
            Next

            'CORREGGE PER ARROTONDAMENTI
            nDOCUM = Val(invoice.DatiGenerali.DatiGeneraliDocumento.ImportoTotaleDocumento)
            ' A rebuilt base within 0.05 of the document total but not equal to it, such as 999.98
            ' against 1000.00, is snapped to the total. This absorbs the rounding left by the
            ' division above.
            Dim nDiff As Decimal = Math.Abs(nDOCUM - nRITENUTA)
            If nDiff < 0.05 And nDiff > 0 Then
                nRITENUTA = nDOCUM
            End If

            If listaFATTURE(indice).IsNotaDiCredito = True Then
                sPROMEMORIA = Resources2.StringTable.GetString2(64)
                sDATARIF = Resources2.StringTable.GetString2(46)
                bNOTADICREDITO = True
            End If
            'PULISCO IL VETTORE DEI CONTI
            For i As Integer = 0 To UBound(_vatRecordArrayTwo)
                _vatRecordArrayTwo(i).bytCODCON = Space(7)
                _vatRecordArrayTwo(i).bytDESCRI = Space(20)
                _vatRecordArrayTwo(i).bytNATIVA = Resources2.StringTable.GetString2(360)
                _vatRecordArrayTwo(i).bytIMPON = Space(10)
                _vatRecordArrayTwo(i).bytIVA = Space(10)
                _vatRecordArrayTwo(i).bytTIPREG = Space(6)
                _vatRecordArrayTwo(i).bytPROTPR = sPROMEMORIA
                aSTRINGA(i) = Space(10)
                _stringArrayTwo(i) = Space(6)
                _vatRecordArrayOne(i).bytCODCON = Space(7)
                _vatRecordArrayOne(i).bytDESCRI = Space(20)
                _vatRecordArrayOne(i).bytNATIVA = Resources2.StringTable.GetString2(360)
                _vatRecordArrayOne(i).bytIMPON = Space(10)
                _vatRecordArrayOne(i).bytIVA = Space(10)
                _vatRecordArrayOne(i).bytTIPREG = Space(6)
                _vatRecordArrayOne(i).bytPROTPR = sPROMEMORIA
                _stringArrayOne(i) = Space(6)
            Next
            nDOCUM = Val(invoice.DatiGenerali.DatiGeneraliDocumento.ImportoTotaleDocumento)
            nTOTBOLLO = 0
            ' Stamp duty is counted only when BolloVirtuale is present and starts with entry
            ' 30576. Otherwise nTOTBOLLO stays zero and no stamp row can be added later.
            If invoice.DatiGenerali.DatiGeneraliDocumento.DatiBollo.BolloVirtuale IsNot Nothing Then
                If invoice.DatiGenerali.DatiGeneraliDocumento.DatiBollo.BolloVirtuale.StartsWith(Resources2.StringTable.GetString2(30576)) Then
                    nTOTBOLLO = Val(invoice.DatiGenerali.DatiGeneraliDocumento.DatiBollo.ImportoBollo)
                End If
            End If
            ' State for moving taxable amount off accounts subject to withholding. nRIT_FIN sums
            ' the taxable of the collected lines and nRIT_NO sums the rest. The first collected
            ' line supplies the replacement account, revenue code and VAT rate. idRIG_SOTT stays
            ' -1 unless a line is actually reduced.
            Dim nRIT_FIN As Decimal = 0
            Dim nRIT_NO As Decimal = 0
            Dim nRIT_STORNO As Decimal = 0
            Dim sCODRICAVO As String = ""
            Dim sCODCONBILJ As String = ""
            Dim sPROMEMORIA_NO_RIT As String = sPROMEMORIA
            Dim sALIQIVA_NO_RIT As String = ""
            Dim idRIG_SOTT As Integer = -1
            ' Runs only with a non-zero withholding base and a replacement account typed in
            ' txtCodRicavoNonRit.
            If nRITENUTA <> 0 And CType(txtCodRicavoNonRit, TextBox).Text.Trim <> "" Then
                'STORNO DAL IMPONIBILE DI RIGHE CHE ANDRANNO CONTABILIZZATE CON UN CONTO CHE HA RIT.ACC = 'NO'
                'RIMETTENDOLE SU UN CONTO PASSATO DA INPUT.
                For Each line In invoice.DatiBeniServizi.DatiRiepilogo
                    Dim sCOD_CONTO As String = line.xxxCodConto
                    Dim nIMPON_NO_RIT As Decimal = Val(line.ImponibileImporto)
                    ' Only summary lines whose account code begins with the character of entry
                    ' 46092 or entry 44972 are candidates.
                    If Mid(sCOD_CONTO, 1, 1) = Resources2.StringTable.GetString2(46092) Or Mid(sCOD_CONTO, 1, 1) = Resources2.StringTable.GetString2(44972) Then
                        ' The seek runs in the ReportTertiaryTableArea area. The flag read is stored on
                        ' the line itself, and the second pass below relies on that stored value.
                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                        ' The account is sought in the tertiary area. A line whose account is not
                        ' found is neither collected nor counted in nRIT_NO.
                        If Apollo.ApolloAPI.sx_Seek(sCOD_CONTO) Then
                            line.xxxRITACC = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(44948)).Trim
                            ' A flagged line is collected while the base still exceeds the running
                            ' sum before it is added. With a base of 1000 and two flagged lines of
                            ' 600, both are collected (0 and 600 are below 1000), giving nRIT_FIN
                            ' 1200. A third flagged line would go to nRIT_NO.
                            If line.xxxRITACC <> Resources2.StringTable.GetString2(44978) And nRITENUTA > nRIT_FIN Then 'DA STORNARE
                                nRIT_FIN = nRIT_FIN + nIMPON_NO_RIT
                                ' Only the first collected line sets the replacement account and
                                ' VAT rate, and only the first sets the revenue code. Later lines
                                ' change neither.
                                If sCODCONBILJ = "" Then 'PRENDO SOLO IL PRIMO CODCON TROVATO
                                    sCODCONBILJ = CType(txtCodRicavoNonRit, TextBox).Text
                                    sALIQIVA_NO_RIT = line.AliquotaIVA
                                End If
                                If sCODRICAVO = "" Then 'PRENDO SOLO IL PRIMO CODCON TROVATO
                                    sCODRICAVO = line.xxxVentilazione
                                End If
                            Else
                                nRIT_NO = nRIT_NO + nIMPON_NO_RIT 'IMPON. NON RITENUTO
                            End If
                        End If
                    End If
                Next

                ' The excess (200 in the example above) is taken from the first eligible line
                ' whose taxable covers it. Smaller lines are passed over. If no line is large
                ' enough, nothing changes and no reversal row is created.
                If nRIT_FIN > nRITENUTA Then
                    Dim nVAL_STORNO As Decimal = nRIT_FIN - nRITENUTA
                    Dim nNumRig As Integer = -1
                    For Each line In invoice.DatiBeniServizi.DatiRiepilogo
                        ' nNumRig counts every summary line, so idRIG_SOTT is a position in
                        ' DatiRiepilogo, not a row number.
                        nNumRig = nNumRig + 1
                        Dim sCOD_CONTO As String = line.xxxCodConto
                        Dim nIMPON_NO_RIT As Decimal = Val(line.ImponibileImporto)
                        If Mid(sCOD_CONTO, 1, 1) = Resources2.StringTable.GetString2(46092) Or Mid(sCOD_CONTO, 1, 1) = Resources2.StringTable.GetString2(44972) Then
                            If line.xxxRITACC <> Resources2.StringTable.GetString2(44978) Then
                                If nIMPON_NO_RIT >= nVAL_STORNO Then
                                    ' The line's own values are overwritten here, so the row loop
                                    ' below posts the reduced taxable and the recomputed tax.
                                    line.ImponibileImporto = Str(nIMPON_NO_RIT - nVAL_STORNO)
                                    ' Tax is rate times taxable, truncated at one decimal of that
                                    ' product, divided by 100 to three decimals and then passed to
                                    ' RoundAmount. For rate 22 on 123.45: 22 × 123.45 × 10 =
                                    ' 27159, back to 2715.9, then 27.159 before RoundAmount.
                                    Dim dIMPOSTA As Double = Fix(Val(line.AliquotaIVA) * Val(line.ImponibileImporto) * 10)
                                    dIMPOSTA = dIMPOSTA / 10
                                    Dim dIMPOSTA_ARROT As Double = Math.Round(dIMPOSTA / 100, 3)
                                    line.Imposta = Str(AmountTools.AppHelpers.RoundAmount(dIMPOSTA_ARROT)).Trim
                                    ' Exit For limits the reduction to a single line. Setting
                                    ' idRIG_SOTT is what lets the reversal row be created below.
                                    idRIG_SOTT = nNumRig
                                    Exit For
                                End If
                            End If
                        End If
                    Next
                End If
            End If

            sDATAFT = invoice.DatiGenerali.DatiGeneraliDocumento.Data
            sCODICE_CONTO = listaFATTURE(indice).FTE_ORD.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.xxxCodiceConto 'CODICE CLIENTE
            sDESCRIZIONE_CONTO = listaFATTURE(indice).FTE_ORD.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.xxxDescrizioneConto
            sNUMERO_FATTURA = invoice.DatiGenerali.DatiGeneraliDocumento.Numero.Trim
            Dim ix As Integer = 0
            Dim ix_RIT As Integer = 0
            ' The moved amount becomes row 1 of both arrays, with an empty description, on the
            ' txtCodRicavoNonRit account with the first collected line's revenue code and rate.
            ' The regular rows then start at row 2. Its tax uses the same truncate-and-round rule
            ' as above.
            If idRIG_SOTT >= 0 AndAlso nRIT_FIN > nRITENUTA Then
                'Creo la riga che ha subito lo storno
                Dim nVAL_STORNO As Decimal = nRIT_FIN - nRITENUTA
                Dim IMPOSTA_STORNO As Double = Fix(Val(sALIQIVA_NO_RIT) * nVAL_STORNO * 10)
                IMPOSTA_STORNO = IMPOSTA_STORNO / 10
                Dim IMPONIBILE_STORNO As Double = Math.Round(IMPOSTA_STORNO / 100, 3)
                nRIT_STORNO = AmountTools.AppHelpers.RoundAmount(IMPONIBILE_STORNO)
                ' ix indexes _vatRecordArrayTwo and ix_RIT indexes _vatRecordArrayOne. They move
                ' together, except that a non-deductible split adds an extra row only to
                ' _vatRecordArrayTwo; after that, ix runs ahead.
                ix_RIT = ix_RIT + 1
                ix = ix + 1
                _vatRecordArrayTwo(ix).bytCODCON = sCODCONBILJ
                _vatRecordArrayTwo(ix).bytDESCRI = ""
                aSTRINGA(ix) = ""
                _vatRecordArrayTwo(ix).bytNATIVA = sCODRICAVO
                _vatRecordArrayTwo(ix).bytIMPON = Str(nVAL_STORNO)
                _vatRecordArrayTwo(ix).bytIVA = Str(nRIT_STORNO)
                _vatRecordArrayTwo(ix).bytTIPREG = Mid((sALIQIVA_NO_RIT & Space(6)), 1, 6)
                ' sPROMEMORIA_NO_RIT was copied after the credit-note swap, so it holds the same
                ' sign as sPROMEMORIA.
                _vatRecordArrayTwo(ix).bytPROTPR = sPROMEMORIA_NO_RIT
                _vatRecordArrayOne(ix_RIT).bytPROTPR = sPROMEMORIA_NO_RIT
                _vatRecordArrayOne(ix_RIT).bytCODCON = sCODCONBILJ
                _vatRecordArrayOne(ix_RIT).bytDESCRI = ""
                aSTRINGA(ix_RIT) = ""
                _vatRecordArrayOne(ix_RIT).bytNATIVA = sCODRICAVO
                _vatRecordArrayOne(ix_RIT).bytIMPON = Str(nVAL_STORNO)
                _vatRecordArrayOne(ix_RIT).bytIVA = Str(nRIT_STORNO)
                _vatRecordArrayOne(ix_RIT).bytTIPREG = Mid((sALIQIVA_NO_RIT & Space(6)), 1, 6)
                _stringArrayTwo(ix) = New String(_vatRecordArrayTwo(ix).bytTIPREG)
                _stringArrayOne(ix_RIT) = New String(_vatRecordArrayOne(ix_RIT).bytTIPREG)
            End If
            ' Cleared so that the first summary line's EsigibilitaIVA can set it.
            sVOCE_IVA_IMPON = ""
            Dim bNOTA As Boolean = False
            ' Unlike the simplified branch, every summary line takes a row, including lines with
            ' zero taxable and zero tax.
            For Each line In invoice.DatiBeniServizi.DatiRiepilogo
                If line.Arrotondamento = "" And line.xxxDeskAgg = "" And Val(line.ImponibileImporto) = 0 And Val(line.Imposta) = 0 Then bNOTA = True
                ix_RIT = ix_RIT + 1
                ix = ix + 1
                _vatRecordArrayTwo(ix).bytCODCON = line.xxxCodConto
                _vatRecordArrayTwo(ix).bytDESCRI = line.xxxDeskAgg & Space(14)
                aSTRINGA(ix) = line.xxxDeskAgg & Space(14)
                _vatRecordArrayTwo(ix).bytNATIVA = line.xxxVentilazione
                _vatRecordArrayTwo(ix).bytIMPON = Str(Val(line.ImponibileImporto))
                ' The tax is rounded to two decimals here, while the taxable is written as parsed.
                _vatRecordArrayTwo(ix).bytIVA = Str(Math.Round(Val(line.Imposta), 2))
                _vatRecordArrayTwo(ix).bytTIPREG = Mid((line.AliquotaIVA & Space(6)), 1, 6)
                _vatRecordArrayTwo(ix).bytPROTPR = sPROMEMORIA
                ' The Natura code is kept in bytESIGIVA on both arrays.
                _vatRecordArrayTwo(ix).bytESIGIVA = line.Natura

                _vatRecordArrayOne(ix_RIT).bytPROTPR = sPROMEMORIA
                _vatRecordArrayOne(ix_RIT).bytCODCON = line.xxxCodConto
                _vatRecordArrayOne(ix_RIT).bytDESCRI = line.xxxDeskAgg & Space(14)
                aSTRINGA(ix_RIT) = line.xxxDeskAgg & Space(14)
                _vatRecordArrayOne(ix_RIT).bytNATIVA = line.xxxVentilazione
                _vatRecordArrayOne(ix_RIT).bytIMPON = Str(Val(line.ImponibileImporto))
                _vatRecordArrayOne(ix_RIT).bytIVA = Str(Math.Round(Val(line.Imposta), 2))
                _vatRecordArrayOne(ix_RIT).bytTIPREG = Mid((line.AliquotaIVA & Space(6)), 1, 6)
                _vatRecordArrayOne(ix_RIT).bytESIGIVA = line.Natura

                Dim bFIND As Boolean = False
                Dim codIVA As String = line.AliquotaIVA.Trim
                ' The rate is looked up in listaCodIVA by description when it equals entry 31134,
                ' 1464 or 1580, or when IsFormattedCode rejects it. A match puts the internal code
                ' in _vatRecordArrayTwo's rate field and the entry's deskIVA in the VAT field of
                ' both arrays. Any other code is accepted as it is, and its tax is summed in
                ' listaCodAcc.
                If Not (codIVA <> Resources2.StringTable.GetString2(31134) AndAlso codIVA <> Resources2.StringTable.GetString2(1464) AndAlso codIVA <> Resources2.StringTable.GetString2(1580)) OrElse Not AmountTools.AppHelpers.IsFormattedCode(line.AliquotaIVA) Then
                    Dim istanzaIVA As VatCodeEntry = listaCodIVA.Find(Function(x) x.deskIVA = line.AliquotaIVA.Trim)
                    ' An empty VatCode on the returned entry means no description matched.
                    If istanzaIVA.VatCode IsNot Nothing Then
                        codIVA = istanzaIVA.VatCode
                        _vatRecordArrayTwo(ix).bytTIPREG = istanzaIVA.VatCode
                        _vatRecordArrayTwo(ix).bytIVA = istanzaIVA.deskIVA
                        _vatRecordArrayOne(ix_RIT).bytIVA = istanzaIVA.deskIVA
                        bFIND = True
                    End If
                Else
                    bFIND = True
                    'SOMMA CONTI PER COD.IVA
                    Dim indx As Integer = listaCodAcc.FindIndex(Function(x) x.sCodice = line.AliquotaIVA.Trim)
                    If indx >= 0 Then
                        listaCodAcc(indx).dImporto1 = listaCodAcc(indx).dImporto1 + Val(line.Imposta)
                    Else
                        Dim codAcc As New classGenerica
                        codAcc.sCodice = line.AliquotaIVA.Trim
                        codAcc.dImporto1 = Val(line.Imposta)
                        listaCodAcc.Add(codAcc)
                    End If
                End If
                ' A rate with no match stops the whole invoice with entry 1008530. The rows filled
                ' so far stay in the shared arrays until the next reset.
                If bFIND = False Then 'ERRORE non trovata percentuale
                    sTESTO = Resources2.StringTable.GetString2(1017678) &
                             line.AliquotaIVA & Resources2.StringTable.GetString2(1866) &
                             sDESCRIZIONE_CONTO & Resources2.StringTable.GetString2(480) &
                             sNUMERO_FATTURA & Resources2.StringTable.GetString2(480) &
                             sDATAFT
                    MsgBox(sTESTO, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                    Return Resources2.StringTable.GetString2(1008530)
                End If
                ' Copied after any substitution above, so the rate text always mirrors the final
                ' rate field.
                _stringArrayTwo(ix) = New String(_vatRecordArrayTwo(ix).bytTIPREG)
                _vatRecordArrayTwo(ix).bytPROTPR = sPROMEMORIA
                _stringArrayOne(ix_RIT) = New String(_vatRecordArrayOne(ix_RIT).bytTIPREG)
                _vatRecordArrayOne(ix_RIT).bytPROTPR = sPROMEMORIA
                'VENTILAZIONE ESIGIBILITA' IVA
                If sVOCE_IVA_IMPON = "" Then
                    ' The first line decides the invoice's exigibility. A later line can set it
                    ' again only after it has been cleared below.
                    sVOCE_IVA_IMPON = line.EsigibilitaIVA
                End If
                ' For exigibility entry 64, the VAT total goes to txtCodIVADIFF_VEN. In the fourth
                ' register with IsArchiveEnabled the flag is cleared, so the next line sets it
                ' again. If it ends empty, it becomes entry 342 after the loop and no deferred-VAT
                ' entry is written.
                If sVOCE_IVA_IMPON = Resources2.StringTable.GetString2(64) Then
                    sCOD_IVADIFF = (CType(txtCodIVADIFF_VEN, TextBox)).Text
                    If nNUMREG = 4 And SessionState.AppState.IsArchiveEnabled Then
                        sVOCE_IVA_IMPON = ""
                    End If
                End If
                ' A line with a non-deductible percentage and a positive rate is split. Take
                ' taxable 1000 at rate 22 with 40 non-deductible: this row drops to 400 with its
                ' rate prefixed by entry 342. When the prefix check below matches, row nRIGA_IV
                ' gets the tax on 400 (88.00 before RoundAmount). Row ix + 1 gets the remaining
                ' 600 with 132.00 before RoundAmount.
                If Val(line.xxxIndetraibile) <> 0 And Val(line.AliquotaIVA) > 0 Then
                    bINDETR = True
                    ' Warns when the split would reach row nRIGA_IV, but the message does not stop
                    ' processing.
                    If ix + 1 >= nRIGA_IV Then
                        MsgBox(Resources2.StringTable.GetString2(1017822) & sDESCRIZIONE_CONTO & Resources2.StringTable.GetString2(480) & sNUMERO_FATTURA & Resources2.StringTable.GetString2(480) & sDATAFT, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                    End If
                    Dim sALIQIVA As String = Trim(New String(_vatRecordArrayTwo(ix).bytTIPREG))
                    _vatRecordArrayTwo(ix).bytTIPREG = Resources2.StringTable.GetString2(342) & Trim(New String(_vatRecordArrayTwo(ix).bytTIPREG))
                    _stringArrayTwo(ix) = New String(_vatRecordArrayTwo(ix).bytTIPREG)

                    Dim nPERC As Double = Val(line.xxxIndetraibile)
                    ' IVA INDETRAIBILE
                    Dim nIVA As Double = Val(New String(_vatRecordArrayTwo(ix).bytIMPON))
                    Dim nIVA_INDETR As Double = Math.Round((nIVA * nPERC) / 100, 2)
                    _vatRecordArrayTwo(ix).bytIMPON = Str(nIVA_INDETR)
                    ' The VAT field gets entry 488440 in place of a figure.
                    _vatRecordArrayTwo(ix).bytIVA = Resources2.StringTable.GetString2(488440)
                    ' sNAGGIUNTIVO is never filled in this method, so the test below always holds.
                    ' The description becomes entry 483160, the percentage and entry 1458.
                    aSTRINGA(ix) = sNAGGIUNTIVO
                    If aSTRINGA(ix) = "" Then
                        _vatRecordArrayTwo(ix).bytDESCRI = Resources2.StringTable.GetString2(483160) & nPERC & Resources2.StringTable.GetString2(1458)
                        aSTRINGA(ix) = New String(_vatRecordArrayTwo(ix).bytDESCRI)
                    End If
                    Dim nResult As Double = 100 - nPERC
                    Dim nIVA_INDETR2 As Double = 0
                    Dim sALIQIVA_PREF As String = Trim(New String(_vatRecordArrayTwo(ix).bytTIPREG))
                    ' The non-deductible tax is computed only when the first character of the
                    ' prefixed rate, upper-cased, equals entry 342. The number after that
                    ' character is taken as the rate and applied to the reduced amount, then
                    ' formatted with entry 31146 and rounded by RoundAmount. Otherwise the tax
                    ' stays zero.
                    If UCase((Mid(sALIQIVA_PREF, 1, 1))) = Resources2.StringTable.GetString2(342) Then
                        Dim nPERC_sALIQIVA As Double = Val(sALIQIVA_PREF.Substring(1))
                        Dim nIMP As Double = Val(New String(_vatRecordArrayTwo(ix).bytIMPON))
                        Dim nIVA_CALC As Double = Format(nPERC_sALIQIVA / 100 * nIMP, Resources2.StringTable.GetString2(31146))
                        nIVA_INDETR2 = AmountTools.AppHelpers.RoundAmount(nIVA_CALC)
                    End If
                    Dim IMPONIBILE_INDETRAIBILE As Double = nIVA_INDETR2

                    ' Row nRIGA_IV takes the current line's non-deductible tax on the same
                    ' account, with rate text entry 386244. Each such line writes this same row.
                    _vatRecordArrayTwo(nRIGA_IV).bytCODCON = _vatRecordArrayTwo(ix).bytCODCON
                    _vatRecordArrayTwo(nRIGA_IV).bytPROTPR = sPROMEMORIA
                    _vatRecordArrayTwo(nRIGA_IV).bytIMPON = Str(IMPONIBILE_INDETRAIBILE).Trim
                    _vatRecordArrayTwo(nRIGA_IV).bytTIPREG = Resources2.StringTable.GetString2(386244)
                    _stringArrayTwo(nRIGA_IV) = New String(_vatRecordArrayTwo(nRIGA_IV).bytTIPREG)
                    _vatRecordArrayTwo(nRIGA_IV).bytIVA = Resources2.StringTable.GetString2(488440)
                    aSTRINGA(nRIGA_IV) = sNAGGIUNTIVO
                    ' IVA IMPONIBILE
                    If nResult <> 0 Then
                        ' Only a partly non-deductible line (nResult not zero) puts the deductible
                        ' remainder in the row after it, and only in _vatRecordArrayTwo. ix is
                        ' then advanced so the next summary line does not overwrite that row.
                        Dim DIRIGA As Integer = ix + 1
                        _vatRecordArrayTwo(DIRIGA).bytCODCON = _vatRecordArrayTwo(ix).bytCODCON
                        _vatRecordArrayTwo(DIRIGA).bytPROTPR = sPROMEMORIA
                        nIVA_INDETR = Math.Round((nIVA * nResult / 100), 2)
                        ' The deductible row keeps the original rate without the prefix.
                        _vatRecordArrayTwo(DIRIGA).bytTIPREG = sALIQIVA
                        _stringArrayTwo(DIRIGA) = New String(_vatRecordArrayTwo(DIRIGA).bytTIPREG)
                        _vatRecordArrayTwo(DIRIGA).bytIMPON = Str(nIVA_INDETR)
                        ' Same truncate-then-round rule as the reversal row: rate 22 on 600 gives
                        ' 132000, then 13200, then 132.000 before RoundAmount.
                        Dim nIMP_CALC As Double = Fix(Val(sALIQIVA) * nIVA_INDETR * 10)
                        nIMP_CALC = nIMP_CALC / 10
                        Dim nIMP_ARROT As Double = Math.Round(nIMP_CALC / 100, 3)
                        Dim nIVA_RIENTRO As Double = AmountTools.AppHelpers.RoundAmount(nIMP_ARROT)
                        _vatRecordArrayTwo(DIRIGA).bytIVA = Str(nIVA_RIENTRO)
                        ix = ix + 1
                    End If
                End If
            Next
            ' An exigibility still empty after the loop defaults to entry 342.
            If sVOCE_IVA_IMPON = "" Then
                sVOCE_IVA_IMPON = Resources2.StringTable.GetString2(342)
            End If
            Dim nSCONTO As Decimal = 0
            ' Only the first discount entry is read. A missing list or entry is swallowed by the
            ' empty Catch and leaves nSCONTO at zero. The value only decides whether the mismatch
            ' warning below is shown.
            Try
                nSCONTO = Val(invoice.DatiGenerali.DatiGeneraliDocumento.ScontoMaggiorazione(0).Importo)
            Catch
            End Try
            nDOCUM = Val(invoice.DatiGenerali.DatiGeneraliDocumento.ImportoTotaleDocumento)
            ' Both totals are reset before the second pass; without the reset, the amounts summed
            ' in the first pass would be counted twice.
            TOTRITEN = 0
            nRITENUTA = 0
            For Each dri In invoice.DatiGenerali.DatiGeneraliDocumento.DatiRitenuta
                TOTRITEN = TOTRITEN + Val(dri.ImportoRitenuta)
                nPERRITEN = Val(dri.AliquotaRitenuta)
                If nPERRITEN = 0 Then Continue For
                nRITENUTA = nRITENUTA + Math.Round(Val(dri.ImportoRitenuta) / (nPERRITEN / 100), 2)
            Next
            'CORREGGE PER ARROTONDAMENTI
            nDiff = Math.Abs(nDOCUM - nRITENUTA)
            ' Reuses nDiff from the first pass, with the same 0.05 snap.
            If nDiff < 0.05 And nDiff > 0 Then
                nRITENUTA = nDOCUM
            End If

            Dim sALIQUOTA_IVA_RIGA_CASSA As String = ""
            Dim sNATURA_IVA_RIGA_CASSA As String = ""
            Dim sCODICE_CONTO_CASSA As String = ""

            ' Only the first fund entry is read.
            If invoice.DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale.Count > 0 Then
                sTIPO_CASSA = invoice.DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale(0).TipoCassa
                sCassa_R = invoice.DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale(0).Ritenuta
                ' The fund's taxable and contribution are kept for the Ritenuta test below and for
                ' choosing the withholding description.
                dImponibileCassa = Val(invoice.DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale(0).ImponibileCassa)
                dCassa = Val(invoice.DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale(0).ImportoContributoCassa)
                sALIQUOTA_IVA_RIGA_CASSA = invoice.DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale(0).AliquotaIVA.Trim
                sNATURA_IVA_RIGA_CASSA = invoice.DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale(0).Natura
                sCODICE_CONTO_CASSA = invoice.DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale(0).xxxCodContrib.Trim
            End If

            ' When the fund entry's Ritenuta equals entry 30576, its taxable joins the withholding
            ' base and its contribution joins the withheld total. Both then flow into the
            ' withholding transfer.
            If sCassa_R = Resources2.StringTable.GetString2(30576) Then
                nRITENUTA = nRITENUTA + dImponibileCassa
                TOTRITEN = TOTRITEN + dCassa
            End If

            ' Any withholding needs the txtCodRitenute account, because the withholding transfer
            ' posts to it. Without that account the invoice is refused with entry 1008530.
            If TOTRITEN <> 0 Then
                If CType(txtCodRitenute, TextBox).Text.Trim = "" Then
                    sTESTO = Resources2.StringTable.GetString2(1017962)
                    MsgBox(Resources2.StringTable.GetString2(902724) & sTESTO, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                    Return Resources2.StringTable.GetString2(1008530)
                End If
            End If

            ' Totals over every row that has an account code: taxable, VAT read back from the VAT
            ' field, and the last used row. Row nRIGA + 1 is still blank, so it adds nothing here.
            Dim nTOTALE_IMPONIBILE As Decimal = 0
            nDIFFERENZA = 0
            Dim ultRIGA As Integer = 0
            Dim aListaCodiciCongruitaIva As New List(Of classGenerica)

            'CONTROLLO ULTIMA RIGA.
            For I As Integer = 1 To UBound(_vatRecordArrayTwo)
                If Trim(New String(_vatRecordArrayTwo(I).bytCODCON)) <> "" Then
                    ultRIGA = I
                    nTOTALE_IMPONIBILE = nTOTALE_IMPONIBILE + Val(New String(_vatRecordArrayTwo(I).bytIMPON))
                    nDIFFERENZA = nDIFFERENZA + Val(New String(_vatRecordArrayTwo(I).bytIVA))
                    ' For each rate code that IsFormattedCode accepts, the list keeps the row with
                    ' the largest VAT in dImporto, that VAT in dImporto2, and the code's VAT total
                    ' in dImporto1.
                    If AmountTools.AppHelpers.IsFormattedCode(New String(_vatRecordArrayTwo(I).bytTIPREG)) Then
                        Dim index As Integer = aListaCodiciCongruitaIva.FindIndex(Function(x) x.sCodice = Trim(New String(_vatRecordArrayTwo(I).bytTIPREG)))
                        If index >= 0 Then
                            If aListaCodiciCongruitaIva(index).dImporto2 < Val(New String(_vatRecordArrayTwo(I).bytIVA)) Then
                                aListaCodiciCongruitaIva(index).dImporto = I
                                aListaCodiciCongruitaIva(index).dImporto2 = Val(New String(_vatRecordArrayTwo(I).bytIVA))
                            End If
                            aListaCodiciCongruitaIva(index).dImporto1 = aListaCodiciCongruitaIva(index).dImporto1 + Val(New String(_vatRecordArrayTwo(I).bytIVA))
                        Else
                            Dim lstDati As New classGenerica
                            lstDati.sCodice = Trim(New String(_vatRecordArrayTwo(I).bytTIPREG))
                            lstDati.dImporto = I
                            lstDati.dImporto1 = Val(New String(_vatRecordArrayTwo(I).bytIVA))
                            lstDati.dImporto2 = Val(New String(_vatRecordArrayTwo(I).bytIVA))
                            aListaCodiciCongruitaIva.Add(lstDati)
                        End If
                    End If
                End If
            Next

            ' Reconciliation runs only when VAT is positive and the document total differs from
            ' taxable plus VAT by less than 0.3. Where a code's XML tax total and row total differ
            ' by less than 0.03, the difference goes onto that code's largest-VAT row. For
            ' example, 44.01 against 44.00 adds 0.01 to that row and to nDIFFERENZA.
            If nDOCUM <> nTOTALE_IMPONIBILE + nDIFFERENZA And nDIFFERENZA > 0 And Math.Abs(nDOCUM - (nTOTALE_IMPONIBILE + nDIFFERENZA)) < 0.3 Then
                For Each LineaCodCongIva As classGenerica In listaCodAcc
                    Dim index As Integer = aListaCodiciCongruitaIva.FindIndex(Function(x) x.sCodice = LineaCodCongIva.sCodice)
                    If index >= 0 Then
                        Dim vdiff As Decimal = LineaCodCongIva.dImporto1 - aListaCodiciCongruitaIva(index).dImporto1
                        If aListaCodiciCongruitaIva(index).dImporto1 <> LineaCodCongIva.dImporto1 AndAlso Math.Abs(vdiff) < 0.03 Then
                            Dim riga As Integer = CInt(aListaCodiciCongruitaIva(index).dImporto)
                            _vatRecordArrayTwo(riga).bytIVA = Str(Math.Round(Val(New String(_vatRecordArrayTwo(riga).bytIVA)) + vdiff, 2))
                            nDIFFERENZA = Math.Round(nDIFFERENZA + vdiff, 2)
                        End If
                    End If
                Next
            End If
            'GESTIONE BOLLO
            If nDOCUM > nTOTALE_IMPONIBILE + nDIFFERENZA And nDOCUM = nTOTALE_IMPONIBILE + nDIFFERENZA + nTOTBOLLO And CType(txtCodBolli, TextBox).Text.Length = 7 Then
                ' The stamp row is added after the last used row only when the total exceeds
                ' taxable plus VAT by exactly nTOTBOLLO and txtCodBolli holds seven characters.
                ' Taxable 820.00, VAT 180.40 and stamp 2.00 need a total of 1002.40.
                If ultRIGA > nRIGA Then
                    sTESTO = String.Concat(Resources2.StringTable.GetString2(1008394), sNUMERO_FATTURA, Resources2.StringTable.GetString2(480), sDESCRIZIONE_CONTO)
                    MsgBox(Resources2.StringTable.GetString2(902724) & sTESTO & Resources2.StringTable.GetString2(1017550) & nRIGA.ToString & Resources2.StringTable.GetString2(1017604), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                    Return Resources2.StringTable.GetString2(1008530)
                End If
                ultRIGA = ultRIGA + 1
                ' The stamp's VAT code is the third cell of the first row of DGW_ABB_ALIQIVA. A
                ' code that IsFormattedCode rejects is looked up by VatCode to fill the VAT field,
                ' and a blank code with no match stops the invoice with a dialog.
                Dim sCODIVA_BOLLO As String = DGW_ABB_ALIQIVA.TextMatrix(0, 2)
                _vatRecordArrayTwo(ultRIGA).bytIVA = ""
                If Not AmountTools.AppHelpers.IsFormattedCode(sCODIVA_BOLLO) Then
                    Dim istanzaBollo As VatCodeEntry = listaCodIVA.Find(Function(x) x.VatCode = sCODIVA_BOLLO)
                    If istanzaBollo.VatCode IsNot Nothing Then
                        _vatRecordArrayTwo(ultRIGA).bytIVA = istanzaBollo.deskIVA
                    Else
                        If sCODIVA_BOLLO.Trim = "" Then
                            Dim frmMsg_Bollo As New Dialogs.MessageDialog
                            frmMsg_Bollo.lblTesto.Text = Resources2.StringTable.GetString2(1007982) & sCODIVA_BOLLO
                            frmMsg_Bollo.ShowDialog(Me)
                            Return Resources2.StringTable.GetString2(1008530)
                        End If
                    End If
                End If
                ' The stamp row carries the full stamp amount as taxable, posted on txtCodBolli.
                _vatRecordArrayTwo(ultRIGA).bytCODCON = CType(txtCodBolli, TextBox).Text
                _vatRecordArrayTwo(ultRIGA).bytIMPON = Str(nTOTBOLLO)
                _vatRecordArrayTwo(ultRIGA).bytTIPREG = sCODIVA_BOLLO
                _vatRecordArrayTwo(ultRIGA).bytPROTPR = sPROMEMORIA
                _stringArrayTwo(ultRIGA) = New String(_vatRecordArrayTwo(ultRIGA).bytTIPREG)
            End If
            ' On a discounted invoice, a remaining mismatch is only reported; posting continues.
            If nSCONTO <> 0 AndAlso nDOCUM <> nTOTALE_IMPONIBILE + nDIFFERENZA Then
                sTESTO = String.Concat(Resources2.StringTable.GetString2(1008394), sNUMERO_FATTURA, Resources2.StringTable.GetString2(480), sDESCRIZIONE_CONTO)
                MsgBox(sTESTO & Resources2.StringTable.GetString2(1018178) & nDOCUM.ToString(Resources2.StringTable.GetString2(1490)) & Resources2.StringTable.GetString2(1018212) & (nTOTALE_IMPONIBILE + nDIFFERENZA + nTOTBOLLO).ToString(Resources2.StringTable.GetString2(1490)) & Resources2.StringTable.GetString2(1018278), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1018460))
            End If
            ' Checked again because the stamp row can raise ultRIGA past nRIGA.
            If ultRIGA > nRIGA Then
                sTESTO = String.Concat(Resources2.StringTable.GetString2(1008394), sNUMERO_FATTURA, Resources2.StringTable.GetString2(480), sDESCRIZIONE_CONTO)
                If bNOTADICREDITO = True Then
                    sTESTO = String.Concat(Resources2.StringTable.GetString2(686760), sNUMERO_FATTURA, Resources2.StringTable.GetString2(480), sDESCRIZIONE_CONTO)
                End If
                MsgBox(Resources2.StringTable.GetString2(902724) & sTESTO & Resources2.StringTable.GetString2(1017550) & nRIGA.ToString & Resources2.StringTable.GetString2(1017604), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                Return Resources2.StringTable.GetString2(1008530)
            End If
            'SCRIVO IL TOTALE DEI CONTI CLIENTE/FORNITORE NELL'ULTIMA RIGA.
            _vatRecordArrayTwo(nRIGA + 1).bytCODCON = sCOD_IVADIFF
            ' The VAT total row gets nDIFFERENZA after reconciliation, so any rounding added above
            ' is included.
            _vatRecordArrayTwo(nRIGA + 1).bytIMPON = Str(nDIFFERENZA)
            _vatRecordArrayTwo(nRIGA + 1).bytIVA = ""
            _vatRecordArrayTwo(nRIGA + 1).bytTIPREG = ""
            _vatRecordArrayTwo(nRIGA + 1).bytPROTPR = sPROMEMORIA
            dImporto = 0

            'Coordinate Bancarie
            If invoice.DatiPagamento.Count > 0 Then
                ' One due line is made per payment detail of every payment block. An empty or
                ' non-date due date falls back to the invoice date.
                For Each pagamento In invoice.DatiPagamento
                    For Each part As clsFatturaXML_Ordinaria._FatturaElettronicaBody._DatiPagamento._DettaglioPagamento In pagamento.DettaglioPagamento
                        Dim DETT As New InvoiceLine
                        DETT.DueDate = part.DataScadenzaPagamento
                        If DETT.DueDate = "" Or Not IsDate(DETT.DueDate) Then DETT.DueDate = sDATAFT
                        If bNOTADICREDITO = True Then
                            DETT.Description = String.Concat(Resources2.StringTable.GetString2(1008220), sNUMERO_FATTURA, Resources2.StringTable.GetString2(480), sDESCRIZIONE_CONTO)
                        Else
                            DETT.Description = String.Concat(Resources2.StringTable.GetString2(1008236), sNUMERO_FATTURA, Resources2.StringTable.GetString2(480), sDESCRIZIONE_CONTO)
                        End If
                        DETT.Amount = Val(part.ImportoPagamento)
                        dImporto = dImporto + DETT.Amount

                        'CALCOLO DIFFERENZA TRA DATE
                        Dim dataScadenza As New DateTime(CInt(DETT.DueDate.Substring(6, 4)), CInt(DETT.DueDate.Substring(3, 2)), CInt(DETT.DueDate.Substring(0, 2)))
                        ' Both dates are taken apart by position: two-digit day at offset 0,
                        ' two-digit month at offset 3 and four-digit year at offset 6. Each string
                        ' must be at least ten characters in that order; a shorter one makes
                        ' Substring throw, and the exception leaves this method.
                        Dim dataFattura As New DateTime(CInt(sDATAFT.Substring(6, 4)), CInt(sDATAFT.Substring(3, 2)), CInt(sDATAFT.Substring(0, 2)))
                        DETT.DaysFromInvoice = DateDiff(Resources2.StringTable.GetString2(98066), dataFattura, dataScadenza)
                        ' The bank code is decided in three steps, and the last match wins:
                        ' txtCodIncassi first, then the mapping for the payment mode in
                        ' _importItemList, then the code matched to the IBAN in gridIBAN.
                        DETT.BankCode = (CType(txtCodIncassi, TextBox)).Text.Trim.ToUpper
                        Dim myBancica As String = part.IBAN.Trim.ToUpper
                        Dim myCod As String = part.ModalitaPagamento.Trim.ToUpper
                        DETT.PaymentMode = myCod
                        If _importItemList.Count > 0 And myCod <> "" Then
                            Dim myCodLIST As Integer = _importItemList.FindIndex(Function(x) x.SourceCode = myCod)
                            If Not myCodLIST < 0 Then DETT.BankCode = _importItemList(myCodLIST).MappedBankCode
                        End If

                        Dim mybanca As Integer = -1
                        If myBancica <> "" Then
                            mybanca = listaScLinee.FindIndex(Function(x) x.Code = myBancica)
                            If Not mybanca < 0 Then DETT.BankCode = listaScLinee(mybanca).CostCode
                        End If
                        listaDatiScad.Add(DETT)
                    Next
                Next
            End If
        End If

        ' sNOTE_FT is still empty here. It becomes the prefix (entry 251614 for a credit note,
        ' entry 483188 otherwise), eleven spaces and the customer description.
        If sNOTE_FT = "" Or sNOTE_FT Is Nothing Then
            If bNOTADICREDITO Then
                sNOTE_FT = Resources2.StringTable.GetString2(251614) & Space(11) & sDESCRIZIONE_CONTO
            Else
                sNOTE_FT = Resources2.StringTable.GetString2(483188) & Space(11) & sDESCRIZIONE_CONTO
            End If
        Else
            If bNOTADICREDITO And (Not sNOTE_FT.StartsWith(Resources2.StringTable.GetString2(251614)) And Not sNOTE_FT.StartsWith(Resources2.StringTable.GetString2(483188))) Then
                sNOTE_FT = Resources2.StringTable.GetString2(251614) & Space(11) & sNOTE_FT
            Else
                sNOTE_FT = Resources2.StringTable.GetString2(483188) & Space(11) & sNOTE_FT
            End If
        End If
        ' The invoice number is fitted into the note. Right keeps the last ten characters
        ' (ABCDEFGHIJKL becomes CDEFGHIJKL), which are left-aligned in ten columns and followed by
        ' entry 480, and these replace characters 4 to 14 of the note. The 30 padding spaces keep
        ' the Mid calls from running short.
        Dim sNum_fatt As String = Microsoft.VisualBasic.Right(Space(10) & sNUMERO_FATTURA, 10)
        sNOTE_FT = sNOTE_FT & Space(30)
        sNum_fatt = Mid(Trim(sNum_fatt) & Space(10), 1, 10) & Resources2.StringTable.GetString2(480)
        sNOTE_FT = Mid(sNOTE_FT, 1, 3) & sNum_fatt & Mid(sNOTE_FT, 15, Len(sNOTE_FT) - 14)
        'ricerca numerazione già esistente
        Dim sTEMP_NUMREGPROT As String = NumProtDaNumFatt(sNUMREGSTR, sNUMERO_FATTURA, bNOTADICREDITO)
        ' A non-empty result means this invoice number already has a protocol in the register.
        ' Unless IsImportRunning is set, the user chooses: Yes posts again, No sets
        ' IsImportRunning and returns entry 1008530, and Cancel returns entry 1002764. Once
        ' IsImportRunning is True, later duplicates are posted without asking.
        If sTEMP_NUMREGPROT <> "" Then
            If IsImportRunning = False Then
                Dim dRis As MsgBoxResult = MsgBox(Resources2.StringTable.GetString2(1008572) & Formatting.AmountFormatter.NormalizeTextSafe(sTEMP_NUMREGPROT) & Resources2.StringTable.GetString2(1866) & sCODICE_CONTO & Resources2.StringTable.GetString2(480) & sDESCRIZIONE_CONTO & Resources2.StringTable.GetString2(202006) & sNUMERO_FATTURA & Resources2.StringTable.GetString2(1018484), MsgBoxStyle.YesNoCancel + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2, Resources2.StringTable.GetString2(1720))
                If dRis = MsgBoxResult.No Then
                    IsImportRunning = True
                    Return Resources2.StringTable.GetString2(1008530)
                ElseIf dRis = MsgBoxResult.Cancel Then
                    Return Resources2.StringTable.GetString2(1002764)
                End If
            End If
        End If

        ' The registration date is the invoice date unless the manual-date or reception-date
        ' option is chosen. DataIVA starts from the same value.
        Dim sDATAREG As String = sDATAFT
        If RB_DataManuale.Checked = True Then sDATAREG = (CType(txtDataReg, TextBox)).Text
        If RB_DataRicezione.Checked = True Then sDATAREG = listaFATTURE(indice).DATARICEZIONE
        Dim DataIVA As String = sDATAREG

        ' A withholding larger than the document total stops the invoice, as long as neither side
        ' is zero.
        If TOTRITEN + nARROT > nDOCUM And TOTRITEN + nARROT <> 0 And nDOCUM <> 0 Then
            MsgBox(Resources2.StringTable.GetString2(491354) & sNOTE_FT & Resources2.StringTable.GetString2(1018774), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
            Return Resources2.StringTable.GetString2(1008530)
        End If

        'controllo DATE
        If Not IsDate(sDATAREG) Or Not IsDate(sDATAFT) Then
            ' When both dates are invalid, the second assignment wins, so the dialog names the
            ' invoice date.
            Dim frmMsg_Date As New Dialogs.MessageDialog
            If Not IsDate(sDATAREG) Then frmMsg_Date.lblTesto.Text = Resources2.StringTable.GetString2(1018828) & sNOTE_FT
            If Not IsDate(sDATAFT) Then frmMsg_Date.lblTesto.Text = Resources2.StringTable.GetString2(1018958) & sNOTE_FT
            frmMsg_Date.ShowDialog(Me)
            Return Resources2.StringTable.GetString2(1008530)
        End If

        Dim sDTFAT As String = sDATAFT
        Dim sDTREG As String = sDATAREG
        ' DataIVA is moved forward by RoundingMode units (DateAdd with interval entry 216518) only
        ' when RoundingMode is positive and the register code equals entry 132856. The
        ' registration date is split by position, like the due dates.
        If RB_DataManuale.Checked = True Then
            sDATAREG = (CType(txtDataReg, TextBox)).Text.Trim
            If SessionState.AppState.RoundingMode > 0 And sNUMREGSTR = Resources2.StringTable.GetString2(132856) Then
                DataIVA = DateAdd(Resources2.StringTable.GetString2(216518), SessionState.AppState.RoundingMode, New DateTime(CInt(sDATAREG.Substring(6, 4)), CInt(sDATAREG.Substring(3, 2)), CInt(sDATAREG.Substring(0, 2))))
            Else
                DataIVA = sDATAREG
            End If
        Else
            sDTREG = sDATAFT
            If SessionState.AppState.RoundingMode > 0 And sNUMREGSTR = Resources2.StringTable.GetString2(132856) Then
                DataIVA = DateAdd(Resources2.StringTable.GetString2(216518), SessionState.AppState.RoundingMode, New DateTime(CInt(sDATAREG.Substring(6, 4)), CInt(sDATAREG.Substring(3, 2)), CInt(sDATAREG.Substring(0, 2))))
            Else
                DataIVA = sDATAREG
            End If
        End If

        ' sNOTA_IVA keeps the four year characters of DataIVA.
        sNOTA_IVA = Mid(DataIVA, 7, 4)
        sDTFAT = sDATAFT
        sDTREG = sDATAREG
        ' i_giro is an out value shared by all the date checks, and each later IsSecondDateEarlier
        ' call overwrites it. A 3 from this check stops the invoice with a message naming
        ' DisplayFooterText and PeriodEndText.
        Calculations.DateChecks.CheckAgainstConfiguredDates(sDTREG, i_giro)
        If i_giro = 3 Then
            MsgBox(Resources2.StringTable.GetString2(1009600) & sDATAREG & Resources2.StringTable.GetString2(1009782) & SessionState.AppState.DisplayFooterText & Resources2.StringTable.GetString2(480) & SessionState.AppState.PeriodEndText & Resources2.StringTable.GetString2(1009816), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
            Return Resources2.StringTable.GetString2(1002764)
        End If
        ' A result of 1 asks the user. Yes abandons the invoice with entry 1002764, and No
        ' continues.
        Calculations.DateChecks.IsSecondDateEarlier(sDTFAT, sDTREG, i_giro)
        If i_giro = 1 Then
            If MsgBox(Resources2.StringTable.GetString2(1009884), MsgBoxStyle.Critical + MsgBoxStyle.YesNo + MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                Return Resources2.StringTable.GetString2(1002764)
            End If
        End If
        ' When _textFour holds a value, a result of 1 against the registration date asks again,
        ' and here No abandons the invoice.
        If Trim(_textFour) <> "" Then
            Calculations.DateChecks.IsSecondDateEarlier(_textFour, sDTREG, i_giro)
            If i_giro = 1 Then
                If MsgBox(Resources2.StringTable.GetString2(492236) & sDTREG & Resources2.StringTable.GetString2(492278) & _textFour & Resources2.StringTable.GetString2(492344), MsgBoxStyle.Question + MsgBoxStyle.YesNo + MsgBoxStyle.DefaultButton2, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.No Then
                    Return Resources2.StringTable.GetString2(1002764)
                End If
            End If
        End If
        'se non ho ancora trovato il codice conto cliente esco
        If Trim(sCODICE_CONTO) = "" Or Len(Trim(sCODICE_CONTO)) < 7 Then
            MsgBox(Resources2.StringTable.GetString2(1019084) & sNOTE_FT, MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
            Return Resources2.StringTable.GetString2(1002764)
        End If
        ' The first row's account, like the customer account just checked, must have at least
        ' seven characters, because the journal takes exactly seven characters of each.
        If Trim(New String(_vatRecordArrayTwo(1).bytCODCON)) = "" Or Len(Trim(New String(_vatRecordArrayTwo(1).bytCODCON))) < 7 Then
            MsgBox(Resources2.StringTable.GetString2(1019174) & sNOTE_FT, MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
            Return Resources2.StringTable.GetString2(1002764)
        End If
        'controllo data registrazione con data IVA
        Dim sDATAREG_FE As String = sDATAREG
        Dim sDATAIVA_FE As String = DataIVA
        ' The registration date is checked against DataIVA, and a result of 1 stops the invoice.
        Calculations.DateChecks.IsSecondDateEarlier(sDATAREG_FE, sDATAIVA_FE, i_giro)
        If i_giro = 1 Then
            MsgBox(Resources2.StringTable.GetString2(1010218) & sNOTE_FT, MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
            Return Resources2.StringTable.GetString2(1002764)
        End If
        ' Any stamp amount needs seven-character codes in both txtCodBolli and txtCodCASSA.
        If nTOTBOLLO <> 0 Then
            If (CType(txtCodBolli, TextBox)).Text.Trim.Length <> 7 Then
                MsgBox(Resources2.StringTable.GetString2(1019268), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                Return Resources2.StringTable.GetString2(1002764)
            End If
            If (CType(txtCodCASSA, TextBox)).Text.Trim.Length <> 7 Then
                MsgBox(Resources2.StringTable.GetString2(1019372), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                Return Resources2.StringTable.GetString2(1002764)
            End If
        End If
        'controllo imponibile > importo massimo
        Dim TOTALE_IVA As Decimal = 0
        Dim TOTALE_IMPONIBILI As Decimal = 0
        ' Over rows 1 to nRIGA, each rounded amount must stay within Increment. Every row's amount
        ' is totalled, but VAT is totalled only for rows whose rate text reads as a non-zero
        ' number. Val stops at the first non-numeric character, so a rate that starts with a
        ' letter adds no VAT.
        For i As Integer = 1 To nRIGA
            If Math.Round(Val(New String(_vatRecordArrayTwo(i).bytIMPON)), 2) > SessionState.AppState.Increment Then
                MsgBox(Resources2.StringTable.GetString2(134112) & SessionState.AppState.Increment & Resources2.StringTable.GetString2(1866) & sNOTE_FT, MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                Return Resources2.StringTable.GetString2(1002764)
            End If
            If Val(_stringArrayTwo(i)) <> 0 Then
                Dim nMY_IMP As Double = Math.Round(Val(New String(_vatRecordArrayTwo(i).bytIVA)), 2)
                TOTALE_IVA = Math.Round(TOTALE_IVA + nMY_IMP, 2)
            End If
            TOTALE_IMPONIBILI = TOTALE_IMPONIBILI + Math.Round(Val(New String(_vatRecordArrayTwo(i).bytIMPON)), 2)
        Next
        ' The XML total is held to the same Increment limit.
        If nDOCUM > SessionState.AppState.Increment Then
            MsgBox(Resources2.StringTable.GetString2(134112) & SessionState.AppState.Increment & Resources2.StringTable.GetString2(1866) & sNOTE_FT, MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
            Return Resources2.StringTable.GetString2(1002764)
        End If
        ' From here on nDOCUM is the row total rather than the XML total, so the settlement amount
        ' and the ledger figures follow the posted rows.
        nDOCUM = Math.Round(TOTALE_IVA + TOTALE_IMPONIBILI, 2)
        Dim bFORFETTARIO As Boolean = False
        If SessionState.AppState.IsReportLocked Then bFORFETTARIO = Controlli_RegForfettario(sNUMREGSTR, sNUMERO_FATTURA, sDESCRIZIONE_CONTO)

        'SCRITTURA PRIMA NOTA
        Dim sRIFERIMENTO As String = ""
        Dim sFLAG_RIGA As String = Resources2.StringTable.GetString2(360)
        ' Protocol used as the starting point when the journal has no records; otherwise the last
        ' record's protocol is read.
        Dim sPROT As String = Resources2.StringTable.GetString2(894)
        Dim nTOTALE_DOC As Double = 0
        Dim sNUM_DOC As String = ""
        Dim nCONT As Integer = 0
        Dim sPROT_COPIA As String = ""
        Dim sDATA_DOC As String = ""
        Dim sDATA_REG_DB As String = ""
        Dim sMESE As String = ""
        Dim sCONTO As String = ""
        Dim sIMPORTO As String = ""
        Dim sSEGNO As String = ""
        Dim sDESCR As String = ""
        Dim sNATURA As String = ""
        Dim sSEGNO_RIGA As String = ""
        Dim sDESCR_RIGA As String = ""
        Dim sCAMPO As String = ""
        Dim sCAMPO_LETTO As String = ""
        ' The next journal protocol is the last one advanced by IncrementWithLimits. If the result
        ' is entry 30804, the table is closed and an empty string returned with nothing written. A
        ' failed OpenJournal also returns an empty string.
        If Data.BatchRunner.OpenJournal(Resources2.StringTable.GetString2(70), True) Then
            Apollo.ApolloAPI.sx_GoBottom()
            If Apollo.ApolloAPI.sx_Eof() = 0 Then
                sCAMPO_LETTO = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134854))
                sPROT = Formatting.AmountFormatter.NormalizeTextSafe(sCAMPO_LETTO)
            End If
            sPROT = Formatting.AmountFormatter.IncrementWithLimits(sPROT)
            If sPROT = Resources2.StringTable.GetString2(30804) Then
                Apollo.ApolloAPI.sx_Close()
                Return ""
            End If
            sPROT_COPIA = sPROT
            sNUM_DOC = Formatting.AmountFormatter.FormatNumberText(sPROT)
            ' Dates are stored as eight digits by dropping the separators: characters 1-2, 4-5 and
            ' 7-10 of a day-month-year string.
            Apollo.ApolloAPI.sx_AppendBlank()
            sDATA_DOC = Mid(sDTFAT, 1, 2) & Mid(sDTFAT, 4, 2) & Mid(sDTFAT, 7, 4)
            sDATA_REG_DB = Mid(sDTREG, 1, 2) & Mid(sDTREG, 4, 2) & Mid(sDTREG, 7, 4)
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134854), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sNUM_DOC))
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sDATA_DOC))
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134882), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sDATA_REG_DB))
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(132866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sNOTE_FT))
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134900), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sNUMREGSTR))
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134916), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sFLAG_RIGA))
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(94606), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sRIFERIMENTO))
            sCONTO = Mid(sCODICE_CONTO, 1, 7)
            nTOTALE_DOC = Math.Round(TOTALE_IVA + TOTALE_IMPONIBILI, 2)
            ' Amounts go into fixed nine-character slots: FormatAmountText at width 9, trimmed,
            ' then padded or cut to nine. The customer line is seven characters of account, nine
            ' of amount and one of sign taken from sDATARIF.
            sIMPORTO = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(Str(nTOTALE_DOC), 9)) & Space(9), 1, 9)
            sSEGNO = Mid(sDATARIF, 1, 1)
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135150), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sCONTO & sIMPORTO & sSEGNO))
            nCONT = 0
            ' Each row goes to field entry 134930 plus the row number, laid out as account (7),
            ' amount (9), sign (1), description (14) and nature (1). Field entry 134940 plus the
            ' row number gets that row's full aSTRINGA text.
            For k As Integer = 1 To nRIGA
                nCONT = nCONT + 1
                sCONTO = Mid(New String(_vatRecordArrayTwo(k).bytCODCON), 1, 7)
                sIMPORTO = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(New String(_vatRecordArrayTwo(k).bytIMPON), 9)) & Space(9), 1, 9)
                sSEGNO = Mid(New String(_vatRecordArrayTwo(k).bytPROTPR), 1, 1)
                sDESCR = Mid(New String(_vatRecordArrayTwo(k).bytDESCRI), 1, 14)
                sNATURA = Mid(New String(_vatRecordArrayTwo(k).bytNATIVA), 1, 1)
                sCAMPO = Resources2.StringTable.GetString2(134930) & Trim(Str(nCONT))
                Apollo.ApolloAPI.sx_Replace(sCAMPO, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sCONTO & sIMPORTO & sSEGNO & sDESCR & sNATURA))
                Dim sCAMPO_DESCR As String = Resources2.StringTable.GetString2(134940) & Trim(Str(k))
                Apollo.ApolloAPI.sx_Replace(sCAMPO_DESCR, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(aSTRINGA(k)))
            Next
            ' The VAT line posts TOTALE_IVA on sCOD_IVADIFF, with the sign of sPROMEMORIA and the
            ' first 14 characters of the note.
            sCONTO = Mid(sCOD_IVADIFF, 1, 7)
            sIMPORTO = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(Str(TOTALE_IVA), 9)) & Space(9), 1, 9)
            sSEGNO = Mid(sPROMEMORIA, 1, 1)
            sDESCR = Mid(sNOTE_FT, 1, 14)
            sNATURA = Resources2.StringTable.GetString2(360)
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134958), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sCONTO & sIMPORTO & sSEGNO & sDESCR & sNATURA))
            ' Field entry 134974 stores nNUMPROT less HeaderRowHeight.
            Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(134974), nNUMPROT - SessionState.AppState.HeaderRowHeight)
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.LastIndexThird)
            Apollo.ApolloAPI.sx_Close()
        Else
            Return ""
        End If

        Dim nESITO As Integer = 0
        ' ApplyMode reports through nESITO. A 3 closes the area and skips every later write,
        ' including the marking of the source record, and the method returns an empty string.
        ModeRouting.ModeRouter.ApplyMode(nNUMPROT, nESITO, Resources2.StringTable.GetString2(70))
        If nESITO = 3 Then
            Apollo.ApolloAPI.sx_Close()
        Else
            'SCRITTURA REGISTRO IVA
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
            Apollo.ApolloAPI.sx_GoBottom()
            Dim sPROGRESSIVO As String = ""
            If Apollo.ApolloAPI.sx_Eof() = 0 Then sPROGRESSIVO = Formatting.AmountFormatter.NormalizeTextSafe(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(135010)))
            ' The VAT-register progressive is the last stored value plus one, or 1 when the table
            ' has no records.
            sPROGRESSIVO = CStr(Val(sPROGRESSIVO) + 1)
            ' When DataIVA falls in a later year than the registration date, the month is raised
            ' by 12. A January VAT date for a December registration is stored as 13, formatted
            ' with entry 498.
            If Val(Mid(DataIVA, 7, 4)) > Val(Mid(sDATAREG, 7, 4)) Then
                sMESE = (Val(Mid(DataIVA, 4, 2)) + 12).ToString(Resources2.StringTable.GetString2(498))
            Else
                sMESE = Mid(DataIVA, 4, 2)
            End If
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
            Apollo.ApolloAPI.sx_AppendBlank()
            sDATA_DOC = Mid(sDTFAT, 1, 2) & Mid(sDTFAT, 4, 2) & Mid(sDTFAT, 7, 4)
            sDATA_REG_DB = Mid(DataIVA, 1, 2) & Mid(DataIVA, 4, 2) & Mid(DataIVA, 7, 4)
            ' The register record reuses the journal document number sNUM_DOC, which links the two
            ' entries, and stores the original invoice number in its own field.
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135010), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Formatting.AmountFormatter.FormatNumber(sPROGRESSIVO)))
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134854), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sNUM_DOC))
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135022), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sNUMERO_FATTURA))
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sDATA_DOC))
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134882), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sDATA_REG_DB))
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(132866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sNOTE_FT))
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135036), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sMESE))
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135108), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sNOTA_IVA))
            ' The withheld total is stored, and the rebuilt base only when something was withheld.
            Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(135052), TOTRITEN)
            If TOTRITEN = 0 Then
                Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(135072), 0)
            Else
                Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(135072), nRITENUTA)
            End If
            ' Exigibility is stored as entry 64 or entry 106 when it equals one of them, otherwise
            ' as entry 480.
            If sVOCE_IVA_IMPON = Resources2.StringTable.GetString2(64) Then
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135128), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(64)))
            ElseIf sVOCE_IVA_IMPON = Resources2.StringTable.GetString2(106) Then
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135128), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(106)))
            Else
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135128), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(480)))
            End If
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(490652), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(480)))
            sCONTO = Mid(sCODICE_CONTO, 1, 7)
            nTOTALE_DOC = Math.Round(TOTALE_IVA + TOTALE_IMPONIBILI, 2)
            sIMPORTO = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(Str(nTOTALE_DOC), 9)) & Space(9), 1, 9)
            sSEGNO = Mid(sDATARIF, 1, 1)
            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135150), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sCONTO & sIMPORTO & sSEGNO))
            nCONT = 0
            ' Rows 1 to 9 use a wider layout than the journal: account, amount, three characters
            ' of rate, nine of VAT, nature, row sign and 14 of description.
            For r As Integer = 1 To 9
                nCONT = nCONT + 1
                sCONTO = Mid(New String(_vatRecordArrayTwo(r).bytCODCON), 1, 7)
                sIMPORTO = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(New String(_vatRecordArrayTwo(r).bytIMPON), 9)) & Space(9), 1, 9)
                sSEGNO = Mid(Trim(New String(_vatRecordArrayTwo(r).bytTIPREG)) & Space(3), 1, 3)
                ' When both the rate text and the VAT read as zero, the VAT field is copied as raw
                ' text. Text such as the deskIVA stored by the lookup therefore skips the amount
                ' formatter.
                If Val(_stringArrayTwo(r)) = 0 And Val(New String(_vatRecordArrayTwo(r).bytIVA)) = 0 Then
                    sDESCR = Mid(Trim(New String(_vatRecordArrayTwo(r).bytIVA)) & Space(9), 1, 9)
                Else
                    sDESCR = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(New String(_vatRecordArrayTwo(r).bytIVA), 9)) & Space(9), 1, 9)
                End If
                sNATURA = Mid(New String(_vatRecordArrayTwo(r).bytNATIVA), 1, 1)
                sSEGNO_RIGA = Mid(New String(_vatRecordArrayTwo(r).bytPROTPR), 1, 1)
                sDESCR_RIGA = Mid(New String(_vatRecordArrayTwo(r).bytDESCRI), 1, 14)
                sCAMPO = Resources2.StringTable.GetString2(134930) & Trim(Str(nCONT))
                Apollo.ApolloAPI.sx_Replace(sCAMPO, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sCONTO & sIMPORTO & sSEGNO & sDESCR & sNATURA & sSEGNO_RIGA & sDESCR_RIGA))
                Dim sCAMPO_ALIQ As String = Resources2.StringTable.GetString2(135162) & Trim(Str(nCONT))
                ' Field entry 135162 plus the row number carries six characters of rate text.
                Dim sALIQ As String = Mid(Trim(_stringArrayTwo(r)) & Space(6), 1, 6)
                Apollo.ApolloAPI.sx_Replace(sCAMPO_ALIQ, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sALIQ))
            Next
            Apollo.ApolloAPI.sx_Commit()
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
            Apollo.ApolloAPI.sx_Close()
            ' When CacheMinutes is 4, the invoice is also posted through LedgerOperations. The
            ' customer sign is the opposite of sPROMEMORIA, and the net is the row total less the
            ' withheld amounts.
            If SessionState.AppState.CacheMinutes = 4 Then
                Dim nNETTO As Double
                Dim sCONTO_CLIFOR As String = sCODICE_CONTO
                Dim sSEGNO_CLIFOR As String = Resources2.StringTable.GetString2(64)
                If sPROMEMORIA = Resources2.StringTable.GetString2(64) Then
                    sSEGNO_CLIFOR = Resources2.StringTable.GetString2(46)
                Else
                    sSEGNO_CLIFOR = Resources2.StringTable.GetString2(64)
                End If
                Dim nTOT_DOC As Double = nDOCUM
                Dim nTOT_RIT As Double = 0
                Dim nZERO As Double = 0
                nRITENUTA = 0
                If listaRitenute.Count > 0 Then
                    For r2 As Integer = 0 To listaRitenute.Count - 1
                        Dim nIMP_RIT As Double = Val(listaRitenute(r2).ImportoRitenuta)
                        nTOT_RIT = nTOT_RIT + nIMP_RIT
                        Dim nALIQ_RIT As Double = Val(listaRitenute(r2).AliquotaRitenuta)
                        Dim nIMPON_RIT As Double = 0
                        If nALIQ_RIT <> 0 Then
                            ' The base is rebuilt with the coefficient 100 / rate, rounded to four
                            ' decimals. For 3% on 30.00, 33.3333 × 30 = 999.999, stored as
                            ' 1000.00.
                            Dim nCOEFF As Double = Math.Round(100 / nALIQ_RIT, 4)
                            nIMPON_RIT = Math.Round(nCOEFF * nIMP_RIT, 2)
                        End If
                        nRITENUTA = nRITENUTA + nIMPON_RIT
                    Next
                End If
                nNETTO = nTOT_DOC - nTOT_RIT
                ' TOTALE_IVA is replaced by the VAT total row's amount, that is nDIFFERENZA. From
                ' here on, the deferred-VAT, split-payment and due-date steps use that figure.
                TOTALE_IVA = Val(New String(_vatRecordArrayTwo(nRIGA + 1).bytIMPON))
                ClinicLedger.LedgerOperations.PostRecord(Resources2.StringTable.GetString2(135300), SessionState.AppState.ClientNote, sNUM_DOC, sNUMREGSTR, sCONTO_CLIFOR, sSEGNO_CLIFOR, nNETTO, TOTALE_IVA, nTOT_RIT, nRITENUTA, nZERO, TOTRITEN, 0)
            End If
            'IVA AD ESIGIBILITA' DIFFERITA
            If sVOCE_IVA_IMPON = Resources2.StringTable.GetString2(64) Then
                ' Deferred exigibility (entry 64) adds a second record through ScanBetaTags. It
                ' carries the journal number, ClientNote, the nNUMPROT-based value as text and
                ' blank protocol fields, then the same row layout as the VAT register over rows 1
                ' to nRIGA.
                If Data.BatchRunner.ScanBetaTags(Resources2.StringTable.GetString2(70), True) Then
                    Apollo.ApolloAPI.sx_AppendBlank()
                    sDATA_DOC = Mid(sDTFAT, 1, 2) & Mid(sDTFAT, 4, 2) & Mid(sDTFAT, 7, 4)
                    sDATA_REG_DB = Mid(sDTREG, 1, 2) & Mid(sDTREG, 4, 2) & Mid(sDTREG, 7, 4)
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135182), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sNUM_DOC))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135200), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(SessionState.AppState.ClientNote))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135216), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Str(nNUMPROT - SessionState.AppState.HeaderRowHeight)))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134854), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135010), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135022), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sNUMERO_FATTURA))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sDATA_DOC))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134882), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sDATA_REG_DB))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(132866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sNOTE_FT))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135036), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sMESE))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135108), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(59736) & SessionState.AppState.ClientNote))
                    sCONTO = Mid(sCODICE_CONTO, 1, 7)
                    sIMPORTO = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(Str(TOTALE_IMPONIBILI + TOTALE_IVA), 9)) & Space(9), 1, 9)
                    sSEGNO = Mid(sDATARIF, 1, 1)
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135150), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sCONTO & sIMPORTO & sSEGNO))
                    sCONTO = Mid(sCOD_IVADIFF, 1, 7)
                    sIMPORTO = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(Str(TOTALE_IVA), 9)) & Space(9), 1, 9)
                    sSEGNO = Mid(sPROMEMORIA, 1, 1)
                    sDESCR = Mid(sNOTE_FT, 1, 14)
                    sNATURA = Resources2.StringTable.GetString2(360)
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134958), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sCONTO & sIMPORTO & sSEGNO & sDESCR & sNATURA))
                    For k2 As Integer = 1 To nRIGA
                        sCONTO = Mid(New String(_vatRecordArrayTwo(k2).bytCODCON), 1, 7)
                        sIMPORTO = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(New String(_vatRecordArrayTwo(k2).bytIMPON), 9)) & Space(9), 1, 9)
                        sSEGNO = Mid(Trim(New String(_vatRecordArrayTwo(k2).bytTIPREG)) & Space(3), 1, 3)
                        If Val(_stringArrayTwo(k2)) = 0 And Val(New String(_vatRecordArrayTwo(k2).bytIVA)) = 0 Then
                            sDESCR = Mid(Trim(New String(_vatRecordArrayTwo(k2).bytIVA)) & Space(9), 1, 9)
                        Else
                            sDESCR = Mid(Trim(Formatting.AmountFormatter.FormatAmountText(New String(_vatRecordArrayTwo(k2).bytIVA), 9)) & Space(9), 1, 9)
                        End If
                        sNATURA = Mid(New String(_vatRecordArrayTwo(k2).bytNATIVA), 1, 1)
                        sSEGNO_RIGA = Mid(New String(_vatRecordArrayTwo(k2).bytPROTPR), 1, 1)
                        sDESCR_RIGA = Mid(New String(_vatRecordArrayTwo(k2).bytDESCRI), 1, 14)
                        sCAMPO = Resources2.StringTable.GetString2(134930) & Trim(Str(k2))
                        Apollo.ApolloAPI.sx_Replace(sCAMPO, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sCONTO & sIMPORTO & sSEGNO & sDESCR & sNATURA & sSEGNO_RIGA & sDESCR_RIGA))
                        Dim sCAMPO_ALIQ As String = Resources2.StringTable.GetString2(135162) & Trim(Str(k2))
                        Dim sALIQ As String = Mid(Trim(_stringArrayTwo(k2)) & Space(6), 1, 6)
                        Apollo.ApolloAPI.sx_Replace(sCAMPO_ALIQ, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sALIQ))
                    Next
                    ' The first three numeric fields are zeroed, and the fourth gets taxable plus
                    ' VAT.
                    Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(492912), 0)
                    Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(492932), 0)
                    Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(492948), 0)
                    Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(492972), TOTALE_IMPONIBILI + TOTALE_IVA)
                    Apollo.ApolloAPI.sx_Commit()
                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.BetaCursor)
                    Apollo.ApolloAPI.sx_Close()
                End If
            End If
            'GIROCONTO RITENUTE
            Dim sPROT_RITENUTA As String = ""
            ' Withholding transfer: a separate journal entry with its own protocol, linked to the
            ' invoice through field entry 320126, which holds sNUM_DOC. It moves TOTRITEN between
            ' the customer account and txtCodRitenute on opposite sides, and a credit note swaps
            ' both signs.
            If TOTRITEN <> 0 Then
                If Data.BatchRunner.OpenJournal(Resources2.StringTable.GetString2(70), True) Then
                    ' The last protocol is read again after the invoice entry was appended, so
                    ' this entry's number follows the one just used.
                    Apollo.ApolloAPI.sx_GoBottom()
                    Dim sULTIMO_PROT As String = ""
                    If Apollo.ApolloAPI.sx_Eof() = 0 Then
                        sCAMPO_LETTO = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134854))
                        sULTIMO_PROT = Formatting.AmountFormatter.NormalizeTextSafe(sCAMPO_LETTO)
                    End If
                    Dim sNUOVO_PROT As String = Formatting.AmountFormatter.IncrementWithLimits(sULTIMO_PROT)
                    If sNUOVO_PROT = Resources2.StringTable.GetString2(30804) Then
                        Apollo.ApolloAPI.sx_Close()
                        Return ""
                    End If
                    sPROT_RITENUTA = sNUOVO_PROT
                    Dim sNUM_DOC_RIT As String = Formatting.AmountFormatter.FormatNumberText(sNUOVO_PROT)
                    Dim sDESCR_RIT As String = Resources2.StringTable.GetString2(1019476) & sNOTE_FT
                    ' A non-zero fund taxable selects the other description prefix.
                    If dImponibileCassa <> 0 Then sDESCR_RIT = Resources2.StringTable.GetString2(1019498) & sNOTE_FT
                    Apollo.ApolloAPI.sx_AppendBlank()
                    sDATA_DOC = Mid(sDTFAT, 1, 2) & Mid(sDTFAT, 4, 2) & Mid(sDTFAT, 7, 4)
                    sDATA_REG_DB = Mid(sDTREG, 1, 2) & Mid(sDTREG, 4, 2) & Mid(sDTREG, 7, 4)
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134854), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sNUM_DOC_RIT))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sDATA_DOC))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134882), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sDATA_REG_DB))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(132866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sDESCR_RIT))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134900), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(135234)))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134916), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(360)))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(320126), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sNUM_DOC))
                    ' Here the full customer code is written, not the seven-character cut used
                    ' elsewhere.
                    sCONTO = sCODICE_CONTO
                    sIMPORTO = Mid(Trim(Formatting.AmountFormatter.FormatCheckAmountDecimal(TOTRITEN, 9)) & Space(9), 1, 9)
                    If Not bNOTADICREDITO Then
                        sSEGNO = Resources2.StringTable.GetString2(46)
                    Else
                        sSEGNO = Resources2.StringTable.GetString2(64)
                    End If
                    sDESCR = ""
                    sNATURA = Resources2.StringTable.GetString2(360)
                    sCAMPO = Resources2.StringTable.GetString2(135150)
                    Apollo.ApolloAPI.sx_Replace(sCAMPO, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sCONTO & sIMPORTO & sSEGNO & sDESCR & sNATURA))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135248), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))
                    sCONTO = CType(txtCodRitenute, TextBox).Text
                    sIMPORTO = Mid(Trim(Formatting.AmountFormatter.FormatCheckAmountDecimal(TOTRITEN, 9)) & Space(9), 1, 9)
                    If Not bNOTADICREDITO Then
                        sSEGNO = Resources2.StringTable.GetString2(64)
                    Else
                        sSEGNO = Resources2.StringTable.GetString2(46)
                    End If
                    sDESCR = ""
                    sNATURA = Resources2.StringTable.GetString2(360)
                    sCAMPO = Resources2.StringTable.GetString2(135268)
                    Apollo.ApolloAPI.sx_Replace(sCAMPO, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sCONTO & sIMPORTO & sSEGNO & sDESCR & sNATURA))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135280), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))
                    Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(134974), 0)
                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.LastIndexThird)
                    Apollo.ApolloAPI.sx_Close()
                End If
            End If
            'GIROCONTO SCISSIONE DEI PAGAMENTI
            Dim bSALTA_SCADENZE As Boolean = False
            Dim sPROT_SPLIT As String = ""
            ' Split payment (exigibility entry 106) gets its own journal entry. It moves
            ' TOTALE_IVA between the customer and _importSource, with the second line always on
            ' the opposite side of the first, and field entry 135280 gets entry 327478.
            If sVOCE_IVA_IMPON = Resources2.StringTable.GetString2(106) Then
                If Data.BatchRunner.OpenJournal(Resources2.StringTable.GetString2(70), True) Then
                    Apollo.ApolloAPI.sx_GoBottom()
                    Dim sULTIMO_PROT_SPLIT As String = ""
                    If Apollo.ApolloAPI.sx_Eof() = 0 Then
                        sCAMPO_LETTO = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134854))
                        sULTIMO_PROT_SPLIT = Formatting.AmountFormatter.NormalizeTextSafe(sCAMPO_LETTO)
                    End If
                    Dim sNUOVO_PROT_SPLIT As String = Formatting.AmountFormatter.IncrementWithLimits(sULTIMO_PROT_SPLIT)
                    If sNUOVO_PROT_SPLIT = Resources2.StringTable.GetString2(30804) Then
                        Apollo.ApolloAPI.sx_Close()
                        Return ""
                    End If
                    sPROT_SPLIT = sNUOVO_PROT_SPLIT
                    Dim sNUM_DOC_SPLIT As String = Formatting.AmountFormatter.FormatNumberText(sNUOVO_PROT_SPLIT)
                    Dim sDESCR_SPLIT As String = Resources2.StringTable.GetString2(1019544) & sNOTE_FT
                    Apollo.ApolloAPI.sx_AppendBlank()
                    sDATA_DOC = Mid(sDTFAT, 1, 2) & Mid(sDTFAT, 4, 2) & Mid(sDTFAT, 7, 4)
                    sDATA_REG_DB = Mid(sDTREG, 1, 2) & Mid(sDTREG, 4, 2) & Mid(sDTREG, 7, 4)
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134854), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sNUM_DOC_SPLIT))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sDATA_DOC))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134882), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sDATA_REG_DB))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(132866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sDESCR_SPLIT))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134900), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(841756)))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134916), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(360)))
                    sCONTO = Mid(sCODICE_CONTO, 1, 7)
                    sIMPORTO = Mid(Trim(Formatting.AmountFormatter.FormatCheckAmountDecimal(TOTALE_IVA, 9)) & Space(9), 1, 9)
                    If Not bNOTADICREDITO Then
                        sSEGNO = Resources2.StringTable.GetString2(46)
                    Else
                        sSEGNO = Resources2.StringTable.GetString2(64)
                    End If
                    sDESCR = ""
                    sNATURA = Resources2.StringTable.GetString2(360)
                    sCAMPO = Resources2.StringTable.GetString2(135150)
                    Apollo.ApolloAPI.sx_Replace(sCAMPO, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sCONTO & sIMPORTO & sSEGNO & sDESCR & sNATURA))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135248), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))
                    Dim sSEGNO_PREC As String = sSEGNO
                    sCONTO = _importSource
                    sIMPORTO = Mid(Trim(Formatting.AmountFormatter.FormatCheckAmountDecimal(TOTALE_IVA, 9)) & Space(9), 1, 9)
                    If sSEGNO_PREC = Resources2.StringTable.GetString2(46) Then
                        sSEGNO = Resources2.StringTable.GetString2(64)
                    Else
                        sSEGNO = Resources2.StringTable.GetString2(46)
                    End If
                    sDESCR = ""
                    sNATURA = Resources2.StringTable.GetString2(360)
                    sCAMPO = Resources2.StringTable.GetString2(135268)
                    Apollo.ApolloAPI.sx_Replace(sCAMPO, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sCONTO & sIMPORTO & sSEGNO & sDESCR & sNATURA))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135280), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(327478)))
                    Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(134974), 0)
                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.LastIndexThird)
                    Apollo.ApolloAPI.sx_Close()
                End If
            End If
            'SCADENZE / INCASSO
            Dim sPROT_INCASSO As String = ""
            ' Due dates are handled only when chkScadenze is ticked. The settle-now and schedule
            ' options are tested separately, and each posts in its own way.
            If chkScadenze.Checked And Not bSALTA_SCADENZE Then
                If rbSaldaFattura.Checked Then
                    ' Settlement account: the first due line's bank code when it has one,
                    ' otherwise txtCodIncassi. With neither, nothing is posted.
                    Dim sCONTO_INCASSO As String = CType(txtCodIncassi, TextBox).Text
                    If listaDatiScad.Count > 0 Then
                        If listaDatiScad(0).BankCode.Trim <> "" Then sCONTO_INCASSO = listaDatiScad(0).BankCode.Trim
                    End If
                    If sCONTO_INCASSO <> "" Then
                        Try
                            Dim sTIPO_REG_INCASSO As String = Resources2.StringTable.GetString2(279546)
                            ' Inside this Try, a failure while opening or writing shows the
                            ' exception text, and the rest of the posting continues.
                            Data.BatchRunner.OpenJournal(Resources2.StringTable.GetString2(70), True)
                            Apollo.ApolloAPI.sx_GoBottom()
                            sCAMPO_LETTO = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134854))
                            Dim sPROT_INC As String = Formatting.AmountFormatter.NormalizeTextSafe(sCAMPO_LETTO)
                            sPROT_INC = Formatting.AmountFormatter.IncrementWithLimits(sPROT_INC)
                            If sPROT_INC = Resources2.StringTable.GetString2(30804) Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                Return ""
                            End If
                            sPROT_INCASSO = sPROT_INC
                            Dim sDESCR_INC As String = String.Concat(Resources2.StringTable.GetString2(1017532), sNUMERO_FATTURA, Resources2.StringTable.GetString2(480), sDESCRIZIONE_CONTO)
                            If bNOTADICREDITO Then sDESCR_INC = String.Concat(Resources2.StringTable.GetString2(1017514), sNUMERO_FATTURA, Resources2.StringTable.GetString2(480), sDESCRIZIONE_CONTO)
                            Apollo.ApolloAPI.sx_AppendBlank()
                            ' Field entry 318028 on the settlement record is set to entry 106.
                            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(318028), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(106)))
                            ' Both settlement dates use the registration date, not the invoice
                            ' date.
                            Dim sDATA_INC_DOC As String = Mid(sDATAREG, 1, 2) & Mid(sDATAREG, 4, 2) & Mid(sDATAREG, 7, 4)
                            Dim sDATA_INC_REG As String = Mid(sDATAREG, 1, 2) & Mid(sDATAREG, 4, 2) & Mid(sDATAREG, 7, 4)
                            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134854), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Formatting.AmountFormatter.FormatNumberText(sPROT_INC)))
                            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sDATA_INC_DOC))
                            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134882), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sDATA_INC_REG))
                            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(132866), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sDESCR_INC))
                            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(134900), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sTIPO_REG_INCASSO))
                            Dim sCONTO_INC As String = Mid(sCODICE_CONTO, 1, 7)
                            ' Amount settled: row total less withholding, and for split payment
                            ' less the VAT too. Taxable 1000, VAT 220 and withholding 200 give
                            ' 1020, or 800 under split payment.
                            Dim nIMPORTO_INC As Double = nDOCUM - nARROT - TOTRITEN
                            If sVOCE_IVA_IMPON = Resources2.StringTable.GetString2(106) Then nIMPORTO_INC = (nDOCUM - nARROT) - (TOTRITEN + nDIFFERENZA)
                            ' Unlike the other entries, this amount text comes from Str directly,
                            ' padded or cut to nine characters.
                            Dim sIMPORTO_INC As String = Mid(Trim(Str(nIMPORTO_INC)) & Space(9), 1, 9)
                            Dim sSEGNO_INC As String = Resources2.StringTable.GetString2(64)
                            ' The customer line takes the side opposite sDATARIF (entry 46 when
                            ' sDATARIF is entry 64, otherwise entry 64), and the bank line takes
                            ' sDATARIF's first character.
                            If sDATARIF = Resources2.StringTable.GetString2(64) Then sSEGNO_INC = Resources2.StringTable.GetString2(46)
                            Dim sDESCR_INC14 As String = Mid(sDESCR_INC & Space(14), 1, 14)
                            Dim sNAT_INC As String = Mid(Space(1), 1, 1)
                            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135150), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sCONTO_INC & sIMPORTO_INC & sSEGNO_INC & sDESCR_INC14 & sNAT_INC))
                            sCONTO_INC = Mid(sCONTO_INCASSO, 1, 7)
                            sIMPORTO_INC = Mid(Trim(Str(nIMPORTO_INC)) & Space(9), 1, 9)
                            sSEGNO_INC = Mid(sDATARIF, 1, 1)
                            sDESCR_INC14 = Mid(Space(14), 1, 14)
                            sNAT_INC = Mid(Space(1), 1, 1)
                            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(135268), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sCONTO_INC & sIMPORTO_INC & sSEGNO_INC & sDESCR_INC14 & sNAT_INC))
                            Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(134974), 0)
                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.LastIndexThird)
                            Apollo.ApolloAPI.sx_Close()
                            ' nRecordOut counts settlement entries only.
                            nRecordOut = nRecordOut + 1
                            If SessionState.AppState.CacheMinutes = 4 Then
                                ' With CacheMinutes 4 and a ClientNote value of 11 or more, two
                                ' areas are closed before the allocation form opens. The form is
                                ' shown only when LoadSettlement succeeds, and afterwards the
                                ' tertiary table is reopened and a page batch run.
                                If Val(SessionState.AppState.ClientNote) >= 11 Then
                                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                                    Apollo.ApolloAPI.sx_Close()
                                    Apollo.ApolloAPI.sx_Select(Data.BatchRunner.RegistryArea)
                                    Apollo.ApolloAPI.sx_Close()
                                    Dim frmSaldo As New PaymentAllocation.FlexGridForm
                                    frmSaldo.DocumentType = sTIPO_REG_INCASSO
                                    frmSaldo.DocumentCode = sPROT_INC
                                    frmSaldo.PendingDocument = sNUM_DOC
                                    frmSaldo._creditAmount = nIMPORTO_INC
                                    If frmSaldo.LoadSettlement() Then frmSaldo.ShowDialog()
                                    frmSaldo.Close()
                                    frmSaldo.Dispose()
                                    If Data.BatchRunner.OpenReportTertiaryTable(Resources2.StringTable.GetString2(70), True) Then
                                        Data.BatchRunner.RunOrderedPageBatch(Resources2.StringTable.GetString2(70), True)
                                    End If
                                End If
                            End If
                        Catch ex As Exception
                            MsgBox(Resources2.StringTable.GetString2(1010508) & ex.Message, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                        End Try
                    End If
                End If
                If rbScadenzario.Checked Then
                    Try
                        ' An invoice without payment details still gets one due line for the row
                        ' total less withholding, dated on the invoice date with zero days offset.
                        If listaDatiScad.Count = 0 Then
                            Dim das As New InvoiceLine
                            das.DueDate = sDATAFT
                            If bNOTADICREDITO Then
                                das.Description = String.Concat(Resources2.StringTable.GetString2(1017514), sNUMERO_FATTURA, Resources2.StringTable.GetString2(480), sDESCRIZIONE_CONTO)
                            Else
                                das.Description = String.Concat(Resources2.StringTable.GetString2(1017532), sNUMERO_FATTURA, Resources2.StringTable.GetString2(480), sDESCRIZIONE_CONTO)
                            End If
                            dImporto = nDOCUM - TOTRITEN
                            das.Amount = dImporto
                            Dim dataScadenza As New DateTime(CInt(das.DueDate.Substring(6, 4)), CInt(das.DueDate.Substring(3, 2)), CInt(das.DueDate.Substring(0, 2)))
                            Dim dataFattura As New DateTime(CInt(sDATAFT.Substring(6, 4)), CInt(sDATAFT.Substring(3, 2)), CInt(sDATAFT.Substring(0, 2)))
                            das.DaysFromInvoice = DateDiff(Resources2.StringTable.GetString2(98066), dataFattura, dataScadenza)
                            das.PaymentMode = ""
                            das.BankCode = CType(txtCodIncassi, TextBox).Text.Trim.ToUpper
                            listaDatiScad.Add(das)
                        End If
                    Catch ex As Exception
                        MsgBox(Resources2.StringTable.GetString2(1008544) & ex.Message, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                    End Try
                    ' Due lines are written through ScriviScadenze with the register number, the
                    ' journal number and TOTALE_IVA. An exception while building the fallback line
                    ' only shows a message.
                    If listaDatiScad.Count > 0 Then ScriviScadenze(sCODICE_CONTO, sNOTE_FT, listaDatiScad, nNUMREG, sNUMERO_FATTURA, sDATAFT, sNUM_DOC, bNOTADICREDITO, TOTALE_IVA, sVOCE_IVA_IMPON)
                End If
            End If

            'AGGIORNO LA FATTURA COME CONTABILIZZATA
            Dim sCOD_DITTA_RICERCA As String = listaFATTURE(indice).IDPROG_RECORD
            ' Marks the source invoice as posted. The query keys on the formatted counter, the
            ' invoice number with single quotes doubled, and the record's IDPROG_RECORD. With no
            ' match, a second query uses the output file name in place of the number.
            Dim sNUM_FATTURA_RICERCA As String = sNUMERO_FATTURA
            Apollo.ApolloAPI.sx_Select(CShort(Data.BatchRunner.UseStatus))
            Dim sSQL_QUERY As String = Resources2.StringTable.GetString2(1019592) & sNUMERO_ANAGRAFICA & Resources2.StringTable.GetString2(1019618) & sNUM_FATTURA_RICERCA.Replace("'", "''") & Resources2.StringTable.GetString2(1019684) & sCOD_DITTA_RICERCA & Resources2.StringTable.GetString2(100984)
            Dim ret As Integer = Apollo.ApolloAPI.sx_Query(sSQL_QUERY)
            Dim nRecCount As Integer = Apollo.ApolloAPI.sx_QueryRecCount()
            If nRecCount = 0 Then 'prova con il nome del file ricevuto
                Dim nPuntoSeparatore As Integer = sNUMERO_FATTURA.IndexOf(Resources2.StringTable.GetString2(666))
                If nPuntoSeparatore > 0 Then sNUM_FATTURA_RICERCA = Mid(sNUMERO_FATTURA, 1, nPuntoSeparatore)
                Dim sFILEEXT As String = IO.Path.GetFileName(sFileOutput)
                sSQL_QUERY = Resources2.StringTable.GetString2(1019592) & sNUMERO_ANAGRAFICA & Resources2.StringTable.GetString2(1019746) & sFILEEXT.Replace("'", "''") & Resources2.StringTable.GetString2(1019684) & sCOD_DITTA_RICERCA & Resources2.StringTable.GetString2(100984)
                ret = Apollo.ApolloAPI.sx_Query(sSQL_QUERY)
                nRecCount = Apollo.ApolloAPI.sx_QueryRecCount()
            End If
            If nRecCount > 0 Then
                ' The matched record's field entry 59848 receives the journal number sNUM_DOC.
                ' With no match, a message shows the query that was used.
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(59848), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sNUM_DOC))
                Apollo.ApolloAPI.sx_Commit()
            Else
                MsgBox(Resources2.StringTable.GetString2(1019810) & sSQL_QUERY & Resources2.StringTable.GetString2(1866) & sNUMERO_FATTURA, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
            End If

            ' In a read-only session, each protocol created is queued: the invoice first, then
            ' withholding, split payment and settlement when present. Each Add stores the record
            ' built before it, and the final Add queues the last one, so a withholding transfer
            ' alone gives two queued records.
            If SessionState.AppState.IsReadOnly Then
                Dim nuovoRecord As New DataFileTools.FileHelper.RecordEntry
                nuovoRecord.Title = sPROT_COPIA
                nuovoRecord.Detail = Resources2.StringTable.GetString2(342)
                nuovoRecord.Note = SessionState.AppState.ArchiveDocumentType
                If sPROT_RITENUTA <> "" Then
                    PendingRecords.Add(nuovoRecord)
                    nuovoRecord = New DataFileTools.FileHelper.RecordEntry
                    nuovoRecord.Title = sPROT_RITENUTA
                    nuovoRecord.Detail = Resources2.StringTable.GetString2(342)
                    nuovoRecord.Note = SessionState.AppState.ArchiveDocumentType
                End If
                If sPROT_SPLIT <> "" Then
                    PendingRecords.Add(nuovoRecord)
                    nuovoRecord = New DataFileTools.FileHelper.RecordEntry
                    nuovoRecord.Title = sPROT_SPLIT
                    nuovoRecord.Detail = Resources2.StringTable.GetString2(342)
                    nuovoRecord.Note = SessionState.AppState.ArchiveDocumentType
                End If
                If sPROT_INCASSO <> "" Then
                    PendingRecords.Add(nuovoRecord)
                    nuovoRecord = New DataFileTools.FileHelper.RecordEntry
                    nuovoRecord.Title = sPROT_INCASSO
                    nuovoRecord.Detail = Resources2.StringTable.GetString2(342)
                    nuovoRecord.Note = SessionState.AppState.ArchiveDocumentType
                End If
                PendingRecords.Add(nuovoRecord)
            End If
        End If
        ' Reached after a full posting, and also when ApplyMode returned 3.
        Return ""

    End Function
End Class
End Namespace
