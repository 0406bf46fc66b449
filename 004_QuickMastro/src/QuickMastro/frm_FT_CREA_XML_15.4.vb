' Copies the contents of an electronic-invoice entry form into a clsFatturaXML_Ordinaria_Write
' object. CreaXML reads text boxes, combos, check boxes, option buttons, grid cells and form-level
' fields, and assigns them to nested header and body members. Control runs top to bottom through
' the header parties: transmission, seller, representatives, buyer and third party. It then fills
' one new body with general data, line details, VAT summaries, payments and an attachment, and
' appends that body to the object's body list. Most optional members are set only when their
' source is non-blank after trimming, and each grid adds one list entry per row whose key column
' is filled. No XML is written here.
Imports System.Xml
Imports System.Xml.Serialization
Imports QuickMastro.clsFatturaXML_Ordinaria_Write

Namespace QuickMastro
Partial Public Class frm_FT_CREA_XML_15
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the header of ftXML in place and appends exactly one new body built from the form.
    ''' Every member chain assigned below, such as
    ''' ftXML.FatturaElettronicaHeader.DatiTrasmissione.IdTrasmittente, must already point to
    ''' existing objects, or the assignment raises a NullReferenceException. Header members assigned
    ''' here replace earlier values, and members the code skips keep theirs. Bodies accumulate
    ''' instead, so calling twice on the same object leaves two bodies in FatturaElettronicaBody.
    ''' </summary>
    Public Sub CreaXML(ByRef ftXML As clsFatturaXML_Ordinaria_Write)

        ' The PA option decides both this version and FormatoTrasmissione below, so the two always
        ' carry the same constant: FORMATO_6_5 when OptionPA is checked and FORMATO_1_2 otherwise.
        ftXML.versione = If(OptionPA.Checked, FORMATO_6_5, FORMATO_1_2)

        '  HEADER
        ftXML.FatturaElettronicaHeader.DatiTrasmissione.IdTrasmittente.IdPaese = txt_DatiTrasm_CodicePaese.Text
        ' The text is padded with 28 spaces, cut to its first 28 characters and trimmed, so the
        ' code is never longer than 28. A 30-character entry loses its last two characters, while
        ' a short entry such as 'ABC' comes back unchanged.
        ftXML.FatturaElettronicaHeader.DatiTrasmissione.IdTrasmittente.IdCodice = Trim(Mid(txt_DatiTrasm_IdUni.Text & Space(28), 1, 28))
        ftXML.FatturaElettronicaHeader.DatiTrasmissione.ProgressivoInvio = txt_DatiTrasm_Progressivo.Text
        ftXML.FatturaElettronicaHeader.DatiTrasmissione.FormatoTrasmissione = If(OptionPA.Checked, FORMATO_6_5, FORMATO_1_2)
        ' Written with no blank check and upper-cased, so a code typed in lower case is stored in
        ' capitals.
        ftXML.FatturaElettronicaHeader.DatiTrasmissione.CodiceDestinatario = cmb_DatiTrasm_CodUfficioAmm.Text.ToUpper
        ftXML.FatturaElettronicaHeader.DatiTrasmissione.ContattiTrasmittente.Telefono = txt_DatiTrasm_TrasmTel.Text
        ftXML.FatturaElettronicaHeader.DatiTrasmissione.ContattiTrasmittente.Email = txt_DatiTrasm_TrasmEmail.Text
        ' The recipient PEC address is considered only under the private-subject option. With any
        ' other option it is skipped, even if the box is filled.
        If OptionSoggPrivato.Checked Then
            If Trim(txtEmailPECDestinatario.Text) <> "" Then
                ftXML.FatturaElettronicaHeader.DatiTrasmissione.PECDestinatario = txtEmailPECDestinatario.Text.Trim
            End If
        End If

        '  CEDENTE
        ftXML.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.IdFiscaleIVA.IdPaese = txt_CedPre_IdPaese.Text.Trim
        ftXML.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.IdFiscaleIVA.IdCodice = txt_CedPre_CodId.Text.Trim
        If Trim(txt_CedPre_CodFiscale.Text) <> "" Then
            ftXML.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.CodiceFiscale = txt_CedPre_CodFiscale.Text.Trim
        End If
        ' Denominazione and the Nome/Cognome pair exclude each other: a non-blank company name
        ' wins and the personal names are ignored. Without a company name, Cognome is assigned
        ' even when blank, while Nome is set only when filled. The same pattern repeats for the
        ' seller's representative, the buyer, the buyer's representative and the third party
        ' below.
        If Trim(txt_CedPre_DenominazContrib.Text) <> "" Then
            ftXML.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.Denominazione = txt_CedPre_DenominazContrib.Text.Trim
        Else
            If Trim(txt_CedPre_NomeContrib.Text) <> "" Then
                ftXML.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.Nome = txt_CedPre_NomeContrib.Text.Trim
            End If
            ftXML.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.Anagrafica.Cognome = txt_CedPre_CognomeContrib.Text.Trim
        End If
        If Trim(cmb_DatiTrasm_RegimeFiscale.Text) <> "" Then
            ' Only the first four characters of the combo text are kept, so an entry such as 'AB12
            ' some description' is stored as 'AB12'. The combo items must therefore begin with the
            ' code itself.
            ftXML.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.RegimeFiscale = Mid(cmb_DatiTrasm_RegimeFiscale.Text, 1, 4)
        End If

        ' The seller's address block is entered only when the street is filled. Each remaining
        ' part is then set only if non-blank, and all parts are stored untrimmed.
        If Trim(txt_CedPre_Indirizzo.Text) <> "" Then
            ftXML.FatturaElettronicaHeader.CedentePrestatore.Sede.Indirizzo = txt_CedPre_Indirizzo.Text
            If Trim(txt_CedPre_NumCivico.Text) <> "" Then ftXML.FatturaElettronicaHeader.CedentePrestatore.Sede.NumeroCivico = txt_CedPre_NumCivico.Text
            If Trim(txt_CedPre_CAP.Text) <> "" Then ftXML.FatturaElettronicaHeader.CedentePrestatore.Sede.CAP = txt_CedPre_CAP.Text
            If Trim(txt_CedPre_Comune.Text) <> "" Then ftXML.FatturaElettronicaHeader.CedentePrestatore.Sede.Comune = txt_CedPre_Comune.Text
            If Trim(txt_CedPre_Prov.Text) <> "" Then ftXML.FatturaElettronicaHeader.CedentePrestatore.Sede.Provincia = txt_CedPre_Prov.Text
            If Trim(txt_CedPre_Nazione.Text) <> "" Then ftXML.FatturaElettronicaHeader.CedentePrestatore.Sede.Nazione = txt_CedPre_Nazione.Text
        End If

        ' The permanent establishment comes from form-level fields rather than from controls. Once
        ' its street value is present, CAP, Comune and Provincia are assigned even if blank, while
        ' NumeroCivico and Nazione stay optional.
        If Trim(_textValue18) <> "" Then
            ftXML.FatturaElettronicaHeader.CedentePrestatore.StabileOrganizzazione.Indirizzo = _textValue18
            If Trim(_textValue19) <> "" Then ftXML.FatturaElettronicaHeader.CedentePrestatore.StabileOrganizzazione.NumeroCivico = _textValue19
            ftXML.FatturaElettronicaHeader.CedentePrestatore.StabileOrganizzazione.CAP = _textValue20
            ftXML.FatturaElettronicaHeader.CedentePrestatore.StabileOrganizzazione.Comune = _textValue21
            ftXML.FatturaElettronicaHeader.CedentePrestatore.StabileOrganizzazione.Provincia = _textValue22
            If Trim(_textValue23) <> "" Then ftXML.FatturaElettronicaHeader.CedentePrestatore.StabileOrganizzazione.Nazione = _textValue23
        End If

        ' REA data is written only when the number and the office are present.
        If Trim(txt_CedPre_NumREA.Text) <> "" And
            Trim(txt_CedPre_ProvREA.Text) <> "" Then

            ' Office and number are stored exactly as typed, untrimmed, although the guard above
            ' tested their trimmed text.
            ftXML.FatturaElettronicaHeader.CedentePrestatore.IscrizioneREA.Ufficio = txt_CedPre_ProvREA.Text
            ftXML.FatturaElettronicaHeader.CedentePrestatore.IscrizioneREA.NumeroREA = txt_CedPre_NumREA.Text
            ' CapitaleSociale is written only when filled; SocioUnico and StatoLiquidazione are
            ' always written with the REA data.
            If Trim(txt_CedPre_CapitaleSociale.Text) <> "" Then
                ftXML.FatturaElettronicaHeader.CedentePrestatore.IscrizioneREA.CapitaleSociale = txt_CedPre_CapitaleSociale.Text
            End If
            ' SocioUnico starts from one resource string and is replaced by another when the box
            ' is ticked. An unticked box therefore still produces a value rather than leaving the
            ' member unset.
            Dim socioUnico As String = Resources2.StringTable.GetString2(871306)
            If chk_CedPre_SocioUnico.Checked = True Then socioUnico = Resources2.StringTable.GetString2(902242)
            ftXML.FatturaElettronicaHeader.CedentePrestatore.IscrizioneREA.SocioUnico = socioUnico
            ' StatoLiquidazione uses the same default-then-override pattern: FORMATO_SL, or
            ' FORMATO_SM when the box is in the Checked state. An Indeterminate state counts as
            ' not checked, because only CheckState.Checked is compared.
            Dim statoLiquida As String = FORMATO_SL
            If chk_CedPre_InLiquidaz.CheckState = CheckState.Checked Then statoLiquida = FORMATO_SM
            ftXML.FatturaElettronicaHeader.CedentePrestatore.IscrizioneREA.StatoLiquidazione = statoLiquida
        End If
        ' Each contact item is trimmed and set on its own. The outer test only leaves the Contatti
        ' members untouched when all three boxes are blank.
        If Trim(txt_CedPre_Telefono.Text) <> "" Or Trim(txt_CedPre_Email.Text) <> "" Or Trim(txt_CedPre_FAX.Text) <> "" Then
            If Trim(txt_CedPre_Telefono.Text) <> "" Then ftXML.FatturaElettronicaHeader.CedentePrestatore.Contatti.Telefono = Trim(txt_CedPre_Telefono.Text)
            If Trim(txt_CedPre_FAX.Text) <> "" Then ftXML.FatturaElettronicaHeader.CedentePrestatore.Contatti.Fax = Trim(txt_CedPre_FAX.Text)
            If Trim(txt_CedPre_Email.Text) <> "" Then ftXML.FatturaElettronicaHeader.CedentePrestatore.Contatti.Email = Trim(txt_CedPre_Email.Text)
        End If
        ' Trimmed and upper-cased before storing, so ' ab12 ' becomes 'AB12'.
        If Trim(txt_CedPre_RifAmministraz.Text) <> "" Then ftXML.FatturaElettronicaHeader.CedentePrestatore.RiferimentoAmministrazione = Trim(txt_CedPre_RifAmministraz.Text).ToUpper


        ' RAP. FISCALE
        If Trim(_textValue27) <> "" Or
            Trim(_textValue28) <> "" Or
            Trim(_textValue25) <> "" Then
            ' The representative block opens when a company name, a surname or a VAT code is
            ' present. IdPaese is copied only together with IdCodice and is not itself tested, so
            ' a VAT code with an empty country still writes both members.
            If Trim(_textValue25) <> "" Then
                ftXML.FatturaElettronicaHeader.RappresentanteFiscale.DatiAnagrafici.IdFiscaleIVA.IdPaese = _textValue24
                ftXML.FatturaElettronicaHeader.RappresentanteFiscale.DatiAnagrafici.IdFiscaleIVA.IdCodice = _textValue25
            End If
            If Trim(_textValue26) <> "" Then
                ftXML.FatturaElettronicaHeader.RappresentanteFiscale.DatiAnagrafici.CodiceFiscale = _textValue26
            End If
            If Trim(_textValue27) <> "" Then
                ftXML.FatturaElettronicaHeader.RappresentanteFiscale.DatiAnagrafici.Anagrafica.Denominazione = _textValue27
            Else
                If Trim(_textValue29) <> "" Then
                    ftXML.FatturaElettronicaHeader.RappresentanteFiscale.DatiAnagrafici.Anagrafica.Nome = _textValue29
                End If
                ftXML.FatturaElettronicaHeader.RappresentanteFiscale.DatiAnagrafici.Anagrafica.Cognome = _textValue28
            End If
        End If

        '  CESSIONARIO
        If Trim(txt_Cess_CodIdentificativo.Text) <> "" Then
            ' The buyer's VAT pair is written only when the identifier is filled. The country is
            ' copied with it untested, as for the seller's representative.
            ftXML.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA.IdPaese = txt_Cess_CodPaese.Text
            ftXML.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA.IdCodice = txt_Cess_CodIdentificativo.Text
        End If
        If Trim(txt_Cess_CodFiscale.Text) <> "" Then ftXML.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.CodiceFiscale = txt_Cess_CodFiscale.Text
        If Trim(txt_Cess_Denominaz.Text) <> "" Then
            ftXML.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.Denominazione = txt_Cess_Denominaz.Text
        Else
            If Trim(txt_Cess_Nome.Text) <> "" Then ftXML.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.Nome = txt_Cess_Nome.Text
            ftXML.FatturaElettronicaHeader.CessionarioCommittente.DatiAnagrafici.Anagrafica.Cognome = txt_Cess_Cognome.Text
        End If
        ' The buyer's Indirizzo, CAP and Comune are always assigned, even when blank. Only
        ' NumeroCivico, Provincia and Nazione are conditional.
        ftXML.FatturaElettronicaHeader.CessionarioCommittente.Sede.Indirizzo = txt_Cess_Indirizzo.Text
        If Trim(txt_Cess_NumCivico.Text) <> "" Then ftXML.FatturaElettronicaHeader.CessionarioCommittente.Sede.NumeroCivico = txt_Cess_NumCivico.Text
        ftXML.FatturaElettronicaHeader.CessionarioCommittente.Sede.CAP = txt_Cess_CAP.Text
        ftXML.FatturaElettronicaHeader.CessionarioCommittente.Sede.Comune = txt_Cess_Comune.Text
        If Trim(txt_Cess_Prov.Text) <> "" Then ftXML.FatturaElettronicaHeader.CessionarioCommittente.Sede.Provincia = txt_Cess_Prov.Text
        If Trim(txt_Cess_Nazione.Text) <> "" Then ftXML.FatturaElettronicaHeader.CessionarioCommittente.Sede.Nazione = txt_Cess_Nazione.Text

        ' Same rule as the seller's permanent establishment: the street value opens the block, and
        ' CAP, Comune and Provincia then follow unconditionally.
        If Trim(_textValue7) <> "" Then
            ftXML.FatturaElettronicaHeader.CessionarioCommittente.StabileOrganizzazione.Indirizzo = _textValue7
            If Trim(_textValue8) <> "" Then ftXML.FatturaElettronicaHeader.CessionarioCommittente.StabileOrganizzazione.NumeroCivico = _textValue8
            ftXML.FatturaElettronicaHeader.CessionarioCommittente.StabileOrganizzazione.CAP = _textValue9
            ftXML.FatturaElettronicaHeader.CessionarioCommittente.StabileOrganizzazione.Comune = _textValue10
            ftXML.FatturaElettronicaHeader.CessionarioCommittente.StabileOrganizzazione.Provincia = _textValue11
            If Trim(_textValue12) <> "" Then ftXML.FatturaElettronicaHeader.CessionarioCommittente.StabileOrganizzazione.Nazione = _textValue12
        End If


        If Trim(_textValue15) <> "" Or
            Trim(_textValue16) <> "" Or
            Trim(_textValue14) <> "" Then
            ' The buyer's representative keeps IdFiscaleIVA, Denominazione, Nome and Cognome
            ' directly on RappresentanteFiscale, with no DatiAnagrafici or Anagrafica level. It
            ' also has no CodiceFiscale, unlike the seller's representative above.
            If Trim(_textValue14) <> "" Then
                ftXML.FatturaElettronicaHeader.CessionarioCommittente.RappresentanteFiscale.IdFiscaleIVA.IdPaese = _textValue13
                ftXML.FatturaElettronicaHeader.CessionarioCommittente.RappresentanteFiscale.IdFiscaleIVA.IdCodice = _textValue14
            End If
            If Trim(_textValue15) <> "" Then
                ftXML.FatturaElettronicaHeader.CessionarioCommittente.RappresentanteFiscale.Denominazione = _textValue15
            Else
                If Trim(_textValue17) <> "" Then
                    ftXML.FatturaElettronicaHeader.CessionarioCommittente.RappresentanteFiscale.Nome = _textValue17
                End If
                ftXML.FatturaElettronicaHeader.CessionarioCommittente.RappresentanteFiscale.Cognome = _textValue16
            End If
        End If

        ' The third-party section is driven by _flag1 rather than by field content. When it is
        ' True, IdPaese, IdCodice and CodiceFiscale are written even if blank.
        If _flag1 = True Then
            ftXML.FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.IdFiscaleIVA.IdPaese = _textValue30
            ftXML.FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.IdFiscaleIVA.IdCodice = _textValue31
            ftXML.FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.CodiceFiscale = _textValue32
            If Trim(_textValue33) <> "" Then
                ftXML.FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.Anagrafica.Denominazione = _textValue33
            Else
                If Trim(_textValue35) <> "" Then
                    ftXML.FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.Anagrafica.Nome = _textValue35
                End If
                ftXML.FatturaElettronicaHeader.TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.Anagrafica.Cognome = _textValue34
            End If
            ' SoggettoEmittente defaults to FORMATO_CC and becomes FORMATO_TZ only when _flag2 is
            ' True. It is assigned only inside this block, so with _flag1 False it keeps its
            ' previous value.
            Dim TZ_Soggetto As String = FORMATO_CC
            If _flag2 = True Then TZ_Soggetto = FORMATO_TZ
            ftXML.FatturaElettronicaHeader.SoggettoEmittente = TZ_Soggetto
        End If

        ' The body is built in a local object and attached to ftXML only at the very end. If
        ' anything throws before then, ftXML keeps its filled header but gets no new body.
        Dim fatturaBody As New clsFatturaXML_Ordinaria_Write._FatturaElettronicaBody

        ' The document type is the first four characters of the combo text and has no blank check,
        ' so an empty combo gives an empty TipoDocumento.
        fatturaBody.DatiGenerali.DatiGeneraliDocumento.TipoDocumento = Mid(cmb_TipoDocumento.Text, 1, 4)
        If Trim(txt_DatiGen_Divisa.Text) <> "" Then fatturaBody.DatiGenerali.DatiGeneraliDocumento.Divisa = txt_DatiGen_Divisa.Text
        ' Dates typed on the form pass through AmountTools.AppHelpers.FormatDate before storage.
        ' The same conversion is applied to every date field in this method.
        If Trim(txt_DatiGen_DataDoc.Text) <> "" Then fatturaBody.DatiGenerali.DatiGeneraliDocumento.Data = AmountTools.AppHelpers.FormatDate(txt_DatiGen_DataDoc.Text)
        If Trim(txt_DatiGen_NumDoc.Text) <> "" Then fatturaBody.DatiGenerali.DatiGeneraliDocumento.Numero = txt_DatiGen_NumDoc.Text
        With flexDatiRitenute
            ' RowCount - 1 >= 0 just means the grid has at least one row. The next test looks only
            ' at row 0: if its first four characters are blank, the whole grid is skipped even
            ' when later rows hold data.
            If .RowCount - 1 >= 0 Then
                If Trim(Mid(.TextMatrix(0, 0), 1, 4)) <> "" Then
                    For i As Long = 0 To .RowCount - 1
                        ' A row becomes a DatiRitenuta entry only when column 2, the rate, is
                        ' filled. TipoRitenuta tests the first two characters but stores the first
                        ' four. The payment reason in column 3 keeps only its first two
                        ' characters, trimmed.
                        If Trim(.TextMatrix(i, 2)) <> "" Then
                            Dim datiRitenuta As New clsFatturaXML_Ordinaria_Write._FatturaElettronicaBody._DatiGenerali._DatiGeneraliDocumento._DatiRitenuta
                            If Trim(Mid(.TextMatrix(i, 0), 1, 2)) <> "" Then datiRitenuta.TipoRitenuta = Mid(.TextMatrix(i, 0), 1, 4)
                            If Trim(.TextMatrix(i, 1)) <> "" Then datiRitenuta.ImportoRitenuta = Trim(.TextMatrix(i, 1))
                            If Trim(.TextMatrix(i, 2)) <> "" Then datiRitenuta.AliquotaRitenuta = Trim(.TextMatrix(i, 2))
                            If Trim(.TextMatrix(i, 3)) <> "" Then datiRitenuta.CausalePagamento = Trim(Mid(.TextMatrix(i, 3), 1, 2))
                            fatturaBody.DatiGenerali.DatiGeneraliDocumento.DatiRitenuta.Add(datiRitenuta)
                        End If
                    Next
                End If
            End If
        End With

        ' BolloVirtuale stays an empty string unless the box is ticked. It is written only
        ' together with a stamp amount.
        Dim BolloVirtuale As String = ""
        If chkBolloVirtuale.Checked = True Then BolloVirtuale = FORMATO_TD_SI
        ' Val reads leading digits and stops at the first character it cannot parse. '2.00' gives
        ' 2 and is written, '0.00' gives 0 and is skipped, and text such as 'abc' also gives 0 and
        ' is skipped. '2,00' yields 2 because Val stops at the comma. In every case the raw text,
        ' not the parsed number, is what gets stored.
        If Val(txt_DatiGen_ImpBollo.Text) <> 0 And Trim(txt_DatiGen_ImpBollo.Text) <> "" Then
            fatturaBody.DatiGenerali.DatiGeneraliDocumento.DatiBollo.BolloVirtuale = BolloVirtuale
            fatturaBody.DatiGenerali.DatiGeneraliDocumento.DatiBollo.ImportoBollo = txt_DatiGen_ImpBollo.Text
        End If

        ' At most one pension-fund entry is added, and only when the contribution amount is both
        ' non-blank and non-zero by Val. Every field inside the entry is optional.
        If Val(txt_DatiGen_ImpContrib.Text) <> 0 And Trim(txt_DatiGen_ImpContrib.Text) <> "" Then
            Dim contributoCassaPrev As New clsFatturaXML_Ordinaria_Write._FatturaElettronicaBody._DatiGenerali._DatiGeneraliDocumento._DatiCassaPrevidenziale
            If Trim(cmb_DatiGen_TipoCassaPrev.Text) <> "" Then contributoCassaPrev.TipoCassa = Mid(cmb_DatiGen_TipoCassaPrev.Text, 1, 4)
            If Trim(txt_DatiGen_AliqContrib.Text) <> "" Then contributoCassaPrev.AlCassa = txt_DatiGen_AliqContrib.Text
            If Trim(txt_DatiGen_ImpContrib.Text) <> "" Then contributoCassaPrev.ImportoContributoCassa = txt_DatiGen_ImpContrib.Text
            ' ImponibileCassa is skipped when its text evaluates to zero, so '0' or '0.00' never
            ' reaches the object.
            If Trim(txt_DatiGen_ImponibContrib.Text) <> "" And Val(txt_DatiGen_ImponibContrib.Text) <> 0 Then contributoCassaPrev.ImponibileCassa = txt_DatiGen_ImponibContrib.Text
            If Trim(txt_DatiGen_AliqIVACon.Text) <> "" Then
                ' The contribution's VAT rate is not copied as typed. Val parses the text, CDec
                ' turns it into a Decimal, and FormatDecimal renders it with two decimal places,
                ' so '22' and '22.0' produce the same result. Text with no leading number, such as
                ' 'x', becomes 0 before formatting.
                Dim Pervalore100 As String = Formatting.AmountFormatter.FormatDecimal(CDec(Val(txt_DatiGen_AliqIVACon.Text)), 2)
                contributoCassaPrev.AliquotaIVA = Pervalore100
            End If
            If chk_DatiGen_ContribSogRit.Checked = True Then contributoCassaPrev.Ritenuta = FORMATO_TD_SI
            ' Natura is padded with four spaces and cut to four characters before CleanString.
            ' 'N2.1 and more' therefore keeps 'N2.1', and a two-character code is padded before
            ' cleaning.
            If Trim(txt_DatiGen_NaturaAliqIVA.Text) <> "" Then contributoCassaPrev.Natura = CleanString(Mid(txt_DatiGen_NaturaAliqIVA.Text & Space(4), 1, 4))
            If Trim(txt_DatiGen_PrevRifAmm.Text) <> "" Then contributoCassaPrev.RiferimentoAmministrazione = txt_DatiGen_PrevRifAmm.Text
            fatturaBody.DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale.Add(contributoCassaPrev)
        End If

        With flexScontoMagg
            If .RowCount - 1 >= 0 Then
                ' Gated on row 0 like the withholding grid, but on its first two characters. In
                ' each row a percentage in column 1 takes precedence: Importo from column 2 is set
                ' only when the percentage is blank, so a row with both keeps only the percentage.
                If Trim(Mid(.TextMatrix(0, 0), 1, 2)) <> "" Then
                    For i As Long = 0 To .RowCount - 1
                        If Trim(.TextMatrix(i, 1)) <> "" Or Trim(.TextMatrix(i, 2)) <> "" Then
                            Dim scontoMaggiorazione As New clsFatturaXML_Ordinaria_Write._FatturaElettronicaBody._DatiGenerali._DatiGeneraliDocumento._ScontoMaggiorazione
                            If Trim(Mid(.TextMatrix(i, 0), 1, 2)) <> "" Then scontoMaggiorazione.Tipo = Mid(.TextMatrix(i, 0), 1, 2)

                            If Trim(.TextMatrix(i, 1)) <> "" Then
                                scontoMaggiorazione.Percentuale = Trim(.TextMatrix(i, 1))
                            Else
                                If Trim(.TextMatrix(i, 2)) <> "" Then
                                    scontoMaggiorazione.Importo = Trim(.TextMatrix(i, 2))
                                End If
                            End If

                            fatturaBody.DatiGenerali.DatiGeneraliDocumento.ScontoMaggiorazione.Add(scontoMaggiorazione)
                        End If
                    Next
                End If
            End If


        End With

        If Trim(txt_DatiGen_Totale.Text) <> "" Then fatturaBody.DatiGenerali.DatiGeneraliDocumento.ImportoTotaleDocumento = txt_DatiGen_Totale.Text

        ' Rounding is written only when Val gives a non-zero number. Blank, '0' and non-numeric
        ' text are all omitted, while a negative such as '-0.01' is kept.
        If Val(txt_DatiGen_Arrotonda.Text) <> 0 Then fatturaBody.DatiGenerali.DatiGeneraliDocumento.Arrotondamento = txt_DatiGen_Arrotonda.Text

        ' Each non-blank causale and annotation becomes a separate Causale entry, in fixed order:
        ' causale first, then annotations 1 to 3. Each is trimmed, suffixed with resource string
        ' 480 and passed through CAST_CDATA.
        If Trim(txt_DatiGen_Causale.Text) <> "" Then fatturaBody.DatiGenerali.DatiGeneraliDocumento.Causale.Add(CAST_CDATA(txt_DatiGen_Causale.Text.Trim & Resources2.StringTable.GetString2(480)))
        If Trim(txtAnnotazioni1.Text) <> "" Then fatturaBody.DatiGenerali.DatiGeneraliDocumento.Causale.Add(CAST_CDATA(txtAnnotazioni1.Text.Trim & Resources2.StringTable.GetString2(480)))
        If Trim(txtAnnotazioni2.Text) <> "" Then fatturaBody.DatiGenerali.DatiGeneraliDocumento.Causale.Add(CAST_CDATA(txtAnnotazioni2.Text.Trim & Resources2.StringTable.GetString2(480)))
        If Trim(txtAnnotazioni3.Text) <> "" Then fatturaBody.DatiGenerali.DatiGeneraliDocumento.Causale.Add(CAST_CDATA(txtAnnotazioni3.Text.Trim & Resources2.StringTable.GetString2(480)))

        ' Art73 receives FORMATO_TD_SI only when ticked; otherwise the member is never assigned.
        If txt_DatiGen_Art73.Checked = True Then fatturaBody.DatiGenerali.DatiGeneraliDocumento.Art73 = FORMATO_TD_SI

        ' Unlike the contract, agreement and receipt grids, this grid is skipped entirely when row
        ' 0 has no IdDocumento in column 1.
        With flexOrdAcq
            If .RowCount - 1 >= 0 Then
                If Trim(.TextMatrix(0, 1)) <> "" Then
                    For i As Long = 0 To .RowCount - 1
                        ' A new DatiOrdineAcquisto is created for every row but added only when
                        ' column 1, IdDocumento, is filled. Its date is written only when both the
                        ' date in column 2 and the line reference in column 0 are present. Columns
                        ' 3 to 6 are each optional.
                        Dim datiOrdAcq As New clsFatturaXML_Ordinaria_Write._FatturaElettronicaBody._DatiGenerali._DatiOrdineAcquisto
                        If Trim(.TextMatrix(i, 1)) <> "" Then
                            If Trim(.TextMatrix(i, 0)) <> "" Then datiOrdAcq.RiferimentoNumeroLinea.Add(Trim(.TextMatrix(i, 0)))
                            If Trim(.TextMatrix(i, 1)) <> "" Then datiOrdAcq.IdDocumento = Trim(.TextMatrix(i, 1))
                            If Trim(.TextMatrix(i, 2)) <> "" And Trim(.TextMatrix(i, 0)) <> "" Then datiOrdAcq.Data = AmountTools.AppHelpers.FormatDate(.TextMatrix(i, 2))
                            If Trim(.TextMatrix(i, 3)) <> "" Then datiOrdAcq.NumItem = Trim(.TextMatrix(i, 3))
                            If Trim(.TextMatrix(i, 4)) <> "" Then datiOrdAcq.CodiceCommessaConvenzione = Trim(.TextMatrix(i, 4))
                            If Trim(.TextMatrix(i, 5)) <> "" Then datiOrdAcq.CodiceCUP = Trim(.TextMatrix(i, 5))
                            If Trim(.TextMatrix(i, 6)) <> "" Then datiOrdAcq.CodiceCIG = Trim(.TextMatrix(i, 6))
                            fatturaBody.DatiGenerali.DatiOrdineAcquisto.Add(datiOrdAcq)
                        End If
                    Next
                End If
            End If
        End With

        ' Contracts, agreements and receipts share the order grid's column layout: 0 line
        ' reference, 1 document id, 2 date, 3 item, 4 order or agreement code, 5 CUP, 6 CIG. A row
        ' enters the list whenever its column 1 is filled, with no test on row 0.
        With flexContratto
            If .RowCount - 1 >= 0 Then
                For i As Long = 0 To .RowCount - 1
                    If Trim(.TextMatrix(i, 1)) <> "" Then
                        Dim datiContratto As New clsFatturaXML_Ordinaria_Write._FatturaElettronicaBody._DatiGenerali._DatiContratto
                        If Trim(.TextMatrix(i, 0)) <> "" Then datiContratto.RiferimentoNumeroLinea.Add(Trim(.TextMatrix(i, 0)))
                        If Trim(.TextMatrix(i, 1)) <> "" Then datiContratto.IdDocumento = Trim(.TextMatrix(i, 1))
                        If Trim(.TextMatrix(i, 2)) <> "" And Trim(.TextMatrix(i, 0)) <> "" Then datiContratto.Data = AmountTools.AppHelpers.FormatDate(.TextMatrix(i, 2))
                        If Trim(.TextMatrix(i, 3)) <> "" Then datiContratto.NumItem = Trim(.TextMatrix(i, 3))
                        If Trim(.TextMatrix(i, 4)) <> "" Then datiContratto.CodiceCommessaConvenzione = Trim(.TextMatrix(i, 4))
                        If Trim(.TextMatrix(i, 5)) <> "" Then datiContratto.CodiceCUP = Trim(.TextMatrix(i, 5))
                        If Trim(.TextMatrix(i, 6)) <> "" Then datiContratto.CodiceCIG = Trim(.TextMatrix(i, 6))
                        fatturaBody.DatiGenerali.DatiContratto.Add(datiContratto)
                    End If
                Next
            End If
        End With

        With flexConvenzione
            If .RowCount - 1 >= 0 Then
                For i As Long = 0 To .RowCount - 1
                    Dim datiConvenzione As New clsFatturaXML_Ordinaria_Write._FatturaElettronicaBody._DatiGenerali._DatiConvenzione
                    If Trim(.TextMatrix(i, 1)) <> "" Then
                        If Trim(.TextMatrix(i, 0)) <> "" Then datiConvenzione.RiferimentoNumeroLinea.Add(Trim(.TextMatrix(i, 0)))
                        If Trim(.TextMatrix(i, 1)) <> "" Then datiConvenzione.IdDocumento = Trim(.TextMatrix(i, 1))
                        If Trim(.TextMatrix(i, 2)) <> "" And Trim(.TextMatrix(i, 0)) <> "" Then datiConvenzione.Data = AmountTools.AppHelpers.FormatDate(.TextMatrix(i, 2))
                        If Trim(.TextMatrix(i, 3)) <> "" Then datiConvenzione.NumItem = Trim(.TextMatrix(i, 3))
                        If Trim(.TextMatrix(i, 4)) <> "" Then datiConvenzione.CodiceCommessaConvenzione = Trim(.TextMatrix(i, 4))
                        If Trim(.TextMatrix(i, 5)) <> "" Then datiConvenzione.CodiceCUP = Trim(.TextMatrix(i, 5))
                        If Trim(.TextMatrix(i, 6)) <> "" Then datiConvenzione.CodiceCIG = Trim(.TextMatrix(i, 6))
                        fatturaBody.DatiGenerali.DatiConvenzione.Add(datiConvenzione)
                    End If
                Next
            End If
        End With

        With FlexRicezione
            If .RowCount - 1 >= 0 Then
                For i As Long = 0 To .RowCount - 1
                    Dim datiRicezione As New clsFatturaXML_Ordinaria_Write._FatturaElettronicaBody._DatiGenerali._DatiRicezione
                    If Trim(.TextMatrix(i, 1)) <> "" Then
                        If Trim(.TextMatrix(i, 0)) <> "" Then datiRicezione.RiferimentoNumeroLinea.Add(Trim(.TextMatrix(i, 0)))
                        If Trim(.TextMatrix(i, 1)) <> "" Then datiRicezione.IdDocumento = Trim(.TextMatrix(i, 1))
                        If Trim(.TextMatrix(i, 2)) <> "" And Trim(.TextMatrix(i, 0)) <> "" Then datiRicezione.Data = AmountTools.AppHelpers.FormatDate(.TextMatrix(i, 2))
                        If Trim(.TextMatrix(i, 3)) <> "" Then datiRicezione.NumItem = Trim(.TextMatrix(i, 3))
                        If Trim(.TextMatrix(i, 4)) <> "" Then datiRicezione.CodiceCommessaConvenzione = Trim(.TextMatrix(i, 4))
                        If Trim(.TextMatrix(i, 5)) <> "" Then datiRicezione.CodiceCUP = Trim(.TextMatrix(i, 5))
                        If Trim(.TextMatrix(i, 6)) <> "" Then datiRicezione.CodiceCIG = Trim(.TextMatrix(i, 6))
                        fatturaBody.DatiGenerali.DatiRicezione.Add(datiRicezione)
                    End If
                Next
            End If
        End With

        ' Linked invoices use the same layout and row rule, but their cell values are stored
        ' untrimmed, so any surrounding spaces in the grid reach the object.
        With FlexCollegate
            If .RowCount - 1 >= 0 Then
                For i As Long = 0 To .RowCount - 1
                    Dim datiCollegate As New clsFatturaXML_Ordinaria_Write._FatturaElettronicaBody._DatiGenerali._DatiFattureCollegate
                    If Trim(.TextMatrix(i, 1)) <> "" Then
                        If Trim(.TextMatrix(i, 0)) <> "" Then datiCollegate.RiferimentoNumeroLinea.Add(.TextMatrix(i, 0))
                        If Trim(.TextMatrix(i, 1)) <> "" Then datiCollegate.IdDocumento = .TextMatrix(i, 1)
                        If Trim(.TextMatrix(i, 2)) <> "" And Trim(.TextMatrix(i, 0)) <> "" Then datiCollegate.Data = AmountTools.AppHelpers.FormatDate(.TextMatrix(i, 2))
                        If Trim(.TextMatrix(i, 3)) <> "" Then datiCollegate.NumItem = .TextMatrix(i, 3)
                        If Trim(.TextMatrix(i, 4)) <> "" Then datiCollegate.CodiceCommessaConvenzione = .TextMatrix(i, 4)
                        If Trim(.TextMatrix(i, 5)) <> "" Then datiCollegate.CodiceCUP = .TextMatrix(i, 5)
                        If Trim(.TextMatrix(i, 6)) <> "" Then datiCollegate.CodiceCIG = .TextMatrix(i, 6)
                        fatturaBody.DatiGenerali.DatiFattureCollegate.Add(datiCollegate)
                    End If
                Next
            End If
        End With

        ' A single SAL entry is added when the phase reference is filled, and the text is stored
        ' as typed.
        If Trim(txt_DatiGen_RifFaseSAL.Text) <> "" Then
            Dim datiSAL As New clsFatturaXML_Ordinaria_Write._FatturaElettronicaBody._DatiGenerali._DatiSAL
            datiSAL.RiferimentoFase = txt_DatiGen_RifFaseSAL.Text
            fatturaBody.DatiGenerali.DatiSAL.Add(datiSAL)
        End If


        ' The DDT grid is scanned twice. The first pass only finds whether any row has a DDT
        ' number in column 0; the second adds one DatiDDT per such row. A grid with only blank
        ' numbers adds nothing.
        Dim DatiDDTValido As Boolean = False
        With flexDDT
            For i As Long = 0 To .RowCount - 1
                If Trim(.TextMatrix(i, 0)) <> "" Then DatiDDTValido = True
            Next
            If .RowCount > 0 And DatiDDTValido = True Then
                For i As Long = 0 To .RowCount - 1
                    If Trim(.TextMatrix(i, 0)) <> "" Then
                        Dim DatiDDT As New clsFatturaXML_Ordinaria_Write._FatturaElettronicaBody._DatiGenerali._DatiDDT
                        ' NumeroDDT is stored untrimmed. The date in column 1 and the line
                        ' reference in column 2 are optional for each row.
                        DatiDDT.NumeroDDT = .TextMatrix(i, 0)
                        If Trim(.TextMatrix(i, 1)) <> "" Then DatiDDT.DataDDT = AmountTools.AppHelpers.FormatDate(.TextMatrix(i, 1))
                        If Trim(.TextMatrix(i, 2)) <> "" Then
                            If .RowCount - 1 >= 0 Then DatiDDT.RiferimentoNumeroLinea.Add(.TextMatrix(i, 2))
                        End If
                        fatturaBody.DatiGenerali.DatiDDT.Add(DatiDDT)
                    End If
                Next

            End If
        End With

        ' Transport data opens only when the carrier's country or VAT code is set. Without one of
        ' these two, every other transport field is ignored, including the delivery address and
        ' the dates.
        If Trim(_textValue36) <> "" Or
            Trim(_textValue37) <> "" Then

            If Trim(_textValue36) <> "" Then fatturaBody.DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.IdFiscaleIVA.IdPaese = _textValue36
            If Trim(_textValue37) <> "" Then fatturaBody.DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.IdFiscaleIVA.IdCodice = _textValue37
            If Trim(_textValue38) <> "" Then fatturaBody.DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.CodiceFiscale = _textValue38

            ' The carrier's name is set when a company name or a surname exists. The given name is
            ' written only inside this block, so a given name on its own is dropped.
            If Trim(_textValue39) <> "" Or Trim(_textValue40) <> "" Then
                If Trim(_textValue39) <> "" Then fatturaBody.DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.Denominazione = _textValue39
                If Trim(_textValue41) <> "" Then fatturaBody.DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.Nome = _textValue41
                If Trim(_textValue40) <> "" Then fatturaBody.DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.Cognome = _textValue40
            End If
            If Trim(_textValue42) <> "" Then fatturaBody.DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.NumeroLicenzaGuida = _textValue42
            If Trim(_textValue43) <> "" Then fatturaBody.DatiGenerali.DatiTrasporto.MezzoTrasporto = _textValue43
            If Trim(_textValue44) <> "" Then fatturaBody.DatiGenerali.DatiTrasporto.CausaleTrasporto = _textValue44
            If Trim(_textValue45) <> "" Then fatturaBody.DatiGenerali.DatiTrasporto.NumeroColli = _textValue45
            If Trim(_textValue46) <> "" Then fatturaBody.DatiGenerali.DatiTrasporto.Descrizione = _textValue46
            If Trim(_textValue47) <> "" Then fatturaBody.DatiGenerali.DatiTrasporto.UnitaMisuraPeso = _textValue47
            If Trim(_textValue48) <> "" Then fatturaBody.DatiGenerali.DatiTrasporto.PesoLordo = _textValue48
            If Trim(_textValue49) <> "" Then fatturaBody.DatiGenerali.DatiTrasporto.PesoNetto = _textValue49
            ' The pickup timestamp is converted in two steps. Its first ten characters are taken
            ' as a date and converted by FormatDate, and the Mid statement writes the result back
            ' over those characters. The Mid statement never changes the string's length: a longer
            ' converted date contributes only its first ten characters, and a shorter one leaves
            ' the remaining original characters in place. The time after position ten stays as
            ' typed, and the patched string then goes through FormatDateTimeStamp.
            If Trim(_textValue50) <> "" Then
                Dim dataOra As String = _textValue50
                Dim soloData As String = Mid(dataOra, 1, 10)
                Dim dataConvertita As String = AmountTools.AppHelpers.FormatDate(soloData)
                Mid(dataOra, 1, 10) = dataConvertita
                fatturaBody.DatiGenerali.DatiTrasporto.DataOraRitiro = AmountTools.AppHelpers.FormatDateTimeStamp(dataOra)
            End If
            If Trim(_textValue51) <> "" Then fatturaBody.DatiGenerali.DatiTrasporto.DataInizioTrasporto = AmountTools.AppHelpers.FormatDate(_textValue51)
            ' TipoResa keeps only the first three characters of its text.
            If Trim(_textValue59) <> "" Then fatturaBody.DatiGenerali.DatiTrasporto.TipoResa = Mid(_textValue59, 1, 3)
            ' The delivery address is written only when its street is filled, and each other part
            ' is then optional.
            If Trim(_textValue53) <> "" Then
                fatturaBody.DatiGenerali.DatiTrasporto.IndirizzoResa.Indirizzo = _textValue53
                If Trim(_textValue54) <> "" Then fatturaBody.DatiGenerali.DatiTrasporto.IndirizzoResa.NumeroCivico = _textValue54
                If Trim(_textValue55) <> "" Then fatturaBody.DatiGenerali.DatiTrasporto.IndirizzoResa.CAP = _textValue55
                If Trim(_textValue56) <> "" Then fatturaBody.DatiGenerali.DatiTrasporto.IndirizzoResa.Comune = _textValue56
                If Trim(_textValue57) <> "" Then fatturaBody.DatiGenerali.DatiTrasporto.IndirizzoResa.Provincia = _textValue57
                If Trim(_textValue58) <> "" Then fatturaBody.DatiGenerali.DatiTrasporto.IndirizzoResa.Nazione = _textValue58
            End If
            ' The delivery timestamp repeats the pickup conversion exactly, with the same
            ' ten-character date patch.
            If Trim(_textValue52) <> "" Then
                Dim dataOra As String = _textValue52
                Dim soloData As String = Mid(dataOra, 1, 10)
                Dim dataConvertita As String = AmountTools.AppHelpers.FormatDate(soloData)
                Mid(dataOra, 1, 10) = dataConvertita
                fatturaBody.DatiGenerali.DatiTrasporto.DataOraConsegna = AmountTools.AppHelpers.FormatDateTimeStamp(dataOra)
            End If
        End If

        ' The main-invoice date is considered only when a main-invoice number exists.
        If Trim(txt_DatiGen_NumFtPrinc.Text) <> "" Then
            fatturaBody.DatiGenerali.FatturaPrincipale.NumeroFatturaPrincipale = txt_DatiGen_NumFtPrinc.Text
            If Trim(txt_DatiGen_DataFTPrinc.Text) <> "" Then fatturaBody.DatiGenerali.FatturaPrincipale.DataFatturaPrincipale = AmountTools.AppHelpers.FormatDate(txt_DatiGen_DataFTPrinc.Text)
        End If

        '  ----------------- LINEE DI FATTURA ----------------------

        With flexLinee
            ' Each row with a line number in column 0 becomes one DettaglioLinee. The columns read
            ' are: 1 type; 2 description; 3 quantity; 4 unit; 5 and 6 period dates; 7 unit price;
            ' 8 total; 9 VAT rate; 10 to 12 discount type, percentage and amount; 13 Natura; 14
            ' withholding; 15 and 16 article code and type; 18 administration reference; 19 to 22
            ' other management data.
            If .RowCount - 1 >= 0 Then
                For i As Long = 0 To .RowCount - 1
                    If Trim(.TextMatrix(i, 0)) <> "" Then
                        Dim DettLinee As New clsFatturaXML_Ordinaria_Write._FatturaElettronicaBody._DatiBeniServizi._DettaglioLinee

                        DettLinee.NumeroLinea = Trim(.TextMatrix(i, 0))
                        If Trim(.TextMatrix(i, 1)) <> "" Then DettLinee.TipoCessionePrestazione = Mid(.TextMatrix(i, 1), 1, 2)
                        ' An article code is exported only when column 15 is filled and one of the
                        ' two article radio buttons is checked.
                        If Trim(.TextMatrix(i, 15)) <> "" And (RB_CodContoArticoliInXML.Checked = True Or RB_CodArticoliInXML.Checked = True) Then
                            Dim CodiceArticolo As New clsFatturaXML_Ordinaria_Write._FatturaElettronicaBody._DatiBeniServizi._DettaglioLinee._CodiceArticolo
                            Dim CODICE_ARTICOLO As String = Trim(.TextMatrix(i, 15))
                            Dim TIPO_CODICE_ARTICOLO As String = Trim(.TextMatrix(i, 16))

                            ' A type equal to FORMATO_TV_IT, or any other non-blank type, is kept
                            ' as typed. Only a blank type is replaced by FORMATO_TV_INT.
                            If TIPO_CODICE_ARTICOLO = FORMATO_TV_IT Then
                            Else
                                If Trim(.TextMatrix(i, 16)) = "" Then TIPO_CODICE_ARTICOLO = FORMATO_TV_INT
                            End If

                            CodiceArticolo.CodiceTipo = TIPO_CODICE_ARTICOLO
                            CodiceArticolo.CodiceValore = CODICE_ARTICOLO

                            DettLinee.CodiceArticolo.Add(CodiceArticolo)
                        End If
                        If Trim(.TextMatrix(i, 2)) <> "" Then
                            ' Descriptions longer than 1000 characters are cut to 1000. The cut
                            ' text is written back into the grid cell itself, so the grid shows
                            ' the shortened description after this call.
                            If Len(.TextMatrix(i, 2)) > 1000 Then
                                .TextMatrix(i, 2) = Mid(.TextMatrix(i, 2), 1, 1000)
                            End If
                            DettLinee.Descrizione = CleanString(.TextMatrix(i, 2))
                        End If
                        If Trim(.TextMatrix(i, 3)) <> "" Then DettLinee.Quantita = Trim(.TextMatrix(i, 3))
                        If Trim(.TextMatrix(i, 4)) <> "" Then DettLinee.UnitaMisura = Trim(.TextMatrix(i, 4))
                        If Trim(.TextMatrix(i, 5)) <> "" And Trim(.TextMatrix(i, 0)) <> "" Then DettLinee.DataInizioPeriodo = AmountTools.AppHelpers.FormatDate(.TextMatrix(i, 5))
                        If Trim(.TextMatrix(i, 6)) <> "" And Trim(.TextMatrix(i, 0)) <> "" Then DettLinee.DataFinePeriodo = AmountTools.AppHelpers.FormatDate(.TextMatrix(i, 6))
                        If Trim(.TextMatrix(i, 7)) <> "" Then DettLinee.PrezzoUnitario = Trim(.TextMatrix(i, 7))
                        Dim EsisteErGrandezzaValoreIVA As String = Trim(.TextMatrix(i, 12))
                        ' And binds tighter than Or, so the discount is added when column 12 is
                        ' non-blank and non-zero, or when column 11 is. The percentage in column
                        ' 11 is preferred, and the amount is used only when column 11 is blank.
                        ' For example, a blank percentage and amount '5' give Importo '5', while
                        ' percentage '10' and amount '5' give only Percentuale '10'.
                        If Trim(.TextMatrix(i, 12)) <> "" And Val(.TextMatrix(i, 12)) <> 0 Or Trim(.TextMatrix(i, 11)) <> "" And Val(.TextMatrix(i, 11)) <> 0 Then
                            Dim ScontoMaggiorazione_DL As New clsFatturaXML_Ordinaria_Write._FatturaElettronicaBody._DatiBeniServizi._DettaglioLinee._ScontoMaggiorazione_DL
                            If Trim(.TextMatrix(i, 10)) <> "" Then ScontoMaggiorazione_DL.Tipo = Mid(.TextMatrix(i, 10), 1, 2)
                            If Trim(.TextMatrix(i, 11)) <> "" Then
                                ScontoMaggiorazione_DL.Percentuale = Trim(.TextMatrix(i, 11))
                            Else
                                ScontoMaggiorazione_DL.Importo = Trim(.TextMatrix(i, 12))
                            End If
                            DettLinee.ScontoMaggiorazione.Add(ScontoMaggiorazione_DL)
                        End If

                        If Trim(.TextMatrix(i, 8)) <> "" Then DettLinee.PrezzoTotale = Trim(.TextMatrix(i, 8))

                        ' The rate column must be non-empty after CleanString to be used. When a
                        ' Natura is present in column 13, the typed rate is replaced by
                        ' FORMATO_TV_IS; otherwise the trimmed rate is stored.
                        If CleanString(.TextMatrix(i, 9)) <> "" Then
                            If CleanString(.TextMatrix(i, 13)) = "" Then
                                DettLinee.AliquotaIVA = Trim(.TextMatrix(i, 9))
                            Else
                                DettLinee.AliquotaIVA = FORMATO_TV_IS
                            End If
                        End If
                        ' Ritenuta is set only when column 14 equals FORMATO_TD_SI after trimming.
                        ' Any other value leaves the member unassigned.
                        If Trim(.TextMatrix(i, 14)) = FORMATO_TD_SI Then DettLinee.Ritenuta = Trim(.TextMatrix(i, 14))

                        ' Fixed-width fields are padded and cut before CleanString: Natura to 4
                        ' characters and the administration reference to 20. In the block below,
                        ' TipoDato is cut to 10, RiferimentoTesto to 60 and RiferimentoNumero to
                        ' 21.
                        If CleanString(.TextMatrix(i, 13)) <> "" Then DettLinee.Natura = CleanString(Mid(.TextMatrix(i, 13) & Space(4), 1, 4))
                        If CleanString(.TextMatrix(i, 18)) <> "" Then DettLinee.RiferimentoAmministrazione = CleanString(Mid(.TextMatrix(i, 18) & Space(20), 1, 20))
                        ' A management-data entry is created only when TipoDato, the text or the
                        ' number is filled. A date in column 22 on its own does not create one.
                        If CleanString(.TextMatrix(i, 19)) <> "" Or CleanString(.TextMatrix(i, 20)) <> "" Or CleanString(.TextMatrix(i, 21)) <> "" Then
                            Dim AltriDatiGestionali As New clsFatturaXML_Ordinaria_Write._FatturaElettronicaBody._DatiBeniServizi._DettaglioLinee._AltriDatiGestionali
                            If CleanString(.TextMatrix(i, 19)) <> "" Then AltriDatiGestionali.TipoDato = CleanString(Mid(.TextMatrix(i, 19) & Space(10), 1, 10))
                            If CleanString(.TextMatrix(i, 20)) <> "" Then AltriDatiGestionali.RiferimentoTesto = CleanString(Mid(.TextMatrix(i, 20) & Space(60), 1, 60))
                            If CleanString(.TextMatrix(i, 21)) <> "" Then AltriDatiGestionali.RiferimentoNumero = CleanString(Mid(.TextMatrix(i, 21) & Space(21), 1, 21))
                            If CleanString(.TextMatrix(i, 22)) <> "" Then AltriDatiGestionali.RiferimentoData = AmountTools.AppHelpers.FormatDate(CleanString(.TextMatrix(i, 22)))
                            DettLinee.AltriDatiGestionali.Add(AltriDatiGestionali)
                        End If

                        fatturaBody.DatiBeniServizi.DettaglioLinee.Add(DettLinee)
                    End If
                Next
            End If
        End With

        Dim bNoDatiDaEsporre As Boolean = False

        With flexIVA
            If .RowCount - 1 >= 0 Then
                For i As Long = 0 To .RowCount - 1
                    ' A VAT summary row is used when either the rate in column 0 or Natura in
                    ' column 1 is filled. AliquotaIVA takes the rate when that rate is non-zero
                    ' and no Natura is given, and becomes FORMATO_TV_IS whenever a Natura is
                    ' present. A row with rate '0' and no Natura gets no AliquotaIVA.
                    If CleanString(.TextMatrix(i, 0)) <> "" Or CleanString(.TextMatrix(i, 1)) <> "" Then
                        Dim aliquota_RG As String = CleanString(.TextMatrix(i, 0))
                        Dim datiRiepilogo As New clsFatturaXML_Ordinaria_Write._FatturaElettronicaBody._DatiBeniServizi._DatiRiepilogo
                        If Val(.TextMatrix(i, 0)) <> 0 Or CleanString(.TextMatrix(i, 1)) <> "" Then
                            If CleanString(.TextMatrix(i, 1)) = "" Then
                                datiRiepilogo.AliquotaIVA = CleanString(.TextMatrix(i, 0))
                            Else
                                datiRiepilogo.AliquotaIVA = FORMATO_TV_IS
                            End If
                        End If
                        If CleanString(.TextMatrix(i, 1)) <> "" Then datiRiepilogo.Natura = CleanString(.TextMatrix(i, 1))
                        ' Accessory expenses, rounding and the taxable amount in columns 2 to 4
                        ' are copied after CleanString whenever they are non-empty.
                        If CleanString(.TextMatrix(i, 2)) <> "" Then datiRiepilogo.SpeseAccessorie = CleanString(.TextMatrix(i, 2))
                        If CleanString(.TextMatrix(i, 3)) <> "" Then datiRiepilogo.Arrotondamento = CleanString(.TextMatrix(i, 3))

                        If CleanString(.TextMatrix(i, 4)) <> "" Then
                            Dim ImportoRiep As String = CleanString(.TextMatrix(i, 4))
                            datiRiepilogo.ImponibileImporto = ImportoRiep
                        End If
                        ' When the tax or the rate is non-zero, Imposta comes from column 5 and
                        ' EsigibilitaIVA defaults to FORMATO_TD_I. Column 6 is upper-cased and
                        ' trimmed, and it replaces the default only if it equals FORMATO_TD_D or
                        ' FORMATO_TD_S; any other text keeps the default. With both values zero, a
                        ' row that has a Natura gets Imposta FORMATO_TV_IS and no EsigibilitaIVA.
                        If Val(.TextMatrix(i, 5)) <> 0 Or Val(.TextMatrix(i, 0)) <> 0 Then
                            datiRiepilogo.Imposta = CleanString(.TextMatrix(i, 5))
                            Dim EsigibilitaIVA As String = FORMATO_TD_I
                            Select Case UCase(.TextMatrix(i, 6)).Trim
                                Case FORMATO_TD_D : EsigibilitaIVA = FORMATO_TD_D
                                Case FORMATO_TD_S : EsigibilitaIVA = FORMATO_TD_S
                            End Select
                            datiRiepilogo.EsigibilitaIVA = EsigibilitaIVA
                        Else
                            If CleanString(.TextMatrix(i, 1)) <> "" Then
                                datiRiepilogo.Imposta = FORMATO_TV_IS
                            End If
                        End If
                        ' The regulatory reference is tested after Trim but stored after
                        ' CleanString.
                        If Trim(.TextMatrix(i, 7)) <> "" Then datiRiepilogo.RiferimentoNormativo = CleanString(.TextMatrix(i, 7))
                        fatturaBody.DatiBeniServizi.DatiRiepilogo.Add(datiRiepilogo)
                    End If
                Next
            End If
        End With

        ' Vehicle data requires the registration date, and the total distance is considered only
        ' together with it.
        If Trim(txt_DatiVeicoli_DataImm.Text) <> "" Then
            fatturaBody.DatiVeicoli.Data = AmountTools.AppHelpers.FormatDate(txt_DatiVeicoli_DataImm.Text)
            If Trim(txt_DatiVeicoli_TotPercorso.Text) <> "" Then fatturaBody.DatiVeicoli.TotalePercorso = txt_DatiVeicoli_TotPercorso.Text
        End If

        ' Payment data is built only when a payment condition is chosen, and only the condition's
        ' first four characters are stored. One DettaglioPagamento is added for every grid row
        ' that has a payment method in column 0 or a due date in column 1.
        If Trim(cmb_DatiPag_CondPagamento.Text) <> "" Then
            Dim DatiPagamento As New clsFatturaXML_Ordinaria_Write._FatturaElettronicaBody._DatiPagamento
            DatiPagamento.CondizioniPagamento = Mid(cmb_DatiPag_CondPagamento.Text, 1, 4)
            With flexScadenze
                If .RowCount - 1 >= 0 Then
                    For i As Long = 0 To .RowCount - 1
                        If CleanString(.TextMatrix(i, 0)) <> "" Or CleanString(.TextMatrix(i, 1)) <> "" Then
                            Dim datiPagamentoDT As New clsFatturaXML_Ordinaria_Write._FatturaElettronicaBody._DatiPagamento._DettaglioPagamento
                            If CleanString(.TextMatrix(i, 16)) <> "" Then datiPagamentoDT.Beneficiario = CleanString(.TextMatrix(i, 16))
                            Dim BB As Boolean = False
                            If CleanString(.TextMatrix(i, 0)) <> "" Then
                                ' ModalitaPagamento is the raw cell padded and cut to four
                                ' characters, while the comparison below uses the cleaned text.
                                ' When those first four characters equal FORMATO_MP_SU, BB is set
                                ' and the receiver fields in columns 17 to 20 are exported;
                                ' otherwise they are ignored.
                                datiPagamentoDT.ModalitaPagamento = Mid(.TextMatrix(i, 0) & Space(4), 1, 4)
                                If Mid(CleanString(.TextMatrix(i, 0)), 1, 4) = FORMATO_MP_SU Then
                                    BB = True
                                End If
                            End If
                            If CleanString(.TextMatrix(i, 8)) <> "" Then datiPagamentoDT.DataRiferimentoTerminiPagamento = AmountTools.AppHelpers.FormatDate(CleanString(.TextMatrix(i, 8)))
                            If CleanString(.TextMatrix(i, 9)) <> "" Then datiPagamentoDT.GiorniTerminiPagamento = CleanString(.TextMatrix(i, 9))
                            If CleanString(.TextMatrix(i, 1)) <> "" Then datiPagamentoDT.DataScadenzaPagamento = AmountTools.AppHelpers.FormatDate(CleanString(.TextMatrix(i, 1)))
                            If CleanString(.TextMatrix(i, 2)) <> "" Then datiPagamentoDT.ImportoPagamento = CleanString(.TextMatrix(i, 2))
                            If CleanString(.TextMatrix(i, 10)) <> "" Then datiPagamentoDT.CodUfficioPostale = CleanString(.TextMatrix(i, 10))
                            If BB = True Then
                                If CleanString(.TextMatrix(i, 17)) <> "" Then datiPagamentoDT.CognomeQuietanzante = CleanString(.TextMatrix(i, 17))
                                If CleanString(.TextMatrix(i, 18)) <> "" Then datiPagamentoDT.NomeQuietanzante = CleanString(.TextMatrix(i, 18))
                                If CleanString(.TextMatrix(i, 19)) <> "" Then
                                    datiPagamentoDT.CFQuietanzante = CleanString(.TextMatrix(i, 19))
                                End If
                                If CleanString(.TextMatrix(i, 20)) <> "" Then datiPagamentoDT.TitoloQuietanzante = CleanString(.TextMatrix(i, 20))
                            End If
                            ' The bank details in columns 3 to 7 (institute, IBAN, ABI, CAB, BIC)
                            ' and the early-payment and penalty fields in columns 11 to 15 are
                            ' each copied when non-empty after CleanString. The dates in columns
                            ' 8, 12 and 14 go through FormatDate.
                            If CleanString(.TextMatrix(i, 3)) <> "" Then datiPagamentoDT.IstitutoFinanziario = CleanString(.TextMatrix(i, 3))
                            If CleanString(.TextMatrix(i, 4)) <> "" Then
                                datiPagamentoDT.IBAN = CleanString(.TextMatrix(i, 4))
                            End If
                            If CleanString(.TextMatrix(i, 5)) <> "" Then datiPagamentoDT.ABI = CleanString(.TextMatrix(i, 5))
                            If CleanString(.TextMatrix(i, 6)) <> "" Then datiPagamentoDT.CAB = CleanString(.TextMatrix(i, 6))
                            If CleanString(.TextMatrix(i, 7)) <> "" Then
                                datiPagamentoDT.BIC = CleanString(.TextMatrix(i, 7))
                            End If
                            If CleanString(.TextMatrix(i, 11)) <> "" Then datiPagamentoDT.ScontoPagamentoAnticipato = CleanString(.TextMatrix(i, 11))
                            If CleanString(.TextMatrix(i, 12)) <> "" Then datiPagamentoDT.DataLimitePagamentoAnticipato = AmountTools.AppHelpers.FormatDate(CleanString(.TextMatrix(i, 12)))
                            If CleanString(.TextMatrix(i, 13)) <> "" Then datiPagamentoDT.PenalitaPagamentiRitardati = CleanString(.TextMatrix(i, 13))
                            If CleanString(.TextMatrix(i, 14)) <> "" Then datiPagamentoDT.DataDecorrenzaPenale = AmountTools.AppHelpers.FormatDate(CleanString(.TextMatrix(i, 14)))
                            If CleanString(.TextMatrix(i, 15)) <> "" Then datiPagamentoDT.CodicePagamento = CleanString(.TextMatrix(i, 15))

                            DatiPagamento.DettaglioPagamento.Add(datiPagamentoDT)
                        End If
                    Next
                    ' The payment object is attached only inside the row-count guard, so a chosen
                    ' condition with an empty grid adds no DatiPagamento at all. A grid whose rows
                    ' are all blank adds it with an empty detail list.
                    fatturaBody.DatiPagamento.Add(DatiPagamento)
                End If
            End With
        End If

        ' The attachment's name comes from the text box, but its content comes from _fileBytes,
        ' which must already hold the file's bytes when CreaXML runs. The file named in the box is
        ' not read here.
        If Trim(txt_Allegato_NomeFile.Text) <> "" Then
            Dim ESTENSIONE_ALLEGATO As String = UCase(Trim(GetFileExtension(txt_Allegato_NomeFile.Text)))

            Dim allegato As New clsFatturaXML_Ordinaria_Write._FatturaElettronicaBody._Allegati
            allegato.NomeAttachment = txt_Allegato_NomeFile.Text
            ' The upper-cased extension becomes FormatoAttachment whenever it is non-empty. It is
            ' also copied to AlgoritmoCompressione when it matches one of the listed archive
            ' constants.
            If ESTENSIONE_ALLEGATO = Formato_ALG_GZ Or
                ESTENSIONE_ALLEGATO = Formato_ALG_ZIP Or
                ESTENSIONE_ALLEGATO = Formato_ALG_RAR Or
                ESTENSIONE_ALLEGATO = Formato_ALG_TAR Or
                ESTENSIONE_ALLEGATO = Formato_ALG_TAR_GZ Or
                ESTENSIONE_ALLEGATO = Formato_ALG_TAR_BZ2 Or
                ESTENSIONE_ALLEGATO = Formato_ALG_7Z Then
                allegato.AlgoritmoCompressione = ESTENSIONE_ALLEGATO
            End If
            If ESTENSIONE_ALLEGATO <> "" Then
                allegato.FormatoAttachment = ESTENSIONE_ALLEGATO
            End If
            If Trim(txt_Allegato_Descrizione.Text) <> "" Then allegato.DescrizioneAttachment = txt_Allegato_Descrizione.Text
            ' ConvertFileToBase64 turns the held bytes into the Base64 text stored in Attachment.
            ' At most one attachment is added per call.
            Dim ALLEGATO_B64 As String = ConvertFileToBase64(_fileBytes)
            allegato.Attachment = ALLEGATO_B64
            fatturaBody.Allegati.Add(allegato)
        End If

        ' Appends the finished body only after every section is filled, so ftXML gains one more
        ' body per call.
        ftXML.FatturaElettronicaBody.Add(fatturaBody)

    End Sub
End Class
End Namespace
