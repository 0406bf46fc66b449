' Computes the share of VAT that falls outside a pro-rata rate and records it as balanced entries
' in a temporary registration table. A run starts from cmdOK_Click, after InitForm has prepared
' the grid and pre-filled the rate on load. ProcessProrata removes earlier "1A" records with
' ClearMonthlyEntries, then scans the table by record position. For each record with NumOper 2 to
' 4 dated within the year, it seeks the matching detail record and adds each filled account slot's
' non-deductible amount to the FlexConti grid, netting debit and credit per account. The grid and
' the row counter AppTotRecReg carry these lines to WriteEntries, which adds a balancing row on
' _prorataAccount, checks the totals, splits large amounts and appends the lines nine at a time as
' new "1A" records. A failed write calls ClearMonthlyEntries again, so every "1A" record of the
' run is removed.
Imports Apollo.ApolloAPI
Imports QuickMastro
Imports Data
Imports Formatting
Imports ApolloFormatting
Imports Calculations
Imports ModeRouting
Imports Dialogs
Imports SessionState
Imports Accounting
Imports Connections
Imports AccountBalancing
Imports AmountTools

Namespace ProRataDialogs
''' <summary>
''' The form owns the FlexConti grid that ProcessProrata fills and WriteEntries drains. The three
''' private fields below are reloaded from the settings record at the start of every run, so values
''' from a previous run never carry over.
''' </summary>
Friend Class ProRataForm
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Set to 0 by InitForm and to 27 by Form_FormClosing when the close reason is UserClosing.
	''' </summary>
	Public ExitCode As Short
	''' <summary>
	''' Read from IdiVAorata. When it is non-blank and equals a slot's trimmed PP code,
	''' bViolaProrata is set, and the run stops before its final write.
	''' </summary>
	Dim _vatCodeId As String
	''' <summary>
	''' Read from AppIvaPP. WriteEntries puts this account on the balancing row that closes each
	''' batch of lines.
	''' </summary>
	Dim _prorataAccount As String
	''' <summary>
	''' Read from GestioneMAStro when processing starts. WriteEntries later overwrites that same
	''' field with AppState.CurrentDateTimeText.
	''' </summary>
	Dim _ledgerSetting As String
	Public ConfigFileName As String
	Public ConfigSection As String
	Public DefaultDocType As String
	Public IncomeFlag As Boolean
	Public ReportTitle As String

	Public ReportFooter As String
	Public ReportHeader As String
	Public ReportFilePath As String
	Public ReportFormat As String
	Public ExportPath As String
	Public PrinterName As String
	Public ExtraParameter As String
	Public UserRole As String
	''' <summary>
	''' Filled by LoadLastOperationNumber with the number after the last stored NumPP, and shown in
	''' mskProgress by InitForm.
	''' </summary>
	Public LastOperationNumber As String

    ''' <summary>
    ''' The designer controls are built first, so StatusBar1 exists before AppHelpers styles it.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        AppHelpers.StyleStatusBar(StatusBar1)
    End Sub

	''' <summary>
	''' Saves the rate and loads the settings, then walks the temporary table by record position.
	''' For each qualifying record it adds every filled PredCnt slot's non-deductible VAT to the
	''' grid. When the grid nears its row limit it flushes through WriteEntries and starts a fresh
	''' grid. At the end it corrects the rounding and writes the lines that remain.
	''' </summary>
	Private Sub ProcessProrata()
        Dim ImportoReg As Decimal
        Dim i As Integer
        Dim appStructAdapter As String
        Dim SpVal As Decimal
        Dim appAliqIvCo, AppPercIva As String
        Dim AppListinoP As Decimal
        Dim AppContoP, appKey, sImpSC, AppArrAliq As String
        Dim AppImpOpRec As Decimal
        Dim appMovFlag, appConto, appDataOpAd, appDataOp4, recdata, rec166, AppMonthAd, appCapRec, DataCA, appText, appNumDocText, appNumPP, appNumRegText, appNumReg As String
        ' Ken is handed to ModeRouter.ApplyMode for each qualifying record, and its value
        ' afterwards decides whether the run goes on.
        Dim Ken As Integer = 0
        Dim AppMonth As Integer
        Dim appCap, appVar As String
        Dim n1 As Integer
        Dim appAvereCP, appContoOp As String
        Dim AppMese As Integer
        Dim appMovType, appCntr As String
        Dim fc As Integer
        Dim DataOra, AppDataOP As String
        Dim appNumOper As Integer
        Dim appNumDoc As String
        Dim LastProgressBar As Integer
        Dim AppDataCP, appDataAp As String
        Dim Cleared As Short
        Dim x1, AppTotRecReg As Integer
        Dim appComodo As String
        ' Set when any slot uses the VAT code held in _vatCodeId. It is only checked after the
        ' scan ends.
        Dim bViolaProrata As Boolean = False
        '----------------------------------------------
        'Salva la % Prorata
        '----------------------------------------------
        If BatchRunner.RunUnorderedBatch(StringTable.GetString2(70), True) Then
            ' The rate is saved first, so InitForm pre-fills it next time even if processing stops
            ' early.
            sx_Go(1)
            ' The rate is decoded and trimmed before it is stored, so the text saved in
            ' PercProrata is the decoded form and not the raw box content.
            appComodo = Trim(AmountFormatter.DecodeAmountText(txtaliqProrata.Text))
            sx_Replace("PercProrata", 1024S, ByteConverter.ToDefaultBytes(appComodo))
            sx_Close()
        End If
        '---------------------------------------------------------
        BatchRunner.OpenReportAmountColumnTable("", True)
        '---------------------------------------------------------
        sx_Go(1)
        ' These settings come from the first record of the table opened just above. They must be
        ' loaded before the scan, because the slot loop compares against _vatCodeId and
        ' WriteEntries uses _prorataAccount.
        _vatCodeId = sx_GetString("IdiVAorata")
        _prorataAccount = sx_GetString("AppIvaPP")
        _ledgerSetting = sx_GetString("GestioneMAStro")
        sx_Close()
        '-------------------------------------------------------
        Dim TempRecSaprorata(9) As RecordExporter.FixedCharLayoutOne
        Dim AppPredCnt9(9) As String
        Dim AppImpOp, SpIVA, SpeseIv As Decimal
        ' Rounded to two decimals. cmdOK_Click has already limited it to 0..100.
        Dim aliqProrata As Decimal = Math.Round(Val(AmountFormatter.DecodeAmountText(txtaliqProrata.Text)), 2)
        ' Removes the "1A" records of an earlier run, so a rerun replaces them instead of adding
        ' to them.
        Cleared = CShort(ClearMonthlyEntries())
        ' AppTotRec is only used for the progress percentage. The loop itself ends on end-of-file,
        ' so records appended during the run are still visited.
        Dim AppTotRec, xCur As Integer
        Dim XProgressBar As Integer
        Dim AppTotProgDare, AppTotProgAvere As Decimal
        Dim ImpSA As Decimal
        ' ImpSA and saProrata collect the gross VAT amounts, before the rate is applied, on each
        ' side. Both always receive positive values, and they are used only in the final rounding
        ' correction.
        ImpSA = 0
        Dim saProrata As Decimal
        saProrata = 0
        ' AppTotRecReg is both the next free grid row and the number of grid rows in use.
        ' WriteEntries puts the balancing row at this index.
        AppTotRecReg = 0
        ' The year comes from characters 7 to 10 of AppState.CurrencyCode. The bounds are built as
        ' dd/mm/yyyy strings for the date range check.
        appDataAp = "01/01/" & Mid(AppState.CurrencyCode, 7, 4)
        AppDataCP = "31/12/" & Mid(AppState.CurrencyCode, 7, 4)
        ' The running debit and credit totals are netted after every slot, so at most one of them
        ' is non-zero when WriteEntries receives them.
        AppTotProgDare = 0
        AppTotProgAvere = 0
        '--------------------------------
        BatchRunner.OpenTempTable("", True)
        sx_SetOrder(sx_TagArea("TAG_TmpRegPrev"))
        AppTotRec = sx_RecCount()
        ' Records are addressed by their position, starting at 1, rather than by the index order,
        ' so x1 alone tracks how far the scan has reached.
        x1 = 1
        sx_Go(x1)
        ' The progress frame is shown only once the scan begins.
        FrameBarra.Visible = True
        Dim appTipoRecord As String
        Dim appRowsStructAdapter As Integer
        Dim ImpDareRiga, ImpAvereRiga, ProSal, DifImportoDO, DiffConteggio As Decimal
        Dim appRoww As Short
        Dim SerTot As Decimal
        Do
            ' Reselected each pass because the body switches to the Setting144 area.
            sx_Select(BatchRunner.LastIndexThird)
            If sx_Eof() <> 0 Then
                Exit Do
            End If
            xCur = x1
            '-Barra di Stato--------------------------------------------------------
            If xCur > 1 Or LastProgressBar <> XProgressBar Then
                ' Percent done, clamped to 1..100. Example: record 50 of 200 gives 25. The bar is
                ' only repainted when the value changes.
                XProgressBar = Int(xCur / AppTotRec * 100)
                If XProgressBar = 0 Then XProgressBar = 1
                If XProgressBar > 100 Then XProgressBar = 100
                '-------------------------------------------------------
                If LastProgressBar <> XProgressBar Then
                    ProgressBar1.Maximum = 100
                    ProgressBar1.Value = XProgressBar
                    labeltop.Text = "Aggiornamento file in corso..."
                    ' Because Maximum is 100, the percentage text always equals XProgressBar.
                    labelfondo.Text = Str(Int(ProgressBar1.Value / ProgressBar1.Maximum * 100)) & " %"
                    LastProgressBar = XProgressBar
                    ProgressBar1.Refresh()
                End If
            End If
            '-------------------------------------------------------

            appTipoRecord = sx_GetString("Record")
            ' The trimmed NumPP value is the key that is later sought in the Setting144 area to
            ' find this record's detail lines.
            appNumDoc = Trim(sx_GetString("NumPP"))
            appNumOper = sx_GetInteger("NumOper")
            ' Only records with NumOper from 2 to 4 are used. Records this form writes carry 0, so
            ' they are never read back as input.
            If appNumOper >= 2 And appNumOper <= 4 Then
                '-------------------------------------------------------
                AppDataOP = sx_GetString("DataOperaz")
                DataOra = sx_GetString("Datagio")
                ' fc is reset to 0 before each check, and only a result of 1 lets the record
                ' through. Records dated outside 01/01 to 31/12 of the year are skipped without
                ' any message.
                fc = 0
                '------------------------------------------------
                Call DateChecks.IsDateInRange(DataOra, appDataAp, AppDataCP, fc)
                If fc = 1 Then
                    '------------------------------------------------
                    appCntr = sx_GetString("CntrAziende")
                    appMovType = sx_GetString("DareAvere")
                    ' Only the first character of DareAvere is kept.
                    appMovType = Mid(appMovType, 1, 1)
                    appNumOper = sx_GetInteger("NumOper")
                    AppMese = appNumOper + AppState.HeaderRowHeight
                    ' CntrAziende layout: chars 1-7 account, 8-16 amount, 17 side flag.
                    appContoOp = Mid(appCntr, 1, 7)
                    ' The amount occupies 9 characters and is decoded before Val, so a text that
                    ' does not decode gives 0.
                    AppImpOp = Val(AmountFormatter.DecodeAmountText(Mid(appCntr, 8, 9)))
                    appAvereCP = Mid(appCntr, 17, 1)
                    '------------------------------------------------
                    For n1 = 1 To 9
                        ' The nine PP values of the scanned record are copied into both arrays.
                        ' The slot loop further down reads its PP values again from the seeked
                        ' Setting144 record instead.
                        appVar = "PP" & Trim(Str(n1))
                        TempRecSaprorata(n1).Part7 = sx_GetString(appVar)
                        AppPredCnt9(n1) = sx_GetString(appVar)
                    Next n1
                    '------------------------------------------------
                    appCap = sx_GetString("Cap").TrimEnd()
                    '------------------------------------------------
                    If (appNumOper <> 0) Then
                        ' Inside the 2 to 4 branch this test always passes, so AppMonth is
                        ' AppState.HeaderRowHeight plus 2, 3 or 4 before ApplyMode receives it.
                        AppMonth = AppState.HeaderRowHeight + appNumOper
                    End If
                    '-------------------------------
                    Call ModeRouter.ApplyMode(AppMonth, Ken, "  ")
                    ' A result of 3 from ApplyMode ends the run and closes the form without
                    ' writing the pending lines.
                    If Ken = 3 Then
                        sx_Select(BatchRunner.LastIndexThird)
                        sx_Close()
                        sx_CloseAll()
                        Me.Close()
                        Exit Sub
                    End If
                    '------------------------------------------------------------------
                    sx_Select(BatchRunner.Setting144)
                    sx_SetOrder(sx_TagArea("TAG_TmpRegPrev"))
                    ' A missing document key aborts the whole run, and anything flushed earlier
                    ' stays written.
                    If Not sx_Seek(appNumDoc) Then
                        Call sx_CloseAll()
                        Dim zxxa As New MessageDialog()
                        ' The message shows the normalized document number, so the user can see
                        ' which key was not found.
                        zxxa.lblTesto.Text = "Errore Mancanza Chiave " & AmountFormatter.NormalizeTextSafe(appNumDoc)
                        zxxa.ShowDialog()
                        Exit Sub
                    End If
                    '--------------------------------------------------------
                    appNumReg = sx_GetString("NumReg")
                    ' These fields of the seeked record are read before CntrAziende. The dates
                    ' among them are stored as ddmmyyyy without separators.
                    appNumRegText = AmountFormatter.NormalizeText(appNumReg)
                    appNumPP = sx_GetString("NumPP")
                    appNumDocText = AmountFormatter.NormalizeTextSafe(appNumDoc)
                    appText = sx_GetString("Testo").Trim()
                    DataCA = sx_GetString("Datagio")
                    appCapRec = sx_GetString("Cap")
                    AppMonthAd = sx_GetString("AdMonth")
                    ' Each ddmmyyyy value becomes dd/mm/yyyy. Example: 15032023 gives 15/03/2023.
                    rec166 = Mid(AppDataOP, 1, 2) & "/" & Mid(AppDataOP, 3, 2) & "/" & Mid(AppDataOP, 5, 4)
                    recdata = Mid(DataOra, 1, 2) & "/" & Mid(DataOra, 3, 2) & "/" & Mid(DataOra, 5, 4)
                    appDataOp4 = Mid(DataCA, 1, 2) & "/" & Mid(DataCA, 3, 2) & "/" & Mid(DataCA, 5, 4)
                    ' A month beyond 12 rolls into the next year. Example: AdMonth 14 in 2023
                    ' becomes month 02 of 2024.
                    If Val(AppMonthAd) > 12 Then
                        appDataOpAd = Trim(Str(Val(Mid(appDataOp4, 7, 4)) + 1))
                        AppMonthAd = (Val(AppMonthAd) - 12).ToString("00")
                    Else
                        appDataOpAd = Mid(appDataOp4, 7, 4)
                    End If
                    '-------------------------------------------------------
                    appCntr = sx_GetString("CntrAziende")
                    appConto = Mid(appCntr, 1, 7)
                    ' appMovFlag is character 17 of the seeked record's CntrAziende. It decides
                    ' which column each slot's amount goes to further down.
                    appMovFlag = Mid(appCntr, 17, 1)
                    AppImpOpRec = Val(AmountFormatter.DecodeAmountText(Mid(appCntr, 8, 9)))
                    '------------------------------------------------------
                    appCntr = sx_GetString("CntrAziende")
                    ' Slots 1 to 9 of the seeked record are read as PredCnt1..PredCnt9 together
                    ' with their PP1..PP9 codes.
                    For n1 = 1 To 9
                        ' These values are reset for every slot, so a slot that adds nothing
                        ' leaves "00000" behind, and Val reads that as 0 in the totals.
                        SpIVA = 0
                        AppArrAliq = "00000"
                        sImpSC = "00000"

                        ' Reselected on every slot so that all the reads below come from the
                        ' seeked Setting144 record.
                        Call sx_Select(BatchRunner.Setting144)

                        appKey = "PredCnt" & Trim(Str(n1))
                        appCntr = sx_GetString(appKey)
                        ' The first 7 characters hold the account. An all-space account marks an
                        ' empty slot.
                        AppContoP = Mid(appCntr, 1, 7)
                        ' Empty account slots are skipped.
                        If AppContoP <> Space(Len(AppContoP)) Then
                            '-------------------------------------------------
                            AppListinoP = Val(Mid(appCntr, 17, 3))
                            AppPercIva = "PP" & Trim(Str(n1))
                            appAliqIvCo = sx_GetString(AppPercIva).Trim()
                            SpVal = Val(AmountFormatter.DecodeAmountText(Mid(appCntr, 8, 9)))
                            ' SpeseIv, characters 20 to 28 of the slot, is the amount the rate is
                            ' applied to. Its sign, together with appMovFlag, chooses the column.
                            SpeseIv = Val(AmountFormatter.DecodeAmountText(Mid(appCntr, 20, 9)))
                            '---------------------
                            If Trim(_vatCodeId) <> "" And appAliqIvCo = Trim(_vatCodeId) Then bViolaProrata = True
                            '--------------------------------------------------------
                            If SpeseIv <> 0 And Val(appAliqIvCo) <> 0 Then
                                '------------------------------------------------------------------------------
                                Dim spivaComodo As Decimal = Math.Round(SpeseIv * aliqProrata / 100, 2)
                                ' SpIVA is the part not covered by the rate. Example: SpeseIv 100
                                ' at rate 75 gives spivaComodo 75 and SpIVA 25. A negative SpeseIv
                                ' of -100 gives -25, which the branches below turn positive with
                                ' Math.Abs.
                                SpIVA = SpeseIv - spivaComodo
                                AppArrAliq = "00000"
                                sImpSC = "00000"
                                '------------------------------------------------------------------------------
                                If appMovFlag = "." Then
                                    If SpeseIv > 0 Then
                                        ' Amounts are kept in the grid as text and read back with
                                        ' Val, so each write goes through NormalizeDecimalText.
                                        AppArrAliq = AmountFormatter.NormalizeDecimalText(SpIVA)
                                        ImpSA = ImpSA + SpeseIv
                                    Else
                                        sImpSC = AmountFormatter.NormalizeDecimalText(Math.Abs(SpIVA))
                                        saProrata = saProrata + Math.Abs(SpeseIv)
                                    End If
                                    '--------------------------------------------
                                Else
                                    If SpeseIv > 0 Then
                                        sImpSC = AmountFormatter.NormalizeDecimalText(SpIVA)
                                        saProrata = saProrata + SpeseIv
                                    Else
                                        AppArrAliq = AmountFormatter.NormalizeDecimalText(Math.Abs(SpIVA))
                                        ImpSA = ImpSA + Math.Abs(SpeseIv)
                                    End If
                                End If
                                '--------------------------------------------------------------------------------
                                With FlexConti
                                    ' One grid row per account. A repeated account is netted into
                                    ' its existing row, so only one column stays non-zero.
                                    ' Example: a row at 50 debit receiving 80 credit becomes 0
                                    ' debit and 30 credit.
                                    appRowsStructAdapter = .FindRow(AppContoP, -1, 0, False, False)
                                    ' FindRow returns -1 when the account is not in column 0 yet.
                                    If appRowsStructAdapter <> -1 Then
                                        appStructAdapter = "Riferimento N° "
                                        ImpDareRiga = Val(.TextMatrix(appRowsStructAdapter, 2))
                                        ImpAvereRiga = Val(.TextMatrix(appRowsStructAdapter, 3))
                                        ' Only a positive debit addition is netted here. "00000"
                                        ' reads as 0, so a slot that carries only a credit skips
                                        ' this block.
                                        If Val(AppArrAliq) > 0 Then
                                            ImpDareRiga = ImpDareRiga + Val(AppArrAliq)
                                            If ImpDareRiga >= ImpAvereRiga Then
                                                .TextMatrix(appRowsStructAdapter, 2) = AmountFormatter.NormalizeDecimalText(Math.Round(ImpDareRiga - ImpAvereRiga, 2))
                                                .TextMatrix(appRowsStructAdapter, 3) = "00000"
                                            Else
                                                .TextMatrix(appRowsStructAdapter, 2) = "00000"
                                                .TextMatrix(appRowsStructAdapter, 3) = AmountFormatter.NormalizeDecimalText(Math.Round(ImpAvereRiga - ImpDareRiga, 2))
                                            End If
                                        End If
                                        ' The same netting is done for a credit addition. On a tie
                                        ' the row ends with 0 debit and 0 credit.
                                        If Val(sImpSC) > 0 Then
                                            ImpAvereRiga = ImpAvereRiga + Val(sImpSC)
                                            If ImpAvereRiga > ImpDareRiga Then
                                                .TextMatrix(appRowsStructAdapter, 2) = "00000"
                                                .TextMatrix(appRowsStructAdapter, 3) = AmountFormatter.NormalizeDecimalText(Math.Round(ImpAvereRiga - ImpDareRiga, 2))
                                            Else
                                                .TextMatrix(appRowsStructAdapter, 2) = AmountFormatter.NormalizeDecimalText(Math.Round(ImpDareRiga - ImpAvereRiga, 2))
                                                .TextMatrix(appRowsStructAdapter, 3) = "00000"
                                            End If
                                        End If
                                    Else
                                        ' A new account takes the next free row by index. Rows are
                                        ' preallocated in InitForm rather than added.
                                        appStructAdapter = "Riferimento N° " & txtaliqProrata.Text & " "
                                        .TextMatrix(AppTotRecReg, 0) = AppContoP
                                        .TextMatrix(AppTotRecReg, 1) = ""
                                        .TextMatrix(AppTotRecReg, 2) = AppArrAliq
                                        .TextMatrix(AppTotRecReg, 3) = sImpSC
                                        ' Column 4 holds the reference text with the rate.
                                        ' WriteEntries later stores it as the slot reference and
                                        ' in the PP field.
                                        .TextMatrix(AppTotRecReg, 4) = appStructAdapter
                                        AppTotRecReg = AppTotRecReg + 1
                                    End If
                                End With
                                '---------------------------------------
                                AppTotProgDare = AppTotProgDare + Val(AppArrAliq)
                                AppTotProgAvere = AppTotProgAvere + Val(sImpSC)
                                ' The running totals are netted the same way as the grid rows.
                                ' Example: Dare 40 and Avere 0, then Avere plus 60, gives Dare 0
                                ' and Avere 20.
                                If AppTotProgDare >= AppTotProgAvere Then
                                    AppTotProgDare = AppTotProgDare - AppTotProgAvere
                                    AppTotProgAvere = 0
                                Else
                                    AppTotProgAvere = AppTotProgAvere - AppTotProgDare
                                    AppTotProgDare = 0
                                End If
                                '-------------------------------------------------
                            End If
                            '-----------------------------------------------------------------
                        End If
                    Next
                    '------------------------------------------------------------------------------
                    sx_Select(BatchRunner.Setting144)
                    ' The detail area is closed once all nine slots of the current record are
                    ' handled.
                    sx_Close()
                    '-----------------------------------------------
                    If (AppTotRecReg + 10) > 2000 Then
                        sx_Select(BatchRunner.LastIndexThird)
                        sx_CloseAll()
                        ' The written entries take the date from the form field, not the source
                        ' record.
                        recdata = mskDataReg.Text
                        ' When the write fails, ClearMonthlyEntries removes every "1A" record,
                        ' including those written by earlier flushes of this run, and the form
                        ' closes.
                        If (WriteEntries(recdata, AppTotProgDare, AppTotProgAvere, AppTotRecReg) = 0) Then
                            Cleared = CShort(ClearMonthlyEntries())
                            Me.Close()
                            Exit Sub
                        End If
                        '----------------------------------------------------------------------------------
                        FlexConti.Clear()
                        AppTotProgDare = 0
                        AppTotProgAvere = 0
                        AppTotRecReg = 0
                        '-----------------
                        BatchRunner.OpenTempTable("", True)
                        '---------------------------------------------------------
                        sx_SetOrder(sx_TagArea("TAG_TmpRegPrev"))
                        '----------------
                    End If
                End If
            End If
            ' Moves by record position and reselects the area first, since the body leaves another
            ' one selected.
            x1 = x1 + 1
            sx_Select(BatchRunner.LastIndexThird)
            sx_Go(x1)
            If sx_Eof() <> 0 Then
                Exit Do
            End If
        Loop
        '-------------------------------------------------------------
        sx_CloseAll()
        ' Stops before the final write, so the lines still in the grid are discarded.
        If bViolaProrata = True Then
            ' The message is shown in place of the final write. Lines already flushed earlier in
            ' the run stay in the table.
            Call MsgBoxOverrides.MsgBox("Errore Impostazione Prorata IVA nel Piano dei Conti", MsgBoxStyle.Information, "")
            Exit Sub
        End If
        '-----------------------------------------------
        If AppTotRecReg > 0 Then
            ' Corrects rounding drift, since each line's share was rounded on its own. Net base =
            ' ImpSA - saProrata, and its non-deductible part is recomputed once. Example: ImpSA
            ' 1000, saProrata 200, rate 75 gives ProSal 800, DiffConteggio 600 and SpIVA 200. If
            ' the lines summed to 199.98 on the debit side, DifImportoDO is 0.02. It only runs
            ' when debit dominates; a negative gap is left as is.
            If ImpSA > saProrata And AppTotProgDare >= AppTotProgAvere Then
                ProSal = Math.Round(ImpSA - saProrata, 2)
                DiffConteggio = Math.Round(ProSal * aliqProrata / 100, 2)
                SpIVA = ProSal - DiffConteggio
                DifImportoDO = Math.Round(SpIVA - AppTotProgDare, 2)
                If DifImportoDO > 0 Then
                    SerTot = -1
                    appRoww = -1
                    ' SerTot starts at -1, so a row whose column 2 is zero can still be chosen.
                    ' The strict ">" keeps the first row that holds the largest debit, and the
                    ' whole difference goes onto that one row.
                    For i = 0 To FlexConti.RowCount - 1
                        ' Val reads blank or "  " cells as 0, which is still above the starting
                        ' -1, so the first row qualifies whenever the grid has rows.
                        ImportoReg = Val(FlexConti.TextMatrix(i, 2))
                        If ImportoReg > SerTot Then
                            appRoww = i
                            SerTot = ImportoReg
                        End If
                    Next i
                    '----------------
                    If appRoww >= 0 Then
                        ImportoReg = Val(FlexConti.TextMatrix(appRoww, 2))
                        ImportoReg = Math.Round(ImportoReg + DifImportoDO, 2)
                        FlexConti.TextMatrix(appRoww, 2) = AmountFormatter.NormalizeDecimalText(ImportoReg)
                    End If
                    ' The debit total takes the recomputed figure, so the balancing row written by
                    ' WriteEntries matches the grid after the correction.
                    AppTotProgDare = SpIVA
                End If
            End If
            'Scrivi sul file temporaneo
            recdata = mskDataReg.Text
            ' Failure is handled as in the flush: all "1A" records are removed and the form closes
            ' without the completion message.
            If (WriteEntries(recdata, AppTotProgDare, AppTotProgAvere, AppTotRecReg) = 0) Then
                Cleared = CShort(ClearMonthlyEntries())
                Me.Close()
                Exit Sub
            End If
        End If
        ' Reached after a normal end, including the case where no lines were collected and nothing
        ' was written.
        labeltop.Text = "Aggiornamento file Terminato"
        labelfondo.Text = ""
        ProgressBar1.Refresh()
        Call MsgBoxOverrides.MsgBox("Fine scrittura nel file", MsgBoxStyle.Information, "Attenzione")
    End Sub

    ''' <summary>
    ''' Called before the scan so that a rerun starts clean, and after a failed WriteEntries so that
    ''' the run's own "1A" records are dropped. Each delete is committed on its own.
    ''' </summary>
    Private Function ClearMonthlyEntries() As Boolean
        Dim appTypeR As String
        '-------------------
        'Pulisce il file TmpRegPrev dai progressivi del Mese
        ClearMonthlyEntries = False
        ' Returns True only if the table opened. Deleted rows are removed physically by the pack
        ' after the scan.
        If BatchRunner.OpenTempTable(StringTable.GetString2(70), True) Then
            ' The whole table is scanned from the top. The record type is compared after trimming,
            ' so padding around "1A" does not matter.
            sx_GoTop()
            Do While sx_Eof() = 0
                appTypeR = sx_GetString("Record").Trim()
                If appTypeR = "1A" Then
                    sx_Delete()
                    sx_Commit()
                End If
                ' Skip runs after every record, deleted or not, so the scan always moves forward.
                sx_Skip(1)
            Loop
            sx_Pack()
            sx_Close()
            ClearMonthlyEntries = True
        End If
    End Function

    ''' <summary>
    ''' Takes the NumPP of the last record in the table's current order, normalizes it and
    ''' increments it. When the table does not open, counting starts from "0000".
    ''' </summary>
    Private Sub LoadLastOperationNumber()
        Dim SaveAppAnno As String
        SaveAppAnno = "0000"
        If BatchRunner.OpenTempTable(StringTable.GetString2(70), True) Then
            sx_GoBottom()
            SaveAppAnno = sx_GetString("NumPP")
            SaveAppAnno = AmountFormatter.NormalizeTextSafe(SaveAppAnno)
            sx_Close()
        End If
        ' "9999" is treated as the limit, and the form closes.
        LastOperationNumber = AmountFormatter.IncrementWithLimits(SaveAppAnno)
        If LastOperationNumber = "9999" Then Close()
    End Sub

    Private Sub cmdCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
        Close()
    End Sub

    ''' <summary>
    ''' F10 reaches this handler as well, through Form_KeyDown.
    ''' </summary>
    Private Sub cmdOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
        ' Val gives 0 for non-numeric text, so such input passes as 0%.
        If Val(txtaliqProrata.Text) < 0 Or Val(txtaliqProrata.Text) > 100 Then
            Call MsgBoxOverrides.MsgBox("Percentuale Prorata non valida", MsgBoxStyle.Information, "Attenzione")
            Exit Sub
        End If
        ' ProcessProrata only runs after the range check, so aliqProrata inside it can be relied
        ' on to be between 0 and 100.
        ProcessProrata()
        ' The form closes after processing whatever the outcome.
        Close()
    End Sub

    ''' <summary>
    ''' Only rows with an account are summed and counted. The count in lblNumOp decides whether Esc
    ''' asks for confirmation.
    ''' </summary>
    Private Sub ComputeTotals(ByRef Analyz As Object, ByRef Passives As Object)
        Dim X As Integer
        Dim sTot As Short
        Dim varSaldo As Decimal
        ' Both outputs are reset before summing, so every call gives fresh totals. Val reads
        ' "00000" and "  " as 0.
        Analyz = 0
        Passives = 0
        With FlexConti
            For X = 0 To .RowCount - 1
                If Trim(.TextMatrix(X, 0)) <> "" Then
                    Analyz = Analyz + Val(.TextMatrix(X, 2))
                    Passives = Passives + Val(.TextMatrix(X, 3))
                    sTot = sTot + 1
                End If
            Next
        End With
        lblProgDare.Text = AmountFormatter.FormatDecimal(Analyz, 2)
        lblProgAvere.Text = AmountFormatter.FormatDecimal(Passives, 2)
        ' WriteEntries reads lblProgDiff back to decide whether the grid balances, so this rounded
        ' difference is the balance test.
        varSaldo = Math.Round(Analyz - Passives, 2)
        lblProgDiff.Text = AmountFormatter.FormatDecimal(varSaldo, 2)
        ' lblNumOp counts the rows that have an account, and Form_KeyDown reads it for Esc.
        lblNumOp.Text = AmountFormatter.FormatDecimal(sTot, 0)
    End Sub


    ''' <summary>
    ''' Runs on Load. It fetches the next operation number, prepares the hidden working grid, sets
    ''' the default date and document type, and pre-fills the rate.
    ''' </summary>
    Private Sub InitForm()
        chkSuReddito.Checked = True
        DefaultDocType = "TAG_TmpRegPrev"
        ExitCode = 0
        ' This runs before the grid is built. If the limit is reached it asks the form to close.
        LoadLastOperationNumber()
        mskProgress.Text = LastOperationNumber
        Dim appPerc As String
        With FlexConti
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            Dim DimFont As Integer = 9 'set la dim font della griglia
            .SetGridStyle = 7
            .ColumnHeadersDefaultCellStyle.Font = New Font("Arial", DimFont)
            .RowHeadersDefaultCellStyle.Font = New Font("Arial", DimFont)
            .DefaultCellStyle.Font = New Font("Arial", DimFont)
            ' The grid is hidden here and serves as working storage for the lines.
            .Visible = False
            .FixedCols = 0
            .FixedRows = 0
            .RowCount = 0
            ' Five columns are used elsewhere: 0 account, 1 written empty, 2 debit amount, 3
            ' credit amount and 4 reference text.
            .Cols = 5
            .Clear()
            ' The grid is preallocated with 4000 rows filled by index. Blank rows are removed in
            ' WriteEntries before writing.
            .RowCount = 4000
            '----------------------------------------------------------------------------------------------------------------
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = DataGridViewSelectionMode.CellSelect

            '-------------------------------------------------
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .AllowUserToOrderColumns = False


            '----------------
            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 26
            '-------------------
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            ' Sorting is disabled so that the row order stays as filled. WriteEntries groups rows
            ' by position.
            For Each c As DataGridViewColumn In .Columns
                c.SortMode = DataGridViewColumnSortMode.NotSortable
            Next


        End With

        ' The default registration date is the last day of the year, the same upper bound
        ' ProcessProrata applies to source dates.
        mskDataReg.Text = "31/12/" & Mid(AppState.CurrencyCode, 7, 4)
        ' "1A" is the same Record value that WriteEntries writes and ClearMonthlyEntries removes.
        txtTypeDoc.Text = "1A"
        '----------------------------------------
        If BatchRunner.RunUnorderedBatch(StringTable.GetString2(70), True) Then
            sx_Go(1)
            appPerc = sx_GetString("PercProrata").Trim()
            ' If no rate has been saved yet, it falls back to the AppIvaPP value.
            If appPerc = "" Then appPerc = sx_GetString("AppIvaPP").Trim()
            sx_Close()
        End If
        '---------------------------------------
        mskDeskOp.Text = "Inserimento Spese Generali"
        ' The stored rate, or its fallback, is shown as text, and txtaliqProrata_Validating
        ' formats it once the box is validated.
        txtaliqProrata.Text = appPerc
        '--------------------------------------------------------------------------------
    End Sub

    ''' <summary>
    ''' The parameter names do not match their use. appDare carries the registration date text
    ''' (dd/mm/yyyy). appAvere goes to column 3 and appAvProrata to column 2, so callers pass the
    ''' debit total as appAvere and the balancing line lands on the opposite side. Returns 1 only
    ''' when every step completes; every early exit returns 0.
    ''' </summary>
    Private Function WriteEntries(ByVal appDare As String, ByVal appAvere As Double, ByVal appAvProrata As Double, ByVal AppTotRecReg As Integer) As Short
        Dim Tb1 As Integer
        Dim appKeyPP, appKeyPred, Cap9, Cap8, Cap7, Cap2, Cap1 As String
        Dim appIdx, n2 As Integer
        Dim appDataGio, appDataOperaz, appSuReddito, appNumPP As String
        Dim idL, n1, AppNumOperComodo As Integer
        Dim appDescr, appTipo As String
        Dim Var3 As Decimal
        Dim Var2, varDesC As String
        Dim AppTotal As Integer
        Dim appTextt As String
        Dim AppTotalRec As Integer
        ' Both copies hold the dd/mm/yyyy date. They are turned into ddmmyyyy for DataOperaz and
        ' Datagio, the layout ProcessProrata reads.
        Dim AppRefDocumento As String = appDare
        Dim AppAperDoc As String
        AppAperDoc = appDare
        Dim AppAvImp As Decimal
        AppAvImp = 0
        Dim AppDareImp As Decimal
        AppDareImp = 0
        Dim AppTotDare, AppTotAvere As Decimal
        ' Starts at 0, so every Exit Function below reports failure.
        WriteEntries = 0
        '------------------------------------------------------------------------------------------
        With FlexConti
            ' The balancing line takes the first free row, at index AppTotRecReg. Example: totals
            ' Dare 70 and Avere 0 give this row 0 in column 2 and 70 in column 3, so the grid
            ' difference becomes zero.
            .TextMatrix(AppTotRecReg, 0) = _prorataAccount
            .TextMatrix(AppTotRecReg, 1) = ""
            .TextMatrix(AppTotRecReg, 2) = AmountFormatter.NormalizeDecimalText(appAvProrata)
            .TextMatrix(AppTotRecReg, 3) = AmountFormatter.NormalizeDecimalText(appAvere)
            .TextMatrix(AppTotRecReg, 4) = "Riferimento N° " & Trim(txtaliqProrata.Text) & " "
        End With
        '------------------------------------------------------------------------------------------
        Call ComputeTotals(AppAvImp, AppDareImp)
        '---------------------------------------------------------------------------
        If Val(AmountFormatter.NormalizeDecimalText((lblProgDiff.Text))) <> 0 Then
            ' On an imbalance every grid row is listed as text in frmCheckup, and the function
            ' returns 0 without writing anything.
            Call MsgBoxOverrides.MsgBox("Non Quadra " & lblProgDiff.Text, MsgBoxStyle.Information, "Attenzione")
            With FlexConti
                For AppTotalRec = 0 To .RowCount - 1
                    appTextt = ""
                    For AppTotal = 0 To .Cols - 1
                        If AppTotal = 2 Or AppTotal = 3 Then
                            ' Amount columns are padded on the left and cut to their last 11
                            ' characters, so they line up in the list.
                            appTextt = appTextt & "  " & DateFormatter.Right(Space(12) & Trim(.TextMatrix(AppTotalRec, AppTotal)), 11)
                        Else
                            appTextt = appTextt & .TextMatrix(AppTotalRec, AppTotal)
                        End If
                        appTextt = appTextt & Space(2)
                    Next
                    My.Forms.frmCheckup.AddGridRow(appTextt, "", False)
                Next
            End With
            My.Forms.frmCheckup.ShowDialog()
        Else
            With FlexConti
                For AppTotalRec = 0 To .RowCount - 1
                    ' Any account shorter than 7 characters stops the write before any record is
                    ' appended, and 0 is returned.
                    If Trim(.TextMatrix(AppTotalRec, 0)) <> "" And Len(Trim(.TextMatrix(AppTotalRec, 0))) < 7 Then
                        Call MsgBoxOverrides.MsgBox("Manca il Numero del Document PP " & Trim(.TextMatrix(AppTotalRec, 1)), MsgBoxStyle.Exclamation, "Attenzione")
                        Exit Function
                    End If
                Next
                'Eliminazione Righe Vuote
                '----------------------------------------------------------------
                AppTotalRec = 0
                ' The index only advances when a row is kept, so consecutive blank rows are all
                ' removed.
                Do
                    If Trim(.TextMatrix(AppTotalRec, 0)) = "" Then
                        .RemoveItem(AppTotalRec)
                    Else
                        AppTotalRec = AppTotalRec + 1
                    End If
                    If AppTotalRec > .RowCount - 1 Then
                        Exit Do
                    End If
                Loop
            End With
            '----------------------------------------------------------------
            With FlexConti
                ' Any row over AppState.Increment is blanked and re-added as chunks of Increment
                ' plus a remainder. Example: Increment 1000 and 2500 give 1000, 1000, 500; exactly
                ' 2000 gives 1000, 1000. The For bound is read once, so rows appended here are not
                ' split again.
                For AppTotalRec = 0 To .RowCount - 1
                    If Math.Abs(Val(.TextMatrix(AppTotalRec, 2))) > AppState.Increment Then
                        varDesC = .TextMatrix(AppTotalRec, 0)
                        Var2 = .TextMatrix(AppTotalRec, 1)
                        Var3 = Val(.TextMatrix(AppTotalRec, 2))
                        .TextMatrix(AppTotalRec, 0) = "  "
                        .TextMatrix(AppTotalRec, 1) = "  "
                        .TextMatrix(AppTotalRec, 2) = "  "
                        .TextMatrix(AppTotalRec, 3) = "  "
                        If Var3 > 0 Then
                            Do
                                Var3 = Var3 - AppState.Increment
                                ' The chunk rows are built from the account, column 1 and the
                                ' amount joined by spaces, and they are appended at the end of the
                                ' grid.
                                .AddItem(varDesC & " " & Var2 & " " & AppState.Increment & " ", -1)
                                If Var3 <= AppState.Increment Then
                                    .AddItem(varDesC & " " & Var2 & " " & Var3 & " ", -1)
                                    Exit Do
                                End If
                            Loop
                        Else
                            ' Negative amounts are split on their absolute value, and the chunks
                            ' are appended in the same form.
                            Var3 = Math.Abs(Var3)
                            Do
                                Var3 = Var3 - AppState.Increment
                                .AddItem((varDesC & " " & Var2 & " ") & " " & AppState.Increment, -1)
                                If Var3 <= AppState.Increment Then
                                    .AddItem((varDesC & " " & Var2 & " ") & " " & Var3, -1)
                                    Exit Do
                                End If
                            Loop
                        End If
                    End If
                    ' Same split for the credit column. It reads the row after the debit check
                    ' above, so a row already blanked there holds "  " and is not split twice.
                    If Math.Abs(Val(.TextMatrix(AppTotalRec, 3))) > AppState.Increment Then
                        varDesC = .TextMatrix(AppTotalRec, 0)
                        Var3 = Val(.TextMatrix(AppTotalRec, 3))
                        Var2 = .TextMatrix(AppTotalRec, 1)
                        .TextMatrix(AppTotalRec, 0) = "  "
                        .TextMatrix(AppTotalRec, 1) = "  "
                        .TextMatrix(AppTotalRec, 2) = "  "
                        .TextMatrix(AppTotalRec, 3) = "  "
                        If Var3 > 0 Then
                            Do
                                Var3 = Var3 - AppState.Increment
                                .AddItem((varDesC & " " & Var2 & " ") & " " & AppState.Increment, -1)
                                If Var3 <= AppState.Increment Then
                                    .AddItem((varDesC & " " & Var2 & " ") & " " & Var3, -1)
                                    Exit Do
                                End If
                            Loop
                        Else
                            Var3 = Math.Abs(Var3)
                            Do
                                Var3 = Var3 - AppState.Increment
                                .AddItem(varDesC & " " & Var2 & " " & AppState.Increment & " ", -1)
                                If Var3 <= AppState.Increment Then
                                    .AddItem(varDesC & " " & Var2 & " " & Var3 & " ", -1)
                                    Exit Do
                                End If
                            Loop
                        End If
                    End If
                Next
            End With
            '----------------------------------------------------------------
            With FlexConti
                ' Checked again after splitting, because the rows built by AddItem must still
                ' carry a 7-character account. The loop below then drops the rows blanked by the
                ' split.
                For AppTotalRec = 0 To .RowCount - 1
                    If Trim(.TextMatrix(AppTotalRec, 0)) <> "" And Len(Trim(.TextMatrix(AppTotalRec, 0))) < 7 Then
                        Call MsgBoxOverrides.MsgBox("Manca il Numero del Document PP " & Trim(.TextMatrix(AppTotalRec, 0)) & "  " & Trim(.TextMatrix(AppTotalRec, 1)), MsgBoxStyle.Exclamation, "Attenzione")
                        Exit Function
                    End If
                Next
                AppTotalRec = 0
                Do
                    If Trim(.TextMatrix(AppTotalRec, 0)) = "" Then
                        .RemoveItem(AppTotalRec)
                    Else
                        AppTotalRec = AppTotalRec + 1
                    End If
                    If AppTotalRec > .RowCount - 1 Then
                        Exit Do
                    End If
                Loop
            End With
            '*****************************************
            Dim arrReferenceData(9) As RecordExporter.FixedCharLayoutOne
            Dim Passives(9) As String
            AppTotDare = 0
            AppTotAvere = 0
            ' appTipo "0" is padded with two spaces and written to DareAvere.
            appTipo = "0"
            appDescr = Trim(mskDeskOp.Text)
            AppNumOperComodo = 0
            '----------------------------------
            With FlexConti
                If BatchRunner.OpenTempTable(StringTable.GetString2(70), True) Then
                    sx_Select(BatchRunner.LastIndexThird)
                    ' The last NumPP in the table is the starting point. Each appended record
                    ' takes the next number.
                    sx_GoBottom()
                    appNumPP = sx_GetString("NumPP")
                    '------------------------------------------------
                    For AppTotalRec = 0 To .RowCount - 1 Step 9
                        For n1 = 1 To 9
                            idL = AppTotalRec + n1 - 1
                            ' Positions past the last row become empty slots with a zero amount
                            ' and side "D".
                            If idL <= .RowCount - 1 Then
                                arrReferenceData(n1).Part1 = .TextMatrix(idL, 0)
                                arrReferenceData(n1).Part5 = "0"
                                arrReferenceData(n1).Part6 = "D"
                                Var3 = Val(.TextMatrix(idL, 2))
                                ' A row with nothing in column 2 is written from column 3 and
                                ' flagged ".", the same flag ProcessProrata reads as the credit
                                ' marker in CntrAziende.
                                If Var3 = 0 Then
                                    Var3 = Val(.TextMatrix(idL, 3))
                                    arrReferenceData(n1).Part6 = "."
                                End If
                                ' Str puts a leading space before a positive number. That space is
                                ' removed later by Trim when the slot text is built.
                                arrReferenceData(n1).Part2 = Str(Var3)
                                arrReferenceData(n1).Part7 = Trim(.TextMatrix(idL, 4))
                                Passives(n1) = Trim(.TextMatrix(idL, 4))
                                If arrReferenceData(n1).Part6 = "D" Then
                                    AppTotDare = AppTotDare + Var3
                                Else
                                    AppTotAvere = AppTotAvere + Var3
                                End If
                            Else
                                arrReferenceData(n1).Part1 = ""
                                arrReferenceData(n1).Part5 = "0"
                                arrReferenceData(n1).Part6 = "D"
                                Var3 = 0
                                arrReferenceData(n1).Part2 = Str(Var3)
                                arrReferenceData(n1).Part7 = ""
                                Passives(n1) = ""
                            End If
                        Next
                        '--------------------------------------------------------------
                        appNumPP = AmountFormatter.NormalizeTextSafe(appNumPP)
                        ' The number is advanced before every appended record, so consecutive
                        ' groups get consecutive numbers.
                        appNumPP = AmountFormatter.IncrementWithLimits(appNumPP)
                        ' Reaching "9999" stops mid-way. Records appended in earlier groups stay
                        ' in the table, the counters below are not updated, and 0 is returned.
                        If appNumPP = "9999" Then
                            sx_CloseAll()
                            Close()
                            Exit Function
                        End If
                        '-----------------------------------------
                        Call sx_Select(BatchRunner.LastIndexThird)
                        ' A blank record is appended in the table's area, and the fields below
                        ' fill it.
                        sx_AppendBlank()
                        If chkSuReddito.Checked Then
                            ' SuReddito follows the check box, which InitForm sets to checked.
                            appSuReddito = "1"
                        Else
                            appSuReddito = "0"
                        End If
                        sx_Replace("SuReddito", 1024S, ByteConverter.ToDefaultBytes(appSuReddito))
                        '-----------------------------------------
                        appDataOperaz = Mid(AppRefDocumento, 1, 2) & Mid(AppRefDocumento, 4, 2) & Mid(AppRefDocumento, 7, 4)
                        appDataGio = Mid(AppAperDoc, 1, 2) & Mid(AppAperDoc, 4, 2) & Mid(AppAperDoc, 7, 4)
                        sx_Replace("NumPP", 1024S, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(appNumPP)))
                        sx_Replace("DataOperaz", 1024S, ByteConverter.ToDefaultBytes(appDataOperaz))
                        sx_Replace("Datagio", 1024S, ByteConverter.ToDefaultBytes(appDataGio))
                        sx_Replace("Cap", 1024S, ByteConverter.ToDefaultBytes(appDescr))
                        sx_Replace("Record", 1024S, ByteConverter.ToDefaultBytes("1A"))
                        sx_Replace("DareAvere", 1024S, ByteConverter.ToDefaultBytes(appTipo & Space(2)))
                        ' Each slot is 7 account + 9 amount + 1 side + 14 reference + 1 flag = 32
                        ' characters. They are stored under keys numbered n2 - 1, that is
                        ' PredCnt0..PredCnt8 and PP0..PP8.
                        For n2 = 1 To 9
                            appIdx = n2 - 1
                            Cap1 = Mid(arrReferenceData(n2).Part1 & Space(7), 1, 7)
                            ' Padding and then Mid fix the width of each part, so longer text is
                            ' cut and shorter text is filled with spaces.
                            Cap2 = Mid(Trim(AmountFormatter.FormatCheckAmount(arrReferenceData(n2).Part2, 9)) & Space(9), 1, 9)
                            Cap7 = Mid(arrReferenceData(n2).Part6 & Space(1), 1, 1)
                            Cap8 = Mid(arrReferenceData(n2).Part7 & Space(14), 1, 14)
                            Cap9 = Mid(arrReferenceData(n2).Part5 & Space(1), 1, 1)
                            appKeyPred = "PredCnt" & Trim(Str(appIdx))
                            sx_Replace(appKeyPred, 1024S, ByteConverter.ToDefaultBytes(Cap1 & Cap2 & Cap7 & Cap8 & Cap9))
                            appKeyPP = "PP" & Trim(Str(appIdx))
                            sx_Replace(appKeyPP, 1024S, ByteConverter.ToDefaultBytes(Passives(n2)))
                        Next
                        ' NumOper is set to 0, which keeps these written records out of the 2..4
                        ' filter in ProcessProrata. ClearMonthlyEntries removes them on the next
                        ' run because Record is "1A".
                        sx_PutDouble("NumOper", 0)
                        sx_Commit()
                        ' Counts the appended records, which are later added to
                        ' NumeroRecordTotali.
                        AppNumOperComodo = AppNumOperComodo + 1
                    Next
                    Call sx_Select(BatchRunner.LastIndexThird)
                    Call sx_Close()
                End If
            End With
            '-----------------------
            If BatchRunner.RunUnorderedBatch(StringTable.GetString2(70), True) Then
                ' The stored record total grows by the number of records appended in this call.
                ' GestioneMAStro gets the current date-time text.
                Tb1 = sx_GetInteger("NumeroRecordTotali")
                Tb1 = Tb1 + AppNumOperComodo
                sx_PutDouble("NumeroRecordTotali", Tb1)
                sx_Replace("GestioneMAStro", 1024S, ByteConverter.ToDefaultBytes(AppState.CurrentDateTimeText))
                Call sx_Select(BatchRunner.SecondCursor2)
                Call sx_Close()
            End If
            '-----------------------------------------------------
            sx_CloseAll()
            '------------------------------------------------
            LicenseVerifier.RunProcess(AppState.ReportTargetText, False, False, False)
            LicenseVerifier.RunProcess(AppState.ReportNotesText, False, False, False)
            Call BalanceProcessor.RebalanceAccounts()
            WriteEntries = 1
        End If
    End Function

    ''' <summary>
    ''' Runs when the rate box loses focus, so the text that cmdOK_Click checks has already been
    ''' rounded.
    ''' </summary>
    Private Sub txtaliqProrata_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtaliqProrata.Validating
        Dim ContoP As Decimal
        ' Normalizes the rate to two decimals as it is typed; ProcessProrata reads the same text
        ' again.
        ContoP = Math.Round(Val(AmountFormatter.DecodeAmountText(txtaliqProrata.Text)), 2)
        txtaliqProrata.Text = AmountFormatter.FormatDecimal(Val(CStr(ContoP)), 2)
    End Sub

    Private Sub Form_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        ' 27 is the Escape key code, compared with e.KeyCode.
        Const ESC As Short = 27
        Const KEY_F10 = System.Windows.Forms.Keys.F10
        If e.KeyCode = KEY_F10 Then
            ' F10 follows the same path as the OK button, including the range check and the close
            ' afterwards.
            cmdOK_Click(cmdOK, New System.EventArgs())
            e.Handled = True
        End If
        If e.KeyCode = ESC Then
            ' Esc closes at once when the grid total count is zero, otherwise after confirmation.
            If Val(lblNumOp.Text) = 0 Then
                Me.Close()
            Else
                If (MsgBoxOverrides.MsgBox("Vuoi Uscire dal Prog.Costi? ", MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, "Attenzione") = MsgBoxResult.Ok) Then
                    Me.Close()
                End If
            End If
            e.Handled = True
        End If
    End Sub

    Private Sub Form_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' Only a user close changes ExitCode. Any other close reason keeps the 0 set by InitForm.
        Select Case e.CloseReason
            Case System.Windows.Forms.CloseReason.UserClosing
                ' ExitCode 27 marks a close with reason UserClosing.
                ExitCode = 27
        End Select
    End Sub

    Private Sub Form_Activated(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Activated
    End Sub

    ''' <summary>
    ''' The form is prepared on Load, before it first appears.
    ''' </summary>
    Private Sub Form_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        Call InitForm()
    End Sub
End Class
End Namespace
