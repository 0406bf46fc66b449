' Fills a printed certification form page by page through a PageViewerForm. The first part is an
' optional cover page built from the form's own text boxes and options. After that, for each
' taxpayer code listed in the flexAnagrafica grid, pages are built from the matching rows of the
' flexLavAutonomi grid. Every value is placed with DrawPageTextSmall at an integer position equal
' to a fixed base plus the shared offsets P1 and P2, and each batch of draws follows an
' AddPageImage call that opens the page it lands on. The two grids are linked only by text:
' trimmed column 0 of flexAnagrafica must equal trimmed column 2 of flexLavAutonomi, and
' FillFieldsFromGridRow runs before the per-row text boxes are read.
Namespace CertificationForms
Partial Friend Class CertificationForm
	Inherits System.Windows.Forms.Form
	
	
	''' <summary>
	''' Builds the whole printout in one pass and returns nothing. Every output goes through pd's
	''' AddPageImage and DrawPageTextSmall, so pd must already be a usable viewer. Page 1 appears
	''' only when chkFrontespizio is checked. Page 3 appears once for each matched autonomous-worker
	''' row numbered 1, and page 7 once for each matched autonomous-worker row. With the cover
	''' unchecked and no matching grid rows, nothing is added to pd.
	''' </summary>
	Private Sub WriteCertificationRecords(ByRef t As Integer, _
                            ByRef pd As PageViewer.PageViewerForm)
        
        ' These values are read once, before any page is drawn and before the grid loop.
        ' CodFiscSubent is also the value drawn on every page 3, so changes that per-row loading
        ' makes to txtCodFiscSubentrante later on do not reach the printout.
        Dim MatricolaInps As String
        Dim CodFiscSostit As String
        Dim CodFiscSubent As String
        
        MatricolaInps = txtEventiEccezionali.Text
        CodFiscSostit = txtCodFiscaleSosti.Text
        CodFiscSubent = txtCodFiscSubentrante.Text
        
        Dim PredSostit As String
        ' Each marker starts empty and is still passed to DrawPageTextSmall below when no option
        ' sets it, so an unchecked option draws an empty string at its position rather than
        ' skipping the call.
        PredSostit = ""
        Dim PredAnnulla As String
        PredAnnulla = ""
        Dim PredSostitImpostCT As String
        PredSostitImpostCT = ""
        Dim TipoPredInvia As String
        TipoPredInvia = ""
        
        ' The two options fill separate markers with the same four-character value. Neither check
        ' clears the other, so whether one or both markers print depends on how the form lets the
        ' options be checked.
        If OptTipologiaAnnulla.Checked = True Then
            PredAnnulla = Chr(129) & Chr(135) & Chr(129) & Chr(129)
        End If
        If OptTipologiaSost.Checked = True Then
            PredSostit = Chr(129) & Chr(135) & Chr(129) & Chr(129)
        End If
        
        '---------------------------------------
        'quadro CT Quadro straordinario
        '---------------------------------------
        Dim CogSostituto As String, NomeSostituto As String
        Dim CodCaricaSostituto As String
        Dim EmailSostituto As String, TelSostituto As String
        Dim CodFiscSocietaSog As String
        Dim CodFiscDichiarante As String
        Dim CognomeSoggCom As String, NomeSoggCom As String
        Dim NumberCertificatoLav As String
        Dim QuadroOrig As String
        Dim CheckComunicazione As String, FirmaComunicazione1 As String, FirmaComunicazione2 As String
        Dim cData As String
        Dim CodFiscIntermediario As String
        Dim FlagPrevidenziale As String
        Dim FlagFirmaIntermediario As String
        Dim FirmaIntermediario As String
        Dim P1 As Integer, P2 As Integer
        
        Dim CodFiscRichiedeCT As String
        Dim TelefonoCT As String, EmailCT As String
        Dim Sez_A_CodEntratel As String
        Dim Sez_B_CodFiscIntermed As String, Sez_B_CodSedeEntratel As String
        Dim Sez_B_Cellulare As String, Sez_B_Email As String
        Dim Sez_B_FirmaSosti As String

        ' Names, contacts and codes for the cover are copied exactly as typed, without trimming,
        ' except the role code handled on the next lines.
        CogSostituto = txtDenominazioneSostituto.Text
        NomeSostituto = txtNomeSostituto.Text
        EmailSostituto = txtEmailSostituto.Text
        TelSostituto = txtTelefonoSostituto.Text
        CodFiscSocietaSog = txtCodFiscaleSoggCom.Text
        ' The role code is trimmed first, and FitRightToWidth is applied only when something is
        ' left. A blank or all-space entry therefore stays an empty string and is never passed to
        ' that helper.
        CodCaricaSostituto = Trim(txtCodCaricaSoggCom.Text)
        If CodCaricaSostituto <> "" Then CodCaricaSostituto = FitRightToWidth(CodCaricaSostituto, 2)
        CodFiscDichiarante = txtCodFiscSocDichiarante.Text
        CognomeSoggCom = txtCognomeSoggCom.Text
        NomeSoggCom = txtNomeSoggCom.Text
        NumberCertificatoLav = txtNumCertLavAutonomo.Text
        QuadroOrig = txtQuadroCT.Text
        
        ' The marker and both signature texts move together. When the box is unchecked all three
        ' become empty, so signature text cannot be printed without its marker, although the
        ' marker can print beside empty signature fields.
        If chkFirmaComunicazione.CheckState = CheckState.Checked Then
            CheckComunicazione = Chr(129) & Chr(135) & Chr(129) & Chr(129)
            FirmaComunicazione1 = txtFirmaComunicazione1.Text
            FirmaComunicazione2 = txtFirmaComunicazione2.Text
        Else
            CheckComunicazione = ""
            FirmaComunicazione1 = ""
            FirmaComunicazione2 = ""
        End If
        
        ' At drawing time this code decides whether the whole intermediary block of four values
        ' prints. It is tested after trimming, so spaces alone count as absent.
        CodFiscIntermediario = txtCodFiscaleIntermediario.Text
        
        '----------------------------
        'quadro frontespizio ---------
        '-------------------------
        If OptPredSostituto.Checked = True Then
            ' These two markers use a different four-character value from the checkbox markers
            ' above. Like those, each stays empty unless its own option is checked, and each is
            ' drawn only inside the intermediary block.
            PredSostitImpostCT = Chr(201) & Chr(130) & Chr(131) & Chr(129)
        End If
        If OptPredInvia.Checked = True Then
            TipoPredInvia = Chr(202) & Chr(130) & Chr(131) & Chr(129)
        End If
        
        ' Same all-or-nothing pairing as the communication signature: the flag and the signature
        ' text are either both filled or both empty, depending only on chkFirmaIntermediario.
        If chkFirmaIntermediario.CheckState = CheckState.Checked Then
            FlagFirmaIntermediario = Chr(129) & Chr(135) & Chr(129) & Chr(129)
            FirmaIntermediario = txtFirmaIntermediario.Text
        Else
            FlagFirmaIntermediario = ""
            FirmaIntermediario = ""
        End If
        
        '----------------------------------------
        cData = Mid$(txtDataImpegno.Text, 1, 2) & Chr(130) & Mid$(txtDataImpegno.Text, 4, 2) & Chr(130) & Mid$(txtDataImpegno.Text, 7, 4)
        FlagPrevidenziale = ""
        
        CodFiscRichiedeCT = txtCodFiscRichiede_CT.Text
        TelefonoCT = txtTelefono_CT.Text
        EmailCT = txtEmail_CT.Text
        Sez_A_CodEntratel = txtSez_A_CodEntratel.Text
        If optSezA_Fisconline.Checked = True Then
            FlagPrevidenziale = Chr(129) & Chr(135) & Chr(129) & Chr(129)
        End If
        
        Sez_B_CodFiscIntermed = txtSez_B_CodFiscIntermed.Text
        Sez_B_CodSedeEntratel = txtSez_B_CodSedeEntratel.Text
        Sez_B_Cellulare = txtSez_B_Cellulare.Text
        Sez_B_Email = txtSez_B_Email.Text
        Sez_B_FirmaSosti = txtSez_B_FirmaSosti.Text
        
        '-----------------------
        
        '--------------------------
        Dim Daticonguaglio As String
        
        ' Daticonguaglio is drawn on the cover but is only ever assigned this empty string, so its
        ' position receives empty text.
        Daticonguaglio = ""
        
        ' P1 and P2 are added to every base coordinate in this method, on the cover and on the
        ' grid pages alike, so changing one of them shifts the whole printout uniformly. With P1 =
        ' -2, each x ends up two units below its base value, and with P2 = 0 each y is left
        ' unchanged.
        P1 = -2 'SPOSTAMENTO ORIZZONTALE
        P2 = 0  'SPOSTAMENTO VERTICALE
        
        Dim xcstep1 As Integer
        ' This is the start of the per-character column for CodFiscSostitQss: x = 230 + (-2) = 228
        ' and y = 711 + 0 = 711. The drawing loop adds 33 per character, so the first character
        ' sits at y 744.
        xcstep1 = CInt(230 + P1)
        Dim ycstep1 As Integer
        ycstep1 = CInt(711 + P2)
        
        '-----------------------------
        Dim xCU As Integer, yCU As Integer
        ' A position's name is not a reliable guide to what is drawn there. Placement is decided
        ' only by which x, y pair each DrawPageTextSmall call receives, so trace the call that
        ' uses a pair before moving it.
        xCU = CInt(40 + P1)
        yCU = CInt(430 + P2)
        Dim xCodAnn As Integer, yCodAnn As Integer
        xCodAnn = CInt(310 + P1)
        yCodAnn = CInt(390 + P2)
        Dim xCodSost As Integer, yCodSost As Integer
        xCodSost = CInt(310 + P1)
        yCodSost = CInt(770 + P2)
        
        Dim xEventEcc As Integer, yEventEcc As Integer
        xEventEcc = CInt(310 + P1)
        yEventEcc = CInt(1070 + P2)
        
        Dim xCodFiscSociSost As Integer, yCodFiscSociSost As Integer
        xCodFiscSociSost = CInt(395 + P1)
        yCodFiscSociSost = CInt(250 + P2)
        Dim xDenominazione As Integer, yDenominazione As Integer
        xDenominazione = CInt(475 + P1)
        yDenominazione = CInt(250 + P2)
        Dim xNome As Integer, yNome As Integer
        xNome = CInt(475 + P1)
        yNome = CInt(790 + P2)
        
        Dim xTelSostituto As Integer, yTelSostituto As Integer
        xTelSostituto = CInt(555 + P1)
        yTelSostituto = CInt(250 + P2)
        
        Dim xMailSostituto As Integer, yMailSostituto As Integer
        xMailSostituto = CInt(555 + P1)
        yMailSostituto = CInt(560 + P2)
        
        
        Dim xCodFiscDich As Integer, yCodFiscDich As Integer
        xCodFiscDich = CInt(640 + P1)
        yCodFiscDich = CInt(250 + P2)
        Dim xCodFiscSoggComunicaz As Integer, yCodFiscSoggComunicaz As Integer
        xCodFiscSoggComunicaz = CInt(640 + P1)
        yCodFiscSoggComunicaz = CInt(745 + P2)
        Dim xCognomeSoggCom As Integer, yCognomeSoggCom As Integer
        xCognomeSoggCom = CInt(640 + P1)
        yCognomeSoggCom = CInt(870 + P2)
        
        '-------------------------------
        Dim xCodiceAttiv As Integer, yCodiceAttiv As Integer
        xCodiceAttiv = CInt(700 + P1)
        yCodiceAttiv = CInt(130 + P2)
        '----------------------------------
        
        Dim xNumberCertLAv As Integer, yNumberCertLav As Integer
        xNumberCertLAv = CInt(715 + P1)
        yNumberCertLav = CInt(250 + P2)
        Dim xCodFiscoFirma As Integer, yCodFiscFirma As Integer
        xCodFiscoFirma = CInt(715 + P1)
        yCodFiscFirma = CInt(790 + P2)
        
        Dim xQuadroOrig As Integer, yQuadroOrig As Integer
        xQuadroOrig = CInt(795 + P1)
        yQuadroOrig = CInt(290 + P2)
        Dim xQuadroOrig1 As Integer, yQuadroOrig1 As Integer
        xQuadroOrig1 = CInt(795 + P1)
        yQuadroOrig1 = CInt(560 + P2)
        
        Dim xCheckComunicaz As Integer, yCheckComunica As Integer
        xCheckComunicaz = CInt(765 + P1)
        yCheckComunica = CInt(820 + P2)
        Dim xFirmComunica As Integer, yFirmComunica As Integer
        xFirmComunica = CInt(785 + P1)
        yFirmComunica = CInt(820 + P2)
        
        
        Dim xCognomeFirmComunica As Integer, yCogFirmaComunica As Integer
        xCognomeFirmComunica = CInt(805 + P1)
        yCogFirmaComunica = CInt(820 + P2)
        Dim xNomeFirmaComunica As Integer, yNomeFirmaComunica As Integer
        xNomeFirmaComunica = CInt(880 + P1)
        yNomeFirmaComunica = CInt(440 + P2)
        
        Dim xNomeIntermed As Integer, yNomeIntermed As Integer
        xNomeIntermed = CInt(935 + P1)
        yNomeIntermed = CInt(1210 + P2)
        Dim xCodFiscIntermed As Integer, yCodFiscIntemed As Integer
        xCodFiscIntermed = CInt(990 + P1)
        yCodFiscIntemed = CInt(150 + P2)
        
        Dim xPredComm As Integer, yPredComm As Integer
        xPredComm = CInt(990 + P1)
        yPredComm = CInt(380 + P2)
        Dim xPredIntermed As Integer, yPredIntermed As Integer
        xPredIntermed = CInt(980 + P1)
        yPredIntermed = CInt(820 + P2)
        
        Dim xPredEntrate As Integer, yPredEntrate As Integer
        xPredEntrate = CInt(1000 + P1)
        yPredEntrate = CInt(820 + P2)
        Dim xCheckNonResid As Integer, yCheckNonResid As Integer
        xCheckNonResid = CInt(170 + P1)
        yCheckNonResid = CInt(110 + P2)
        
        
        'Firme Sottoscrizione
        '--------------------------
        Dim xDataFirma As Integer, yDataFirma As Integer
        xDataFirma = CInt(200 + P1)
        yDataFirma = CInt(250 + P2)
        Dim xDataFirma1 As Integer, yDataFirma1 As Integer
        xDataFirma1 = CInt(200 + P1)
        yDataFirma1 = CInt(280 + P2)
        Dim xFirmaSostit As Integer, yFirmaSostit As Integer
        xFirmaSostit = CInt(270 + P1)
        yFirmaSostit = CInt(255 + P2)
        Dim xFirmaSostit1 As Integer, yFirmaSostit1 As Integer
        xFirmaSostit1 = CInt(270 + P1)
        yFirmaSostit1 = CInt(470 + P2)
        Dim xDataIntermedFiscale As Integer, yDataIntermedFiscale As Integer
        xDataIntermedFiscale = CInt(325 + P1)
        yDataIntermedFiscale = CInt(295 + P2)
        Dim xfirmIntermedFiscale As Integer, yFirmIntermedfiscale As Integer
        xfirmIntermedFiscale = CInt(325 + P1)
        yFirmIntermedfiscale = CInt(480 + P2)
        Dim xfirmIntermedFiscale1 As Integer, yFirmIntermedfiscale1 As Integer
        xfirmIntermedFiscale1 = CInt(360 + P1)
        yFirmIntermedfiscale1 = CInt(125 + P2)
        
        Dim xCodFiscIntermedEntr As Integer, yCodFiscIntermedEntr As Integer
        xCodFiscIntermedEntr = CInt(360 + P1)
        yCodFiscIntermedEntr = CInt(280 + P2)
        Dim xCodFiscIntermedEntr1 As Integer, yCodFiscIntermedEntr1 As Integer
        xCodFiscIntermedEntr1 = CInt(430 + P1)
        yCodFiscIntermedEntr1 = CInt(360 + P2)
        
        Dim xTelEntr As Integer, yTelEntr As Integer
        xTelEntr = CInt(50 + P1)
        yTelEntr = CInt(265 + P2)
        Dim xCellul As Integer, yCellul As Integer
        xCellul = CInt(50 + P1)
        yCellul = CInt(1165 + P2)
        Dim h As Integer
        ' h is an extra horizontal shift shared by xEmailEntr, xFirmaIntermed and xFirmIntermed1
        ' to xFirmIntermed20 on the autonomous-worker page. At 0 it leaves them on their base
        ' values, and raising it moves that whole group together.
        h = 0
        Dim xEmailEntr  As Integer, yEmailEntr As Integer
        xEmailEntr = CInt(215 + P1) + h
        yEmailEntr = CInt(265 + P2)
        Dim xFirmaIntermed As Integer, yFirmaIntermed As Integer
        xFirmaIntermed = CInt(300 + P1) + h
        yFirmaIntermed = CInt(340 + P2)
        'Complemento
        Dim xFirmIntermed1 As Integer, yFirmIntermed1 As Integer
        ' The autonomous-worker page is laid out as a grid. Base x steps through 300, 380, 465,
        ' 545, 625, 705, 785, 865, 945, 1025, 1105 and 1190, and y mostly uses the slots 340, 675
        ' and 1000, with a few positions at 265 and 170. Example: xFirmIntermed5 = 380 + (-2) + 0
        ' = 378, with y = 340 + 0 = 340.
        xFirmIntermed1 = CInt(300 + P1) + h
        yFirmIntermed1 = CInt(485 + P2)
        Dim xFirmIntermed2 As Integer, yFirmIntermed2 As Integer
        xFirmIntermed2 = CInt(300 + P1) + h
        yFirmIntermed2 = CInt(675 + P2)
        Dim xFirmIntermed3 As Integer, yFirmIntermed3 As Integer
        xFirmIntermed3 = CInt(300 + P1) + h
        yFirmIntermed3 = CInt(1000 + P2)
        Dim xFirmIntermed4 As Integer, yFirmIntermed4 As Integer
        xFirmIntermed4 = CInt(380 + P1) + h
        yFirmIntermed4 = CInt(265 + P2)
        Dim xFirmIntermed5 As Integer, yFirmIntermed5 As Integer
        xFirmIntermed5 = CInt(380 + P1) + h
        yFirmIntermed5 = CInt(340 + P2)
        Dim xFirmIntermed6 As Integer, yFirmIntermed6 As Integer
        xFirmIntermed6 = CInt(380 + P1) + h
        yFirmIntermed6 = CInt(675 + P2)
        Dim xFirmIntermed7 As Integer, yFirmIntermed7 As Integer
        xFirmIntermed7 = CInt(380 + P1) + h
        yFirmIntermed7 = CInt(1000 + P2)
        Dim xFirmIntermed8 As Integer, yFirmIntermed8 As Integer
        xFirmIntermed8 = CInt(465 + P1) + h
        yFirmIntermed8 = CInt(340 + P2)
        Dim xFirmIntermed9 As Integer, yFirmIntermed9 As Integer
        xFirmIntermed9 = CInt(465 + P1) + h
        yFirmIntermed9 = CInt(675 + P2)
        Dim xFirmIntermed10 As Integer, yFirmIntermed10 As Integer
        xFirmIntermed10 = CInt(465 + P1) + h
        yFirmIntermed10 = CInt(1000 + P2)
        Dim xFirmIntermed11 As Integer, yFirmIntermed11 As Integer
        xFirmIntermed11 = CInt(545 + P1) + h
        yFirmIntermed11 = CInt(340 + P2)
        Dim xFirmIntermed12 As Integer, yFirmIntermed12 As Integer
        xFirmIntermed12 = CInt(545 + P1) + h
        yFirmIntermed12 = CInt(675 + P2)
        Dim xFirmIntermed13 As Integer, yFirmIntermed13 As Integer
        xFirmIntermed13 = CInt(545 + P1) + h
        yFirmIntermed13 = CInt(1000 + P2)
        Dim xFirmIntermed14 As Integer, yFirmIntermed14 As Integer
        xFirmIntermed14 = CInt(625 + P1) + h
        yFirmIntermed14 = CInt(340 + P2)
        Dim xFirmIntermed15 As Integer, yFirmIntermed15 As Integer
        xFirmIntermed15 = CInt(625 + P1) + h
        yFirmIntermed15 = CInt(675 + P2)
        Dim xFirmIntermed16 As Integer, yFirmIntermed16 As Integer
        xFirmIntermed16 = CInt(625 + P1) + h
        yFirmIntermed16 = CInt(1000 + P2)
        Dim xFirmIntermed17 As Integer, yFirmIntermed17 As Integer
        xFirmIntermed17 = CInt(705 + P1) + h
        yFirmIntermed17 = CInt(340 + P2)
        Dim xFirmIntermed18 As Integer, yFirmIntermed18 As Integer
        xFirmIntermed18 = CInt(705 + P1) + h
        yFirmIntermed18 = CInt(675 + P2)
        Dim xFirmIntermed19 As Integer, yFirmIntermed19 As Integer
        xFirmIntermed19 = CInt(705 + P1) + h
        yFirmIntermed19 = CInt(1000 + P2)
        Dim xFirmIntermed20 As Integer, yFirmIntermed20 As Integer
        xFirmIntermed20 = CInt(785 + P1) + h
        yFirmIntermed20 = CInt(340 + P2)
        ' h2 is not assigned anywhere in the method, so it keeps the Integer default of 0. It
        ' shifts xFirmIntermed21 to xFirmIntermed33 separately from h, so the later part of the
        ' grid can be moved without touching the earlier part.
        Dim h2 As Integer
        Dim xFirmIntermed21 As Integer, yFirmIntermed21 As Integer
        xFirmIntermed21 = CInt(865 + P1) + h2
        yFirmIntermed21 = CInt(340 + P2)
        Dim xFirmIntermed22 As Integer, yFirmIntermed22 As Integer
        xFirmIntermed22 = CInt(865 + P1) + h2
        yFirmIntermed22 = CInt(675 + P2)
        Dim xFirmIntermed23 As Integer, yFirmIntermed23 As Integer
        xFirmIntermed23 = CInt(945 + P1) + h2
        yFirmIntermed23 = CInt(170 + P2)
        Dim xFirmIntermed24 As Integer, yFirmIntermed24 As Integer
        xFirmIntermed24 = CInt(945 + P1) + h2
        yFirmIntermed24 = CInt(340 + P2)
        Dim xFirmIntermed25 As Integer, yFirmIntermed25 As Integer
        xFirmIntermed25 = CInt(945 + P1) + h2
        yFirmIntermed25 = CInt(675 + P2)
        Dim xFirmIntermed26 As Integer, yFirmIntermed26 As Integer
        xFirmIntermed26 = CInt(1025 + P1) + h2
        yFirmIntermed26 = CInt(340 + P2)
        Dim xFirmIntermed27 As Integer, yFirmIntermed27 As Integer
        xFirmIntermed27 = CInt(1025 + P1) + h2
        yFirmIntermed27 = CInt(675 + P2)
        Dim xFirmIntermed28 As Integer, yFirmIntermed28 As Integer
        xFirmIntermed28 = CInt(1025 + P1) + h2
        yFirmIntermed28 = CInt(1000 + P2)
        Dim xFirmIntermed29 As Integer, yFirmIntermed29 As Integer
        xFirmIntermed29 = CInt(1105 + P1) + h2
        yFirmIntermed29 = CInt(340 + P2)
        Dim xFirmIntermed30 As Integer, yFirmIntermed30 As Integer
        xFirmIntermed30 = CInt(1105 + P1) + h2
        yFirmIntermed30 = CInt(675 + P2)
        Dim xFirmIntermed31 As Integer, yFirmIntermed31 As Integer
        xFirmIntermed31 = CInt(1105 + P1) + h2
        yFirmIntermed31 = CInt(1000 + P2)
        Dim xFirmIntermed32 As Integer, yFirmIntermed32 As Integer
        xFirmIntermed32 = CInt(1190 + P1) + h2
        yFirmIntermed32 = CInt(340 + P2)
        Dim xFirmIntermed33 As Integer, yFirmIntermed33 As Integer
        xFirmIntermed33 = CInt(1190 + P1) + h2
        yFirmIntermed33 = CInt(675 + P2)
        '-------------------------fine complemento firme intermediari
        Dim CodFiscSostitQss As String
        Dim pagina As Integer
        ' n is reused as the 1-based character index of every per-character loop in the method.
        ' Each loop resets it, so no value carries from one loop to the next.
        Dim n As Integer
        
        '-----------------------------------------------
        
        CodFiscSostitQss = txtCodFiscaleSosti.Text
        ' The cover page is optional. When it is skipped, the page-3 call for the first
        ' flexLavAutonomi row passes True as the second argument of AddPageImage instead of False;
        ' see the grid loop.
        If chkFrontespizio.Checked = True Then
            pagina = 1
            With pd
                ' Page 1 is opened before any of its draws. The With block sends every call below
                ' to this same pd, so the draws land on the page just added.
                .AddPageImage(pagina, False)
                '------------------------
                ' Codice fiscale---------
                '-----------------------
                For n = 1 To Len(CodFiscSostitQss)
                    ' Each character of the substitute's code is drawn separately at the same x,
                    ' moving 33 units along y per character. With 16 characters the last one lands
                    ' at 711 + 33 * 16 = 1239. An empty code makes Len return 0, so this loop
                    ' draws nothing.
                    .DrawPageTextSmall(Mid$(CodFiscSostitQss, n, 1), , , , xcstep1, ycstep1 + 33 * n)
                Next
                ' The two markers share x = 310 + (-2) = 308 and sit at y 390 and 770. An empty
                ' marker leaves its spot blank.
                .DrawPageTextSmall(PredAnnulla, , , , xCodAnn, yCodAnn)
                .DrawPageTextSmall(PredSostit, , , , xCodSost, yCodSost)
                .DrawPageTextSmall(MatricolaInps, , , , xEventEcc, yEventEcc)
                ' CodFiscSostit comes from the same text box that fed the per-character loop
                ' above, so that code is printed twice: once spread out character by character and
                ' once as a whole string at 393, 250.
                .DrawPageTextSmall(CodFiscSostit, , , , xCodFiscSociSost, yCodFiscSociSost)
                
                .DrawPageTextSmall(CogSostituto, , , , xDenominazione, yDenominazione)
                .DrawPageTextSmall(NomeSostituto, , , , xNome, yNome)
                .DrawPageTextSmall(EmailSostituto, , , , xMailSostituto, yMailSostituto)
                .DrawPageTextSmall(TelSostituto, , , , xTelSostituto, yTelSostituto)
                
                ' CodFiscDichiarante is spread one character per step from the position named for
                ' CognomeSoggCom: x = 638, with the first character at y = 870 + 33 = 903 and each
                ' next one 33 further.
                For n = 1 To Len(CodFiscDichiarante)
                    .DrawPageTextSmall(Mid$(CodFiscDichiarante, n, 1), , , , xCognomeSoggCom, yCognomeSoggCom + 33 * n)
                Next
                ' The company code and the role code print only as a pair, and only when the
                ' company code has non-space content. A role code typed without a company code is
                ' not shown.
                If Trim(CodFiscSocietaSog) <> "" Then
                    .DrawPageTextSmall(CodFiscSocietaSog, , , , xCodFiscDich, yCodFiscDich)
                    .DrawPageTextSmall(CodCaricaSostituto, , , , xCodFiscSoggComunicaz, yCodFiscSoggComunicaz)
                End If
                .DrawPageTextSmall(CognomeSoggCom, , , , xNumberCertLAv, yNumberCertLav)
                .DrawPageTextSmall(NomeSoggCom, , , , xCodFiscoFirma, yCodFiscFirma)
                .DrawPageTextSmall(Daticonguaglio, , , , xCodiceAttiv, yCodiceAttiv)
                .DrawPageTextSmall(NumberCertificatoLav, , , , xQuadroOrig, yQuadroOrig)
                .DrawPageTextSmall(QuadroOrig, , , , xQuadroOrig1, yQuadroOrig1)
                ' The marker and the two signature parts share y 820 and sit at x 763, 783 and 803
                ' after P1, so they are 20 units apart along x.
                .DrawPageTextSmall(CheckComunicazione, , , , xCheckComunicaz, yCheckComunica)
                .DrawPageTextSmall(FirmaComunicazione1, , , , xFirmComunica, yFirmComunica)
                .DrawPageTextSmall(FirmaComunicazione2, , , , xCognomeFirmComunica, yCogFirmaComunica)
                
                '-----------------------------------------
                
                
                If Trim(CodFiscIntermediario) <> "" Then
                    ' Inside this block are the intermediary code, the two option markers and
                    ' cData. All of them are skipped when the intermediary code is blank, so in
                    ' that case the two options and the commitment date have no effect on the
                    ' printout.
                    .DrawPageTextSmall(CodFiscIntermediario, , , , xNomeFirmaComunica, yNomeFirmaComunica)
                    .DrawPageTextSmall(PredSostitImpostCT, , , , xNomeIntermed, yNomeIntermed)
                    .DrawPageTextSmall(TipoPredInvia, , , , xCodFiscIntermed, yCodFiscIntemed)
                    ' cData was built from characters 1–2, 4–5 and 7–10 of txtDataImpegno, with
                    ' Chr(130) inserted where positions 3 and 6 were. Shorter text gives shorter
                    ' pieces from Mid$, and an empty box gives just the two Chr(130) characters.
                    .DrawPageTextSmall(cData, , , , xPredComm, yPredComm)
                End If
                '-----------------------------------
                
                For n = 1 To Len(cData)
                Next
                '-----------------------------------------------------
                ' firma Soggeto rappresentante
                '-------------------------------------------
                .DrawPageTextSmall(FlagFirmaIntermediario, , , , xPredIntermed, yPredIntermed)
                ' These two draws sit outside both inner conditions, so they run whenever the
                ' cover prints. Their text is empty when chkFirmaIntermediario is unchecked.
                .DrawPageTextSmall(FirmaIntermediario, , , , xPredEntrate, yPredEntrate)
            End With
        End If 'fine quadro stamapa quadro straordiario
        
        '----------------------------------------------
        'fine quadro straordinario
        '--------------------------
        Dim i As Integer, J As Integer
        ' In VB.NET, a list such as "Dim a, b As String" gives every listed name the String type,
        ' so all the per-row fields declared here are strings. They are reassigned on each
        ' anagrafica row that passes the blank-code check.
        Dim CodFiscDate As String
        Dim Annoanagrafe, CodFiscLavor, CogLavor, NomeLavor, ComuneLavor, ProvIncolLavor, CAPLavor, IndirLavor As String
        Dim TelLavor, EmailLavor, CodiceAttivLav, CodSedeLavor As String
        Dim CODFiscDip, CogDip, NomeDip, Sesso_DIP, DataDiNascDip, ComuneNascDip, ProvNascDip As String
        Dim catparticolari, EventiEcc, CasiEsclusione, StatoEstero As String
        Dim ComFiscalePre, ProvFiscPre, CodComunePre, FusComFiscalePre As String
        Dim ComFiscal, ProvComFiscal, CodComuneFiscal, FusComFiscal As String
        Dim CodiceFiscRappANA, CodIdFiscEstero, LocalitaEstera, IndirizzoEstero, CodStatoEst As String
        Dim DataFirmaSost, eFirmaDelSostituto, FirmaDelSostituto1, FirmaDelSostituto2 As String
        Dim NonResidentiShumacker As String
        Dim CodFiscLAD As String
        Dim NumLAD As Integer
        Dim SecondaPagMod_uguale As Boolean
        Dim CodNumLAD, De, ANr, PP As String
        Dim q1, q2, q3, q4, q5, q6, q7, q8, q9, q10, q11, q12, q13, q14, q15, q16 As String
        Dim q17, q18, q19, q20, q21, q22, q23, q24, q25, q26, q27, q28, q29, q30, q31, q32 As String
        '-------------------------------------
        With pd
            ' This is the outer pass over flexAnagrafica, with a zero-based row index. Rows whose
            ' column 0 is blank after trimming are skipped entirely, together with any
            ' autonomous-worker pages that would match them.
            For i = 0 To flexAnagrafica.RowCount - 1
                CodFiscDate = Trim(flexAnagrafica.TextMatrix(i, 0))
                If CodFiscDate <> "" Then
                    ' FillFieldsFromGridRow(i) runs before any text box is read in this iteration.
                    ' The employer and employee fields below therefore come from whatever state it
                    ' leaves in the controls for row i, and the reads must stay after this call.
                    Call FillFieldsFromGridRow(i)
                    Dim xAnnoCU As Integer, yAnnoCU As Integer
                    ' These page-3 positions depend only on P1 and P2, so they are identical on
                    ' every row. Example: the year goes to x = 150 + (-2) = 148, y = 1065.
                    xAnnoCU = CInt(150 + P1)
                    yAnnoCU = CInt(1065 + P2)
                    
                    Dim xCodFiscLav As Integer, yCodFiscLav As Integer
                    xCodFiscLav = CInt(340 + P1)
                    yCodFiscLav = CInt(280 + P2)
                    Dim xCognomeLav As Integer, yCognomeLav As Integer
                    xCognomeLav = CInt(340 + P1)
                    yCognomeLav = CInt(590 + P2)
                    Dim xNomeLav As Integer, yNomeLav As Integer
                    xNomeLav = CInt(340 + P1)
                    yNomeLav = CInt(980 + P2)
                    
                    Dim xComuneLav As Integer, yComuneLav As Integer
                    xComuneLav = CInt(420 + P1)
                    yComuneLav = CInt(270 + P2)
                    Dim xProvLav As Integer, yProvLav As Integer
                    xProvLav = CInt(420 + P1)
                    yProvLav = CInt(700 + P2)
                    
                    Dim xCAPLav As Integer, yCAPLav As Integer
                    xCAPLav = CInt(420 + P1)
                    yCAPLav = CInt(775 + P2)
                    Dim xIndirLav As Integer, yIndirLav As Integer
                    xIndirLav = CInt(420 + P1)
                    yIndirLav = CInt(885 + P2)
                    
                    Dim xTelLav As Integer, yTelLav As Integer
                    xTelLav = CInt(505 + P1)
                    yTelLav = CInt(280 + P2)
                    Dim xEmailLav As Integer, yEmailLav As Integer
                    xEmailLav = CInt(505 + P1)
                    yEmailLav = CInt(590 + P2)
                    Dim xCodAttivLav As Integer, yCodAttivLav As Integer
                    xCodAttivLav = CInt(505 + P1)
                    yCodAttivLav = CInt(1050 + P2)
                    Dim xCodSedeLav As Integer, yCodSedeLav As Integer
                    xCodSedeLav = CInt(505 + P1)
                    yCodSedeLav = CInt(1160 + P2)
                    Dim xCodFiscSubent As Integer, yCodFiscSubent As Integer
                    xCodFiscSubent = CInt(580 + P1)
                    yCodFiscSubent = CInt(280 + P2)
                    Dim xCodFiscDip As Integer, yCodFiscDip As Integer
                    xCodFiscDip = CInt(665 + P1)
                    yCodFiscDip = CInt(280 + P2)
                    Dim xCognomeDip As Integer, yCognomeDip As Integer
                    xCognomeDip = CInt(665 + P1)
                    yCognomeDip = CInt(590 + P2)
                    Dim xNomeDip As Integer, yNomeDip As Integer
                    xNomeDip = CInt(665 + P1)
                    yNomeDip = CInt(980 + P2)
                    Dim xSessoDip As Integer, ySessoDip As Integer
                    xSessoDip = CInt(750 + P1)
                    ySessoDip = CInt(275 + P2)
                    Dim xDataNascDip As Integer, yDataNascDip As Integer
                    xDataNascDip = CInt(750 + P1)
                    yDataNascDip = CInt(320 + P2)
                    Dim xComuneNascDip As Integer, yComuneNascDip As Integer
                    xComuneNascDip = CInt(750 + P1)
                    yComuneNascDip = CInt(530 + P2)
                    Dim xProvNascDip As Integer, yProvNascDip As Integer
                    xProvNascDip = CInt(750 + P1)
                    yProvNascDip = CInt(810 + P2)
                    Dim xCatPartic As Integer, yCatPartic As Integer
                    xCatPartic = CInt(750 + P1)
                    yCatPartic = CInt(900 + P2)
                    Dim xEventiEccDip As Integer, yEventiEccDip As Integer
                    xEventiEccDip = CInt(750 + P1)
                    yEventiEccDip = CInt(990 + P2)
                    Dim xCasiEscl As Integer, yCasiEscl As Integer
                    xCasiEscl = CInt(750 + P1)
                    yCasiEscl = CInt(1080 + P2)
                    Dim xStatoEstero As Integer, yStatoEstero As Integer
                    xStatoEstero = CInt(750 + P1)
                    yStatoEstero = CInt(1170 + P2)
                    Dim xComFiscPre As Integer, yComFiscPre As Integer
                    xComFiscPre = CInt(830 + P1)
                    yComFiscPre = CInt(280 + P2)
                    Dim xProvFiscPre As Integer, yProvFiscPre As Integer
                    xProvFiscPre = CInt(830 + P1)
                    yProvFiscPre = CInt(970 + P2)
                    Dim xCodComPre As Integer, yCodComPre As Integer
                    xCodComPre = CInt(830 + P1)
                    yCodComPre = CInt(1050 + P2)
                    Dim xFusComPre As Integer, yFusComPre As Integer
                    xFusComPre = CInt(830 + P1)
                    yFusComPre = CInt(1170 + P2)
                    Dim xComFiscPost As Integer, yComFiscPost As Integer
                    xComFiscPost = CInt(910 + P1)
                    yComFiscPost = CInt(280 + P2)
                    Dim xProvFiscPost As Integer, yProvFiscPost As Integer
                    xProvFiscPost = CInt(910 + P1)
                    yProvFiscPost = CInt(970 + P2)
                    Dim xCodComPost As Integer, yCodComPost As Integer
                    xCodComPost = CInt(910 + P1)
                    yCodComPost = CInt(1050 + P2)
                    Dim xFusComPost As Integer, yFusComPost As Integer
                    xFusComPost = CInt(910 + P1)
                    yFusComPost = CInt(1170 + P2)
                    Dim xCodFiscRapp As Integer, yCodFiscRapp As Integer
                    xCodFiscRapp = CInt(990 + P1)
                    yCodFiscRapp = CInt(280 + P2)
                    Dim xCodIdEstero As Integer, yCodIdEstero As Integer
                    xCodIdEstero = CInt(1070 + P1)
                    yCodIdEstero = CInt(280 + P2)
                    Dim xLocEstera As Integer, yLocEstera As Integer
                    xLocEstera = CInt(1070 + P1)
                    yLocEstera = CInt(580 + P2)
                    Dim xIndirEstero As Integer, yIndirEstero As Integer
                    xIndirEstero = CInt(1150 + P1)
                    yIndirEstero = CInt(280 + P2)
                    Dim xNonResid As Integer, yNonResid As Integer
                    xNonResid = CInt(1150 + P1)
                    yNonResid = CInt(1040 + P2)
                    Dim xCodStatoEst As Integer, yCodStatoEst As Integer
                    xCodStatoEst = CInt(1150 + P1)
                    yCodStatoEst = CInt(1170 + P2)
                    Dim xDataFirmaSost As Integer, yDataFirmaSost As Integer
                    xDataFirmaSost = CInt(1240 + P1)
                    yDataFirmaSost = CInt(280 + P2)
                    Dim xFlagFirmaSost As Integer, yFlagFirmaSost As Integer
                    xFlagFirmaSost = CInt(1240 + P1)
                    yFlagFirmaSost = CInt(500 + P2)
                    Dim xFirmaSost1 As Integer, yFirmaSost1 As Integer
                    xFirmaSost1 = CInt(1220 + P1)
                    yFirmaSost1 = CInt(580 + P2)
                    Dim xFirmaSost2 As Integer, yFirmaSost2 As Integer
                    xFirmaSost2 = CInt(1240 + P1)
                    yFirmaSost2 = CInt(580 + P2)
                    
                    '-----------------------------------------------
                    'Lavoratori Dipendenti---------------------------
                    
                    Annoanagrafe = txtAnnoCU.Text
                    ' Employer fields are copied from the text boxes without trimming or checks,
                    ' so blank boxes print as empty strings.
                    CodFiscLavor = txtCodFisc_DatLav.Text
                    CogLavor = txtCognome_DatLav.Text
                    NomeLavor = txtNome_DatLav.Text
                    ComuneLavor = txtComune_DatLav.Text
                    ProvIncolLavor = txtProv_DatLav.Text
                    CAPLavor = txtCAP_DatLav.Text
                    IndirLavor = txtIndirizzo_DatLav.Text
                    TelLavor = txtTelefono_DatLav.Text
                    EmailLavor = txtEmail_DatLav.Text
                    CodiceAttivLav = txtCodAttiv_DatLav.Text
                    CodSedeLavor = txtCodSede_DatLav.Text
                    '-------------------------------
                    'quadro  dipendente
                    '-------------------------------
                    CODFiscDip = txtCodFisc_Dipende.Text
                    CogDip = txtCognome_Dipende.Text
                    NomeDip = txtNome_Dipende.Text
                    ' Birth details print only for a code of full length. If the trimmed employee
                    ' code has fewer than 16 characters, sex, birth date, birth town and province
                    ' are all blanked whatever the controls hold. Sixteen or more characters takes
                    ' the else branch.
                    If Len(Trim(CODFiscDip)) < 16 Then
                        Sesso_DIP = ""
                        DataDiNascDip = ""
                        ComuneNascDip = ""
                        ProvNascDip = ""
                    Else
                        ' Sex is a single character decided by the male option alone. Any state
                        ' other than that option being checked, including no choice at all,
                        ' selects the Chr(130) value.
                        If OptionMaschio_Dipende.Checked = True Then
                            Sesso_DIP = Chr(88)
                        Else
                            Sesso_DIP = Chr(130)
                        End If
                        ' This uses the same slicing as cData (characters 1–2, 4–5 and 7–10), but
                        ' the first separator is Chr(131) and the second Chr(130). DataFirmaSost
                        ' below uses the same pair of separators.
                        DataDiNascDip = Mid$(txtNatoIl_Dipende.Text, 1, 2) & Chr(131) & Mid$(txtNatoIl_Dipende.Text, 4, 2) & Chr(130) & Mid$(txtNatoIl_Dipende.Text, 7, 4)
                        ComuneNascDip = txtComuneNasc_Dipende.Text
                        ProvNascDip = txtProvNasc_Dipende.Text
                    End If
                    
                    catparticolari = txtCatParticolari.Text
                    EventiEcc = txtEventiEcc.Text
                    CasiEsclusione = txtCasiEsclusione.Text
                    StatoEstero = txtStatoEstero.Text
                    
                    ComFiscalePre = txtComuneFiscalePre_Dipende.Text
                    ProvFiscPre = txtProvFiscPre_Dipende.Text
                    CodComunePre = txtCodComunePre_Dipende.Text
                    FusComFiscalePre = txtFusioneComFiscalePre_Dipende.Text
                    '-------------------------------
                    'quadro anagrafica
                    '-------------------------------
                    ComFiscal = txtComuneFiscalePost_Dipende.Text
                    ProvComFiscal = txtProvFiscPost_Dipende.Text
                    CodComuneFiscal = txtCodComunePost_Dipende.Text
                    FusComFiscal = txtFusioneComFiscalePost_Dipende.Text
                    CodiceFiscRappANA = txtCodFiscale_Rapp_ANA.Text
                    CodIdFiscEstero = txtCodIdentFiscEstero.Text
                    LocalitaEstera = txtLocalitaEstera.Text
                    IndirizzoEstero = txtIndirizzoEstero.Text
                    CodStatoEst = txtCodStatoEstero.Text
                    '-------------------------------
                    'firme
                    '-------------------------------
                    DataFirmaSost = Mid$(txtData_ANA.Text, 1, 2) & Chr(131) & Mid$(txtData_ANA.Text, 4, 2) & Chr(130) & Mid$(txtData_ANA.Text, 7, 4)
                    
                    ' The flag and both signature parts are filled or emptied together from
                    ' chkFirmaSostImposta, so they are consistent with each other on every page 3.
                    If chkFirmaSostImposta.Checked = True Then
                        eFirmaDelSostituto = Chr(129) & Chr(135) & Chr(129) & Chr(129)
                        FirmaDelSostituto1 = txtFirmaDelSostituto1.Text
                        FirmaDelSostituto2 = txtFirmaDelSostituto2.Text
                    Else
                        eFirmaDelSostituto = ""
                        FirmaDelSostituto1 = ""
                        FirmaDelSostituto2 = ""
                    End If
                    
                    ' The marker is reset on every row before the check, so a marker set for one
                    ' anagrafica row does not carry over into the next.
                    NonResidentiShumacker = ""
                    If chkNonResidShumacker.Checked = True Then
                        NonResidentiShumacker = Chr(129) & Chr(135) & Chr(129) & Chr(129)
                    End If
                    '-----------------------------------
                    For J = 0 To flexLavAutonomi.RowCount - 1
                        CodFiscLAD = Trim(flexLavAutonomi.TextMatrix(J, 2))
                        If CodFiscLAD = CodFiscDate Then
                            ' Val reads the leading number in column 0 and gives 0 for non-numeric
                            ' text. A row without a valid number therefore gets NumLAD 0 and no
                            ' page 3, but it still gets its page 7.
                            NumLAD = CInt(Val(flexLavAutonomi.TextMatrix(J, 0)))
                            ' Page 3, with the employer and employee data, opens only for the row
                            ' numbered 1. Rows 2, 3 and so on for the same code add only their
                            ' page 7. Pages follow grid order, so a row numbered 2 placed above
                            ' row 1 prints before page 3.
                            If NumLAD = 1 Then
                                pagina = 3
                                SecondaPagMod_uguale = False
                                ' The second argument of AddPageImage is True only when no cover
                                ' was printed and the match is the first row of flexLavAutonomi (J
                                ' = 0). Every other call in the method passes False.
                                If chkFrontespizio.Checked = False And J = 0 Then SecondaPagMod_uguale = True
                                .AddPageImage(pagina, SecondaPagMod_uguale)
                                .DrawPageTextSmall(Annoanagrafe, , , , xAnnoCU, yAnnoCU)
                                .DrawPageTextSmall(CodFiscLavor, , , , xCodFiscLav, yCodFiscLav)
                                .DrawPageTextSmall(CogLavor, , , , xCognomeLav, yCognomeLav)
                                .DrawPageTextSmall(NomeLavor, , , , xNomeLav, yNomeLav)
                                .DrawPageTextSmall(ComuneLavor, , , , xComuneLav, yComuneLav)
                                .DrawPageTextSmall(ProvIncolLavor, , , , xProvLav, yProvLav)
                                .DrawPageTextSmall(CAPLavor, , , , xCAPLav, yCAPLav)
                                .DrawPageTextSmall(IndirLavor, , , , xIndirLav, yIndirLav)
                                .DrawPageTextSmall(TelLavor, , , , xTelLav, yTelLav)
                                .DrawPageTextSmall(EmailLavor, , , , xEmailLav, yEmailLav)
                                .DrawPageTextSmall(CodiceAttivLav, , , , xCodAttivLav, yCodAttivLav)
                                .DrawPageTextSmall(CodSedeLavor, , , , xCodSedeLav, yCodSedeLav)
                                .DrawPageTextSmall(CodFiscSubent, , , , xCodFiscSubent, yCodFiscSubent)
                                .DrawPageTextSmall(CODFiscDip, , , , xCodFiscDip, yCodFiscDip)
                                .DrawPageTextSmall(CogDip, , , , xCognomeDip, yCognomeDip)
                                .DrawPageTextSmall(NomeDip, , , , xNomeDip, yNomeDip)
                                .DrawPageTextSmall(Sesso_DIP, , , , xSessoDip, ySessoDip)
                                .DrawPageTextSmall(DataDiNascDip, , , , xDataNascDip, yDataNascDip)
                                .DrawPageTextSmall(ComuneNascDip, , , , xComuneNascDip, yComuneNascDip)
                                .DrawPageTextSmall(ProvNascDip, , , , xProvNascDip, yProvNascDip)
                                .DrawPageTextSmall(catparticolari, , , , xCatPartic, yCatPartic)
                                .DrawPageTextSmall(EventiEcc, , , , xEventiEccDip, yEventiEccDip)
                                .DrawPageTextSmall(CasiEsclusione, , , , xCasiEscl, yCasiEscl)
                                .DrawPageTextSmall(StatoEstero, , , , xStatoEstero, yStatoEstero)
                                .DrawPageTextSmall(ComFiscalePre, , , , xComFiscPre, yComFiscPre)
                                .DrawPageTextSmall(ProvFiscPre, , , , xProvFiscPre, yProvFiscPre)
                                .DrawPageTextSmall(CodComunePre, , , , xCodComPre, yCodComPre)
                                .DrawPageTextSmall(FusComFiscalePre, , , , xFusComPre, yFusComPre)
                                .DrawPageTextSmall(ComFiscal, , , , xComFiscPost, yComFiscPost)
                                .DrawPageTextSmall(ProvComFiscal, , , , xProvFiscPost, yProvFiscPost)
                                .DrawPageTextSmall(CodComuneFiscal, , , , xCodComPost, yCodComPost)
                                .DrawPageTextSmall(FusComFiscal, , , , xFusComPost, yFusComPost)
                                .DrawPageTextSmall(CodiceFiscRappANA, , , , xCodFiscRapp, yCodFiscRapp)
                                .DrawPageTextSmall(CodIdFiscEstero, , , , xCodIdEstero, yCodIdEstero)
                                .DrawPageTextSmall(LocalitaEstera, , , , xLocEstera, yLocEstera)
                                .DrawPageTextSmall(IndirizzoEstero, , , , xIndirEstero, yIndirEstero)
                                .DrawPageTextSmall(NonResidentiShumacker, , , , xNonResid, yNonResid)
                                .DrawPageTextSmall(CodStatoEst, , , , xCodStatoEst, yCodStatoEst)
                                .DrawPageTextSmall(DataFirmaSost, , , , xDataFirmaSost, yDataFirmaSost)
                                .DrawPageTextSmall(eFirmaDelSostituto, , , , xFlagFirmaSost, yFlagFirmaSost)
                                .DrawPageTextSmall(FirmaDelSostituto1, , , , xFirmaSost1, yFirmaSost1)
                                .DrawPageTextSmall(FirmaDelSostituto2, , , , xFirmaSost2, yFirmaSost2)
                            End If
                            ' The row number is read again with Val and formatted with no
                            ' decimals, so its digits can be drawn one by one below. Column 2 is
                            ' also read again here for the page-7 header.
                            CodNumLAD = Val(flexLavAutonomi.TextMatrix(J, 0)).ToString("0")
                            CodFiscLAD = Trim(flexLavAutonomi.TextMatrix(J, 2))
                            De = Trim(flexLavAutonomi.TextMatrix(J, 4))
                            ANr = Trim(flexLavAutonomi.TextMatrix(J, 5))
                            PP = Trim(flexLavAutonomi.TextMatrix(J, 6))
                            ' Column 6 is treated as a flag. Exactly -1 gives the four-character
                            ' marker, and any other value, a blank included since Val gives 0,
                            ' gives Chr(130).
                            If Val(PP) = -1 Then
                                PP = Chr(129) & Chr(135) & Chr(129) & Chr(129)
                            Else
                                PP = Chr(130)
                            End If
                            ' Most amount columns go through FormatParsedAmount with width 14. The
                            ' columns kept as trimmed text are 9, 32 to 36 and 39.
                            q1 = FormatParsedAmount(flexLavAutonomi.TextMatrix(J, 7), 14)
                            q2 = FormatParsedAmount(flexLavAutonomi.TextMatrix(J, 8), 14)
                            q3 = Trim(flexLavAutonomi.TextMatrix(J, 9))
                            q4 = FormatParsedAmount(flexLavAutonomi.TextMatrix(J, 10), 14)
                            q5 = FormatParsedAmount(flexLavAutonomi.TextMatrix(J, 11), 14)
                            q6 = FormatParsedAmount(flexLavAutonomi.TextMatrix(J, 12), 14)
                            q7 = FormatParsedAmount(flexLavAutonomi.TextMatrix(J, 13), 14)
                            q8 = FormatParsedAmount(flexLavAutonomi.TextMatrix(J, 14), 14)
                            q9 = FormatParsedAmount(flexLavAutonomi.TextMatrix(J, 15), 14)
                            q10 = FormatParsedAmount(flexLavAutonomi.TextMatrix(J, 16), 14)
                            q11 = FormatParsedAmount(flexLavAutonomi.TextMatrix(J, 17), 14)
                            q12 = FormatParsedAmount(flexLavAutonomi.TextMatrix(J, 18), 14)
                            q13 = FormatParsedAmount(flexLavAutonomi.TextMatrix(J, 19), 14)
                            q14 = FormatParsedAmount(flexLavAutonomi.TextMatrix(J, 20), 14)
                            q15 = FormatParsedAmount(flexLavAutonomi.TextMatrix(J, 21), 14)
                            q16 = FormatParsedAmount(flexLavAutonomi.TextMatrix(J, 22), 14)
                            q17 = FormatParsedAmount(flexLavAutonomi.TextMatrix(J, 23), 14)
                            q18 = FormatParsedAmount(flexLavAutonomi.TextMatrix(J, 24), 14)
                            q19 = FormatParsedAmount(flexLavAutonomi.TextMatrix(J, 25), 14)
                            
                            ' Columns 26 to 31 are not read, and q20 continues from column 32.
                            ' From here on, the q number and the grid column are no longer a fixed
                            ' distance apart.
                            q20 = Trim(flexLavAutonomi.TextMatrix(J, 32))
                            q21 = Trim(flexLavAutonomi.TextMatrix(J, 33))
                            q22 = Trim(flexLavAutonomi.TextMatrix(J, 34))
                            q23 = Trim(flexLavAutonomi.TextMatrix(J, 35))
                            q24 = Trim(flexLavAutonomi.TextMatrix(J, 36))
                            q25 = FormatParsedAmount(flexLavAutonomi.TextMatrix(J, 37), 14)
                            q26 = FormatParsedAmount(flexLavAutonomi.TextMatrix(J, 38), 14)
                            q27 = Trim(flexLavAutonomi.TextMatrix(J, 39))
                            ' The same -1 flag rule as PP, applied to column 39.
                            If Val(q27) = -1 Then
                                q27 = Chr(129) & Chr(135) & Chr(129) & Chr(129)
                            Else
                                q27 = Chr(130)
                            End If
                            q28 = FormatParsedAmount(flexLavAutonomi.TextMatrix(J, 40), 14)
                            q29 = FormatParsedAmount(flexLavAutonomi.TextMatrix(J, 41), 14)
                            q30 = FormatParsedAmount(flexLavAutonomi.TextMatrix(J, 42), 14)
                            ' Column 43 is skipped: q30 reads column 42 and q31 reads column 44.
                            q31 = FormatParsedAmount(flexLavAutonomi.TextMatrix(J, 44), 14)
                            q32 = FormatParsedAmount(flexLavAutonomi.TextMatrix(J, 45), 14)
                            
                            '-------------------------------
                            'quadro  lavoratori autonomi
                            '-------------------------------
                            pagina = 7
                            ' Page 7 is opened for every matched row, whatever its number, and all
                            ' the values read above for row J go onto it.
                            .AddPageImage(pagina, False)
                            ' The digits of the row number go down the column at the
                            ' xCellul/yCellul position, x = 50 + (-2) = 48. For the number 12, the
                            ' digit 1 lands at y = 1165 + 33 = 1198 and the digit 2 at 1165 + 66 =
                            ' 1231.
                            For n = 1 To Len(CodNumLAD)
                                .DrawPageTextSmall(Mid$(CodNumLAD, n, 1), , , , xCellul, yCellul + 33 * n)
                            Next
                            ' The header comes first: the matched code goes to (48, 265), column 4
                            ' to (213, 265) and column 5 to (298, 340). The column-6 flag then
                            ' goes to (298, 485).
                            .DrawPageTextSmall(CodFiscLAD, , , , xTelEntr, yTelEntr)
                            .DrawPageTextSmall(De, , , , xEmailEntr, yEmailEntr)
                            .DrawPageTextSmall(ANr, , , , xFirmaIntermed, yFirmaIntermed)
                            .DrawPageTextSmall(PP, , , , xFirmIntermed1, yFirmIntermed1)
                            ' From here, q1 to q32 fill the grid in order, position by position.
                            ' Examples: q1 goes to (298, 675), q2 to (298, 1000) and q3 to (378,
                            ' 265). Reordering these calls changes which value prints in which
                            ' box.
                            .DrawPageTextSmall(q1, , , , xFirmIntermed2, yFirmIntermed2)
                            .DrawPageTextSmall(q2, , , , xFirmIntermed3, yFirmIntermed3)
                            .DrawPageTextSmall(q3, , , , xFirmIntermed4, yFirmIntermed4)
                            .DrawPageTextSmall(q4, , , , xFirmIntermed5, yFirmIntermed5)
                            .DrawPageTextSmall(q5, , , , xFirmIntermed6, yFirmIntermed6)
                            .DrawPageTextSmall(q6, , , , xFirmIntermed7, yFirmIntermed7)
                            .DrawPageTextSmall(q7, , , , xFirmIntermed8, yFirmIntermed8)
                            
                            .DrawPageTextSmall(q8, , , , xFirmIntermed9, yFirmIntermed9)
                            .DrawPageTextSmall(q9, , , , xFirmIntermed10, yFirmIntermed10)
                            .DrawPageTextSmall(q10, , , , xFirmIntermed11, yFirmIntermed11)
                            .DrawPageTextSmall(q11, , , , xFirmIntermed12, yFirmIntermed12)
                            .DrawPageTextSmall(q12, , , , xFirmIntermed13, yFirmIntermed13)
                            .DrawPageTextSmall(q13, , , , xFirmIntermed14, yFirmIntermed14)
                            .DrawPageTextSmall(q14, , , , xFirmIntermed15, yFirmIntermed15)
                            
                            .DrawPageTextSmall(q15, , , , xFirmIntermed16, yFirmIntermed16)
                            .DrawPageTextSmall(q16, , , , xFirmIntermed17, yFirmIntermed17)
                            .DrawPageTextSmall(q17, , , , xFirmIntermed18, yFirmIntermed18)
                            .DrawPageTextSmall(q18, , , , xFirmIntermed19, yFirmIntermed19)
                            .DrawPageTextSmall(q19, , , , xFirmIntermed20, yFirmIntermed20)
                            ' From q20 onward the positions are shifted by h2 instead of h. q20
                            ' sits at x = 865 + (-2) + 0 = 863, y = 340.
                            .DrawPageTextSmall(q20, , , , xFirmIntermed21, yFirmIntermed21)
                            .DrawPageTextSmall(q21, , , , xFirmIntermed22, yFirmIntermed22)
                            .DrawPageTextSmall(q22, , , , xFirmIntermed23, yFirmIntermed23)
                            
                            .DrawPageTextSmall(q23, , , , xFirmIntermed24, yFirmIntermed24)
                            .DrawPageTextSmall(q24, , , , xFirmIntermed25, yFirmIntermed25)
                            .DrawPageTextSmall(q25, , , , xFirmIntermed26, yFirmIntermed26)
                            .DrawPageTextSmall(q26, , , , xFirmIntermed27, yFirmIntermed27)
                            .DrawPageTextSmall(q27, , , , xFirmIntermed28, yFirmIntermed28)
                            .DrawPageTextSmall(q28, , , , xFirmIntermed29, yFirmIntermed29)
                            .DrawPageTextSmall(q29, , , , xFirmIntermed30, yFirmIntermed30)
                            .DrawPageTextSmall(q30, , , , xFirmIntermed31, yFirmIntermed31)
                            .DrawPageTextSmall(q31, , , , xFirmIntermed32, yFirmIntermed32)
                            ' q32 is the last value for this row. The next matched row opens a
                            ' fresh page 7 instead of continuing on this one.
                            .DrawPageTextSmall(q32, , , , xFirmIntermed33, yFirmIntermed33)
                            
                        End If
                    Next
                End If
                '-----------------------------
            Next
        End With
        
        
        '----------------------------------------
    End Sub
    
    
End Class
End Namespace
