' Loads a previously written certification text file back into the form. The whole file is read
' and split into lines, and each line is routed by its first character to one of four record
' handlers. Two handlers read header data from fixed character positions. The other two fetch
' fields by key and, besides filling text boxes, append one tab-separated row per line to
' flexAnagrafica or flexLavAutonomi. The form's controls also carry state between records: the
' year one record writes later decides whether an extra amount is read, and the employee tax code
' last shown is matched against later lines.
Imports System.IO

Namespace CertificationForms
Partial Class CertificationForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The path is used as given and must name an existing file of at least four characters. No
    ''' error is caught here, so a missing file or a read failure reaches the caller after the form
    ''' has already been partly reset.
    ''' </summary>
    Public Sub LoadCertificationFile(percorsoEsatto As String)

        FlagThree = True
        FlagOne = True

        ' Both buttons are hidden at the start, and nothing in this method makes them visible
        ' again.
        cmdFileEntratel.Visible = False
        cmdStampaCU.Visible = False

        ' These run before any line is parsed because the loop below only appends rows to
        ' flexAnagrafica and flexLavAutonomi and never removes any, so any clearing has to happen
        ' here.
        ClearDependentFields()
        InitializeGrids()

        ' This requester field is blanked, and no record handled below writes it back.
        txtCodFiscRichiede_CT.Text = ""

        Dim strTipoRecord, strDatiRichiedente As String

        Dim lngPosizFileEntratel, lngLunghezzaNomeFileEntratel As Long
        Dim strNomeFileEntratel, strNomeFileEntratelNoEst As String

        Dim ProtSost As String

        Dim intAnnoCU As Integer

        Dim DENOM_SOS_NUOVO, strTipologia_Modello As String
        Dim Tipologia, PresentazioneModello, EventiEccez, strFirmaComunicazione, strPredisposizioneModello, cTemp, strFirmaIntermediario As String
        Dim strSesso, strStatoEstero As String

        strNomeFileEntratel = percorsoEsatto

        ' Length minus four gives the index of the last character before the final four. For
        ' example, "C:\a.txt" has length 8, giving 4. A path shorter than four characters gives a
        ' negative length, which makes Mid on the next line raise an error.
        lngLunghezzaNomeFileEntratel = Len(strNomeFileEntratel) - 4

        ' The path is cut before its last four characters and the two pieces are joined again, so
        ' for any path of four or more characters the result equals percorsoEsatto: "C:\a.txt"
        ' becomes "C:\a" & ".txt".
        strNomeFileEntratelNoEst = Mid(strNomeFileEntratel, 1, lngLunghezzaNomeFileEntratel) & Mid(strNomeFileEntratel, lngLunghezzaNomeFileEntratel + 1, 4)

        ' FileLen raises an error when the file does not exist, so a wrong path stops the load
        ' here, before the file is read.
        lngPosizFileEntratel = FileLen(strNomeFileEntratelNoEst)

        ' The whole file is read into memory at once, with no encoding argument, so
        ' File.ReadAllText assumes UTF-8 unless a byte order mark says otherwise.
        Dim content As String = File.ReadAllText(strNomeFileEntratelNoEst)
        ' Lines are handled strictly in file order. This matters because later handlers read
        ' values that earlier handlers left in the form's controls.
        Dim lines() As String = content.Split(Environment.NewLine)

        For Each line In lines

            ' Only the first character selects the handler. The four tests below are independent
            ' Ifs, so a line whose first character matches none of them is ignored. Mid on an
            ' empty line returns an empty string rather than failing.
            strTipoRecord = Mid(line, 1, 1)

            If strTipoRecord = Resources2.StringTable.GetString2(46) Then

                ' Characters 16 to 20 are taken and trimmed. Because trimming happens first,
                ' leading blanks shift which characters the next line reads as the year.
                strDatiRichiedente = Trim(Mid(line, 16, 5))

                ' Characters 4 and 5 of the trimmed value are read, so "XYZ24" gives 24. Val stops
                ' at the first non-numeric character and yields 0 when none is numeric.
                intAnnoCU = Val(Mid(strDatiRichiedente, 4, 2))

                ' The shown year is the one before the encoded one: 24 becomes "2023", 5 becomes
                ' "2004", and 0 gives "20-01". The Val test in the fourth handler reads this text
                ' box, so this record must come before those lines to count.
                txtAnnoCU.Text = "20" & (intAnnoCU - 1).ToString("00")

            End If

            If strTipoRecord = Resources2.StringTable.GetString2(52) Then

                ' Every field in this handler is read from a fixed 1-based character position. Mid
                ' returns an empty string when the line is shorter than the start position, so a
                ' truncated line blanks the later fields instead of raising an error.
                txtCodFiscaleSosti.Text = Trim(Mid(line, 2, 16)) 'CODICE FISCALE SOSTITUTO
                PresentazioneModello = Trim(Mid(line, 74, 16)) 'ID COMUNICAZIONE
                Tipologia = Mid(line, 91, 1)
                strPredisposizioneModello = Mid(line, 92, 1)
                EventiEccez = Trim(Mid(line, 309, 1))

                ' Ord is checked first as the default, and the two tests then override it, with
                ' Sost applied last when both flags are "A". The third handler sets the same
                ' options from its own field, so when both records appear, the later line in the
                ' file decides.
                OptTipologiaOrd.Checked = True
                If Tipologia = "A" Then OptTipologiaAnnulla.Checked = True
                If strPredisposizioneModello = "A" Then OptTipologiaSost.Checked = True

                txtEventiEccezionali.Text = EventiEccez

                txtDenominazioneSostituto.Text = Trim(Mid(line, 93, 24)) 'COGNOME SOSTITUTO
                txtNomeSostituto.Text = Trim(Mid(line, 117, 20))
                ' A non-blank 60-character denomination at position 137 replaces the 24-character
                ' surname read just above, so the longer field wins whenever it is filled.
                DENOM_SOS_NUOVO = Trim(Mid(line, 137, 60))
                If Trim(DENOM_SOS_NUOVO) <> "" Then txtDenominazioneSostituto.Text = DENOM_SOS_NUOVO

                txtEmailSostituto.Text = Trim(Mid(line, 197, 100))
                txtTelefonoSostituto.Text = Trim(Mid(line, 297, 12))

                txtCodFiscaleSoggCom.Text = Trim(Mid(line, 310, 16))                    'CODICE FISCALE SOGGETTO COMUNICANTE
                txtCodCaricaSoggCom.Text = Trim(Mid(line, 326, 2))                      'CODICE CARICA
                txtCognomeSoggCom.Text = Trim(Mid(line, 328, 24))                       'COGNOME
                txtNomeSoggCom.Text = Trim(Mid(line, 352, 20))                          'NOME

                txtCodFiscSocDichiarante.Text = Trim(Mid(line, 372, 11))                'CODICE FISCALE SOCIETA DICHIARANTE
                txtNumCertLavAutonomo.Text = Trim(Mid(line, 402, 8))                    'NUMERO CERTIFICATO

                ' This value is not trimmed, so a blank position shows as a single space.
                txtQuadroCT.Text = Mid(line, 410, 1)                                    'SEGNALAZIONE QUADRO

                strFirmaComunicazione = Mid(line, 411, 1)
                If strFirmaComunicazione = "A" Then
                    ' CheckState 1 is Checked and 0 is Unchecked. Any value other than "A",
                    ' including a blank, leaves the box unchecked.
                    chkFirmaComunicazione.CheckState = 1
                Else : chkFirmaComunicazione.CheckState = 0
                End If

                txtCodFiscaleIntermediario.Text = Trim(Mid(line, 412, 16))              'CODICE FISCALE INTERMEDIARIO DELEGATO
                ' ProtSost is reused: first for the one-character flag at position 428, then, on
                ' the following lines, for the eight-character date at positions 429 to 436.
                ProtSost = Trim(Mid(line, 428, 1))                                      'PROTOCOLLO ALLEGATO MODELLO ORIGINALE
                ' Only "A" selects the substitute option. Every other value, blank included,
                ' selects OptPredInvia, so one of the two is always set.
                If ProtSost = "A" Then
                    OptPredSostituto.Checked = True
                Else : OptPredInvia.Checked = True
                End If

                ProtSost = Trim(Mid(line, 429, 8))                                      'PROTOCOLLO (gg/mm/aaaa MODELLO ORIGINALE)
                ' The eight digits are read as day, month and year, so "15032023" becomes
                ' "15/03/2023". A shorter value still gets both slashes ("1503" gives "15/03/"),
                ' and the text is never checked as a date.
                If ProtSost <> "" Then txtDataImpegno.Text = Mid(ProtSost, 1, 2) & "/" & Mid(ProtSost, 3, 2) & "/" & Mid(ProtSost, 5, 4) Else txtDataImpegno.Text = ""

                strFirmaIntermediario = Mid(line, 437, 1)                               'FIRMA DELLA DICHIARAZIONE DA PARTE DELL'INTERMEDIARIO
                If strFirmaIntermediario = "A" Then
                    chkFirmaIntermediario.CheckState = 1
                Else : chkFirmaIntermediario.CheckState = 0
                End If

            End If

            If strTipoRecord = Resources2.StringTable.GetString2(64) Then

                ' Only the protocol, the document number and the type flag are read by position in
                ' this handler; everything after them is fetched by key.
                txtProtSostituire.Text = Trim(Mid(line, 47, 17))                'Protocollo da sostituire
                txtProtocolloDocumento.Text = Trim(Mid(line, 64, 6))            'Progressivo del documento  
                strTipologia_Modello = Trim(Mid(line, 84, 1))

                OptTipologiaOrd.Checked = True
                ' "-" selects Annulla and "j" selects Sost; any other value keeps the Ord default
                ' set just above.
                If strTipologia_Modello = "-" Then OptTipologiaAnnulla.Checked = True
                If strTipologia_Modello = "j" Then OptTipologiaSost.Checked = True

                ' Each field is fetched by the key the writer puts before it (CompileDeclarationRecord).
                txtCodFisc_DatLav.Text = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(354312))
                txtCognome_DatLav.Text = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(354332))
                txtNome_DatLav.Text = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(354352))
                txtComune_DatLav.Text = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(354372))
                txtProv_DatLav.Text = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(354392))
                txtCAP_DatLav.Text = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(354412))
                txtIndirizzo_DatLav.Text = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(354432))
                txtTelefono_DatLav.Text = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(354452))
                txtEmail_DatLav.Text = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(354472))
                txtCodAttiv_DatLav.Text = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(354492))
                txtCodSede_DatLav.Text = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(354512))

                ' Each record of this kind overwrites the employee text boxes, so after the loop
                ' they show the last one read. The grid row built below is what keeps every
                ' employee.
                txtCodFisc_Dipende.Text = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(354552))
                txtCognome_Dipende.Text = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(354572))
                txtNome_Dipende.Text = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(354592))

                strSesso = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(354612))
                ' Anything other than "M", including an empty value, checks the female option.
                If strSesso = "M" Then OptionMaschio_Dipende.Checked = True Else OptionFemmina_Dipende.Checked = True

                cTemp = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(354632)) 'DATANASCITA
                ' This uses the same day/month/year rebuild as the header date: "01021980" becomes
                ' "01/02/1980", and an empty value clears the box.
                If cTemp <> "" Then txtNatoIl_Dipende.Text = Mid(cTemp, 1, 2) & "/" & Mid(cTemp, 3, 2) & "/" & Mid(cTemp, 5, 4) Else txtNatoIl_Dipende.Text = ""

                txtComuneNasc_Dipende.Text = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(354652))
                txtProvNasc_Dipende.Text = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(354672))
                txtCatParticolari.Text = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(354692))
                txtEventiEcc.Text = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(354712))
                txtCasiEsclusione.Text = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(354732))
                txtStatoEstero.Text = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(354752))

                txtComuneFiscalePre_Dipende.Text = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(354772))
                txtProvFiscPre_Dipende.Text = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(354792))
                txtCodComunePre_Dipende.Text = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(354812))
                txtFusioneComFiscalePre_Dipende.Text = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(354832))

                txtComuneFiscalePost_Dipende.Text = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(354852))
                txtProvFiscPost_Dipende.Text = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(354872))
                txtCodComunePost_Dipende.Text = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(354892))
                txtFusioneComFiscalePost_Dipende.Text = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(354912))

                txtCodFiscale_Rapp_ANA.Text = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(354932))
                txtCodIdentFiscEstero.Text = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(354952))
                txtLocalitaEstera.Text = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(354972))
                txtIndirizzoEstero.Text = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(355012))
                cTemp = Trim(ExtractRepeatedValues(line, Resources2.StringTable.GetString2(355032)))                 'NON RESIDENTE SCHUMACKER
                ' The flag is reduced to a code: "A" gives "01", and every other value, including
                ' a blank, gives "09". The code is not shown in any text box; it only reaches the
                ' grid as field 21 (counting from 0) of the row below.
                If cTemp = "A" Then strStatoEstero = "01" Else strStatoEstero = "09"
                txtCodStatoEstero.Text = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(355052))

                cTemp = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(355092))
                If cTemp <> "" Then txtData_ANA.Text = Mid(cTemp, 1, 2) & "/" & Mid(cTemp, 3, 2) & "/" & Mid(cTemp, 5, 4) Else txtData_ANA.Text = ""

                cTemp = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(355112))
                If cTemp = "A" Then
                    chkFirmaSostImposta.CheckState = 1
                Else : chkFirmaSostImposta.CheckState = 0
                End If

                ' The row holds 25 tab-separated fields in an order that differs from the text
                ' boxes above. For example, the foreign state code (field 19) comes before the
                ' representative's tax code (field 20), and the two merger fields sit near the
                ' end. Only the tax code is trimmed. The birth date goes in as the slash-formatted
                ' text, and sex goes in as the raw extracted value rather than the option button.
                Dim riga As String = Trim(txtCodFisc_Dipende.Text) & VBTab & txtCognome_Dipende.Text & VBTab & txtNome_Dipende.Text & VBTab & strSesso & VBTab & txtNatoIl_Dipende.Text & VBTab & txtComuneNasc_Dipende.Text & VBTab & txtProvNasc_Dipende.Text & VBTab & txtCatParticolari.Text & VBTab & txtEventiEcc.Text & VBTab & txtCasiEsclusione.Text & VBTab & txtComuneFiscalePre_Dipende.Text & VBTab & txtProvFiscPre_Dipende.Text & VBTab & txtCodComunePre_Dipende.Text & VBTab & txtComuneFiscalePost_Dipende.Text & VBTab & txtProvFiscPost_Dipende.Text & VBTab & txtCodComunePost_Dipende.Text & VBTab & txtCodIdentFiscEstero.Text & VBTab & txtLocalitaEstera.Text & VBTab & txtIndirizzoEstero.Text & VBTab & txtCodStatoEstero.Text & VBTab & txtCodFiscale_Rapp_ANA.Text & VBTab & strStatoEstero & VBTab & txtFusioneComFiscalePre_Dipende.Text & VBTab & txtFusioneComFiscalePost_Dipende.Text & VBTab & txtStatoEstero.Text

                ' One row is added per employee record. Nothing here checks for a tax code already
                ' in the grid, so a repeated record yields a repeated row.
                flexAnagrafica.AddItem(riga, -1)

            End If

            If strTipoRecord = Resources2.StringTable.GetString2(76) Then

                Dim Altri_Agg_Anno_Cor, Altri_Agg_tipo_agg, Altri_Agg_CodFiscale, Altri_Agg_COGNOME, Dummy_STR As String
                Dim CODICE_FISCALE_ENTE, COD_FIS_CHI_COM, ID_SERVIZIO, DATA_INIZIO, Altri_Agg_Importo, Retr_imposta_estera, Trattenuta_iva, Licenza_riproduzione, Indennita_sostitutiva As String
                Dim Pubblica_lettura, Imposta_sospesa, Sovrani_esteri, Didatt_reati_trib As String
                Dim PRESTAZIONI_SERVIZI, RITENUTA_AUTOTRASP, CONTRIBUTO_PREV_COMPL, Rischi_a_Terzi, Imposta_sostitutiva, Area_fabbr_auto, ID_SOST_TRIBUTI, IMPOSTE_DEDOTTE, GRAD_PARTECIP As String
                Dim Crediti_anteriore, Crediti_compensati, Crediti_da_Versare, Ecc_Versamento, Altro_imp As String
                Dim IMPONIBILE_DETRAZ_SOS, IMPOSTA_DETRAZ_SOS, imponibile_detraz_figli, imposta_detraz_figli, detraz_figli_p As String
                Dim DETRAZIONI_FISC, detraz_lav_pensamb, detraz_coniuge, IMPOSTE_DET_R, CREDITO_FIGLI, ASSEGNO_NUCLEO_FAM, ACC_CONT_PATRIM, CREDITO_IMPOSTE As String
                Dim lngRigaAF As Integer

                ' Characters 18 to 25 and 26 to 41 are read by position before the keyed fields.
                Altri_Agg_Anno_Cor = Trim(Mid(line, 18, 8))
                Altri_Agg_CodFiscale = Trim(Mid(line, 26, 16))

                Altri_Agg_COGNOME = ""
                ' The name is filled only when this line's tax code equals the one in
                ' txtCodFisc_Dipende, which holds the last employee record read so far. A line
                ' that follows a different employee, or comes before any, gets an empty name. The
                ' comparison is exact, and only this line's value is trimmed.
                If txtCodFisc_Dipende.Text = Altri_Agg_CodFiscale Then
                    Altri_Agg_COGNOME = txtCognome_Dipende.Text & " " & txtNome_Dipende.Text
                End If

                Altri_Agg_tipo_agg = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(355132))
                CODICE_FISCALE_ENTE = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(355152))
                COD_FIS_CHI_COM = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(355172))
                cTemp = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(355192))
                ' Amount fields pass through NormalizeDecimalText before going into the row. The
                ' tax codes, the type, the start date and the detraction fields taken with a plain
                ' extraction (such as IMPONIBILE_DETRAZ_SOS or detraz_coniuge) are kept as
                ' extracted.
                ID_SOST_TRIBUTI = Formatting.AmountFormatter.NormalizeDecimalText(cTemp)
                cTemp = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(355212))                                           'RETR. IMP. ESTERA
                Retr_imposta_estera = Formatting.AmountFormatter.NormalizeDecimalText(cTemp)
                DATA_INIZIO = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(355232))                                     'DATA DI INIZIO
                cTemp = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(355252))
                Altri_Agg_Importo = Formatting.AmountFormatter.NormalizeDecimalText(cTemp)
                cTemp = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(355272))
                Trattenuta_iva = Formatting.AmountFormatter.NormalizeDecimalText(cTemp)
                cTemp = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(355292))
                Crediti_anteriore = Formatting.AmountFormatter.NormalizeDecimalText(cTemp)
                cTemp = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(355312))
                Imposta_sostitutiva = Formatting.AmountFormatter.NormalizeDecimalText(cTemp)
                cTemp = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(355332))
                Crediti_compensati = Formatting.AmountFormatter.NormalizeDecimalText(cTemp)
                cTemp = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(355352))
                Crediti_da_Versare = Formatting.AmountFormatter.NormalizeDecimalText(cTemp)
                cTemp = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(355372))
                Ecc_Versamento = Formatting.AmountFormatter.NormalizeDecimalText(cTemp)
                cTemp = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(355392))
                Altro_imp = Formatting.AmountFormatter.NormalizeDecimalText(cTemp)
                cTemp = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(355412))
                PRESTAZIONI_SERVIZI = Formatting.AmountFormatter.NormalizeDecimalText(cTemp)
                cTemp = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(355432))
                RITENUTA_AUTOTRASP = Formatting.AmountFormatter.NormalizeDecimalText(cTemp)
                cTemp = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(355452))
                CONTRIBUTO_PREV_COMPL = Formatting.AmountFormatter.NormalizeDecimalText(cTemp)
                cTemp = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(355472))
                Rischi_a_Terzi = Formatting.AmountFormatter.NormalizeDecimalText(cTemp)   'RISCHIO A TERZI
                cTemp = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(355492))
                Area_fabbr_auto = Formatting.AmountFormatter.NormalizeDecimalText(cTemp)
                cTemp = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(355512))
                Indennita_sostitutiva = Formatting.AmountFormatter.NormalizeDecimalText(cTemp)
                cTemp = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(355532))
                GRAD_PARTECIP = Formatting.AmountFormatter.NormalizeDecimalText(cTemp)   'GRADO DI PARTECIPAZIONE
                IMPOSTE_DEDOTTE = ""
                ' The year is read from txtAnnoCU as it stands when this line is reached, so it
                ' only reflects a year record earlier in the file. When the year is below 2020, or
                ' the box holds no number (Val gives 0), the field stays empty and its key is not
                ' looked up.
                If Val(txtAnnoCU.Text) >= 2020 Then
                    cTemp = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(355552))
                    IMPOSTE_DEDOTTE = Formatting.AmountFormatter.NormalizeDecimalText(cTemp)  'IMPOSTE DEDOTTE
                End If

                ' These six always go in empty. They hold their places in the row so that every
                ' later field keeps the same position.
                Didatt_reati_trib = ""
                Sovrani_esteri = ""
                Pubblica_lettura = ""
                Licenza_riproduzione = ""
                Imposta_sospesa = ""
                ID_SERVIZIO = ""

                IMPONIBILE_DETRAZ_SOS = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(355572))
                IMPOSTA_DETRAZ_SOS = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(355592))
                imponibile_detraz_figli = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(355612))
                imposta_detraz_figli = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(355632))
                detraz_figli_p = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(355652))
                cTemp = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(355672))
                DETRAZIONI_FISC = Formatting.AmountFormatter.NormalizeDecimalText(cTemp)
                cTemp = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(355692))
                detraz_lav_pensamb = Formatting.AmountFormatter.NormalizeDecimalText(cTemp)
                detraz_coniuge = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(355712))
                cTemp = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(355732))
                IMPOSTE_DET_R = Formatting.AmountFormatter.NormalizeDecimalText(cTemp)
                cTemp = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(355752))
                CREDITO_FIGLI = Formatting.AmountFormatter.NormalizeDecimalText(cTemp)
                cTemp = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(355772))
                ASSEGNO_NUCLEO_FAM = Formatting.AmountFormatter.NormalizeDecimalText(cTemp)
                cTemp = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(355812))
                ACC_CONT_PATRIM = Formatting.AmountFormatter.NormalizeDecimalText(cTemp)
                cTemp = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(355832))
                CREDITO_IMPOSTE = Formatting.AmountFormatter.NormalizeDecimalText(cTemp)

                ' The row has fields 0 to 45, counting from 0: year, name, tax code, an empty
                ' field 3, then the keyed values. IMPOSTE_DEDOTTE is field 25. The double tab in
                ' the last line leaves field 43 empty, before ACC_CONT_PATRIM at 44 and
                ' CREDITO_IMPOSTE at 45.
                Dummy_STR = Altri_Agg_Anno_Cor & VBTab & Altri_Agg_COGNOME & VBTab & Altri_Agg_CodFiscale & VBTab & VBTab
                Dummy_STR = Dummy_STR & Altri_Agg_tipo_agg & VBTab & CODICE_FISCALE_ENTE & VBTab & COD_FIS_CHI_COM & VBTab & ID_SOST_TRIBUTI & VBTab & Retr_imposta_estera & VBTab & DATA_INIZIO & VBTab
                Dummy_STR = Dummy_STR & Altri_Agg_Importo & VBTab & Trattenuta_iva & VBTab & Crediti_anteriore & VBTab & Imposta_sostitutiva & VBTab & Crediti_compensati & VBTab & Crediti_da_Versare & VBTab
                Dummy_STR = Dummy_STR & Ecc_Versamento & VBTab & Altro_imp & VBTab & PRESTAZIONI_SERVIZI & VBTab & RITENUTA_AUTOTRASP & VBTab & CONTRIBUTO_PREV_COMPL & VBTab & Rischi_a_Terzi & VBTab
                Dummy_STR = Dummy_STR & Area_fabbr_auto & VBTab & Indennita_sostitutiva & VBTab & GRAD_PARTECIP & VBTab & IMPOSTE_DEDOTTE & VBTab & Didatt_reati_trib & VBTab & Sovrani_esteri & VBTab
                Dummy_STR = Dummy_STR & Pubblica_lettura & VBTab & Licenza_riproduzione & VBTab & Imposta_sospesa & VBTab & ID_SERVIZIO & VBTab & IMPONIBILE_DETRAZ_SOS & VBTab & IMPOSTA_DETRAZ_SOS & VBTab
                Dummy_STR = Dummy_STR & imponibile_detraz_figli & VBTab & imposta_detraz_figli & VBTab & detraz_figli_p & VBTab & DETRAZIONI_FISC & VBTab & detraz_lav_pensamb & VBTab & detraz_coniuge & VBTab
                Dummy_STR = Dummy_STR & IMPOSTE_DET_R & VBTab & CREDITO_FIGLI & VBTab & ASSEGNO_NUCLEO_FAM & VBTab & VBTab & ACC_CONT_PATRIM & VBTab & CREDITO_IMPOSTE

                ' The value AddItem returns is used as the row index for the TextMatrix writes
                ' below. Those writes fill column indices the tab-separated string does not reach
                ' (52 to 62, 71 to 73, 101 to 108 and 131 to 138).
                lngRigaAF = flexLavAutonomi.AddItem(Dummy_STR, -1)

                With flexLavAutonomi
                    ' Column 52 holds the raw identifier, while columns 53 to 62 hold normalized
                    ' amounts.
                    .TextMatrix(lngRigaAF, 52) = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(355852))   'ID Previdenza Complementare
                    cTemp = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(355872))
                    .TextMatrix(lngRigaAF, 53) = Formatting.AmountFormatter.NormalizeDecimalText(cTemp)
                    cTemp = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(355892))
                    .TextMatrix(lngRigaAF, 54) = Formatting.AmountFormatter.NormalizeDecimalText(cTemp)
                    cTemp = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(355912))
                    .TextMatrix(lngRigaAF, 55) = Formatting.AmountFormatter.NormalizeDecimalText(cTemp)
                    cTemp = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(355932))
                    .TextMatrix(lngRigaAF, 56) = Formatting.AmountFormatter.NormalizeDecimalText(cTemp)
                    cTemp = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(355952))
                    .TextMatrix(lngRigaAF, 57) = Formatting.AmountFormatter.NormalizeDecimalText(cTemp)
                    cTemp = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(355972))
                    .TextMatrix(lngRigaAF, 58) = Formatting.AmountFormatter.NormalizeDecimalText(cTemp)
                    cTemp = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(355992))
                    .TextMatrix(lngRigaAF, 59) = Formatting.AmountFormatter.NormalizeDecimalText(cTemp)
                    cTemp = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(356012))
                    .TextMatrix(lngRigaAF, 60) = Formatting.AmountFormatter.NormalizeDecimalText(cTemp)
                    cTemp = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(356032))
                    .TextMatrix(lngRigaAF, 61) = Formatting.AmountFormatter.NormalizeDecimalText(cTemp)
                    cTemp = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(356052))
                    .TextMatrix(lngRigaAF, 62) = Formatting.AmountFormatter.NormalizeDecimalText(cTemp)

                    ' Columns 71 to 73 are copied as extracted, without amount normalization.
                    .TextMatrix(lngRigaAF, 71) = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(356072))   'Codice Applicazione
                    .TextMatrix(lngRigaAF, 72) = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(356092))
                    .TextMatrix(lngRigaAF, 73) = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(356112))

                    ' Within columns 101 to 108, columns 101 and 105 take the raw value and the
                    ' rest are normalized amounts. Columns 131 to 138 below are all normalized.
                    .TextMatrix(lngRigaAF, 101) = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(356132))
                    cTemp = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(356152))
                    .TextMatrix(lngRigaAF, 102) = Formatting.AmountFormatter.NormalizeDecimalText(cTemp)
                    cTemp = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(356172))
                    .TextMatrix(lngRigaAF, 103) = Formatting.AmountFormatter.NormalizeDecimalText(cTemp)
                    cTemp = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(356192))
                    .TextMatrix(lngRigaAF, 104) = Formatting.AmountFormatter.NormalizeDecimalText(cTemp)
                    .TextMatrix(lngRigaAF, 105) = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(356212))
                    cTemp = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(356232))
                    .TextMatrix(lngRigaAF, 106) = Formatting.AmountFormatter.NormalizeDecimalText(cTemp)
                    cTemp = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(356252))
                    .TextMatrix(lngRigaAF, 107) = Formatting.AmountFormatter.NormalizeDecimalText(cTemp)
                    cTemp = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(356272))
                    .TextMatrix(lngRigaAF, 108) = Formatting.AmountFormatter.NormalizeDecimalText(cTemp)

                    cTemp = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(356292))
                    .TextMatrix(lngRigaAF, 131) = Formatting.AmountFormatter.NormalizeDecimalText(cTemp)
                    cTemp = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(356312))
                    .TextMatrix(lngRigaAF, 132) = Formatting.AmountFormatter.NormalizeDecimalText(cTemp)
                    cTemp = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(356332))
                    .TextMatrix(lngRigaAF, 133) = Formatting.AmountFormatter.NormalizeDecimalText(cTemp)
                    cTemp = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(356352))
                    .TextMatrix(lngRigaAF, 134) = Formatting.AmountFormatter.NormalizeDecimalText(cTemp)
                    cTemp = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(356372))
                    .TextMatrix(lngRigaAF, 135) = Formatting.AmountFormatter.NormalizeDecimalText(cTemp)
                    cTemp = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(356392))
                    .TextMatrix(lngRigaAF, 136) = Formatting.AmountFormatter.NormalizeDecimalText(cTemp)
                    cTemp = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(356412))
                    .TextMatrix(lngRigaAF, 137) = Formatting.AmountFormatter.NormalizeDecimalText(cTemp)
                    cTemp = ExtractRepeatedValues(line, Resources2.StringTable.GetString2(356432))
                    .TextMatrix(lngRigaAF, 138) = Formatting.AmountFormatter.NormalizeDecimalText(cTemp)

                End With

            End If

        Next

        ' Both grids are disabled only after every line has been processed, so rows are appended
        ' while they are still enabled. Nothing in this method enables them again.
        flexLavAutonomi.Enabled = False
        flexAnagrafica.Enabled = False

    End Sub


End Class
End Namespace
