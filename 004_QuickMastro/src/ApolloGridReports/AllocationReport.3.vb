' Builds a pro-rata summary block in a grid and returns three amounts through ByRef parameters,
' following one of two paths chosen by AppState.IsReportLocked. In the locked path, a percentage
' read from record 1 or record 2 splits the sum of matching IngCod amounts into a net part and a
' rate part, and only the rate part is returned. In the other path, IngCod amounts are grouped by
' a numeric key taken from each code. A balance is then spread across the groups in proportion to
' their totals, and each share is split using its key as a percentage. Each ordinary period writes
' its totals to its own record and a carry to the following record, which is where the next
' period's run reads its opening amount, so that amount depends on the previous period having been
' run; period 13 writes nothing and reads back the stored values instead.
Imports SessionState
Imports Data
Imports AmountTools
Imports Calculations
Imports Resources2
Imports Apollo.ApolloAPI

Namespace ApolloGridReports
Partial Module AllocationReport

    ''' <summary>
    ''' Periods(i, 1), EndCod(i, 1) and IngCod(i) are read for i from 1 to 100, so all three must
    ''' accept those indexes. EsercizioPrecluso, ResAmm and ResAmmExercice are reset first and then
    ''' set on whichever path runs. Rows are appended to Res_Flexgrid after whatever it already
    ''' holds.
    ''' </summary>
    Public Sub BuildProrataSummary(ByVal Periodo As String, ByVal IngDate As String, ByVal EndDate As String, ByVal IngCod As Object, ByVal EndCod As Object, ByVal Periods As Object, ByRef Res_Flexgrid As UC_FLEXGRID.UC_DataGridView, ByRef EsercizioPrecluso As Decimal, ByRef ResAmm As Decimal, ByRef ResAmmExercice As Decimal)
        EsercizioPrecluso = 0
        Dim pos As Integer
        Dim TotaleRicavi As Decimal
        Dim IvaEsigAnno1 As Decimal
        Dim IvaEsigAnno2 As Decimal
        Dim IvaEsigAnno3 As Decimal
        Dim Valore As Integer
        Dim MostraDettaglio As Boolean
        Dim TipoOperazione As String
        Dim Riga As String
        Dim ripeto_operaz_infrann_partikor As Integer
        Dim Descrizione As String
        Dim Controppartita As String
        Dim POsizione As Integer
        Dim Spazio_3chres As String
        Dim spaziuso As String
        Dim Colonna4 As String
        Dim Accept_esercizio As Boolean
        Dim STORNO_PARTITA_INEX(0 To 12) As Decimal
        Dim STORNO_PARTITA_ENTRATA(0 To 12) As Decimal
        Dim TOT_STORNO_PARTITA_ENTRATA As Decimal
        Dim TOT_STORNO_PARTITA_INEX As Decimal
        Dim array_Val_deprec_CONTI_dati(0 To 100, 0 To 2) As Decimal
        Dim TOT_STORNO_PARTITA As Decimal
        Dim Ist_prior_ordine As Decimal
        Dim Ist_prior_abituale As Decimal
        Dim TOT_RES_DEPREX As Decimal
        Dim matrix_intermedia(0 To 100, 0 To 3) As Decimal
        Dim matrix_assoluto(0 To 100) As Decimal
        Dim matrix_Abituale(0 To 100) As Decimal
        EsercizioPrecluso = 0
        ResAmm = 0
        ResAmmExercice = 0
        Dim DataIng As Date
        Dim EndIng As Date
        ' Locked path: nothing is written back. The rate and reference date come from the first
        ' two records, and the result is shown as a short block of rows.
        If AppState.IsReportLocked = True Then
            BatchRunner.RunUnorderedBatch("", True)
            sx_Go(1)
            Dim perdidkor As Decimal
            ' Val returns 0 for a blank or non-numeric field, so a missing rate leaves the whole
            ' sum as net and the deducted part as 0.
            perdidkor = CDec(Val(sx_GetString(StringTable.GetString2(425636)).Trim))
            Dim DataPeriodo As String
            DataPeriodo = sx_GetString(StringTable.GetString2(425660)).Trim
            ' An empty reference date falls back to AppState.CurrencySymbol, which the other path
            ' also parses as a date.
            If DataPeriodo = "" Then
                DataPeriodo = AppState.CurrencySymbol
            End If
            sx_Go(2)
            Dim perdidkorPrecProvv As Decimal
            ' The same field on record 2 gives an alternative rate, used instead when the date
            ' test below flags 1.
            perdidkorPrecProvv = CDec(Val(sx_GetString(StringTable.GetString2(425636)).Trim))
            sx_Close()
            Dim Conto_esercizio As Integer
            Conto_esercizio = 0
            Accept_esercizio = False
            ' IsSecondDateEarlier reports through its third argument, and the code treats 1 as its
            ' true outcome; this is why the flag is reset to 0 before each call.
            Call DateChecks.IsSecondDateEarlier(IngDate, DataPeriodo, Conto_esercizio)
            Dim DATA_viva_tricky As Integer
            ' The number at characters 4–5 of each date string is compared, so all three strings
            ' are expected in the same fixed-width layout.
            DATA_viva_tricky = CInt(Val(Mid(DataPeriodo, 4, 2)))
            If Conto_esercizio = 1 And DATA_viva_tricky >= Val(Mid(IngDate, 4, 2)) And DATA_viva_tricky <= Val(Mid(EndDate, 4, 2)) Then Accept_esercizio = True
            Conto_esercizio = 0
            Call DateChecks.IsSecondDateEarlier(IngDate, DataPeriodo, Conto_esercizio)
            If Conto_esercizio = 1 Then perdidkor = perdidkorPrecProvv
            Dim perdidkorPrec As Decimal

            Dim perperDeduc As Decimal
            Dim sommatoria_quote As Decimal
            perdidkorPrec = 0
            perperDeduc = 0
            sommatoria_quote = 0
            ' Each code is padded with five spaces before its first five characters are taken, so
            ' a short code still yields five characters, trailing spaces included, for an exact
            ' compare.
            For ripeto_operaz_infrann_partikor = 1 To 100
                If Mid(IngCod(ripeto_operaz_infrann_partikor) + Space(5), 1, 5) = StringTable.GetString2(395838) Then perdidkorPrec = perdidkorPrec + Periods(ripeto_operaz_infrann_partikor, 1)
            Next
            ' The sum is treated as gross of the rate. For example, with perdidkorPrec 122 and
            ' perdidkor 22, sommatoria_quote is 122 / 1.22 = 100.00 and perperDeduc is 22.00.
            sommatoria_quote = Math.Round(perdidkorPrec / (1 + (perdidkor / 100)), 2)
            perperDeduc = Math.Round(perdidkorPrec - sommatoria_quote, 2)
            Res_Flexgrid.AddItem(StringTable.GetString2(480), -1)
            Spazio_3chres = StringTable.GetString2(1205652)
            Res_Flexgrid.AddItem(StringTable.GetString2(480), -1)
            ' Header row of the block; its cells from column 2 to 5 are then left-aligned.
            pos = Res_Flexgrid.AddItem(StringTable.GetString2(386766) & Spazio_3chres & StringTable.GetString2(11550) & Spazio_3chres & StringTable.GetString2(11550) & Spazio_3chres & StringTable.GetString2(11550) & Spazio_3chres, -1)
            Call AppHelpers.StyleGridCells(Res_Flexgrid, pos, 2, pos, 5, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
            spaziuso = Space(15)
            ' The rate is shown with the shared number format plus a suffix string, after the
            ' repeated description and ahead of the EndDate text.
            spaziuso = (perdidkor.ToString(StringTable.GetString2(1490)) & StringTable.GetString2(118050))
            Descrizione = StringTable.GetString2(1205772)
            Controppartita = StringTable.GetString2(1205820) & EndDate
            pos = Res_Flexgrid.AddItem(Descrizione & StringTable.GetString2(11550) & Descrizione & StringTable.GetString2(11550) & spaziuso & StringTable.GetString2(386766) & Controppartita & StringTable.GetString2(11550) & Controppartita & StringTable.GetString2(11550), -1)
            Call AppHelpers.StyleGridCells(Res_Flexgrid, pos, 0, pos, 1, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
            Res_Flexgrid.AddItem(StringTable.GetString2(480), -1)
            Controppartita = ""
            Descrizione = StringTable.GetString2(1205862)
            spaziuso = perdidkorPrec.ToString(StringTable.GetString2(1490))
            pos = Res_Flexgrid.AddItem(Descrizione & StringTable.GetString2(11550) & Descrizione & StringTable.GetString2(11550) & Descrizione & StringTable.GetString2(11550) & spaziuso & StringTable.GetString2(11550) & Controppartita & StringTable.GetString2(11550), -1)
            Call AppHelpers.StyleGridCells(Res_Flexgrid, pos, 0, pos, 2, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
            Controppartita = ""
            Descrizione = StringTable.GetString2(1205908) & perdidkor.ToString(StringTable.GetString2(1490)) & StringTable.GetString2(118050)
            ' The deducted part is shown negated, as a subtraction from the sum on the row above,
            ' and the same positive value is returned in EsercizioPrecluso.
            spaziuso = (perperDeduc * -1).ToString(StringTable.GetString2(1490))
            pos = Res_Flexgrid.AddItem(Descrizione & StringTable.GetString2(11550) & Descrizione & StringTable.GetString2(11550) & Descrizione & StringTable.GetString2(11550) & spaziuso & StringTable.GetString2(11550) & Controppartita & StringTable.GetString2(11550), -1)
            Call AppHelpers.StyleGridCells(Res_Flexgrid, pos, 0, pos, 2, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
            Res_Flexgrid.AddItem(StringTable.GetString2(480), -1)
            EsercizioPrecluso = perperDeduc
        Else
            ' The reference date is read and tested as above, to choose the record devolut is
            ' read from.
            BatchRunner.RunUnorderedBatch("", True)
            sx_Go(1)
            Dim DataRiferimento As String = sx_GetString(StringTable.GetString2(425660)).Trim
            If DataRiferimento = "" Then DataRiferimento = AppState.CurrencySymbol
            sx_Close()
            Dim Conto_riferimento As Integer = 0
            Call DateChecks.IsSecondDateEarlier(IngDate, DataRiferimento, Conto_riferimento)
            ' Same characters 4–5 test as the locked path, made directly on DataRiferimento;
            ' Accept_esercizio is False from its declaration unless this sets it.
            If Conto_riferimento = 1 And Val(Mid(DataRiferimento, 4, 2)) >= Val(Mid(IngDate, 4, 2)) And Val(Mid(DataRiferimento, 4, 2)) <= Val(Mid(EndDate, 4, 2)) Then Accept_esercizio = True
            ' Characters 7–10 of CurrencyCode are kept. The last two of them, together with
            ' UnitOfMeasure, decide which table is opened.
            TipoOperazione = Mid(AppState.CurrencyCode, 7, 4)
            If AppState.UnitOfMeasure = StringTable.GetString2(360) Or Mid(TipoOperazione, 3, 2) <> AppState.ClientNote Then
                ' The file name is built from client fields plus those two characters. The handle
                ' from TryOpenUniqueFile is kept in BatchRunner.LastIndexFourth, which every later
                ' sx_Select in this path returns to.
                Riga = AppState.ClientCode + AppState.ClientRegion + AppState.SpacerTwenty + AppState.FormNoteText + Mid(TipoOperazione, 3, 2)
                BatchRunner.LastIndexFourth = CShort(BatchRunner.TryOpenUniqueFile(Riga, StringTable.GetString2(70), StringTable.GetString2(396)))
            Else
                BatchRunner.OpenReportCodeColumnTable(StringTable.GetString2(70), True)
            End If
            sx_Select(BatchRunner.LastIndexFourth)
            ' Period 13 starts on record 3 under that periodicity and on record 1 otherwise;
            ' ordinary periods start on their own record number.
            If Val(Periodo) = 13 Then
                If AppState.VatPeriodicity = StringTable.GetString2(16802) Then
                    sx_Go(3)
                Else
                    sx_Go(1)
                End If
            Else
                sx_Go(Val(Periodo))
            End If
            ' Positions the record that devolut is read from. With Accept_esercizio True this is
            ' the record one period ahead: 3 ahead for the periodicity above, or record 13 after
            ' period 12, and record 14 for period 13. Otherwise it is the record chosen above,
            ' where the previous period's run wrote its carry.
            If Accept_esercizio = True Then
                If Val(Periodo) = 13 Then
                    sx_Go(14)
                ElseIf Val(Periodo) = 12 Or Val(Periodo) = 13 Then
                    sx_Go(13)
                Else
                    If AppState.VatPeriodicity = StringTable.GetString2(16802) Then
                        sx_Go(Val(Periodo) + 3)
                    Else
                        sx_Go(Val(Periodo) + 1)
                    End If
                End If
            End If
            Dim devolut As Decimal
            Dim perdiDEDUCI As Decimal
            Dim ripeto_operaz_infrann As Integer
            ' Opening amount for the period, taken from whichever record is current after the
            ' moves above.
            devolut = sx_GetDouble(StringTable.GetString2(270498))
            perdiDEDUCI = 0
            TOT_STORNO_PARTITA_ENTRATA = 0
            TOT_STORNO_PARTITA_INEX = 0
            ripeto_operaz_infrann = 1
            ' Step between stored period records: 3 under that periodicity, otherwise 1.
            If AppState.VatPeriodicity = StringTable.GetString2(16802) Then ripeto_operaz_infrann = 3
            sx_Select(BatchRunner.LastIndexFourth)
            For ripeto_operaz_infrann_partikor = 1 To 12
                STORNO_PARTITA_INEX(ripeto_operaz_infrann_partikor) = 0
                STORNO_PARTITA_ENTRATA(ripeto_operaz_infrann_partikor) = 0
            Next
            If Val(Periodo) = 13 Then
                ' Period 13 walks the stored period records: 1 to 12 with step 1, or 3, 6, 9 and
                ' 12 with step 3. It sums the two fields that ordinary periods write (the grouped
                ' total and totrimestre), and adds a third field only where it is positive.
                For ripeto_operaz_infrann_partikor = 1 To CInt(12 / ripeto_operaz_infrann)
                    POsizione = ripeto_operaz_infrann_partikor * ripeto_operaz_infrann
                    If POsizione < Val(Periodo) Then
                        sx_Go(POsizione)
                        IvaEsigAnno1 = sx_GetDouble(StringTable.GetString2(1205948))
                        IvaEsigAnno2 = sx_GetDouble(StringTable.GetString2(1205970))
                        IvaEsigAnno3 = sx_GetDouble(StringTable.GetString2(1205992))
                        TotaleRicavi = sx_GetDouble(StringTable.GetString2(1206012))
                        TOT_STORNO_PARTITA_INEX = TOT_STORNO_PARTITA_INEX + TotaleRicavi
                        TOT_STORNO_PARTITA_ENTRATA = TOT_STORNO_PARTITA_ENTRATA + IvaEsigAnno3
                        If IvaEsigAnno2 > 0 Then
                            perdiDEDUCI = perdiDEDUCI + IvaEsigAnno2
                        End If
                    End If
                Next
            End If
            Ist_prior_abituale = 0
            Dim ripeto_operaz_infrann_serdep As Integer
            ' Column 1 holds a group key and column 2 its running total; a key of 0 marks the
            ' first free slot.
            For ripeto_operaz_infrann_serdep = 1 To 100
                array_Val_deprec_CONTI_dati(ripeto_operaz_infrann_serdep, 1) = 0
                array_Val_deprec_CONTI_dati(ripeto_operaz_infrann_serdep, 2) = 0
            Next
            Dim totrimestre As Decimal
            Dim ris_INVIALTERZA As Decimal
            TOT_STORNO_PARTITA = 0
            totrimestre = 0
            TOT_RES_DEPREX = 0
            For ripeto_operaz_infrann_partikor = 1 To 100
                ' Only codes whose first two characters match one constant, and whose first three
                ' do not match another, are grouped.
                If Mid(IngCod(ripeto_operaz_infrann_partikor) + Space(2), 1, 2) = StringTable.GetString2(31918) And Mid(IngCod(ripeto_operaz_infrann_partikor) + Space(3), 1, 3) <> StringTable.GetString2(386978) Then
                    ' The key is the number at characters 3–7 of the code. Val skips spaces, so a
                    ' slice reading 22 followed by padding gives 22.
                    Valore = CInt(Val(Mid(IngCod(ripeto_operaz_infrann_partikor) + Space(7), 3, 5)))
                    ' Linear search: the first free slot takes the key and the first matching slot
                    ' takes the amount, so keys keep their order of first appearance and at most
                    ' 100 distinct keys are held. An amount whose key finds no slot is left out of
                    ' both totals.
                    For ripeto_operaz_infrann_serdep = 1 To 100
                        If array_Val_deprec_CONTI_dati(ripeto_operaz_infrann_serdep, 1) = 0 Then array_Val_deprec_CONTI_dati(ripeto_operaz_infrann_serdep, 1) = Valore
                        If array_Val_deprec_CONTI_dati(ripeto_operaz_infrann_serdep, 1) = Valore Then
                            ' Each amount is rounded to two decimals before it is added, so the
                            ' group totals and TOT_STORNO_PARTITA sum the same rounded values.
                            array_Val_deprec_CONTI_dati(ripeto_operaz_infrann_serdep, 2) = array_Val_deprec_CONTI_dati(ripeto_operaz_infrann_serdep, 2) + Math.Round(Periods(ripeto_operaz_infrann_partikor, 1), 2)
                            TOT_STORNO_PARTITA = TOT_STORNO_PARTITA + Math.Round(Periods(ripeto_operaz_infrann_partikor, 1), 2)
                            Exit For
                        End If
                    Next
                End If
                ' Codes starting with a four-character constant add their EndCod amount to
                ' totrimestre.
                If Mid(IngCod(ripeto_operaz_infrann_partikor) + Space(4), 1, 4) = StringTable.GetString2(1206032) Then
                    totrimestre = totrimestre + Math.Round(EndCod(ripeto_operaz_infrann_partikor, 1), 2)
                End If
            Next
            ' Balance to apportion: the grouped total less totrimestre and the opening amount. For
            ' example, 1,220.00 grouped, 500.00 in totrimestre and 100.00 carried in give 620.00.
            Ist_prior_ordine = TOT_STORNO_PARTITA - (totrimestre + devolut)
            For ripeto_operaz_infrann_serdep = 1 To 100
                If array_Val_deprec_CONTI_dati(ripeto_operaz_infrann_serdep, 1) = 0 Then Exit For
                matrix_intermedia(ripeto_operaz_infrann_serdep, 2) = 0
                matrix_intermedia(ripeto_operaz_infrann_serdep, 1) = 0
                ' With no grouped total the shares cannot be computed, so each group stays at zero
                ' and both accumulated totals stay 0.
                If TOT_STORNO_PARTITA <> 0 Then
                    ' Each group's share of the balance is split using its key as a percentage,
                    ' treating the share as gross. One group with key 22 holding all 1,220.00 gets
                    ' share 1 and 620.00; its net part is 620 / 1.22 = 508.20 after rounding, and
                    ' matrix_assoluto gets the remaining 111.80. Only the net is rounded, so net
                    ' plus rate part equals the group's allocation.
                    matrix_intermedia(ripeto_operaz_infrann_serdep, 1) = array_Val_deprec_CONTI_dati(ripeto_operaz_infrann_serdep, 2) / TOT_STORNO_PARTITA
                    matrix_intermedia(ripeto_operaz_infrann_serdep, 2) = matrix_intermedia(ripeto_operaz_infrann_serdep, 1) * Ist_prior_ordine
                    matrix_Abituale(ripeto_operaz_infrann_serdep) = matrix_intermedia(ripeto_operaz_infrann_serdep, 2) / (1 + (array_Val_deprec_CONTI_dati(ripeto_operaz_infrann_serdep, 1) / 100))
                    matrix_Abituale(ripeto_operaz_infrann_serdep) = Math.Round(matrix_Abituale(ripeto_operaz_infrann_serdep), 2)
                    matrix_assoluto(ripeto_operaz_infrann_serdep) = matrix_intermedia(ripeto_operaz_infrann_serdep, 2) - matrix_Abituale(ripeto_operaz_infrann_serdep)
                    Ist_prior_abituale = Ist_prior_abituale + matrix_assoluto(ripeto_operaz_infrann_serdep)
                    TOT_RES_DEPREX = TOT_RES_DEPREX + matrix_Abituale(ripeto_operaz_infrann_serdep)
                End If
            Next
            ' A positive balance returns the summed rate parts and carries nothing. A zero or
            ' negative balance is carried forward as a positive amount (−150.00 carries 150.00),
            ' and EsercizioPrecluso stays 0.
            If Ist_prior_ordine > 0 Then
                EsercizioPrecluso = Ist_prior_abituale
                ris_INVIALTERZA = 0
            Else
                ris_INVIALTERZA = Ist_prior_ordine * -1
            End If
            ' The opening amount is replaced by AppState.CreditLimit only after the balance has
            ' been computed, so the replacement changes only the displayed opening row.
            DataIng = AppHelpers.ParseDate(EndDate, False)
            EndIng = AppHelpers.ParseDate(AppState.CurrencySymbol, False)
            If AppState.IsPrepaid = True Then
                If DataIng = EndIng Then
                    devolut = AppState.CreditLimit
                End If
            End If
            ' When EndDate falls before the date in AppState.CurrencySymbol, the carry just
            ' computed is stored in AppState.CreditLimit, which is the value the equal-date case
            ' above reads back.
            If AppState.IsPrepaid = True Then
                DataIng = AppHelpers.ParseDate(EndDate, False)
                EndIng = AppHelpers.ParseDate(AppState.CurrencySymbol, False)
                If DataIng < EndIng Then
                    AppState.CreditLimit = ris_INVIALTERZA
                End If
            End If
            ' Ordinary periods save their totals on their own record and commit before moving on,
            ' so the period-13 pass and the next period's run can find them.
            If Val(Periodo) <> 13 Then
                sx_Select(BatchRunner.LastIndexFourth)
                sx_Go(Val(Periodo))
                ' Two other fields of the period record are cleared each time a period is saved.
                sx_PutDouble(StringTable.GetString2(1206044), 0)
                sx_PutDouble(StringTable.GetString2(1205992), TOT_STORNO_PARTITA)
                sx_PutDouble(StringTable.GetString2(1206012), totrimestre)
                sx_PutDouble(StringTable.GetString2(787974), Ist_prior_abituale)
                sx_PutDouble(StringTable.GetString2(1206064), TOT_RES_DEPREX)
                sx_PutDouble(StringTable.GetString2(1206086), 0)
                sx_Commit()
                ' The carry goes to the next stored period record: period 12 moves to record 13
                ' under either periodicity, and other periods move 3 ahead under that periodicity
                ' or 1 ahead otherwise. It is written to the same field the opening amount is read
                ' from.
                If AppState.VatPeriodicity = StringTable.GetString2(16802) Then
                    If Val(Periodo) = 12 Then
                        sx_Go(13)
                    Else
                        sx_Go(Val(Periodo) + 3)
                    End If
                Else
                    sx_Go(Val(Periodo) + 1)
                End If
                sx_PutDouble(StringTable.GetString2(270498), ris_INVIALTERZA)
                sx_Commit()
            Else
                ' Period 13 writes nothing. The carry shown is the one stored on record 13, and a
                ' positive sum of the third field from the period records replaces the returned
                ' amount.
                sx_Go(13)
                ris_INVIALTERZA = sx_GetDouble(StringTable.GetString2(270498))
                If perdiDEDUCI > 0 Then
                    EsercizioPrecluso = perdiDEDUCI
                End If
            End If
            ' All tables are closed before the grid is filled, so the rows below use only values
            ' already held in locals.
            sx_CloseAll()
            ' Both totals are set only on this path; the locked path leaves them at 0.
            ResAmm = TOT_STORNO_PARTITA
            ResAmmExercice = totrimestre
            Res_Flexgrid.AddItem(StringTable.GetString2(480), -1)
            Spazio_3chres = StringTable.GetString2(1206108)
            Res_Flexgrid.AddItem(StringTable.GetString2(480), -1)
            pos = Res_Flexgrid.AddItem(StringTable.GetString2(11550) & Spazio_3chres & StringTable.GetString2(11550) & Spazio_3chres & StringTable.GetString2(11550) & Spazio_3chres & StringTable.GetString2(11550) & Spazio_3chres & StringTable.GetString2(11550) & Spazio_3chres, -1)
            Call AppHelpers.StyleGridCells(Res_Flexgrid, pos, 1, pos, 5, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
            Controppartita = ""
            Descrizione = StringTable.GetString2(1206220)
            ' Opening amount row, reflecting any CreditLimit replacement.
            spaziuso = devolut.ToString(StringTable.GetString2(1490))
            pos = Res_Flexgrid.AddItem(Descrizione & StringTable.GetString2(11550) & Descrizione & StringTable.GetString2(11550) & Descrizione & StringTable.GetString2(11550) & spaziuso & StringTable.GetString2(11550) & Controppartita & StringTable.GetString2(11550), -1)
            Call AppHelpers.StyleGridCells(Res_Flexgrid, pos, 0, pos, 2, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
            Controppartita = ""
            Descrizione = StringTable.GetString2(1206268)
            ' The grouped total is shown negated, followed by totrimestre and the resulting
            ' balance.
            spaziuso = (TOT_STORNO_PARTITA * -1).ToString(StringTable.GetString2(1490))
            pos = Res_Flexgrid.AddItem(Descrizione & StringTable.GetString2(11550) & Descrizione & StringTable.GetString2(11550) & Descrizione & StringTable.GetString2(11550) & spaziuso & StringTable.GetString2(11550) & Controppartita & StringTable.GetString2(11550), -1)
            Call AppHelpers.StyleGridCells(Res_Flexgrid, pos, 0, pos, 2, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
            Controppartita = ""
            Descrizione = StringTable.GetString2(1206320)
            spaziuso = totrimestre.ToString(StringTable.GetString2(1490))
            pos = Res_Flexgrid.AddItem(Descrizione & StringTable.GetString2(11550) & Descrizione & StringTable.GetString2(11550) & Descrizione & StringTable.GetString2(11550) & spaziuso & StringTable.GetString2(11550) & Controppartita & StringTable.GetString2(11550), -1)
            Call AppHelpers.StyleGridCells(Res_Flexgrid, pos, 0, pos, 2, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
            Controppartita = ""
            Descrizione = StringTable.GetString2(1206374)
            spaziuso = Ist_prior_ordine.ToString(StringTable.GetString2(1490))
            pos = Res_Flexgrid.AddItem(Descrizione & StringTable.GetString2(11550) & Descrizione & StringTable.GetString2(11550) & Descrizione & StringTable.GetString2(11550) & spaziuso & StringTable.GetString2(11550) & Controppartita & StringTable.GetString2(11550), -1)
            Call AppHelpers.StyleGridCells(Res_Flexgrid, pos, 0, pos, 2, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
            MostraDettaglio = True
            ' The per-key breakdown appears only for ordinary periods with a positive balance.
            If Val(Periodo) = 13 Then
                MostraDettaglio = False
            End If
            If Ist_prior_ordine > 0 And MostraDettaglio = True Then
                Res_Flexgrid.AddItem(StringTable.GetString2(480), -1)
                Controppartita = ""
                Descrizione = StringTable.GetString2(1206414)
                spaziuso = StringTable.GetString2(1206490)
                pos = Res_Flexgrid.AddItem(Descrizione & StringTable.GetString2(11550) & Descrizione & StringTable.GetString2(11550) & Descrizione & StringTable.GetString2(11550) & spaziuso & StringTable.GetString2(11550) & Controppartita & StringTable.GetString2(11550), -1)
                Call AppHelpers.StyleGridCells(Res_Flexgrid, pos, 0, pos, 2, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
                ' One row per key, showing its rate part negated next to a description that
                ' includes the key. Like the calculation loop, it stops at the first empty slot.
                For ripeto_operaz_infrann_serdep = 1 To 100
                    If array_Val_deprec_CONTI_dati(ripeto_operaz_infrann_serdep, 1) = 0 Then Exit For
                    matrix_intermedia(ripeto_operaz_infrann_serdep, 2) = 0
                    matrix_intermedia(ripeto_operaz_infrann_serdep, 1) = 0
                    If TOT_STORNO_PARTITA <> 0 Then
                        spaziuso = (matrix_assoluto(ripeto_operaz_infrann_serdep) * -1).ToString(StringTable.GetString2(1490))
                        Controppartita = ""
                        Descrizione = StringTable.GetString2(1206532) & array_Val_deprec_CONTI_dati(ripeto_operaz_infrann_serdep, 1) & StringTable.GetString2(118050)
                        pos = Res_Flexgrid.AddItem(Descrizione & StringTable.GetString2(11550) & Descrizione & StringTable.GetString2(11550) & Descrizione & StringTable.GetString2(11550) & spaziuso & StringTable.GetString2(11550) & Controppartita & StringTable.GetString2(11550), -1)
                        Call AppHelpers.StyleGridCells(Res_Flexgrid, pos, 0, pos, 2, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
                    End If
                Next
                Controppartita = ""
                Descrizione = StringTable.GetString2(1206544)
                spaziuso = StringTable.GetString2(1206490)
                pos = Res_Flexgrid.AddItem(Descrizione & StringTable.GetString2(11550) & Descrizione & StringTable.GetString2(11550) & Descrizione & StringTable.GetString2(11550) & spaziuso & StringTable.GetString2(11550) & Controppartita & StringTable.GetString2(11550), -1)
                Call AppHelpers.StyleGridCells(Res_Flexgrid, pos, 0, pos, 2, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
                ' Total of the per-key rate parts, negated.
                spaziuso = (Ist_prior_abituale * -1).ToString(StringTable.GetString2(1490))
                Controppartita = ""
                Descrizione = StringTable.GetString2(1206618)
                pos = Res_Flexgrid.AddItem(Descrizione & StringTable.GetString2(11550) & Descrizione & StringTable.GetString2(11550) & Descrizione & StringTable.GetString2(11550) & spaziuso & StringTable.GetString2(11550) & Controppartita & StringTable.GetString2(11550), -1)
                Call AppHelpers.StyleGridCells(Res_Flexgrid, pos, 0, pos, 2, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
            End If
            ' Colonna4 is a blank cell that pushes the carry amount one column to the right of the
            ' other amounts.
            spaziuso = Space(15)
            Colonna4 = Space(15)
            Descrizione = StringTable.GetString2(480)
            Controppartita = StringTable.GetString2(480)
            ' A carry row is added only when there is something to carry; for period 13 it shows
            ' the value read from record 13.
            If ris_INVIALTERZA <> 0 Then
                Descrizione = StringTable.GetString2(1206684)
                spaziuso = ris_INVIALTERZA.ToString(StringTable.GetString2(1490))
                pos = Res_Flexgrid.AddItem(Descrizione & StringTable.GetString2(11550) & Descrizione & StringTable.GetString2(11550) & Descrizione & StringTable.GetString2(11550) & Colonna4 & StringTable.GetString2(11550) & spaziuso & StringTable.GetString2(11550) & Controppartita & StringTable.GetString2(11550), -1)
                Call AppHelpers.StyleGridCells(Res_Flexgrid, pos, 0, pos, 2, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
            End If
        End If
    End Sub
End Module
End Namespace
