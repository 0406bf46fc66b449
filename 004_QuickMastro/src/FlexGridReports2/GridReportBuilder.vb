' Fills the ledger grid on a report form with one block of rows per account, driven by options
' read from that form. The grid is set up with twelve columns, then the account table is walked
' inside the code range taken from the form. Each account record is normally visited twice: first
' to add up the movements before the start date into a prior-balance row, then to list the
' period's movements from the sorted index records, each optionally followed by contra-account
' lines and closed by a total row. Rows are collected as delimited strings in Righe and pushed to
' the grid in one AddItems call. The progressive balance in column 8 is then recomputed per group,
' rows are optionally filtered, and the grid is sorted on the hidden key in column 11. Apollo work
' areas are selected and repositioned throughout, so the order of sx_Select, sx_SetOrder and sx_Go
' calls matters.
Imports Resources2

Namespace FlexGridReports2
    Module GridReportBuilder
        Private Sub PreparaGriglia(ByRef griglia As UC_FLEXGRID.UC_DataGridView)

        End Sub
        Private Sub CHECK_Accoppiatore(ByRef griglia As UC_FLEXGRID.UC_DataGridView)

        End Sub
        ''' <summary>
        ''' nEsito is reset to 0 on entry. sStrPeriodo only chooses which index tag orders the
        ''' account table. bRaggruppa controls how total rows are labelled and whether rows are
        ''' filtered afterwards. frmReport supplies every report option and owns the FlexGridMastri
        ''' grid that receives the output.
        ''' </summary>
        Public Sub LoadLedgerGrid(ByRef nEsito As Short, sStrPeriodo As String, Optional bRaggruppa As Boolean = False, Optional ByRef frmReport As Global.GridReports2.ReportForm = Nothing)
            Dim sCodiceCorrente As String = Nothing
            Dim oFormatter As New QuickMastro.DateFormatter
            Dim sVoceRiga As String
            Dim nRiga As Integer
            Dim sEtichetta, sAvereContro, sDareContro, sSegnoContro, sContoContro, sMovimento, sCampoMov As String
            Dim sNumContro As String = ""
            Dim sCampoNum As String
            Dim nContro As Integer
            Dim sSaldoProgressivo, sImporto As String
            Dim sSaldoAvere As String = Nothing
            Dim sSaldoDare As String = Nothing
            Dim sRigaStampa, sChiaveNum As String
            Dim nRigoAss, nRigo As Integer
            Dim sCodiceMov As String = ""
            nEsito = 0
            Dim sContropartita, sCategoria, sVoce, sNumReg, sSegno As String
            Dim nTrovato As Integer
            Dim sDataDoc, sDataReg, sNumeroMov As String
            Dim nRecIndice As Integer
            Dim sCodiceIndice, sDataA, sDataDa As String
            Dim lAvereValuta, lDareValuta As Double
            Dim sDescrizioneConto, sCodiceConto As String
            Dim bSaltaConto As Boolean
            Dim sDescrizione As String
            Dim nRecNoMovCont, nNuovoConto, nLivMov As Integer
            Dim sCodicePrec As String
            Dim nPercUlt, nPerc, nInterrompi, nProgress, nRecCountMast, nPasso, nLivMovAtt, nContoDa As Integer
            Dim caput2, caput4 As Double
            Dim sContoCategoria As String
            Dim bMostraTotali, bNascondiPrezzo, bOrizzontale As Boolean
            Dim sCategoriaMin, sSottogruppiMin, sGruppiMin, sContoMin, sGruppoMin, sSegnoMin, sContoA, sContoDa As String
            Dim suNumero As Short
            Dim sAnno, sAnnoFine As String
            Dim sDataFine As String = Nothing
            Dim sAnnoInizio As String
            Dim sDataInizio As String = Nothing
            Dim nModo As Integer
            Dim sChiaveRicerca As String
            Dim sChiave As String = Nothing
            Dim nAvereIniziale, nDareIniziale As Double
            Dim nnumriga As Integer
            Dim nGiri, nPagina As Short
            Dim nImporto As Double
            Dim sImportoProgressivo As String = Nothing
            Dim bStampaContropartite As Boolean
            ' This flag decides two things: whether column 10 (movement number) stays visible, and
            ' whether the movement number is looked up for each entry inside the scan.
            Dim bTuttiMovimentiContabili As Boolean = frmReport.ShowLastColumn
            Dim ElencoRighe As New List(Of String)
            Dim Righe As New List(Of String)
            Dim aFaIndici As List(Of QuickMastro.clsFaIndiciReturn)
            Dim lProgress As Global.ProgressDialogs.ProgressForm
            Dim strQuery As String
            Dim query, queryRecCount As Integer
            Dim nLivMovCont As Short
            Dim nTotDare, nSaldoDarePrec, nSaldoAverePrec, nTotAvere As Double
            Dim nSaldoPrecStampato, nMovStampati As Short
            Dim nRecNoPiani As Integer
            Dim sDescrContro As String
            Dim nIndice, nRigaSaldo, KlaAgg As Integer
            Dim Klasaldo As Decimal
            Dim kGruppoAgg As String
            Dim ksaldoagg1 As Decimal
            Dim sNotaCliente As String
            ' The grid is fully reset and rebuilt each time, so calling this method again replaces
            ' the previous report instead of appending to it.
            With frmReport.FlexGridMastri
                .IsNewTable = True
                .RowHeadersVisible = False
                .ColumnHeadersVisible = True
                ' The twelve columns line up one-to-one with the twelve delimited fields of each
                ' movement row built in Righe. Reordering them means changing the row strings and
                ' the column-11 key logic too.
                .Cols = 12
                .Clear()
                .ClearMergeCells(-1)
                .AllowUserToOrderColumns = False
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
                .ReadOnly = False
                .MultiSelect = False
                ' Editing is programmatic only, so the later TextMatrix writes that rewrite column
                ' 8 are allowed while the user cannot type into cells.
                .EditMode = DataGridViewEditMode.EditProgrammatically
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .DefaultCellStyle.WrapMode = DataGridViewTriState.True
                .RowCount = 0
                .ColWidth(0) = 60   'CONTO 
                .ColWidth(1) = 300  'DESCRIZIONE 
                .ColWidth(2) = 70   'DATA INIZIO
                .ColWidth(3) = 70   'DATA FINE
                .ColWidth(4) = 300  'VOCI CORRISPONDENTI
                .ColWidth(5) = 65  'NUM REG PN
                .ColWidth(6) = 110  'DARE 
                .ColWidth(7) = 110  'AVERE
                .ColWidth(8) = 120  'SALDO PROGRESSIVO
                .ColWidth(9) = 180  'CODICE MOV
                .ColWidth(10) = 65  'NUMERO MOV
                .ColWidth(11) = 280 'CHIAVE DI ORDINAMENTO
                .ColumnHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), 8, FontStyle.Regular)
                '--------------------------------------------------------------'
                .DecimalSeparator = StringTable.GetString2(17202)
                ' Columns 6 to 8 are typed as Decimal and share one numeric format, and they are
                ' right-aligned below. The balance pass near the end still reads them back as text
                ' through TextMatrix.
                .ColDataType(6) = GetType(Decimal)
                .ColDataType(7) = GetType(Decimal)
                .ColDataType(8) = GetType(Decimal)
                .ColNumFormat(6) = StringTable.GetString2(1490)
                .ColNumFormat(7) = StringTable.GetString2(1490)
                .ColNumFormat(8) = StringTable.GetString2(1490)
                '--------------------------------------------------------------'
                .HeaderTextValue(0, StringTable.GetString2(247838))
                .HeaderTextValue(1, StringTable.GetString2(46732))
                .HeaderTextValue(2, StringTable.GetString2(259062))
                .HeaderTextValue(3, StringTable.GetString2(122626))
                .HeaderTextValue(4, StringTable.GetString2(28800))
                .HeaderTextValue(5, StringTable.GetString2(536940))
                .HeaderTextValue(6, StringTable.GetString2(254692))
                .HeaderTextValue(7, StringTable.GetString2(254704))
                .HeaderTextValue(8, StringTable.GetString2(1263930))
                .HeaderTextValue(9, StringTable.GetString2(514934))
                .HeaderTextValue(10, StringTable.GetString2(1295516))
                .HeaderTextValue(11, StringTable.GetString2(1332434))

                ' Column 11 holds the sort key built for every row. It stays hidden, but the final
                ' Sort_Manuale call depends on it being filled on every row.
                .ColHidden(11) = True
                .ColDataType(2) = GetType(Date)
                .ColDataType(3) = GetType(Date)
                .Columns(2).DefaultCellStyle.Format = StringTable.GetString2(1114)
                .Columns(3).DefaultCellStyle.Format = StringTable.GetString2(1114)

                ' Utilizza DataGridViewColumnSortMode.NotSortable per impedire il riordinamento
                For i As Integer = 0 To .ColumnCount - 1
                    .Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
                Next
                .ExtendLastCol = False
                .ColAlignment(2) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(3) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(6) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(7) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(8) = DataGridViewContentAlignment.MiddleRight
                ' When the movement number is not wanted, column 10 is hidden and the last visible
                ' column is stretched to fill the width.
                If Not bTuttiMovimentiContabili Then
                    .ColHidden(10) = True
                    .ExtendLastCol = True
                End If
            End With
            nnumriga = 11
            nDareIniziale = 0
            nAvereIniziale = 0
            sChiaveRicerca = Mid(sChiave & Space(7), 1, 7)
            nModo = 0
            sAnnoInizio = Mid(sDataInizio, 7, 4)
            sAnnoFine = Mid(sDataFine, 7, 4)
            sAnno = sAnnoInizio
            sNotaCliente = Global.SessionState.AppState.ClientNote
            nGiri = 0
            nPagina = 0
            suNumero = 0
            nnumriga = 11
            nDareIniziale = 0
            nAvereIniziale = 0
            sContoDa = StringTable.GetString2(266626)
            sContoA = StringTable.GetString2(266626)

            Global.Data.BatchRunner.RunUnorderedBatch("", True)
            Apollo.ApolloAPI.sx_Go(1)
            sSegnoMin = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79050))
            sGruppoMin = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104080))
            sContoMin = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104088))
            sGruppiMin = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104096))
            sSottogruppiMin = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104104))
            sCategoriaMin = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104112))
            Apollo.ApolloAPI.sx_Close()
            ' The account range, layout flags, date range and category filter all come from
            ' properties of the report form. Their names do not match their meaning here, for
            ' example ReportTitle and ReportSubtitle carry the start and end dates.
            sContoDa = frmReport.FilterText
            sContoA = frmReport.GroupName
            bOrizzontale = frmReport.LandscapeMode
            bNascondiPrezzo = frmReport.HidePriceColumn
            bMostraTotali = frmReport.ShowTotals
            sDataInizio = frmReport.ReportTitle
            sDataFine = frmReport.ReportSubtitle
            bStampaContropartite = frmReport.ShowGridTitle
            sContoCategoria = Trim(frmReport.SortOrder)
            aFaIndici = New List(Of QuickMastro.clsFaIndiciReturn)
            ' Index records for the date range are loaded and sorted by sCodice. Sorting keeps all
            ' entries of one account next to each other, which the period pass relies on when it
            ' walks forward from the first match until the code changes.
            Global.IndexLookup.IndexQueries.LoadIndexRecords(sDataInizio, sDataFine, aFaIndici, True)
            aFaIndici = aFaIndici.OrderBy(Function(x) x.sCodice).ToList()
            caput4 = 0
            caput2 = 0
            nContoDa = CInt(sContoDa)
            Global.Data.BatchRunner.OpenReportTertiaryTable("", True)
            ' The account table's index tag depends on sStrPeriodo. The same choice is re-applied
            ' after the contra-account lookup, so the two places must stay in step.
            If sStrPeriodo = StringTable.GetString2(106) Then
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
            Else
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
            End If
            Apollo.ApolloAPI.sx_GoTop()

            lProgress = New Global.ProgressDialogs.ProgressForm
            lProgress.labeltop.Text = String.Concat(StringTable.GetString2(267240), Trim(sAnno))
            lProgress.Text = StringTable.GetString2(266716)
            lProgress.ProgressBar.Value = 1
            lProgress.labelfondo.Text = String.Concat(Str(Int(lProgress.ProgressBar.Value / lProgress.ProgressBar.Maximum * 100)), StringTable.GetString2(118050))
            ' The bar runs in marquee style at first; the loop later sets Maximum to 100 and feeds
            ' it a real percentage.
            lProgress.ProgressBar.Style = ProgressBarStyle.Marquee
            lProgress.Show()
            lProgress.Refresh()

            nLivMovAtt = 0
            nPasso = 1
            Global.Data.BatchRunner.OpenReportTertiaryTable("", True)
            Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.ReportTertiaryTableArea)

            ' The query limits the account table to codes between sContoDa and sContoA. The prefix
            ' test further down applies the same range again per record.
            strQuery = String.Concat(StringTable.GetString2(1332460), sContoDa, StringTable.GetString2(240394))
            strQuery = String.Concat(strQuery, StringTable.GetString2(1332516), sContoA, StringTable.GetString2(240394))
            query = Apollo.ApolloAPI.sx_Query(strQuery)
            queryRecCount = Apollo.ApolloAPI.sx_QueryRecCount()
            Apollo.ApolloAPI.sx_SetFilter(StringTable.GetString2(1003150))

            ' The record count is the denominator of the progress percentage.
            nRecCountMast = Apollo.ApolloAPI.sx_RecCount()
            nProgress = 0
            nInterrompi = 0
            nProgress = 0
            nPerc = 0
            nPercUlt = 0
            nSaldoDarePrec = 0
            nSaldoAverePrec = 0
            nTotDare = 0
            nTotAvere = 0
            nSaldoPrecStampato = 0
            nMovStampati = 0
            ' Each account goes through a state machine on this value. In state 1 its earlier
            ' movements are added up into a prior-balance row. In state 2 the period's movements
            ' are listed. The switch back to 1 happens only after the account record has been
            ' skipped.
            nLivMovCont = 1 '1 = SALDO PRECEDENTE, 2 = MOVIMENTI DEL PERIODO
            nIndice = -1
            nRigaSaldo = 0

            Dim DataAppo As Date
            Dim nIndiceTrovato As Integer
            Dim sDataDocFmt, sDataRegFmt, sDescrizioneNum, sChiaveOrdine, sImportoContro As String
            Dim aCampi() As String
            Dim sChiaveSaldo, sMastro, sChiaveMastro As String
            Dim aParti() As String
            Dim grigio As UC_FLEXGRID.UC_DataGridView
            Dim sMastroTot, sChiaveTot As String
            Do
                nGiri += 1S
                nProgress += 1
                ' The bar is redrawn only when the whole percentage changes. For example, with 200
                ' accounts the tenth iteration gives Int(10 / 200 * 100) = 5. nProgress grows once
                ' per outer iteration, and most accounts take two, so the value is clamped to 100.
                If nProgress > 1 Or nPercUlt <> nPerc Then
                    nPerc = CInt(Int(nProgress / nRecCountMast * 100))
                    If nPerc = 0 Then nPerc = 1
                    If nPerc > 100 Then nPerc = 100
                    If nPerc <> nPercUlt Then
                        lProgress.ProgressBar.Maximum = 100
                        lProgress.ProgressBar.Value = nPerc
                        lProgress.labeltop.Text = String.Concat(StringTable.GetString2(267240), Trim(sAnno))
                        lProgress.labelfondo.Text = String.Concat(Str(Int(lProgress.ProgressBar.Value / lProgress.ProgressBar.Maximum * 100)), StringTable.GetString2(118050))
                        lProgress.Show()
                        lProgress.Refresh()
                        nPercUlt = nPerc
                    End If
                End If
                sCodicePrec = ""
                ' In state 1 the totals start from zero. In state 2 they start from the prior
                ' balance saved by state 1, so the progressive balance of the first period
                ' movement already includes everything before the start date.
                If nLivMovCont = 1 Then 'SALDO ANNO PRECEDENTE
                    nTotDare = 0
                    nTotAvere = 0
                Else
                    nTotDare = nSaldoDarePrec
                    nTotAvere = nSaldoAverePrec
                    sCodicePrec = sCodiceCorrente
                End If

                nLivMov = nLivMovAtt
                nNuovoConto = 1
                ' The current account's code, description and the two currency totals are read
                ' before the end-of-file test. At end of file the values read here are discarded
                ' by the Exit Do that follows.
                Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.ReportTertiaryTableArea)
                nRecNoMovCont = Apollo.ApolloAPI.sx_RecNo()
                sCodiceCorrente = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(127532))
                sDescrizione = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(44606))
                bSaltaConto = False
                Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.ReportTertiaryTableArea)
                sCodiceConto = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(127532))
                sDescrizioneConto = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(44606))
                lDareValuta = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(127574))
                lAvereValuta = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(127584))
                If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                    Exit Do
                End If
                sDataDa = frmReport.ReportTitle
                sDataA = frmReport.ReportSubtitle
                ' When the start date equals this session value there is no earlier period, so the
                ' prior-balance state is skipped and the account goes straight to listing
                ' movements.
                If sDataDa = Global.SessionState.AppState.CurrencyCode Then nLivMovCont = 2
                If nLivMovCont = 1 Then
                    'saldi precedente
                    sDataInizio = Global.SessionState.AppState.CurrencyCode
                    ' The prior-balance window ends the day before the report start date. It is
                    ' formatted as day, month and year joined by the string-table separator,
                    ' because ReadDatedEntry receives the dates as text.
                    DataAppo = DateAdd(DateInterval.Day, -1, CDate(sDataDa))
                    sDataFine = DataAppo.Day.ToString(StringTable.GetString2(498)) & StringTable.GetString2(666) & DataAppo.Month.ToString(StringTable.GetString2(498)) & StringTable.GetString2(666) & DataAppo.Year.ToString(StringTable.GetString2(486))
                Else
                    sDataInizio = sDataDa
                    sDataFine = sDataA
                End If
                ' The range test compares only as many leading characters of the account code as
                ' the bounds have. For example, with bounds "10" and "19" the code "1050000" gives
                ' Val("10") = 10 and is kept, while "2000000" gives 20 and is skipped.
                If Val(Mid(sCodiceConto, 1, Len(sContoDa))) >= Val(sContoDa) And Val(Mid(sCodiceConto, 1, Len(sContoA))) <= Val(sContoA) Then
                    If frmReport.ShowPageNumbers Then
                        ' With this option set, accounts whose two currency totals are both zero
                        ' are skipped entirely, and no rows are produced for them.
                        If lDareValuta = 0 And lAvereValuta = 0 Then bSaltaConto = True
                    End If
                    nIndiceTrovato = -1
                    If Not bSaltaConto Then
                        Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.LastIndexThird)
                        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
                        ' State 1 scans the movement table from its first record in tag order.
                        ' State 2 jumps to the first index record whose code contains the current
                        ' account code and walks the sorted list from there.
                        If nLivMovCont = 1 Then
                            Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.LastIndexThird)
                            Apollo.ApolloAPI.sx_GoTop()
                        Else
                            nIndiceTrovato = aFaIndici.FindIndex(Function(x) x.sCodice.Contains(sCodiceCorrente))
                        End If
                        nIndice = nIndiceTrovato
                        Do
                            If nLivMovCont = 1 Then
                                Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.LastIndexThird)
                            Else
                                ' The index walk stops when the list runs out or when the next
                                ' entry belongs to a different account. This relies on the earlier
                                ' OrderBy keeping each account's entries together.
                                If nIndice >= 0 And nIndice < aFaIndici.Count Then
                                    sCodiceIndice = aFaIndici(nIndice).sCodice
                                    nRecIndice = CInt(Val(aFaIndici(nIndice).sNumRec))
                                Else
                                    Exit Do
                                End If
                                If sCodiceIndice <> sCodiceCorrente Then
                                    Exit Do
                                End If
                                Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.LastIndexThird)
                                Apollo.ApolloAPI.sx_Go(nRecIndice)
                            End If
                            ' nnumriga is put back to 11 before each record is read. It is the
                            ' value the loops below compare against to decide whether the record
                            ' is finished.
                            nnumriga = 11
                            sDataDocFmt = ""
                            sDataRegFmt = ""
                            Do
                                Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.LastIndexThird)
                                If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                                    Exit Do
                                End If
                                sNumeroMov = ""
                                ' The scan repeats until an entry is accepted (nTrovato = 1) or
                                ' nnumriga is 11. All ByRef buffers are re-blanked first, so an
                                ' entry that is not found never carries values over from the
                                ' previous one.
                                Do
                                    sDataReg = Space(6)
                                    sDataDoc = Space(6)
                                    nImporto = 0
                                    nTrovato = 0
                                    sSegno = StringTable.GetString2(480)
                                    sNumReg = Space(5)
                                    sVoce = Space(25)
                                    sCategoria = Space(5)
                                    sContropartita = Space(7)
                                    sCodiceMov = Space(25)
                                    Global.DatedRecordStore.DatedRecordLoader.ReadDatedEntry(sCodiceConto, sDataReg, sDataDoc, sVoce, nImporto, sSegno, sNumReg, nTrovato, sDataInizio, sDataFine, nnumriga, sContropartita, sCodiceMov, sCategoria, False)
                                    ' The movement number is looked up at most once per record,
                                    ' because sNumeroMov is cleared only when the outer scan moves
                                    ' on. The Setting144 area is closed after each lookup, and
                                    ' LastIndexThird is re-selected so the scan continues on the
                                    ' right table.
                                    If bTuttiMovimentiContabili And sNumeroMov = "" Then
                                        Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.LastIndexThird)
                                        nRigo = CInt(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(134974)))
                                        If nRigo <> 0 Then
                                            nRigoAss = Global.SessionState.AppState.HeaderRowHeight + nRigo
                                            Global.ModeRouting.ModeRouter.ApplyMode(nRigoAss, nModo, StringTable.GetString2(480))
                                            If nModo <> 3 Then
                                                sChiaveNum = Global.Formatting.AmountFormatter.FormatNumberText(sNumReg)
                                                Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.Setting144)
                                                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
                                                If Apollo.ApolloAPI.sx_Seek(sChiaveNum) <> 0 Then
                                                    sDescrizioneNum = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135010))
                                                    sNumeroMov = Global.Formatting.AmountFormatter.NormalizeText(sDescrizioneNum)
                                                End If
                                                Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.Setting144)
                                                Apollo.ApolloAPI.sx_Close()
                                            End If
                                        End If
                                        Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.LastIndexThird)
                                    End If
                                    ' The dates come back as compact day, month, year digits and
                                    ' are rebuilt here with separators. The sort key below reads
                                    ' them back by position, so the positions assume a
                                    ' one-character separator.
                                    sDataDocFmt = Mid(sDataDoc, 1, 2) & StringTable.GetString2(666) & Mid(sDataDoc, 3, 2) & StringTable.GetString2(666) & Mid(sDataDoc, 5, 4)
                                    sDataRegFmt = Mid(sDataReg, 1, 2) & StringTable.GetString2(666) & Mid(sDataReg, 3, 2) & StringTable.GetString2(666) & Mid(sDataReg, 5, 4)
                                    'METTE SOLO LO STESSO LIVELLO DI CATEGORIA
                                    If sContoCategoria <> "" Then
                                        If sContoCategoria <> Trim(sCategoria) Or Len(Trim(sCategoria)) <> Len(sContoCategoria) Then nTrovato = 0
                                    End If
                                    ' When totals are not to be shown, entries whose category
                                    ' starts with this string-table prefix are dropped as well.
                                    If Not bMostraTotali And Mid(sCategoria, 1, 5) = StringTable.GetString2(282242) Then nTrovato = 0
                                    If nTrovato = 1 Then
                                        Exit Do
                                    End If
                                    If nnumriga = 11 Then
                                        Exit Do
                                    End If
                                Loop
                                ' If the scan ended on nnumriga = 11 without accepting an entry,
                                ' this record contributes nothing, and control moves to the next
                                ' record or index entry.
                                If nTrovato = 0 And nnumriga = 11 Then
                                    Exit Do
                                End If

                                sRigaStampa = Space(132)
                                If nLivMovAtt = nLivMov Then
                                    Mid(sRigaStampa, 1, 7) = Mid(sCodiceConto & Space(3), 1, 7)
                                    Mid(sRigaStampa, 9, 20) = Mid(sDescrizioneConto & Space(20), 1, 20)
                                End If
                                If nNuovoConto = 1 Then
                                    nNuovoConto = 0
                                    Mid(sRigaStampa, 1, 3) = Mid(sCodiceCorrente & Space(3), 1, 3)
                                    Mid(sRigaStampa, 9, 20) = Mid(sDescrizione & Space(20), 1, 20)
                                    nLivMov = nLivMovAtt
                                End If
                                sSaldoDare = ""
                                sSaldoAvere = ""
                                sImportoProgressivo = ""
                                sImporto = Space(15)
                                sSaldoProgressivo = Space(15)
                                ' Each amount goes into the debit or credit column by sign, and it
                                ' also updates the running totals. For example, a prior balance of
                                ' 100 debit and 30 credit followed by a 50 credit entry gives
                                ' totals of 100 and 80 and a progressive balance of 20.
                                sImporto = oFormatter.Format(nImporto, StringTable.GetString2(60400))
                                If sSegno = StringTable.GetString2(64) Then
                                    sSaldoDare = sImporto
                                    nTotDare += nImporto
                                Else
                                    sSaldoAvere = sImporto
                                    nTotAvere += nImporto
                                End If
                                sSaldoProgressivo = oFormatter.Format(nTotDare - nTotAvere, StringTable.GetString2(60400))
                                sImportoProgressivo = ""
                                ' Only the period state produces movement rows; state 1 just
                                ' accumulates. Column 8 is left empty here because the pass after
                                ' AddItems recomputes it for every row.
                                If nLivMovCont = 2 Then
                                    nMovStampati = 1
                                    ' The key joins the account code, the document date as year,
                                    ' month, day, the registration date the same way, and the
                                    ' registration number. Sorting on it therefore groups rows by
                                    ' account and orders them in time within each account.
                                    sChiaveOrdine = sCodiceCorrente & Mid(sDataDocFmt, 7, 4) & Mid(sDataDocFmt, 4, 2) & Mid(sDataDocFmt, 1, 2) & Mid(sDataRegFmt, 7, 4) & Mid(sDataRegFmt, 4, 2) & Mid(sDataRegFmt, 1, 2) & sNumReg
                                    Righe.Add(sCodiceCorrente & StringTable.GetString2(11550) & sDescrizione.TrimEnd() & StringTable.GetString2(11550) &
                                              sDataDocFmt & StringTable.GetString2(11550) & sDataRegFmt & StringTable.GetString2(11550) &
                                              sVoce.TrimEnd() & StringTable.GetString2(11550) & sNumReg & StringTable.GetString2(11550) &
                                              sSaldoDare & StringTable.GetString2(11550) & sSaldoAvere & StringTable.GetString2(11550) &
                                              sImportoProgressivo & StringTable.GetString2(11550) & sCodiceMov.TrimEnd() & StringTable.GetString2(11550) &
                                              sNumeroMov & StringTable.GetString2(11550) & sChiaveOrdine)
                                    ' The account table is about to be re-ordered and sought for
                                    ' contra descriptions, so its record number is saved first and
                                    ' restored after the loop. Without that, the outer loop would
                                    ' continue from the wrong account.
                                    If bStampaContropartite Then
                                        Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.ReportTertiaryTableArea)
                                        nRecNoPiani = Apollo.ApolloAPI.sx_RecNo()
                                        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                                        sNumContro = ""
                                        ' The eleven numbered slots 0 to 10 of the movement record
                                        ' are examined. The slot equal to nnumriga - 1 is skipped,
                                        ' and when nnumriga is 10 a single fixed field is read
                                        ' instead of the numbered ones.
                                        For nContro = 0 To 10
                                            If nContro <> nnumriga - 1 Then
                                                Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.LastIndexThird)
                                                If nnumriga <> 10 Then
                                                    sCampoNum = String.Concat(StringTable.GetString2(134940), Trim(Str(nContro)))
                                                    sNumContro = Apollo.ApolloAPI.sx_GetString(sCampoNum)
                                                    sCampoMov = String.Concat(StringTable.GetString2(134930), Trim(Str(nContro)))
                                                    sMovimento = Apollo.ApolloAPI.sx_GetString(sCampoMov)
                                                Else
                                                    sMovimento = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134958))
                                                    sNumContro = Space(14)
                                                End If
                                                ' Each slot is fixed-width: characters 1-7 hold the
                                                ' account, 8-16 the encoded amount, and character 17
                                                ' the sign. The amount is decoded and rounded to two
                                                ' decimals before formatting.
                                                sContoContro = Mid(sMovimento, 1, 7)
                                                sSegnoContro = Mid(sMovimento, 17, 1)
                                                sImportoContro = Mid(sMovimento, 8, 9)
                                                nImporto = Math.Round(Val(Global.Formatting.AmountFormatter.DecodeAmountText(sImportoContro)), 2)
                                                ' Only slots with a non-blank account and a sign
                                                ' opposite to the main entry become contra lines, so
                                                ' the entry's own side is not repeated.
                                                If sSegno <> sSegnoContro And Trim(sContoContro) <> "" Then
                                                    sDareContro = ""
                                                    sAvereContro = ""
                                                    If sSegnoContro = StringTable.GetString2(64) Then
                                                        sDareContro = oFormatter.Format(nImporto, StringTable.GetString2(60400))
                                                    Else
                                                        sAvereContro = oFormatter.Format(nImporto, StringTable.GetString2(60400))
                                                    End If
                                                    sDescrContro = ""
                                                    Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.ReportTertiaryTableArea)
                                                    If Apollo.ApolloAPI.sx_Seek(sContoContro) <> 0 Then sDescrContro = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(44606))
                                                    sEtichetta = StringTable.GetString2(1332586)
                                                    ' The contra line's key is built from field 11 of
                                                    ' the last row in Righe, split on tab, plus a
                                                    ' suffix. This makes it sort directly after the row
                                                    ' it extends.
                                                    aCampi = Righe(Righe.Count - 1).ToString().Split(ControlChars.Tab)
                                                    sChiaveOrdine = String.Concat(aCampi(11), StringTable.GetString2(408))
                                                    Righe.Add(sCodiceCorrente & StringTable.GetString2(11550) & sEtichetta.TrimEnd() & StringTable.GetString2(1332630) &
                                                              sContoContro & StringTable.GetString2(11550) & sDescrContro.TrimEnd() & StringTable.GetString2(11550) &
                                                              sNumReg & StringTable.GetString2(11550) & sDareContro & StringTable.GetString2(11550) &
                                                              sAvereContro & StringTable.GetString2(1332650) & sNumContro.TrimEnd() & StringTable.GetString2(386766) &
                                                              sChiaveOrdine)
                                                End If
                                            End If
                                        Next
                                        Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.ReportTertiaryTableArea)
                                        If sStrPeriodo = StringTable.GetString2(106) Then
                                            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
                                        Else
                                            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                                        End If
                                        Apollo.ApolloAPI.sx_Go(nRecNoPiani)
                                        Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.LastIndexThird)
                                    End If
                                End If
                                nLivMovAtt += 1

                                Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.LastIndexThird)
                                If nnumriga = 11 Then
                                    Exit Do
                                End If
                                If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                                    Exit Do
                                End If
                            Loop
                            ' State 1 advances the movement table sequentially, while state 2
                            ' moves to the next index entry; the end-of-file test below is made on
                            ' the movement table in both cases.
                            If nLivMovCont = 1 Then
                                Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.LastIndexThird)
                                Apollo.ApolloAPI.sx_Skip(1)
                            Else
                                nIndice += 1
                            End If
                            If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                                Exit Do
                            End If
                        Loop
                        ' nLivMovAtt grows once for each processed record. When it differs from
                        ' nLivMov, at least one record was processed and a summary row is due; an
                        ' account with nothing processed gets no summary.
                        If nLivMov <> nLivMovAtt Then
                            nLivMovAtt += 1
                            sSaldoDare = Space(15)
                            sSaldoAvere = Space(15)
                            sImportoProgressivo = Space(15)
                            sSaldoProgressivo = Space(15)
                            sSaldoDare = oFormatter.Format(nTotDare, StringTable.GetString2(60400))
                            sSaldoAvere = oFormatter.Format(nTotAvere, StringTable.GetString2(60400))
                            sSaldoProgressivo = oFormatter.Format(nTotDare - nTotAvere, StringTable.GetString2(60400))
                            sImportoProgressivo = ""
                            ' In state 1 the summary is the prior-balance row, labelled with its
                            ' date window. Its totals are saved so the period state can start from
                            ' them, and nSaldoPrecStampato records that it was printed.
                            If nLivMovCont = 1 Then
                                sChiaveSaldo = String.Concat(sCodiceCorrente, StringTable.GetString2(1332676))
                                Righe.Add(sCodiceCorrente & StringTable.GetString2(11550) & sDescrizione.TrimEnd() & StringTable.GetString2(1332722) &
                                          sDataInizio & StringTable.GetString2(59918) & sDataFine & StringTable.GetString2(386766) &
                                          sSaldoDare & StringTable.GetString2(11550) & sSaldoAvere & StringTable.GetString2(11550) &
                                          sImportoProgressivo & StringTable.GetString2(386766) & sNumContro.TrimEnd() & StringTable.GetString2(11550) &
                                          sChiaveSaldo)
                                ' The value stored is Righe.Count right after the row was added.
                                ' The loop after AddItems uses these numbers to right-align column
                                ' 4 on those rows.
                                ElencoRighe.Add(Righe.Count.ToString())
                                nRigaSaldo = Righe.Count - 1
                                nSaldoDarePrec = nTotDare
                                nSaldoAverePrec = nTotAvere
                                nSaldoPrecStampato = 1
                            Else
                                sCodiceCorrente = ""
                                sDescrizione = ""
                                If bRaggruppa Then
                                    nRiga = Righe.Count - 1
                                    aParti = Righe(nRiga).Split()
                                    sCodiceCorrente = aParti(0)
                                    sDescrizione = aParti(1)
                                End If
                                nMovStampati = 1
                                sMastro = Righe(Righe.Count - 1).ToString().Substring(0, 7)
                                sChiaveMastro = String.Concat(sMastro, StringTable.GetString2(1332760))
                                Righe.Add(sCodiceCorrente & StringTable.GetString2(11550) & sDescrizione.TrimEnd() & StringTable.GetString2(1332806) &
                                          sMastro & StringTable.GetString2(1332832) & sSaldoDare & StringTable.GetString2(11550) &
                                          sSaldoAvere & StringTable.GetString2(11550) & sImportoProgressivo & StringTable.GetString2(519852) &
                                          sChiaveMastro)
                                ElencoRighe.Add(Righe.Count.ToString())
                                grigio = frmReport.FlexGridMastri
                                CHECK_Accoppiatore(grigio)
                                sChiaveMastro = String.Concat(sMastro, StringTable.GetString2(1332842))
                                Righe.Add(String.Concat(StringTable.GetString2(1332888), sChiaveMastro))
                            End If
                            nLivMovAtt += 1
                            nLivMov = nLivMovAtt
                            nTotDare = 0
                            nTotAvere = 0
                        End If
                    End If
                End If
                ' After state 1 the account record is not skipped. The movement table is rewound
                ' and the outer loop runs again on the same account in state 2.
                If nLivMovCont = 1 Then
                    nLivMovCont = 2
                    Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.LastIndexThird)
                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
                    Apollo.ApolloAPI.sx_GoTop()
                    nIndice = 0
                Else
                    ' An account that printed a prior balance but had no period movements still
                    ' gets a total row. It reuses the formatted totals left over from the
                    ' prior-balance summary.
                    If nSaldoPrecStampato = 1 And nMovStampati = 0 Then
                        'SOLO SALDO PRECEDENTE: STAMPA IL TOTALE DEL MASTRINO
                        grigio = frmReport.FlexGridMastri
                        CHECK_Accoppiatore(grigio)
                        sMastroTot = Righe(Righe.Count - 1).ToString().Substring(0, 7)
                        sChiaveTot = String.Concat(sMastroTot, StringTable.GetString2(1332760))
                        Righe.Add(sMastroTot & StringTable.GetString2(1332914) & sMastroTot & StringTable.GetString2(1332832) &
                                  sSaldoDare & StringTable.GetString2(11550) & sSaldoAvere & StringTable.GetString2(11550) &
                                  sImportoProgressivo & StringTable.GetString2(519852) & sChiaveTot)
                        ElencoRighe.Add(Righe.Count.ToString())
                        grigio = frmReport.FlexGridMastri
                        CHECK_Accoppiatore(grigio)
                        sChiaveTot = String.Concat(sMastroTot, StringTable.GetString2(1332842))
                        Righe.Add(String.Concat(StringTable.GetString2(1332888), sChiaveTot))
                        nLivMovAtt += 1
                        nLivMov = nLivMovAtt
                    End If
                    ' Every accumulator and flag is reset before moving to the next account, so no
                    ' totals leak from one account into the next.
                    nTotDare = 0
                    nTotAvere = 0
                    nSaldoDarePrec = 0
                    nSaldoAverePrec = 0
                    nSaldoPrecStampato = 0
                    nMovStampati = 0
                    nLivMovCont = 1
                    Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.ReportTertiaryTableArea)
                    Apollo.ApolloAPI.sx_Skip(1)
                End If
                Apollo.ApolloAPI.sx_Select(Global.Data.BatchRunner.ReportTertiaryTableArea)
                ' The walk ends at the end of the account table; nInterrompi is the only other
                ' exit condition.
                If Apollo.ApolloAPI.sx_Eof() <> 0 Or nInterrompi = 1 Then
                    Exit Do
                End If
            Loop
            ' All Apollo work areas are closed here, so everything after this point works on the
            ' grid alone.
            Apollo.ApolloAPI.sx_CloseAll()
            frmReport.FlexGridMastri.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            frmReport.FlexGridMastri.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

            ' All collected rows are added in a single call, and each delimited string is split
            ' across the twelve columns.
            frmReport.FlexGridMastri.AddItems(Righe, -1)
            For Each rg As String In ElencoRighe
                nRiga = CInt(Val(rg))
                With frmReport.FlexGridMastri
                    .CellAlign(nRiga, 4, nRiga, 4) = DataGridViewContentAlignment.MiddleRight
                End With
            Next
            KlaAgg = 0
            Klasaldo = 0
            kGruppoAgg = StringTable.GetString2(8578)
            ksaldoagg1 = 0
            ' Column 8 is recomputed from the grid contents, since it was left empty when the rows
            ' were built. Rows whose key contains the first marker are not touched. Every other
            ' row shows debit minus credit accumulated within its group, which is identified by
            ' column 0.
            For nRiga = 0 To frmReport.FlexGridMastri.RowCount - 1
                Dim kGRUPPO As String = frmReport.FlexGridMastri.TextMatrix(nRiga, 0)
                Dim Ksaldostr As String = frmReport.FlexGridMastri.TextMatrix(nRiga, 11)
                Dim ksaldoagg As Decimal = 0
                Dim ksaldoagg2 As Decimal = 0
                If Not Ksaldostr.Contains(StringTable.GetString2(1332942)) Then
                    ' The debit and credit text is made readable by Val. First, every occurrence
                    ' of one string-table value is removed. Then the grid's decimal separator, set
                    ' during grid setup, is replaced with that same value.
                    ksaldoagg = CDec(Val(frmReport.FlexGridMastri.TextMatrix(nRiga, 6).Replace(StringTable.GetString2(584), "").Replace(StringTable.GetString2(17202), StringTable.GetString2(584))))
                    ksaldoagg2 = CDec(Val(frmReport.FlexGridMastri.TextMatrix(nRiga, 7).Replace(StringTable.GetString2(584), "").Replace(StringTable.GetString2(17202), StringTable.GetString2(584))))
                    ' A sentinel group value means no group has started yet, so the first counted
                    ' row begins a group with its own difference.
                    If kGruppoAgg = StringTable.GetString2(8578) Then
                        kGruppoAgg = kGRUPPO
                        ksaldoagg1 = ksaldoagg - ksaldoagg2
                        Dim ksaldostr1 As String = oFormatter.Format(ksaldoagg1, StringTable.GetString2(60400))
                        frmReport.FlexGridMastri.TextMatrix(nRiga, 8) = ksaldostr1
                    Else
                        ' A row whose key carries this marker shows only its own difference and
                        ' then resets the accumulator to zero. The next row of the same group
                        ' therefore starts a fresh running balance.
                        If Ksaldostr.Contains(StringTable.GetString2(1332978)) Then
                            ksaldoagg1 = ksaldoagg - ksaldoagg2
                            Dim ksaldostr1 As String = oFormatter.Format(ksaldoagg1, StringTable.GetString2(60400))
                            frmReport.FlexGridMastri.TextMatrix(nRiga, 8) = ksaldostr1
                            kGruppoAgg = kGRUPPO
                            ksaldoagg1 = 0
                        Else
                            ' Within one group the balance accumulates. For example, rows of 100
                            ' debit and then 30 credit show 100 and 70; a change of group restarts
                            ' from the new row's own difference.
                            If kGruppoAgg = kGRUPPO Then
                                ksaldoagg1 = ksaldoagg1 + ksaldoagg - ksaldoagg2
                                Dim ksaldostr1 As String = oFormatter.Format(ksaldoagg1, StringTable.GetString2(60400))
                                frmReport.FlexGridMastri.TextMatrix(nRiga, 8) = ksaldostr1
                            Else
                                kGruppoAgg = kGRUPPO
                                ksaldoagg1 = ksaldoagg - ksaldoagg2
                                Dim ksaldostr1 As String = oFormatter.Format(ksaldoagg1, StringTable.GetString2(60400))
                                frmReport.FlexGridMastri.TextMatrix(nRiga, 8) = ksaldostr1
                            End If
                        End If
                    End If
                End If
            Next
            ' When grouping is on, only rows whose column 4 contains this marker are kept. nRiga
            ' is stepped back after each removal so the row that moves up into the slot is not
            ' skipped. The extra bound check is needed because a VB For evaluates its upper limit
            ' only once.
            If bRaggruppa Then
                For nRiga = 0 To frmReport.FlexGridMastri.RowCount - 1
                    If nRiga > frmReport.FlexGridMastri.RowCount - 1 Then Exit For
                    sVoceRiga = Trim(frmReport.FlexGridMastri.TextMatrix(nRiga, 4))
                    If Not sVoceRiga.Contains(StringTable.GetString2(110704)) Then
                        frmReport.FlexGridMastri.RemoveItem(nRiga)
                        nRiga -= 1
                    End If
                Next
            End If
            ' The final ascending sort on the hidden key puts prior-balance, movement, contra and
            ' total rows in their places within each account. The progress dialog is closed only
            ' after this sort.
            frmReport.FlexGridMastri.Sort_Manuale(New Integer() {11}, System.ComponentModel.ListSortDirection.Ascending, 0)
            lProgress.Close()
        End Sub
    End Module
End Namespace
