' Fills a new UC_DataGridView with a ledger statement for the period from
' gsmsDataInizialeFormatted to gsmsDataFinaleFomatted and returns it through dgvResult. The steps
' run in a fixed order. First come grid setup, a read of header fields, and a pass over the report
' output table that fills the sMastri and sCausale code lists. Then the AlphaCursor area is
' scanned from the start date, and the nFase rules decide whether each record becomes a row.
' Accepted rows feed report totals, a running balance and per-code arrays that the summaries after
' FineScritture read back, and two annotation passes end the grid.
Imports Apollo
Imports UC_FLEXGRID

Namespace GridReports
    Partial Module GridRowBuilder
        ''' <summary>
        ''' dgvResult is replaced with a new grid. QualeMastro and giLivelloMastro are ByRef values
        ''' this routine rewrites, so the caller gets back the mastro chosen by the last accepted
        ''' record that took the sottoconto-phase branch, and a level of 0. OrderBy and TipoBilancio
        ''' only steer the record filters. Five Filtro flags exclude records when False, and
        ''' bFiltroZona only hides column 18; every flag defaults to True. frmParent, when given, is
        ''' only repainted. NoInlining keeps the method as its own stack frame under the JIT.
        ''' </summary>
        <System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)> Public Sub FillStatementGrid(ByRef dgvResult As UC_DataGridView, ByRef dgvPrimaNotaDettaglio As UC_DataGridView, ByRef giLivelloMastro As Integer, ByRef gsmsDataInizialeFormatted As String, ByRef gsmsDataFinaleFomatted As String, ByRef QualeMastro As Integer, ByRef gsmsCentroCosto As String, ByRef gsmsCommessa As String, ByRef gsmsCausale As String, ByRef gsmsCliente As String, ByRef gsmsEsercizio As String, ByRef txtSottoconto As String, ByRef txtTipoDocumento As String, ByRef iTotPage As Integer, ByRef gsmsOrderBy As String, ByVal OrderBy As String, ByRef gbStampaAnagrafiche As Boolean, ByVal TipoBilancio As String, Optional ByVal bFiltroAts As Boolean = True, Optional ByVal bFiltroBeneficiario As Boolean = True, Optional ByVal bFiltroDipendente As Boolean = True, Optional ByVal bFiltroSociale As Boolean = True, Optional ByVal bFiltroZona As Boolean = True, Optional ByVal bFiltroSede As Boolean = True, Optional ByRef frmParent As ProgressDialogs.ProgressForm = Nothing)
            'Fa il giro per la stampa dei sottoconti che fanno parte del mastro principale
            Dim xTotaleLibro As Decimal
            Dim cImportoCollegato As Decimal
            Dim cImportoLibro As Decimal
            Dim sImportoLibro As String
            Dim cSottocontoDare As Decimal
            Dim cSottocontoAvere As Decimal
            Dim cTotMastroDare As Decimal
            Dim cTotMastroAvere As Decimal
            ' cls formats every amount with pattern entry 60400 and every date with pattern entry
            ' 1438, so changing either pattern changes the whole grid at once.
            Dim cls As New QuickMastro.DateFormatter
            Dim sLocalita, sIndirizzo, sDestinazione, sNumeroCivico, sCodicePostale, sPartitaIva As String
            Dim sTotaleCollegata, sTotaleDare, sTotaleAvere, sTotaleImposta, sTotaleScarico, sDare, sTotaleLibro, sAvere As String
            Dim sTipoMovimento As String
            Dim sTipoRiporto As String
            ' The Avere, CliFor and Riporto array groups run parallel to sSottoconti: slot nIdx of
            ' each holds sums for the code stored in sSottoconti(nIdx), and its marker array gets
            ' entry 106 once a record for that code carries the matching type. Sized 80, they hold
            ' indices 0 to 80; slot 0 is never written, and the summaries read slots 1 to 79.
            Dim sStampaAvere(80) As String
            Dim cTotaleDareAvere(80) As Decimal
            Dim cTotaleAvereAvere(80) As Decimal
            Dim bStampaAvere As Boolean
            Dim sStampaCliFor(80) As String
            Dim cTotaleDareCliFor(80) As Decimal
            Dim cTotaleAvereCliFor(80) As Decimal
            Dim bStampaCliFor As Boolean
            Dim sRiporto(80) As String
            Dim cTotaleRiporto(80) As Decimal
            Dim cTotaleRiportoCliFor(80) As Decimal
            ' Report-wide totals: dare and avere collect accepted amounts by side, collegata the
            ' imponibili moved into the scarico column, and imposta and scarico come from the
            ' per-code tax step. All of them print together on the totals row after FineScritture.
            Dim xTotaleMastroDare As Decimal = 0
            Dim xTotaleMastroAvere As Decimal = 0
            Dim xTotaleCollegata As Decimal = 0
            Dim xTotaleImposta As Decimal = 0
            Dim xTotaleScarico As Decimal = 0
            Dim bRiportoCliFor As Boolean
            Dim FontSize As Integer = 10

            ' A new grid is created on every call and assigned to the ByRef parameter, so the
            ' caller's variable ends up holding it; nothing from a grid passed in survives into
            ' the result.
            dgvResult = New UC_FLEXGRID.UC_DataGridView

            Dim sTestoMastroImpresso As String
            Dim gsmsTotaleScritture As String
            Dim Contatore As Integer
            Dim iMastroSalvato As Integer
            Dim cTotaleDare() As Decimal
            Dim cTotaleAvere() As Decimal
            Dim sSottoconti() As String
            Dim sStampa() As String
            Dim sSottocontoPrecedente As String
            Dim iMaxCausali, clr, LungDesc, nContatoreRegistrazione, iMaxMastro, iTemp As Integer
            Dim sNumeroRegistrazioneCorrente As String
            Dim sTipoRegistrazione_Utente As String
            Dim iTotRec, nServis, nVal, iContatoreRecord As Integer
            Dim sDataProtocollo, sNumeroRegistrazione, sDataScrittura As String
            Dim nTipoRiga As Integer
            Dim sRiga As String
            Dim cSaldo As Decimal
            Dim cImporto As Decimal
            Dim nRiga As Short
            Dim nIndice As Short
            Dim cImponibile As Decimal
            Dim sStato As String
            Dim sImportoScarico As String
            Dim dImposta As Double
            Dim nRecNo As Integer
            Dim sImpostaSalvata As String
            Dim nIdx As Integer
            Dim sSaldo As String
            Dim cValore As Decimal
            Dim sTipoMovimentoCompleto, sDescrizionePrecedente, sTipoRegistrazionePrecedente, sCodiceVisual, sDataProtocolloFormattata, sDataScritturaFormattata, sImporto As String
            Dim bRegistroGruppo2, bRegistroGruppo1 As Boolean
            Dim sChiaveRegistrazione, sTipoRegistrazioneChiave, sNumeroRegistrazioneChiave, sImposta, sImponibile, sCodiceIva, sSegno As String
            Dim sChiaveRichiestaProtocollo, sCausCont, sTipoRegistrazione, sTipoConto, sDescrizione, sDescrizioneCausale, sSottocontoFase, sLibero2 As String
            Dim nFase, nFaseSottoconto As Integer
            Dim sIntestazione As String
            Dim oRiga As Object
            Dim xSubTotale, xSubTotaleAvere As Decimal
            Dim sImpostaRiga, sImponibileRiga, sTotaleImponibile, sTotaleImpostaRiga, sColonneVuote, sRigaRiepilogo, sDescrizioneCodice, sPrimoCarattere, sLinea As String
            Dim nIntestazione, nDataValida As Integer
            Dim sChiaveMastro As String
            Dim nGiornoRecord, nMeseFinale, nAnnoIniziale, nGiornoIniziale, nMeseIniziale, nGiornoFinale, nAnnoFinale, nMeseRecord, nAnnoRecord As Integer
            Dim sQuantita, sDescrizioneVoce, sTipoVoce, sCodiceMastro, sVoce, sValore, sImportoVoce, sImportoVoce2 As String
            Dim cImportoVoce, cQuantita, cImportoVoce2 As Decimal
            Dim sRigaBanca As String
            Dim sTemp As String
            Dim sBancaCodice, sBancaConto As String
            Dim n As Integer

            ' ReadOnly is set False and later True, and ScrollBars is set twice; the later
            ' assignments are the ones in force when rows are added. EditProgrammatically with
            ' FullRowSelect means a click selects whole statement rows rather than opening a cell
            ' editor.
            With dgvResult
                .IsOnHeaderClick_AvvisoRiordina = True 'Per fare il riordino in memoria

                .ColumnHeadersHeight = 32

                .RowTemplate.Height = 34

                ' Cells, column headers and row headers share the font family from entry 26250 at
                ' FontSize 10. With row autosizing off, wrapped text stays inside the fixed row
                ' height of 34.
                .DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), FontSize, FontStyle.Regular)

                .ColumnHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), FontSize)

                .RowHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), FontSize)

                .GridColor = Color.LightGray

                .SetGridStyle = 1

                .AllowUserToOrderColumns = False

                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

                .ScrollBars = ScrollBars.Both

                .ReadOnly = False
                .MultiSelect = False

                .EditMode = DataGridViewEditMode.EditProgrammatically

                .SelectionMode = DataGridViewSelectionMode.FullRowSelect

                .DefaultCellStyle.WrapMode = DataGridViewTriState.True

                .ExtendLastCol = False

                .RowHeadersVisible = False

                .ColumnHeadersVisible = True

                ' Nineteen columns give indexes 0 to 18. Statement rows fill 0 to 17, while column
                ' 18 gets no header text here and is hidden when bFiltroZona is False.
                .ColumnCount = 19

                ' RowCount goes to 1 before ClearMergeCells(-1) and back to 0 afterwards, with
                ' FixedRows 1 holding the header. The grid therefore starts with no data rows, and
                ' every AddItem below appends in report order.
                .RowCount = 1

                .ClearMergeCells(-1)

                .ReadOnly = True

                .BorderStyle = BorderStyle.FixedSingle

                .ScrollBars = ScrollBars.Both

                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False

                .AutoSize = False

                .RowCount = 0
                .FixedRows = 1
                .FixedCols = 0

                ' NotSortable on every column turns off the DataGridView's built-in sorting. The
                ' running balance in the last column only reads correctly in the order the rows
                ' are added.
                For Each oColObj As DataGridViewColumn In .Columns
                    oColObj.SortMode = DataGridViewColumnSortMode.NotSortable
                Next
            End With

            ' Header fields come from record 1 of the table this batch opens, each trimmed. The
            ' area is closed before the next batch opens its own table.
            Data.BatchRunner.RunUnorderedBatch("", True)
            ApolloAPI.sx_Go(1)
            sDestinazione = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(79050)).Trim()
            sIndirizzo = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104080)).Trim()
            sNumeroCivico = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104088)).Trim()
            sLocalita = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104096)).Trim()
            sCodicePostale = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104104)).Trim()
            sPartitaIva = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(104112)).Trim()
            ApolloAPI.sx_Close()

            ' sTestoMastroImpresso wraps the two period dates in string-table text and reappears
            ' in the heading of the closing per-code recap.
            sTestoMastroImpresso = Resources2.StringTable.GetString2(671020) & gsmsDataInizialeFormatted & Resources2.StringTable.GetString2(533510) & gsmsDataFinaleFomatted

            ' Joins the header fields read above with string-table separators, in the order
            ' sNumeroCivico, sIndirizzo, sLocalita, sCodicePostale, sPartitaIva.
            gsmsTotaleScritture = Resources2.StringTable.GetString2(104150) & sNumeroCivico & Resources2.StringTable.GetString2(104164) & sIndirizzo & Resources2.StringTable.GetString2(59918) & sLocalita & Resources2.StringTable.GetString2(480) & sCodicePostale & Resources2.StringTable.GetString2(480) & sPartitaIva

            ' QualeMastro is copied before UpdatePriceSequences and written back after it. The
            ' grid layout and the filters below therefore test the mastro that was current on
            ' entry.
            iMastroSalvato = QualeMastro
            DataImport2.DataImporter.UpdatePriceSequences()
            QualeMastro = iMastroSalvato

            'Azzero
            ReDim cTotaleDare(80)
            ReDim cTotaleAvere(80)
            ReDim sSottoconti(80)
            ReDim sStampa(80)

            ' Slots 1 to 80 are reset on every call. sSottoconti starts as three spaces. The
            ' summaries stop at the first slot still equal to Space(3), or one that trims to
            ' empty. This works because the tax step claims slots strictly in order from 1.
            For Contatore = 1 To 80
                sSottoconti(Contatore) = Space(3)
                cTotaleDare(Contatore) = 0
                cTotaleAvere(Contatore) = 0
                sStampa(Contatore) = Resources2.StringTable.GetString2(480)
                cTotaleDareAvere(Contatore) = 0
                cTotaleAvereAvere(Contatore) = 0
                sStampaAvere(Contatore) = ""
                cTotaleDareCliFor(Contatore) = 0
                cTotaleAvereCliFor(Contatore) = 0
                sStampaCliFor(Contatore) = ""
                cTotaleRiporto(Contatore) = 0
                cTotaleRiportoCliFor(Contatore) = 0
                sRiporto(Contatore) = ""
            Next
            bStampaAvere = False
            bStampaCliFor = False
            bRiportoCliFor = False
            sSottocontoPrecedente = Resources2.StringTable.GetString2(480)

            ' giLivelloMastro is reported back as 0 and is also passed as 0 to ApplyMode whenever
            ' a record switches the mastro.
            giLivelloMastro = 0
            ' RebuildRecordFile runs before any table used by the scan is opened, after the code
            ' lists are reset.
            Formatting.AmountFormatter.RebuildRecordFile()

            LungDesc = 0
            nContatoreRegistrazione = 0

            clr = RGB(237, 227, 227)

            With dgvResult

                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

                ' The two header layouts differ only in column 11, whose header is entry 1295680
                ' in this branch and entry 64 otherwise. The same condition later decides how
                ' column 11 of each data row is built.
                If (gsmsOrderBy = Resources2.StringTable.GetString2(59224)) Or (Not SessionState.AppState.IsVisibleTotals) Then

                    .ColDataType(0) = GetType(System.DateTime)
                    .ColDataType(4) = GetType(System.DateTime)

                    .HeaderTextValue(0, Resources2.StringTable.GetString2(259062))
                    .HeaderTextValue(1, Resources2.StringTable.GetString2(671926))
                    .HeaderTextValue(2, Resources2.StringTable.GetString2(1295516))
                    .HeaderTextValue(3, Resources2.StringTable.GetString2(122626))
                    .HeaderTextValue(4, Resources2.StringTable.GetString2(518532))
                    .HeaderTextValue(5, Resources2.StringTable.GetString2(518552))
                    .HeaderTextValue(6, Resources2.StringTable.GetString2(102682))
                    .HeaderTextValue(7, Resources2.StringTable.GetString2(671746))
                    .HeaderTextValue(8, Resources2.StringTable.GetString2(671774))
                    .HeaderTextValue(9, Resources2.StringTable.GetString2(1458))
                    .HeaderTextValue(10, Resources2.StringTable.GetString2(671804))
                    .HeaderTextValue(11, Resources2.StringTable.GetString2(1295680))
                    .HeaderTextValue(12, Resources2.StringTable.GetString2(384))
                    .HeaderTextValue(13, Resources2.StringTable.GetString2(30032))
                    .HeaderTextValue(14, Resources2.StringTable.GetString2(671814))
                    .HeaderTextValue(15, Resources2.StringTable.GetString2(1297788))
                    .HeaderTextValue(16, Resources2.StringTable.GetString2(1297836))
                    .HeaderTextValue(17, Resources2.StringTable.GetString2(700676))

                Else

                    .ColDataType(0) = GetType(System.DateTime)
                    .ColDataType(4) = GetType(System.DateTime)

                    .HeaderTextValue(0, Resources2.StringTable.GetString2(259062))
                    .HeaderTextValue(1, Resources2.StringTable.GetString2(671926))
                    .HeaderTextValue(2, Resources2.StringTable.GetString2(1295516))
                    .HeaderTextValue(3, Resources2.StringTable.GetString2(122626))
                    .HeaderTextValue(4, Resources2.StringTable.GetString2(518532))
                    .HeaderTextValue(5, Resources2.StringTable.GetString2(518552))
                    .HeaderTextValue(6, Resources2.StringTable.GetString2(102682))
                    .HeaderTextValue(7, Resources2.StringTable.GetString2(671746))
                    .HeaderTextValue(8, Resources2.StringTable.GetString2(671774))
                    .HeaderTextValue(9, Resources2.StringTable.GetString2(1458))
                    .HeaderTextValue(10, Resources2.StringTable.GetString2(671804))
                    .HeaderTextValue(11, Resources2.StringTable.GetString2(64))
                    .HeaderTextValue(12, Resources2.StringTable.GetString2(384))
                    .HeaderTextValue(13, Resources2.StringTable.GetString2(30032))
                    .HeaderTextValue(14, Resources2.StringTable.GetString2(671814))
                    .HeaderTextValue(15, Resources2.StringTable.GetString2(1297788))
                    .HeaderTextValue(16, Resources2.StringTable.GetString2(1297836))
                    .HeaderTextValue(17, Resources2.StringTable.GetString2(700676))

                End If

                ' Alignment follows the row layout. Columns 0 to 4 (dates, type, number,
                ' sottoconto) are centred and the text columns 5 and 6 left-aligned. Dare, avere
                ' and tax code in 7 to 9 are right-aligned, 10 and 11 centred, 12 left-aligned,
                ' and the amount columns 13 to 17 right-aligned.
                .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(1) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(2) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(3) = DataGridViewContentAlignment.MiddleCenter

                .ColAlignment(4) = DataGridViewContentAlignment.MiddleCenter

                .ColAlignment(5) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(6) = DataGridViewContentAlignment.MiddleLeft

                .ColAlignment(7) = DataGridViewContentAlignment.MiddleRight

                .ColAlignment(8) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(9) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(10) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(11) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(12) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(13) = DataGridViewContentAlignment.MiddleRight

                .ColAlignment(14) = DataGridViewContentAlignment.MiddleRight

                .ColAlignment(15) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(16) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(17) = DataGridViewContentAlignment.MiddleRight

                ' Column 1, which holds each row's registration type, is hidden when UnitOfMeasure
                ' equals entry 360 or gbStampaAnagrafiche is False.
                If ((SessionState.AppState.UnitOfMeasure = Resources2.StringTable.GetString2(360)) Or (Not gbStampaAnagrafiche)) Then
                    .ColHidden(1) = True 'Nasconde tipo Numero registrazione visualizzato in lunga
                End If

                If Not bFiltroZona Then .ColHidden(18) = True

                ' Mastro 16 sets widths only for columns 0 to 15 and hides column 3; every other
                ' mastro sets widths for 0 to 17. Columns without an explicit width keep the
                ' grid's default.
                If QualeMastro = 16 Then

                    .ColWidth(0) = 70 'Data
                    .ColWidth(1) = 70 'Numero
                    .ColWidth(2) = 70 'Protocollo
                    .ColWidth(3) = 70 'Data Protocollo
                    .ColWidth(4) = 360 'Descrizione
                    .ColWidth(5) = 50 'Causale
                    .ColWidth(6) = 90
                    .ColWidth(7) = 90
                    .ColWidth(8) = 50
                    .ColWidth(9) = 70
                    .ColWidth(10) = 60
                    .ColWidth(11) = 60
                    .ColWidth(12) = 90
                    .ColWidth(13) = 60
                    .ColWidth(14) = 250
                    .ColWidth(15) = 100
                    .ColHidden(3) = True 'Data Protocollo
                Else
                    .ColWidth(0) = 70 'Data
                    .ColWidth(1) = 70 'Numero
                    .ColWidth(2) = 70 'Protocollo
                    .ColWidth(3) = 70 'Data Protocollo
                    .ColWidth(4) = 56
                    .ColWidth(5) = 400
                    .ColWidth(6) = 350
                    .ColWidth(7) = 90
                    .ColWidth(8) = 90
                    .ColWidth(9) = 70
                    .ColWidth(10) = 45
                    .ColWidth(11) = 45
                    .ColWidth(12) = 45
                    .ColWidth(13) = 90
                    .ColWidth(14) = 90
                    .ColWidth(15) = 90
                    .ColWidth(16) = 90
                    .ColWidth(17) = 90
                End If

            End With

            ' Each list starts with usable slots 1 to 30 and is enlarged below when the capture
            ' holds more records than that.
            Dim sCausale(30, 2) As String
            Dim sMastri(30, 2) As String

            ' iMaxMastro and iMaxCausali count filled slots. The OrderBy 94 rules scan only slots
            ' 1 up to these counts, so slots beyond them are never compared.
            iMaxCausali = 0
            iMaxMastro = 0
            For iTemp = 1 To 30
                sCausale(iTemp, 1) = ""
                sCausale(iTemp, 2) = ""
                sMastri(iTemp, 1) = ""
                sMastri(iTemp, 2) = ""
            Next

            ' With more than 30 records both lists are resized to the record count. Each record
            ' adds at most one entry to each list, so the counters cannot exceed that count; 45
            ' records give an upper bound of 45. ReDim without Preserve drops the blanks written
            ' above, but those slots lie past the counters and are not read.
            Data.BatchRunner.OpenReportOutputTextTable("", True)
            ApolloAPI.sx_GoTop()
            If ApolloAPI.sx_RecCount() > 30 Then
                ReDim sCausale(ApolloAPI.sx_RecCount(), 2)
                ReDim sMastri(ApolloAPI.sx_RecCount(), 2)
            End If
            ' Each record's code is field 256366 and its type is field 586474, upper-cased and
            ' trimmed so case and padding do not matter. Type entry 58 goes to sMastri and type
            ' entry 330 to sCausale, with the type kept in the second column.
            Do Until ApolloAPI.sx_Eof() <> 0

                sNumeroRegistrazioneCorrente = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(256366)).Trim()
                sTipoRegistrazione_Utente = UCase(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(586474))).Trim()

                If sTipoRegistrazione_Utente = Resources2.StringTable.GetString2(58) Then
                    iMaxMastro = iMaxMastro + 1
                    sMastri(iMaxMastro, 1) = sNumeroRegistrazioneCorrente
                    sMastri(iMaxMastro, 2) = sTipoRegistrazione_Utente
                End If

                If sTipoRegistrazione_Utente = Resources2.StringTable.GetString2(330) Then
                    iMaxCausali = iMaxCausali + 1
                    sCausale(iMaxCausali, 1) = sNumeroRegistrazioneCorrente
                    sCausale(iMaxCausali, 2) = sTipoRegistrazione_Utente
                End If

                ApolloAPI.sx_Skip(1)
            Loop

            ApolloAPI.sx_Close()
            ' An empty list gets one default entry, so the OrderBy 94 rules have at least one code
            ' to compare against even when the table held no matching record.
            If iMaxCausali = 0 Then
                sCausale(1, 1) = Resources2.StringTable.GetString2(326544)
                sCausale(1, 2) = Resources2.StringTable.GetString2(330)
                iMaxCausali = 1
            End If

            If iMaxMastro = 0 Then
                sMastri(1, 1) = Resources2.StringTable.GetString2(417656)
                sMastri(1, 2) = Resources2.StringTable.GetString2(58)
                iMaxMastro = 1
            End If

            ' The scan is prepared by an ordered page batch, then the tertiary table later used
            ' for causale descriptions, then ScanAlphaTags. The date seek below runs on whatever
            ' area these calls leave selected.
            Data.BatchRunner.RunOrderedPageBatch("", True)
            Data.BatchRunner.OpenReportTertiaryTable("", True)
            ApolloAPI.sx_GoTop()
            Data.BatchRunner.ScanAlphaTags("", True)

            ' The start date is read by position (characters 1-2, 4-5 and 7-10) and rebuilt as
            ' year, month, day. When no key matches, the seek retries with year and month, then
            ' year alone, and finally goes to the top. For a start text DD?MM?YYYY the keys tried
            ' are YYYYMMDD, YYYYMM and YYYY.
            If ApolloAPI.sx_Seek(Mid(gsmsDataInizialeFormatted, 7, 4) & Mid(gsmsDataInizialeFormatted, 4, 2) & Mid(gsmsDataInizialeFormatted, 1, 2)) = 0 Then
                If ApolloAPI.sx_Seek(Mid(gsmsDataInizialeFormatted, 7, 4) & Mid(gsmsDataInizialeFormatted, 4, 2)) = 0 Then
                    If ApolloAPI.sx_Seek(Mid(gsmsDataInizialeFormatted, 7, 4)) = 0 Then ApolloAPI.sx_GoTop()
                End If
            End If

            ' nServis is the record count of the scanned area and serves only as the denominator
            ' of the progress percentage.
            nServis = ApolloAPI.sx_RecCount()

            iContatoreRecord = 0
            iTotRec = 0
            nVal = 0
            nTipoRiga = 0
            cSaldo = 0
            sSegno = ""

            ' The outer loop emits one statement row per pass. The inner loop keeps extracting
            ' until a record passes the nFase rules. Both loops end through FineScritture or the
            ' Eof test once the scan area runs out.
            Do
                Do
                    ' Progress is Int(iContatoreRecord / nServis * 100), clamped to 1..100, and
                    ' the form is repainted only when it changes. The first pass skips the check
                    ' because the counter is 1 and nVal equals iTotRec at 0. With nServis 200,
                    ' pass 2 gives 1 and repaints, pass 3 stays 1, and pass 4 gives 2 and
                    ' repaints. Rejected records count too.
                    iContatoreRecord = iContatoreRecord + 1
                    If (iContatoreRecord > 1) Or (nVal <> iTotRec) Then
                        iTotRec = Int(iContatoreRecord / nServis * 100)
                        If iTotRec = 0 Then iTotRec = 1
                        If iTotRec > 100 Then iTotRec = 100
                        If iTotRec <> nVal Then
                            If frmParent IsNot Nothing Then frmParent.Refresh()
                            nVal = iTotRec
                        End If
                    End If

                    sRiga = Space(132)
                    ' The previous record may have left ReportTertiaryTableArea or CausalDetailArea
                    ' selected, so the scan area is selected again before the Eof test.
                    ApolloAPI.sx_Select(Data.BatchRunner.AlphaCursor)

                    ' An exhausted scan jumps straight to the totals, so no row is ever built from
                    ' an end-of-file position.
                    If ApolloAPI.sx_Eof() <> 0 Then
                        GoTo FineScritture
                    End If

                    ' Every output of the extraction is reset to its blank width first. A field
                    ' the extraction leaves untouched then reads as blank instead of carrying the
                    ' previous record's value.
                    sDataScrittura = Space(8)
                    sDataProtocollo = Space(8)
                    cImporto = 0
                    nFase = 0
                    sTipoConto = Resources2.StringTable.GetString2(480)
                    sTipoRegistrazione = Space(5)
                    sNumeroRegistrazione = Space(5)
                    sDescrizione = Space(25)
                    sCausCont = Space(7)
                    sDescrizioneCausale = Space(30)
                    sChiaveRichiestaProtocollo = Space(14)
                    sSottocontoFase = Resources2.StringTable.GetString2(45662)
                    sLibero2 = Resources2.StringTable.GetString2(480)

                    ' The extraction fills the ByRef fields for the current record: date texts,
                    ' description, amount, account side, phase nFase, row type nTipoRiga, causale,
                    ' protocol request key, sottoconto and sLibero2. It also receives both period
                    ' dates.
                    RecordStore.RecordLoader.MX_Estrai_Dati_Riga_Zero(sDataScrittura, sDataProtocollo, sDescrizione, cImporto, sTipoConto, sTipoRegistrazione, nFase, gsmsDataInizialeFormatted, gsmsDataFinaleFomatted, nTipoRiga, sCausCont, sChiaveRichiestaProtocollo, sSottocontoFase, sLibero2)

                    sDescrizione = Trim(sDescrizione)
                    sChiaveRichiestaProtocollo = Trim(sChiaveRichiestaProtocollo)

                    ' The trimmed protocol request key is appended to the description after entry
                    ' 480, and the combined text is trimmed again.
                    sDescrizione = Trim(sDescrizione & Resources2.StringTable.GetString2(480) & sChiaveRichiestaProtocollo)

                    ApolloAPI.sx_Select(Data.BatchRunner.AlphaCursor)

                    ' sSottocontoFase and nFaseSottoconto are read directly from the current
                    ' AlphaCursor record, replacing what the extraction put in sSottocontoFase.
                    ' CInt rounds the stored double to the nearest integer, ties to even.
                    sSottocontoFase = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134900))
                    nFaseSottoconto = CInt(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(134974)))

                    ' From here nFase acts as a keep flag. The rules in this block run only when
                    ' the extraction returned 1; most of them reset it to 0, and the OrderBy 94
                    ' branches can set it back to 1. Any nonzero value at the end accepts the
                    ' record.
                    If (nFase = 1) Then
                        ' With OrderBy entry 70 and a zero sottoconto phase, a causale whose first
                        ' character is entry 16796 or 16802 is dropped.
                        If (OrderBy = Resources2.StringTable.GetString2(70)) And (nFaseSottoconto = 0) And ((Mid(sCausCont, 1, 1) = Resources2.StringTable.GetString2(16796)) Or (Mid(sCausCont, 1, 1) = Resources2.StringTable.GetString2(16802))) Then
                            nFase = 0
                        End If
                        ' The four sottoconto prefixes tested here, of 4, 3, 5 and 5 characters,
                        ' are the same set the final gate drops when bFiltroSociale is False. Here
                        ' they apply only with CacheMinutes 4 and OrderBy entry 112.
                        If (SessionState.AppState.CacheMinutes = 4) And (OrderBy = Resources2.StringTable.GetString2(112)) Then
                            If (Mid(sSottocontoFase, 1, 4) = Resources2.StringTable.GetString2(279902)) Or (Mid(sSottocontoFase, 1, 3) = Resources2.StringTable.GetString2(317530)) Or (Mid(sSottocontoFase, 1, 5) = Resources2.StringTable.GetString2(282214)) Or (Mid(sSottocontoFase, 1, 5) = Resources2.StringTable.GetString2(282200)) Then
                                If Not bFiltroSociale Then nFase = 0
                            End If
                        End If
                        ' Row types above 11 are dropped at this point. Type 11 is the only type
                        ' the loop itself steps past.
                        If (nTipoRiga > 11) Then nFase = 0
                        ' Mastro 16 drops sottoconti that are exactly one of the listed two- or
                        ' three-character codes, or that start with either listed five-character
                        ' prefix. The length checks use the trimmed code, so a code padded with
                        ' spaces still counts by its real length.
                        If (QualeMastro = 16) Then

                            If (Len(Trim(sSottocontoFase)) = 2) Then
                                If (Mid(sSottocontoFase, 1, 2) = Resources2.StringTable.GetString2(59224)) Or (Mid(sSottocontoFase, 1, 2) = Resources2.StringTable.GetString2(132828)) Then
                                    nFase = 0
                                End If
                            End If
                            If (Len(Trim(sSottocontoFase)) = 3) Then
                                If (Mid(sSottocontoFase, 1, 3) = Resources2.StringTable.GetString2(59232)) Or (Mid(sSottocontoFase, 1, 3) = Resources2.StringTable.GetString2(59242)) Or (Mid(sSottocontoFase, 1, 3) = Resources2.StringTable.GetString2(59252)) Or (Mid(sSottocontoFase, 1, 3) = Resources2.StringTable.GetString2(132836)) Or (Mid(sSottocontoFase, 1, 3) = Resources2.StringTable.GetString2(132846)) Or (Mid(sSottocontoFase, 1, 3) = Resources2.StringTable.GetString2(132856)) Then
                                    nFase = 0
                                End If
                            End If
                            If (Mid(sSottocontoFase, 1, 5) = Resources2.StringTable.GetString2(279772)) Then
                                nFase = 0
                            End If
                            If (Mid(sSottocontoFase, 1, 5) = Resources2.StringTable.GetString2(135234)) Then
                                nFase = 0
                            End If

                            ' A two-character sottoconto equal to entry 233792 keeps the nFase
                            ' reached so far and skips the ordering rules. Any other code resets
                            ' nContatoreRegistrazione and goes through them.
                            If (Len(Trim(sSottocontoFase)) = 2) And (Mid(sSottocontoFase, 1, 2) = Resources2.StringTable.GetString2(233792)) Then

                            Else

                                nContatoreRegistrazione = 0

                                If (nFase <> 0) Then
                                    If (OrderBy = Resources2.StringTable.GetString2(70)) And (nFaseSottoconto = 0) And ((Mid(sCausCont, 1, 1) = Resources2.StringTable.GetString2(16796)) Or (Mid(sCausCont, 1, 1) = Resources2.StringTable.GetString2(16802))) Then
                                        nFase = 0
                                    End If
                                    ' For OrderBy entry 94 the causale must start with entry 16796
                                    ' or 44972. A 44972 causale is kept outright. A 16796 causale
                                    ' is kept only when its first three characters equal a code in
                                    ' sMastri: with one code in sMastri, a match at slot 1 sets
                                    ' nFase to 1 and a miss leaves 0. Any other first character
                                    ' drops the record.
                                    If (OrderBy = Resources2.StringTable.GetString2(94)) Then
                                        If (Mid(sCausCont, 1, 1) = Resources2.StringTable.GetString2(16796)) Or (Mid(sCausCont, 1, 1) = Resources2.StringTable.GetString2(44972)) Then
                                            nFase = 0
                                            If (Mid(sCausCont, 1, 1) = Resources2.StringTable.GetString2(44972)) Then
                                                nFase = 1
                                            End If

                                            For nRiga = 1 To iMaxMastro
                                                If sMastri(nRiga, 1) = Mid(sCausCont, 1, 3) Then
                                                    nFase = 1
                                                    Exit For
                                                End If
                                            Next
                                        Else
                                            nFase = 0
                                        End If
                                    End If
                                    ' OrderBy entry 360 drops every mastro 16 record that reaches
                                    ' this point, whatever the earlier rules decided.
                                    If (OrderBy = Resources2.StringTable.GetString2(360)) Then
                                        nFase = 0
                                    End If
                                End If

                            End If

                        End If
                        ' Mastri 21 to 24 first drop the codes listed here, then split the
                        ' remaining sottoconti into the per-mastro group tested next and the rest.
                        If (QualeMastro > 20) And (QualeMastro < 25) Then
                            If (Len(Trim(sSottocontoFase)) = 2) Then
                                If (Mid(sSottocontoFase, 1, 2) = Resources2.StringTable.GetString2(59224)) Or (Mid(sSottocontoFase, 1, 2) = Resources2.StringTable.GetString2(233792)) Then
                                    nFase = 0
                                End If
                            End If
                            If (Len(Trim(sSottocontoFase)) = 3) Then
                                If (Mid(sSottocontoFase, 1, 3) = Resources2.StringTable.GetString2(59232)) Or (Mid(sSottocontoFase, 1, 3) = Resources2.StringTable.GetString2(59242)) Or (Mid(sSottocontoFase, 1, 3) = Resources2.StringTable.GetString2(59252)) Then
                                    nFase = 0
                                End If
                            End If
                            If (Mid(sSottocontoFase, 1, 5) = Resources2.StringTable.GetString2(279772)) Then
                                nFase = 0
                            End If
                            ' Sottoconti in this group are kept only when their padded prefix is
                            ' the code tied to the selected mastro. Mastro 21 compares three
                            ' characters with entry 332362; 22 to 24 compare four characters with
                            ' entries 318346, 318358 and 318370. Padding with spaces lets Mid
                            ' return the full width, so a two-character code compares as itself
                            ' followed by spaces.
                            If ((Len(Trim(sSottocontoFase)) = 2) And (Mid(sSottocontoFase, 1, 2) = Resources2.StringTable.GetString2(132828))) Or (Mid(sSottocontoFase, 1, 5) = Resources2.StringTable.GetString2(135234)) Or ((Len(Trim(sSottocontoFase)) = 3) And ((Mid(sSottocontoFase, 1, 3) = Resources2.StringTable.GetString2(132836)) Or (Mid(sSottocontoFase, 1, 3) = Resources2.StringTable.GetString2(132846)) Or (Mid(sSottocontoFase, 1, 3) = Resources2.StringTable.GetString2(132856)))) Then

                                If (QualeMastro = 21) And (Mid(sSottocontoFase & Space(3), 1, 3) <> Resources2.StringTable.GetString2(332362)) Then
                                    nFase = 0
                                End If
                                If (QualeMastro = 22) And (Mid(sSottocontoFase & Space(4), 1, 4) <> Resources2.StringTable.GetString2(318346)) Then
                                    nFase = 0
                                End If
                                If (QualeMastro = 23) And (Mid(sSottocontoFase & Space(4), 1, 4) <> Resources2.StringTable.GetString2(318358)) Then
                                    nFase = 0
                                End If
                                If (QualeMastro = 24) And (Mid(sSottocontoFase & Space(4), 1, 4) <> Resources2.StringTable.GetString2(318370)) Then
                                    nFase = 0
                                End If

                            Else
                                ' Sottoconti outside the group reset nContatoreRegistrazione and,
                                ' while still kept, go through the causale rules.
                                nContatoreRegistrazione = 0
                                If (nFase <> 0) Then
                                    If (OrderBy = Resources2.StringTable.GetString2(70)) And (nFaseSottoconto = 0) And ((Mid(sCausCont, 1, 1) = Resources2.StringTable.GetString2(16796)) Or (Mid(sCausCont, 1, 1) = Resources2.StringTable.GetString2(16802))) Then
                                        nFase = 0
                                    End If

                                    ' With TipoBilancio entry 106 the causale rules work
                                    ' differently. Prefixes 282242 and 515286 are dropped, and
                                    ' other sottoconti stay only when the causale starts with
                                    ' entry 44972 or 16796.
                                    If (TipoBilancio = Resources2.StringTable.GetString2(106)) Then
                                        If (Mid(sSottocontoFase & Space(5), 1, 5) <> Resources2.StringTable.GetString2(282242)) And (Mid(sSottocontoFase & Space(5), 1, 5) <> Resources2.StringTable.GetString2(515286)) Then
                                            If (Mid(sCausCont, 1, 1) = Resources2.StringTable.GetString2(44972)) Or (Mid(sCausCont, 1, 1) = Resources2.StringTable.GetString2(16796)) Then

                                            Else
                                                nFase = 0
                                            End If
                                        Else
                                            nFase = 0
                                        End If

                                    Else
                                        ' Otherwise the OrderBy 94 rule is the same as for mastro
                                        ' 16 and searches sMastri, and OrderBy entry 360 drops the
                                        ' record.
                                        If (OrderBy = Resources2.StringTable.GetString2(94)) Then
                                            If (Mid(sCausCont, 1, 1) = Resources2.StringTable.GetString2(16796)) Or (Mid(sCausCont, 1, 1) = Resources2.StringTable.GetString2(44972)) Then
                                                nFase = 0
                                                If (Mid(sCausCont, 1, 1) = Resources2.StringTable.GetString2(44972)) Then
                                                    nFase = 1
                                                End If

                                                For nRiga = 1 To iMaxMastro
                                                    If sMastri(nRiga, 1) = Mid(sCausCont, 1, 3) Then
                                                        nFase = 1
                                                        Exit For
                                                    End If
                                                Next
                                            Else
                                                nFase = 0
                                            End If
                                        End If

                                        If (OrderBy = Resources2.StringTable.GetString2(360)) Then
                                            nFase = 0
                                        End If

                                    End If

                                End If

                            End If
                        End If
                        ' Mastri 17 to 20 mirror 21 to 24 with the two code groups swapped. The
                        ' codes dropped outright here are the ones 21 to 24 keep per mastro, and
                        ' the reverse, except code 233792, which both ranges drop.
                        If (QualeMastro > 16) And (QualeMastro < 21) Then

                            If (Len(Trim(sSottocontoFase)) = 2) Then
                                If (Mid(sSottocontoFase, 1, 2) = Resources2.StringTable.GetString2(132828)) Or (Mid(sSottocontoFase, 1, 2) = Resources2.StringTable.GetString2(233792)) Then
                                    nFase = 0
                                End If
                            End If
                            If (Len(Trim(sSottocontoFase)) = 3) Then
                                If (Mid(sSottocontoFase, 1, 3) = Resources2.StringTable.GetString2(132836)) Or (Mid(sSottocontoFase, 1, 3) = Resources2.StringTable.GetString2(132846)) Or (Mid(sSottocontoFase, 1, 3) = Resources2.StringTable.GetString2(132856)) Then
                                    nFase = 0
                                End If
                            End If
                            If (Mid(sSottocontoFase, 1, 5) = Resources2.StringTable.GetString2(135234)) Then
                                nFase = 0
                            End If
                            If ((Len(Trim(sSottocontoFase)) = 2) And (Mid(sSottocontoFase, 1, 2) = Resources2.StringTable.GetString2(59224))) Or (Mid(sSottocontoFase, 1, 5) = Resources2.StringTable.GetString2(279772)) Or ((Len(Trim(sSottocontoFase)) = 3) And ((Mid(sSottocontoFase, 1, 3) = Resources2.StringTable.GetString2(59232)) Or (Mid(sSottocontoFase, 1, 3) = Resources2.StringTable.GetString2(59242)) Or (Mid(sSottocontoFase, 1, 3) = Resources2.StringTable.GetString2(59252)))) Then

                                ' Mastro 17 compares three characters with entry 332372; 18 to 20
                                ' compare four characters with entries 318576, 318588 and 318600.
                                If (QualeMastro = 17) And (Mid(sSottocontoFase & Space(3), 1, 3) <> Resources2.StringTable.GetString2(332372)) Then
                                    nFase = 0
                                End If
                                If (QualeMastro = 18) And (Mid(sSottocontoFase & Space(4), 1, 4) <> Resources2.StringTable.GetString2(318576)) Then
                                    nFase = 0
                                End If
                                If (QualeMastro = 19) And (Mid(sSottocontoFase & Space(4), 1, 4) <> Resources2.StringTable.GetString2(318588)) Then
                                    nFase = 0
                                End If
                                If (QualeMastro = 20) And (Mid(sSottocontoFase & Space(4), 1, 4) <> Resources2.StringTable.GetString2(318600)) Then
                                    nFase = 0
                                End If

                            Else
                                ' Unlike the other ranges, this branch runs without an nFase <> 0
                                ' guard, so its OrderBy 94 rule can set nFase back to 1 after an
                                ' earlier rule cleared it.
                                If (TipoBilancio = Resources2.StringTable.GetString2(106)) And ((Mid(sSottocontoFase & Space(5), 1, 5) = Resources2.StringTable.GetString2(282242)) Or (Mid(sSottocontoFase & Space(5), 1, 5) = Resources2.StringTable.GetString2(515286))) Then
                                    nFase = 0
                                Else

                                    If (OrderBy = Resources2.StringTable.GetString2(360)) Then
                                        nFase = 0
                                    End If

                                    ' OrderBy entry 94 here tests first characters 16802 and 46092
                                    ' and searches sCausale instead of sMastri. A 46092 causale is
                                    ' kept outright, a 16802 causale only when its first three
                                    ' characters are in sCausale, and anything else is dropped.
                                    If (OrderBy = Resources2.StringTable.GetString2(94)) Then
                                        If (Mid(sCausCont, 1, 1) = Resources2.StringTable.GetString2(16802)) Or (Mid(sCausCont, 1, 1) = Resources2.StringTable.GetString2(46092)) Then
                                            nFase = 0

                                            If (Mid(sCausCont, 1, 1) = Resources2.StringTable.GetString2(46092)) Then
                                                nFase = 1
                                            End If

                                            For nRiga = 1 To iMaxCausali
                                                If sCausale(nRiga, 1) = Mid(sCausCont, 1, 3) Then
                                                    nFase = 1
                                                    Exit For
                                                End If
                                            Next
                                        Else
                                            nFase = 0
                                        End If
                                    End If

                                End If

                            End If
                        End If

                    End If

                    ' These exclusions run for every extracted record, whatever nFase holds, and
                    ' compare the first three characters of the padded sottoconto. Each one
                    ' applies only when its flag is False.
                    If (Not bFiltroSede) And (Mid(sSottocontoFase & Space(3), 1, 3) = Resources2.StringTable.GetString2(1188222)) Then
                        nFase = 0
                    End If
                    If (Not bFiltroAts) And (Mid(sSottocontoFase & Space(3), 1, 3) = Resources2.StringTable.GetString2(317982)) Then
                        nFase = 0
                    End If

                    If (Not bFiltroBeneficiario) And (Mid(sSottocontoFase & Space(3), 1, 3) = Resources2.StringTable.GetString2(317992)) Then
                        nFase = 0
                    End If

                    If (Not bFiltroDipendente) And (Mid(sSottocontoFase & Space(3), 1, 3) = Resources2.StringTable.GetString2(318002)) Then
                        nFase = 0
                    End If

                    ' The final gate sees only records still at 1. TipoBilancio entry 106 drops
                    ' prefixes 282242 and 515286. With bFiltroSociale False, all four prefixes
                    ' from the CacheMinutes test are dropped. Otherwise mastri 17 to 20 drop the
                    ' 279902 and 282200 prefixes, and mastri 21 to 24 drop the 317530 and 282214
                    ' prefixes.
                    If (nFase = 1) Then
                        If (TipoBilancio = Resources2.StringTable.GetString2(106)) Then
                            If (Mid(sSottocontoFase & Space(5), 1, 5) = Resources2.StringTable.GetString2(282242)) Or (Mid(sSottocontoFase & Space(5), 1, 5) = Resources2.StringTable.GetString2(515286)) Then
                                nFase = 0
                            End If
                        End If
                        If Not bFiltroSociale Then
                            If (Mid(sSottocontoFase, 1, 4) = Resources2.StringTable.GetString2(279902)) Or (Mid(sSottocontoFase, 1, 3) = Resources2.StringTable.GetString2(317530)) Or (Mid(sSottocontoFase, 1, 5) = Resources2.StringTable.GetString2(282214)) Or (Mid(sSottocontoFase, 1, 5) = Resources2.StringTable.GetString2(282200)) Then
                                nFase = 0
                            End If
                        ElseIf (nFase = 1) Then
                            If (QualeMastro > 16) And (QualeMastro < 21) Then
                                If (Mid(sSottocontoFase, 1, 4) = Resources2.StringTable.GetString2(279902)) Or (Mid(sSottocontoFase, 1, 5) = Resources2.StringTable.GetString2(282200)) Then
                                    nFase = 0
                                End If
                            End If
                            If (QualeMastro > 20) And (QualeMastro < 25) Then
                                If (Mid(sSottocontoFase, 1, 3) = Resources2.StringTable.GetString2(317530)) Or (Mid(sSottocontoFase, 1, 5) = Resources2.StringTable.GetString2(282214)) Then
                                    nFase = 0
                                End If
                            End If
                        End If
                    End If

                    ' Any nonzero nFase accepts the record and leaves the cursor on it for the
                    ' row-building steps below.
                    If (nFase <> 0) Then
                        Exit Do
                    End If

                    ' Only row type 11 advances the scan here, and running off the end jumps
                    ' straight to the totals.
                    If (nTipoRiga = 11) Then
                        ApolloAPI.sx_Select(Data.BatchRunner.AlphaCursor)
                        ApolloAPI.sx_Skip(1)
                        If ApolloAPI.sx_Eof() <> 0 Then
                            GoTo FineScritture
                        End If
                    End If
                Loop

                ' Per-row defaults: the key fields keep the extracted registration type and
                ' number, nIndice is the row type minus one, and sStato starts at entry 360.
                cImponibile = 0
                sTipoRegistrazioneChiave = sTipoRegistrazione
                sNumeroRegistrazioneChiave = sNumeroRegistrazione
                sImponibile = ""
                sCodiceIva = ""
                sImposta = ""
                sTipoMovimento = ""
                sTipoRiporto = ""
                nIndice = nTipoRiga - 1
                sStato = Resources2.StringTable.GetString2(360)
                ' Records with a nonzero sottoconto phase and row type 1 to 11 switch the mastro:
                ' QualeMastro becomes HeaderRowHeight plus the phase, and ApplyMode runs at level
                ' 0. HeaderRowHeight 16 with phase 2 gives mastro 18. The new value drives the
                ' range checks of later records, the sign rule below and the annotation key, and
                ' is what the caller receives.
                If (nFaseSottoconto <> 0) And (nIndice >= 0) And (nIndice <= 10) Then
                    QualeMastro = SessionState.AppState.HeaderRowHeight + nFaseSottoconto
                    giLivelloMastro = 0
                    ModeRouting.ModeRouter.ApplyMode(QualeMastro, giLivelloMastro, "")
                    cImportoCollegato = 0
                    ' A failed lookup blanks the tax fields and the displayed number and resets
                    ' sStato. A successful one shows the key number, but for row type 1 (nIndice
                    ' 0) still clears imposta, imponibile and sStato. cImportoCollegato is zeroed
                    ' before the call, so a lookup that leaves it untouched adds nothing.
                    If Not RecordStore.RecordLoader.TryLoadByKey(sTipoRegistrazioneChiave, sNumeroRegistrazioneChiave, nIndice, sCausCont, sImponibile, sCodiceIva, sImposta, sSegno, sTipoMovimento, sStato, cImportoCollegato, sTipoRiporto) Then
                        sImponibile = ""
                        sCodiceIva = ""
                        sImposta = ""
                        sNumeroRegistrazione = ""
                        sStato = Resources2.StringTable.GetString2(360)
                    Else
                        sNumeroRegistrazione = sNumeroRegistrazioneChiave
                        If nIndice = 0 Then
                            sImposta = ""
                            sImponibile = ""
                            sStato = Resources2.StringTable.GetString2(360)
                        End If
                    End If
                End If

                ' A negative amount is shown as its absolute value on the other side: side entry
                ' 64 becomes entry 46, and any other side becomes entry 64. For example, -120 on
                ' side 64 turns into 120 on side 46.
                If cImporto < 0 Then
                    cImporto = Math.Abs(cImporto)
                    If sTipoConto = Resources2.StringTable.GetString2(64) Then
                        sTipoConto = Resources2.StringTable.GetString2(46)
                    Else
                        sTipoConto = Resources2.StringTable.GetString2(64)
                    End If
                End If

                ' cSottocontoDare and cSottocontoAvere add up accepted amounts by side. While both
                ' are still zero the amount is assigned, which gives the same sum as adding it.
                If (cSottocontoDare = 0) And (cSottocontoAvere = 0) Then
                    If sTipoConto = Resources2.StringTable.GetString2(64) Then
                        cSottocontoDare = cImporto
                    Else
                        cSottocontoAvere = cImporto
                    End If
                Else
                    If sTipoConto = Resources2.StringTable.GetString2(64) Then
                        cSottocontoDare = cSottocontoDare + cImporto
                    Else
                        cSottocontoAvere = cSottocontoAvere + cImporto
                    End If
                End If

                ' A causale that is not found gets 25 spaces as its description. ReportTertiaryTableArea
                ' remains selected after this lookup.
                ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                If ApolloAPI.sx_Seek(sCausCont) <> 0 Then
                    sDescrizioneCausale = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(44606))
                Else
                    sDescrizioneCausale = Space(25)
                End If

                ' sImportoScarico stays empty unless the tax step below moves the imponibile into
                ' the scarico column.
                sImportoScarico = ""
                ' For rows with a sottoconto phase, Val reads the imponibile as a leading number
                ' with a period as decimal mark, giving 0 for text. Mastri 17 to 20, as switched
                ' above, negate on sign entry 46; others on sign entry 64. Imposta is negated too
                ' when nonzero. Str pads positives with a space, hence the Trim: imponibile 150.5
                ' under the negating sign becomes -150.5.
                If nFaseSottoconto <> 0 Then
                    cImponibile = CDec(Val(sImponibile))
                    If (QualeMastro > 16) And (QualeMastro < 21) Then
                        If sSegno = Resources2.StringTable.GetString2(46) Then
                            cImponibile = cImponibile * -1
                            sImponibile = Trim(Str(cImponibile))
                            If Val(sImposta) <> 0 Then
                                dImposta = Val(sImposta) * -1
                                sImposta = Trim(Str(dImposta))
                            End If
                        End If
                    Else
                        If sSegno = Resources2.StringTable.GetString2(64) Then
                            cImponibile = cImponibile * -1
                            sImponibile = Trim(Str(cImponibile))
                            If Val(sImposta) <> 0 Then
                                dImposta = Val(sImposta) * -1
                                sImposta = Trim(Str(dImposta))
                            End If
                        End If
                    End If

                    sImportoLibro = ""
                    bRegistroGruppo1 = False
                    bRegistroGruppo2 = False

                    ' The first four characters of the padded sottoconto pick one of two ledger
                    ' groups. Each group's codes include the four-character codes compared per
                    ' mastro in the filter ranges above.
                    Select Case Mid(sSottocontoFase & Space(4), 1, 4)
                        Case Resources2.StringTable.GetString2(318334), Resources2.StringTable.GetString2(318346), Resources2.StringTable.GetString2(318358), Resources2.StringTable.GetString2(318370)
                            bRegistroGruppo1 = True
                        Case Resources2.StringTable.GetString2(318564), Resources2.StringTable.GetString2(318576), Resources2.StringTable.GetString2(318588), Resources2.StringTable.GetString2(318600)
                            bRegistroGruppo2 = True
                    End Select

                    ' For group 1 on row type 1, the libro amount is cImportoCollegato when
                    ' IsInventoryTracked is set; the lookup above always ran for such a row, since
                    ' it shares the same conditions. Otherwise the amount comes from a ledger
                    ' lookup keyed by sottoconto and field 132866. Either way it is added to
                    ' xTotaleLibro; a failed lookup leaves the column empty.
                    If bRegistroGruppo1 And (nIndice = 0) Then
                        ApolloAPI.sx_Select(Data.BatchRunner.AlphaCursor)
                        nRecNo = ApolloAPI.sx_RecNo()
                        sChiaveRegistrazione = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132866))
                        If SessionState.AppState.IsInventoryTracked Then
                            sImportoLibro = Formatting.AmountFormatter.FormatDecimal(cImportoCollegato, 2)
                            xTotaleLibro = xTotaleLibro + cImportoCollegato
                        Else
                            If ClinicLedger.LedgerOperations.TryReadLedgerAmount(sSottocontoFase, sChiaveRegistrazione, cImportoLibro) Then
                                sImportoLibro = cls.Format(cImportoLibro, Resources2.StringTable.GetString2(60400))
                                xTotaleLibro = xTotaleLibro + cImportoLibro
                            End If
                        End If
                        ' Reselecting AlphaCursor, setting its order to tag 30350 and going back
                        ' to the saved record number return the scan to the record this row came
                        ' from, in that index order, whatever the ledger call did with the cursor.
                        ApolloAPI.sx_Select(Data.BatchRunner.AlphaCursor)
                        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
                        ApolloAPI.sx_Go(nRecNo)
                    End If

                    ' Group 2 has no inventory branch and passes the registration type to the
                    ' period-based ledger lookup; the cursor is restored the same way as for group
                    ' 1.
                    If bRegistroGruppo2 And (nIndice = 0) Then
                        ApolloAPI.sx_Select(Data.BatchRunner.AlphaCursor)
                        nRecNo = ApolloAPI.sx_RecNo()
                        sChiaveRegistrazione = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132866))
                        If ClinicLedger.LedgerOperations.TryReadLedgerAmountByPeriod(sSottocontoFase, sChiaveRegistrazione, cImportoLibro, sTipoRegistrazione) Then
                            sImportoLibro = cls.Format(cImportoLibro, Resources2.StringTable.GetString2(60400))
                            xTotaleLibro = xTotaleLibro + cImportoLibro
                        End If
                        ApolloAPI.sx_Select(Data.BatchRunner.AlphaCursor)
                        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30350)))
                        ApolloAPI.sx_Go(nRecNo)
                    End If

                    ' Tax detail rows (nIndice above 0) with a non-blank causale add their imposta
                    ' to the report total and their amounts to the slot of their tax code.
                    If (sCausCont <> Space(7)) And (nIndice > 0) Then
                        sImpostaSalvata = sImposta
                        If Val(sImposta) <> 0 Then xTotaleImposta = xTotaleImposta + Val(sImposta)

                        ' Slots are searched from 1. A slot already holding the code accumulates;
                        ' otherwise the first blank slot claims it, keeping used slots contiguous
                        ' from 1. Codes are compared as stored, untrimmed. Once 79 distinct codes
                        ' hold slots, a new code's amounts reach no slot. A new non-numeric code
                        ' keeps the row's imposta text in sStampa; a numeric one stores entry 480.
                        For nIdx = 1 To 79
                            If sSottoconti(nIdx) = sCodiceIva Then
                                cTotaleDare(nIdx) = cTotaleDare(nIdx) + cImponibile
                                cTotaleAvere(nIdx) = cTotaleAvere(nIdx) + Val(sImposta)
                                ' Inside the matched slot, movement type 64 also feeds the Avere
                                ' group, movement type 106 the CliFor group, and riporto type 70
                                ' the Riporto group. One row can feed several groups, and each
                                ' flag switches on its optional summary section.
                                If sTipoMovimento = Resources2.StringTable.GetString2(64) Then
                                    sStampaAvere(nIdx) = Resources2.StringTable.GetString2(106)
                                    cTotaleDareAvere(nIdx) = cTotaleDareAvere(nIdx) + cImponibile
                                    cTotaleAvereAvere(nIdx) = cTotaleAvereAvere(nIdx) + Val(sImposta)
                                    bStampaAvere = True
                                End If
                                If sTipoMovimento = Resources2.StringTable.GetString2(106) Then
                                    sStampaCliFor(nIdx) = Resources2.StringTable.GetString2(106)
                                    cTotaleDareCliFor(nIdx) = cTotaleDareCliFor(nIdx) + cImponibile
                                    cTotaleAvereCliFor(nIdx) = cTotaleAvereCliFor(nIdx) + Val(sImposta)
                                    bStampaCliFor = True
                                End If
                                If sTipoRiporto = Resources2.StringTable.GetString2(70) Then
                                    sRiporto(nIdx) = Resources2.StringTable.GetString2(106)
                                    cTotaleRiporto(nIdx) = cTotaleRiporto(nIdx) + cImponibile
                                    cTotaleRiportoCliFor(nIdx) = cTotaleRiportoCliFor(nIdx) + Val(sImposta)
                                    bRiportoCliFor = True
                                End If
                                Exit For
                            End If
                            If Trim(sSottoconti(nIdx)) = "" Then
                                If Val(sCodiceIva) = 0 Then
                                    sStampa(nIdx) = sImpostaSalvata
                                Else
                                    sStampa(nIdx) = Resources2.StringTable.GetString2(480)
                                End If
                                sSottoconti(nIdx) = sCodiceIva
                                cTotaleDare(nIdx) = cTotaleDare(nIdx) + cImponibile
                                cTotaleAvere(nIdx) = cTotaleAvere(nIdx) + Val(sImposta)
                                If sTipoMovimento = Resources2.StringTable.GetString2(64) Then
                                    sStampaAvere(nIdx) = Resources2.StringTable.GetString2(106)
                                    cTotaleDareAvere(nIdx) = cTotaleDareAvere(nIdx) + cImponibile
                                    cTotaleAvereAvere(nIdx) = cTotaleAvereAvere(nIdx) + Val(sImposta)
                                    bStampaAvere = True
                                End If
                                If sTipoMovimento = Resources2.StringTable.GetString2(106) Then
                                    sStampaCliFor(nIdx) = Resources2.StringTable.GetString2(106)
                                    cTotaleDareCliFor(nIdx) = cTotaleDareCliFor(nIdx) + cImponibile
                                    cTotaleAvereCliFor(nIdx) = cTotaleAvereCliFor(nIdx) + Val(sImposta)
                                    bStampaCliFor = True
                                End If
                                If sTipoRiporto = Resources2.StringTable.GetString2(70) Then
                                    sRiporto(nIdx) = Resources2.StringTable.GetString2(106)
                                    cTotaleRiporto(nIdx) = cTotaleRiporto(nIdx) + cImponibile
                                    cTotaleRiportoCliFor(nIdx) = cTotaleRiportoCliFor(nIdx) + Val(sImposta)
                                    bRiportoCliFor = True
                                End If
                                Exit For
                            End If
                        Next

                        ' When the code's first character is not entry 342 and its value is 0, the
                        ' imponibile moves to the scarico column and its own text is blanked.
                        ' Otherwise the scarico column stays empty and the imponibile is added to
                        ' xTotaleScarico.
                        If (Mid(Trim(sCodiceIva) & Space(1), 1, 1) <> Resources2.StringTable.GetString2(342)) And (Val(sCodiceIva) = 0) Then
                            sImportoScarico = cls.Format(cImponibile, Resources2.StringTable.GetString2(60400))
                            sImponibile = ""
                        Else
                            sImportoScarico = ""
                            xTotaleScarico = xTotaleScarico + cImponibile
                        End If
                    End If

                    ' Record dates are eight characters, rebuilt by position as characters 1-2,
                    ' 3-4 and 5-8 joined with entry 666 before formatting with pattern entry 1438.
                    ' The period dates instead carry separators at positions 3 and 6.
                    sDataProtocolloFormattata = cls.Format(Mid(sDataProtocollo, 1, 2) & Resources2.StringTable.GetString2(666) & Mid(sDataProtocollo, 3, 2) & Resources2.StringTable.GetString2(666) & Mid(sDataProtocollo, 5, 4), Resources2.StringTable.GetString2(1438))
                    sDataScritturaFormattata = cls.Format(Mid(sDataScrittura, 1, 2) & Resources2.StringTable.GetString2(666) & Mid(sDataScrittura, 3, 2) & Resources2.StringTable.GetString2(666) & Mid(sDataScrittura, 5, 4), Resources2.StringTable.GetString2(1438))
                    ' The row starts with columns 0 to 5: protocol date, registration type,
                    ' number, scrittura date, sottoconto and description. Later steps add causale
                    ' (6), dare and avere (7, 8), tax code (9), sLibero2 (10), movement (11),
                    ' stato (12), imponibile, imposta, scarico and libro (13 to 16), and balance
                    ' (17).
                    sRiga = sDataProtocolloFormattata & Resources2.StringTable.GetString2(11550) & sTipoRegistrazione & Resources2.StringTable.GetString2(11550) & sNumeroRegistrazione & Resources2.StringTable.GetString2(11550) & sDataScritturaFormattata & Resources2.StringTable.GetString2(11550) & sSottocontoFase & Resources2.StringTable.GetString2(11550) & sDescrizione
                Else
                    ' Rows without a sottoconto phase carry no tax values, so columns 9, 13 and 14
                    ' stay empty for them.
                    sImponibile = ""
                    sImposta = ""
                    sCodiceIva = ""
                    sDataProtocolloFormattata = cls.Format(Mid(sDataProtocollo, 1, 2) & Resources2.StringTable.GetString2(666) & Mid(sDataProtocollo, 3, 2) & Resources2.StringTable.GetString2(666) & Mid(sDataProtocollo, 5, 4), Resources2.StringTable.GetString2(1438))
                    sDataScritturaFormattata = cls.Format(Mid(sDataScrittura, 1, 2) & Resources2.StringTable.GetString2(666) & Mid(sDataScrittura, 3, 2) & Resources2.StringTable.GetString2(666) & Mid(sDataScrittura, 5, 4), Resources2.StringTable.GetString2(1438))
                    sRiga = sDataProtocolloFormattata & Resources2.StringTable.GetString2(11550) & sTipoRegistrazione & Resources2.StringTable.GetString2(11550) & sNumeroRegistrazione & Resources2.StringTable.GetString2(11550) & sDataScritturaFormattata & Resources2.StringTable.GetString2(11550) & sSottocontoFase & Resources2.StringTable.GetString2(11550) & sDescrizione
                End If

                ' Column 6 combines the causale code with its trimmed description, or with nothing
                ' when the causale was not found.
                sRiga = sRiga & Resources2.StringTable.GetString2(11550) & sCausCont & Resources2.StringTable.GetString2(480) & Trim(sDescrizioneCausale)

                sImporto = Space(15)
                ' Report totals add only nonzero amounts, split by side after the sign flip above.
                If cImporto <> 0 Then
                    If sTipoConto = Resources2.StringTable.GetString2(64) Then
                        xTotaleMastroDare = xTotaleMastroDare + cImporto
                        sImporto = cls.Format(cImporto, Resources2.StringTable.GetString2(60400))
                    Else
                        xTotaleMastroAvere = xTotaleMastroAvere + cImporto
                        sImporto = cls.Format(cImporto, Resources2.StringTable.GetString2(60400))
                    End If
                End If

                ' Each amount goes to the dare or avere column and moves the running balance: side
                ' entry 64 adds and any other side subtracts. Rows of 100 on side 64 and then 30
                ' on the other side show balances 100 and 70.
                If sTipoConto = Resources2.StringTable.GetString2(64) Then
                    sDare = cls.Format(cImporto, Resources2.StringTable.GetString2(60400))
                    sAvere = ""
                    cSaldo = cSaldo + cImporto
                Else
                    sDare = ""
                    sAvere = cls.Format(cImporto, Resources2.StringTable.GetString2(60400))
                    cSaldo = cSaldo - cImporto
                End If

                ' When the scarico column is filled, the imponibile is added to xTotaleCollegata
                ' and zeroed, so the imponibile column stays blank for that row.
                If Trim(sImportoScarico) <> "" Then
                    xTotaleCollegata = xTotaleCollegata + cImponibile
                    cImponibile = 0
                End If

                ' Imposta and imponibile are reformatted only when nonzero; a zero value keeps its
                ' earlier text.
                If Val(sImposta) <> 0 Then
                    cValore = CDec(Val(sImposta))
                    sImposta = cls.Format(cValore, Resources2.StringTable.GetString2(60400))
                End If

                If cImponibile <> 0 Then sImponibile = cls.Format(cImponibile, Resources2.StringTable.GetString2(60400))

                ' Numeric tax codes are rounded to two decimals and passed through FormatRate, so
                ' a stored 10.256 is shown from 10.26. Non-numeric codes are shown as stored.
                sCodiceVisual = sCodiceIva
                If Val(sCodiceIva) <> 0 Then
                    sTemp = CStr(Math.Round(Val(sCodiceIva), 2))
                    sCodiceVisual = AmountTools.AppHelpers.FormatRate(sTemp)
                End If

                sRigaBanca = ""
                ' In the first layout, column 11 also carries the riporto type when it equals
                ' entry 70. Row type 2 (nIndice 1) looks up its causale in ThirdCursor2, and a
                ' match adds a bank row with account and code padded to 16 and 13 characters.
                ' AlphaCursor is reselected whether or not the seek matched.
                If (gsmsOrderBy = Resources2.StringTable.GetString2(59224)) Or (Not SessionState.AppState.IsVisibleTotals) Then
                    sTipoMovimentoCompleto = sTipoMovimento
                    If sTipoRiporto = Resources2.StringTable.GetString2(70) Then sTipoMovimentoCompleto = sTipoMovimentoCompleto & Resources2.StringTable.GetString2(480) & sTipoRiporto
                    sRiga = sRiga & Resources2.StringTable.GetString2(11550) & sDare & Resources2.StringTable.GetString2(11550) & sAvere & Resources2.StringTable.GetString2(11550) & sCodiceVisual & Resources2.StringTable.GetString2(11550) & sLibero2 & Resources2.StringTable.GetString2(11550) & sTipoMovimentoCompleto & Resources2.StringTable.GetString2(11550) & sStato & Resources2.StringTable.GetString2(11550) & sImponibile & Resources2.StringTable.GetString2(11550) & sImposta & Resources2.StringTable.GetString2(11550) & sImportoScarico & Resources2.StringTable.GetString2(11550) & sImportoLibro
                    If nIndice = 1 Then
                        sBancaCodice = ""
                        sBancaConto = ""
                        ApolloAPI.sx_Select(Data.BatchRunner.ThirdCursor2)
                        If ApolloAPI.sx_Seek(sCausCont) <> 0 Then
                            sBancaCodice = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31592)).TrimEnd()
                            sBancaConto = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31600)).TrimEnd()
                            sBancaCodice = Mid(sBancaCodice & Space(13), 1, 13)
                            sBancaConto = Mid(sBancaConto & Space(16), 1, 16)
                            sRigaBanca = Resources2.StringTable.GetString2(1297872) & sBancaConto & Resources2.StringTable.GetString2(131368) & sBancaCodice
                        End If
                        ApolloAPI.sx_Select(Data.BatchRunner.AlphaCursor)
                    End If
                Else
                    ' The other layout puts only the movement type in column 11 and adds no bank
                    ' row.
                    sRiga = sRiga & Resources2.StringTable.GetString2(11550) & sDare & Resources2.StringTable.GetString2(11550) & sAvere & Resources2.StringTable.GetString2(11550) & sCodiceVisual & Resources2.StringTable.GetString2(11550) & sLibero2 & Resources2.StringTable.GetString2(11550) & sTipoMovimento & Resources2.StringTable.GetString2(11550) & sStato & Resources2.StringTable.GetString2(11550) & sImponibile & Resources2.StringTable.GetString2(11550) & sImposta & Resources2.StringTable.GetString2(11550) & sImportoScarico & Resources2.StringTable.GetString2(11550) & sImportoLibro
                End If

                ' The running balance closes the row in column 17. A bank row, when present,
                ' follows directly after its statement row.
                sSaldo = cls.Format(cSaldo, Resources2.StringTable.GetString2(60400))
                sRiga = sRiga & Resources2.StringTable.GetString2(11550) & sSaldo
                dgvResult.AddItem(sRiga, -1)
                If sRigaBanca <> "" Then dgvResult.AddItem(sRigaBanca, -1)

                sDescrizionePrecedente = sDescrizione
                sTipoRegistrazionePrecedente = sTipoRegistrazione

                ' After a row, only type 11 advances AlphaCursor, and the Eof test then ends the
                ' scan.
                ApolloAPI.sx_Select(Data.BatchRunner.AlphaCursor)
                If nTipoRiga = 11 Then
                    ApolloAPI.sx_Select(Data.BatchRunner.AlphaCursor)
                    ApolloAPI.sx_Skip(1)
                End If
                If ApolloAPI.sx_Eof() <> 0 Then
                    Exit Do
                End If
            Loop

