' Maintains the card records of the PianoContab table, reached by selecting the
' BatchRunner.Setting47 work area. For each card, AllocateAmountByDays splits the amount in
' DataInizioA into two day-based shares, and the callers store them back into ValoreA and PctIvaA.
' ImportRecords and SynchronizeRecords first rewrite those shares. Then, for qualifying cards,
' they find or create an entry in the tertiary table and append a two-row document to the
' LastIndexThird area, counting the writes in the shared nContaMovimenti. MergeDataFile calls
' PurgeExpiredRecords, copies still-valid records from an external data file and recomputes every
' share; FinalizeCounters removes the documents SynchronizeRecords marked and lowers a stored
' counter by the number removed. Apart from AllocateAmountByDays, every routine works through the
' sx_ table calls, so whichever work area is selected before a read or write decides the table it
' touches.
Imports Activation
Imports AmountTools
Imports Apollo.ApolloAPI
Imports ApolloFormatting
Imports CodeUtils
Imports Data
Imports Formatting
Imports ProgressDialogs
Imports QuickMastro
Imports Resources2
Imports SessionState

Namespace RecordMaintenance2
    Module RecordProcessor

        ''' <summary>
        ''' Raw record buffer used by MergeDataFile: sx_GetRecord fills it from the source file and
        ''' sx_PutRecord writes the same bytes into the appended PianoContab record, copying a whole
        ''' record without reading it field by field. Bounds 0 to 15000 give 15001 bytes.
        ''' </summary>
        Private aBufferRecord(15000) As Byte
        ''' <summary>
        ''' Causa text of the record the current loop is on; ImportRecords, MergeDataFile and
        ''' SynchronizeRecords assign it as they walk the table.
        ''' </summary>
        Private cCausaCorrente As String
        ''' <summary>
        ''' Count of document writes, reset to zero at the start of ImportRecords and
        ''' SynchronizeRecords and used as their result; ImportRecords adds 2 per document (once
        ''' after the append, once after the commit), SynchronizeRecords adds 1.
        ''' </summary>
        Private nContaMovimenti As Integer

        'Conta le carte con quota e residuo ancora da consumare
        Public Function ProcessPendingRecords() As Integer

            ' Makes a read-only pass over PianoContab: each card with a code and a valid date
            ' range goes through AllocateAmountByDays with its own reference date, and the card is
            ' counted when both returned shares are strictly positive. Nothing is written back, so
            ' calling it before or after the other routines only changes what it sees, not the
            ' table.
            Dim nResiduo, nQuota, nValore, nPercentuale As Decimal
            Dim nGiorniCarta As Long
            Dim dOggi, dDataRif, dDataFin, dDataIni As Date
            Dim nNumGiorni, cDataRifFmt, cDataFinFmt, cDataIniFmt, cSegno, cDataFin, cDataRif, cDataIni, cTipoRep, cPctIvaA, cValoreA, cDataScadA, cValore, cCodCarta As Object
            Dim iConta As Integer = 0

            ' The loop reselects Setting47 before each Eof test and before each Skip, so the pass
            ' keeps walking that area even if a call inside changes the selection.
            BatchRunner.OpenReportExtraColumnUTable("PianoContab", True)
            sx_GoTop()
            Do
                sx_Select(BatchRunner.Setting47)
                If sx_Eof() <> 0 Then Exit Do

                ' Card code is trimmed so a blank field compares equal to the empty string in the
                ' filter below.
                cCodCarta = sx_GetString("Carta").Trim
                ' DataInizioA holds the card's amount, not a date: Val turns it into nValore
                ' further down, stopping at the first non-numeric character and giving 0 for empty
                ' text.
                cValore = sx_GetString("DataInizioA")
                cDataScadA = sx_GetString("DataScadA")
                cValoreA = sx_GetString("ValoreA")
                cPctIvaA = sx_GetString("PctIvaA")
                cTipoRep = sx_GetString("TipoRep").Trim
                ' Start, reference and end dates come from fields named by StringTable entries;
                ' only the end date is trimmed before the emptiness test.
                cDataIni = sx_GetString(StringTable.GetString2(322452))
                cDataRif = sx_GetString(StringTable.GetString2(1291108))
                cDataFin = sx_GetString(StringTable.GetString2(322466)).Trim

                If cTipoRep = "." Then
                    cSegno = StringTable.GetString2(64)
                Else
                    cSegno = "."
                End If

                'Individuazione data inizio e fine consumo della carta
                Dim oFormat As New DateFormatter
                ' -999 marks a card without a start or end date; with the >= 0 test below it also
                ' drops cards whose end precedes their start, e.g. an end 10 days before the start
                ' gives -10 and the card is skipped.
                If cDataIni <> "" And cDataFin <> "" Then
                    cDataIniFmt = oFormat.Format(cDataIni, "YYYYMMDD")
                    cDataFinFmt = oFormat.Format(cDataFin, "YYYYMMDD")
                    cDataRifFmt = oFormat.Format(cDataRif, "YYYYMMDD")
                    nNumGiorni = DateDiff(DateInterval.Day, AppHelpers.ParseDate(CStr(cDataIniFmt), False), AppHelpers.ParseDate(CStr(cDataFinFmt), False))
                Else
                    nNumGiorni = -999
                End If

                ' Dates are parsed into Date values and the four outputs are zeroed for every
                ' record, because AllocateAmountByDays fills them ByRef.
                If nNumGiorni >= 0 And cCodCarta <> "" Then
                    dDataIni = AppHelpers.ParseDate(CStr(cDataIniFmt), False)
                    dDataFin = AppHelpers.ParseDate(CStr(cDataFinFmt), False)
                    dDataRif = AppHelpers.ParseDate(CStr(cDataRifFmt), False)
                    ' Today is taken from AppState.CurrencySymbol, the same text
                    ' AllocateAmountByDays uses as its upper clamp, so this fourth date starts at
                    ' that bound.
                    dOggi = CDate(AppState.CurrencySymbol)
                    nValore = Val(cValore)
                    nQuota = 0
                    nResiduo = 0
                    nGiorniCarta = 0
                    nPercentuale = 0

                    ' Argument order matters: nQuota receives the share weighted by the days from
                    ' the end of the consumption period to the window end, and nResiduo receives
                    ' the share for the consumed days.
                    AllocateAmountByDays(dDataIni, dDataFin, dDataRif, dOggi, nValore,
                                         nQuota, nResiduo, nGiorniCarta, nPercentuale)

                    ' With the worked example in AllocateAmountByDays (two shares of 110.00) the
                    ' card is counted; a zero on either side leaves it out.
                    If nResiduo > 0 And nQuota > 0 Then iConta = iConta + 1
                End If
                ' Reselect before Skip so the cursor advances in PianoContab and not in whatever
                ' area was last selected.
                sx_Select(BatchRunner.Setting47)
                sx_Skip(1)
            Loop
            sx_CloseAll()

            Return iConta

        End Function


        ''' <summary>
        ''' Splits dStatoAbb into two day-proportional shares. Call the four dates A, B, C, D in
        ''' parameter order, X the date parsed from AppState.CurrencyCode and Y the date parsed from
        ''' AppState.CurrencySymbol. C and D are clamped into X..Y, a chain of rules then moves A,
        ''' B, C and D, and finally tDep = (D-C+1)/(B-A+1) and tAbb = (B-D)/(B-A+1). All four dates
        ''' are ByRef, so callers see the adjusted values, and string arguments get the adjusted
        ''' dates written back.
        ''' </summary>
        Public Sub AllocateAmountByDays(ByRef dDataInizioAbb As Date, _
                                   ByRef dDataInizioDep As Date, _
                                   ByRef dDataScadDep As Date, _
                                   ByRef cDataScad As Date, _
                                  dStatoAbb As Decimal, _
                                  ByRef iValAbb As Decimal, _
                                  ByRef iDepVal As Decimal, _
                                  ByRef nGiorniCarta As Integer, _
                                  ByRef puCarta As Decimal)

            ' C and D are raised to X when earlier; the next two lines lower them to Y when later,
            ' so with X on or before Y both end up inside X..Y.
            If DateDiff(DateInterval.Day, dDataScadDep, AppHelpers.ParseDate(AppState.CurrencyCode, False)) > 0 Then dDataScadDep = AppHelpers.ParseDate(AppState.CurrencyCode, False)
            If DateDiff(DateInterval.Day, cDataScad, AppHelpers.ParseDate(AppState.CurrencyCode, False)) > 0 Then cDataScad = AppHelpers.ParseDate(AppState.CurrencyCode, False)
            If DateDiff(DateInterval.Day, dDataScadDep, AppHelpers.ParseDate(AppState.CurrencySymbol, False)) < 0 Then dDataScadDep = AppHelpers.ParseDate(AppState.CurrencySymbol, False)
            If DateDiff(DateInterval.Day, cDataScad, AppHelpers.ParseDate(AppState.CurrencySymbol, False)) < 0 Then cDataScad = AppHelpers.ParseDate(AppState.CurrencySymbol, False)

            ' A window whose end B precedes its start A is replaced as a whole by X..Y.
            If DateDiff(DateInterval.Day, dDataInizioAbb, dDataInizioDep) < 0 Then
                dDataInizioAbb = AppHelpers.ParseDate(AppState.CurrencyCode, False)
                dDataInizioDep = AppHelpers.ParseDate(AppState.CurrencySymbol, False)
            End If
            ' If D precedes C, C moves back to X and the window end B moves to Y.
            If DateDiff(DateInterval.Day, dDataScadDep, cDataScad) < 0 Then
                dDataScadDep = AppHelpers.ParseDate(AppState.CurrencyCode, False)
                dDataInizioDep = AppHelpers.ParseDate(AppState.CurrencySymbol, False)
            End If

            ' When X falls between A and D inclusive, C starts exactly at X.
            If DateDiff(DateInterval.Day, dDataInizioAbb, AppHelpers.ParseDate(AppState.CurrencyCode, False)) >= 0 And DateDiff(DateInterval.Day, cDataScad, AppHelpers.ParseDate(AppState.CurrencyCode, False)) <= 0 Then
                dDataScadDep = AppHelpers.ParseDate(AppState.CurrencyCode, False)
            End If

            ' D is never allowed past the window end B.
            If DateDiff(DateInterval.Day, cDataScad, dDataInizioDep) < 0 Then cDataScad = dDataInizioDep

            ' When the window ends on or after Y and A does not come after C, D is pushed to Y.
            If DateDiff(DateInterval.Day, dDataInizioDep, AppHelpers.ParseDate(AppState.CurrencySymbol, False)) <= 0 And DateDiff(DateInterval.Day, dDataScadDep, dDataInizioAbb) <= 0 Then
                cDataScad = AppHelpers.ParseDate(AppState.CurrencySymbol, False)
            End If

            ' When A falls after C, on or after X, and B does not pass Y, C and D take A and B.
            If DateDiff(DateInterval.Day, dDataScadDep, dDataInizioAbb) < 0 And DateDiff(DateInterval.Day, dDataInizioAbb, AppHelpers.ParseDate(AppState.CurrencyCode, False)) <= 0 _
               And DateDiff(DateInterval.Day, dDataInizioDep, AppHelpers.ParseDate(AppState.CurrencySymbol, False)) >= 0 Then
                dDataScadDep = dDataInizioAbb
                cDataScad = dDataInizioDep
            End If

            ' When A falls after C and lies inside X..Y, only C moves, to A.
            If DateDiff(DateInterval.Day, dDataScadDep, dDataInizioAbb) > 0 And DateDiff(DateInterval.Day, dDataInizioAbb, AppHelpers.ParseDate(AppState.CurrencyCode, False)) <= 0 _
               And DateDiff(DateInterval.Day, dDataInizioAbb, AppHelpers.ParseDate(AppState.CurrencySymbol, False)) >= 0 Then
                dDataScadDep = dDataInizioAbb
            End If

            Dim iGiorniAbb As Long
            Dim iGIorniDep As Long
            Dim tDep As Decimal
            Dim tAbb As Decimal

            ' If A comes after D, the first share is 0 and the whole amount goes to the second
            ' share (tAbb = 1).
            If DateDiff(DateInterval.Day, cDataScad, dDataInizioAbb) > 0 Then
                tDep = 0
                tAbb = 1
                iGIorniDep = DateDiff(DateInterval.Day, dDataInizioAbb, dDataInizioDep)
            Else
                ' Both counts include both end days, so equal dates give 1.
                nGiorniCarta = DateDiff(DateInterval.Day, dDataScadDep, cDataScad) + 1           ' gg di consumo della carta

                iGiorniAbb = DateDiff(DateInterval.Day, dDataInizioAbb, dDataInizioDep) + 1       ' gg di consumo abbonamento

                ' A negative count is floored at 1; a count of exactly 0 (B one day before A) is
                ' handled by the <> 0 test below.
                If iGiorniAbb < 0 Then iGiorniAbb = 1
                If iGiorniAbb < 0 Then iGiorniAbb = 1

                ' A window that ended before X gives the whole amount to the first share (tDep =
                ' 1).
                If DateDiff(DateInterval.Day, dDataInizioDep, AppHelpers.ParseDate(AppState.CurrencyCode, False)) > 0 Then
                    tDep = 1
                    tAbb = 0
                    iGIorniDep = 0
                Else
                    ' Days from D to the window end B, floored at 0 just below.
                    iGIorniDep = DateDiff(DateInterval.Day, cDataScad, dDataInizioDep)

                    If iGiorniAbb <> 0 Then
                        If iGIorniDep < 0 Then iGIorniDep = 0

                        If nGiorniCarta > iGiorniAbb Then nGiorniCarta = iGiorniAbb             'se gg di consumo carta supera gg abbonamento

                        ' Worked example, days counted from A: A=0, B=30, X=9, Y=19, C=4, D=19. C
                        ' is raised to X=9, the X-between rule keeps C=9, and D is set to Y=19.
                        ' Then nGiorniCarta = 19-9+1 = 11, iGiorniAbb = 31, iGIorniDep = 30-19 =
                        ' 11, and tDep = tAbb = 11/31. With an amount of 310, both shares are
                        ' 110.00 and puCarta is 35.48.
                        tDep = nGiorniCarta / iGiorniAbb
                        tAbb = iGIorniDep / iGiorniAbb
                    Else
                        tDep = 1
                        tAbb = 0
                    End If
                End If
            End If
            ' Each share is rounded to 2 decimals on its own, and the two ratios are independent,
            ' so the shares need not add up to dStatoAbb, as in the example where 110.00 + 110.00
            ' is less than 310.
            iDepVal = Math.Round(dStatoAbb * tDep, 2)
            iValAbb = Math.Round(dStatoAbb * tAbb, 2)

            ' puCarta is the first share expressed as a percentage with 2 decimals.
            puCarta = Math.Round(100 * tDep, 2)
            ' The day count handed back to the caller is never negative.
            If nGiorniCarta < 0 Then nGiorniCarta = 0
        End Sub

        ''' <summary>
        ''' Works in two phases. First, every dated card gets its shares recomputed and stored
        ''' (ValoreA = first share, PctIvaA = second share). Then, only if some card ended with a
        ''' zero second share, each such card with a nonzero DataScadA amount produces a two-row
        ''' document in LastIndexThird. Returns nContaMovimenti, or the integer parsed from
        ''' StringTable entry 1580 when a setup check, a lookup or code generation stops the run
        ''' early.
        ''' </summary>
        Public Function ImportRecords(ByVal cDatainizio As String, ByVal cDataFine As String) As Integer

            Dim cVuoto As String
            Dim cCodMov As String
            Dim cAccCampo2 As String
            Dim cAccCampo1 As String
            Dim cMovCampo2 As String
            Dim cMovCampo1 As String
            Dim cDataRifFmt As String
            Dim cDataFinFmt As String
            Dim cDataIniFmt As String
            ' Early-exit result, returned unchanged by every abort path below.
            Dim nRisultato As Integer = CInt(StringTable.GetString2(1580))
            Dim cCoda, cSpazi, cSegnoRiga, cImportoRiga, cContoRiga As String
            Dim cDataDoc2, cDataDoc1, cTipoDoc, cNumDoc As Object
            Dim cProgressivo, cChiave, cRifSeek As String
            Dim iNuovo As Integer
            Dim cSottoconto, cConto, cPrefisso, cChiaveRicerca, cTrovato, cEsito, cLookupRef, cLookupKey, cCodCartaMov, cCausaMov As String
            Dim nValoreA, nImporto As Decimal
            Dim cDescr2, cDescr1, cDescrizione, cCodice As String
            Dim bTrovatoAcc, bTrovatoMov As Boolean
            Dim cUltimoAcc, cUltimoMov As String
            Dim nQuotaCarta As Decimal
            Dim cResiduo As String
            Dim nPercentuale As Decimal
            Dim nGiorni As Long
            Dim nResiduo, nQuota, nValore As Decimal
            Dim cOggi, cRiferimento, cFine, cInizio As String
            Dim nNumGiorni As Object
            Dim cSegno, cDataFin, cDataRif, cDataIni, cTipoRep, cPctIvaA, cValoreA, cDataScadA, cValore, cCodCarta As String
            Dim nRecord As Integer

            Dim cProgress As ProgressForm

            cProgress = New ProgressForm
            cProgress.labeltop.Text = "Selezione carte per abbonamenti "
            cProgress.Text = "Motore di ricerca  "

            With cProgress.ProgressBar
                .Value = 1
                ' The label shows Int(Value/Maximum*100) through Str, which prefixes positive
                ' numbers with a space; with a Maximum of 100, a Value of 10 shows " 10 %".
                cProgress.labelfondo.Text = Str(Int(.Value / .Maximum * 100)) + " %"
                cProgress.Show()
                cProgress.Refresh()
            End With

            With cProgress.ProgressBar
                .Value = 10
                cProgress.labelfondo.Text = Str(Int(.Value / .Maximum * 100)) + " %"
                cProgress.Show()
                cProgress.Refresh()
            End With

            ' Reset here because the counter is module state shared with SynchronizeRecords.
            nContaMovimenti = 0
            ' Becomes True when any card ends the first pass with a zero second share; it gates
            ' the whole document phase.
            Dim bCarta As Boolean = False

            BatchRunner.OpenReportExtraColumnUTable("PianoContab", True)
            sx_GoTop()

            Do
                sx_Select(BatchRunner.Setting47)
                If sx_Eof() <> 0 Then Exit Do

                cCodCarta = sx_GetString("Carta").Trim
                cValore = sx_GetString("DataInizioA")
                cDataScadA = sx_GetString("DataScadA")
                cValoreA = sx_GetString("ValoreA")
                cPctIvaA = sx_GetString("PctIvaA")
                cTipoRep = sx_GetString("TipoRep").Trim
                cDataIni = sx_GetString(StringTable.GetString2(322452))
                cDataRif = sx_GetString(StringTable.GetString2(1291108))
                cDataFin = sx_GetString(StringTable.GetString2(322466)).Trim

                If cTipoRep = "." Then
                    cSegno = StringTable.GetString2(64)
                Else
                    cSegno = "."
                End If

                'Individuazione data inizio e fine consumo della carta
                Dim oFormat As New DateFormatter
                If cDataIni <> "" And cDataFin <> "" Then
                    cDataIniFmt = oFormat.Format(cDataIni, "YYYYMMDD")
                    cDataFinFmt = oFormat.Format(cDataFin, "YYYYMMDD")
                    cDataRifFmt = oFormat.Format(cDataRif, "YYYYMMDD")
                    nNumGiorni = DateDiff(DateInterval.Day, AppHelpers.ParseDate(cDataIniFmt, False), AppHelpers.ParseDate(cDataFinFmt, False))
                Else
                    nNumGiorni = -999
                End If

                ' Same filter as ProcessPendingRecords, but here the results are stored back into
                ' the card.
                If nNumGiorni >= 0 And cCodCarta <> "" Then
                    cInizio = CStr(AppHelpers.ParseDate(cDataIniFmt, False))
                    cFine = CStr(AppHelpers.ParseDate(cDataFinFmt, False))
                    cRiferimento = CStr(AppHelpers.ParseDate(cDataRifFmt, False))
                    ' Unlike ProcessPendingRecords, today stays as CurrencySymbol text; the call
                    ' converts it.
                    cOggi = AppState.CurrencySymbol
                    nValore = Val(cValore)
                    nQuota = 0
                    nResiduo = 0
                    nGiorni = 0
                    nPercentuale = 0

                    ' The date strings go into ByRef Date parameters, so VB converts them for the
                    ' call and copies the adjusted dates back into them; only the returned amounts
                    ' are used afterwards.
                    AllocateAmountByDays(cInizio, cFine, cRiferimento, cOggi, nValore,
                                         nQuota, nResiduo, nGiorni, nPercentuale)

                    ' ValoreA is overwritten with the first share and PctIvaA with the second,
                    ' both formatted to 2 decimals; the document phase reads these stored texts
                    ' back instead of recomputing.
                    cResiduo = AmountFormatter.FormatDecimalPlaces(nResiduo, 2)
                    nQuotaCarta = nQuota
                    cPctIvaA = AmountFormatter.FormatDecimalPlaces(nQuotaCarta, 2)

                    sx_Select(BatchRunner.Setting47)
                    sx_Replace("ValoreA", 1024, ByteConverter.ToDefaultBytes(cResiduo))
                    sx_Replace("PctIvaA", 1024, ByteConverter.ToDefaultBytes(cPctIvaA))
                    sx_Commit()

                    ' One card with a zero second share is enough to enable the document phase.
                    If nQuotaCarta = 0 Then bCarta = True
                End If
                sx_Select(BatchRunner.Setting47)
                sx_Skip(1)
            Loop
            sx_CloseAll()

            If bCarta Then

                ' Record 1 of the amount-column table holds the two movement prefixes: one in a
                ' StringTable-named field and one in "ultimoacc".
                BatchRunner.OpenReportAmountColumnTable("PianoContab", True)
                sx_Go(1)
                cUltimoMov = sx_GetString(StringTable.GetString2(410720)).Trim
                cUltimoAcc = sx_GetString("ultimoacc").Trim
                sx_Close()

                ' The run stops here only when neither prefix is three characters long; a single
                ' bad prefix is caught later, per card, by the Len = 3 check before a code is
                ' built.
                If Len(cUltimoMov) <> 3 And Len(cUltimoAcc) <> 3 Then
                    cProgress.Close()
                    MsgBoxOverrides.MsgBox("Codici movimenti non impostato, Verificare", MsgBoxStyle.Information, StringTable.GetString2(1720))
                    sx_CloseAll()
                    Return nRisultato
                End If

                bTrovatoMov = False
                bTrovatoAcc = False

                ' Both prefixes are looked up in the output-text table; each hit supplies the
                ' account pair later written into a new tertiary entry, and a missing one stops
                ' the run before any document is written.
                BatchRunner.OpenReportOutputTextTable("", True)
                If sx_Seek(cUltimoMov) <> 0 Then
                    cMovCampo1 = sx_GetString(StringTable.GetString2(131688)).Trim
                    cMovCampo2 = sx_GetString(StringTable.GetString2(131700)).Trim
                    bTrovatoMov = True
                End If
                If sx_Seek(cUltimoAcc) <> 0 Then
                    cAccCampo1 = sx_GetString(StringTable.GetString2(131688)).Trim
                    cAccCampo2 = sx_GetString(StringTable.GetString2(131700)).Trim
                    bTrovatoAcc = True
                End If
                sx_Close()

                If bTrovatoMov = 0 Or bTrovatoAcc = 0 Then
                    cProgress.Close()
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(1291634), MsgBoxStyle.Information, StringTable.GetString2(1720))
                    sx_CloseAll()
                    Return nRisultato
                End If

                ' The output-text, tertiary and PianoContab tables are opened together, because
                ' the loop switches between Setting47, ReportTertiaryTableArea and LastIndexThird
                ' without reopening anything.
                BatchRunner.OpenReportOutputTextTable("", True)
                BatchRunner.OpenReportTertiaryTable("PianoContab", True)
                BatchRunner.OpenReportExtraColumnUTable("PianoContab", True)
                BatchRunner.OpenReportExtraColumnUTable("PianoContab", True)
                sx_GoTop()
                Do
                    sx_Select(BatchRunner.Setting47)
                    If sx_Eof() <> 0 Then Exit Do

                    cCausaCorrente = sx_GetString("causa").Trim
                    sx_Select(BatchRunner.Setting47)
                    cCodice = sx_GetString("Carta").Trim
                    cValore = sx_GetString("DataInizioA")
                    cDataScadA = sx_GetString("DataScadA")
                    cValoreA = sx_GetString("ValoreA")
                    cPctIvaA = sx_GetString("PctIvaA")
                    cTipoRep = sx_GetString("TipoRep").Trim
                    cDescrizione = sx_GetString(StringTable.GetString2(122734)).Trim
                    cDataIni = sx_GetString(StringTable.GetString2(322452))
                    cDataRif = sx_GetString(StringTable.GetString2(1291108))
                    cDataFin = sx_GetString(StringTable.GetString2(322466)).Trim

                    If cTipoRep = "." Then
                        cSegno = StringTable.GetString2(64)
                    Else
                        cSegno = "."
                    End If
                    ' Description split into two 25-character halves padded with spaces: a
                    ' 30-character description gives its first 25 characters, then its last 5
                    ' followed by 20 spaces.
                    cDescr1 = Mid(cDescrizione + Space(25), 1, 25)
                    cDescr2 = Mid(cDescrizione + Space(50), 26, 25)
                    ' Values stored by the first phase: PctIvaA holds the second share and ValoreA
                    ' the first, while DataScadA holds the amount to post.
                    nQuotaCarta = Val(cPctIvaA)
                    nImporto = Val(cDataScadA)
                    nValoreA = Val(cValoreA)

                    ' Only cards whose second share came out zero and which carry an amount get a
                    ' document; the record number is saved so the cursor can be put back after the
                    ' tertiary and document areas are used.
                    If nQuotaCarta = 0 And nImporto <> 0 Then
                        sx_Select(BatchRunner.Setting47)
                        nRecord = sx_RecNo()
                        sx_Select(BatchRunner.Setting47)
                        If sx_Eof() <> 0 Then Exit Do

                        cCausaMov = sx_GetString("causa").Trim
                        cDescr1 = ""
                        cDescr2 = ""
                        ' Cards whose causa begins with AppState.ClientNote produce no document
                        ' and leave the cursor where it is.
                        If Mid(cCausaMov, 1, 2) <> AppState.ClientNote Then
                            sx_Select(BatchRunner.Setting47)
                            cCodCartaMov = sx_GetString("Carta").Trim
                            ' The code used for the second row and the tertiary seek comes from
                            ' the field SynchronizeRecords fills with the movement code it
                            ' assigned, not from Carta.
                            cCodice = sx_GetString(StringTable.GetString2(591906)).Trim
                            cValore = sx_GetString("DataInizioA")
                            cDataScadA = sx_GetString("DataScadA")
                            cValoreA = sx_GetString("ValoreA")
                            cPctIvaA = sx_GetString("PctIvaA")
                            cTipoRep = sx_GetString("TipoRep").Trim
                            cDataIni = sx_GetString(StringTable.GetString2(322452))
                            cDataRif = sx_GetString(StringTable.GetString2(258972))
                            cDataFin = sx_GetString(StringTable.GetString2(322466)).Trim
                            cDescrizione = sx_GetString(StringTable.GetString2(122734)).Trim

                            If cTipoRep = "." Then
                                cSegno = StringTable.GetString2(64)
                            Else
                                cSegno = "."
                            End If
                            cDescr1 = Mid(cDescrizione + Space(25), 1, 25)
                            cDescr2 = Mid(cDescrizione + Space(50), 26, 25)
                            nValoreA = Val(cValoreA)
                            nQuotaCarta = Val(cPctIvaA)
                            nImporto = Val(cDataScadA)

                            ' A document needs a first share, an end date, a code and an amount;
                            ' any of them missing leaves the card untouched.
                            If nValoreA <> 0 And cDataFin <> "" And cCodice <> "" And nImporto <> 0 Then
                                cLookupKey = cCodice
                                cLookupRef = cCodice
                                cEsito = ""
                                ' FindRecord gets the code as both key and reference; the search
                                ' key below is built from a StringTable prefix plus
                                ' AppState.ClientNote.
                                RecordLookup.FindRecord(cLookupKey, cLookupRef, cEsito, False)
                                cTrovato = Trim(cEsito)

                                ' The sign decides which prefix and which account pair the card is
                                ' posted against.
                                If cSegno = StringTable.GetString2(64) Then
                                    cChiaveRicerca = StringTable.GetString2(1292032) + AppState.ClientNote
                                    cPrefisso = cUltimoMov
                                    cConto = cMovCampo1
                                    cSottoconto = cMovCampo2
                                Else
                                    cChiaveRicerca = StringTable.GetString2(1292110) + AppState.ClientNote
                                    cPrefisso = cUltimoAcc
                                    cConto = cAccCampo1
                                    cSottoconto = cAccCampo2
                                End If

                                ' Searches for an existing tertiary entry under cChiaveRicerca. A
                                ' record matches when its code starts with the chosen prefix and
                                ' its reference is a leading part of the key. The scan stops at
                                ' the first record whose trimmed reference differs from the key,
                                ' or at end of file.
                                iNuovo = 1
                                sx_Select(BatchRunner.ReportTertiaryTableArea)
                                sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))
                                If sx_Seek(cChiaveRicerca) <> 0 Then
                                    Do
                                        cCodMov = sx_GetString(StringTable.GetString2(649000)).Trim
                                        cRifSeek = sx_GetString(StringTable.GetString2(46662)).Trim
                                        If Mid(cCodMov, 1, 3) = cPrefisso And Mid(cChiaveRicerca, 1, Len(cRifSeek)) = cRifSeek Then
                                            iNuovo = 0
                                            Exit Do
                                        End If
                                        If cRifSeek.Trim <> cChiaveRicerca.Trim Then Exit Do
                                        sx_Skip(1)
                                        If sx_Eof() <> 0 Then Exit Do
                                    Loop
                                End If

                                ' With no entry found, a code is built from the 3-character prefix
                                ' plus a StringTable suffix and probed in tag order. A free code
                                ' gets a blank record appended carrying that code. An existing
                                ' record whose key equals StringTable entry 127722 is reused.
                                ' Otherwise positions 4 to 7 are incremented by IncrementNumber,
                                ' and a result of -1 aborts the run.
                                If iNuovo = 1 Then
                                    If cPrefisso <> "" And Len(cPrefisso) = 3 Then
                                        cCodMov = cPrefisso + StringTable.GetString2(131712)
                                        sx_Select(BatchRunner.ReportTertiaryTableArea)
                                        sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
                                        Do
                                            If Not sx_Seek(cCodMov) Then
                                                sx_AppendBlank()
                                                sx_Replace(StringTable.GetString2(127532), 1024, ByteConverter.ToDefaultBytes(cCodMov))
                                                Exit Do
                                            End If
                                            cChiave = sx_GetString(StringTable.GetString2(44606)).Trim
                                            If cChiave = StringTable.GetString2(127722) Then Exit Do
                                            cProgressivo = AmountFormatter.IncrementNumber(Mid(cCodMov, 4, 4), False)
                                            If Val(cProgressivo) = -1 Then
                                                sx_CloseAll()
                                                cProgress.Close()
                                                Return nRisultato
                                            End If
                                            cCodMov = cPrefisso + cProgressivo
                                        Loop
                                    Else
                                        cProgress.Close()
                                        sx_CloseAll()
                                        MsgBoxOverrides.MsgBox(StringTable.GetString2(131724) + cPrefisso + StringTable.GetString2(131766), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                                        Return nRisultato
                                    End If
                                End If

                                ' A new or reused entry gets its key, account pair and numeric
                                ' fields initialised; an existing match is left as it is.
                                sx_Select(BatchRunner.ReportTertiaryTableArea)
                                If iNuovo = 1 Then
                                    sx_Replace(StringTable.GetString2(44606), 1024, ByteConverter.ToDefaultBytes(cChiaveRicerca))
                                    sx_PutDouble(StringTable.GetString2(127554), 0)
                                    sx_PutDouble(StringTable.GetString2(127564), 0)
                                    sx_PutDouble(StringTable.GetString2(127574), 0)
                                    sx_PutDouble(StringTable.GetString2(127584), 0)
                                    sx_Replace(StringTable.GetString2(127542), 1024, ByteConverter.ToDefaultBytes(cVuoto))
                                    sx_Replace(StringTable.GetString2(127542), 1024, ByteConverter.ToDefaultBytes("."))
                                    sx_PutDouble(StringTable.GetString2(127594), 0)
                                    sx_PutDouble(StringTable.GetString2(127614), 0)
                                    sx_Replace(StringTable.GetString2(131136), 1024, ByteConverter.ToDefaultBytes(cConto))
                                    sx_Replace(StringTable.GetString2(131148), 1024, ByteConverter.ToDefaultBytes(cSottoconto))
                                    sx_PutDouble(StringTable.GetString2(132046), 0)
                                    sx_Replace(StringTable.GetString2(132070), 1024, ByteConverter.ToDefaultBytes(""))
                                    sx_Commit()
                                End If

                                ' The card's own code must exist in the tertiary table; otherwise
                                ' the run stops with a message naming it.
                                sx_Select(BatchRunner.ReportTertiaryTableArea)
                                sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
                                sx_GoTop()
                                If sx_Seek(cCodice) = 0 Then
                                    cProgress.Close()
                                    MsgBoxOverrides.MsgBox(StringTable.GetString2(1213166) + cCodice + StringTable.GetString2(1292190), MsgBoxStyle.Information, StringTable.GetString2(1720))
                                    sx_CloseAll()
                                    Return nRisultato
                                End If

                                ' The next document number is taken from the last record in tag
                                ' order, normalised and incremented; a result equal to StringTable
                                ' entry 30804 aborts before anything is appended.
                                sx_Select(BatchRunner.LastIndexThird)
                                sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
                                sx_GoBottom()
                                cNumDoc = sx_GetString(StringTable.GetString2(134854))
                                cNumDoc = AmountFormatter.NormalizeTextSafe(cNumDoc)
                                cNumDoc = AmountFormatter.IncrementWithLimits(cNumDoc)
                                If cNumDoc = StringTable.GetString2(30804) Then
                                    cProgress.Close()
                                    sx_CloseAll()
                                    Return nRisultato
                                End If

                                sx_Select(BatchRunner.LastIndexThird)
                                ' The document is appended before its fields are set and is
                                ' counted here and again after the commit.
                                sx_AppendBlank()
                                nContaMovimenti = nContaMovimenti + 1
                                If cSegno = StringTable.GetString2(64) Then
                                    cTipoDoc = StringTable.GetString2(1292330)
                                Else
                                    cTipoDoc = StringTable.GetString2(1292408)
                                End If
                                ' Characters 1-2, 4-5 and 7-10 of cDataFine are joined, so text
                                ' laid out as dd/mm/yyyy becomes ddmmyyyy; both document dates use
                                ' it.
                                cDataDoc1 = Mid(cDataFine, 1, 2) + Mid(cDataFine, 4, 2) + Mid(cDataFine, 7, 4)
                                cDataDoc2 = Mid(cDataFine, 1, 2) + Mid(cDataFine, 4, 2) + Mid(cDataFine, 7, 4)
                                sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(cNumDoc)))
                                sx_Replace(StringTable.GetString2(318028), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(360)))
                                sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(CStr(cDataDoc1)))
                                sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(CStr(cDataDoc2)))
                                sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(CStr(cTipoDoc)))
                                sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(1292488)))
                                sx_Replace(StringTable.GetString2(134916), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(360)))
                                sx_PutDouble(StringTable.GetString2(134974), 0)

                                ' The first row is laid out as movement code (7 characters) +
                                ' amount padded or cut to 9 characters + sign + 14 spaces + the
                                ' StringTable 360 tail; a 7-character amount text gets two
                                ' trailing spaces.
                                cContoRiga = Mid(cCodMov, 1, 7)
                                cImportoRiga = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(nImporto, 9)) + Space(9), 1, 9)
                                cSegnoRiga = cSegno
                                cSpazi = Space(14)
                                cCoda = StringTable.GetString2(360)
                                sx_Replace(StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(cContoRiga + cImportoRiga + cSegnoRiga + cSpazi + cCoda))
                                sx_Replace(StringTable.GetString2(135248), 1024, ByteConverter.ToDefaultBytes(cDescr1))

                                ' The second row mirrors the first on the card's code, with the
                                ' same amount and the other of the two sign values.
                                cContoRiga = Mid(cCodice, 1, 7)
                                cImportoRiga = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(nImporto, 9)) + Space(9), 1, 9)
                                If cSegno = StringTable.GetString2(64) Then
                                    cSegnoRiga = "."
                                Else
                                    cSegnoRiga = StringTable.GetString2(64)
                                End If
                                cSpazi = Space(14)
                                cCoda = StringTable.GetString2(360)
                                sx_Replace(StringTable.GetString2(492996), 1024, ByteConverter.ToDefaultBytes(cContoRiga + cImportoRiga + cSegnoRiga + cSpazi + cCoda))
                                sx_Replace(StringTable.GetString2(135280), 1024, ByteConverter.ToDefaultBytes(cDescr2))
                                sx_Commit()
                                nContaMovimenti = nContaMovimenti + 1
                            End If

                            ' Restores Setting47 to the card saved in nRecord, so the outer Skip
                            ' continues from it.
                            sx_Select(BatchRunner.Setting47)
                            sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
                            sx_Go(nRecord)
                        End If
                    End If
                    sx_Select(BatchRunner.Setting47)
                    sx_Skip(1)
                Loop
                sx_CloseAll()
            End If

            cProgress.Close()
            nRisultato = nContaMovimenti
            Return nRisultato

        End Function

        ''' <summary>
        ''' Purges expired records, then opens the external data file whose name is built from
        ''' AppState parts, DataSelezione and a StringTable suffix. It copies every source record
        ''' that has a card code and an end date not before the CurrencyCode date, and finally
        ''' recomputes shares across the whole table. A missing data or index file only shows a
        ''' message. The result is always 0.
        ''' </summary>
        Public Function MergeDataFile(ByVal DataSelezione As String, ByRef Stato As Integer) As Integer

            Dim nRet As Integer
            Dim nQuotaCalc As Decimal
            Dim cValoreNuovo As String
            Dim nPercentuale As Decimal
            Dim nGiorni As Long
            Dim nResiduo, nQuota, nValore As Decimal
            Dim cOggi, cRiferimento, cFine, cInizio, cDataRifFmt, cSegno, cDataRif, cTipoRep, cSomma As String
            Dim nSomma As Decimal
            Dim cDataIniFmt As String = ""
            Dim cPctIvaA As String = ""

            sx_CloseAll()
            nRet = 0

            ' Runs first, so the copy and the recomputation only see records that have not already
            ' expired.
            PurgeExpiredRecords()

            Dim cValoreA, cDataScadA, cCodCartaCopia As String
            Dim nNumGiorni As Long
            Dim cDataFinFmt As String
            Dim cDataFin, cDataIni, cValore, cCodCarta As String
            Dim iValido, iConta As Integer
            Dim cFileIndice As String
            ' The data and index file names share the same stem and differ only in the StringTable
            ' suffix.
            Dim cFileDati As String = AppState.ClientCode + AppState.ClientRegion + AppState.SpacerTwenty + AppState.ButtonRedoText + DataSelezione + StringTable.GetString2(90252)
            cFileIndice = AppState.ClientCode + AppState.ClientRegion + AppState.SpacerTwenty + AppState.ButtonRedoText + DataSelezione + StringTable.GetString2(177568)

            ' Dir returns an empty string when no file matches, so each missing file just shows a
            ' message and the routine returns 0.
            If Dir(cFileDati) = "" Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(1174098) + cFileDati + StringTable.GetString2(1174140), MsgBoxStyle.Information, StringTable.GetString2(1720))
            Else
                If Dir(cFileIndice) = "" Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(1174192) + cFileIndice + StringTable.GetString2(1292502) + DataSelezione, MsgBoxStyle.Information, StringTable.GetString2(1720))
                Else
                    ' Retries the open until it succeeds, showing a message after each failure.
                    ' Choosing Cancel in that message ends the merge with nothing copied.
                    Do
                        BatchRunner.Setting139 = sx_Use(cFileDati, StringTable.GetString2(1292732), 0, 3)
                        If BatchRunner.Setting139 <> 0 Then Exit Do
                        If MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) + cFileDati, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Critical, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then Return nRet
                    Loop
                    sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))

                    iConta = 0

                    ' The target table is opened after the source file; the loop then reselects
                    ' Setting139 to read and Setting47 to append.
                    BatchRunner.OpenReportExtraColumnUTable("PianoContab", True)
                    sx_Select(BatchRunner.Setting139)
                    sx_GoTop()

                    Dim oFormat As New DateFormatter
                    Do
                        sx_Select(BatchRunner.Setting139)
                        If sx_Eof() <> 0 Then Exit Do

                        iValido = 0
                        cCodCarta = sx_GetString("Carta").Trim
                        cValore = sx_GetString("DataInizioA")
                        cDataIni = sx_GetString(StringTable.GetString2(322452))
                        cDataFin = sx_GetString(StringTable.GetString2(322466)).Trim

                        ' A source record qualifies when its end date is on or after the
                        ' CurrencyCode date and it has a card code; an end date one day earlier
                        ' gives -1 and the record is not copied.
                        If cDataFin <> "" Then
                            cDataFinFmt = oFormat.Format(cDataFin, "YYYYMMDD")
                            nNumGiorni = DateDiff(DateInterval.Day, AppHelpers.ParseDate(AppState.CurrencyCode, False), AppHelpers.ParseDate(cDataFinFmt, False))
                        Else
                            nNumGiorni = -999
                        End If
                        If nNumGiorni >= 0 And cCodCarta <> "" Then iValido = 1

                        If iValido = 1 Then
                            sx_Select(BatchRunner.Setting139)
                            ' Whole-record copy through the shared byte buffer; Setting47 stays
                            ' selected after the put, so the reads below see the copied record.
                            sx_GetRecord(aBufferRecord)
                            sx_Select(BatchRunner.Setting47)
                            sx_AppendBlank()
                            sx_PutRecord(aBufferRecord)
                            sx_Commit()

                            cCodCarta = sx_GetString("Carta").Trim
                            cCodCartaCopia = sx_GetString("Carta").Trim
                            cValore = sx_GetString("DataInizioA")
                            cDataScadA = sx_GetString("DataScadA")
                            cValoreA = sx_GetString("ValoreA")
                            cPctIvaA = sx_GetString("PctIvaA")
                            cDataIni = sx_GetString(StringTable.GetString2(322452))
                            cDataFin = sx_GetString(StringTable.GetString2(322466)).Trim

                            If cDataFin <> "" Then
                                cDataIniFmt = oFormat.Format(cDataIni, "YYYYMMDD")
                                cDataFinFmt = oFormat.Format(cDataFin, "YYYYMMDD")
                                nNumGiorni = DateDiff(DateInterval.Day, AppHelpers.ParseDate(cDataIniFmt, False), AppHelpers.ParseDate(cDataFinFmt, False))
                            Else
                                nNumGiorni = -999
                            End If

                            ' A copied card with a valid range and a positive PctIvaA has ValoreA
                            ' folded into DataScadA (100 and 25.5 give 125.5, formatted to 2
                            ' decimals), and ValoreA is cleared. Otherwise its card, dates,
                            ' amounts and TipoRep are blanked, so the second pass skips it for
                            ' lack of a card code.
                            If nNumGiorni >= 0 And cDataFin <> "" And cCodCarta <> "" And Val(cPctIvaA) > 0 Then
                                nSomma = Val(cDataScadA) + Val(cValoreA)
                                cSomma = AmountFormatter.FormatDecimalPlaces(nSomma, 2)
                                sx_Replace("DataScadA", 1024, ByteConverter.ToDefaultBytes(cSomma))
                                sx_Replace("ValoreA", 1024, ByteConverter.ToDefaultBytes(""))
                            Else
                                sx_Select(BatchRunner.Setting47)
                                sx_Replace("Carta", 1024, ByteConverter.ToDefaultBytes(""))
                                sx_Replace("DataInizioA", 1024, ByteConverter.ToDefaultBytes(""))
                                sx_Replace(StringTable.GetString2(322466), 1024, ByteConverter.ToDefaultBytes(""))
                                sx_Replace(StringTable.GetString2(322452), 1024, ByteConverter.ToDefaultBytes(""))
                                sx_Replace("DataScadA", 1024, ByteConverter.ToDefaultBytes(""))
                                sx_Replace("ValoreA", 1024, ByteConverter.ToDefaultBytes(""))
                                sx_Replace("TipoRep", 1024, ByteConverter.ToDefaultBytes(""))
                                sx_Commit()
                            End If
                            sx_Commit()
                        End If

                        sx_Select(BatchRunner.Setting139)
                        sx_Skip(1)
                    Loop
                    sx_CloseAll()

                    ' Second pass over the whole table, covering both records already there and
                    ' the ones just copied.
                    BatchRunner.OpenReportExtraColumnUTable("PianoContab", True)
                    sx_GoTop()
                    Do
                        sx_Select(BatchRunner.Setting47)
                        If sx_Eof() <> 0 Then Exit Do

                        cCausaCorrente = sx_GetString("causa").Trim
                        ' Records whose causa starts with AppState.ClientNote keep their stored
                        ' shares.
                        If Mid(cCausaCorrente, 1, 2) <> AppState.ClientNote Then
                            cCodCarta = sx_GetString("Carta").Trim
                            cValore = sx_GetString("DataInizioA")
                            cDataScadA = sx_GetString("DataScadA")
                            cValoreA = sx_GetString("ValoreA")
                            cPctIvaA = sx_GetString("PctIvaA")
                            cTipoRep = sx_GetString("TipoRep").Trim
                            cDataIni = sx_GetString(StringTable.GetString2(322452))
                            cDataRif = sx_GetString(StringTable.GetString2(258972))
                            cDataFin = sx_GetString(StringTable.GetString2(322466)).Trim

                            If cTipoRep = "." Then
                                cSegno = StringTable.GetString2(64)
                            Else
                                cSegno = "."
                            End If

                            ' Same -999 guard as in the other passes: an empty date or an end
                            ' before the start leaves the record unchanged.
                            If cDataIni <> "" And cDataFin <> "" Then
                                cDataIniFmt = oFormat.Format(cDataIni, "YYYYMMDD")
                                cDataFinFmt = oFormat.Format(cDataFin, "YYYYMMDD")
                                cDataRifFmt = oFormat.Format(cDataRif, "YYYYMMDD")
                                nNumGiorni = DateDiff(DateInterval.Day, AppHelpers.ParseDate(cDataIniFmt, False), AppHelpers.ParseDate(cDataFinFmt, False))
                            Else
                                nNumGiorni = -999
                            End If

                            If nNumGiorni >= 0 And cCodCarta <> "" Then
                                cInizio = CStr(AppHelpers.ParseDate(cDataIniFmt, False))
                                cFine = CStr(AppHelpers.ParseDate(cDataFinFmt, False))
                                ' Here the reference is the CurrencyCode text and today the
                                ' CurrencySymbol text, not the card's own reference field.
                                cRiferimento = AppState.CurrencyCode
                                cOggi = AppState.CurrencySymbol
                                nValore = Val(cValore)
                                nQuota = 0
                                nResiduo = 0
                                nGiorni = 0
                                nPercentuale = 0

                                AllocateAmountByDays(cInizio, cFine, cRiferimento, cOggi, nValore,
                                                     nQuota, nResiduo, nGiorni, nPercentuale)

                                ' A zero second share with a positive first share keeps the old
                                ' PctIvaA amount in ValoreA instead of the computed first share;
                                ' otherwise ValoreA gets the first share. PctIvaA always takes the
                                ' new second share.
                                If nQuota = 0 And nResiduo > 0 Then
                                    cValoreNuovo = AmountFormatter.FormatDecimalPlaces(Val(cPctIvaA), 2)
                                Else
                                    cValoreNuovo = AmountFormatter.FormatDecimalPlaces(nResiduo, 2)
                                End If

                                nQuotaCalc = nQuota
                                cPctIvaA = AmountFormatter.FormatDecimalPlaces(nQuotaCalc, 2)

                                sx_Select(BatchRunner.Setting47)
                                sx_Replace("ValoreA", 1024, ByteConverter.ToDefaultBytes(cValoreNuovo))
                                sx_Replace("PctIvaA", 1024, ByteConverter.ToDefaultBytes(cPctIvaA))
                                sx_Commit()
                            End If
                        End If

                        sx_Select(BatchRunner.Setting47)
                        sx_Skip(1)
                    Loop
                    sx_CloseAll()

                    nRet = 0
                End If
            End If

            Return nRet
        End Function

        ''' <summary>
        ''' Makes two passes, each compacted with sx_Pack once its loop ends. The first pass drops
        ''' PianoContab records whose date field (StringTable 258972) is before the CurrencyCode
        ''' date. The second drops LastIndexThird records whose field 134900 is "00044" or "00041".
        ''' </summary>
        Public Sub PurgeExpiredRecords()
            Dim cCausaled As String
            Dim nCanc As Integer
            Dim nDatediff As Long
            Dim dDataScad As String = ""
            Dim clsCast As New DateFormatter

            If BatchRunner.OpenReportExtraColumnUTable("PianoContab", True) Then
                sx_GoTop()
                Do While sx_Eof() = 0
                    ' The stored date is reformatted to YYYYMMDD before parsing; a date one day
                    ' before the CurrencyCode date gives -1 and the record is deleted.
                    dDataScad = sx_GetString(StringTable.GetString2(258972)).Trim
                    dDataScad = clsCast.Format(dDataScad, "YYYYMMDD")

                    nDatediff = DateDiff(DateInterval.Day, AppHelpers.ParseDate(AppState.CurrencyCode, False), AppHelpers.ParseDate(dDataScad, False))
                    If nDatediff < 0 Then sx_Delete()
                    sx_Skip(1)
                Loop
                sx_Pack()
                sx_Close()
            End If

            If BatchRunner.OpenReportExtraColumnUTable("PianoContab", True) Then
                sx_GoTop()
                nCanc = 0
                ' Each read, delete and skip reselects LastIndexThird, and nCanc counts the
                ' records deleted.
                Do While Not sx_Eof()
                    sx_Select(BatchRunner.LastIndexThird)
                    cCausaled = sx_GetString(StringTable.GetString2(134900))
                    If cCausaled = "00044" Or cCausaled = "00041" Then
                        sx_Select(BatchRunner.LastIndexThird)
                        sx_Delete()
                        nCanc = nCanc + 1
                    End If
                    sx_Select(BatchRunner.LastIndexThird)
                    sx_Skip(1)
                Loop
                sx_Pack()
                sx_Close()
            End If

        End Sub

        '******* Elimina carte e numerazione documenti
        Public Sub FinalizeCounters()

            ' Deletes the LastIndexThird records whose field 134900 holds the StringTable 286040
            ' value, which SynchronizeRecords writes into each document it appends. It then
            ' subtracts the number deleted from "ultimamod" in record 1 and stamps "altresez" with
            ' AppState.CurrentDateTimeText; for example, 7 deletions turn an ultimamod of 40 into
            ' 33.
            Dim nTot As Integer
            ' Any runtime error shows its description and number, and Resume Next carries on with
            ' the next statement, so one failed step does not stop the rest, including closing the
            ' progress form.
            On Error GoTo Let_Err

            Dim nConta As Integer
            Dim nStat As String

            Dim cProgress As ProgressForm

            cProgress = New ProgressForm
            cProgress.labeltop.Text = "Carte in DB"
            cProgress.Text = "Elimina Carta"

            With cProgress.ProgressBar
                .Value = 10
                cProgress.labelfondo.Text = Str(Int(.Value / .Maximum * 100)) + " %"
                cProgress.Show()
                cProgress.Refresh()
            End With

            ' nTot starts at 0 only when the table opens; the counter update below then subtracts
            ' whatever was deleted.
            If BatchRunner.OpenReportExtraColumnUTable("PianoContab", True) Then
                sx_GoTop()
                nTot = 0
                While Not sx_Eof()

                    sx_Select(BatchRunner.LastIndexThird)
                    nStat = sx_GetString(StringTable.GetString2(134900))
                    If nStat = StringTable.GetString2(286040) Then

                        sx_Select(BatchRunner.LastIndexThird)
                        sx_Delete()
                        nTot = nTot + 1

                    End If

                    sx_Select(BatchRunner.LastIndexThird)
                    sx_Skip(1)

                End While
                sx_Pack()
                sx_Close()
            End If
            '' aggiunta funzione per aggiornare la numerazione

            If BatchRunner.RunUnorderedBatch("PianoContab", True) Then

                ' The counter and the timestamp live in record 1, reached directly with sx_Go.
                sx_Go(1)
                nConta = sx_GetInteger("ultimamod")
                nConta = nConta - nTot
                sx_PutInteger("ultimamod", nConta)
                sx_Replace("altresez", 1024, ByteConverter.ToDefaultBytes(AppState.CurrentDateTimeText))
                sx_Close()
            End If
            cProgress.Close()

            Exit Sub
