' Reads a simplified electronic invoice through clsFatturaXML_Semplificata_Write and copies its
' header and body data into this form's text boxes, combo boxes, check boxes, backing fields and
' grids. It also fills default codes into the invoice line grid. ReadXML_SEMP first empties the
' grids and sets the simplified flag, then has the reader parse the file. Only an empty result
' string from the reader lets data reach the controls. Each goods/services entry becomes one
' delimited row appended to flexLinee, and a running total with computed VAT goes into the total
' field. Frame visibility and invoice rows are then rebuilt, whether or not the reader reported a
' problem. ApplyDefaultLineCodes later works on the rows already in flexLinee, setting columns 19
' and 20 from the code typed in txtNumScontrino.
Namespace QuickMastro
Partial Public Class frm_FT_CREA_XML_15
    Inherits Form

    ''' <summary>
    ''' Walks every row of flexLinee and changes only rows whose trimmed columns 0 and 2 are both
    ''' non-blank; other rows are left as they are. The sender and e arguments are not read, so the
    ''' result depends only on the grid contents and the typed code.
    ''' </summary>
    Private Sub ApplyDefaultLineCodes(sender As Object, e As MouseEventArgs)
        ' The code is trimmed once, before the loop, so every row gets the same value; input made
        ' only of spaces counts as empty.
        Dim pwCodCommessa As String = txtNumScontrino.Text.Trim
        With flexLinee
            Dim i As Integer
            ' With RowCount equal to zero the loop body never runs, but the closing message is
            ' still shown.
            For i = 0 To .RowCount - 1
                Dim pwDescr As String = Trim(.TextMatrix(i, 0))
                Dim pwPrezzo As String = Trim(.TextMatrix(i, 2))

                If pwDescr <> "" Then
                    If pwPrezzo <> "" Then
                        ' With a blank code, both columns get the same string-table value. With a
                        ' typed code, column 19 gets a different table value and column 20 gets
                        ' the code itself, so rows already set are overwritten on each run.
                        If pwCodCommessa = "" Then
                            .TextMatrix(i, 19) = Resources2.StringTable.GetString2(480)
                            .TextMatrix(i, 20) = Resources2.StringTable.GetString2(480)
                        Else
                            .TextMatrix(i, 19) = Resources2.StringTable.GetString2(909004)
                            .TextMatrix(i, 20) = pwCodCommessa
                        End If
                    End If
                End If
            Next
        End With
        ' Shown after the loop no matter how many rows were changed, including none.
        MsgBox(Resources2.StringTable.GetString2(909026), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
    End Sub

    ''' <summary>
    ''' Loads a simplified invoice file into the form. It returns False when an exception is
    ''' thrown or the reader reports a problem. A non-empty result from the reader skips all field
    ''' loading; the function still refreshes frames and rows, then shows the message and returns False.
    ''' </summary>
    Public Function ReadXML_SEMP(ByVal FilenameXML As String) As Boolean
        ' Holds the reader's error text. An empty string is the only success signal, and it gates
        ' both the field loading and the final error message.
        Dim pwRisult As String = ""


        ' Every grid is emptied before the Try, so rows from an earlier invoice never mix with the
        ' new ones, and the grids stay empty even when reading throws.
        flexIVA.RowCount = 0
        flexContratto.RowCount = 0
        flexDDT.RowCount = 0
        flexLinee.RowCount = 0
        flexScontoMagg.RowCount = 0
        flexScadenze.RowCount = 0
        FlexRicezione.RowCount = 0
        flexOrdAcq.RowCount = 0
        flexConvenzione.RowCount = 0
        FlexCollegate.RowCount = 0

        ' Resetting to zero and then to two leaves the retention grid with two blank rows instead
        ' of keeping old contents.
        flexDatiRitenute.RowCount = 0
        flexDatiRitenute.RowCount = 2


        ' Set before HideUnusedControls runs; once the file is read, it is overwritten by the
        ' reader's own flag.
        pubIsSemplificata = True
        Call HideUnusedControls()

        Dim vbtest As New DateFormatter

        Try

            Dim pwXml As New clsFatturaXML_Semplificata_Write


            ' ReadXML returns text instead of throwing for problems it detects. Exceptions it does
            ' throw are handled by the Catch below.
            pwRisult = pwXml.ReadXML(FilenameXML)


            ' Copied whether or not the reader reported a problem.
            pubIsSemplificata = pwXml.pubIsSemplificata


            ' More than one body marks the invoice as cumulative and keeps the reader object in
            ' pubFatturaCumulativaSemplificata. That field is assigned only in the cumulative
            ' case.
            pubIsCumulativa = False
            If pwXml.FatturaElettronicaBody.Count > 1 Then
                pubIsCumulativa = True
                pubFatturaCumulativaSemplificata = pwXml
            End If


            Dim pwVerifica_IdCodice_X2 As String = ""
            Dim pwVerifica_Cod_IdFiscale_P3 As String = ""
            If pwRisult = "" Then

                pwVerifica_IdCodice_X2 = pwXml.FatturaElettronicaHeader.CedentePrestatore.IdFiscaleIVA.IdCodice
                pwVerifica_Cod_IdFiscale_P3 = pwXml.FatturaElettronicaHeader.CedentePrestatore.IdFiscaleIVA.IdPaese.Trim

                With pwXml.FatturaElettronicaHeader
                    ' Checked on every successful read, whatever the file contains.
                    OptionSoggPrivato.Checked = True

                    txt_DatiTrasm_CodicePaese.Text = .DatiTrasmissione.IdTrasmittente.IdPaese
                    txt_DatiTrasm_IdUni.Text = .DatiTrasmissione.IdTrasmittente.IdCodice
                    txt_DatiTrasm_Progressivo.Text = .DatiTrasmissione.ProgressivoInvio
                    Dim pwFormatoTrasmissione_I4 As String = .DatiTrasmissione.FormatoTrasmissione

                    cmb_DatiTrasm_CodUfficioAmm.Text = .DatiTrasmissione.CodiceDestinatario
                    txtEmailPECDestinatario.Text = .DatiTrasmissione.PECDestinatario


                    txt_CedPre_IdPaese.Text = .CedentePrestatore.IdFiscaleIVA.IdPaese
                    txt_CedPre_CodId.Text = .CedentePrestatore.IdFiscaleIVA.IdCodice

                    ' The fallback from the string table is applied only when the country read
                    ' from the file is blank after trimming.
                    If Trim(txt_CedPre_IdPaese.Text) = "" Then
                        txt_CedPre_IdPaese.Text = Resources2.StringTable.GetString2(8586)
                    End If

                    txt_CedPre_CodFiscale.Text = .CedentePrestatore.CodiceFiscale


                    txt_CedPre_DenominazContrib.Text = .CedentePrestatore.Denominazione
                    txt_CedPre_NomeContrib.Text = .CedentePrestatore.Nome
                    txt_CedPre_CognomeContrib.Text = .CedentePrestatore.Cognome

                    Dim pwCP_TIPO_REGIME_FISCALE_2_1_16 As String = .CedentePrestatore.RegimeFiscale

                    ' The selection is cleared first, so a regime code that matches no item leaves
                    ' the combo with nothing selected. The loop starts at index 1, so item 0 is
                    ' never matched. Each item matches when its first four characters equal the
                    ' trimmed code: for code "AB12", an item whose text starts with "AB12" is
                    ' selected. Mid returns fewer characters for shorter items, so those can only
                    ' match a shorter code.
                    cmb_DatiTrasm_RegimeFiscale.SelectedIndex = -1

                    Dim i As Integer
                    For i = 1 To cmb_DatiTrasm_RegimeFiscale.Items.Count - 1
                        Dim pwLinea As String = cmb_DatiTrasm_RegimeFiscale.Items(i).ToString
                        Dim pwPrimi4_ As String = Mid(pwLinea, 1, 4)
                        If pwPrimi4_ = Trim(pwCP_TIPO_REGIME_FISCALE_2_1_16) Then
                            cmb_DatiTrasm_RegimeFiscale.SelectedIndex = i
                            Exit For
                        End If
                    Next


                    '<Sede>
                    txt_CedPre_Indirizzo.Text = .CedentePrestatore.Sede.Indirizzo
                    txt_CedPre_NumCivico.Text = .CedentePrestatore.Sede.NumeroCivico
                    txt_CedPre_CAP.Text = .CedentePrestatore.Sede.CAP
                    txt_CedPre_Comune.Text = .CedentePrestatore.Sede.Comune
                    txt_CedPre_Prov.Text = .CedentePrestatore.Sede.Provincia
                    txt_CedPre_Nazione.Text = .CedentePrestatore.Sede.Nazione


                    '<StabileOrganizzazione>
                    _textValue18 = .CedentePrestatore.StabileOrganizzazione.Indirizzo
                    _textValue19 = .CedentePrestatore.StabileOrganizzazione.NumeroCivico
                    _textValue20 = .CedentePrestatore.StabileOrganizzazione.CAP
                    _textValue21 = .CedentePrestatore.StabileOrganizzazione.Comune
                    _textValue22 = .CedentePrestatore.StabileOrganizzazione.Provincia
                    _textValue23 = .CedentePrestatore.StabileOrganizzazione.Nazione


                    txt_CedPre_ProvREA.Text = .CedentePrestatore.IscrizioneREA.Ufficio
                    txt_CedPre_NumREA.Text = .CedentePrestatore.IscrizioneREA.NumeroREA
                    txt_CedPre_CapitaleSociale.Text = .CedentePrestatore.IscrizioneREA.CapitaleSociale
                    Dim pwCP_SOCIO_UNICO_2_4_1 As String = .CedentePrestatore.IscrizioneREA.SocioUnico

                    ' The box is reset to unchecked first, so it ends up checked only when the
                    ' file value equals the string-table value exactly.
                    chk_CedPre_SocioUnico.Checked = False
                    If pwCP_SOCIO_UNICO_2_4_1 = Resources2.StringTable.GetString2(902242) Then
                        chk_CedPre_SocioUnico.Checked = True
                    End If

                    Dim pwCP_STATO_LIQUIDAZIONE_2_4_2 As String = .CedentePrestatore.IscrizioneREA.StatoLiquidazione
                    ' Same reset-then-compare pattern as the single-member check box, against a
                    ' different table value.
                    chk_CedPre_InLiquidaz.Checked = False
                    If pwCP_STATO_LIQUIDAZIONE_2_4_2 = Resources2.StringTable.GetString2(902250) Then
                        chk_CedPre_InLiquidaz.Checked = True
                    End If

                    '<Contatti>
                    txt_CedPre_Telefono.Text = ""
                    txt_CedPre_Email.Text = ""

                    txt_CedPre_FAX.Text = ""


                    '<RappresentanteFiscale>
                    _textValue24 = .CedentePrestatore.RappresentanteFiscale.IdFiscaleIVA.IdPaese
                    _textValue25 = .CedentePrestatore.RappresentanteFiscale.IdFiscaleIVA.IdCodice
                    _textValue27 = .CedentePrestatore.RappresentanteFiscale.Denominazione
                    _textValue29 = .CedentePrestatore.RappresentanteFiscale.Nome
                    _textValue28 = .CedentePrestatore.RappresentanteFiscale.Cognome


                    '<CessionarioCommittente>
                    txt_Cess_CodPaese.Text = .CessionarioCommittente.IdentificativiFiscali.IdFiscaleIVA.IdPaese
                    If Trim(txt_Cess_CodPaese.Text) = "" Then
                        txt_Cess_CodPaese.Text = Resources2.StringTable.GetString2(8586)
                    End If

                    txt_Cess_CodIdentificativo.Text = .CessionarioCommittente.IdentificativiFiscali.IdFiscaleIVA.IdCodice
                    txt_Cess_Denominaz.Text = .CessionarioCommittente.AltriDatiIdentificativi.Denominazione
                    txt_Cess_Nome.Text = .CessionarioCommittente.AltriDatiIdentificativi.Nome
                    txt_Cess_Cognome.Text = .CessionarioCommittente.AltriDatiIdentificativi.Cognome

                    txt_Cess_Indirizzo.Text = .CessionarioCommittente.AltriDatiIdentificativi.Sede.Indirizzo
                    txt_Cess_NumCivico.Text = .CessionarioCommittente.AltriDatiIdentificativi.Sede.NumeroCivico
                    txt_Cess_CAP.Text = .CessionarioCommittente.AltriDatiIdentificativi.Sede.CAP
                    txt_Cess_Comune.Text = .CessionarioCommittente.AltriDatiIdentificativi.Sede.Comune
                    txt_Cess_Prov.Text = .CessionarioCommittente.AltriDatiIdentificativi.Sede.Provincia
                    txt_Cess_Nazione.Text = .CessionarioCommittente.AltriDatiIdentificativi.Sede.Nazione

                    'Stabile organizzazione
                    _textValue7 = .CessionarioCommittente.AltriDatiIdentificativi.StabileOrganizzazione.Indirizzo
                    _textValue8 = .CessionarioCommittente.AltriDatiIdentificativi.StabileOrganizzazione.NumeroCivico
                    _textValue9 = .CessionarioCommittente.AltriDatiIdentificativi.StabileOrganizzazione.CAP
                    _textValue10 = .CessionarioCommittente.AltriDatiIdentificativi.StabileOrganizzazione.Comune
                    _textValue11 = .CessionarioCommittente.AltriDatiIdentificativi.StabileOrganizzazione.Provincia
                    _textValue12 = .CessionarioCommittente.AltriDatiIdentificativi.StabileOrganizzazione.Nazione

                    '<RappresentanteFiscale>
                    _textValue13 = .CessionarioCommittente.AltriDatiIdentificativi.RappresentanteFiscale.IdFiscaleIVA.IdPaese
                    _textValue14 = .CessionarioCommittente.AltriDatiIdentificativi.RappresentanteFiscale.IdFiscaleIVA.IdCodice
                    _textValue15 = .CessionarioCommittente.AltriDatiIdentificativi.RappresentanteFiscale.Denominazione
                    _textValue17 = .CessionarioCommittente.AltriDatiIdentificativi.RappresentanteFiscale.Nome
                    _textValue16 = .CessionarioCommittente.AltriDatiIdentificativi.RappresentanteFiscale.Cognome


                    'Per ora disabilitiamo i dati IUf
                    _textValue30 = ""
                    _textValue31 = ""
                    If Trim(_textValue31) <> "" Or Trim(_textValue30) <> "" Then
                        _flag1 = True
                    Else
                        _flag1 = False
                    End If

                    _textValue32 = ""
                    _textValue33 = ""
                    _textValue35 = ""
                    _textValue34 = ""
                    ' _flag2 and _flag3 are each set on their own by comparing the issuing-subject
                    ' value with two different table strings; a value that matches neither leaves
                    ' both False.
                    Dim pwSoggEmittente_1_1_11 As String = .SoggettoEmittente
                    If pwSoggEmittente_1_1_11 = Resources2.StringTable.GetString2(902258) Then
                        _flag2 = True
                    Else
                        _flag2 = False
                    End If

                    If pwSoggEmittente_1_1_11 = Resources2.StringTable.GetString2(902266) Then
                        _flag3 = True
                    Else
                        _flag3 = False
                    End If

                End With


                ' Every body writes into the same document-level controls. For a cumulative
                ' invoice, the type, date, number, stamp and total fields therefore end up holding
                ' the last body's values, while flexLinee collects line rows from all bodies.
                For Each MyRecord As clsFatturaXML_Semplificata_Write._FatturaElettronicaBody In pwXml.FatturaElettronicaBody


                    Dim pwTD_TipoDocumento_2_1_1 As String = MyRecord.DatiGenerali.DatiGeneraliDocumento.TipoDocumento
                    Dim pwBolloVirtuale As String = MyRecord.DatiGenerali.DatiGeneraliDocumento.BolloVirtuale
                    ' The stamp check box is set on each body and keeps only the last body's
                    ' outcome.
                    If pwBolloVirtuale = Resources2.StringTable.GetString2(30576) Then
                        chkBolloVirtuale.Checked = True
                    Else
                        chkBolloVirtuale.Checked = False
                    End If

                    ' Same four-character prefix match as the tax-regime combo, starting at item 1
                    ' and leaving nothing selected when no item matches.
                    cmb_TipoDocumento.SelectedIndex = -1
                    For i As Integer = 1 To cmb_TipoDocumento.Items.Count - 1
                        Dim pwLinea As String = cmb_TipoDocumento.Items(i)
                        Dim pwPrimi4_ As String = Mid(pwLinea, 1, 4)
                        If pwPrimi4_ = Trim(pwTD_TipoDocumento_2_1_1) Then
                            cmb_TipoDocumento.SelectedIndex = i
                            Exit For
                        End If
                    Next


                    txt_DatiGen_Divisa.Text = MyRecord.DatiGenerali.DatiGeneraliDocumento.Divisa
                    Dim pwData As String = MyRecord.DatiGenerali.DatiGeneraliDocumento.Data
                    ' An empty date keeps whatever text and PubDataFattura held before, possibly
                    ' from an earlier body or an earlier load.
                    If pwData <> "" Then
                        txt_DatiGen_DataDoc.Text = pwData
                        PubDataFattura = txt_DatiGen_DataDoc.Text
                    End If

                    txt_DatiGen_NumDoc.Text = MyRecord.DatiGenerali.DatiGeneraliDocumento.Numero

                    Dim pwCausale As Integer = -1

                    txtDataFT_Rettificata.Text = MyRecord.DatiGenerali.DatiFatturaRettificata.DataFR
                    txtNumDoc_Rettificato.Text = MyRecord.DatiGenerali.DatiFatturaRettificata.NumeroFR
                    txtElementi_Rettificati.Text = MyRecord.DatiGenerali.DatiFatturaRettificata.ElementiRettificati


                    ' Reset for each body, so the total field shows only the current body's lines
                    ' plus their VAT.
                    Dim pwTotDoc As Decimal = 0
                    Dim pwProgressivo As Integer = 0
                    '<DatiBeniServizi>
                    For Each drwDett As clsFatturaXML_Semplificata_Write._FatturaElettronicaBody._DatiBeniServizi In MyRecord.DatiBeniServizi

                        Dim pwNumeroLinea_2_2_1_1 As String = ""
                        Dim pwTipoCessPrest_2_2_1_2 As String = ""
                        Dim pwDescriz_2_2_1_4 As String = ""
                        ' A line number is given only to entries that have a description.
                        ' Numbering starts at "0" because the counter is read before it is
                        ' incremented, and Trim removes the leading space that Str adds to
                        ' non-negative numbers. Entries without a description get an empty number
                        ' and do not advance the counter.
                        If Not (drwDett.Descrizione Is Nothing) Then
                            pwDescriz_2_2_1_4 = drwDett.Descrizione
                            pwNumeroLinea_2_2_1_1 = Str(pwProgressivo).Trim
                            pwProgressivo = pwProgressivo + 1
                        End If


                        ' The quantity always comes from the string table; no quantity is read
                        ' from the entry.
                        Dim pwQtà_2_2_1_4 As String = Resources2.StringTable.GetString2(16796)
                        Dim pwUnitàMisura As String = ""
                        Dim pwDataInizioPeriodo_2_2_1_6 As String = ""
                        Dim pwDataFinePeriodo_2_2_1_7 As String = ""
                        Dim pwPrezzoUnitario_2_2_1_9 As String = ""
                        Dim pwImponibileNetto As Decimal = 0
                        If Not (drwDett.Importo Is Nothing) Then
                        End If


                        ' The amount and the tax both start from a string-table default, which Val
                        ' later parses when the entry does not supply them.
                        Dim pwImponibileImporto_2_2_1_11 As String = Resources2.StringTable.GetString2(1580)
                        If Not (drwDett.Importo Is Nothing) Then
                            pwImponibileImporto_2_2_1_11 = drwDett.Importo
                        End If
                        Dim pwImposta_2_2_1_7 As String = Resources2.StringTable.GetString2(1580)
                        Dim pwAliquotaIVA As String = ""
                        If Not (drwDett.DatiIVA.Aliquota Is Nothing) Then
                            pwAliquotaIVA = drwDett.DatiIVA.Aliquota
                        End If
                        If Not (drwDett.DatiIVA.Imposta Is Nothing) Then
                            pwImposta_2_2_1_7 = drwDett.DatiIVA.Imposta
                        End If
                        ' The net taxable amount is the gross amount minus the tax. Example:
                        ' Importo "122.00" and Imposta "22.00" give 100. Val reads only a period
                        ' as the decimal separator, whatever the culture, and stops at the first
                        ' character it cannot parse.
                        pwImponibileNetto = Val(pwImponibileImporto_2_2_1_11) - Val(pwImposta_2_2_1_7)


                        Dim pwRiferimentoAmministrazione As String = ""

                        Dim pwNatura_2_2_1_19 As String = ""
                        If Not (drwDett.Natura Is Nothing) Then
                            pwNatura_2_2_1_19 = drwDett.Natura
                        End If

                        Dim pwRiferimentoNormativo_2_2_1_20 As String = ""
                        If Not (drwDett.RiferimentoNormativo Is Nothing) Then
                            pwRiferimentoNormativo_2_2_1_20 = drwDett.RiferimentoNormativo
                        End If

                        ' The net amount, rendered by Str with a period decimal and trimmed,
                        ' replaces the gross amount and is also used as the unit price. The row
                        ' therefore shows the net value in both columns.
                        pwImponibileImporto_2_2_1_11 = Str(pwImponibileNetto).Trim
                        pwPrezzoUnitario_2_2_1_9 = pwImponibileImporto_2_2_1_11

                        Dim pwRitenuta As String = ""
                        Dim pwAltriDatiGestionali As String = ""
                        Dim pwRifAmministr_CodiceArticolo As String = ""
                        Dim pwRifAmministr_NumeroldItem As String = ""

                        Dim pwRifAmministr_PECPEC_1_2_16_6 As String = ""
                        Dim pwRifAmministr_PECPEC_2_2_1_14 As String = ""
                        Dim pwRifAmministr_CIGCIG_1_2_16_7 As String = ""
                        Dim pwRifAmministr_CIGCIG_2_2_1_15 As String = ""
                        Dim pwRifAmministr_CUPCUP_1_2_16_8 As String = ""
                        Dim pwRifAmministr_CUPCUP_2_2_1_16 As String = ""

                        Dim sRecord As String

                        ' The record has 23 fields joined by 22 separators from the string table.
                        ' Their order in these concatenations is the order they appear in the
                        ' string passed to AddItem, so inserting or moving a field shifts every
                        ' later one. Fields declared empty above still take their slot.
                        sRecord = pwNumeroLinea_2_2_1_1 + Resources2.StringTable.GetString2(11550) + pwTipoCessPrest_2_2_1_2 + Resources2.StringTable.GetString2(11550) + pwDescriz_2_2_1_4 + Resources2.StringTable.GetString2(11550) + pwQtà_2_2_1_4 + Resources2.StringTable.GetString2(11550) + pwUnitàMisura

                        Dim dDataPeriodo As Date

                        'Ristruttura la data per gestire eventuali righe generiche
                        If pwDataInizioPeriodo_2_2_1_6 <> "" Then
                            dDataPeriodo = pwDataInizioPeriodo_2_2_1_6
                            pwDataInizioPeriodo_2_2_1_6 = dDataPeriodo.Day.ToString(Resources2.StringTable.GetString2(498)) + Resources2.StringTable.GetString2(666) + dDataPeriodo.Month.ToString(Resources2.StringTable.GetString2(498)) + Resources2.StringTable.GetString2(666) + dDataPeriodo.Year.ToString(Resources2.StringTable.GetString2(486))
                        End If


                        If pwDataFinePeriodo_2_2_1_7 <> "" Then
                            dDataPeriodo = pwDataFinePeriodo_2_2_1_7
                            pwDataFinePeriodo_2_2_1_7 = dDataPeriodo.Day.ToString(Resources2.StringTable.GetString2(498)) + Resources2.StringTable.GetString2(666) + dDataPeriodo.Month.ToString(Resources2.StringTable.GetString2(498)) + Resources2.StringTable.GetString2(666) + dDataPeriodo.Year.ToString(Resources2.StringTable.GetString2(486))
                        End If


                        sRecord = sRecord + Resources2.StringTable.GetString2(11550) + pwDataInizioPeriodo_2_2_1_6 + Resources2.StringTable.GetString2(11550) + pwDataFinePeriodo_2_2_1_7 + Resources2.StringTable.GetString2(11550) + pwPrezzoUnitario_2_2_1_9

                        sRecord = sRecord + Resources2.StringTable.GetString2(11550) + pwImponibileImporto_2_2_1_11 + Resources2.StringTable.GetString2(11550) + pwAliquotaIVA + Resources2.StringTable.GetString2(11550) + pwRitenuta + Resources2.StringTable.GetString2(11550) + pwAltriDatiGestionali + Resources2.StringTable.GetString2(11550) + pwRifAmministr_CodiceArticolo

                        sRecord = sRecord + Resources2.StringTable.GetString2(11550) + pwNatura_2_2_1_19 + Resources2.StringTable.GetString2(11550) + pwRiferimentoAmministrazione + Resources2.StringTable.GetString2(11550) + pwRifAmministr_CIGCIG_2_2_1_15 + Resources2.StringTable.GetString2(11550) + pwRifAmministr_CUPCUP_1_2_16_8 + Resources2.StringTable.GetString2(11550) + pwRifAmministr_CUPCUP_2_2_1_16

                        sRecord = sRecord + Resources2.StringTable.GetString2(11550) + pwRiferimentoNormativo_2_2_1_20 + Resources2.StringTable.GetString2(11550) + pwRifAmministr_NumeroldItem + Resources2.StringTable.GetString2(11550) + pwRifAmministr_PECPEC_1_2_16_6 + Resources2.StringTable.GetString2(11550) + pwRifAmministr_PECPEC_2_2_1_14 + Resources2.StringTable.GetString2(11550) + pwRifAmministr_CIGCIG_1_2_16_7

                        ' The net amount is added first. VAT is then computed from the rate and
                        ' rounded: for rate "22" on 100, nTotale is 22, RoundAmount gives the
                        ' rounded tax, and the running total becomes 122. A blank or zero rate
                        ' adds no VAT.
                        pwTotDoc = pwTotDoc + Val(pwImponibileImporto_2_2_1_11)

                        Dim nTotale As Decimal
                        Dim nIva As Decimal
                        If Val(pwAliquotaIVA) > 0 Then
                            nTotale = (Val(pwAliquotaIVA) * Val(pwImponibileImporto_2_2_1_11)) / 100
                            nIva = AmountTools.AppHelpers.RoundAmount(nTotale)
                            pwTotDoc = pwTotDoc + nIva
                        End If

                        With flexLinee
                            ' Every entry produces a row, including entries without a description,
                            ' whose line-number field is then empty.
                            .AddItem(sRecord, -1)
                        End With

                    Next

                    ' Str renders the Decimal with a period separator before FormatNumber formats
                    ' it for display.
                    txt_DatiGen_Totale.Text = AmountTools.AppHelpers.FormatNumber(Str(pwTotDoc))


                Next

            End If

            ' Frame visibility is updated, then invoice rows are rebuilt. Both run after a
            ' successful read and also when the reader returned an error, but not after an
            ' exception.
            Call UpdateFrameVisibility()
            Call BuildInvoiceRows()

            ' A reader error is reported only after the form has been refreshed, so the user sees
            ' the cleared grids behind the message.
            If pwRisult <> "" Then
                MsgBox(pwRisult, vbCritical, Resources2.StringTable.GetString2(2244))
                ReadXML_SEMP = False
                Exit Function
            End If

        Catch ex As Exception
            ' Exceptions from parsing or from copying values get the same titled message and a
            ' False result. Grids already cleared and fields already filled stay as they are.
            MsgBox(ex.Message, vbCritical, Resources2.StringTable.GetString2(2244))
            ReadXML_SEMP = False
            Exit Function
        End Try

        ' Reached only when no exception occurred and the reader returned an empty string.
        ReadXML_SEMP = True

    End Function

    Private Sub OnPlaceholderClick(sender As Object, e As EventArgs)
    End Sub

    Private Sub OnPlaceholderChange(sender As Object, e As EventArgs)
    End Sub

End Class
End Namespace
