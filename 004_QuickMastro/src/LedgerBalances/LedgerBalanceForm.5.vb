' Rebuilds a per-account ledger grid and merges amounts derived from it into a balance dictionary
' supplied by the caller. The single method first collects matching account codes from the
' currently selected table. It then gathers dated index records across the previous and current
' archive years and opens one record file per year. Next it walks the tertiary report table,
' appending grid rows with running Dare/Avere balances for each record whose code prefix matches,
' and accumulating per-code amounts from the "causaliva" fields. After each account block it
' allocates the net balance across that block's rows, marks them "Liq" or "Apt", spreads the
' accumulated amounts by percentage, and finally folds them into dictSaldi.
Imports Apollo
Imports QuickMastro
Imports UC_FLEXGRID
Imports Data
Imports AmountTools
Imports ProgressDialogs
Imports DatedRecordStore
Imports Formatting
Imports FileServices
Imports IndexLookup
Imports SessionState

Namespace LedgerBalances
    Partial Friend Class LedgerBalanceForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Fills grid and updates dictSaldi in place. dataInizio and dataFine are parsed with
        ''' CDate, so unparsable dates throw before any file is opened. An account is selected by
        ''' codiceConto or by a description equal to sezione, and sezione ("DARE" or anything else,
        ''' treated as the Avere side) decides which side's balance is allocated and which
        ''' "causaliva" entries are collected.
        ''' </summary>
        Private Sub RebuildLedgerBalances(ByRef dictSaldi As Dictionary(Of String, strcFaSaldi), ByRef grid As UC_DataGridView, dataInizio As String, dataFine As String, codiceConto As String, sezione As String)
            Dim saldi As New Dictionary(Of String, strcFaSaldi)
            Dim dValoreLiq As Decimal
            Dim sLiq As String
            Dim iRiga, iUltima As Integer
            Dim ArrotondamentoIva, dTotAvere, dImp, dRim, dNewVeca As Decimal
            Dim strCodConto1 As String
            Dim dValoreDare As Decimal
            Dim i1 As Integer
            Dim imp, rim As String
            Dim dDareRiga As Decimal
            Dim sCella, sContattoRiga As String
            Dim r As Integer
            Dim imponibile0 As Decimal
            Dim contatto, sCons, sPrev, sc0 As String
            Dim iContropart As Integer
            Dim strDescrizione, codFiltro2, codFiltro3, codFiltro4, codFiltro5, cpn_tipo As String
            Dim iVota As Integer
            Dim strData4, strData3, sAnno, sData, sCodiceRec, strCod1, sDescrizione, sCodice0 As String
            Dim bSkip As Boolean = False
            Dim sDescConto As String
            Dim iPrima, iRigaInizio As Integer
            Dim cSaldoAvere, cSaldoDare As Decimal
            Dim iOldProgress, iPercent, iStop, iCounter, iRecOK, iRigaCorr As Integer
            Dim sCodImpor, sUltimoFile, strDataReg As String
            Dim i, iAnno, iGiorni As Integer
            Dim strData31, strData21, sCodConto, sAnnoCorrente, sAnnoFine, sAnnoInizio As String
            Dim iProgCol As Integer
            Dim strDescRif, strContCorr, strDescrConto, strCodConto, strCodArea As String
            Dim iX As Integer
            Dim iNumReg1 As Short
            Dim imp_acr, imp_ded, importo As Decimal
            Dim sSaldo As String
            Dim iRows As Integer
            ' Codes are stored from index 1 up to iNumConti, and slot 0 is never used. The fixed
            ' size of 501 is why the collecting loop stops early.
            Dim ArrConto(500) As String
            Dim iNumConti As Integer
            ' Accumulator keyed by the pair (sNumProg, sCodice). Each entry carries a side flag
            ' and a net amount, and later its dDare/dAvere shares, which are merged into dictSaldi
            ' at the end.
            Dim liqs As New List(Of classConti)
            Dim sCodiceLetto As String
            ' Starting at 1 keeps ArrConto 1-based, so iX - 1 is the number of codes stored.
            iX = 1
            ' The scan below reads whatever work area is current after this open.
            BatchRunner.OpenReportOutputTextTable("", True)
            ApolloAPI.sx_GoTop()
            If Not ApolloAPI.sx_Eof() Then
                Do While True
                    strCodArea = ApolloAPI.sx_GetString("cod")
                    strCodConto = ApolloAPI.sx_GetString("speciale")
                    strDescrConto = ApolloAPI.sx_GetString("descriz")
                    strContCorr = ApolloAPI.sx_GetString("contCorr")
                    strDescRif = ApolloAPI.sx_GetString("descCorr")
                    ' A record is kept when its "cod" equals codiceConto, or when its "descriz"
                    ' equals sezione, so one call can collect a single code or every code of a
                    ' section.
                    If strCodArea = codiceConto Or strDescrConto = sezione Then
                        ArrConto(iX) = strCodArea
                        iX = iX + 1
                        ' Storing into index 499 makes iX 500, which triggers the message and the
                        ' exit, so at most 499 codes (indexes 1..499) are kept.
                        If iX > 499 Then
                            MsgBoxOverrides.MsgBox("Raggiunto limite massimo", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "ATTENZIONE")
                            Exit Do
                        End If
                    End If
                    ' The loop advances first and then tests for end of file. The outer Eof test
                    ' means an empty table is neither scanned nor closed here.
                    ApolloAPI.sx_Skip(1)
                    If ApolloAPI.sx_Eof() Then
                        Exit Do
                    End If
                Loop
                ApolloAPI.sx_Close()
            End If
            ' A count of zero leaves ArrConto with no codes, so no tertiary record matches below
            ' and no rows are added.
            iNumConti = iX - 1
            Dim bRifNormali As Boolean
            Dim db() As Integer
            Dim counter As Integer
            Dim listDate As List(Of clsFaIndiciReturn)
            Dim sSalvaAnno As String
            Dim dTotDare, dSaldoCurr As Decimal
            Dim bFindCodice, check9 As Boolean
            Dim myForm As ProgressForm

            ' The lower year is one less than ArchiveKey, formatted with two digits (for example
            ' "24" gives "23"), so exactly two archive years are scanned.
            sAnnoInizio = (Val(AppState.ArchiveKey) - 1).ToString("00") ' annoindice inferiore
            sAnnoFine = AppState.ArchiveKey
            sAnnoCorrente = AppState.ArchiveKey
            iNumReg1 = 0
            iProgCol = 11
            ' When this text box is non-empty, only dated entries whose code equals it exactly are
            ' shown.
            sCodConto = Trim(txtCodConto.Text)
            strData21 = dataInizio
            strData31 = dataFine

            ' An end date earlier than the start gives a negative day count, and the method
            ' returns after the message.
            iGiorni = DateDiff(DateInterval.Day, CDate(strData21), CDate(strData31))
            If iGiorni < 0 Then
                MsgBoxOverrides.MsgBox("Imposta date inizio/fine periodo", MsgBoxStyle.Information + MsgBoxStyle.OkOnly, "ATTENZIONE")
                Exit Sub
            End If
            ' db maps a year offset (year minus sAnnoInizio) to an open work-area handle. Zero
            ' means no file for that year, and those slots are skipped later.
            ReDim db(100)
            For i = 0 To 100
                db(i) = 0
            Next
            listDate = New List(Of clsFaIndiciReturn)
            ' ClientNote and ArchiveKey are switched per year below, so the caller's value is
            ' saved here and restored after the loop.
            sSalvaAnno = AppState.ClientNote
            For iAnno = Val(sAnnoInizio) To Val(sAnnoFine)
                ' The per-year file path is built from client code, region, notes text and the
                ' two-digit year. The same expression is rebuilt in the second pass and must stay
                ' identical.
                strDataReg = AppState.ClientCode & AppState.ClientRegion & Trim(AppState.SpacerTwenty & AppState.ReportNotesText & iAnno.ToString("00")) & ""
                If IO.File.Exists(strDataReg) Then
                    AppState.ClientNote = iAnno.ToString("00")
                    AppState.ArchiveKey = AppState.ClientNote
                    ' rll_setfile is called after switching ArchiveKey so that LoadIndexRecords
                    ' reads that year's files. Each call appends to listDate the records within
                    ' the date range.
                    FileSetup.rll_setfile()
                    IndexQueries.LoadIndexRecords(strData21, strData31, listDate, True)
                End If
            Next
            ' Restore the saved year and re-run rll_setfile, so that the state afterwards matches
            ' what it was on entry.
            AppState.ClientNote = sSalvaAnno
            AppState.ArchiveKey = AppState.ClientNote
            FileSetup.rll_setfile()
            ' FindAll keeps list order, so sorting with OrdinaPrima here fixes the order in which
            ' each code's dated records are emitted below.
            listDate.Sort(AddressOf clsFaIndiciReturn.OrdinaPrima)
            counter = 0
            ' Second pass: open each year's file into its db slot. counter is the slot index, 0
            ' for sAnnoInizio and 1 for the current year.
            For iAnno = Val(sAnnoInizio) To Val(sAnnoFine)
ripeti:
                strDataReg = AppState.ClientCode & AppState.ClientRegion & Trim(AppState.SpacerTwenty & AppState.ReportNotesText & iAnno.ToString("00")) & ""
                sUltimoFile = strDataReg
                ' Resetting the slot first means a missing file leaves 0, and records for that
                ' year are then skipped.
                db(counter) = 0
                If IO.File.Exists(strDataReg) Then
                    Dim rint = New Random
                    ' The alias includes the year and a random number from 0 to 49
                    ' (Random.Next(50)). The returned handle is 0 when the open fails.
                    db(counter) = BatchRunner.TryOpenUniqueFile(strDataReg, "", "decprimanota" & iAnno.ToString("00") & rint.Next(50).ToString)
                    ' Retry jumps back to ripeti and rebuilds the same path. Cancel closes every
                    ' work area and exits the application.
                    If db(counter) = 0 Then
                        If MsgBoxOverrides.MsgBox("Errore apertura file " & strDataReg, MsgBoxStyle.RetryCancel + MsgBoxStyle.Information, "ATTENZIONE") = MsgBoxResult.Cancel Then
                            ApolloAPI.sx_CloseAll()
                            AppHelpers.ExitApplication(False, "")
                        End If
                        GoTo ripeti
                    End If
                    ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("TipoReg"))
                End If
                counter = counter + 1
            Next

            ' The grid is hidden while rows are appended and shown again at the end.
            labeltop.Visible = True
            ProgressBar.Visible = True
            labelfondo.Visible = True
            grid.Visible = False
            Me.Refresh()

            BatchRunner.OpenReportTertiaryTable("", True)
            ' The index order used to walk the tertiary table depends on _reportName, which in
            ' turn sets the order in which accounts are processed.
            If _reportName = "Apt" Then
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("Indice"))
            Else
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("TipoReg"))
            End If

            ApolloAPI.sx_GoTop()
            iRigaCorr = 0
            ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
            ' The record count is the denominator of the progress percentage.
            iRecOK = ApolloAPI.sx_RecCount()
            iCounter = 0
            iStop = 0
            iCounter = 0
            iPercent = 0
            iOldProgress = 0
            ' The bar runs as a marquee with its value fixed at 100, so only the percent label
            ' shows real progress.
            myForm = New ProgressForm()
            myForm.ProgressBar.Style = ProgressBarStyle.Marquee
            myForm.labeltop.Text = "Creazione tabella di controllo..."
            myForm.Text = "Progress Bar"
            myForm.ProgressBar.Maximum = 100
            myForm.ProgressBar.Value = 100
            myForm.labelfondo.Text = iPercent.ToString & " %"
            myForm.Show()
            myForm.Refresh()

            Dim strDataGrid, strDataCalc As String
            Dim iCau, icl As Integer
            Dim codCau1, sCausale, sDareAv As String
            Dim clsSaldo As classConti
            Dim gridRef As UC_DataGridView
            Dim cDare, cAvere, cpn_dare As Decimal
            Dim strCodRiga As String
            Dim saldo1, saldo2, imp_tot, perc As Decimal
            Dim totale As Decimal

            Do While True
                iCounter = iCounter + 1
                ' On the first pass both sides are false, which skips the division. An empty table
                ' therefore reaches the Eof exit without dividing by iRecOK. Example: 250 records,
                ' iCounter 5, gives Int(2) = 2 %. The value is clamped to the range 1..100.
                If iCounter > 1 Or iOldProgress <> iPercent Then
                    iPercent = Int((iCounter / iRecOK) * 100)
                    If iPercent = 0 Then
                        iPercent = 1
                    End If
                    If iPercent > 100 Then
                        iPercent = 100
                    End If
                    If iPercent <> iOldProgress Then
                        myForm.labelfondo.Text = iPercent.ToString & " %"
                        myForm.Show()
                        myForm.Refresh()
                        iOldProgress = iPercent
                    End If
                End If
                ' Per-record Dare/Avere totals start at zero. iRigaInizio snapshots the row
                ' counter, so the block below runs only if rows were added.
                cSaldoDare = 0
                cSaldoAvere = 0
                iRigaInizio = iRigaCorr
                iPrima = 1
                ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                sCodiceLetto = ApolloAPI.sx_GetString("cod")
                sDescConto = ApolloAPI.sx_GetString("numrec")
                bSkip = False
                ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                sCodice0 = ApolloAPI.sx_GetString("cod")
                sDescrizione = ApolloAPI.sx_GetString("numrec")
                imp_acr = ApolloAPI.sx_GetDouble("importo")
                imp_ded = ApolloAPI.sx_GetDouble("impdedetto")
                ' Fields are read before the end-of-file test. Values read at end of file are
                ' discarded because the loop exits here.
                If ApolloAPI.sx_Eof() Then
                    Exit Do
                End If
                bFindCodice = False
                ' Matching uses the first three characters. Each stored code is padded with three
                ' spaces, so a short code such as "12" compares as "12 ".
                strCod1 = Mid(sCodice0, 1, 3)
                For i = 1 To iNumConti
                    sCodImpor = ArrConto(i) & Space(3)
                    If strCod1 = Mid(sCodImpor, 1, 3) Then
                        bFindCodice = True
                        Exit For
                    End If
                Next

                If bFindCodice = True Then

                    ' Snapshot of the row count before this account's rows are added. The backward
                    ' allocation loops stop at this index, so they touch only this account's rows.
                    iRows = grid.RowCount
                    ' A record counts as zero when both amounts are zero or their difference
                    ' rounds to 0.00 (for example 10.004 and 10.00). It is skipped only when
                    ' _isFilterEnabled is set.
                    If (imp_acr = 0 And imp_ded = 0) Or Math.Round(imp_acr - imp_ded, 2) = 0 Then ' NO RIGHE A 0
                        If _isFilterEnabled Then
                            bSkip = True
                        End If
                    End If
                    If bSkip = False Then
                        ' counter is reused here as the year slot of each dated record. A year
                        ' earlier than sAnnoInizio gives a negative slot and ends the loop for
                        ' this code.
                        For Each dati As clsFaIndiciReturn In listDate.FindAll(Function(rec) rec.sCodice = sCodiceLetto)
                            If (dati Is Nothing) Then Continue For
                            sCodiceRec = dati.sCodice
                            sData = dati.sNumRec
                            sAnno = dati.sAnno
                            counter = Val(sAnno) - Val(sAnnoInizio)
                            If counter < 0 Then
                                Exit For
                            End If
                            ' bRifNormali is False only for records from the earlier year. In that
                            ' year an entry whose codFiltro3 starts with "00000" is not shown.
                            If Val(sAnno) = Val(sAnnoInizio) Then
                                bRifNormali = False
                            Else
                                bRifNormali = True
                            End If
                            If db(counter) = 0 Then Continue For

                            ' Switch to that year's file, using the "Indice" order, and position
                            ' it on the record number stored in the index entry. A failed
                            ' positioning is only reported, and the reading loop then exits on
                            ' Eof.
                            ApolloAPI.sx_Select(db(counter))
                            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("Indice"))
                            BatchRunner.LastIndexThird = db(counter)
                            ApolloAPI.sx_Go(Val(sData))
                            If ApolloAPI.sx_Eof() Then
                                MsgBoxOverrides.MsgBox("Errore lettura rec n." & sData, MsgBoxStyle.Exclamation + MsgBoxStyle.OkOnly, "ATTENZIONE")
                            End If
                            ' iProgCol is reset before reading. Both reading loops treat a value
                            ' of 11 after a read as the end of this record's entries.
                            iProgCol = 11
                            Do While True
                                Dim sNumProg As String
                                ApolloAPI.sx_Select(db(counter))
                                If ApolloAPI.sx_Eof() Then
                                    Exit Do
                                End If

                                ' Re-reads until an entry qualifies (iVota = 1) or iProgCol
                                ' reaches 11. The buffers are reset to fixed-width blanks before
                                ' each call, and their values are used after it returns.
                                Do While True
                                    strData3 = Space(6)
                                    strData4 = Space(6)
                                    importo = 0
                                    iVota = 0
                                    cpn_tipo = ""
                                    codFiltro5 = Space(5)
                                    codFiltro4 = Space(25)
                                    codFiltro3 = Space(5)
                                    codFiltro2 = Space(7)
                                    strDescrizione = Space(25)
                                    DatedRecordLoader.ReadDatedEntry(sCodice0, strData3, strData4, codFiltro4, importo, cpn_tipo, codFiltro5, iVota, strData21,
                                            strData31, iProgCol, codFiltro2, strDescrizione, codFiltro3, False)
                                    iContropart = ApolloAPI.sx_GetInteger("contropart")
                                    ' Keeps characters 1-4 and 7-8 of the returned date. For
                                    ' example "01022024" becomes "010224", which the grid later
                                    ' shows as "01/02/24".
                                    strData4 = Mid(strData4, 1, 4) & Mid(strData4, 7, 2)
                                    strData3 = Mid(strData3, 1, 4) & Mid(strData3, 7, 2)
                                    If Mid(codFiltro3, 1, 5) = "00000" And Not bRifNormali Then
                                        iVota = 0
                                    End If
                                    If Mid(codFiltro3, 1, 5) = "?" Then
                                        iVota = 0
                                    End If
                                    ' A non-empty code filter rejects every entry whose code
                                    ' differs.
                                    If sCodConto <> "" And sCodConto <> sCodice0 Then
                                        iVota = 0
                                    End If
                                    If iVota = 1 Then
                                        Exit Do
                                    End If
                                    If iProgCol = 11 Then
                                        Exit Do
                                    End If
                                Loop
                                ' Nothing qualified and the entries are exhausted, so this dated
                                ' record adds no row.
                                If iVota = 0 And iProgCol = 11 Then Exit Do ' Se nessun imponibile o importo = 0 salta
                                sc0 = Space(132)
                                If iRigaCorr = iRigaInizio Then
                                    Mid(sc0, 1, 7) = Mid(sCodice0 & Space(3), 1, 7)
                                    Mid(sc0, 9, 20) = Mid(sDescrizione & Space(20), 1, 20)
                                End If
                                ' Only the first emitted row of a tertiary record resets
                                ' iRigaInizio to the current row counter.
                                If iPrima = 1 Then
                                    iPrima = 0
                                    Mid(sc0, 1, 3) = Mid(sCodiceLetto & Space(3), 1, 3)
                                    Mid(sc0, 9, 20) = Mid(sDescConto & Space(20), 1, 20)
                                    iRigaInizio = iRigaCorr
                                End If
                                sPrev = Space(15)
                                sCons = Space(15)
                                sSaldo = Space(15)
                                ' Type "D" goes to the Dare column and total. Every other value,
                                ' including blank, goes to Avere.
                                If cpn_tipo = "D" Then
                                    sPrev = importo.ToString("N2")
                                    cSaldoDare = cSaldoDare + importo
                                Else
                                    sCons = importo.ToString("N2")
                                    cSaldoAvere = cSaldoAvere + importo
                                End If
                                ' And binds tighter than Or, so code "55" always qualifies, while
                                ' "26" qualifies only when iProgCol is 1.
                                If codFiltro3 = "55" Or codFiltro3 = "26" And iProgCol = 1 Then
                                    ApolloAPI.sx_Select(db(counter))
                                    contatto = Trim(ApolloAPI.sx_GetString("contatto"))
                                    imponibile0 = importo
                                    ' Finds the first earlier row whose column 5 matches this
                                    ' record's "contatto". Column 13 gets that row's Dare (for
                                    ' "55") or Avere amount minus importo, and column 14 gets
                                    ' importo. Example: 1,000.00 - 200.00 writes 800.00 and
                                    ' 200.00.
                                    For r = 1 To grid.RowCount - 1
                                        sContattoRiga = Trim(grid.TextMatrix(r, 5))
                                        If sContattoRiga = contatto And sContattoRiga <> "" Then
                                            If codFiltro3 = "55" Then
                                                sCella = grid.TextMatrix(r, 6)
                                            Else
                                                sCella = grid.TextMatrix(r, 7)
                                            End If
                                            dDareRiga = AmountFormatter.ParseDecimalOrZero(sCella)
                                            rim = (dDareRiga - imponibile0).ToString("N2")
                                            imp = imponibile0.ToString("N2")
                                            grid.TextMatrix(r, 13) = rim
                                            grid.TextMatrix(r, 14) = imp
                                            Exit For
                                        End If
                                    Next
                                End If
                                ApolloAPI.sx_Select(db(counter))
                                ' The "causaliva" value groups the liqs entries and is later
                                ' matched against grid column 5.
                                sNumProg = ApolloAPI.sx_GetString("causaliva")

                                ' Iterations 1-9 read "causaliva1".."causaliva9", and iteration 10
                                ' reads "causaliva0".
                                For iCau = 1 To 10
                                    codCau1 = "causaliva" & Trim(Str(iCau))
                                    sCausale = ApolloAPI.sx_GetString(codCau1)
                                    If iCau < 10 Then
                                        codCau1 = "causaliva" & Trim(Str(iCau))
                                        sCausale = ApolloAPI.sx_GetString(codCau1)
                                    Else
                                        sCausale = ApolloAPI.sx_GetString("causaliva0")
                                    End If
                                    ' And binds tighter than Or, so only entries starting with "A"
                                    ' under AVERE or with "D" under DARE are collected.
                                    If Mid(sCausale, 1, 1) = "A" And sezione = "AVERE" Or Mid(sCausale, 1, 1) = "D" And sezione = "DARE" Then
                                        ' Each entry holds a code in characters 1-7, an amount
                                        ' text in 8-16 (decoded and rounded to 2 places), and a
                                        ' side flag in character 17.
                                        Dim sConto As String = Mid(sCausale, 1, 7)
                                        sDareAv = Mid(sCausale, 17, 1)

                                        ' An entry on the same side adds to the amount. An entry
                                        ' on the opposite side subtracts when the stored amount is
                                        ' larger, otherwise the side flips to the new one and the
                                        ' amount becomes the difference. Example: D 100 then A 30
                                        ' gives D 70, while D 100 then A 150 gives A 50. Equal
                                        ' amounts flip the side with 0.
                                        icl = liqs.FindIndex(Function(conto) conto.sNumProg = sNumProg AndAlso conto.sCodice = sConto)
                                        If icl < 0 Then
                                            clsSaldo = New classConti
                                            clsSaldo.sCodice = sConto
                                            clsSaldo.sDareAvere = sDareAv
                                            clsSaldo.sNumProg = sNumProg
                                            clsSaldo.dImporto = Math.Round(Val(AmountFormatter.DecodeAmountText(Mid(sCausale, 8, 9))), 2)
                                            liqs.Add(clsSaldo)
                                        Else
                                            liqs(icl).sCodice = sConto
                                            liqs(icl).sNumProg = sNumProg
                                            If liqs(icl).sDareAvere = sDareAv Then
                                                liqs(icl).dImporto += Math.Round(Val(AmountFormatter.DecodeAmountText(Mid(sCausale, 8, 9))), 2)
                                            Else
                                                If liqs(icl).dImporto > Math.Round(Val(AmountFormatter.DecodeAmountText(Mid(sCausale, 8, 9))), 2) Then
                                                    liqs(icl).dImporto -= Math.Round(Val(AmountFormatter.DecodeAmountText(Mid(sCausale, 8, 9))), 2)
                                                Else
                                                    liqs(icl).sDareAvere = sDareAv
                                                    liqs(icl).dImporto = Math.Round(Val(AmountFormatter.DecodeAmountText(Mid(sCausale, 8, 9))), 2) - liqs(icl).dImporto
                                                End If
                                            End If
                                        End If
                                    End If
                                Next
                                ' Running balance of this record's rows, Dare minus Avere.
                                sSaldo = AmountFormatter.FormatDecimalPlaces(cSaldoDare - cSaldoAvere, 2)
                                strDataGrid = Mid(strData4, 1, 2) & "/" & Mid(strData4, 3, 2) & "/" & Mid(strData4, 5, 2)
                                strDataCalc = Mid(strData3, 1, 2) & "/" & Mid(strData3, 3, 2) & "/" & Mid(strData3, 5, 2)

                                ' Columns: 0 code, 1 description, 2-3 dates, 4-5 filter codes, 6
                                ' Dare, 7 Avere, 8 running balance, 9 blank for the allocated
                                ' amount, 10 description. Columns 11 and 13-17 are filled later.
                                i1 = grid.AddItem(sCodiceLetto & vbTab & sDescConto & vbTab & strDataGrid & vbTab & strDataCalc & vbTab & codFiltro4 & vbTab & codFiltro5 & vbTab & sPrev & vbTab & sCons & vbTab & sSaldo & vbTab & vbTab & strDescrizione, -1)
                                If iContropart > 0 And iProgCol = 1 Then
                                    rim = importo.ToString("N2")
                                    imp = "1,58000"
                                    grid.TextMatrix(i1, 13) = rim
                                    grid.TextMatrix(i1, 14) = imp
                                End If
                                ' Str pads non-negative numbers with a leading space. The final
                                ' pass reads this back with Val and hides rows where it is 0.
                                grid.TextMatrix(i1, 15) = Str(iContropart)
                                iRigaCorr = iRigaCorr + 1
                                ApolloAPI.sx_Select(db(counter))
                                If iProgCol = 11 Then Exit Do
                                If ApolloAPI.sx_Eof() Then Exit Do
                            Loop
                        Next
                    End If
                    If iRigaInizio <> iRigaCorr Then
                        gridRef = grid
                        DropGridReferenceAlt(gridRef)
                        ' The extra increment keeps iRigaCorr different from iRigaInizio after the
                        ' block.
                        iRigaCorr = iRigaCorr + 1
                        sPrev = Space(15)
                        sCons = Space(15)
                        sSaldo = Space(15)
                        sPrev = cSaldoDare.ToString("N2")
                        sCons = cSaldoAvere.ToString("N2")
                        check9 = False
                        ' On the DARE side the net is Dare minus Avere. It is rounded and passed
                        ' through an "N2" string, so it carries exactly two decimals.
                        If sezione = "DARE" Then
                            dValoreDare = CDec(Math.Round(cSaldoDare - cSaldoAvere, 2).ToString("N2"))
                            strCodConto1 = dValoreDare.ToString("N2")
                            dNewVeca = 0
                            If dValoreDare > 0 Then
                                dSaldoCurr = dValoreDare
                                ' Walks this account's rows from the bottom up to iRows, using
                                ' each row's column 13 amount up to the remaining balance.
                                ' Example: net 500 and column 13 values 300, 400, 100 from the
                                ' bottom. The first row gets 300 "Liq", the second 200 "Liq", and
                                ' the third is marked "Apt" with column 9 cleared.
                                For i = grid.RowCount - 1 To iRows Step -1
                                    If Trim(grid.TextMatrix(i, 6)) <> "" Then
                                        cDare = AmountFormatter.ParseDecimalOrZero(Trim(grid.TextMatrix(i, 6)))
                                        cAvere = AmountFormatter.ParseDecimalOrZero(Trim(grid.TextMatrix(i, 7)))
                                        sCella = grid.TextMatrix(i, 13)
                                        dRim = Math.Round(AmountFormatter.ParseDecimalOrZero(sCella), 2)
                                        sCella = grid.TextMatrix(i, 14)
                                        dImp = Math.Round(AmountFormatter.ParseDecimalOrZero(sCella), 2)
                                        If dRim > 0 Then
                                            If dSaldoCurr >= dRim Then
                                                dSaldoCurr = Math.Round(dSaldoCurr - dRim, 2)
                                                grid.TextMatrix(i, 9) = dRim.ToString("N2")
                                                grid.CellFore(i, 0, i, grid.ColumnCount - 1) = Color.Red
                                                grid.TextMatrix(i, 11) = "Liq"
                                                dNewVeca = dNewVeca + dRim
                                            Else
                                                If dSaldoCurr > 0 Then
                                                    dTotDare = dSaldoCurr
                                                    dSaldoCurr = 0
                                                    dTotAvere = 0
                                                    ' dTotAvere is 0 here, so the written amount equals
                                                    ' the remaining balance.
                                                    ArrotondamentoIva = Math.Round(dTotDare + dTotAvere, 2)
                                                    grid.TextMatrix(i, 9) = ArrotondamentoIva.ToString("N2")
                                                    grid.CellFore(i, 0, i, grid.ColumnCount - 1) = Color.Red
                                                    grid.TextMatrix(i, 11) = "Liq"
                                                    dNewVeca = dNewVeca + dTotDare
                                                Else
                                                    grid.TextMatrix(i, 9) = ""
                                                    grid.CellFore(i, 0, i, grid.ColumnCount - 1) = _backColor
                                                    grid.TextMatrix(i, 11) = "Apt"
                                                End If
                                            End If
                                        Else
                                            grid.CellFore(i, 0, i, grid.ColumnCount - 1) = _backColor
                                            grid.TextMatrix(i, 11) = "Apt"
                                        End If
                                    Else
                                        grid.CellFore(i, 0, i, grid.ColumnCount - 1) = _backColor
                                        grid.TextMatrix(i, 11) = "Apt"
                                    End If
                                Next
                            Else
                                ' A net of zero or less allocates nothing. Every row of the
                                ' account becomes "Apt", and check9 triggers the extra marking
                                ' below.
                                For i = grid.RowCount - 1 To iRows Step -1
                                    grid.CellFore(i, 0, i, grid.ColumnCount - 1) = _backColor
                                    grid.TextMatrix(i, 11) = "Apt"
                                Next
                                check9 = True
                            End If
                        Else
                            ' The Avere side mirrors the DARE branch, but nets Avere minus Dare
                            ' and considers only rows whose Avere column is non-empty.
                            dValoreDare = Math.Round(cSaldoAvere - cSaldoDare, 2)
                            strCodConto1 = AmountFormatter.FormatDecimalPlaces(dValoreDare, 2)
                            dNewVeca = 0
                            If dValoreDare > 0 Then
                                dSaldoCurr = dValoreDare
                                For i = grid.RowCount - 1 To iRows Step -1
                                    If Trim(grid.TextMatrix(i, 7)) <> "" Then
                                        strCodRiga = Trim(grid.TextMatrix(i, 5))
                                        cDare = AmountFormatter.ParseDecimalOrZero(Trim(grid.TextMatrix(i, 6)))
                                        cAvere = AmountFormatter.ParseDecimalOrZero(Trim(grid.TextMatrix(i, 7)))
                                        cpn_dare = AmountFormatter.ParseDecimalOrZero(Trim(grid.TextMatrix(i, 8)))
                                        sCella = grid.TextMatrix(i, 13)
                                        dRim = AmountFormatter.ParseDecimalOrZero(sCella)

                                        sCella = grid.TextMatrix(i, 14)
                                        dImp = AmountFormatter.ParseDecimalOrZero(sCella)

                                        If dRim > 0 Then
                                            If dSaldoCurr >= dRim Then
                                                dSaldoCurr = Math.Round(dSaldoCurr - dRim, 2)
                                                grid.TextMatrix(i, 9) = dRim.ToString("N2")
                                                grid.CellFore(i, 0, i, grid.ColumnCount - 1) = Color.Red
                                                grid.TextMatrix(i, 11) = "Liq"
                                                dNewVeca = dNewVeca + dRim
                                            Else
                                                If dSaldoCurr > 0 Then
                                                    dTotDare = dSaldoCurr
                                                    dSaldoCurr = 0
                                                    grid.TextMatrix(i, 9) = dTotDare.ToString("N2")
                                                    grid.CellFore(i, 0, i, grid.ColumnCount - 1) = Color.Red
                                                    grid.TextMatrix(i, 11) = "Liq"
                                                    dNewVeca = dNewVeca + dTotDare
                                                Else
                                                    grid.TextMatrix(i, 9) = ""
                                                    grid.CellFore(i, 0, i, grid.ColumnCount - 1) = _backColor
                                                    grid.TextMatrix(i, 11) = "Apt"
                                                End If
                                            End If
                                        Else
                                            ' Unlike the DARE branch, rows with no positive column
                                            ' 13 amount also have column 9 cleared here.
                                            grid.TextMatrix(i, 9) = ""
                                            grid.CellFore(i, 0, i, grid.ColumnCount - 1) = _backColor
                                            grid.TextMatrix(i, 11) = "Apt"
                                        End If
                                    Else
                                        grid.CellFore(i, 0, i, grid.ColumnCount - 1) = _backColor
                                        grid.TextMatrix(i, 11) = "Apt"
                                    End If
                                Next
                            Else
                                For i = grid.RowCount - 1 To iRows Step -1
                                    grid.CellFore(i, 0, i, grid.ColumnCount - 1) = _backColor
                                    grid.TextMatrix(i, 11) = "Apt"
                                Next
                                check9 = True
                            End If
                        End If
                        ' Recomputes every grid row, not only this account's. Column 16 is column
                        ' 13 minus column 9, and column 17 is that remainder as a share of column
                        ' 13. Example: 300 and 200 give 100.00 and 33.33 %. Because all rows are
                        ' revisited, later accounts overwrite earlier dDare/dAvere values.
                        For i = 0 To grid.RowCount - 1
                            Dim sNumProgRiga As String = Trim(grid.TextMatrix(i, 5))
                            saldo1 = AmountFormatter.ParseDecimalOrZero(grid.TextMatrix(i, 13))
                            saldo2 = AmountFormatter.ParseDecimalOrZero(grid.TextMatrix(i, 9))
                            imp_tot = saldo1 - saldo2
                            grid.TextMatrix(i, 16) = imp_tot.ToString("N2")
                            perc = 0
                            If saldo1 <> 0 Then
                                perc = imp_tot / saldo1
                            End If
                            grid.TextMatrix(i, 17) = perc.ToString("P2")
                            ' Each liqs entry with the row's sNumProg receives its amount times
                            ' that share, rounded. This goes to dDare for side "D" and to dAvere
                            ' otherwise.
                            For Each liq As classConti In liqs.FindAll(Function(liqRec) liqRec.sNumProg = sNumProgRiga)
                                If liq Is Nothing Then Continue For
                                totale = Math.Round(liq.dImporto * perc, 2)
                                If liq.sDareAvere = "D" Then
                                    liq.dDare = totale
                                Else
                                    liq.dAvere = totale
                                End If
                            Next
                        Next
                        ' When nothing was allocated, the last two grid rows are also forced back
                        ' to "Apt".
                        If check9 = True Then
                            iUltima = grid.RowCount - 1
                            grid.CellFore(iUltima - 1, 0, iUltima - 1, grid.ColumnCount - 1) = _backColor
                            grid.TextMatrix(iUltima - 1, 11) = "Apt"
                            grid.CellFore(iUltima, 0, iUltima, grid.ColumnCount - 1) = _backColor
                            grid.TextMatrix(iUltima, 11) = "Apt"
                        End If
                        ' Moves both row markers past this block and clears the totals before the
                        ' next tertiary record.
                        iRigaCorr = iRigaCorr + 1
                        iRigaInizio = iRigaCorr
                        cSaldoDare = 0
                        cSaldoAvere = 0
                    End If
                End If 'codice valido
                ' The inner reads selected the year files, so the tertiary area must be reselected
                ' before advancing.
                ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                ApolloAPI.sx_Skip(1)
                If ApolloAPI.sx_Eof() Or iStop = 1 Then
                    Exit Do
                End If
            Loop

            ' Closes every work area, including the per-year files opened above.
            ApolloAPI.sx_CloseAll()
            With grid
                For iRiga = 0 To .RowCount - 1
                    sLiq = Trim(grid.TextMatrix(iRiga, 9))
                    Dim sFlag As String = Trim(grid.TextMatrix(iRiga, 15))
                    ' Rows whose column 15 parses to 0 are hidden, which includes rows added
                    ' without a positive "contropart".
                    If Val(sFlag) = 0 Then grid.RowHidden(iRiga) = True
                    If Trim(grid.TextMatrix(iRiga, 6)) <> "" Then
                        If sLiq <> "" Then
                            dValoreLiq = AmountFormatter.ParseDecimalOrZero(sLiq)
                            ' A Dare row whose allocated amount parses to zero is reset to "Apt"
                            ' with column 9 cleared.
                            If dValoreLiq = 0 Then
                                grid.TextMatrix(iRiga, 9) = ""
                                grid.CellFore(iRiga, 0, iRiga, grid.ColumnCount - 1) = _backColor
                                grid.TextMatrix(iRiga, 11) = "Apt"
                            End If
                        End If
                    End If
                Next
            End With

            ' Merges each accumulated code into dictSaldi. Amount8 and Amount9 act as opposing
            ' sides, and only one of them stays non-zero after a merge.
            For Each clsConto As classConti In liqs
                Dim sCodiceConto As String = clsConto.sCodice
                Dim sDA As String = clsConto.sDareAvere
                Dim dDare As Decimal = clsConto.dDare
                Dim dAvere As Decimal = clsConto.dAvere
                Dim dImporto1 As Decimal = 0
                Dim dImporto2 As Decimal = 0
                Dim sc As New strcFaSaldi()
                ' Side "D" adds dDare to Amount8 and nets it against Amount9. Example: Amount8 50,
                ' Amount9 120, dDare 100 gives 150 against 120, so Amount8 becomes 30 and Amount9
                ' 0. Equal sums leave both at 0. The other side mirrors this into Amount9.
                If dictSaldi.TryGetValue(sCodiceConto, sc) Then
                    If sDA = "D" Then
                        dImporto1 = sc.Amount8
                        dImporto2 = sc.Amount9
                        dImporto1 = dImporto1 + dDare
                        sc.Amount8 = 0
                        sc.Amount9 = 0
                        If dImporto1 > dImporto2 Then
                            sc.Amount8 = dImporto1 - dImporto2
                        Else
                            sc.Amount9 = dImporto2 - dImporto1
                        End If
                    Else
                        dImporto2 = sc.Amount8
                        dImporto1 = sc.Amount9
                        dImporto1 = dImporto1 + dAvere
                        sc.Amount8 = 0
                        sc.Amount9 = 0
                        If dImporto1 > dImporto2 Then
                            sc.Amount9 = dImporto1 - dImporto2
                        Else
                            sc.Amount8 = dImporto2 - dImporto1
                        End If
                    End If
                    Try
                        ' The updated sc is written back under the same key, so the dictionary
                        ' holds the netted values.
                        dictSaldi(sCodiceConto) = sc
                    Catch ex As Exception
                        MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.OkOnly, "")
                    End Try
                Else
                    ' A new entry starts from a fresh instance. For "D", a positive dDare goes to
                    ' Amount8 and a negative one to Amount9 as its magnitude.
                    sc = New strcFaSaldi()
                    sc.strConto = sCodiceConto
                    If sDA = "D" Then
                        dImporto2 = 0
                        dImporto1 = dDare
                        If dImporto1 > dImporto2 Then
                            sc.Amount8 = dImporto1 - dImporto2
                        Else
                            sc.Amount9 = dImporto2 - dImporto1
                        End If
                    Else
                        dImporto2 = sc.Amount8
                        dImporto1 = sc.Amount9
                        dImporto1 = dImporto1 + dAvere
                        If dImporto1 > dImporto2 Then
                            sc.Amount9 = dImporto1 - dImporto2
                        Else
                            sc.Amount8 = dImporto2 - dImporto1
                        End If
                    End If
                    Try
                        ' Two liqs entries may share a code with different sNumProg. The first one
                        ' adds the key here, and later ones take the update path above.
                        dictSaldi.Add(sCodiceConto, sc)
                    Catch ex As Exception
                        MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.OkOnly, "")
                    End Try
                End If
            Next

            ' The progress form is closed and the grid shown only after the merge, so the caller
            ' sees the grid and dictSaldi complete.
            myForm.Close()
            grid.Visible = True
        End Sub
    End Class
End Namespace
