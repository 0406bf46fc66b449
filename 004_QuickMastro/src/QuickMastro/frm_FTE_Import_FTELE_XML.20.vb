' Turns the loaded e-invoices in listaFATTURE into report rows for DGWLista and returns a running
' total as text. For each invoice, simplified or ordinary, it resolves the buyer's account through
' a chain of lookups and maps every VAT rate or nature to a normalized rate and a revenue account.
' In ordinary invoices it can also split a VAT summary entry against article-code totals.
' listacodici is built once from gridCodiceValore and shared by every invoice in the run.
' listaCodIVA, DGW_ABB_ALIQIVA and the revenue text boxes supply the mappings, and cmboxIVA_SRC
' collects every rate seen. All rows are collected first and added to the grid in one call at the
' end.
Imports UC_FLEXGRID

Namespace QuickMastro
Partial Public Class frm_FTE_Import_FTELE_XML
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Returns Str of the sum of TotDoc over the bodies whose Index is 0, or the resource string
    ''' set at the start if the user cancels at a VAT dialog. Both invoice kinds write the mapped
    ''' codes back into the parsed invoice objects (xxxCodiceConto, xxxContoAbbinato, xxxCodConto,
    ''' xxxIndetraibile), so the invoices are changed as well as reported.
    ''' </summary>
    Private Function BuildImportReport() As String
        ' Article-code mapping list for this call only. Entries from gridCodiceValore stay for the
        ' whole run, so their TotalAmount keeps growing across invoices; it is not reset per
        ' invoice.
        Dim listacodici As New List(Of AccountEntry2)
        Dim NumFat As Integer

        ' Cleared first so that after the run the combo holds only the distinct rates or natures
        ' met in this call.
        cmboxIVA_SRC.Items.Clear()

        Dim gvClass_CodiciValori As UC_DataGridView = gridCodiceValore
        ' RowCount - 1 is -1 for an empty grid, so the loop does not run and listacodici starts
        ' empty.
        Dim RigaMAxValore As Long = gvClass_CodiciValori.RowCount - 1
        For r As Long = 0 To RigaMAxValore
            '''' ******** GRIGLIA CODICI ARTICOLI
            Dim codArticolo01 As String = gvClass_CodiciValori.TextMatrix(r, 0).Trim
            Dim codArticolo02 As String = gvClass_CodiciValori.TextMatrix(r, 1).Trim
            ' A row counts only when column 0 is non-blank and column 1 is exactly seven
            ' characters. A row with "A1" and "1234567" becomes an entry; "A1" with "12345" is
            ' skipped.
            If codArticolo01 <> "" And codArticolo02.Length = 7 Then
                Dim contoR As New AccountEntry2
                contoR.SourceCode = codArticolo01
                contoR.MappedBankCode = codArticolo02
                ' CodeType starts empty, so the removal loop further down leaves grid entries
                ' alone unless the ordinary branch later overwrites their CodeType.
                contoR.CodeType = ""
                listacodici.Add(contoR)
            End If

        Next
        gvClass_CodiciValori = Nothing

        NumFat = listacodici.Count

        ' Kept hidden until the first invoice is processed; with an empty listaFATTURE it is never
        ' shown.
        PanelProgressBar.Visible = False

        ' Provisional result. A cancel at either VAT dialog jumps past the final assignment, so
        ' the caller then gets this string instead of a total.
        BuildImportReport = Resources2.StringTable.GetString2(210540)

        Dim RegOut As String
        Dim RegOutPrefix As String
        ' Starting prefix and RegOut for a SelectedIndex outside 0 to 3, such as -1 with nothing
        ' chosen: the first customer combo and the first register string. Substring(0, 3) throws
        ' if the chosen combo's text is shorter than three characters.
        RegOutPrefix = If(cmbNumReg.SelectedIndex >= 1 AndAlso cmbNumReg.SelectedIndex <= 3, "", cmbMastroClientiReg1.Text.Substring(0, 3))
        RegOut = Resources2.StringTable.GetString2(16796)
        ' Each index from 0 to 3 selects its own customer combo for the three-character prefix and
        ' its own register string in RegOut. RegOut later picks the default revenue text box and,
        ' through CInt(Val(RegOut)), the number passed to CalcolaCodiceContoClasse.
        If cmbNumReg.SelectedIndex = 0 Then
            RegOutPrefix = cmbMastroClientiReg1.Text.Substring(0, 3)
            RegOut = Resources2.StringTable.GetString2(16796)
        End If
        If cmbNumReg.SelectedIndex = 1 Then
            RegOutPrefix = cmbMastroClientiReg2.Text.Substring(0, 3)
            RegOut = Resources2.StringTable.GetString2(16802)
        End If
        If cmbNumReg.SelectedIndex = 2 Then
            RegOutPrefix = cmbMastroClientiReg3.Text.Substring(0, 3)
            RegOut = Resources2.StringTable.GetString2(46092)
        End If
        If cmbNumReg.SelectedIndex = 3 Then
            RegOutPrefix = cmbMastroClientiReg4.Text.Substring(0, 3)
            RegOut = Resources2.StringTable.GetString2(44972)
        End If

        ' Accumulates Val(TotDoc) for each body with Index 0, across both invoice kinds; it
        ' becomes the return value.
        Dim TotImponibileCessionarioNonTrovato As Double = 0
        ' All row building depends on this call returning True. When it is False, nothing is added
        ' to the grid and the result is Str(0).
        If Global.Data.BatchRunner.RunOrderedPageBatch("", True) Then
            Dim listaRighe As New List(Of String)
            Dim caxx As String = Resources2.StringTable.GetString2(1580)
            ' caxx fills the first column of every row, so its value depends on whether chkSelAll
            ' is ticked.
            If chkSelAll.Checked Then caxx = Resources2.StringTable.GetString2(8578)
            Dim currentRecord As Long = 0
            Dim tot_RECs As Long = listaFATTURE.Count
            Dim currentPerc As Long = 0
            Dim dgws As UC_DataGridView = Me.DGWLista
            For Each ix In listaFATTURE
                ' The progress bar's Maximum is set only on the first record, from the count taken
                ' before the loop.
                If currentRecord = 0 Then
                    ProgressBar1.Maximum = tot_RECs
                    PanelProgressBar.Visible = True
                    ProgressBar1.Show()
                    PanelProgressBar.Refresh()
                End If
                ' Throttles progress repaints to the first record and then whenever more than 20
                ' records have passed since the last update, so the updates land at 0, 21, 42 and
                ' so on. With 84 invoices, record 21 shows 21 / 84 * 100 = 25. Any exception from
                ' the progress controls is swallowed so that a repaint problem cannot stop the
                ' import.
                If currentPerc + 20 < currentRecord Or currentRecord = 0 Then
                    Try
                        ProgressBar1.Value = currentRecord
                        currentPerc = currentRecord
                        LabelProgressBottom.Text = (currentRecord / tot_RECs * 100).ToString(Resources2.StringTable.GetString2(1586)) & Resources2.StringTable.GetString2(118050)
                        PanelProgressBar.Refresh()

                    Catch ex As Exception
                    End Try
                End If
                ' Incremented after the progress check, so the shown percentage trails the record
                ' being processed by one.
                currentRecord = currentRecord + 1

                Dim DataDoc As String = ""
                Dim NumApert As String = ""
                Dim TipoDoc As String = ""
                Dim Cliente As String = ""
                Dim RagioneSocialeCessionario As String = ""
                Dim TotDoc As String = ""
                Dim PIVA As String = ""
                Dim NUM_IMPEG As String = ix.IDPROG_RECORD
                Dim NOMEFILE_FULL As String = ix.NOMEFILE_XML_FULL
                Dim IDSDI As String = ix.IDSDI
                Dim ProgressivoInvio As String = ""
                Dim NOMEFILEMETA_XML_FULL As String = ix.NOMEFILEMETA_XML_FULL
                ' Esito starts with a default string and is overridden in the order FAI, FARC,
                ' FAES. When more than one flag is set, the last true one wins.
                Dim Esito As String = Resources2.StringTable.GetString2(360)
                If ix.IsFAI Then Esito = Resources2.StringTable.GetString2(58)
                If ix.IsFARC Then Esito = Resources2.StringTable.GetString2(100)
                If ix.IsFAES Then Esito = Resources2.StringTable.GetString2(396)
                Dim AllegatoID As String = ""
                ' The simplified and ordinary branches are independent Ifs, so an invoice flagged
                ' as both would produce rows from each.
                If ix.IsFatturaSemplificata Then
                    ProgressivoInvio = ix.FTE_SEMP.FatturaElettronicaHeader.DatiTrasmissione.ProgressivoInvio.Trim
                    Dim TX_Cod_Fisc_Cedente As String = ix.FTE_SEMP.FatturaElettronicaHeader.CedentePrestatore.CodiceFiscale.Trim
                    Dim TX_PIVA_Cedente As String = ix.FTE_SEMP.FatturaElettronicaHeader.CedentePrestatore.IdFiscaleIVA.IdCodice.Trim
                    Dim TX_Cod_Fisc_Cessionario As String = ix.FTE_SEMP.FatturaElettronicaHeader.CessionarioCommittente.IdentificativiFiscali.CodiceFiscale
                    Dim TX_PIVA_Cessionario As String = ix.FTE_SEMP.FatturaElettronicaHeader.CessionarioCommittente.IdentificativiFiscali.IdFiscaleIVA.IdCodice
                    Dim TX_Paese_Cessionario As String = ix.FTE_SEMP.FatturaElettronicaHeader.CessionarioCommittente.IdentificativiFiscali.IdFiscaleIVA.IdPaese
                    ' Only the first attachment of the first body is reported. An empty Allegati
                    ' collection makes the index throw, and that is caught, leaving AllegatoID
                    ' blank.
                    If Not ix.FTE_SEMP.FatturaElettronicaBody(0).Allegati Is Nothing Then
                        Try
                            AllegatoID = ix.FTE_SEMP.FatturaElettronicaBody(0).Allegati(0).NomeAttachment
                        Catch ex As Exception
                        End Try
                    End If
                    Dim MioCodice As Boolean = False
                    ' MioCodice is True only when the supplier's fiscal code equals _textOne and
                    ' neither of them is empty.
                    If TX_Cod_Fisc_Cedente = _textOne And TX_Cod_Fisc_Cedente <> "" And _textOne <> "" Then MioCodice = True
                    ' The PIVA column is set to the flag string only when MioCodice is False and
                    ' the supplier VAT id differs from _ivaExclusionFilter.
                    If Not MioCodice And TX_PIVA_Cedente <> _ivaExclusionFilter And (TX_PIVA_Cedente <> "" Or _ivaExclusionFilter) Then
                        PIVA = Resources2.StringTable.GetString2(1016940)
                    End If
                    ' Supplier name from surname and first name joined by the resource separator,
                    ' falling back to Denominazione when the trimmed result is empty.
                    Cliente = ix.FTE_SEMP.FatturaElettronicaHeader.CedentePrestatore.Cognome & Resources2.StringTable.GetString2(480) & ix.FTE_SEMP.FatturaElettronicaHeader.CedentePrestatore.Nome
                    Cliente = Cliente.Trim
                    If Cliente = "" Then Cliente = ix.FTE_SEMP.FatturaElettronicaHeader.CedentePrestatore.Denominazione.Trim
                    ' The buyer name used for the name-based lookup comes from Denominazione, or
                    ' from surname plus first name when Denominazione is blank.
                    RagioneSocialeCessionario = ix.FTE_SEMP.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.Denominazione.TrimEnd
                    If RagioneSocialeCessionario = "" Then
                        RagioneSocialeCessionario = ix.FTE_SEMP.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.Cognome.TrimEnd & Resources2.StringTable.GetString2(480) & ix.FTE_SEMP.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.Nome.TrimEnd
                    End If
                    Dim suffissoPred As String = ""
                    Dim strCodFisc As String
                    Dim strPartIVA As String
                    Dim strIDPaese As String

                    strCodFisc = ix.FTE_SEMP.FatturaElettronicaHeader.CessionarioCommittente.IdentificativiFiscali.CodiceFiscale
                    strPartIVA = ix.FTE_SEMP.FatturaElettronicaHeader.CessionarioCommittente.IdentificativiFiscali.IdFiscaleIVA.IdCodice
                    strIDPaese = ix.FTE_SEMP.FatturaElettronicaHeader.CessionarioCommittente.IdentificativiFiscali.IdFiscaleIVA.IdPaese


                    ' With Or both sides are evaluated, but in VB comparing Nothing with "" by =
                    ' is True without throwing, so a missing country also gets the default string.
                    If strIDPaese Is Nothing Or strIDPaese = "" Then strIDPaese = Resources2.StringTable.GetString2(8586)
                    Dim DescContoRic As String = ""
                    Dim codIVA_Ind As String = ""
                    Dim ALIQ_Ind As String = ""
                    Dim ggetCliente As String = ""


                    ' Lookup chain. When the VAT id contains or starts with certain resource
                    ' strings, or both fiscal code and VAT id are blank, only the name-based SDOT
                    ' search runs. Otherwise LookupInvoice is tried, then the FTE search, then the
                    ' name-based SDOT search, each only if the previous one returned "".
                    ' suffissoPred, DescContoRic, codIVA_Ind and ALIQ_Ind are read afterwards; if
                    ' no lookup fills them they keep the empty values set just above.
                    If strPartIVA.Contains(Resources2.StringTable.GetString2(951260)) Or strPartIVA.StartsWith(Resources2.StringTable.GetString2(354128)) Or (strCodFisc.Trim = "" And strPartIVA.Trim = "") Then
                        ' CODICE FISCALE NON INSERITO
                        ggetCliente = Ricerca_Codice_Cliente_SDOT(RagioneSocialeCessionario, RegOutPrefix, strCodFisc, strPartIVA, strIDPaese, suffissoPred, DescContoRic, codIVA_Ind, ALIQ_Ind)
                    Else
                        ggetCliente = LookupInvoice(Resources2.StringTable.GetString2(58), RegOutPrefix, strCodFisc, strPartIVA, strIDPaese, suffissoPred, DescContoRic, codIVA_Ind, ALIQ_Ind)
                        If ggetCliente = "" Then
                            ggetCliente = Ricerca_Codice_Cliente_FTE(Resources2.StringTable.GetString2(58), RegOutPrefix, strCodFisc, strPartIVA, strIDPaese, suffissoPred, DescContoRic, codIVA_Ind, ALIQ_Ind)
                            If ggetCliente = "" Then
                                ggetCliente = Ricerca_Codice_Cliente_SDOT(RagioneSocialeCessionario, RegOutPrefix, strCodFisc, strPartIVA, strIDPaese, suffissoPred, DescContoRic, codIVA_Ind, ALIQ_Ind)
                            End If
                        End If
                    End If
                    ' Stored on the invoice so that the rate loop below can test ix.ALIQ_INDE when
                    ' deciding whether a line gets the non-deductible share.
                    ix.ALIQ_INDE = ALIQ_Ind
                    ix.CODIVA_IND = codIVA_Ind
                    ' Falls back to the default revenue account in the text box matching RegOut
                    ' when no customer was found, the returned suffix is blank, or it does not
                    ' start with the resource prefix. A customer found with a suffix that has the
                    ' prefix keeps its own suffix.
                    If ggetCliente = "" Or suffissoPred.Trim = "" Or Not suffissoPred.StartsWith(Resources2.StringTable.GetString2(44972)) Then
                        ' PER prendere il conto di ricavo 
                        If RegOut = Resources2.StringTable.GetString2(16796) Then suffissoPred = txtCodRicavoPred1.Text
                        If RegOut = Resources2.StringTable.GetString2(16802) Then suffissoPred = txtCodRicavoPred2.Text
                        If RegOut = Resources2.StringTable.GetString2(46092) Then suffissoPred = txtCodRicavoPred3.Text
                        If RegOut = Resources2.StringTable.GetString2(44972) Then suffissoPred = txtCodRicavoPred4.Text
                    End If

                    ' The description is written only for a found customer, while the next
                    ' statement writes the account code every time, so an unresolved buyer ends
                    ' with an empty xxxCodiceConto.
                    If ggetCliente <> "" Then
                        ix.FTE_SEMP.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.xxxCodiceConto = ggetCliente
                        ix.FTE_SEMP.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.xxxDescrizioneConto = DescContoRic
                    End If
                    ix.FTE_SEMP.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.xxxCodiceConto = ggetCliente
                    ' xxxContoAbbinato keeps the header-level revenue account, before any per-line
                    ' account chosen below replaces suffissoPred.
                    ix.FTE_SEMP.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.xxxContoAbbinato = suffissoPred


                    Dim lineaContNum As String = ix.Index.ToString
                    ' Each body produces exactly one report row. The date, number, total and type
                    ' are taken from that body, so they overwrite the previous body's values.
                    For Each corpo In ix.FTE_SEMP.FatturaElettronicaBody
                        DataDoc = corpo.DatiGenerali.DatiGeneraliDocumento.Data
                        NumApert = corpo.DatiGenerali.DatiGeneraliDocumento.Numero
                        TotDoc = corpo.DatiGenerali.DatiGeneraliDocumento.TotaleDoc
                        TipoDoc = corpo.DatiGenerali.DatiGeneraliDocumento.TipoDocumento
                        Dim ncorpoX As String = corpo.Index.ToString
                        Dim aliquoteRiga As String = ""
                        Dim esigibilitaRiga As String = ""
                        Dim indetraibileRiga As String = ""

                        ' Builds three parallel strings (rates, eligibility, non-deductible
                        ' codes), each piece preceded by the resource separator, so position n in
                        ' each string refers to the same line.
                        For Each COR_IVA_200 In corpo.DatiBeniServizi
                            Dim codNatura As String = COR_IVA_200.Natura
                            Dim _aliquotaIVA As String = COR_IVA_200.Aliquota
                            Dim esigibilita As String = Resources2.StringTable.GetString2(342)
                            Dim codIndetr As String = ""
                            Dim codiceIVA_Det As Boolean = False
                            ' A rate that passes IsFormattedCode is looked up in listaCodIVA. A
                            ' miss is detected by VatCode being Nothing, not by codiceIVA itself
                            ' being Nothing.
                            If AmountTools.AppHelpers.IsFormattedCode(_aliquotaIVA) Then
                                Dim codiceIVA As VatCodeEntry = listaCodIVA.Find(Function(x As VatCodeEntry) x.VatCode = _aliquotaIVA)
                                If Not codiceIVA.VatCode Is Nothing Then
                                    ' Writes the normalized rate back into the line, so "22.00" is
                                    ' stored as "22"; _aliquotaIVA keeps the original text for
                                    ' display.
                                    COR_IVA_200.Aliquota = Str(Val(codiceIVA.VatCode)).Trim
                                    codiceIVA_Det = True
                                    ' In VB, And binds tighter than Or. The line qualifies when
                                    ' the customer's code equals this VAT code (and is above
                                    ' zero), or when codIVA_Ind equals the resource wildcard. It
                                    ' then gets the non-deductible share only if ix.ALIQ_INDE is
                                    ' above zero.
                                    If Val(codIVA_Ind) > 0 And Val(codIVA_Ind) = Val(codiceIVA.VatCode) Or codIVA_Ind = Resources2.StringTable.GetString2(514) Then
                                        If Val(ix.ALIQ_INDE) > 0 Then
                                            ix.CODIVA_IND = codIVA_Ind
                                            COR_IVA_200.xxxIndetraibile = ALIQ_Ind
                                            codIndetr = ALIQ_Ind
                                        End If
                                    End If

                                End If
                            Else
                                ' A line whose rate fails IsFormattedCode is mapped by its nature
                                ' through DGW_ABB_ALIQIVA: column 0 is matched and column 2
                                ' becomes the rate. Only the first matching row is used.
                                If Not codNatura.Trim = "" And Not COR_IVA_200.Natura Is Nothing Then
                                    codNatura = codNatura.Trim
                                    Dim maxRigaAbb As Integer = DGW_ABB_ALIQIVA.RowCount - 1
                                    For rigaAbb = 0 To maxRigaAbb
                                        Dim s_aliq As String = DGW_ABB_ALIQIVA.TextMatrix(rigaAbb, 0).Trim
                                        If s_aliq = codNatura Then
                                            COR_IVA_200.Aliquota = DGW_ABB_ALIQIVA.TextMatrix(rigaAbb, 2).Trim
                                            codiceIVA_Det = True
                                            Exit For
                                        End If
                                    Next
                                End If
                            End If
                            ' ***** ERRORE RITORNA DALLA PROCEDURA ************************************************
                            'ora controlla che non ci siano codici non trovati nella Griglia_ABB_IVA
                            If Not codNatura.Trim = "" Or (Not COR_IVA_200.Natura Is Nothing AndAlso Not COR_IVA_200.Natura.Trim = "") Then
                                ' Only lines carrying a nature raise this dialog when unmapped. OK
                                ' keeps the unmapped value and continues. Cancel closes Apollo and
                                ' jumps to the exit label, which skips the grid fill, the panel
                                ' hiding and the total.
                                If Not codiceIVA_Det Then
                                    If MsgBox(Resources2.StringTable.GetString2(1016998) & COR_IVA_200.Aliquota & Resources2.StringTable.GetString2(1017100) & COR_IVA_200.Natura, vbOKCancel + vbCritical, Resources2.StringTable.GetString2(1720)) = vbCancel Then
                                        Apollo.ApolloAPI.sx_Close()
                                        GoTo uscita
                                    End If
                                End If
                            End If
                            ' The displayed value is the nature when the original rate is not a
                            ' formatted code or is zero. A "0.00" rate with a nature is therefore
                            ' shown by its nature.
                            If Not AmountTools.AppHelpers.IsFormattedCode(_aliquotaIVA) Or Val(_aliquotaIVA) = 0 Then
                                _aliquotaIVA = codNatura
                            End If
                            If _aliquotaIVA.Trim <> "" Then
                                aliquoteRiga = aliquoteRiga & Resources2.StringTable.GetString2(480) & _aliquotaIVA
                                esigibilitaRiga = esigibilitaRiga & Resources2.StringTable.GetString2(480) & esigibilita
                                indetraibileRiga = indetraibileRiga & Resources2.StringTable.GetString2(480) & codIndetr
                                ' Carica il combo con lE Aliquote senza restituire errore
                                Dim xxx As Integer = cmboxIVA_SRC.FindStringExact(_aliquotaIVA)
                                If xxx = -1 Then
                                    cmboxIVA_SRC.Items.Add(_aliquotaIVA)
                                End If
                            End If
                            ' A non-empty result replaces suffissoPred, and suffissoPred is not
                            ' reset per line. A later line with no account of its own therefore
                            ' inherits the previous line's account, or the header one if none was
                            ' found yet.
                            Dim CodConto As String = CalcolaCodiceContoClasse(_aliquotaIVA, CInt(Val(RegOut)))
                            If CodConto <> "" Then
                                suffissoPred = CodConto
                            End If
                            COR_IVA_200.xxxCodConto = suffissoPred

                        Next
                        ' Buyer name built from Denominazione, surname and first name with the
                        ' separator between them; Trim removes only the outer spaces.
                        Dim RagSoc1 As String = ix.FTE_SEMP.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.Denominazione
                        RagSoc1 = RagSoc1 & Resources2.StringTable.GetString2(480) & ix.FTE_SEMP.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.Cognome
                        RagSoc1 = Trim(RagSoc1 & Resources2.StringTable.GetString2(480) & ix.FTE_SEMP.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.Nome)
                        Dim NUM_OP2 As String = ix.NUMOP
                        Dim DATA_OP2 As String = ""

                        ' Column layout: caxx, then BaseColumn empty columns, so the invoice index
                        ' lands at column BaseColumn + 1 and the later fields follow in the order
                        ' written. The simplified row ends with an empty DATA_OP2, while the
                        ' ordinary row ends with ix.ESITO.
                        Dim Linea_4 As String = caxx & Resources2.StringTable.GetString2(11550)
                        For nSep = 1 To BaseColumn
                            Linea_4 = Linea_4 & Resources2.StringTable.GetString2(11550)
                        Next
                        Linea_4 = Linea_4 & lineaContNum & Resources2.StringTable.GetString2(11550) & ncorpoX & Resources2.StringTable.GetString2(11550) & DataDoc & Resources2.StringTable.GetString2(11550) & NumApert & Resources2.StringTable.GetString2(11550) & TipoDoc & Resources2.StringTable.GetString2(11550) & Cliente & Resources2.StringTable.GetString2(11550) &
                            TX_Cod_Fisc_Cedente & Resources2.StringTable.GetString2(11550) & TX_PIVA_Cedente & Resources2.StringTable.GetString2(11550) & aliquoteRiga & Resources2.StringTable.GetString2(11550) & indetraibileRiga & Resources2.StringTable.GetString2(11550) & esigibilitaRiga & Resources2.StringTable.GetString2(11550) & TotDoc & Resources2.StringTable.GetString2(11550) &
                            Esito & Resources2.StringTable.GetString2(11550) & NUM_IMPEG & Resources2.StringTable.GetString2(11550) & PIVA & Resources2.StringTable.GetString2(11550) & NOMEFILE_FULL & Resources2.StringTable.GetString2(11550) & NOMEFILEMETA_XML_FULL & Resources2.StringTable.GetString2(11550) & IDSDI & Resources2.StringTable.GetString2(11550) &
                            ProgressivoInvio & Resources2.StringTable.GetString2(11550) & AllegatoID & Resources2.StringTable.GetString2(11550) & RagSoc1 & Resources2.StringTable.GetString2(11550) & TX_Cod_Fisc_Cessionario & Resources2.StringTable.GetString2(11550) & TX_PIVA_Cessionario & Resources2.StringTable.GetString2(11550) & NUM_OP2 & Resources2.StringTable.GetString2(11550) & DATA_OP2
                        listaRighe.Add(Linea_4)
                        ' Only the body with Index 0 adds to the total. Val reads the leading
                        ' number in the usual dot-decimal form, so "1220.00" adds 1220, and text
                        ' that does not start with a number adds 0.
                        If Val(ncorpoX) = 0 Then
                            TotImponibileCessionarioNonTrovato = TotImponibileCessionarioNonTrovato + Val(TotDoc)
                        End If

                    Next
                End If
                ' Removes every entry whose CodeType equals the resource code. The index advances
                ' only when nothing is removed, so adjacent matches are all dropped. This runs
                ' before each ordinary branch, so the entries that branch adds last only for the
                ' current invoice. A grid entry whose CodeType was overwritten with that code is
                ' removed as well.
                Dim kkz As Integer = 0
                Do While kkz <= listacodici.Count - 1
                    If listacodici(kkz).CodeType = Resources2.StringTable.GetString2(8214) Then
                        ' ELIMINA IN CSTRING RECORD CONTO DESCRITTIVO
                        listacodici.RemoveAt(kkz)
                    Else
                        kkz = kkz + 1
                    End If
                Loop

                If ix.IsFatturaOrdinaria Then
                    ProgressivoInvio = ix.FTE_ORD.FatturaElettronicaHeader.DatiTrasmissione.ProgressivoInvio.Trim
                    Dim TX_Cod_Fisc_Cedente As String = ""
                    ' Guarded against Nothing so that a missing supplier fiscal code leaves
                    ' TX_Cod_Fisc_Cedente empty instead of throwing.
                    If ix.FTE_ORD.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.CodiceFiscale Is Nothing Then
                    Else
                        TX_Cod_Fisc_Cedente = ix.FTE_ORD.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.CodiceFiscale.Trim
                    End If

                    ' Unlike the simplified branch, Denominazione is tried first here, and the
                    ' surname plus first name fallback is not trimmed as a whole.
                    Cliente = ix.FTE_ORD.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.Denominazione.TrimEnd
                    If Cliente = "" Then
                        Cliente = ix.FTE_ORD.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.Cognome.TrimEnd & Resources2.StringTable.GetString2(480) &
                           ix.FTE_ORD.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.Nome.TrimEnd
                    End If
                    Dim TX_PIVA_Cedente As String = ""
                    If ix.FTE_ORD.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.IdFiscaleIVA.IdCodice Is Nothing Then
                        ' TX_PIVA_Cedente unchanged
                    Else
                        TX_PIVA_Cedente = ix.FTE_ORD.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.IdFiscaleIVA.IdCodice.Trim
                    End If
                    Dim TX_Cod_Fisc_Cessionario As String = ix.FTE_ORD.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.CodiceFiscale
                    Dim TX_PIVA_Cessionario As String = ix.FTE_ORD.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA.IdCodice
                    Dim TX_Paese_Cessionario As String = ix.FTE_ORD.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA.IdPaese
                    ' Checks the body count before indexing, so an invoice with no bodies simply
                    ' has no attachment id.
                    If ix.FTE_ORD.FatturaElettronicaBody.Count > 0 AndAlso Not ix.FTE_ORD.FatturaElettronicaBody(0).Allegati Is Nothing Then
                        Try
                            AllegatoID = ix.FTE_ORD.FatturaElettronicaBody(0).Allegati(0).NomeAttachment
                        Catch ex As Exception
                        End Try
                    End If
                    Dim MioCodice As Boolean = False
                    If TX_Cod_Fisc_Cedente = _textOne And TX_Cod_Fisc_Cedente <> "" And _textOne <> "" Then MioCodice = True
                    ' In this branch the PIVA flag depends only on MioCodice and the comparison
                    ' with _ivaExclusionFilter.
                    If Not MioCodice And TX_PIVA_Cedente <> _ivaExclusionFilter Then
                        PIVA = Resources2.StringTable.GetString2(1016940)
                    End If

                    ' The fallback joins surname and first name with a different resource string
                    ' from the one used for the supplier name.
                    RagioneSocialeCessionario = ix.FTE_ORD.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.Denominazione.TrimEnd
                    If RagioneSocialeCessionario = "" Then
                        RagioneSocialeCessionario = ix.FTE_ORD.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.Cognome.TrimEnd & Resources2.StringTable.GetString2(17202) &
                           ix.FTE_ORD.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.Nome.TrimEnd
                    End If
                    Dim suffissoPred As String = ""
                    Dim strCodFisc As String
                    Dim strPartIVA As String
                    Dim strIDPaese As String

                    strCodFisc = ix.FTE_ORD.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.CodiceFiscale
                    strPartIVA = ix.FTE_ORD.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA.IdCodice
                    strIDPaese = ix.FTE_ORD.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA.IdPaese

                    If strIDPaese Is Nothing Or strIDPaese = "" Then strIDPaese = Resources2.StringTable.GetString2(8586)
                    Dim DescContoRic As String = ""
                    Dim codIVA_Ind As String = ""
                    Dim ALIQ_Ind As String = ""
                    Dim ggetCliente As String = ""

                    ' Same lookup chain as the simplified branch, with the same fallback order and
                    ' the same outputs read afterwards.
                    If strPartIVA.Contains(Resources2.StringTable.GetString2(951260)) Or strPartIVA.StartsWith(Resources2.StringTable.GetString2(354128)) Or (strCodFisc.Trim = "" And strPartIVA.Trim = "") Then
                        ' CODICE FISCALE NON INSERITO
                        ggetCliente = Ricerca_Codice_Cliente_SDOT(RagioneSocialeCessionario, RegOutPrefix, strCodFisc, strPartIVA, strIDPaese, suffissoPred, DescContoRic, codIVA_Ind, ALIQ_Ind)
                    Else
                        ggetCliente = LookupInvoice(Resources2.StringTable.GetString2(58), RegOutPrefix, strCodFisc, strPartIVA, strIDPaese, suffissoPred, DescContoRic, codIVA_Ind, ALIQ_Ind)
                        If ggetCliente = "" Then
                            ggetCliente = Ricerca_Codice_Cliente_FTE(Resources2.StringTable.GetString2(58), RegOutPrefix, strCodFisc, strPartIVA, strIDPaese, suffissoPred, DescContoRic, codIVA_Ind, ALIQ_Ind)
                            If ggetCliente = "" Then
                                ggetCliente = Ricerca_Codice_Cliente_SDOT(RagioneSocialeCessionario, RegOutPrefix, strCodFisc, strPartIVA, strIDPaese, suffissoPred, DescContoRic, codIVA_Ind, ALIQ_Ind)
                            End If
                        End If
                    End If
                    ix.ALIQ_INDE = ALIQ_Ind
                    ix.CODIVA_IND = codIVA_Ind


                    ' Same default-revenue fallback as in the simplified branch, keyed on RegOut.
                    If ggetCliente = "" Or suffissoPred.Trim = "" Or Not suffissoPred.StartsWith(Resources2.StringTable.GetString2(44972)) Then
                        ' PER prendere il conto di ricavo 
                        If RegOut = Resources2.StringTable.GetString2(16796) Then suffissoPred = txtCodRicavoPred1.Text
                        If RegOut = Resources2.StringTable.GetString2(16802) Then suffissoPred = txtCodRicavoPred2.Text
                        If RegOut = Resources2.StringTable.GetString2(46092) Then suffissoPred = txtCodRicavoPred3.Text
                        If RegOut = Resources2.StringTable.GetString2(44972) Then suffissoPred = txtCodRicavoPred4.Text
                    End If

                    If ggetCliente <> "" Then
                        ix.FTE_ORD.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.xxxCodiceConto = ggetCliente
                        ix.FTE_ORD.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.xxxDescrizioneConto = DescContoRic
                    End If
                    ' As in the simplified branch, the account code is always overwritten with
                    ' ggetCliente, while the description is set only for a found customer.
                    ix.FTE_ORD.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.xxxCodiceConto = ggetCliente
                    ix.FTE_ORD.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.xxxContoAbbinato = suffissoPred

                    ' *** LEGGI LE RIGHE DELLA FATTURA
                    Dim lineaContNum As String = ix.Index.ToString
                    For Each corpo In ix.FTE_ORD.FatturaElettronicaBody
                        DataDoc = corpo.DatiGenerali.DatiGeneraliDocumento.Data
                        NumApert = corpo.DatiGenerali.DatiGeneraliDocumento.Numero
                        TotDoc = corpo.DatiGenerali.DatiGeneraliDocumento.ImportoTotaleDocumento
                        TipoDoc = corpo.DatiGenerali.DatiGeneraliDocumento.TipoDocumento

                        ' ncorpoX is the body's Index, used both as a row column and to decide
                        ' which body adds to the total.
                        Dim ncorpoX As String = corpo.Index.ToString
                        Dim aliquoteRiep As String = ""
                        Dim esigibilitaRiep As String = ""
                        Dim indetraibileRiep As String = ""

                        Dim ritenuta As Boolean = True
                        ' listRIT07 and listNAT07 collect the rates and natures of detail lines
                        ' whose Ritenuta equals the resource value. They later decide whether a
                        ' summary entry without an account gets txtCodRicavoNonRit.
                        Dim listRIT07 As New List(Of String)
                        Dim listNAT07 As New List(Of String)

                        ' Any exception while scanning detail lines shows a message and ends the
                        ' scan for this body. Whatever was collected and accumulated up to that
                        ' point is kept.
                        Try
                            For Each XXX_RIT_200 In corpo.DatiBeniServizi.DettaglioLinee
                                If XXX_RIT_200.Ritenuta = Resources2.StringTable.GetString2(30576) Then
                                    If Not XXX_RIT_200.AliquotaIVA Is Nothing Then listRIT07.Add(XXX_RIT_200.AliquotaIVA)
                                    If Not XXX_RIT_200.Natura Is Nothing Then listNAT07.Add(XXX_RIT_200.Natura)
                                End If
                                ' Trim on a Nothing AliquotaIVA or Natura throws here, which ends
                                ' the whole scan through the outer Catch.
                                If Not XXX_RIT_200.CodiceArticolo Is Nothing Then
                                    ' VARIABILI PER RIGHE DA AGGIUNGERE
                                    Dim importoP As Double = Val(XXX_RIT_200.PrezzoTotale)
                                    Dim aliquotaArt As String = XXX_RIT_200.AliquotaIVA.Trim
                                    Dim naturaArt As String = XXX_RIT_200.Natura.Trim

                                    For Each codArt In XXX_RIT_200.CodiceArticolo
                                        If Not codArt.CodiceValore Is Nothing Then
                                            Dim codValore As String = ""
                                            Dim cod_Tino As String = ""
                                            ' A missing CodiceTipo throws on Trim after codValore
                                            ' is already set, so the value is still used, with an
                                            ' empty type.
                                            Try
                                                codValore = codArt.CodiceValore.Trim
                                                cod_Tino = codArt.CodiceTipo.Trim
                                            Catch ex As Exception

                                            End Try
                                            If Not codValore = "" Then
                                                Dim idxCod As Integer = -1

                                                ' Entries are matched by article code plus VatKey.
                                                ' VatKey is the line's nature when it has one,
                                                ' otherwise its rate. Grid entries receive no VatKey
                                                ' when they are built, so this lookup matches only
                                                ' entries that have one.
                                                If Not naturaArt = "" Then
                                                    idxCod = listacodici.FindIndex(Function(x As AccountEntry2) x.SourceCode = codValore And x.VatKey = naturaArt)
                                                Else
                                                    idxCod = listacodici.FindIndex(Function(x As AccountEntry2) x.SourceCode = codValore And x.VatKey = aliquotaArt)
                                                End If
                                                If Not idxCod < 0 Then
                                                    ' Adds the line's PrezzoTotale to the matched entry.
                                                    ' A seven-character code also replaces
                                                    ' MappedBankCode with the code itself and copies the
                                                    ' code type.
                                                    listacodici(idxCod).TotalAmount = listacodici(idxCod).TotalAmount + importoP

                                                    If codValore.Length = 7 Then
                                                        listacodici(idxCod).MappedBankCode = codValore
                                                        listacodici(idxCod).CodeType = cod_Tino
                                                    End If

                                                Else
                                                    ' An unmatched code creates a new entry only for the
                                                    ' resource code type and a seven-character value.
                                                    ' Its VatKey is the nature, or the rate when the
                                                    ' nature is blank.
                                                    If cod_Tino = Resources2.StringTable.GetString2(8214) And codValore.Length = 7 Then
                                                        Dim codARTClientia As New AccountEntry2
                                                        codARTClientia.SourceCode = codValore
                                                        codARTClientia.CodeType = cod_Tino
                                                        codARTClientia.MappedBankCode = codValore
                                                        codARTClientia.TotalAmount = importoP
                                                        codARTClientia.VatKey = XXX_RIT_200.Natura.Trim
                                                        If XXX_RIT_200.Natura.Trim = "" Then
                                                            codARTClientia.VatKey = XXX_RIT_200.AliquotaIVA.Trim
                                                        End If
                                                        listacodici.Add(codARTClientia)

                                                    End If
                                                End If
                                            End If
                                        End If

                                    Next
                                End If
                            Next

                        Catch ex As Exception
                            MsgBox(ex.Message, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1017124))
                        End Try

                        Dim ultimoRiepIniziale As Integer = corpo.DatiBeniServizi.DatiRiepilogo.Count - 1
                        ' The bound grows by one at each split below, so entries after a split are
                        ' still reached.
                        Dim ncorpo As Integer = 0
                        Do While ncorpo <= ultimoRiepIniziale
                            ' Each summary entry is mapped to a rate, possibly split, assigned a
                            ' revenue account and appended to the display strings.
                            Dim XXX_IVA_200 = corpo.DatiBeniServizi.DatiRiepilogo(ncorpo)
                            Dim _aliquotaIVA_Deb As String = XXX_IVA_200.Natura
                            Dim _AliquotaIVA As String = XXX_IVA_200.AliquotaIVA

                            Dim _EsigIVA As String = XXX_IVA_200.EsigibilitaIVA

                            Dim _INDET As String = XXX_IVA_200.xxxIndetraibile
                            Dim CODIVA_SDOt As String = ""
                            Dim codiceIVA_Det As Boolean = False
                            ' A rate whose value is above zero is looked up in listaCodIVA. A zero
                            ' or non-numeric rate is mapped through the nature table, like the
                            ' simplified branch.
                            If Val(_AliquotaIVA) > 0 Then
                                Dim codiceIVA As VatCodeEntry = listaCodIVA.Find(Function(x As VatCodeEntry) x.VatCode = _AliquotaIVA)
                                If Not codiceIVA.VatCode Is Nothing Then
                                    ' Str followed by Trim normalises the rate, so a code of
                                    ' "22.00" is stored as "22". That value is what the
                                    ' account lookup below reads.
                                    XXX_IVA_200.AliquotaIVA = Str(Val(codiceIVA.VatCode)).Trim
                                    codiceIVA_Det = True
                                    ' Same precedence as in the simplified branch: a matching
                                    ' customer code, or the wildcard code, together with
                                    ' ix.ALIQ_INDE above zero gives this entry the non-deductible
                                    ' share.
                                    If Val(codIVA_Ind) > 0 And Val(codIVA_Ind) = Val(codiceIVA.VatCode) Or codIVA_Ind = Resources2.StringTable.GetString2(514) Then
                                        If Val(ix.ALIQ_INDE) > 0 Then
                                            ix.CODIVA_IND = codIVA_Ind
                                            XXX_IVA_200.xxxIndetraibile = ALIQ_Ind
                                            _INDET = ALIQ_Ind
                                        End If
                                    End If
                                End If
                            Else
                                ' The nature is looked up in column 0 of DGW_ABB_ALIQIVA and
                                ' column 2 becomes the rate, taking only the first match.
                                If Not _aliquotaIVA_Deb.Trim = "" And Not XXX_IVA_200.Natura Is Nothing Then
                                    _aliquotaIVA_Deb = _aliquotaIVA_Deb.Trim
                                    Dim maxRigaAbb As Integer = DGW_ABB_ALIQIVA.RowCount - 1
                                    For rigaAbb = 0 To maxRigaAbb
                                        Dim s_aliq As String = DGW_ABB_ALIQIVA.TextMatrix(rigaAbb, 0).Trim
                                        If s_aliq = _aliquotaIVA_Deb Then
                                            XXX_IVA_200.AliquotaIVA = DGW_ABB_ALIQIVA.TextMatrix(rigaAbb, 2).Trim
                                            codiceIVA_Det = True
                                            Exit For
                                        End If
                                    Next
                                End If
                            End If
                            ' ***** ERRORE RITORNA DALLA PROCEDURA ************************************************
                            'ora controlla che non ci siano codici non trovati nella Griglia_ABB_IVA

                            If Not codiceIVA_Det Then

                                ' Unlike the simplified branch, this dialog appears for any
                                ' unresolved entry, including a positive rate missing from
                                ' listaCodIVA. Cancel leaves through the exit label in the same
                                ' way.
                                If MsgBox(Resources2.StringTable.GetString2(1017150) & corpo.DatiGenerali.DatiGeneraliDocumento.Numero & Resources2.StringTable.GetString2(118914) & corpo.DatiGenerali.DatiGeneraliDocumento.Data &
                                    Resources2.StringTable.GetString2(1866) & XXX_IVA_200.AliquotaIVA & Resources2.StringTable.GetString2(45662) & XXX_IVA_200.Natura, vbOKCancel + vbCritical, Resources2.StringTable.GetString2(1720)) = vbCancel Then
                                    Apollo.ApolloAPI.sx_Close()
                                    GoTo uscita
                                End If
                            End If

                            If listacodici.Count > 0 Then
                                Dim caClass As List(Of AccountEntry2)
                                ' Candidate entries are those with a mapped code whose VatKey
                                ' equals the original rate text (when there is no nature and the
                                ' rate is positive) or the nature otherwise. The original text is
                                ' used, so a VatKey of "22.00" matches a rate written "22.00" but
                                ' not "22".
                                If _aliquotaIVA_Deb.Trim = "" And Val(_AliquotaIVA) > 0 Then
                                    caClass = listacodici.Where(Function(xmx) xmx.VatKey = _AliquotaIVA And xmx.MappedBankCode <> "").ToList()
                                Else
                                    caClass = listacodici.Where(Function(xmx) xmx.VatKey = _aliquotaIVA_Deb And xmx.MappedBankCode <> "").ToList()
                                End If
                                ' With a nature and no VatKey match, entries whose article code
                                ' equals the nature are tried instead, without requiring a mapped
                                ' code.
                                If _aliquotaIVA_Deb.Trim <> "" AndAlso caClass.Count < 1 Then
                                    caClass = listacodici.Where(Function(xmx) xmx.SourceCode = _aliquotaIVA_Deb).ToList()
                                End If
                                If caClass.Count > 0 Then

                                    ' Every candidate with a mapped code writes it to the entry,
                                    ' so the last one wins, and each candidate can trigger its own
                                    ' split.
                                    For Each caClas In caClass
                                        If caClas.MappedBankCode.Trim <> "" Then
                                            XXX_IVA_200.xxxCodConto = caClas.MappedBankCode
                                            ' Split rule: when the candidate's accumulated amount
                                            ' is below the entry's taxable amount and the body has
                                            ' fewer than nine summary entries, a copy is inserted
                                            ' in front. The copy keeps the matched share and the
                                            ' current entry keeps the remainder. For a taxable
                                            ' amount of 1000, tax 220, rate 22 and a matched total
                                            ' of 600, the copy gets 600 with tax 132 and the
                                            ' remainder gets 400 with tax 220 - 132 = 88.
                                            If caClas.TotalAmount < Val(XXX_IVA_200.ImponibileImporto) Then
                                                ' Il Count deve essere inferiore a 9
                                                Dim nrecord As Integer = corpo.DatiBeniServizi.DatiRiepilogo.Count
                                                If nrecord < 9 Then
                                                    If nrecord - XXX_IVA_200.Index >= 1 Then
                                                        Dim ncorpoOrig As Integer = ncorpo

                                                        corpo.DatiBeniServizi.DatiRiepilogo.Insert(ncorpo, XXX_IVA_200.Clone)
                                                        ' Advancing ncorpo here means the loop's own
                                                        ' step moves past the remainder entry, so the
                                                        ' remainder is not matched or split again in this
                                                        ' pass.
                                                        ncorpo = ncorpo + 1
                                                        ultimoRiepIniziale = ultimoRiepIniziale + 1
                                                        ' After the Insert, the entry that was being
                                                        ' processed sits one position later, at the advanced
                                                        ' ncorpo, so this reads it back as the remainder.
                                                        XXX_IVA_200 = corpo.DatiBeniServizi.DatiRiepilogo(ncorpo)
                                                        Dim deTRAPPIOBIS As Double = Math.Round(Val(XXX_IVA_200.ImponibileImporto) - caClas.TotalAmount, 2)
                                                        Dim DetrEUroBis As Double = 0
                                                        If AmountTools.AppHelpers.IsFormattedCode(XXX_IVA_200.AliquotaIVA) Then
                                                            Dim xdec As Decimal = Val(XXX_IVA_200.AliquotaIVA)
                                                            ' Tax on the matched share is the rate percentage of
                                                            ' the accumulated total, passed through the resource
                                                            ' format and RoundAmount. The remainder's tax is the
                                                            ' original tax minus that share, rounded to two
                                                            ' decimals.
                                                            Dim deT22TrappioDouble As Decimal = CDbl(Format((xdec / 100) * caClas.TotalAmount, Resources2.StringTable.GetString2(31146)))
                                                            Dim DeT33TRappioconVirgola As Decimal = AmountTools.AppHelpers.RoundAmount(deT22TrappioDouble)
                                                            corpo.DatiBeniServizi.DatiRiepilogo(ncorpoOrig).Imposta = Str(DeT33TRappioconVirgola).Trim
                                                            corpo.DatiBeniServizi.DatiRiepilogo(ncorpo).Imposta = Str(Math.Round(Val(XXX_IVA_200.Imposta) - CDbl(DeT33TRappioconVirgola), 2)).Trim
                                                        End If

                                                        corpo.DatiBeniServizi.DatiRiepilogo(ncorpoOrig).ImponibileImporto = Str(caClas.TotalAmount).Trim
                                                        corpo.DatiBeniServizi.DatiRiepilogo(ncorpo).ImponibileImporto = Str(deTRAPPIOBIS).Trim
                                                    End If
                                                End If
                                            End If
                                        End If
                                    Next
                                End If

                            End If

                            ' An entry still without an account asks CalcolaCodiceContoClasse with
                            ' the normalized rate and RegOut. If that also yields nothing, an
                            ' entry not found among the withholding rates or natures gets
                            ' txtCodRicavoNonRit. One that is found stays blank here and receives
                            ' the customer account after the loop.
                            If XXX_IVA_200.xxxCodConto.Trim = "" Then
                                _AliquotaIVA = XXX_IVA_200.AliquotaIVA
                                Dim CodContoRic As String = CalcolaCodiceContoClasse(_AliquotaIVA, CInt(Val(RegOut)))
                                If Not CodContoRic = "" Then
                                    XXX_IVA_200.xxxCodConto = CodContoRic
                                Else
                                    ' ******** cerca codice conto PREC UP se non trova pone il codice conto SDOT
                                    Dim _itrf As Integer = -1
                                    Dim _itrf2 As Integer = -1

                                    If Not Val(XXX_IVA_200.AliquotaIVA) = 0 Then
                                        _itrf = listRIT07.FindIndex(Function(x As String) x = XXX_IVA_200.AliquotaIVA)
                                    Else
                                        ' With a zero rate, the nature is searched in the
                                        ' withholding rate list as well as in the nature list
                                        ' below.
                                        _itrf = listRIT07.FindIndex(Function(x As String) x = XXX_IVA_200.Natura)
                                    End If

                                    If Not XXX_IVA_200.Natura Is Nothing AndAlso Not XXX_IVA_200.Natura = "" Then _itrf2 = listNAT07.FindIndex(Function(x As String) x = XXX_IVA_200.Natura)
                                    If _itrf >= 0 Or _itrf2 >= 0 Then

                                    Else
                                        XXX_IVA_200.xxxCodConto = txtCodRicavoNonRit.Text

                                    End If
                                End If

                            End If

                            ' The displayed value is the nature for a zero rate. Whether a
                            ' positive rate is shown normalized depends on whether the account
                            ' fallback above reassigned _AliquotaIVA.
                            If Val(_AliquotaIVA) = 0 Then
                                _AliquotaIVA = _aliquotaIVA_Deb
                            End If

                            If Not _AliquotaIVA.Trim = "" Then
                                aliquoteRiep = aliquoteRiep & Resources2.StringTable.GetString2(480) & _AliquotaIVA
                                esigibilitaRiep = esigibilitaRiep & Resources2.StringTable.GetString2(480) & _EsigIVA
                                indetraibileRiep = indetraibileRiep & Resources2.StringTable.GetString2(480) & _INDET

                                ' Carica il combo con lE Aliquote senza restituire errore
                                Dim xxx As Integer = cmboxIVA_SRC.FindStringExact(_AliquotaIVA)
                                If xxx = -1 Then
                                    cmboxIVA_SRC.Items.Add(_AliquotaIVA)
                                End If

                            End If

                            ncorpo = ncorpo + 1
                        Loop

                        ' The count is taken again because splits may have lengthened the list.
                        ' Every summary entry still without an account gets suffissoPred.
                        Dim ultimoRiep As Integer = corpo.DatiBeniServizi.DatiRiepilogo.Count - 1
                        For ncord = 0 To ultimoRiep
                            If corpo.DatiBeniServizi.DatiRiepilogo.Item(ncord).xxxCodConto.Trim = "" Then corpo.DatiBeniServizi.DatiRiepilogo.Item(ncord).xxxCodConto = suffissoPred

                        Next

                        Dim RagSoc1 As String = ix.FTE_ORD.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.Denominazione
                        RagSoc1 = RagSoc1 & Resources2.StringTable.GetString2(480) & ix.FTE_ORD.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.Cognome
                        RagSoc1 = Trim(RagSoc1 & Resources2.StringTable.GetString2(480) & ix.FTE_ORD.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.Nome)
                        Dim NUM_OP2 As String = ix.NUMOP
                        Dim ESITO_OP2 As String = ix.ESITO

                        ' Same column layout as the simplified row, with the ordinary invoice's
                        ' summary strings and ESITO in the last column.
                        Dim Linea_5 As String = caxx & Resources2.StringTable.GetString2(11550)
                        For nSep = 1 To BaseColumn
                            Linea_5 = Linea_5 & Resources2.StringTable.GetString2(11550)
                        Next
                        Linea_5 = Linea_5 & lineaContNum & Resources2.StringTable.GetString2(11550) & ncorpoX & Resources2.StringTable.GetString2(11550) & DataDoc & Resources2.StringTable.GetString2(11550) & NumApert & Resources2.StringTable.GetString2(11550) & TipoDoc & Resources2.StringTable.GetString2(11550) & Cliente & Resources2.StringTable.GetString2(11550) &
                              TX_Cod_Fisc_Cedente & Resources2.StringTable.GetString2(11550) & TX_PIVA_Cedente & Resources2.StringTable.GetString2(11550) & aliquoteRiep & Resources2.StringTable.GetString2(11550) & indetraibileRiep & Resources2.StringTable.GetString2(11550) & esigibilitaRiep & Resources2.StringTable.GetString2(11550) & TotDoc & Resources2.StringTable.GetString2(11550) &
                              Esito & Resources2.StringTable.GetString2(11550) & NUM_IMPEG & Resources2.StringTable.GetString2(11550) & PIVA & Resources2.StringTable.GetString2(11550) & NOMEFILE_FULL & Resources2.StringTable.GetString2(11550) & NOMEFILEMETA_XML_FULL & Resources2.StringTable.GetString2(11550) & IDSDI & Resources2.StringTable.GetString2(11550) &
                              ProgressivoInvio & Resources2.StringTable.GetString2(11550) & AllegatoID & Resources2.StringTable.GetString2(11550) & RagSoc1 & Resources2.StringTable.GetString2(11550) & TX_Cod_Fisc_Cessionario & Resources2.StringTable.GetString2(11550) & TX_PIVA_Cessionario & Resources2.StringTable.GetString2(11550) & NUM_OP2 & Resources2.StringTable.GetString2(11550) & ESITO_OP2
                        listaRighe.Add(Linea_5)
                        If Val(ncorpoX) = 0 Then
                            TotImponibileCessionarioNonTrovato = TotImponibileCessionarioNonTrovato + Val(TotDoc)
                        End If

                    Next
                End If

            Next
            ' With both modes set to None, the grid does not resize columns or rows while the
            ' collected rows are added in one call.
            DirectCast(dgws, DataGridView).AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            DirectCast(dgws, DataGridView).AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            dgws.AddItems(listaRighe, -1)

            dgws = Nothing
            Apollo.ApolloAPI.sx_CloseAll()
            CambiaStatoFile(-1)
            ' Counting separators in the row builder, columns BaseColumn + 21 to + 23 hold
            ' RagSoc1, the buyer fiscal code and the buyer VAT id; these read row 60.
            Dim a3 As String = DGWLista.TextMatrix(60, BaseColumn + 21)
            Dim a4 As String = DGWLista.TextMatrix(60, BaseColumn + 22)
            Dim a5 As String = DGWLista.TextMatrix(60, BaseColumn + 23)
        Else
        End If
        ' Reached on both the normal path and the failed batch call, but not after a cancel, which
        ' jumps past it.
        PanelProgressBar.Visible = False
        ' Str adds a leading space for non-negative values, so a total of 1220 is returned as "
        ' 1220".
        BuildImportReport = Str(TotImponibileCessionarioNonTrovato)
' Target of both cancel paths. From here the function returns with the provisional string still
' assigned.
uscita:

    End Function
End Class
End Namespace
