' Prepares a grid of imported accounting rows and exports it in blocks. Header captions are first
' mapped to numbered column slots in _columnIndexes, which every later step reads. Any amount
' above SessionState.AppState.RoundingStep is split into extra rows, then rows lacking the
' trailing columns are dropped and, when slot 11 is unmapped, per-row and overall dare/avere rules
' are checked. The grid is then walked in blocks of rows sharing a date (and group, when mapped),
' each passed to ExportRows while a progress bar advances. Afterwards follow-up processes,
' rebalancing and a report run, a summary is shown, and a stored counter is updated only when no
' row was discarded.
Imports Resources2

Namespace AccountingImport
Partial Class ImportForm
    Inherits System.Windows.Forms.Form

    Private Function ProcessFlexGrid() As Boolean
        Dim contatore As Integer
        Dim messaggio As String
        Dim ultimariga As Integer
        Dim DataRiga As String
        Dim GruppoRiga As String = ""
        Dim kResult As Boolean
        kResult = False
        Dim i As Integer, Conta As Integer
        Dim GruppoCorrente As String, DataSecondaria As String, DataCorrente As String
        Dim PercentualePrecedente As Integer, Percentuale As Integer, RigheTotali As Integer
        Dim Incrementoprogressbar As Integer, UltimaPagPedone As Integer, Fine As Integer, aoH As Integer
        Dim valoreRaggruppamentoB2 As Decimal, valoreRaggruppamentoB1 As Decimal
        Dim valoreRaggruppamentoA2 As Decimal, valoreRaggruppamentoA1 As Decimal
        Dim ValoreAvereSegnato As Integer, ValoreDareSegnato As Integer, row As Integer
        Dim totOFFBeneTrovato As Boolean
        Dim debordina As String
        Dim IndiceColum As Integer, idxAppoggio As Integer
        Dim k As Integer

        ' Slots 1 to 30 start at -1, meaning "column not present"; later steps test slots 2, 8 and
        ' 11 against -1 to choose their behaviour, so this reset must come before the header scan.
        For k = 1 To 30
            _columnIndexes(k) = -1
        Next k

        Dim totOffDareArm As Decimal, totOffAvereArm As Decimal
        Dim paginaprova(200) As String
        Dim RowIndex As Integer, DocumentiScartati As Integer, GiorniDifferenza As Integer
        Dim TotaleDare As Decimal, TotaleAvere As Decimal
        Dim report As MessageLists.ContributorReports

        idxAppoggio = 0
        ' Each caption in row 0 of flexSourceHeader is trimmed and matched against a fixed set of
        ' captions, and the matching slot receives that column's index. Captions matching nothing
        ' leave their slot at -1, and when two columns carry the same caption the later one wins
        ' because the loop overwrites the slot.
        For IndiceColum = 0 To flexSourceHeader.Cols - 1
            Select Case Trim(flexSourceHeader.TextMatrix(0, IndiceColum))
                Case Trim(StringTable.GetString2(576426))
                    _columnIndexes(1) = CShort(IndiceColum)
                Case Trim(StringTable.GetString2(576452))
                    _columnIndexes(2) = CShort(IndiceColum)
                Case Trim(StringTable.GetString2(581558))
                    _columnIndexes(3) = CShort(IndiceColum)
                Case Trim(StringTable.GetString2(576574))
                    _columnIndexes(4) = CShort(IndiceColum)
                Case Trim(StringTable.GetString2(576644))
                    _columnIndexes(5) = CShort(IndiceColum)
                Case Trim(StringTable.GetString2(576476)) 'DARE
                    _columnIndexes(6) = CShort(IndiceColum)
                Case Trim(StringTable.GetString2(576506)) 'AVERE
                    _columnIndexes(7) = CShort(IndiceColum)
                Case Trim(StringTable.GetString2(576538))
                    _columnIndexes(8) = CShort(IndiceColum)
                Case Trim(StringTable.GetString2(576910))
                    _columnIndexes(9) = CShort(IndiceColum)
                Case Trim(StringTable.GetString2(581614))
                    _columnIndexes(10) = CShort(IndiceColum)
                Case Trim(StringTable.GetString2(576726))
                    _columnIndexes(11) = CShort(IndiceColum)
                Case Trim(StringTable.GetString2(576770))
                    _columnIndexes(12) = CShort(IndiceColum)
                Case Trim(StringTable.GetString2(576826))
                    _columnIndexes(13) = CShort(IndiceColum)
                Case Trim(StringTable.GetString2(576858))
                    _columnIndexes(14) = CShort(IndiceColum)
                Case Trim(StringTable.GetString2(576910))
                    _columnIndexes(15) = CShort(IndiceColum)
                Case Trim(StringTable.GetString2(576946))
                    _columnIndexes(16) = CShort(IndiceColum)
                Case Trim(StringTable.GetString2(576984))
                    _columnIndexes(17) = CShort(IndiceColum)
            End Select
        Next IndiceColum

        ' In code mode a row counts as dare when its column 14 equals debordina (compared trimmed
        ' and upper-cased), and any other value makes its column 13 amount an avere amount.
        debordina = StringTable.GetString2(64)
        If _filterByCode Then debordina = Trim(UCase(txtCodDARE.Text))

