' Recomputes two per-reference quantity totals in the tertiary table from the rows of the output
' text table. First it clears both totals. Then it decodes each output row whose flag fits the
' chosen option into one header reference and up to ten reference slots, each holding a
' 7-character key, an encoded amount and a one-character marker. Each key is sought in the
' tertiary table, and its amount is posted additively under VglOption1; otherwise it is netted so
' that one of the two totals ends at zero. All tables share the selected-area state of the sx_
' calls, so each step reselects its area before it reads or writes.
Imports Apollo.ApolloAPI
Imports Data
Imports Formatting
Imports QuickMastro
Imports SessionState

Namespace AccountBalancing
Partial Module BalanceProcessor

    ''' <summary>
    ''' work_vgl picks both the rows and the posting mode. VglOption03 runs query_vgl5 and keeps
    ''' only rows flagged NO. VglOption1 keeps only rows not flagged NO and adds amounts straight
    ''' into the totals. Any other value keeps every row, and every mode except VglOption1 nets.
    ''' </summary>
    Public Sub PostTransactions(ByVal work_vgl As String)
        ' Both totals are zeroed first, because the accumulation below adds to the stored
        ' values.
        BatchRunner.OpenReportTertiaryTable(dbprinc, True)
        ' Walks every tertiary record and commits each reset before skipping to the next.
        sx_GoTop()
        While Not sx_Eof()
            sx_PutDouble(ordini_qtaissued, 0)
            sx_PutDouble(ordini_qtanonass, 0)
            sx_Commit()
            sx_Skip(1)
        End While
        ' Closes every open area; both tables are reopened below for the posting pass.
        sx_CloseAll()

        Dim w_qtaass, w_appo_nettoorder As Double
        Dim w_connect_name As String
        Dim pos As Integer
        Dim w_qnt, appo_codart, appo_neg As String
        Dim appo_nettoorder As Double
        Dim appo_numericz, appo_numeric As String
        Dim esiste_rec As Boolean
        Dim appo_flgrif, work_codart, descart, codart As String
        Dim w_lotto, w_giacentao As String
        Dim w_qntprod As Double
        Dim w_magrif, work_subcode, w_treq, w_dataini, w_datadoc, w_tdisp, w_found_rif, w_stato, w_descrizioneo, w_giacenta As String
        Dim w_next_puntaz, w_qnto, w_prezzounitario, w_costounitario, w_subcode, w_reparto, w_unitamisura, w_descrizione2, w_descrizione, w_appo_qnt As String

        Dim i As Integer
        Dim w_numord(10) As String, w_bkord(10) As String, w_ident(10) As String, w_totqta(10) As Double, w_qta(10) As String
        Dim w_conto(5, 10) As String
        ' Slots are addressed 1 to 10 and start blank with marker gc_done; each record overwrites
        ' all ten before they are used.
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
        Dim work_query As String = ""
        Dim w_numq, w_numriga As Integer
        If work_vgl = VglOption03 Then
            work_query = query_vgl5
            sx_Query("")
            w_numq = sx_Query(work_query)
            w_numriga = sx_QueryRecCount()
        Else
            If work_vgl = VglOption1 Then
                sx_Query("")
                sx_Query(query_vgl5b)
            Else
                sx_Query("")
            End If
            w_numq = sx_Query(work_query)
            w_numriga = sx_QueryRecCount()
        End If
        ' The first row is read before any Eof test; the test comes after each skip at the bottom
        ' of the loop.
        sx_Select(BatchRunner.ReportOutputTextArea)
        sx_GoTop()

        While True
            sx_Select(BatchRunner.ReportOutputTextArea)
            codart = sx_GetString(ordini_articolo)
            descart = sx_GetString(ordini_desc)
            work_codart = sx_GetString(articolo_codice)
            work_subcode = sx_GetString(ordini_codvar)
            appo_flgrif = sx_GetString(ordini_flgrif).Trim
            esiste_rec = True

            ' Under VglOption1 a trimmed flag of exactly NO drops the row; under VglOption03 any
            ' other flag drops it.
            If work_vgl = VglOption1 And appo_flgrif = "NO" Then esiste_rec = False
            If work_vgl = VglOption03 And appo_flgrif <> "NO" Then esiste_rec = False
            If esiste_rec Then
                ' ordini_ultimonum is fixed-width: characters 1-7 are the reference key, 8-16 an
                ' encoded amount that is decoded and then converted with Val, 17 the marker
                ' compared with gc_done, 18-31 a 14-character code and 32 one character. A key of
                ' seven blanks means there is no header reference.
                appo_numeric = sx_GetString(ordini_ultimonum)
                appo_numericz = Mid(appo_numeric, 1, 7)
                appo_nettoorder = Val(AmountFormatter.DecodeAmountText(Mid(appo_numeric, 8, 9)))
                appo_neg = Mid(appo_numeric, 17, 1)
                appo_codart = Mid(appo_numeric, 18, 14)
                w_qnt = Mid(appo_numeric, 32, 1)

                ' Slot i reads the field named magstock plus suffix i-1, so slot 1 reads magstock
                ' & "0" and slot 10 reads the suffix 9; each field has the same layout as
                ' ordini_ultimonum.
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
                    ' A slot is posted only when its key is not seven blanks and its trimmed key
                    ' is not STOCK.
                    If Mid(w_bkord(i), 1, 7) <> Space(7) And Trim(w_bkord(i)) <> "STOCK" Then
                        sx_Select(BatchRunner.ReportTertiaryTableArea)
                        ' A zero seek result means the key is absent; the message names the item
                        ' and the reference, and the loop goes on with the next slot.
                        If sx_Seek(Mid(w_bkord(i), 1, 7)) = 0 Then
                            MsgBoxOverrides.MsgBox("Magazzino " & AmountFormatter.NormalizeText(codart) & " Riferimento " & w_bkord(i) & " non trovato in sede di ricalcolo giacenza articolo", vbCritical, strBoxTitle)
                        Else
                            ' Additive mode: marker gc_done adds the amount to ordini_qtaissued
                            ' and any other marker adds it to ordini_qtanonass, so the two totals
                            ' grow independently.
                            If work_vgl = VglOption1 Then

                                w_appo_nettoorder = sx_GetDouble(ordini_qtaissued)
                                w_qtaass = sx_GetDouble(ordini_qtanonass)

                                If Mid(w_ident(i), 1, 1) = gc_done Then
                                    w_appo_nettoorder = w_appo_nettoorder + w_totqta(i)
                                Else
                                    w_qtaass = w_qtaass + w_totqta(i)
                                End If
                                sx_PutDouble(ordini_qtaissued, w_appo_nettoorder)
                                sx_PutDouble(ordini_qtanonass, w_qtaass)

                                sx_Commit()

                            Else

                                ' Netting with marker gc_done: the amount joins the issued side
                                ' and is offset against ordini_qtanonass, so the larger side keeps
                                ' the difference and the other becomes zero. Example: issued 5,
                                ' nonass 3, amount 4 gives 9 against 3, so issued becomes 6 and
                                ' nonass 0.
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
                                    sx_Commit()
                                Else
                                    ' With any other marker the roles swap, so the amount joins
                                    ' ordini_qtanonass and is offset against ordini_qtaissued.
                                    ' Example: issued 2, nonass 1, amount 4 gives 5 against 2, so
                                    ' issued becomes 0 and nonass 3. A tie leaves both at zero.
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
                                    sx_Commit()
                                End If
                            End If
                        End If
                    End If
                Next
                ' After the slots, the header reference is posted under the same mode rules, using
                ' its own marker and amount.
                If Mid(appo_numericz, 1, 7) <> Space(7) Then
                    sx_Select(BatchRunner.ReportTertiaryTableArea)
                    If sx_Seek(Mid(appo_numericz, 1, 7)) = 0 Then
                        MsgBoxOverrides.MsgBox("Magazzino " & AmountFormatter.NormalizeText(codart) & " Riferimento " & appo_numericz & " non trovato in sede di ricalcolo giacenza articolo", vbCritical, strBoxTitle)
                    Else
                        If work_vgl = VglOption1 Then
                            w_appo_nettoorder = sx_GetDouble(ordini_qtaissued)
                            w_qtaass = sx_GetDouble(ordini_qtanonass)

                            If Mid(appo_neg, 1, 1) = gc_done Then
                                w_appo_nettoorder = w_appo_nettoorder + appo_nettoorder
                            Else
                                w_qtaass = w_qtaass + appo_nettoorder
                            End If
                            sx_PutDouble(ordini_qtaissued, w_appo_nettoorder)
                            sx_PutDouble(ordini_qtanonass, w_qtaass)
                            sx_Commit()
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
                                sx_Commit()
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
                                sx_Commit()
                            End If
                        End If
                    End If
                End If
            End If
            ' Reselects the output area, because the postings left the tertiary area selected, and
            ' then advances to the next row.
            sx_Select(BatchRunner.ReportOutputTextArea)
            sx_Skip(1)
            If sx_Eof() Then Exit While
        End While
        ' Closes both areas explicitly and then any that remain open.
        sx_Select(BatchRunner.ReportOutputTextArea)
        sx_Close()
        sx_Select(BatchRunner.ReportTertiaryTableArea)
        sx_Close()
        sx_CloseAll()
    End Sub
End Module
End Namespace