' The Eof jumps inside the inner loop and the normal exit of the outer loop both arrive here with
' all report totals complete.
FineScritture:
            sTotaleDare = cls.Format(xTotaleMastroDare, Resources2.StringTable.GetString2(60400))
            sTotaleAvere = cls.Format(xTotaleMastroAvere, Resources2.StringTable.GetString2(60400))
            sTotaleCollegata = cls.Format(xTotaleCollegata, Resources2.StringTable.GetString2(60400))
            sTotaleImposta = cls.Format(xTotaleImposta, Resources2.StringTable.GetString2(60400))
            sTotaleScarico = cls.Format(xTotaleScarico, Resources2.StringTable.GetString2(60400))
            sTotaleLibro = cls.Format(xTotaleLibro, Resources2.StringTable.GetString2(60400))

            ' The totals row lists dare, avere, scarico, imposta, collegata and libro, with entry
            ' 1297898 as leading text and entry 1188232 between avere and scarico.
            If (gsmsOrderBy = Resources2.StringTable.GetString2(59224)) Or (Not SessionState.AppState.IsVisibleTotals) Then
                sRiga = Resources2.StringTable.GetString2(1297898) & sTotaleDare & Resources2.StringTable.GetString2(11550) & sTotaleAvere & Resources2.StringTable.GetString2(1188232) & sTotaleScarico & Resources2.StringTable.GetString2(11550) & sTotaleImposta & Resources2.StringTable.GetString2(11550) & sTotaleCollegata & Resources2.StringTable.GetString2(11550) & sTotaleLibro
            Else
                sRiga = Resources2.StringTable.GetString2(1297898) & sTotaleDare & Resources2.StringTable.GetString2(11550) & sTotaleAvere & Resources2.StringTable.GetString2(1188232) & sTotaleScarico & Resources2.StringTable.GetString2(11550) & sTotaleImposta & Resources2.StringTable.GetString2(11550) & sTotaleCollegata & Resources2.StringTable.GetString2(11550) & sTotaleLibro
            End If
            dgvResult.AddItem(sRiga, -1)

            ' sIntestazione joins four string-table headings, each preceded by five spaces. The
            ' row repeats it six times after entry 204810 and styles columns 4 to 9.
            sIntestazione = Space(5) & Resources2.StringTable.GetString2(1297952)
            sIntestazione = sIntestazione & Space(5) & Resources2.StringTable.GetString2(1295720)
            sIntestazione = sIntestazione & Space(5) & Resources2.StringTable.GetString2(1295844)
            sIntestazione = sIntestazione & Space(5) & Resources2.StringTable.GetString2(1298002)
            sRiga = Resources2.StringTable.GetString2(204810) & sIntestazione & Resources2.StringTable.GetString2(11550) & sIntestazione & Resources2.StringTable.GetString2(11550) & sIntestazione & Resources2.StringTable.GetString2(11550) & sIntestazione & Resources2.StringTable.GetString2(11550) & sIntestazione & Resources2.StringTable.GetString2(11550) & sIntestazione
            oRiga = dgvResult.AddItem(sRiga, -1)
            AmountTools.AppHelpers.StyleGridCells(dgvResult, oRiga, 4, oRiga, 9, Nothing, Nothing, DataGridViewContentAlignment.NotSet)
            dgvResult.AddItem(Resources2.StringTable.GetString2(480), -1)

            ' Six separators leave columns 0 to 5 empty, so every summary row starts in column 6,
            ' and the light-gray backgrounds cover columns 6 to 9.
            sColonneVuote = ""
            For n = 1 To 6
                sColonneVuote = sColonneVuote & Resources2.StringTable.GetString2(11550)
            Next
            dgvResult.AddItem("", -1)

            'Riepilogo per codice
            sRigaRiepilogo = sColonneVuote & Resources2.StringTable.GetString2(1298136)
            ' The section for numeric tax codes stops at the first slot whose trimmed code is
            ' empty and lists codes with a positive value. Imponibile goes in column 7, imposta in
            ' 8 and the formatted code in 9. A slot claimed by an empty code text ends this
            ' section there, while later sections, which stop only at Space(3), read past it.
            oRiga = dgvResult.AddItem(sRigaRiepilogo, -1)
            dgvResult.CellBack(oRiga, 6, oRiga, 9) = Color.LightGray
            xSubTotale = 0
            xSubTotaleAvere = 0
            For nIdx = 1 To 79
                If Trim(sSottoconti(nIdx)) = "" Then
                    Exit For
                End If
                If Val(sSottoconti(nIdx)) > 0 Then
                    sDescrizioneCodice = Resources2.StringTable.GetString2(1458)
                    sImponibileRiga = Space(15)
                    sImpostaRiga = Space(15)
                    sImponibileRiga = cls.Format(cTotaleDare(nIdx), Resources2.StringTable.GetString2(60400))
                    sImpostaRiga = cls.Format(cTotaleAvere(nIdx), Resources2.StringTable.GetString2(60400))
                    xSubTotale = xSubTotale + cTotaleDare(nIdx)
                    xSubTotaleAvere = xSubTotaleAvere + cTotaleAvere(nIdx)
                    sTemp = CStr(Math.Round(Val(sSottoconti(nIdx)), 2))
                    sCodiceVisual = AmountTools.AppHelpers.FormatRate(sTemp)
                    sRigaRiepilogo = sColonneVuote & Resources2.StringTable.GetString2(11550) & sImponibileRiga & Resources2.StringTable.GetString2(11550) & sImpostaRiga & Resources2.StringTable.GetString2(11550) & sCodiceVisual
                    dgvResult.AddItem(sRigaRiepilogo, -1)
                End If
            Next
            sTotaleImponibile = Space(15)
            sTotaleImpostaRiga = Space(15)
            sTotaleImponibile = cls.Format(xSubTotale, Resources2.StringTable.GetString2(60400))
            sTotaleImpostaRiga = cls.Format(xSubTotaleAvere, Resources2.StringTable.GetString2(60400))
            ' The total row puts entry 1190506 right after the empty columns, followed by the
            ' imponibile and imposta sums of this section.
            sRigaRiepilogo = sColonneVuote & Resources2.StringTable.GetString2(1190506) & sTotaleImponibile & Resources2.StringTable.GetString2(11550) & sTotaleImpostaRiga & Resources2.StringTable.GetString2(11550)
            oRiga = dgvResult.AddItem(sRigaRiepilogo, -1)
            dgvResult.CellBack(oRiga, 6, oRiga, 9) = Color.LightGray
            dgvResult.CellAlign(oRiga, 6, oRiga, 6) = DataGridViewContentAlignment.MiddleRight
            dgvResult.AddItem(Resources2.StringTable.GetString2(480), -1)
            dgvResult.AddItem(Resources2.StringTable.GetString2(480), -1)

            ' Non-numeric codes starting with entry 70 or 360 are listed with imponibile in column
            ' 7 and the stored code in column 8. Their imposta is summed, but only the imponibile
            ' total is printed.
            sRigaRiepilogo = sColonneVuote & Resources2.StringTable.GetString2(1296174)
            oRiga = dgvResult.AddItem(sRigaRiepilogo, -1)
            dgvResult.CellBack(oRiga, 6, oRiga, 9) = Color.LightGray
            xSubTotale = 0
            xSubTotaleAvere = 0
            For nIdx = 1 To 79
                If sSottoconti(nIdx) = Space(3) Then
                    Exit For
                End If
                sPrimoCarattere = Mid(Trim(sSottoconti(nIdx)) & Space(3), 1, 1)
                If (Val(sSottoconti(nIdx)) = 0) And ((sPrimoCarattere = Resources2.StringTable.GetString2(70)) Or (sPrimoCarattere = Resources2.StringTable.GetString2(360))) Then
                    sDescrizioneCodice = Resources2.StringTable.GetString2(480) & sStampa(nIdx)
                    sImponibileRiga = Space(15)
                    sImpostaRiga = Space(15)
                    sImponibileRiga = cls.Format(cTotaleDare(nIdx), Resources2.StringTable.GetString2(60400))
                    sImpostaRiga = cls.Format(cTotaleAvere(nIdx), Resources2.StringTable.GetString2(60400))
                    xSubTotale = xSubTotale + cTotaleDare(nIdx)
                    xSubTotaleAvere = xSubTotaleAvere + cTotaleAvere(nIdx)
                    sRigaRiepilogo = sColonneVuote & Resources2.StringTable.GetString2(11550) & sImponibileRiga & Resources2.StringTable.GetString2(11550) & sSottoconti(nIdx) & Resources2.StringTable.GetString2(11550)
                    dgvResult.AddItem(sRigaRiepilogo, -1)
                End If
            Next
            sTotaleImponibile = Space(15)
            sTotaleImpostaRiga = Space(15)
            sTotaleImponibile = cls.Format(xSubTotale, Resources2.StringTable.GetString2(60400))
            sTotaleImpostaRiga = cls.Format(xSubTotaleAvere, Resources2.StringTable.GetString2(60400))
            sRigaRiepilogo = sColonneVuote & Resources2.StringTable.GetString2(1190506) & sTotaleImponibile
            oRiga = dgvResult.AddItem(sRigaRiepilogo, -1)
            dgvResult.CellBack(oRiga, 6, oRiga, 9) = Color.LightGray
            dgvResult.CellAlign(oRiga, 6, oRiga, 6) = DataGridViewContentAlignment.MiddleRight
            dgvResult.AddItem(Resources2.StringTable.GetString2(480), -1)
            dgvResult.AddItem(Resources2.StringTable.GetString2(480), -1)

            ' Same layout and totals for non-numeric codes whose first character is entry 330.
            sRigaRiepilogo = sColonneVuote & Resources2.StringTable.GetString2(1296272)
            oRiga = dgvResult.AddItem(sRigaRiepilogo, -1)
            dgvResult.CellBack(oRiga, 6, oRiga, 9) = Color.LightGray
            xSubTotale = 0
            xSubTotaleAvere = 0
            For nIdx = 1 To 79
                If sSottoconti(nIdx) = Space(3) Then
                    Exit For
                End If
                sPrimoCarattere = Mid(Trim(sSottoconti(nIdx)) & Space(6), 1, 1)
                If (Val(sSottoconti(nIdx)) = 0) And (sPrimoCarattere = Resources2.StringTable.GetString2(330)) Then
                    sDescrizioneCodice = Resources2.StringTable.GetString2(480) & sStampa(nIdx)
                    sImponibileRiga = Space(15)
                    sImpostaRiga = Space(15)
                    sImponibileRiga = cls.Format(cTotaleDare(nIdx), Resources2.StringTable.GetString2(60400))
                    sImpostaRiga = cls.Format(cTotaleAvere(nIdx), Resources2.StringTable.GetString2(60400))
                    xSubTotale = xSubTotale + cTotaleDare(nIdx)
                    xSubTotaleAvere = xSubTotaleAvere + cTotaleAvere(nIdx)
                    sRigaRiepilogo = sColonneVuote & Resources2.StringTable.GetString2(11550) & sImponibileRiga & Resources2.StringTable.GetString2(11550) & sSottoconti(nIdx)
                    dgvResult.AddItem(sRigaRiepilogo, -1)
                End If
            Next
            sTotaleImponibile = Space(15)
            sTotaleImpostaRiga = Space(15)
            sTotaleImponibile = cls.Format(xSubTotale, Resources2.StringTable.GetString2(60400))
            sTotaleImpostaRiga = cls.Format(xSubTotaleAvere, Resources2.StringTable.GetString2(60400))
            sRigaRiepilogo = sColonneVuote & Resources2.StringTable.GetString2(1190506) & sTotaleImponibile
            oRiga = dgvResult.AddItem(sRigaRiepilogo, -1)
            dgvResult.CellBack(oRiga, 6, oRiga, 9) = Color.LightGray
            dgvResult.CellAlign(oRiga, 6, oRiga, 6) = DataGridViewContentAlignment.MiddleRight
            dgvResult.AddItem(Resources2.StringTable.GetString2(480), -1)
            dgvResult.AddItem(Resources2.StringTable.GetString2(480), -1)

            ' Same layout and totals for non-numeric codes whose first character is entry 342.
            sRigaRiepilogo = sColonneVuote & Resources2.StringTable.GetString2(1296378)
            oRiga = dgvResult.AddItem(sRigaRiepilogo, -1)
            dgvResult.CellBack(oRiga, 6, oRiga, 9) = Color.LightGray
            xSubTotale = 0
            xSubTotaleAvere = 0
            For nIdx = 1 To 79
                If sSottoconti(nIdx) = Space(3) Then
                    Exit For
                End If
                sPrimoCarattere = Mid(Trim(sSottoconti(nIdx)) & Space(6), 1, 1)
                If (Val(sSottoconti(nIdx)) = 0) And (sPrimoCarattere = Resources2.StringTable.GetString2(342)) Then
                    sDescrizioneCodice = Resources2.StringTable.GetString2(480) & sStampa(nIdx)
                    sImponibileRiga = Space(15)
                    sImpostaRiga = Space(15)
                    sImponibileRiga = cls.Format(cTotaleDare(nIdx), Resources2.StringTable.GetString2(60400))
                    sImpostaRiga = cls.Format(cTotaleAvere(nIdx), Resources2.StringTable.GetString2(60400))
                    xSubTotale = xSubTotale + cTotaleDare(nIdx)
                    xSubTotaleAvere = xSubTotaleAvere + cTotaleAvere(nIdx)
                    sRigaRiepilogo = sColonneVuote & Resources2.StringTable.GetString2(11550) & sImponibileRiga & Resources2.StringTable.GetString2(11550) & sSottoconti(nIdx)
                    dgvResult.AddItem(sRigaRiepilogo, -1)
                End If
            Next
            sTotaleImponibile = Space(15)
            sTotaleImpostaRiga = Space(15)
            sTotaleImponibile = cls.Format(xSubTotale, Resources2.StringTable.GetString2(60400))
            sTotaleImpostaRiga = cls.Format(xSubTotaleAvere, Resources2.StringTable.GetString2(60400))
            sRigaRiepilogo = sColonneVuote & Resources2.StringTable.GetString2(1190506) & sTotaleImponibile
            oRiga = dgvResult.AddItem(sRigaRiepilogo, -1)
            dgvResult.CellBack(oRiga, 6, oRiga, 9) = Color.LightGray
            dgvResult.CellAlign(oRiga, 6, oRiga, 6) = DataGridViewContentAlignment.MiddleRight

            ' A rule of four copies of entry 1193186, styled across columns 6 to 9, closes the
            ' per-code sections.
            sLinea = Resources2.StringTable.GetString2(1193186)
            sRigaRiepilogo = sColonneVuote & sLinea & Resources2.StringTable.GetString2(11550) & sLinea & Resources2.StringTable.GetString2(11550) & sLinea & Resources2.StringTable.GetString2(11550) & sLinea
            oRiga = dgvResult.AddItem(sRigaRiepilogo, -1)
            AmountTools.AppHelpers.StyleGridCells(dgvResult, oRiga, 6, oRiga, 9, Nothing, Nothing, DataGridViewContentAlignment.NotSet)
            dgvResult.AddItem(Resources2.StringTable.GetString2(480), -1)

            ' The Avere section appears only when some tax row had movement type 64. It walks all
            ' used slots but lists only those flagged with entry 106, showing code and
            ' description, both sums and the code again. Numeric codes get description entry 1458
            ' and FormatRate; others get their sStampa text and raw code.
            If bStampaAvere Then
                dgvResult.AddItem(Resources2.StringTable.GetString2(480), -1)
                sRigaRiepilogo = sColonneVuote & Resources2.StringTable.GetString2(1298216)
                oRiga = dgvResult.AddItem(sRigaRiepilogo, -1)
                dgvResult.CellBack(oRiga, 6, oRiga, 9) = Color.LightGray
                xSubTotale = 0
                xSubTotaleAvere = 0
                For nIdx = 1 To 79
                    If sSottoconti(nIdx) = Space(3) Then
                        Exit For
                    End If
                    If Val(sSottoconti(nIdx)) > 0 Then
                        sDescrizioneCodice = Resources2.StringTable.GetString2(1458)
                        sTemp = CStr(Math.Round(Val(sSottoconti(nIdx)), 2))
                        sCodiceVisual = AmountTools.AppHelpers.FormatRate(sTemp)
                    Else
                        sDescrizioneCodice = Resources2.StringTable.GetString2(480) & sStampa(nIdx)
                        sCodiceVisual = sSottoconti(nIdx)
                    End If
                    sImponibileRiga = Space(15)
                    sImpostaRiga = Space(15)
                    If (sStampaAvere(nIdx) = Resources2.StringTable.GetString2(106)) And (Trim(sSottoconti(nIdx)) <> "") Then
                        sImponibileRiga = Space(15)
                        sImpostaRiga = Space(15)
                        sImponibileRiga = cls.Format(cTotaleDareAvere(nIdx), Resources2.StringTable.GetString2(60400))
                        sImpostaRiga = cls.Format(cTotaleAvereAvere(nIdx), Resources2.StringTable.GetString2(60400))
                        xSubTotale = xSubTotale + cTotaleDareAvere(nIdx)
                        xSubTotaleAvere = xSubTotaleAvere + cTotaleAvereAvere(nIdx)
                        sRigaRiepilogo = sColonneVuote & Resources2.StringTable.GetString2(1206532) & sCodiceVisual & sDescrizioneCodice & Resources2.StringTable.GetString2(11550) & sImponibileRiga & Resources2.StringTable.GetString2(11550) & sImpostaRiga & Resources2.StringTable.GetString2(11550) & sCodiceVisual
                        dgvResult.AddItem(sRigaRiepilogo, -1)
                    End If
                Next
                sTotaleImponibile = Space(15)
                sTotaleImpostaRiga = Space(15)
                sTotaleImponibile = cls.Format(xSubTotale, Resources2.StringTable.GetString2(60400))
                sTotaleImpostaRiga = cls.Format(xSubTotaleAvere, Resources2.StringTable.GetString2(60400))
                sRigaRiepilogo = sColonneVuote & Resources2.StringTable.GetString2(1190506) & sTotaleImponibile & Resources2.StringTable.GetString2(11550) & sTotaleImpostaRiga & Resources2.StringTable.GetString2(11550)
                oRiga = dgvResult.AddItem(sRigaRiepilogo, -1)
                dgvResult.CellBack(oRiga, 6, oRiga, 9) = Color.LightGray
                dgvResult.CellAlign(oRiga, 6, oRiga, 6) = DataGridViewContentAlignment.MiddleRight
            End If

            ' Same layout for slots flagged by movement type 106, printed only when at least one
            ' such tax row occurred.
            If bStampaCliFor Then
                dgvResult.AddItem(Resources2.StringTable.GetString2(480), -1)
                sRigaRiepilogo = sColonneVuote & Resources2.StringTable.GetString2(1298334)
                oRiga = dgvResult.AddItem(sRigaRiepilogo, -1)
                dgvResult.CellBack(oRiga, 6, oRiga, 9) = Color.LightGray
                xSubTotale = 0
                xSubTotaleAvere = 0
                For nIdx = 1 To 79
                    If sSottoconti(nIdx) = Space(3) Then
                        Exit For
                    End If
                    If Val(sSottoconti(nIdx)) > 0 Then
                        sDescrizioneCodice = Resources2.StringTable.GetString2(1458)
                        sTemp = CStr(Math.Round(Val(sSottoconti(nIdx)), 2))
                        sCodiceVisual = AmountTools.AppHelpers.FormatRate(sTemp)
                    Else
                        sDescrizioneCodice = Resources2.StringTable.GetString2(480) & sStampa(nIdx)
                        sCodiceVisual = sSottoconti(nIdx)
                    End If
                    sImponibileRiga = Space(15)
                    sImpostaRiga = Space(15)
                    If (sStampaCliFor(nIdx) = Resources2.StringTable.GetString2(106)) And (Trim(sSottoconti(nIdx)) <> "") Then
                        sImponibileRiga = Space(15)
                        sImpostaRiga = Space(15)
                        sImponibileRiga = cls.Format(cTotaleDareCliFor(nIdx), Resources2.StringTable.GetString2(60400))
                        sImpostaRiga = cls.Format(cTotaleAvereCliFor(nIdx), Resources2.StringTable.GetString2(60400))
                        xSubTotale = xSubTotale + cTotaleDareCliFor(nIdx)
                        xSubTotaleAvere = xSubTotaleAvere + cTotaleAvereCliFor(nIdx)
                        sRigaRiepilogo = sColonneVuote & Resources2.StringTable.GetString2(1206532) & sCodiceVisual & sDescrizioneCodice & Resources2.StringTable.GetString2(11550) & sImponibileRiga & Resources2.StringTable.GetString2(11550) & sImpostaRiga & Resources2.StringTable.GetString2(11550) & sCodiceVisual
                        dgvResult.AddItem(sRigaRiepilogo, -1)
                    End If
                Next
                sTotaleImponibile = Space(15)
                sTotaleImpostaRiga = Space(15)
                sTotaleImponibile = cls.Format(xSubTotale, Resources2.StringTable.GetString2(60400))
                sTotaleImpostaRiga = cls.Format(xSubTotaleAvere, Resources2.StringTable.GetString2(60400))
                sRigaRiepilogo = sColonneVuote & Resources2.StringTable.GetString2(1190506) & sTotaleImponibile & Resources2.StringTable.GetString2(11550) & sTotaleImpostaRiga & Resources2.StringTable.GetString2(11550)
                oRiga = dgvResult.AddItem(sRigaRiepilogo, -1)
                dgvResult.CellBack(oRiga, 6, oRiga, 9) = Color.LightGray
                dgvResult.CellAlign(oRiga, 6, oRiga, 6) = DataGridViewContentAlignment.MiddleRight
            End If

            ' Same layout for slots flagged by riporto type 70, using the Riporto sums.
            If bRiportoCliFor Then
                dgvResult.AddItem(Resources2.StringTable.GetString2(480), -1)
                sRigaRiepilogo = sColonneVuote & Resources2.StringTable.GetString2(1298448)
                oRiga = dgvResult.AddItem(sRigaRiepilogo, -1)
                dgvResult.CellBack(oRiga, 6, oRiga, 9) = Color.LightGray
                xSubTotale = 0
                xSubTotaleAvere = 0
                For nIdx = 1 To 79
                    If sSottoconti(nIdx) = Space(3) Then
                        Exit For
                    End If
                    If Val(sSottoconti(nIdx)) > 0 Then
                        sDescrizioneCodice = Resources2.StringTable.GetString2(1458)
                        sTemp = CStr(Math.Round(Val(sSottoconti(nIdx)), 2))
                        sCodiceVisual = AmountTools.AppHelpers.FormatRate(sTemp)
                    Else
                        sDescrizioneCodice = Resources2.StringTable.GetString2(480) & sStampa(nIdx)
                        sCodiceVisual = sSottoconti(nIdx)
                    End If
                    sImponibileRiga = Space(15)
                    sImpostaRiga = Space(15)
                    If (sRiporto(nIdx) = Resources2.StringTable.GetString2(106)) And (Trim(sSottoconti(nIdx)) <> "") Then
                        sImponibileRiga = Space(15)
                        sImpostaRiga = Space(15)
                        sImponibileRiga = cls.Format(cTotaleRiporto(nIdx), Resources2.StringTable.GetString2(60400))
                        sImpostaRiga = cls.Format(cTotaleRiportoCliFor(nIdx), Resources2.StringTable.GetString2(60400))
                        xSubTotale = xSubTotale + cTotaleRiporto(nIdx)
                        xSubTotaleAvere = xSubTotaleAvere + cTotaleRiportoCliFor(nIdx)
                        sRigaRiepilogo = sColonneVuote & Resources2.StringTable.GetString2(1206532) & sCodiceVisual & sDescrizioneCodice & Resources2.StringTable.GetString2(11550) & sImponibileRiga & Resources2.StringTable.GetString2(11550) & sImpostaRiga & Resources2.StringTable.GetString2(11550) & sCodiceVisual
                        dgvResult.AddItem(sRigaRiepilogo, -1)
                    End If
                Next
                sTotaleImponibile = Space(15)
                sTotaleImpostaRiga = Space(15)
                sTotaleImponibile = cls.Format(xSubTotale, Resources2.StringTable.GetString2(60400))
                sTotaleImpostaRiga = cls.Format(xSubTotaleAvere, Resources2.StringTable.GetString2(60400))
                sRigaRiepilogo = sColonneVuote & Resources2.StringTable.GetString2(1190506) & sTotaleImponibile & Resources2.StringTable.GetString2(11550) & sTotaleImpostaRiga & Resources2.StringTable.GetString2(11550)
                oRiga = dgvResult.AddItem(sRigaRiepilogo, -1)
                dgvResult.CellBack(oRiga, 6, oRiga, 9) = Color.LightGray
                dgvResult.CellAlign(oRiga, 6, oRiga, 6) = DataGridViewContentAlignment.MiddleRight
            End If

            If (cTotMastroDare <> 0) Or (cTotMastroAvere <> 0) Then
                dgvResult.AddItem(Resources2.StringTable.GetString2(480), -1)
                sRigaRiepilogo = sColonneVuote & Resources2.StringTable.GetString2(1298550)
                oRiga = dgvResult.AddItem(sRigaRiepilogo, -1)
                dgvResult.CellBack(oRiga, 6, oRiga, 9) = Color.LightGray
                sTotaleImponibile = Space(15)
                sTotaleImpostaRiga = Space(15)
                sTotaleImponibile = cls.Format(cTotMastroDare, Resources2.StringTable.GetString2(60400))
                sTotaleImpostaRiga = cls.Format(cTotMastroAvere, Resources2.StringTable.GetString2(60400))
                sRigaRiepilogo = sColonneVuote & Resources2.StringTable.GetString2(1298654) & sTotaleImponibile & Resources2.StringTable.GetString2(11550) & sTotaleImpostaRiga & Resources2.StringTable.GetString2(11550)
                oRiga = dgvResult.AddItem(sRigaRiepilogo, -1)
                dgvResult.CellBack(oRiga, 6, oRiga, 9) = Color.LightGray
                dgvResult.CellAlign(oRiga, 6, oRiga, 6) = DataGridViewContentAlignment.MiddleRight
                sTotaleImponibile = Space(15)
                sTotaleImpostaRiga = Space(15)
                sTotaleImponibile = cls.Format(xSubTotale - cTotMastroDare, Resources2.StringTable.GetString2(60400))
                sTotaleImpostaRiga = cls.Format(xSubTotaleAvere - cTotMastroAvere, Resources2.StringTable.GetString2(60400))
                sRigaRiepilogo = sColonneVuote & Resources2.StringTable.GetString2(1298706) & sTotaleImponibile & Resources2.StringTable.GetString2(11550) & sTotaleImpostaRiga & Resources2.StringTable.GetString2(11550)
                oRiga = dgvResult.AddItem(sRigaRiepilogo, -1)
                dgvResult.CellBack(oRiga, 6, oRiga, 9) = Color.LightGray
                dgvResult.CellAlign(oRiga, 6, oRiga, 6) = DataGridViewContentAlignment.MiddleRight
            End If

            ' The closing recap lists every used slot, numeric or not, with its overall imponibile
            ' and imposta sums. Its heading embeds the period text built at the start.
            dgvResult.AddItem(Resources2.StringTable.GetString2(480), -1)
            sRigaRiepilogo = sColonneVuote & Resources2.StringTable.GetString2(1297304) & Space(30) & sTestoMastroImpresso & Resources2.StringTable.GetString2(1298750)
            oRiga = dgvResult.AddItem(sRigaRiepilogo, -1)
            dgvResult.CellBack(oRiga, 6, oRiga, 9) = Color.LightGray
            xSubTotale = 0
            xSubTotaleAvere = 0
            For nIdx = 1 To 79
                If sSottoconti(nIdx) = Space(3) Then
                    Exit For
                End If
                If Val(sSottoconti(nIdx)) > 0 Then
                    sDescrizioneCodice = Resources2.StringTable.GetString2(1458)
                    sTemp = CStr(Math.Round(Val(sSottoconti(nIdx)), 2))
                    sCodiceVisual = AmountTools.AppHelpers.FormatRate(sTemp)
                Else
                    sDescrizioneCodice = Resources2.StringTable.GetString2(480) & sStampa(nIdx)
                    sCodiceVisual = sSottoconti(nIdx)
                End If
                If Trim(sSottoconti(nIdx)) <> "" Then
                    sImponibileRiga = Space(15)
                    sImpostaRiga = Space(15)
                    sImponibileRiga = cls.Format(cTotaleDare(nIdx), Resources2.StringTable.GetString2(60400))
                    sImpostaRiga = cls.Format(cTotaleAvere(nIdx), Resources2.StringTable.GetString2(60400))
                    xSubTotale = xSubTotale + cTotaleDare(nIdx)
                    xSubTotaleAvere = xSubTotaleAvere + cTotaleAvere(nIdx)
                    sRigaRiepilogo = sColonneVuote & Resources2.StringTable.GetString2(1206532) & sCodiceVisual & sDescrizioneCodice & Resources2.StringTable.GetString2(11550) & sImponibileRiga & Resources2.StringTable.GetString2(11550) & sImpostaRiga & Resources2.StringTable.GetString2(11550) & sCodiceVisual
                    dgvResult.AddItem(sRigaRiepilogo, -1)
                End If
            Next
            sTotaleImponibile = Space(15)
            sTotaleImpostaRiga = Space(15)
            sTotaleImponibile = cls.Format(xSubTotale, Resources2.StringTable.GetString2(60400))
            sTotaleImpostaRiga = cls.Format(xSubTotaleAvere, Resources2.StringTable.GetString2(60400))
            sRigaRiepilogo = sColonneVuote & Resources2.StringTable.GetString2(1190506) & sTotaleImponibile & Resources2.StringTable.GetString2(11550) & sTotaleImpostaRiga & Resources2.StringTable.GetString2(11550)
            oRiga = dgvResult.AddItem(sRigaRiepilogo, -1)
            dgvResult.CellBack(oRiga, 6, oRiga, 9) = Color.LightGray
            dgvResult.CellAlign(oRiga, 6, oRiga, 6) = DataGridViewContentAlignment.MiddleRight
            dgvResult.AddItem(Resources2.StringTable.GetString2(480), -1)

            ' All areas are closed before the annotation batch opens its own table.
            ApolloAPI.sx_CloseAll()

            dgvResult.AddItem(Resources2.StringTable.GetString2(480), -1)

            nIntestazione = 0
            ' Annotation records are read in two passes from the same seek key, built from
            ' QualeMastro - 16 with format entry 498; mastro 18 seeks the key built from 2. The
            ' first pass prints value lines of type 259258, the second quantity lines of type
            ' 259268. Each heading prints once, before its first match.
            Data.BatchRunner.RunAnnotationBatch("", True)
            If ApolloAPI.sx_RecCount() > 0 Then
                sChiaveMastro = (QualeMastro - 16).ToString(Resources2.StringTable.GetString2(498))
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30080)))
                If ApolloAPI.sx_Seek(sChiaveMastro) <> 0 Then
                    Do Until ApolloAPI.sx_Eof() <> 0
                        sDataProtocollo = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(258972)).Trim()
                        nDataValida = 0
                        nGiornoIniziale = CInt(Val(Mid(gsmsDataInizialeFormatted, 1, 2)))
                        nMeseIniziale = CInt(Val(Mid(gsmsDataInizialeFormatted, 4, 2)))
                        nAnnoIniziale = CInt(Val(Mid(gsmsDataInizialeFormatted, 7, 4)))
                        nGiornoFinale = CInt(Val(Mid(gsmsDataFinaleFomatted, 1, 2)))
                        nMeseFinale = CInt(Val(Mid(gsmsDataFinaleFomatted, 4, 2)))
                        nAnnoFinale = CInt(Val(Mid(gsmsDataFinaleFomatted, 7, 4)))
                        nGiornoRecord = CInt(Val(Mid(sDataProtocollo, 1, 2)))
                        nMeseRecord = CInt(Val(Mid(sDataProtocollo, 4, 2)))
                        nAnnoRecord = CInt(Val(Mid(sDataProtocollo, 7, 4)))
                        ' nDataValida is reset and handed to IsDatePartsInRange with the record
                        ' and period dates split by position; only a nonzero result admits the
                        ' record.
                        Calculations.DateChecks.IsDatePartsInRange(nDataValida, nAnnoRecord, nMeseRecord, nGiornoRecord, nAnnoIniziale, nMeseIniziale, nGiornoIniziale, nAnnoFinale, nMeseFinale, nGiornoFinale)
                        If nDataValida <> 0 Then
                            sCodiceMastro = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29664))
                            sTipoVoce = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(240000))
                            sVoce = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(258990))
                            cValore = CDec(Math.Round(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(259002)), 2))
                            sDescrizioneVoce = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(79066))
                            cQuantita = CDec(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(259020)))
                            cImportoVoce = CDec(Math.Round(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(259030)), 2))
                            cImportoVoce2 = CDec(Math.Round(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(259046)), 2))
                            ' Within the period, a record for another mastro ends the pass, since
                            ' the seek started at this mastro's key. Records outside the period
                            ' are skipped without that check.
                            If (Val(sCodiceMastro) = QualeMastro - 16) And (sTipoVoce = Resources2.StringTable.GetString2(259258)) Then
                                If nIntestazione = 0 Then
                                    dgvResult.AddItem(Resources2.StringTable.GetString2(480), -1)
                                    ' The heading repeats entry 1297602 across columns 0 to 3 and
                                    ' styles them; entry 386766 follows as a second heading row.
                                    sRiga = Resources2.StringTable.GetString2(1297602)
                                    sRigaRiepilogo = sRiga
                                    For n = 1 To 3
                                        sRigaRiepilogo = sRigaRiepilogo & Resources2.StringTable.GetString2(11550) & sRiga
                                    Next
                                    oRiga = dgvResult.AddItem(sRigaRiepilogo, -1)
                                    AmountTools.AppHelpers.StyleGridCells(dgvResult, oRiga, 0, oRiga, 3, Nothing, Nothing, DataGridViewContentAlignment.NotSet)
                                    sRiga = Resources2.StringTable.GetString2(386766)
                                    dgvResult.AddItem(sRiga, -1)
                                    nIntestazione = 1
                                End If
                                sValore = Space(15)
                                ' A zero value leaves the value column as 15 spaces instead of a
                                ' formatted zero.
                                If cValore <> 0 Then sValore = cls.Format(cValore, Resources2.StringTable.GetString2(60400))
                                sRiga = sDescrizioneVoce & Resources2.StringTable.GetString2(11550) & sValore
                                dgvResult.AddItem(sRiga, -1)
                            Else
                                If Val(sCodiceMastro) <> QualeMastro - 16 Then
                                    Exit Do
                                End If
                            End If
                        End If
                        ApolloAPI.sx_Skip(1)
                    Loop
                End If

                ' The second pass restarts from the top, seeks the same key again and compares
                ' dates with ParseDate instead of by parts.
                nIntestazione = 0
                ApolloAPI.sx_GoTop()
                sChiaveMastro = (QualeMastro - 16).ToString(Resources2.StringTable.GetString2(498))
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30080)))
                If ApolloAPI.sx_Seek(sChiaveMastro) <> 0 Then
                    Do Until ApolloAPI.sx_Eof() <> 0
                        sDataProtocollo = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(258972)).Trim()
                        nDataValida = 0
                        If (AmountTools.AppHelpers.ParseDate(sDataProtocollo, False) >= AmountTools.AppHelpers.ParseDate(gsmsDataInizialeFormatted, False)) And (AmountTools.AppHelpers.ParseDate(sDataProtocollo, False) <= AmountTools.AppHelpers.ParseDate(gsmsDataFinaleFomatted, False)) Then nDataValida = 1
                        If nDataValida <> 0 Then
                            sCodiceMastro = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29664))
                            sTipoVoce = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(240000))
                            sVoce = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(258990))
                            cValore = CDec(Math.Round(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(259002)), 2))
                            ' Descriptions are trimmed here, unlike in the first pass.
                            sDescrizioneVoce = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(79066)).Trim()
                            cQuantita = CDec(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(259020)))
                            cImportoVoce = CDec(Math.Round(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(259030)), 2))
                            cImportoVoce2 = CDec(Math.Round(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(259046)), 2))
                            If (Val(sCodiceMastro) = QualeMastro - 16) And (sTipoVoce = Resources2.StringTable.GetString2(259268)) Then
                                If nIntestazione = 0 Then
                                    dgvResult.AddItem(Resources2.StringTable.GetString2(480), -1)
                                    sRiga = Resources2.StringTable.GetString2(1297720)
                                    sRigaRiepilogo = sRiga
                                    For n = 1 To 3
                                        sRigaRiepilogo = sRigaRiepilogo & Resources2.StringTable.GetString2(11550) & sRiga
                                    Next
                                    oRiga = dgvResult.AddItem(sRigaRiepilogo, -1)
                                    AmountTools.AppHelpers.StyleGridCells(dgvResult, oRiga, 0, oRiga, 3, Nothing, Nothing, DataGridViewContentAlignment.NotSet)
                                    sRiga = Resources2.StringTable.GetString2(1297742)
                                    dgvResult.AddItem(sRiga, -1)
                                    nIntestazione = 1
                                End If
                                ' CStr formats the quantity with the current culture, and both
                                ' amounts are formatted even when zero.
                                sQuantita = CStr(cQuantita)
                                sImportoVoce = Space(15)
                                sImportoVoce = cls.Format(cImportoVoce, Resources2.StringTable.GetString2(60400))
                                sImportoVoce2 = Space(15)
                                sImportoVoce2 = cls.Format(cImportoVoce2, Resources2.StringTable.GetString2(60400))
                                sRiga = sDescrizioneVoce & Resources2.StringTable.GetString2(11550) & sQuantita & Resources2.StringTable.GetString2(11550) & sImportoVoce & Resources2.StringTable.GetString2(11550) & sImportoVoce2
                                dgvResult.AddItem(sRiga, -1)
                            Else
                                If Val(sCodiceMastro) <> QualeMastro - 16 Then
                                    Exit Do
                                End If
                            End If
                        End If
                        ApolloAPI.sx_Skip(1)
                    Loop
                End If
            End If

            ' The annotation table is closed together with any other open area before returning.
            ApolloAPI.sx_CloseAll()

        End Sub
    End Module
End Namespace