Let_Err:
            MsgBoxOverrides.MsgBox(Err.Description & "----------" & Err.Number, MsgBoxStyle.Exclamation, StringTable.GetString2(2244))
            Resume Next
        End Sub

        ''' <summary>
        ''' Runs only when LicenseChecks.IsFieldEditable allows the StringTable 285874 field;
        ''' otherwise it returns the StringTable 1580 text. It has the same shape as ImportRecords,
        ''' but documents are made for cards with a nonzero second share. Each document posts the
        ''' first share stored in ValoreA, keys the tertiary entry on the FindRecord result, and
        ''' writes the assigned movement code back into the card. Returns the document count
        ''' formatted with the StringTable 60344 pattern.
        ''' </summary>
        Public Function SynchronizeRecords(ByVal cDatainizio As String, ByVal cDataFine As String) As String

            Dim cMovimento As Object
            Dim cRisultato As String
            Dim cCoda, cSpazi, cSegnoRiga, cImportoRiga, cContoRiga, cDataDoc2, cDataDoc1, cTipoDoc As String
            Dim cNumDoc As Object
            Dim cVuoto As String = ""
            Dim cProgressivo, cChiave, cRifSeek As String
            Dim cCodMov As String = ""
            Dim iNuovo As Object
            Dim cSottoconto, cConto, cPrefisso, cChiaveRicerca, cTrovato, cEsito, cLookupRef, cLookupKey As String
            Dim nImporto, nScadA As Decimal
            Dim cDescr2, cDescr1, cDescrizione, cCodice As String
            Dim cAccCampo2 As String = ""
            Dim cAccCampo1 As String = ""
            Dim cMovCampo2 As String = ""
            Dim cMovCampo1 As String = ""
            Dim iTrovatoAcc, iTrovatoMov As Integer
            Dim cUltimoAcc, cUltimoMov As String
            Dim nQuotaCarta As Decimal
            Dim cResiduo As String
            Dim nPercentuale As Decimal
            Dim nGiorniCarta As Integer
            Dim nResiduo, nQuota, nValore As Decimal
            Dim cOggi, cRiferimento, cFine, cInizio As String
            Dim nNumGiorni As Long
            Dim cDataRifFmt As String = ""
            Dim cDataFinFmt As String = ""
            Dim cDataIniFmt As String = ""

            ' Result for every early exit and for a failed license check.
            cRisultato = StringTable.GetString2(1580)

            If LicenseChecks.IsFieldEditable(StringTable.GetString2(285874), True) Then

                Dim cSegno, cDataFin, cDataRif, cDataIni, cTipoRep, cPctIvaA, cValoreA, cDataScadA, cValore, cCodCarta As String

                Dim cProgress As ProgressForm

                cProgress = New ProgressForm
                cProgress.labeltop.Text = "Verifica carte strutture Finanziarie "
                cProgress.Text = "Verifica"

                With cProgress.ProgressBar
                    .Value = 10
                    cProgress.labelfondo.Text = Str(Int(.Value / .Maximum * 100)) + " %"
                    cProgress.Show()
                    cProgress.Refresh()
                End With

                ' Reset because the counter is shared with ImportRecords.
                nContaMovimenti = 0

                Dim bCarta As Boolean = False
                Dim oFormat As New DateFormatter

                If BatchRunner.OpenReportExtraColumnUTable("PianoContab", True) Then

                    sx_GoTop()

                    Do
                        sx_Select(BatchRunner.Setting47)
                        If sx_Eof() <> 0 Then Exit Do

                        cCodCarta = sx_GetString("Carta").Trim
                        cValore = sx_GetString("DataInizioA")
                        cDataScadA = sx_GetString("DataScadA")
                        cValoreA = sx_GetString("ValoreA")
                        cPctIvaA = sx_GetString("PctIvaA")
                        cTipoRep = sx_GetString("TipoRep").Trim
                        cDataIni = sx_GetString(StringTable.GetString2(322452))
                        cDataRif = sx_GetString(StringTable.GetString2(1291108))
                        cDataFin = sx_GetString(StringTable.GetString2(322466)).Trim

                        If cTipoRep = "." Then
                            cSegno = StringTable.GetString2(64)
                        Else
                            cSegno = "."
                        End If

                        If cDataIni <> "" And cDataFin <> "" Then
                            cDataIniFmt = oFormat.Format(cDataIni, "YYYYMMDD")
                            cDataFinFmt = oFormat.Format(cDataFin, "YYYYMMDD")
                            cDataRifFmt = oFormat.Format(cDataRif, "YYYYMMDD")
                            nNumGiorni = DateDiff(DateInterval.Day, AppHelpers.ParseDate(cDataIniFmt, False), AppHelpers.ParseDate(cDataFinFmt, False))
                        Else
                            nNumGiorni = -999
                        End If

                        ' Same card filter and share computation as ImportRecords' first phase,
                        ' with today taken as CurrencySymbol text.
                        If nNumGiorni >= 0 And cCodCarta <> "" Then
                            cInizio = CStr(AppHelpers.ParseDate(cDataIniFmt, False))
                            cFine = CStr(AppHelpers.ParseDate(cDataFinFmt, False))
                            cRiferimento = CStr(AppHelpers.ParseDate(cDataRifFmt, False))
                            cOggi = AppState.CurrencySymbol
                            nValore = Val(cValore)
                            nQuota = 0
                            nResiduo = 0
                            nGiorniCarta = 0
                            nPercentuale = 0

                            AllocateAmountByDays(cInizio, cFine, cRiferimento, cOggi, nValore,
                                                 nQuota, nResiduo, nGiorniCarta, nPercentuale)

                            cResiduo = AmountFormatter.FormatDecimalPlaces(nResiduo, 2)
                            nQuotaCarta = nQuota
                            cPctIvaA = AmountFormatter.FormatDecimalPlaces(nQuotaCarta, 2)

                            sx_Select(BatchRunner.Setting47)
                            sx_Replace("ValoreA", 1024, ByteConverter.ToDefaultBytes(cResiduo))
                            sx_Replace("PctIvaA", 1024, ByteConverter.ToDefaultBytes(cPctIvaA))
                            sx_Commit()

                            ' Opposite gate to ImportRecords: any card with a nonzero second share
                            ' enables the document phase.
                            If nQuotaCarta <> 0 Then bCarta = True
                        End If

                        sx_Select(BatchRunner.Setting47)
                        sx_Skip(1)
                    Loop
                    sx_CloseAll()
                End If

                If bCarta Then
                    BatchRunner.OpenReportAmountColumnTable("PianoContab", True)
                    sx_Go(1)
                    cUltimoMov = sx_GetString(StringTable.GetString2(410720)).Trim
                    cUltimoAcc = sx_GetString("ultimoacc").Trim
                    sx_Close()

                    ' As in ImportRecords, the run stops here only when neither prefix has three
                    ' characters.
                    If Len(cUltimoMov) <> 3 And Len(cUltimoAcc) <> 3 Then
                        cProgress.Close()
                        MsgBoxOverrides.MsgBox("Codici movimenti non impostato, Verificare", MsgBoxStyle.Information, StringTable.GetString2(1720))
                        sx_CloseAll()
                        Return cRisultato
                    End If

                    iTrovatoMov = 0
                    iTrovatoAcc = 0

                    BatchRunner.OpenReportOutputTextTable("", True)
                    If sx_Seek(cUltimoMov) <> 0 Then
                        cMovCampo1 = sx_GetString(StringTable.GetString2(131688)).Trim
                        cMovCampo2 = sx_GetString(StringTable.GetString2(131700)).Trim
                        iTrovatoMov = 1
                    End If
                    If sx_Seek(cUltimoAcc) <> 0 Then
                        cAccCampo1 = sx_GetString(StringTable.GetString2(131688)).Trim
                        cAccCampo2 = sx_GetString(StringTable.GetString2(131700)).Trim
                        iTrovatoAcc = 1
                    End If
                    sx_Close()

                    If iTrovatoMov = 0 Or iTrovatoAcc = 0 Then
                        cProgress.Close()
                        ' The message names the missing prefix, taking the movement prefix when
                        ' both are missing.
                        If iTrovatoMov = 0 Then cMovimento = cUltimoMov Else cMovimento = cUltimoAcc
                        MsgBoxOverrides.MsgBox(CStr(StringTable.GetString2(1293002) & StringTable.GetString2(1293140) + cMovimento + StringTable.GetString2(2238) + StringTable.GetString2(1293312)), MsgBoxStyle.Information, StringTable.GetString2(1720))
                        sx_CloseAll()
                        Return cRisultato
                    End If

                    BatchRunner.OpenReportOutputTextTable("", True)
                    BatchRunner.OpenReportTertiaryTable("PianoContab", True)
                    BatchRunner.OpenReportExtraColumnUTable("PianoContab", True)
                    BatchRunner.OpenReportExtraColumnUTable("PianoContab", True)
                    sx_GoTop()
                    Do
                        sx_Select(BatchRunner.Setting47)
                        If sx_Eof() <> 0 Then Exit Do

                        cCausaCorrente = sx_GetString("causa").Trim
                        sx_Select(BatchRunner.Setting47)
                        cCodice = sx_GetString("Carta").Trim
                        cValore = sx_GetString("DataInizioA")
                        cDataScadA = sx_GetString("DataScadA")
                        cValoreA = sx_GetString("ValoreA")
                        cPctIvaA = sx_GetString("PctIvaA")
                        cTipoRep = sx_GetString("TipoRep").Trim
                        cDescrizione = sx_GetString(StringTable.GetString2(122734)).Trim
                        cDataIni = sx_GetString(StringTable.GetString2(322452))
                        cDataRif = sx_GetString(StringTable.GetString2(1291108))
                        cDataFin = sx_GetString(StringTable.GetString2(322466)).Trim

                        If cTipoRep = "." Then
                            cSegno = StringTable.GetString2(64)
                        Else
                            cSegno = "."
                        End If
                        cDescr1 = Mid(cDescrizione + Space(25), 1, 25)
                        cDescr2 = Mid(cDescrizione + Space(50), 26, 25)
                        nQuotaCarta = Val(cPctIvaA)
                        nScadA = Val(cDataScadA)
                        ' The posted amount is the first share stored in ValoreA by the pass
                        ' above, not DataScadA.
                        nImporto = Val(cValoreA)

                        ' The document condition needs a nonzero second share, an end date and a
                        ' card code; the amount is not checked for zero here.
                        If nQuotaCarta <> 0 And cDataFin <> "" And cCodice <> "" Then
                            cLookupKey = cCodice
                            cLookupRef = cCodice
                            cEsito = ""
                            RecordLookup.FindRecord(cLookupKey, cLookupRef, cEsito, False)
                            cTrovato = Trim(cEsito)

                            If cSegno = StringTable.GetString2(64) Then
                                ' The key is a StringTable prefix plus the trimmed FindRecord
                                ' result, so cards that resolve to the same result share one
                                ' tertiary entry.
                                cChiaveRicerca = StringTable.GetString2(1293404) + cTrovato
                                cPrefisso = cUltimoMov
                                cConto = cMovCampo1
                                cSottoconto = cMovCampo2
                            Else
                                cChiaveRicerca = StringTable.GetString2(1293434) + cTrovato
                                cPrefisso = cUltimoAcc
                                cConto = cAccCampo1
                                cSottoconto = cAccCampo2
                            End If

                            iNuovo = 1
                            sx_Select(BatchRunner.ReportTertiaryTableArea)
                            sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))
                            ' Unlike ImportRecords, a match needs the reference to equal the whole
                            ' key, not just a leading part of it.
                            If sx_Seek(cChiaveRicerca) <> 0 Then
                                Do
                                    cCodMov = sx_GetString(StringTable.GetString2(649000)).Trim
                                    cRifSeek = sx_GetString(StringTable.GetString2(46662)).Trim
                                    If Mid(cCodMov, 1, 3) = cPrefisso And cRifSeek = cChiaveRicerca Then
                                        iNuovo = 0
                                        Exit Do
                                    End If
                                    If cRifSeek <> cChiaveRicerca Then Exit Do
                                    sx_Skip(1)
                                    If sx_Eof() <> 0 Then Exit Do
                                Loop
                            End If

                            ' Code generation follows the same probe-and-increment rule as in
                            ' ImportRecords, with -1 from IncrementNumber or a bad prefix ending
                            ' the run.
                            If iNuovo = 1 Then
                                If cPrefisso <> "" And Len(cPrefisso) = 3 Then
                                    cCodMov = cPrefisso + StringTable.GetString2(131712)
                                    sx_Select(BatchRunner.ReportTertiaryTableArea)
                                    sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
                                    Do
                                        If Not sx_Seek(cCodMov) Then
                                            sx_AppendBlank()
                                            sx_Replace(StringTable.GetString2(127532), 1024, ByteConverter.ToDefaultBytes(cCodMov))
                                            Exit Do
                                        End If
                                        cChiave = sx_GetString(StringTable.GetString2(44606)).Trim
                                        If cChiave = StringTable.GetString2(127722) Then Exit Do
                                        cProgressivo = AmountFormatter.IncrementNumber(Mid(cCodMov, 4, 4), False)
                                        If Val(cProgressivo) = -1 Then
                                            sx_CloseAll()
                                            cProgress.Close()
                                            Return cRisultato
                                        End If
                                        cCodMov = cPrefisso + cProgressivo
                                    Loop
                                Else
                                    cProgress.Close()
                                    sx_CloseAll()
                                    MsgBoxOverrides.MsgBox(StringTable.GetString2(131724) + cPrefisso + StringTable.GetString2(131766), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                                    Return cRisultato
                                End If
                            End If

                            sx_Select(BatchRunner.ReportTertiaryTableArea)
                            If iNuovo = 1 Then
                                sx_Replace(StringTable.GetString2(44606), 1024, ByteConverter.ToDefaultBytes(cChiaveRicerca))
                                sx_PutDouble(StringTable.GetString2(127554), 0)
                                sx_PutDouble(StringTable.GetString2(127564), 0)
                                sx_PutDouble(StringTable.GetString2(127574), 0)
                                sx_PutDouble(StringTable.GetString2(127584), 0)
                                sx_Replace(StringTable.GetString2(127542), 1024, ByteConverter.ToDefaultBytes(cVuoto))
                                sx_Replace(StringTable.GetString2(127542), 1024, ByteConverter.ToDefaultBytes("."))
                                sx_PutDouble(StringTable.GetString2(127594), 0)
                                sx_PutDouble(StringTable.GetString2(127614), 0)
                                sx_Replace(StringTable.GetString2(131136), 1024, ByteConverter.ToDefaultBytes(cConto))
                                sx_Replace(StringTable.GetString2(131148), 1024, ByteConverter.ToDefaultBytes(cSottoconto))
                                sx_PutDouble(StringTable.GetString2(132046), 0)
                                sx_Replace(StringTable.GetString2(132070), 1024, ByteConverter.ToDefaultBytes(""))
                                sx_Commit()
                            End If

                            ' No seek on the card code in the tertiary table here; the document
                            ' number is drawn directly from the last LastIndexThird record.
                            sx_Select(BatchRunner.LastIndexThird)
                            sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
                            sx_GoBottom()
                            cNumDoc = sx_GetString(StringTable.GetString2(134854))
                            cNumDoc = AmountFormatter.NormalizeTextSafe(cNumDoc)
                            cNumDoc = AmountFormatter.IncrementWithLimits(cNumDoc)
                            If cNumDoc = StringTable.GetString2(30804) Then
                                cProgress.Close()
                                sx_CloseAll()
                                Return cRisultato
                            End If

                            sx_Select(BatchRunner.LastIndexThird)
                            sx_AppendBlank()
                            If cSegno = StringTable.GetString2(64) Then
                                cTipoDoc = StringTable.GetString2(1293466)
                            Else
                                cTipoDoc = StringTable.GetString2(1293558)
                            End If
                            ' The first document date is the raw reference field text; the second
                            ' follows the dd/mm/yyyy to ddmmyyyy rule used in ImportRecords.
                            cDataDoc1 = cDataRif
                            cDataDoc2 = Mid(cDataFine, 1, 2) + Mid(cDataFine, 4, 2) + Mid(cDataFine, 7, 4)
                            sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(cNumDoc)))
                            sx_Replace(StringTable.GetString2(318028), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(360)))
                            sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(cDataDoc1))
                            sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(cDataDoc2))
                            sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(cTipoDoc))
                            ' This marker is the value FinalizeCounters searches for when it
                            ' deletes these documents.
                            sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(286040)))
                            sx_Replace(StringTable.GetString2(134916), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(360)))
                            sx_PutDouble(StringTable.GetString2(134974), 0)

                            ' Row layout matches ImportRecords: code, 9-character amount, sign, 14
                            ' spaces, tail; the second row carries the card code and the other
                            ' sign value.
                            cContoRiga = Mid(cCodMov, 1, 7)
                            cImportoRiga = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(nImporto, 9)) + Space(9), 1, 9)
                            cSegnoRiga = cSegno
                            cSpazi = Space(14)
                            cCoda = StringTable.GetString2(360)
                            sx_Replace(StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(cContoRiga + cImportoRiga + cSegnoRiga + cSpazi + cCoda))
                            sx_Replace(StringTable.GetString2(135248), 1024, ByteConverter.ToDefaultBytes(cDescr1))

                            cContoRiga = Mid(cCodice, 1, 7)
                            cImportoRiga = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(nImporto, 9)) + Space(9), 1, 9)
                            If cSegno = StringTable.GetString2(64) Then
                                cSegnoRiga = "."
                            Else
                                cSegnoRiga = StringTable.GetString2(64)
                            End If
                            cSpazi = Space(14)
                            cCoda = StringTable.GetString2(360)
                            sx_Replace(StringTable.GetString2(492996), 1024, ByteConverter.ToDefaultBytes(cContoRiga + cImportoRiga + cSegnoRiga + cSpazi + cCoda))
                            sx_Replace(StringTable.GetString2(135280), 1024, ByteConverter.ToDefaultBytes(cDescr2))
                            sx_Commit()
                            ' One count per document here.
                            nContaMovimenti = nContaMovimenti + 1

                            sx_Select(BatchRunner.Setting47)
                            ' The movement code goes back into the card field that ImportRecords
                            ' later reads as the card's code for its second row and its tertiary
                            ' seek.
                            sx_Replace(StringTable.GetString2(591906), 1024, ByteConverter.ToDefaultBytes(cCodMov))
                            sx_Commit()
                        End If

                        sx_Select(BatchRunner.Setting47)
                        sx_Skip(1)
                    Loop
                    sx_CloseAll()
                End If

                cProgress.Close()
                ' The count is returned as text shaped by the StringTable 60344 pattern.
                cRisultato = oFormat.Format(nContaMovimenti, StringTable.GetString2(60344))
            End If

            Return cRisultato

        End Function

    End Module
End Namespace
