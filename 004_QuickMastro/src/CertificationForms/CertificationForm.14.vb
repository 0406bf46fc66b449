' Builds a print preview in a PageViewerForm by reading form controls and two grids and drawing
' each value at fixed coordinates. An optional cover (page image 1) carries the declarant, signer
' and intermediary data. Then, for every non-blank row of flexAnagrafica, FillFieldsFromGridRow
' runs before the per-person text boxes are read. Each flexLavAutonomi row whose column 2 matches
' that person's code adds page image 3 (only when its column 0 is 1) and always page image 7 with
' that row's figures. Every position is a base number plus shared row and column shifts, and every
' draw call passes the same True, 20, 11 leading arguments.
Namespace CertificationForms
Partial Friend Class CertificationForm
    Inherits Form

    ''' <summary>
    ''' Appends pages to viewer in a fixed order: the cover first, if chosen, then for each person
    ''' the pages of each matching flexLavAutonomi row in grid order. All input comes straight from
    ''' controls and grid cells at call time, so the form must already hold the values to be
    ''' printed.
    ''' </summary>
    Private Sub WriteCommunicationRecords(ByRef startPage As Integer, ByRef viewer As PageViewer.PageViewerForm)

        ' Each control is cast with DirectCast to TextBox; a control of another type would throw
        ' InvalidCastException here, before any page has been added to viewer.
        Dim EventiEccezionali As String = DirectCast(txtEventiEccezionali, TextBox).Text

        Dim CodFiscaleSosti As String = DirectCast(txtCodFiscaleSosti, TextBox).Text
        Dim CodFiscSubentrante As String = DirectCast(txtCodFiscSubentrante, TextBox).Text

        ' These four start empty and are only replaced by the option checks below, so an unchecked
        ' option still gets drawn, as an empty string at its position, rather than being skipped.
        Dim Anamento_Sost_Sost As String = ""
        Dim Anamento_Sost_Annulla As String = ""
        Dim P_Predisp_sosti As String = ""
        Dim P_Predisp_Invio As String = ""

        ' The Annulla and Sost options each fill their own variable with the same table entry 396;
        ' if neither is checked, both stay empty and nothing visible is printed for them.
        If OptTipologiaAnnulla.Checked = True Then
            Anamento_Sost_Annulla = Resources2.StringTable.GetString2(396)
        End If
        If OptTipologiaSost.Checked = True Then
            Anamento_Sost_Sost = Resources2.StringTable.GetString2(396)
        End If

        Dim DenominazioneSosti As String = DirectCast(txtDenominazioneSostituto, TextBox).Text
        Dim NomeSosti As String = DirectCast(txtNomeSostituto, TextBox).Text

        Dim EmailSostituto As String = DirectCast(txtEmailSostituto, TextBox).Text
        Dim TelefonoSosti As String = DirectCast(txtTelefonoSostituto, TextBox).Text

        Dim CodFiscaleSoggCom As String = DirectCast(txtCodFiscaleSoggCom, TextBox).Text
        ' Trimmed first so that a value of only spaces counts as empty; only a non-empty code goes
        ' through FitRightToWidth with width 2, and an empty one stays empty.
        Dim CodCaricaSoggCom As String = Trim(DirectCast(txtCodCaricaSoggCom, TextBox).Text)
        If CodCaricaSoggCom <> "" Then
            CodCaricaSoggCom = FitRightToWidth(CodCaricaSoggCom, 2)
        End If

        Dim CodFiscSocDichiarante As String = DirectCast(txtCodFiscSocDichiarante, TextBox).Text

        Dim CognomeSoggCom As String = DirectCast(txtCognomeSoggCom, TextBox).Text
        Dim NomeSoggCom As String = DirectCast(txtNomeSoggCom, TextBox).Text

        Dim NumCertLavAut As String = DirectCast(txtNumCertLavAutonomo, TextBox).Text


        Dim QuadroCT As String = DirectCast(txtQuadroCT, TextBox).Text
        ' The three signature values are set as a group: the mark from entry 396 plus both text
        ' boxes when the box is checked, otherwise all three are empty. Unchecking therefore also
        ' keeps the typed text off the page.
        Dim FirmaComunicazione As String
        Dim FirmaComunicazione1 As String
        Dim FirmaComunicazione2 As String

        If chkFirmaComunicazione.CheckState = CheckState.Checked Then
            FirmaComunicazione = Resources2.StringTable.GetString2(396)
            FirmaComunicazione1 = DirectCast(txtFirmaComunicazione1, TextBox).Text
            FirmaComunicazione2 = DirectCast(txtFirmaComunicazione2, TextBox).Text
        Else
            FirmaComunicazione = ""
            FirmaComunicazione1 = ""
            FirmaComunicazione2 = ""
        End If


        Dim CodFiscInt As String = DirectCast(txtCodFiscaleIntermediario, TextBox).Text

        ' These two use their own table entries (16796 and 16802). Further down they are drawn
        ' only inside the block that needs a non-blank intermediary code, so a checked option
        ' alone prints nothing.
        If OptPredSostituto.Checked = True Then
            P_Predisp_sosti = Resources2.StringTable.GetString2(16796)
        End If
        If OptPredInvia.Checked = True Then
            P_Predisp_Invio = Resources2.StringTable.GetString2(16802)
        End If

        Dim P_FirmaInt As String
        Dim P_FirmaInt_sec As String
        ' Same pairing as the communication signature: with the box checked, the mark (entry 396)
        ' and txtFirmaIntermediario are used; unchecked, both are empty strings.
        If chkFirmaIntermediario.CheckState = CheckState.Checked Then
            P_FirmaInt = Resources2.StringTable.GetString2(396)
            P_FirmaInt_sec = DirectCast(txtFirmaIntermediario, TextBox).Text
        Else
            P_FirmaInt = ""
            P_FirmaInt_sec = ""
        End If

        ' Built from fixed slices of txtDataImpegno: characters 1–2, 4–5 and 7–10, joined twice by
        ' table entry 480, while characters 3 and 6 are dropped whatever they hold. For example
        ' "ab?cd?efgh" becomes "ab", separator, "cd", separator, "efgh". Mid returns "" past the
        ' end, so a blank box yields just the two separators and no exception.
        Dim DataImp As String = Mid(DirectCast(txtDataImpegno, TextBox).Text, 1, 2) + Resources2.StringTable.GetString2(480) + Mid(DirectCast(txtDataImpegno, TextBox).Text, 4, 2) + Resources2.StringTable.GetString2(480) + Mid(DirectCast(txtDataImpegno, TextBox).Text, 7, 4)


        Dim Sez_CU_A_Fisconline As String = ""
        Dim CodFiscRichiede As String = DirectCast(txtCodFiscRichiede_CT, TextBox).Text
        Dim Telefono_CT As String = DirectCast(txtTelefono_CT, TextBox).Text
        Dim EMail_CT As String = DirectCast(txtEmail_CT, TextBox).Text

        Dim Sez_CU_A_CodEntratel As String = DirectCast(txtSez_A_CodEntratel, TextBox).Text
        If optSezA_Fisconline.Checked = True Then
            Sez_CU_A_Fisconline = Resources2.StringTable.GetString2(396)
        End If

        Dim Sez_CU_B_CodFiscIntermed As String = DirectCast(txtSez_B_CodFiscIntermed, TextBox).Text
        Dim Sez_CU_B_CodSedeEntratel As String = DirectCast(txtSez_B_CodSedeEntratel, TextBox).Text
        Dim Sez_CU_B_Cellulare As String = DirectCast(txtSez_B_Cellulare, TextBox).Text
        Dim Sez_CU_B_Email As String = DirectCast(txtSez_B_Email, TextBox).Text
        Dim Sez_CU_B_FirmaSosti As String = DirectCast(txtSez_B_FirmaSosti, TextBox).Text


        Dim Impegno As String
        Impegno = ""

        'tp0ct
        Dim scF0TP1 As Integer = -2
        ' scF0TP1 (-2) is added to every row value below and scC0TP1 (0) to every column value, so
        ' changing either one moves the whole layout at once. For example, rwEv0 = 230 + (-2) =
        ' 228 and clEv0 = 711 + 0 = 711.
        Dim scC0TP1 As Integer = 0


        ' Anchor for the per-character code on the cover: character n is drawn at column clEv0 +
        ' 33 * n. The first one therefore sits at 744, the second at 777 and the sixteenth at 711
        ' + 528 = 1239, all on row 228.
        Dim rwEv0 As Integer = 230 + scF0TP1
        Dim clEv0 As Integer = 711 + scC0TP1

        Dim rwAnnulla0 As Integer = 40 + scF0TP1
        Dim clAnnulla0 As Integer = 430 + scC0TP1
        Dim rwSost0 As Integer = 310 + scF0TP1
        Dim clSost0 As Integer = 390 + scC0TP1
        Dim rwContrSost0 As Integer = 310 + scF0TP1
        Dim clContrSost0 As Integer = 770 + scC0TP1

        Dim clContrSostDet0 As Integer = 310 + scF0TP1
        Dim clContrSostDev0 As Integer = 1070 + scC0TP1

        ' Cover positions come in row/column pairs, and rows shared by several fields, such as 473
        ' and 553, put those fields side by side at increasing columns.
        Dim rwDenomSosti0 As Integer = 395 + scF0TP1
        Dim clDenomSosti0 As Integer = 250 + scC0TP1

        Dim rwCognSosti0 As Integer = 475 + scF0TP1
        Dim clCognSosti0 As Integer = 250 + scC0TP1
        Dim rwNomeSosti0 As Integer = 475 + scF0TP1
        Dim clNomeSosti0 As Integer = 790 + scC0TP1

        Dim rwTelefSosti0 As Integer = 555 + scF0TP1
        Dim clTelefSosti0 As Integer = 250 + scC0TP1

        Dim rwEmailSosti0 As Integer = 555 + scF0TP1
        Dim clEmailSosti0 As Integer = 560 + scC0TP1

        ' Row 638 holds three slots at columns 250, 745 and 870. The last one is the start of a
        ' per-character run that steps by 33, so text there extends to the right of 870.
        Dim rwCognSoggCom0 As Integer = 640 + scF0TP1
        Dim clCognSoggCom0 As Integer = 250 + scC0TP1
        Dim rwCodCaricaSoggCom0 As Integer = 640 + scF0TP1
        Dim clCodCaricaSoggCom0 As Integer = 745 + scC0TP1
        Dim rwNomeSoggCom0 As Integer = 640 + scF0TP1
        Dim clNomeSoggCom0 As Integer = 870 + scC0TP1

        Dim rwCertLav0 As Integer = 700 + scF0TP1
        Dim clCertLav0 As Integer = 130 + scC0TP1


        Dim rwQuadCT0 As Integer = 715 + scF0TP1
        Dim clQuadCT0 As Integer = 250 + scC0TP1
        Dim rwTimbFirmaSosti0 As Integer = 715 + scF0TP1
        Dim clTimbFirmaSosti0 As Integer = 790 + scC0TP1
        Dim rwFirmaSosti0 As Integer = 795 + scF0TP1
        Dim clFirmaSosti0 As Integer = 290 + scC0TP1
        Dim rwFirmaSosti_sec0 As Integer = 795 + scF0TP1
        Dim clFirmaSosti_sec0 As Integer = 560 + scC0TP1
        ' These three slots stack in column 820 at rows 763, 783 and 803, 20 units apart, and
        ' receive the three communication-signature values.
        Dim rwCodFuscIntermediario As Integer = 765 + scF0TP1
        Dim clCodFuscIntermediario As Integer = 820 + scC0TP1
        Dim rwPrediSost As Integer = 785 + scF0TP1
        Dim clPredisp_sosti As Integer = 820 + scC0TP1
        Dim rwPrediInv As Integer = 805 + scF0TP1
        Dim clPredisp_Invio As Integer = 820 + scC0TP1
        Dim rwDataImp As Integer = 880 + scF0TP1
        Dim clDataImp As Integer = 440 + scC0TP1

        ' Column 1210 is the rightmost start used on the cover; rows 988 share two slots, at
        ' columns 150 and 380.
        Dim rwFirmaInt0 As Integer = 935 + scF0TP1
        Dim clFirmaInt0 As Integer = 1210 + scC0TP1
        Dim rwFirmaInt_sec0 As Integer = 990 + scF0TP1
        Dim clFirmaInt_sec0 As Integer = 150 + scC0TP1

        Dim rwDataImp0 As Integer = 990 + scF0TP1
        Dim clDataImp0 As Integer = 380 + scC0TP1


        Dim rwQuad_CT As Integer = 980 + scF0TP1
        Dim clQuad_CT As Integer = 820 + scC0TP1
        Dim rwCodFisc_Richiede_CT As Integer = 1000 + scF0TP1
        Dim clCodFisc_Richiede_CT As Integer = 820 + scC0TP1
        Dim rwTelefono_CT As Integer = 170 + scF0TP1
        Dim clTelefono_CT As Integer = 110 + scC0TP1
        Dim rwEmail_CT As Integer = 200 + scF0TP1
        Dim clEmail_CT As Integer = 250 + scC0TP1
        Dim rwSez_CU_A_CodEntratel As Integer = 200 + scF0TP1
        Dim clSez_CU_A_CodEntratel As Integer = 280 + scC0TP1
        Dim rwsez_CU_A_Fisconline As Integer = 270 + scF0TP1
        Dim clsez_CU_A_Fisconline As Integer = 255 + scC0TP1
        Dim rwSez_CU_B_CodFiscIntermed As Integer = 270 + scF0TP1
        Dim clSez_CU_B_CodFiscIntermed As Integer = 470 + scC0TP1
        Dim rwSez_CU_B_CodSedeEntratel As Integer = 325 + scF0TP1
        Dim clSez_CU_B_CodSedeEntratel As Integer = 295 + scC0TP1
        Dim rwSez_CU_B_Cellulare As Integer = 325 + scF0TP1
        Dim clSez_CU_B_Cellulare As Integer = 480 + scC0TP1
        Dim rwSez_CU_B_Email As Integer = 360 + scF0TP1
        Dim clSez_CU_B_Email As Integer = 125 + scC0TP1
        Dim rwSez_CU_B_FirmaSosti As Integer = 360 + scF0TP1
        Dim clSez_CU_B_FirmaSosti As Integer = 280 + scC0TP1

        'prospetto lavoratore autonomo
        Dim rwIntestaTP7 As Integer = 430 + scF0TP1
        ' The page-7 layout reuses scF0TP1 for rows and scC0TP1 for columns, and adds scF1TP7 to
        ' the upper block. With scF1TP7 at 0, rwNumerTessera = 215 − 2 + 0 = 213.
        Dim clIntestaTP7 As Integer = 360 + scC0TP1
        Dim rwCodFisc7 As Integer = 50 + scF0TP1
        Dim clCodFisc7 As Integer = 265 + scC0TP1
        Dim rwNumRiga7 As Integer = 50 + scF0TP1
        Dim clNumRiga7 As Integer = 1165 + scC0TP1
        ' Extra row shift for the upper page-7 block only, from rwNumerTessera through rwBlu6. It
        ' is 0 here, so those rows are just their base plus −2.
        Dim scF1TP7 As Integer = 0
        Dim rwNumerTessera As Integer = 215 + scF0TP1 + scF1TP7
        Dim clNumerTessera As Integer = 265 + scC0TP1
        ' Page-7 slots form a three-column grid at columns 340, 675 and 1000. Rows step mostly by
        ' 80 (298, 378, 463, 543, 623, 703, 783), so each group of up to three values shares a
        ' row.
        Dim rwAnzianitaServizio As Integer = 300 + scF0TP1 + scF1TP7
        Dim clAnzianitaServizio As Integer = 340 + scC0TP1
        Dim rwIndenn_Maggior As Integer = 300 + scF0TP1 + scF1TP7
        Dim clIndenn_Maggior As Integer = 485 + scC0TP1
        Dim rwFlexFiscale As Integer = 300 + scF0TP1 + scF1TP7
        Dim clFlexFiscale As Integer = 675 + scC0TP1
        Dim rwFlexPrevid As Integer = 300 + scF0TP1 + scF1TP7
        Dim clFlexPrevid As Integer = 1000 + scC0TP1
        Dim rwFlexCodcausale As Integer = 380 + scF0TP1 + scF1TP7
        Dim clFlexCodcausale As Integer = 265 + scC0TP1
        Dim rwFlexImponibile As Integer = 380 + scF0TP1 + scF1TP7
        Dim clFlexImponibile As Integer = 340 + scC0TP1
        Dim rwImposta_Trattenuta As Integer = 380 + scF0TP1 + scF1TP7
        Dim clImposta_Trattenuta As Integer = 675 + scC0TP1
        Dim rwFlexDEtrExtraBuono As Integer = 380 + scF0TP1 + scF1TP7
        Dim clFlexDEtrExtraBuono As Integer = 1000 + scC0TP1
        Dim rwTT_TB As Integer = 465 + scF0TP1 + scF1TP7
        Dim clTT_TB As Integer = 340 + scC0TP1
        Dim rwExstraDetr As Integer = 465 + scF0TP1 + scF1TP7
        Dim clExstraDetr As Integer = 675 + scC0TP1
        Dim rwH1 As Integer = 465 + scF0TP1 + scF1TP7
        Dim clH1 As Integer = 1000 + scC0TP1
        Dim rwH2 As Integer = 545 + scF0TP1 + scF1TP7
        Dim clH2 As Integer = 340 + scC0TP1
        Dim rwH3 As Integer = 545 + scF0TP1 + scF1TP7
        Dim clH3 As Integer = 675 + scC0TP1
        Dim rwH4 As Integer = 545 + scF0TP1 + scF1TP7
        Dim clH4 As Integer = 1000 + scC0TP1
        Dim rwH5 As Integer = 625 + scF0TP1 + scF1TP7
        Dim clH5 As Integer = 340 + scC0TP1
        Dim rwBlu1 As Integer = 625 + scF0TP1 + scF1TP7
        Dim clBlu1 As Integer = 675 + scC0TP1
        Dim rwBlu2 As Integer = 625 + scF0TP1 + scF1TP7
        Dim clBlu2 As Integer = 1000 + scC0TP1
        Dim rwBlu3 As Integer = 705 + scF0TP1 + scF1TP7
        Dim clBlu3 As Integer = 340 + scC0TP1
        Dim rwBlu4 As Integer = 705 + scF0TP1 + scF1TP7
        Dim clBlu4 As Integer = 675 + scC0TP1
        Dim rwBlu5 As Integer = 705 + scF0TP1 + scF1TP7
        Dim clBlu5 As Integer = 1000 + scC0TP1
        Dim rwBlu6 As Integer = 785 + scF0TP1 + scF1TP7
        Dim clBlu6 As Integer = 340 + scC0TP1
        ' scF2TP7 has no initializer, so by language default it is 0. It shifts only the lower
        ' block from rwBlu7 down, independently of scF1TP7; for example, rwBlu7 = 865 − 2 + 0 =
        ' 863.
        Dim scF2TP7 As Integer
        Dim rwBlu7 As Integer = 865 + scF0TP1 + scF2TP7
        Dim clBlu7 As Integer = 340 + scC0TP1
        Dim rwBlu8 As Integer = 865 + scF0TP1 + scF2TP7
        Dim clBlu8 As Integer = 675 + scC0TP1
        ' The lower block adds column 170 on row 943, left of the usual 340/675/1000 grid, and its
        ' last row, 1188, uses only two columns.
        Dim rwBlu9 As Integer = 945 + scF0TP1 + scF2TP7
        Dim clBlu9 As Integer = 170 + scC0TP1
        Dim rwBlu10 As Integer = 945 + scF0TP1 + scF2TP7
        Dim clBlu10 As Integer = 340 + scC0TP1
        Dim rwBlu11 As Integer = 945 + scF0TP1 + scF2TP7
        Dim clBlu11 As Integer = 675 + scC0TP1
        Dim rwBlu12 As Integer = 1025 + scF0TP1 + scF2TP7
        Dim clBlu12 As Integer = 340 + scC0TP1
        Dim rwUnico1 As Integer = 1025 + scF0TP1 + scF2TP7
        Dim clUnico1 As Integer = 675 + scC0TP1
        Dim rwUnico2 As Integer = 1025 + scF0TP1 + scF2TP7
        Dim clUnico2 As Integer = 1000 + scC0TP1
        Dim rwUnico3 As Integer = 1105 + scF0TP1 + scF2TP7
        Dim clUnico3 As Integer = 340 + scC0TP1
        Dim rwUnico4 As Integer = 1105 + scF0TP1 + scF2TP7
        Dim clUnico4 As Integer = 675 + scC0TP1
        Dim rwUnico5 As Integer = 1105 + scF0TP1 + scF2TP7
        Dim clUnico5 As Integer = 1000 + scC0TP1
        Dim rwUnico6 As Integer = 1190 + scF0TP1 + scF2TP7
        Dim clUnico6 As Integer = 340 + scC0TP1
        Dim rwUnico7 As Integer = 1190 + scF0TP1 + scF2TP7
        Dim clUnico7 As Integer = 675 + scC0TP1

        ' Holds the same text as CodFiscaleSosti. This copy is the one split into single
        ' characters on the cover, while CodFiscaleSosti is drawn whole elsewhere.
        Dim CodFiscSostCaratteri As String = DirectCast(txtCodFiscaleSosti, TextBox).Text

        ' pagina is set just before each AddPageImage call and passed as the image number: 1 for
        ' the cover, 3 for the per-person header page and 7 for each self-employed row.
        Dim pagina As Integer
        Dim nChar As Integer
        Dim i As Integer

        ' The cover is produced only when chkFrontespizio is checked. Its state is read again
        ' below to decide the second argument of the first page-3 AddPageImage.
        If chkFrontespizio.Checked = True Then

            pagina = 1
            With viewer
                ' aggiungo una pagina
                .AddPageImage(pagina, False)

                ' One draw call per character, each 33 units right of the previous. For an empty
                ' code, Len is 0, so For 1 To 0 runs no iterations and nothing is drawn.
                For nChar = 1 To Len(CodFiscSostCaratteri)
                    .DrawPageTextSmall(Mid(CodFiscSostCaratteri, nChar, 1), True, 20, 11, rwEv0, clEv0 + 33 * nChar)
                Next

                ' Placement follows the coordinate variables passed in each call, and several
                ' values use pairs named for other fields. For example, Anamento_Sost_Annulla
                ' lands at (308, 390) through rwSost0/clSost0, so to move a value, change the pair
                ' in its own call.
                .DrawPageTextSmall(Anamento_Sost_Annulla, True, 20, 11, rwSost0, clSost0)
                .DrawPageTextSmall(Anamento_Sost_Sost, True, 20, 11, rwContrSost0, clContrSost0)
                .DrawPageTextSmall(EventiEccezionali, True, 20, 11, clContrSostDet0, clContrSostDev0)
                ' CodFiscaleSosti goes to (393, 250) and DenominazioneSosti to (473, 250): the
                ' same column, 80 rows apart.
                .DrawPageTextSmall(CodFiscaleSosti, True, 20, 11, rwDenomSosti0, clDenomSosti0)
                .DrawPageTextSmall(DenominazioneSosti, True, 20, 11, rwCognSosti0, clCognSosti0)

                .DrawPageTextSmall(NomeSosti, True, 20, 11, rwNomeSosti0, clNomeSosti0)
                .DrawPageTextSmall(EmailSostituto, True, 20, 11, rwEmailSosti0, clEmailSosti0)
                .DrawPageTextSmall(TelefonoSosti, True, 20, 11, rwTelefSosti0, clTelefSosti0)

                ' The company's code is spread one character per cell on row 638, starting at
                ' column 870 + 33 = 903 and stepping by 33. An empty value draws nothing.
                For nChar = 1 To Len(CodFiscSocDichiarante)
                    .DrawPageTextSmall(Mid(CodFiscSocDichiarante, nChar, 1), True, 20, 11, rwNomeSoggCom0, clNomeSoggCom0 + 33 * nChar)
                Next

                ' The person's code and the role code are drawn together and only when the trimmed
                ' code is non-empty, so a role code on its own never appears on the cover.
                If Trim(CodFiscaleSoggCom) <> "" Then
                    .DrawPageTextSmall(CodFiscaleSoggCom, True, 20, 11, rwCognSoggCom0, clCognSoggCom0)
                    .DrawPageTextSmall(CodCaricaSoggCom, True, 20, 11, rwCodCaricaSoggCom0, clCodCaricaSoggCom0)
                End If


                ' Surname and first name go to (713, 250) and (713, 790), sharing one row.
                .DrawPageTextSmall(CognomeSoggCom, True, 20, 11, rwQuadCT0, clQuadCT0)
                .DrawPageTextSmall(NomeSoggCom, True, 20, 11, rwTimbFirmaSosti0, clTimbFirmaSosti0)
                .DrawPageTextSmall(Impegno, True, 20, 11, rwCertLav0, clCertLav0)

                ' NumCertLavAut is drawn at (793, 290) and QuadroCT beside it at (793, 560).
                .DrawPageTextSmall(NumCertLavAut, True, 20, 11, rwFirmaSosti0, clFirmaSosti0)

                .DrawPageTextSmall(QuadroCT, True, 20, 11, rwFirmaSosti_sec0, clFirmaSosti_sec0)
                ' When chkFirmaComunicazione is unchecked, these three calls still run but draw
                ' empty strings at rows 763, 783 and 803 of column 820.
                .DrawPageTextSmall(FirmaComunicazione, True, 20, 11, rwCodFuscIntermediario, clCodFuscIntermediario)
                .DrawPageTextSmall(FirmaComunicazione1, True, 20, 11, rwPrediSost, clPredisp_sosti)
                .DrawPageTextSmall(FirmaComunicazione2, True, 20, 11, rwPrediInv, clPredisp_Invio)
                ' The intermediary block depends on a non-blank trimmed CodFiscInt. Without it,
                ' the two option values and DataImp are not drawn, even if their options were set;
                ' with it, CodFiscInt goes to (878, 440) and DataImp to (988, 380).
                If Trim(CodFiscInt) <> "" Then
                    .DrawPageTextSmall(CodFiscInt, True, 20, 11, rwDataImp, clDataImp)
                    .DrawPageTextSmall(P_Predisp_sosti, True, 20, 11, rwFirmaInt0, clFirmaInt0)
                    .DrawPageTextSmall(P_Predisp_Invio, True, 20, 11, rwFirmaInt_sec0, clFirmaInt_sec0)
                    .DrawPageTextSmall(DataImp, True, 20, 11, rwDataImp0, clDataImp0)
                End If
                For nChar = 1 To Len(DataImp)
                Next

                ' The intermediary signature pair is drawn outside that block, at (978, 820) and
                ' (998, 820), so it appears whether or not an intermediary code is present.
                .DrawPageTextSmall(P_FirmaInt, True, 20, 11, rwQuad_CT, clQuad_CT)
                .DrawPageTextSmall(P_FirmaInt_sec, True, 20, 11, rwCodFisc_Richiede_CT, clCodFisc_Richiede_CT)
            End With

        End If

        ' Per-person pages follow the cover, in flexAnagrafica row order; if the cover was
        ' skipped, the first page added here is the first page in viewer.
        With viewer
            ' Rows run from 0 to RowCount − 1; with zero rows the loop body never runs, and only
            ' the cover, if chosen, is produced.
            For i = 0 To flexAnagrafica.RowCount - 1

                Dim CodFiscTemp As String
                ' The trimmed column-0 code of this row is the key compared below with the trimmed
                ' column 2 of every flexLavAutonomi row.
                CodFiscTemp = Trim(flexAnagrafica.TextMatrix(i, 0))

                ' Rows with a blank code are skipped entirely: no fill, no reads and no pages.
                If CodFiscTemp <> "" Then
                    ' Called before any per-person text box is read below. Those reads take
                    ' whatever the controls hold after it returns, so it must stay ahead of them.
                    Call FillFieldsFromGridRow(i)

                    ' These per-person positions are recomputed on each iteration but always give
                    ' the same numbers. For example, rwDipend_CognDitta0 = 150 − 2 = 148 and
                    ' clDipend_CognDitta0 = 1065.
                    Dim rwDipend_CognDitta0 As Integer = 150 + scF0TP1
                    Dim clDipend_CognDitta0 As Integer = 1065 + scC0TP1
                    Dim rwCodFisc_DatLav0 As Integer = 340 + scF0TP1
                    Dim clCodFisc_DatLav0 As Integer = 280 + scC0TP1
                    Dim rwCognome_DatLav0 As Integer = 340 + scF0TP1
                    Dim clCognome_DatLav0 As Integer = 590 + scC0TP1
                    Dim rwNome_DatLav0 As Integer = 340 + scF0TP1
                    Dim clNome_DatLav0 As Integer = 980 + scC0TP1
                    Dim rwComune_DatLav0 As Integer = 420 + scF0TP1
                    Dim clComune_DatLav0 As Integer = 270 + scC0TP1
                    Dim rwProv_DatLav0 As Integer = 420 + scF0TP1
                    Dim clProv_DatLav0 As Integer = 700 + scC0TP1
                    Dim rwCAP_DatLav0 As Integer = 420 + scF0TP1
                    Dim clCAP_DatLav0 As Integer = 775 + scC0TP1
                    Dim rwIndir_DatLav0 As Integer = 420 + scF0TP1
                    Dim clIndir_DatLav0 As Integer = 885 + scC0TP1
                    Dim rwTelef_DatLav0 As Integer = 505 + scF0TP1
                    Dim clTelef_DatLav0 As Integer = 280 + scC0TP1
                    Dim rwEmail_DatLav0 As Integer = 505 + scF0TP1
                    Dim clEmail_DatLav0 As Integer = 590 + scC0TP1
                    Dim rwCodAttiv_DatLav0 As Integer = 505 + scF0TP1
                    Dim clCodAttiv_DatLav0 As Integer = 1050 + scC0TP1
                    Dim rwCodSedeEnt_DatLav0 As Integer = 505 + scF0TP1
                    Dim clCodSedeEnt_DatLav0 As Integer = 1160 + scC0TP1
                    ' Row 578 holds a single slot at column 280. Rows 663 and 748 carry three and
                    ' eight slots respectively.
                    Dim rwCodFiscDipen0 As Integer = 580 + scF0TP1
                    Dim clCodFiscDipen0 As Integer = 280 + scC0TP1
                    Dim rwCognDipen0 As Integer = 665 + scF0TP1
                    Dim clCognDipen0 As Integer = 280 + scC0TP1
                    Dim rwNomeDipen0 As Integer = 665 + scF0TP1
                    Dim clNomeDipen0 As Integer = 590 + scC0TP1
                    Dim rwComDipen0 As Integer = 665 + scF0TP1
                    Dim clComDipen0 As Integer = 980 + scC0TP1
                    Dim rwTimbraDipen0 As Integer = 750 + scF0TP1
                    Dim clTimbraDipen0 As Integer = 275 + scC0TP1
                    Dim rwCatUffDipen0 As Integer = 750 + scF0TP1
                    Dim clCatUffDipen0 As Integer = 320 + scC0TP1
                    Dim rwDataAssDipen0 As Integer = 750 + scF0TP1
                    Dim clDataAssDipen0 As Integer = 530 + scC0TP1
                    Dim rwDataCesDipen0 As Integer = 750 + scF0TP1
                    Dim clDataCesDipen0 As Integer = 810 + scC0TP1
                    Dim rwCodTipoRappDipen0 As Integer = 750 + scF0TP1
                    Dim clCodTipoRappDipen0 As Integer = 900 + scC0TP1
                    Dim rwPercImpDipen0 As Integer = 750 + scF0TP1
                    Dim clPercImpDipen0 As Integer = 990 + scC0TP1

                    Dim rwCodStatoDipen0 As Integer = 750 + scF0TP1
                    Dim clCodStatoDipen0 As Integer = 1080 + scC0TP1
                    Dim rwCodLavSomDipen0 As Integer = 750 + scF0TP1
                    Dim clCodLavSomDipen0 As Integer = 1170 + scC0TP1
                    Dim rwDatiFiscDipen0 As Integer = 830 + scF0TP1
                    Dim clDatiFiscDipen0 As Integer = 280 + scC0TP1
                    Dim rwNatoDipen0 As Integer = 830 + scF0TP1
                    Dim clNatoDipen0 As Integer = 970 + scC0TP1
                    Dim rwNatoA_Dipen0 As Integer = 830 + scF0TP1
                    Dim clNatoA_Dipen0 As Integer = 1050 + scC0TP1
                    Dim rwNatoProv_Dipen0 As Integer = 830 + scF0TP1
                    Dim clNatoProv_Dipen0 As Integer = 1170 + scC0TP1
                    Dim rwResFiscDipen0 As Integer = 910 + scF0TP1
                    Dim clResFiscDipen0 As Integer = 280 + scC0TP1
                    Dim rwResFiscDipen_Com0 As Integer = 910 + scF0TP1
                    Dim clResFiscDipen_Com0 As Integer = 970 + scC0TP1
                    Dim rwResFiscDipen_Prov0 As Integer = 910 + scF0TP1
                    Dim clResFiscDipen_Prov0 As Integer = 1050 + scC0TP1
                    Dim rwResFiscDipen_Cod0 As Integer = 910 + scF0TP1
                    Dim clResFiscDipen_Cod0 As Integer = 1170 + scC0TP1
                    Dim rwResFiscDipenFus0 As Integer = 990 + scF0TP1
                    Dim clResFiscDipenFus0 As Integer = 280 + scC0TP1
                    Dim rwResEstDipen0 As Integer = 1070 + scF0TP1
                    Dim clResEstDipen0 As Integer = 280 + scC0TP1
                    Dim rwResEstDipen_Lo0 As Integer = 1070 + scF0TP1
                    Dim clResEstDipen_Lo0 As Integer = 580 + scC0TP1
                    Dim rwResEstDipenind0 As Integer = 1150 + scF0TP1
                    Dim clResEstDipenInd0 As Integer = 280 + scC0TP1
                    Dim rwResEstDipenStat0 As Integer = 1150 + scF0TP1
                    Dim clResEstDipenStat0 As Integer = 1040 + scC0TP1
                    Dim rwResEstDipenCod0 As Integer = 1150 + scF0TP1
                    Dim clResEstDipenCod0 As Integer = 1170 + scC0TP1

                    ' The two signature-text slots share column 580 but sit on rows 1218 and 1238,
                    ' so the two lines stack 20 units apart.
                    Dim rwTipoFirmaDipen0 As Integer = 1240 + scF0TP1
                    Dim clTipoFirmaDipen0 As Integer = 280 + scC0TP1
                    Dim rwDataFirmaDipen0 As Integer = 1240 + scF0TP1
                    Dim clDataFirmaDipen0 As Integer = 500 + scC0TP1
                    Dim rwFirmaDipen0 As Integer = 1220 + scF0TP1
                    Dim clFirmaDipen0 As Integer = 580 + scC0TP1
                    Dim rwFirmaDipen_sec0 As Integer = 1240 + scF0TP1
                    Dim clFirmaDipen_sec0 As Integer = 580 + scC0TP1


                    Dim AnnoCU As String
                    Dim DatLavoro_CodFisc As String
                    Dim DatLav_Cognome As String
                    Dim DatLav_Nome As String
                    Dim DatLav_Comune As String
                    Dim DatLav_Prov As String
                    Dim DatLav_CAP As String
                    Dim DatLav_Indirizzo As String
                    Dim DatLav_Telefono As String
                    Dim DatLav_EMail As String
                    Dim DatLav_ATCO As String
                    Dim DatLav_CodSede As String
                    Dim CodFiscDipend As String
                    Dim CognomeDippend As String
                    Dim NomeDipend As String

                    ' These header values are read once per person and reused unchanged for every
                    ' page 3 produced for that person.
                    AnnoCU = DirectCast(txtAnnoCU, TextBox).Text
                    DatLavoro_CodFisc = DirectCast(txtCodFisc_DatLav, TextBox).Text
                    DatLav_Cognome = DirectCast(txtCognome_DatLav, TextBox).Text
                    DatLav_Nome = DirectCast(txtNome_DatLav, TextBox).Text
                    DatLav_Comune = DirectCast(txtComune_DatLav, TextBox).Text
                    DatLav_Prov = DirectCast(txtProv_DatLav, TextBox).Text
                    DatLav_CAP = DirectCast(txtCAP_DatLav, TextBox).Text
                    DatLav_Indirizzo = DirectCast(txtIndirizzo_DatLav, TextBox).Text
                    DatLav_Telefono = DirectCast(txtTelefono_DatLav, TextBox).Text
                    DatLav_EMail = DirectCast(txtEmail_DatLav, TextBox).Text
                    DatLav_ATCO = DirectCast(txtCodAttiv_DatLav, TextBox).Text
                    DatLav_CodSede = DirectCast(txtCodSede_DatLav, TextBox).Text
                    CodFiscDipend = DirectCast(txtCodFisc_Dipende, TextBox).Text
                    CognomeDippend = DirectCast(txtCognome_Dipende, TextBox).Text
                    NomeDipend = DirectCast(txtNome_Dipende, TextBox).Text
                    Dim SessoDipend As String
                    Dim NatoIl_Dipend As String
                    Dim NatoAComune_Dipend As String
                    Dim NatoProv_Dipend As String


                    ' A trimmed code shorter than 16 characters blanks sex and all birth fields,
                    ' so a blank code shows no birth data. With 16 or more characters, sex comes
                    ' from entry 88 when OptionMaschio_Dipende is checked, otherwise from entry
                    ' 330.
                    If Len(Trim(CodFiscDipend)) < 16 Then
                        SessoDipend = ""
                        NatoIl_Dipend = ""
                        NatoAComune_Dipend = ""
                        NatoProv_Dipend = ""
                    Else
                        If OptionMaschio_Dipende.Checked = True Then
                            SessoDipend = Resources2.StringTable.GetString2(88)
                        Else
                            SessoDipend = Resources2.StringTable.GetString2(330)
                        End If
                        ' Same slicing as DataImp (characters 1–2, 4–5, 7–10), but the first
                        ' separator is table entry 45662 and the second is entry 480.
                        NatoIl_Dipend = Mid(DirectCast(txtNatoIl_Dipende, TextBox).Text, 1, 2) +
                                       Resources2.StringTable.GetString2(45662) +
                                       Mid(DirectCast(txtNatoIl_Dipende, TextBox).Text, 4, 2) + Resources2.StringTable.GetString2(480) +
                                       Mid(DirectCast(txtNatoIl_Dipende, TextBox).Text, 7, 4)

                        NatoAComune_Dipend = DirectCast(txtComuneNasc_Dipende, TextBox).Text
                        NatoProv_Dipend = DirectCast(txtProvNasc_Dipende, TextBox).Text

                    End If

                    Dim CatProt As String
                    Dim EventiEcc As String
                    Dim CasiEsclusione As String
                    Dim StatoEstero As String
                    Dim ComFiscPre_Dipende As String
                    Dim ProvFiscPre_Dipende As String
                    Dim CodComPre_Dipende As String
                    Dim FusioneComFiscVecchia As String
                    Dim ComFiscPost_Dipende As String
                    Dim ProvFiscPost_Dipende As String
                    Dim CodComPost_Dipende As String
                    Dim FusioneComFiscNuova As String
                    Dim CodFiscRapp_ANA As String
                    Dim CodIdentificativoEstero As String
                    Dim LocalitaEstera As String
                    Dim IndirizzoEstera As String
                    Dim CodStatoEsone As String
                    Dim DataRappAna As String


                    CatProt = DirectCast(txtCatParticolari, TextBox).Text
                    EventiEcc = DirectCast(txtEventiEcc, TextBox).Text
                    CasiEsclusione = DirectCast(txtCasiEsclusione, TextBox).Text
                    StatoEstero = DirectCast(txtStatoEstero, TextBox).Text
                    ComFiscPre_Dipende = DirectCast(txtComuneFiscalePre_Dipende, TextBox).Text
                    ProvFiscPre_Dipende = DirectCast(txtProvFiscPre_Dipende, TextBox).Text
                    CodComPre_Dipende = DirectCast(txtCodComunePre_Dipende, TextBox).Text
                    FusioneComFiscVecchia = DirectCast(txtFusioneComFiscalePre_Dipende, TextBox).Text

                    ComFiscPost_Dipende = DirectCast(txtComuneFiscalePost_Dipende, TextBox).Text
                    ProvFiscPost_Dipende = DirectCast(txtProvFiscPost_Dipende, TextBox).Text
                    CodComPost_Dipende = DirectCast(txtCodComunePost_Dipende, TextBox).Text
                    FusioneComFiscNuova = DirectCast(txtFusioneComFiscalePost_Dipende, TextBox).Text

                    CodFiscRapp_ANA = DirectCast(txtCodFiscale_Rapp_ANA, TextBox).Text
                    CodIdentificativoEstero = DirectCast(txtCodIdentFiscEstero, TextBox).Text
                    LocalitaEstera = DirectCast(txtLocalitaEstera, TextBox).Text
                    IndirizzoEstera = DirectCast(txtIndirizzoEstero, TextBox).Text
                    CodStatoEsone = DirectCast(txtCodStatoEstero, TextBox).Text
                    ' Built with the same slices and separators as NatoIl_Dipend; a blank
                    ' txtData_ANA gives just the two separators.
                    DataRappAna = Mid(DirectCast(txtData_ANA, TextBox).Text, 1, 2) + Resources2.StringTable.GetString2(45662) +
                                    Mid(DirectCast(txtData_ANA, TextBox).Text, 4, 2) + Resources2.StringTable.GetString2(480) +
                                    Mid(DirectCast(txtData_ANA, TextBox).Text, 7, 4)

                    'inizio valorizza variabili dichiarante

                    Dim tipoFirma As String
                    Dim FirmaDelSostituto1 As String
                    Dim FirmaDelSostituto2 As String

                    ' Same three-value pattern as the other signatures: the mark from entry 396
                    ' and both text boxes when checked, all empty otherwise.
                    If chkFirmaSostImposta.Checked = True Then
                        tipoFirma = Resources2.StringTable.GetString2(396)
                        FirmaDelSostituto1 = DirectCast(txtFirmaDelSostituto1, TextBox).Text
                        FirmaDelSostituto2 = DirectCast(txtFirmaDelSostituto2, TextBox).Text
                    Else
                        tipoFirma = ""
                        FirmaDelSostituto1 = ""
                        FirmaDelSostituto2 = ""
                    End If

                    Dim tipoImpFirmaDip As String = ""

                    ' tipoImpFirmaDip stays empty unless chkNonResidShumacker is checked, in which
                    ' case it gets entry 396.
                    If chkNonResidShumacker.Checked = True Then
                        tipoImpFirmaDip = Resources2.StringTable.GetString2(396)
                    End If

                    Dim CodCapricioso1 As String
                    Dim nRiga As Integer
                    Dim IdCapricioso As Integer

                    ' Every flexLavAutonomi row is scanned for each person, so the work grows with
                    ' the product of the two row counts. Each matching row yields its own pages,
                    ' in grid order.
                    For nRiga = 0 To flexLavAutonomi.RowCount - 1

                        CodCapricioso1 = Trim(flexLavAutonomi.TextMatrix(nRiga, 2))

                        ' The match is plain string equality between the trimmed column 2 and the
                        ' trimmed column 0 of flexAnagrafica; rows that differ even by one
                        ' character are ignored.
                        If CodCapricioso1 = CodFiscTemp Then

                            ' Val reads the leading number of column 0, and CInt converts it with
                            ' round-half-to-even. For example, "1" and "1.4" give 1, while "" and
                            ' text give 0; a number too large for Integer throws
                            ' OverflowException.
                            IdCapricioso = CInt(Val(flexLavAutonomi.TextMatrix(nRiga, 0)))
                            ' Only a value of exactly 1 adds page 3 ahead of this row's page 7.
                            ' Any other value produces page 7 alone.
                            If IdCapricioso = 1 Then
                                pagina = 3
                                Dim nuovapagina1 As Boolean
                                nuovapagina1 = False
                                ' nuovapagina1 is True only when there is no cover and the
                                ' matching row is row 0 of flexLavAutonomi. Every other
                                ' AddPageImage call in this method passes False.
                                If chkFrontespizio.Checked = False And nRiga = 0 Then
                                    nuovapagina1 = True
                                End If
                                .AddPageImage(pagina, nuovapagina1)

                                ' AnnoCU goes to (148, 1065); the employer data then fills rows
                                ' 338, 418 and 503 left to right.
                                .DrawPageTextSmall(AnnoCU, True, 20, 11, rwDipend_CognDitta0, clDipend_CognDitta0)
                                .DrawPageTextSmall(DatLavoro_CodFisc, True, 20, 11, rwCodFisc_DatLav0, clCodFisc_DatLav0)
                                .DrawPageTextSmall(DatLav_Cognome, True, 20, 11, rwCognome_DatLav0, clCognome_DatLav0)
                                .DrawPageTextSmall(DatLav_Nome, True, 20, 11, rwNome_DatLav0, clNome_DatLav0)
                                .DrawPageTextSmall(DatLav_Comune, True, 20, 11, rwComune_DatLav0, clComune_DatLav0)
                                .DrawPageTextSmall(DatLav_Prov, True, 20, 11, rwProv_DatLav0, clProv_DatLav0)
                                .DrawPageTextSmall(DatLav_CAP, True, 20, 11, rwCAP_DatLav0, clCAP_DatLav0)
                                .DrawPageTextSmall(DatLav_Indirizzo, True, 20, 11, rwIndir_DatLav0, clIndir_DatLav0)
                                .DrawPageTextSmall(DatLav_Telefono, True, 20, 11, rwTelef_DatLav0, clTelef_DatLav0)
                                .DrawPageTextSmall(DatLav_EMail, True, 20, 11, rwEmail_DatLav0, clEmail_DatLav0)
                                .DrawPageTextSmall(DatLav_ATCO, True, 20, 11, rwCodAttiv_DatLav0, clCodAttiv_DatLav0)
                                .DrawPageTextSmall(DatLav_CodSede, True, 20, 11, rwCodSedeEnt_DatLav0, clCodSedeEnt_DatLav0)

                                ' CodFiscSubentrante was read once before any page was built, not
                                ' per person, so the same text appears at (578, 280) on every page
                                ' 3.
                                .DrawPageTextSmall(CodFiscSubentrante, True, 20, 11, rwCodFiscDipen0, clCodFiscDipen0)
                                .DrawPageTextSmall(CodFiscDipend, True, 20, 11, rwCognDipen0, clCognDipen0)
                                .DrawPageTextSmall(CognomeDippend, True, 20, 11, rwNomeDipen0, clNomeDipen0)
                                .DrawPageTextSmall(NomeDipend, True, 20, 11, rwComDipen0, clComDipen0)

                                ' Sex and the three birth values share row 748 at columns 275,
                                ' 320, 530 and 810; when the code is short, all four are empty
                                ' strings.
                                .DrawPageTextSmall(SessoDipend, True, 20, 11, rwTimbraDipen0, clTimbraDipen0)
                                .DrawPageTextSmall(NatoIl_Dipend, True, 20, 11, rwCatUffDipen0, clCatUffDipen0)
                                .DrawPageTextSmall(NatoAComune_Dipend, True, 20, 11, rwDataAssDipen0, clDataAssDipen0)
                                .DrawPageTextSmall(NatoProv_Dipend, True, 20, 11, rwDataCesDipen0, clDataCesDipen0)

                                'casi esclusione
                                .DrawPageTextSmall(CatProt, True, 20, 11, rwCodTipoRappDipen0, clCodTipoRappDipen0)
                                .DrawPageTextSmall(EventiEcc, True, 20, 11, rwPercImpDipen0, clPercImpDipen0)

                                .DrawPageTextSmall(CasiEsclusione, True, 20, 11, rwCodStatoDipen0, clCodStatoDipen0)

                                .DrawPageTextSmall(StatoEstero, True, 20, 11, rwCodLavSomDipen0, clCodLavSomDipen0)

                                ' Values from the "Pre" boxes fill row 828 at columns 280, 970,
                                ' 1050 and 1170, and the "Post" boxes fill row 908 at the same
                                ' columns.
                                .DrawPageTextSmall(ComFiscPre_Dipende, True, 20, 11, rwDatiFiscDipen0, clDatiFiscDipen0)

                                .DrawPageTextSmall(ProvFiscPre_Dipende, True, 20, 11, rwNatoDipen0, clNatoDipen0)
                                .DrawPageTextSmall(CodComPre_Dipende, True, 20, 11, rwNatoA_Dipen0, clNatoA_Dipen0)
                                .DrawPageTextSmall(FusioneComFiscVecchia, True, 20, 11, rwNatoProv_Dipen0, clNatoProv_Dipen0)

                                .DrawPageTextSmall(ComFiscPost_Dipende, True, 20, 11, rwResFiscDipen0, clResFiscDipen0)

                                .DrawPageTextSmall(ProvFiscPost_Dipende, True, 20, 11, rwResFiscDipen_Com0, clResFiscDipen_Com0)
                                .DrawPageTextSmall(CodComPost_Dipende, True, 20, 11, rwResFiscDipen_Prov0, clResFiscDipen_Prov0)
                                .DrawPageTextSmall(FusioneComFiscNuova, True, 20, 11, rwResFiscDipen_Cod0, clResFiscDipen_Cod0)

                                ' The remaining values fill rows 988, 1068 and 1148.
                                ' tipoImpFirmaDip and CodStatoEsone share row 1148 at columns 1040
                                ' and 1170.
                                .DrawPageTextSmall(CodFiscRapp_ANA, True, 20, 11, rwResFiscDipenFus0, clResFiscDipenFus0)

                                .DrawPageTextSmall(CodIdentificativoEstero, True, 20, 11, rwResEstDipen0, clResEstDipen0)

                                .DrawPageTextSmall(LocalitaEstera, True, 20, 11, rwResEstDipen_Lo0, clResEstDipen_Lo0)

                                .DrawPageTextSmall(IndirizzoEstera, True, 20, 11, rwResEstDipenind0, clResEstDipenInd0)

                                .DrawPageTextSmall(tipoImpFirmaDip, True, 20, 11, rwResEstDipenStat0, clResEstDipenStat0)

                                .DrawPageTextSmall(CodStatoEsone, True, 20, 11, rwResEstDipenCod0, clResEstDipenCod0)

                                ' Rebuilt from txtData_ANA with the same slices and separators as
                                ' earlier in this iteration, so the drawn text equals the value
                                ' computed there.
                                DataRappAna = Mid(DirectCast(txtData_ANA, TextBox).Text, 1, 2) + Resources2.StringTable.GetString2(45662) +
                                                Mid(DirectCast(txtData_ANA, TextBox).Text, 4, 2) + Resources2.StringTable.GetString2(480) +
                                                Mid(DirectCast(txtData_ANA, TextBox).Text, 7, 4)

                                ' DataRappAna and tipoFirma share row 1238, at columns 280 and
                                ' 500.
                                .DrawPageTextSmall(DataRappAna, True, 20, 11, rwTipoFirmaDipen0, clTipoFirmaDipen0)

                                .DrawPageTextSmall(tipoFirma, True, 20, 11, rwDataFirmaDipen0, clDataFirmaDipen0)
                                .DrawPageTextSmall(FirmaDelSostituto1, True, 20, 11, rwFirmaDipen0, clFirmaDipen0)
                                .DrawPageTextSmall(FirmaDelSostituto2, True, 20, 11, rwFirmaDipen_sec0, clFirmaDipen_sec0)

                            End If
                            Dim quantita_nternar As String
                            ' Column 0 is parsed again with Val and formatted with the format
                            ' string from table entry 498. A blank cell parses as 0, so its
                            ' formatted zero is still printed.
                            quantita_nternar = Val(flexLavAutonomi.TextMatrix(nRiga, 0)).ToString(Resources2.StringTable.GetString2(498))

                            Dim NumerTessera As String
                            Dim AnzianitaServizio As String
                            Dim p_Indenn_Maggior As String
                            Dim FlexFiscale As String
                            Dim FlexPrevid As String
                            Dim FlexCodcausale As String
                            Dim FlexImponibile As String
                            Dim Imposta_Trattenuta As String
                            Dim FlexDEtrExtraBuono As String
                            Dim TT_TB As String
                            Dim ExstraDetr As String
                            Dim H1 As String
                            Dim H2 As String
                            Dim H3 As String
                            Dim H4 As String
                            Dim H5 As String
                            Dim blu1 As String
                            Dim blu2 As String
                            Dim blu3 As String
                            Dim blu4 As String
                            Dim blu5 As String
                            Dim blu6 As String
                            Dim blu7 As String
                            Dim blu8 As String
                            Dim blu9 As String
                            Dim blu10 As String
                            Dim blu11 As String
                            Dim blu12 As String
                            Dim unico1 As String
                            Dim unico2 As String
                            Dim unico3 As String
                            Dim unico4 As String
                            Dim unico5 As String
                            Dim unico6 As String
                            Dim unico7 As String

                            ' Re-read from the same cell as the match test, so it equals
                            ' CodFiscTemp; this is the code printed at the top of page 7.
                            CodCapricioso1 = Trim(flexLavAutonomi.TextMatrix(nRiga, 2))
                            NumerTessera = Trim(flexLavAutonomi.TextMatrix(nRiga, 4))
                            AnzianitaServizio = Trim(flexLavAutonomi.TextMatrix(nRiga, 5))
                            p_Indenn_Maggior = Trim(flexLavAutonomi.TextMatrix(nRiga, 6))
                            ' Val gives −1 only for text starting with "-1", the numeric form of
                            ' True in VB. That selects entry 396; blank, 0 or any other text
                            ' selects entry 480.
                            If Val(p_Indenn_Maggior) = -1 Then
                                p_Indenn_Maggior = Resources2.StringTable.GetString2(396)
                            Else
                                p_Indenn_Maggior = Resources2.StringTable.GetString2(480)
                            End If
                            ' Amount columns pass through FormatParsedAmount with 14 as its second
                            ' argument. Columns 9 and 32–36 are only trimmed, and columns 26–31
                            ' and 43 are not read here.
                            FlexFiscale = FormatParsedAmount(flexLavAutonomi.TextMatrix(nRiga, 7), 14)
                            FlexPrevid = FormatParsedAmount(flexLavAutonomi.TextMatrix(nRiga, 8), 14)
                            FlexCodcausale = Trim(flexLavAutonomi.TextMatrix(nRiga, 9))
                            FlexImponibile = FormatParsedAmount(flexLavAutonomi.TextMatrix(nRiga, 10), 14)
                            Imposta_Trattenuta = FormatParsedAmount(flexLavAutonomi.TextMatrix(nRiga, 11), 14)
                            FlexDEtrExtraBuono = FormatParsedAmount(flexLavAutonomi.TextMatrix(nRiga, 12), 14)
                            TT_TB = FormatParsedAmount(flexLavAutonomi.TextMatrix(nRiga, 13), 14)
                            ExstraDetr = FormatParsedAmount(flexLavAutonomi.TextMatrix(nRiga, 14), 14)
                            H1 = FormatParsedAmount(flexLavAutonomi.TextMatrix(nRiga, 15), 14)
                            H2 = FormatParsedAmount(flexLavAutonomi.TextMatrix(nRiga, 16), 14)
                            H3 = FormatParsedAmount(flexLavAutonomi.TextMatrix(nRiga, 17), 14)
                            H4 = FormatParsedAmount(flexLavAutonomi.TextMatrix(nRiga, 18), 14)
                            H5 = FormatParsedAmount(flexLavAutonomi.TextMatrix(nRiga, 19), 14)
                            blu1 = FormatParsedAmount(flexLavAutonomi.TextMatrix(nRiga, 20), 14)
                            blu2 = FormatParsedAmount(flexLavAutonomi.TextMatrix(nRiga, 21), 14)
                            blu3 = FormatParsedAmount(flexLavAutonomi.TextMatrix(nRiga, 22), 14)
                            blu4 = FormatParsedAmount(flexLavAutonomi.TextMatrix(nRiga, 23), 14)
                            blu5 = FormatParsedAmount(flexLavAutonomi.TextMatrix(nRiga, 24), 14)
                            blu6 = FormatParsedAmount(flexLavAutonomi.TextMatrix(nRiga, 25), 14)
                            blu7 = Trim(flexLavAutonomi.TextMatrix(nRiga, 32))
                            blu8 = Trim(flexLavAutonomi.TextMatrix(nRiga, 33))
                            blu9 = Trim(flexLavAutonomi.TextMatrix(nRiga, 34))
                            blu10 = Trim(flexLavAutonomi.TextMatrix(nRiga, 35))
                            blu11 = Trim(flexLavAutonomi.TextMatrix(nRiga, 36))
                            blu12 = FormatParsedAmount(flexLavAutonomi.TextMatrix(nRiga, 37), 14)
                            unico1 = FormatParsedAmount(flexLavAutonomi.TextMatrix(nRiga, 38), 14)
                            unico2 = Trim(flexLavAutonomi.TextMatrix(nRiga, 39))
                            ' unico2 follows the same −1 rule as p_Indenn_Maggior: −1 maps to
                            ' entry 396 and anything else to entry 480.
                            If Val(unico2) = -1 Then
                                unico2 = Resources2.StringTable.GetString2(396)
                            Else
                                unico2 = Resources2.StringTable.GetString2(480)
                            End If
                            unico3 = FormatParsedAmount(flexLavAutonomi.TextMatrix(nRiga, 40), 14)
                            unico4 = FormatParsedAmount(flexLavAutonomi.TextMatrix(nRiga, 41), 14)
                            unico5 = FormatParsedAmount(flexLavAutonomi.TextMatrix(nRiga, 42), 14)
                            unico6 = FormatParsedAmount(flexLavAutonomi.TextMatrix(nRiga, 44), 14)
                            unico7 = FormatParsedAmount(flexLavAutonomi.TextMatrix(nRiga, 45), 14)

                            ' Page 7 is added for every matching row, whether or not page 3 was
                            ' added just before it, and always with False as the second argument.
                            pagina = 7
                            .AddPageImage(pagina, False)

                            ' The formatted row number is spread one character per cell on row 48,
                            ' starting at column 1165 + 33 = 1198 and stepping by 33.
                            For nChar = 1 To Len(quantita_nternar)
                                .DrawPageTextSmall(Mid(quantita_nternar, nChar, 1), True, 20, 11, rwNumRiga7, clNumRiga7 + 33 * nChar)
                            Next

                            ' The code sits at (48, 265) on the same row as the row-number cells;
                            ' the card number goes to (213, 265).
                            .DrawPageTextSmall(CodCapricioso1, True, 20, 11, rwCodFisc7, clCodFisc7)
                            .DrawPageTextSmall(NumerTessera, True, 20, 11, rwNumerTessera, clNumerTessera)

                            .DrawPageTextSmall(AnzianitaServizio, True, 20, 11, rwAnzianitaServizio, clAnzianitaServizio)
                            .DrawPageTextSmall(p_Indenn_Maggior, True, 20, 11, rwIndenn_Maggior, clIndenn_Maggior)

                            ' From here on, the three-column grid fills row by row. FlexFiscale
                            ' and FlexPrevid share row 298 with AnzianitaServizio and
                            ' p_Indenn_Maggior, at columns 675 and 1000.
                            .DrawPageTextSmall(FlexFiscale, True, 20, 11, rwFlexFiscale, clFlexFiscale)
                            .DrawPageTextSmall(FlexPrevid, True, 20, 11, rwFlexPrevid, clFlexPrevid)

                            .DrawPageTextSmall(FlexCodcausale, True, 20, 11, rwFlexCodcausale, clFlexCodcausale)
                            .DrawPageTextSmall(FlexImponibile, True, 20, 11, rwFlexImponibile, clFlexImponibile)
                            .DrawPageTextSmall(Imposta_Trattenuta, True, 20, 11, rwImposta_Trattenuta, clImposta_Trattenuta)
                            .DrawPageTextSmall(FlexDEtrExtraBuono, True, 20, 11, rwFlexDEtrExtraBuono, clFlexDEtrExtraBuono)

                            .DrawPageTextSmall(TT_TB, True, 20, 11, rwTT_TB, clTT_TB)
                            .DrawPageTextSmall(ExstraDetr, True, 20, 11, rwExstraDetr, clExstraDetr)
                            .DrawPageTextSmall(H1, True, 20, 11, rwH1, clH1)
                            .DrawPageTextSmall(H2, True, 20, 11, rwH2, clH2)

                            .DrawPageTextSmall(H3, True, 20, 11, rwH3, clH3)
                            .DrawPageTextSmall(H4, True, 20, 11, rwH4, clH4)

                            .DrawPageTextSmall(H5, True, 20, 11, rwH5, clH5)

                            .DrawPageTextSmall(blu1, True, 20, 11, rwBlu1, clBlu1)

                            .DrawPageTextSmall(blu2, True, 20, 11, rwBlu2, clBlu2)

                            .DrawPageTextSmall(blu3, True, 20, 11, rwBlu3, clBlu3)
                            .DrawPageTextSmall(blu4, True, 20, 11, rwBlu4, clBlu4)

                            .DrawPageTextSmall(blu5, True, 20, 11, rwBlu5, clBlu5)
                            .DrawPageTextSmall(blu6, True, 20, 11, rwBlu6, clBlu6)

                            ' blu7 and onward use rows shifted by scF2TP7 instead of scF1TP7. blu9
                            ' alone uses column 170, left of blu10 on row 943.
                            .DrawPageTextSmall(blu7, True, 20, 11, rwBlu7, clBlu7)
                            .DrawPageTextSmall(blu8, True, 20, 11, rwBlu8, clBlu8)
                            .DrawPageTextSmall(blu9, True, 20, 11, rwBlu9, clBlu9)

                            .DrawPageTextSmall(blu10, True, 20, 11, rwBlu10, clBlu10)
                            .DrawPageTextSmall(blu11, True, 20, 11, rwBlu11, clBlu11)

                            .DrawPageTextSmall(blu12, True, 20, 11, rwBlu12, clBlu12)

                            ' The unico values continue the grid on rows 1023, 1103 and 1188.
                            ' unico2 shows one of the two table entries chosen above, not the raw
                            ' cell.
                            .DrawPageTextSmall(unico1, True, 20, 11, rwUnico1, clUnico1)
                            .DrawPageTextSmall(unico2, True, 20, 11, rwUnico2, clUnico2)

                            .DrawPageTextSmall(unico3, True, 20, 11, rwUnico3, clUnico3)
                            .DrawPageTextSmall(unico4, True, 20, 11, rwUnico4, clUnico4)

                            .DrawPageTextSmall(unico5, True, 20, 11, rwUnico5, clUnico5)
                            .DrawPageTextSmall(unico6, True, 20, 11, rwUnico6, clUnico6)

                            ' unico7 is the last value on page 7, at (1188, 675); the next
                            ' matching row, if any, starts a new page.
                            .DrawPageTextSmall(unico7, True, 20, 11, rwUnico7, clUnico7)

                        End If
                    Next
                End If
            Next
        End With

    End Sub


End Class
End Namespace
