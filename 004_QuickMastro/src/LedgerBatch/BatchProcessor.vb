' Rolls the rows of source documents up into one summary row per seven-character key, then can
' print those summary rows as a paged listing. ProcessBatch drives the work. It empties the
' summary table and runs passes 16 to 19 and then 21 to 24, each opened through
' ModeRouter.ApplyMode. For each document it decodes fixed-position text fields, nets up to nine
' rows into per-document totals, finds or appends the summary row for the key and adds those
' totals into it. Every Apollo sx_ call acts on the currently selected work area, so the code
' reselects an area before each group of reads or writes. WriteReportSection prints the five-line
' page header and advances the caller's line counter, which ProcessBatch uses to place page
' breaks.
Imports Apollo

Namespace LedgerBatch
    Module BatchProcessor
        ''' <summary>
        ''' pred comes back as 0 when the batch completes, when ApplyMode answers 3, or when the
        ''' listing prompt is cancelled. It comes back as -1 when a key cannot be resolved or the
        ''' user cancels a lookup or validation prompt. tipo 1 turns on the per-row warnings and the
        ''' Frec validation prompt. tipo 2 prints the listing after the totals are built. Any other
        ''' value does neither.
        ''' </summary>
        Public Sub ProcessBatch(ByRef pred As Object, ByRef tipo As Object)
            pred = 0
            Dim ano1 As String
            Dim ind As Integer
            Dim appoNU, appoSL, r1, ason, INDIRIZZO, pagina, riga, NUMPAGG, appowd, avanza, OpIva, XERi, XELE, XERa, XEI, XEX, IncInt, erroreFrec, Frec, DESTINAZIONE, nomefile1, RigaOk, ult1, IncEx, totEs, totCo, Tsaldo, totDa, tiporigistro, AppoInt, tipoorganizz, lwc, annointtomic, numDoc, rec64, Lan64, lnum, tiporec64, codReg, dataDoc As Object
            Dim progressPrimaFase, seleziona, progAtt, ciclo, progrec, i As Integer
            Dim ult As String
            Dim CNTAN(9) As String
            Dim agg(9) As Object
            Dim NOME(9), rec(9) As String
            Dim ivpa(12), ivpi(12), iva(12) As Decimal
            Dim agg1(10) As String
            Dim ped(9), ped1(9) As String
            Dim CONT(9) As Decimal

            ' Element 0 of each array is not used here; rows are addressed 1 to 9 to match the
            ' digit suffix of the field names built below. Every element is reassigned in the
            ' per-row loop before it is read, so these fills only give the arrays a defined
            ' starting state.
            For i = 1 To 9
                CNTAN(i) = Space(3)
                NOME(i) = Space(14)
                rec(i) = Space(7)
                ped(i) = Resources2.StringTable.GetString2(64)
                CONT(i) = 0
                agg(i) = Space(9)
                ped1(i) = Resources2.StringTable.GetString2(360)
                agg1(i) = ""
            Next
            ' sx_Zap and sx_Pack act on whichever area OpenReportExtraColumnAHTable leaves selected. The
            ' totals further down are read from the summary rows and added to, so those rows must
            ' start empty or earlier runs would be counted again.
            Data.BatchRunner.RunOrderedPageBatch("", True)
            Data.BatchRunner.OpenReportExtraColumnAHTable(Resources2.StringTable.GetString2(70), True)
            ApolloAPI.sx_Zap()
            ApolloAPI.sx_Pack()
            ' The tertiary table stays open for both rounds, because both fallback name lookups
            ' below seek in it. It is closed only after the last pass.
            Data.BatchRunner.OpenReportTertiaryTable("", True)
            ' progrec selects the round. 16 runs passes 16 to 19; after that round it is set to 21
            ' for passes 21 to 24. No other value is ever assigned, so pass 20 is never run.
            progrec = 16
            Dim f As New ProgressDialogs.ProgressForm
            f.labeltop.Text = Resources2.StringTable.GetString2(1315722)
            f.Text = Resources2.StringTable.GetString2(1315824)
            f.ProgressBar.Value = 1
            ' The label shows the bar position as a whole percentage of Maximum, built the same
            ' way as the later updates.
            f.labelfondo.Text = Str(Int(f.ProgressBar.Value / f.ProgressBar.Maximum * 100)) + Resources2.StringTable.GetString2(118050)
            f.Show()
            f.Refresh()
' This label is re-entered exactly once, by the GoTo after the first round. Only the heading text
' differs between rounds. The summary table is not emptied again, so the second round adds onto
' the totals written by the first.
Riprova:
            If progrec = 16 Then
                f.labeltop.Text = Resources2.StringTable.GetString2(1179604)
                f.Show()
                f.Refresh()
            Else
                f.labeltop.Text = Resources2.StringTable.GetString2(1179682)
                f.Show()
                f.Refresh()
            End If
            For ciclo = 0 To 3
                progAtt = progrec + ciclo
                seleziona = 0
                ' seleziona is reset to 0 before each call and tested afterwards. A value of 3
                ' closes every area and the form and ends the batch without touching pred, which
                ' stays 0.
                ModeRouting.ModeRouter.ApplyMode(progAtt, seleziona, "")
                If seleziona = 3 Then
                    ApolloAPI.sx_CloseAll()
                    f.Close()
                    Exit Sub
                End If
                ' The document area is positioned at its first record. Its record count sets the
                ' 100 percent mark for this pass. An empty area is already at Eof, so the loop
                ' body, and the division by the count, never run.
                ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                ApolloAPI.sx_GoTop()
                'inizio progressbar
                Dim progressBarMaxForRecord As Integer = ApolloAPI.sx_RecCount()
                Dim currentRecordOrdinal As Integer = 0
                Dim precedingProgressBarProgress As Integer = 0

                ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                While Not ApolloAPI.sx_Eof()
                    Dim currentProgressBarProgress As Integer = currentRecordOrdinal
                    ' progressPrimaFase keeps its value from pass to pass, while
                    ' precedingProgressBarProgress restarts at 0 each pass. So the first record of
                    ' a later pass still redraws the bar back to 1 percent. On the very first pass
                    ' the bar is untouched until the third record. Example with 200 records:
                    ' ordinal 3 gives Int(1.5) = 1 and ordinal 50 gives 25. The form is redrawn
                    ' only when that integer changes.
                    If (currentProgressBarProgress > 1) Or (precedingProgressBarProgress <> progressPrimaFase) Then
                        progressPrimaFase = CType(Int(currentProgressBarProgress / progressBarMaxForRecord * 100), Integer)
                        ' The value is clamped to 1..100. Once updating starts the bar never shows
                        ' 0, and it never exceeds the Maximum of 100 set just below.
                        If progressPrimaFase = 0 Then
                            progressPrimaFase = 1
                        End If

                        If (progressPrimaFase > 100) Then
                            progressPrimaFase = 100
                        End If
                        If (progressPrimaFase <> precedingProgressBarProgress) Then
                            f.ProgressBar.Maximum = 100
                            f.ProgressBar.Value = progressPrimaFase
                            f.labelfondo.Text = Str(Int(f.ProgressBar.Value / f.ProgressBar.Maximum * 100)) + Resources2.StringTable.GetString2(118050)
                            precedingProgressBarProgress = progressPrimaFase
                            f.Show()
                            f.Refresh()
                        End If
                    End If
                    ' The ordinal is counted after the progress step, so the record being
                    ' processed is measured as the number of records already finished.
                    currentRecordOrdinal = currentRecordOrdinal + 1
                    ' The document area must be selected for these reads. The same area is
                    ' reselected before the skip at the end of each iteration.
                    ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                    dataDoc = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134866))
                    codReg = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134882))
                    tiporec64 = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(132866))
                    lnum = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(135036))
                    Lan64 = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(135022))
                    rec64 = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(135010))
                    ' numDoc is used only to name the document in warning and lookup messages.
                    numDoc = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(134854))

                    ' The first eight characters of dataDoc are rebuilt as pieces of 2, 2 and 4
                    ' characters, joined by the separator string. The array slot chosen further
                    ' down takes two characters from position 4 of this result.
                    annointtomic = Mid(dataDoc, 1, 2) + Resources2.StringTable.GetString2(666) + Mid(dataDoc, 3, 2) + Resources2.StringTable.GetString2(666) + Mid(dataDoc, 5, 4)
                    ' This is a fixed-layout field. Characters 1-7 are the summary key, 8-16 are a
                    ' nine-character encoded amount that Val turns into AppoInt, and 17 is a
                    ' single type character.
                    lwc = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(135150))
                    tipoorganizz = Mid(lwc, 1, 7)
                    AppoInt = Val(Formatting.AmountFormatter.DecodeAmountText(Mid(lwc, 8, 9)))
                    tiporigistro = Mid(lwc, 17, 1)
                    ' These are per-document accumulators, reset for each document. totDa nets
                    ' every row's amount by ped. Tsaldo nets the agg values of rows in the first
                    ' category. totEs, totCo and IncEx net the amounts of rows sorted by the first
                    ' character of agg1.
                    Tsaldo = 0
                    totDa = 0
                    totCo = 0
                    totEs = 0
                    IncEx = 0
                    For i = 1 To 9
                        ' Field names are a fixed prefix plus the row digit. Trim removes the
                        ' leading space that Str puts before positive numbers, so row 3 reads the
                        ' prefix followed directly by 3.
                        ult = Resources2.StringTable.GetString2(135162) + Trim(Str(i))
                        agg1(i) = ApolloAPI.sx_GetString(ult).Trim

                        ult1 = Resources2.StringTable.GetString2(134930) + Trim(Str(i))
                        ' Row layout: 1-7 rec, 8-16 the encoded amount CONT, 17-19 CNTAN, 20-28
                        ' agg, 29 ped1, 30 the sign selector ped, and 31-44 NOME.
                        lwc = ApolloAPI.sx_GetString(ult1)
                        rec(i) = Mid(lwc, 1, 7)
                        CONT(i) = Val(Formatting.AmountFormatter.DecodeAmountText(Mid(lwc, 8, 9)))
                        CNTAN(i) = Mid(lwc, 17, 3)
                        ' agg is decoded as an amount only when the row's agg1 code passes
                        ' IsValidNumericCode. Otherwise the nine raw characters are kept. This is
                        ' why agg is an Object and why every arithmetic use of it is guarded by
                        ' the TypeName test.
                        If AmountTools.AppHelpers.IsValidNumericCode(agg1(i)) Then
                            agg(i) = Formatting.AmountFormatter.DecodeAmountText(Mid(lwc, 20, 9))
                        Else
                            agg(i) = Mid(lwc, 20, 9)
                        End If
                        ped1(i) = Mid(lwc, 29, 1)
                        ped(i) = Mid(lwc, 30, 1)
                        ' Appending 14 spaces before cutting keeps NOME exactly 14 characters
                        ' long, even when lwc ends before position 44.
                        NOME(i) = Mid(lwc + Space(14), 31, 14)
                        ' progrec only ever holds 16 or 21, so this condition holds on both
                        ' rounds. Every row's CONT is negated, and so is agg whenever it passes
                        ' the TypeName test.
                        If (progrec >= 21) Or (progrec = 16) Then
                            CONT(i) = CONT(i) * -1
                            If TypeName(agg(i)) <> Resources2.StringTable.GetString2(736644) Then
                                agg(i) = agg(i) * -1
                            End If
                        End If
                        ' A row whose ped equals this string adds to the totals; any other ped
                        ' subtracts. Example with both agg1 codes blank and agg values passing the
                        ' TypeName test: row 1 matches, with CONT 100 and agg 22, and row 2 does
                        ' not, with CONT 30 and agg 5. After negation they are -100/-22 and
                        ' -30/-5. That gives totDa = -100 - (-30) = -70 and Tsaldo = -22 - (-5) =
                        ' -17.
                        If ped(i) = Resources2.StringTable.GetString2(64) Then
                            totDa = totDa + CONT(i)
                            ' A row goes to Tsaldo when agg1 starts with this code, reads as a
                            ' positive number, or has six blank leading characters. An empty agg1
                            ' therefore always lands here. Any other row is sorted by its first
                            ' character into totEs, totCo or IncEx.
                            If (Mid(agg1(i) + Space(1), 1, 1) = Resources2.StringTable.GetString2(342)) Or (Val(agg1(i)) > 0) Or (Mid(agg1(i) + Space(6), 1, 6) = Space(6)) Then
                                'Registro Costi
                                If TypeName(agg(i)) <> Resources2.StringTable.GetString2(736644) Then
                                    Tsaldo = Tsaldo + agg(i)
                                End If
                            Else
                                RigaOk = 0
                                If Mid(agg1(i) + Space(1), 1, 1) = Resources2.StringTable.GetString2(360) Then
                                    totEs = totEs + CONT(i)
                                    RigaOk = 1
                                End If
                                If Mid(agg1(i) + Space(1), 1, 1) = Resources2.StringTable.GetString2(330) Then
                                    totCo = totCo + CONT(i)
                                    RigaOk = 1
                                End If
                                If Mid(agg1(i) + Space(1), 1, 1) = Resources2.StringTable.GetString2(70) Then
                                    IncEx = IncEx + CONT(i)
                                    RigaOk = 1
                                End If
                                ' An unrecognised code is only reported, with the document number,
                                ' and only when tipo is 1. The row still counts in totDa, and
                                ' processing goes on.
                                If (RigaOk = 0) And (tipo = 1) Then
                                    QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(386254) + agg1(i) & Resources2.StringTable.GetString2(386988) + numDoc, MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                                End If
                            End If
                        Else
                            totDa = totDa - CONT(i)
                            ' The subtracting branch mirrors the one above, with two differences.
                            ' Its Tsaldo test compares the first four characters of agg1 instead
                            ' of one. Also, a row whose code starts with the character that
                            ' selected Tsaldo above is accepted here without changing any category
                            ' total.
                            If (Mid(agg1(i) + Space(4), 1, 4) = Resources2.StringTable.GetString2(1178644)) Or (Val(agg1(i)) > 0) Or (Mid(agg1(i) + Space(6), 1, 6) = Space(6)) Then
                                'Registro Costi
                                If TypeName(agg(i)) <> Resources2.StringTable.GetString2(736644) Then
                                    Tsaldo = Tsaldo - agg(i)
                                End If
                            Else
                                RigaOk = 0
                                If Mid(agg1(i) + Space(1), 1, 1) = Resources2.StringTable.GetString2(342) Then
                                    RigaOk = 1
                                End If
                                If Mid(agg1(i) + Space(1), 1, 1) = Resources2.StringTable.GetString2(360) Then
                                    totEs = totEs - CONT(i)
                                    RigaOk = 1
                                End If
                                If Mid(agg1(i) + Space(1), 1, 1) = Resources2.StringTable.GetString2(330) Then
                                    totCo = totCo - CONT(i)
                                    RigaOk = 1
                                End If
                                If Mid(agg1(i) + Space(1), 1, 1) = Resources2.StringTable.GetString2(70) Then
                                    IncEx = IncEx - CONT(i)
                                    RigaOk = 1
                                End If
                                If (RigaOk = 0) And (tipo = 1) Then
                                    QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(386254) + agg1(i) & Resources2.StringTable.GetString2(386988) + numDoc, MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                                End If
                            End If
                        End If
                    Next
                    ' The seek uses the summary area's active order. On a hit the record pointer
                    ' stays on the existing summary row, and the totals below are added to it.
                    ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAHArea)
                    ApolloAPI.sx_Seek(tipoorganizz)
                    If Not ApolloAPI.sx_Found() Then
                        ' Only pass 16 goes straight to ReportTertiaryTableArea. Every later pass first
                        ' tries SecondaryArea, and only falls back to ReportTertiaryTableArea after the
                        ' user confirms. On pass 16 a miss in ReportTertiaryTableArea ends the whole
                        ' batch with pred = -1.
                        If progAtt > 16 Then
                            ' Passes after 16 look the key up in the AJ area first. A hit there
                            ' supplies the name, destination and Frec written into the new summary
                            ' row.
                            ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAJArea)
                            ApolloAPI.sx_Seek(tipoorganizz)
                            If Not ApolloAPI.sx_Found() Then
                                ' On OK the name comes from the tertiary area, and destination and
                                ' Frec are blanked to widths of 11 and 16.
                                If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1178656) + tipoorganizz + Resources2.StringTable.GetString2(1178820) + numDoc, MsgBoxStyle.OkCancel, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                    ApolloAPI.sx_CloseAll()
                                    pred = -1
                                    f.Close()
                                    Exit Sub
                                Else
                                    ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                                    ApolloAPI.sx_Seek(tipoorganizz)

                                    nomefile1 = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(44606))
                                    DESTINAZIONE = Space(11)
                                    Frec = Space(16)
                                End If
                            Else
                                nomefile1 = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31548))
                                DESTINAZIONE = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31592))
                                Frec = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31600))
                            End If
                            ' Validation applies to either Frec value, including the blank
                            ' fallback. Any non-blank text returned by ValidateCode counts as an
                            ' error. Cancel aborts with pred -1; OK keeps the value and continues.
                            If tipo = 1 Then
                                erroreFrec = AmountTools.AppHelpers.ValidateCode(Frec)
                                If Len(Trim(erroreFrec)) > 0 Then
                                    If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(254306) + tipoorganizz + Resources2.StringTable.GetString2(480) + nomefile1 + Resources2.StringTable.GetString2(1315866) + Resources2.StringTable.GetString2(1315940) + Frec + Resources2.StringTable.GetString2(480) + erroreFrec, MsgBoxStyle.OkCancel, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                        ApolloAPI.sx_CloseAll()
                                        pred = -1
                                        f.Close()
                                        Exit Sub
                                    End If
                                End If
                            End If
                        Else
                            ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
                            ApolloAPI.sx_Seek(tipoorganizz)
                            If ApolloAPI.sx_Found() <> 0 Then
                                nomefile1 = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(44606))
                                DESTINAZIONE = Space(11)
                                Frec = Space(16)
                            Else
                                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1178656) + tipoorganizz + Resources2.StringTable.GetString2(1178820) + numDoc, MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                                ApolloAPI.sx_CloseAll()
                                pred = -1
                                f.Close()
                                Exit Sub
                            End If
                        End If
                        ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAHArea)
                        ' The appended row becomes the current record. The numeric totals read
                        ' next therefore come from a blank row and start at zero, and the four
                        ' text fields written here identify the row for later seeks and for the
                        ' listing.
                        ApolloAPI.sx_AppendBlank()
                        ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(94358), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(tipoorganizz))
                        ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(700890), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(nomefile1))
                        ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(1178886), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Frec))
                        ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(153898), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(DESTINAZIONE))
                    End If
                    ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAHArea)

                    ' All reads and writes from here to the skip target the current summary row:
                    ' either the row found by the seek or the one just appended.
                    IncInt = ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179756))
                    XEX = ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179778))
                    XEI = ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179800))
                    XERa = ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179820))
                    XELE = ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179844))
                    XERi = ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(700866))
                    OpIva = ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179868))
                    ' Each of the three groups of twelve stored values is passed through Val into
                    ' the Decimal arrays before the document's totals are added.
                    ivpa(1) = Val(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(700912)))
                    ivpa(2) = Val(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(700928)))
                    ivpa(3) = Val(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(700944)))
                    ivpa(4) = Val(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(700960)))
                    ivpa(5) = Val(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(700976)))
                    ivpa(6) = Val(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(700992)))
                    ivpa(7) = Val(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(701008)))
                    ivpa(8) = Val(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(701024)))
                    ivpa(9) = Val(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(701040)))
                    ivpa(10) = Val(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(701056)))
                    ivpa(11) = Val(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(701072)))
                    ivpa(12) = Val(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(701088)))

                    ivpi(1) = Val(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179162)))
                    ivpi(2) = Val(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179178)))
                    ivpi(3) = Val(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179194)))
                    ivpi(4) = Val(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179210)))
                    ivpi(5) = Val(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179226)))
                    ivpi(6) = Val(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179242)))
                    ivpi(7) = Val(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179258)))
                    ivpi(8) = Val(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179274)))
                    ivpi(9) = Val(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179290)))
                    ivpi(10) = Val(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179306)))
                    ivpi(11) = Val(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179322)))
                    ivpi(12) = Val(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179338)))

                    iva(1) = Val(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179354)))
                    iva(2) = Val(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179370)))
                    iva(3) = Val(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179386)))
                    iva(4) = Val(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179402)))
                    iva(5) = Val(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179418)))
                    iva(6) = Val(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179434)))
                    iva(7) = Val(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179450)))
                    iva(8) = Val(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179466)))
                    iva(9) = Val(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179482)))
                    iva(10) = Val(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179498)))
                    iva(11) = Val(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179514)))
                    iva(12) = Val(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179530)))

                    ' avanza must be within 0 to 12 or the array access throws. Only slots 1 to 12
                    ' are written back to the row.
                    avanza = Val(Mid(annointtomic, 4, 2))
                    ' Each document adds into exactly one slot of each array, plus the matching
                    ' overall field. For example, totDa of -70 with avanza 3 adds -70 to both
                    ' ivpa(3) and XERi. AppoInt goes to iva and XERa, and Tsaldo to ivpi and XELE.
                    iva(avanza) = iva(avanza) + AppoInt
                    ivpi(avanza) = ivpi(avanza) + Tsaldo
                    ivpa(avanza) = ivpa(avanza) + totDa
                    XERa = XERa + AppoInt
                    XELE = XELE + Tsaldo
                    XERi = XERi + totDa
                    XEI = XEI + totCo
                    IncInt = IncInt + IncEx
                    XEX = XEX + totEs
                    ' OpIva counts the documents folded into this key across all eight passes.
                    OpIva = OpIva + 1
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1179756), IncInt)
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1179778), XEX)
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1179800), XEI)
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1179820), XERa)
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1179844), XELE)
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(700866), XERi)
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1179868), OpIva)
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1179868), OpIva)
                    'Ora giro gli array sul file dati
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(700912), ivpa(1))
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(700928), ivpa(2))
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(700944), ivpa(3))
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(700960), ivpa(4))
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(700976), ivpa(5))
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(700992), ivpa(6))
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(701008), ivpa(7))
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(701024), ivpa(8))
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(701040), ivpa(9))
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(701056), ivpa(10))
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(701072), ivpa(11))
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(701088), ivpa(12))

                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1179162), ivpi(1))
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1179178), ivpi(2))
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1179194), ivpi(3))
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1179210), ivpi(4))
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1179226), ivpi(5))
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1179242), ivpi(6))
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1179258), ivpi(7))

                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1179274), ivpi(8))
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1179290), ivpi(9))
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1179306), ivpi(10))
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1179322), ivpi(11))
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1179338), ivpi(12))

                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1179354), iva(1))
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1179370), iva(2))
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1179386), iva(3))
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1179402), iva(4))
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1179418), iva(5))
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1179434), iva(6))
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1179450), iva(7))
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1179466), iva(8))

                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1179482), iva(9))
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1179498), iva(10))
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1179514), iva(11))
                    ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(1179530), iva(12))
                    ' The skip must act on the document area, not on the summary area left
                    ' selected by the writes above.
                    ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                    ApolloAPI.sx_Skip(1)
                    If ApolloAPI.sx_Eof() Then Exit While
                End While
                ' The document area is closed at the end of every pass. The next pass selects it
                ' again right after its ApplyMode call.
                ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                ApolloAPI.sx_Close()
            Next
            ' After the first round's four passes the round switches to 21 and jumps back. After
            ' the second round execution falls through to the cleanup.
            If progrec = 16 Then
                progrec = 21
                GoTo Riprova
            End If
            ' The tertiary, summary and AJ areas are closed before the listing. The listing
            ' reopens the summary table on its own.
            ApolloAPI.sx_Select(Data.BatchRunner.ReportTertiaryTableArea)
            ApolloAPI.sx_Close()
            ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAHArea)
            ApolloAPI.sx_Close()
            ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAJArea)
            ApolloAPI.sx_Close()
            f.Close()
            If tipo = 2 Then
                ' The report writer is late-bound. The object returned by the property get on the
                ' created object receives every printed line through CallByName.
                appowd = CreateObject(Resources2.StringTable.GetString2(1221710), "")
                NUMPAGG = CallByName(appowd, Resources2.StringTable.GetString2(1315976), CallType.Get, SessionState.AppState.ReportTitle, True)

                ' riga counts lines on the current page and pagina numbers the pages. Both are
                ' passed ByRef so WriteReportSection can advance riga by the five header lines.
                riga = 0
                pagina = 1
                WriteReportSection(riga, pagina, NUMPAGG)
                Data.BatchRunner.OpenReportExtraColumnAHTable("", True)
                ' The order is set by the named tag, so the listing follows that index rather than
                ' the order in which summary rows were appended.
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30080)))
                ApolloAPI.sx_GoTop()
                While Not ApolloAPI.sx_Eof()
                    ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAHArea)
                    tipoorganizz = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(94358))
                    nomefile1 = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(700890))
                    INDIRIZZO = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(1178886))
                    DESTINAZIONE = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(153898))
                    IncInt = ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179756))
                    XEX = ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179778))
                    XEI = ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179800))
                    XERa = ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179820))
                    XELE = ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179844))
                    XERi = ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(700866))
                    OpIva = ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(1179868))
                    ason = Space(15)
                    ' ason starts as 15 spaces and is passed to FormatDecimalField with width 15
                    ' and 2 decimals for the XERi column.
                    Calculation.DecimalFieldFormatter.FormatDecimalField(XERi, ason, 15, 2)
                    ' Each listing line joins key, name, Frec, destination and the formatted XERi
                    ' with separator strings. The Space(132) tail pads it to at least the
                    ' 132-character width used by the rule lines.
                    r1 = tipoorganizz + Resources2.StringTable.GetString2(1316008) + nomefile1 + Resources2.StringTable.GetString2(31402) + INDIRIZZO + Resources2.StringTable.GetString2(31402) + DESTINAZIONE + Resources2.StringTable.GetString2(31402) + ason + Resources2.StringTable.GetString2(31402) + Space(132)
                    CallByName(NUMPAGG, Resources2.StringTable.GetString2(1316018), CallType.Method, r1)
                    riga = riga + 1
                    ' The record is skipped before the page test, so the test sees the line count
                    ' that includes the line just written.
                    ApolloAPI.sx_Skip(1)
                    ' A page break happens only when riga equals exactly LinesPerPage - 3. Example
                    ' with LinesPerPage 60: the header leaves riga at 5, data lines run until riga
                    ' is 57, and the rule and footer bring it to 59. The loop then adds one blank
                    ' line, so the page totals 60 lines. Because the header already leaves riga at
                    ' 5, a LinesPerPage of 8 or less never triggers a break.
                    If riga = SessionState.AppState.LinesPerPage - 3 Then
                        CallByName(NUMPAGG, Resources2.StringTable.GetString2(1316018), CallType.Method, New String("="c, 132))
                        r1 = Mid(SessionState.AppState.FooterText, 1, 35) & Resources2.StringTable.GetString2(1316040) + appoSL + Resources2.StringTable.GetString2(1316056) + appoNU + Space(132)
                        CallByName(NUMPAGG, Resources2.StringTable.GetString2(1316018), CallType.Method, r1)
                        riga = riga + 2
                        For ind = 1 To SessionState.AppState.LinesPerPage - riga
                            CallByName(NUMPAGG, Resources2.StringTable.GetString2(1316018), CallType.Method, New String(" "c, 132))
                        Next
                        riga = 0
                        pagina = pagina + 1
                        WriteReportSection(riga, pagina, NUMPAGG)
                    End If
                End While
                ' The last page is closed the same way as a full one, padded with blanks to
                ' LinesPerPage, and then one more blank line follows. If the final record
                ' triggered a break, this last page holds only the header and footer.
                CallByName(NUMPAGG, Resources2.StringTable.GetString2(1316018), CallType.Method, New String("="c, 132))
                r1 = Mid(SessionState.AppState.FooterText, 1, 35) & Resources2.StringTable.GetString2(1316040) + appoSL + Resources2.StringTable.GetString2(1316056) + appoNU + Space(132)
                CallByName(NUMPAGG, Resources2.StringTable.GetString2(1316018), CallType.Method, r1)
                riga = riga + 2
                For ind = 1 To SessionState.AppState.LinesPerPage - riga
                    CallByName(NUMPAGG, Resources2.StringTable.GetString2(1316018), CallType.Method, New String(" "c, 132))
                Next
                CallByName(NUMPAGG, Resources2.StringTable.GetString2(1316018), CallType.Method, New String(" "c, 132))
                seleziona = 0
                ' Cancel calls a different method on the writer, closes every area and returns
                ' with pred still 0.
                If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1316072), MsgBoxStyle.OkCancel, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                    CallByName(NUMPAGG, Resources2.StringTable.GetString2(1316126), CallType.Method)
                    ApolloAPI.sx_CloseAll()
                    Exit Sub
                End If
                ano1 = Resources2.StringTable.GetString2(1316140) + SessionState.AppState.CurrentFile + Resources2.StringTable.GetString2(1308) + Trim(SessionState.AppState.CurrentDateTimeText)
            End If
            ' Reached on both the listing and the no-listing path, so any area left open is closed
            ' before returning.
            ApolloAPI.sx_CloseAll()
        End Sub

        ''' <summary>
        ''' Writes the page header through the same line method used for data lines: a title line, a
        ''' line with the page number after 60 spaces, a rule of 132 '=', a column heading line and
        ''' a second rule. riga grows by 5 in total, and ProcessBatch's page-break test relies on
        ''' that count.
        ''' </summary>
        Public Sub WriteReportSection(ByRef riga As Object, ByRef pagina As Object, ByRef d As Object)
            Dim appotesto As String
            appotesto = Resources2.StringTable.GetString2(1316194) + SessionState.AppState.SpacerThirty + Space(132)
            CallByName(d, Resources2.StringTable.GetString2(1316018), CallType.Method, appotesto)
            appotesto = Resources2.StringTable.GetString2(1316204)
            ' Trim drops the leading space Str gives positive numbers, so page 2 prints as "2"
            ' directly after the label.
            appotesto = appotesto + Space(60) + Resources2.StringTable.GetString2(1316272) + Trim(Str(pagina)) + Space(132)
            CallByName(d, Resources2.StringTable.GetString2(1316018), CallType.Method, appotesto)
            CallByName(d, Resources2.StringTable.GetString2(1316018), CallType.Method, New String("="c, 132))
            riga = riga + 3
            appotesto = Resources2.StringTable.GetString2(1316290) + Space(132)
            CallByName(d, Resources2.StringTable.GetString2(1316018), CallType.Method, appotesto)
            CallByName(d, Resources2.StringTable.GetString2(1316018), CallType.Method, New String("="c, 132))
            riga = riga + 2
        End Sub
    End Module
End Namespace
