' Recomputes per-item quantity columns in the table opened by
' BatchRunner.OpenReportExtraColumnAFTable, deletes fully balanced rows, and writes discounted
' prices back into it. RebuildBalances drives the main flow: ClearBalances zeroes the column
' groups chosen by four Boolean flags, then five accumulators (stock, invoices, transfers,
' delivery notes, suppliers) run in that order. Each accumulator walks document records and reads
' up to 15 or 16 row fields, taking characters 1–13 as the item key and characters 161–167 as the
' quantity. It seeks that key in the report table and adds the quantity to a column named by a
' prefix plus the sector number 1–4. RemoveZeroBalanceRows wraps a deletion pass between two
' rebuilds. ApplyDiscountPercentages scans documents newest-first to price each listed item, and
' every step re-selects its Apollo work area with sx_Select because all reads and writes act on
' whichever area is current.
Imports Apollo
Imports Connections
Imports Data
Imports Lookup
Imports ProgressDialogs
Imports QuickMastro
Imports Resources2
Imports SessionState
Imports ApolloFormatting

Namespace Ledger.Batch
''' <summary>
''' Keeps no module-level fields; all shared state lives in the Apollo engine's current area, index
''' order and commit level, which each method sets and restores itself.
''' </summary>
Module AdjustmentBatch

    ''' <summary>
    ''' Returns how many key groups were deleted, not how many rows: one qualifying row can remove
    ''' several consecutive rows with the same key, and the count grows by one per group.
    ''' </summary>
    Public Function RemoveZeroBalanceRows() As Short
        ' The same RunProcess call with the same arguments is repeated before the second rebuild
        ' at the end, so both rebuilds run after it.
        LicenseVerifier.RunProcess(AppState.ButtonNoneText, False, False, False)
        ' A full rebuild runs first, with the progress form shown, no date or agent limits and all
        ' four sectors, so the column values read in the scan below are current.
        RebuildBalances(True, "", "", "", True, True, True, True)

        Dim codiceCorrente, codiceIniziale As String
        Dim saldoA, saldoC As Decimal
        Dim qtaA1, qtaA2, qtaA3, qtaA4 As Decimal
        Dim qtaB1, qtaB2, qtaB3, qtaB4 As Decimal
        Dim qtaC1, qtaC2, qtaC3, qtaC4 As Decimal
        Dim qtaD1, qtaD2, qtaD3, qtaD4 As Decimal
        Dim qtaE1, qtaE2, qtaE3, qtaE4 As Decimal
        Dim stato As Object
        Dim wInd As Integer = 0
        Dim wOrdine As Short = 1
        ' Opens the report table and makes it the current area, which the sx_Go, sx_GetDouble and
        ' sx_Delete calls below act on without any further sx_Select.
        BatchRunner.OpenReportExtraColumnAFTable(StringTable.GetString2(70), True)

        Do
            ' Positions by physical record number, starting at 1 and advancing by one per pass;
            ' the outer loop ends only when sx_Eof reports a position past the last record.
            ApolloAPI.sx_Go(wOrdine)
            If ApolloAPI.sx_Eof() <> 0 Then Exit Do
            stato = ApolloAPI.sx_GetString(StringTable.GetString2(31298))
            qtaA1 = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(43632)))
            qtaA1 = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(43632)))
            qtaA2 = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(43650)))
            qtaA3 = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(43668)))
            qtaA4 = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(43686)))
            qtaB1 = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(43704)))
            qtaB2 = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(43724)))
            qtaB3 = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(43744)))
            qtaB4 = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(43764)))
            qtaC1 = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(46510)))
            qtaC2 = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(46528)))
            qtaC3 = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(46546)))
            qtaC4 = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(46564)))
            qtaD1 = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(46582)))
            qtaD2 = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(46602)))
            qtaD3 = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(46622)))
            qtaD4 = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(46642)))
            qtaE1 = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(43936)))
            qtaE2 = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(43958)))
            qtaE3 = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(43980)))
            qtaE4 = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(44002)))
            ' Each balance is the sum of four column differences. For example, with C1 = 5, D1 = 5
            ' and the other C and D columns at 0, saldoC is 0.
            saldoC = (qtaC1 - qtaD1) + (qtaC2 - qtaD2) + (qtaC3 - qtaD3) + (qtaC4 - qtaD4)
            ' For example, A1 = 10 and B1 = 4 with the other pairs equal give saldoA = 6, and the
            ' row is kept.
            saldoA = (qtaA1 - qtaB1) + (qtaA2 - qtaB2) + (qtaA3 - qtaB3) + (qtaA4 - qtaB4)
            ' A row qualifies only when both balances are exactly zero and its status field parses
            ' with Val to 1. VB And evaluates all three terms.
            If saldoA = 0 And saldoC = 0 And Val(stato) = 1 Then
                ' Remembers the key of the qualifying row. The inner loop then deletes that row
                ' and every following consecutive row with the same key, stopping at the first
                ' different key or at end of file.
                codiceIniziale = ApolloAPI.sx_GetString(StringTable.GetString2(31266))
                Do
                    codiceCorrente = ApolloAPI.sx_GetString(StringTable.GetString2(31266))
                    stato = ApolloAPI.sx_GetString(StringTable.GetString2(31298))
                    If codiceCorrente = codiceIniziale Then
                        ' Each deletion is committed at once, while sx_Pack runs only once after
                        ' the whole scan has finished.
                        ApolloAPI.sx_Delete()
                        ApolloAPI.sx_Commit()
                    Else
                        Exit Do
                    End If
                    ApolloAPI.sx_Skip(1)
                    If ApolloAPI.sx_Eof() <> 0 Then Exit Do
                Loop
                ' Runs once per deleted group, whether the inner loop removed one row or several.
                wInd = wInd + 1
            End If
            ' The record number always moves forward by one, including after a deletion group.
            wOrdine = wOrdine + 1
        Loop
        ' Packing and closing happen once, after the scan loop has exited.
        ApolloAPI.sx_Pack()
        ApolloAPI.sx_Close()

        LicenseVerifier.RunProcess(AppState.ButtonNoneText, False, False, False)
        ' The second rebuild recomputes every column after the deletions, so callers see balances
        ' for the remaining rows only.
        RebuildBalances(True, "", "", "", True, True, True, True)

        ' CShort raises an overflow error if the count ever exceeds 32767.
        Return CShort(wInd)
    End Function

    ''' <summary>
    ''' The flags select sectors 1–4 in order (azzera22, azzera10, azzera5, azzeraSc). codiceDa and
    ''' codiceA are used only as a pair, and agente adds a further filter clause. Clearing must come
    ''' before accumulating because every accumulator adds to the existing column values rather than
    ''' overwriting them.
    ''' </summary>
    Public Sub RebuildBalances(Optional mostraAvanzamento As Boolean = True, Optional codiceDa As String = "", Optional codiceA As String = "", Optional agente As String = "", Optional azzera22 As Boolean = True, Optional azzera10 As Boolean = True, Optional azzera5 As Boolean = True, Optional azzeraSc As Boolean = True)
        ' The form is always created but is shown, updated and closed only when mostraAvanzamento
        ' is True.
        Dim avanzamento As New ProgressForm

        If mostraAvanzamento Then
            avanzamento.labeltop.Text = StringTable.GetString2(1219148)
            avanzamento.Text = StringTable.GetString2(1219206)
            avanzamento.ProgressBar.Value = 1
            ' The label shows Int(Value / Maximum * 100) through Str, which adds a leading space
            ' to positive numbers. With a Maximum of 20, for example, a Value of 3 would display "
            ' 15" followed by the suffix string.
            avanzamento.labelfondo.Text = Str(Int(avanzamento.ProgressBar.Value / avanzamento.ProgressBar.Maximum * 100)) + StringTable.GetString2(118050)
            avanzamento.Show()
            avanzamento.Refresh()
            avanzamento.ProgressBar.Value = 2
            avanzamento.labelfondo.Text = Str(Int(avanzamento.ProgressBar.Value / avanzamento.ProgressBar.Maximum * 100)) + StringTable.GetString2(118050)
            avanzamento.Show()
            avanzamento.Refresh()
            ' DoEvents lets the form repaint before the long table work starts, since everything
            ' runs on the UI thread.
            Application.DoEvents()
        End If
        ' Raises the commit level to 2 for the whole rebuild; both branches below set it back to
        ' 1.
        ApolloAPI.sx_CommitLevel(2)
        ' If the report table cannot be opened, nothing is cleared or accumulated: the else branch
        ' only resets the commit level and closes the form.
        If BatchRunner.OpenReportExtraColumnAFTable(StringTable.GetString2(70), True) Then
            ' Sets the index order used by the accumulators' sx_Seek(codice) lookups. The
            ' accumulators also set it again on entry, because opening other tables can change the
            ' current area.
            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
            'si azzerano tutte le giacenze
            ClearBalances(azzera22, azzera10, azzera5, azzeraSc)
            ' Stock runs first, then invoices, transfers, delivery notes and suppliers. Because
            ' each step is additive, changing the order does not change the totals, but it does
            ' change where the progress bar jumps.
            AccumulateStock(codiceDa, codiceA, agente, azzera22, azzera10, azzera5, azzeraSc)
            If mostraAvanzamento Then
                avanzamento.ProgressBar.Value = 3
                avanzamento.labelfondo.Text = Str(Int(avanzamento.ProgressBar.Value / avanzamento.ProgressBar.Maximum * 100)) + StringTable.GetString2(118050)
                avanzamento.Show()
                avanzamento.Refresh()
                Application.DoEvents()
            End If
            ' Between steps the bar moves to fixed values 3, 10, 13, 16 and 20, and the form is
            ' closed after the last step.
            AccumulateInvoices(codiceDa, codiceA, agente, azzera22, azzera10, azzera5, azzeraSc)
            If mostraAvanzamento Then
                avanzamento.ProgressBar.Value = 10
                avanzamento.labelfondo.Text = Str(Int(avanzamento.ProgressBar.Value / avanzamento.ProgressBar.Maximum * 100)) + StringTable.GetString2(118050)
                avanzamento.Show()
                avanzamento.Refresh()
            End If
            AccumulateTransfers(codiceDa, codiceA, agente, azzera22, azzera10, azzera5, azzeraSc)
            If mostraAvanzamento Then
                avanzamento.ProgressBar.Value = 13
                avanzamento.labelfondo.Text = Str(Int(avanzamento.ProgressBar.Value / avanzamento.ProgressBar.Maximum * 100)) + StringTable.GetString2(118050)
                avanzamento.Show()
                avanzamento.Refresh()
                Application.DoEvents()
            End If
            AccumulateDeliveryNotes(codiceDa, codiceA, agente, azzera22, azzera10, azzera5, azzeraSc)
            If mostraAvanzamento Then
                avanzamento.ProgressBar.Value = 16
                avanzamento.labelfondo.Text = Str(Int(avanzamento.ProgressBar.Value / avanzamento.ProgressBar.Maximum * 100)) + StringTable.GetString2(118050)
                avanzamento.Show()
                avanzamento.Refresh()
                Application.DoEvents()
            End If
            AccumulateSuppliers(codiceDa, codiceA, agente, azzera22, azzera10, azzera5, azzeraSc)
            If mostraAvanzamento Then
                avanzamento.ProgressBar.Value = 20
                avanzamento.labelfondo.Text = Str(Int(avanzamento.ProgressBar.Value / avanzamento.ProgressBar.Maximum * 100)) + StringTable.GetString2(118050)
                avanzamento.Show()
                avanzamento.Refresh()
                Application.DoEvents()
                avanzamento.Close()
                Application.DoEvents()
            End If
            ' The accumulators leave other areas selected or closed, so the report area is
            ' selected again before the final commit.
            ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
            ApolloAPI.sx_CommitLevel(1)
            ApolloAPI.sx_Commit()
            ' Closes every open area, so any caller that continues must reopen the tables it
            ' needs.
            ApolloAPI.sx_CloseAll()
        Else
            ApolloAPI.sx_CommitLevel(1)
            If mostraAvanzamento Then avanzamento.Close()
        End If
    End Sub

    ''' <summary>
    ''' Walks every row of the report table and, for each flag that is True, sets five columns to
    ''' zero. Group n includes the A, B and E columns of index n that RemoveZeroBalanceRows reads,
    ''' plus two more columns. Rows are never added or removed here.
    ''' </summary>
    Private Sub ClearBalances(Optional azzera22 As Boolean = True, Optional azzera10 As Boolean = True, Optional azzera5 As Boolean = True, Optional azzeraSc As Boolean = True)
        ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
        ApolloAPI.sx_GoTop()
        Do
            If ApolloAPI.sx_Eof() <> 0 Then Exit Do
            If azzera22 Then
                ApolloAPI.sx_PutDouble(StringTable.GetString2(43704), 0)
                ApolloAPI.sx_PutDouble(StringTable.GetString2(43632), 0)
                ApolloAPI.sx_PutDouble(StringTable.GetString2(1219288), 0)
                ApolloAPI.sx_PutDouble(StringTable.GetString2(1219308), 0)
                ApolloAPI.sx_PutDouble(StringTable.GetString2(43936), 0)
            End If
            If azzera10 Then
                ApolloAPI.sx_PutDouble(StringTable.GetString2(43724), 0)
                ApolloAPI.sx_PutDouble(StringTable.GetString2(43650), 0)
                ApolloAPI.sx_PutDouble(StringTable.GetString2(1219326), 0)
                ApolloAPI.sx_PutDouble(StringTable.GetString2(1219346), 0)
                ApolloAPI.sx_PutDouble(StringTable.GetString2(43958), 0)
            End If
            If azzera5 Then
                ApolloAPI.sx_PutDouble(StringTable.GetString2(43744), 0)
                ApolloAPI.sx_PutDouble(StringTable.GetString2(43668), 0)
                ApolloAPI.sx_PutDouble(StringTable.GetString2(1219364), 0)
                ApolloAPI.sx_PutDouble(StringTable.GetString2(1219384), 0)
                ApolloAPI.sx_PutDouble(StringTable.GetString2(43980), 0)
            End If
            If azzeraSc Then
                ApolloAPI.sx_PutDouble(StringTable.GetString2(43764), 0)
                ApolloAPI.sx_PutDouble(StringTable.GetString2(43686), 0)
                ApolloAPI.sx_PutDouble(StringTable.GetString2(1219402), 0)
                ApolloAPI.sx_PutDouble(StringTable.GetString2(1219422), 0)
                ApolloAPI.sx_PutDouble(StringTable.GetString2(44002), 0)
            End If
            ApolloAPI.sx_Skip(1)
        Loop
        ' A single commit after the full pass saves all the zeroed rows together.
        ApolloAPI.sx_Commit()
    End Sub

    ''' <summary>
    ''' For each enabled sector 1–4, filters one document area by the optional date range, the
    ''' optional agent and a sector clause. It then adds each row's quantity into the report column
    ''' named by prefix 222044 plus the sector number.
    ''' </summary>
    Private Sub AccumulateStock(Optional ByVal codiceDa As String = "", Optional ByVal codiceA As String = "", Optional ByVal agente As String = "", Optional ByVal azzera22 As Boolean = True, Optional ByVal azzera10 As Boolean = True, Optional ByVal azzera5 As Boolean = True, Optional ByVal azzeraSc As Boolean = True)
        Dim campo, codice, riga As String
        Dim indice As Integer
        Dim inizio As Integer = 1
        Dim posizione As Integer
        Dim settoreRiga, articolo, stato As String
        Dim numRec, esito As Integer
        Dim dataA, dataDa, formato As String
        Dim settore As Integer
        Dim quantita, importo, valore As Decimal
        Dim tipo As String
        Dim trovato As Boolean = False
        ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
        ' The area is resolved once, before the sector loop, and the same area is then filtered
        ' again for each of the four sectors.
        Dim area As Short = ScheduleHelper.ResolveActionCode(StringTable.GetString2(55262), CShort(settore), "")
        Dim includi As Boolean
        Dim filtroData, filtroAgente, filtro As String
        ' A result of -1 means no area is available: the method shows an error and returns without
        ' touching any column.
        If area = -1 Then
            MsgBoxOverrides.MsgBox(StringTable.GetString2(96376), MsgBoxStyle.Critical, StringTable.GetString2(2244))
        Else
            settore = 1
            Do
                formato = StringTable.GetString2(31134)
                ' Chooses the number format for this sector from AppState.ColumnWeights. Values
                ' outside 0–4 keep the default assigned just above, which is the same string as
                ' case 2.
                Select Case AppState.ColumnWeights(settore)
                    Case 0
                        formato = StringTable.GetString2(1580)
                    Case 1
                        formato = StringTable.GetString2(1464)
                    Case 2
                        formato = StringTable.GetString2(31134)
                    Case 3
                        formato = StringTable.GetString2(31146)
                    Case 4
                        formato = StringTable.GetString2(62418)
                End Select
                includi = True
                ' Sector n is read only when its matching flag asked for that group to be reset,
                ' so a caller can rebuild a subset of sectors.
                If settore = 1 And Not azzera22 Then includi = False
                If settore = 2 And Not azzera10 Then includi = False
                If settore = 3 And Not azzera5 Then includi = False
                If settore = 4 And Not azzeraSc Then includi = False
                If includi Then
                    ' VB And binds tighter than Or, so this reads as (both bounds given) Or (agent
                    ' given). A single date bound on its own adds no date clause.
                    If codiceDa <> "" And codiceA <> "" Or agente <> "" Then
                        filtroData = ""
                        filtroAgente = ""
                        If codiceDa <> "" And codiceA <> "" Then
                            ' The bound is cut into characters 1–2, 4–5 and 7–10 and rejoined with
                            ' separator strings. For example, "12x34x5678" gives the pieces "12",
                            ' "34" and "5678", and characters 3 and 6 are dropped.
                            dataDa = StringTable.GetString2(1978) + Mid(codiceDa, 1, 2) + StringTable.GetString2(684) + Mid(codiceDa, 4, 2) + StringTable.GetString2(684) + Mid(codiceDa, 7, 4) + StringTable.GetString2(1978)
                            dataA = StringTable.GetString2(1978) + Mid(codiceA, 1, 2) + StringTable.GetString2(684) + Mid(codiceA, 4, 2) + StringTable.GetString2(684) + Mid(codiceA, 7, 4) + StringTable.GetString2(1978)
                            filtroData = StringTable.GetString2(54522) + dataDa + StringTable.GetString2(1219440) + dataA + StringTable.GetString2(54702)
                        End If
                        If agente <> "" Then filtroAgente = StringTable.GetString2(1219638) + agente + StringTable.GetString2(490070)
                        If filtroData <> "" And filtroAgente <> "" Then filtro = filtroData + StringTable.GetString2(192426) + filtroAgente
                        If filtroData <> "" And filtroAgente = "" Then filtro = filtroData
                        If filtroData = "" And filtroAgente <> "" Then filtro = filtroAgente
                        filtro = filtro + StringTable.GetString2(1219668) + settore.ToString(StringTable.GetString2(1580)) + StringTable.GetString2(221482)
                    Else
                        filtro = StringTable.GetString2(1219708) + settore.ToString(StringTable.GetString2(1580)) + StringTable.GetString2(221482)
                    End If
                    ' The same trailing clause is appended whether or not date or agent clauses
                    ' were used.
                    filtro += StringTable.GetString2(1219734)
                    ApolloAPI.sx_Select(area)
                    ' The filter expression is both set on the area and run as a query before the
                    ' scan starts from the top.
                    ApolloAPI.sx_SetFilter(filtro)
                    esito = ApolloAPI.sx_Query(filtro)
                    numRec = ApolloAPI.sx_QueryRecCount()
                    ApolloAPI.sx_GoTop()
                    Dim formatter As New DateFormatter()
                    Do
                        ApolloAPI.sx_Select(area)
                        If ApolloAPI.sx_Eof() <> 0 Then Exit Do
                        ' Status is upper-cased and trimmed, so case and padding differences do
                        ' not stop a match.
                        stato = UCase(ApolloAPI.sx_GetString(StringTable.GetString2(97938))).Trim()
                        articolo = ApolloAPI.sx_GetString(StringTable.GetString2(29616))
                        tipo = ApolloAPI.sx_GetString(StringTable.GetString2(61138))
                        settoreRiga = ApolloAPI.sx_GetString(StringTable.GetString2(59744))
                        ' Accepts documents whose status equals the given string or is blank. The
                        ' sector field goes through Val, so " 2" matches sector 2, and non-numeric
                        ' text gives 0, which never matches.
                        If (stato = StringTable.GetString2(94598) Or stato = "") And Val(settoreRiga) = settore Then
                            ' Runs from inizio to inizio + 15, which is 16 passes, so row fields 1
                            ' to 16 are read. The index is formatted and appended to the
                            ' field-name prefix.
                            For posizione = inizio To inizio + 15
                                ApolloAPI.sx_Select(area)
                                indice = 1 + (posizione - inizio)
                                riga = ApolloAPI.sx_GetString(StringTable.GetString2(29806) + indice.ToString(StringTable.GetString2(498)))
                                ' Padding to 13 characters means a short or empty row still yields
                                ' a 13-character key of the form sx_Seek is given.
                                codice = Mid(riga + Space(13), 1, 13)
                                ' Skips blank keys and the two marker strings, so only real item
                                ' rows add quantities.
                                If Trim(codice) <> "" And Trim(codice) <> Trim(StringTable.GetString2(31160)) And Trim(codice) <> Trim(StringTable.GetString2(30530)) Then
                                    ' Val reads leading numeric text and stops at the first
                                    ' character it cannot use. A row shorter than 161 characters
                                    ' makes Mid return "", which gives quantity 0.
                                    quantita = CDec(Val(Mid(riga, 161, 7)))
                                    ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
                                    ' Only items already present in the report table are updated;
                                    ' an unknown key adds nothing and creates no row.
                                    If ApolloAPI.sx_Seek(codice) <> 0 Then
                                        campo = StringTable.GetString2(222044) + Trim(CStr(settore))
                                        valore = CDec(ApolloAPI.sx_GetDouble(campo))
                                        ' The new total is formatted as text with the sector's
                                        ' format and converted back with CDbl, so the format must
                                        ' produce a string CDbl can parse in the current culture.
                                        ApolloAPI.sx_PutDouble(campo, CDbl(formatter.Format(valore + quantita, formato)))
                                        ' Each row update is committed on its own, so an
                                        ' interruption leaves the earlier additions saved.
                                        ApolloAPI.sx_Commit()
                                    End If
                                End If
                            Next posizione
                        End If
                        ' The inner loop left the report area selected, so the document area must
                        ' be selected again before skipping.
                        ApolloAPI.sx_Select(area)
                        ApolloAPI.sx_Skip(1)
                        If ApolloAPI.sx_Eof() <> 0 Then Exit Do
                    Loop
                End If
                settore = settore + 1
            Loop While settore <= 4
            ' The document area is closed once, after all four sectors have used it.
            ApolloAPI.sx_Select(area)
            ApolloAPI.sx_Close()
        End If
    End Sub

    ''' <summary>
    ''' Builds one filter from the optional dates, the optional agent and a list of sector clauses,
    ''' then walks every matching document once. Each document's own sector field picks the target
    ''' column, and its type picks between prefix 61206 and prefix 61256.
    ''' </summary>
    Private Sub AccumulateInvoices(Optional ByVal codiceDa As String = "", Optional ByVal codiceA As String = "", Optional ByVal agente As String = "", Optional ByVal azzera22 As Boolean = True, Optional ByVal azzera10 As Boolean = True, Optional ByVal azzera5 As Boolean = True, Optional ByVal azzeraSc As Boolean = True)
        Dim valore2 As Decimal
        Dim campo2 As String
        Dim valore1 As Decimal
        Dim campo1 As String
        Dim quantita As Decimal
        Dim codice, riga As String
        Dim indice, posizione, segno As Integer
        Dim isScarico, isCarico As Boolean
        Dim tipo, quantitaDoc, tragitto, articolo As String
        Dim settore As Integer
        Dim contatore As Integer = 1
        Dim numRec, esito As Integer
        Dim filtroSc, filtro5, filtro10, filtro22, filtroSettori, filtroAgente, filtroData, dataA, dataDa As String
        Dim formato As String = StringTable.GetString2(31134)
        ' Unlike the per-sector methods, the format comes from ColumnWeights(1) only and is used
        ' for all four sectors here.
        Select Case AppState.ColumnWeights(1)
            Case 0
                formato = StringTable.GetString2(1580)
            Case 1
                formato = StringTable.GetString2(1464)
            Case 2
                formato = StringTable.GetString2(31134)
            Case 3
                formato = StringTable.GetString2(31146)
            Case 4
                formato = StringTable.GetString2(62418)
        End Select
        ' Opens the table whose records are then read through BatchRunner.ScanCursorOne.
        BatchRunner.OpenReportCategoryColumnTable("", True)
        Dim filtro As String = ""
        If codiceDa <> "" And codiceA <> "" Then
            dataDa = StringTable.GetString2(1978) + Mid(codiceDa, 1, 2) + StringTable.GetString2(684) + Mid(codiceDa, 4, 2) + StringTable.GetString2(684) + Mid(codiceDa, 7, 4) + StringTable.GetString2(1978)
            dataA = StringTable.GetString2(1978) + Mid(codiceA, 1, 2) + StringTable.GetString2(684) + Mid(codiceA, 4, 2) + StringTable.GetString2(684) + Mid(codiceA, 7, 4) + StringTable.GetString2(1978)
            filtroData = StringTable.GetString2(54522) + dataDa + StringTable.GetString2(1219440) + dataA + StringTable.GetString2(546650)
            ' The agent clause is built only inside the date branch, so it takes effect only when
            ' both date bounds are given.
            If agente <> "" Then filtroAgente = StringTable.GetString2(1219638) + agente + StringTable.GetString2(221482)
            If filtroData <> "" And filtroAgente <> "" Then filtro = filtroData + StringTable.GetString2(192426) + filtroAgente
            If filtroData <> "" And filtroAgente = "" Then filtro = filtroData
            If filtroData = "" And filtroAgente <> "" Then filtro = filtroAgente
        End If
        ' The sector list starts from a base string. Sector 1's clause is appended to it; each
        ' later clause replaces the base if nothing has been added yet, and otherwise joins with
        ' separator 46438.
        filtroSettori = StringTable.GetString2(99642)
        If azzera22 Then filtro22 = StringTable.GetString2(1219870)
        If azzera10 Then filtro10 = StringTable.GetString2(1219908)
        If azzera5 Then filtro5 = StringTable.GetString2(1219946)
        If azzeraSc Then filtroSc = StringTable.GetString2(1219984)
        If filtro22 <> "" Then filtroSettori += filtro22
        If filtro10 <> "" Then
            If filtroSettori = StringTable.GetString2(99642) Then
                filtroSettori = filtro10
            Else
                filtroSettori = filtroSettori + StringTable.GetString2(46438) + filtro10
            End If
        End If
        If filtro5 <> "" Then
            If filtroSettori = StringTable.GetString2(99642) Then
                filtroSettori = filtro5
            Else
                filtroSettori = filtroSettori + StringTable.GetString2(46438) + filtro5
            End If
        End If
        If filtroSc <> "" Then
            If filtroSettori = StringTable.GetString2(99642) Then
                filtroSettori = filtroSc
            Else
                filtroSettori = filtroSettori + StringTable.GetString2(46438) + filtroSc
            End If
        End If
        ' The closing string is added only if at least one sector clause was added. With all four
        ' flags False, no sector condition is applied.
        If filtroSettori <> StringTable.GetString2(99642) Then
            filtroSettori += StringTable.GetString2(270582)
            If filtro = "" Then
                filtro = filtroSettori
            Else
                filtro = filtro + StringTable.GetString2(192426) + filtroSettori
            End If
        End If
        ' Any earlier filter is cleared first. When no clauses were built, the scan below covers
        ' every record in the table.
        ApolloAPI.sx_SetFilter("")
        If filtro <> "" Then
            ApolloAPI.sx_SetFilter(filtro)
            esito = ApolloAPI.sx_Query(filtro)
            numRec = ApolloAPI.sx_QueryRecCount()
        End If
        ApolloAPI.sx_GoTop()
        Dim formatter As New DateFormatter()
        contatore = 1
        Do
            ApolloAPI.sx_Select(BatchRunner.ScanCursorOne)
            ' At end of data the method closes the scan area and returns directly; the final Close
            ' after the loop runs only when the skip at the bottom reaches the end.
            If ApolloAPI.sx_Eof() <> 0 Then
                ApolloAPI.sx_Close()
                Exit Sub
            End If
            ' The target column number comes from each document's own sector field, so a single
            ' pass can update all four sectors.
            settore = CInt(Val(ApolloAPI.sx_GetString(StringTable.GetString2(59744))))
            articolo = ApolloAPI.sx_GetString(StringTable.GetString2(29616))
            tragitto = ApolloAPI.sx_GetString(StringTable.GetString2(60826))
            quantitaDoc = ApolloAPI.sx_GetString(StringTable.GetString2(29676))
            tipo = ApolloAPI.sx_GetString(StringTable.GetString2(61138)).Trim()
            ' One specific type value marks the document one way and every other type marks it the
            ' other way; the same comparison later chooses the column prefix.
            If tipo = StringTable.GetString2(61156) Then
                isCarico = True
                isScarico = False
            Else
                isCarico = False
                isScarico = True
            End If
            segno = 1
            If isScarico Then segno = -1
            posizione = 1
            Do
                ApolloAPI.sx_Select(BatchRunner.ScanCursorOne)
                indice = 1 + (posizione - 1)
                ' Padding with 164 spaces guarantees that characters 161–167 exist, so Mid never
                ' returns less than seven characters.
                riga = ApolloAPI.sx_GetString(StringTable.GetString2(29806) + indice.ToString(StringTable.GetString2(498))) + Space(164)
                codice = Mid(riga + Space(13), 1, 13)
                ' A row whose first 13 characters equal this marker gets quantity 0; such rows are
                ' also excluded from the update by the key test below.
                If Trim(Mid(riga, 1, 13)) = Trim(StringTable.GetString2(30530)) Then
                    quantita = 0
                Else
                    quantita = CDec(Val(Mid(riga, 161, 7)))
                End If
                If Trim(codice) <> "" And Trim(codice) <> Trim(StringTable.GetString2(31160)) And Trim(codice) <> Trim(StringTable.GetString2(30530)) Then
                    ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
                    If ApolloAPI.sx_Seek(codice) <> 0 Then
                        ' Types other than the marker value add to prefix 61256 plus the sector;
                        ' the marker type adds to prefix 61206 plus the sector.
                        If tipo <> StringTable.GetString2(61156) Then
                            campo1 = StringTable.GetString2(61256) + Trim(CStr(settore))
                            valore1 = CDec(ApolloAPI.sx_GetDouble(campo1))
                            ApolloAPI.sx_PutDouble(campo1, CDbl(formatter.Format(valore1 + quantita, formato)))
                        Else
                            campo2 = StringTable.GetString2(61206) + Trim(CStr(settore))
                            valore2 = CDec(ApolloAPI.sx_GetDouble(campo2))
                            ApolloAPI.sx_PutDouble(campo2, CDbl(formatter.Format(valore2 + quantita, formato)))
                        End If
                        ApolloAPI.sx_Commit()
                    End If
                End If
                posizione = posizione + 1
            Loop While posizione <= 15
            ApolloAPI.sx_Select(BatchRunner.ScanCursorOne)
            ApolloAPI.sx_Skip(1)
            If ApolloAPI.sx_Eof() <> 0 Then Exit Do
        Loop
        ApolloAPI.sx_Close()
    End Sub

    ''' <summary>
    ''' For each enabled sector, resolves that sector's own document area, filters it, and adds the
    ''' quantities of rows in documents whose status matches into prefix 96678 or 96696 plus the
    ''' sector, depending on the document type.
    ''' </summary>
    Private Sub AccumulateTransfers(Optional ByVal codiceDa As String = "", Optional ByVal codiceA As String = "", Optional ByVal agente As String = "", Optional ByVal azzera22 As Boolean = True, Optional ByVal azzera10 As Boolean = True, Optional ByVal azzera5 As Boolean = True, Optional ByVal azzeraSc As Boolean = True)
        Dim campo2, campo1, codice, riga As String
        Dim indice As Integer
        Dim inizio As Integer = 1
        Dim posizione As Integer
        Dim articolo, stato As String
        Dim numRec, esito As Integer
        Dim dataA, dataDa, formato As String
        Dim settore As Integer
        Dim quantita, valore2, valore1 As Decimal
        Dim tipo As String
        Dim trovato As Boolean = False
        ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
        Dim filtro As String = ""
        settore = 1
        Do
            formato = StringTable.GetString2(31134)
            Select Case AppState.ColumnWeights(settore)
                Case 0
                    formato = StringTable.GetString2(1580)
                Case 1
                    formato = StringTable.GetString2(1464)
                Case 2
                    formato = StringTable.GetString2(31134)
                Case 3
                    formato = StringTable.GetString2(31146)
                Case 4
                    formato = StringTable.GetString2(62418)
            End Select
            Dim includi As Boolean
            Dim area As Short
            Dim filtroData, filtroAgente As String
            ' A new formatter is created on each sector pass and used by every addition in that
            ' pass.
            Dim formatter As New DateFormatter()
            includi = True
            If settore = 1 And Not azzera22 Then includi = False
            If settore = 2 And Not azzera10 Then includi = False
            If settore = 3 And Not azzera5 Then includi = False
            If settore = 4 And Not azzeraSc Then includi = False
            If includi Then
                ' The area depends on the sector number, so each sector reads a different source.
                ' A result of -1 shows an error and Exit Do skips all remaining sectors.
                area = ScheduleHelper.ResolveActionCode(StringTable.GetString2(50548), CShort(settore), "")
                If area = -1 Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(96376), MsgBoxStyle.Critical, StringTable.GetString2(2244))
                    Exit Do
                End If
                filtro = ""
                ' VB precedence makes this (both bounds) Or (agent); a single date bound adds no
                ' date clause.
                If codiceDa <> "" And codiceA <> "" Or agente <> "" Then
                    filtroData = ""
                    filtroAgente = ""
                    If codiceDa <> "" And codiceA <> "" Then
                        dataDa = StringTable.GetString2(1978) + Mid(codiceDa, 1, 2) + StringTable.GetString2(684) + Mid(codiceDa, 4, 2) + StringTable.GetString2(684) + Mid(codiceDa, 7, 4) + StringTable.GetString2(1978)
                        dataA = StringTable.GetString2(1978) + Mid(codiceA, 1, 2) + StringTable.GetString2(684) + Mid(codiceA, 4, 2) + StringTable.GetString2(684) + Mid(codiceA, 7, 4) + StringTable.GetString2(1978)
                        filtroData = StringTable.GetString2(54522) + dataDa + StringTable.GetString2(1219440) + dataA + StringTable.GetString2(546650)
                    End If
                    If agente <> "" Then filtroAgente = StringTable.GetString2(1220022) + agente + StringTable.GetString2(221482)
                    If filtroData <> "" And filtroAgente <> "" Then filtro = filtroData + StringTable.GetString2(192426) + filtroAgente
                    If filtroData <> "" And filtroAgente = "" Then filtro = filtroData
                    If filtroData = "" And filtroAgente <> "" Then filtro = filtroAgente
                End If
                ' With date or agent clauses, the common trailing clause is appended. With
                ' neither, a separate fixed filter string is used, so the area is always filtered.
                If filtro <> "" Then
                    filtro += StringTable.GetString2(1219734)
                Else
                    filtro = StringTable.GetString2(1220048)
                End If
                ApolloAPI.sx_Select(area)
                ApolloAPI.sx_SetFilter(filtro)
                esito = ApolloAPI.sx_Query(filtro)
                numRec = ApolloAPI.sx_QueryRecCount()
                ApolloAPI.sx_GoTop()
                Do
                    ApolloAPI.sx_Select(area)
                    If ApolloAPI.sx_Eof() <> 0 Then Exit Do
                    stato = UCase(ApolloAPI.sx_GetString(StringTable.GetString2(97938))).Trim()
                    articolo = ApolloAPI.sx_GetString(StringTable.GetString2(29616))
                    tipo = ApolloAPI.sx_GetString(StringTable.GetString2(61138))
                    ' Only an exact status match counts; unlike the stock and delivery-note scans,
                    ' a blank status is not accepted. No sector test is needed because the area
                    ' already belongs to this sector.
                    If stato = StringTable.GetString2(94598) Then
                        For posizione = inizio To inizio + 15
                            ApolloAPI.sx_Select(area)
                            indice = 1 + (posizione - inizio)
                            riga = ApolloAPI.sx_GetString(StringTable.GetString2(29806) + indice.ToString(StringTable.GetString2(498)))
                            codice = Mid(riga + Space(13), 1, 13)
                            If Trim(codice) <> "" And Trim(codice) <> Trim(StringTable.GetString2(31160)) And Trim(codice) <> Trim(StringTable.GetString2(30530)) Then
                                quantita = CDec(Val(Mid(riga, 161, 7)))
                                ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
                                If ApolloAPI.sx_Seek(codice) <> 0 Then
                                    ' A document whose type equals the same string used to resolve
                                    ' the area adds to prefix 96678; any other type adds to prefix
                                    ' 96696.
                                    If tipo = StringTable.GetString2(50548) Then
                                        campo1 = StringTable.GetString2(96678) + Trim(CStr(settore))
                                        valore1 = CDec(ApolloAPI.sx_GetDouble(campo1))
                                        ApolloAPI.sx_PutDouble(campo1, CDbl(formatter.Format(valore1 + quantita, formato)))
                                    Else
                                        campo2 = StringTable.GetString2(96696) + Trim(CStr(settore))
                                        valore2 = CDec(ApolloAPI.sx_GetDouble(campo2))
                                        ApolloAPI.sx_PutDouble(campo2, CDbl(formatter.Format(valore2 + quantita, formato)))
                                    End If
                                    ApolloAPI.sx_Commit()
                                End If
                            End If
                        Next posizione
                    End If
                    ApolloAPI.sx_Select(area)
                    ApolloAPI.sx_Skip(1)
                    If ApolloAPI.sx_Eof() <> 0 Then Exit Do
                Loop
                ApolloAPI.sx_Select(area)
                ' The sector's area is closed before the next sector resolves its own area.
                ApolloAPI.sx_Close()
            End If
            settore = settore + 1
        Loop While settore <= 4
    End Sub

    ''' <summary>
    ''' Same flow as AccumulateTransfers, with a different area key and status rule. It writes into
    ''' the same two column prefixes as AccumulateInvoices and AccumulateSuppliers, so their
    ''' quantities add together in those columns.
    ''' </summary>
    Private Sub AccumulateDeliveryNotes(Optional ByVal codiceDa As String = "", Optional ByVal codiceA As String = "", Optional ByVal agente As String = "", Optional ByVal azzera22 As Boolean = True, Optional ByVal azzera10 As Boolean = True, Optional ByVal azzera5 As Boolean = True, Optional ByVal azzeraSc As Boolean = True)
        Dim campo2, campo1, codice, riga As String
        Dim indice As Integer
        Dim inizio As Integer = 1
        Dim posizione As Integer
        Dim articolo, stato As String
        Dim numRec, esito As Integer
        Dim dataA, dataDa, formato As String
        Dim settore As Integer
        Dim quantita, valore2, valore1 As Decimal
        Dim tipo As String
        Dim trovato As Boolean = False
        ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
        Dim filtro As String = ""
        Dim includi As Boolean
        Dim area As Short
        Dim filtroData, filtroAgente As String
        Dim formatter As New DateFormatter()
        settore = 1
        Do
            formato = StringTable.GetString2(31134)
            Select Case AppState.ColumnWeights(settore)
                Case 0
                    formato = StringTable.GetString2(1580)
                Case 1
                    formato = StringTable.GetString2(1464)
                Case 2
                    formato = StringTable.GetString2(31134)
                Case 3
                    formato = StringTable.GetString2(31146)
                Case 4
                    formato = StringTable.GetString2(62418)
            End Select
            includi = True
            If settore = 1 And Not azzera22 Then includi = False
            If settore = 2 And Not azzera10 Then includi = False
            If settore = 3 And Not azzera5 Then includi = False
            If settore = 4 And Not azzeraSc Then includi = False
            If includi Then
                area = ScheduleHelper.ResolveActionCode(StringTable.GetString2(54286), CShort(settore), "")
                If area = -1 Then
                    ' On failure, Exit Do ends the sector loop, so later sectors are not read even
                    ' if their areas exist.
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(1220172), MsgBoxStyle.Critical, StringTable.GetString2(2244))
                    Exit Do
                End If
                filtro = ""
                If codiceDa <> "" And codiceA <> "" Or agente <> "" Then
                    filtroData = ""
                    filtroAgente = ""
                    If codiceDa <> "" And codiceA <> "" Then
                        dataDa = StringTable.GetString2(1978) + Mid(codiceDa, 1, 2) + StringTable.GetString2(684) + Mid(codiceDa, 4, 2) + StringTable.GetString2(684) + Mid(codiceDa, 7, 4) + StringTable.GetString2(1978)
                        dataA = StringTable.GetString2(1978) + Mid(codiceA, 1, 2) + StringTable.GetString2(684) + Mid(codiceA, 4, 2) + StringTable.GetString2(684) + Mid(codiceA, 7, 4) + StringTable.GetString2(1978)
                        filtroData = StringTable.GetString2(54522) + dataDa + StringTable.GetString2(1219440) + dataA + StringTable.GetString2(546650)
                    End If
                    If agente <> "" Then filtroAgente = StringTable.GetString2(1220022) + agente + StringTable.GetString2(221482)
                    If filtroData <> "" And filtroAgente <> "" Then filtro = filtroData + StringTable.GetString2(192426) + filtroAgente
                    If filtroData <> "" And filtroAgente = "" Then filtro = filtroData
                    If filtroData = "" And filtroAgente <> "" Then filtro = filtroAgente
                End If
                If filtro <> "" Then
                    filtro += StringTable.GetString2(1219734)
                Else
                    filtro = StringTable.GetString2(1220048)
                End If
                ApolloAPI.sx_Select(area)
                ApolloAPI.sx_SetFilter(filtro)
                esito = ApolloAPI.sx_Query(filtro)
                numRec = ApolloAPI.sx_QueryRecCount()
                ApolloAPI.sx_GoTop()
                Do
                    ApolloAPI.sx_Select(area)
                    If ApolloAPI.sx_Eof() <> 0 Then Exit Do
                    stato = UCase(ApolloAPI.sx_GetString(StringTable.GetString2(97938))).Trim()
                    articolo = ApolloAPI.sx_GetString(StringTable.GetString2(29616))
                    tipo = ApolloAPI.sx_GetString(StringTable.GetString2(61138))
                    ' Accepts a matching status or a blank one.
                    If stato = StringTable.GetString2(94598) Or stato = "" Then
                        For posizione = inizio To inizio + 15
                            ApolloAPI.sx_Select(area)
                            indice = 1 + (posizione - inizio)
                            riga = ApolloAPI.sx_GetString(StringTable.GetString2(29806) + indice.ToString(StringTable.GetString2(498)))
                            codice = Mid(riga + Space(13), 1, 13)
                            If Trim(codice) <> "" And Trim(codice) <> Trim(StringTable.GetString2(31160)) And Trim(codice) <> Trim(StringTable.GetString2(30530)) Then
                                quantita = CDec(Val(Mid(riga, 161, 7)))
                                ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
                                If ApolloAPI.sx_Seek(codice) <> 0 Then
                                    ' The type that matches the area key adds to prefix 61256, the
                                    ' same column that non-marker invoice types feed; other types
                                    ' add to 61206.
                                    If tipo = StringTable.GetString2(54286) Then
                                        campo1 = StringTable.GetString2(61256) + Trim(CStr(settore))
                                        valore1 = CDec(ApolloAPI.sx_GetDouble(campo1))
                                        ApolloAPI.sx_PutDouble(campo1, CDbl(formatter.Format(valore1 + quantita, formato)))
                                    Else
                                        campo2 = StringTable.GetString2(61206) + Trim(CStr(settore))
                                        valore2 = CDec(ApolloAPI.sx_GetDouble(campo2))
                                        ApolloAPI.sx_PutDouble(campo2, CDbl(formatter.Format(valore2 + quantita, formato)))
                                    End If
                                    ApolloAPI.sx_Commit()
                                End If
                            End If
                        Next posizione
                    End If
                    ApolloAPI.sx_Select(area)
                    ApolloAPI.sx_Skip(1)
                    If ApolloAPI.sx_Eof() <> 0 Then Exit Do
                Loop
                ApolloAPI.sx_Select(area)
                ApolloAPI.sx_Close()
            End If
            settore = settore + 1
        Loop While settore <= 4
    End Sub

    ''' <summary>
    ''' First reads four settings records, one per sector, to mark sectors as excluded. It then
    ''' scans each enabled sector's supplier-document area and adds row quantities into prefix 61256
    ''' or 61206 plus the sector, skipping every row of excluded sectors.
    ''' </summary>
    Private Sub AccumulateSuppliers(Optional ByVal codiceDa As String = "", Optional ByVal codiceA As String = "", Optional ByVal agente As String = "", Optional ByVal azzera22 As Boolean = True, Optional ByVal azzera10 As Boolean = True, Optional ByVal azzera5 As Boolean = True, Optional ByVal azzeraSc As Boolean = True)
        Dim campo2, campo1, codice, riga As String
        Dim indice As Integer
        Dim inizio As Integer = 1
        Dim posizione As Integer
        Dim elabora As Boolean
        Dim articolo As String
        Dim numRec, esito As Integer
        Dim dataA, dataDa, formato As String
        Dim settore As Integer
        Dim quantita, valore2, valore1 As Decimal
        Dim tipo As String
        Dim trovato As Boolean = False
        ' The array covers indices 0–4; only indices 1–4 are set and read.
        Dim escluso(4) As Boolean
        BatchRunner.OpenReportExtraColumnAGTable("", True)
        settore = 1
        Do
            escluso(settore) = False
            ' Record number n holds the setting for sector n, so the row order of that table
            ' decides which sector each record controls.
            ApolloAPI.sx_Go(settore)
            ' A sector is excluded when that field equals the given string exactly; any other
            ' value, including padded text, leaves the sector included.
            If ApolloAPI.sx_GetString(StringTable.GetString2(93832)) = StringTable.GetString2(106) Then escluso(settore) = True
            settore = settore + 1
        Loop While settore <= 4
        ' The settings table is closed before the report area is selected and ordered for sx_Seek.
        ApolloAPI.sx_Close()
        ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
        settore = 1
        Dim includi As Boolean
        Dim area As Short
        Dim filtroData, filtroAgente, filtro As String
        Do
            formato = StringTable.GetString2(31134)
            Select Case AppState.ColumnWeights(settore)
                Case 0
                    formato = StringTable.GetString2(1580)
                Case 1
                    formato = StringTable.GetString2(1464)
                Case 2
                    formato = StringTable.GetString2(31134)
                Case 3
                    formato = StringTable.GetString2(31146)
                Case 4
                    formato = StringTable.GetString2(62418)
            End Select
            includi = True
            If settore = 1 And Not azzera22 Then includi = False
            If settore = 2 And Not azzera10 Then includi = False
            If settore = 3 And Not azzera5 Then includi = False
            If settore = 4 And Not azzeraSc Then includi = False
            If includi Then
                area = ScheduleHelper.ResolveActionCode(StringTable.GetString2(54278), CShort(settore), "")
                If area = -1 Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(1220172), MsgBoxStyle.Critical, StringTable.GetString2(2244))
                    Exit Do
                End If
                ' Only here is the filter applied and queried. With no date or agent, the area is
                ' read from the top without any filter.
                If codiceDa <> "" And codiceA <> "" Or agente <> "" Then
                    filtroData = ""
                    filtroAgente = ""
                    If codiceDa <> "" And codiceA <> "" Then
                        dataDa = StringTable.GetString2(1978) + Mid(codiceDa, 1, 2) + StringTable.GetString2(684) + Mid(codiceDa, 4, 2) + StringTable.GetString2(684) + Mid(codiceDa, 7, 4) + StringTable.GetString2(1978)
                        dataA = StringTable.GetString2(1978) + Mid(codiceA, 1, 2) + StringTable.GetString2(684) + Mid(codiceA, 4, 2) + StringTable.GetString2(684) + Mid(codiceA, 7, 4) + StringTable.GetString2(1978)
                        filtroData = StringTable.GetString2(54522) + dataDa + StringTable.GetString2(1219440) + dataA + StringTable.GetString2(546650)
                    End If
                    If agente <> "" Then filtroAgente = StringTable.GetString2(1220022) + agente + StringTable.GetString2(221482)
                    If filtroData <> "" And filtroAgente <> "" Then filtro = filtroData + StringTable.GetString2(192426) + filtroAgente
                    If filtroData <> "" And filtroAgente = "" Then filtro = filtroData
                    If filtroData = "" And filtroAgente <> "" Then filtro = filtroAgente
                    ApolloAPI.sx_SetFilter(filtro)
                    esito = ApolloAPI.sx_Query(filtro)
                    numRec = ApolloAPI.sx_QueryRecCount()
                Else
                    ApolloAPI.sx_GoTop()
                End If
                Dim formatter As New DateFormatter()
                Do
                    ApolloAPI.sx_Select(area)
                    If ApolloAPI.sx_Eof() <> 0 Then Exit Do
                    articolo = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(29616)))
                    tipo = ApolloAPI.sx_GetString(StringTable.GetString2(61138))
                    elabora = True
                    ' Exclusion is tested per document, so an excluded sector's documents are
                    ' still walked but none of their rows are added.
                    If escluso(settore) Then elabora = False
                    If elabora Then
                        For posizione = inizio To inizio + 15
                            ApolloAPI.sx_Select(area)
                            indice = 1 + (posizione - inizio)
                            riga = ApolloAPI.sx_GetString(StringTable.GetString2(29806) + indice.ToString(StringTable.GetString2(498)))
                            codice = Mid(riga + Space(13), 1, 13)
                            If Trim(codice) <> "" And Trim(codice) <> Trim(StringTable.GetString2(31160)) And Trim(codice) <> Trim(StringTable.GetString2(30530)) Then
                                quantita = CDec(Val(Mid(riga, 161, 7)))
                                ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
                                If ApolloAPI.sx_Seek(codice) <> 0 Then
                                    ' A document type equal to the area key adds to prefix 61256;
                                    ' other types add to prefix 61206.
                                    If tipo = StringTable.GetString2(54278) Then
                                        campo1 = StringTable.GetString2(61256) + Trim(CStr(settore))
                                        valore1 = CDec(ApolloAPI.sx_GetDouble(campo1))
                                        ApolloAPI.sx_PutDouble(campo1, CDbl(formatter.Format(valore1 + quantita, formato)))
                                    Else
                                        campo2 = StringTable.GetString2(61206) + Trim(CStr(settore))
                                        valore2 = CDec(ApolloAPI.sx_GetDouble(campo2))
                                        ApolloAPI.sx_PutDouble(campo2, CDbl(formatter.Format(valore2 + quantita, formato)))
                                    End If
                                    ApolloAPI.sx_Commit()
                                End If
                            End If
                        Next posizione
                    End If
                    ApolloAPI.sx_Select(area)
                    ApolloAPI.sx_Skip(1)
                    If ApolloAPI.sx_Eof() <> 0 Then Exit Do
                Loop
                ApolloAPI.sx_Select(area)
                ApolloAPI.sx_Close()
            End If
            settore = settore + 1
        Loop While settore <= 4
    End Sub

    ''' <summary>
    ''' Prices items listed in the report table from their most recent matching document row. The
    ''' net amount after that row's percentage is written into one column and the document quantity
    ''' into another, for either of the two supported tipo values.
    ''' </summary>
    Public Sub ApplyDiscountPercentages(tipo As String, Optional ddad As String = "", Optional ddaa As String = "", Optional descr As String = "", Optional includi22 As Boolean = True, Optional includi10 As Boolean = True, Optional includi5 As Boolean = True, Optional includisc As Boolean = True)
        Dim sconto As Decimal
        Dim filtroSc, filtro5, filtro10, filtro22, filtroDescr As String
        Dim area, settore As Integer
        ' Any runtime error from here on jumps to ErrHandler, which closes every area, restores
        ' commit level 1 and shows the error text.
        On Error GoTo ErrHandler
        BatchRunner.OpenReportExtraColumnAFTable(StringTable.GetString2(70), True)
        Dim riferimento As String
        Dim prezzo, netto, eccedenza, percentuale As Decimal
        Dim importo, codice, riga As String
        Dim indice As Integer
        Dim tipoDoc, quantitaDoc, tragitto, articolo As String
        Dim settoreDoc, contatore, numFiltrati As Integer
        Dim filtroSettori, filtroData, dataA, dataDa, rigaArchivio As String
        Dim esito, numRec, trovati As Integer
        ' This fixed filter chooses which report rows are to be priced; if the query matches none,
        ' the method closes everything and returns.
        Dim filtro As String = StringTable.GetString2(1220262)
        ApolloAPI.sx_SetFilter(filtro)
        esito = ApolloAPI.sx_Query(filtro)
        numRec = ApolloAPI.sx_QueryRecCount()
        If numRec = 0 Then
            ApolloAPI.sx_CloseAll()
            Exit Sub
        End If
        ' po is sized 0..numRec by 0..4, and only indices from 1 are used. Column 1 holds the key,
        ' 2 the net amount, 3 the document quantity, and 4 a found mark that stays "" until the
        ' item is priced.
        Dim po(numRec, 4) As Object
        ApolloAPI.sx_GoTop()
        Dim k As Integer = 1
        Do
            rigaArchivio = ApolloAPI.sx_GetString(StringTable.GetString2(31266))
            ' Keeps the first 13 characters of the key so they compare directly with the
            ' 13-character row keys cut from documents.
            po(k, 1) = Mid(rigaArchivio, 1, 13)
            po(k, 2) = ""
            po(k, 3) = ""
            po(k, 4) = ""
            k = k + 1
            ' Collection stops after numRec keys, even if the area holds more records than the
            ' query count reported.
            If k > numRec Then Exit Do
            ApolloAPI.sx_Skip(1)
            If ApolloAPI.sx_Eof() <> 0 Then Exit Do
        Loop

        ' One tipo value reads documents through the category table and ScanCursorOne; any other
        ' value uses the area resolved with the same key as the stock scan.
        If tipo = StringTable.GetString2(61156) Then
            BatchRunner.OpenReportCategoryColumnTable("", True)
        Else
            area = ScheduleHelper.ResolveActionCode(StringTable.GetString2(55262), CShort(settore), "")
            If area = -1 Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(96376), MsgBoxStyle.Critical, StringTable.GetString2(2244))
                ApolloAPI.sx_CloseAll()
                Exit Sub
            End If
        End If

        filtro = ""
        ' Date clauses need both bounds, and the descr clause is built only inside this branch, so
        ' descr alone adds no filter.
        If ddad <> "" And ddaa <> "" Then
            dataDa = StringTable.GetString2(1978) + Mid(ddad, 1, 2) + StringTable.GetString2(684) + Mid(ddad, 4, 2) + StringTable.GetString2(684) + Mid(ddad, 7, 4) + StringTable.GetString2(1978)
            dataA = StringTable.GetString2(1978) + Mid(ddaa, 1, 2) + StringTable.GetString2(684) + Mid(ddaa, 4, 2) + StringTable.GetString2(684) + Mid(ddaa, 7, 4) + StringTable.GetString2(1978)
            filtroData = StringTable.GetString2(54522) + dataDa + StringTable.GetString2(1219440) + dataA + StringTable.GetString2(546650)
            If descr <> "" Then
                filtroDescr = StringTable.GetString2(1219638) + descr + StringTable.GetString2(221482)
            End If
            If filtroData <> "" And filtroDescr <> "" Then
                filtro = filtroData + StringTable.GetString2(192426) + filtroDescr
            End If
            If filtroData <> "" And filtroDescr = "" Then
                filtro = filtroData
            End If
            If filtroData = "" And filtroDescr <> "" Then
                filtro = filtroDescr
            End If
        End If
        ' When all four sectors are included, no sector clause is built, so documents of any
        ' sector qualify.
        If includi22 And includi10 And includi5 And includisc Then

        Else
            ' Builds the sector list the same way as AccumulateInvoices: sector 1's clause is
            ' appended to the base string, and later clauses replace the base or join with
            ' separator 46438.
            filtroSettori = StringTable.GetString2(99642)
            If includi22 Then
                filtro22 = StringTable.GetString2(1219870)
            End If
            If includi10 Then
                filtro10 = StringTable.GetString2(1219908)
            End If
            If includi5 Then
                filtro5 = StringTable.GetString2(1219946)
            End If
            If includisc Then
                filtroSc = StringTable.GetString2(1219984)
            End If
            If filtro22 <> "" Then
                filtroSettori += filtro22
            End If
            If filtro10 <> "" Then
                If filtroSettori = StringTable.GetString2(99642) Then
                    filtroSettori = filtro10
                Else
                    filtroSettori = filtroSettori + StringTable.GetString2(46438) + filtro10
                End If
            End If
            If filtro5 <> "" Then
                If filtroSettori = StringTable.GetString2(99642) Then
                    filtroSettori = filtro5
                Else
                    filtroSettori = filtroSettori + StringTable.GetString2(46438) + filtro5
                End If
            End If
            If filtroSc <> "" Then
                If filtroSettori = StringTable.GetString2(99642) Then
                    filtroSettori = filtroSc
                Else
                    filtroSettori = filtroSettori + StringTable.GetString2(46438) + filtroSc
                End If
            End If
            If filtroSettori <> StringTable.GetString2(99642) Then
                filtroSettori += StringTable.GetString2(270582)
                If filtro = "" Then
                    filtro = filtroSettori
                Else
                    filtro = filtro + StringTable.GetString2(192426) + filtroSettori
                End If
            End If
        End If
        ' Any earlier filter is cleared first, so with no clauses every document in the area is
        ' scanned.
        ApolloAPI.sx_SetFilter("")
        If filtro <> "" Then
            ApolloAPI.sx_SetFilter(filtro)
            esito = ApolloAPI.sx_Query(filtro)
            numFiltrati = ApolloAPI.sx_QueryRecCount()
        End If

        ' The scan starts at the last record and steps backwards, so the first match found for an
        ' item is the one nearest the end in the current order.
        ApolloAPI.sx_GoBottom()
        contatore = 1
        trovati = 0
        Do
            If tipo = StringTable.GetString2(61156) Then
                ApolloAPI.sx_Select(BatchRunner.ScanCursorOne)
            Else
                ApolloAPI.sx_Select(CShort(area))
            End If
            ' Reaching the beginning closes the document area and leaves the loop.
            If ApolloAPI.sx_Bof() <> 0 Then
                ApolloAPI.sx_Close()
                Exit Do
            End If
            settoreDoc = CInt(Val(ApolloAPI.sx_GetString(StringTable.GetString2(59744))))
            articolo = ApolloAPI.sx_GetString(StringTable.GetString2(29616))
            tragitto = ApolloAPI.sx_GetString(StringTable.GetString2(60826))
            quantitaDoc = ApolloAPI.sx_GetString(StringTable.GetString2(29676))
            tipoDoc = ApolloAPI.sx_GetString(StringTable.GetString2(61138)).Trim()
            ' And binds tighter than Or, so a document is processed only when its type equals tipo
            ' for one of the two supported values. With any other tipo no document matches and
            ' nothing is priced.
            If tipo = StringTable.GetString2(61156) And tipoDoc = StringTable.GetString2(61156) Or tipo = StringTable.GetString2(55262) And tipoDoc = StringTable.GetString2(55262) Then
                indice = 1
                Do
                    ' Padding to 164 extra characters keeps Mid at positions 121–136 from running
                    ' past the end of a short row.
                    riga = ApolloAPI.sx_GetString(StringTable.GetString2(29806) + indice.ToString(StringTable.GetString2(498))) + Space(164)
                    codice = Mid(riga + Space(13), 1, 13)
                    ' The amount is taken as trimmed text from characters 121–136 and parsed with
                    ' Val only when it is used.
                    importo = Trim(Mid(riga, 121, 16))
                    ' The percentage field name is the prefix plus the plain row index, for
                    ' example the prefix followed by "3" for row 3.
                    percentuale = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(29994) + CStr(indice)))
                    If Trim(codice) <> "" And Trim(codice) <> Trim(StringTable.GetString2(31160)) And Trim(codice) <> Trim(StringTable.GetString2(30530)) Then
                        For k = 1 To numRec
                            If codice = po(k, 1) Then
                                ' Only an item with no found mark is updated, so the newest match
                                ' wins and older rows for the same item are ignored.
                                If po(k, 4) = "" Then
                                    If Val(po(k, 2)) <> 0 Or po(k, 2) = "" Then
                                        ' Values above 500 are reduced by 500 before use, so a
                                        ' stored 512 applies a 12 percent discount.
                                        If percentuale > 500 Then
                                            eccedenza = percentuale - 500
                                            percentuale = eccedenza
                                        End If
                                        If percentuale <> 0 Then
                                            ' For an amount "200" and 12 percent, sconto is 24
                                            ' (rounded to 6 decimals) and netto is 176. Str then
                                            ' gives " 176" with a leading space, which Val still
                                            ' reads.
                                            sconto = CDec(Math.Round(Val(importo) * CDbl(percentuale) / 100, 6))
                                            netto = CDec(Val(importo) - CDbl(sconto))
                                            importo = Str(netto)
                                        End If
                                        ' With a zero percentage, the raw amount text is stored
                                        ' unchanged.
                                        po(k, 2) = importo
                                        po(k, 3) = quantitaDoc
                                        po(k, 4) = StringTable.GetString2(49470)
                                        trovati = trovati + 1
                                    End If
                                End If
                                ' The search stops at the first po entry with this key, so a key
                                ' listed twice can only fill its first entry.
                                Exit For
                            End If
                        Next k
                    End If
                    indice = indice + 1
                Loop While indice <= 15
            End If
            ' Once every listed item has been priced, the backward scan stops early instead of
            ' reaching the first record.
            If trovati = numRec Then Exit Do
            If tipo = StringTable.GetString2(61156) Then
                ApolloAPI.sx_Select(BatchRunner.ScanCursorOne)
            Else
                ApolloAPI.sx_Select(CShort(area))
            End If
            ApolloAPI.sx_Skip(-1)
            If ApolloAPI.sx_Bof() <> 0 Then Exit Do
        Loop
        k = 1
        ' The write phase selects the report area once; sx_Seek relies on the order left active
        ' when the table was opened.
        ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
        Do
            If k > numRec Then Exit Do
            codice = CStr(po(k, 1))
            prezzo = CDec(Val(po(k, 2)))
            riferimento = CStr(po(k, 3))
            ' An empty key ends the write loop early, as the end of the filled entries.
            If codice = "" Then Exit Do
            ' Items never found keep "" in column 2, which Val turns into 0, so they are skipped
            ' along with items whose net price is exactly zero.
            If prezzo <> 0 Then
                If ApolloAPI.sx_Seek(codice) <> 0 Then
                    ApolloAPI.sx_PutDouble(StringTable.GetString2(117802), CDbl(prezzo))
                    ' Stores the captured document quantity text through
                    ' ByteConverter.ToDefaultBytes into a second field, with 1024 passed as the
                    ' length.
                    ApolloAPI.sx_Replace(StringTable.GetString2(1220310), 1024, ByteConverter.ToDefaultBytes(riferimento))
                End If
            End If
            k = k + 1
        Loop
        ' One commit saves all price writes; the areas are then closed and the commit level is
        ' reset to 1, the same cleanup the error handler performs.
        ApolloAPI.sx_Commit()
        ApolloAPI.sx_CloseAll()
        ApolloAPI.sx_CommitLevel(1)
        Exit Sub
' Reached from any runtime error after the On Error statement. Changes already committed stay in
' place, and the user sees Err.Description in a critical message box.
ErrHandler:
        ApolloAPI.sx_CloseAll()
        ApolloAPI.sx_CommitLevel(1)
        MsgBoxOverrides.MsgBox(Err.Description, MsgBoxStyle.Critical, StringTable.GetString2(1720))
    End Sub

End Module
End Namespace
