' Maintains ledger rows kept in tables reached through ApolloAPI's sx_ calls: it removes duplicate
' or orphaned rows, links and splits rows against payments, carries rows over from a year file and
' rewrites a stored value on every row. Most routines open the main table with
' BatchRunner.ScanBetaTags and return to it through BatchRunner.BetaCursor after working in a
' second area, either a per-account file or a year file opened with sx_Use, whose handle is kept
' in BatchRunner.LastIndexThird or a local. Fields are named by StringTable.GetString2 codes that
' recur across methods: 135200 and 135182 group rows, 134854 and 320926 are the pair cleared to
' unlink a row, 492912 is the amount summed per group and 492972 is the field RecalculateBalances
' rewrites. UpdateRecordByCode, ValidateLinkedRecords and ImportDataFile call RecalculateBalances
' near their end. On their normal paths routines close the areas they open, so callers cannot
' expect a table to stay open between calls.
Imports Apollo
Imports UC_FLEXGRID
Imports AmountTools
Imports ApolloFormatting
Imports Connections
Imports Data
Imports Formatting
Imports ModeRouting
Imports Resources2
Imports SessionState

Namespace RecordMaintenance
Module LedgerUtilities
    ''' <summary>
    ''' Wraps a byte array declared with VBFixedArray(5000), which gives indices 0 to 5000, 5001
    ''' bytes. The attribute alone allocates nothing, so Data stays Nothing in a new instance until
    ''' InitializeBuffer runs.
    ''' </summary>
    Public Structure FixedByteBuffer
        <VBFixedArray(5000)> Public Data() As Byte

        ''' <summary>
        ''' Must be called before Data is read or written; ReDim allocates 5001 zeroed bytes and
        ''' discards any earlier contents.
        ''' </summary>
        Public Sub InitializeBuffer()
            ReDim Data(5000)
        End Sub
    End Structure

    ''' <summary>
    ''' Returns True as soon as one row of the main table passes all the tests below, and False if
    ''' none does or the table cannot be opened. It reads from wherever ScanBetaTags leaves the
    ''' cursor, with no sx_GoTop of its own.
    ''' </summary>
    Public Function HasExpiredRecords() As Boolean

        Dim scadList As Boolean = False
        Dim subStrMese As String
        Dim annoMese As String
        Dim dataMese As String
        Dim fatturaIvaAnagra As String
        Dim fatturadaRagSoc As String
        Dim fatturaPIVA As String
        Dim fatturaCodFis As String
        Dim fatturaData As Date
        Dim fatturaImponibile As Decimal

        ' On failure the function returns at once, before any sx_Close.
        If Not (BatchRunner.ScanBetaTags("", True)) Then Return scadList

        While ApolloAPI.sx_Eof() = 0

            fatturaIvaAnagra = ApolloAPI.sx_GetString(StringTable.GetString2(322840))
            annoMese = ApolloAPI.sx_GetString(StringTable.GetString2(613264))
            fatturaPIVA = ApolloAPI.sx_GetString(StringTable.GetString2(1222830))
            fatturaCodFis = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(1222846)))
            fatturadaRagSoc = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(1222868)))
            subStrMese = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(1222890)))
            ' A zero in field 492972 disqualifies a row even when its date qualifies.
            fatturaImponibile = CDec(Trim(ApolloAPI.sx_GetDouble(StringTable.GetString2(492972))))

            ' The date test runs only when field 322840 is blank and at least one of fields
            ' 1222846, 1222868 and 1222890 is non-blank.
            If Trim(fatturaIvaAnagra) = "" And (fatturaCodFis <> "" Or fatturadaRagSoc <> "" Or subStrMese <> "") Then
                ' Cuts field 613264 into characters 1–2, 3–4 and 5–8 joined by code 666; for
                ' example "15032023" gives "15", "03" and "2023". CDate then parses that text, so
                ' a field that does not form a valid date raises an exception here.
                dataMese = Mid(annoMese, 1, 2) & StringTable.GetString2(666) & Mid(annoMese, 3, 2) & StringTable.GetString2(666) & Mid(annoMese, 5, 4)
                ' One year is added to the parsed date before comparing it with the date in
                ' AppState.CurrencySymbol: a row parsing to 15 March 2023 qualifies once the
                ' compared date reaches 15 March 2024. DateAdd turns 29 February into 28 February
                ' of the next year.
                fatturaData = DateAdd(DateInterval.Year, 1, CDate(dataMese))
                'controllo ulteriore data non maggiore scadenza
                If (fatturaData <= CDate(AppState.CurrencySymbol)) And (fatturaImponibile <> 0) Then
                    ' Leaving the loop here skips sx_Skip, but the sx_Close after the loop still
                    ' runs on both the found and the end-of-table path.
                    scadList = True
                    Exit While
                End If
            End If
            ApolloAPI.sx_Skip(1)

        End While
        ApolloAPI.sx_Close()

        Return scadList
    End Function

    ''' <summary>
    ''' Runs two passes over the main table and returns False on every path. The first pass drops
    ''' rows that would push their group past the decoded payment and extra unlinked rows in a
    ''' group; the second drops rows whose key is missing from the per-account file chosen by
    ''' characters 3–4 of field 135108. Each pass packs only after its scan has finished.
    ''' </summary>
    Public Function MergeDuplicateRecords() As Boolean
        Dim esito As Boolean = False
        Dim fileName As String
        Dim codCliente As String = ""
        Dim cFatTEMPIVAPIVA As String = ""

        Dim cFatTEMPIVAPIVAOld As String
        Dim cFatTEMPIVAP0RagSoc As String
        Dim totImpFattura As Decimal
        Dim fatturaImponibile As Decimal
        Dim fatturaPIVA As String
        Dim fatturaIvaAnagra As String
        Dim fatturaCodBanca As String
        Dim esisteDiff As Boolean
        Dim totPagato As Decimal
        Dim cFatTEMPIVAPagamento As String

        Dim fatturaIdFatt As String
        Dim idFatturaOld As String = ""

        Dim cFatTEMP As String = ""
        Dim conFatt As Integer = 0
        Dim cFatTEMPANAG As String

        fatturaIdFatt = ""
        totImpFattura = 0  'PROGR. IMPORTO TOTALE FATTURA

        If BatchRunner.ScanBetaTags(StringTable.GetString2(70), True) Then
            ' Grouping below compares each row only with the row before it, so it depends on tag
            ' 30350 keeping rows with equal 135182 and 135200 values next to each other.
            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))

            ApolloAPI.sx_GoTop()

            While ApolloAPI.sx_Eof() = 0
                cFatTEMPIVAPIVAOld = ApolloAPI.sx_GetString(StringTable.GetString2(320926)).Trim()
                cFatTEMPIVAP0RagSoc = ApolloAPI.sx_GetString(StringTable.GetString2(134854))
                cFatTEMPIVAPIVA = ApolloAPI.sx_GetString(StringTable.GetString2(135200)).Trim()
                fatturaIdFatt = ApolloAPI.sx_GetString(StringTable.GetString2(135182))
                fatturaImponibile = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(492912)))
                fatturaCodBanca = ApolloAPI.sx_GetString(StringTable.GetString2(135150))
                ' Characters 8 to 16 of field 135150 hold amount text passed to
                ' AmountFormatter.DecodeAmountText; Val reads the result with a period as decimal
                ' separator and yields 0 when no number starts it. For example a field
                ' "XXXXXXX123456789" passes "123456789" to the decoder.
                cFatTEMPIVAPagamento = Mid(fatturaCodBanca, 8, 9)
                totPagato = CDec(Val(AmountFormatter.DecodeAmountText(cFatTEMPIVAPagamento)))
                esisteDiff = False
                ' A row continues the current group when both its 135182 and 135200 values match
                ' the group's; any change starts a new group and resets the running total and the
                ' unlinked-row counter.
                If (fatturaIdFatt = idFatturaOld) And (codCliente = cFatTEMPIVAPIVA) Then
                    ' Deletes the row when adding its 492912 amount would push the group past the
                    ' decoded payment, both rounded to two places. Example: payment 100.00,
                    ' running total 80.00; a row of 30.00 gives 110.00 and is deleted without
                    ' being added, while a row of 20.00 gives 100.00, is kept and the total
                    ' becomes 100.00.
                    If (Math.Round(totPagato, 2) < Math.Round((totImpFattura + fatturaImponibile), 2)) Then
                        ApolloAPI.sx_Delete()
                        ' Each deletion is committed at once; the row stays in the file until
                        ' sx_Pack, and esisteDiff keeps it out of the unlinked-row count below.
                        ApolloAPI.sx_Commit()
                        esisteDiff = True
                    Else
                        totImpFattura += fatturaImponibile
                    End If
                Else
                    conFatt = 0
                    totImpFattura = fatturaImponibile
                    idFatturaOld = fatturaIdFatt
                    codCliente = cFatTEMPIVAPIVA
                End If

                ' Among rows of a group whose fields 320926 and 134854 are both blank, the first
                ' is kept and each later one is deleted; three such rows in one group leave only
                ' the first. Rows already deleted above are not counted.
                If (cFatTEMPIVAPIVAOld = "") And (cFatTEMPIVAP0RagSoc.Trim = "") And esisteDiff = False Then
                    conFatt = conFatt + 1
                    If conFatt > 1 Then
                        'CANCELLAZIONE FATTURA
                        ApolloAPI.sx_Delete()
                        ApolloAPI.sx_Commit()
                    End If
                End If

                ApolloAPI.sx_Skip(1)

            End While

            ' Packing after the scan physically removes the rows deleted in this pass before the
            ' second pass opens the table again.
            ApolloAPI.sx_Pack()

            ApolloAPI.sx_Close()
        End If

        '===============================================================FATTURE CANCELLATE
        If Not (BatchRunner.ScanBetaTags(StringTable.GetString2(70), True)) Then Return esito

        ' Second pass: for each row, characters 3–4 of field 135108 choose a per-account file, and
        ' rows whose field 135182 value cannot be found in that file are deleted.
        ApolloAPI.sx_GoTop()

        While True
            ' The main area is reselected at the top of each iteration because the body switches
            ' to the per-account area and closes it.
            ApolloAPI.sx_Select(BatchRunner.BetaCursor)
            If ApolloAPI.sx_Eof() <> 0 Then Exit While

            cFatTEMPANAG = ApolloAPI.sx_GetString(StringTable.GetString2(134854))
            fatturaPIVA = ApolloAPI.sx_GetString(StringTable.GetString2(135182))
            ' Four spaces are appended before taking characters 3–4, so short values give blanks
            ' instead of failing: "AB12" gives "12", while "A" gives two spaces and the row is
            ' passed over by the blank checks below.
            fatturaIvaAnagra = Mid(ApolloAPI.sx_GetString(StringTable.GetString2(135108)).Trim() & Space(4), 3, 2)
            fatturaCodBanca = ApolloAPI.sx_GetString(StringTable.GetString2(132866))

            ' When the code equals a non-blank AppState.ClientNote no file name is built; the seek
            ' further down then runs against whatever area BatchRunner.LastIndexThird holds after
            ' OpenReportQuantityColumnTable.
            If fatturaIvaAnagra = AppState.ClientNote Then BatchRunner.OpenReportQuantityColumnTable("", True)

            If fatturaIvaAnagra <> AppState.ClientNote And Trim(fatturaIvaAnagra) <> "" Then

                ' Same naming pattern as LookupFileAmount: the AppState parts followed by the
                ' two-character code, with extension code 90252 checked through Dir.
                fileName = AppState.ClientCode & AppState.ClientRegion & Trim(AppState.SpacerTwenty & AppState.ReportNotesText & fatturaIvaAnagra)
                If Dir(fileName & StringTable.GetString2(90252), FileAttribute.Normal) = "" Then
                    ' OK clears the code so the row is kept unchecked and the scan goes on; Cancel
                    ' closes every area and returns False before the pack at the end of this pass.
                    If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(617572) & fileName & StringTable.GetString2(1222912) & fatturaIvaAnagra & StringTable.GetString2(1866) & fatturaCodBanca, MsgBoxStyle.Exclamation Or MsgBoxStyle.OkCancel, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                        ApolloAPI.sx_CloseAll()
                        Return esito
                    End If
                    fatturaIvaAnagra = ""
                Else
                    ' sx_Use returns 0 when the file cannot be opened; the user may retry any
                    ' number of times, and Cancel closes all areas and calls
                    ' AppHelpers.ExitApplication.
                    While True
                        If cFatTEMP = StringTable.GetString2(70) Then
                            BatchRunner.LastIndexThird = ApolloAPI.sx_Use(fileName, StringTable.GetString2(537040), 2, 3)
                        Else
                            BatchRunner.LastIndexThird = ApolloAPI.sx_Use(fileName, StringTable.GetString2(537040), 0, 3)
                        End If
                        If BatchRunner.LastIndexThird <> 0 Then
                            Exit While
                        End If
                        If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) & fileName, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                            ApolloAPI.sx_CloseAll()
                            AppHelpers.ExitApplication(False, "")
                        End If

                    End While
                End If
            End If
            If Trim(fatturaIvaAnagra) <> "" Then
                ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))

                ' sx_Seek returns 0 when the key is absent, so the main-table row is deleted only
                ' when its 135182 value is missing from the per-account file.
                If ApolloAPI.sx_Seek(fatturaPIVA) = 0 Then
                    ApolloAPI.sx_Select(BatchRunner.BetaCursor)
                    ApolloAPI.sx_Delete()
                End If
                ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                ' The per-account file is opened and closed for each row that needs it, so
                ' consecutive rows with the same code reopen the same file.
                ApolloAPI.sx_Close()
            End If
            ApolloAPI.sx_Select(BatchRunner.BetaCursor)
            ApolloAPI.sx_Skip(1)

        End While

        ApolloAPI.sx_Select(BatchRunner.BetaCursor)
        ' Rows deleted in the second pass are removed here, after which all areas are closed.
        ApolloAPI.sx_Pack()

        ApolloAPI.sx_CloseAll()

        Return esito
    End Function

    ''' <summary>
    ''' Unlinks the row found by idNotul on tag 46454, deletes it when the counts below show other
    ''' rows covering the same key, and recalculates balances. Returns True only when the seek found
    ''' the row; a blank idNotul does nothing, not even the recalculation.
    ''' </summary>
    Public Function UpdateRecordByCode(ByVal idNotul As String) As Boolean

        Dim calcoloImpFatt As Boolean = False
        Dim codCliente As String
        Dim idFattNotul As String
        Dim cFatTEMPANAG As String
        Dim cFatTEMPIVAPagamento As Integer
        Dim queryNotul As String
        Dim queryCliente As String
        Dim queryPagamento As String
        Dim queryNumero As String
        Dim queryTipo As String
        Dim recfilterFatt As String
        Dim numRecFilterF As Integer
        Dim totIdNotul As Integer
        Dim totFatt As Integer
        Dim recNotul As Integer

        If Not String.IsNullOrEmpty(Trim(idNotul)) Then
            If BatchRunner.ScanBetaTags(StringTable.GetString2(70), True) Then
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(46454)))

                If ApolloAPI.sx_Seek(idNotul) <> 0 Then

                    ' Both link fields are cleared and amounts 492912 and 492932 zeroed before
                    ' anything is counted, so the row is already unlinked whether or not it is
                    ' deleted later.
                    ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(""))
                    ApolloAPI.sx_Replace(StringTable.GetString2(320926), 1024, ByteConverter.ToDefaultBytes(""))

                    ApolloAPI.sx_PutDouble(StringTable.GetString2(492912), 0)
                    ApolloAPI.sx_PutDouble(StringTable.GetString2(492932), 0)
                    ApolloAPI.sx_Commit()

                    calcoloImpFatt = True
                    ' The record number is saved because the queries below move the cursor; sx_Go
                    ' uses it to come back before deleting.
                    recNotul = ApolloAPI.sx_RecNo()

                    idFattNotul = ApolloAPI.sx_GetString(StringTable.GetString2(1222830))
                    cFatTEMPANAG = Mid(ApolloAPI.sx_GetString(StringTable.GetString2(135150)), 1, 7)
                    ' Val followed by CInt gives 0 for a field that does not start with a number.
                    cFatTEMPIVAPagamento = CInt(Val(ApolloAPI.sx_GetString(StringTable.GetString2(1222964))))
                    codCliente = ApolloAPI.sx_GetString(StringTable.GetString2(1222982))

                    numRecFilterF = ApolloAPI.sx_Query("")
                    queryNotul = StringTable.GetString2(612182) & idFattNotul & StringTable.GetString2(490070)
                    queryCliente = StringTable.GetString2(612210) & codCliente & StringTable.GetString2(490070)
                    ' The first 7 characters of field 135150 are padded to exactly 7, so "1234"
                    ' becomes "1234" plus three spaces and the condition compares a fixed-width
                    ' value.
                    queryPagamento = StringTable.GetString2(612254) & Mid(cFatTEMPANAG & Space(7), 1, 7) & StringTable.GetString2(151490)
                    ' Str puts a leading space before a non-negative number, so 6 becomes " 6";
                    ' Trim removes it before it goes into the condition.
                    queryNumero = StringTable.GetString2(612308) & Trim(Str(cFatTEMPIVAPagamento)) & StringTable.GetString2(151490)
                    queryTipo = StringTable.GetString2(1223000)

                    ' The five fragments are joined directly; only the last differs between the
                    ' two counts, so both counts share the same key conditions.
                    recfilterFatt = queryNotul & queryCliente & queryPagamento & queryNumero & queryTipo

                    numRecFilterF = ApolloAPI.sx_Query(recfilterFatt)
                    totIdNotul = ApolloAPI.sx_QueryRecCount()

                    numRecFilterF = ApolloAPI.sx_Query("")
                    queryNotul = StringTable.GetString2(612182) & idFattNotul & StringTable.GetString2(490070)
                    queryCliente = StringTable.GetString2(612210) & codCliente & StringTable.GetString2(490070)
                    queryPagamento = StringTable.GetString2(612254) & Mid(cFatTEMPANAG & Space(7), 1, 7) & StringTable.GetString2(151490)
                    queryNumero = StringTable.GetString2(612308) & Trim(Str(cFatTEMPIVAPagamento)) & StringTable.GetString2(151490)
                    queryTipo = StringTable.GetString2(1223066)

                    recfilterFatt = queryNotul & queryCliente & queryPagamento & queryNumero & queryTipo

                    numRecFilterF = ApolloAPI.sx_Query(recfilterFatt)
                    totFatt = ApolloAPI.sx_QueryRecCount()

                    ' The row is deleted when the second count exceeds one, or when both counts
                    ' are non-zero. Example: counts 0 and 2 delete it, counts 1 and 1 delete it,
                    ' counts 0 and 1 keep it.
                    If totFatt > 1 Or (totIdNotul > 0 And totFatt > 0) Then
                        'CANCELLAZIONE FATTURA
                        numRecFilterF = ApolloAPI.sx_Query("")
                        ' Returning to the saved record number is needed because the queries left
                        ' the cursor elsewhere; the pack runs at once, while the table is still
                        ' open.
                        ApolloAPI.sx_Go(recNotul)
                        ApolloAPI.sx_Delete()
                        ApolloAPI.sx_Pack()
                    End If

                End If
                ApolloAPI.sx_Close()
            End If

            ' Runs for any non-blank idNotul, even when the table could not be opened or the seek
            ' failed.
            RecalculateBalances("")

        End If

        Return calcoloImpFatt

    End Function

    ''' <summary>
    ''' Rewrites field 492972 of main-table rows in two phases and returns True once both finish.
    ''' Phase one sets it to a total minus the sum of 492912 over the row's group, for every row or,
    ''' with argExtra, only rows matching a filter built from it. Phase two runs only for a full
    ''' recalculation: it subtracts LookupFileAmount for the row's key and, where a non-zero value
    ''' remains, appends an unlinked copy of the row.
    ''' </summary>
    Public Function RecalculateBalances(Optional argExtra As String = "") As Boolean

        Dim progIdImponibile As Decimal
        Dim importoRiga As Decimal
        Dim fatturaImponibile As Decimal
        Dim idNotulRiga As String
        Dim cFatTEMPIVAPIVARiga As String
        Dim totImponibile As Decimal = 0
        Dim fatturaCodBanca As String
        Dim idNotul As String
        Dim cFatTEMPIVAPIVAOld As String
        Dim numFilterConfig As Integer
        Dim totFatt As Integer
        Dim numRecFilterF As Integer
        ' 15001-byte buffer that receives a whole raw record from sx_GetRecord so it can be
        ' written back as a new row with sx_PutRecord.
        Dim recbuff(15000) As Byte
        Dim totPagato As Decimal
        Dim fatturaTotalNota As Decimal
        Dim fatturaResiduo As Decimal
        Dim idNoseFetSX As String
        Dim idNFIF As String
        Dim fatturaIvaPCliente As String
        Dim recordCorrente As Integer
        ' Record numbers of filtered rows, stored from index 1; the collecting loop stops at
        ' UBound, so at most 10000 rows are processed when argExtra is given.
        Dim listaFatture(10000) As Integer
        Dim lunghListFatt As Integer
        Dim esisteImportoZero As Boolean
        Dim cFatTEMPIVAPagamento As String

        RecalculateBalances = False

        ' The open result is ignored; the calls below run on whatever area is current.
        BatchRunner.ScanBetaTags(StringTable.GetString2(70), True)
        ' After the order is set the indexes are closed, and rows are then reached by record
        ' number through sx_Go, counting from 1 until sx_Eof reports the end.
        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
        '
        ApolloAPI.sx_CloseIndexes()
        '
        lunghListFatt = 0
        ' With argExtra the matching record numbers are captured first, because the per-row
        ' queries in the loop replace the filtered view.
        If argExtra <> "" Then
            '
            fatturaIvaPCliente = StringTable.GetString2(1223116) & argExtra & StringTable.GetString2(1978)
            '
            ApolloAPI.sx_SetFilter(fatturaIvaPCliente)
            '
            numRecFilterF = ApolloAPI.sx_Query(fatturaIvaPCliente)
            totFatt = ApolloAPI.sx_QueryRecCount()
            '
            numFilterConfig = 0
            ApolloAPI.sx_GoTop()
            '
            While True
                If ApolloAPI.sx_Eof() <> 0 Or numFilterConfig >= UBound(listaFatture) Then Exit While
                numFilterConfig = numFilterConfig + 1
                listaFatture(numFilterConfig) = ApolloAPI.sx_RecNo()
                ApolloAPI.sx_Skip(1)
            End While
            '
            lunghListFatt = numFilterConfig
        End If
        idNoseFetSX = ""
        idNFIF = ""
        recordCorrente = 0
        ' Each iteration handles one row: either the next captured record number or simply the
        ' next record number.
        While True
            recordCorrente = recordCorrente + 1
            If argExtra <> "" Then
                If recordCorrente > lunghListFatt Then Exit While
                ApolloAPI.sx_Go(listaFatture(recordCorrente))
            Else
                ApolloAPI.sx_Go(recordCorrente)
                If ApolloAPI.sx_Eof() <> 0 Then Exit While
            End If
            '
            cFatTEMPIVAPIVAOld = ApolloAPI.sx_GetString(StringTable.GetString2(135200)).Trim()
            idNotul = ApolloAPI.sx_GetString(StringTable.GetString2(135182))

            fatturaTotalNota = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(492948)))
            fatturaCodBanca = ApolloAPI.sx_GetString(StringTable.GetString2(135150))

            cFatTEMPIVAPagamento = Mid(fatturaCodBanca, 8, 9)
            totPagato = CDec(Val(AmountFormatter.DecodeAmountText(cFatTEMPIVAPagamento)))
            '
            fatturaIvaPCliente = StringTable.GetString2(1223160) & cFatTEMPIVAPIVAOld & StringTable.GetString2(1978)
            fatturaIvaPCliente = fatturaIvaPCliente & StringTable.GetString2(1223206) & idNotul & StringTable.GetString2(1978)
            '
            ApolloAPI.sx_Query("")
            numRecFilterF = ApolloAPI.sx_Query(fatturaIvaPCliente)
            '
            totFatt = ApolloAPI.sx_QueryRecCount()
            '
            If totFatt > 0 Then
                ' With no matching rows this block is skipped and the row keeps its previous
                ' 492972 value.
                totImponibile = 0
                ' Sums 492912 from the query's first row until a row with different keys appears,
                ' so only one consecutive run of the group is counted.
                While True
                    If ApolloAPI.sx_Eof() <> 0 Then Exit While
                    cFatTEMPIVAPIVARiga = ApolloAPI.sx_GetString(StringTable.GetString2(135200)).Trim()
                    idNotulRiga = ApolloAPI.sx_GetString(StringTable.GetString2(135182))
                    fatturaImponibile = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(492912)))
                    fatturaCodBanca = ApolloAPI.sx_GetString(StringTable.GetString2(135150))
                    cFatTEMPIVAPagamento = Mid(fatturaCodBanca, 8, 9)
                    importoRiga = CDec(Val(AmountFormatter.DecodeAmountText(cFatTEMPIVAPagamento)))
                    If cFatTEMPIVAPIVAOld <> cFatTEMPIVAPIVARiga Or idNotul <> idNotulRiga Then Exit While
                    totImponibile = totImponibile + fatturaImponibile
                    ApolloAPI.sx_Skip(1)
                End While
                ' Returns to the row being updated, since the summing loop moved the cursor.
                If argExtra <> "" Then
                    ApolloAPI.sx_Go(listaFatture(recordCorrente))
                Else
                    ApolloAPI.sx_Go(recordCorrente)
                End If
                '
                If fatturaTotalNota > 0 Then
                    fatturaResiduo = fatturaTotalNota - totImponibile
                Else
                    fatturaResiduo = totPagato - totImponibile
                End If

                ApolloAPI.sx_PutDouble(StringTable.GetString2(492972), CDbl(fatturaResiduo))
                ApolloAPI.sx_Commit()
            End If

        End While
        '
        ApolloAPI.sx_Close()
        ' Phase two runs only for a full recalculation, on a freshly opened main table.
        If argExtra = "" Then
            '
            If BatchRunner.ScanBetaTags(StringTable.GetString2(70), True) Then
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                ApolloAPI.sx_CloseIndexes()
                lunghListFatt = 0
                recordCorrente = 1
                While True
                    ApolloAPI.sx_Go(recordCorrente)
                    If ApolloAPI.sx_Eof() <> 0 Then Exit While
                    cFatTEMPIVAPIVAOld = ApolloAPI.sx_GetString(StringTable.GetString2(135200)).Trim()
                    idNotul = ApolloAPI.sx_GetString(StringTable.GetString2(135182))
                    fatturaTotalNota = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(492948)))
                    fatturaResiduo = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(492972)))
                    fatturaImponibile = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(492912)))
                    fatturaCodBanca = ApolloAPI.sx_GetString(StringTable.GetString2(135150))
                    cFatTEMPIVAPagamento = Mid(fatturaCodBanca, 8, 9)
                    totPagato = CDec(Val(AmountFormatter.DecodeAmountText(cFatTEMPIVAPagamento)))
                    totFatt = 0
                    ' Rows with a blank 135200 or 135182 value skip the lookup and keep totFatt at
                    ' 0, so no copy is made for them.
                    If Trim(idNotul) <> "" And Trim(cFatTEMPIVAPIVAOld) <> "" Then

                        ' LookupFileAmount opens and closes its own area, hence the sx_Select back
                        ' to the main table before the query.
                        progIdImponibile = CDec(LookupFileAmount(cFatTEMPIVAPIVAOld, idNotul))
                        ApolloAPI.sx_Select(BatchRunner.BetaCursor)
                        ' The stored value minus the looked-up amount is rounded to two places
                        ' with the Decimal default of rounding half to even: 180.00 − 45.50 gives
                        ' 134.50, and a midpoint such as 0.125 becomes 0.12.
                        fatturaResiduo = Math.Round(fatturaResiduo - progIdImponibile, 2)
                        fatturaIvaPCliente = StringTable.GetString2(1223160) & cFatTEMPIVAPIVAOld & StringTable.GetString2(1978)
                        fatturaIvaPCliente = fatturaIvaPCliente & StringTable.GetString2(1223206) & idNotul & StringTable.GetString2(1978)
                        ApolloAPI.sx_Query("")
                        numRecFilterF = ApolloAPI.sx_Query(fatturaIvaPCliente)
                        totFatt = ApolloAPI.sx_QueryRecCount()
                    End If
                    esisteImportoZero = False
                    If totFatt > 0 And fatturaResiduo <> 0 Then
                        ' A zero amount on the current row or on any row of its consecutive run
                        ' marks the group, and then no copy is made.
                        If fatturaImponibile = 0 Then esisteImportoZero = True
                        While True
                            If ApolloAPI.sx_Eof() <> 0 Then Exit While
                            cFatTEMPIVAPIVARiga = ApolloAPI.sx_GetString(StringTable.GetString2(135200)).Trim()
                            idNotulRiga = ApolloAPI.sx_GetString(StringTable.GetString2(135182))
                            fatturaImponibile = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(492912)))
                            fatturaCodBanca = ApolloAPI.sx_GetString(StringTable.GetString2(135150))
                            cFatTEMPIVAPagamento = Mid(fatturaCodBanca, 8, 9)
                            importoRiga = CDec(Val(AmountFormatter.DecodeAmountText(cFatTEMPIVAPagamento)))
                            If cFatTEMPIVAPIVAOld <> cFatTEMPIVAPIVARiga Or idNotul <> idNotulRiga Then Exit While
                            totImponibile = totImponibile + fatturaImponibile
                            If fatturaImponibile = 0 Then esisteImportoZero = True
                            ApolloAPI.sx_Skip(1)
                        End While
                        ApolloAPI.sx_Go(recordCorrente)
                        ' When the value is non-zero and no row in the group has a zero amount,
                        ' the current row is copied raw into a new row with link fields cleared
                        ' and amounts 492912 and 492932 set to zero. The copy gets a record number
                        ' past the current end, so this loop visits it later, and its zero amount
                        ' then stops it from producing another copy.
                        If Not esisteImportoZero Then
                            ApolloAPI.sx_GetRecord(recbuff)
                            fatturaResiduo = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(492972)))
                            ApolloAPI.sx_AppendBlank()
                            ApolloAPI.sx_PutRecord(recbuff)
                            ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(""))
                            ApolloAPI.sx_Replace(StringTable.GetString2(320926), 1024, ByteConverter.ToDefaultBytes(""))
                            ApolloAPI.sx_PutDouble(StringTable.GetString2(492912), 0)
                            ApolloAPI.sx_PutDouble(StringTable.GetString2(492932), 0)
                            ApolloAPI.sx_Commit()
                        End If
                    End If
                    recordCorrente = recordCorrente + 1
                End While
                ApolloAPI.sx_Close()
            End If
        End If
        RecalculateBalances = True
    End Function

    ''' <summary>
    ''' Returns an amount for chiaveRicerca from the per-account file of codiceAnagrafica, or 0 when
    ''' the file is missing, the key is not found or the condition after the seek is not met. It may
    ''' show a message or, when a retry is refused, call AppHelpers.ExitApplication; it closes its
    ''' own area, leaving the caller to reselect its own.
    ''' </summary>
    Public Function LookupFileAmount(ByVal codiceAnagrafica As String, ByVal chiaveRicerca As String) As Double

        Dim importo As Double
        Dim messaggioExtra As String = ""
        Dim contoRiga As String
        Dim codiceBanca As String
        Dim nomeFileAperto As String
        Dim fileName As String
        Dim importoParziale As Decimal
        Dim riferimento As String

        importo = 0
        importoParziale = 0
        fileName = AppState.ClientCode & AppState.ClientRegion & Trim(AppState.SpacerTwenty & AppState.ReportNotesText & codiceAnagrafica)
        If Dir(fileName & StringTable.GetString2(90252), FileAttribute.Normal) = "" Then
            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(617572) & fileName & StringTable.GetString2(90252), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            codiceAnagrafica = ""
        Else
            While True
                BatchRunner.LastIndexThird = ApolloAPI.sx_Use(fileName, StringTable.GetString2(537040), 0, 3)
                If BatchRunner.LastIndexThird <> 0 Then Exit While
                If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) & fileName, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                    ApolloAPI.sx_CloseAll()
                    AppHelpers.ExitApplication(False, "")
                End If
            End While
            nomeFileAperto = fileName
            ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
            If ApolloAPI.sx_Seek(chiaveRicerca) <> 0 Then
                codiceBanca = ApolloAPI.sx_GetString(StringTable.GetString2(132866))
                contoRiga = ApolloAPI.sx_GetString(StringTable.GetString2(134900))
                riferimento = ApolloAPI.sx_GetString(StringTable.GetString2(134854))
                ' The amount is requested only when AppState.IsVisibleTotals is set or the first
                ' two characters of field 134900 equal code 59224; otherwise importoParziale stays
                ' 0.
                If AppState.IsVisibleTotals Or Mid(contoRiga, 1, 2) = StringTable.GetString2(59224) Then
                    ' The form is created only for its LookupAmount call and disposed by Using
                    ' right after.
                    Using listaFattIVAdiff As New BalanceReports3.BalanceReportForm
                        importoParziale = listaFattIVAdiff.LookupAmount(contoRiga, codiceBanca, riferimento, codiceAnagrafica)
                    End Using
                End If
            Else
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(617934) & chiaveRicerca & StringTable.GetString2(617986) & codiceAnagrafica & StringTable.GetString2(1866) & messaggioExtra, MsgBoxStyle.Exclamation, StringTable.GetString2(2244))
            End If
            ApolloAPI.sx_Close()
            ' The Decimal result is returned as Double; RecalculateBalances converts it back with
            ' CDec.
            importo = CDbl(importoParziale)
        End If
        Return importo
    End Function

    ''' <summary>
    ''' Writes an allocation onto the first suitable row of the group keyed by codiceCliente and
    ''' numeroDocumento, and returns True when a row took it. A suitable row has both link fields
    ''' blank or a field 134854 starting with code 1474. When the allocation does not exceed the
    ''' base, a copy of the row as it was before is appended to carry the rest.
    ''' </summary>
    Public Function ApplyAllocation(ByVal numeroDocumento As String, ByVal codiceCliente As String, ByVal riferimento As String, ByVal codiceAbbinamento As String, ByVal importo As Decimal, ByVal importoSecondario As Decimal, ByVal importoPrecedente As Decimal, ByVal chiudiRiga As Boolean) As Boolean

        Dim esito As Boolean
        Dim residuo As Decimal
        Dim codiceBanca As String
        Dim rifRiga As String
        Dim abbinamentoRiga As String
        Dim numeroRiga As String
        Dim clienteRiga As String
        Dim totPagato As Decimal
        Dim pagatoSecondario As Decimal
        Dim importoBase As Decimal
        Dim residuoRiga As Decimal
        Dim recordBuffer(15000) As Byte
        Dim pagamentoTesto As String

        esito = False
        ' A blank document number returns False without opening any table.
        If Trim(numeroDocumento) = "" Then
        ElseIf BatchRunner.ScanBetaTags(StringTable.GetString2(70), True) Then
            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
            ' The seek key is the client code followed by the document number, so the group is
            ' found only if tag 30350 orders by those values in that order; the loop stops at the
            ' first row of another group.
            If ApolloAPI.sx_Seek(codiceCliente & numeroDocumento) <> 0 Then
                While True
                    If ApolloAPI.sx_Eof() <> 0 Then Exit While
                    clienteRiga = ApolloAPI.sx_GetString(StringTable.GetString2(135200)).Trim()
                    numeroRiga = ApolloAPI.sx_GetString(StringTable.GetString2(135182))
                    abbinamentoRiga = ApolloAPI.sx_GetString(StringTable.GetString2(320926)).Trim()
                    rifRiga = ApolloAPI.sx_GetString(StringTable.GetString2(134854))
                    residuoRiga = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(492972)))
                    codiceBanca = ApolloAPI.sx_GetString(StringTable.GetString2(135150))
                    pagamentoTesto = Mid(codiceBanca, 8, 9)
                    totPagato = CDec(Val(AmountFormatter.DecodeAmountText(pagamentoTesto)))
                    If clienteRiga <> codiceCliente Or numeroRiga <> numeroDocumento Then Exit While
                    importoBase = totPagato
                    ' The base is the decoded payment unless the row's 492972 value minus
                    ' importoPrecedente is positive, in which case the stored value is used.
                    ' Example: stored 600 and previous 200 give 400 > 0, so the base is 600; an
                    ' importo of 300 then leaves 600 − 500 = 100.
                    If residuoRiga - importoPrecedente > 0 Then importoBase = residuoRiga
                    residuo = importoBase - (importo + importoPrecedente)
                    If (abbinamentoRiga = "" And rifRiga.Trim() = "") Or Mid(rifRiga, 1, 1) = StringTable.GetString2(1474) Then
                        codiceBanca = ApolloAPI.sx_GetString(StringTable.GetString2(134958))
                        pagamentoTesto = Mid(codiceBanca, 8, 9)
                        pagatoSecondario = CDec(Val(AmountFormatter.DecodeAmountText(pagamentoTesto)))
                        ' The raw record is captured before any Replace, so the copy appended
                        ' below starts from the row's original values.
                        ApolloAPI.sx_GetRecord(recordBuffer)
                        ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(riferimento))
                        ApolloAPI.sx_Replace(StringTable.GetString2(320926), 1024, ByteConverter.ToDefaultBytes(codiceAbbinamento))
                        ApolloAPI.sx_PutDouble(StringTable.GetString2(492912), CDbl(importo))
                        ApolloAPI.sx_PutDouble(StringTable.GetString2(492932), CDbl(importoSecondario))
                        ApolloAPI.sx_PutDouble(StringTable.GetString2(492972), CDbl(residuo))
                        ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(codiceAbbinamento))
                        ' Closing the row also writes codiceAbbinamento into field 134866 and
                        ' overwrites field 320926 with code 354128 in place of codiceAbbinamento.
                        If chiudiRiga Then
                            ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(codiceAbbinamento))
                            ApolloAPI.sx_Replace(StringTable.GetString2(320926), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(354128)))
                        End If
                        ApolloAPI.sx_Commit()
                        ' The copy is appended when the base is at least importo plus
                        ' importoPrecedente, including when they are equal and the remainder is 0.
                        ' Example: base 1000 with importo 400 leaves 600 on both the updated row
                        ' and the copy, while importo 1200 gives −200 and no copy.
                        If Not (importoBase < importo + importoPrecedente) Then
                            ApolloAPI.sx_AppendBlank()
                            ApolloAPI.sx_PutRecord(recordBuffer)
                            ' Without closing, the copy is unlinked, has zero amounts and carries
                            ' the remainder; with closing, the copy keeps all the original values.
                            If Not chiudiRiga Then
                                ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(""))
                                ApolloAPI.sx_Replace(StringTable.GetString2(320926), 1024, ByteConverter.ToDefaultBytes(""))
                                ApolloAPI.sx_PutDouble(StringTable.GetString2(492912), 0)
                                ApolloAPI.sx_PutDouble(StringTable.GetString2(492932), 0)
                                ApolloAPI.sx_PutDouble(StringTable.GetString2(492972), CDbl(residuo))
                            End If
                            ApolloAPI.sx_Commit()
                        End If
                        esito = True
                        ' Only one row is allocated per call.
                        Exit While
                    End If
                    ApolloAPI.sx_Skip(1)
                End While
            End If
            ApolloAPI.sx_Close()
        End If
        Return esito
    End Function

    ''' <summary>
    ''' Checks each linked row of the main table against the area reached through
    ''' BatchRunner.LastIndexThird after OpenReportQuantityColumnTable. A row is listed in griglia
    ''' and unlinked when its field 134854 value is not found there, or when the found row's field
    ''' 134900 is none of four codes. Balances are recalculated afterwards, and the result is False
    ''' on every path.
    ''' </summary>
    Public Function ValidateLinkedRecords(ByRef griglia As UC_DataGridView) As Boolean

        Dim esito As Boolean = False
        Dim riferimento As String
        Dim numeroDoc As String = ""
        Dim tipoConto As String

        If BatchRunner.ScanBetaTags(StringTable.GetString2(70), True) Then
            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(46454)))
            ApolloAPI.sx_GoTop()
            If BatchRunner.OpenReportQuantityColumnTable("", True) Then
                ApolloAPI.sx_GoTop()
                While True
                    ApolloAPI.sx_Select(BatchRunner.BetaCursor)
                    If ApolloAPI.sx_Eof() <> 0 Then Exit While
                    riferimento = ApolloAPI.sx_GetString(StringTable.GetString2(134854))
                    ' Blank references and references starting with code 1474 are not checked.
                    If riferimento.Trim() <> "" And Mid(riferimento, 1, 1) <> StringTable.GetString2(1474) Then
                        ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                        If ApolloAPI.sx_Seek(riferimento) = 0 Then
                            ApolloAPI.sx_Select(BatchRunner.BetaCursor)
                            numeroDoc = Mid(ApolloAPI.sx_GetString(StringTable.GetString2(135150)), 1, 7)
                            griglia.AddItem(StringTable.GetString2(1223268) & AmountFormatter.NormalizeTextSafe(riferimento) & StringTable.GetString2(480) & numeroDoc & StringTable.GetString2(1223378), -1)
                            ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(""))
                            ApolloAPI.sx_Replace(StringTable.GetString2(320926), 1024, ByteConverter.ToDefaultBytes(""))
                            ApolloAPI.sx_Commit()
                        Else
                            ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                            ' The value is trimmed and given one trailing space before comparison,
                            ' so "AB   " and "AB" both compare as "AB ".
                            tipoConto = ApolloAPI.sx_GetString(StringTable.GetString2(134900)).Trim() & Space(1)
                            If tipoConto <> StringTable.GetString2(279902) And tipoConto <> StringTable.GetString2(1223520) And tipoConto <> StringTable.GetString2(317530) And tipoConto <> StringTable.GetString2(1223536) Then
                                ApolloAPI.sx_Select(BatchRunner.BetaCursor)
                                numeroDoc = Mid(ApolloAPI.sx_GetString(StringTable.GetString2(135150)), 1, 7)
                                griglia.AddItem(StringTable.GetString2(1223268) & AmountFormatter.NormalizeTextSafe(riferimento) & StringTable.GetString2(480) & numeroDoc & StringTable.GetString2(1223378), -1)
                                ApolloAPI.sx_Select(BatchRunner.BetaCursor)
                                ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(""))
                                ApolloAPI.sx_Replace(StringTable.GetString2(320926), 1024, ByteConverter.ToDefaultBytes(""))
                                ApolloAPI.sx_Commit()
                            End If
                            ApolloAPI.sx_Select(BatchRunner.BetaCursor)
                        End If
                    End If
                    ApolloAPI.sx_Select(BatchRunner.BetaCursor)
                    ApolloAPI.sx_Skip(1)
                End While
                ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                ApolloAPI.sx_Close()
            End If
            ApolloAPI.sx_Select(BatchRunner.BetaCursor)
            ApolloAPI.sx_Close()
        End If
        ' Runs whether or not the tables could be opened.
        RecalculateBalances("")
        Return esito
    End Function

    ''' <summary>
    ''' Returns the value sx_Query gives for a filter on codiceCliente and numeroDocumento built
    ''' from codes 1223116, 1223552 and 1978, or 0 when the table cannot be opened. Indexes are
    ''' closed before the query and the area afterwards.
    ''' </summary>
    Public Function CountMatchingRecords(ByVal codiceCliente As String, ByVal numeroDocumento As String) As Integer
        Dim numRecord As Integer = 0
        If BatchRunner.ScanBetaTags("", True) Then
            ApolloAPI.sx_CloseIndexes()
            Dim queryFiltro As String = StringTable.GetString2(1223116) & codiceCliente & StringTable.GetString2(1223552) & numeroDocumento & StringTable.GetString2(1978)
            numRecord = ApolloAPI.sx_Query(queryFiltro)
            ApolloAPI.sx_Close()
        End If
        Return numRecord
    End Function

    ''' <summary>
    ''' Carries rows from the year file into the main table in two passes. The first deletes main
    ''' rows, other than those keyed by AppState.ClientNote, whose key is missing from that file and
    ''' lists them in frmCheckup's grid; the second copies the file's unlinked rows with a non-zero
    ''' 492972 value into the main table, keeping an existing main row's link fields and amounts.
    ''' LicenseVerifier.RunProcess runs after each pass and RecalculateBalances at the end.
    ''' </summary>
    Public Sub ImportDataFile()

        Dim con As String
        Dim contoNotul As String
        Dim importoEsistente As String
        Dim imponibileEsistente As String
        Dim nomeEsistente As String
        Dim ivaAnagraEsistente As String
        Dim fatturaImponibile As Decimal
        Dim proxMese As String
        Dim recordBuffer(15000) As Byte
        Dim lendatt As Integer
        Dim nomeBeneficiario As String
        Dim fatturaPIVA As String
        Dim fatturaIvaAnagra As String
        Dim fileName As String
        Dim flexFetName As String
        Dim fatturaData As String
        Dim numeroFatt As String
        Dim numReg As Integer

        ' Characters 9–10 of CurrencyCode, the year start "dd/mm/yyyy", are the two-digit year;
        ' minus one gives the previous year's file. For example, "01/01/2025" gives 24.
        proxMese = (Val(Mid(AppState.CurrencyCode, 9, 2)) - 1).ToString(StringTable.GetString2(498)) 'mese passato

        ' The file name is built from the same parts as the name used in PrepareCategoryTable,
        ' differing only in the year.
        fileName = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonDownloadText & proxMese & StringTable.GetString2(90252)

        ' When the file is missing the user is told which year, and nothing else happens.
        If Not (System.IO.File.Exists(fileName)) Then
            fileName = ""
            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1223720) & proxMese, MsgBoxStyle.Information, StringTable.GetString2(1720))
            Exit Sub
        End If

        While True
            ' sx_Use returns 0 when the file cannot be opened; retry repeats the attempt, Cancel
            ' closes all areas and calls AppHelpers.ExitApplication.
            lendatt = ApolloAPI.sx_Use(fileName, StringTable.GetString2(1223828), 0, 3)
            If lendatt <> 0 Then Exit While
            If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) & fileName, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                ApolloAPI.sx_CloseAll()
                AppHelpers.ExitApplication(False, "")
            End If
        End While

        ' The seek keys below, the 135200 value followed by the 135182 value and the first 7
        ' characters of 135150, rely on this order.
        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))

        If BatchRunner.ScanBetaTags(StringTable.GetString2(70), True) Then
            ApolloAPI.sx_GoTop()

            While True
                ApolloAPI.sx_Select(BatchRunner.BetaCursor)
                If ApolloAPI.sx_Eof() <> 0 Then Exit While

                fatturaPIVA = ApolloAPI.sx_GetString(StringTable.GetString2(135200)).Trim()
                fatturaIvaAnagra = ApolloAPI.sx_GetString(StringTable.GetString2(320926)).Trim()
                nomeBeneficiario = ApolloAPI.sx_GetString(StringTable.GetString2(134854))

                fatturaData = ApolloAPI.sx_GetString(StringTable.GetString2(135182))
                ' Padded to exactly 7 characters, so "123" gets four spaces and the concatenated
                ' key has a fixed width.
                numeroFatt = Mid(ApolloAPI.sx_GetString(StringTable.GetString2(135150)) & Space(7), 1, 7)

                If fatturaPIVA <> AppState.ClientNote Then
                    ApolloAPI.sx_Select(CShort(lendatt))
                    flexFetName = fatturaPIVA & fatturaData & numeroFatt
                    ' A row missing from the year file is deleted from the main table and its
                    ' field 134854 text is listed; it is removed physically by the pack after the
                    ' loop.
                    If ApolloAPI.sx_Seek(flexFetName) = 0 Then
                        ApolloAPI.sx_Select(BatchRunner.BetaCursor)
                        ApolloAPI.sx_Delete()
                        My.Forms.frmCheckup.FlexGrid.AddItem(StringTable.GetString2(1223836) & AmountFormatter.NormalizeTextSafe(nomeBeneficiario) & StringTable.GetString2(1223930), -1)
                    End If
                End If

                ApolloAPI.sx_Select(BatchRunner.BetaCursor)
                ApolloAPI.sx_Skip(1)
            End While
            ApolloAPI.sx_Select(BatchRunner.BetaCursor)
            ApolloAPI.sx_Pack()
            ApolloAPI.sx_Close()
        End If

        LicenseVerifier.RunProcess(AppState.ButtonDownloadText, False, False, False)

        ' All areas are closed after RunProcess, so the year file is opened again for the second
        ' pass.
        ApolloAPI.sx_CloseAll()

        While True
            lendatt = ApolloAPI.sx_Use(fileName, StringTable.GetString2(1223828), 0, 3)
            If lendatt <> 0 Then Exit While
            '
            If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) & fileName, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                ApolloAPI.sx_CloseAll()
                AppHelpers.ExitApplication(False, "")
            End If
        End While
        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))

        If BatchRunner.ScanBetaTags(StringTable.GetString2(70), True) Then
            ApolloAPI.sx_Select(CShort(lendatt))
            numReg = ApolloAPI.sx_RecCount()

            ApolloAPI.sx_GoTop()

            While True
                ApolloAPI.sx_Select(CShort(lendatt))
                If ApolloAPI.sx_Eof() <> 0 Then Exit While

                fatturaPIVA = ApolloAPI.sx_GetString(StringTable.GetString2(135200)).Trim()
                fatturaIvaAnagra = ApolloAPI.sx_GetString(StringTable.GetString2(320926)).Trim()
                nomeBeneficiario = ApolloAPI.sx_GetString(StringTable.GetString2(134854))
                '
                fatturaData = ApolloAPI.sx_GetString(StringTable.GetString2(135182))
                numeroFatt = Mid(ApolloAPI.sx_GetString(StringTable.GetString2(135150)) & Space(7), 1, 7)
                '
                fatturaImponibile = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(492972)))
                '
                If fatturaImponibile <> 0 And fatturaPIVA <> AppState.ClientNote And ((fatturaIvaAnagra = "" And nomeBeneficiario.Trim() = "") Or Mid(nomeBeneficiario, 1, 1) = StringTable.GetString2(1474)) Then
                    ApolloAPI.sx_Select(CShort(lendatt))
                    ' The raw year-file record is captured while its own area is selected, before
                    ' switching to the main table.
                    ApolloAPI.sx_GetRecord(recordBuffer)
                    '
                    ApolloAPI.sx_Select(BatchRunner.BetaCursor)
                    flexFetName = fatturaPIVA & fatturaData & numeroFatt
                    ' When the main table already holds the key, its link fields and amounts
                    ' 492932 and 492912 are saved, the old row is deleted and the year-file record
                    ' is appended with those values written back; otherwise the record is appended
                    ' unchanged.
                    If ApolloAPI.sx_Seek(flexFetName) <> 0 Then
                        ApolloAPI.sx_Select(BatchRunner.BetaCursor)
                        ivaAnagraEsistente = ApolloAPI.sx_GetString(StringTable.GetString2(320926)).Trim()
                        nomeEsistente = ApolloAPI.sx_GetString(StringTable.GetString2(134854))
                        imponibileEsistente = CStr(ApolloAPI.sx_GetDouble(StringTable.GetString2(492912)))
                        importoEsistente = CStr(ApolloAPI.sx_GetDouble(StringTable.GetString2(492932)))
                        ApolloAPI.sx_Delete()

                        ApolloAPI.sx_Select(BatchRunner.BetaCursor)
                        ApolloAPI.sx_AppendBlank()
                        ApolloAPI.sx_PutRecord(recordBuffer)
                        ApolloAPI.sx_Replace(StringTable.GetString2(320926), 1024, ByteConverter.ToDefaultBytes(ivaAnagraEsistente))
                        ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(nomeEsistente))
                        ApolloAPI.sx_PutDouble(StringTable.GetString2(492932), CDbl(importoEsistente))
                        ApolloAPI.sx_PutDouble(StringTable.GetString2(492912), CDbl(imponibileEsistente))
                        ApolloAPI.sx_Commit()

                    Else

                        ApolloAPI.sx_Select(BatchRunner.BetaCursor)
                        ApolloAPI.sx_AppendBlank()
                        ApolloAPI.sx_PutRecord(recordBuffer)
                        ApolloAPI.sx_Commit()

                    End If
                    ApolloAPI.sx_Select(BatchRunner.BetaCursor)
                    '
                    ApolloAPI.sx_PutDouble(StringTable.GetString2(492972), 0)

                    ApolloAPI.sx_PutDouble(StringTable.GetString2(492948), CDbl(fatturaImponibile))

                    contoNotul = ApolloAPI.sx_GetString(StringTable.GetString2(135200)).Trim()
                    con = ApolloAPI.sx_GetString(StringTable.GetString2(135108)).Trim()

                    ' A blank field 135108 is filled with code 59736 followed by the row's 135200
                    ' value; MergeDuplicateRecords later takes characters 3–4 of this field as a
                    ' file code.
                    If con = "" Then
                        ApolloAPI.sx_Replace(StringTable.GetString2(135108), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(59736) & contoNotul))
                    End If
                    ApolloAPI.sx_Commit()
                End If
                ApolloAPI.sx_Select(CShort(lendatt))
                ApolloAPI.sx_Skip(1)
            End While
            ApolloAPI.sx_Select(BatchRunner.BetaCursor)
            ' Packing removes the main rows replaced in this pass before all areas are closed.
            ApolloAPI.sx_Pack()
            ApolloAPI.sx_CloseAll()
        End If

        LicenseVerifier.RunProcess(AppState.ButtonDownloadText, False, False, False)

        RecalculateBalances("")
    End Sub

    ''' <summary>
    ''' Rewrites field 135182 on selected main rows to the value found for them in the area reached
    ''' through BatchRunner.Setting144, and mirrors the change into the following year's file when
    ''' it exists. primAnno 1 to 4 selects the mode passed to ModeRouter.ApplyMode and the value
    ''' required in field 1222964; the function returns False on every path.
    ''' </summary>
    Public Function PrepareCategoryTable(primAnno As Short) As Boolean

        Dim esito As Boolean = False
        Dim sortNum As Short = 21
        Dim progress As String
        Dim numFatt As Integer
        Dim iva As String
        Dim cognoFatt As String
        Dim fatturaAnno As Integer
        Dim modoRisultato As Integer = 0
        Dim mesePrecedente As String
        Dim numRecord As Integer
        Dim fatturaPIVA As String
        Dim fatturaIvaAnagra As String
        Dim idColFatt As String
        Dim anagraFileName As String
        Dim anagraFileNumber As Integer = 0

        ' These defaults match primAnno 1, and any value outside 1–4 keeps them; for example
        ' primAnno 3 gives 23 and 8.
        fatturaAnno = 6
        '
        Select Case primAnno
            Case 1
                sortNum = 21
                fatturaAnno = 6
            Case 2
                sortNum = 22
                fatturaAnno = 7
            Case 3
                sortNum = 23
                fatturaAnno = 8
            Case 4
                sortNum = 24
                fatturaAnno = 9
        End Select

        ModeRouter.ApplyMode(sortNum, modoRisultato, "")
        '
        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
        '
        ApolloAPI.sx_Select(BatchRunner.Setting144)
        '
        If ApolloAPI.sx_RecCount() = 0 Then
            ' An empty Setting144 area leaves nothing to rewrite, so all areas are closed and
            ' False is returned.
            ApolloAPI.sx_CloseAll()
        Else
            If BatchRunner.ScanBetaTags(StringTable.GetString2(70), True) Then
                ' One more than characters 9–10 of AppState.CurrencyCode, formatted with code 498,
                ' names the next year's file; for example "24" gives 25.
                mesePrecedente = (Val(Mid(AppState.CurrencyCode, 9, 2)) + 1).ToString(StringTable.GetString2(498))
                '
                anagraFileName = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonDownloadText & mesePrecedente & StringTable.GetString2(90252)
                '
                If Dir(anagraFileName, FileAttribute.Normal) <> "" Then
                    While True
                        anagraFileNumber = ApolloAPI.sx_Use(anagraFileName, StringTable.GetString2(1223828), 0, 3)
                        If anagraFileNumber <> 0 Then Exit While
                        If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) & anagraFileName, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                            ApolloAPI.sx_CloseAll()
                            AppHelpers.ExitApplication(False, "")
                        End If
                    End While
                    ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                Else
                    ' Without that file anagraFileName is cleared and the mirroring step in the
                    ' loop is skipped.
                    anagraFileName = ""
                End If
                '
                ApolloAPI.sx_Select(BatchRunner.BetaCursor)
                '
                numRecord = 1
                While True
                    ApolloAPI.sx_Select(BatchRunner.BetaCursor)
                    ' Rows are visited by record number from 1 until sx_Eof, with the main area
                    ' reselected each time because the body switches to other areas.
                    ApolloAPI.sx_Go(numRecord)
                    If ApolloAPI.sx_Eof() <> 0 Then Exit While

                    iva = ApolloAPI.sx_GetString(StringTable.GetString2(905058))

                    fatturaIvaAnagra = ApolloAPI.sx_GetString(StringTable.GetString2(135200)).Trim()

                    fatturaPIVA = ApolloAPI.sx_GetString(StringTable.GetString2(135182))

                    numFatt = CInt(Val(ApolloAPI.sx_GetString(StringTable.GetString2(1222964))))
                    '
                    cognoFatt = ApolloAPI.sx_GetString(StringTable.GetString2(613280)).Trim()
                    '
                    If (Val(fatturaIvaAnagra) = Val(AppState.ClientNote)) And (numFatt = fatturaAnno) Then
                        ApolloAPI.sx_Select(BatchRunner.Setting144)
                        ' The row's field 905058 value is looked up in the Setting144 area; the
                        ' found field 134854 replaces the row's 135182 only when they differ.
                        If ApolloAPI.sx_Seek(iva) <> 0 Then
                            '
                            progress = ApolloAPI.sx_GetString(StringTable.GetString2(134854))
                            If progress <> fatturaPIVA Then
                                ApolloAPI.sx_Select(BatchRunner.BetaCursor)
                                ApolloAPI.sx_Replace(StringTable.GetString2(135182), 1024, ByteConverter.ToDefaultBytes(progress))
                                If anagraFileName <> "" Then
                                    ApolloAPI.sx_Select(CShort(anagraFileNumber))
                                    ' The seek key uses the row's 135182 value read before the
                                    ' replacement, so the year file is matched on the old value
                                    ' and then given the new one.
                                    idColFatt = fatturaIvaAnagra & fatturaPIVA
                                    If ApolloAPI.sx_Seek(idColFatt) <> 0 Then ApolloAPI.sx_Replace(StringTable.GetString2(135182), 1024, ByteConverter.ToDefaultBytes(progress))
                                End If
                            End If
                        End If
                    End If
                    '
                    ApolloAPI.sx_Select(BatchRunner.BetaCursor)
                    numRecord = numRecord + 1
                End While
                ' Changes are committed once, after the loop, with the main area selected, and
                ' then all areas are closed.
                ApolloAPI.sx_Commit()
                ApolloAPI.sx_CloseAll()
            End If
        End If
        Return esito
    End Function

End Module
End Namespace
