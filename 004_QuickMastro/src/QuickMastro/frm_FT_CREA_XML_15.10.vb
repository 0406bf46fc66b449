' Builds a simplified electronic invoice in memory from this form's state. CreaXML_SEMPLIFICATA
' copies text boxes, combo boxes, check boxes, the _textValue and _flag fields, the flexLinee grid
' rows and _fileBytes into the clsFatturaXML_Semplificata_Write object the caller passes in. The
' header is filled first: transmission data, seller, buyer and issuing subject. Then one body is
' built with the document data, optional credit note references, one entry per filled grid row and
' at most one attachment, and appended to the object's body list. Most optional blocks are written
' only when a key field is non-blank, so blank input leaves those properties as the object already
' had them.
Imports System.Math
Imports System.Text.RegularExpressions.Regex
Imports System.Xml.Serialization
Imports Microsoft.VisualBasic.FileIO

Namespace QuickMastro
Partial Public Class frm_FT_CREA_XML_15
    Inherits Form

    ''' <summary>
    ''' Fills ftXML in place; it reads no parameters other than ftXML, taking everything else from
    ''' controls and fields, so these must be loaded before the call.
    ''' </summary>
    Public Sub CreaXML_SEMPLIFICATA(ByRef ftXML As clsFatturaXML_Semplificata_Write)

        ' The same "FSM12" literal is written as versione here and as FormatoTrasmissione below,
        ' so a change to one should be made to both.
        ftXML.versione = "FSM12"
        ftXML.FatturaElettronicaHeader.DatiTrasmissione.IdTrasmittente.IdPaese = txt_DatiTrasm_CodicePaese.Text
        ' Padding with 28 spaces and taking characters 1 to 28 caps the code at 28 characters, and
        ' Trim then drops the padding: "ABC" stays "ABC", while a 30-character entry keeps only
        ' its first 28.
        ftXML.FatturaElettronicaHeader.DatiTrasmissione.IdTrasmittente.IdCodice = Trim(Mid(txt_DatiTrasm_IdUni.Text & Space(28), 1, 28))
        ftXML.FatturaElettronicaHeader.DatiTrasmissione.ProgressivoInvio = txt_DatiTrasm_Progressivo.Text

        ftXML.FatturaElettronicaHeader.DatiTrasmissione.FormatoTrasmissione = "FSM12"
        ' The recipient code is forced to upper case, so "abc1234" is stored as "ABC1234".
        ftXML.FatturaElettronicaHeader.DatiTrasmissione.CodiceDestinatario = cmb_DatiTrasm_CodUfficioAmm.Text.ToUpper
        ftXML.FatturaElettronicaHeader.DatiTrasmissione.PECDestinatario = txtEmailPECDestinatario.Text.Trim

        If OptionSoggPrivato.Checked Then
            If (Trim(txtEmailPECDestinatario.Text) <> "") Then
                ftXML.FatturaElettronicaHeader.DatiTrasmissione.PECDestinatario = txtEmailPECDestinatario.Text.Trim
            End If
        End If

        ftXML.FatturaElettronicaHeader.CedentePrestatore.IdFiscaleIVA.IdPaese = txt_CedPre_IdPaese.Text.Trim
        ftXML.FatturaElettronicaHeader.CedentePrestatore.IdFiscaleIVA.IdCodice = txt_CedPre_CodId.Text.Trim
        If (2 > 1) Then
            ' The seller's fiscal code is optional and written trimmed; the VAT id above is always
            ' written, even when blank.
            If (Trim(txt_CedPre_CodFiscale.Text) <> "") Then ftXML.FatturaElettronicaHeader.CedentePrestatore.CodiceFiscale = txt_CedPre_CodFiscale.Text.Trim
            ' A company name wins over a person's name: Nome and Cognome are used only when
            ' Denominazione is blank, and Cognome is then written even if empty.
            If (Trim(txt_CedPre_DenominazContrib.Text) <> "") Then
                ftXML.FatturaElettronicaHeader.CedentePrestatore.Denominazione = txt_CedPre_DenominazContrib.Text.Trim
            Else
                If (Trim(txt_CedPre_NomeContrib.Text) <> "") Then ftXML.FatturaElettronicaHeader.CedentePrestatore.Nome = txt_CedPre_NomeContrib.Text.Trim
                ftXML.FatturaElettronicaHeader.CedentePrestatore.Cognome = txt_CedPre_CognomeContrib.Text.Trim
            End If

            ' Only the first four characters of the combo text are kept, so an entry whose text
            ' starts with a four-character code followed by a description stores just the code.
            If (Trim(cmb_DatiTrasm_RegimeFiscale.Text) <> "") Then ftXML.FatturaElettronicaHeader.CedentePrestatore.RegimeFiscale = Mid(cmb_DatiTrasm_RegimeFiscale.Text, 1, 4)
            ' The whole Sede block depends on the address; without it number, postcode, town,
            ' province and country are not written even if filled. These values are not trimmed.
            If (Trim(txt_CedPre_Indirizzo.Text) <> "") Then
                ftXML.FatturaElettronicaHeader.CedentePrestatore.Sede.Indirizzo = txt_CedPre_Indirizzo.Text
                If (Trim(txt_CedPre_NumCivico.Text) <> "") Then ftXML.FatturaElettronicaHeader.CedentePrestatore.Sede.NumeroCivico = txt_CedPre_NumCivico.Text
                If (Trim(txt_CedPre_CAP.Text) <> "") Then ftXML.FatturaElettronicaHeader.CedentePrestatore.Sede.CAP = txt_CedPre_CAP.Text
                If (Trim(txt_CedPre_Comune.Text) <> "") Then ftXML.FatturaElettronicaHeader.CedentePrestatore.Sede.Comune = txt_CedPre_Comune.Text
                If (Trim(txt_CedPre_Prov.Text) <> "") Then ftXML.FatturaElettronicaHeader.CedentePrestatore.Sede.Provincia = txt_CedPre_Prov.Text
                If (Trim(txt_CedPre_Nazione.Text) <> "") Then ftXML.FatturaElettronicaHeader.CedentePrestatore.Sede.Nazione = txt_CedPre_Nazione.Text
            End If

            ' The permanent establishment block is keyed on _textValue18; postcode, town and
            ' province are then written even when blank, while house number and country are
            ' optional.
            If (Trim(_textValue18) <> "") Then
                ftXML.FatturaElettronicaHeader.CedentePrestatore.StabileOrganizzazione.Indirizzo = _textValue18
                If (Trim(_textValue19) <> "") Then ftXML.FatturaElettronicaHeader.CedentePrestatore.StabileOrganizzazione.NumeroCivico = _textValue19
                ftXML.FatturaElettronicaHeader.CedentePrestatore.StabileOrganizzazione.CAP = _textValue20
                ftXML.FatturaElettronicaHeader.CedentePrestatore.StabileOrganizzazione.Comune = _textValue21
                ftXML.FatturaElettronicaHeader.CedentePrestatore.StabileOrganizzazione.Provincia = _textValue22
                If (Trim(_textValue23) <> "") Then ftXML.FatturaElettronicaHeader.CedentePrestatore.StabileOrganizzazione.Nazione = _textValue23
            End If

            ' The REA block needs both a number and an office.
            If (Trim(txt_CedPre_NumREA.Text) <> "") And (Trim(txt_CedPre_ProvREA.Text) <> "") Then
                ' Office and number are stored untrimmed, as typed.
                ftXML.FatturaElettronicaHeader.CedentePrestatore.IscrizioneREA.Ufficio = txt_CedPre_ProvREA.Text
                ftXML.FatturaElettronicaHeader.CedentePrestatore.IscrizioneREA.NumeroREA = txt_CedPre_NumREA.Text

                ' SocioUnico is written only with a share capital; StatoLiquidazione always goes
                ' with the REA data.
                If (Trim(txt_CedPre_CapitaleSociale.Text) <> "") Then
                    ftXML.FatturaElettronicaHeader.CedentePrestatore.IscrizioneREA.CapitaleSociale = txt_CedPre_CapitaleSociale.Text
                    ' Without the check box the value defaults to "TM"; checked gives "SU".
                    Dim strSocio_Unico As String = "TM"
                    If chk_CedPre_SocioUnico.Checked Then strSocio_Unico = "SU"
                    ftXML.FatturaElettronicaHeader.CedentePrestatore.IscrizioneREA.SocioUnico = strSocio_Unico
                End If
                Dim strStatoLiquidaz As String = "LN"
                ' The test is on CheckState, so only a fully checked box gives "LS"; unchecked and
                ' indeterminate both give "LN".
                If chk_CedPre_InLiquidaz.CheckState = CheckState.Checked Then strStatoLiquidaz = "LS"
                ftXML.FatturaElettronicaHeader.CedentePrestatore.IscrizioneREA.StatoLiquidazione = strStatoLiquidaz
            End If

            ' Any one of the representative's name, surname or VAT code opens the block.
            If (Trim(_textValue27) <> "") Or (Trim(_textValue28) <> "") Or (Trim(_textValue25) <> "") Then
                If (Trim(_textValue25) <> "") Then
                    ' The country comes from _textValue24 without its own check; it is written
                    ' only alongside a non-blank code in _textValue25.
                    ftXML.FatturaElettronicaHeader.CedentePrestatore.RappresentanteFiscale.IdFiscaleIVA.IdPaese = _textValue24
                    ftXML.FatturaElettronicaHeader.CedentePrestatore.RappresentanteFiscale.IdFiscaleIVA.IdCodice = _textValue25
                End If
                ' Same precedence as for the seller: a company name suppresses Nome and Cognome.
                If (Trim(_textValue27) <> "") Then
                    ftXML.FatturaElettronicaHeader.CedentePrestatore.RappresentanteFiscale.Denominazione = _textValue27
                Else
                    If (Trim(_textValue29) <> "") Then ftXML.FatturaElettronicaHeader.CedentePrestatore.RappresentanteFiscale.Nome = _textValue29
                    ftXML.FatturaElettronicaHeader.CedentePrestatore.RappresentanteFiscale.Cognome = _textValue28
                End If
            End If
        End If

        If (2 > 1) Then
            If (Trim(txt_Cess_CodIdentificativo.Text) <> "") Then
                ' The buyer's VAT id pair is written only when the code is non-blank; the country
                ' box alone is ignored.
                ftXML.FatturaElettronicaHeader.CessionarioCommittente.IdentificativiFiscali.IdFiscaleIVA.IdPaese = txt_Cess_CodPaese.Text
                ftXML.FatturaElettronicaHeader.CessionarioCommittente.IdentificativiFiscali.IdFiscaleIVA.IdCodice = txt_Cess_CodIdentificativo.Text
            End If
            If (Trim(txt_Cess_CodFiscale.Text) <> "") Then ftXML.FatturaElettronicaHeader.CessionarioCommittente.IdentificativiFiscali.CodiceFiscale = txt_Cess_CodFiscale.Text
            If (Trim(txt_Cess_Denominaz.Text) <> "") Then
                ftXML.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.Denominazione = txt_Cess_Denominaz.Text
            Else
                If (Trim(txt_Cess_Nome.Text) <> "") Then ftXML.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.Nome = txt_Cess_Nome.Text
                ftXML.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.Cognome = txt_Cess_Cognome.Text
            End If
            ' Address, postcode and town are always written, even when blank, while number,
            ' province and country are skipped when blank.
            ftXML.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.Sede.Indirizzo = txt_Cess_Indirizzo.Text
            If (Trim(txt_Cess_NumCivico.Text) <> "") Then ftXML.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.Sede.NumeroCivico = txt_Cess_NumCivico.Text
            ftXML.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.Sede.CAP = txt_Cess_CAP.Text
            ftXML.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.Sede.Comune = txt_Cess_Comune.Text
            If (Trim(txt_Cess_Prov.Text) <> "") Then ftXML.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.Sede.Provincia = txt_Cess_Prov.Text
            If (Trim(txt_Cess_Nazione.Text) <> "") Then ftXML.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.Sede.Nazione = txt_Cess_Nazione.Text

            ' Mirrors the seller's establishment block, using _textValue7 to _textValue12 for the
            ' buyer.
            If (Trim(_textValue7) <> "") Then
                ftXML.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.StabileOrganizzazione.Indirizzo = _textValue7
                If (Trim(_textValue8) <> "") Then ftXML.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.StabileOrganizzazione.NumeroCivico = _textValue8
                ftXML.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.StabileOrganizzazione.CAP = _textValue9
                ftXML.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.StabileOrganizzazione.Comune = _textValue10
                ftXML.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.StabileOrganizzazione.Provincia = _textValue11
                If (Trim(_textValue12) <> "") Then ftXML.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.StabileOrganizzazione.Nazione = _textValue12
            End If

            ' Mirrors the seller's representative logic, using _textValue13 to _textValue17, with
            ' _textValue14 as the code that gates the VAT id.
            If (Trim(_textValue15) <> "") Or (Trim(_textValue16) <> "") Or (Trim(_textValue14) <> "") Then
                If (Trim(_textValue14) <> "") Then
                    ftXML.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.RappresentanteFiscale.IdFiscaleIVA.IdPaese = _textValue13
                    ftXML.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.RappresentanteFiscale.IdFiscaleIVA.IdCodice = _textValue14
                End If
                If (Trim(_textValue15) <> "") Then
                    ftXML.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.RappresentanteFiscale.Denominazione = _textValue15
                Else
                    If (Trim(_textValue17) <> "") Then ftXML.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.RappresentanteFiscale.Nome = _textValue17
                    ftXML.FatturaElettronicaHeader.CessionarioCommittente.AltriDatiIdentificativi.RappresentanteFiscale.Cognome = _textValue16
                End If
            End If
        End If


        ' SoggettoEmittente is set only when _flag1 is on, as "CC" by default or "TZ" when _flag2
        ' is also on.
        If _flag1 Then
            Dim strSoggEmittente As String = "CC"
            If _flag2 Then strSoggEmittente = "TZ"
            ftXML.FatturaElettronicaHeader.SoggettoEmittente = strSoggEmittente
        End If

        ' ============== DATI GENERALI DOCUMENTO ====================================

        Dim FatturaElettr_Body = New clsFatturaXML_Semplificata_Write._FatturaElettronicaBody

        ' Like the tax regime, the document type keeps the first four characters of the combo
        ' text.
        FatturaElettr_Body.DatiGenerali.DatiGeneraliDocumento.TipoDocumento = Mid(cmb_TipoDocumento.Text, 1, 4)
        If (Trim(txt_DatiGen_Divisa.Text) <> "") Then FatturaElettr_Body.DatiGenerali.DatiGeneraliDocumento.Divisa = txt_DatiGen_Divisa.Text
        ' The date box text is passed through AmountTools.AppHelpers.FormatDate before storing; a
        ' blank box leaves Data unset.
        If (Trim(txt_DatiGen_DataDoc.Text) <> "") Then FatturaElettr_Body.DatiGenerali.DatiGeneraliDocumento.Data = AmountTools.AppHelpers.FormatDate(txt_DatiGen_DataDoc.Text)
        If (Trim(txt_DatiGen_NumDoc.Text) <> "") Then FatturaElettr_Body.DatiGenerali.DatiGeneraliDocumento.Numero = txt_DatiGen_NumDoc.Text

        Dim vstrBolloVirtuale As String = ""
        If chkBolloVirtuale.Checked Then
            vstrBolloVirtuale = "SI"
        End If

        ' BolloVirtuale is written only as "SI"; an unchecked box leaves it unset rather than
        ' writing a negative value.
        If vstrBolloVirtuale <> "" Then
            FatturaElettr_Body.DatiGenerali.DatiGeneraliDocumento.BolloVirtuale = vstrBolloVirtuale
        End If

        ' Correction references are added only for types whose text starts with "TD04", and only
        ' when the corrected document number is filled; the date goes through FormatDate even if
        ' its box is blank.
        If cmb_TipoDocumento.Text.StartsWith("TD04") Then
            ' NOTA DI CREDITO
            If (Trim(txtNumDoc_Rettificato.Text) <> "") Then
                FatturaElettr_Body.DatiGenerali.DatiFatturaRettificata.NumeroFR = Trim(txtNumDoc_Rettificato.Text)
                FatturaElettr_Body.DatiGenerali.DatiFatturaRettificata.DataFR = AmountTools.AppHelpers.FormatDate(txtDataFT_Rettificata.Text)
                FatturaElettr_Body.DatiGenerali.DatiFatturaRettificata.ElementiRettificati = Trim(txtElementi_Rettificati.Text)
            End If
        End If

        ' ============== DATI BENI E SERVIZI FATTURATI ==============================
        Dim intLin As Long
        With flexLinee
            ' Rows are read from index 0 to RowCount - 1, and a row is used only when column 0 is
            ' non-blank; that value becomes the line Index.
            If ((.RowCount - 1) >= 0) Then
                For intLin = 0 To .RowCount - 1
                    If (Trim(.TextMatrix(intLin, 0)) <> "") Then

                        Dim FatturaElettr_Body_DatiBeniServizi = New clsFatturaXML_Semplificata_Write._FatturaElettronicaBody._DatiBeniServizi
                        FatturaElettr_Body_DatiBeniServizi.Index = Trim(.TextMatrix(intLin, 0))

                        Dim strTMP_DescrizioneASCII As String
                        If (Trim(.TextMatrix(intLin, 2)) <> "") Then
                            strTMP_DescrizioneASCII = CleanString(.TextMatrix(intLin, 2)).Trim
                            ' A cleaned description over 1000 characters is written back into the
                            ' grid cell cut to 1000, so the grid itself changes and the next read
                            ' of the cell sees the shorter text.
                            If Len(strTMP_DescrizioneASCII) > 1000 Then
                                .TextMatrix(intLin, 2) = Mid(strTMP_DescrizioneASCII, 1, 1000)
                            End If

                            ' CleanString is applied again to the cell, which for short
                            ' descriptions still holds the text as typed.
                            FatturaElettr_Body_DatiBeniServizi.Descrizione = CleanString(.TextMatrix(intLin, 2))
                        End If

                        ' The goods amount is read from column 8, and only when column 7 is
                        ' non-blank; otherwise it stays "0.00".
                        Dim strImportoMerce As String = "0.00"
                        If (Trim(.TextMatrix(intLin, 7)) <> "") Then
                            strImportoMerce = Trim(.TextMatrix(intLin, 8))
                        End If

                        ' VAT is computed only when column 9 has a rate; when column 13 holds a
                        ' Natura code the rate is forced to "0.00", giving zero tax.
                        If (CleanString(.TextMatrix(intLin, 9)) <> "") Then
                            If (CleanString(.TextMatrix(intLin, 13)) = "") Then
                                FatturaElettr_Body_DatiBeniServizi.DatiIVA.Aliquota = Trim(.TextMatrix(intLin, 9))
                            Else
                                FatturaElettr_Body_DatiBeniServizi.DatiIVA.Aliquota = "0.00"
                            End If

                            ' Tax is rate / 100 times amount, rounded to four decimals: rate 22 on
                            ' 10.33 gives 0.22 * 10.33 = 2.2726. Val reads "." as the decimal
                            ' separator.
                            Dim decImpostaNON_RIMistata As Decimal = Math.Round(((Val(FatturaElettr_Body_DatiBeniServizi.DatiIVA.Aliquota) / 100) * Val(strImportoMerce)), 4)
                            FatturaElettr_Body_DatiBeniServizi.DatiIVA.Imposta = AmountTools.AppHelpers.FormatNumber(Str(decImpostaNON_RIMistata))
                        End If

                        ' Importo is the goods amount plus the tax just computed, so 10.33 with
                        ' 2.2726 tax gives 12.6026 before FormatNumber; with a Natura code it
                        ' equals the goods amount.
                        FatturaElettr_Body_DatiBeniServizi.Importo = AmountTools.AppHelpers.FormatNumber(Str(Val(strImportoMerce) + Val(FatturaElettr_Body_DatiBeniServizi.DatiIVA.Imposta)).Trim)

                        If CleanString(.TextMatrix(intLin, 13)) <> "" Then
                            ' The Natura code is cut to at most its first four characters.
                            FatturaElettr_Body_DatiBeniServizi.Natura = CleanString(Mid(.TextMatrix(intLin, 13) & Space(4), 1, 4))
                        End If

                        If (CleanString(.TextMatrix(intLin, 18)) <> "") Then
                            ' The regulatory reference is cut to at most its first 20 characters.
                            FatturaElettr_Body_DatiBeniServizi.RiferimentoNormativo = CleanString(Mid(.TextMatrix(intLin, 18) & Space(20), 1, 20))
                        End If


                        ' Entries are added in grid order, one for each row that passed the column
                        ' 0 test.
                        FatturaElettr_Body.DatiBeniServizi.Add(FatturaElettr_Body_DatiBeniServizi)
                    End If
                Next
            End If
        End With


        ' At most one attachment is added, and only when a file name is entered.
        If (Trim(txt_Allegato_NomeFile.Text) <> "") Then

            Dim strTMP_Est As String = UCase(Trim(GetFileExtension(txt_Allegato_NomeFile.Text)))

            Dim FatturaElettr_Body_Attach = New clsFatturaXML_Semplificata_Write._FatturaElettronicaBody._Allegati
            FatturaElettr_Body_Attach.NomeAttachment = txt_Allegato_NomeFile.Text
            ' Of the listed extensions only ZIP changes anything here, by setting
            ' AlgoritmoCompressione to "ZIP".
            If (strTMP_Est = "PDF" Or
                strTMP_Est = "JPG" Or strTMP_Est = "JPEG" Or
                strTMP_Est = "GIF" Or
                strTMP_Est = "ZIP" Or
                strTMP_Est = "TIFF" Or
                strTMP_Est = "TIF") Then
                If strTMP_Est = "ZIP" Then FatturaElettr_Body_Attach.AlgoritmoCompressione = strTMP_Est
            End If
            ' FormatoAttachment takes any non-blank extension in upper case, including ones
            ' outside the list above.
            If (strTMP_Est <> "") Then
                FatturaElettr_Body_Attach.FormatoAttachment = strTMP_Est
            End If
            If (Trim(txt_Allegato_Descrizione.Text) <> "") Then

                FatturaElettr_Body_Attach.DescrizioneAttachment = txt_Allegato_Descrizione.Text
            End If

            Dim streamPDF As String
            ' The content comes from _fileBytes, not from the path in the text box, so whatever
            ' loads the file must keep _fileBytes matched with txt_Allegato_NomeFile.
            streamPDF = ConvertFileToBase64(_fileBytes)
            FatturaElettr_Body_Attach.Attachment = streamPDF

            FatturaElettr_Body.Allegati.Add(FatturaElettr_Body_Attach)
        End If

        ' Each call appends one more body, so calling twice on the same object yields two bodies;
        ' header fields assigned here are overwritten, and those skipped keep earlier values.
        ftXML.FatturaElettronicaBody.Add(FatturaElettr_Body)


    End Sub

End Class
End Namespace
