' Rebuilds two per-reference totals in the tertiary table from every row of the output text table,
' always with netted posting. After clearing both totals, it decodes each row's header reference
' and its ten magstock slots. It then seeks each key in the tertiary table and offsets that amount
' against the stored totals, so one side keeps the difference and the other becomes zero. For a
' missing slot reference the user may stop the run; a missing header reference is only reported.
Imports Apollo.ApolloAPI
Imports Data
Imports Formatting
Imports QuickMastro
Imports SessionState

Namespace AccountBalancing
Partial Module BalanceProcessor

    ''' <summary>
    ''' Unlike PostTransactions there is no option and no row filter. The running values are
    ''' Decimal, so amounts read as Double are converted before each sum.
    ''' </summary>
    Public Sub RebalanceAccounts()
        ' Clears both totals of every tertiary record, committing each, so the pass below adds to
        ' zero.
        BatchRunner.OpenReportTertiaryTable(dbprinc, True)
        sx_GoTop()
        While Not sx_Eof()
            sx_PutDouble(ordini_qtaissued, 0)
            sx_PutDouble(ordini_qtanonass, 0)
            sx_Commit()
            sx_Skip(1)
        End While
        sx_CloseAll()

        Dim w_qtaass, w_appo_nettoorder As Decimal
        Dim w_connect_name As String
        Dim pos As Integer
        Dim w_qnt, appo_codart, appo_neg As String
        Dim appo_nettoorder As Decimal
        Dim appo_numericz, appo_numeric, work_codart, descart, codart, w_lotto, w_giacentao As String
        Dim w_qntprod As Decimal
        Dim w_magrif, work_subcode, w_treq, w_dataini, w_datadoc, w_tdisp, w_found_rif, w_stato, w_descrizioneo, w_giacenta As String
        Dim w_next_puntaz, w_qnto, w_prezzounitario, w_costounitario, w_subcode, w_reparto, w_unitamisura, w_descrizione2, w_descrizione, w_appo_qnt As String

        Dim i As Integer
        Dim w_numord(10) As String, w_bkord(10) As String, w_ident(10) As String, w_totqta(10) As Double, w_qta(10) As String
        Dim w_conto(5, 10) As String
        For i = 1 To 10
            w_numord(i) = Space(30)
            w_bkord(i) = Space(7)
            w_ident(i) = gc_done
            w_totqta(i) = 0
            w_qta(i) = gc_blancocontr
            w_conto(1, i) = gc_blancocontr
            w_conto(2, i) = gc_blancocontr
            w_conto(3, i) = gc_blancocontr
            w_conto(4, i) = gc_blancocontr
            w_conto(5, i) = gc_blancocontr
        Next
        w_appo_qnt = Space(5)
        w_descrizione = Space(25)
        w_descrizione2 = Space(2)
        w_unitamisura = gc_unitamisura
        w_reparto = Space(3)
        w_subcode = Space(3)
        w_costounitario = Space(3)
        w_prezzounitario = Space(3)
        w_qnto = Space(3)
        w_next_puntaz = Space(3)
        w_giacenta = Space(7)
        w_descrizioneo = Space(30)
        w_stato = gc_blanco
        w_giacenta = Space(7)
        w_found_rif = Space(30)
        w_tdisp = Space(5)
        w_datadoc = Space(8)
        w_dataini = Space(8)
        w_treq = Space(5)
        work_subcode = Space(25)
        w_magrif = Space(7)
        w_qntprod = 0
        w_datadoc = AppState.CurrentDateTimeText
        w_dataini = AppState.CurrentDateTimeText
        w_giacentao = Space(7)
        w_lotto = Space(30)

        BatchRunner.OpenReportTertiaryTable(dbprinc, True)
        BatchRunner.OpenReportOutputTextTable("", True)
        ' The first row is read before any Eof test; the test follows each skip at the bottom of
        ' the loop.
        sx_Select(BatchRunner.ReportOutputTextArea)
        sx_GoTop()
        While True
            sx_Select(BatchRunner.ReportOutputTextArea)
            codart = sx_GetString(ordini_articolo)
            descart = sx_GetString(ordini_desc)
            work_codart = sx_GetString(articolo_codice)
            work_subcode = sx_GetString(ordini_codvar)
            ' Fixed-width layout: key in 1-7, encoded amount in 8-16, marker in 17, a 14-character
            ' code in 18-31 and one character at 32.
            appo_numeric = sx_GetString(ordini_ultimonum)
            appo_numericz = Mid(appo_numeric, 1, 7)
            appo_nettoorder = Val(AmountFormatter.DecodeAmountText(Mid(appo_numeric, 8, 9)))
            appo_neg = Mid(appo_numeric, 17, 1)
            appo_codart = Mid(appo_numeric, 18, 14)
            w_qnt = Mid(appo_numeric, 32, 1)
            ' Slot i reads magstock with suffix i-1, so slots 1 to 10 map to the suffixes 0 to 9.
            For i = 1 To 10
                pos = i - 1
                w_connect_name = magstock & Trim(Str(pos))
                appo_numeric = sx_GetString(w_connect_name)
                w_bkord(i) = Mid(appo_numeric, 1, 7)
                w_totqta(i) = Val(AmountFormatter.DecodeAmountText(Mid(appo_numeric, 8, 9)))
                w_ident(i) = Mid(appo_numeric, 17, 1)
                w_numord(i) = Mid(appo_numeric, 18, 14)
                w_qta(i) = Mid(appo_numeric, 32, 1)
            Next
            sx_Select(BatchRunner.ReportTertiaryTableArea)
            For i = 1 To 10
                ' Besides the blank and STOCK checks, the trimmed key must be exactly 7 characters
                ' long. A key of four characters plus three blanks is therefore skipped without a
                ' message.
                If Mid(w_bkord(i), 1, 7) <> Space(7) And Trim(w_bkord(i)) <> "STOCK" And Len(w_bkord(i).Trim) = 7 Then
                    sx_Select(BatchRunner.ReportTertiaryTableArea)
                    If sx_Seek(Mid(w_bkord(i), 1, 7)) = 0 Then
                        ' Answering No closes every area and leaves the method at once, so later
                        ' slots and rows are not posted. Yes moves on to the next slot.
                        If MsgBoxOverrides.MsgBox("Magazzino " & AmountFormatter.NormalizeTextSafe(codart) & " Riferimento " & w_bkord(i) & " non trovato in sede di ricalcolo giacenza articolo" & vbCrLf & "Continuare la procedura di ricalcolo?", vbCritical + vbYesNo, strBoxTitle) = vbNo Then
                            sx_CloseAll()
                            Exit Sub
                        End If
                    Else
                        ' Marker gc_done: the amount joins ordini_qtaissued and is netted against
                        ' ordini_qtanonass. Example: issued 0, nonass 7, amount 3 gives 3 against
                        ' 7, so issued stays 0 and nonass becomes 4.
                        If Mid(w_ident(i), 1, 1) = gc_done Then
                            w_appo_nettoorder = sx_GetDouble(ordini_qtaissued)
                            w_qtaass = sx_GetDouble(ordini_qtanonass)
                            w_appo_nettoorder = w_appo_nettoorder + w_totqta(i)
                            If w_appo_nettoorder > w_qtaass Then
                                sx_PutDouble(ordini_qtaissued, w_appo_nettoorder - w_qtaass)
                                sx_PutDouble(ordini_qtanonass, 0)
                            Else
                                sx_PutDouble(ordini_qtaissued, 0)
                                sx_PutDouble(ordini_qtanonass, w_qtaass - w_appo_nettoorder)
                            End If
                        Else
                            ' Any other marker nets the opposite way: the amount joins
                            ' ordini_qtanonass and is offset against ordini_qtaissued. A tie
                            ' leaves both at zero.
                            w_qtaass = sx_GetDouble(ordini_qtaissued)
                            w_appo_nettoorder = sx_GetDouble(ordini_qtanonass)
                            w_appo_nettoorder = w_appo_nettoorder + w_totqta(i)
                            If w_appo_nettoorder > w_qtaass Then
                                sx_PutDouble(ordini_qtaissued, 0)
                                sx_PutDouble(ordini_qtanonass, w_appo_nettoorder - w_qtaass)
                            Else
                                sx_PutDouble(ordini_qtaissued, w_qtaass - w_appo_nettoorder)
                                sx_PutDouble(ordini_qtanonass, 0)
                            End If
                        End If
                    End If
                End If
            Next
            ' The header reference uses the same netting with its own marker, but a missing key
            ' only shows a message and gives no chance to stop.
            If Mid(appo_numericz, 1, 7) <> Space(7) Then
                sx_Select(BatchRunner.ReportTertiaryTableArea)
                If sx_Seek(Mid(appo_numericz, 1, 7)) = 0 Then
                    MsgBoxOverrides.MsgBox("Magazzino " & AmountFormatter.NormalizeTextSafe(codart) & " Riferimento " & appo_numericz & " non trovato in sede di ricalcolo giacenza articolo", vbCritical, strBoxTitle)
                Else
                    If Mid(appo_neg, 1, 1) = gc_done Then
                        w_appo_nettoorder = sx_GetDouble(ordini_qtaissued)
                        w_qtaass = sx_GetDouble(ordini_qtanonass)
                        w_appo_nettoorder = w_appo_nettoorder + appo_nettoorder
                        If w_appo_nettoorder > w_qtaass Then
                            sx_PutDouble(ordini_qtaissued, w_appo_nettoorder - w_qtaass)
                            sx_PutDouble(ordini_qtanonass, 0)
                        Else
                            sx_PutDouble(ordini_qtaissued, 0)
                            sx_PutDouble(ordini_qtanonass, w_qtaass - w_appo_nettoorder)
                        End If
                    Else
                        w_qtaass = sx_GetDouble(ordini_qtaissued)
                        w_appo_nettoorder = sx_GetDouble(ordini_qtanonass)
                        w_appo_nettoorder = w_appo_nettoorder + appo_nettoorder
                        If w_appo_nettoorder > w_qtaass Then
                            sx_PutDouble(ordini_qtaissued, 0)
                            sx_PutDouble(ordini_qtanonass, w_appo_nettoorder - w_qtaass)
                        Else
                            sx_PutDouble(ordini_qtaissued, w_qtaass - w_appo_nettoorder)
                            sx_PutDouble(ordini_qtanonass, 0)
                        End If
                    End If
                End If
            End If
            ' Reselects the output area, which the postings had switched away from, before
            ' skipping to the next row.
            sx_Select(BatchRunner.ReportOutputTextArea)
            sx_Skip(1)
            If sx_Eof() Then Exit While
        End While
        sx_Select(BatchRunner.ReportOutputTextArea)
        sx_Close()
        sx_Select(BatchRunner.ReportTertiaryTableArea)
        sx_Close()
        sx_CloseAll()
    End Sub
End Module
End Namespace
