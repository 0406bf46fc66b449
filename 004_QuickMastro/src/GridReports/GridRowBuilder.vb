' Builds two read-only report grids from a VAT register, either for a date range or from one
' document number onward, by scanning the main register area one record at a time. For each
' admitted record it reads up to nine fixed-layout tax lines, negates them by a register-dependent
' sign and adds them to running totals and to per-VAT-code slots. It buffers header and detail
' rows, which are added to df in one call after the scan. dg is then filled from the slots with
' per-rate and per-class summaries, optional A, B and C subtotals, a pro-rata table or a full
' per-code list, and two passes over register notes. The batch calls open the areas before any is
' selected, and each way out of the method closes all areas.
Imports Apollo
Imports AmountTools
Imports Calculations
Imports CodeUtils
Imports Data
Imports DataImport2
Imports Formatting
Imports ModeRouting
Imports ProgressDialogs
Imports Resources2
Imports SessionState

Namespace GridReports
Partial Module GridRowBuilder

    ''' <summary>
    ''' Builds two new grids and assigns them to df and dg, replacing whatever the caller held. df
    ''' lists every admitted document with its tax lines and running totals. dg summarizes by VAT
    ''' code, subtotal group, pro-rata deduction and register notes. numprn comes back as 3 when
    ''' nothing is built.
    ''' </summary>
    Public Sub FillReportGrids(ByRef df As UC_FLEXGRID.UC_DataGridView, ByRef dg As UC_FLEXGRID.UC_DataGridView, ByVal flfa As Boolean, ByRef numprn As Integer, ByRef DataIniziale As String, ByRef DataFinale As String, ByRef nRegIVA As Integer, ByRef lDATACOR As String, ByRef lNumRegCor As String,
                              ByRef lserieRegCor As String, ByRef hserieplusnumdoc As String, ByRef lSerieDoc As String,
                              ByRef lNuDoc As String, ByRef ldatadocdc As String, ByRef lAscon As Integer,
                              ByRef lrigometro As Boolean, ByRef li_firma As Boolean, ByRef linserisci_tutto_detratto As Boolean, ByRef co As ProgressForm)

        ' These six values are read from record 1 of the area that RunUnorderedBatch opens. That
        ' area is closed again before the register scan starts.
        Dim lRif As String
        Dim lRifCapo As String
        Dim lDataPagam As String
        Dim lNPagam As String
        Dim lCostoMancato As String
        Dim lUnitaMisura As String
        Dim nSalva As Integer

        ' haTotA, haTotB and haTotC start False. Each becomes True the first time a counted line
        ' feeds its subtotal, and each one decides whether its section is printed in dg.
        Dim haTotA As Boolean
        Dim haTotB As Boolean
        Dim haTotC As Boolean
        Dim listr As String
        Dim ia As Integer

        ' lTTCapo is the cumulative taxable amount and lTTPag the cumulative tax of every counted
        ' line in every admitted record. Their sum is the running figure in the last column of the
        ' detail rows.
        Dim lTTCapo As Decimal
        Dim lTTPag As Decimal
        ' These hold only the lines that register 24 with the archive option places outside the
        ' reference-month range. They are subtracted from the full totals in the excluded-lines
        ' block.
        Dim lTotEsclImp As Decimal
        Dim lTotEsclIva As Decimal
        ' These sum the document amount nImporto of each admitted record, split by its sign
        ' character. lTotale sums the same amounts without regard to sign.
        Dim lTotDare As Decimal
        Dim lTotAvere As Decimal
        Dim lTotale As Decimal
        ' These three strings always hold the formatted values of lTTCapo, lTTPag and their sum.
        ' They are rebuilt after every counted line and reused by the footer row of df.
        Dim data_tot_string As String
        Dim tot_imponib_string As String
        Dim tot_mancato_string As String

        Dim nRiga As Integer
        Dim nPerc As Integer
        ' nTotRec is the record count taken before the scan. nRec counts loop passes and drives
        ' the percentage in nPerc, while nPercPrec holds the last value that triggered a refresh
        ' of co.
        Dim nTotRec As Integer
        Dim nPercPrec As Integer
        Dim nRec As Integer
        Dim lDataDocAlt As String
        Dim nInRange As Integer
        Dim lDataRegCol As String
        Dim lProt As String
        Dim lTipoDes As String
        Dim lImpostaCol As String
        Dim lDesConto As String
        Dim lCodConto As String
        Dim lImponCol As String
        Dim lAliqCol As String
        Dim lNoteCol As String
        Dim lMeseTmp As String
        Dim riga As String
        Dim nInPeriodo As Integer
        Dim lDare As String
        Dim lImportoStr As String
        Dim lImponStr As String
        Dim lImpostaStr As String
        Dim lImportoCol As String
        Dim lAvere As String
        Dim lAliq As String
        Dim oDataReg As Object
        Dim lDataDocCol As String
        Dim nGgDoc As Integer
        Dim nMmFin As Integer
        Dim nAaIni As Integer
        Dim nGgIni As Integer
        Dim nMmIni As Integer
        Dim nGgFin As Integer
        Dim nAaFin As Integer
        Dim nMmDoc As Integer
        Dim nAaDoc As Integer
        Dim lCodIva As String
        Dim nImporto As Decimal
        Dim nImposta As Decimal
        Dim lConto As String
        Dim lDataReg As String
        Dim lDataOp As String
        Dim lSegno As String
        Dim lDataDoc As String
        Dim lRec As String
        Dim lRif2 As String
        Dim lTipo As String
        Dim lTipo2 As String
        Dim lMeseRif As String
        Dim lDataRegRaw As String
        Dim lNumDoc As String
        Dim lProtocollo As String
        Dim lTipoDoc As String
        Dim lChiaveDoc As String
        Dim lDataDocRaw As String
        Dim lDescrizione As String
        Dim lDataOpRaw As String
        Dim lDesAgg As String
        Dim lCausale As String
        ' righe buffers every row string of the first grid in scan order until the single AddItems
        ' call after the loop.
        Dim righe As List(Of String)
        Dim lDareStr As String
        Dim lAvereStr As String
        Dim nSommaImp As Decimal
        Dim nSommaIva As Decimal
        Dim nRow As Integer
        Dim lFirma As String
        Dim lPref As String
        Dim k As Integer
        Dim lIvaStr As String
        Dim lDesIva As String
        Dim lImpStr As String
        Dim lTotImpStr As String
        Dim lTotIvaStr As String
        Dim lIniziale As String
        Dim lTitolo As String
        Dim lMostraPro As Boolean
        Dim lCalcPro As Boolean
        Dim lIniz2 As String
        Dim lPercInd As String
        Dim lCodice As String
        Dim lPercDet As String
        Dim lDesCod As String
        Dim nTotInd As Decimal
        Dim nTotDet As Decimal
        Dim nTotBase As Decimal
        Dim nDet As Decimal
        Dim nInd As Decimal
        Dim nIntest As Integer
        Dim lChiave As String
        Dim nValA As Decimal
        Dim nImportoN As Decimal
        Dim nQta As Decimal
        Dim nValB As Decimal
        Dim lQtaStr As String
        Dim lDesN As String
        Dim lTipoN As String
        Dim lRegN As String
        Dim lDataN As String
        Dim lImpNStr As String
        Dim lValAStr As String
        Dim lValBStr As String
        Dim lDesConto1 As String
        Dim lDesConto2 As String
        Dim j As Integer
        Dim n As Integer
        Dim m As Integer

        ' One font size is shared by both grids for cells, column headers and row headers.
        Dim fsize As Integer
        ' The current culture is cloned because CultureInfo.CurrentCulture can be read-only. Every
        ' amount below is formatted with these separators, whatever the user's regional settings.
        Dim myCulture As System.Globalization.CultureInfo = CType(System.Globalization.CultureInfo.CurrentCulture.Clone(), System.Globalization.CultureInfo)
        ' Decimal and group separators come from string-table entries, and every amount is
        ' formatted through format entry 1490 with this culture.
        myCulture.NumberFormat.NumberDecimalSeparator = StringTable.GetString2(584)
        myCulture.NumberFormat.NumberGroupSeparator = StringTable.GetString2(17202)

        ' Both ByRef arguments are replaced at once. Even on the early-exit paths the caller ends
        ' up holding these new, partly configured grids rather than its previous ones.
        df = New UC_FLEXGRID.UC_DataGridView
        dg = New UC_FLEXGRID.UC_DataGridView
        fsize = 10

        With df
            .IsOnHeaderClick_AvvisoRiordina = True
            .ColumnHeadersHeight = 34
            .RowTemplate.Height = 34
            ' Font family entry 26250 at size fsize is applied separately to cells, column headers
            ' and row headers.
            .DefaultCellStyle.Font = New Font(StringTable.GetString2(26250), fsize, FontStyle.Regular)
            .ColumnHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), fsize)
            .RowHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), fsize)
            .ColumnHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke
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
            .GridColor = Color.LightGray
            .SetGridStyle = 1
            ' Sixteen columns, indexes 0 to 15. Each detail row string below has sixteen cells
            ' joined by entry 11550.
            .ColumnCount = 16
            .RowCount = 1

            .ClearMergeCells(-1)

            ' The earlier ReadOnly = False is overridden here, so the finished grid is read-only
            ' and edits can only happen programmatically.
            .ReadOnly = True
            .BorderStyle = BorderStyle.FixedSingle
            .ScrollBars = ScrollBars.Both
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            ' Setting RowCount back to 0 drops the placeholder row created above. Row 1 is then
            ' treated as fixed.
            .RowCount = 0
            .FixedRows = 1
            .FixedCols = 0

            ' Columns are not sortable because the rows depend on scan order. Header, detail and
            ' account rows belong together, and the last column carries a running total.
            For Each c As DataGridViewColumn In .Columns
                c.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

        End With

        ' The batch calls here and below open the areas that the rest of the method selects: the
        ' main register area, the document-detail area, the account areas and the report table.
        ' They all run before the first sx_Select.
        BatchRunner.RunUnorderedBatch("", True)
        ApolloAPI.sx_Go(1)
        lRif = ApolloAPI.sx_GetString(StringTable.GetString2(79050)).Trim
        lRifCapo = ApolloAPI.sx_GetString(StringTable.GetString2(104080)).Trim
        lDataPagam = ApolloAPI.sx_GetString(StringTable.GetString2(104088)).Trim
        lNPagam = ApolloAPI.sx_GetString(StringTable.GetString2(104096)).Trim
        lCostoMancato = ApolloAPI.sx_GetString(StringTable.GetString2(104104)).Trim
        lUnitaMisura = ApolloAPI.sx_GetString(StringTable.GetString2(104112)).Trim
        ' sx_Close closes the area whose first record was just read. The next batch calls open the
        ' rest.
        ApolloAPI.sx_Close()
        BatchRunner.RunOrderedPageBatch("", True)
        BatchRunner.OpenReportTertiaryTable("", True)
        BatchRunner.RunAuxiliaryBatch("", True)
        ' nRegIVA is saved before UpdatePriceSequences and put back afterwards, so it still holds the
        ' caller's register when the report is built.
        nSalva = nRegIVA
        DataImporter.UpdatePriceSequences()
        nRegIVA = nSalva

        ' Per-line arrays use indexes 1-9 and per-code arrays 1-80. Index 0 is never used, and the
        ' summaries read only up to 79.
        Dim desEsenzione(10) As String
        Dim codSez(10) As String
        Dim impostaRiga(10) As String
        Dim noteRiga(10) As String
        Dim contoRiga(10) As String
        Dim segnoRiga(10) As String
        Dim tipoRiga(10) As String
        Dim totImpostaA(80) As Decimal
        Dim totImponibileA(80) As Decimal
        Dim imponibileRiga(10) As Decimal
        Dim totImponibile(80) As Decimal
        Dim totImposta(80) As Decimal
        Dim codIvaRiga(10) As String
        Dim desIvaTot(80) As String
        Dim codIvaTot(80) As String
        Dim flagA(80) As String
        Dim flagC(80) As String
        Dim totImpostaC(80) As Decimal
        Dim totImponibileC(80) As Decimal
        Dim totImpostaB(80) As Decimal
        Dim totImponibileB(80) As Decimal
        Dim flagB(80) As String

        ' listr joins entry 671020, the start date, entry 533510 and the end date. It appears only
        ' in the heading of the full per-code list.
        listr = StringTable.GetString2(671020) & DataIniziale & StringTable.GetString2(533510) & DataFinale

        ' The nine per-line slots get defaults before the first record. Each admitted record
        ' overwrites account, taxable, section, tax, type, sign and code for every line index, so
        ' these defaults matter only for fields a record leaves untouched.
        For ia = 1 To 9
            codSez(ia) = Space(3)
            noteRiga(ia) = Space(30)
            contoRiga(ia) = Space(7)
            segnoRiga(ia) = StringTable.GetString2(64)
            imponibileRiga(ia) = 0
            impostaRiga(ia) = Space(9)
            desEsenzione(ia) = Space(9)
            codIvaRiga(ia) = ""
            tipoRiga(ia) = StringTable.GetString2(360)
        Next ia

        ' Three spaces in codIvaTot marks a free slot. Every summary loop stops at the first one,
        ' so slots must stay filled from 1 without gaps.
        For ia = 1 To 80
            codIvaTot(ia) = Space(3)
            totImponibile(ia) = 0
            totImposta(ia) = 0
            ' Every summary slot starts with description entry 480. A slot claimed by a code whose
            ' Val is zero later replaces it with that line's exemption text.
            desIvaTot(ia) = StringTable.GetString2(480)
            totImponibileA(ia) = 0
            totImpostaA(ia) = 0
            flagA(ia) = ""
            totImponibileB(ia) = 0
            totImpostaB(ia) = 0
            flagB(ia) = ""
            totImponibileC(ia) = 0
            totImpostaC(ia) = 0
            flagC(ia) = ""
        Next ia

        ' The A, B and C flags and all document-level totals start at zero once per call. They
        ' accumulate across the whole scan and are never reset per record.
        haTotC = False
        haTotA = False
        haTotB = False
        lTotEsclImp = 0
        lTotEsclIva = 0
        lTotDare = 0
        lTotAvere = 0
        lTTCapo = 0
        lTotale = 0
        lTTPag = 0

        data_tot_string = Space(15)
        tot_imponib_string = Space(13)
        tot_mancato_string = Space(13)
        ' The totals are formatted once before the scan, so the total row still shows zeros when
        ' no record is admitted.
        data_tot_string = lTTCapo.ToString(StringTable.GetString2(1490), myCulture)
        tot_imponib_string = lTTPag.ToString(StringTable.GetString2(1490), myCulture)
        tot_mancato_string = (lTTCapo + lTTPag).ToString(StringTable.GetString2(1490), myCulture)

        ' numprn is cleared before ApolloAPI-independent routing. ApplyMode receives the register
        ' and may set numprn, and a value of 3 skips the whole build.
        numprn = 0
        ModeRouter.ApplyMode(nRegIVA, numprn, "")

        If numprn = 3 Then
            ' In this branch df keeps its 16 untitled columns and no rows, and dg has been created
            ' but not configured.
            ApolloAPI.sx_CloseAll()
        Else
            ' Setting144 is the main register area. Every field read in the scan loop comes from
            ' it unless another area is selected first.
            ApolloAPI.sx_Select(BatchRunner.Setting144)
            ' lSerieDoc equal to entry 106 selects document-number mode. Any other value selects
            ' date-range mode, which uses a different index tag and seek key.
            If lSerieDoc <> StringTable.GetString2(106) Then
                ApolloAPI.sx_Select(BatchRunner.Setting144)
                ' Tag 46454 orders the area so that a yyyymmdd-style key can be sought. The
                ' partial keys in the fallbacks rely on this order putting the shorter prefix
                ' first.
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(46454)))
                ApolloAPI.sx_Select(BatchRunner.Setting144)
                ' Seeks the first record at or after the start date using the key yyyymmdd built
                ' from DataIniziale. If that fails it retries with yyyymm, then yyyy, and finally
                ' starts from the top.
                If ApolloAPI.sx_Seek(Mid(DataIniziale, 7, 4) & Mid(DataIniziale, 4, 2) & Mid(DataIniziale, 1, 2)) = 0 Then
                    If ApolloAPI.sx_Seek(Mid(DataIniziale, 7, 4) & Mid(DataIniziale, 4, 2)) = 0 Then
                        If ApolloAPI.sx_Seek(Mid(DataIniziale, 7, 4)) = 0 Then
                            ApolloAPI.sx_GoTop()
                        End If
                    End If
                End If
            Else
                ApolloAPI.sx_Select(BatchRunner.Setting144)
                ' Tag 30350 orders by document number, so the seek on lNuDoc positions the scan at
                ' that document.
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                ' If the document number is not found, a warning is shown, numprn is set to 3, all
                ' areas are closed and the method returns. df keeps its 16 columns with no header
                ' texts, and dg is left unconfigured.
                If ApolloAPI.sx_Seek(lNuDoc) = 0 Then
                    QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(463398), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                    numprn = 3
                    ApolloAPI.sx_CloseAll()
                    Exit Sub
                End If
            End If

            nRiga = 0
            With df
                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                ' Registers 21 to 24 use different header texts for columns 5 and 8 from the other
                ' registers. All other headers are shared.
                If nRegIVA > 20 And nRegIVA < 25 Then
                    ' Columns 1 and 2 hold the registration and document dates, so the grid is
                    ' told to treat them as DateTime values.
                    .ColDataType(1) = GetType(DateTime)
                    .ColDataType(2) = GetType(DateTime)
                    .HeaderTextValue(0, StringTable.GetString2(1295516))
                    .HeaderTextValue(1, StringTable.GetString2(259062))
                    .HeaderTextValue(2, StringTable.GetString2(1187216))
                    .HeaderTextValue(3, StringTable.GetString2(671680))
                    .HeaderTextValue(4, StringTable.GetString2(1295536))
                    .HeaderTextValue(5, StringTable.GetString2(1295594))
                    .HeaderTextValue(6, StringTable.GetString2(1295614))
                    .HeaderTextValue(7, StringTable.GetString2(1295646))
                    .HeaderTextValue(8, StringTable.GetString2(480))
                    .HeaderTextValue(9, StringTable.GetString2(28878))
                    .HeaderTextValue(10, StringTable.GetString2(1458))
                    .HeaderTextValue(11, StringTable.GetString2(671804))
                    .HeaderTextValue(12, StringTable.GetString2(671814))
                    .HeaderTextValue(13, StringTable.GetString2(1295680))
                    .HeaderTextValue(14, StringTable.GetString2(514934))
                    .HeaderTextValue(15, StringTable.GetString2(1263930))
                Else
                    .ColDataType(1) = GetType(DateTime)
                    .ColDataType(2) = GetType(DateTime)
                    .HeaderTextValue(0, StringTable.GetString2(1295516))
                    .HeaderTextValue(1, StringTable.GetString2(259062))
                    .HeaderTextValue(2, StringTable.GetString2(1187216))
                    .HeaderTextValue(3, StringTable.GetString2(671680))
                    .HeaderTextValue(4, StringTable.GetString2(1295536))
                    .HeaderTextValue(5, StringTable.GetString2(480))
                    .HeaderTextValue(6, StringTable.GetString2(1295614))
                    .HeaderTextValue(7, StringTable.GetString2(1295646))
                    .HeaderTextValue(8, StringTable.GetString2(272102))
                    .HeaderTextValue(9, StringTable.GetString2(28878))
                    .HeaderTextValue(10, StringTable.GetString2(1458))
                    .HeaderTextValue(11, StringTable.GetString2(671804))
                    .HeaderTextValue(12, StringTable.GetString2(671814))
                    .HeaderTextValue(13, StringTable.GetString2(1295680))
                    .HeaderTextValue(14, StringTable.GetString2(514934))
                    .HeaderTextValue(15, StringTable.GetString2(1263930))
                End If
                ' Text columns are centred or left-aligned, and amount columns 6, 7, 9, 12 and 15
                ' are right-aligned.
                .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(1) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(2) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(3) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(4) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(5) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(6) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(7) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(8) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(9) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(10) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(11) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(12) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(13) = DataGridViewContentAlignment.MiddleCenter
                .ColAlignment(14) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(15) = DataGridViewContentAlignment.MiddleRight

                ' Column 15 carries the running taxable-plus-tax total on detail rows.
                If lrigometro = False Then
                    .ColHidden(15) = True
                End If

                ' Column 14 carries the line notes, padded to 25 characters and then trimmed.
                If li_firma = False Then
                    .ColHidden(14) = True
                End If

                ' Register 16 gets its own set of widths, with a wider description column and
                ' narrow column 8. All other registers share the second set.
                If nRegIVA = 16 Then
                    .ColWidth(0) = 60
                    .ColWidth(1) = 70
                    .ColWidth(2) = 70
                    .ColWidth(3) = 60
                    .ColWidth(4) = 360
                    .ColWidth(5) = 50
                    .ColWidth(6) = 90
                    .ColWidth(7) = 90
                    .ColWidth(8) = 50
                    .ColWidth(9) = 90
                    .ColWidth(10) = 60
                    .ColWidth(11) = 45
                    .ColWidth(12) = 90
                    .ColWidth(13) = 45
                    .ColWidth(14) = 200
                    .ColWidth(15) = 100

                    ' Register 16 also hides column 3.
                    .ColHidden(3) = True
                Else
                    .ColWidth(0) = 70
                    .ColWidth(1) = 60
                    .ColWidth(2) = 60
                    .ColWidth(3) = 60
                    .ColWidth(4) = 345
                    .ColWidth(5) = 50
                    .ColWidth(6) = 90
                    .ColWidth(7) = 90
                    .ColWidth(8) = 185
                    .ColWidth(9) = 90
                    .ColWidth(10) = 70
                    .ColWidth(11) = 50
                    .ColWidth(12) = 90
                    .ColWidth(13) = 45
                    .ColWidth(14) = 200
                    .ColWidth(15) = 100
                End If

                ' Column 8 is hidden for every register. For registers 21-24 it is left empty, and
                ' for the others it holds the line type.
                .ColHidden(8) = True
            End With

            ' The main area is reselected before RecCount so that the count used for the
            ' percentage comes from the register being scanned.
            ApolloAPI.sx_Select(BatchRunner.Setting144)
            nTotRec = ApolloAPI.sx_RecCount()
            nRec = 0
            nPerc = 0
            nPercPrec = 0
            righe = New List(Of String)
            ' Post-test loop: the body runs once before Eof is checked, even when the area starts
            ' at end of file.
            Do
                nRec = nRec + 1
                ' On the first pass nPerc and nPercPrec are both 0, so the percentage block is
                ' skipped. From the second record on it always runs.
                If nRec > 1 Or nPercPrec <> nPerc Then
                    ' Percentage of records read, floored and clamped to 1-100. Math.Max keeps an
                    ' empty table from dividing by zero. For example, record 3 of 250 gives 1 and
                    ' record 5 gives 2. co is refreshed only when the value changes, at most about
                    ' 100 times.
                    nPerc = CInt(Int(nRec / Math.Max(nTotRec, 1) * 100))
                    If nPerc = 0 Then nPerc = 1
                    If nPerc > 100 Then nPerc = 100
                    If nPerc <> nPercPrec Then
                        ' Only co.Refresh is called. The form reads whatever state it uses on its
                        ' own.
                        co.Refresh()
                        nPercPrec = nPerc
                    End If
                End If
                ' lTipoDoc defaults to entry 480 for every record. It is replaced only when the
                ' document key is found in the detail area.
                lTipoDoc = StringTable.GetString2(480)
                ApolloAPI.sx_Select(BatchRunner.Setting144)
                ' The protocol is normalized before use. In document-number mode its Val is what
                ' ends the admitted range.
                lProtocollo = AmountFormatter.NormalizeText(ApolloAPI.sx_GetString(StringTable.GetString2(135010)))
                lChiaveDoc = ApolloAPI.sx_GetString(StringTable.GetString2(134854))
                ' lChiaveDoc keeps the raw key for the seek in the detail area. lNumDoc is the
                ' normalized form shown in column 3.
                lNumDoc = AmountFormatter.NormalizeTextSafe(lChiaveDoc)
                lDesAgg = ApolloAPI.sx_GetString(StringTable.GetString2(135022))
                lDataDocRaw = ApolloAPI.sx_GetString(StringTable.GetString2(134866))
                lDataRegRaw = ApolloAPI.sx_GetString(StringTable.GetString2(134882))
                lCausale = ApolloAPI.sx_GetString(StringTable.GetString2(132866)).Trim()
                lMeseRif = ApolloAPI.sx_GetString(StringTable.GetString2(135036))
                lDataOpRaw = ApolloAPI.sx_GetString(StringTable.GetString2(1181406))
                lTipo = ApolloAPI.sx_GetString(StringTable.GetString2(135128)).Trim()
                lTipo2 = ApolloAPI.sx_GetString(StringTable.GetString2(490652)).Trim()
                lDataDocAlt = ""
                ' Notes are reset for each record, so a document with no detail record never shows
                ' the previous document's notes.
                For j = 1 To 9
                    noteRiga(j) = Space(30)
                Next j
                ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                ' When the raw document key is found in the detail area, that record supplies an
                ' alternative date, a one-character document type with entry 480 appended, and
                ' nine note fields named with the same base-plus-digit pattern as the tax lines.
                If ApolloAPI.sx_Seek(lChiaveDoc) <> 0 Then
                    lDataDocAlt = ApolloAPI.sx_GetString(StringTable.GetString2(134882))
                    lTipoDoc = ApolloAPI.sx_GetString(StringTable.GetString2(134916))
                    lTipoDoc = Mid(lTipoDoc, 1, 1) & StringTable.GetString2(480)
                    ' After the first character is kept, a type equal to entry 360 is replaced by
                    ' entry 45662. Any other type stays as read.
                    If lTipoDoc = StringTable.GetString2(360) Then lTipoDoc = StringTable.GetString2(45662)
                    For j = 1 To 9
                        noteRiga(j) = ApolloAPI.sx_GetString(StringTable.GetString2(134940) & Trim(Str(j)))
                    Next j
                End If
                ' The main area is reselected because the detail seek left another area selected,
                ' and sx_GetString reads only from the selected area.
                ApolloAPI.sx_Select(BatchRunner.Setting144)
                ' Each raw date is read as ddmmyyyy and rebuilt with entry 666 between the parts,
                ' giving ten characters in the dd?mm?yyyy shape used by the later Mid calls.
                lDataOp = Mid(lDataOpRaw, 1, 2) & StringTable.GetString2(666) & Mid(lDataOpRaw, 3, 2) & StringTable.GetString2(666) & Mid(lDataOpRaw, 5, 4)
                lDataDoc = Mid(lDataDocRaw, 1, 2) & StringTable.GetString2(666) & Mid(lDataDocRaw, 3, 2) & StringTable.GetString2(666) & Mid(lDataDocRaw, 5, 4)
                lDataReg = Mid(lDataRegRaw, 1, 2) & StringTable.GetString2(666) & Mid(lDataRegRaw, 3, 2) & StringTable.GetString2(666) & Mid(lDataRegRaw, 5, 4)
                ' Field 135150 is a fixed-layout record: account in positions 1-7, amount text in
                ' 8-16, sign in 17 and a 14-character reference in 18-31.
                lRec = ApolloAPI.sx_GetString(StringTable.GetString2(135150))
                lConto = Mid(lRec, 1, 7)
                nImporto = CDec(Val(AmountFormatter.DecodeAmountText(Mid(lRec, 8, 9))))
                lSegno = Mid(lRec, 17, 1)
                lRif2 = Mid(lRec, 18, 14)
                ' Padding by 13 spaces keeps both Substring calls in range even for an empty
                ' causale. For example "AB" becomes 15 characters, Substring(0,3) gives "AB " and
                ' Substring(13) gives two spaces, which the final TrimEnd removes.
                lCausale &= Space(13)
                lDescrizione = (lConto & StringTable.GetString2(480) & lCausale.Substring(0, 3) & lDesAgg.Trim() & lCausale.Substring(13)).TrimEnd()
                For j = 1 To 9
                    ' Per-line field names are the base name plus the line number 1-9. Trim
                    ' removes the leading space Str puts before a positive number.
                    lCodIva = ApolloAPI.sx_GetString(StringTable.GetString2(30308) & Trim(Str(j))).Trim()
                    codIvaRiga(j) = lCodIva
                    ' Each of the nine line records uses the same layout: account 1-7, taxable
                    ' 8-16, section 17-19, tax or description 20-28, type 29 and sign 30.
                    lRec = ApolloAPI.sx_GetString(StringTable.GetString2(113250) & Trim(Str(j)))
                    contoRiga(j) = Mid(lRec, 1, 7)
                    ' Taxable amounts go through DecodeAmountText and Val, so a blank field reads
                    ' as zero.
                    imponibileRiga(j) = CDec(Val(AmountFormatter.DecodeAmountText(Mid(lRec, 8, 9))))
                    codSez(j) = Mid(lRec, 17, 3)
                    ' Positions 20-28 of a line record hold two different things. For a VAT code
                    ' whose Val is above zero they are the tax amount, converted by ToDecimalText.
                    ' For any other code they are a description kept as text, and desEsenzione
                    ' keeps the raw text in both cases. Later sums read impostaRiga with Val,
                    ' which takes only a leading number, so text starting with a letter counts as
                    ' zero.
                    desEsenzione(j) = Mid(lRec, 20, 9).TrimEnd()
                    If Val(codIvaRiga(j)) > 0 Then
                        impostaRiga(j) = AmountFormatter.DecodeAmountText(Mid(lRec, 20, 9))
                    Else
                        impostaRiga(j) = Mid(lRec, 20, 9).TrimEnd()
                    End If
                    ' The type and sign are kept as single characters. The sign decides negation
                    ' just below, and the type goes into column 8 for registers outside 21-24.
                    tipoRiga(j) = Mid(lRec, 29, 1)
                    segnoRiga(j) = Mid(lRec, 30, 1)
                    ' The sign that means "negate" depends on the register. For registers 17-20 it
                    ' is the character at entry 46; for every other register it is the one at
                    ' entry 64. Taxable and tax are both flipped so that later sums see signed
                    ' values.
                    If nRegIVA > 16 And nRegIVA < 21 Then
                        If segnoRiga(j) = StringTable.GetString2(46) Then
                            imponibileRiga(j) = imponibileRiga(j) * -1
                            If Val(impostaRiga(j)) <> 0 Then
                                nImposta = CDec(Val(impostaRiga(j)) * -1)
                                ' impostaRiga stays a string that Str and Val both read with a "."
                                ' decimal point whatever the culture. For example "12.50" becomes
                                ' -12.5 and is stored as "-12.5". The culture-specific separators
                                ' are applied only when a value is formatted for display.
                                impostaRiga(j) = Trim(Str(nImposta))
                            End If
                        End If
                    Else
                        If segnoRiga(j) = StringTable.GetString2(64) Then
                            imponibileRiga(j) = imponibileRiga(j) * -1
                            If Val(impostaRiga(j)) <> 0 Then
                                nImposta = CDec(Val(impostaRiga(j)) * -1)
                                impostaRiga(j) = Trim(Str(nImposta))
                            End If
                        End If
                    End If
                Next j
                ' The period bounds are parsed from DataIniziale and DataFinale on every record.
                ' They never change during the scan.
                nGgIni = CInt(Val(Mid(DataIniziale, 1, 2)))
                nMmIni = CInt(Val(Mid(DataIniziale, 4, 2)))
                nAaIni = CInt(Val(Mid(DataIniziale, 7, 4)))
                nGgFin = CInt(Val(Mid(DataFinale, 1, 2)))
                nMmFin = CInt(Val(Mid(DataFinale, 4, 2)))
                nAaFin = CInt(Val(Mid(DataFinale, 7, 4)))
                ' The raw registration date is read as ddmmyyyy with no separators: day from
                ' positions 1-2, month from 3-4, year from 5-8. DataIniziale and DataFinale are
                ' read as dd?mm?yyyy, ten characters with separators.
                nGgDoc = CInt(Val(Mid(lDataRegRaw, 1, 2)))
                nMmDoc = CInt(Val(Mid(lDataRegRaw, 3, 2)))
                nAaDoc = CInt(Val(Mid(lDataRegRaw, 5, 4)))
                nInRange = 0
                ' When scanning by date, DateChecks decides whether a record is admitted. In the
                ' other mode, reached by seeking to lNuDoc, every record from there on is admitted
                ' while its protocol, compared as a number, is not above ldatadocdc.
                If lSerieDoc <> StringTable.GetString2(106) Then
                    ' nInRange is reset to 0 before the call and only the value 1 admits the
                    ' record, so any other result leaves the record out.
                    DateChecks.IsDatePartsInRange(nInRange, nAaDoc, nMmDoc, nGgDoc, nAaIni, nMmIni, nGgIni, nAaFin, nMmFin, nGgFin)
                Else
                    If Val(lProtocollo) <= Val(ldatadocdc) Then nInRange = 1
                End If
                ' Only admitted records reach the totals and rows. Rejected records still advance
                ' the loop through the skip at the end.
                If nInRange = 1 Then
                    lDesConto1 = ""
                    lDesConto2 = ""
                    ' The record's main account is looked up in ThirdCursor2. Its two descriptions
                    ' are padded or cut to exactly 13 and 16 characters, and are shown only in the
                    ' extra row for registers 17 to 20.
                    ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
                    If ApolloAPI.sx_Seek(lConto) <> 0 Then
                        lDesConto1 = ApolloAPI.sx_GetString(StringTable.GetString2(31592)).TrimEnd()
                        lDesConto2 = ApolloAPI.sx_GetString(StringTable.GetString2(31600)).TrimEnd()
                        lDesConto1 = Mid(lDesConto1 & Space(13), 1, 13)
                        lDesConto2 = Mid(lDesConto2 & Space(16), 1, 16)
                    End If
                    ' The main area is selected again before the per-line work, which reads only
                    ' arrays filled earlier from it.
                    ApolloAPI.sx_Select(BatchRunner.Setting144)
                    ' Keeps "dd?mm?" and the last two digits of the year, so a ten-character
                    ' dd?mm?yyyy date becomes the eight-character dd?mm?yy.
                    lDataRegCol = Mid(lDataReg, 1, 6) & Mid(lDataReg, 9, 2)
                    ' The alternative date is raw ddmmyyyy, so positions 7-8 are the last two year
                    ' digits. The result has the same dd?mm?yy shape as the default.
                    If lDataDocAlt <> "" Then lDataRegCol = Mid(lDataDocAlt, 1, 2) & StringTable.GetString2(666) & Mid(lDataDocAlt, 3, 2) & StringTable.GetString2(666) & Mid(lDataDocAlt, 7, 2)
                    ' Only in the three series that build rows are the registration and document
                    ' dates cut to dd?mm?yy. In any other series they are reduced to ddmm, and no
                    ' row uses them.
                    If lserieRegCor = StringTable.GetString2(670910) Or lserieRegCor = StringTable.GetString2(1181418) Or lserieRegCor = StringTable.GetString2(233792) Then
                        oDataReg = Mid(lDataReg, 1, 6) & Mid(lDataReg, 9, 2)
                        lDataDocCol = Mid(lDataDoc, 1, 6) & Mid(lDataDoc, 9, 2)
                    Else
                        lDataReg = Mid(lDataReg, 1, 2) & Mid(lDataReg, 4, 2)
                        lDataDoc = Mid(lDataDoc, 1, 2) & Mid(lDataDoc, 4, 2)
                    End If
                    ' The document amount goes to debit when its sign is entry 64, and to credit
                    ' for any other character, including a blank.
                    If lSegno = StringTable.GetString2(64) Then
                        lTotDare = lTotDare + nImporto
                    Else
                        lTotAvere = lTotAvere + nImporto
                    End If
                    lTotale = lTotale + nImporto
                    ' Each of the nine line slots is checked. A document can therefore add between
                    ' zero and nine detail rows.
                    For n = 1 To 9
                        ' A line whose account is seven spaces is treated as absent: it gets no
                        ' row and adds to no total.
                        If contoRiga(n) <> Space(7) Then
                            lTTCapo = lTTCapo + imponibileRiga(n)
                            lTTPag = CDec(lTTPag + Val(impostaRiga(n)))
                            data_tot_string = Space(15)
                            tot_imponib_string = Space(13)
                            ' These running totals are recomputed after every counted line. The
                            ' last column of each detail row therefore shows cumulative taxable
                            ' plus tax so far, not the line's own amount.
                            data_tot_string = lTTCapo.ToString(StringTable.GetString2(1490), myCulture)
                            tot_imponib_string = lTTPag.ToString(StringTable.GetString2(1490), myCulture)
                            tot_mancato_string = (lTTCapo + lTTPag).ToString(StringTable.GetString2(1490), myCulture)
                            lImponStr = Space(15)
                            lImpostaStr = Space(13)
                            ' The line's taxable amount is formatted on its own for the detail
                            ' row. Only the last column carries cumulative values.
                            lImponStr = imponibileRiga(n).ToString(StringTable.GetString2(1490), myCulture)
                            ' A tax text that reads as zero is shown padded to 13 characters, so
                            ' an exemption description appears in the tax column. impostaRiga is
                            ' then replaced by entry 1580 before the summary sums below read it.
                            If Val(impostaRiga(n)) <> 0 Then
                                lImpostaStr = Val(impostaRiga(n)).ToString(StringTable.GetString2(1490), myCulture)
                            Else
                                lImpostaStr = Mid(impostaRiga(n) & Space(13), 1, 13)
                                impostaRiga(n) = StringTable.GetString2(1580)
                            End If
                            ' Grid rows are only built when lserieRegCor matches one of these
                            ' three entries. For any other series the totals and summary slots
                            ' still accumulate, but the first grid gets only its total and
                            ' signature rows.
                            If lserieRegCor = StringTable.GetString2(670910) Or lserieRegCor = StringTable.GetString2(1181418) Or lserieRegCor = StringTable.GetString2(233792) Then
                                lImportoStr = nImporto.ToString(StringTable.GetString2(1490), myCulture)
                                If lSegno = StringTable.GetString2(64) Then
                                    lImportoCol = lImportoStr & StringTable.GetString2(480) & Space(10)
                                    lDare = lImportoStr
                                    lAvere = ""
                                Else
                                    lImportoCol = Space(10) & lImportoStr & StringTable.GetString2(480)
                                    lDare = ""
                                    lAvere = lImportoStr
                                End If
                                ' Debit and credit are shown once per document, on its first line.
                                ' The document's amount is not repeated on its tax lines.
                                If n <> 1 Then
                                    lImportoCol = Space(26)
                                    lDare = ""
                                    lAvere = ""
                                End If
                            Else
                                lImportoCol = ""
                                lDare = ""
                                lAvere = ""
                            End If
                            ' Codes whose Val is zero keep their raw text as the rate column.
                            ' Numeric codes are rounded to two places and passed to FormatRate, so
                            ' " 22" and "22" display the same way.
                            lAliq = codIvaRiga(n)
                            If Val(codIvaRiga(n)) <> 0 Then
                                lAliq = AppHelpers.FormatRate(CStr(Math.Round(Val(codIvaRiga(n)), 2)))
                            End If
                            nInPeriodo = 0
                            ' For register 24 with the archive option, a line whose reference
                            ' month falls outside the start and end months is still summed
                            ' normally. It is also summed into lTotEsclImp and lTotEsclIva, which
                            ' the summary later subtracts out.
                            DateChecks.IsValueInRange(nInPeriodo, CInt(Val(lMeseRif)), nMmIni, nMmFin)
                            If nInPeriodo = 0 And nRegIVA = 24 And AppState.IsArchiveEnabled Then
                                lTotEsclImp = lTotEsclImp + imponibileRiga(n)
                                lTotEsclIva = CDec(lTotEsclIva + Val(impostaRiga(n)))
                            End If
                            ' This runs after the exclusion check and rewrites lMeseRif in place.
                            ' Later lines of the same document therefore read the rewritten value.
                            ' A month of 13-21 becomes entry 313896 followed by the digit of month
                            ' minus 12, so 15 gives that prefix plus "3". A month of 22 or more
                            ' becomes entry 1181426.
                            If Val(lMeseRif) > 12 And nRegIVA = 24 And AppState.IsArchiveEnabled Then
                                lMeseTmp = Trim(Str(Val(lMeseRif) - 12))
                                If Val(lMeseTmp) > 9 Then
                                    lMeseRif = StringTable.GetString2(1181426)
                                Else
                                    lMeseRif = StringTable.GetString2(313896) & Mid(lMeseTmp, 1, 1)
                                End If
                            End If
                            ' FindRecord looks up the line's own account in the report table, with
                            ' lDesConto receiving the description that the detail rows use. The
                            ' detail area is selected afterwards, and the main area is selected
                            ' again before the skip.
                            ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                            lConto = contoRiga(n)
                            lCodConto = contoRiga(n)
                            RecordLookup.FindRecord(lConto, lCodConto, lDesConto, True)
                            ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                            ' The header-row variables start from the line's values, but the
                            ' header branch below blanks them again before building its row.
                            lImponCol = lImponStr
                            lImpostaCol = lImpostaStr.TrimEnd()
                            If lserieRegCor = StringTable.GetString2(670910) Or lserieRegCor = StringTable.GetString2(1181418) Or lserieRegCor = StringTable.GetString2(233792) Then
                                ' Registers 21 to 24 put the reference month in column 5 and leave
                                ' column 8 empty. The other registers put the line type in column
                                ' 8 instead.
                                If nRegIVA > 20 And nRegIVA < 25 Then
                                    ' The header row goes out only for the first line slot. If
                                    ' slot 1 has a blank account, the document gets detail rows
                                    ' but no header row.
                                    If n = 1 Then
                                        lImponCol = ""
                                        lAliqCol = ""
                                        lImpostaCol = ""
                                        lNoteCol = ""
                                        ' Header row cells: protocol, registration date, document
                                        ' date, number, description cut to 50 characters, month,
                                        ' debit, credit, empty type, blank taxable, rate and tax,
                                        ' document type, lTipo and blank notes. It has no running
                                        ' total.
                                        riga = lProtocollo & StringTable.GetString2(11550) & Mid(lDataRegCol, 1, 8) & StringTable.GetString2(11550) & Mid(lDataDocCol, 1, 8) & StringTable.GetString2(11550) &
                                            lNumDoc & StringTable.GetString2(11550) & Mid(lDescrizione & Space(50), 1, 50).TrimEnd() & StringTable.GetString2(11550) & lMeseRif & StringTable.GetString2(11550) &
                                            lDare & StringTable.GetString2(11550) & lAvere & StringTable.GetString2(11550) & StringTable.GetString2(11550) & lImponCol & StringTable.GetString2(11550) &
                                            lAliqCol & StringTable.GetString2(11550) & lTipoDoc & StringTable.GetString2(11550) & lImpostaCol & StringTable.GetString2(11550) & lTipo & StringTable.GetString2(11550) &
                                            Mid(lNoteCol & Space(25), 1, 25) & StringTable.GetString2(11550)
                                        righe.Add(riga)
                                    End If
                                    ' Detail rows leave the protocol blank so that only the header
                                    ' row shows it. The description is the line's account code
                                    ' plus the description RecordLookup returns.
                                    lDescrizione = contoRiga(n) & StringTable.GetString2(480) & lDesConto
                                    ' With linserisci_tutto_detratto off, detail rows show no
                                    ' description at all.
                                    If linserisci_tutto_detratto = False Then lDescrizione = ""
                                    lImportoCol = Space(26)
                                    lDare = ""
                                    lAvere = ""
                                    lProt = ""
                                    ' Detail row cells: blank protocol, the same dates and number,
                                    ' the line's account description, month, blank debit and
                                    ' credit, then the line's taxable, rate, document type, tax,
                                    ' lTipo, notes cut to 25 characters and the cumulative total.
                                    riga = lProt & StringTable.GetString2(11550) & Mid(lDataRegCol, 1, 8) & StringTable.GetString2(11550) & Mid(lDataDocCol, 1, 8) & StringTable.GetString2(11550) &
                                        lNumDoc & StringTable.GetString2(11550) & Mid(lDescrizione & Space(50), 1, 50).TrimEnd() & StringTable.GetString2(11550) & lMeseRif & StringTable.GetString2(11550) &
                                        lDare & StringTable.GetString2(11550) & lAvere & StringTable.GetString2(11550) & StringTable.GetString2(11550) & lImponStr & StringTable.GetString2(11550) &
                                        lAliq & StringTable.GetString2(11550) & lTipoDoc & StringTable.GetString2(11550) & lImpostaStr & StringTable.GetString2(11550) & lTipo & StringTable.GetString2(11550) &
                                        Mid(noteRiga(n) & Space(25), 1, 25).TrimEnd() & StringTable.GetString2(11550) & tot_mancato_string
                                Else
                                    ' lTipoDes is lTipo alone, or lTipo, entry 480 and lTipo2 when
                                    ' lTipo2 equals entry 70, the same value that feeds subtotal
                                    ' C.
                                    lTipoDes = Trim(lTipo)
                                    If lTipo2 = StringTable.GetString2(70) Then lTipoDes = Trim(lTipo) & StringTable.GetString2(480) & lTipo2
                                    ' Same header and detail pattern as registers 21-24. Here the
                                    ' month reference is not output, column 8 carries the line
                                    ' type, and lTipoDes adds lTipo2 when it equals entry 70.
                                    If n = 1 Then
                                        lImponCol = ""
                                        lAliqCol = ""
                                        lImpostaCol = ""
                                        lNoteCol = ""
                                        riga = lProtocollo & StringTable.GetString2(11550) & Mid(lDataRegCol, 1, 8) & StringTable.GetString2(11550) & Mid(lDataDocCol, 1, 8) & StringTable.GetString2(11550) &
                                            lNumDoc & StringTable.GetString2(11550) & Mid(lDescrizione & Space(50), 1, 50).TrimEnd() & StringTable.GetString2(621042) &
                                            lDare & StringTable.GetString2(11550) & lAvere & StringTable.GetString2(11550) & tipoRiga(n) & StringTable.GetString2(11550) & lImponCol & StringTable.GetString2(11550) &
                                            lAliqCol & StringTable.GetString2(11550) & lTipoDoc & StringTable.GetString2(11550) & lImpostaCol & StringTable.GetString2(11550) & lTipoDes & StringTable.GetString2(11550) &
                                            Mid(lNoteCol & Space(25), 1, 25).TrimEnd() & StringTable.GetString2(11550)
                                        righe.Add(riga)
                                    End If
                                    ' For registers 17 to 20 a second row follows the header:
                                    ' entry 1181434, the 16-character account description, entry
                                    ' 131368 and the 13-character one.
                                    If n = 1 AndAlso (nRegIVA > 16 And nRegIVA < 21) Then
                                        riga = StringTable.GetString2(1181434) & lDesConto2 & StringTable.GetString2(131368) & lDesConto1
                                        righe.Add(riga)
                                    End If
                                    lDescrizione = contoRiga(n) & StringTable.GetString2(480) & lDesConto
                                    If linserisci_tutto_detratto = False Then lDescrizione = ""
                                    lImportoCol = Space(26)
                                    lDare = ""
                                    lAvere = ""
                                    lProt = ""
                                    riga = lProt & StringTable.GetString2(11550) & Mid(lDataRegCol, 1, 8) & StringTable.GetString2(11550) & Mid(lDataDocCol, 1, 8) & StringTable.GetString2(11550) &
                                        lNumDoc & StringTable.GetString2(11550) & Mid(lDescrizione & Space(50), 1, 50).TrimEnd() & StringTable.GetString2(621042) &
                                        lDare & StringTable.GetString2(11550) & lAvere & StringTable.GetString2(11550) & tipoRiga(n) & StringTable.GetString2(11550) & lImponStr & StringTable.GetString2(11550) &
                                        lAliq & StringTable.GetString2(11550) & lTipoDoc & StringTable.GetString2(11550) & lImpostaStr & StringTable.GetString2(11550) & lTipoDes & StringTable.GetString2(11550) &
                                        Mid(noteRiga(n) & Space(25), 1, 25).TrimEnd() & StringTable.GetString2(11550) & tot_mancato_string
                                End If
                                righe.Add(riga)
                            End If
                            ' Each line is summed into one slot per VAT code. The scan stops at
                            ' the first slot holding the same code, or at the first empty slot,
                            ' which it claims. Slots therefore fill contiguously in first-seen
                            ' order. Only slots 1-79 are searched, so after 79 distinct codes a
                            ' new code has no slot and stays out of every summary.
                            For m = 1 To 79
                                ' For example, lines with codes "22", "10" and "22" claim slot 1
                                ' for "22" and slot 2 for "10". The third line adds to slot 1 and
                                ' leaves slot 3 free.
                                If codIvaTot(m) = codIvaRiga(n) Then
                                    totImponibile(m) = totImponibile(m) + imponibileRiga(n)
                                    totImposta(m) = CDec(totImposta(m) + Val(impostaRiga(n)))
                                    ' A line can add to the A or the B subtotal through lTipo, and
                                    ' also to C through lTipo2. The flags mark which slots have
                                    ' anything to print in each subtotal section.
                                    If lTipo = StringTable.GetString2(64) Then
                                        flagA(m) = StringTable.GetString2(106)
                                        totImponibileA(m) = totImponibileA(m) + imponibileRiga(n)
                                        totImpostaA(m) = CDec(totImpostaA(m) + Val(impostaRiga(n)))
                                        haTotA = True
                                    End If
                                    If lTipo = StringTable.GetString2(106) Then
                                        flagB(m) = StringTable.GetString2(106)
                                        totImponibileB(m) = totImponibileB(m) + imponibileRiga(n)
                                        totImpostaB(m) = CDec(totImpostaB(m) + Val(impostaRiga(n)))
                                        haTotB = True
                                    End If
                                    If lTipo2 = StringTable.GetString2(70) Then
                                        flagC(m) = StringTable.GetString2(106)
                                        totImponibileC(m) = totImponibileC(m) + imponibileRiga(n)
                                        totImpostaC(m) = CDec(totImpostaC(m) + Val(impostaRiga(n)))
                                        haTotC = True
                                    End If
                                    Exit For
                                End If
                                ' A slot still holding three spaces is free. It takes this line's
                                ' code, plus the exemption text as its description when the code's
                                ' Val is zero. codIvaRiga is trimmed, so no real code can equal
                                ' this marker.
                                If codIvaTot(m) = Space(3) Then
                                    ' A code whose Val is zero takes the exemption text of the
                                    ' first line that claims the slot. Later lines with the same
                                    ' code do not change it.
                                    If Val(codIvaRiga(n)) = 0 Then
                                        desIvaTot(m) = desEsenzione(n).TrimEnd()
                                    Else
                                        desIvaTot(m) = StringTable.GetString2(480)
                                    End If
                                    codIvaTot(m) = codIvaRiga(n)
                                    totImponibile(m) = totImponibile(m) + imponibileRiga(n)
                                    totImposta(m) = CDec(totImposta(m) + Val(impostaRiga(n)))
                                    If lTipo = StringTable.GetString2(64) Then
                                        flagA(m) = StringTable.GetString2(106)
                                        totImponibileA(m) = totImponibileA(m) + imponibileRiga(n)
                                        totImpostaA(m) = CDec(totImpostaA(m) + Val(impostaRiga(n)))
                                        haTotA = True
                                    End If
                                    If lTipo = StringTable.GetString2(106) Then
                                        flagB(m) = StringTable.GetString2(106)
                                        totImponibileB(m) = totImponibileB(m) + imponibileRiga(n)
                                        totImpostaB(m) = CDec(totImpostaB(m) + Val(impostaRiga(n)))
                                        haTotB = True
                                    End If
                                    If lTipo2 = StringTable.GetString2(70) Then
                                        flagC(m) = StringTable.GetString2(106)
                                        totImponibileC(m) = totImponibileC(m) + imponibileRiga(n)
                                        totImpostaC(m) = CDec(totImpostaC(m) + Val(impostaRiga(n)))
                                        haTotC = True
                                    End If
                                    Exit For
                                End If
                            Next m
                        End If
                    Next n
                End If
                ' The main area is selected again before the skip, because the per-line lookups
                ' left other areas selected.
                ApolloAPI.sx_Select(BatchRunner.Setting144)
                ApolloAPI.sx_Skip(1)
            Loop Until ApolloAPI.sx_Eof() <> 0

            ' All rows collected in righe are added in one call after the scan, so the grid stays
            ' empty until every record has been read.
            df.AddItems(righe, -1)
            ' Footer row of df: debit total, credit total, then cumulative taxable, cumulative tax
            ' and their sum, joined by entries 11550, 386766 and 519852. It shows zeros when
            ' nothing was admitted.
            lDareStr = lTotDare.ToString(StringTable.GetString2(1490), myCulture)
            lAvereStr = lTotAvere.ToString(StringTable.GetString2(1490), myCulture)
            riga = StringTable.GetString2(1295690) & lDareStr & StringTable.GetString2(11550) & lAvereStr & StringTable.GetString2(386766) & data_tot_string & StringTable.GetString2(519852) & tot_imponib_string & StringTable.GetString2(519852) & tot_mancato_string
            nRow = df.AddItem(riga, -1)
            ' The footer row is given the column-header back colour across all 16 columns.
            df.CellBack(nRow, 0, nRow, df.ColumnCount - 1) = df.ColumnHeadersDefaultCellStyle.BackColor
            ' The signature text is three string-table entries, each preceded by ten spaces.
            lFirma = Space(10) & StringTable.GetString2(1295720)
            lFirma = lFirma & Space(10) & StringTable.GetString2(1295844)
            lFirma = lFirma & Space(10) & StringTable.GetString2(1295958)
            ' The same signature text goes into all 14 visible cells, and StyleGridCells is
            ' applied across cells 0-13.
            nRow = df.AddItem(lFirma & StringTable.GetString2(11550) & lFirma & StringTable.GetString2(11550) & lFirma & StringTable.GetString2(11550) & lFirma & StringTable.GetString2(11550) &
                lFirma & StringTable.GetString2(11550) & lFirma & StringTable.GetString2(11550) & lFirma & StringTable.GetString2(11550) & lFirma & StringTable.GetString2(11550) &
                lFirma & StringTable.GetString2(11550) & lFirma & StringTable.GetString2(11550) & lFirma & StringTable.GetString2(11550) & lFirma & StringTable.GetString2(11550) &
                lFirma & StringTable.GetString2(11550) & lFirma, -1)
            AppHelpers.StyleGridCells(df, nRow, 0, nRow, 13, Nothing, Nothing, DataGridViewContentAlignment.NotSet)

            ' dg is set up like df, except for eight columns, grid style 0 and no fixed rows. Its
            ' columns are also not sortable.
            With dg
                .IsOnHeaderClick_AvvisoRiordina = True
                .ColumnHeadersHeight = 34
                .RowTemplate.Height = 34
                .DefaultCellStyle.Font = New Font(StringTable.GetString2(26250), fsize, FontStyle.Regular)
                .ColumnHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), fsize)
                .RowHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), fsize)
                .GridColor = Color.LightGray
                .SetGridStyle = 0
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
                .ColumnCount = 8
                .RowCount = 1

                .ClearMergeCells(-1)

                .ReadOnly = True
                .BorderStyle = BorderStyle.FixedSingle
                .ScrollBars = ScrollBars.Both
                .AllowUserToAddRows = False
                .AllowUserToDeleteRows = False
                .AutoSize = False
                .RowCount = 0
                .FixedRows = 0
                .FixedCols = 0
                .ColumnHeadersDefaultCellStyle.BackColor = Color.WhiteSmoke

                For Each c As DataGridViewColumn In .Columns
                    c.SortMode = DataGridViewColumnSortMode.NotSortable
                Next

                ' Only the first five widths are set. Columns 5 to 7 keep the control's default
                ' width.
                .ColWidth(0) = 400
                .ColWidth(1) = 100
                .ColWidth(2) = 100
                .ColWidth(3) = 100
                .ColWidth(4) = 100
            End With

            ' lPref stays empty for the whole method. It is prepended to most dg rows and adds
            ' nothing to them.
            lPref = ""
            riga = lPref & StringTable.GetString2(1296094)
            ' The heading of the per-rate section shades cells 0 to 3, matching the four cells of
            ' its data rows.
            nRow = dg.AddItem(riga, -1)
            dg.CellBack(nRow, 0, nRow, 3) = Color.LightGray
            nSommaImp = 0
            nSommaIva = 0
            ' First section: one row per slot whose code has a Val above zero, in slot order, with
            ' its totals summed into nSommaImp and nSommaIva.
            For k = 1 To 79
                ' Slots are contiguous, so the first free slot ends the list.
                If codIvaTot(k) = Space(3) Then
                    Exit For
                End If
                ' The first section lists only codes whose Val is above zero, that is rates, with
                ' taxable and tax.
                If Val(codIvaTot(k)) > 0 Then
                    lDesIva = StringTable.GetString2(1458)
                    lImpStr = Space(15)
                    lIvaStr = Space(15)
                    lImpStr = totImponibile(k).ToString(StringTable.GetString2(1490), myCulture)
                    lIvaStr = totImposta(k).ToString(StringTable.GetString2(1490), myCulture)
                    nSommaImp = nSommaImp + totImponibile(k)
                    nSommaIva = nSommaIva + totImposta(k)
                    lAliq = AppHelpers.FormatRate(CStr(Math.Round(Val(codIvaTot(k)), 2)))
                    ' Row cells: empty description, taxable, formatted rate and tax.
                    riga = lPref & StringTable.GetString2(11550) & lImpStr & StringTable.GetString2(11550) & lAliq & StringTable.GetString2(11550) & lIvaStr
                    dg.AddItem(riga, -1)
                End If
            Next k
            lTotImpStr = Space(15)
            lTotIvaStr = Space(15)
            lTotImpStr = nSommaImp.ToString(StringTable.GetString2(1490), myCulture)
            lTotIvaStr = nSommaIva.ToString(StringTable.GetString2(1490), myCulture)
            ' Section total: entry 1190506, taxable sum, entry 386766 and tax sum. The label cell
            ' is right-aligned and cells 1 to 3 are shaded.
            riga = lPref & StringTable.GetString2(1190506) & lTotImpStr & StringTable.GetString2(386766) & lTotIvaStr
            nRow = dg.AddItem(riga, -1)
            dg.CellBack(nRow, 1, nRow, 3) = Color.LightGray
            dg.CellAlign(nRow, 0, nRow, 0) = DataGridViewContentAlignment.MiddleRight
            ' Blank rows from entry 480 separate the sections. Two follow the second section and
            ' one follows each other section.
            dg.AddItem(StringTable.GetString2(480), -1)

            ' The three sections that follow share one pattern: heading shaded over cells 0 to 2,
            ' one row per matching slot with taxable and raw code, and a total row showing only
            ' taxable.
            riga = lPref & StringTable.GetString2(1296174)
            nRow = dg.AddItem(riga, -1)
            dg.CellBack(nRow, 0, nRow, 2) = Color.LightGray
            nSommaImp = 0
            nSommaIva = 0
            For k = 1 To 79
                If codIvaTot(k) = Space(3) Then
                    Exit For
                End If
                ' Padding the trimmed code guarantees one character even for an empty code, so the
                ' first-character tests below never read past the end.
                lIniziale = Mid(Trim(codIvaTot(k)) & Space(3), 1, 1)
                ' Codes whose Val is zero are split by first character: entry 70 or 360 here, then
                ' 330, then 342. Tax is summed for these sections but only taxable is printed. A
                ' code starting with anything else appears only in the full per-code list.
                If Val(codIvaTot(k)) = 0 And (lIniziale = StringTable.GetString2(70) Or lIniziale = StringTable.GetString2(360)) Then
                    lDesIva = StringTable.GetString2(480) & desIvaTot(k)
                    lImpStr = Space(15)
                    lIvaStr = Space(15)
                    lImpStr = totImponibile(k).ToString(StringTable.GetString2(1490), myCulture)
                    lIvaStr = totImposta(k).ToString(StringTable.GetString2(1490), myCulture)
                    nSommaImp = nSommaImp + totImponibile(k)
                    nSommaIva = nSommaIva + totImposta(k)
                    ' This row ends with an extra entry 11550 after the code. The rows of the next
                    ' two sections do not.
                    riga = lPref & StringTable.GetString2(11550) & lImpStr & StringTable.GetString2(11550) & codIvaTot(k) & StringTable.GetString2(11550)
                    dg.AddItem(riga, -1)
                End If
            Next k
            lTotImpStr = Space(15)
            lTotIvaStr = Space(15)
            lTotImpStr = nSommaImp.ToString(StringTable.GetString2(1490), myCulture)
            lTotIvaStr = nSommaIva.ToString(StringTable.GetString2(1490), myCulture)
            riga = lPref & StringTable.GetString2(1190506) & lTotImpStr
            nRow = dg.AddItem(riga, -1)
            dg.CellBack(nRow, 1, nRow, 2) = Color.LightGray
            dg.CellAlign(nRow, 0, nRow, 0) = DataGridViewContentAlignment.MiddleRight
            dg.AddItem(StringTable.GetString2(480), -1)
            dg.AddItem(StringTable.GetString2(480), -1)

            riga = lPref & StringTable.GetString2(1296272)
            nRow = dg.AddItem(riga, -1)
            dg.CellBack(nRow, 0, nRow, 2) = Color.LightGray
            nSommaImp = 0
            nSommaIva = 0
            For k = 1 To 79
                If codIvaTot(k) = Space(3) Then
                    Exit For
                End If
                lIniziale = Mid(Trim(codIvaTot(k)) & Space(3), 1, 1)
                If Val(codIvaTot(k)) = 0 And lIniziale = StringTable.GetString2(330) Then
                    lDesIva = StringTable.GetString2(480) & desIvaTot(k)
                    lImpStr = Space(15)
                    lIvaStr = Space(15)
                    lImpStr = totImponibile(k).ToString(StringTable.GetString2(1490), myCulture)
                    lIvaStr = totImposta(k).ToString(StringTable.GetString2(1490), myCulture)
                    nSommaImp = nSommaImp + totImponibile(k)
                    nSommaIva = nSommaIva + totImposta(k)
                    riga = lPref & StringTable.GetString2(11550) & lImpStr & StringTable.GetString2(11550) & codIvaTot(k)
                    dg.AddItem(riga, -1)
                End If
            Next k
            lTotImpStr = Space(15)
            lTotIvaStr = Space(15)
            lTotImpStr = nSommaImp.ToString(StringTable.GetString2(1490), myCulture)
            lTotIvaStr = nSommaIva.ToString(StringTable.GetString2(1490), myCulture)
            riga = lPref & StringTable.GetString2(1190506) & lTotImpStr
            nRow = dg.AddItem(riga, -1)
            dg.CellBack(nRow, 1, nRow, 2) = Color.LightGray
            dg.CellAlign(nRow, 0, nRow, 0) = DataGridViewContentAlignment.MiddleRight
            dg.AddItem(StringTable.GetString2(480), -1)

            riga = lPref & StringTable.GetString2(1296378)
            nRow = dg.AddItem(riga, -1)
            dg.CellBack(nRow, 0, nRow, 2) = Color.LightGray
            nSommaImp = 0
            nSommaIva = 0
            For k = 1 To 79
                If codIvaTot(k) = Space(3) Then
                    Exit For
                End If
                lIniziale = Mid(Trim(codIvaTot(k)) & Space(3), 1, 1)
                If Val(codIvaTot(k)) = 0 And lIniziale = StringTable.GetString2(342) Then
                    lDesIva = StringTable.GetString2(480) & desIvaTot(k)
                    lImpStr = Space(15)
                    lIvaStr = Space(15)
                    lImpStr = totImponibile(k).ToString(StringTable.GetString2(1490), myCulture)
                    lIvaStr = totImposta(k).ToString(StringTable.GetString2(1490), myCulture)
                    nSommaImp = nSommaImp + totImponibile(k)
                    nSommaIva = nSommaIva + totImposta(k)
                    riga = lPref & StringTable.GetString2(11550) & lImpStr & StringTable.GetString2(11550) & codIvaTot(k)
                    dg.AddItem(riga, -1)
                End If
            Next k
            ' Here the totals are formatted without the Space pre-assignment used above. The
            ' printed result is the same.
            lTotImpStr = nSommaImp.ToString(StringTable.GetString2(1490), myCulture)
            lTotIvaStr = nSommaIva.ToString(StringTable.GetString2(1490), myCulture)
            riga = lPref & StringTable.GetString2(1190506) & lTotImpStr
            nRow = dg.AddItem(riga, -1)
            dg.CellBack(nRow, 1, nRow, 2) = Color.LightGray
            dg.CellAlign(nRow, 0, nRow, 0) = DataGridViewContentAlignment.MiddleRight

            ' Title entry 1193186 is repeated in seven cells and styled across cells 0 to 6.
            lTitolo = StringTable.GetString2(1193186)
            riga = lPref & lTitolo & StringTable.GetString2(11550) & lTitolo & StringTable.GetString2(11550) & lTitolo & StringTable.GetString2(11550) & lTitolo & StringTable.GetString2(11550) &
                lTitolo & StringTable.GetString2(11550) & lTitolo & StringTable.GetString2(11550) & lTitolo
            nRow = dg.AddItem(riga, -1)
            AppHelpers.StyleGridCells(dg, nRow, 0, nRow, 6, Nothing, Nothing, DataGridViewContentAlignment.NotSet)
            dg.AddItem(StringTable.GetString2(480), -1)

            ' The A, B and C subtotal sections appear only when at least one line fed them, and
            ' each lists only slots flagged for it.
            If haTotA Then
                dg.AddItem(StringTable.GetString2(480), -1)
                riga = lPref & StringTable.GetString2(1296462)
                nRow = dg.AddItem(riga, -1)
                dg.CellBack(nRow, 0, nRow, 3) = Color.LightGray
                nSommaImp = 0
                nSommaIva = 0
                For k = 1 To 79
                    If codIvaTot(k) = Space(3) Then
                        Exit For
                    End If
                    ' lDesIva is entry 1458 for numeric codes, or entry 480 followed by the slot's
                    ' exemption text otherwise. It is computed for every slot but used only in
                    ' flagged rows.
                    If Val(codIvaTot(k)) > 0 Then
                        lDesIva = StringTable.GetString2(1458)
                    Else
                        lDesIva = StringTable.GetString2(480) & desIvaTot(k)
                    End If
                    If flagA(k) = StringTable.GetString2(106) Then
                        lImpStr = totImponibileA(k).ToString(StringTable.GetString2(1490), myCulture)
                        lIvaStr = totImpostaA(k).ToString(StringTable.GetString2(1490), myCulture)
                        nSommaImp = nSommaImp + totImponibileA(k)
                        nSommaIva = nSommaIva + totImpostaA(k)
                        lAliq = codIvaTot(k)
                        If Val(codIvaTot(k)) <> 0 Then
                            lAliq = AppHelpers.FormatRate(CStr(Math.Round(Val(codIvaTot(k)), 2)))
                        End If
                        ' Row cells: entry 1206532, rate or code and description in the first
                        ' cell, then taxable, rate and tax for this subtotal only.
                        riga = lPref & StringTable.GetString2(1206532) & lAliq & lDesIva & StringTable.GetString2(11550) & lImpStr & StringTable.GetString2(11550) & lAliq & StringTable.GetString2(11550) & lIvaStr
                        dg.AddItem(riga, -1)
                    End If
                Next k
                lTotImpStr = nSommaImp.ToString(StringTable.GetString2(1490), myCulture)
                lTotIvaStr = nSommaIva.ToString(StringTable.GetString2(1490), myCulture)
                riga = lPref & StringTable.GetString2(1190506) & lTotImpStr & StringTable.GetString2(386766) & lTotIvaStr
                nRow = dg.AddItem(riga, -1)
                dg.CellBack(nRow, 1, nRow, 3) = Color.LightGray
                dg.CellAlign(nRow, 0, nRow, 0) = DataGridViewContentAlignment.MiddleRight
                dg.AddItem(StringTable.GetString2(480), -1)
            End If

            ' Subtotal B is fed only by lines whose lTipo is entry 106, so one line can appear in
            ' A or B but never in both.
            If haTotB Then
                dg.AddItem(StringTable.GetString2(480), -1)
                riga = lPref & StringTable.GetString2(1296594)
                nRow = dg.AddItem(riga, -1)
                dg.CellBack(nRow, 0, nRow, 3) = Color.LightGray
                nSommaImp = 0
                nSommaIva = 0
                For k = 1 To 79
                    If codIvaTot(k) = Space(3) Then
                        Exit For
                    End If
                    If Val(codIvaTot(k)) > 0 Then
                        lDesIva = StringTable.GetString2(1458)
                    Else
                        lDesIva = StringTable.GetString2(480) & desIvaTot(k)
                    End If
                    If flagB(k) = StringTable.GetString2(106) Then
                        lImpStr = totImponibileB(k).ToString(StringTable.GetString2(1490), myCulture)
                        lIvaStr = totImpostaB(k).ToString(StringTable.GetString2(1490), myCulture)
                        nSommaImp = nSommaImp + totImponibileB(k)
                        nSommaIva = nSommaIva + totImpostaB(k)
                        lAliq = codIvaTot(k)
                        If Val(codIvaTot(k)) <> 0 Then
                            lAliq = AppHelpers.FormatRate(CStr(Math.Round(Val(codIvaTot(k)), 2)))
                        End If
                        riga = lPref & StringTable.GetString2(1206532) & lAliq & lDesIva & StringTable.GetString2(11550) & lImpStr & StringTable.GetString2(11550) & lAliq & StringTable.GetString2(11550) & lIvaStr
                        dg.AddItem(riga, -1)
                    End If
                Next k
                lTotImpStr = nSommaImp.ToString(StringTable.GetString2(1490), myCulture)
                lTotIvaStr = nSommaIva.ToString(StringTable.GetString2(1490), myCulture)
                riga = lPref & StringTable.GetString2(1190506) & lTotImpStr & StringTable.GetString2(386766) & lTotIvaStr
                nRow = dg.AddItem(riga, -1)
                dg.CellBack(nRow, 1, nRow, 3) = Color.LightGray
                dg.CellAlign(nRow, 0, nRow, 0) = DataGridViewContentAlignment.MiddleRight
                dg.AddItem(StringTable.GetString2(480), -1)
            End If

            ' Subtotal C depends on lTipo2 alone. Its lines can also appear in A or B.
            If haTotC Then
                dg.AddItem(StringTable.GetString2(480), -1)
                riga = lPref & StringTable.GetString2(1296714)
                nRow = dg.AddItem(riga, -1)
                dg.CellBack(nRow, 0, nRow, 3) = Color.LightGray
                nSommaImp = 0
                nSommaIva = 0
                For k = 1 To 79
                    If codIvaTot(k) = Space(3) Then
                        Exit For
                    End If
                    If Val(codIvaTot(k)) > 0 Then
                        lDesIva = StringTable.GetString2(1458)
                    Else
                        lDesIva = StringTable.GetString2(480) & desIvaTot(k)
                    End If
                    If flagC(k) = StringTable.GetString2(106) Then
                        lImpStr = totImponibileC(k).ToString(StringTable.GetString2(1490), myCulture)
                        lIvaStr = totImpostaC(k).ToString(StringTable.GetString2(1490), myCulture)
                        nSommaImp = nSommaImp + totImponibileC(k)
                        nSommaIva = nSommaIva + totImpostaC(k)
                        lAliq = codIvaTot(k)
                        If Val(codIvaTot(k)) <> 0 Then
                            lAliq = AppHelpers.FormatRate(CStr(Math.Round(Val(codIvaTot(k)), 2)))
                        End If
                        riga = lPref & StringTable.GetString2(1206532) & lAliq & lDesIva & StringTable.GetString2(11550) & lImpStr & StringTable.GetString2(11550) & lAliq & StringTable.GetString2(11550) & lIvaStr
                        dg.AddItem(riga, -1)
                    End If
                Next k
                lTotImpStr = nSommaImp.ToString(StringTable.GetString2(1490), myCulture)
                lTotIvaStr = nSommaIva.ToString(StringTable.GetString2(1490), myCulture)
                riga = lPref & StringTable.GetString2(1190506) & lTotImpStr & StringTable.GetString2(386766) & lTotIvaStr
                nRow = dg.AddItem(riga, -1)
                dg.CellBack(nRow, 1, nRow, 3) = Color.LightGray
                dg.CellAlign(nRow, 0, nRow, 0) = DataGridViewContentAlignment.MiddleRight
                dg.AddItem(StringTable.GetString2(480), -1)
            End If

            ' lMostraPro chooses between the pro-rata heading, which is printed for both registers
            ' of a pair, and the per-code list with its excluded-lines block.
            lMostraPro = False
            ' Each register pair, 17/21, 18/22, 19/23 and 20/24, is gated by its own AppState
            ' flag. When this heading is shown, the per-code list and the excluded-lines block
            ' further down are not.
            If AppState.IsMultiSelect And (nRegIVA = 17 Or nRegIVA = 21) Then lMostraPro = True
            If AppState.IsSearchEnabled And (nRegIVA = 18 Or nRegIVA = 22) Then lMostraPro = True
            If AppState.AllowDelete And (nRegIVA = 19 Or nRegIVA = 23) Then lMostraPro = True
            If AppState.AllowCreate And (nRegIVA = 20 Or nRegIVA = 24) Then lMostraPro = True
            If lMostraPro Then
                riga = lPref & StringTable.GetString2(1296830)
                nRow = dg.AddItem(riga, -1)
                dg.CellBack(nRow, 0, nRow, 0) = Color.LightGray
                lCalcPro = False
                ' The pro-rata table itself is computed only for the second register of each pair,
                ' 21-24.
                If AppState.IsMultiSelect And nRegIVA = 21 Then lCalcPro = True
                If AppState.IsSearchEnabled And nRegIVA = 22 Then lCalcPro = True
                If AppState.AllowDelete And nRegIVA = 23 Then lCalcPro = True
                If AppState.AllowCreate And nRegIVA = 24 Then lCalcPro = True
                If lCalcPro Then
                    ' The table opened here is ordered by tag 30080. ReportDateColumnArea is
                    ' selected again before each seek because rows are added between seeks.
                    BatchRunner.OpenReportDateColumnTable("", True)
                    ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
                    dg.AddItem(StringTable.GetString2(480), -1)
                    lTitolo = StringTable.GetString2(1296904)
                    riga = lPref & lTitolo & StringTable.GetString2(11550) & lTitolo & StringTable.GetString2(11550) & lTitolo
                    nRow = dg.AddItem(riga, -1)
                    AppHelpers.StyleGridCells(dg, nRow, 0, nRow, 2, Nothing, Nothing, DataGridViewContentAlignment.NotSet)
                    dg.CellBack(nRow, 0, nRow, 2) = Color.LightGray
                    ' Entry 1297030 is a column-caption row, shaded with the column-header back
                    ' colour across every dg column.
                    riga = StringTable.GetString2(1297030)
                    dg.AddItem(riga, -1)
                    dg.CellBack(dg.RowCount - 1, 0, dg.RowCount - 1, dg.ColumnCount - 1) = dg.ColumnHeadersDefaultCellStyle.BackColor
                    nSommaImp = 0
                    nSommaIva = 0
                    nTotInd = 0
                    nInd = 0
                    nDet = 0
                    nTotDet = 0
                    nTotBase = 0
                    For k = 1 To 79
                        If codIvaTot(k) = Space(3) Then
                            Exit For
                        End If
                        ' A code that trims to empty still yields one character, a space, so the
                        ' first-character test stays in range.
                        lIniz2 = Mid(Trim(codIvaTot(k)) & Space(6), 1, 1)
                        ' Only codes with Val of zero whose first character is entry 46 take part
                        ' in the pro-rata table.
                        If Val(codIvaTot(k)) = 0 And lIniz2 = StringTable.GetString2(46) Then
                            lCodice = Trim(codIvaTot(k))
                            ApolloAPI.sx_Select(BatchRunner.ReportDateColumnArea)
                            lPercInd = ""
                            lPercDet = ""
                            lDesCod = ""
                            ' The table supplies, for each code, its non-deductible and deductible
                            ' percentages and a description. A found code whose fields are blank
                            ' also gives Val zero.
                            If ApolloAPI.sx_Seek(lCodice) <> 0 Then
                                lPercInd = ApolloAPI.sx_GetString(StringTable.GetString2(30584)).Trim()
                                lPercDet = ApolloAPI.sx_GetString(StringTable.GetString2(30608)).Trim()
                                lDesCod = ApolloAPI.sx_GetString(StringTable.GetString2(30632)).Trim()
                            Else
                                ' When the code is missing from the table, lPercInd falls back to
                                ' entry 30804 and lPercDet stays empty. Val then reads the empty
                                ' value as zero deductible.
                                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(30654) & lCodice & StringTable.GetString2(30744), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                                lPercInd = StringTable.GetString2(30804)
                            End If
                            ' Deductible and non-deductible parts are computed separately from the
                            ' same base and each is rounded to two places. For example, base 1000
                            ' at 40 and 60 gives 400.00 and 600.00. Math.Round uses
                            ' round-half-to-even by default, so the two parts need not add up
                            ' exactly to the base.
                            nDet = CDec(Math.Round(totImponibile(k) * (Val(lPercDet) / 100), 2))
                            nInd = CDec(Math.Round(totImponibile(k) * (Val(lPercInd) / 100), 2))
                            totImposta(k) = nDet
                            nTotInd = nTotInd + nInd
                            nTotDet = nTotDet + nDet
                            nTotBase = nTotBase + totImponibile(k)
                            ' Row cells: code, description, deductible and non-deductible
                            ' percentages each followed by entry 1286964, then base, deductible
                            ' amount and non-deductible amount.
                            riga = lCodice & StringTable.GetString2(11550) & lDesCod & StringTable.GetString2(11550) & lPercDet & StringTable.GetString2(1286964) & lPercInd & StringTable.GetString2(1286964) &
                                totImponibile(k).ToString(StringTable.GetString2(1490), myCulture) & StringTable.GetString2(11550) & nDet.ToString(StringTable.GetString2(1490), myCulture) & StringTable.GetString2(11550) &
                                nInd.ToString(StringTable.GetString2(1490), myCulture)
                            dg.AddItem(riga, -1)
                        End If
                    Next k
                    ' sx_Close closes the pro-rata table. The areas opened earlier stay open until
                    ' the final CloseAll.
                    ApolloAPI.sx_Close()
                    ' The totals row sums base, deductible and non-deductible over the listed
                    ' codes only, and is shaded like the caption row.
                    riga = StringTable.GetString2(202552) & nTotBase.ToString(StringTable.GetString2(1490), myCulture) & StringTable.GetString2(11550) & nTotDet.ToString(StringTable.GetString2(1490), myCulture) &
                        StringTable.GetString2(11550) & nTotInd.ToString(StringTable.GetString2(1490), myCulture)
                    dg.AddItem(riga, -1)
                    dg.CellBack(dg.RowCount - 1, 0, dg.RowCount - 1, dg.ColumnCount - 1) = dg.ColumnHeadersDefaultCellStyle.BackColor
                    dg.AddItem(StringTable.GetString2(480), -1)
                End If
            Else
                ' This branch lists every used slot, whatever its code, under a heading that
                ' includes the requested date range.
                dg.ColAlignment(1) = DataGridViewContentAlignment.MiddleRight
                dg.ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
                dg.ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
                dg.AddItem(StringTable.GetString2(480), -1)
                ' The heading joins entry 1297304, 34 spaces, the date phrase in listr and entry
                ' 1297364 in the first cell.
                riga = lPref & StringTable.GetString2(1297304) & Space(34) & listr & StringTable.GetString2(1297364)
                nRow = dg.AddItem(riga, -1)
                dg.CellBack(nRow, 0, nRow, 3) = Color.LightGray
                nSommaImp = 0
                nSommaIva = 0
                For k = 1 To 79
                    If codIvaTot(k) = Space(3) Then
                        Exit For
                    End If
                    If Val(codIvaTot(k)) > 0 Then
                        lDesIva = StringTable.GetString2(1458)
                    Else
                        lDesIva = StringTable.GetString2(480) & desIvaTot(k)
                    End If
                    ' Every used slot is listed, numeric or not, so nSommaImp and nSommaIva here
                    ' are the totals of all counted lines.
                    lImpStr = totImponibile(k).ToString(StringTable.GetString2(1490), myCulture)
                    lIvaStr = totImposta(k).ToString(StringTable.GetString2(1490), myCulture)
                    nSommaImp = nSommaImp + totImponibile(k)
                    nSommaIva = nSommaIva + totImposta(k)
                    lAliq = codIvaTot(k)
                    If Val(codIvaTot(k)) <> 0 Then
                        lAliq = AppHelpers.FormatRate(CStr(Math.Round(Val(codIvaTot(k)), 2)))
                    End If
                    riga = lPref & StringTable.GetString2(1206532) & lAliq & lDesIva & StringTable.GetString2(11550) & lImpStr & StringTable.GetString2(11550) & lAliq & StringTable.GetString2(11550) & lIvaStr
                    dg.AddItem(riga, -1)
                Next k
                lTotImpStr = nSommaImp.ToString(StringTable.GetString2(1490), myCulture)
                lTotIvaStr = nSommaIva.ToString(StringTable.GetString2(1490), myCulture)
                riga = lPref & StringTable.GetString2(1190506) & lTotImpStr & StringTable.GetString2(386766) & lTotIvaStr
                nRow = dg.AddItem(riga, -1)
                dg.CellBack(nRow, 1, nRow, 3) = Color.LightGray
                dg.CellAlign(nRow, 0, nRow, 0) = DataGridViewContentAlignment.MiddleRight
                dg.AddItem(StringTable.GetString2(480), -1)
                ' The excluded-lines block appears only when something was excluded, which only
                ' register 24 with the archive option can produce.
                If lTotEsclImp <> 0 Or lTotEsclIva <> 0 Then
                    dg.AddItem(StringTable.GetString2(480), -1)
                    riga = lPref & StringTable.GetString2(1297410)
                    nRow = dg.AddItem(riga, -1)
                    dg.CellBack(nRow, 0, nRow, 3) = Color.LightGray
                    lTotImpStr = Space(15)
                    lTotIvaStr = Space(15)
                    lTotImpStr = lTotEsclImp.ToString(StringTable.GetString2(1490), myCulture)
                    lTotIvaStr = lTotEsclIva.ToString(StringTable.GetString2(1490), myCulture)
                    ' The excluded row shows the excluded taxable and tax. The net row that
                    ' follows subtracts them from this section's totals.
                    riga = StringTable.GetString2(1297502) & lTotImpStr & StringTable.GetString2(386766) & lTotIvaStr
                    nRow = dg.AddItem(riga, -1)
                    dg.CellBack(nRow, 0, nRow, 3) = Color.LightGray
                    dg.CellAlign(nRow, 0, nRow, 0) = DataGridViewContentAlignment.MiddleRight
                    ' Net equals the full total minus the excluded part. For example, 1000 taxable
                    ' with 200 excluded prints 800.
                    lTotImpStr = (nSommaImp - lTotEsclImp).ToString(StringTable.GetString2(1490), myCulture)
                    lTotIvaStr = (nSommaIva - lTotEsclIva).ToString(StringTable.GetString2(1490), myCulture)
                    riga = lPref & StringTable.GetString2(1297548) & lTotImpStr & StringTable.GetString2(386766) & lTotIvaStr
                    nRow = dg.AddItem(riga, -1)
                    dg.CellBack(nRow, 0, nRow, 3) = Color.LightGray
                    dg.CellAlign(nRow, 0, nRow, 0) = DataGridViewContentAlignment.MiddleRight
                End If
                ' CloseAll ends this branch. The notes batch below opens its own area afterwards,
                ' and the final CloseAll closes it.
                ApolloAPI.sx_CloseAll()
            End If

            ' nIntest is 0 until a pass prints its heading, so each note section gets at most one
            ' heading and its closing row only when it printed something.
            nIntest = 0
            ' RecCount, SetOrder and the seeks below act on the area RunNotesBatch leaves
            ' selected. An empty notes area skips both passes.
            BatchRunner.RunNotesBatch("", True)
            If ApolloAPI.sx_RecCount() > 0 Then
                ' Notes are keyed by register number minus 16 in format 498, so register 21 looks
                ' up key 5.
                lChiave = (nRegIVA - 16).ToString(StringTable.GetString2(498))
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
                If ApolloAPI.sx_Seek(lChiave) <> 0 Then
                    ' First pass: only in-range notes of this register whose type is entry 259258
                    ' are listed. Their description fills five cells and the amount the sixth.
                    Do Until ApolloAPI.sx_Eof() <> 0
                        ' Note dates are trimmed, then split as dd?mm?yyyy for the same range
                        ' check used on register records.
                        lDataRegRaw = ApolloAPI.sx_GetString(StringTable.GetString2(258972)).Trim()
                        nInRange = 0
                        nGgIni = CInt(Val(Mid(DataIniziale, 1, 2)))
                        nMmIni = CInt(Val(Mid(DataIniziale, 4, 2)))
                        nAaIni = CInt(Val(Mid(DataIniziale, 7, 4)))
                        nGgFin = CInt(Val(Mid(DataFinale, 1, 2)))
                        nMmFin = CInt(Val(Mid(DataFinale, 4, 2)))
                        nAaFin = CInt(Val(Mid(DataFinale, 7, 4)))
                        nGgDoc = CInt(Val(Mid(lDataRegRaw, 1, 2)))
                        ' Note dates carry separators, so month and year come from positions 4-5
                        ' and 7-10, unlike the ddmmyyyy register records.
                        nMmDoc = CInt(Val(Mid(lDataRegRaw, 4, 2)))
                        nAaDoc = CInt(Val(Mid(lDataRegRaw, 7, 4)))
                        DateChecks.IsDatePartsInRange(nInRange, nAaDoc, nMmDoc, nGgDoc, nAaIni, nMmIni, nGgIni, nAaFin, nMmFin, nGgFin)
                        If nInRange <> 0 Then
                            lRegN = ApolloAPI.sx_GetString(StringTable.GetString2(29664))
                            lTipoN = ApolloAPI.sx_GetString(StringTable.GetString2(240000))
                            lDataN = ApolloAPI.sx_GetString(StringTable.GetString2(258990))
                            ' Amounts are rounded to two places when read. Quantity and the two
                            ' values are read here too but are printed only by the second pass.
                            nImportoN = CDec(Math.Round(ApolloAPI.sx_GetDouble(StringTable.GetString2(259002)), 2))
                            lDesN = ApolloAPI.sx_GetString(StringTable.GetString2(79066))
                            nQta = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(259020)))
                            nValA = CDec(Math.Round(ApolloAPI.sx_GetDouble(StringTable.GetString2(259030)), 2))
                            nValB = CDec(Math.Round(ApolloAPI.sx_GetDouble(StringTable.GetString2(259046)), 2))
                            ' A note of this register with another type is simply skipped. Only a
                            ' different register number stops the scan.
                            If Val(lRegN) = nRegIVA - 16 And lTipoN = StringTable.GetString2(259258) Then
                                If nIntest = 0 Then
                                    lTitolo = StringTable.GetString2(1297602)
                                    riga = lTitolo & StringTable.GetString2(11550) & lTitolo & StringTable.GetString2(11550) & lTitolo & StringTable.GetString2(11550) & lTitolo & StringTable.GetString2(11550) &
                                        lTitolo & StringTable.GetString2(1297646)
                                    ' The heading title is repeated across five cells, ends with
                                    ' entry 1297646 and is shaded over cells 0 to 5.
                                    nRow = dg.AddItem(riga, -1)
                                    AppHelpers.StyleGridCells(dg, nRow, 0, nRow, 4, Nothing, Nothing, DataGridViewContentAlignment.NotSet)
                                    dg.CellBack(nRow, 0, nRow, 5) = Color.LightGray
                                    nIntest = 1
                                End If
                                lImpNStr = Space(15)
                                ' A zero amount leaves 15 spaces instead of a formatted zero.
                                If nImportoN <> 0 Then lImpNStr = nImportoN.ToString(StringTable.GetString2(1490), myCulture)
                                riga = lDesN & StringTable.GetString2(11550) & lDesN & StringTable.GetString2(11550) & lDesN & StringTable.GetString2(11550) & lDesN & StringTable.GetString2(11550) &
                                    lDesN & StringTable.GetString2(11550) & lImpNStr
                                nRow = dg.AddItem(riga, -1)
                                ' Cells 0 to 4 of each note row are styled together, and the
                                ' amount cell is right-aligned.
                                AppHelpers.StyleGridCells(dg, nRow, 0, nRow, 4, Nothing, Nothing, DataGridViewContentAlignment.NotSet)
                                dg.CellAlign(nRow, 5, nRow, 5) = DataGridViewContentAlignment.MiddleRight
                            Else
                                ' The scan relies on the index grouping notes by register. It
                                ' stops at the first in-range record of another register. Records
                                ' outside the date range skip this test, so the scan goes on past
                                ' them.
                                If Val(lRegN) <> nRegIVA - 16 Then
                                    Exit Do
                                End If
                            End If
                        End If
                        ApolloAPI.sx_Skip(1)
                    Loop
                    ' A closing row, entry 1297666 shaded over cells 0 to 5, follows the first
                    ' pass only when it printed a heading.
                    If nIntest = 1 Then
                        riga = StringTable.GetString2(1297666)
                        nRow = dg.AddItem(riga, -1)
                        dg.CellBack(nRow, 0, nRow, 5) = Color.LightGray
                    End If
                End If
                ' The second pass restarts from the top and seeks again with the same key, because
                ' the first pass left the area wherever its scan stopped.
                nIntest = 0
                ApolloAPI.sx_GoTop()
                lChiave = (nRegIVA - 16).ToString(StringTable.GetString2(498))
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
                If ApolloAPI.sx_Seek(lChiave) <> 0 Then
                    Do Until ApolloAPI.sx_Eof() <> 0
                        lDataRegRaw = ApolloAPI.sx_GetString(StringTable.GetString2(258972)).Trim()
                        nInRange = 0
                        nGgIni = CInt(Val(Mid(DataIniziale, 1, 2)))
                        nMmIni = CInt(Val(Mid(DataIniziale, 4, 2)))
                        nAaIni = CInt(Val(Mid(DataIniziale, 7, 4)))
                        nGgFin = CInt(Val(Mid(DataFinale, 1, 2)))
                        nMmFin = CInt(Val(Mid(DataFinale, 4, 2)))
                        nAaFin = CInt(Val(Mid(DataFinale, 7, 4)))
                        nGgDoc = CInt(Val(Mid(lDataRegRaw, 1, 2)))
                        nMmDoc = CInt(Val(Mid(lDataRegRaw, 4, 2)))
                        nAaDoc = CInt(Val(Mid(lDataRegRaw, 7, 4)))
                        DateChecks.IsDatePartsInRange(nInRange, nAaDoc, nMmDoc, nGgDoc, nAaIni, nMmIni, nGgIni, nAaFin, nMmFin, nGgFin)
                        If nInRange <> 0 Then
                            lRegN = ApolloAPI.sx_GetString(StringTable.GetString2(29664))
                            lTipoN = ApolloAPI.sx_GetString(StringTable.GetString2(240000))
                            lDataN = ApolloAPI.sx_GetString(StringTable.GetString2(258990))
                            nImportoN = CDec(Math.Round(ApolloAPI.sx_GetDouble(StringTable.GetString2(259002)), 2))
                            ' Unlike the first pass, the description is trimmed here.
                            lDesN = ApolloAPI.sx_GetString(StringTable.GetString2(79066)).Trim()
                            nQta = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(259020)))
                            nValA = CDec(Math.Round(ApolloAPI.sx_GetDouble(StringTable.GetString2(259030)), 2))
                            nValB = CDec(Math.Round(ApolloAPI.sx_GetDouble(StringTable.GetString2(259046)), 2))
                            ' Second pass: only notes of type entry 259268 are listed, with
                            ' quantity and two values instead of one amount.
                            If Val(lRegN) = nRegIVA - 16 And lTipoN = StringTable.GetString2(259268) Then
                                If nIntest = 0 Then
                                    ' This pass puts a blank row before its heading. Its shading
                                    ' covers cells 0 to 7 because its rows have eight cells.
                                    dg.AddItem(StringTable.GetString2(480), -1)
                                    lTitolo = StringTable.GetString2(1297720)
                                    riga = lTitolo & StringTable.GetString2(11550) & lTitolo & StringTable.GetString2(11550) & lTitolo & StringTable.GetString2(11550) & lTitolo & StringTable.GetString2(11550) &
                                        lTitolo & StringTable.GetString2(1297742)
                                    nRow = dg.AddItem(riga, -1)
                                    AppHelpers.StyleGridCells(dg, nRow, 0, nRow, 4, Nothing, Nothing, DataGridViewContentAlignment.NotSet)
                                    dg.CellBack(nRow, 0, nRow, 7) = Color.LightGray
                                    nIntest = 1
                                End If
                                ' CStr formats the quantity unrounded with the thread's current
                                ' culture, not with myCulture. The two values use format entry
                                ' 1490.
                                lQtaStr = CStr(nQta)
                                lValAStr = nValA.ToString(StringTable.GetString2(1490), myCulture)
                                lValBStr = nValB.ToString(StringTable.GetString2(1490), myCulture)
                                riga = lDesN & StringTable.GetString2(11550) & lDesN & StringTable.GetString2(11550) & lDesN & StringTable.GetString2(11550) & lDesN & StringTable.GetString2(11550) &
                                    lDesN & StringTable.GetString2(11550) & lQtaStr & StringTable.GetString2(11550) & lValAStr & StringTable.GetString2(11550) & lValBStr
                                nRow = dg.AddItem(riga, -1)
                                AppHelpers.StyleGridCells(dg, nRow, 0, nRow, 4, Nothing, Nothing, DataGridViewContentAlignment.NotSet)
                                ' Quantity and the two values in cells 5 to 7 are right-aligned.
                                dg.CellAlign(nRow, 5, nRow, 7) = DataGridViewContentAlignment.MiddleRight
                            Else
                                If Val(lRegN) <> nRegIVA - 16 Then
                                    Exit Do
                                End If
                            End If
                        End If
                        ApolloAPI.sx_Skip(1)
                    Loop
                End If
            End If
            ' Both the pro-rata path and the per-code path end here, so every area still open,
            ' including the notes area, is closed before returning.
            ApolloAPI.sx_CloseAll()
        End If

    End Sub

End Module
End Namespace
