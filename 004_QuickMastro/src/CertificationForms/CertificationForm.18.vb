' Fills a page viewer with certification pages built from the form's controls and two grids. Cover
' page values are read once from text boxes, check boxes and options, then drawn onto a type 1
' page image, and the function returns False if that image cannot be added. For each worker row of
' flexAnagrafica, FillFieldsFromGridRow loads that worker into the text boxes and the personal
' fields are read back from them. Each flexLavAutonomi row whose column 2 matches the worker code
' adds a type 3 personal page when its module number is 1, and always adds a type 7 income page.
' Every drawing position is a base value plus shared offsets worked out before any drawing. The
' viewer's _fileIndex and _pageCount are changed directly, after SavePages, whenever the row
' counter passes 30, while a marquee progress dialog shows the current worker.
Namespace CertificationForms
Partial Friend Class CertificationForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Fills the viewer with the certification pages. It adds an optional cover page, then, for
    ''' each worker code in flexAnagrafica, a personal data page and an income page for each
    ''' matching flexLavAutonomi row. The return value is False only when the cover page image fails
    ''' to load. pageNumber is not used in the code shown.
    ''' </summary>
    Private Function WriteCertification(ByRef pageNumber As Integer, ByRef viewer As PageViewer.PageViewerForm) As Boolean
        ' This stays True unless the cover page cannot be added. Page images added inside the
        ' loops do not affect it.
        Dim result As Boolean = True

        ' cellN holds column N of the current flexLavAutonomi row, ready to draw. leftCellN and
        ' topCellN give where it goes on the income page.
        Dim cell45 As String
        Dim cell44 As String
        Dim cell43 As String
        Dim cell42 As String
        Dim cell41 As String
        Dim cell40 As String
        Dim cell39 As String
        Dim cell38 As String
        Dim cell37 As String
        Dim cell36 As String
        Dim cell35 As String
        Dim cell34 As String
        Dim cell33 As String
        Dim cell32 As String
        ' Only income page cells up to 45 have variables here. Cells 52 and above are declared
        ' inside the row scan, next to the lines that read them.
        Dim cell25 As String
        Dim cell24 As String
        Dim cell23 As String
        Dim cell22 As String
        Dim cell21 As String
        Dim cell20 As String
        Dim cell19 As String
        Dim cell18 As String
        Dim cell17 As String
        Dim cell16 As String
        Dim cell15 As String
        Dim cell14 As String
        Dim cell13 As String
        Dim cell12 As String
        Dim cell11 As String
        Dim cell10 As String
        Dim cell9 As String
        Dim cell8 As String
        Dim cell7 As String
        Dim cell6 As String
        Dim cell5 As String
        Dim cell4 As String
        ' cell0 holds column 0 of the matching row, formatted as a number. It is drawn one
        ' character per box, unlike the other cells, which are each drawn whole.
        Dim cell0 As String
        ' These three marks are cleared for each worker before their check box is read, so a mark
        ' set for one worker never carries over to the next.
        Dim markLuogoAttinenza As String
        Dim markNonResidSchumacker As String
        Dim markFrontaliere As String
        ' firstPage is the second argument of AddPageImage for the personal data page. It is reset
        ' to False before each such page, so only a page built from flexLavAutonomi row 0 can get
        ' True.
        Dim firstPage As Boolean
        ' moduleNumber is read again from column 0 for every matching row. It decides only whether
        ' that row also adds a personal data page, never whether the income page is added.
        Dim moduleNumber As Integer
        Dim cell2 As String
        ' rowIndex walks flexLavAutonomi from its first row for every worker, while anaRow walks
        ' flexAnagrafica. The two loops are nested, so the number of row checks is the product of
        ' the two row counts.
        Dim rowIndex As Integer
        ' The two signature lines and their mark are set together for each worker from
        ' chkFirmaSostImposta, then drawn at the bottom of the personal data page.
        Dim firmaDelSostituto2 As String
        Dim firmaDelSostituto1 As String
        Dim markFirmaSostImposta As String
        ' dataAna is built with the same day, month and year slicing that is used for the
        ' commitment date and the worker's birth date.
        Dim dataAna As String
        Dim codStatoEstero As String
        Dim indirizzoEstero As String
        Dim localitaEstera As String
        Dim codIdentFiscEstero As String
        Dim codFiscaleRapp As String
        Dim fusioneComPost As String
        Dim codComunePost As String
        Dim provFiscPost As String
        Dim comuneFiscalePost As String
        Dim fusioneComPre As String
        Dim codComunePre As String
        Dim provFiscPre As String
        Dim comuneFiscalePre As String
        Dim statoEstero As String
        Dim casiEsclusione As String
        Dim eventiEcc As String
        Dim catParticolari As String
        Dim provNascDipende As String
        Dim comuneNascDipende As String
        Dim dataNascitaDipende As String
        Dim sessoDipende As String
        Dim nomeDipende As String
        Dim cognomeDipende As String
        ' codFiscDipende is printed whole, and its trimmed length also decides whether the birth
        ' fields are filled for that worker.
        Dim codFiscDipende As String
        Dim codSedeDatLav As String
        Dim codAttivDatLav As String
        Dim emailDatLav As String
        Dim telefonoDatLav As String
        Dim indirizzoDatLav As String
        Dim capDatLav As String
        Dim provDatLav As String
        Dim comuneDatLav As String
        Dim nomeDatLav As String
        Dim cognomeDatLav As String
        Dim codFiscDatLav As String
        ' annoCU is read from txtAnnoCU for each worker, after FillFieldsFromGridRow, not once
        ' with the cover page values.
        Dim annoCU As String

        ' Each top/left pair is a drawing position on its page image. It is always computed as a
        ' base value plus offsetTop or offsetLeft.
        Dim topBlank As Integer
        ' topBlank and leftBlank place blankText on the cover page. blankText is set to an empty
        ' string once and is never changed.
        Dim leftBlank As Integer
        Dim leftFirmaSost2 As Integer
        Dim topFirmaSost2 As Integer
        Dim leftFirmaSost1 As Integer
        Dim topFirmaSost1 As Integer
        Dim leftFirmaSostMark As Integer
        Dim topFirmaSostMark As Integer
        Dim leftDataAna As Integer
        Dim topDataAna As Integer
        Dim leftCodStatoEstero As Integer
        Dim topCodStatoEstero As Integer
        Dim topLuogoAttinenza As Integer
        Dim leftLuogoAttinenza As Integer
        Dim leftNonResid As Integer
        Dim topNonResid As Integer
        Dim topFrontaliere As Integer
        Dim leftFrontaliere As Integer
        Dim leftIndirizzoEstero As Integer
        Dim topIndirizzoEstero As Integer
        Dim leftLocalitaEstera As Integer
        Dim topLocalitaEstera As Integer
        Dim leftCodIdentEstero As Integer
        Dim topCodIdentEstero As Integer
        Dim leftCfRapp As Integer
        Dim topCfRapp As Integer
        Dim leftFusionePost As Integer
        Dim topFusionePost As Integer
        Dim leftCodComunePost As Integer
        Dim topCodComunePost As Integer
        Dim leftProvPost As Integer
        Dim topProvPost As Integer
        Dim leftComunePost As Integer
        Dim topComunePost As Integer
        Dim leftFusionePre As Integer
        Dim topFusionePre As Integer
        Dim leftCodComunePre As Integer
        Dim topCodComunePre As Integer
        Dim leftProvPre As Integer
        Dim topProvPre As Integer
        Dim leftComunePre As Integer
        Dim topComunePre As Integer
        Dim leftStatoEstero As Integer
        Dim topStatoEstero As Integer
        Dim leftCasiEsclusione As Integer
        Dim topCasiEsclusione As Integer
        Dim leftEventiEcc As Integer
        Dim topEventiEcc As Integer
        Dim leftCatParticolari As Integer
        Dim topCatParticolari As Integer
        Dim leftProvNasc As Integer
        Dim topProvNasc As Integer
        Dim leftComuneNasc As Integer
        Dim topComuneNasc As Integer
        Dim leftDataNascita As Integer
        Dim topDataNascita As Integer
        Dim leftSesso As Integer
        Dim topSesso As Integer
        Dim leftNomeDip As Integer
        Dim topNomeDip As Integer
        Dim leftCognomeDip As Integer
        Dim topCognomeDip As Integer
        Dim leftCfDip As Integer
        Dim topCfDip As Integer
        Dim leftCfSubentrante As Integer
        Dim topCfSubentrante As Integer
        Dim leftCodSede As Integer
        Dim topCodSede As Integer
        Dim leftCodAttiv As Integer
        Dim topCodAttiv As Integer
        Dim leftEmailDatLav As Integer
        Dim topEmailDatLav As Integer
        Dim leftTelefonoDatLav As Integer
        Dim topTelefonoDatLav As Integer
        Dim leftIndirizzoDatLav As Integer
        Dim topIndirizzoDatLav As Integer
        Dim leftCapDatLav As Integer
        Dim topCapDatLav As Integer
        Dim leftProvDatLav As Integer
        Dim topProvDatLav As Integer
        Dim leftComuneDatLav As Integer
        Dim topComuneDatLav As Integer
        Dim leftNomeDatLav As Integer
        Dim topNomeDatLav As Integer
        Dim leftCognomeDatLav As Integer
        Dim topCognomeDatLav As Integer
        Dim leftCfDatLav As Integer
        Dim topCfDatLav As Integer
        ' The personal page positions, from the year down to the signature lines, are assigned
        ' inside the worker loop, not with the cover and income positions.
        Dim leftAnnoCU As Integer
        Dim topAnnoCU As Integer
        ' codiceAnagrafica is the trimmed worker code from column 0 of flexAnagrafica. It is
        ' compared with trimmed column 2 of each flexLavAutonomi row and is also shown in the
        ' progress dialog.
        Dim codiceAnagrafica As String
        Dim anaRow As Integer
        ' charIndex is shared by every per-character loop. It runs from 1 because Mid counts
        ' characters from 1.
        Dim charIndex As Integer
        ' pageType is set just before each AddPageImage call. In this function it only takes the
        ' values 1, 3 and 7.
        Dim pageType As Integer
        ' codFiscaleCifre is read from the same text box as codFiscaleSosti, just before drawing
        ' starts.
        Dim codFiscaleCifre As String
        Dim leftCell45 As Integer
        Dim topCell45 As Integer
        Dim leftCell44 As Integer
        Dim topCell44 As Integer
        Dim leftCell43 As Integer
        Dim topCell43 As Integer
        Dim leftCell42 As Integer
        Dim topCell42 As Integer
        Dim leftCell41 As Integer
        Dim topCell41 As Integer
        Dim leftCell40 As Integer
        Dim topCell40 As Integer
        Dim leftCell39 As Integer
        Dim topCell39 As Integer
        Dim leftCell38 As Integer
        Dim topCell38 As Integer
        Dim leftCell37 As Integer
        Dim topCell37 As Integer
        Dim leftCell36 As Integer
        Dim topCell36 As Integer
        Dim leftCell35 As Integer
        Dim topCell35 As Integer
        Dim leftCell34 As Integer
        Dim topCell34 As Integer
        Dim leftCell33 As Integer
        Dim topCell33 As Integer
        Dim leftCell32 As Integer
        Dim topCell32 As Integer
        Dim rowShift2 As Integer
        Dim leftCell25 As Integer
        Dim topCell25 As Integer
        Dim leftCell24 As Integer
        Dim topCell24 As Integer
        Dim leftCell23 As Integer
        Dim topCell23 As Integer
        Dim leftCell22 As Integer
        Dim topCell22 As Integer
        Dim leftCell21 As Integer
        Dim topCell21 As Integer
        Dim leftCell20 As Integer
        Dim topCell20 As Integer
        Dim leftCell19 As Integer
        Dim topCell19 As Integer
        Dim leftCell18 As Integer
        Dim topCell18 As Integer
        Dim leftCell17 As Integer
        Dim topCell17 As Integer
        Dim leftCell16 As Integer
        Dim topCell16 As Integer
        Dim leftCell15 As Integer
        Dim topCell15 As Integer
        Dim leftCell14 As Integer
        Dim topCell14 As Integer
        Dim leftCell13 As Integer
        Dim topCell13 As Integer
        Dim leftCell12 As Integer
        Dim topCell12 As Integer
        Dim leftCell11 As Integer
        Dim topCell11 As Integer
        Dim leftCell10 As Integer
        Dim topCell10 As Integer
        Dim leftCell9 As Integer
        Dim topCell9 As Integer
        Dim leftCell8 As Integer
        Dim topCell8 As Integer
        Dim leftCell7 As Integer
        Dim topCell7 As Integer
        Dim leftCell6 As Integer
        Dim topCell6 As Integer
        Dim leftCell5 As Integer
        Dim topCell5 As Integer
        Dim leftCell4 As Integer
        Dim topCell4 As Integer
        Dim rowShift As Integer
        Dim leftCell0 As Integer
        Dim topCell0 As Integer
        Dim leftCell2 As Integer
        Dim topCell2 As Integer
        Dim leftSpare11 As Integer
        Dim topSpare11 As Integer
        Dim leftSpare10 As Integer
        Dim topSpare10 As Integer
        Dim leftSpare9 As Integer
        Dim topSpare9 As Integer
        Dim leftSpare8 As Integer
        Dim topSpare8 As Integer
        Dim leftSpare7 As Integer
        Dim topSpare7 As Integer
        Dim leftSpare6 As Integer
        Dim topSpare6 As Integer
        Dim leftSpare5 As Integer
        Dim topSpare5 As Integer
        Dim leftSpare4 As Integer
        Dim topSpare4 As Integer
        Dim leftSpare3 As Integer
        Dim topSpare3 As Integer
        Dim leftSpare2 As Integer
        Dim topSpare2 As Integer
        Dim leftFirmaInterm2 As Integer
        Dim topFirmaInterm2 As Integer
        Dim leftFirmaInterm As Integer
        Dim topFirmaInterm As Integer
        Dim leftDataImpegno As Integer
        Dim topDataImpegno As Integer
        Dim leftPredInvia As Integer
        Dim topPredInvia As Integer
        Dim leftPredSostituto As Integer
        Dim topPredSostituto As Integer
        Dim leftCfIntermediario As Integer
        Dim topCfIntermediario As Integer
        Dim leftFirmaCom2 As Integer
        Dim topFirmaCom2 As Integer
        Dim leftFirmaCom1 As Integer
        Dim topFirmaCom1 As Integer
        Dim leftFirmaCom As Integer
        Dim topFirmaCom As Integer
        Dim leftQuadroCT As Integer
        Dim topQuadroCT As Integer
        Dim leftNumCert As Integer
        Dim topNumCert As Integer
        Dim leftNomeSoggCom As Integer
        Dim topNomeSoggCom As Integer
        Dim leftCognomeSoggCom As Integer
        Dim topCognomeSoggCom As Integer
        Dim leftCfSocieta As Integer
        Dim topCfSocieta As Integer
        Dim leftCodCarica As Integer
        Dim topCodCarica As Integer
        Dim leftCfSoggCom As Integer
        Dim topCfSoggCom As Integer
        Dim leftEmail As Integer
        Dim topEmail As Integer
        Dim leftTelefono As Integer
        Dim topTelefono As Integer
        Dim leftNome As Integer
        Dim topNome As Integer
        Dim leftDenominazione As Integer
        Dim topDenominazione As Integer
        Dim leftCodFiscaleSosti As Integer
        Dim topCodFiscaleSosti As Integer
        Dim leftEventi As Integer
        Dim topEventi As Integer
        Dim leftSost As Integer
        Dim topSost As Integer
        Dim leftAnnulla As Integer
        Dim topAnnulla As Integer
        Dim leftSpare1 As Integer
        Dim topSpare1 As Integer
        Dim leftCodFiscale As Integer
        Dim topCodFiscale As Integer
        ' offsetLeft and offsetTop must be assigned before any position line runs, because every
        ' base position adds one of them when it is computed.
        Dim offsetLeft As Integer
        Dim offsetTop As Integer

        Dim sezBFirmaSosti As String
        Dim sezBEmail As String
        Dim sezBCellulare As String
        Dim sezBCodSedeEntratel As String
        Dim sezBCodFiscIntermed As String
        Dim sezACodEntratel As String
        Dim emailCT As String
        Dim telefonoCT As String
        Dim codFiscRichiedeCT As String
        Dim markFisconline As String
        Dim dataImpegno As String
        Dim firmaIntermediario As String
        Dim markFirmaIntermediario As String
        Dim codFiscaleIntermediario As String
        Dim firmaComunicazione2 As String
        Dim firmaComunicazione1 As String
        Dim markFirmaComunicazione As String
        Dim quadroCT As String
        Dim numCertLavAutonomo As String
        Dim nomeSoggCom As String
        Dim cognomeSoggCom As String
        Dim codFiscSocDichiarante As String
        Dim codCaricaSoggCom As String
        Dim codFiscaleSoggCom As String
        Dim telefonoSostituto As String
        Dim emailSostituto As String
        Dim nomeSostituto As String
        Dim denominazioneSostituto As String
        Dim markPredInvia As String
        Dim markPredSostituto As String
        Dim markAnnullamento As String
        Dim markSostituzione As String
        Dim codFiscSubentrante As String
        ' codFiscaleSosti is used only on the cover page, where it is drawn whole on its own row.
        Dim codFiscaleSosti As String
        ' This is read once, together with the other cover page fields, before any page is drawn.
        Dim eventiEccezionali As String = txtEventiEccezionali.Text

        ' Both values are read once, before the worker loop. codFiscSubentrante is then printed
        ' unchanged on every personal data page, because it is not read again after
        ' FillFieldsFromGridRow runs for each worker.
        codFiscaleSosti = txtCodFiscaleSosti.Text
        codFiscSubentrante = txtCodFiscSubentrante.Text

        ' Each mark starts empty and is set only when its option is selected. Unselected choices
        ' then print nothing.
        markSostituzione = ""
        markAnnullamento = ""
        markPredSostituto = ""
        markPredInvia = ""
        'Annulla/Sostituzione
        If OptTipologiaAnnulla.Checked Then markAnnullamento = Chr(16) & Chr(12)
        ' The two options are tested one after the other, each on its own, so each mark depends
        ' only on the Checked state of its own option.
        If OptTipologiaSost.Checked Then markSostituzione = Chr(16) & Chr(12)
        ' The agent's name, denomination, email and phone are read once and drawn only on the
        ' cover page. They are not repeated on the personal pages.
        denominazioneSostituto = txtDenominazioneSostituto.Text
        nomeSostituto = txtNomeSostituto.Text
        emailSostituto = txtEmailSostituto.Text
        telefonoSostituto = txtTelefonoSostituto.Text

        ' The signer's tax code is kept untrimmed for printing. Only the blank test at drawing
        ' time trims it.
        codFiscaleSoggCom = txtCodFiscaleSoggCom.Text
        ' Only a non-blank role code goes through FitRightToWidth with width 2. A blank one stays
        ' empty.
        codCaricaSoggCom = Trim(txtCodCaricaSoggCom.Text) : If codCaricaSoggCom <> "" Then codCaricaSoggCom = FitRightToWidth(codCaricaSoggCom, 2)
        ' The company tax code is drawn one character per box, so its length sets how many boxes
        ' are filled. An empty text draws nothing, because the loop then runs from 1 to 0.
        codFiscSocDichiarante = txtCodFiscSocDichiarante.Text
        cognomeSoggCom = txtCognomeSoggCom.Text
        nomeSoggCom = txtNomeSoggCom.Text
        ' The certificate count and the CT value are printed exactly as typed, with no trimming or
        ' padding.
        numCertLavAutonomo = txtNumCertLavAutonomo.Text
        quadroCT = txtQuadroCT.Text
        ' When unchecked, the mark and both signature lines are cleared, so the cover page prints
        ' nothing in that block.
        If chkFirmaComunicazione.Checked Then
            ' Both signature lines are read from their text boxes only when the box is checked.
            ' Otherwise any text in them is ignored.
            markFirmaComunicazione = Chr(16) & Chr(12)
            firmaComunicazione1 = txtFirmaComunicazione1.Text
            firmaComunicazione2 = txtFirmaComunicazione2.Text
        Else
            markFirmaComunicazione = ""
            firmaComunicazione1 = ""
            firmaComunicazione2 = ""
        End If

        ' The intermediary tax code also decides whether the sending choices and the commitment
        ' date are drawn on the cover page.
        codFiscaleIntermediario = txtCodFiscaleIntermediario.Text
        ' The two sending choices use different second characters. Both stay empty when neither
        ' option is selected.
        If OptPredSostituto.Checked Then markPredSostituto = Chr(16) & Chr(244)
        If OptPredInvia.Checked Then markPredInvia = Chr(16) & Chr(250)

        ' This uses the same rule as the communication signature: if unchecked, neither the mark
        ' nor the text prints.
        If chkFirmaIntermediario.Checked Then
            ' The intermediary signature text is read only when its check box is checked, matching
            ' how its mark is set.
            markFirmaIntermediario = Chr(16) & Chr(12)
            firmaIntermediario = txtFirmaIntermediario.Text
        Else
            markFirmaIntermediario = ""
            firmaIntermediario = ""
        End If

        ' This assumes a date text laid out as two day digits, a separator, two month digits, a
        ' separator and four year digits. Positions 3 and 6 are dropped and a two-character
        ' separator goes in their place. For example, "05/03/2022" gives "05" + sep + "03" + sep +
        ' "2022". A shorter text yields empty or shorter parts, because Mid returns "" past the
        ' end.
        dataImpegno = Mid(txtDataImpegno.Text, 1, 2) + Chr(16) & Chr(12) + Mid(txtDataImpegno.Text, 4, 2) + Chr(16) & Chr(12) + Mid(txtDataImpegno.Text, 7, 4)

        markFisconline = ""
        codFiscRichiedeCT = txtCodFiscRichiede_CT.Text
        telefonoCT = txtTelefono_CT.Text
        emailCT = txtEmail_CT.Text
        sezACodEntratel = txtSez_A_CodEntratel.Text
        If optSezA_Fisconline.Checked Then markFisconline = Chr(16) & Chr(12)
        sezBCodFiscIntermed = txtSez_B_CodFiscIntermed.Text
        sezBCodSedeEntratel = txtSez_B_CodSedeEntratel.Text
        sezBCellulare = txtSez_B_Cellulare.Text
        sezBEmail = txtSez_B_Email.Text
        sezBFirmaSosti = txtSez_B_FirmaSosti.Text

        ' blankText is drawn at its own spot on the cover page and holds no data.
        Dim blankText As String = ""
        ' Every position on all three page types is its base value plus these offsets. Changing
        ' them moves the whole layout at once. For example, the agent tax code row lands at 227 -
        ' 8 = 219 and its base column at 711 - 5 = 706.
        offsetTop = -8
        offsetLeft = -5

        ' With the offsets, the agent tax code row lands at 227 - 8 = 219. Its boxes step 33
        ' units, so a 16-character code ends at 706 + 33 × 16 = 1234.
        topCodFiscale = 227 + offsetTop
        leftCodFiscale = 711 + offsetLeft

        topSpare1 = 40 + offsetTop
        leftSpare1 = 430 + offsetLeft

        ' Annulment, substitution and the exceptional events field share one row, 310 - 8 = 302,
        ' at columns 385, 765 and 1065.
        topAnnulla = 310 + offsetTop
        leftAnnulla = 390 + offsetLeft

        topSost = 310 + offsetTop
        leftSost = 770 + offsetLeft

        topEventi = 310 + offsetTop
        leftEventi = 1070 + offsetLeft

        ' The agent's tax code, printed whole, sits at row 387, column 245. This is below the
        ' boxed copy on row 219.
        topCodFiscaleSosti = 395 + offsetTop
        leftCodFiscaleSosti = 250 + offsetLeft

        ' Denomination and name share row 467, at columns 245 and 785.
        topDenominazione = 475 + offsetTop
        leftDenominazione = 250 + offsetLeft

        topNome = 475 + offsetTop
        leftNome = 790 + offsetLeft

        ' Phone and email share row 547. The phone is on the left at 245 and the email is at 552.
        topTelefono = 555 + offsetTop
        leftTelefono = 250 + offsetLeft

        topEmail = 555 + offsetTop
        leftEmail = 557 + offsetLeft

        ' The signer's tax code, role code and company tax code share row 632, at columns 245, 740
        ' and 865. The company tax code's first box is at 865 + 33 = 898.
        topCfSoggCom = 640 + offsetTop
        leftCfSoggCom = 250 + offsetLeft

        topCodCarica = 640 + offsetTop
        leftCodCarica = 745 + offsetLeft

        topCfSocieta = 640 + offsetTop
        leftCfSocieta = 870 + offsetLeft

        topBlank = 700 + offsetTop
        leftBlank = 130 + offsetLeft

        ' The signer's surname and name share row 707, at the same columns as the agent's
        ' denomination and name, 245 and 785.
        topCognomeSoggCom = 715 + offsetTop
        leftCognomeSoggCom = 250 + offsetLeft

        topNomeSoggCom = 715 + offsetTop
        leftNomeSoggCom = 790 + offsetLeft

        ' The certificate count and the CT value share row 787, at columns 285 and 555.
        topNumCert = 795 + offsetTop
        leftNumCert = 290 + offsetLeft

        topQuadroCT = 795 + offsetTop
        leftQuadroCT = 560 + offsetLeft

        ' The communication signature mark and its two lines are stacked 20 units apart at column
        ' 815, on rows 757, 777 and 797.
        topFirmaCom = 765 + offsetTop
        leftFirmaCom = 820 + offsetLeft

        topFirmaCom1 = 785 + offsetTop
        leftFirmaCom1 = 820 + offsetLeft

        topFirmaCom2 = 805 + offsetTop
        leftFirmaCom2 = 820 + offsetLeft

        ' The intermediary tax code is drawn whole at row 872, column 435.
        topCfIntermediario = 880 + offsetTop
        leftCfIntermediario = 440 + offsetLeft

        ' The first sending choice sits alone at row 927, column 1215. The second shares row 982
        ' with the commitment date, at columns 145 and 375.
        topPredSostituto = 935 + offsetTop
        leftPredSostituto = 1220 + offsetLeft

        topPredInvia = 990 + offsetTop
        leftPredInvia = 150 + offsetLeft

        topDataImpegno = 990 + offsetTop
        leftDataImpegno = 380 + offsetLeft

        ' The intermediary signature mark is at row 967 and its text at row 987, both at column
        ' 815.
        topFirmaInterm = 975 + offsetTop
        leftFirmaInterm = 820 + offsetLeft

        topFirmaInterm2 = 995 + offsetTop
        leftFirmaInterm2 = 820 + offsetLeft

        topSpare2 = 170 + offsetTop
        leftSpare2 = 110 + offsetLeft

        topSpare3 = 200 + offsetTop
        leftSpare3 = 250 + offsetLeft

        topSpare4 = 200 + offsetTop
        leftSpare4 = 280 + offsetLeft

        topSpare5 = 270 + offsetTop
        leftSpare5 = 255 + offsetLeft

        topSpare6 = 270 + offsetTop
        leftSpare6 = 470 + offsetLeft

        topSpare7 = 325 + offsetTop
        leftSpare7 = 295 + offsetLeft

        topSpare8 = 325 + offsetTop
        leftSpare8 = 480 + offsetLeft

        topSpare9 = 360 + offsetTop
        leftSpare9 = 125 + offsetLeft

        topSpare10 = 360 + offsetTop
        leftSpare10 = 280 + offsetLeft

        topSpare11 = 430 + offsetTop
        leftSpare11 = 360 + offsetLeft

        ' Cell 2 and cell 0 share row 24 at the top of the income page. cell0's boxes start at
        ' 1179 + 33 = 1212, so a two-digit module number fills 1212 and 1245.
        topCell2 = 32 + offsetTop
        leftCell2 = 265 + offsetLeft
        topCell0 = 32 + offsetTop
        leftCell0 = 1184 + offsetLeft

        ' rowShift moves cells 4 to 32 of the income page down together. At 0 they sit at their
        ' base positions.
        rowShift = 0

        ' With rowShift at 0, cell4 sits alone at row 187, column 260.
        topCell4 = 195 + offsetTop + rowShift
        leftCell4 = 265 + offsetLeft

        ' Cells 5 to 8 share row 272, at columns 337, 480, 675 and 995.
        topCell5 = 280 + offsetTop + rowShift
        leftCell5 = 342 + offsetLeft

        topCell6 = 280 + offsetTop + rowShift
        leftCell6 = 485 + offsetLeft

        topCell7 = 280 + offsetTop + rowShift
        leftCell7 = 680 + offsetLeft

        topCell8 = 280 + offsetTop + rowShift
        leftCell8 = 1000 + offsetLeft

        ' Cells 9 to 12 share row 352, at columns 260, 340, 675 and 995. cell9 is the only one on
        ' this row that is read as trimmed text instead of as an amount.
        topCell9 = 360 + offsetTop + rowShift
        leftCell9 = 265 + offsetLeft

        topCell10 = 360 + offsetTop + rowShift
        leftCell10 = 345 + offsetLeft

        topCell11 = 360 + offsetTop + rowShift
        leftCell11 = 680 + offsetLeft

        topCell12 = 360 + offsetTop + rowShift
        leftCell12 = 1000 + offsetLeft

        ' Cells 13 to 21 form three rows of three, at 437, 517 and 597, all at columns 340, 675
        ' and 995.
        topCell13 = 445 + offsetTop + rowShift
        leftCell13 = 345 + offsetLeft

        topCell14 = 445 + offsetTop + rowShift
        leftCell14 = 680 + offsetLeft

        topCell15 = 445 + offsetTop + rowShift
        leftCell15 = 1000 + offsetLeft

        topCell16 = 525 + offsetTop + rowShift
        leftCell16 = 345 + offsetLeft

        topCell17 = 525 + offsetTop + rowShift
        leftCell17 = 680 + offsetLeft

        topCell18 = 525 + offsetTop + rowShift
        leftCell18 = 1000 + offsetLeft

        topCell19 = 605 + offsetTop + rowShift
        leftCell19 = 345 + offsetLeft

        topCell20 = 605 + offsetTop + rowShift
        leftCell20 = 680 + offsetLeft

        topCell21 = 605 + offsetTop + rowShift
        leftCell21 = 1000 + offsetLeft

        ' Cells 22 and 23 are on row 677 at columns 340 and 675. Cell 25 joins them at 995.
        topCell22 = 685 + offsetTop + rowShift
        leftCell22 = 345 + offsetLeft

        topCell23 = 685 + offsetTop + rowShift
        leftCell23 = 680 + offsetLeft

        topCell24 = 705 + offsetTop + rowShift
        leftCell24 = 1000 + offsetLeft

        topCell25 = 685 + offsetTop + rowShift
        leftCell25 = 1000 + offsetLeft

        ' Cells 32 and 33 share base row 768, but cell32 adds rowShift and cell33 adds rowShift2.
        ' If the two shifts are given different values, this row splits.
        topCell32 = 768 + offsetTop + rowShift
        leftCell32 = 345 + offsetLeft

        ' From cell 33 on, positions use rowShift2 instead of rowShift, so this lower block can be
        ' moved apart from the upper cells. rowShift2 keeps its default 0 here.
        topCell33 = 768 + offsetTop + rowShift2
        leftCell33 = 695 + offsetLeft

        ' Cells 34 to 39 sit on rows 847 and 932, with the rightmost at 1020 instead of 995.
        topCell34 = 855 + offsetTop + rowShift2
        leftCell34 = 345 + offsetLeft

        topCell35 = 855 + offsetTop + rowShift2
        leftCell35 = 695 + offsetLeft

        topCell36 = 855 + offsetTop + rowShift2
        leftCell36 = 1025 + offsetLeft

        topCell37 = 940 + offsetTop + rowShift2
        leftCell37 = 345 + offsetLeft

        topCell38 = 940 + offsetTop + rowShift2
        leftCell38 = 680 + offsetLeft

        topCell39 = 940 + offsetTop + rowShift2
        leftCell39 = 1025 + offsetLeft

        ' Cells 40 to 43 fill row 1017, at columns 320, 570, 815 and 1045. Cells 44 and 45 follow
        ' on row 1097.
        topCell40 = 1025 + offsetTop + rowShift2
        leftCell40 = 325 + offsetLeft

        topCell41 = 1025 + offsetTop + rowShift2
        leftCell41 = 575 + offsetLeft

        topCell42 = 1025 + offsetTop + rowShift2
        leftCell42 = 820 + offsetLeft

        topCell43 = 1025 + offsetTop + rowShift2
        leftCell43 = 1050 + offsetLeft

        topCell44 = 1105 + offsetTop + rowShift2
        leftCell44 = 345 + offsetLeft

        topCell45 = 1105 + offsetTop + rowShift2
        leftCell45 = 680 + offsetLeft

        ' The cell 52 positions and those after them are declared with initializers here. They are
        ' computed once, before the loop, and reused for every income page.
        Dim topCell52 As Integer = 1160 + offsetTop + rowShift2
        Dim leftCell52 As Integer = 725 + offsetLeft

        Dim topCell53 As Integer = 1160 + offsetTop + rowShift2
        Dim leftCell53 As Integer = 1040 + offsetLeft

        Dim topCell54 As Integer = 1210 + offsetTop + rowShift2
        Dim leftCell54 As Integer = 350 + offsetLeft

        Dim topCell55 As Integer = 1210 + offsetTop + rowShift2
        Dim leftCell55 As Integer = 680 + offsetLeft

        Dim topCell56 As Integer = 1210 + offsetTop + rowShift2
        Dim leftCell56 As Integer = 1040 + offsetLeft

        ' Cells 54 to 62 form three rows, at 1202, 1260 and 1314, all at columns 345, 675 and
        ' 1035.
        Dim topCell57 As Integer = 1268 + offsetTop + rowShift2
        Dim leftCell57 As Integer = 350 + offsetLeft

        Dim topCell58 As Integer = 1268 + offsetTop + rowShift2
        Dim leftCell58 As Integer = 680 + offsetLeft

        Dim topCell59 As Integer = 1268 + offsetTop + rowShift2
        Dim leftCell59 As Integer = 1040 + offsetLeft

        Dim topCell60 As Integer = 1322 + offsetTop + rowShift2
        Dim leftCell60 As Integer = 350 + offsetLeft

        Dim topCell61 As Integer = 1322 + offsetTop + rowShift2
        Dim leftCell61 As Integer = 680 + offsetLeft

        Dim topCell62 As Integer = 1322 + offsetTop + rowShift2
        Dim leftCell62 As Integer = 1040 + offsetLeft

        ' Cells 71 to 73 share row 1390, at columns 325, 665 and 1015.
        Dim topCell71 As Integer = 1398 + offsetTop + rowShift2
        Dim leftCell71 As Integer = 330 + offsetLeft

        Dim topCell72 As Integer = 1398 + offsetTop + rowShift2
        Dim leftCell72 As Integer = 670 + offsetLeft

        Dim topCell73 As Integer = 1398 + offsetTop + rowShift2
        Dim leftCell73 As Integer = 1020 + offsetLeft

        ' Cells 101 to 104 on row 1472 and cells 105 to 108 on row 1532 use the same four columns:
        ' 305, 585, 815 and 1045.
        Dim topCell101 As Integer = 1480 + offsetTop + rowShift2
        Dim leftCell101 As Integer = 310 + offsetLeft

        Dim topCell102 As Integer = 1480 + offsetTop + rowShift2
        Dim leftCell102 As Integer = 590 + offsetLeft

        Dim topCell103 As Integer = 1480 + offsetTop + rowShift2
        Dim leftCell103 As Integer = 820 + offsetLeft

        Dim topCell104 As Integer = 1480 + offsetTop + rowShift2
        Dim leftCell104 As Integer = 1050 + offsetLeft

        Dim topCell105 As Integer = 1540 + offsetTop + rowShift2
        Dim leftCell105 As Integer = 310 + offsetLeft

        Dim topCell106 As Integer = 1540 + offsetTop + rowShift2
        Dim leftCell106 As Integer = 590 + offsetLeft

        Dim topCell107 As Integer = 1540 + offsetTop + rowShift2
        Dim leftCell107 As Integer = 820 + offsetLeft

        Dim topCell108 As Integer = 1540 + offsetTop + rowShift2
        Dim leftCell108 As Integer = 1050 + offsetLeft

        ' Cells 131 to 138 form the lowest block on the income page: two rows, at 1654 and 1730,
        ' with columns 290, 495, 815 and 1025.
        Dim topCell131 As Integer = 1662 + offsetTop + rowShift2
        Dim leftCell131 As Integer = 295 + offsetLeft

        Dim topCell132 As Integer = 1662 + offsetTop + rowShift2
        Dim leftCell132 As Integer = 500 + offsetLeft

        Dim topCell133 As Integer = 1662 + offsetTop + rowShift2
        Dim leftCell133 As Integer = 820 + offsetLeft

        Dim topCell134 As Integer = 1662 + offsetTop + rowShift2
        Dim leftCell134 As Integer = 1030 + offsetLeft

        Dim topCell135 As Integer = 1738 + offsetTop + rowShift2
        Dim leftCell135 As Integer = 295 + offsetLeft

        Dim topCell136 As Integer = 1738 + offsetTop + rowShift2
        Dim leftCell136 As Integer = 500 + offsetLeft

        Dim topCell137 As Integer = 1738 + offsetTop + rowShift2
        Dim leftCell137 As Integer = 820 + offsetLeft

        Dim topCell138 As Integer = 1738 + offsetTop + rowShift2
        Dim leftCell138 As Integer = 1030 + offsetLeft

        ' This copy is taken after all positions are set and is drawn one character per box in the
        ' first loop of the cover page.
        codFiscaleCifre = txtCodFiscaleSosti.Text

        ' Inside this block every call that starts with a dot goes to viewer. viewer is also named
        ' directly where its fields are changed.
        With viewer

            ' The cover page is drawn only when chkFrontespizio is checked. The same flag later
            ' decides whether the first personal page gets the firstPage flag.
            If chkFrontespizio.Checked Then
                ' pageType 1 selects the cover page image. It is the only place where the return
                ' value of AddPageImage is checked.
                pageType = 1
                ' If the cover page image cannot be added, the function leaves at once and returns
                ' False. No other page has been added at that point, and the progress dialog has
                ' not been created.
                If Not .AddPageImage(pageType, False) Then
                    result = False
                    Exit Function
                End If
                ' This prints the same text as codFiscaleSosti, one character per box on the
                ' tax-code row. codFiscaleSosti itself is drawn whole further down.
                For charIndex = 1 To Len(codFiscaleCifre)
                    ' Each character goes into its own box 33 units to the right of the previous
                    ' one. The loop starts at 1, so the first character sits at leftCodFiscale +
                    ' 33, which is 739 with the current offsets.
                    .DrawPageTextSmall(Mid(codFiscaleCifre, charIndex, 1), True, 20, 11, topCodFiscale, leftCodFiscale + 33 * charIndex)
                Next

                ' Every draw in this function passes True, 20 and 11. Only the text and the
                ' position change from one call to the next.
                .DrawPageTextSmall(markAnnullamento, True, 20, 11, topAnnulla, leftAnnulla)
                .DrawPageTextSmall(markSostituzione, True, 20, 11, topSost, leftSost)
                ' eventiEccezionali is read from txtEventiEccezionali and is not the same value as
                ' eventiEcc, which is read for each worker from txtEventiEcc.
                .DrawPageTextSmall(eventiEccezionali, True, 20, 11, topEventi, leftEventi)
                .DrawPageTextSmall(codFiscaleSosti, True, 20, 11, topCodFiscaleSosti, leftCodFiscaleSosti)
                .DrawPageTextSmall(denominazioneSostituto, True, 20, 11, topDenominazione, leftDenominazione)
                .DrawPageTextSmall(nomeSostituto, True, 20, 11, topNome, leftNome)
                .DrawPageTextSmall(emailSostituto, True, 20, 11, topEmail, leftEmail)
                .DrawPageTextSmall(telefonoSostituto, True, 20, 11, topTelefono, leftTelefono)

                ' This uses the same per-character layout as the agent tax code, 33 units per box
                ' starting one step right of the base.
                For charIndex = 1 To Len(codFiscSocDichiarante)
                    ' An empty company tax code gives Len 0, so this loop does not run and no box
                    ' is drawn.
                    .DrawPageTextSmall(Mid(codFiscSocDichiarante, charIndex, 1), True, 20, 11, topCfSocieta, leftCfSocieta + 33 * charIndex)
                Next
                ' The signer's tax code and role code print only when that tax code is not blank.
                ' Their surname and name below print either way.
                If Trim(codFiscaleSoggCom) <> "" Then
                    ' When the signer's tax code is blank, the role code is skipped even if one
                    ' was typed.
                    .DrawPageTextSmall(codFiscaleSoggCom, True, 20, 11, topCfSoggCom, leftCfSoggCom)
                    .DrawPageTextSmall(codCaricaSoggCom, True, 20, 11, topCodCarica, leftCodCarica)
                End If
                .DrawPageTextSmall(cognomeSoggCom, True, 20, 11, topCognomeSoggCom, leftCognomeSoggCom)
                .DrawPageTextSmall(nomeSoggCom, True, 20, 11, topNomeSoggCom, leftNomeSoggCom)
                ' blankText is always empty here.
                .DrawPageTextSmall(blankText, True, 20, 11, topBlank, leftBlank)

                ' These two values are drawn whether or not they are blank.
                .DrawPageTextSmall(numCertLavAutonomo, True, 20, 11, topNumCert, leftNumCert)
                .DrawPageTextSmall(quadroCT, True, 20, 11, topQuadroCT, leftQuadroCT)
                .DrawPageTextSmall(markFirmaComunicazione, True, 20, 11, topFirmaCom, leftFirmaCom)
                .DrawPageTextSmall(firmaComunicazione1, True, 20, 11, topFirmaCom1, leftFirmaCom1)
                .DrawPageTextSmall(firmaComunicazione2, True, 20, 11, topFirmaCom2, leftFirmaCom2)

                ' The intermediary tax code, both sending choices and the commitment date print
                ' only when the intermediary tax code is not blank.
                If Trim(codFiscaleIntermediario) <> "" Then
                    ' Both sending marks are drawn in this block. A mark whose option was not
                    ' checked is passed as an empty string.
                    .DrawPageTextSmall(codFiscaleIntermediario, True, 20, 11, topCfIntermediario, leftCfIntermediario)
                    .DrawPageTextSmall(markPredSostituto, True, 20, 11, topPredSostituto, leftPredSostituto)
                    .DrawPageTextSmall(markPredInvia, True, 20, 11, topPredInvia, leftPredInvia)
                    .DrawPageTextSmall(dataImpegno, True, 20, 11, topDataImpegno, leftDataImpegno)
                End If

                For charIndex = 1 To Len(dataImpegno)
                Next

                ' The intermediary signature block prints whether or not an intermediary tax code
                ' was entered. It is empty when chkFirmaIntermediario is unchecked.
                .DrawPageTextSmall(markFirmaIntermediario, True, 20, 11, topFirmaInterm, leftFirmaInterm)
                ' Both parts depend only on chkFirmaIntermediario, not on the intermediary tax
                ' code test above.
                .DrawPageTextSmall(firmaIntermediario, True, 20, 11, topFirmaInterm2, leftFirmaInterm2)
            End If

            ' The bar runs in marquee mode, so Maximum and Value only keep it shown full. Progress
            ' is reported through the two labels.
            Dim progress As New ProgressDialogs.ProgressForm
            ' The dialog is created only after the cover page has been added.
            progress.ProgressBar.Style = ProgressBarStyle.Marquee
            progress.ProgressBar.Maximum = 100
            progress.ProgressBar.Value = 100
            ' This first label text is replaced as soon as the first grid row is reached.
            progress.labeltop.Text = "Stampa di  "
            progress.labelfondo.Text = ""
            ' Show opens the dialog without blocking, so the loop below keeps running. That loop
            ' never yields to the message loop, so the Refresh call below is what repaints the
            ' labels for each row.
            progress.Show()
            Try
            ' This counts flexAnagrafica rows since the last file split, not pages.
            Dim rowsOnPage As Integer = 0
            ' Each row of flexAnagrafica is one worker, with the worker code in column 0.
            For anaRow = 0 To flexAnagrafica.RowCount - 1
                ' If flexAnagrafica has no rows, this loop body never runs, and the viewer holds
                ' only the cover page, if one was requested.
                codiceAnagrafica = Trim(flexAnagrafica.TextMatrix(anaRow, 0))
                ' For example, rows 0 to 29 raise the counter to 30 with no split. Row 30 makes it
                ' 31, triggers the split and resets it to 0. The next split then comes at row 61,
                ' so every later batch spans 31 grid rows.
                rowsOnPage = rowsOnPage + 1
                ' The check runs before the current row is drawn, so the row that pushes the count
                ' past 30 starts the new file and the counter restarts at 0 on it. The count
                ' includes rows with a blank code, so file boundaries follow grid rows, not
                ' printed workers.
                If rowsOnPage > 30 Then
                    ' The counter is set to 0 rather than 1, so the row that caused the split is
                    ' not counted in the new batch.
                    rowsOnPage = 0
                    ' Order matters here. The pages gathered so far are saved under the current
                    ' _fileIndex, then the index is bumped and _pageCount reset, so later pages go
                    ' to the next file.
                    viewer.SavePages()
                    viewer._fileIndex = viewer._fileIndex + 1
                    viewer._pageCount = 0
                End If
                ' Str gives a positive number a leading space, which Trim removes. For example,
                ' base "CU" with _fileIndex 3 gives "CU3". This name is used only for the progress
                ' label.
                Dim pageFileName As String = viewer._baseFileName.Trim() & Str(viewer._fileIndex).Trim() & ""
                ' The batch name shown here is taken after any split above, so it names the batch
                ' the current row is drawn into.
                progress.labeltop.Text = "Attendere Stampa Pagina " & pageFileName
                progress.labelfondo.Text = "Stampa di " & codiceAnagrafica
                ' Refresh repaints the dialog with the new labels before the row's pages are
                ' built.
                progress.Refresh()
                ' Rows with a blank worker code draw nothing, but they still counted toward the
                ' 30-row file split above.
                If codiceAnagrafica <> "" Then
                    ' The worker fields are read from the text boxes after this call, once per
                    ' grid row. Keep this call ahead of those reads.
                    Call FillFieldsFromGridRow(anaRow)
                    ' These positions are fixed and get the same offsets as the cover page. They
                    ' are set again for each worker.
                    topAnnoCU = 145 + offsetTop
                    ' These positions do not depend on the row, so every worker gets the same
                    ' layout. Only the text values change.
                    leftAnnoCU = 1065 + offsetLeft
                    topCfDatLav = 338 + offsetTop
                    leftCfDatLav = 280 + offsetLeft
                    topCognomeDatLav = 338 + offsetTop
                    leftCognomeDatLav = 590 + offsetLeft
                    topNomeDatLav = 338 + offsetTop
                    leftNomeDatLav = 985 + offsetLeft
                    topComuneDatLav = 420 + offsetTop
                    leftComuneDatLav = 270 + offsetLeft
                    topProvDatLav = 420 + offsetTop
                    leftProvDatLav = 704 + offsetLeft
                    topCapDatLav = 420 + offsetTop
                    leftCapDatLav = 775 + offsetLeft
                    topIndirizzoDatLav = 420 + offsetTop
                    leftIndirizzoDatLav = 885 + offsetLeft
                    topTelefonoDatLav = 502 + offsetTop
                    leftTelefonoDatLav = 280 + offsetLeft
                    topEmailDatLav = 502 + offsetTop
                    leftEmailDatLav = 590 + offsetLeft
                    topCodAttiv = 502 + offsetTop
                    leftCodAttiv = 1050 + offsetLeft
                    topCodSede = 502 + offsetTop
                    leftCodSede = 1165 + offsetLeft
                    topCfSubentrante = 580 + offsetTop
                    leftCfSubentrante = 280 + offsetLeft
                    topCfDip = 665 + offsetTop
                    leftCfDip = 280 + offsetLeft
                    topCognomeDip = 665 + offsetTop
                    leftCognomeDip = 590 + offsetLeft
                    topNomeDip = 665 + offsetTop
                    leftNomeDip = 985 + offsetLeft
                    ' The birth line is row 742 with eight fields. The sex mark at 270 and the
                    ' birth date at 310 are 40 units apart.
                    topSesso = 750 + offsetTop
                    leftSesso = 275 + offsetLeft
                    topDataNascita = 750 + offsetTop
                    leftDataNascita = 315 + offsetLeft
                    topComuneNasc = 750 + offsetTop
                    leftComuneNasc = 528 + offsetLeft
                    topProvNasc = 750 + offsetTop
                    leftProvNasc = 810 + offsetLeft
                    topCatParticolari = 750 + offsetTop
                    leftCatParticolari = 902 + offsetLeft
                    topEventiEcc = 750 + offsetTop
                    leftEventiEcc = 990 + offsetLeft
                    topCasiEsclusione = 750 + offsetTop
                    leftCasiEsclusione = 1083 + offsetLeft
                    topStatoEstero = 750 + offsetTop
                    leftStatoEstero = 1170 + offsetLeft
                    ' The fiscal domicile fields before and after use rows 822 and 902, with the
                    ' same four columns: 275, 967, 1047 and 1167.
                    topComunePre = 830 + offsetTop
                    leftComunePre = 280 + offsetLeft
                    topProvPre = 830 + offsetTop
                    leftProvPre = 972 + offsetLeft
                    topCodComunePre = 830 + offsetTop
                    leftCodComunePre = 1052 + offsetLeft
                    topFusionePre = 830 + offsetTop
                    leftFusionePre = 1172 + offsetLeft
                    topComunePost = 910 + offsetTop
                    leftComunePost = 280 + offsetLeft
                    topProvPost = 910 + offsetTop
                    leftProvPost = 972 + offsetLeft
                    topCodComunePost = 910 + offsetTop
                    leftCodComunePost = 1052 + offsetLeft
                    topFusionePost = 910 + offsetTop
                    leftFusionePost = 1172 + offsetLeft
                    topCfRapp = 990 + offsetTop
                    leftCfRapp = 280 + offsetLeft
                    ' Rows 1062 and 1145 hold the foreign address fields and the three marks. The
                    ' two marks at column 1200 are stacked 83 units apart.
                    topCodIdentEstero = 1070 + offsetTop
                    leftCodIdentEstero = 280 + offsetLeft
                    topLocalitaEstera = 1070 + offsetTop
                    leftLocalitaEstera = 580 + offsetLeft
                    topLuogoAttinenza = 1070 + offsetTop
                    leftLuogoAttinenza = 1205 + offsetLeft
                    topIndirizzoEstero = 1153 + offsetTop
                    leftIndirizzoEstero = 280 + offsetLeft
                    topNonResid = 1153 + offsetTop
                    leftNonResid = 995 + offsetLeft
                    topCodStatoEstero = 1153 + offsetTop
                    leftCodStatoEstero = 1120 + offsetLeft
                    topFrontaliere = 1153 + offsetTop
                    leftFrontaliere = 1205 + offsetLeft
                    ' Row 1232 holds the date at 267 and the signature mark at 495. The two
                    ' signature lines sit at column 575, on rows 1212 and 1232.
                    topDataAna = 1240 + offsetTop
                    leftDataAna = 272 + offsetLeft
                    topFirmaSostMark = 1240 + offsetTop
                    leftFirmaSostMark = 500 + offsetLeft
                    topFirmaSost1 = 1220 + offsetTop
                    leftFirmaSost1 = 580 + offsetLeft
                    topFirmaSost2 = 1240 + offsetTop
                    leftFirmaSost2 = 580 + offsetLeft

                    ' All personal page values come from the text boxes. They are read only after
                    ' FillFieldsFromGridRow has run for this row.
                    annoCU = txtAnnoCU.Text
                    ' The year and the employer fields are read for each worker, so whatever
                    ' FillFieldsFromGridRow leaves in these text boxes is what prints.
                    codFiscDatLav = txtCodFisc_DatLav.Text
                    cognomeDatLav = txtCognome_DatLav.Text
                    nomeDatLav = txtNome_DatLav.Text
                    comuneDatLav = txtComune_DatLav.Text
                    provDatLav = txtProv_DatLav.Text
                    capDatLav = txtCAP_DatLav.Text
                    indirizzoDatLav = txtIndirizzo_DatLav.Text
                    telefonoDatLav = txtTelefono_DatLav.Text
                    emailDatLav = txtEmail_DatLav.Text
                    codAttivDatLav = txtCodAttiv_DatLav.Text
                    codSedeDatLav = txtCodSede_DatLav.Text
                    ' The worker's tax code is kept untrimmed for printing. Only the length test
                    ' below trims it.
                    codFiscDipende = txtCodFisc_Dipende.Text
                    cognomeDipende = txtCognome_Dipende.Text
                    nomeDipende = txtNome_Dipende.Text

                    ' Birth data is printed only when the trimmed worker tax code has at least 16
                    ' characters. A shorter or blank code leaves sex, birth date, birth town and
                    ' province empty.
                    If Len(Trim(codFiscDipende)) < 16 Then
                        ' All four birth fields are cleared together, so none of them keeps a
                        ' value from the previous worker.
                        sessoDipende = ""
                        dataNascitaDipende = ""
                        comuneNascDipende = ""
                        provNascDipende = ""
                    Else
                        'sesso
                        If OptionMaschio_Dipende.Checked Then
                            ' When OptionMaschio_Dipende is not checked, the second mark is used,
                            ' whether or not any other sex option is checked.
                            sessoDipende = Chr(16) & Chr(12)
                        Else
                            sessoDipende = Chr(16) & Chr(244)
                        End If
                        'data di nascita
                        dataNascitaDipende = Mid(txtNatoIl_Dipende.Text, 1, 2) + Chr(16) & Chr(12) + Mid(txtNatoIl_Dipende.Text, 4, 2) + Chr(16) & Chr(12) + Mid(txtNatoIl_Dipende.Text, 7, 4)
                        'comune di nascita e provincia di nascita
                        comuneNascDipende = txtComuneNasc_Dipende.Text
                        provNascDipende = txtProvNasc_Dipende.Text
                    End If

                    ' These fields and the fiscal domicile fields below are read as typed, with no
                    ' trimming and no blank test.
                    catParticolari = txtCatParticolari.Text
                    eventiEcc = txtEventiEcc.Text
                    casiEsclusione = txtCasiEsclusione.Text
                    statoEstero = txtStatoEstero.Text
                    comuneFiscalePre = txtComuneFiscalePre_Dipende.Text
                    provFiscPre = txtProvFiscPre_Dipende.Text
                    codComunePre = txtCodComunePre_Dipende.Text
                    fusioneComPre = txtFusioneComFiscalePre_Dipende.Text
                    comuneFiscalePost = txtComuneFiscalePost_Dipende.Text
                    provFiscPost = txtProvFiscPost_Dipende.Text
                    codComunePost = txtCodComunePost_Dipende.Text
                    fusioneComPost = txtFusioneComFiscalePost_Dipende.Text
                    ' The representative's tax code and the foreign fields print on every personal
                    ' page, even when they are blank.
                    codFiscaleRapp = txtCodFiscale_Rapp_ANA.Text
                    codIdentFiscEstero = txtCodIdentFiscEstero.Text
                    localitaEstera = txtLocalitaEstera.Text
                    indirizzoEstero = txtIndirizzoEstero.Text
                    codStatoEstero = txtCodStatoEstero.Text
                    'data
                    dataAna = Mid(txtData_ANA.Text, 1, 2) + Chr(16) & Chr(12) + Mid(txtData_ANA.Text, 4, 2) + Chr(16) & Chr(12) + Mid(txtData_ANA.Text, 7, 4)
                    ' The agent's signature mark and both signature lines are filled only when
                    ' chkFirmaSostImposta is checked. Otherwise they are cleared for every worker.
                    If chkFirmaSostImposta.Checked Then
                        ' This check box is read for each worker, after FillFieldsFromGridRow has
                        ' run for the current row.
                        markFirmaSostImposta = Chr(16) & Chr(12)
                        firmaDelSostituto1 = txtFirmaDelSostituto1.Text
                        firmaDelSostituto2 = txtFirmaDelSostituto2.Text
                    Else
                        markFirmaSostImposta = ""
                        firmaDelSostituto1 = ""
                        firmaDelSostituto2 = ""
                    End If
                    'LUOGO ATTINENZA
                    markLuogoAttinenza = ""
                    ' Each mark is cleared just before its check box is read, so each worker's
                    ' marks reflect only the check box states at that moment.
                    If chkLuogoAttinenza.Checked Then markLuogoAttinenza = Chr(16) & Chr(12)
                    markNonResidSchumacker = ""
                    If chkNonResidShumacker.Checked Then markNonResidSchumacker = Chr(16) & Chr(12)
                    markFrontaliere = ""
                    If chkFrontaliere.Checked Then markFrontaliere = Chr(16) & Chr(12)

                    ' The whole of flexLavAutonomi is scanned once for each worker, matching the
                    ' trimmed column 2 against the trimmed code. Every row that matches prints, in
                    ' grid order, so duplicate rows print twice.
                    For rowIndex = 0 To flexLavAutonomi.RowCount - 1
                        ' Column 2 is trimmed here too, so spaces around either code do not stop a
                        ' match. Any other difference, such as leading zeros, does.
                        cell2 = Trim(flexLavAutonomi.TextMatrix(rowIndex, 2))

                        ' A non-matching row is skipped without a page. A worker code with no
                        ' matching row gets no page at all, not even a personal data page.
                        If cell2 = codiceAnagrafica Then
                            ' Val reads the leading number of column 0, so a blank or non-numeric
                            ' cell gives 0.
                            moduleNumber = Val(flexLavAutonomi.TextMatrix(rowIndex, 0))
                            ' Only a row with module number 1 adds the personal data page. Any
                            ' other number, including 0 from a blank or non-numeric cell, skips
                            ' straight to the income page for that row.
                            If moduleNumber = 1 Then
                                ' pageType 3 is used only in this branch, so a worker whose
                                ' matching rows all have other module numbers gets income pages
                                ' only.
                                pageType = 3
                                ' Resetting here keeps a True from an earlier personal page out of
                                ' this one.
                                firstPage = False
                                ' firstPage is True only when no cover page was requested and the
                                ' matching row is the very first row of flexLavAutonomi. A worker
                                ' whose first matching row sits lower never gets it.
                                If chkFrontespizio.Checked = False And rowIndex = 0 Then firstPage = True
                                ' pageType 3 is the personal data page. pageType 1 is the cover
                                ' and pageType 7 the income page.
                                .AddPageImage(pageType, firstPage)

                                ' The personal page draws each value read above, from the year at
                                ' row 137 down to the signature lines at row 1232.
                                .DrawPageTextSmall(annoCU, True, 20, 11, topAnnoCU, leftAnnoCU)
                                .DrawPageTextSmall(codFiscDatLav, True, 20, 11, topCfDatLav, leftCfDatLav)
                                .DrawPageTextSmall(cognomeDatLav, True, 20, 11, topCognomeDatLav, leftCognomeDatLav)
                                .DrawPageTextSmall(nomeDatLav, True, 20, 11, topNomeDatLav, leftNomeDatLav)
                                .DrawPageTextSmall(comuneDatLav, True, 20, 11, topComuneDatLav, leftComuneDatLav)
                                .DrawPageTextSmall(provDatLav, True, 20, 11, topProvDatLav, leftProvDatLav)
                                .DrawPageTextSmall(capDatLav, True, 20, 11, topCapDatLav, leftCapDatLav)
                                .DrawPageTextSmall(indirizzoDatLav, True, 20, 11, topIndirizzoDatLav, leftIndirizzoDatLav)
                                .DrawPageTextSmall(telefonoDatLav, True, 20, 11, topTelefonoDatLav, leftTelefonoDatLav)
                                .DrawPageTextSmall(emailDatLav, True, 20, 11, topEmailDatLav, leftEmailDatLav)
                                .DrawPageTextSmall(codAttivDatLav, True, 20, 11, topCodAttiv, leftCodAttiv)
                                .DrawPageTextSmall(codSedeDatLav, True, 20, 11, topCodSede, leftCodSede)
                                ' This value was read once before the loop, not from the current
                                ' worker's fields.
                                .DrawPageTextSmall(codFiscSubentrante, True, 20, 11, topCfSubentrante, leftCfSubentrante)
                                .DrawPageTextSmall(codFiscDipende, True, 20, 11, topCfDip, leftCfDip)
                                .DrawPageTextSmall(cognomeDipende, True, 20, 11, topCognomeDip, leftCognomeDip)
                                .DrawPageTextSmall(nomeDipende, True, 20, 11, topNomeDip, leftNomeDip)
                                ' The sex mark and the birth fields are empty strings when the
                                ' worker's tax code has fewer than 16 characters.
                                .DrawPageTextSmall(sessoDipende, True, 20, 11, topSesso, leftSesso)
                                .DrawPageTextSmall(dataNascitaDipende, True, 20, 11, topDataNascita, leftDataNascita)
                                .DrawPageTextSmall(comuneNascDipende, True, 20, 11, topComuneNasc, leftComuneNasc)
                                .DrawPageTextSmall(provNascDipende, True, 20, 11, topProvNasc, leftProvNasc)
                                .DrawPageTextSmall(catParticolari, True, 20, 11, topCatParticolari, leftCatParticolari)
                                .DrawPageTextSmall(eventiEcc, True, 20, 11, topEventiEcc, leftEventiEcc)
                                .DrawPageTextSmall(casiEsclusione, True, 20, 11, topCasiEsclusione, leftCasiEsclusione)
                                .DrawPageTextSmall(statoEstero, True, 20, 11, topStatoEstero, leftStatoEstero)
                                .DrawPageTextSmall(comuneFiscalePre, True, 20, 11, topComunePre, leftComunePre)
                                .DrawPageTextSmall(provFiscPre, True, 20, 11, topProvPre, leftProvPre)
                                .DrawPageTextSmall(codComunePre, True, 20, 11, topCodComunePre, leftCodComunePre)
                                .DrawPageTextSmall(fusioneComPre, True, 20, 11, topFusionePre, leftFusionePre)
                                .DrawPageTextSmall(comuneFiscalePost, True, 20, 11, topComunePost, leftComunePost)
                                .DrawPageTextSmall(provFiscPost, True, 20, 11, topProvPost, leftProvPost)
                                .DrawPageTextSmall(codComunePost, True, 20, 11, topCodComunePost, leftCodComunePost)
                                .DrawPageTextSmall(fusioneComPost, True, 20, 11, topFusionePost, leftFusionePost)
                                .DrawPageTextSmall(codFiscaleRapp, True, 20, 11, topCfRapp, leftCfRapp)
                                .DrawPageTextSmall(codIdentFiscEstero, True, 20, 11, topCodIdentEstero, leftCodIdentEstero)
                                .DrawPageTextSmall(localitaEstera, True, 20, 11, topLocalitaEstera, leftLocalitaEstera)
                                .DrawPageTextSmall(indirizzoEstero, True, 20, 11, topIndirizzoEstero, leftIndirizzoEstero)
                                .DrawPageTextSmall(markLuogoAttinenza, True, 20, 11, topLuogoAttinenza, leftLuogoAttinenza)
                                .DrawPageTextSmall(markNonResidSchumacker, True, 20, 11, topNonResid, leftNonResid)
                                .DrawPageTextSmall(codStatoEstero, True, 20, 11, topCodStatoEstero, leftCodStatoEstero)
                                .DrawPageTextSmall(markFrontaliere, True, 20, 11, topFrontaliere, leftFrontaliere)
                                .DrawPageTextSmall(dataAna, True, 20, 11, topDataAna, leftDataAna)
                                .DrawPageTextSmall(markFirmaSostImposta, True, 20, 11, topFirmaSostMark, leftFirmaSostMark)
                                .DrawPageTextSmall(firmaDelSostituto1, True, 20, 11, topFirmaSost1, leftFirmaSost1)
                                ' Nothing else is drawn on the personal page. The income page for
                                ' the same row follows at once.
                                .DrawPageTextSmall(firmaDelSostituto2, True, 20, 11, topFirmaSost2, leftFirmaSost2)
                            End If
                            'CT
                            cell0 = Val(flexLavAutonomi.TextMatrix(rowIndex, 0)).ToString("00")
                            ' Column 2 is read again after the match, so cell2 holds the same
                            ' trimmed worker code drawn on the income page.
                            cell2 = Trim(flexLavAutonomi.TextMatrix(rowIndex, 2))
                            ' Columns 4 and 5 are drawn as trimmed text at the top of the income
                            ' page.
                            cell4 = Trim(flexLavAutonomi.TextMatrix(rowIndex, 4))
                            cell5 = Trim(flexLavAutonomi.TextMatrix(rowIndex, 5))
                            cell6 = Trim(flexLavAutonomi.TextMatrix(rowIndex, 6))
                            ' Only a value of exactly -1 selects the first mark. Blank, 0 or any
                            ' other number selects the second one.
                            If Val(cell6) = -1 Then cell6 = Chr(16) & Chr(12) Else cell6 = Chr(16) & Chr(244)

                            ' Amount columns go through FormatParsedAmount with width 14. Code and
                            ' text columns such as 9, 32 to 36 and 52 are only trimmed. Keep this
                            ' split if columns move.
                            cell7 = FormatParsedAmount(flexLavAutonomi.TextMatrix(rowIndex, 7), 14)
                            ' Amount columns are passed to FormatParsedAmount as raw cell text,
                            ' without trimming. Only the code and text columns are trimmed here.
                            cell8 = FormatParsedAmount(flexLavAutonomi.TextMatrix(rowIndex, 8), 14)
                            ' Column 9 shares row 352 with three amounts but is printed as trimmed
                            ' text.
                            cell9 = Trim(flexLavAutonomi.TextMatrix(rowIndex, 9))

                            cell10 = FormatParsedAmount(flexLavAutonomi.TextMatrix(rowIndex, 10), 14)
                            cell11 = FormatParsedAmount(flexLavAutonomi.TextMatrix(rowIndex, 11), 14)
                            cell12 = FormatParsedAmount(flexLavAutonomi.TextMatrix(rowIndex, 12), 14)
                            cell13 = FormatParsedAmount(flexLavAutonomi.TextMatrix(rowIndex, 13), 14)
                            cell14 = FormatParsedAmount(flexLavAutonomi.TextMatrix(rowIndex, 14), 14)
                            cell15 = FormatParsedAmount(flexLavAutonomi.TextMatrix(rowIndex, 15), 14)
                            cell16 = FormatParsedAmount(flexLavAutonomi.TextMatrix(rowIndex, 16), 14)
                            cell17 = FormatParsedAmount(flexLavAutonomi.TextMatrix(rowIndex, 17), 14)
                            cell18 = FormatParsedAmount(flexLavAutonomi.TextMatrix(rowIndex, 18), 14)
                            cell19 = FormatParsedAmount(flexLavAutonomi.TextMatrix(rowIndex, 19), 14)
                            cell20 = FormatParsedAmount(flexLavAutonomi.TextMatrix(rowIndex, 20), 14)
                            cell21 = FormatParsedAmount(flexLavAutonomi.TextMatrix(rowIndex, 21), 14)
                            cell22 = FormatParsedAmount(flexLavAutonomi.TextMatrix(rowIndex, 22), 14)
                            cell23 = FormatParsedAmount(flexLavAutonomi.TextMatrix(rowIndex, 23), 14)
                            cell24 = FormatParsedAmount(flexLavAutonomi.TextMatrix(rowIndex, 24), 14)
                            cell25 = FormatParsedAmount(flexLavAutonomi.TextMatrix(rowIndex, 25), 14)

                            ' Columns 32 to 36 are printed as trimmed text at their positions,
                            ' with no padding, so their width on the page depends on what was
                            ' typed.
                            cell32 = Trim(flexLavAutonomi.TextMatrix(rowIndex, 32))
                            cell33 = Trim(flexLavAutonomi.TextMatrix(rowIndex, 33))
                            cell34 = Trim(flexLavAutonomi.TextMatrix(rowIndex, 34))
                            cell35 = Trim(flexLavAutonomi.TextMatrix(rowIndex, 35))
                            cell36 = Trim(flexLavAutonomi.TextMatrix(rowIndex, 36))

                            ' Columns 37 and 38 are amounts, even though column 39 beside them is
                            ' turned into a mark.
                            cell37 = FormatParsedAmount(flexLavAutonomi.TextMatrix(rowIndex, 37), 14)
                            cell38 = FormatParsedAmount(flexLavAutonomi.TextMatrix(rowIndex, 38), 14)

                            cell39 = Trim(flexLavAutonomi.TextMatrix(rowIndex, 39))
                            ' This follows the same rule as column 6: only -1 selects the first
                            ' mark, and everything else gives the second.
                            If Val(cell39) = -1 Then cell39 = Chr(16) & Chr(12) Else cell39 = Chr(16) & Chr(244)

                            cell40 = FormatParsedAmount(flexLavAutonomi.TextMatrix(rowIndex, 40), 14)
                            cell41 = FormatParsedAmount(flexLavAutonomi.TextMatrix(rowIndex, 41), 14)
                            cell42 = FormatParsedAmount(flexLavAutonomi.TextMatrix(rowIndex, 42), 14)
                            cell43 = FormatParsedAmount(flexLavAutonomi.TextMatrix(rowIndex, 43), 14)
                            cell44 = FormatParsedAmount(flexLavAutonomi.TextMatrix(rowIndex, 44), 14)
                            cell45 = FormatParsedAmount(flexLavAutonomi.TextMatrix(rowIndex, 45), 14)


                            ' The later cells follow the same split: 52, 71 to 73, 101 and 105 are
                            ' only trimmed, while the rest are amounts of width 14.
                            Dim cell52 As String = Trim(flexLavAutonomi.TextMatrix(rowIndex, 52))
                            ' cell52 and the values after it are declared here, so they exist only
                            ' for the current matching row.
                            Dim cell53 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(rowIndex, 53), 14)
                            Dim cell54 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(rowIndex, 54), 14)
                            Dim cell55 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(rowIndex, 55), 14)
                            Dim cell56 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(rowIndex, 56), 14)
                            Dim cell57 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(rowIndex, 57), 14)
                            Dim cell58 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(rowIndex, 58), 14)
                            Dim cell59 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(rowIndex, 59), 14)
                            Dim cell60 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(rowIndex, 60), 14)
                            Dim cell61 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(rowIndex, 61), 14)
                            Dim cell62 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(rowIndex, 62), 14)

                            ' Columns 71 to 73 are kept as trimmed text, like column 52.
                            Dim cell71 As String = Trim(flexLavAutonomi.TextMatrix(rowIndex, 71))
                            Dim cell72 As String = Trim(flexLavAutonomi.TextMatrix(rowIndex, 72))
                            Dim cell73 As String = Trim(flexLavAutonomi.TextMatrix(rowIndex, 73))
                            Dim cell101 As String = Trim(flexLavAutonomi.TextMatrix(rowIndex, 101))
                            Dim cell102 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(rowIndex, 102), 14)
                            Dim cell103 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(rowIndex, 103), 14)
                            Dim cell104 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(rowIndex, 104), 14)
                            Dim cell105 As String = Trim(flexLavAutonomi.TextMatrix(rowIndex, 105))
                            Dim cell106 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(rowIndex, 106), 14)
                            Dim cell107 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(rowIndex, 107), 14)
                            Dim cell108 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(rowIndex, 108), 14)

                            ' Columns 131 to 138 are all amounts and fill the lowest block of the
                            ' income page.
                            Dim cell131 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(rowIndex, 131), 14)
                            Dim cell132 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(rowIndex, 132), 14)
                            Dim cell133 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(rowIndex, 133), 14)
                            Dim cell134 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(rowIndex, 134), 14)
                            Dim cell135 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(rowIndex, 135), 14)
                            Dim cell136 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(rowIndex, 136), 14)
                            Dim cell137 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(rowIndex, 137), 14)
                            Dim cell138 As String = FormatParsedAmount(flexLavAutonomi.TextMatrix(rowIndex, 138), 14)

                            ' An income page is added for every matching row, whatever its module
                            ' number. A worker with two matching rows gets two income pages.
                            pageType = 7
                            ' For a row with module number 1, the personal page is added before
                            ' this one, so that row's personal data page comes directly before its
                            ' income page in the viewer.
                            .AddPageImage(pageType, False)
                            ' cell0 comes from Val of column 0, padded to at least two digits. So
                            ' 1 prints as "0" and "1" in two boxes, a blank cell as "00", and 123
                            ' takes three boxes.
                            For charIndex = 1 To Len(cell0)
                                ' The module number uses the same per-character layout, one box
                                ' every 33 units from leftCell0 + 33.
                                .DrawPageTextSmall(Mid(cell0, charIndex, 1), True, 20, 11, topCell0, leftCell0 + 33 * charIndex)
                            Next

                            ' cell2 prints the matched worker code whole at the top left of the
                            ' income page.
                            .DrawPageTextSmall(cell2, True, 20, 11, topCell2, leftCell2)
                            .DrawPageTextSmall(cell4, True, 20, 11, topCell4, leftCell4)
                            .DrawPageTextSmall(cell5, True, 20, 11, topCell5, leftCell5)
                            .DrawPageTextSmall(cell6, True, 20, 11, topCell6, leftCell6)
                            .DrawPageTextSmall(cell7, True, 20, 11, topCell7, leftCell7)
                            .DrawPageTextSmall(cell8, True, 20, 11, topCell8, leftCell8)
                            .DrawPageTextSmall(cell9, True, 20, 11, topCell9, leftCell9)
                            .DrawPageTextSmall(cell10, True, 20, 11, topCell10, leftCell10)
                            .DrawPageTextSmall(cell11, True, 20, 11, topCell11, leftCell11)
                            .DrawPageTextSmall(cell12, True, 20, 11, topCell12, leftCell12)
                            .DrawPageTextSmall(cell13, True, 20, 11, topCell13, leftCell13)
                            .DrawPageTextSmall(cell14, True, 20, 11, topCell14, leftCell14)
                            .DrawPageTextSmall(cell15, True, 20, 11, topCell15, leftCell15)
                            .DrawPageTextSmall(cell16, True, 20, 11, topCell16, leftCell16)
                            .DrawPageTextSmall(cell17, True, 20, 11, topCell17, leftCell17)
                            .DrawPageTextSmall(cell18, True, 20, 11, topCell18, leftCell18)
                            .DrawPageTextSmall(cell19, True, 20, 11, topCell19, leftCell19)
                            .DrawPageTextSmall(cell20, True, 20, 11, topCell20, leftCell20)
                            .DrawPageTextSmall(cell21, True, 20, 11, topCell21, leftCell21)
                            .DrawPageTextSmall(cell22, True, 20, 11, topCell22, leftCell22)
                            .DrawPageTextSmall(cell23, True, 20, 11, topCell23, leftCell23)
                            .DrawPageTextSmall(cell25, True, 20, 11, topCell25, leftCell25)
                            ' From here on, the drawn cells use the positions that follow
                            ' rowShift2, except cell32, which follows rowShift.
                            .DrawPageTextSmall(cell32, True, 20, 11, topCell32, leftCell32)
                            .DrawPageTextSmall(cell33, True, 20, 11, topCell33, leftCell33)
                            .DrawPageTextSmall(cell34, True, 20, 11, topCell34, leftCell34)
                            .DrawPageTextSmall(cell35, True, 20, 11, topCell35, leftCell35)
                            .DrawPageTextSmall(cell36, True, 20, 11, topCell36, leftCell36)
                            .DrawPageTextSmall(cell37, True, 20, 11, topCell37, leftCell37)
                            .DrawPageTextSmall(cell38, True, 20, 11, topCell38, leftCell38)
                            .DrawPageTextSmall(cell39, True, 20, 11, topCell39, leftCell39)
                            .DrawPageTextSmall(cell40, True, 20, 11, topCell40, leftCell40)
                            .DrawPageTextSmall(cell41, True, 20, 11, topCell41, leftCell41)
                            .DrawPageTextSmall(cell42, True, 20, 11, topCell42, leftCell42)
                            .DrawPageTextSmall(cell43, True, 20, 11, topCell43, leftCell43)
                            .DrawPageTextSmall(cell44, True, 20, 11, topCell44, leftCell44)
                            .DrawPageTextSmall(cell45, True, 20, 11, topCell45, leftCell45)
                            ' Cells 52 and above are drawn in the order they were read, row by row
                            ' down the page.
                            .DrawPageTextSmall(cell52, True, 20, 11, topCell52, leftCell52)
                            .DrawPageTextSmall(cell53, True, 20, 11, topCell53, leftCell53)
                            .DrawPageTextSmall(cell54, True, 20, 11, topCell54, leftCell54)
                            .DrawPageTextSmall(cell55, True, 20, 11, topCell55, leftCell55)
                            .DrawPageTextSmall(cell56, True, 20, 11, topCell56, leftCell56)
                            .DrawPageTextSmall(cell57, True, 20, 11, topCell57, leftCell57)
                            .DrawPageTextSmall(cell58, True, 20, 11, topCell58, leftCell58)
                            .DrawPageTextSmall(cell59, True, 20, 11, topCell59, leftCell59)
                            .DrawPageTextSmall(cell60, True, 20, 11, topCell60, leftCell60)
                            .DrawPageTextSmall(cell61, True, 20, 11, topCell61, leftCell61)
                            .DrawPageTextSmall(cell62, True, 20, 11, topCell62, leftCell62)
                            .DrawPageTextSmall(cell71, True, 20, 11, topCell71, leftCell71)
                            .DrawPageTextSmall(cell72, True, 20, 11, topCell72, leftCell72)
                            .DrawPageTextSmall(cell73, True, 20, 11, topCell73, leftCell73)
                            .DrawPageTextSmall(cell101, True, 20, 11, topCell101, leftCell101)
                            .DrawPageTextSmall(cell102, True, 20, 11, topCell102, leftCell102)
                            .DrawPageTextSmall(cell103, True, 20, 11, topCell103, leftCell103)
                            .DrawPageTextSmall(cell104, True, 20, 11, topCell104, leftCell104)
                            .DrawPageTextSmall(cell105, True, 20, 11, topCell105, leftCell105)
                            .DrawPageTextSmall(cell106, True, 20, 11, topCell106, leftCell106)
                            .DrawPageTextSmall(cell107, True, 20, 11, topCell107, leftCell107)
                            .DrawPageTextSmall(cell108, True, 20, 11, topCell108, leftCell108)
                            .DrawPageTextSmall(cell131, True, 20, 11, topCell131, leftCell131)
                            .DrawPageTextSmall(cell132, True, 20, 11, topCell132, leftCell132)
                            .DrawPageTextSmall(cell133, True, 20, 11, topCell133, leftCell133)
                            .DrawPageTextSmall(cell134, True, 20, 11, topCell134, leftCell134)
                            .DrawPageTextSmall(cell135, True, 20, 11, topCell135, leftCell135)
                            .DrawPageTextSmall(cell136, True, 20, 11, topCell136, leftCell136)
                            .DrawPageTextSmall(cell137, True, 20, 11, topCell137, leftCell137)
                            ' This is the last field of the income page. The scan then goes on to
                            ' the next flexLavAutonomi row for the same worker.
                            .DrawPageTextSmall(cell138, True, 20, 11, topCell138, leftCell138)
                        End If
                    Next
                End If
            Next
            ' The dialog closes after every worker has been processed. Pages gathered since the
            ' last split are not saved here.
            Finally
                ' There is no Catch, so an exception in the loop still closes the dialog here and
                ' then passes on to the caller, instead of turning into a False result.
                progress.Close()
            End Try
        End With
        ' This is still True here unless the cover page failed above.
        Return result
    End Function

End Class
End Namespace