' Each pass splits at most one row and then restarts the scan, so a large amount is split again
' and again until no share exceeds RoundingStep. With a step of 1000, 2500.40 becomes 1500.40 and
' 1000 on the first pass, then 500.40, 1000 and 1000. The scan begins at row 0, so every row can
' be split.
CONTROTROVATOIMPOSTE:
        totOFFBeneTrovato = False
        ' Each row yields a dare/avere pair: in code mode the single column 13 amount goes to one
        ' side chosen by column 14, otherwise columns 6 and 7 are read separately. Val gives 0 for
        ' blank or non-numeric text, so such rows never split.
        For row = idxAppoggio To FlexSource.RowCount - 1
            totOffDareArm = 0
            totOffAvereArm = 0
            If _filterByCode Then
                If Trim(UCase(FlexSource.TextMatrix(row, _columnIndexes(14)))) = debordina Then
                    totOffDareArm = Val(FlexSource.TextMatrix(row, _columnIndexes(13)))
                Else
                    totOffAvereArm = Val(FlexSource.TextMatrix(row, _columnIndexes(13)))
                End If
            Else
                totOffDareArm = Val(FlexSource.TextMatrix(row, _columnIndexes(6)))
                totOffAvereArm = Val(FlexSource.TextMatrix(row, _columnIndexes(7)))
            End If
            ' Signs are kept apart and the comparison uses absolute values, so -2500 splits like
            ' 2500 and both shares get the minus sign back.
            ValoreDareSegnato = 1
            ValoreAvereSegnato = 1
            If totOffDareArm < 0 Then
                ValoreDareSegnato = -1
            End If
            If totOffAvereArm < 0 Then
                ValoreAvereSegnato = -1
            End If

            totOffDareArm = Math.Abs(totOffDareArm)
            totOffAvereArm = Math.Abs(totOffAvereArm)

            If totOffDareArm > SessionState.AppState.RoundingStep Or totOffAvereArm > SessionState.AppState.RoundingStep Then

                'provo a scinderlo
                valoreRaggruppamentoA1 = totOffDareArm
                ' The side above the step keeps the remainder in its first share and the step in
                ' its second; a side within the step keeps its whole amount first and 0 second.
                ' With step 1000, dare 1200 and avere 300 give A1=200, A2=1000, B1=300, B2=0.
                valoreRaggruppamentoA2 = 0

                valoreRaggruppamentoB1 = totOffAvereArm
                valoreRaggruppamentoB2 = 0

                'DARE
                If totOffDareArm > SessionState.AppState.RoundingStep Then
                    valoreRaggruppamentoA1 = Math.Round(totOffDareArm - SessionState.AppState.RoundingStep, 2)
                    valoreRaggruppamentoA2 = SessionState.AppState.RoundingStep
                End If
                'AVERE
                If totOffAvereArm > SessionState.AppState.RoundingStep Then
                    valoreRaggruppamentoB1 = Math.Round(totOffAvereArm - SessionState.AppState.RoundingStep, 2)
                    valoreRaggruppamentoB2 = SessionState.AppState.RoundingStep
                End If

                ' With a RoundingStep of 0 both second shares stay 0, so no row is split and the
                ' restart does not fire.
                If valoreRaggruppamentoA2 <> 0 Or valoreRaggruppamentoB2 <> 0 Then
                    valoreRaggruppamentoA1 = valoreRaggruppamentoA1 * ValoreDareSegnato
                    valoreRaggruppamentoA2 = valoreRaggruppamentoA2 * ValoreDareSegnato
                    valoreRaggruppamentoB1 = valoreRaggruppamentoB1 * ValoreAvereSegnato
                    valoreRaggruppamentoB2 = valoreRaggruppamentoB2 * ValoreAvereSegnato

                    ' The whole row is saved first because the second row must repeat every other
                    ' column of the original; paginaprova has 201 entries, which bounds the column
                    ' count.
                    For IndiceColum = 0 To FlexSource.Cols - 1
                        paginaprova(IndiceColum) = FlexSource.TextMatrix(row, IndiceColum)
                    Next IndiceColum

                    'PRIMARIGA
                    If _filterByCode Then
                        If Trim(UCase(FlexSource.TextMatrix(row, _columnIndexes(14)))) = debordina Then ' DARE
                            FlexSource.TextMatrix(row, _columnIndexes(13)) = Str(valoreRaggruppamentoA1)
                        Else
                            FlexSource.TextMatrix(row, _columnIndexes(13)) = Str(valoreRaggruppamentoB1)
                        End If
                    Else
                        FlexSource.TextMatrix(row, _columnIndexes(6)) = Str(valoreRaggruppamentoA1)
                        FlexSource.TextMatrix(row, _columnIndexes(7)) = Str(valoreRaggruppamentoB1)
                    End If

                    'INSERIAMO IN RIGA SUCCESSIVA LA SECONDA RIGA
                    FlexSource.AddItem("", row)

                    'RIPRISTINO DATI
                    For IndiceColum = 0 To FlexSource.Cols - 1
                        ' After the insert, the row at index row is overwritten with the saved
                        ' copy and then gets the second shares, so both rows carry the same date
                        ' and group and are grouped together later.
                        FlexSource.TextMatrix(row, IndiceColum) = paginaprova(IndiceColum)
                    Next IndiceColum

                    'SECONDARIGA
                    If _filterByCode Then
                        If Trim(UCase(FlexSource.TextMatrix(row, _columnIndexes(14)))) = debordina Then ' DARE
                            FlexSource.TextMatrix(row, _columnIndexes(13)) = Str(valoreRaggruppamentoA2)
                        Else
                            FlexSource.TextMatrix(row, _columnIndexes(13)) = Str(valoreRaggruppamentoB2)
                        End If
                    Else
                        FlexSource.TextMatrix(row, _columnIndexes(6)) = Str(valoreRaggruppamentoA2)
                        FlexSource.TextMatrix(row, _columnIndexes(7)) = Str(valoreRaggruppamentoB2)
                    End If

                    ' Only one split is made per pass because the grid has just gained a row and
                    ' the loop bounds are stale; the GoTo below restarts the scan instead.
                    totOFFBeneTrovato = True
                    Exit For
                End If

            End If

        Next

        If totOFFBeneTrovato Then
            GoTo CONTROTROVATOIMPOSTE
        End If

        ' Reads a string field from the first record of the opened table into _logText and closes
        ' the table again.
        Data.BatchRunner.OpenReportAmountColumnTable("", True)
        Apollo.ApolloAPI.sx_Go(1)
        _logText = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(129660)).Trim
        Apollo.ApolloAPI.sx_Close()

        aoH = 0
        ' Drops rows whose last column is blank, unless slot 11 is mapped and the column before
        ' last is filled. Each removal resets aoH to 0, so the scan restarts until every remaining
        ' row passes.
        Do While aoH <= FlexSource.RowCount - 1
            If Trim(FlexSource.TextMatrix(aoH, FlexSource.Cols - 1)) = "" Then
                If _columnIndexes(11) = -1 Then
                    FlexSource.RemoveItem(aoH)
                    aoH = 0
                Else
                    If Trim(FlexSource.TextMatrix(aoH, FlexSource.Cols - 2)) = "" Then
                        FlexSource.RemoveItem(aoH)
                        aoH = 0
                    Else
                        aoH = aoH + 1
                    End If
                End If
            Else
                aoH = aoH + 1
            End If
        Loop

        ' An empty grid after cleanup ends the import with False.
        If FlexSource.RowCount - 1 < 0 Then
            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(587058), MsgBoxStyle.Information, StringTable.GetString2(1720))
            GoTo ErrorExit
        End If

        Fine = FlexSource.RowCount - 1
        UltimaPagPedone = FlexSource.Cols - 1
        aoH = 0
        TotaleDare = 0
        TotaleAvere = 0
        _lastStatus = ""
        _exportedBatches = 0

        Dim formattatore As New QuickMastro.DateFormatter
        For k = 0 To Fine
            ' Only when slot 11 is unmapped and amounts come from columns 6 and 7, a row with both
            ' a positive dare and a positive avere aborts the import; the message shows both
            ' amounts, the last column and the date.
            If _columnIndexes(11) = -1 Then
                If Not _filterByCode Then
                    If Val(FlexSource.TextMatrix(k, _columnIndexes(6))) > 0 And Val(FlexSource.TextMatrix(k, _columnIndexes(7))) > 0 Then
                        QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(557524) & formattatore.Format(Val(FlexSource.TextMatrix(k, _columnIndexes(6))), StringTable.GetString2(557720)) & StringTable.GetString2(557752) & formattatore.Format(Val(FlexSource.TextMatrix(k, _columnIndexes(7))), StringTable.GetString2(557720)) & StringTable.GetString2(557790) & FlexSource.TextMatrix(k, FlexSource.Cols - 1) & StringTable.GetString2(557812) & FlexSource.TextMatrix(k, _columnIndexes(1)) & StringTable.GetString2(557854), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                        GoTo ErrorExit
                    End If
                End If
            End If
            ' Totals add each amount rounded to two decimals, using the same side rules as the
            ' split pass.
            If _filterByCode Then
                If Trim(UCase(FlexSource.TextMatrix(k, _columnIndexes(14)))) = debordina Then
                    TotaleDare = TotaleDare + Math.Round(Val(FlexSource.TextMatrix(k, _columnIndexes(13))), 2)
                Else
                    TotaleAvere = TotaleAvere + Math.Round(Val(FlexSource.TextMatrix(k, _columnIndexes(13))), 2)
                End If
            Else
                TotaleDare = TotaleDare + Math.Round(Val(FlexSource.TextMatrix(k, _columnIndexes(6))), 2)
                TotaleAvere = TotaleAvere + Math.Round(Val(FlexSource.TextMatrix(k, _columnIndexes(7))), 2)
            End If
        Next k

        ' The dare and avere totals must match to two decimals only when slot 11 is unmapped; with
        ' slot 11 mapped no balance check is made.
        If _columnIndexes(11) = -1 Then
            If Math.Round(TotaleDare, 2) <> Math.Round(TotaleAvere, 2) Then
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(587094) & formattatore.Format(TotaleDare, StringTable.GetString2(557720)) & StringTable.GetString2(558066) & formattatore.Format(TotaleAvere, StringTable.GetString2(557720)) & StringTable.GetString2(557854), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                GoTo ErrorExit
            End If
        End If

        ' Before the export starts, the label shows the bar's current position as a whole
        ' percentage.
        labeltop.Text = StringTable.GetString2(587188) & Str(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
        ProgressBar.Refresh()

        labeltop.Visible = True
        ProgressBar.Visible = True

        Incrementoprogressbar = 1
        RigheTotali = FlexSource.RowCount - 1
        Percentuale = 0
        PercentualePrecedente = 0
        DocumentiScartati = 0
        _exportedBatches = 0

        RowIndex = 0
        ' After a block, RowIndex jumps to the block's last row and the +1 below moves to the next
        ' unprocessed row; when no row is counted it steps by one, which is how a discarded or
        ' undated row is passed over.
        Do While RowIndex <= FlexSource.RowCount - 1
            ' The percentage is the share of rows before RowIndex, floored and clamped to 1..100;
            ' with 50 rows and RowIndex 10 it is Int(10/50*100) = 20. Bar and label are redrawn
            ' only when it changes.
            If RowIndex > 1 Or PercentualePrecedente <> Percentuale Then
                Percentuale = CInt(Int(RowIndex / (RigheTotali + 1) * 100))
                If Percentuale = 0 Then Percentuale = 1
                If Percentuale > 100 Then Percentuale = 100
                If Percentuale <> PercentualePrecedente Then
                    ProgressBar.Value = CInt(ProgressBar.Minimum + (ProgressBar.Maximum - ProgressBar.Minimum) * Percentuale / 100)
                    labeltop.Text = StringTable.GetString2(587264) & Str(Percentuale) & StringTable.GetString2(118050)
                    ProgressBar.Refresh()
                    PercentualePrecedente = Percentuale
                End If
            End If

            DataCorrente = ""
            DataSecondaria = ""
            GruppoCorrente = StringTable.GetString2(558242)
            Conta = 0
            ' Counts the rows from RowIndex that form one block: date and group come from the
            ' first row, and the block ends at the first row with another date or group, or at the
            ' size limit.
            For i = RowIndex To FlexSource.RowCount - 1
                If DataCorrente = "" Then
                    DataCorrente = AmountTools.AppHelpers.NormalizeDateString(Trim(FlexSource.TextMatrix(i, _columnIndexes(1))))
                    If _columnIndexes(2) > -1 Then
                        DataSecondaria = AmountTools.AppHelpers.NormalizeDateString(Trim(FlexSource.TextMatrix(i, _columnIndexes(2))))
                        ' With column 2 mapped, an empty first date ends the scan with Conta 0, so
                        ' that row is skipped.
                        If DataCorrente = "" Then
                            Exit For
                        End If
                    Else
                        DataSecondaria = DataCorrente
                    End If
                End If
                If DataCorrente <> "" Then
                    ' Days run from the date held in SessionState.AppState.CurrencyCode to the
                    ' block's date; a block dated earlier is counted in DocumentiScartati and
                    ' skipped. The date is fixed for the scan, so this fires on the first row with
                    ' Conta still 0.
                    GiorniDifferenza = CInt(DateDiff(DateInterval.Day, CDate(SessionState.AppState.CurrencyCode), CDate(DataCorrente)))
                    If GiorniDifferenza < 0 Then
                        DocumentiScartati = DocumentiScartati + 1
                        Exit For
                    End If
                    ' With column 8 mapped, the sentinel lets the first row's group become the
                    ' block's group; without it GruppoRiga stays empty and GruppoCorrente is set
                    ' equal to it, so blocks split on date alone.
                    If _columnIndexes(8) > -1 Then
                        GruppoRiga = Trim(FlexSource.TextMatrix(i, _columnIndexes(8)))
                        If GruppoCorrente = StringTable.GetString2(558242) Then GruppoCorrente = GruppoRiga
                    Else
                        GruppoCorrente = GruppoRiga
                    End If
                    ' The limit is tested before the row is counted, so a block holds at most 4
                    ' rows when slot 11 is mapped and 9 otherwise; from RowIndex 10 with slot 11
                    ' mapped, rows 10 to 13 are counted and row 14 stops the scan.
                    If _columnIndexes(11) <> -1 Then
                        If i >= RowIndex + 4 Then
                            Exit For
                        End If
                    Else
                        If i >= RowIndex + 9 Then
                            Exit For
                        End If
                    End If
                    DataRiga = AmountTools.AppHelpers.NormalizeDateString(Trim(FlexSource.TextMatrix(i, _columnIndexes(1))))
                    If DataCorrente <> DataRiga Or GruppoCorrente <> GruppoRiga Then
                        Exit For
                    End If
                    Conta = Conta + 1
                End If
            Next i

            If Conta > 0 Then
                ultimariga = RowIndex + Conta - 1
                ' A return of 0 from ExportRows closes all open tables and aborts with False;
                ' blocks exported earlier are not undone here.
                If ExportRows(CShort(RowIndex), CShort(ultimariga)) = 0 Then
                    Apollo.ApolloAPI.sx_CloseAll()
                    QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(558400), MsgBoxStyle.Information, StringTable.GetString2(1720))
                    GoTo ErrorExit
                End If
                RowIndex = ultimariga
            End If
            RowIndex = RowIndex + 1
        Loop

        ' The form is hidden while the three configured processes run, the accounts are rebalanced
        ' and the report is loaded and shown, then it reappears.
        Apollo.ApolloAPI.sx_CloseAll()
        Me.Visible = False
        Connections.LicenseVerifier.RunProcess(SessionState.AppState.ReportTargetText, True, False, False)
        Connections.LicenseVerifier.RunProcess(SessionState.AppState.WebsiteUrl, True, False, False)
        Connections.LicenseVerifier.RunProcess(SessionState.AppState.ReportNotesText, True, False, False)
        AccountBalancing.BalanceProcessor.RebalanceAccounts()
        report = New MessageLists.ContributorReports
        report.LoadAndShowData()
        Me.Visible = True

        If DocumentiScartati > 0 Then
            ' The summary compares Val(_lastStatus) with _exportedBatches - 1; with _lastStatus
            ' "7" and 5 batches, 7 > 4, so the second message reports 7 - 4 = 3 next to 7.
            If Val(_lastStatus) <= _exportedBatches - 1 Then
                messaggio = StringTable.GetString2(587318) & DocumentiScartati & StringTable.GetString2(587438)
            Else
                messaggio = StringTable.GetString2(558776) & (Val(_lastStatus) - (_exportedBatches - 1)) & StringTable.GetString2(558864) & Val(_lastStatus) & StringTable.GetString2(587576) & DocumentiScartati & StringTable.GetString2(587438)
            End If
            QuickMastro.MsgBoxOverrides.MsgBox(messaggio, MsgBoxStyle.Information, StringTable.GetString2(1720))
        Else
            ' The stored counter is raised by the number of exported batches and the date field
            ' rewritten only when no document was discarded; with discards neither is written.
            Data.BatchRunner.RunUnorderedBatch(StringTable.GetString2(70), True)
            Apollo.ApolloAPI.sx_Go(1)
            contatore = CInt(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(134990)))
            contatore = contatore + _exportedBatches
            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(134990), contatore)
            Apollo.ApolloAPI.sx_Replace(StringTable.GetString2(135000), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(SessionState.AppState.CurrentDateTimeText))
            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.SecondCursor2)
            Apollo.ApolloAPI.sx_Close()
            If Val(_lastStatus) <= _exportedBatches - 1 Then
                messaggio = StringTable.GetString2(558674) & _exportedBatches
            Else
                messaggio = StringTable.GetString2(558776) & (Val(_lastStatus) - (_exportedBatches - 1)) & StringTable.GetString2(558864) & Val(_lastStatus) & StringTable.GetString2(45662)
            End If
            QuickMastro.MsgBoxOverrides.MsgBox(messaggio, MsgBoxStyle.Information, StringTable.GetString2(1720))
        End If

        ' Reaching this line is the only way to return True; every GoTo ErrorExit leaves kResult
        ' False.
        kResult = True

ErrorExit:
        Return kResult

    End Function

End Class
End Namespace
