' Draws a filled-in certification form onto a PageViewerForm. It reads this form's text boxes,
' option buttons, check boxes and two grids, and draws each value with DrawPageTextSmall at fixed
' coordinates. BuildCertificationRecords first adds an optional cover page (page 1). It then walks
' flexAnagrafica: for each row with a non-blank column-0 key it calls FillFieldsFromGridRow and
' scans flexLavAutonomi for rows whose column 2 equals that key. Each matching row adds a page 7
' filled from that row's columns, and a row whose column 0 is 1 first adds a page 3 with the
' person's header data. Pages are appended in the order the AddPageImage calls run, so grid row
' order decides page order.
Namespace CertificationForms
    Partial Friend Class CertificationForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' The result is True unless adding the cover page fails. In that case it returns False at
        ''' once, with nothing drawn and neither grid read. Only that one AddPageImage result
        ''' affects the return value. Every other page is added and drawn through wpag with no
        ''' status collected, so a call that gets past the cover page returns True. Values are taken
        ''' from the form's controls at the moment of the call, and the pages appear in wpag in the
        ''' order shown below.
        ''' </summary>
        Private Function BuildCertificationRecords(ByRef xPagina As Integer, ByRef wpag As PageViewer.PageViewerForm) As Boolean
            ' The function name serves as the return variable. It starts True and is changed only
            ' on the cover-page failure path.
            BuildCertificationRecords = True
            ' The type characters make these Strings. w_codice holds the trimmed column-0 key of
            ' the current flexAnagrafica row. w_wrk holds the trimmed column-2 text of a
            ' flexLavAutonomi row. w_ST holds the two-digit series text drawn one character per
            ' box in the page 7 header.
            Dim w_codice$, w_wrk$, w_ST$
            ' The type characters make these Integers. K indexes characters when a value is drawn
            ' one box per character. i and y walk the rows of flexAnagrafica and flexLavAutonomi.
            ' y1 receives the numeric value of a flexLavAutonomi row's column 0.
            Dim K%, i%, y%, y1%
            ' Page number handed to AddPageImage. It is set to 1 for the cover page, 3 for a
            ' person's header page and 7 for each detail page.
            Dim i_pagina As Integer

            ' These cover-level values are read once, before any drawing, so every page drawn in
            ' this call uses the same snapshot of these controls. The person-level boxes are read
            ' later, inside the row loop.
            Dim w_EventiEccezionali As String = txtEventiEccezionali.Text
            Dim w_CodFiscaleSosti As String = txtCodFiscaleSosti.Text
            ' This is captured outside the row loop but drawn on every page 3 inside it. As a
            ' result, each person's header page shows the same subentrante code.
            Dim w_CodFiscSubentrante As String = txtCodFiscSubentrante.Text

            ' Each option or check control is turned into "X" when selected and "" otherwise.
            ' DrawPageTextSmall therefore receives either a mark or an empty string for the box.
            Dim w_CSostituto As String = ""
            Dim w_CAnnullo As String = ""
            Dim w_CInvOrig As String = ""
            Dim w_CInvUnica As String = ""

            ' Each option button sets only its own variable, so if neither option is checked both
            ' marks stay "".
            If OptTipologiaAnnulla.Checked = True Then
                w_CAnnullo = "X"
            End If
            If OptTipologiaSost.Checked = True Then
                w_CSostituto = "X"
            End If

            Dim w_DenominazioneSostituto As String = txtDenominazioneSostituto.Text
            Dim w_NomeSostituto As String = txtNomeSostituto.Text
            Dim w_EmailSostituto As String = txtEmailSostituto.Text
            Dim w_TelefonoSostituto As String = txtTelefonoSostituto.Text
            Dim w_CodFiscaleSoggCom As String = txtCodFiscaleSoggCom.Text
            ' The text is trimmed first, so a box holding only spaces counts as empty. It then
            ' skips FitRightToWidth and "" is what gets drawn.
            Dim w_CodCaricaSoggCom As String = Trim(txtCodCaricaSoggCom.Text)
            If w_CodCaricaSoggCom <> "" Then
                ' This step runs only for a non-empty code, and FitRightToWidth is given a width
                ' of 2.
                w_CodCaricaSoggCom = FitRightToWidth(w_CodCaricaSoggCom, 2)
            End If
            Dim w_CodFiscSocDichiarante As String = txtCodFiscSocDichiarante.Text
            Dim w_CognomeSoggCom As String = txtCognomeSoggCom.Text
            Dim w_NomeSoggCom As String = txtNomeSoggCom.Text
            Dim w_NumCertLavAutonomo As String = txtNumCertLavAutonomo.Text
            Dim w_QuadroCT As String = txtQuadroCT.Text
            Dim w_cbFirmaComunicazione As String
            Dim w_CompilatoComunicazione1 As String
            Dim w_CompilatoComunicazione2 As String
            ' When chkFirmaComunicazione is not checked, the mark and both text lines are forced
            ' to "". Any text left in txtFirmaComunicazione1 and txtFirmaComunicazione2 is then
            ' not printed.
            If Me.chkFirmaComunicazione.CheckState = CheckState.Checked Then
                w_cbFirmaComunicazione = "X"
                w_CompilatoComunicazione1 = txtFirmaComunicazione1.Text

                w_CompilatoComunicazione2 = txtFirmaComunicazione2.Text
            Else
                w_cbFirmaComunicazione = ""
                w_CompilatoComunicazione1 = ""
                w_CompilatoComunicazione2 = ""

            End If
            Dim w_CodFiscaleIntermediario As String = txtCodFiscaleIntermediario.Text

            ' The two delivery marks are set independently from their own option buttons. They
            ' reach the page only inside the intermediary block of the cover page, which is
            ' skipped when the intermediary code is blank.
            If OptPredSostituto.Checked = True Then
                w_CInvOrig = "X"
            End If

            If OptPredInvia.Checked = True Then
                w_CInvUnica = "X"
            End If

            Dim w_FirmaIntermediario As String
            Dim w_CompilatoIntermediario As String
            ' This follows the same rule as the communication signature. An unchecked
            ' chkFirmaIntermediario blanks both the mark and txtFirmaIntermediario's text,
            ' whatever the box contains.
            If Me.chkFirmaIntermediario.CheckState = CheckState.Checked Then
                w_FirmaIntermediario = "X"
                w_CompilatoIntermediario = txtFirmaIntermediario.Text
            Else
                w_FirmaIntermediario = ""
                w_CompilatoIntermediario = ""

            End If

            ' The date is rebuilt from characters 1-2, 4-5 and 7-10 joined by slashes, ignoring
            ' whatever sits at positions 3 and 6. For example "ddXmmXyyyy" becomes "dd/mm/yyyy".
            ' Mid returns "" past the end of the text, so an empty box yields "//" and a shorter
            ' text yields a partial date.
            Dim w_DataImpegno$ = Mid(txtDataImpegno.Text, 1, 2) & "/" & Mid(txtDataImpegno.Text, 4, 2) & "/" & Mid(txtDataImpegno.Text, 7, 4)

            Dim w_SezA_Fisconline As String = ""

            Dim w_CodFiscRichiede_CT As String = txtCodFiscRichiede_CT.Text
            Dim w_Telefono_CT As String = txtTelefono_CT.Text
            Dim w_Email_CT As String = txtEmail_CT.Text
            Dim w_Sez_A_CodEntratel As String = txtSez_A_CodEntratel.Text
            If Me.optSezA_Fisconline.Checked = True Then
                w_SezA_Fisconline = "X"
            End If
            Dim w_Sez_B_CodFiscIntermed As String = txtSez_B_CodFiscIntermed.Text
            Dim w_Sez_B_CodSedeEntratel As String = txtSez_B_CodSedeEntratel.Text
            Dim w_Sez_B_Cellulare As String = txtSez_B_Cellulare.Text
            Dim w_Sez_B_Email As String = txtSez_B_Email.Text
            Dim w_Sez_B_FirmaSosti As String = txtSez_B_FirmaSosti.Text
            Dim w_SezA_SoloCTD As String = ""

            ' Every top coordinate below adds w_spaz_up (-8) and every left coordinate adds
            ' w_spaz_dw (-5). This shifts the whole layout of all three pages by the same amount.
            ' Each t_/l_ pair is passed as the last two arguments of DrawPageTextSmall, so
            ' changing one of these two values moves every field on every page.
            Dim w_spaz_up As Integer = -8
            Dim w_spaz_dw As Integer = -5

            'posizioni del frontespizio
            Dim t_CFSost As Integer = 227 + w_spaz_up
            ' Worked example: t_CFSost is 227 - 8 = 219 and l_CFSost is 711 - 5 = 706. The
            ' per-character loop adds 33 * K to the left value, so the first character of the code
            ' lands at 739, the second at 772, and each further one 33 units on.
            Dim l_CFSost As Integer = 711 + w_spaz_dw
            Dim t_Campo0 As Integer = 40 + w_spaz_up
            Dim l_Campo0 As Integer = 430 + w_spaz_dw
            Dim t_Annullo As Integer = 310 + w_spaz_up
            Dim l_Annullo As Integer = 390 + w_spaz_dw
            Dim t_Sostituto As Integer = 310 + w_spaz_up
            Dim l_Sostituto As Integer = 770 + w_spaz_dw
            Dim t_EventiEcc As Integer = 310 + w_spaz_up
            Dim l_EventiEcc As Integer = 1070 + w_spaz_dw
            Dim t_CodFiscaleSosti As Integer = 395 + w_spaz_up
            Dim l_CodFiscaleSosti As Integer = 250 + w_spaz_dw
            Dim t_Denominazione As Integer = 475 + w_spaz_up
            Dim l_Denominazione As Integer = 250 + w_spaz_dw
            Dim t_NomeSostituto As Integer = 475 + w_spaz_up
            Dim l_NomeSostituto As Integer = 790 + w_spaz_dw
            Dim t_TelefonoSostituto As Integer = 555 + w_spaz_up
            Dim l_TelefonoSostituto As Integer = 250 + w_spaz_dw
            Dim t_EmailSostituto As Integer = 555 + w_spaz_up
            Dim l_EmailSostituto As Integer = 557 + w_spaz_dw
            Dim t_CFSoggCom As Integer = 640 + w_spaz_up
            Dim l_CFSoggCom As Integer = 250 + w_spaz_dw
            Dim t_CodCarica As Integer = 640 + w_spaz_up
            Dim l_CodCarica As Integer = 745 + w_spaz_dw
            Dim t_CFSocDich As Integer = 640 + w_spaz_up
            Dim l_CFSocDich As Integer = 870 + w_spaz_dw
            Dim t_SoloCTD As Integer = 700 + w_spaz_up
            Dim l_SoloCTD As Integer = 130 + w_spaz_dw
            Dim t_CognomeSoggCom As Integer = 715 + w_spaz_up
            Dim l_CognomeSoggCom As Integer = 250 + w_spaz_dw
            Dim t_NomeSoggCom As Integer = 715 + w_spaz_up
            Dim l_NomeSoggCom As Integer = 790 + w_spaz_dw
            Dim t_NumCert As Integer = 795 + w_spaz_up
            Dim l_NumCert As Integer = 290 + w_spaz_dw
            Dim t_QuadroCT As Integer = 795 + w_spaz_up
            Dim l_QuadroCT As Integer = 560 + w_spaz_dw
            ' The three communication-signature fields share a left of 820 - 5 = 815 and sit at
            ' tops 757, 777 and 797. The mark and the two text lines therefore occupy one column,
            ' 20 units apart.
            Dim t_FirmaCom As Integer = 765 + w_spaz_up
            Dim l_FirmaCom As Integer = 820 + w_spaz_dw
            Dim t_FirmaCom1 As Integer = 785 + w_spaz_up
            Dim l_FirmaCom1 As Integer = 820 + w_spaz_dw
            Dim t_FirmaCom2 As Integer = 805 + w_spaz_up
            Dim l_FirmaCom2 As Integer = 820 + w_spaz_dw
            Dim t_CFIntermediario As Integer = 880 + w_spaz_up
            Dim l_CFIntermediario As Integer = 440 + w_spaz_dw
            Dim t_InvOrig As Integer = 935 + w_spaz_up
            Dim l_InvOrig As Integer = 1210 + w_spaz_dw
            Dim t_InvUnica As Integer = 990 + w_spaz_up
            Dim l_InvUnica As Integer = 150 + w_spaz_dw
            Dim t_DataImpegno As Integer = 990 + w_spaz_up
            Dim l_DataImpegno As Integer = 380 + w_spaz_dw
            ' The intermediary signature mark and text share left 815 at tops 967 and 987. This is
            ' the same column as the communication signature, further down the cover page.
            Dim t_FirmaInterm As Integer = 975 + w_spaz_up
            Dim l_FirmaInterm As Integer = 820 + w_spaz_dw
            Dim t_CompilatoInterm As Integer = 995 + w_spaz_up
            Dim l_CompilatoInterm As Integer = 820 + w_spaz_dw
            Dim t_Campo1 As Integer = 170 + w_spaz_up
            Dim l_Campo1 As Integer = 110 + w_spaz_dw
            Dim t_Campo2 As Integer = 200 + w_spaz_up
            Dim l_Campo2 As Integer = 250 + w_spaz_dw
            Dim t_Campo3 As Integer = 200 + w_spaz_up
            Dim l_Campo3 As Integer = 280 + w_spaz_dw
            Dim t_Campo4 As Integer = 270 + w_spaz_up
            Dim l_Campo4 As Integer = 255 + w_spaz_dw
            Dim t_Campo5 As Integer = 270 + w_spaz_up
            Dim l_Campo5 As Integer = 470 + w_spaz_dw
            Dim t_Campo6 As Integer = 325 + w_spaz_up
            Dim l_Campo6 As Integer = 295 + w_spaz_dw
            Dim t_Campo7 As Integer = 325 + w_spaz_up
            Dim l_Campo7 As Integer = 480 + w_spaz_dw
            Dim t_Campo8 As Integer = 360 + w_spaz_up
            Dim l_Campo8 As Integer = 125 + w_spaz_dw
            Dim t_Campo9 As Integer = 360 + w_spaz_up
            Dim l_Campo9 As Integer = 280 + w_spaz_dw
            Dim t_Campo10 As Integer = 430 + w_spaz_up
            Dim l_Campo10 As Integer = 360 + w_spaz_dw

            'posizioni della pagina dei redditi
            Dim t_CFRiga As Integer = 30 + w_spaz_up
            ' These are the positions for page 7, the per-row detail page. t_CFRiga and t_ST share
            ' top 22, so the code at left 260 and the series digits sit on the same header line.
            ' The digits start at 1168 + 33 = 1201 because of the per-character loop.
            Dim l_CFRiga As Integer = 265 + w_spaz_dw
            Dim t_ST As Integer = 30 + w_spaz_up
            Dim l_ST As Integer = 1173 + w_spaz_dw
            ' w_offset is 0, so it adds nothing now. It is added to every top from t_x4 through
            ' t_x25, so changing it moves that whole block of the detail page vertically as one.
            Dim w_offset As Integer = 0
            Dim t_x4 As Integer = 195 + w_spaz_up + w_offset
            Dim l_x4 As Integer = 265 + w_spaz_dw
            Dim t_x5 As Integer = 280 + w_spaz_up + w_offset
            Dim l_x5 As Integer = 342 + w_spaz_dw
            Dim t_x6 As Integer = 280 + w_spaz_up + w_offset
            Dim l_x6 As Integer = 485 + w_spaz_dw
            Dim t_x7 As Integer = 280 + w_spaz_up + w_offset
            Dim l_x7 As Integer = 675 + w_spaz_dw
            Dim t_x8 As Integer = 280 + w_spaz_up + w_offset
            Dim l_x8 As Integer = 1000 + w_spaz_dw
            Dim t_x9 As Integer = 360 + w_spaz_up + w_offset
            Dim l_x9 As Integer = 265 + w_spaz_dw
            Dim t_x10 As Integer = 360 + w_spaz_up + w_offset
            Dim l_x10 As Integer = 340 + w_spaz_dw
            Dim t_x11 As Integer = 360 + w_spaz_up + w_offset
            Dim l_x11 As Integer = 675 + w_spaz_dw
            Dim t_x12 As Integer = 360 + w_spaz_up + w_offset
            Dim l_x12 As Integer = 1000 + w_spaz_dw
            Dim t_x13 As Integer = 445 + w_spaz_up + w_offset
            Dim l_x13 As Integer = 340 + w_spaz_dw
            Dim t_x14 As Integer = 445 + w_spaz_up + w_offset
            Dim l_x14 As Integer = 675 + w_spaz_dw
            Dim t_x15 As Integer = 445 + w_spaz_up + w_offset
            Dim l_x15 As Integer = 1000 + w_spaz_dw
            Dim t_x16 As Integer = 525 + w_spaz_up + w_offset
            Dim l_x16 As Integer = 340 + w_spaz_dw
            Dim t_x17 As Integer = 525 + w_spaz_up + w_offset
            Dim l_x17 As Integer = 675 + w_spaz_dw
            Dim t_x18 As Integer = 525 + w_spaz_up + w_offset
            Dim l_x18 As Integer = 1000 + w_spaz_dw
            Dim t_x19 As Integer = 605 + w_spaz_up + w_offset
            Dim l_x19 As Integer = 340 + w_spaz_dw
            Dim t_x20 As Integer = 605 + w_spaz_up + w_offset
            Dim l_x20 As Integer = 675 + w_spaz_dw
            Dim t_x21 As Integer = 605 + w_spaz_up + w_offset
            Dim l_x21 As Integer = 1000 + w_spaz_dw
            Dim t_x22 As Integer = 685 + w_spaz_up + w_offset
            Dim l_x22 As Integer = 340 + w_spaz_dw
            Dim t_x23 As Integer = 685 + w_spaz_up + w_offset
            Dim l_x23 As Integer = 675 + w_spaz_dw
            Dim t_x24 As Integer = 685 + w_spaz_up + w_offset
            Dim l_x24 As Integer = 1000 + w_spaz_dw
            Dim t_x25 As Integer = 765 + w_spaz_up + w_offset
            Dim l_x25 As Integer = 340 + w_spaz_dw
            ' w_offset2 has no initializer, so VB gives it 0. Like w_offset, it is added to every
            ' top from t_k1 through t_ag371, so one value shifts that lower block. For example,
            ' t_k1 = 845 - 8 + 0 = 837.
            Dim w_offset2 As Integer
            Dim t_k1 As Integer = 845 + w_spaz_up + w_offset2
            Dim l_k1 As Integer = 360 + w_spaz_dw
            Dim t_k2 As Integer = 845 + w_spaz_up + w_offset2
            Dim l_k2 As Integer = 695 + w_spaz_dw
            Dim t_k3 As Integer = 925 + w_spaz_up + w_offset2
            Dim l_k3 As Integer = 170 + w_spaz_dw
            Dim t_dp8 As Integer = 925 + w_spaz_up + w_offset2
            Dim l_dp8 As Integer = 360 + w_spaz_dw
            Dim t_dp9 As Integer = 925 + w_spaz_up + w_offset2
            Dim l_dp9 As Integer = 695 + w_spaz_dw
            Dim t_dp10 As Integer = 1005 + w_spaz_up + w_offset2
            Dim l_dp10 As Integer = 340 + w_spaz_dw
            Dim t_dp11 As Integer = 1005 + w_spaz_up + w_offset2
            Dim l_dp11 As Integer = 675 + w_spaz_dw
            Dim t_dp12 As Integer = 1005 + w_spaz_up + w_offset2
            Dim l_dp12 As Integer = 1025 + w_spaz_dw
            Dim t_dp13 As Integer = 1085 + w_spaz_up + w_offset2
            Dim l_dp13 As Integer = 340 + w_spaz_dw
            Dim t_dp14 As Integer = 1085 + w_spaz_up + w_offset2
            Dim l_dp14 As Integer = 675 + w_spaz_dw
            Dim t_dp15 As Integer = 1085 + w_spaz_up + w_offset2
            Dim l_dp15 As Integer = 1000 + w_spaz_dw
            Dim t_dp16 As Integer = 1170 + w_spaz_up + w_offset2
            Dim l_dp16 As Integer = 340 + w_spaz_dw
            Dim t_dp17 As Integer = 1170 + w_spaz_up + w_offset2
            Dim l_dp17 As Integer = 675 + w_spaz_dw
            Dim t_dip01 As Integer = 1240 + w_spaz_up + w_offset2
            Dim l_dip01 As Integer = 685 + w_spaz_dw
            Dim t_dip02 As Integer = 1240 + w_spaz_up + w_offset2
            Dim l_dip02 As Integer = 1020 + w_spaz_dw
            Dim t_dip03 As Integer = 1290 + w_spaz_up + w_offset2
            Dim l_dip03 As Integer = 350 + w_spaz_dw
            Dim t_dip04 As Integer = 1290 + w_spaz_up + w_offset2
            Dim l_dip04 As Integer = 680 + w_spaz_dw
            Dim t_dip05 As Integer = 1290 + w_spaz_up + w_offset2
            Dim l_dip05 As Integer = 1020 + w_spaz_dw
            Dim t_dip06 As Integer = 1345 + w_spaz_up + w_offset2
            Dim l_dip06 As Integer = 350 + w_spaz_dw
            Dim t_dip07 As Integer = 1345 + w_spaz_up + w_offset2
            Dim l_dip07 As Integer = 680 + w_spaz_dw
            Dim t_dip08 As Integer = 1345 + w_spaz_up + w_offset2
            Dim l_dip08 As Integer = 1020 + w_spaz_dw
            Dim t_dip09 As Integer = 1395 + w_spaz_up + w_offset2
            Dim l_dip09 As Integer = 350 + w_spaz_dw
            Dim t_dip10 As Integer = 1395 + w_spaz_up + w_offset2
            Dim l_dip10 As Integer = 680 + w_spaz_dw
            Dim t_dip11 As Integer = 1395 + w_spaz_up + w_offset2
            Dim l_dip11 As Integer = 1020 + w_spaz_dw
            Dim t_dip12 As Integer = 1470 + w_spaz_up + w_offset2
            Dim l_dip12 As Integer = 340 + w_spaz_dw
            Dim t_dip13 As Integer = 1470 + w_spaz_up + w_offset2
            Dim l_dip13 As Integer = 645 + w_spaz_dw
            Dim t_dip14 As Integer = 1470 + w_spaz_up + w_offset2
            Dim l_dip14 As Integer = 980 + w_spaz_dw
            Dim t_a157 As Integer = 1560 + w_spaz_up + w_offset2
            Dim l_a157 As Integer = 310 + w_spaz_dw
            Dim t_a161 As Integer = 1560 + w_spaz_up + w_offset2
            Dim l_a161 As Integer = 590 + w_spaz_dw
            Dim t_a171 As Integer = 1560 + w_spaz_up + w_offset2
            Dim l_a171 As Integer = 820 + w_spaz_dw
            Dim t_a181 As Integer = 1560 + w_spaz_up + w_offset2
            Dim l_a181 As Integer = 1050 + w_spaz_dw
            Dim t_a191 As Integer = 1610 + w_spaz_up + w_offset2
            Dim l_a191 As Integer = 310 + w_spaz_dw
            Dim t_a201 As Integer = 1610 + w_spaz_up + w_offset2
            Dim l_a201 As Integer = 590 + w_spaz_dw
            Dim t_a211 As Integer = 1610 + w_spaz_up + w_offset2
            Dim l_a211 As Integer = 820 + w_spaz_dw
            Dim t_a221 As Integer = 1610 + w_spaz_up + w_offset2
            Dim l_a221 As Integer = 1050 + w_spaz_dw
            Dim t_ag231 As Integer = 1730 + w_spaz_up + w_offset2
            Dim l_ag231 As Integer = 295 + w_spaz_dw
            Dim t_ag251 As Integer = 1730 + w_spaz_up + w_offset2
            Dim l_ag251 As Integer = 500 + w_spaz_dw
            Dim t_ag271 As Integer = 1730 + w_spaz_up + w_offset2
            Dim l_ag271 As Integer = 810 + w_spaz_dw
            Dim t_ag291 As Integer = 1730 + w_spaz_up + w_offset2
            Dim l_ag291 As Integer = 1020 + w_spaz_dw
            Dim t_ag311 As Integer = 1810 + w_spaz_up + w_offset2
            Dim l_ag311 As Integer = 295 + w_spaz_dw
            Dim t_ag331 As Integer = 1810 + w_spaz_up + w_offset2
            Dim l_ag331 As Integer = 500 + w_spaz_dw
            Dim t_ag351 As Integer = 1810 + w_spaz_up + w_offset2
            Dim l_ag351 As Integer = 810 + w_spaz_dw
            Dim t_ag371 As Integer = 1810 + w_spaz_up + w_offset2
            Dim l_ag371 As Integer = 1020 + w_spaz_dw

            ' This is read from the same text box as w_CodFiscaleSosti, so the cover page prints
            ' this code twice. It appears once spread one character per box along t_CFSost and
            ' once as a whole string at t_CodFiscaleSosti.
            Dim w_CFSostituto As String = txtCodFiscaleSosti.Text

            '-----------------------------------------------------------------------
            'PAGINA 1 - FRONTESPIZIO
            If chkFrontespizio.Checked = True Then
                ' The cover page is added only when chkFrontespizio is checked, and then it is the
                ' first page this call adds. The same checkbox also decides the second argument
                ' passed for a page 3 further down.
                i_pagina = 1
                With wpag
                    ' This is the one AddPageImage call whose result is checked. On failure the
                    ' function returns False before drawing anything or touching either grid.
                    If Not .AddPageImage(i_pagina, False) Then
                        BuildCertificationRecords = False
                        Exit Function
                    End If

                    ' Each character is drawn separately, 33 units apart, so the code fills
                    ' consecutive boxes. An empty code draws nothing. A longer code keeps stepping
                    ' right by 33 per character, since the loop runs to Len of the text.
                    For K = 1 To Len(w_CFSostituto)
                        .DrawPageTextSmall(Mid(w_CFSostituto, K, 1), True, 20, 11, t_CFSost, l_CFSost + (33 * K))
                    Next K
                    .DrawPageTextSmall(w_CAnnullo, True, 20, 11, t_Annullo, l_Annullo)
                    .DrawPageTextSmall(w_CSostituto, True, 20, 11, t_Sostituto, l_Sostituto)
                    .DrawPageTextSmall(w_EventiEccezionali, True, 20, 11, t_EventiEcc, l_EventiEcc)
                    .DrawPageTextSmall(w_CodFiscaleSosti, True, 20, 11, t_CodFiscaleSosti, l_CodFiscaleSosti)
                    .DrawPageTextSmall(w_DenominazioneSostituto, True, 20, 11, t_Denominazione, l_Denominazione)
                    .DrawPageTextSmall(w_NomeSostituto, True, 20, 11, t_NomeSostituto, l_NomeSostituto)
                    .DrawPageTextSmall(w_EmailSostituto, True, 20, 11, t_EmailSostituto, l_EmailSostituto)
                    .DrawPageTextSmall(w_TelefonoSostituto, True, 20, 11, t_TelefonoSostituto, l_TelefonoSostituto)

                    ' This uses the same one-box-per-character scheme for the declaring company's
                    ' code. With l_CFSocDich = 865, the first character lands at 898 and the
                    ' second at 931, on top 632.
                    For K = 1 To Len(w_CodFiscSocDichiarante)
                        .DrawPageTextSmall(Mid(w_CodFiscSocDichiarante, K, 1), True, 20, 11, t_CFSocDich, l_CFSocDich + (33 * K))
                    Next K

                    ' The code and carica are drawn only when the trimmed code is non-blank. The
                    ' surname and name that follow are drawn either way.
                    If Trim(w_CodFiscaleSoggCom) <> "" Then
                        .DrawPageTextSmall(w_CodFiscaleSoggCom, True, 20, 11, t_CFSoggCom, l_CFSoggCom)
                        .DrawPageTextSmall(w_CodCaricaSoggCom, True, 20, 11, t_CodCarica, l_CodCarica)
                    End If

                    .DrawPageTextSmall(w_CognomeSoggCom, True, 20, 11, t_CognomeSoggCom, l_CognomeSoggCom)
                    .DrawPageTextSmall(w_NomeSoggCom, True, 20, 11, t_NomeSoggCom, l_NomeSoggCom)
                    .DrawPageTextSmall(w_SezA_SoloCTD, True, 20, 11, t_SoloCTD, l_SoloCTD)
                    .DrawPageTextSmall(w_NumCertLavAutonomo, True, 20, 11, t_NumCert, l_NumCert)
                    .DrawPageTextSmall(w_QuadroCT, True, 20, 11, t_QuadroCT, l_QuadroCT)
                    .DrawPageTextSmall(w_cbFirmaComunicazione, True, 20, 11, t_FirmaCom, l_FirmaCom)
                    .DrawPageTextSmall(w_CompilatoComunicazione1, True, 20, 11, t_FirmaCom1, l_FirmaCom1)
                    .DrawPageTextSmall(w_CompilatoComunicazione2, True, 20, 11, t_FirmaCom2, l_FirmaCom2)
                    ' The intermediary code, both delivery marks and the commitment date are drawn
                    ' only when the trimmed intermediary code is non-blank. In that case the "//"
                    ' built from an empty date box is also kept off the page.
                    If Trim(w_CodFiscaleIntermediario) <> "" Then
                        .DrawPageTextSmall(w_CodFiscaleIntermediario, True, 20, 11, t_CFIntermediario, l_CFIntermediario)
                        .DrawPageTextSmall(w_CInvOrig, True, 20, 11, t_InvOrig, l_InvOrig)
                        .DrawPageTextSmall(w_CInvUnica, True, 20, 11, t_InvUnica, l_InvUnica)
                        .DrawPageTextSmall(w_DataImpegno, True, 20, 11, t_DataImpegno, l_DataImpegno)
                    End If
                    ' These two depend only on chkFirmaIntermediario. They are drawn outside the
                    ' block above, even when the intermediary code is blank.
                    .DrawPageTextSmall(w_FirmaIntermediario, True, 20, 11, t_FirmaInterm, l_FirmaInterm)
                    .DrawPageTextSmall(w_CompilatoIntermediario, True, 20, 11, t_CompilatoInterm, l_CompilatoInterm)
                End With
            End If

            ' The key rows are visited from 0 to RowCount - 1. With a RowCount of 0, only the
            ' cover page, if enabled, is produced, and the function still returns True.
            With wpag '------------
                '------------------------------------------------------------------

                For i = 0 To flexAnagrafica.RowCount - 1
                    ' The trimmed column-0 key is the value every flexLavAutonomi row's column 2
                    ' is compared with below. Surrounding spaces in either grid do not prevent a
                    ' match.
                    w_codice = Trim(flexAnagrafica.TextMatrix(i, 0))

                    ' Rows with a blank key are skipped entirely and add no pages.
                    ' FillFieldsFromGridRow(i) runs before any person-level text box below is
                    ' read, so each value printed for this row reflects the form's state after
                    ' that call.
                    If w_codice <> "" Then
                        'CREO RIQUADRO ANAGRAFICO
                        Call FillFieldsFromGridRow(i)

                        ' These are the positions for page 3, the header page for one person. They
                        ' are recomputed on every key row but from constants, so every page 3
                        ' shares one layout. For example, the year lands at top 140 and left 1060.
                        Dim t_Anno As Integer = 148 + w_spaz_up
                        Dim l_Anno As Integer = 1065 + w_spaz_dw
                        Dim t_rdCodFisc As Integer = 340 + w_spaz_up
                        Dim l_rdCodFisc As Integer = 280 + w_spaz_dw
                        Dim t_rdCognome As Integer = 340 + w_spaz_up
                        Dim l_rdCognome As Integer = 590 + w_spaz_dw
                        Dim t_rdNome As Integer = 340 + w_spaz_up
                        Dim l_rdNome As Integer = 980 + w_spaz_dw
                        Dim t_rdComune As Integer = 420 + w_spaz_up
                        Dim l_rdComune As Integer = 270 + w_spaz_dw
                        Dim t_rdProv As Integer = 420 + w_spaz_up
                        Dim l_rdProv As Integer = 700 + w_spaz_dw
                        Dim t_rdCAP As Integer = 420 + w_spaz_up
                        Dim l_rdCAP As Integer = 775 + w_spaz_dw
                        Dim t_rdIndirizzo As Integer = 420 + w_spaz_up
                        Dim l_rdIndirizzo As Integer = 885 + w_spaz_dw
                        Dim t_rdTelefono As Integer = 505 + w_spaz_up
                        Dim l_rdTelefono As Integer = 280 + w_spaz_dw
                        Dim t_rdEmail As Integer = 505 + w_spaz_up
                        Dim l_rdEmail As Integer = 590 + w_spaz_dw
                        Dim t_rdCodAtt As Integer = 505 + w_spaz_up
                        Dim l_rdCodAtt As Integer = 1050 + w_spaz_dw
                        Dim t_rdCodSede As Integer = 505 + w_spaz_up
                        Dim l_rdCodSede As Integer = 1160 + w_spaz_dw
                        Dim t_Subentrante As Integer = 580 + w_spaz_up
                        Dim l_Subentrante As Integer = 280 + w_spaz_dw
                        Dim t_ScCodFisc As Integer = 665 + w_spaz_up
                        Dim l_ScCodFisc As Integer = 280 + w_spaz_dw
                        Dim t_ScCognome As Integer = 665 + w_spaz_up
                        Dim l_ScCognome As Integer = 590 + w_spaz_dw
                        Dim t_ScNome As Integer = 665 + w_spaz_up
                        Dim l_ScNome As Integer = 980 + w_spaz_dw
                        ' All fields on this line share top 750 - 8 = 742, at lefts 270, 310, 523,
                        ' 805, 895, 985, 1075 and 1165. Moving one of them horizontally can make
                        ' it overlap its neighbour.
                        Dim t_ScSesso As Integer = 750 + w_spaz_up
                        Dim l_ScSesso As Integer = 275 + w_spaz_dw
                        Dim t_ScDataNat As Integer = 750 + w_spaz_up
                        Dim l_ScDataNat As Integer = 315 + w_spaz_dw
                        Dim t_ScComNat As Integer = 750 + w_spaz_up
                        Dim l_ScComNat As Integer = 528 + w_spaz_dw
                        Dim t_ScProvNat As Integer = 750 + w_spaz_up
                        Dim l_ScProvNat As Integer = 810 + w_spaz_dw
                        Dim t_ScCatPart As Integer = 750 + w_spaz_up
                        Dim l_ScCatPart As Integer = 900 + w_spaz_dw
                        Dim t_ScEventiEcc As Integer = 750 + w_spaz_up
                        Dim l_ScEventiEcc As Integer = 990 + w_spaz_dw
                        Dim t_ScCasiEscl As Integer = 750 + w_spaz_up
                        Dim l_ScCasiEscl As Integer = 1080 + w_spaz_dw
                        Dim t_ScStatoEstero As Integer = 750 + w_spaz_up
                        Dim l_ScStatoEstero As Integer = 1170 + w_spaz_dw
                        Dim t_ScComunePrec As Integer = 830 + w_spaz_up
                        Dim l_ScComunePrec As Integer = 280 + w_spaz_dw
                        Dim t_ScProvPrec As Integer = 830 + w_spaz_up
                        Dim l_ScProvPrec As Integer = 970 + w_spaz_dw
                        Dim t_ScCodComPrec As Integer = 830 + w_spaz_up
                        Dim l_ScCodComPrec As Integer = 1050 + w_spaz_dw
                        Dim t_ScCodComFusPrec As Integer = 830 + w_spaz_up
                        Dim l_ScCodComFusPrec As Integer = 1170 + w_spaz_dw
                        Dim t_ScComunePost As Integer = 910 + w_spaz_up
                        Dim l_ScComunePost As Integer = 280 + w_spaz_dw
                        Dim t_ScProvPost As Integer = 910 + w_spaz_up
                        Dim l_ScProvPost As Integer = 970 + w_spaz_dw
                        Dim t_ScCodComPost As Integer = 910 + w_spaz_up
                        Dim l_ScCodComPost As Integer = 1050 + w_spaz_dw
                        Dim t_ScCodComFusPost As Integer = 910 + w_spaz_up
                        Dim l_ScCodComFusPost As Integer = 1170 + w_spaz_dw
                        Dim t_ScCFEstero As Integer = 990 + w_spaz_up
                        Dim l_ScCFEstero As Integer = 280 + w_spaz_dw
                        Dim t_ScCodIDEstero As Integer = 1070 + w_spaz_up
                        Dim l_ScCodIDEstero As Integer = 280 + w_spaz_dw
                        Dim t_ScCitta As Integer = 1070 + w_spaz_up
                        Dim l_ScCitta As Integer = 580 + w_spaz_dw
                        Dim t_ScIndirizzo As Integer = 1150 + w_spaz_up
                        Dim l_ScIndirizzo As Integer = 280 + w_spaz_dw
                        Dim t_NonRes As Integer = 1150 + w_spaz_up
                        Dim l_NonRes As Integer = 1040 + w_spaz_dw
                        Dim t_ScCodStato As Integer = 1150 + w_spaz_up
                        Dim l_ScCodStato As Integer = 1170 + w_spaz_dw
                        Dim t_ScData As Integer = 1240 + w_spaz_up
                        Dim l_ScData As Integer = 272 + w_spaz_dw
                        Dim t_AutCBox As Integer = 1240 + w_spaz_up
                        Dim l_AutCBox As Integer = 500 + w_spaz_dw
                        ' The first signature line sits 20 units above the second (tops 1212 and
                        ' 1232, left 575). The checkbox mark shares top 1232 at left 495.
                        Dim t_AutFirma1 As Integer = 1220 + w_spaz_up
                        Dim l_AutFirma1 As Integer = 580 + w_spaz_dw
                        Dim t_AutFirma2 As Integer = 1240 + w_spaz_up
                        Dim l_AutFirma2 As Integer = 580 + w_spaz_dw

                        ' These values are reread for each key row, after FillFieldsFromGridRow.
                        ' Every page 3 produced for the same person therefore shows the same
                        ' header data.
                        Dim txrd_Anno$ = txtAnnoCU.Text
                        Dim txrd_CodFisc$ = txtCodFisc_DatLav.Text
                        Dim txrd_Cognome$ = txtCognome_DatLav.Text
                        Dim txrd_Nome$ = txtNome_DatLav.Text
                        Dim txrd_Comune$ = txtComune_DatLav.Text
                        Dim txrd_Prov$ = txtProv_DatLav.Text
                        Dim txrd_CAP$ = txtCAP_DatLav.Text
                        Dim txrd_Indirizzo$ = txtIndirizzo_DatLav.Text
                        Dim txrd_Telefono$ = txtTelefono_DatLav.Text
                        Dim txrd_Email$ = txtEmail_DatLav.Text
                        Dim txrd_CodAtt$ = txtCodAttiv_DatLav.Text
                        Dim txrd_CodSede$ = txtCodSede_DatLav.Text

                        Dim txSc_CodFisc$ = txtCodFisc_Dipende.Text
                        Dim txSc_Cognome$ = txtCognome_Dipende.Text
                        Dim txSc_Nome$ = txtNome_Dipende.Text

                        Dim txSc_Sesso$, txSc_DataNat$, txSc_ComNat$, txSc_ProvNat$
                        ' The birth details print only when the trimmed person code has at least
                        ' 16 characters. A shorter or empty code blanks sex, birth date, birth
                        ' comune and province, whatever those boxes hold.
                        If Len(Trim(txSc_CodFisc)) < 16 Then
                            txSc_Sesso = ""
                            txSc_DataNat = ""
                            txSc_ComNat = ""
                            txSc_ProvNat = ""
                        Else
                            ' On this branch the sex is "1" when OptionMaschio_Dipende is checked
                            ' and "2" in every other case, so it is never blank once the code has
                            ' 16 or more characters.
                            If OptionMaschio_Dipende.Checked = True Then
                                txSc_Sesso = "1"
                            Else
                                txSc_Sesso = "2"
                            End If
                            ' This uses the same slicing as the commitment date: characters 1-2,
                            ' 4-5 and 7-10 joined by slashes.
                            txSc_DataNat = Mid(txtNatoIl_Dipende.Text, 1, 2) & "/" & Mid(txtNatoIl_Dipende.Text, 4, 2) & "/" & Mid(txtNatoIl_Dipende.Text, 7, 4)
                            txSc_ComNat = txtComuneNasc_Dipende.Text
                            txSc_ProvNat = txtProvNasc_Dipende.Text
                        End If

                        Dim txSc_CatPart As String = txtCatParticolari.Text
                        Dim txSc_EventiEcc As String = txtEventiEcc.Text
                        Dim txSc_CasiEsclusione As String = txtCasiEsclusione.Text
                        Dim txSc_StatoEstero As String = txtStatoEstero.Text
                        Dim txSc_Comune_Prev As String = txtComuneFiscalePre_Dipende.Text
                        Dim txSc_Prov_Prec As String = txtProvFiscPre_Dipende.Text
                        Dim txSc_CodCom_Prec As String = txtCodComunePre_Dipende.Text
                        Dim txSc_CodComFus_Prec As String = txtFusioneComFiscalePre_Dipende.Text
                        Dim txSc_Comune_Post As String = txtComuneFiscalePost_Dipende.Text
                        Dim txSc_Prov_Post As String = txtProvFiscPost_Dipende.Text
                        Dim txSc_CodCom_Post As String = txtCodComunePost_Dipende.Text
                        Dim txSc_CodComFus_Post As String = txtFusioneComFiscalePost_Dipende.Text

                        Dim txSc_CodFisc_Estero As String = txtCodFiscale_Rapp_ANA.Text

                        Dim txSc_CodIDEstero As String = txtCodIdentFiscEstero.Text
                        Dim txSc_Citta As String = txtLocalitaEstera.Text
                        Dim txSc_Indirizzo As String = txtIndirizzoEstero.Text
                        Dim txSc_CodStato As String = txtCodStatoEstero.Text
                        ' This uses the same date slicing, but it is drawn on page 3 with no
                        ' guard, so an empty txtData_ANA prints as "//".
                        Dim txSc_Data As String = Mid(txtData_ANA.Text, 1, 2) & "/" & Mid(txtData_ANA.Text, 4, 2) & "/" & Mid(txtData_ANA.Text, 7, 4)

                        Dim txAut_CBoxSoggComp1 As String
                        Dim txAut_FirmaDelSostituto1 As String
                        Dim txAut_FirmaDelSostituto2 As String
                        ' An unchecked chkFirmaSostImposta blanks the mark and both signature
                        ' lines. The text in txtFirmaDelSostituto1 and txtFirmaDelSostituto2 is
                        ' then not printed.
                        If chkFirmaSostImposta.Checked = True Then
                            txAut_CBoxSoggComp1 = "X"
                            txAut_FirmaDelSostituto1 = txtFirmaDelSostituto1.Text
                            txAut_FirmaDelSostituto2 = txtFirmaDelSostituto2.Text
                        Else
                            txAut_CBoxSoggComp1 = ""
                            txAut_FirmaDelSostituto1 = ""
                            txAut_FirmaDelSostituto2 = ""
                        End If
                        Dim w_CBNONRES$ = ""


                        ' This becomes "X" only when the checkbox is checked. It is drawn on page
                        ' 3 between the foreign address and the state code, all three at top 1142.
                        If chkNonResidShumacker.Checked = True Then
                            w_CBNONRES = "X"
                        End If


                        'compilo le tipologie dei redditi
                        For y = 0 To flexLavAutonomi.RowCount - 1
                            ' Every flexLavAutonomi row is scanned once per key row, and only rows
                            ' whose trimmed column 2 equals the current key are printed. A row
                            ' whose column 2 matches no key is never printed. If two key rows
                            ' share the same key, each matching row is printed once for each of
                            ' them.
                            w_wrk = Trim(flexLavAutonomi.TextMatrix(y, 2)) 'codice fiscale
                            If w_wrk = w_codice Then
                                ' Val reads the leading number of the text and gives 0 for
                                ' non-numeric text. Its Double result is converted to Integer with
                                ' rounding, so for example "1.4" also yields 1. Only a result of 1
                                ' adds the header page.
                                y1 = Val(flexLavAutonomi.TextMatrix(y, 0)) 'numero tipologia
                                If y1 = 1 Then
                                    ' A type-1 row adds the person's page 3 immediately before its
                                    ' own page 7. If the type-1 row is not the person's first
                                    ' matching row, earlier detail pages come before the header. A
                                    ' person with no type-1 row gets only detail pages, and one
                                    ' with several type-1 rows gets a header before each.
                                    i_pagina = 3
                                    Dim newPagina As Boolean = False
                                    ' newPagina is reset to False here and becomes True only when
                                    ' the cover page is off and the matching row is row 0 of
                                    ' flexLavAutonomi. It is the second argument of AddPageImage,
                                    ' which the cover-page and page-7 calls pass as False.
                                    If Not chkFrontespizio.Checked And y = 0 Then
                                        newPagina = True
                                    End If
                                    ' This result is not part of the return value, so drawing
                                    ' continues straight after the call.
                                    .AddPageImage(i_pagina, newPagina)
                                    .DrawPageTextSmall(txrd_Anno, True, 20, 11, t_Anno, l_Anno)
                                    .DrawPageTextSmall(txrd_CodFisc, True, 20, 11, t_rdCodFisc, l_rdCodFisc)
                                    .DrawPageTextSmall(txrd_Cognome, True, 20, 11, t_rdCognome, l_rdCognome)
                                    .DrawPageTextSmall(txrd_Nome, True, 20, 11, t_rdNome, l_rdNome)
                                    .DrawPageTextSmall(txrd_Comune, True, 20, 11, t_rdComune, l_rdComune)
                                    .DrawPageTextSmall(txrd_Prov, True, 20, 11, t_rdProv, l_rdProv)
                                    .DrawPageTextSmall(txrd_CAP, True, 20, 11, t_rdCAP, l_rdCAP)
                                    .DrawPageTextSmall(txrd_Indirizzo, True, 20, 11, t_rdIndirizzo, l_rdIndirizzo)
                                    .DrawPageTextSmall(txrd_Telefono, True, 20, 11, t_rdTelefono, l_rdTelefono)
                                    .DrawPageTextSmall(txrd_Email, True, 20, 11, t_rdEmail, l_rdEmail)
                                    .DrawPageTextSmall(txrd_CodAtt, True, 20, 11, t_rdCodAtt, l_rdCodAtt)
                                    .DrawPageTextSmall(txrd_CodSede, True, 20, 11, t_rdCodSede, l_rdCodSede)
                                    ' This code comes from the cover-level box read before the
                                    ' loop, so it is the same on every person's page 3.
                                    .DrawPageTextSmall(w_CodFiscSubentrante, True, 20, 11, t_Subentrante, l_Subentrante)

                                    ' The person's code, surname and name are drawn as typed. Only
                                    ' the sex and birth fields after them depend on the
                                    ' 16-character check made above.
                                    .DrawPageTextSmall(txSc_CodFisc, True, 20, 11, t_ScCodFisc, l_ScCodFisc)
                                    .DrawPageTextSmall(txSc_Cognome, True, 20, 11, t_ScCognome, l_ScCognome)
                                    .DrawPageTextSmall(txSc_Nome, True, 20, 11, t_ScNome, l_ScNome)
                                    .DrawPageTextSmall(txSc_Sesso, True, 20, 11, t_ScSesso, l_ScSesso)
                                    .DrawPageTextSmall(txSc_DataNat, True, 20, 11, t_ScDataNat, l_ScDataNat)
                                    .DrawPageTextSmall(txSc_ComNat, True, 20, 11, t_ScComNat, l_ScComNat)
                                    .DrawPageTextSmall(txSc_ProvNat, True, 20, 11, t_ScProvNat, l_ScProvNat)
                                    .DrawPageTextSmall(txSc_CatPart, True, 20, 11, t_ScCatPart, l_ScCatPart)
                                    .DrawPageTextSmall(txSc_EventiEcc, True, 20, 11, t_ScEventiEcc, l_ScEventiEcc)
                                    .DrawPageTextSmall(txSc_CasiEsclusione, True, 20, 11, t_ScCasiEscl, l_ScCasiEscl)
                                    .DrawPageTextSmall(txSc_StatoEstero, True, 20, 11, t_ScStatoEstero, l_ScStatoEstero)
                                    .DrawPageTextSmall(txSc_Comune_Prev, True, 20, 11, t_ScComunePrec, l_ScComunePrec)
                                    .DrawPageTextSmall(txSc_Prov_Prec, True, 20, 11, t_ScProvPrec, l_ScProvPrec)
                                    .DrawPageTextSmall(txSc_CodCom_Prec, True, 20, 11, t_ScCodComPrec, l_ScCodComPrec)
                                    .DrawPageTextSmall(txSc_CodComFus_Prec, True, 20, 11, t_ScCodComFusPrec, l_ScCodComFusPrec)
                                    .DrawPageTextSmall(txSc_Comune_Post, True, 20, 11, t_ScComunePost, l_ScComunePost)
                                    .DrawPageTextSmall(txSc_Prov_Post, True, 20, 11, t_ScProvPost, l_ScProvPost)
                                    .DrawPageTextSmall(txSc_CodCom_Post, True, 20, 11, t_ScCodComPost, l_ScCodComPost)
                                    .DrawPageTextSmall(txSc_CodComFus_Post, True, 20, 11, t_ScCodComFusPost, l_ScCodComFusPost)
                                    .DrawPageTextSmall(txSc_CodFisc_Estero, True, 20, 11, t_ScCFEstero, l_ScCFEstero)
                                    .DrawPageTextSmall(txSc_CodIDEstero, True, 20, 11, t_ScCodIDEstero, l_ScCodIDEstero)
                                    .DrawPageTextSmall(txSc_Citta, True, 20, 11, t_ScCitta, l_ScCitta)
                                    .DrawPageTextSmall(txSc_Indirizzo, True, 20, 11, t_ScIndirizzo, l_ScIndirizzo)
                                    .DrawPageTextSmall(w_CBNONRES, True, 20, 11, t_NonRes, l_NonRes)
                                    .DrawPageTextSmall(txSc_CodStato, True, 20, 11, t_ScCodStato, l_ScCodStato)
                                    .DrawPageTextSmall(txSc_Data, True, 20, 11, t_ScData, l_ScData)
                                    .DrawPageTextSmall(txAut_CBoxSoggComp1, True, 20, 11, t_AutCBox, l_AutCBox)
                                    .DrawPageTextSmall(txAut_FirmaDelSostituto1, True, 20, 11, t_AutFirma1, l_AutFirma1)
                                    .DrawPageTextSmall(txAut_FirmaDelSostituto2, True, 20, 11, t_AutFirma2, l_AutFirma2)

                                End If
                                ' This is computed for every matching row, not only type 1. Val of
                                ' column 0 is formatted with "00", so 1 becomes "01", 7 becomes
                                ' "07" and 12 stays "12". Non-numeric text gives "00". A
                                ' three-digit value gives three characters, each drawn one box
                                ' further right.
                                w_ST = Val(flexLavAutonomi.TextMatrix(y, 0)).ToString("00") 'SERIE TIPOLOGIA

                                ' Rereading column 2 gives the same trimmed text that just matched
                                ' w_codice. The code in the page 7 header is therefore the
                                ' person's key.
                                w_wrk = Trim(flexLavAutonomi.TextMatrix(y, 2)) 'codice fiscale
                                Dim x4 As String = Trim(flexLavAutonomi.TextMatrix(y, 4))
                                Dim x5 As String = Trim(flexLavAutonomi.TextMatrix(y, 5))
                                Dim x6 As String = Trim(flexLavAutonomi.TextMatrix(y, 6))
                                ' Val must return exactly -1 for a mark. Text such as "-1" gives
                                ' "X", while "0", blank, or a word such as "True" (Val gives 0)
                                ' all give "".
                                If Val(x6) = -1 Then
                                    x6 = "X"
                                Else
                                    x6 = ""
                                End If
                                ' Amount columns go through FormatParsedAmount with 14 as its
                                ' second argument, while code-like columns such as 4, 5 and 9 are
                                ' only trimmed. A new field should follow the same split,
                                ' depending on what its column holds.
                                Dim x7 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(y, 7), 14)
                                Dim x8 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(y, 8), 14)
                                Dim x9 As String = Trim(flexLavAutonomi.TextMatrix(y, 9))
                                Dim x10 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(y, 10), 14)
                                Dim x11 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(y, 11), 14)
                                Dim x12 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(y, 12), 14)
                                Dim x13 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(y, 13), 14)
                                Dim x14 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(y, 14), 14)
                                Dim x15 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(y, 15), 14)
                                Dim x16 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(y, 16), 14)
                                Dim x17 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(y, 17), 14)
                                Dim x18 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(y, 18), 14)
                                Dim x19 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(y, 19), 14)
                                Dim x20 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(y, 20), 14)
                                Dim x21 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(y, 21), 14)
                                Dim x22 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(y, 22), 14)
                                Dim x23 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(y, 23), 14)
                                Dim x24 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(y, 24), 14)
                                Dim x25 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(y, 25), 14)

                                ' k1 to k3 come from columns 32 to 34 and are only trimmed. They
                                ' are drawn at tops 837 and 917.
                                Dim k1 As String = Trim(flexLavAutonomi.TextMatrix(y, 32))
                                Dim k2 As String = Trim(flexLavAutonomi.TextMatrix(y, 33))
                                Dim k3 As String = Trim(flexLavAutonomi.TextMatrix(y, 34))

                                ' dp8 through dp15 read columns 35 to 42 in order. dp12 becomes a
                                ' mark and dp10, dp11 and dp13 to dp15 are amounts.
                                Dim dp8 As String = Trim(flexLavAutonomi.TextMatrix(y, 35))
                                Dim dp9 As String = Trim(flexLavAutonomi.TextMatrix(y, 36))
                                Dim dp10 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(y, 37), 14)
                                Dim dp11 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(y, 38), 14)
                                Dim dp12 As String = Trim(flexLavAutonomi.TextMatrix(y, 39))
                                ' This uses the same flag rule as x6: only a Val of -1 draws "X".
                                If Val(dp12) = -1 Then
                                    dp12 = "X"
                                Else
                                    dp12 = ""
                                End If
                                Dim dp13 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(y, 40), 14)
                                Dim dp14 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(y, 41), 14)
                                Dim dp15 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(y, 42), 14)
                                ' dp16 and dp17 read columns 44 and 45 and are both formatted as
                                ' amounts.
                                Dim dp16 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(y, 44), 14)
                                Dim dp17 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(y, 45), 14)


                                'LAVORO DIPENDENTE PER SOSTITUTO D'IMPOSTA
                                Dim dip_01 As String = Trim(flexLavAutonomi.TextMatrix(y, 52))
                                ' dip_01 reads column 52 as trimmed text, and dip_02 to dip_11
                                ' read columns 53 to 62 as amounts.
                                Dim dip_02 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(y, 53), 14)
                                Dim dip_03 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(y, 54), 14)
                                Dim dip_04 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(y, 55), 14)
                                Dim dip_05 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(y, 56), 14)
                                Dim dip_06 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(y, 57), 14)
                                Dim dip_07 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(y, 58), 14)
                                Dim dip_08 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(y, 59), 14)
                                Dim dip_09 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(y, 60), 14)
                                Dim dip_10 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(y, 61), 14)
                                Dim dip_11 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(y, 62), 14)
                                ' dip_12 to dip_14 read columns 71 to 73 and are trimmed, not
                                ' formatted as amounts.
                                Dim dip_12 As String = Trim(flexLavAutonomi.TextMatrix(y, 71))
                                Dim dip_13 As String = Trim(flexLavAutonomi.TextMatrix(y, 72))
                                Dim dip_14 As String = Trim(flexLavAutonomi.TextMatrix(y, 73))

                                'DATI AGGIUNTIVI
                                Dim a157_160 As String = Trim(flexLavAutonomi.TextMatrix(y, 101))
                                ' Column 101 is trimmed text, and columns 102 to 104 are amounts
                                ' drawn on the same line at top 1552.
                                Dim a161_170 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(y, 102), 14)
                                Dim a171_180 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(y, 103), 14)
                                Dim a181_190 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(y, 104), 14)

                                ' The second line follows the same pattern: column 105 is trimmed
                                ' text and columns 106 to 108 are amounts, all at top 1602.
                                Dim a191_194 As String = Trim(flexLavAutonomi.TextMatrix(y, 105))
                                Dim a201_210 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(y, 106), 14)
                                Dim a211_220 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(y, 107), 14)
                                Dim a221_230 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(y, 108), 14)

                                'AGENZIE LAVORO IN SOMMINISTRAZIONE
                                Dim ag231_240 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(y, 131), 14)
                                ' Columns 131 to 138 are all amounts, drawn four per line at tops
                                ' 1722 and 1802 with lefts 290, 495, 805 and 1015.
                                Dim ag251_260 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(y, 132), 14)
                                Dim ag271_280 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(y, 133), 14)
                                Dim ag291_300 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(y, 134), 14)
                                Dim ag311_320 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(y, 135), 14)
                                Dim ag331_340 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(y, 136), 14)
                                Dim ag351_360 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(y, 137), 14)
                                Dim ag371_380 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(y, 138), 14)

                                'STAMPO I CAMPI
                                i_pagina = 7
                                ' Every matching row adds its own page 7 with False as the second
                                ' argument. A person with n matching rows therefore gets n detail
                                ' pages, plus one page 3 before each type-1 row.
                                .AddPageImage(i_pagina, False)

                                ' For "01" the digits land at 1168 + 33 = 1201 and 1168 + 66 =
                                ' 1234, both at top 22.
                                For K = 1 To Len(w_ST)
                                    .DrawPageTextSmall(Mid(w_ST, K, 1), True, 20, 11, t_ST, l_ST + (33 * K))
                                Next K
                                ' The person's key is drawn at top 22, left 260, on the same line
                                ' as the series digits.
                                .DrawPageTextSmall(w_wrk, True, 20, 11, t_CFRiga, l_CFRiga)
                                ' The x fields form rows at tops 187, 272, 352, 437, 517, 597, 677
                                ' and 757. Most columns sit at lefts 335, 670 and 995, so x7 to
                                ' x24 line up vertically by column.
                                .DrawPageTextSmall(x4, True, 20, 11, t_x4, l_x4)
                                .DrawPageTextSmall(x5, True, 20, 11, t_x5, l_x5)
                                .DrawPageTextSmall(x6, True, 20, 11, t_x6, l_x6)
                                .DrawPageTextSmall(x7, True, 20, 11, t_x7, l_x7)
                                .DrawPageTextSmall(x8, True, 20, 11, t_x8, l_x8)
                                .DrawPageTextSmall(x9, True, 20, 11, t_x9, l_x9)
                                .DrawPageTextSmall(x10, True, 20, 11, t_x10, l_x10)
                                .DrawPageTextSmall(x11, True, 20, 11, t_x11, l_x11)
                                .DrawPageTextSmall(x12, True, 20, 11, t_x12, l_x12)
                                .DrawPageTextSmall(x13, True, 20, 11, t_x13, l_x13)
                                .DrawPageTextSmall(x14, True, 20, 11, t_x14, l_x14)
                                .DrawPageTextSmall(x15, True, 20, 11, t_x15, l_x15)
                                .DrawPageTextSmall(x16, True, 20, 11, t_x16, l_x16)
                                .DrawPageTextSmall(x17, True, 20, 11, t_x17, l_x17)
                                .DrawPageTextSmall(x18, True, 20, 11, t_x18, l_x18)
                                .DrawPageTextSmall(x19, True, 20, 11, t_x19, l_x19)
                                .DrawPageTextSmall(x20, True, 20, 11, t_x20, l_x20)
                                .DrawPageTextSmall(x21, True, 20, 11, t_x21, l_x21)
                                .DrawPageTextSmall(x22, True, 20, 11, t_x22, l_x22)
                                .DrawPageTextSmall(x23, True, 20, 11, t_x23, l_x23)
                                .DrawPageTextSmall(x24, True, 20, 11, t_x24, l_x24)
                                .DrawPageTextSmall(x25, True, 20, 11, t_x25, l_x25)
                                ' k1 and k2 share top 837 at lefts 355 and 690. k3, dp8 and dp9
                                ' share top 917 at lefts 165, 355 and 690.
                                .DrawPageTextSmall(k1, True, 20, 11, t_k1, l_k1)
                                .DrawPageTextSmall(k2, True, 20, 11, t_k2, l_k2)
                                .DrawPageTextSmall(k3, True, 20, 11, t_k3, l_k3)
                                .DrawPageTextSmall(dp8, True, 20, 11, t_dp8, l_dp8)
                                .DrawPageTextSmall(dp9, True, 20, 11, t_dp9, l_dp9)

                                ' dp10 to dp12 sit at top 997, dp13 to dp15 at top 1077 and dp16
                                ' to dp17 at top 1162. Every one of these tops depends on
                                ' w_offset2.
                                .DrawPageTextSmall(dp10, True, 20, 11, t_dp10, l_dp10)
                                .DrawPageTextSmall(dp11, True, 20, 11, t_dp11, l_dp11)
                                .DrawPageTextSmall(dp12, True, 20, 11, t_dp12, l_dp12)
                                .DrawPageTextSmall(dp13, True, 20, 11, t_dp13, l_dp13)
                                .DrawPageTextSmall(dp14, True, 20, 11, t_dp14, l_dp14)
                                .DrawPageTextSmall(dp15, True, 20, 11, t_dp15, l_dp15)
                                .DrawPageTextSmall(dp16, True, 20, 11, t_dp16, l_dp16)
                                .DrawPageTextSmall(dp17, True, 20, 11, t_dp17, l_dp17)
                                'LAVORO DIPENDENTE PER SOSTITUTO D'IMPOSTA
                                .DrawPageTextSmall(dip_01, True, 20, 11, t_dip01, l_dip01)
                                ' The employee block runs from top 1232 to top 1462 in lines of
                                ' three. dip_01 and dip_02 share the first line at lefts 680 and
                                ' 1015.
                                .DrawPageTextSmall(dip_02, True, 20, 11, t_dip02, l_dip02)
                                .DrawPageTextSmall(dip_03, True, 20, 11, t_dip03, l_dip03)
                                .DrawPageTextSmall(dip_04, True, 20, 11, t_dip04, l_dip04)
                                .DrawPageTextSmall(dip_05, True, 20, 11, t_dip05, l_dip05)

                                .DrawPageTextSmall(dip_06, True, 20, 11, t_dip06, l_dip06)
                                .DrawPageTextSmall(dip_07, True, 20, 11, t_dip07, l_dip07)
                                .DrawPageTextSmall(dip_08, True, 20, 11, t_dip08, l_dip08)
                                .DrawPageTextSmall(dip_09, True, 20, 11, t_dip09, l_dip09)

                                .DrawPageTextSmall(dip_10, True, 20, 11, t_dip10, l_dip10)
                                .DrawPageTextSmall(dip_11, True, 20, 11, t_dip11, l_dip11)
                                .DrawPageTextSmall(dip_12, True, 20, 11, t_dip12, l_dip12)
                                .DrawPageTextSmall(dip_13, True, 20, 11, t_dip13, l_dip13)
                                .DrawPageTextSmall(dip_14, True, 20, 11, t_dip14, l_dip14)
                                'DATI AGGIUNTIVI
                                .DrawPageTextSmall(a157_160, True, 20, 11, t_a157, l_a157)
                                ' These are the two lines of additional data at tops 1552 and
                                ' 1602. Each line has its text code at left 305, followed by three
                                ' amounts at 585, 815 and 1045.
                                .DrawPageTextSmall(a161_170, True, 20, 11, t_a161, l_a161)
                                .DrawPageTextSmall(a171_180, True, 20, 11, t_a171, l_a171)
                                .DrawPageTextSmall(a181_190, True, 20, 11, t_a181, l_a181)

                                .DrawPageTextSmall(a191_194, True, 20, 11, t_a191, l_a191)
                                .DrawPageTextSmall(a201_210, True, 20, 11, t_a201, l_a201)
                                .DrawPageTextSmall(a211_220, True, 20, 11, t_a211, l_a211)
                                .DrawPageTextSmall(a221_230, True, 20, 11, t_a221, l_a221)

                                'AGENZIE LAVORO IN SOMMINISTRAZIONE
                                .DrawPageTextSmall(ag231_240, True, 20, 11, t_ag231, l_ag231)
                                ' These are the last fields drawn for a row. The next matching
                                ' row, if any, starts a fresh page 7, or a page 3 first when its
                                ' type is 1.
                                .DrawPageTextSmall(ag251_260, True, 20, 11, t_ag251, l_ag251)
                                .DrawPageTextSmall(ag271_280, True, 20, 11, t_ag271, l_ag271)
                                .DrawPageTextSmall(ag291_300, True, 20, 11, t_ag291, l_ag291)

                                .DrawPageTextSmall(ag311_320, True, 20, 11, t_ag311, l_ag311)
                                .DrawPageTextSmall(ag331_340, True, 20, 11, t_ag331, l_ag331)
                                .DrawPageTextSmall(ag351_360, True, 20, 11, t_ag351, l_ag351)
                                .DrawPageTextSmall(ag371_380, True, 20, 11, t_ag371, l_ag371)

                            End If

                        Next y
                    End If
                Next i

            End With

        End Function

    End Class
End Namespace
