' Renders a multi-page certification into a page viewer by drawing strings at computed coordinates
' on page images chosen by number. Header values are read from the form's controls first and, when
' the cover box is checked, fill page image 1. Each registry grid row with a tax code then calls
' FillFieldsFromGridRow, and the per-row values are read from the controls after that call. The
' self-employment grid is then scanned for rows whose column 2 holds the same code. Each match
' adds page image 7, preceded by page image 3 when its column 0 reads as 1, so pages come out in
' grid order.
Namespace CertificationForms
    Partial Friend Class CertificationForm
        Inherits Form

        ''' <summary>
        ''' Builds the printed certification: an optional cover page from the header fields, then
        ''' pages for each registry grid row with a non-blank tax code and its matching
        ''' self-employment rows. Each matching row gets its own self-employment page. Rows whose
        ''' column 0 parses to 1 are preceded by a personal-data page. All drawing goes to the
        ''' page viewer c.
        ''' </summary>
        Private Sub PrintF24Declaration(ByRef a As Integer, ByRef c As PageViewer.PageViewerForm)
            ' ContaRigheF24 holds the page-image number passed to AddPageImage: 1 for the cover, 3
            ' for personal data and 7 for self-employment. ContaCampi is the 1-based character
            ' index reused by the three per-character drawing loops.
            Dim ContaRigheF24, ContaCampi As Integer
            ' EventiEccezionali is the header field printed on the cover page. The per-row
            ' EventiEcc printed on personal-data pages comes from a different control,
            ' txtEventiEcc.
            Dim EventiEccezionali, CodFiscaleSostituto As String
            Dim CodTipoAnnullamento, CodTipoSostituzione, CodPredominante, CodFirmaComunizazione, CodPredominante2 As String
            Dim CodPostaElettronica_Sostituto, TelefonoSostituto, CodFirmaIntermediario, CodFirmaComunizazione2, CodFirmaComunizazione3 As String
            Dim DenominazioneSostituto, NomeSostituto As String

            ' Header values are read once here, before any registry row is loaded, so they stay
            ' the same for the whole print run.
            EventiEccezionali = txtEventiEccezionali.Text
            ' Both header values are drawn only inside the cover-page block. When chkFrontespizio
            ' is unchecked they are read but never printed.
            CodFiscaleSostituto = txtCodFiscaleSosti.Text

            ' These defaults are needed because the option checks below assign only when an option
            ' is checked. Without them the cover-page draw calls for unchecked options would
            ' receive Nothing instead of an empty string.
            CodTipoAnnullamento = ""
            CodTipoSostituzione = ""
            CodPredominante = ""
            CodPredominante2 = ""

            ' Both options use resource string 396, the same mark used for every checked box in
            ' this method. An unchecked option leaves an empty string, which is still drawn on the
            ' cover page.
            If OptTipologiaAnnulla.Checked Then CodTipoAnnullamento = Resources2.StringTable.GetString2(396)
            If OptTipologiaSost.Checked Then CodTipoSostituzione = Resources2.StringTable.GetString2(396)
            ' Name, e-mail and phone are copied as typed, without trimming, and print only on the
            ' cover page.
            DenominazioneSostituto = txtDenominazioneSostituto.Text
            NomeSostituto = txtNomeSostituto.Text
            ' The e-mail value is drawn at the DomicilioDigit position, x 263 and y 245, and not
            ' at a position of its own name.
            CodPostaElettronica_Sostituto = txtEmailSostituto.Text
            TelefonoSostituto = txtTelefonoSostituto.Text

            ' These seven values come straight from text boxes. CodFiscSocDichiarante is later
            ' spread one character per box, while the other six are each drawn as one string.
            Dim CodFiscSoggCom, CodCaricaSoggCom, CodFiscSocDichiarante, CognomeSoggCom, NomeSoggCom, NumCertLavAutonomo, QuadroCT As String
            CodFiscSoggCom = txtCodFiscaleSoggCom.Text
            CodCaricaSoggCom = txtCodCaricaSoggCom.Text
            CodFiscSocDichiarante = txtCodFiscSocDichiarante.Text
            CognomeSoggCom = txtCognomeSoggCom.Text
            NomeSoggCom = txtNomeSoggCom.Text
            NumCertLavAutonomo = txtNumCertLavAutonomo.Text
            QuadroCT = txtQuadroCT.Text

            '****FIRMA COMUNICAZIONE
            If chkFirmaComunicazione.CheckState = CheckState.Checked Then
                ' All three signature values are drawn unconditionally on the cover page, so the
                ' Else branch must set them to empty strings.
                CodFirmaComunizazione = Resources2.StringTable.GetString2(396)
                ' The two free-text signature fields are copied only on the checked branch, so
                ' text typed into them while the box is unchecked never prints.
                CodFirmaComunizazione2 = txtFirmaComunicazione1.Text
                CodFirmaComunizazione3 = txtFirmaComunicazione2.Text
            Else
                CodFirmaComunizazione = ""
                CodFirmaComunizazione2 = ""
                CodFirmaComunizazione3 = ""
            End If

            ' A non-blank intermediary tax code gates four cover-page draws: itself, both
            ' predominance marks and the commitment date. A blank or all-space value suppresses
            ' all four.
            CodFirmaIntermediario = txtCodFiscaleIntermediario.Text
            ' The two predominance codes are later drawn at the same page position, x 420 and y
            ' 530.
            If OptPredSostituto.Checked Then CodPredominante = Resources2.StringTable.GetString2(16796)
            ' Unlike the checkbox marks, which all use resource string 396, each predominance
            ' option has its own resource string, 16796 and 16802.
            If OptPredInvia.Checked Then CodPredominante2 = Resources2.StringTable.GetString2(16802)

            '****FIRMA ALTRO INTERMEDIARIO
            Dim DatoFirmaInterm, DatoFirmaInterm1 As String
            ' When unchecked, both values are empty strings, and they are still passed to the
            ' drawing calls on the cover page.
            If chkFirmaIntermediario.CheckState = CheckState.Checked Then
                ' The mark and the free-text field are set together or cleared together, so the
                ' two cover-page draws for the intermediary signature always agree.
                DatoFirmaInterm = Resources2.StringTable.GetString2(396)
                DatoFirmaInterm1 = txtFirmaIntermediario.Text
            Else
                DatoFirmaInterm = ""
                DatoFirmaInterm1 = ""
            End If
            ' Built once before any page is drawn. It prints only on the cover page, and only when
            ' the intermediary tax code is not blank.
            Dim DatoDataImpegno As String
            ' Rebuilds the date from fixed character positions 1-2, 4-5 and 7-10, joined with
            ' resource string 480, whatever separators the field held. Example: "12x34x5678"
            ' becomes "12" + sep + "34" + sep + "5678". Mid returns an empty piece when the text
            ' is too short, so a blank field yields only the two separators.
            DatoDataImpegno = Mid(txtDataImpegno.Text, 1, 2) & Resources2.StringTable.GetString2(480) & Mid(txtDataImpegno.Text, 4, 2) & Resources2.StringTable.GetString2(480) & Mid(txtDataImpegno.Text, 7, 4)

            ' Every page coordinate below is x_Str or y_Str plus a fixed offset, so changing these
            ' two moves all printed fields together. Example: x_CodFiscSost = 5 + 118 = 123 and
            ' y_CodFiscSost = 0 + 315 = 315.
            Dim x_Str As Integer = 5
            ' y_Str is 0, so every y offset below is already the final coordinate, while every x
            ' ends up 5 larger than its offset. Example: the cancellation mark sits at x 160 and y
            ' 180.
            Dim y_Str As Integer = 0

            ' Base of the per-character tax-code run. The loop starts at index 1 and adds 33 per
            ' character, so no character is drawn at this base y itself.
            Dim x_CodFiscSost As Integer = x_Str + 118
            Dim y_CodFiscSost As Integer = y_Str + 315

            'Tipologia Annullamento
            Dim x_TipoAnnullaCU As Integer = x_Str + 155
            ' The cancellation and replacement marks share x 160 and differ only in y (180 and
            ' 355). The exceptional-events text also uses x 160, at y 475.
            Dim y_TipoAnnullaCU As Integer = y_Str + 180
            'Tipologia Sostituzione
            Dim x_TipoSostituzioneCU As Integer = x_Str + 155
            Dim y_TipoSostituzioneCU As Integer = y_Str + 355
            'Eventi eccezionali
            Dim x_EventiEccez As Integer = x_Str + 155
            Dim y_EventiEccez As Integer = y_Str + 475
            'Codice fiscale del sostituto
            Dim x_CodFiscSostituto As Integer = x_Str + 190
            ' The substitute's tax code is drawn whole at x 195 and y 120. The denomination and
            ' first name share x 228, at y 120 and y 350.
            Dim y_CodFiscSostituto As Integer = y_Str + 120
            'DENOMINAZIONE SOSTITUTO
            Dim x_denomSosti As Integer = x_Str + 223
            Dim y_denomSosti As Integer = y_Str + 120
            'NOME del SOSTITUTO
            Dim x_NomeSosti As Integer = x_Str + 223
            Dim y_NomeSosti As Integer = y_Str + 350
            'Telefono del sostituto
            Dim x_TelefonoSosti As Integer = x_Str + 258
            ' Phone and e-mail share x 263, with the phone at y 120 and the e-mail at y 245.
            Dim y_TelefonoSosti As Integer = y_Str + 120
            'Domicilio Digitale del sostituto
            Dim x_DomicilioDigit As Integer = x_Str + 258
            Dim y_DomicilioDigit As Integer = y_Str + 245

            'Soggetto che effettua la comunicazione
            Dim x_CodFiscSoggCom As Integer = x_Str + 295
            ' The reporting party's tax code, role code and declaring-company code share x 300 (y
            ' 120, 335 and 380). The last of these is the per-character run.
            Dim y_CodFiscSoggCom As Integer = y_Str + 120
            Dim x_CodCaricaSoggCom As Integer = x_Str + 295
            Dim y_CodCaricaSoggCom As Integer = y_Str + 335
            Dim x_CodFiscSocDichiarante As Integer = x_Str + 295
            Dim y_CodFiscSocDichiarante As Integer = y_Str + 380
            ' Surname and name of the reporting party share x 330, at y 120 and y 350.
            Dim x_CognomeSoggCom As Integer = x_Str + 325
            Dim y_CognomeSoggCom As Integer = y_Str + 120
            Dim x_NomeSoggCom As Integer = x_Str + 325
            Dim y_NomeSoggCom As Integer = y_Str + 350

            ' The certificate count and QuadroCT sit at x 363 (y 180 and y 250). The first
            ' signature mark below also uses x 363.
            Dim x_NumCertLavAutonomo As Integer = x_Str + 358
            Dim y_NumCertLavAutonomo As Integer = y_Str + 180
            Dim x_QuadroCT As Integer = x_Str + 358
            Dim y_QuadroCT As Integer = y_Str + 250

            'Firma della comunicazione
            Dim x_FirmaComunica_sostituto As Integer = x_Str + 358
            ' The three signature values sit close together: the mark at x 363 and y 360, the
            ' first text at x 355 and y 370, and the second text at x 367 and y 370.
            Dim y_FirmaComunica_sostituto As Integer = y_Str + 360
            Dim x_FirmaComunica_sostituto2 As Integer = x_Str + 350
            Dim y_FirmaComunica_sostituto2 As Integer = y_Str + 370
            Dim x_FirmaComunica_sostituto3 As Integer = x_Str + 362
            Dim y_FirmaComunica_sostituto3 As Integer = y_Str + 370

            'Impegno alla presentazione telematica
            Dim x_CodFirmaImpegno As Integer = x_Str + 395
            ' The intermediary code prints at x 400 and y 210. The predominance marks print at x
            ' 420 and y 530.
            Dim y_CodFirmaImpegno As Integer = y_Str + 210
            Dim x_CodFirmaImpegnoPredominante As Integer = x_Str + 415
            Dim y_CodFirmaImpegnoPredominante As Integer = y_Str + 530
            Dim x_CodFirmaImpegnoPredominante2 As Integer = x_Str + 415
            Dim y_CodFirmaImpegnoPredominante2 As Integer = y_Str + 530
            ' The commitment date and both intermediary-signature values share x 446, at y 185,
            ' 370 and 385.
            Dim x_DataImpegno As Integer = x_Str + 441
            Dim y_DataImpegno As Integer = y_Str + 185
            Dim x_FirmaInterm_Modinterm As Integer = x_Str + 441
            Dim y_FirmaInterm_Modinterm As Integer = y_Str + 370
            Dim x_FirmaInterm_Modinterm1 As Integer = x_Str + 441
            Dim y_FirmaInterm_Modinterm1 As Integer = y_Str + 385

            'LAVORO AUTONOMO
            Dim x_LavAut_CodFisc As Integer = x_Str + 55
            ' Both positions resolve to x 60. The tax code is at y 135, and the communication-type
            ' characters start past y 512.
            Dim y_LavAut_CodFisc As Integer = y_Str + 135
            Dim x_LavAut_TipoCom As Integer = x_Str + 55
            Dim y_LavAut_TipoCom As Integer = y_Str + 512

            ' Shifts the first block of self-employment columns by -10 on x. Example:
            ' x_LavAut_CodEnte = 5 + 135 - 10 = 130. The tax code and TipoCom positions do not use
            ' it.
            Dim x_Offset As Integer = -10
            ' Worked positions for the first block: the entity code at x 130 and y 135, then the
            ' fund-office code, site type, Ent1 and Ent2 all at x 163 (y 170, 227, 315 and 450).
            Dim x_LavAut_CodEnte As Integer = x_Str + 135 + x_Offset
            Dim y_LavAut_CodEnte As Integer = y_Str + 135
            Dim x_LavAut_CodSedeCassa As Integer = x_Str + 168 + x_Offset
            Dim y_LavAut_CodSedeCassa As Integer = y_Str + 170
            Dim x_LavAut_TipoSede As Integer = x_Str + 168 + x_Offset
            Dim y_LavAut_TipoSede As Integer = y_Str + 227
            Dim x_LavAut_Ent1 As Integer = x_Str + 168 + x_Offset
            Dim y_LavAut_Ent1 As Integer = y_Str + 315
            Dim x_LavAut_Ent2 As Integer = x_Str + 168 + x_Offset
            Dim y_LavAut_Ent2 As Integer = y_Str + 450
            ' The amount fields repeat the y pattern 170, 315 and 450 at rising x. Ent3 to Ent6
            ' are at x 200 (Ent3 at y 135), Ent7 to Ent9 at x 233, and Ent10 to Ent12 at x 269.
            Dim x_LavAut_Ent3 As Integer = x_Str + 205 + x_Offset
            Dim y_LavAut_Ent3 As Integer = y_Str + 135
            Dim x_LavAut_Ent4 As Integer = x_Str + 205 + x_Offset
            Dim y_LavAut_Ent4 As Integer = y_Str + 170
            Dim x_LavAut_Ent5 As Integer = x_Str + 205 + x_Offset
            Dim y_LavAut_Ent5 As Integer = y_Str + 315
            Dim x_LavAut_Ent6 As Integer = x_Str + 205 + x_Offset
            Dim y_LavAut_Ent6 As Integer = y_Str + 450
            Dim x_LavAut_Ent7 As Integer = x_Str + 238 + x_Offset
            Dim y_LavAut_Ent7 As Integer = y_Str + 170
            Dim x_LavAut_Ent8 As Integer = x_Str + 238 + x_Offset
            Dim y_LavAut_Ent8 As Integer = y_Str + 315
            Dim x_LavAut_Ent9 As Integer = x_Str + 238 + x_Offset
            Dim y_LavAut_Ent9 As Integer = y_Str + 450
            Dim x_LavAut_Ent10 As Integer = x_Str + 274 + x_Offset
            Dim y_LavAut_Ent10 As Integer = y_Str + 170
            Dim x_LavAut_Ent11 As Integer = x_Str + 274 + x_Offset
            Dim y_LavAut_Ent11 As Integer = y_Str + 315
            Dim x_LavAut_Ent12 As Integer = x_Str + 274 + x_Offset
            Dim y_LavAut_Ent12 As Integer = y_Str + 450
            ' Ent13 to Ent15 resolve to x 301, Ent16 to Ent18 to x 337, and Ent19 to x 373 at y
            ' 170.
            Dim x_LavAut_Ent13 As Integer = x_Str + 306 + x_Offset
            Dim y_LavAut_Ent13 As Integer = y_Str + 170
            Dim x_LavAut_Ent14 As Integer = x_Str + 306 + x_Offset
            Dim y_LavAut_Ent14 As Integer = y_Str + 315
            Dim x_LavAut_Ent15 As Integer = x_Str + 306 + x_Offset
            Dim y_LavAut_Ent15 As Integer = y_Str + 450
            Dim x_LavAut_Ent16 As Integer = x_Str + 342 + x_Offset
            Dim y_LavAut_Ent16 As Integer = y_Str + 170
            Dim x_LavAut_Ent17 As Integer = x_Str + 342 + x_Offset
            Dim y_LavAut_Ent17 As Integer = y_Str + 315
            Dim x_LavAut_Ent18 As Integer = x_Str + 342 + x_Offset
            Dim y_LavAut_Ent18 As Integer = y_Str + 450
            Dim x_LavAut_Ent19 As Integer = x_Str + 378 + x_Offset
            Dim y_LavAut_Ent19 As Integer = y_Str + 170

            ' The second block uses x_Offset2 = -10 + 36 = 26, so x_LavAut_Ent20 = 5 + 375 + 26 =
            ' 406. Changing x_Offset moves both blocks.
            Dim x_Offset2 As Integer = x_Offset + 36
            ' With x_Offset2 = 26, the second block resolves to x 406 for Ent20 and Ent21, x 441
            ' for Ent23 and Ent24, and x 476 for Ent25 to Ent27.
            Dim x_LavAut_Ent20 As Integer = x_Str + 375 + x_Offset2
            Dim y_LavAut_Ent20 As Integer = y_Str + 170
            Dim x_LavAut_Ent21 As Integer = x_Str + 375 + x_Offset2
            Dim y_LavAut_Ent21 As Integer = y_Str + 315
            Dim x_LavAut_Ent23 As Integer = x_Str + 410 + x_Offset2
            Dim y_LavAut_Ent23 As Integer = y_Str + 170
            Dim x_LavAut_Ent24 As Integer = x_Str + 410 + x_Offset2
            Dim y_LavAut_Ent24 As Integer = y_Str + 315
            Dim x_LavAut_Ent25 As Integer = x_Str + 445 + x_Offset2
            Dim y_LavAut_Ent25 As Integer = y_Str + 170
            Dim x_LavAut_Ent26 As Integer = x_Str + 445 + x_Offset2
            Dim y_LavAut_Ent26 As Integer = y_Str + 315
            Dim x_LavAut_Ent27 As Integer = x_Str + 445 + x_Offset2
            Dim y_LavAut_Ent27 As Integer = y_Str + 450
            ' Ent28 to Ent30 resolve to x 5 + 477 + 26 = 508, and Ent31 and Ent33 to x 541, at y
            ' 170 and y 315.
            Dim x_LavAut_Ent28 As Integer = x_Str + 477 + x_Offset2
            Dim y_LavAut_Ent28 As Integer = y_Str + 170
            Dim x_LavAut_Ent29 As Integer = x_Str + 477 + x_Offset2
            Dim y_LavAut_Ent29 As Integer = y_Str + 315
            Dim x_LavAut_Ent30 As Integer = x_Str + 477 + x_Offset2
            Dim y_LavAut_Ent30 As Integer = y_Str + 450
            Dim x_LavAut_Ent31 As Integer = x_Str + 510 + x_Offset2
            Dim y_LavAut_Ent31 As Integer = y_Str + 170
            Dim x_LavAut_Ent33 As Integer = x_Str + 510 + x_Offset2
            Dim y_LavAut_Ent33 As Integer = y_Str + 315

            ' Same text as CodFiscaleSostituto. The cover page prints it twice, once whole and
            ' once one character per box.
            Dim CodFiscSostStampa As String = txtCodFiscaleSosti.Text

            '================================================================================
            'CASELLA FRONTESPIZIO C.U.
            '================================================================================

            If chkFrontespizio.CheckState = CheckState.Checked Then

                'FRONTESPIZIO
                ContaRigheF24 = 1
                ' The cover page is created only when chkFrontespizio is checked. Otherwise the
                ' first self-employment match at grid row 0 requests the new page instead (see
                ' NuovaPagina).
                c.AddPageImage(ContaRigheF24, False)

                With c

                    ' One character per call, with y stepping 33 per character from index 1. The
                    ' first character lands at y 315 + 33 = 348, and a 16-character code ends at
                    ' 315 + 528 = 843. An empty field draws nothing.
                    For ContaCampi = 1 To Len(CodFiscSostStampa)
                        .DrawPageTextSmall(Mid(CodFiscSostStampa, ContaCampi, 1), True, 20, 11, x_CodFiscSost, y_CodFiscSost + ((33) * ContaCampi))
                    Next

                    ' These eight header draws have no guard, unlike the reporting-party and
                    ' intermediary groups below, so empty fields still produce draw calls.
                    .DrawPageTextSmall(CodTipoAnnullamento, True, 20, 11, x_TipoAnnullaCU, y_TipoAnnullaCU)
                    .DrawPageTextSmall(CodTipoSostituzione, True, 20, 11, x_TipoSostituzioneCU, y_TipoSostituzioneCU)
                    .DrawPageTextSmall(EventiEccezionali, True, 20, 11, x_EventiEccez, y_EventiEccez)
                    .DrawPageTextSmall(CodFiscaleSostituto, True, 20, 11, x_CodFiscSostituto, y_CodFiscSostituto)
                    .DrawPageTextSmall(DenominazioneSostituto, True, 20, 11, x_denomSosti, y_denomSosti)
                    .DrawPageTextSmall(NomeSostituto, True, 20, 11, x_NomeSosti, y_NomeSosti)
                    .DrawPageTextSmall(CodPostaElettronica_Sostituto, True, 20, 11, x_DomicilioDigit, y_DomicilioDigit)
                    .DrawPageTextSmall(TelefonoSostituto, True, 20, 11, x_TelefonoSosti, y_TelefonoSosti)

                    ' Same per-character layout as the substitute's code, starting at y 380 + 33 =
                    ' 413.
                    For ContaCampi = 1 To Len(CodFiscSocDichiarante)
                        .DrawPageTextSmall(Mid(CodFiscSocDichiarante, ContaCampi, 1), True, 20, 11, x_CodFiscSocDichiarante, y_CodFiscSocDichiarante + ((33) * ContaCampi))
                    Next
                    ' The reporting person's tax code and role code print only when the tax code
                    ' is not blank after trimming. Surname and name below print regardless.
                    If Not Trim(CodFiscSoggCom) = "" Then
                        .DrawPageTextSmall(CodFiscSoggCom, True, 20, 11, x_CodFiscSoggCom, y_CodFiscSoggCom)
                        .DrawPageTextSmall(CodCaricaSoggCom, True, 20, 11, x_CodCaricaSoggCom, y_CodCaricaSoggCom)
                    End If
                    .DrawPageTextSmall(CognomeSoggCom, True, 20, 11, x_CognomeSoggCom, y_CognomeSoggCom)
                    .DrawPageTextSmall(NomeSoggCom, True, 20, 11, x_NomeSoggCom, y_NomeSoggCom)
                    ' The certificate count and QuadroCT are free text, drawn exactly as typed,
                    ' with no trimming or number formatting.
                    .DrawPageTextSmall(NumCertLavAutonomo, True, 20, 11, x_NumCertLavAutonomo, y_NumCertLavAutonomo)
                    .DrawPageTextSmall(QuadroCT, True, 20, 11, x_QuadroCT, y_QuadroCT)

                    '******* FIRMA DEL SOSTITUTO
                    .DrawPageTextSmall(CodFirmaComunizazione, True, 20, 11, x_FirmaComunica_sostituto, y_FirmaComunica_sostituto)
                    .DrawPageTextSmall(CodFirmaComunizazione2, True, 20, 11, x_FirmaComunica_sostituto2, y_FirmaComunica_sostituto2)
                    .DrawPageTextSmall(CodFirmaComunizazione3, True, 20, 11, x_FirmaComunica_sostituto3, y_FirmaComunica_sostituto3)

                    '******* CAMPO PREDOMINANTE COD FIRMA IMPEGNO
                    If Not Trim(CodFirmaIntermediario) = "" Then
                        ' The gate tests the intermediary code, not the predominance options. A
                        ' checked option with a blank intermediary code prints no mark.
                        .DrawPageTextSmall(CodFirmaIntermediario, True, 20, 11, x_CodFirmaImpegno, y_CodFirmaImpegno)
                        ' Both predominance codes share one position, x 420 and y 530.
                        .DrawPageTextSmall(CodPredominante, True, 20, 11, x_CodFirmaImpegnoPredominante, y_CodFirmaImpegnoPredominante)
                        .DrawPageTextSmall(CodPredominante2, True, 20, 11, x_CodFirmaImpegnoPredominante2, y_CodFirmaImpegnoPredominante2)
                        ' The gate checks the intermediary code rather than the date. A blank date
                        ' field with a filled intermediary code still draws the two separators
                        ' built earlier.
                        .DrawPageTextSmall(DatoDataImpegno, True, 20, 11, x_DataImpegno, y_DataImpegno)
                    End If

                    '******* FIRMA DEL intermediario da solo
                    .DrawPageTextSmall(DatoFirmaInterm, True, 20, 11, x_FirmaInterm_Modinterm, y_FirmaInterm_Modinterm)
                    ' Both draws happen whether or not the intermediary code is present, because
                    ' they sit outside the gated block.
                    .DrawPageTextSmall(DatoFirmaInterm1, True, 20, 11, x_FirmaInterm_Modinterm1, y_FirmaInterm_Modinterm1)

                End With

            End If

            '****************************************************
            'CICLO LE FLEX NEI CAPITOLI
            '****************************************************
            With c

                ' An empty registry grid prints only the cover page, if one was requested. Each
                ' row scans the whole self-employment grid, so a tax code repeated in the registry
                ' prints its pages again.
                For RigaAnagrafica As Integer = 0 To flexAnagrafica.RowCount - 1

                    ' The value is reassigned on every pass before use, so nothing from the
                    ' previous registry row carries over.
                    Dim CodFiscItem As String

                    ' Rows whose column 0 is blank after trimming are skipped entirely, and no
                    ' pages are added for them.
                    CodFiscItem = Trim(flexAnagrafica.TextMatrix(RigaAnagrafica, 0))
                    ' RigaAnagrafica indexes the registry grid and is passed to
                    ' FillFieldsFromGridRow. The self-employment scan below uses its own index,
                    ' Contacicli, and the NuovaPagina test looks at that index, not at
                    ' RigaAnagrafica.
                    If Not CodFiscItem = "" Then
                        ' Every per-row value below is read from form controls after this call, so
                        ' the call must stay ahead of those reads.
                        Call FillFieldsFromGridRow(RigaAnagrafica)

                        'DATI ANAGRAFICI
                        Dim x_AnnoCUX_GEN As Integer = x_Str + 88
                        ' These personal-data coordinates depend only on x_Str and y_Str, so every
                        ' personal-data page uses the same layout. Example: the year prints at x
                        ' 93 and y 470.
                        Dim y_AnnoCUX_GEN As Integer = y_Str + 470
                        Dim x_CodFisc_DatLav As Integer = x_Str + 155
                        Dim y_CodFisc_DatLav As Integer = y_Str + 130
                        Dim x_Cognome_DatLav As Integer = x_Str + 155
                        Dim y_Cognome_DatLav As Integer = y_Str + 270
                        Dim x_Nome_DatLav As Integer = x_Str + 155
                        Dim y_Nome_DatLav As Integer = y_Str + 430
                        ' The employer's town, province, postcode and address share x 185, at y
                        ' 130, 315, 345 and 390.
                        Dim x_Comune_DatLav As Integer = x_Str + 180
                        Dim y_Comune_DatLav As Integer = y_Str + 130
                        Dim x_Prov_DatLav As Integer = x_Str + 180
                        Dim y_Prov_DatLav As Integer = y_Str + 315
                        Dim x_CAP_DatLav As Integer = x_Str + 180
                        Dim y_CAP_DatLav As Integer = y_Str + 345
                        Dim x_Indirizzo_DatLav As Integer = x_Str + 180
                        Dim y_Indirizzo_DatLav As Integer = y_Str + 390
                        Dim x_Telefono_DatLav As Integer = x_Str + 200
                        Dim y_Telefono_DatLav As Integer = y_Str + 130
                        Dim x_Email_DatLav As Integer = x_Str + 200
                        Dim y_Email_DatLav As Integer = y_Str + 270
                        Dim x_CodAttiv_DatLav As Integer = x_Str + 200
                        Dim y_CodAttiv_DatLav As Integer = y_Str + 460
                        Dim x_CodSede_DatLav As Integer = x_Str + 200
                        Dim y_CodSede_DatLav As Integer = y_Str + 505
                        Dim x_CodFisc_Dipende As Integer = x_Str + 225
                        Dim y_CodFisc_Dipende As Integer = y_Str + 130
                        Dim x_Cognome_Dipende As Integer = x_Str + 225
                        Dim y_Cognome_Dipende As Integer = y_Str + 270
                        Dim x_Nome_Dipende As Integer = x_Str + 225
                        Dim y_Nome_Dipende As Integer = y_Str + 435
                        ' Eight dependent fields share x 265, at y 130, 155, 235, 360, 400, 435,
                        ' 475 and 515: sex, birth date, birthplace, birth province, special
                        ' categories, events, exclusions and foreign state.
                        Dim x_Sesso_Dipende As Integer = x_Str + 260
                        Dim y_Sesso_Dipende As Integer = y_Str + 130
                        Dim x_NatoIl_Dipende As Integer = x_Str + 260
                        Dim y_NatoIl_Dipende As Integer = y_Str + 155
                        Dim x_ComuneNasc_Dipende As Integer = x_Str + 260
                        Dim y_ComuneNasc_Dipende As Integer = y_Str + 235
                        Dim x_ProvNasc_Dipende As Integer = x_Str + 260
                        Dim y_ProvNasc_Dipende As Integer = y_Str + 360
                        Dim x_CatParticolari As Integer = x_Str + 260
                        Dim y_CatParticolari As Integer = y_Str + 400
                        Dim x_EventiEcc As Integer = x_Str + 260
                        Dim y_EventiEcc As Integer = y_Str + 435
                        Dim x_CasiEsclusione As Integer = x_Str + 260
                        Dim y_CasiEsclusione As Integer = y_Str + 475
                        Dim x_StatoEstero As Integer = x_Str + 260
                        Dim y_StatoEstero As Integer = y_Str + 515
                        ' The Pre group is at x 300 and the Post group at x 333. Both use the same
                        ' y positions, 130, 430, 465 and 515, so each Pre value lines up with its
                        ' Post counterpart.
                        Dim x_ComuneFiscalePre As Integer = x_Str + 295
                        Dim y_ComuneFiscalePre As Integer = y_Str + 130
                        Dim x_ProvFiscPre As Integer = x_Str + 295
                        Dim y_ProvFiscPre As Integer = y_Str + 430
                        Dim x_CodComunePre As Integer = x_Str + 295
                        Dim y_CodComunePre As Integer = y_Str + 465
                        Dim x_FusionePre As Integer = x_Str + 295
                        Dim y_FusionePre As Integer = y_Str + 515
                        Dim x_ComuneFiscalePost As Integer = x_Str + 328
                        Dim y_ComuneFiscalePost As Integer = y_Str + 130
                        Dim x_ProvFiscPost As Integer = x_Str + 328
                        Dim y_ProvFiscPost As Integer = y_Str + 430
                        Dim x_CodComunePost As Integer = x_Str + 328
                        Dim y_CodComunePost As Integer = y_Str + 465
                        Dim x_FusionePost As Integer = x_Str + 328
                        Dim y_FusionePost As Integer = y_Str + 515
                        ' The representative's code is at x 365. The foreign identifiers are at x
                        ' 400 and x 432, and the foreign state code ends that row at y 510.
                        Dim x_CodFiscaleRapp_ANA As Integer = x_Str + 360
                        Dim y_CodFiscaleRapp_ANA As Integer = y_Str + 130
                        Dim x_CodIdentFiscEstero As Integer = x_Str + 395
                        Dim y_CodIdentFiscEstero As Integer = y_Str + 130
                        Dim x_LocalitaEstera As Integer = x_Str + 395
                        Dim y_LocalitaEstera As Integer = y_Str + 260
                        Dim x_IndirizzoEstero As Integer = x_Str + 427
                        Dim y_IndirizzoEstero As Integer = y_Str + 130
                        Dim x_NonResidShumacker As Integer = x_Str + 427
                        Dim y_NonResidShumacker As Integer = y_Str + 470
                        Dim x_CodStatoEstero As Integer = x_Str + 427
                        Dim y_CodStatoEstero As Integer = y_Str + 510
                        ' The signature area of the personal-data page is at x 473 and y 135 for
                        ' the date, x 470 and y 220 for the mark, and x 460 and x 470 at y 235 for
                        ' the two texts.
                        Dim x_DatoData_DAT_ANA As Integer = x_Str + 468
                        Dim y_DatoData_DAT_ANA As Integer = y_Str + 135
                        Dim x_TipoFirmaSostituto_ANA As Integer = x_Str + 465
                        Dim y_TipoFirmaSostituto_ANA As Integer = y_Str + 220
                        Dim x_FirmaSostituto_ANA As Integer = x_Str + 455
                        Dim y_FirmaSostituto_ANA As Integer = y_Str + 235
                        Dim x_FirmaSostituto_ANA2 As Integer = x_Str + 465
                        Dim y_FirmaSostituto_ANA2 As Integer = y_Str + 235

                        '******************************************************************************************************************
                        'IDENTIFICATIVI CU
                        '******************************************************************************************************************
                        Dim AnnoCUX_GEN As String = txtAnnoCU.Text
                        ' These per-row values are read as raw text without trimming, after
                        ' FillFieldsFromGridRow has run for this row.
                        Dim CodFisc_DatLav As String = txtCodFisc_DatLav.Text
                        Dim Cognome_DatLav As String = txtCognome_DatLav.Text
                        Dim Nome_DatLav As String = txtNome_DatLav.Text
                        Dim Comune_DatLav As String = txtComune_DatLav.Text
                        Dim Prov_DatLav As String = txtProv_DatLav.Text
                        Dim CAP_DatLav As String = txtCAP_DatLav.Text
                        Dim Indirizzo_DatLav As String = txtIndirizzo_DatLav.Text
                        Dim Telefono_DatLav As String = txtTelefono_DatLav.Text
                        Dim Email_DatLav As String = txtEmail_DatLav.Text
                        Dim CodAttiv_DatLav As String = txtCodAttiv_DatLav.Text
                        Dim CodSede_DatLav As String = txtCodSede_DatLav.Text
                        ' The dependent's tax code prints as typed. Its trimmed length decides
                        ' whether sex, birth date and birthplace print alongside it.
                        Dim CodFisc_Dipende As String = txtCodFisc_Dipende.Text
                        Dim Cognome_Dipende As String = txtCognome_Dipende.Text
                        Dim Nome_Dipende As String = txtNome_Dipende.Text

                        Dim Sesso_Dipende, NatoIl_Dipende, ComuneNasc_Dipende, ProvNasc_Dipende As String
                        ' A dependent tax code shorter than 16 characters after trimming,
                        ' including an empty one, blanks sex, birth date and birthplace. They
                        ' print only alongside a code of at least 16 characters.
                        If Len(Trim(CodFisc_Dipende)) < 16 Then
                            Sesso_Dipende = ""
                            NatoIl_Dipende = ""
                            ComuneNasc_Dipende = ""
                            ProvNasc_Dipende = ""
                        Else
                            ' Any state other than OptionMaschio_Dipende checked gives resource
                            ' string 330, including the case where neither option is checked.
                            If OptionMaschio_Dipende.Checked Then Sesso_Dipende = Resources2.StringTable.GetString2(88) Else Sesso_Dipende = Resources2.StringTable.GetString2(330)
                            ' Same fixed-position split as the commitment date, but day and month
                            ' are joined with resource string 45662, and month and year with 480.
                            ' Example: "12x34x5678" gives "12" + s45662 + "34" + s480 + "5678".
                            NatoIl_Dipende = Mid(txtNatoIl_Dipende.Text, 1, 2) & Resources2.StringTable.GetString2(45662) & Mid(txtNatoIl_Dipende.Text, 4, 2) & Resources2.StringTable.GetString2(480) & Mid(txtNatoIl_Dipende.Text, 7, 4)
                            ' Birthplace and province are copied as typed, and only on this branch
                            ' for codes of 16 or more characters.
                            ComuneNasc_Dipende = txtComuneNasc_Dipende.Text
                            ProvNasc_Dipende = txtProvNasc_Dipende.Text
                        End If

                        ' These values print on the personal-data page whatever the length of the
                        ' dependent's code.
                        Dim CatParticolari As String = txtCatParticolari.Text
                        Dim EventiEcc As String = txtEventiEcc.Text
                        Dim CasiEsclusione As String = txtCasiEsclusione.Text
                        ' StatoEstero and CodStatoEstero come from different controls and print at
                        ' different positions, x 265 and y 515, and x 432 and y 510.
                        Dim StatoEstero As String = txtStatoEstero.Text
                        Dim ComuneFiscalePre As String = txtComuneFiscalePre_Dipende.Text
                        Dim ProvFiscPre As String = txtProvFiscPre_Dipende.Text
                        Dim CodComunePre As String = txtCodComunePre_Dipende.Text
                        Dim FusionePre As String = txtFusioneComFiscalePre_Dipende.Text
                        Dim ComuneFiscalePost As String = txtComuneFiscalePost_Dipende.Text
                        Dim ProvFiscPost As String = txtProvFiscPost_Dipende.Text
                        Dim CodComunePost As String = txtCodComunePost_Dipende.Text
                        Dim FusionePost As String = txtFusioneComFiscalePost_Dipende.Text
                        Dim CodFiscaleRapp_ANA As String = txtCodFiscale_Rapp_ANA.Text
                        Dim CodIdentFiscEstero As String = txtCodIdentFiscEstero.Text
                        Dim LocalitaEstera As String = txtLocalitaEstera.Text
                        Dim IndirizzoEstero As String = txtIndirizzoEstero.Text
                        Dim CodStatoEstero As String = txtCodStatoEstero.Text
                        ' This raw text is never printed. It is rebuilt from txtData_ANA in the
                        ' new format just before drawing.
                        Dim DatoData_DAT_ANA As String = txtData_ANA.Text

                        '******************************************************************************************************************
                        'DATI PER IDENTIFICARE CHI CONTROFIRMA
                        '******************************************************************************************************************
                        Dim TipoFirmaSostituto_ANA, FirmaSostituto_ANA, FirmaSostituto_ANA2 As String
                        ' Unchecked leaves all three values empty, and they are still drawn on
                        ' every personal-data page.
                        If chkFirmaSostImposta.CheckState = CheckState.Checked Then
                            TipoFirmaSostituto_ANA = Resources2.StringTable.GetString2(396)
                            FirmaSostituto_ANA = txtFirmaDelSostituto1.Text
                            FirmaSostituto_ANA2 = txtFirmaDelSostituto2.Text
                        Else
                            TipoFirmaSostituto_ANA = ""
                            FirmaSostituto_ANA = ""
                            FirmaSostituto_ANA2 = ""
                        End If

                        ' Declared As Object, so the loop and comparisons below are late bound.
                        ' TipoCom holds the Double returned by Val, so TipoCom = 1 compares
                        ' numerically.
                        Dim Contacicli As Object
                        Dim AppoCodFisc As Object
                        Dim TipoCom As Object
                        ' NuovaPagina is set to False before each personal-data page is added, so
                        ' a True from an earlier match cannot carry over to a later one.
                        Dim NuovaPagina As Object

                        ' Every one of these strings is assigned for each matching self-employment
                        ' row before its page is drawn, so no value from an earlier match reaches
                        ' a later page.
                        Dim TipoComunicazione_DAT_AN, CodEnte_LavAut_Dat_Ent, CodSedeCassa_LavAut_Dat_Ent, TipoSede_LavAut_Dat_Ent As String
                        Dim CodFisc_LavAut_Dat_Ent1, CodFisc_LavAut_Dat_Ent2, CodFisc_LavAut_Dat_Ent3, CodFisc_LavAut_Dat_Ent4, CodFisc_LavAut_Dat_Ent5 As String
                        Dim CodFisc_LavAut_Dat_Ent6, CodFisc_LavAut_Dat_Ent7, CodFisc_LavAut_Dat_Ent8, CodFisc_LavAut_Dat_Ent9, CodFisc_LavAut_Dat_Ent10 As String
                        Dim CodFisc_LavAut_Dat_Ent11, CodFisc_LavAut_Dat_Ent12, CodFisc_LavAut_Dat_Ent13, CodFisc_LavAut_Dat_Ent14, CodFisc_LavAut_Dat_Ent15 As String
                        Dim CodFisc_LavAut_Dat_Ent16, CodFisc_LavAut_Dat_Ent17, CodFisc_LavAut_Dat_Ent18, CodFisc_LavAut_Dat_Ent19, CodFisc_LavAut_Dat_Ent20 As String
                        Dim CodFisc_LavAut_Dat_Ent21, CodFisc_LavAut_Dat_Ent23, CodFisc_LavAut_Dat_Ent24, CodFisc_LavAut_Dat_Ent25 As String
                        Dim CodFisc_LavAut_Dat_Ent26, CodFisc_LavAut_Dat_Ent27, CodFisc_LavAut_Dat_Ent28, CodFisc_LavAut_Dat_Ent29, CodFisc_LavAut_Dat_Ent30 As String
                        Dim CodFisc_LavAut_Dat_Ent31, CodFisc_LavAut_Dat_Ent33 As String

                        'ciclo i lavori autonomi del soggetto
                        For Contacicli = 0 To flexLavAutonomi.RowCount - 1

                            ' Column 2 is read and trimmed for every self-employment row on every
                            ' registry row, so the work grows with the product of the two grid
                            ' sizes.
                            AppoCodFisc = Trim(flexLavAutonomi.TextMatrix(Contacicli, 2))
                            ' Both sides are trimmed, so surrounding spaces do not stop a match.
                            If AppoCodFisc = CodFiscItem Then

                                ' Val reads the leading number of column 0. Empty or non-numeric
                                ' text gives 0, so such a row gets no personal-data page.
                                TipoCom = Val(flexLavAutonomi.TextMatrix(Contacicli, 0))

                                ' Only rows with value 1 get a personal-data page, while the
                                ' self-employment page below is added for every matching row. A
                                ' taxpayer with two matching rows of value 1 gets the
                                ' personal-data page twice.
                                If TipoCom = 1 Then

                                    ' Image number 3 selects the personal-data page. The same
                                    ' variable becomes 7 before the self-employment page is added.
                                    ContaRigheF24 = 3
                                    NuovaPagina = False
                                    ' The flag is True only when no cover page was printed and the
                                    ' match is grid row 0. Every other AddPageImage call in this
                                    ' method passes False.
                                    If Not chkFrontespizio.Checked And Contacicli = 0 Then NuovaPagina = True

                                    ' Example: with the cover unchecked, a match at
                                    ' self-employment row 0 whose column 0 reads 1 passes True. A
                                    ' later match at row 3 passes False.
                                    .AddPageImage(ContaRigheF24, NuovaPagina)

                                    .DrawPageTextSmall(AnnoCUX_GEN, True, 20, 11, x_AnnoCUX_GEN, y_AnnoCUX_GEN)

                                    '******************************************************************************************************************
                                    'DATI ANAGRAFICI
                                    '******************************************************************************************************************
                                    .DrawPageTextSmall(CodFisc_DatLav, True, 20, 11, x_CodFisc_DatLav, y_CodFisc_DatLav)
                                    ' The employer group has no blank checks, so empty controls
                                    ' still produce draw calls on this page.
                                    .DrawPageTextSmall(Cognome_DatLav, True, 20, 11, x_Cognome_DatLav, y_Cognome_DatLav)
                                    .DrawPageTextSmall(Nome_DatLav, True, 20, 11, x_Nome_DatLav, y_Nome_DatLav)
                                    .DrawPageTextSmall(Comune_DatLav, True, 20, 11, x_Comune_DatLav, y_Comune_DatLav)
                                    .DrawPageTextSmall(Prov_DatLav, True, 20, 11, x_Prov_DatLav, y_Prov_DatLav)
                                    .DrawPageTextSmall(CAP_DatLav, True, 20, 11, x_CAP_DatLav, y_CAP_DatLav)
                                    .DrawPageTextSmall(Indirizzo_DatLav, True, 20, 11, x_Indirizzo_DatLav, y_Indirizzo_DatLav)
                                    .DrawPageTextSmall(Telefono_DatLav, True, 20, 11, x_Telefono_DatLav, y_Telefono_DatLav)
                                    .DrawPageTextSmall(Email_DatLav, True, 20, 11, x_Email_DatLav, y_Email_DatLav)
                                    .DrawPageTextSmall(CodAttiv_DatLav, True, 20, 11, x_CodAttiv_DatLav, y_CodAttiv_DatLav)
                                    .DrawPageTextSmall(CodSede_DatLav, True, 20, 11, x_CodSede_DatLav, y_CodSede_DatLav)
                                    ' The dependent's tax code is drawn whatever its length. Only
                                    ' the next four values depend on the 16-character test.
                                    .DrawPageTextSmall(CodFisc_Dipende, True, 20, 11, x_CodFisc_Dipende, y_CodFisc_Dipende)
                                    .DrawPageTextSmall(Cognome_Dipende, True, 20, 11, x_Cognome_Dipende, y_Cognome_Dipende)
                                    .DrawPageTextSmall(Nome_Dipende, True, 20, 11, x_Nome_Dipende, y_Nome_Dipende)
                                    ' These four are empty strings when the trimmed dependent code
                                    ' is shorter than 16 characters.
                                    .DrawPageTextSmall(Sesso_Dipende, True, 20, 11, x_Sesso_Dipende, y_Sesso_Dipende)
                                    .DrawPageTextSmall(NatoIl_Dipende, True, 20, 11, x_NatoIl_Dipende, y_NatoIl_Dipende)
                                    .DrawPageTextSmall(ComuneNasc_Dipende, True, 20, 11, x_ComuneNasc_Dipende, y_ComuneNasc_Dipende)
                                    .DrawPageTextSmall(ProvNasc_Dipende, True, 20, 11, x_ProvNasc_Dipende, y_ProvNasc_Dipende)
                                    .DrawPageTextSmall(CatParticolari, True, 20, 11, x_CatParticolari, y_CatParticolari)
                                    .DrawPageTextSmall(EventiEcc, True, 20, 11, x_EventiEcc, y_EventiEcc)
                                    .DrawPageTextSmall(CasiEsclusione, True, 20, 11, x_CasiEsclusione, y_CasiEsclusione)
                                    .DrawPageTextSmall(StatoEstero, True, 20, 11, x_StatoEstero, y_StatoEstero)
                                    ' The Pre and Post groups are drawn in the same field order,
                                    ' so each pair shares a y position on its own x.
                                    .DrawPageTextSmall(ComuneFiscalePre, True, 20, 11, x_ComuneFiscalePre, y_ComuneFiscalePre)
                                    .DrawPageTextSmall(ProvFiscPre, True, 20, 11, x_ProvFiscPre, y_ProvFiscPre)
                                    .DrawPageTextSmall(CodComunePre, True, 20, 11, x_CodComunePre, y_CodComunePre)
                                    .DrawPageTextSmall(FusionePre, True, 20, 11, x_FusionePre, y_FusionePre)
                                    .DrawPageTextSmall(ComuneFiscalePost, True, 20, 11, x_ComuneFiscalePost, y_ComuneFiscalePost)
                                    .DrawPageTextSmall(ProvFiscPost, True, 20, 11, x_ProvFiscPost, y_ProvFiscPost)
                                    .DrawPageTextSmall(CodComunePost, True, 20, 11, x_CodComunePost, y_CodComunePost)
                                    .DrawPageTextSmall(FusionePost, True, 20, 11, x_FusionePost, y_FusionePost)

                                    '******************************************************************************************************************
                                    'RAPPRESENTANTE FISCALE E DATI ESTERI
                                    '******************************************************************************************************************
                                    .DrawPageTextSmall(CodFiscaleRapp_ANA, True, 20, 11, x_CodFiscaleRapp_ANA, y_CodFiscaleRapp_ANA)
                                    ' These are the foreign-address values. The non-resident mark
                                    ' is drawn between them and the foreign state code.
                                    .DrawPageTextSmall(CodIdentFiscEstero, True, 20, 11, x_CodIdentFiscEstero, y_CodIdentFiscEstero)
                                    .DrawPageTextSmall(LocalitaEstera, True, 20, 11, x_LocalitaEstera, y_LocalitaEstera)
                                    .DrawPageTextSmall(IndirizzoEstero, True, 20, 11, x_IndirizzoEstero, y_IndirizzoEstero)

                                    Dim NonResidShumacker As String
                                    ' A local declared inside a loop body keeps its value between
                                    ' passes in Visual Basic when it has no initializer. This
                                    ' reset stops a mark from an earlier page showing when the box
                                    ' is now unchecked.
                                    NonResidShumacker = ""
                                    ' Read from the checkbox for each page, so it reflects the
                                    ' control state after FillFieldsFromGridRow.
                                    If chkNonResidShumacker.CheckState = CheckState.Checked Then NonResidShumacker = Resources2.StringTable.GetString2(396)
                                    .DrawPageTextSmall(NonResidShumacker, True, 20, 11, x_NonResidShumacker, y_NonResidShumacker)
                                    .DrawPageTextSmall(CodStatoEstero, True, 20, 11, x_CodStatoEstero, y_CodStatoEstero)

                                    'MID PASSA I PRIMI 2 CARATTERI, POI I 2 DAL 4, POI I 4 DAL 7
                                    DatoData_DAT_ANA = Mid(txtData_ANA.Text, 1, 2) & Resources2.StringTable.GetString2(45662) & Mid(txtData_ANA.Text, 4, 2) & Resources2.StringTable.GetString2(480) & Mid(txtData_ANA.Text, 7, 4)

                                    ' The value drawn here is the reformatted date, not the raw
                                    ' text read earlier.
                                    .DrawPageTextSmall(DatoData_DAT_ANA, True, 20, 11, x_DatoData_DAT_ANA, y_DatoData_DAT_ANA)

                                    ' These three values are fixed once per registry row by the
                                    ' checkbox test above, so repeated personal-data pages for one
                                    ' taxpayer carry the same signature.
                                    .DrawPageTextSmall(TipoFirmaSostituto_ANA, True, 20, 11, x_TipoFirmaSostituto_ANA, y_TipoFirmaSostituto_ANA)
                                    .DrawPageTextSmall(FirmaSostituto_ANA, True, 20, 11, x_FirmaSostituto_ANA, y_FirmaSostituto_ANA)
                                    .DrawPageTextSmall(FirmaSostituto_ANA2, True, 20, 11, x_FirmaSostituto_ANA2, y_FirmaSostituto_ANA2)

                                End If

                                ' Column 0 passes through Val and the format from resource 498
                                ' before printing, so non-numeric text prints as a formatted 0.
                                TipoComunicazione_DAT_AN = Val(flexLavAutonomi.TextMatrix(Contacicli, 0)).ToString(Resources2.StringTable.GetString2(498))
                                ' Same value already read for the tax-code match.
                                AppoCodFisc = Trim(flexLavAutonomi.TextMatrix(Contacicli, 2))
                                ' Columns 4 and 5 print as trimmed text at x 130 and y 135, and at
                                ' x 163 and y 170.
                                CodEnte_LavAut_Dat_Ent = Trim(flexLavAutonomi.TextMatrix(Contacicli, 4))
                                CodSedeCassa_LavAut_Dat_Ent = Trim(flexLavAutonomi.TextMatrix(Contacicli, 5))
                                ' Example: "-1" gives -1, so resource 396 prints. "1" or "True"
                                ' gives a value other than -1, so resource 480 prints.
                                TipoSede_LavAut_Dat_Ent = Trim(flexLavAutonomi.TextMatrix(Contacicli, 6))
                                ' Only a column value that Val reads as -1 prints resource 396.
                                ' Anything else, including empty text or 0, prints resource 480.
                                If Val(TipoSede_LavAut_Dat_Ent) = -1 Then TipoSede_LavAut_Dat_Ent = Resources2.StringTable.GetString2(396) Else TipoSede_LavAut_Dat_Ent = Resources2.StringTable.GetString2(480)

                                ' Amount columns go through FormatParsedAmount with 14. Columns 9,
                                ' 32, 33, 35, 36 and 39 print as trimmed text instead. The columns
                                ' read are 4-25, 32, 33, 35-42, 44 and 45.
                                CodFisc_LavAut_Dat_Ent1 = FormatParsedAmount(flexLavAutonomi.TextMatrix(Contacicli, 7), 14)
                                ' Example of the column-to-position pairing: column 7 goes to Ent1
                                ' at x 163 and y 315, and column 8 goes to Ent2 at x 163 and y
                                ' 450.
                                CodFisc_LavAut_Dat_Ent2 = FormatParsedAmount(flexLavAutonomi.TextMatrix(Contacicli, 8), 14)
                                ' Column 9 is kept as trimmed text and drawn at x 200 and y 135,
                                ' the only Ent field at that y.
                                CodFisc_LavAut_Dat_Ent3 = Trim(flexLavAutonomi.TextMatrix(Contacicli, 9))
                                CodFisc_LavAut_Dat_Ent4 = FormatParsedAmount(flexLavAutonomi.TextMatrix(Contacicli, 10), 14)
                                CodFisc_LavAut_Dat_Ent5 = FormatParsedAmount(flexLavAutonomi.TextMatrix(Contacicli, 11), 14)
                                CodFisc_LavAut_Dat_Ent6 = FormatParsedAmount(flexLavAutonomi.TextMatrix(Contacicli, 12), 14)
                                CodFisc_LavAut_Dat_Ent7 = FormatParsedAmount(flexLavAutonomi.TextMatrix(Contacicli, 13), 14)
                                CodFisc_LavAut_Dat_Ent8 = FormatParsedAmount(flexLavAutonomi.TextMatrix(Contacicli, 14), 14)
                                CodFisc_LavAut_Dat_Ent9 = FormatParsedAmount(flexLavAutonomi.TextMatrix(Contacicli, 15), 14)
                                CodFisc_LavAut_Dat_Ent10 = FormatParsedAmount(flexLavAutonomi.TextMatrix(Contacicli, 16), 14)
                                CodFisc_LavAut_Dat_Ent11 = FormatParsedAmount(flexLavAutonomi.TextMatrix(Contacicli, 17), 14)
                                CodFisc_LavAut_Dat_Ent12 = FormatParsedAmount(flexLavAutonomi.TextMatrix(Contacicli, 18), 14)
                                CodFisc_LavAut_Dat_Ent13 = FormatParsedAmount(flexLavAutonomi.TextMatrix(Contacicli, 19), 14)
                                CodFisc_LavAut_Dat_Ent14 = FormatParsedAmount(flexLavAutonomi.TextMatrix(Contacicli, 20), 14)
                                CodFisc_LavAut_Dat_Ent15 = FormatParsedAmount(flexLavAutonomi.TextMatrix(Contacicli, 21), 14)
                                CodFisc_LavAut_Dat_Ent16 = FormatParsedAmount(flexLavAutonomi.TextMatrix(Contacicli, 22), 14)
                                CodFisc_LavAut_Dat_Ent17 = FormatParsedAmount(flexLavAutonomi.TextMatrix(Contacicli, 23), 14)
                                CodFisc_LavAut_Dat_Ent18 = FormatParsedAmount(flexLavAutonomi.TextMatrix(Contacicli, 24), 14)
                                CodFisc_LavAut_Dat_Ent19 = FormatParsedAmount(flexLavAutonomi.TextMatrix(Contacicli, 25), 14)
                                ' Columns 32 and 33 feed the second block at x 406, at y 170 and y
                                ' 315.
                                CodFisc_LavAut_Dat_Ent20 = Trim(flexLavAutonomi.TextMatrix(Contacicli, 32))
                                CodFisc_LavAut_Dat_Ent21 = Trim(flexLavAutonomi.TextMatrix(Contacicli, 33))
                                ' Columns 35 and 36 print as trimmed text at x 441, at y 170 and y
                                ' 315.
                                CodFisc_LavAut_Dat_Ent23 = Trim(flexLavAutonomi.TextMatrix(Contacicli, 35))
                                CodFisc_LavAut_Dat_Ent24 = Trim(flexLavAutonomi.TextMatrix(Contacicli, 36))
                                ' Columns 37 and 38 go to x 476, at y 170 and y 315. Column 39,
                                ' after the -1 test below, goes to x 476 and y 450.
                                CodFisc_LavAut_Dat_Ent25 = FormatParsedAmount(flexLavAutonomi.TextMatrix(Contacicli, 37), 14)
                                CodFisc_LavAut_Dat_Ent26 = FormatParsedAmount(flexLavAutonomi.TextMatrix(Contacicli, 38), 14)
                                CodFisc_LavAut_Dat_Ent27 = Trim(flexLavAutonomi.TextMatrix(Contacicli, 39))
                                ' Same -1 rule as TipoSede, applied to column 39.
                                If Val(CodFisc_LavAut_Dat_Ent27) = -1 Then CodFisc_LavAut_Dat_Ent27 = Resources2.StringTable.GetString2(396) Else CodFisc_LavAut_Dat_Ent27 = Resources2.StringTable.GetString2(480)

                                ' Columns 40 to 42 fill x 508 at y 170, 315 and 450. Columns 44
                                ' and 45 fill x 541 at y 170 and y 315.
                                CodFisc_LavAut_Dat_Ent28 = FormatParsedAmount(flexLavAutonomi.TextMatrix(Contacicli, 40), 14)
                                CodFisc_LavAut_Dat_Ent29 = FormatParsedAmount(flexLavAutonomi.TextMatrix(Contacicli, 41), 14)
                                CodFisc_LavAut_Dat_Ent30 = FormatParsedAmount(flexLavAutonomi.TextMatrix(Contacicli, 42), 14)
                                CodFisc_LavAut_Dat_Ent31 = FormatParsedAmount(flexLavAutonomi.TextMatrix(Contacicli, 44), 14)
                                CodFisc_LavAut_Dat_Ent33 = FormatParsedAmount(flexLavAutonomi.TextMatrix(Contacicli, 45), 14)

                                'LAVORO AUTONOMO
                                ContaRigheF24 = 7
                                ' A self-employment page is added for every matching row, whatever
                                ' the value in column 0.
                                .AddPageImage(ContaRigheF24, False)

                                ' One character per box, stepping 33 from index 1, so the first
                                ' character lands at y 512 + 33 = 545.
                                For ContaCampi = 1 To Len(TipoComunicazione_DAT_AN)
                                    .DrawPageTextSmall(Mid(TipoComunicazione_DAT_AN, ContaCampi, 1), True, 20, 11, x_LavAut_TipoCom, y_LavAut_TipoCom + ((33) * ContaCampi))
                                Next

                                ' The tax code drawn here is the trimmed column-2 text. Only rows
                                ' that matched CodFiscItem reach this point, so it prints the
                                ' registry code as it appears in this grid.
                                .DrawPageTextSmall(AppoCodFisc, True, 20, 11, x_LavAut_CodFisc, y_LavAut_CodFisc)
                                .DrawPageTextSmall(CodEnte_LavAut_Dat_Ent, True, 20, 11, x_LavAut_CodEnte, y_LavAut_CodEnte)
                                .DrawPageTextSmall(CodSedeCassa_LavAut_Dat_Ent, True, 20, 11, x_LavAut_CodSedeCassa, y_LavAut_CodSedeCassa)
                                ' TipoSede and Ent27 always draw one of the two resource strings,
                                ' never the raw column text.
                                .DrawPageTextSmall(TipoSede_LavAut_Dat_Ent, True, 20, 11, x_LavAut_TipoSede, y_LavAut_TipoSede)
                                .DrawPageTextSmall(CodFisc_LavAut_Dat_Ent1, True, 20, 11, x_LavAut_Ent1, y_LavAut_Ent1)
                                .DrawPageTextSmall(CodFisc_LavAut_Dat_Ent2, True, 20, 11, x_LavAut_Ent2, y_LavAut_Ent2)
                                .DrawPageTextSmall(CodFisc_LavAut_Dat_Ent3, True, 20, 11, x_LavAut_Ent3, y_LavAut_Ent3)
                                .DrawPageTextSmall(CodFisc_LavAut_Dat_Ent4, True, 20, 11, x_LavAut_Ent4, y_LavAut_Ent4)
                                .DrawPageTextSmall(CodFisc_LavAut_Dat_Ent5, True, 20, 11, x_LavAut_Ent5, y_LavAut_Ent5)
                                .DrawPageTextSmall(CodFisc_LavAut_Dat_Ent6, True, 20, 11, x_LavAut_Ent6, y_LavAut_Ent6)
                                .DrawPageTextSmall(CodFisc_LavAut_Dat_Ent7, True, 20, 11, x_LavAut_Ent7, y_LavAut_Ent7)
                                .DrawPageTextSmall(CodFisc_LavAut_Dat_Ent8, True, 20, 11, x_LavAut_Ent8, y_LavAut_Ent8)
                                .DrawPageTextSmall(CodFisc_LavAut_Dat_Ent9, True, 20, 11, x_LavAut_Ent9, y_LavAut_Ent9)
                                .DrawPageTextSmall(CodFisc_LavAut_Dat_Ent10, True, 20, 11, x_LavAut_Ent10, y_LavAut_Ent10)
                                .DrawPageTextSmall(CodFisc_LavAut_Dat_Ent11, True, 20, 11, x_LavAut_Ent11, y_LavAut_Ent11)
                                .DrawPageTextSmall(CodFisc_LavAut_Dat_Ent12, True, 20, 11, x_LavAut_Ent12, y_LavAut_Ent12)
                                .DrawPageTextSmall(CodFisc_LavAut_Dat_Ent13, True, 20, 11, x_LavAut_Ent13, y_LavAut_Ent13)
                                .DrawPageTextSmall(CodFisc_LavAut_Dat_Ent14, True, 20, 11, x_LavAut_Ent14, y_LavAut_Ent14)
                                .DrawPageTextSmall(CodFisc_LavAut_Dat_Ent15, True, 20, 11, x_LavAut_Ent15, y_LavAut_Ent15)
                                .DrawPageTextSmall(CodFisc_LavAut_Dat_Ent16, True, 20, 11, x_LavAut_Ent16, y_LavAut_Ent16)
                                .DrawPageTextSmall(CodFisc_LavAut_Dat_Ent17, True, 20, 11, x_LavAut_Ent17, y_LavAut_Ent17)
                                .DrawPageTextSmall(CodFisc_LavAut_Dat_Ent18, True, 20, 11, x_LavAut_Ent18, y_LavAut_Ent18)
                                .DrawPageTextSmall(CodFisc_LavAut_Dat_Ent19, True, 20, 11, x_LavAut_Ent19, y_LavAut_Ent19)
                                .DrawPageTextSmall(CodFisc_LavAut_Dat_Ent20, True, 20, 11, x_LavAut_Ent20, y_LavAut_Ent20)
                                .DrawPageTextSmall(CodFisc_LavAut_Dat_Ent21, True, 20, 11, x_LavAut_Ent21, y_LavAut_Ent21)
                                .DrawPageTextSmall(CodFisc_LavAut_Dat_Ent23, True, 20, 11, x_LavAut_Ent23, y_LavAut_Ent23)
                                .DrawPageTextSmall(CodFisc_LavAut_Dat_Ent24, True, 20, 11, x_LavAut_Ent24, y_LavAut_Ent24)
                                .DrawPageTextSmall(CodFisc_LavAut_Dat_Ent25, True, 20, 11, x_LavAut_Ent25, y_LavAut_Ent25)
                                .DrawPageTextSmall(CodFisc_LavAut_Dat_Ent26, True, 20, 11, x_LavAut_Ent26, y_LavAut_Ent26)
                                .DrawPageTextSmall(CodFisc_LavAut_Dat_Ent27, True, 20, 11, x_LavAut_Ent27, y_LavAut_Ent27)
                                .DrawPageTextSmall(CodFisc_LavAut_Dat_Ent28, True, 20, 11, x_LavAut_Ent28, y_LavAut_Ent28)
                                .DrawPageTextSmall(CodFisc_LavAut_Dat_Ent29, True, 20, 11, x_LavAut_Ent29, y_LavAut_Ent29)
                                .DrawPageTextSmall(CodFisc_LavAut_Dat_Ent30, True, 20, 11, x_LavAut_Ent30, y_LavAut_Ent30)
                                .DrawPageTextSmall(CodFisc_LavAut_Dat_Ent31, True, 20, 11, x_LavAut_Ent31, y_LavAut_Ent31)
                                ' This is the last draw for this match. The scan then goes on to
                                ' the next self-employment row, so further matches for the same
                                ' code add more pages after this one.
                                .DrawPageTextSmall(CodFisc_LavAut_Dat_Ent33, True, 20, 11, x_LavAut_Ent33, y_LavAut_Ent33)

                            End If

                        Next

                    End If

                Next

            End With

        End Sub

    End Class
End Namespace
