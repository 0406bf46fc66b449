' Loads an electronic invoice from an XML file into this invoice-entry form. ReadXML passes the
' file to clsFatturaXML_Ordinaria_Write and copies the parsed header into text boxes, check boxes,
' combos and private fields: transmission data, supplier, fiscal representative, customer and
' third party. It then walks every invoice body. Single-value fields are overwritten by each body
' in turn, while rows added to the grids build up across bodies: withholdings, discounts, document
' references, delivery notes, lines, VAT summaries and payment details. Frame visibility and
' invoice rows are refreshed afterwards, and a reader error or exception is shown in a message box
' and makes the method return False.
Imports System.Math
Imports Microsoft.VisualBasic.CompilerServices
Imports System.Xml
Imports System.Xml.Serialization

Namespace QuickMastro
Partial Public Class frm_FT_CREA_XML_15
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the form from an electronic-invoice XML file. Returns False when an exception is
    ''' thrown while reading or filling, or when the reader reports an error (shown after the
    ''' frames and rows are refreshed); fields filled before a failure keep their new values.
    ''' </summary>
    Public Function ReadXML(ByVal FilenameXML As String) As Boolean
        ' Errore stays empty unless FT.ReadXML reports a problem, and both the header branch and
        ' the final check compare it with the empty string. Many string locals declared below are
        ' reused across sections for unrelated XML elements. In the line, summary and payment
        ' loops a variable's name does not tell which element it holds, so the comments at those
        ' loops give the mapping.
        Dim Errore As String = ""
        Dim IntI As Integer
        Dim IntL As Integer

        Dim StrChk As String
        Dim strMergeDatiTrasm As String
        Dim StrValue As String
        Dim StrDataMax As String
        Dim StrFlagRegimFiscale As String
        Dim StrFlagSocioUnico As String
        Dim StrFlagInLiquidazione As String

        Dim StrStringaOutput As String
        Dim StrProgressivoFile As String
        Dim strIndirCompleto As String
        Dim StrIndir As String
        Dim strPrefisso As String
        Dim strPrefissoNOME As String
        Dim strPrefissoCOGNOME As String
        Dim strSubValue As String
        Dim strNomeDenominazione As String
        Dim strDescrizione As String
        Dim strTotale As String
        Dim StrRateiValue As String
        Dim strRitorno As String
        Dim DataMaturazione As String
        Dim strIBAN As String

        Dim strData As String
        Dim strDataInizioPeriodo As String
        Dim strDataFinePeriodo As String
        Dim strPrezzoUnitario As String
        Dim strRiferimentoNumero As String
        Dim strRigaScadenza As String

        Dim L As Integer
        Dim strDescr As String
        Dim StrNatura As String

        Dim StrPercIVA As String

        Dim strIdPaeseCessionario As String
        Dim strCodPaeseIdTrasmitt As String

        ' PRE-CLEAR VARI ----------------------------------------------------------------------------------------------
        Dim strAliquotaRitenuta As String
        Dim strImportoRitenuta As String
        Dim strTipoRitenuta As String
        Dim strCausalePagamento As String

        Dim strTipoCassaPrev As String
        Dim strAliquotaIVA As String
        Dim strSoggettoARivalsa As String
        Dim strTipoScoMag As String
        Dim strPercScoMag As String
        Dim strImportoScoMag As String

        Dim strRiferimentoNumeroLinea As String
        Dim strIdDoc As String
        Dim strDataRifer As String
        Dim strNumItem As String
        Dim strCodiceCommessaConv As String
        Dim strCodiceCUP As String
        Dim strCodiceCIG As String

        Dim stripo As String
        Dim strRecap As String
        ' i serves as the withholding row index and also as the counter of the payment-mode
        ' lookup. Each use assigns it before reading it: -1 at the start of each body, and 0 at
        ' the start of the For loop.
        Dim i As Integer
        ' Rows reach the grids only through AddItem or TextMatrix writes below. Emptying the grids
        ' here keeps a second call from stacking its rows on top of those from an earlier load.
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
        flexDatiRitenute.RowCount = 0
        ' The grid is emptied and then given two rows. The withholding loop writes by index with
        ' TextMatrix and adds a row only for a third or later entry.
        flexDatiRitenute.RowCount = 2

        ' The formatter is used only for the pickup and delivery date-times and for a line's
        ' RiferimentoData. Every other date goes through an implicit String-to-Date conversion and
        ' is rebuilt by hand as dd/MM/yyyy.
        Dim myUtilityStringa As New DateFormatter

        ' PRE-CLEAR VARI ----------------------------------------------------------------------------------------------



        Try

            ' A new reader object is built on every call, so nothing from an earlier load carries
            ' over inside FT. Its ReadXML returns the error text, and an empty string on success.
            Dim FT As New clsFatturaXML_Ordinaria_Write
            Errore = FT.ReadXML(FilenameXML)
            pubIsSemplificata = FT.pubIsSemplificata

            ' pubIsCumulativa is reset on every call and set to True only when the file holds more
            ' than one body. pubFatturaCumulativa is assigned only in that case, so a single-body
            ' load leaves it holding whatever it held before.
            pubIsCumulativa = False
            If FT.FatturaElettronicaBody.Count > 1 Then
                pubIsCumulativa = True
                pubFatturaCumulativa = FT

            End If

            strIdPaeseCessionario = ""
            strCodPaeseIdTrasmitt = ""

            ' A non-empty Errore means the reader failed. The form is left with the grids cleared
            ' and the other fields unchanged; Errore is shown at the end and the method returns
            ' False.
            If Errore = "" Then


                strIdPaeseCessionario = FT.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.IdFiscaleIVA.IdCodice
                strCodPaeseIdTrasmitt = FT.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.IdFiscaleIVA.IdPaese.Trim


                With FT.FatturaElettronicaHeader


                    'DATI TRASMISSIONE -------------------------------------------------------------------------------------------------
                    OptionSoggPrivato.Checked = True

                    ' The private-subject option is set first as the default. It gives way to the
                    ' public-administration option only when FormatoTrasmissione starts with
                    ' "FPA". Any other format, including an empty one, keeps the private choice.
                    If .DatiTrasmissione.FormatoTrasmissione.StartsWith("FPA") Then OptionPA.Checked = True

                    txt_DatiTrasm_CodicePaese.Text = .DatiTrasmissione.IdTrasmittente.IdPaese
                    txt_DatiTrasm_IdUni.Text = .DatiTrasmissione.IdTrasmittente.IdCodice
                    txt_DatiTrasm_Progressivo.Text = .DatiTrasmissione.ProgressivoInvio

                    strMergeDatiTrasm = .DatiTrasmissione.FormatoTrasmissione

                    ' The recipient code is written straight into the combo's Text. Unlike the
                    ' tax-regime and document-type combos, it is not matched against the item
                    ' list.
                    cmb_DatiTrasm_CodUfficioAmm.Text = .DatiTrasmissione.CodiceDestinatario

                    txt_DatiTrasm_TrasmTel.Text = .DatiTrasmissione.ContattiTrasmittente.Telefono
                    txt_DatiTrasm_TrasmEmail.Text = .DatiTrasmissione.ContattiTrasmittente.Email

                    txtEmailPECDestinatario.Text = .DatiTrasmissione.PECDestinatario

                    'DATI TRASMISSIONE -------------------------------------------------------------------------------------------------



                    'CEDENTE PRESTATORE -------------------------------------------------------------------------------------------------
                    txt_CedPre_IdPaese.Text = .CedentePrestatore.DatiAnagrafici.IdFiscaleIVA.IdPaese
                    txt_CedPre_CodId.Text = .CedentePrestatore.DatiAnagrafici.IdFiscaleIVA.IdCodice
                    ' A blank supplier country, including one made only of spaces, is replaced
                    ' with "IT". A non-blank value is kept as read.
                    If Trim(txt_CedPre_IdPaese.Text) = "" Then txt_CedPre_IdPaese.Text = "IT"


                    txt_CedPre_CodFiscale.Text = .CedentePrestatore.DatiAnagrafici.CodiceFiscale

                    txt_CedPre_DenominazContrib.Text = .CedentePrestatore.DatiAnagrafici.Anagrafica.Denominazione
                    txt_CedPre_NomeContrib.Text = .CedentePrestatore.DatiAnagrafici.Anagrafica.Nome
                    txt_CedPre_CognomeContrib.Text = .CedentePrestatore.DatiAnagrafici.Anagrafica.Cognome
                    StrFlagRegimFiscale = .CedentePrestatore.DatiAnagrafici.RegimeFiscale

                    ' The combo is first deselected, then searched from index 1, so item 0 is
                    ' never chosen. An item matches when its first four characters equal the
                    ' trimmed regime code; for example, code "RF01" selects the first item whose
                    ' text starts with "RF01". With no match the combo stays at -1. Mid returns
                    ' the whole text of an item shorter than four characters, so short items
                    ' cannot throw here.
                    cmb_DatiTrasm_RegimeFiscale.SelectedIndex = -1
                    For L = 1 To cmb_DatiTrasm_RegimeFiscale.Items.Count - 1
                        strDescr = cmb_DatiTrasm_RegimeFiscale.Items.Item(L).ToString
                        If Mid(strDescr, 1, 4) = Trim(StrFlagRegimFiscale) Then
                            cmb_DatiTrasm_RegimeFiscale.SelectedIndex = L
                            Exit For
                        End If
                    Next

                    txt_CedPre_Indirizzo.Text = .CedentePrestatore.Sede.Indirizzo
                    txt_CedPre_NumCivico.Text = .CedentePrestatore.Sede.NumeroCivico
                    txt_CedPre_CAP.Text = .CedentePrestatore.Sede.CAP
                    txt_CedPre_Comune.Text = .CedentePrestatore.Sede.Comune
                    txt_CedPre_Prov.Text = .CedentePrestatore.Sede.Provincia
                    txt_CedPre_Nazione.Text = .CedentePrestatore.Sede.Nazione

                    ' The supplier's permanent establishment goes to private fields rather than to
                    ' visible controls, one field per address element, in the same order as the
                    ' registered office above.
                    _textValue18 = .CedentePrestatore.StabileOrganizzazione.Indirizzo
                    _textValue19 = .CedentePrestatore.StabileOrganizzazione.NumeroCivico
                    _textValue20 = .CedentePrestatore.StabileOrganizzazione.CAP
                    _textValue21 = .CedentePrestatore.StabileOrganizzazione.Comune
                    _textValue22 = .CedentePrestatore.StabileOrganizzazione.Provincia
                    _textValue23 = .CedentePrestatore.StabileOrganizzazione.Nazione

                    txt_CedPre_ProvREA.Text = .CedentePrestatore.IscrizioneREA.Ufficio
                    txt_CedPre_NumREA.Text = .CedentePrestatore.IscrizioneREA.NumeroREA

                    txt_CedPre_CapitaleSociale.Text = .CedentePrestatore.IscrizioneREA.CapitaleSociale

                    StrFlagSocioUnico = .CedentePrestatore.IscrizioneREA.SocioUnico

                    ' Each check box is cleared before the test, so a value left from an earlier
                    ' load never survives. SocioUnico must equal "SU" exactly and
                    ' StatoLiquidazione must equal "LS" exactly. Any other text, including lower
                    ' case or surrounding spaces, leaves the box unchecked.
                    chk_CedPre_SocioUnico.Checked = False
                    If StrFlagSocioUnico = "SU" Then chk_CedPre_SocioUnico.Checked = True

                    StrFlagInLiquidazione = .CedentePrestatore.IscrizioneREA.StatoLiquidazione

                    chk_CedPre_InLiquidaz.Checked = False
                    If StrFlagInLiquidazione = "LS" Then chk_CedPre_InLiquidaz.Checked = True

                    txt_CedPre_Telefono.Text = .CedentePrestatore.Contatti.Telefono
                    txt_CedPre_Email.Text = .CedentePrestatore.Contatti.Email
                    txt_CedPre_FAX.Text = .CedentePrestatore.Contatti.Fax
                    txt_CedPre_RifAmministraz.Text = .CedentePrestatore.RiferimentoAmministrazione
                    'CEDENTE PRESTATORE -------------------------------------------------------------------------------------------------


                    'RAPPRESENTANTE FISCALE STESSO CEDENTE -------------------------------------------------------------------------------------------------
                    _textValue24 = .RappresentanteFiscale.DatiAnagrafici.IdFiscaleIVA.IdPaese
                    ' The fiscal representative is stored only in private fields. Nome goes to
                    ' _textValue29 and Cognome to _textValue28, the reverse of their numbering.
                    ' The customer's representative and the carrier below follow the same pattern.
                    _textValue25 = .RappresentanteFiscale.DatiAnagrafici.IdFiscaleIVA.IdCodice
                    _textValue26 = .RappresentanteFiscale.DatiAnagrafici.CodiceFiscale
                    _textValue27 = .RappresentanteFiscale.DatiAnagrafici.Anagrafica.Denominazione
                    _textValue29 = .RappresentanteFiscale.DatiAnagrafici.Anagrafica.Nome
                    _textValue28 = .RappresentanteFiscale.DatiAnagrafici.Anagrafica.Cognome
                    'RAPPRESENTANTE FISCALE STESSO CEDENTE -------------------------------------------------------------------------------------------------


                    'CESSIONARIO -------------------------------------------------------------------------------------------------
                    txt_Cess_CodPaese.Text = .CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA.IdPaese
                    ' The customer country defaults to "IT" in the same way as the supplier
                    ' country. The test runs after the assignment, so a value of only spaces is
                    ' also replaced.
                    If Trim(txt_Cess_CodPaese.Text) = "" Then txt_Cess_CodPaese.Text = "IT"

                    txt_Cess_CodIdentificativo.Text = .CessionarioCommittente.DatiAnagrafici.IdFiscaleIVA.IdCodice

                    txt_Cess_CodFiscale.Text = .CessionarioCommittente.DatiAnagrafici.CodiceFiscale

                    txt_Cess_Denominaz.Text = .CessionarioCommittente.DatiAnagrafici.Anagrafica.Denominazione
                    txt_Cess_Nome.Text = .CessionarioCommittente.DatiAnagrafici.Anagrafica.Nome
                    txt_Cess_Cognome.Text = .CessionarioCommittente.DatiAnagrafici.Anagrafica.Cognome

                    txt_Cess_Indirizzo.Text = .CessionarioCommittente.Sede.Indirizzo
                    txt_Cess_NumCivico.Text = .CessionarioCommittente.Sede.NumeroCivico
                    txt_Cess_CAP.Text = .CessionarioCommittente.Sede.CAP
                    txt_Cess_Comune.Text = .CessionarioCommittente.Sede.Comune
                    txt_Cess_Prov.Text = .CessionarioCommittente.Sede.Provincia
                    txt_Cess_Nazione.Text = .CessionarioCommittente.Sede.Nazione


                    ' The customer's permanent establishment and fiscal representative both fill
                    ' private fields. In this case the representative's name fields hang directly
                    ' off RappresentanteFiscale, not off a DatiAnagrafici/Anagrafica pair as they
                    ' do for the supplier's representative.
                    _textValue7 = .CessionarioCommittente.StabileOrganizzazione.Indirizzo
                    _textValue8 = .CessionarioCommittente.StabileOrganizzazione.NumeroCivico
                    _textValue9 = .CessionarioCommittente.StabileOrganizzazione.CAP
                    _textValue10 = .CessionarioCommittente.StabileOrganizzazione.Comune
                    _textValue11 = .CessionarioCommittente.StabileOrganizzazione.Provincia
                    _textValue12 = .CessionarioCommittente.StabileOrganizzazione.Nazione

                    _textValue13 = .CessionarioCommittente.RappresentanteFiscale.IdFiscaleIVA.IdPaese
                    _textValue14 = .CessionarioCommittente.RappresentanteFiscale.IdFiscaleIVA.IdCodice
                    _textValue15 = .CessionarioCommittente.RappresentanteFiscale.Denominazione
                    _textValue17 = .CessionarioCommittente.RappresentanteFiscale.Nome
                    _textValue16 = .CessionarioCommittente.RappresentanteFiscale.Cognome
                    'CESSIONARIO -------------------------------------------------------------------------------------------------


                    'TERZO INTERMEDIARIO / SOGGETTO EMITTENTE -------------------------------------------------------------------------------------------------
                    _textValue30 = .TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.IdFiscaleIVA.IdPaese
                    _textValue31 = .TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.IdFiscaleIVA.IdCodice
                    ' _flag1 is True when either the third party's country or its tax code has
                    ' non-space text. For example, a country "IT" with an empty code still sets
                    ' it. When both are blank it is False.
                    If Trim(_textValue31) <> "" Or Trim(_textValue30) <> "" Then
                        _flag1 = True
                    Else
                        _flag1 = False
                    End If

                    _textValue32 = .TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.CodiceFiscale
                    _textValue33 = .TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.Anagrafica.Denominazione
                    _textValue35 = .TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.Anagrafica.Nome
                    _textValue34 = .TerzoIntermediarioOSoggettoEmittente.DatiAnagrafici.Anagrafica.Cognome
                    ' SoggettoEmittente drives two flags that cannot both be True: "TZ" sets
                    ' _flag2 and "CC" sets _flag3. Any other value, including an empty one, clears
                    ' both flags.
                    strRitorno = .SoggettoEmittente
                    If strRitorno = "TZ" Then
                        _flag2 = True
                    Else
                        _flag2 = False
                    End If

                    If strRitorno = "CC" Then
                        _flag3 = True
                    Else
                        _flag3 = False
                    End If
                    'TERZO INTERMEDIARIO / SOGGETTO EMITTENTE -------------------------------------------------------------------------------------------------


                End With


                txt_DatiGen_RifFaseSAL.Text = ""
                ' Every body of the file is processed in order. Text boxes and private fields take
                ' the values of each body in turn, so after a multi-body file they show the last
                ' body. Grid rows, except the withholding grid, are added for every body.
                For Each My_Body As clsFatturaXML_Ordinaria_Write._FatturaElettronicaBody In FT.FatturaElettronicaBody

                    With My_Body


                        'BODY DATI GENERALI ---------------------------------------------------------------------------------------
                        strRitorno = .DatiGenerali.DatiGeneraliDocumento.TipoDocumento

                        ' The document type is matched the same way as the tax regime: from index
                        ' 1, on the first four characters against the trimmed code, with -1 when
                        ' nothing matches. The search runs again for each body, so the last body's
                        ' type is the one left selected.
                        cmb_TipoDocumento.SelectedIndex = -1
                        For L = 1 To cmb_TipoDocumento.Items.Count - 1
                            strDescr = cmb_TipoDocumento.Items(L)
                            If Mid(strDescr, 1, 4) = Trim(strRitorno) Then
                                cmb_TipoDocumento.SelectedIndex = L
                                Exit For
                            End If
                        Next
                        txt_DatiGen_Divisa.Text = .DatiGenerali.DatiGeneraliDocumento.Divisa

                        ' An empty document date leaves both the text box and PubDataFattura as
                        ' they were. A non-empty one is copied to the box and then read back from
                        ' it into PubDataFattura, so both hold the same text.
                        strData = .DatiGenerali.DatiGeneraliDocumento.Data
                        If strData <> "" Then
                            txt_DatiGen_DataDoc.Text = strData
                            PubDataFattura = txt_DatiGen_DataDoc.Text
                        End If
                        txt_DatiGen_NumDoc.Text = .DatiGenerali.DatiGeneraliDocumento.Numero

                        ' Withholding rows are written by index into the two rows created at the
                        ' top, not appended. Each body starts again at row 0. With several bodies,
                        ' a later body overwrites an earlier one's rows. Further rows are added
                        ' when a body has more than two entries.
                        i = -1
                        For Each DR As clsFatturaXML_Ordinaria_Write._FatturaElettronicaBody._DatiGenerali._DatiGeneraliDocumento._DatiRitenuta In .DatiGenerali.DatiGeneraliDocumento.DatiRitenuta
                            strTipoRitenuta = ""
                            strAliquotaRitenuta = ""
                            strImportoRitenuta = ""
                            strCausalePagamento = ""

                            If DR.TipoRitenuta IsNot Nothing Then
                                strTipoRitenuta = DR.TipoRitenuta
                            End If
                            If DR.AliquotaRitenuta IsNot Nothing Then
                                strAliquotaRitenuta = DR.AliquotaRitenuta
                            End If
                            If DR.ImportoRitenuta IsNot Nothing Then
                                strImportoRitenuta = DR.ImportoRitenuta
                            End If
                            If DR.CausalePagamento IsNot Nothing Then
                                strCausalePagamento = DR.CausalePagamento
                            End If

                            With flexDatiRitenute
                                ' The withholding code is expanded to the first entry of the
                                ' "|"-separated list in _textValue0 that starts with it. For
                                ' example, code "RT01" becomes the first list entry beginning
                                ' "RT01". An empty code matches the very first entry, because
                                ' every string starts with the empty string. With no match the raw
                                ' code is kept.
                                Dim param() As String = _textValue0.Split("|"c)
                                For Each strItem As String In param
                                    If strItem.StartsWith(strTipoRitenuta) Then
                                        strTipoRitenuta = strItem
                                        Exit For
                                    End If
                                Next

                                ' The payment reason is expanded in the same way against
                                ' _textArray3: the first element starting with the code replaces
                                ' it. An empty reason takes element 0, and an unmatched reason
                                ' stays as read.
                                For IntI = 0 To _textArray3.GetUpperBound(0)
                                    If _textArray3(IntI).StartsWith(strCausalePagamento) Then
                                        strCausalePagamento = _textArray3(IntI)
                                        Exit For
                                    End If
                                Next


                                i += 1
                                If i >= .RowCount Then .RowCount = i + 1
                                flexDatiRitenute.TextMatrix(i, 0) = strTipoRitenuta
                                flexDatiRitenute.TextMatrix(i, 1) = strImportoRitenuta
                                flexDatiRitenute.TextMatrix(i, 2) = strAliquotaRitenuta
                                flexDatiRitenute.TextMatrix(i, 3) = strCausalePagamento

                            End With



                        Next

                        ' strMergeDatiTrasm is reused to hold the virtual stamp flag. Only "SI"
                        ' after trimming checks the box; anything else clears it. The stamp amount
                        ' is copied as read, so a later body overwrites an earlier one's stamp
                        ' data.
                        strMergeDatiTrasm = .DatiGenerali.DatiGeneraliDocumento.DatiBollo.BolloVirtuale.Trim
                        If strMergeDatiTrasm = "SI" Then
                            chkBolloVirtuale.CheckState = CheckState.Checked
                        Else
                            chkBolloVirtuale.CheckState = CheckState.Unchecked
                        End If

                        txt_DatiGen_ImpBollo.Text = .DatiGenerali.DatiGeneraliDocumento.DatiBollo.ImportoBollo
                        'dati bollo

                        'DATI CASSA PREVIDENZ -------------------------------------------------------------------------------------------
                        For Each DR As clsFatturaXML_Ordinaria_Write._FatturaElettronicaBody._DatiGenerali._DatiGeneraliDocumento._DatiCassaPrevidenziale In .DatiGenerali.DatiGeneraliDocumento.DatiCassaPrevidenziale

                            strTipoCassaPrev = DR.TipoCassa
                            ' This combo is searched from index 0, unlike the other lookups. Each
                            ' item is padded with four spaces so that Substring(0, 4) cannot throw
                            ' on a shorter item. For example, item "AB" becomes "AB    ", whose
                            ' first four characters trim to "AB" and match a fund type "AB". Both
                            ' sides are trimmed before the comparison.
                            cmb_DatiGen_TipoCassaPrev.SelectedIndex = -1

                            For L = 0 To cmb_DatiGen_TipoCassaPrev.Items.Count - 1
                                strDescr = cmb_DatiGen_TipoCassaPrev.Items.Item(L).ToString & Space(4)
                                If strDescr.Substring(0, 4).Trim = strTipoCassaPrev.Trim Then
                                    cmb_DatiGen_TipoCassaPrev.SelectedIndex = L
                                    Exit For
                                End If
                            Next
                            ' There is only one set of fund boxes, so when a body has several
                            ' pension-fund entries each one overwrites the last, and the final
                            ' entry is what remains on screen.
                            txt_DatiGen_AliqContrib.Text = DR.AlCassa
                            txt_DatiGen_ImpContrib.Text = DR.ImportoContributoCassa
                            txt_DatiGen_ImponibContrib.Text = DR.ImponibileCassa

                            txt_DatiGen_AliqIVACon.Text = DR.AliquotaIVA
                            strSoggettoARivalsa = DR.Ritenuta
                            ' The withholding flag of the fund entry checks its box only for an
                            ' exact "SI". Any other value clears it.
                            If strSoggettoARivalsa = "SI" Then
                                chk_DatiGen_ContribSogRit.Checked = True
                            Else
                                chk_DatiGen_ContribSogRit.Checked = False
                            End If
                            txt_DatiGen_NaturaAliqIVA.Text = DR.Natura
                            txt_DatiGen_PrevRifAmm.Text = DR.RiferimentoAmministrazione

                        Next
                        'FINE DATI CASSA PREVIDENZ -------------------------------------------------------------------------------------------

                        'SCONTO E MAGGG ---------------------------------------------------------------------------------------
                        For Each DR As clsFatturaXML_Ordinaria_Write._FatturaElettronicaBody._DatiGenerali._DatiGeneraliDocumento._ScontoMaggiorazione In .DatiGenerali.DatiGeneraliDocumento.ScontoMaggiorazione

                            strTipoScoMag = ""
                            strPercScoMag = ""
                            strImportoScoMag = ""

                            If DR.Tipo IsNot Nothing Then
                                strTipoScoMag = DR.Tipo
                            End If
                            If DR.Percentuale IsNot Nothing Then
                                strPercScoMag = DR.Percentuale
                            End If
                            If DR.Importo IsNot Nothing Then
                                strImportoScoMag = DR.Importo
                            End If

                            With flexScontoMagg
                                ' Each document-level discount or surcharge becomes its own row
                                ' with three tab-separated cells: type, percentage and amount. A
                                ' missing element gives an empty cell.
                                .AddItem(strTipoScoMag & vbTab & strPercScoMag & vbTab & strImportoScoMag, -1)
                            End With

                        Next
                        txt_DatiGen_Totale.Text = .DatiGenerali.DatiGeneraliDocumento.ImportoTotaleDocumento
                        txt_DatiGen_Arrotonda.Text = .DatiGenerali.DatiGeneraliDocumento.Arrotondamento

                        ' Up to four Causale entries are spread over the reason box and three note
                        ' boxes, in order. Entries beyond the fourth are not shown. Boxes with no
                        ' entry to fill are not assigned and keep their earlier text.
                        If .DatiGenerali.DatiGeneraliDocumento.Causale.Count > 0 Then txt_DatiGen_Causale.Text = .DatiGenerali.DatiGeneraliDocumento.Causale(0)
                        If .DatiGenerali.DatiGeneraliDocumento.Causale.Count > 1 Then txtAnnotazioni1.Text = .DatiGenerali.DatiGeneraliDocumento.Causale(1)
                        If .DatiGenerali.DatiGeneraliDocumento.Causale.Count > 2 Then txtAnnotazioni2.Text = .DatiGenerali.DatiGeneraliDocumento.Causale(2)
                        If .DatiGenerali.DatiGeneraliDocumento.Causale.Count > 3 Then txtAnnotazioni3.Text = .DatiGenerali.DatiGeneraliDocumento.Causale(3)


                        ' Art73 checks its box only for an exact "SI", in the same way as the
                        ' stamp flag.
                        strMergeDatiTrasm = .DatiGenerali.DatiGeneraliDocumento.Art73

                        If strMergeDatiTrasm = "SI" Then
                            txt_DatiGen_Art73.Checked = True
                        Else
                            txt_DatiGen_Art73.Checked = False
                        End If

                        'SCONTO E MAGGG ---------------------------------------------------------------------------------------


                        '  DATI ORDINE ACQUISTO ---------------------------------------------------------------------------------------
                        For Each DR As clsFatturaXML_Ordinaria_Write._FatturaElettronicaBody._DatiGenerali._DatiOrdineAcquisto In .DatiGenerali.DatiOrdineAcquisto
                            ' All RiferimentoNumeroLinea values of the reference are joined with
                            ' single spaces, and Trim removes the leading space of the first join.
                            ' For example, lines "1" and "3" give "1 3". Every missing optional
                            ' element becomes an empty string, so the row never holds Nothing.
                            strRiferimentoNumeroLinea = ""

                            For Each ItemRiga In DR.RiferimentoNumeroLinea
                                If Not DR.RiferimentoNumeroLinea Is Nothing Then
                                    strRiferimentoNumeroLinea = Trim(strRiferimentoNumeroLinea & " " & ItemRiga)
                                End If
                            Next

                            strIdDoc = ""
                            If DR.IdDocumento IsNot Nothing Then
                                strIdDoc = DR.IdDocumento
                            End If

                            strDataRifer = ""
                            If DR.Data IsNot Nothing Then
                                strDataRifer = DR.Data
                            End If

                            strNumItem = ""
                            If DR.NumItem IsNot Nothing Then
                                strNumItem = DR.NumItem
                            End If

                            strCodiceCommessaConv = ""
                            If DR.CodiceCommessaConvenzione IsNot Nothing Then
                                strCodiceCommessaConv = DR.CodiceCommessaConvenzione
                            End If

                            strCodiceCUP = ""
                            If DR.CodiceCUP IsNot Nothing Then
                                strCodiceCUP = DR.CodiceCUP
                            End If

                            strCodiceCIG = ""
                            If DR.CodiceCIG IsNot Nothing Then
                                strCodiceCIG = DR.CodiceCIG
                            End If


                            With flexOrdAcq
                                If strDataRifer.Trim <> "" Then
                                    ' The reference date is converted implicitly from String to
                                    ' Date by the current culture's parsing rules. It is then
                                    ' rebuilt as two-digit day, two-digit month and four-digit
                                    ' year with "/" between them. A date that is blank after
                                    ' trimming becomes an empty cell. Text that does not parse
                                    ' throws, and the Catch at the end ends the read.
                                    Dim DataLM As Date = strDataRifer
                                    strDataRifer = CStr(DataLM.Day.ToString("00")) & "/" & CStr(DataLM.Month.ToString("00")) & "/" & CStr(DataLM.Year.ToString("0000"))

                                Else
                                    strDataRifer = ""
                                End If


                                ' The purchase-order row has seven tab-separated cells: joined
                                ' line numbers, document id, date, item number, order/agreement
                                ' code, CUP and CIG. The contract, agreement, receipt and
                                ' linked-invoice grids below use the same layout.
                                flexOrdAcq.AddItem(strRiferimentoNumeroLinea & vbTab & strIdDoc & vbTab & strDataRifer & vbTab & strNumItem & vbTab & strCodiceCommessaConv & vbTab & strCodiceCUP & vbTab & strCodiceCIG, -1)

                            End With

                        Next

                        '  DATI CONTRATTO ---------------------------------------------------------------------------------------

                        For Each DR As clsFatturaXML_Ordinaria_Write._FatturaElettronicaBody._DatiGenerali._DatiContratto In .DatiGenerali.DatiContratto

                            ' Contract references are collected exactly like purchase orders. The
                            ' only difference is that the date is converted whenever it is not the
                            ' empty string, with no trim first.
                            strRiferimentoNumeroLinea = ""
                            For Each ItemRiga As String In DR.RiferimentoNumeroLinea
                                If Not DR.RiferimentoNumeroLinea Is Nothing Then
                                    strRiferimentoNumeroLinea = Trim(strRiferimentoNumeroLinea & " " & ItemRiga)
                                End If
                            Next

                            strIdDoc = ""
                            If DR.IdDocumento IsNot Nothing Then
                                strIdDoc = DR.IdDocumento
                            End If

                            strDataRifer = ""
                            If DR.Data IsNot Nothing Then
                                strDataRifer = DR.Data
                            End If

                            strNumItem = ""
                            If DR.NumItem IsNot Nothing Then
                                strNumItem = DR.NumItem
                            End If

                            strCodiceCommessaConv = ""
                            If DR.CodiceCommessaConvenzione IsNot Nothing Then
                                strCodiceCommessaConv = DR.CodiceCommessaConvenzione
                            End If

                            strCodiceCUP = ""
                            If DR.CodiceCUP IsNot Nothing Then
                                strCodiceCUP = DR.CodiceCUP
                            End If

                            strCodiceCIG = ""
                            If DR.CodiceCIG IsNot Nothing Then
                                strCodiceCIG = DR.CodiceCIG
                            End If

                            With flexContratto
                                If strDataRifer <> "" Then
                                    Dim DataLM As Date = strDataRifer
                                    strDataRifer = CStr(DataLM.Day.ToString("00")) & "/" & CStr(DataLM.Month.ToString("00")) & "/" & CStr(DataLM.Year.ToString("0000"))

                                End If

                                flexContratto.AddItem(strRiferimentoNumeroLinea & vbTab & strIdDoc & vbTab & strDataRifer & vbTab & strNumItem & vbTab & strCodiceCommessaConv & vbTab & strCodiceCUP & vbTab & strCodiceCIG, -1)

                            End With

                        Next

                        '  DATI CONVENZIONE -------------------------------------------------------------------------------------------
                        For Each DR As clsFatturaXML_Ordinaria_Write._FatturaElettronicaBody._DatiGenerali._DatiConvenzione In .DatiGenerali.DatiConvenzione

                            ' Agreement references follow the contract pattern: joined line
                            ' numbers, optional fields defaulting to empty, and conversion of any
                            ' non-empty date.
                            strRiferimentoNumeroLinea = ""
                            For Each ItemRiga In DR.RiferimentoNumeroLinea
                                If Not DR.RiferimentoNumeroLinea Is Nothing Then
                                    strRiferimentoNumeroLinea = Trim(strRiferimentoNumeroLinea & " " & ItemRiga)
                                End If
                            Next

                            strIdDoc = ""
                            If DR.IdDocumento IsNot Nothing Then
                                strIdDoc = DR.IdDocumento
                            End If

                            strDataRifer = ""
                            If DR.Data IsNot Nothing Then
                                strDataRifer = DR.Data
                            End If

                            strNumItem = ""
                            If DR.NumItem IsNot Nothing Then
                                strNumItem = DR.NumItem
                            End If

                            strCodiceCommessaConv = ""
                            If DR.CodiceCommessaConvenzione IsNot Nothing Then
                                strCodiceCommessaConv = DR.CodiceCommessaConvenzione
                            End If

                            strCodiceCUP = ""
                            If DR.CodiceCUP IsNot Nothing Then
                                strCodiceCUP = DR.CodiceCUP
                            End If

                            strCodiceCIG = ""
                            If DR.CodiceCIG IsNot Nothing Then
                                strCodiceCIG = DR.CodiceCIG
                            End If

                            With flexConvenzione

                                If strDataRifer <> "" Then
                                    Dim DataLM As Date = strDataRifer
                                    strDataRifer = CStr(DataLM.Day.ToString("00")) & "/" & CStr(DataLM.Month.ToString("00")) & "/" & CStr(DataLM.Year.ToString("0000"))
                                End If


                                flexConvenzione.AddItem(strRiferimentoNumeroLinea & vbTab & strIdDoc & vbTab & strDataRifer & vbTab & strNumItem & vbTab & strCodiceCommessaConv & vbTab & strCodiceCUP & vbTab & strCodiceCIG, -1)

                            End With

                        Next
                        '  DATI CONVENZIONE -------------------------------------------------------------------------------------------

                        '  DATI RICEZIONE -------------------------------------------------------------------------------------------
                        For Each DR As clsFatturaXML_Ordinaria_Write._FatturaElettronicaBody._DatiGenerali._DatiRicezione In .DatiGenerali.DatiRicezione

                            ' Receipt references follow the same pattern and fill FlexRicezione.
                            strRiferimentoNumeroLinea = ""
                            For Each ItemRiga As String In DR.RiferimentoNumeroLinea
                                If Not DR.RiferimentoNumeroLinea Is Nothing Then
                                    strRiferimentoNumeroLinea = Trim(strRiferimentoNumeroLinea & " " & ItemRiga)
                                End If
                            Next

                            strIdDoc = ""
                            If DR.IdDocumento IsNot Nothing Then
                                strIdDoc = DR.IdDocumento
                            End If

                            strDataRifer = ""
                            If DR.Data IsNot Nothing Then
                                strDataRifer = DR.Data
                            End If

                            strNumItem = ""
                            If DR.NumItem IsNot Nothing Then
                                strNumItem = DR.NumItem
                            End If

                            strCodiceCommessaConv = ""
                            If DR.CodiceCommessaConvenzione IsNot Nothing Then
                                strCodiceCommessaConv = DR.CodiceCommessaConvenzione
                            End If

                            strCodiceCUP = ""
                            If DR.CodiceCUP IsNot Nothing Then
                                strCodiceCUP = DR.CodiceCUP
                            End If

                            strCodiceCIG = ""
                            If DR.CodiceCIG IsNot Nothing Then
                                strCodiceCIG = DR.CodiceCIG
                            End If

                            With FlexRicezione

                                If strDataRifer <> "" Then
                                    Dim DataLM As Date = strDataRifer
                                    strDataRifer = CStr(DataLM.Day.ToString("00")) & "/" & CStr(DataLM.Month.ToString("00")) & "/" & CStr(DataLM.Year.ToString("0000"))
                                End If

                                FlexRicezione.AddItem(strRiferimentoNumeroLinea & vbTab & strIdDoc & vbTab & strDataRifer & vbTab & strNumItem & vbTab & strCodiceCommessaConv & vbTab & strCodiceCUP & vbTab & strCodiceCIG, -1)

                            End With

                        Next
                        '  DATI RICEZIONE -------------------------------------------------------------------------------------------

                        '  FATTURE COLLEGATE -------------------------------------------------------------------------------------------

                        For Each DR As clsFatturaXML_Ordinaria_Write._FatturaElettronicaBody._DatiGenerali._DatiFattureCollegate In .DatiGenerali.DatiFattureCollegate

                            ' Linked-invoice references follow the same pattern and fill
                            ' FlexCollegate.
                            strRiferimentoNumeroLinea = ""
                            For Each ItemRiga In DR.RiferimentoNumeroLinea
                                If Not DR.RiferimentoNumeroLinea Is Nothing Then
                                    strRiferimentoNumeroLinea = Trim(strRiferimentoNumeroLinea & " " & ItemRiga)
                                End If
                            Next
                            strIdDoc = ""
                            If DR.IdDocumento IsNot Nothing Then
                                strIdDoc = DR.IdDocumento
                            End If

                            strDataRifer = ""
                            If DR.Data IsNot Nothing Then
                                strDataRifer = DR.Data
                            End If

                            strNumItem = ""
                            If DR.NumItem IsNot Nothing Then
                                strNumItem = DR.NumItem
                            End If

                            strCodiceCommessaConv = ""
                            If DR.CodiceCommessaConvenzione IsNot Nothing Then
                                strCodiceCommessaConv = DR.CodiceCommessaConvenzione
                            End If

                            strCodiceCUP = ""
                            If DR.CodiceCUP IsNot Nothing Then
                                strCodiceCUP = DR.CodiceCUP
                            End If

                            strCodiceCIG = ""
                            If DR.CodiceCIG IsNot Nothing Then
                                strCodiceCIG = DR.CodiceCIG
                            End If

                            With FlexCollegate

                                If strDataRifer <> "" Then
                                    Dim DataLM As Date = strDataRifer
                                    strDataRifer = CStr(DataLM.Day.ToString("00")) & "/" & CStr(DataLM.Month.ToString("00")) & "/" & CStr(DataLM.Year.ToString("0000"))

                                End If

                                FlexCollegate.AddItem(strRiferimentoNumeroLinea & vbTab & strIdDoc & vbTab & strDataRifer & vbTab & strNumItem & vbTab & strCodiceCommessaConv & vbTab & strCodiceCUP & vbTab & strCodiceCIG, -1)

                            End With

                        Next
                        '  FATTURE COLLEGATE -------------------------------------------------------------------------------------------

                        '  DATI SAL -------------------------------------------------------------------------------------------

                        For Each DR As clsFatturaXML_Ordinaria_Write._FatturaElettronicaBody._DatiGenerali._DatiSAL In .DatiGenerali.DatiSAL

                            ' RiferimentoFase values are joined with single spaces across all SAL
                            ' entries and bodies; the box is emptied before the first body.
                            txt_DatiGen_RifFaseSAL.Text = Trim(txt_DatiGen_RifFaseSAL.Text & " " & DR.RiferimentoFase)

                        Next
                        '  DATI SAL -------------------------------------------------------------------------------------------


                        'DATI DDT ----------------------------------------------------------------------------------------------------------------

                        For Each DR As clsFatturaXML_Ordinaria_Write._FatturaElettronicaBody._DatiGenerali._DatiDDT In .DatiGenerali.DatiDDT

                            ' In the delivery-note loop, strRecap holds NumeroDDT, StrValue holds
                            ' DataDDT, and StrChk collects the space-joined line numbers. Each
                            ' value starts empty, so a missing element gives an empty cell.
                            strRecap = ""
                            If DR.NumeroDDT IsNot Nothing Then
                                strRecap = DR.NumeroDDT
                            End If

                            StrValue = ""
                            If DR.DataDDT IsNot Nothing Then
                                StrValue = DR.DataDDT
                            End If

                            StrChk = ""

                            For Each strpos In DR.RiferimentoNumeroLinea
                                If DR.RiferimentoNumeroLinea IsNot Nothing Then
                                    StrChk = Trim(StrChk & " " & strpos)
                                End If


                            Next
                            With flexDDT

                                ' The conversion runs with no empty test first. Any DataDDT that
                                ' does not convert to Date, an empty one included, throws, and the
                                ' outer Catch shows its message and makes the method return False.
                                Dim DataLM As Date = StrValue
                                StrValue = CStr(DataLM.Day.ToString("00")) & "/" & CStr(DataLM.Month.ToString("00")) & "/" & CStr(DataLM.Year.ToString("0000"))

                                ' Each delivery note becomes a three-cell row: number, date as
                                ' dd/MM/yyyy, and joined line numbers.
                                .AddItem(strRecap & vbTab & StrValue & vbTab & StrChk, -1)

                            End With

                        Next
                        'DATI DDT ----------------------------------------------------------------------------------------------------------------


                        'TRASPORTO -------------------------------------------------------------------------------------------------------------

                        _textValue36 = .DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.IdFiscaleIVA.IdPaese
                        ' Carrier and transport data go only to private fields, overwritten by
                        ' each body. Only DataOraRitiro, DataInizioTrasporto and DataOraConsegna
                        ' are reformatted; the remaining fields are copied as read.
                        _textValue37 = .DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.IdFiscaleIVA.IdCodice
                        _textValue38 = .DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.CodiceFiscale
                        _textValue39 = .DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.Denominazione
                        _textValue41 = .DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.Nome
                        _textValue40 = .DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.Anagrafica.Cognome

                        _textValue42 = .DatiGenerali.DatiTrasporto.DatiAnagraficiVettore.NumeroLicenzaGuida

                        _textValue43 = .DatiGenerali.DatiTrasporto.MezzoTrasporto
                        _textValue44 = .DatiGenerali.DatiTrasporto.CausaleTrasporto
                        _textValue45 = .DatiGenerali.DatiTrasporto.NumeroColli
                        _textValue46 = .DatiGenerali.DatiTrasporto.Descrizione
                        _textValue47 = .DatiGenerali.DatiTrasporto.UnitaMisuraPeso
                        _textValue48 = .DatiGenerali.DatiTrasporto.PesoLordo
                        _textValue49 = .DatiGenerali.DatiTrasporto.PesoNetto
                        strRecap = .DatiGenerali.DatiTrasporto.DataOraRitiro

                        ' Only the first ten characters, the date part of the date-time, are
                        ' passed to the formatter. The Mid statement then writes the result back
                        ' over those characters. It never changes the string's length, so any time
                        ' part after the tenth character is kept. A blank value leaves
                        ' _textValue50 unchanged.
                        If Trim(strRecap) <> "" Then
                            StrValue = myUtilityStringa.Format(Mid(strRecap, 1, 10), "DD/MM/YYYY")
                            Mid(strRecap, 1, 10) = StrValue
                            _textValue50 = strRecap
                        End If


                        ' The start-of-transport date is converted to dd/MM/yyyy only when it is
                        ' not empty. An empty value leaves _textValue51 as it was.
                        strRecap = .DatiGenerali.DatiTrasporto.DataInizioTrasporto
                        If strRecap <> "" Then
                            Dim DataLM As Date = strRecap
                            strRecap = CStr(DataLM.Day.ToString("00")) & "/" & CStr(DataLM.Month.ToString("00")) & "/" & CStr(DataLM.Year.ToString("0000"))
                            _textValue51 = strRecap

                        End If


                        ' The delivery terms and delivery address fill private fields, following
                        ' the same address-element order as the other addresses.
                        _textValue59 = .DatiGenerali.DatiTrasporto.TipoResa
                        _textValue53 = .DatiGenerali.DatiTrasporto.IndirizzoResa.Indirizzo
                        _textValue54 = .DatiGenerali.DatiTrasporto.IndirizzoResa.NumeroCivico
                        _textValue55 = .DatiGenerali.DatiTrasporto.IndirizzoResa.CAP
                        _textValue56 = .DatiGenerali.DatiTrasporto.IndirizzoResa.Comune
                        _textValue57 = .DatiGenerali.DatiTrasporto.IndirizzoResa.Provincia
                        _textValue58 = .DatiGenerali.DatiTrasporto.IndirizzoResa.Nazione

                        strRecap = .DatiGenerali.DatiTrasporto.DataOraConsegna
                        If Trim(strRecap) <> "" Then
                            Dim appo As String = ""
                            ' Same in-place rewrite of the first ten characters, with the same
                            ' "DD/MM/YYYY" pattern, as for the pickup date.
                            appo = myUtilityStringa.Format(Mid(strRecap, 1, 10), "DD/MM/YYYY")
                            Mid(strRecap, 1, 10) = appo
                            _textValue52 = strRecap

                        End If

                        'TRASPORTO -------------------------------------------------------------------------------------------------------------


                        'FATTURA PRINCIPALE -------------------------------------------------------------------------------------------------------
                        txt_DatiGen_NumFtPrinc.Text = .DatiGenerali.FatturaPrincipale.NumeroFatturaPrincipale
                        ' The main-invoice number is always copied. Its date is reformatted and
                        ' written only when it is not empty, so an empty date leaves the date box
                        ' holding its earlier text.
                        strData = .DatiGenerali.FatturaPrincipale.DataFatturaPrincipale
                        If strData <> "" Then
                            Dim DataLM As Date = strData
                            strData = CStr(DataLM.Day.ToString("00")) & "/" & CStr(DataLM.Month.ToString("00")) & "/" & CStr(DataLM.Year.ToString("0000"))
                            txt_DatiGen_DataFTPrinc.Text = strData
                        End If
                        'FATTURA PRINCIPALE -------------------------------------------------------------------------------------------------------


                        For Each MyLinea In .DatiBeniServizi.DettaglioLinee



                            'DATI BENI / SERVIZI ---------------------------------------------------------------------------------------

                            strNumItem = ""
                            ' Each detail line becomes one row of flexLinee. Every optional
                            ' element starts as an empty string, so an absent element gives an
                            ' empty cell and never Nothing.
                            If MyLinea.NumeroLinea IsNot Nothing Then
                                strNumItem = MyLinea.NumeroLinea
                            End If

                            strIdDoc = ""
                            ' A supply type with a "CQ.", "RC.", "SC." or "AP." prefix is reduced
                            ' to its two letters; for example, "SC.anything" becomes "SC". Any
                            ' other value passes unchanged. No reduced result starts with a later
                            ' prefix, so at most one of the four tests changes it.
                            If MyLinea.TipoCessionePrestazione IsNot Nothing Then
                                strIdDoc = MyLinea.TipoCessionePrestazione
                                If strIdDoc.StartsWith("CQ.") Then strIdDoc = "CQ"
                                If strIdDoc.StartsWith("RC.") Then strIdDoc = "RC"
                                If strIdDoc.StartsWith("SC.") Then strIdDoc = "SC"
                                If strIdDoc.StartsWith("AP.") Then strIdDoc = "AP"
                            End If

                            strPrefisso = ""
                            strPrefissoNOME = ""

                            ' Item codes are spread over two parallel space-joined lists: all
                            ' CodiceTipo values in strPrefisso and all CodiceValore values in
                            ' strPrefissoNOME. For example, two codes give "T1 T2" and "V1 V2". An
                            ' entry with a missing type still adds its value, so the two lists can
                            ' differ in length.
                            For Each par1 In MyLinea.CodiceArticolo
                                If par1.CodiceTipo IsNot Nothing Then
                                    strPrefisso = Trim(strPrefisso & " " & par1.CodiceTipo)
                                End If
                                If par1.CodiceValore IsNot Nothing Then
                                    strPrefissoNOME = Trim(strPrefissoNOME & " " & par1.CodiceValore)
                                End If

                            Next

                            ' Variable mapping for this loop: strDescr holds Quantita, strSubValue
                            ' UnitaMisura, strTotale PrezzoTotale, StrPercIVA AliquotaIVA,
                            ' StrRateiValue Ritenuta, and StrDataMax RiferimentoAmministrazione.
                            strDescrizione = ""
                            If MyLinea.Descrizione IsNot Nothing Then
                                strDescrizione = MyLinea.Descrizione
                            End If
                            strDescr = ""
                            If MyLinea.Quantita IsNot Nothing Then
                                strDescr = MyLinea.Quantita
                            End If

                            strSubValue = ""
                            If MyLinea.UnitaMisura IsNot Nothing Then
                                strSubValue = MyLinea.UnitaMisura
                            End If

                            strDataInizioPeriodo = ""
                            If MyLinea.DataInizioPeriodo IsNot Nothing Then
                                strDataInizioPeriodo = MyLinea.DataInizioPeriodo
                            End If

                            strDataFinePeriodo = ""
                            If MyLinea.DataFinePeriodo IsNot Nothing Then
                                strDataFinePeriodo = MyLinea.DataFinePeriodo
                            End If

                            strPrezzoUnitario = ""
                            If MyLinea.PrezzoUnitario IsNot Nothing Then
                                strPrezzoUnitario = MyLinea.PrezzoUnitario
                            End If

                            strTotale = ""
                            If MyLinea.PrezzoTotale IsNot Nothing Then
                                strTotale = MyLinea.PrezzoTotale
                            End If

                            StrPercIVA = ""
                            If MyLinea.AliquotaIVA IsNot Nothing Then
                                StrPercIVA = MyLinea.AliquotaIVA
                            End If
                            StrRateiValue = ""
                            If MyLinea.Ritenuta IsNot Nothing Then
                                StrRateiValue = MyLinea.Ritenuta
                            End If

                            StrNatura = ""
                            If MyLinea.Natura IsNot Nothing Then
                                StrNatura = MyLinea.Natura
                            End If

                            StrDataMax = ""
                            If MyLinea.RiferimentoAmministrazione IsNot Nothing Then
                                StrDataMax = MyLinea.RiferimentoAmministrazione
                            End If
                            strData = ""
                            strIBAN = ""
                            strRiferimentoNumero = ""
                            strNomeDenominazione = ""

                            ' Only the first AltriDatiGestionali entry is read. Its TipoDato goes
                            ' to strData, RiferimentoTesto to strIBAN, RiferimentoNumero to
                            ' strRiferimentoNumero, and RiferimentoData to strNomeDenominazione.
                            ' Further entries do not appear in the row, and a null or empty list
                            ' leaves all four cells empty.
                            If Not MyLinea.AltriDatiGestionali Is Nothing Then

                                If MyLinea.AltriDatiGestionali.Count > 0 Then

                                    If MyLinea.AltriDatiGestionali(0).TipoDato IsNot Nothing Then
                                        strData = MyLinea.AltriDatiGestionali(0).TipoDato
                                    End If

                                    If MyLinea.AltriDatiGestionali(0).RiferimentoTesto IsNot Nothing Then
                                        strIBAN = MyLinea.AltriDatiGestionali(0).RiferimentoTesto
                                    End If

                                    If MyLinea.AltriDatiGestionali(0).RiferimentoNumero IsNot Nothing Then
                                        strRiferimentoNumero = MyLinea.AltriDatiGestionali(0).RiferimentoNumero
                                    End If

                                    If MyLinea.AltriDatiGestionali(0).RiferimentoData IsNot Nothing Then
                                        ' RiferimentoData is passed whole to the formatter, not
                                        ' cut to ten characters as the transport date-times are.
                                        strNomeDenominazione = MyLinea.AltriDatiGestionali(0).RiferimentoData

                                        Dim appo As String = ""
                                        appo = myUtilityStringa.Format(strNomeDenominazione, "DD/MM/YYYY")

                                        strNomeDenominazione = appo

                                    End If

                                End If

                            End If


                            strTipoScoMag = ""
                            strPercScoMag = ""
                            strImportoScoMag = ""

                            ' The line's discounts are merged into single cells rather than
                            ' separate rows. Types, percentages and amounts are each joined with
                            ' spaces, so two entries give for example "SC MG" and "10.00 5.00".
                            For Each par1 In MyLinea.ScontoMaggiorazione

                                If par1.Tipo IsNot Nothing Then
                                    strTipoScoMag = Trim(strTipoScoMag & " " & par1.Tipo)
                                End If
                                If par1.Percentuale IsNot Nothing Then
                                    strPercScoMag = Trim(strPercScoMag & " " & par1.Percentuale)
                                End If
                                If par1.Importo IsNot Nothing Then
                                    strImportoScoMag = Trim(strImportoScoMag & " " & par1.Importo)
                                End If

                            Next

                            ' Only a leading "CQ." or "SC." on the merged discount type is reduced
                            ' to two letters. Because the whole joined string is tested, only the
                            ' first entry's prefix decides the case, and the rest of the string is
                            ' dropped with it.
                            If strTipoScoMag.StartsWith("CQ.") Then strTipoScoMag = "CQ"
                            If strTipoScoMag.StartsWith("SC.") Then strTipoScoMag = "SC"

                            ' DataMaturazione is always empty here. It only keeps its column in
                            ' place in the row layout.
                            DataMaturazione = ""

                            ' The line row has 23 tab-separated cells in this order. First come
                            ' line number, supply type, description, quantity and unit. Next come
                            ' period start and end, unit price, total price and VAT rate. Then
                            ' discount type, percentage and amount, nature, withholding, code
                            ' values, code types and the empty maturity column. Last come the
                            ' administration reference and the four AltriDatiGestionali values.
                            StrValue = strNumItem & vbTab & strIdDoc & vbTab & strDescrizione & vbTab & strDescr & vbTab & strSubValue

                            ' Period dates are converted only when present. Both use the same
                            ' implicit String-to-Date conversion and dd/MM/yyyy rebuild as the
                            ' reference dates, and text that does not parse throws into the Catch.
                            If strDataInizioPeriodo <> "" Then
                                Dim DataLM As Date = strDataInizioPeriodo
                                strDataInizioPeriodo = CStr(DataLM.Day.ToString("00")) & "/" & CStr(DataLM.Month.ToString("00")) & "/" & CStr(DataLM.Year.ToString("0000"))
                            End If
                            If strDataFinePeriodo <> "" Then
                                Dim DataLM As Date = strDataFinePeriodo
                                strDataFinePeriodo = CStr(DataLM.Day.ToString("00")) & "/" & CStr(DataLM.Month.ToString("00")) & "/" & CStr(DataLM.Year.ToString("0000"))
                            End If
                            StrValue = StrValue & vbTab & strDataInizioPeriodo & vbTab & strDataFinePeriodo & vbTab & strPrezzoUnitario
                            StrValue = StrValue & vbTab & strTotale & vbTab & StrPercIVA & vbTab & strTipoScoMag & vbTab & strPercScoMag & vbTab & strImportoScoMag
                            StrValue = StrValue & vbTab & StrNatura & vbTab & StrRateiValue & vbTab & strPrefissoNOME & vbTab & strPrefisso & vbTab & DataMaturazione

                            StrValue = StrValue & vbTab & StrDataMax & vbTab & strData & vbTab & strIBAN & vbTab & strRiferimentoNumero & vbTab & strNomeDenominazione

                            flexLinee.AddItem(StrValue, -1)

                            'DATI BENI / SERVIZI ---------------------------------------------------------------------------------------

                        Next

                        ' L is reset for each body and counts that body's VAT summary rows. The
                        ' payment details further down are added only while L equals 1.
                        L = 0

                        'DATI RIEPILOGO  ---------------------------------------------------------------------------------------
                        For Each DR As clsFatturaXML_Ordinaria_Write._FatturaElettronicaBody._DatiBeniServizi._DatiRiepilogo In .DatiBeniServizi.DatiRiepilogo

                            L += 1
                            strPrefisso = ""

                            ' Variable mapping for the summary loop: strPrefisso holds
                            ' AliquotaIVA, StrStringaOutput SpeseAccessorie, StrProgressivoFile
                            ' Arrotondamento, StrChk ImponibileImporto, StrIndir Imposta,
                            ' strIndirCompleto EsigibilitaIVA, and strAliquotaIVA
                            ' RiferimentoNormativo.
                            If DR.AliquotaIVA IsNot Nothing Then
                                strPrefisso = DR.AliquotaIVA
                            End If

                            StrNatura = ""
                            If DR.Natura IsNot Nothing Then
                                StrNatura = DR.Natura
                            End If
                            StrStringaOutput = ""

                            If DR.SpeseAccessorie IsNot Nothing Then
                                StrStringaOutput = DR.SpeseAccessorie
                            End If

                            StrProgressivoFile = ""
                            If DR.Arrotondamento IsNot Nothing Then
                                StrProgressivoFile = DR.Arrotondamento
                            End If
                            StrChk = ""
                            If DR.ImponibileImporto IsNot Nothing Then
                                StrChk = DR.ImponibileImporto
                            End If
                            StrIndir = ""
                            If DR.Imposta IsNot Nothing Then
                                StrIndir = DR.Imposta
                            End If
                            strIndirCompleto = ""

                            If DR.EsigibilitaIVA IsNot Nothing Then
                                strIndirCompleto = DR.EsigibilitaIVA
                            End If

                            strAliquotaIVA = ""

                            If DR.RiferimentoNormativo IsNot Nothing Then
                                strAliquotaIVA = DR.RiferimentoNormativo
                            End If

                            ' _documentType is emptied just before the test below, so the test
                            ' always passes and the value comes from the current summary row. "I"
                            ' gives "IVA IMMEDIATA", "D" gives "D", and any other value, an empty
                            ' one included, gives "IVA PER CASSA " with its trailing space. After
                            ' the loops it reflects the last summary row of the last body, or
                            ' stays unchanged if no body has summary rows.
                            _documentType = ""

                            With flexIVA
                                ' Each VAT summary becomes an eight-cell row: rate, nature,
                                ' ancillary costs, rounding, taxable amount, tax, chargeability
                                ' and legal reference.
                                .AddItem(strPrefisso & vbTab & StrNatura & vbTab & StrStringaOutput & vbTab & StrProgressivoFile & vbTab & StrChk & vbTab & StrIndir & vbTab & strIndirCompleto & vbTab & strAliquotaIVA, -1)

                                If _documentType = "" Then
                                    _documentType = "IVA PER CASSA "
                                    If strIndirCompleto = "I" Then _documentType = "IVA IMMEDIATA"
                                    If strIndirCompleto = "D" Then _documentType = "D"

                                End If

                            End With


                            'DATI RIEPILOGO --------------------------------------------------------------------------------------------


                            'DATI VEICOLI  ---------------------------------------------------------------------------------------
                            strRecap = .DatiVeicoli.Data

                            ' The vehicle data are read inside the summary loop, so the same
                            ' values are written once per summary row. A body with no summary rows
                            ' never reaches this code or the payment code below. An empty
                            ' registration date leaves its box unchanged.
                            If strRecap <> "" Then
                                Dim DataLM As Date = strRecap
                                strRecap = CStr(DataLM.Day.ToString("00")) & "/" & CStr(DataLM.Month.ToString("00")) & "/" & CStr(DataLM.Year.ToString("0000"))
                                txt_DatiVeicoli_DataImm.Text = strRecap
                            End If


                            txt_DatiVeicoli_TotPercorso.Text = .DatiVeicoli.TotalePercorso
                            'DATI VEICOLI  ---------------------------------------------------------------------------------------------


                            'DATI PAGAMENTO  ---------------------------------------------------------------------------------------

                            For Each DRPag As clsFatturaXML_Ordinaria_Write._FatturaElettronicaBody._DatiPagamento In .DatiPagamento

                                ' The payment blocks are walked once for every summary row. On
                                ' each pass the conditions combo is matched again from index 1 on
                                ' the first four characters, and left at -1 when nothing matches.
                                ' The last matching block therefore decides the selection.
                                strRecap = DRPag.CondizioniPagamento
                                cmb_DatiPag_CondPagamento.SelectedIndex = -1
                                For IntL = 1 To cmb_DatiPag_CondPagamento.Items.Count - 1
                                    strDescr = cmb_DatiPag_CondPagamento.Items(IntL)
                                    If Mid(strDescr, 1, 4) = Trim(strRecap) Then
                                        cmb_DatiPag_CondPagamento.SelectedIndex = IntL
                                        Exit For
                                    End If
                                Next

                                ' Payment details are added only during the first summary row of
                                ' the body. For example, with three summary rows and one block of
                                ' two details, L runs 1, 2 and 3, but flexScadenze gets exactly
                                ' two rows.
                                If L = 1 Then

                                    ' JJ is set to zero for each payment block, so the limit below
                                    ' applies to each block separately, not to the whole file.
                                    Dim JJ As Integer = 0

                                    For Each DP In DRPag.DettaglioPagamento


                                        'DATI PAGAMENTO  ---------------------------------------------------------------------------------------
                                        strRiferimentoNumeroLinea = ""
                                        ' Variable mapping for the payment detail:
                                        ' strRiferimentoNumeroLinea holds Beneficiario, strIdDoc
                                        ' ModalitaPagamento, strDataRifer
                                        ' DataRiferimentoTerminiPagamento and strNumItem
                                        ' GiorniTerminiPagamento. strCodiceCommessaConv holds
                                        ' DataScadenzaPagamento, strCodiceCUP ImportoPagamento and
                                        ' strCodiceCIG CodUfficioPostale. The payee fields go to
                                        ' strPrefisso (NomeQuietanzante), strPrefissoNOME
                                        ' (CognomeQuietanzante), strPrefissoCOGNOME
                                        ' (CFQuietanzante) and strSubValue (TitoloQuietanzante).
                                        If DP.Beneficiario IsNot Nothing Then
                                            strRiferimentoNumeroLinea = DP.Beneficiario
                                        End If

                                        strIdDoc = ""
                                        If DP.ModalitaPagamento IsNot Nothing Then
                                            strIdDoc = DP.ModalitaPagamento
                                        End If

                                        strDataRifer = ""
                                        If DP.DataRiferimentoTerminiPagamento IsNot Nothing Then
                                            strDataRifer = DP.DataRiferimentoTerminiPagamento
                                        End If

                                        strNumItem = ""
                                        If DP.GiorniTerminiPagamento IsNot Nothing Then
                                            strNumItem = DP.GiorniTerminiPagamento
                                        End If

                                        strCodiceCommessaConv = ""
                                        If DP.DataScadenzaPagamento IsNot Nothing Then
                                            strCodiceCommessaConv = DP.DataScadenzaPagamento
                                        End If

                                        strCodiceCUP = ""
                                        If DP.ImportoPagamento IsNot Nothing Then
                                            strCodiceCUP = DP.ImportoPagamento
                                        End If

                                        strCodiceCIG = ""
                                        If DP.CodUfficioPostale IsNot Nothing Then
                                            strCodiceCIG = DP.CodUfficioPostale
                                        End If

                                        strPrefisso = ""
                                        If DP.NomeQuietanzante IsNot Nothing Then
                                            strPrefisso = DP.NomeQuietanzante
                                        End If

                                        strPrefissoNOME = ""
                                        If DP.CognomeQuietanzante IsNot Nothing Then
                                            strPrefissoNOME = DP.CognomeQuietanzante
                                        End If

                                        strPrefissoCOGNOME = ""
                                        If DP.CFQuietanzante IsNot Nothing Then
                                            strPrefissoCOGNOME = DP.CFQuietanzante
                                        End If


                                        strSubValue = ""
                                        If DP.TitoloQuietanzante IsNot Nothing Then
                                            strSubValue = DP.TitoloQuietanzante
                                        End If

                                        strDescrizione = ""
                                        If DP.IstitutoFinanziario IsNot Nothing Then
                                            strDescrizione = DP.IstitutoFinanziario
                                        End If

                                        strIBAN = ""
                                        If DP.IBAN IsNot Nothing Then
                                            strIBAN = DP.IBAN
                                        End If

                                        strAliquotaIVA = ""
                                        If DP.ABI IsNot Nothing Then
                                            strAliquotaIVA = DP.ABI
                                        End If

                                        ' In the same mapping, strDescrizione holds
                                        ' IstitutoFinanziario, strAliquotaIVA ABI, StrPercIVA CAB
                                        ' and strTotale BIC. StrRateiValue holds the early-payment
                                        ' discount, strData its deadline, strTipoScoMag the late
                                        ' penalty, StrChk the penalty start date, and StrIndir
                                        ' CodicePagamento.
                                        StrPercIVA = ""
                                        If DP.CAB IsNot Nothing Then
                                            StrPercIVA = DP.CAB
                                        End If

                                        strTotale = ""
                                        If DP.BIC IsNot Nothing Then
                                            strTotale = DP.BIC
                                        End If

                                        StrRateiValue = ""
                                        If DP.ScontoPagamentoAnticipato IsNot Nothing Then
                                            StrRateiValue = DP.ScontoPagamentoAnticipato
                                        End If

                                        strData = ""
                                        If DP.DataLimitePagamentoAnticipato IsNot Nothing Then
                                            strData = DP.DataLimitePagamentoAnticipato
                                        End If

                                        strTipoScoMag = ""
                                        If DP.PenalitaPagamentiRitardati IsNot Nothing Then
                                            strTipoScoMag = DP.PenalitaPagamentiRitardati
                                        End If

                                        StrChk = ""
                                        If DP.DataDecorrenzaPenale IsNot Nothing Then
                                            StrChk = DP.DataDecorrenzaPenale
                                        End If

                                        StrIndir = ""
                                        If DP.CodicePagamento IsNot Nothing Then
                                            StrIndir = DP.CodicePagamento
                                        End If

                                        ' Only details that carry a due date are counted. A detail
                                        ' without a due date is added without raising JJ.
                                        If strCodiceCommessaConv <> "" Then JJ += 1

                                        With flexScadenze

                                            ' Once the eleventh dated detail is reached, JJ stays
                                            ' above 10. Every later detail of the block, dated or
                                            ' not, then shows the message and is skipped while the
                                            ' loop goes on. For example, twelve dated details give
                                            ' ten rows and two messages.
                                            If JJ > 10 Then

                                                MsgBox("ATTENZIONE ! IL TRACCIATO NON PREVEDE PIÙ DI 10 SCADENZE, HAI INSERITO " & Str(JJ) & " SCADENZE, IMPOSSIBILE PROSEGUIRE !", MsgBoxStyle.Critical, "Stop")

                                            Else


                                                If strCodiceCommessaConv <> "" Then

                                                    ' The due date, terms reference date, early-payment
                                                    ' deadline and penalty start date are each converted
                                                    ' to dd/MM/yyyy only when not empty. Any of them
                                                    ' that does not parse throws into the Catch.
                                                    Dim DataLM As Date = strCodiceCommessaConv
                                                    strCodiceCommessaConv = CStr(DataLM.Day.ToString("00")) & "/" & CStr(DataLM.Month.ToString("00")) & "/" & CStr(DataLM.Year.ToString("0000"))

                                                End If

                                                If strDataRifer <> "" Then

                                                    Dim DataLM As Date = strDataRifer
                                                    strDataRifer = CStr(DataLM.Day.ToString("00")) & "/" & CStr(DataLM.Month.ToString("00")) & "/" & CStr(DataLM.Year.ToString("0000"))

                                                End If

                                                If strData <> "" Then

                                                    Dim DataLM As Date = strData
                                                    strData = CStr(DataLM.Day.ToString("00")) & "/" & CStr(DataLM.Month.ToString("00")) & "/" & CStr(DataLM.Year.ToString("0000"))

                                                End If

                                                If StrChk <> "" Then

                                                    Dim DataLM As Date = StrChk
                                                    StrChk = CStr(DataLM.Day.ToString("00")) & "/" & CStr(DataLM.Month.ToString("00")) & "/" & CStr(DataLM.Year.ToString("0000"))

                                                End If

                                                ' A non-empty payment mode is expanded to the first
                                                ' _textArray1 element whose first four characters
                                                ' equal it exactly. A code that matches no element,
                                                ' or that is not four characters long, stays as
                                                ' read.
                                                stripo = strIdDoc.Trim
                                                If stripo <> "" Then
                                                    For i = 0 To UBound(_textArray1, 1)
                                                        If stripo = Mid(_textArray1(i), 1, 4) Then
                                                            stripo = _textArray1(i)
                                                            Exit For
                                                        End If
                                                    Next
                                                End If


                                                ' The payment row has 21 cells. The first eleven are
                                                ' mode, due date, amount, institution, IBAN, ABI,
                                                ' CAB, BIC, terms reference date, terms days and
                                                ' post-office code. Then come early-payment discount
                                                ' and deadline, penalty, penalty start, payment code
                                                ' and beneficiary. Last are payee surname, first
                                                ' name, tax code and title.
                                                strRigaScadenza = stripo & vbTab & strCodiceCommessaConv & vbTab & strCodiceCUP & vbTab & strDescrizione & vbTab & strIBAN
                                                strRigaScadenza = strRigaScadenza & vbTab & strAliquotaIVA & vbTab & StrPercIVA & vbTab & strTotale & vbTab & strDataRifer & vbTab & strNumItem & vbTab & strCodiceCIG
                                                strRigaScadenza = strRigaScadenza & vbTab & StrRateiValue & vbTab & strData & vbTab & strTipoScoMag & vbTab & StrChk
                                                strRigaScadenza = strRigaScadenza & vbTab & StrIndir & vbTab & strRiferimentoNumeroLinea & vbTab & strPrefissoNOME
                                                strRigaScadenza = strRigaScadenza & vbTab & strPrefisso & vbTab & strPrefissoCOGNOME & vbTab & strSubValue
                                                .AddItem(strRigaScadenza, -1)

                                            End If

                                        End With

                                    Next


                                End If

                            Next

                            'DATI PAGAMENTO  ---------------------------------------------------------------------------------------

                        Next




                    End With
                Next

            End If


            ' The frames and invoice rows are refreshed whenever no exception occurred, including
            ' when the reader returned an error. In that case the grids are empty and the other
            ' fields keep their earlier values.
            UpdateFrameVisibility()

            ' The delivery-note and discount sections are switched on when their grid holds at
            ' least one row. The check boxes are never cleared here, so an earlier load's checked
            ' state remains when the grid is empty.
            If Me.flexDDT.RowCount - 1 >= 0 Then
                Me.chkShowDatiDDT.Checked = True
            End If

            If Me.flexScontoMagg.RowCount - 1 >= 0 Then
                Me.chkShowScontoMagg.Checked = True
            End If
            ' BuildInvoiceRows runs before the error check below, so it sees the grids as filled
            ' by this call even when the method is about to return False.
            BuildInvoiceRows()

            ' A reader error is reported only after the refresh above, and it turns the result
            ' into False.
            If Errore <> "" Then
                MsgBox(Errore, MsgBoxStyle.Critical, "Errore nella lettura del documento da XML !")
                Return False
            End If

        Catch ex As Exception

            ' Any exception thrown while filling, such as a date string that does not convert,
            ' lands here. The fields and grids keep what was filled up to that point, the refresh
            ' calls above are skipped, and the method returns False.
            MsgBox(ex.Message, MsgBoxStyle.Critical, "Errore nella lettura del documento da XML !")
            Return False

        End Try


        ' True is reached only when the reader reported no error and no exception occurred.
        ' Skipped payment details past the tenth dated one do not change the result.
        Return True

    End Function


End Class


End Namespace
