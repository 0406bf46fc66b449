' Fills the FlexConti grid with article rows read through the Apollo API work areas, taking search
' settings from the form's controls. The first load decides between EAN and code search. The
' method then tries an exact seek on the selected code. If that seek fails, or the code has the
' wrong length, it scans forward from the nearest matching prefix instead. Each record passes a
' group filter and an optional negative-stock filter, then becomes one separator-joined grid row.
' Every work area opened here is selected and closed before the grid is shown, and LoadRows is
' called afterwards to page back one screen.
Option Strict Off
Option Explicit On

Imports Resources2
Imports sx = Apollo.ApolloAPI

Namespace ArticleCostEntry
Partial Friend Class ArticleEntryForm
	Inherits System.Windows.Forms.Form
	
    ''' <summary>
    ''' Each sx_Select switches the active area, so the reads and seeks that follow go to the area
    ''' selected last. The order of Select calls is therefore needed whenever two tables are read in
    ''' the same step.
    ''' </summary>
    Private Sub PopulateProductGrid()
        '-------------------------------------------------------------------
        ' PROCEDURA        : CaricaFlex
        ' OBIETTIVO        : Carica il Flex con i dati richiesti
        '-------------------------------------------------------------------
        Dim QMaxRow As Integer, nIncrDecr As Integer
        Dim xRigaFlex, xDescCollegata, DataCercaSt As String
        Dim ConoscioFiliale As Object
        Dim xstrChiav, xNomeVet, xCodColl, ValoreStringa, sPrezzoAcq, sQtaTot As String
        Dim x_QtaTot As Decimal     'Calcolata (x_QtaTotD + x_QtaTotK)
        Dim x_QtaTotD, x_QtaTotK As Decimal
        Dim sQtaK4, sQtaK3, sQtaK2, sQtaK1, sQtaD4, sQtaD3, sQtaD2, sQtaD1 As String
        Dim sImporto4, sImporto3, sImporto2, sImporto1 As String
        Dim nValore2, nValore1, nPrezzoAcq, nImporto4, nImporto3, nImporto2, nImporto1 As Decimal
        Dim xTipoRiga, xCodArtCcm, xCodCollegato2, xRifCM, xCodCollegato1, xCodPpf, xAliquota As String
        Dim nPrezzo As Decimal
        Dim xDescArticolo, xRigaFlexC, sQPrimaVolta, xSiglaCliFor As String
        Dim nContaRighe As Integer
        Dim xCodArtPrec, xCodArt As String
        Dim nRecCount, nNumRec As Integer
        Dim xCondEan, xCodArtPad, ClsChiav, xDominioParent, xChiavart, xGruppo, pllcIdentificativo, xStrRiga As String
        Dim xFilRifCatM As Boolean
        Dim xSoloMancNeg As Boolean
        Dim FlHoScontoAlbero As Boolean
        Dim xFLdatiRid As Boolean
        Dim nCarD1, nCarD2, nCarD3, nCarD4, nScaD1, nScaD2, nScaD3, nScaD4 As Decimal
        Dim nCarK1, nCarK2, nCarK3, nCarK4, nScaK1, nScaK2, nScaK3, nScaK4 As Decimal
        Dim xLRicPrec As Boolean
        Dim xFiltroSql As String
        Dim nLenChiave As Short, nPolyVenProm As Short, nAlterna As Short
        Dim xTrov, xSaltaRiga As Boolean
        '
        Call ResetSearchFlags()
        '
        If SearchMode = -1 Then
            '
            Call Data.BatchRunner.OpenReportExtraColumnAGTable("", True)
            Call sx.sx_Go(CInt(DecimalPlaces))
            If sx.sx_GetString(StringTable.GetString2(47106)) = StringTable.GetString2(16796) Then
                chkCodEAN.Checked = True
                SearchMode = 2
            Else
                chkCodEAN.Checked = False
                SearchMode = 1
            End If
            Call sx.sx_Close()
            '
        End If
        '
        If chkSoloGiacNegativa.Checked = True Then
            ' considerare solo giacenza negativa
            xSoloMancNeg = True
        Else
            ' Only with chkSoloGiacNegativa ticked are rows whose D-stock total is above zero
            ' dropped later.
            xSoloMancNeg = False
        End If
        ' These flags start false on every load and are only ever set to true inside the scan. If
        ' one record sets one, it stays set for the whole load.
        FlHoScontoAlbero = False
        xFLdatiRid = False
        xFilRifCatM = False
        ' The group text is padded or cut to exactly 15 characters, so it can be joined with a
        ' 13-character code into a fixed-width seek key. For example, "G1" becomes "G1" plus 13
        ' spaces.
        xStrRiga = Mid(Trim(cmbGruppo.Text) + Space(15), 1, 15)
        If Trim(cmbGruppo.Text) <> "" Then
            xFilRifCatM = True
        End If
        '
        pllcIdentificativo = StringTable.GetString2(16796)
        '
        With FlexConti
            ' The grid is hidden and emptied while it is rebuilt, and set to 26 columns to hold
            ' the separator-joined rows built below.
            .Visible = False
            .RowCount = 0
            .Cols = 26
            .Clear()
            .ClearMergeCells(-1)
        End With
        BottomBoundaryLocked = False
        _isBusy = True
        FlexConti.RowCount = 0
        '
        SessionState.AppState.CurrentDescription = StringTable.GetString2(30560)
        Call Data.BatchRunner.OpenReportExtraColumnAOTable("", True)
        '
        Call sx.sx_GoTop()
        '
        If xFilRifCatM Then
            xGruppo = Mid(Trim(cmbGruppo.Text) + Space(15), 1, 15)
        End If
        _filtroGruppoAttivo = xFilRifCatM
        '
        Call Data.BatchRunner.OpenReportExtraColumnAFTable("", True)
        Call sx.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
        ' In EAN mode the key is 15 characters long and a filter is applied to the area. In code
        ' mode the key is 13 characters and no filter is set. nLenChiave records which length the
        ' exact-seek test must match.
        If SearchMode = 2 Then
            Call sx.sx_SetOrder(sx.sx_TagArea(StringTable.GetString2(46454)))
            xChiavart = Mid(SelectedCode + Space(15), 1, 15)
            nLenChiave = 15
            xFiltroSql = StringTable.GetString2(46462)
            Call sx.sx_SetFilter(xFiltroSql)
        Else
            Call sx.sx_SetOrder(sx.sx_TagArea(StringTable.GetString2(30350)))
            xChiavart = Mid(SelectedCode + Space(13), 1, 13)
            nLenChiave = 13
        End If
        xChiavart = UCase(xChiavart)
        '
        xDominioParent = UCase(Trim(txtFiltro.Text))
        ' This string is reset for the text-filter query. The filter already applied to the area
        ' in EAN mode is not removed by this.
        xFiltroSql = ""
        If xDominioParent <> "" Then
            ClsChiav = StringTable.GetString2(46322) & xDominioParent & StringTable.GetString2(46338)
            xCodArtPad = StringTable.GetString2(46322) & xDominioParent & StringTable.GetString2(46388)
            xCondEan = StringTable.GetString2(46322) & xDominioParent & StringTable.GetString2(47128)
            ' With both code and description ticked, the two conditions are joined with a fixed
            ' connector. With only one ticked, that one is used, and description wins if both
            ' checks were read separately. The EAN condition is then added with the same
            ' connector, or used alone if nothing else was chosen.
            If chkRicercaInCod.CheckState = CheckState.Checked And chkRicercaInDesk.CheckState = CheckState.Checked Then
                xFiltroSql = ClsChiav & StringTable.GetString2(46438) & xCodArtPad
            Else
                If chkRicercaInCod.Checked = True Then
                    xFiltroSql = ClsChiav
                End If
                If chkRicercaInDesk.Checked = True Then
                    xFiltroSql = xCodArtPad
                End If
            End If
            '
            If chkRicercaInEan.Checked = True Then
                If xFiltroSql <> "" Then
                    xFiltroSql = xFiltroSql & StringTable.GetString2(46438) & xCondEan
                Else
                    xFiltroSql = xCondEan
                End If
            End If
            '
            Call sx.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
            nNumRec = sx.sx_Query(xFiltroSql)
            nRecCount = sx.sx_QueryRecCount()
        End If
        '
        If xChiavart <> "" AndAlso Len(LTrim(SelectedCode)) = nLenChiave Then
            '
            ' DA CODICE
            If sx.sx_Seek(xChiavart) <> 0 Then
                ' On a hit, the record's fields become the current selection. In EAN mode the code
                ' is then replaced by a second code field.
                SelectedCode = sx.sx_GetString(StringTable.GetString2(31266))
                If SearchMode = 2 Then
                    '
                    SelectedCode = sx.sx_GetString(StringTable.GetString2(44800))
                End If
                SelectedDescription = sx.sx_GetString(StringTable.GetString2(31282))
                _eanFilter = CStr(sx.sx_GetDouble(StringTable.GetString2(28878)))
                _supplierFilter = sx.sx_GetString(StringTable.GetString2(30308))
                _groupFilter = sx.sx_GetString(StringTable.GetString2(31298))
                SessionState.AppState.CurrentCode = SelectedCode
                xLRicPrec = False
                ' The supplier field is looked up only when it is non-blank and Val gives zero.
                ' Values such as "ABC" or "0" are looked up; "123" is not. A hit fills
                ' _codiceEsenzione, and the lookup table is always closed afterwards.
                If Val(_supplierFilter) = 0 And Trim(_supplierFilter) <> "" Then
                    Call Data.BatchRunner.OpenReportDateColumnTable("", True)
                    Call sx.sx_SetOrder(sx.sx_TagArea(StringTable.GetString2(30080)))
                    If sx.sx_Seek(Trim(_supplierFilter)) <> 0 Then
                        _codiceEsenzione = sx.sx_GetString(StringTable.GetString2(30080)).Trim()
                    End If
                    Call sx.sx_Close()
                End If
                '
                Call sx.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
            Else
                '
                xLRicPrec = True
            End If
        Else
            '
            xLRicPrec = True
        End If
        ' xLRicPrec is true whenever no exact record was found. This covers a wrong key length, an
        ' empty key and a failed seek.
        If xLRicPrec = True Then
            '
            ' DA DESCRIZIONE
            xCodArt = Space(3)
            ' nAlterna flips between 1 and 2 each time a new article code starts a row.
            nAlterna = 2
            xCodArtPrec = ""
            nPolyVenProm = CShort(Len(SelectedCode))
            ' The tertiary table opened here serves the linked-code lookups in the scan. It is
            ' closed once the scan ends.
            Call Data.BatchRunner.OpenReportTertiaryTable("", True)
            Call sx.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
            xCodArt = Space(3)
            nContaRighe = 1
            ' Counting starts at 1 and _recordCount takes that value, so the scan stops once
            ' nContaRighe reaches 1 + pubMaxRows; with 20 per page the 20th added row ends
            ' the page.
            _recordCount = nContaRighe
            ' pllcIdentificativo was set to this same string above and is not changed, so this
            ' branch is always the one taken. A blank key or a failed seek puts the area at the
            ' top.
            If pllcIdentificativo = StringTable.GetString2(16796) Then
                ' se porto il codice nella prima posizione di visualizz
                ' allora ricerco parzialmente a sinistra ...
                xTrov = False
                Call sx.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
                If xChiavart.Trim() = "" OrElse Not sx.sx_Seek(xChiavart) Then
                    xTrov = True
                    Call sx.sx_GoTop()
                End If
            Else
                Call sx.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
                Call sx.sx_GoTop()
            End If
            '
            Call sx.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
            ' The query is run with the text filter, or with an empty string when the filter box
            ' is empty.
            nNumRec = sx.sx_Query(xFiltroSql)
            '
            Do While nPolyVenProm > 0
                xSiglaCliFor = Mid(SelectedCode + Space(15), 1, nPolyVenProm)
                If sx.sx_Seek(xSiglaCliFor) <> 0 And pllcIdentificativo = StringTable.GetString2(16796) Then
                    Exit Do
                End If
                nPolyVenProm = nPolyVenProm - 1
            Loop
            '
            Dim lstRighe As New List(Of String)
            '
            ' CARICAMENTO FLEX
            '
            sQPrimaVolta = UCase(Trim(txtFiltro.Text))
            If nPolyVenProm = 0 Then
                Call sx.sx_GoTop()
            End If
            ' Each pass reads the current record into locals. A record that passes the filters
            ' adds one row to lstRighe; a record that fails adds nothing but is still skipped
            ' past.
            Do While Not sx.sx_Eof()
                '
                xRigaFlexC = Space(10)
                Call sx.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
                xCodArt = sx.sx_GetString(StringTable.GetString2(31266))
                xDescArticolo = sx.sx_GetString(StringTable.GetString2(31282))
                nPrezzo = CDec(sx.sx_GetDouble(StringTable.GetString2(28878)))
                xAliquota = sx.sx_GetString(StringTable.GetString2(30308)).Trim()
                xCodPpf = sx.sx_GetString(StringTable.GetString2(31298))
                xCodCollegato1 = Trim(sx.sx_GetString(StringTable.GetString2(31342)))
                xRifCM = sx.sx_GetString(StringTable.GetString2(31320))
                xCodCollegato2 = Trim(sx.sx_GetString(StringTable.GetString2(44780)))
                xCodArtCcm = sx.sx_GetString(StringTable.GetString2(44800)).Trim()
                xTipoRiga = sx.sx_GetString(StringTable.GetString2(31190))
                nCarD1 = CDec(sx.sx_GetDouble(StringTable.GetString2(43632)))
                nCarD2 = CDec(sx.sx_GetDouble(StringTable.GetString2(43650)))
                nCarD3 = CDec(sx.sx_GetDouble(StringTable.GetString2(43668)))
                nCarD4 = CDec(sx.sx_GetDouble(StringTable.GetString2(43686)))
                nScaD1 = CDec(sx.sx_GetDouble(StringTable.GetString2(43704)))
                nScaD2 = CDec(sx.sx_GetDouble(StringTable.GetString2(43724)))
                nScaD3 = CDec(sx.sx_GetDouble(StringTable.GetString2(43744)))
                nScaD4 = CDec(sx.sx_GetDouble(StringTable.GetString2(43764)))
                nCarK1 = CDec(sx.sx_GetDouble(StringTable.GetString2(46510)))
                nCarK2 = CDec(sx.sx_GetDouble(StringTable.GetString2(46528)))
                nCarK3 = CDec(sx.sx_GetDouble(StringTable.GetString2(46546)))
                nCarK4 = CDec(sx.sx_GetDouble(StringTable.GetString2(46564)))
                nScaK1 = CDec(sx.sx_GetDouble(StringTable.GetString2(46582)))
                nScaK2 = CDec(sx.sx_GetDouble(StringTable.GetString2(46602)))
                nScaK3 = CDec(sx.sx_GetDouble(StringTable.GetString2(46622)))
                nScaK4 = CDec(sx.sx_GetDouble(StringTable.GetString2(46642)))
                nImporto1 = CDec(sx.sx_GetDouble(StringTable.GetString2(43936)))
                nImporto2 = CDec(sx.sx_GetDouble(StringTable.GetString2(43958)))
                nImporto3 = CDec(sx.sx_GetDouble(StringTable.GetString2(43980)))
                nImporto4 = CDec(sx.sx_GetDouble(StringTable.GetString2(44002)))
                nPrezzoAcq = CDec(sx.sx_GetDouble(StringTable.GetString2(44760)))
                nValore1 = CDec(sx.sx_GetDouble(StringTable.GetString2(44716)))
                nValore2 = CDec(sx.sx_GetDouble(StringTable.GetString2(44738)))
                '
                If xTipoRiga.StartsWith(StringTable.GetString2(31202)) Then
                    ' For row types starting with the given prefix, the description keeps the 70
                    ' characters that begin at offset 15.
                    xDescArticolo = xDescArticolo.Substring(15, 70)
                End If
                '
                If xCodArtCcm <> "" Then FlHoScontoAlbero = True
                sImporto1 = Formatting.AmountFormatter.FormatDecimal(nImporto1, SessionState.AppState.PaymentTermsDays)
                sImporto2 = Formatting.AmountFormatter.FormatDecimal(nImporto2, SessionState.AppState.PaymentTermsDays)
                sImporto3 = Formatting.AmountFormatter.FormatDecimal(nImporto3, SessionState.AppState.PaymentTermsDays)
                sImporto4 = Formatting.AmountFormatter.FormatDecimal(nImporto4, SessionState.AppState.PaymentTermsDays)
                ' Each displayed quantity is a load minus an unload for one of four D and four K
                ' buckets. For example, nCarD1 = 10 and nScaD1 = 4 show 6. These values are
                ' formatted with the decimals setting taken from PaymentTermsDays.
                sQtaD1 = Formatting.AmountFormatter.FormatDecimal(nCarD1 - nScaD1, SessionState.AppState.PaymentTermsDays)
                sQtaD2 = Formatting.AmountFormatter.FormatDecimal(nCarD2 - nScaD2, SessionState.AppState.PaymentTermsDays)
                sQtaD3 = Formatting.AmountFormatter.FormatDecimal(nCarD3 - nScaD3, SessionState.AppState.PaymentTermsDays)
                sQtaD4 = Formatting.AmountFormatter.FormatDecimal(nCarD4 - nScaD4, SessionState.AppState.PaymentTermsDays)
                sQtaK1 = Formatting.AmountFormatter.FormatDecimal(nCarK1 - nScaK1, SessionState.AppState.PaymentTermsDays)
                sQtaK2 = Formatting.AmountFormatter.FormatDecimal(nCarK2 - nScaK2, SessionState.AppState.PaymentTermsDays)
                sQtaK3 = Formatting.AmountFormatter.FormatDecimal(nCarK3 - nScaK3, SessionState.AppState.PaymentTermsDays)
                sQtaK4 = Formatting.AmountFormatter.FormatDecimal(nCarK4 - nScaK4, SessionState.AppState.PaymentTermsDays)
                '
                x_QtaTotK = (nCarK1 - nScaK1) + (nCarK2 - nScaK2) + (nCarK3 - nScaK3) + (nCarK4 - nScaK4)
                x_QtaTotD = (nCarD1 - nScaD1) + (nCarD2 - nScaD2) + (nCarD3 - nScaD3) + (nCarD4 - nScaD4)
                x_QtaTot = x_QtaTotD + x_QtaTotK
                '
                sQtaTot = Formatting.AmountFormatter.FormatDecimal(x_QtaTot, _importDecimals)
                sPrezzoAcq = Formatting.AmountFormatter.FormatDecimal(nPrezzoAcq, 2)
                '
                If nCarD2 <> 0 Or nCarD3 <> 0 Or nCarD4 <> 0 _
                        Or nScaD2 <> 0 Or nScaD3 <> 0 Or nScaD4 <> 0 _
                        Or nCarK2 <> 0 Or nCarK3 <> 0 Or nCarK4 <> 0 _
                        Or nScaK2 <> 0 Or nScaK3 <> 0 Or nScaK4 <> 0 Then
                    xFLdatiRid = True
                End If

                ' ValoreStringa is cleared for each record, so a failed linked-code lookup leaves
                ' that column blank rather than carrying over the previous record's text.
                ValoreStringa = ""

                ' When the first two characters of the row type match the fixed code, reference
                ' and price are blanked and both linked codes are replaced by fixed strings before
                ' the row is built.
                If Mid(xTipoRiga + Space(10), 1, 2) = StringTable.GetString2(31394) Then
                    xRifCM = ""
                    nPrezzo = 0
                    xCodColl = ""
                    xCodCollegato1 = StringTable.GetString2(44570)
                    xCodCollegato2 = StringTable.GetString2(44588)
                    xCodArtCcm = ""
                    xNomeVet = ""
                End If

                If SearchMode = 2 Then
                    xstrChiav = xCodArtCcm
                Else
                    xstrChiav = xCodArt
                End If

                ConoscioFiliale = True
                ' With a group chosen, a key of group (15 chars) plus article code (13 chars) is
                ' sought on the primary cursor. For example, "G1" and "ART9" make a 28-character
                ' key, and a miss drops the record. For the one special group value, the test is
                ' reversed: the record is dropped when its 13-character code alone is found. The
                ' AF area is reselected afterwards so the scan continues there.
                If Trim(xStrRiga) <> "" Then
                    Call sx.sx_Select(Data.BatchRunner.PrimaryCursor)
                    DataCercaSt = Mid(Trim(xCodArt) + Space(13), 1, 13)
                    If Trim(xStrRiga) <> StringTable.GetString2(46234) Then
                        Call sx.sx_SetOrder(sx.sx_TagArea(StringTable.GetString2(30350)))
                        If sx.sx_Seek(xStrRiga + DataCercaSt) = 0 Then
                            ConoscioFiliale = False
                        End If
                    Else
                        Call sx.sx_SetOrder(sx.sx_TagArea(StringTable.GetString2(30080)))
                        If sx.sx_Seek(DataCercaSt) <> 0 Then ConoscioFiliale = False
                    End If
                    Call sx.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
                End If
                ' Example: with the negative-only option ticked, a D total of 6 drops the record,
                ' while 0 or -3 keeps it.
                If xSoloMancNeg And x_QtaTotD > 0 Then
                    ConoscioFiliale = False
                End If
                If ConoscioFiliale = True Then

                    ' A linked code is looked up only when its numeric value is above zero. The
                    ' key is padded and cut to 7 characters, so "123" becomes "123" plus 4 spaces.
                    If Val(xCodCollegato1) > 0 Then
                        Call sx.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                        If sx.sx_Seek(Mid(xCodCollegato1 + Space(10), 1, 7)) <> 0 Then
                            ValoreStringa = sx.sx_GetString(StringTable.GetString2(46662))
                        End If
                    End If
                    If Trim(xCodCollegato2) <> "" Then
                        Call sx.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                        If sx.sx_Seek(Mid(xCodCollegato2 + Space(10), 1, 7)) <> 0 Then
                            xDescCollegata = sx.sx_GetString(StringTable.GetString2(46662))
                        End If
                    End If
                    xSaltaRiga = False
                    Dim sPrezzo As String = Formatting.AmountFormatter.FormatDecimal(nPrezzo, _importDecimals)
                    ' The first record for a code produces a full row of 25 values. Further
                    ' consecutive records with the same code produce a continuation row that
                    ' carries only the description and the code plus its group code. With
                    ' chkRigaSingola ticked, those continuation rows are skipped.
                    If xCodArt <> xCodArtPrec Then
                        xCodArtPrec = xCodArt
                        xRigaFlex = xCodArt & StringTable.GetString2(11550) & xDescArticolo & StringTable.GetString2(11550) &
                            xRifCM & StringTable.GetString2(11550) & sPrezzo & StringTable.GetString2(11550) &
                            xAliquota & StringTable.GetString2(11550) & xCodArt & xCodPpf & StringTable.GetString2(11550) &
                            xCodCollegato1 & StringTable.GetString2(11550) & ValoreStringa & StringTable.GetString2(11550) &
                            sQtaD1 & StringTable.GetString2(11550) & sQtaD2 & StringTable.GetString2(11550) &
                            sQtaD3 & StringTable.GetString2(11550) & sQtaD4 & StringTable.GetString2(11550) &
                            sQtaK1 & StringTable.GetString2(11550) & sQtaK2 & StringTable.GetString2(11550) &
                            sQtaK3 & StringTable.GetString2(11550) & sQtaK4 & StringTable.GetString2(11550) &
                            xCodArtCcm & StringTable.GetString2(11550) & sQtaTot & StringTable.GetString2(11550) &
                            sImporto1 & StringTable.GetString2(11550) & sImporto2 & StringTable.GetString2(11550) &
                            sImporto3 & StringTable.GetString2(11550) & sImporto4 & StringTable.GetString2(11550) &
                            sPrezzoAcq & StringTable.GetString2(11550) & xCodCollegato1 & StringTable.GetString2(11550) &
                            xCodCollegato2 & StringTable.GetString2(47178)
                        If nAlterna = 1 Then
                            nAlterna = 2
                        Else
                            nAlterna = 1
                        End If
                    Else
                        xRigaFlex = StringTable.GetString2(11550) & xDescArticolo & StringTable.GetString2(11550) &
                            StringTable.GetString2(11550) & StringTable.GetString2(11550) & StringTable.GetString2(11550) &
                            xCodArt & xCodPpf & StringTable.GetString2(11550) &
                            StringTable.GetString2(11550) & StringTable.GetString2(11550) & StringTable.GetString2(11550) &
                            StringTable.GetString2(11550) & StringTable.GetString2(11550) & StringTable.GetString2(11550) &
                            StringTable.GetString2(11550) & StringTable.GetString2(11550) & StringTable.GetString2(11550) &
                            StringTable.GetString2(11550) & StringTable.GetString2(11550)
                        If chkRigaSingola.Checked = True Then
                            xSaltaRiga = True
                        End If
                    End If

                    ' A row is kept only once a non-blank code has been seen. Only kept rows
                    ' advance nContaRighe, so filtered-out records do not use up the page.
                    If Len(Trim(xCodArtPrec)) > 0 And Not xSaltaRiga Then
                        ' nIncrDecr is never assigned before this point and holds zero, so rows
                        ' are appended in scan order.
                        If nIncrDecr < 0 Then
                            lstRighe.Insert(0, xRigaFlex)
                        Else
                            lstRighe.Add(xRigaFlex)
                        End If
                        nContaRighe = nContaRighe + 1
                    End If
                End If
                '
                If nContaRighe >= _recordCount + pubMaxRows Then
                    Exit Do
                End If
                Call sx.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
                Call sx.sx_Skip(1)
                ' At the end of the data, if nothing was collected and a code was being searched,
                ' the code is cleared and the scan restarts from the top. Because the code is now
                ' empty, a second end of data sets BottomBoundaryLocked instead.
                If sx.sx_Eof() <> 0 Then
                    ' se non trovo nulla da EAN/COD, Provo su DESC
                    If lstRighe.Count = 0 And SelectedCode <> "" Then
                        SelectedCode = ""
                        Call sx.sx_GoTop()
                    Else
                        BottomBoundaryLocked = True
                    End If
                End If
            Loop
            '
            If lstRighe.Count > 0 Then
                ' Auto-sizing is turned off before the bulk add. Index 0 inserts rows at the top
                ' of the grid and -1 appends them.
                FlexConti.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                FlexConti.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
                If nIncrDecr < 0 And FlexConti.RowCount > 0 Then
                    Call FlexConti.AddItems(lstRighe, 0)
                Else
                    Call FlexConti.AddItems(lstRighe, -1)
                End If
            End If
            '
            Call sx.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
            Call sx.sx_Close()
            '
        End If
        ' The AF area and the primary cursor are closed on both paths, whether or not the scan
        ' ran.
        Call sx.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
        Call sx.sx_Close()
        Call sx.sx_Select(Data.BatchRunner.PrimaryCursor)
        Call sx.sx_Close()
        If xLRicPrec = True Then
            '
            _isBusy = True
            If FlexConti.RowCount - 1 >= 0 Then FlexConti.Row = 0
            ' se ho usato incdecr di quanti ho aggiunto
            nIncrDecr = pubMaxRows * (-1)
            QMaxRow = FlexConti.Row
            Call LoadRows(nIncrDecr)
            FlexConti.Row = QMaxRow
            If QMaxRow > 0 Then
                FlexConti.TopRow = QMaxRow - 1
            Else
                If nPolyVenProm = 0 Then FlexConti.TopRow = 0
            End If
            _isBusy = False
            '
            FlexConti.ShowCell(FlexConti.TopRow, 4)
        End If

        FlexConti.Visible = True

        FlexConti.Refresh()
        ' From here on, errors from ShowCell or Focus are ignored, so an empty grid or a missing
        ' cell does not stop the method.
        On Error Resume Next
        FlexConti.ShowCell(FlexConti.Row, 4)
        FlexConti.Focus()
        '
    End Sub
	
End Class
End Namespace
