' Loads a fixed-width text file into the certification form, filling text boxes, option buttons
' and two grids. The file is read whole and split into lines. Each line is routed by its first
' character: "." sets the year, "4" fills the substitute's and intermediary's header fields from
' fixed columns, "8" fills the employee detail fields and appends a row to flexAnagrafica, and "L"
' appends a row to flexLavAutonomi. Fields in "8" and "L" records are looked up through
' ExtractRepeatedValues with keys from StringTable rather than by position. Line order matters,
' because later records read values that earlier records left in the form's controls.
Imports Resources2

Namespace CertificationForms
    Partial Class CertificationForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Lines whose first character is not one of the four handled codes, including blank lines,
        ''' are skipped without error. The two grids are disabled at the end, so after an import
        ''' they can't be edited until other code enables them again.
        ''' </summary>
        Public Sub LoadImportFile(NomeFile As String)

            ' Both flags are set before anything is read, so they stay set even if a later step
            ' throws part way through the file.
            FlagThree = True
            FlagOne = True

            ' The two command buttons are hidden here and never shown again in this method.
            cmdFileEntratel.Visible = False
            cmdStampaCU.Visible = False

            ' The fields are cleared and the grids prepared before any AddItem call, so every row
            ' appended below comes after that setup.
            ClearDependentFields()
            InitializeGrids()

            ' txtCodFiscRichiede_CT is blanked here but no record type below refills it.
            Me.txtCodFiscRichiede_CT.Text = ""

            Dim arLinesNP() As String
            Dim rigaNP As String

            Dim sss As String
            Dim pv As String
            Dim Numfield As Integer
            Dim ss As String

            Dim fusioneCom_pre_dipendente As String
            Dim fusioneCom_post_dipendente As String
            Dim tipoSost As String
            Dim denomSostituto As String
            Dim datiImpegno As String
            Dim tipologiaDoc As String
            Dim sessoDipe As String
            Dim data_nas_dipe As String
            Dim flagEstero As String
            Dim Cod_rapp_diverso As String
            Dim rappDiverso As String
            Dim flagStato As String
            Dim dataAna As String
            Dim firmaSost As String

            Dim substrg As String
            Dim percenNome As String
            Dim CognomeNome As String
            Dim cogn_dipe As String
            Dim data_consegna As String
            Dim data_scadenza As String
            Dim data_rinvio As String

            Dim campo01, campo02, campo03, campo04, campo05 As String
            Dim campo06, campo07, campo08, campo09, campo10 As String
            Dim campo11, campo12, campo13, campo14, campo15 As String
            Dim campo16, campo17, campo18, campo19, campo20 As String
            Dim campo21, campo22, campo23, campo24, campo25 As String
            Dim campo26, campo27, campo28, campo29, campo30 As String
            Dim campo31, campo32, campo33, campo34, campo35 As String
            Dim campo36, campo37, campo38, campo39 As String

            Dim estensioneUP As String
            Dim NomeSenzaEst As String
            Dim Lung_Nome As Integer
            Dim testoTutto As String

            ' NomeFile is split into its last four characters and the rest, then rejoined, so the
            ' path opened is the same as NomeFile. A name shorter than four characters gives Mid a
            ' negative length, which throws ArgumentException.
            NomeSenzaEst = Mid(NomeFile, 1, (Len(NomeFile) - 4))
            estensioneUP = Mid(NomeFile, (Len(NomeFile) - 3), 4)
            ' FileLen throws FileNotFoundException if the path does not exist, before ReadAllText
            ' is reached; the length it returns is kept in Lung_Nome.
            Lung_Nome = FileLen(NomeSenzaEst & estensioneUP)

            ' ReadAllText detects a byte order mark and otherwise decodes as UTF-8.
            testoTutto = System.IO.File.ReadAllText(NomeSenzaEst & estensioneUP)
            ' Splitting only on Environment.NewLine means a file whose line endings differ from
            ' the platform's is treated as one long line. A trailing newline yields a final empty
            ' entry, whose empty first character matches no record type, so it is skipped.
            arLinesNP = testoTutto.Split(New String() {Environment.NewLine}, StringSplitOptions.None)
            For Each rigaNP In arLinesNP

                ' The first character is the record type. Mid returns an empty string for an empty
                ' line, and it also returns empty text when a start position lies beyond the end
                ' of the line. As a result, short records give blank fields rather than errors
                ' throughout the fixed-position reads below.
                sss = Mid(rigaNP, 1, 1)

                If sss = "." Then
                    ' Five characters from position 16 are trimmed, then characters 4 and 5 of
                    ' that are read as a number. Val returns 0 for non-numeric text. If those
                    ' characters are "24", Numfield is 24, and the year text becomes "20" followed
                    ' by 23 formatted with the format string from the table.
                    pv = Trim(Mid(rigaNP, 16, 5))
                    Numfield = CInt(Val(Mid(pv, 4, 2)))
                    Me.txtAnnoCU.Text = "20" & (Numfield - 1).ToString(StringTable.GetString2(498))
                End If

                ' Type "4" records use fixed column positions only. Each Mid start below is a
                ' 1-based character offset into the line, and its length is the field width.
                If sss = "4" Then
                    Me.txtCodFiscaleSosti.Text = Trim(Mid(rigaNP, 2, 16))
                    fusioneCom_post_dipendente = Trim(Mid(rigaNP, 74, 16))
                    fusioneCom_pre_dipendente = Mid(rigaNP, 91, 1)
                    tipoSost = Mid(rigaNP, 92, 1)

                    ' One character at position 309 goes to txtEventiEccezionali further down.
                    ss = Trim(Mid(rigaNP, 309, 1)) 'Eventi eccezionali

                    ' The ordinary option is selected first as the default, then overridden. If
                    ' both position 91 and position 92 hold "1", the substitute option set last is
                    ' the one left checked.
                    OptTipologiaOrd.Checked = True

                    If fusioneCom_pre_dipendente = "1" Then
                        OptTipologiaAnnulla.Checked = True
                    End If
                    If tipoSost = "1" Then
                        OptTipologiaSost.Checked = True
                    End If
                    Me.txtEventiEccezionali.Text = ss
                    ' The 24-character surname at 93 is shown first. It is replaced by the
                    ' 60-character name at 137 whenever that field is not blank, so the longer
                    ' field takes precedence.
                    Me.txtDenominazioneSostituto.Text = Trim(Mid(rigaNP, 93, 24))
                    Me.txtNomeSostituto.Text = Trim(Mid(rigaNP, 117, 20))
                    denomSostituto = Trim(Mid(rigaNP, 137, 60))
                    If Trim(denomSostituto) <> "" Then
                        Me.txtDenominazioneSostituto.Text = denomSostituto
                    End If
                    Me.txtEmailSostituto.Text = Trim(Mid(rigaNP, 197, 100))
                    Me.txtTelefonoSostituto.Text = Trim(Mid(rigaNP, 297, 12))
                    Me.txtCodFiscaleSoggCom.Text = Trim(Mid(rigaNP, 310, 16))
                    Me.txtCodCaricaSoggCom.Text = Trim(Mid(rigaNP, 326, 2))
                    Me.txtCognomeSoggCom.Text = Trim(Mid(rigaNP, 328, 24))
                    Me.txtNomeSoggCom.Text = Trim(Mid(rigaNP, 352, 20))
                    Me.txtCodFiscSocDichiarante.Text = Trim(Mid(rigaNP, 372, 11))
                    Me.txtNumCertLavAutonomo.Text = Trim(Mid(rigaNP, 402, 8))
                    Me.txtQuadroCT.Text = Mid(rigaNP, 410, 1)
                    ' Only the exact character "1" checks the box. Anything else, including a
                    ' space or a short line, leaves it unchecked.
                    If Mid(rigaNP, 411, 1) = "1" Then
                        chkFirmaComunicazione.CheckState = CheckState.Checked
                    Else
                        chkFirmaComunicazione.CheckState = CheckState.Unchecked
                    End If

                    Me.txtCodFiscaleIntermediario.Text = Trim(Mid(rigaNP, 412, 16))
                    ' datiImpegno is reused for two fields. First, the single character at 428
                    ' picks which of the two option buttons is checked. Then the eight characters
                    ' at 429 are read as a date.
                    datiImpegno = Trim(Mid(rigaNP, 428, 1))
                    If datiImpegno = "1" Then
                        Me.OptPredSostituto.Checked = True
                    Else
                        Me.OptPredInvia.Checked = True
                    End If
                    datiImpegno = Trim(Mid(rigaNP, 429, 8))
                    If datiImpegno <> "" Then
                        ' An eight-character DDMMYYYY value is reformatted with Chr(47), a slash:
                        ' for example "15032024" becomes "15/03/2024". The digits are not
                        ' validated, so a shorter value gives partial segments.
                        Me.txtDataImpegno.Text = Mid(datiImpegno, 1, 2) & Chr(47) & Mid(datiImpegno, 3, 2) & Chr(47) & Mid(datiImpegno, 5, 4)
                    Else
                        Me.txtDataImpegno.Text = ""
                    End If
                    If Mid(rigaNP, 437, 1) = "1" Then
                        chkFirmaIntermediario.CheckState = CheckState.Checked
                    Else
                        chkFirmaIntermediario.CheckState = CheckState.Unchecked
                    End If
                End If

                ' Type "8" records set the tipologia options again, so when a file holds both "4"
                ' and "8" records, whichever comes later decides the option shown.
                If sss = "8" Then

                    Me.txtProtSostituire.Text = Trim(Mid(rigaNP, 47, 17))
                    Me.txtProtocolloDocumento.Text = Trim(Mid(rigaNP, 64, 6))
                    tipologiaDoc = Trim(Mid(rigaNP, 84, 1))
                    OptTipologiaOrd.Checked = True
                    ' Here a "." at position 84 selects cancellation and "C" selects substitution.
                    ' These are different codes from the "1" flags tested in the type "4" record.
                    If tipologiaDoc = "." Then
                        Me.OptTipologiaAnnulla.Checked = True
                    End If
                    If tipologiaDoc = "C" Then
                        Me.OptTipologiaSost.Checked = True
                    End If

                    ' From here on, each field is fetched by a key string passed to
                    ' ExtractRepeatedValues instead of by column position.
                    Me.txtCodFisc_DatLav.Text = ExtractRepeatedValues(rigaNP, StringTable.GetString2(354312))
                    Me.txtCognome_DatLav.Text = ExtractRepeatedValues(rigaNP, StringTable.GetString2(354332))
                    Me.txtNome_DatLav.Text = ExtractRepeatedValues(rigaNP, StringTable.GetString2(354352))
                    Me.txtComune_DatLav.Text = ExtractRepeatedValues(rigaNP, StringTable.GetString2(354372))
                    Me.txtProv_DatLav.Text = ExtractRepeatedValues(rigaNP, StringTable.GetString2(354392))
                    Me.txtCAP_DatLav.Text = ExtractRepeatedValues(rigaNP, StringTable.GetString2(354412))
                    Me.txtIndirizzo_DatLav.Text = ExtractRepeatedValues(rigaNP, StringTable.GetString2(354432))
                    Me.txtTelefono_DatLav.Text = ExtractRepeatedValues(rigaNP, StringTable.GetString2(354452))
                    Me.txtEmail_DatLav.Text = ExtractRepeatedValues(rigaNP, StringTable.GetString2(354472))
                    Me.txtCodAttiv_DatLav.Text = ExtractRepeatedValues(rigaNP, StringTable.GetString2(354492))
                    Me.txtCodSede_DatLav.Text = ExtractRepeatedValues(rigaNP, StringTable.GetString2(354512))

                    Me.txtCodFisc_Dipende.Text = ExtractRepeatedValues(rigaNP, StringTable.GetString2(354552))
                    Me.txtCognome_Dipende.Text = ExtractRepeatedValues(rigaNP, StringTable.GetString2(354572))
                    Me.txtNome_Dipende.Text = ExtractRepeatedValues(rigaNP, StringTable.GetString2(354592))
                    sessoDipe = ExtractRepeatedValues(rigaNP, StringTable.GetString2(354612))
                    ' Only the exact value "M" selects male. Any other value, including an empty
                    ' string, selects the female option.
                    If sessoDipe = "M" Then
                        Me.OptionMaschio_Dipende.Checked = True
                    Else
                        Me.OptionFemmina_Dipende.Checked = True
                    End If
                    ' The birth date is converted from DDMMYYYY to slash form in the same way as
                    ' the commitment date above. An empty value clears the box.
                    data_nas_dipe = ExtractRepeatedValues(rigaNP, StringTable.GetString2(354632))
                    If data_nas_dipe <> "" Then
                        Me.txtNatoIl_Dipende.Text = Mid(data_nas_dipe, 1, 2) & Chr(47) & Mid(data_nas_dipe, 3, 2) & Chr(47) & Mid(data_nas_dipe, 5, 4)
                    Else
                        Me.txtNatoIl_Dipende.Text = ""
                    End If
                    Me.txtComuneNasc_Dipende.Text = ExtractRepeatedValues(rigaNP, StringTable.GetString2(354652))
                    Me.txtProvNasc_Dipende.Text = ExtractRepeatedValues(rigaNP, StringTable.GetString2(354672))
                    Me.txtCatParticolari.Text = ExtractRepeatedValues(rigaNP, StringTable.GetString2(354692))
                    Me.txtEventiEcc.Text = ExtractRepeatedValues(rigaNP, StringTable.GetString2(354712))
                    Me.txtCasiEsclusione.Text = ExtractRepeatedValues(rigaNP, StringTable.GetString2(354732))

                    Me.txtStatoEstero.Text = ExtractRepeatedValues(rigaNP, StringTable.GetString2(354752))

                    Me.txtComuneFiscalePre_Dipende.Text = ExtractRepeatedValues(rigaNP, StringTable.GetString2(354772))
                    Me.txtProvFiscPre_Dipende.Text = ExtractRepeatedValues(rigaNP, StringTable.GetString2(354792))
                    Me.txtCodComunePre_Dipende.Text = ExtractRepeatedValues(rigaNP, StringTable.GetString2(354812))
                    Me.txtFusioneComFiscalePre_Dipende.Text = ExtractRepeatedValues(rigaNP, StringTable.GetString2(354832))
                    Me.txtComuneFiscalePost_Dipende.Text = ExtractRepeatedValues(rigaNP, StringTable.GetString2(354852))
                    Me.txtProvFiscPost_Dipende.Text = ExtractRepeatedValues(rigaNP, StringTable.GetString2(354872))
                    Me.txtCodComunePost_Dipende.Text = ExtractRepeatedValues(rigaNP, StringTable.GetString2(354892))
                    Me.txtFusioneComFiscalePost_Dipende.Text = ExtractRepeatedValues(rigaNP, StringTable.GetString2(354832))
                    Me.txtCodFiscale_Rapp_ANA.Text = ExtractRepeatedValues(rigaNP, StringTable.GetString2(354932))
                    Me.txtCodIdentFiscEstero.Text = ExtractRepeatedValues(rigaNP, StringTable.GetString2(354952))
                    Me.txtLocalitaEstera.Text = ExtractRepeatedValues(rigaNP, StringTable.GetString2(354972))
                    ' The three flags read below (foreign, different representative, state) are
                    ' each mapped from "1" to one string from the table and from anything else to
                    ' another. Only these mapped strings go into the grid row, not the raw digits.
                    flagEstero = Trim(ExtractRepeatedValues(rigaNP, StringTable.GetString2(354992)))
                    If flagEstero = "1" Then
                        flagEstero = StringTable.GetString2(8578)
                    Else
                        flagEstero = StringTable.GetString2(1580)
                    End If
                    Me.txtIndirizzoEstero.Text = ExtractRepeatedValues(rigaNP, StringTable.GetString2(355012))
                    Cod_rapp_diverso = Trim(ExtractRepeatedValues(rigaNP, StringTable.GetString2(355032)))
                    If Cod_rapp_diverso = "1" Then
                        rappDiverso = StringTable.GetString2(8578)
                    Else
                        rappDiverso = StringTable.GetString2(1580)
                    End If
                    Me.txtCodStatoEstero.Text = ExtractRepeatedValues(rigaNP, StringTable.GetString2(355052))
                    flagStato = Trim(ExtractRepeatedValues(rigaNP, StringTable.GetString2(355072)))
                    If flagStato = "1" Then
                        flagStato = StringTable.GetString2(8578)
                    Else
                        flagStato = StringTable.GetString2(1580)
                    End If
                    ' The date goes through the same DDMMYYYY to slash conversion as the other
                    ' dates in this record.
                    dataAna = ExtractRepeatedValues(rigaNP, StringTable.GetString2(355092))
                    If dataAna <> "" Then
                        Me.txtData_ANA.Text = Mid(dataAna, 1, 2) & Chr(47) & Mid(dataAna, 3, 2) & Chr(47) & Mid(dataAna, 5, 4)
                    Else
                        Me.txtData_ANA.Text = ""
                    End If
                    ' Only "1" checks the signature box. Any other value unchecks it explicitly,
                    ' so a value left by an earlier record is overwritten.
                    firmaSost = ExtractRepeatedValues(rigaNP, StringTable.GetString2(355112))
                    If firmaSost = "1" Then
                        Me.chkFirmaSostImposta.Checked = True
                    Else
                        Me.chkFirmaSostImposta.Checked = False
                    End If

                    ' The 27 fields are joined with semicolons into one grid row, in an order that
                    ' differs from the order they were read in. The order must match the column
                    ' layout of flexAnagrafica. Sex goes in as the raw code, not the option button
                    ' state. The text boxes keep the last "8" record's values, which the "L"
                    ' branch compares against.
                    substrg = Trim(Me.txtCodFisc_Dipende.Text) & ";" & Me.txtCognome_Dipende.Text & ";" & Me.txtNome_Dipende.Text & ";" & sessoDipe & ";" & Me.txtNatoIl_Dipende.Text & ";" & Me.txtComuneNasc_Dipende.Text & ";" & Me.txtProvNasc_Dipende.Text & ";" & Me.txtCatParticolari.Text & ";" & Me.txtEventiEcc.Text & ";" & Me.txtCasiEsclusione.Text & ";" & Me.txtComuneFiscalePre_Dipende.Text & ";" & Me.txtProvFiscPre_Dipende.Text & ";" & Me.txtCodComunePre_Dipende.Text & ";" & Me.txtComuneFiscalePost_Dipende.Text & ";" & Me.txtProvFiscPost_Dipende.Text & ";" & Me.txtCodComunePost_Dipende.Text & ";" & Me.txtCodIdentFiscEstero.Text & ";" & Me.txtLocalitaEstera.Text & ";" & Me.txtIndirizzoEstero.Text & ";" & Me.txtCodStatoEstero.Text & ";" & Me.txtCodFiscale_Rapp_ANA.Text & ";" & rappDiverso & ";" & Me.txtFusioneComFiscalePre_Dipende.Text & ";" & Me.txtFusioneComFiscalePost_Dipende.Text & ";" & Me.txtStatoEstero.Text & ";" & flagEstero & ";" & flagStato
                    ' Each type "8" record adds exactly one row, so the grid ends with one row per
                    ' employee record, in file order.
                    flexAnagrafica.AddItem(substrg)

                End If

                If sss = "L" Then
                    ' Characters 26 to 41 are compared with txtCodFisc_Dipende, which holds the
                    ' value from the most recent "8" record. cogn_dipe gets the surname and name
                    ' only when an "L" line follows the matching "8" line, and stays empty
                    ' otherwise.
                    percenNome = Trim(Mid(rigaNP, 18, 8))
                    CognomeNome = Trim(Mid(rigaNP, 26, 16))
                    cogn_dipe = ""
                    If Me.txtCodFisc_Dipende.Text = CognomeNome Then cogn_dipe = Me.txtCognome_Dipende.Text & " " & Me.txtNome_Dipende.Text
                    data_consegna = ExtractRepeatedValues(rigaNP, StringTable.GetString2(355132))
                    data_scadenza = ExtractRepeatedValues(rigaNP, StringTable.GetString2(355152))
                    data_rinvio = ExtractRepeatedValues(rigaNP, StringTable.GetString2(355172))

                    ' These values belong to grid columns beyond those filled by the joined row
                    ' string. They are written one cell at a time after the row is added.
                    Dim col52, col53, col54, col55, col56, col57, col58, col59, col60, col61, col62 As String
                    Dim col71, col72, col73 As String
                    Dim col101, col102, col103, col104, col105, col106, col107, col108 As String
                    Dim col131, col132, col133, col134, col135, col136, col137, col138 As String
                    Dim rigaNuova As Integer

                    ' Amount fields are passed through NormalizeDecimalText, while code and text
                    ' fields such as campo03, campo26 to campo30 and campo33 are kept as
                    ' extracted.
                    Dim valoreTemp As String = ExtractRepeatedValues(rigaNP, StringTable.GetString2(355192))
                    campo01 = Formatting.AmountFormatter.NormalizeDecimalText(valoreTemp)
                    valoreTemp = ExtractRepeatedValues(rigaNP, StringTable.GetString2(355212))
                    campo02 = Formatting.AmountFormatter.NormalizeDecimalText(valoreTemp)
                    campo03 = ExtractRepeatedValues(rigaNP, StringTable.GetString2(355232))
                    valoreTemp = ExtractRepeatedValues(rigaNP, StringTable.GetString2(355252))
                    campo04 = Formatting.AmountFormatter.NormalizeDecimalText(valoreTemp)
                    valoreTemp = ExtractRepeatedValues(rigaNP, StringTable.GetString2(355272))
                    campo05 = Formatting.AmountFormatter.NormalizeDecimalText(valoreTemp)
                    valoreTemp = ExtractRepeatedValues(rigaNP, StringTable.GetString2(355292))
                    campo06 = Formatting.AmountFormatter.NormalizeDecimalText(valoreTemp)
                    valoreTemp = ExtractRepeatedValues(rigaNP, StringTable.GetString2(355312))
                    campo07 = Formatting.AmountFormatter.NormalizeDecimalText(valoreTemp)
                    valoreTemp = ExtractRepeatedValues(rigaNP, StringTable.GetString2(355332))
                    campo08 = Formatting.AmountFormatter.NormalizeDecimalText(valoreTemp)
                    valoreTemp = ExtractRepeatedValues(rigaNP, StringTable.GetString2(355352))
                    campo09 = Formatting.AmountFormatter.NormalizeDecimalText(valoreTemp)
                    valoreTemp = ExtractRepeatedValues(rigaNP, StringTable.GetString2(355372))
                    campo10 = Formatting.AmountFormatter.NormalizeDecimalText(valoreTemp)
                    valoreTemp = ExtractRepeatedValues(rigaNP, StringTable.GetString2(355392))
                    campo11 = Formatting.AmountFormatter.NormalizeDecimalText(valoreTemp)
                    valoreTemp = ExtractRepeatedValues(rigaNP, StringTable.GetString2(355412))
                    campo12 = Formatting.AmountFormatter.NormalizeDecimalText(valoreTemp)
                    valoreTemp = ExtractRepeatedValues(rigaNP, StringTable.GetString2(355432))
                    campo13 = Formatting.AmountFormatter.NormalizeDecimalText(valoreTemp)
                    valoreTemp = ExtractRepeatedValues(rigaNP, StringTable.GetString2(355452))
                    campo14 = Formatting.AmountFormatter.NormalizeDecimalText(valoreTemp)
                    valoreTemp = ExtractRepeatedValues(rigaNP, StringTable.GetString2(355472))
                    campo15 = Formatting.AmountFormatter.NormalizeDecimalText(valoreTemp)
                    valoreTemp = ExtractRepeatedValues(rigaNP, StringTable.GetString2(355492))
                    campo16 = Formatting.AmountFormatter.NormalizeDecimalText(valoreTemp)
                    valoreTemp = ExtractRepeatedValues(rigaNP, StringTable.GetString2(355512))
                    campo17 = Formatting.AmountFormatter.NormalizeDecimalText(valoreTemp)
                    valoreTemp = ExtractRepeatedValues(rigaNP, StringTable.GetString2(355532))
                    campo18 = Formatting.AmountFormatter.NormalizeDecimalText(valoreTemp)
                    ' campo19 is read only when txtAnnoCU, set earlier by a "." record, is 2020 or
                    ' later. If no "." line came before this record, Val gives 0 and the field
                    ' stays empty.
                    campo19 = ""
                    If Val(Me.txtAnnoCU.Text) >= 2020 Then
                        valoreTemp = ExtractRepeatedValues(rigaNP, StringTable.GetString2(355552))
                        campo19 = Formatting.AmountFormatter.NormalizeDecimalText(valoreTemp)
                    End If
                    ' campo20 to campo25 are always empty, but they still take their positions in
                    ' the joined row, so the columns that follow keep their places.
                    campo20 = ""
                    campo21 = ""
                    campo22 = ""
                    campo23 = ""
                    campo24 = ""
                    campo25 = ""
                    campo26 = ExtractRepeatedValues(rigaNP, StringTable.GetString2(355572))
                    campo27 = ExtractRepeatedValues(rigaNP, StringTable.GetString2(355592))
                    campo28 = ExtractRepeatedValues(rigaNP, StringTable.GetString2(355612))
                    campo29 = ExtractRepeatedValues(rigaNP, StringTable.GetString2(355632))
                    campo30 = ExtractRepeatedValues(rigaNP, StringTable.GetString2(355652))
                    valoreTemp = ExtractRepeatedValues(rigaNP, StringTable.GetString2(355672))
                    campo31 = Formatting.AmountFormatter.NormalizeDecimalText(valoreTemp)
                    valoreTemp = ExtractRepeatedValues(rigaNP, StringTable.GetString2(355692))
                    campo32 = Formatting.AmountFormatter.NormalizeDecimalText(valoreTemp)
                    campo33 = ExtractRepeatedValues(rigaNP, StringTable.GetString2(355712))
                    valoreTemp = ExtractRepeatedValues(rigaNP, StringTable.GetString2(355732))
                    campo34 = Formatting.AmountFormatter.NormalizeDecimalText(valoreTemp)
                    valoreTemp = ExtractRepeatedValues(rigaNP, StringTable.GetString2(355752))
                    campo35 = Formatting.AmountFormatter.NormalizeDecimalText(valoreTemp)
                    valoreTemp = ExtractRepeatedValues(rigaNP, StringTable.GetString2(355772))
                    campo36 = Formatting.AmountFormatter.NormalizeDecimalText(valoreTemp)
                    valoreTemp = ExtractRepeatedValues(rigaNP, StringTable.GetString2(355792))
                    campo37 = Formatting.AmountFormatter.NormalizeDecimalText(valoreTemp)
                    valoreTemp = ExtractRepeatedValues(rigaNP, StringTable.GetString2(355812))
                    campo38 = Formatting.AmountFormatter.NormalizeDecimalText(valoreTemp)
                    valoreTemp = ExtractRepeatedValues(rigaNP, StringTable.GetString2(355832))
                    campo39 = Formatting.AmountFormatter.NormalizeDecimalText(valoreTemp)
                    ' col52, col71 to col73, col101 and col105 are kept as extracted; all other
                    ' col values are normalized as amounts.
                    col52 = ExtractRepeatedValues(rigaNP, StringTable.GetString2(355852))
                    valoreTemp = ExtractRepeatedValues(rigaNP, StringTable.GetString2(355872))
                    col53 = Formatting.AmountFormatter.NormalizeDecimalText(valoreTemp)
                    valoreTemp = ExtractRepeatedValues(rigaNP, StringTable.GetString2(355892))
                    col54 = Formatting.AmountFormatter.NormalizeDecimalText(valoreTemp)
                    valoreTemp = ExtractRepeatedValues(rigaNP, StringTable.GetString2(355912))
                    col55 = Formatting.AmountFormatter.NormalizeDecimalText(valoreTemp)
                    valoreTemp = ExtractRepeatedValues(rigaNP, StringTable.GetString2(355932))
                    col56 = Formatting.AmountFormatter.NormalizeDecimalText(valoreTemp)
                    valoreTemp = ExtractRepeatedValues(rigaNP, StringTable.GetString2(355952))
                    col57 = Formatting.AmountFormatter.NormalizeDecimalText(valoreTemp)
                    valoreTemp = ExtractRepeatedValues(rigaNP, StringTable.GetString2(355972))
                    col58 = Formatting.AmountFormatter.NormalizeDecimalText(valoreTemp)
                    valoreTemp = ExtractRepeatedValues(rigaNP, StringTable.GetString2(355992))
                    col59 = Formatting.AmountFormatter.NormalizeDecimalText(valoreTemp)
                    valoreTemp = ExtractRepeatedValues(rigaNP, StringTable.GetString2(356012))
                    col60 = Formatting.AmountFormatter.NormalizeDecimalText(valoreTemp)
                    valoreTemp = ExtractRepeatedValues(rigaNP, StringTable.GetString2(356032))
                    col61 = Formatting.AmountFormatter.NormalizeDecimalText(valoreTemp)
                    valoreTemp = ExtractRepeatedValues(rigaNP, StringTable.GetString2(356052))
                    col62 = Formatting.AmountFormatter.NormalizeDecimalText(valoreTemp)
                    col71 = ExtractRepeatedValues(rigaNP, StringTable.GetString2(356072))
                    col72 = ExtractRepeatedValues(rigaNP, StringTable.GetString2(356092))
                    col73 = ExtractRepeatedValues(rigaNP, StringTable.GetString2(356112))
                    col101 = ExtractRepeatedValues(rigaNP, StringTable.GetString2(356132))
                    valoreTemp = ExtractRepeatedValues(rigaNP, StringTable.GetString2(356152))
                    col102 = Formatting.AmountFormatter.NormalizeDecimalText(valoreTemp)
                    valoreTemp = ExtractRepeatedValues(rigaNP, StringTable.GetString2(356172))
                    col103 = Formatting.AmountFormatter.NormalizeDecimalText(valoreTemp)
                    valoreTemp = ExtractRepeatedValues(rigaNP, StringTable.GetString2(356192))
                    col104 = Formatting.AmountFormatter.NormalizeDecimalText(valoreTemp)
                    col105 = ExtractRepeatedValues(rigaNP, StringTable.GetString2(356212))
                    valoreTemp = ExtractRepeatedValues(rigaNP, StringTable.GetString2(356232))
                    col106 = Formatting.AmountFormatter.NormalizeDecimalText(valoreTemp)
                    valoreTemp = ExtractRepeatedValues(rigaNP, StringTable.GetString2(356252))
                    col107 = Formatting.AmountFormatter.NormalizeDecimalText(valoreTemp)
                    valoreTemp = ExtractRepeatedValues(rigaNP, StringTable.GetString2(356272))
                    col108 = Formatting.AmountFormatter.NormalizeDecimalText(valoreTemp)
                    valoreTemp = ExtractRepeatedValues(rigaNP, StringTable.GetString2(356292))
                    col131 = Formatting.AmountFormatter.NormalizeDecimalText(valoreTemp)
                    valoreTemp = ExtractRepeatedValues(rigaNP, StringTable.GetString2(356312))
                    col132 = Formatting.AmountFormatter.NormalizeDecimalText(valoreTemp)
                    valoreTemp = ExtractRepeatedValues(rigaNP, StringTable.GetString2(356332))
                    col133 = Formatting.AmountFormatter.NormalizeDecimalText(valoreTemp)
                    valoreTemp = ExtractRepeatedValues(rigaNP, StringTable.GetString2(356352))
                    col134 = Formatting.AmountFormatter.NormalizeDecimalText(valoreTemp)
                    valoreTemp = ExtractRepeatedValues(rigaNP, StringTable.GetString2(356372))
                    col135 = Formatting.AmountFormatter.NormalizeDecimalText(valoreTemp)
                    valoreTemp = ExtractRepeatedValues(rigaNP, StringTable.GetString2(356392))
                    col136 = Formatting.AmountFormatter.NormalizeDecimalText(valoreTemp)
                    valoreTemp = ExtractRepeatedValues(rigaNP, StringTable.GetString2(356412))
                    col137 = Formatting.AmountFormatter.NormalizeDecimalText(valoreTemp)
                    valoreTemp = ExtractRepeatedValues(rigaNP, StringTable.GetString2(356432))
                    col138 = Formatting.AmountFormatter.NormalizeDecimalText(valoreTemp)

                    ' The row starts with four leading fields, the fourth always empty. Then come
                    ' the three dates and campo01 to campo39, which gives 46 semicolon-separated
                    ' values with no trailing separator.
                    substrg = percenNome & ";" & cogn_dipe & ";" & CognomeNome & ";" & ";"
                    substrg = substrg & data_consegna & ";" & data_scadenza & ";" & data_rinvio & ";" & campo01 & ";" & campo02 & ";" & campo03 & ";"
                    substrg = substrg & campo04 & ";" & campo05 & ";" & campo06 & ";" & campo07 & ";" & campo08 & ";" & campo09 & ";"
                    substrg = substrg & campo10 & ";" & campo11 & ";" & campo12 & ";" & campo13 & ";" & campo14 & ";" & campo15 & ";"
                    substrg = substrg & campo16 & ";" & campo17 & ";" & campo18 & ";" & campo19 & ";" & campo20 & ";" & campo21 & ";"
                    substrg = substrg & campo22 & ";" & campo23 & ";" & campo24 & ";" & campo25 & ";" & campo26 & ";" & campo27 & ";"
                    substrg = substrg & campo28 & ";" & campo29 & ";" & campo30 & ";" & campo31 & ";" & campo32 & ";" & campo33 & ";"
                    substrg = substrg & campo34 & ";" & campo35 & ";" & campo36 & ";" & campo37 & ";" & campo38 & ";" & campo39

                    ' The value returned by AddItem is used as the row index, so the cell writes
                    ' below land in the row just appended.
                    rigaNuova = flexLavAutonomi.AddItem(substrg)
                    With flexLavAutonomi
                        ' Columns 52 to 62, 71 to 73, 101 to 108 and 131 to 138 are written
                        ' directly. Any columns between these groups and after the joined fields
                        ' are left as AddItem set them.
                        .TextMatrix(rigaNuova, 52) = col52
                        .TextMatrix(rigaNuova, 53) = col53
                        .TextMatrix(rigaNuova, 54) = col54
                        .TextMatrix(rigaNuova, 55) = col55
                        .TextMatrix(rigaNuova, 56) = col56
                        .TextMatrix(rigaNuova, 57) = col57
                        .TextMatrix(rigaNuova, 58) = col58
                        .TextMatrix(rigaNuova, 59) = col59
                        .TextMatrix(rigaNuova, 60) = col60
                        .TextMatrix(rigaNuova, 61) = col61
                        .TextMatrix(rigaNuova, 62) = col62
                        .TextMatrix(rigaNuova, 71) = col71
                        .TextMatrix(rigaNuova, 72) = col72
                        .TextMatrix(rigaNuova, 73) = col73
                        .TextMatrix(rigaNuova, 101) = col101
                        .TextMatrix(rigaNuova, 102) = col102
                        .TextMatrix(rigaNuova, 103) = col103
                        .TextMatrix(rigaNuova, 104) = col104
                        .TextMatrix(rigaNuova, 105) = col105
                        .TextMatrix(rigaNuova, 106) = col106
                        .TextMatrix(rigaNuova, 107) = col107
                        .TextMatrix(rigaNuova, 108) = col108
                        .TextMatrix(rigaNuova, 131) = col131
                        .TextMatrix(rigaNuova, 132) = col132
                        .TextMatrix(rigaNuova, 133) = col133
                        .TextMatrix(rigaNuova, 134) = col134
                        .TextMatrix(rigaNuova, 135) = col135
                        .TextMatrix(rigaNuova, 136) = col136
                        .TextMatrix(rigaNuova, 137) = col137
                        .TextMatrix(rigaNuova, 138) = col138
                    End With
                End If

            Next
            ' Both grids are disabled only after every line has been processed. An exception part
            ' way through the file leaves them enabled with the rows loaded so far.
            Me.flexLavAutonomi.Enabled = False
            Me.flexAnagrafica.Enabled = False
        End Sub

    End Class

End Namespace
