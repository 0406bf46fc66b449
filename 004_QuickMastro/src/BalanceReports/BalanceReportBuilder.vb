' Builds a two-section balance report into a grid and returns the balance dictionary that
' BalanceReports5.BuildBalanceSheet produces. BuildBalanceReport first gets that dictionary and a
' plan value, then reads four heading texts and empties a set of work tables. It then sorts each
' account's net balance into paired left and right tables, chosen by the first character of the
' account number and a flag looked up by that character. Two nearly identical loops walk each pair
' side by side, printing grouped rows, subtotals, totals, a balancing line and grand totals. A
' final check compares the two sections' net balances. All table access goes through sx_ calls on
' the work area selected last, so every read or write depends on the sx_Select that comes before
' it.
Imports Apollo.ApolloAPI
Imports Resources2
Imports SessionState

Namespace BalanceReports

    Partial Module BalanceReportBuilder

        ''' <summary>
        ''' result ends at 0 when the report completes and at -1 when BuildBalanceSheet returns 3,
        ''' the input dialog is cancelled, or an error is not retried. period is rewritten to the
        ''' plan actually used, and closingChoice is filled from the dialog, so a caller that passes
        ''' it back skips the dialog. The four Double outputs receive the left and right totals of
        ''' the first and second sections. rowCount and summaryRow are set only when the first
        ''' section is built.
        ''' </summary>
        Public Function BuildBalanceReport(ByRef grid As UC_FLEXGRID.UC_DataGridView, ByRef result As Integer, ByRef period As String, mode As String, printOption As String, reportType As String, ByRef rowCount As Integer, ByRef assetsDebit As Double, ByRef assetsCredit As Double,
                                           ByRef incomeDebit As Double, ByRef incomeCredit As Double, Optional ByRef summaryRow As Integer = -1, Optional selectPlan As Boolean = True, Optional ByRef closingChoice As String = Nothing, Optional noPrint As Boolean = False, Optional ByRef summaryOption As Integer = -1, Optional skipSummary As Boolean = False) As Dictionary(Of String, QuickMastro.strcFaSaldi)
            Dim piano As String
            Dim caadaperm As String
            Dim conto1 As String
            Dim cc As String
            Dim cc1 As String
            Dim x1 As String
            Dim y1 As String
            Dim drigala As String
            Dim numconto As String
            Dim descr As String
            Dim parave As String
            Dim causa1 As String
            Dim causadesc As String
            Dim daeg As Decimal
            Dim aves As Decimal
            Dim importo As Decimal
            Dim valore As Decimal
            ' strc1 and strc3 total the first section's left and right columns, and strc5 and
            ' strc6 total the second section's. strc2 and strc4 hold the running group subtotal of
            ' the left and right columns in whichever section is printing.
            Dim strc1 As Decimal
            Dim strc2 As Decimal
            Dim strc3 As Decimal
            Dim strc4 As Decimal
            Dim strc5 As Decimal
            Dim strc6 As Decimal
            Dim tot1 As Decimal
            Dim tot2 As Decimal
            Dim data1 As String
            Dim cdataesp As String
            Dim data1sp As String
            Dim rec As String
            Dim rec1 As String
            Dim linea As String
            Dim linea1 As String
            Dim linea2 As String
            Dim linea3 As String
            Dim linea4 As String
            Dim linea5 As String
            Dim linea6 As String
            Dim linea7 As String
            Dim driga As String
            Dim spazi As String
            Dim lin As Integer
            Dim i1 As Integer
            ' saldoda and saldoav (first section) and saldoda1 and saldoav1 (second section) are
            ' 1-based record numbers of the next record to print in each column. They advance only
            ' after a record has been printed.
            Dim saldoda As Integer
            Dim saldoav As Integer
            Dim saldoda1 As Integer
            Dim saldoav1 As Integer
            ' fase and fase1 drive the group-break sequence of the left and right columns: 3
            ' prints a dash line, 2 prints the group subtotal, 1 prints the next group's header,
            ' and 0 reads records. c0 and c00 mark that a column has reached the end of its table,
            ' so that column's closing break runs only once.
            Dim fase As Integer
            Dim fase1 As Integer
            Dim c0 As Integer
            Dim c00 As Integer
            Dim intesta As Integer

            mode = StringTable.GetString2(360)
            ' Any runtime error from here on jumps to L0, where the user may retry the failing
            ' statement.
            On Error GoTo L0
            ' A fresh dictionary is in place before any early return, so a cancelled dialog hands
            ' back an empty one.
            BuildBalanceReport = New Dictionary(Of String, QuickMastro.strcFaSaldi)
            BuildBalanceReport.Clear()
            lin = 1
            result = 0
            ' conto1 later decides whether MergeRecordsByCode runs.
            conto1 = StringTable.GetString2(106)
            caadaperm = AppState.CurrencyCode
            ' When period equals the value at 1160272, the current date-time text serves as both
            ' plan and period, and no closing-choice dialog is shown. A result of 3 from
            ' BuildBalanceSheet closes every area and ends the report with result -1.
            If period = StringTable.GetString2(1160272) Then
                piano = AppState.CurrentDateTimeText
                period = AppState.CurrentDateTimeText
                BuildBalanceReport = ProcessRunner.BalanceReports5.BuildBalanceSheet(result, piano, StringTable.GetString2(480), False, False, True, noPrint)
                If result = 3 Then
                    sx_CloseAll()
                    result = -1
                    Return BuildBalanceReport
                End If
            Else
                result = 0
                conto1 = StringTable.GetString2(106)
                ' When printOption matches the value at 1160284, the closing choice is not needed,
                ' because that option always takes MergeRecordsByPrefix later.
                If printOption <> StringTable.GetString2(1160284) Then
                    ' An empty or missing closingChoice shows the dialog, and a result of -1 from
                    ' it aborts with the still-empty dictionary. Otherwise result 1 stores the
                    ' value at 106 and any other result stores the value at 360, in both conto1
                    ' and closingChoice.
                    If closingChoice Is Nothing OrElse closingChoice = "" Then
                        GridImport.GridImportHelper.ShowInputDialog(result, noPrint)
                        If result = -1 Then
                            sx_CloseAll()
                            Return BuildBalanceReport
                        End If
                        If result = 1 Then
                            conto1 = StringTable.GetString2(106)
                            closingChoice = StringTable.GetString2(106)
                        Else
                            conto1 = StringTable.GetString2(360)
                            closingChoice = StringTable.GetString2(360)
                        End If
                    Else
                        ' A supplied closingChoice maps to conto1 the same way: exactly the value
                        ' at 106 keeps it, and anything else gives the value at 360.
                        conto1 = StringTable.GetString2(360)
                        If closingChoice = StringTable.GetString2(106) Then
                            conto1 = StringTable.GetString2(106)
                        End If
                    End If
                End If
                ' piano starts as ten spaces and is handed to BuildBalanceSheet. With selectPlan
                ' False, the caller's period is passed as the plan instead.
                piano = Space(10)
                If selectPlan = False Then
                    piano = period
                    BuildBalanceReport = ProcessRunner.BalanceReports5.BuildBalanceSheet(result, piano, StringTable.GetString2(480), True, selectPlan, True, noPrint)
                Else
                    BuildBalanceReport = ProcessRunner.BalanceReports5.BuildBalanceSheet(result, piano, StringTable.GetString2(52), True, selectPlan, True, noPrint)
                End If
                ' Result 3 from either call aborts the same way as in the current-date branch.
                If result = 3 Then
                    sx_CloseAll()
                    result = -1
                    Return BuildBalanceReport
                End If
                ' The heading text replaces the currency code used on the current-date path, and
                ' period takes piano's value after the call.
                caadaperm = AppState.HeaderText
                period = piano
            End If
            ' Records 1 to 4 of the captured table hold, in the same field, the two heading texts
            ' of the first section (cc, cc1) and the two of the second section (x1, y1).
            Data.BatchRunner.RunOrderedCapture("", True)
            sx_Go(1)
            cc = sx_GetString(StringTable.GetString2(254864)).Trim()
            sx_Go(2)
            cc1 = sx_GetString(StringTable.GetString2(254864)).Trim()
            sx_Go(3)
            x1 = sx_GetString(StringTable.GetString2(254864)).Trim()
            sx_Go(4)
            y1 = sx_GetString(StringTable.GetString2(254864)).Trim()
            sx_Close()
            ' The progress label shows the bar's value as a whole percentage of its maximum. For
            ' example, value 5 of a maximum of 20 gives 25, and Str adds a leading space.
            Dim progres As New ProgressDialogs.ProgressForm
            progres.labeltop.Text = StringTable.GetString2(1160296)
            progres.Text = StringTable.GetString2(1160362)
            progres.ProgressBar.Value = 1
            progres.labelfondo.Text = Str(Int(progres.ProgressBar.Value / progres.ProgressBar.Maximum * 100)) + StringTable.GetString2(118050)
            progres.Show()
            progres.Refresh()
            drigala = StringTable.GetString2(1160402)
            ' Each grid row is built from cells joined by the string at 11550. This first heading
            ' row carries caadaperm, the plan and a title.
            grid.AddItem(StringTable.GetString2(741216) + caadaperm + StringTable.GetString2(533510) + piano + StringTable.GetString2(386766) + drigala + StringTable.GetString2(11550), -1)
            With grid
                .AddItem(cc + StringTable.GetString2(386766) + cc1, -1)
            End With
            ' Each open or scan call is followed by sx_Zap on the selected area, emptying the
            ' tables the classification loop fills so rows from an earlier run are not reported
            ' again.
            Data.BatchRunner.ScanDeltaTags(StringTable.GetString2(70), True)
            sx_Zap()
            Data.BatchRunner.ScanEpsilonTags(StringTable.GetString2(70), True)
            sx_Zap()
            ' i1 becomes 1 when any account falls into the two special categories below, and it
            ' later decides whether BuildSummaryReport runs.
            i1 = 0
            Data.BatchRunner.RunOrderedCapture("", True)
            Data.BatchRunner.OpenReportExtraColumnCTable(StringTable.GetString2(70), True)
            sx_Zap()
            Data.BatchRunner.OpenReportExtraColumnDTable(StringTable.GetString2(70), True)
            sx_Zap()
            Data.BatchRunner.OpenReportExtraColumnBTable(StringTable.GetString2(70), True)
            sx_Zap()
            Data.BatchRunner.RunPrimaryOrderPass(StringTable.GetString2(70), True)
            sx_Zap()
            progres.ProgressBar.Value = 5
            progres.labelfondo.Text = Str(Int(progres.ProgressBar.Value / progres.ProgressBar.Maximum * 100)) + StringTable.GetString2(118050)
            progres.Show()
            progres.Refresh()
            ' The loop walks every record of SecondaryPageCursor. Each pass reselects that area
            ' before skipping, because the body switches to other areas.
            Data.BatchRunner.RunSecondaryOrderPass("", True)
            sx_GoTop()
            Do While Not sx_Eof()
                sx_Select(Data.BatchRunner.SecondaryPageCursor)
                numconto = sx_GetString(StringTable.GetString2(127532)) 'attento qui è numero causale 1 2 3 4
                descr = sx_GetString(StringTable.GetString2(44606))
                daeg = CDec(sx_GetDouble(StringTable.GetString2(127574)))
                aves = CDec(sx_GetDouble(StringTable.GetString2(127584)))
                ' Accounts with both sides zero, or with equal sides, are left out, so every
                ' stored amount is positive: the excess of the larger side. For example, daeg 300
                ' and aves 120 store 180 in the debit-side table, while daeg 120 and aves 300
                ' store 180 in the credit-side table.
                If daeg <> 0 Or aves <> 0 Then
                    If daeg - aves <> 0 Then
                        ' The first character of the number is used as a record number in
                        ' PrimaryPosition. That record's field at 254872 gives parave, the flag
                        ' that picks the table pair.
                        sx_Select(Data.BatchRunner.PrimaryPosition)
                        sx_Go(CInt(Val(Mid(numconto, 1, 1))))
                        parave = sx_GetString(StringTable.GetString2(254872))
                        causa1 = Mid(numconto, 1, 1)
                        ' Two first-character values send the account to DeltaCursor (debit
                        ' excess) or EpsilonCursor (credit excess) and set i1. These two tables
                        ' are not read again in this method.
                        If causa1 = StringTable.GetString2(45954) Or causa1 = StringTable.GetString2(46104) Then
                            i1 = 1
                            If daeg > aves Then
                                sx_Select(Data.BatchRunner.DeltaCursor)
                                sx_AppendBlank()
                                importo = daeg - aves
                            Else
                                sx_Select(Data.BatchRunner.EpsilonCursor)
                                sx_AppendBlank()
                                importo = aves - daeg
                            End If
                            ' Every target table receives the same three fields (number,
                            ' description and amount), written after sx_AppendBlank on the area
                            ' just selected.
                            sx_Replace(StringTable.GetString2(599924), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(numconto))
                            sx_Replace(StringTable.GetString2(599934), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(descr))
                            sx_PutDouble(StringTable.GetString2(599944), CDbl(importo))
                        Else
                            ' The parave value at 94 sends the account to the first section's
                            ' pair: ReportExtraColumnCArea for debit excess and FourthPassCursor
                            ' for credit excess. The value at 70 sends it to the second section's
                            ' pair, ReportExtraColumnBArea and PrimaryPageCursor. Any other parave
                            ' leaves the account out of both sections.
                            If parave = StringTable.GetString2(94) Then
                                If daeg > aves Then
                                    sx_Select(Data.BatchRunner.ReportExtraColumnCArea)
                                    sx_AppendBlank()
                                    importo = daeg - aves
                                Else
                                    sx_Select(Data.BatchRunner.FourthPassCursor)
                                    sx_AppendBlank()
                                    importo = aves - daeg
                                End If
                                sx_Replace(StringTable.GetString2(599924), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(numconto))
                                sx_Replace(StringTable.GetString2(599934), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(descr))
                                sx_PutDouble(StringTable.GetString2(599944), CDbl(importo))
                            End If
                            If parave = StringTable.GetString2(70) Then
                                If daeg > aves Then
                                    sx_Select(Data.BatchRunner.ReportExtraColumnBArea)
                                    sx_AppendBlank()
                                    importo = daeg - aves
                                Else
                                    sx_Select(Data.BatchRunner.PrimaryPageCursor)
                                    sx_AppendBlank()
                                    importo = aves - daeg
                                End If
                                sx_Replace(StringTable.GetString2(599924), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(numconto))
                                sx_Replace(StringTable.GetString2(599934), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(descr))
                                sx_PutDouble(StringTable.GetString2(599944), CDbl(importo))
                            End If
                        End If
                    End If
                End If
                sx_Select(Data.BatchRunner.SecondaryPageCursor)
                sx_Skip(1)
            Loop
            sx_Select(Data.BatchRunner.SecondaryPageCursor)
            sx_Close()
            sx_Select(Data.BatchRunner.PrimaryPosition)
            sx_Close()
            progres.ProgressBar.Value = 9
            progres.labelfondo.Text = Str(Int(progres.ProgressBar.Value / progres.ProgressBar.Maximum * 100)) + StringTable.GetString2(118050)
            progres.Show()
            progres.Refresh()
            ' The merge variant follows printOption first and then the choice held in conto1. When
            ' neither matches, no merge runs.
            If printOption = StringTable.GetString2(1160284) Then
                RecordMaintenance3.RecordMergeModule.MergeRecordsByPrefix(progres)
            Else
                If conto1 = StringTable.GetString2(360) Then
                    RecordMaintenance3.RecordMergeModule.MergeRecordsByCode(progres)
                End If
            End If
            ' These exports run only while AppState.IsUpgradePending is set, after the merge and
            ' before the report tables are read.
            If AppState.IsUpgradePending Then
                Reports.Export.ExportTasks.ExportSortedRecords()
                Reports.Export.ExportTasks.ExportAlternateRecords()
            End If
            ' The output text table is opened before the loops, which seek a group description in
            ' ReportOutputTextArea by the first three characters of an account number.
            Data.BatchRunner.OpenReportOutputTextTable("", True)
            result = 0
            ' data1 and data1sp start as seven spaces, so the first record always counts as a new
            ' group and goes straight to its header without a dash line or subtotal.
            saldoda = 1
            saldoav = 1
            strc2 = 0
            strc4 = 0
            strc1 = 0
            strc3 = 0
            data1 = Space(7)
            cdataesp = Space(7)
            data1sp = Space(7)
            rec = Space(15)
            rec1 = Space(15)
            fase = 0
            fase1 = 0
            c0 = 0
            c00 = 0
            intesta = 0
            ' The first section, fed by ReportExtraColumnCArea on the left and FourthPassCursor on
            ' the right, is built only for the report type at 738048. The second section always
            ' follows.
            If reportType = StringTable.GetString2(738048) Then
                ' Each pass emits one grid row holding one step from each column. The two columns
                ' advance independently, and the shorter one leaves blanks.
                Do 'inizio ciclo principale su indmovsa
                    sx_Select(Data.BatchRunner.ReportExtraColumnCArea)
                    sx_Go(saldoda)
                    ' While a group break is running (fase nonzero), the left record is not read.
                    ' Reaching the end of the table starts one final break, guarded by c0 so it
                    ' happens only once.
                    If sx_Eof() Or fase <> 0 Then
                        linea = Space(65)
                        linea1 = ""
                        If sx_Eof() And c0 = 0 Then
                            c0 = 1
                            fase = 3
                        End If
                    Else
                        ' A record whose first three characters differ from the last group's
                        ' starts a break without advancing saldoda, so the same record is read
                        ' again once the break finishes. The first group, with data1 still blank,
                        ' starts at fase 1, while later groups pass through fase 3 and 2 first.
                        numconto = sx_GetString(StringTable.GetString2(599924))
                        descr = sx_GetString(StringTable.GetString2(599934))
                        valore = CDec(sx_GetDouble(StringTable.GetString2(599944)))
                        If Mid(numconto, 1, 3) <> Mid(data1, 1, 3) Then
                            If Mid(data1, 1, 3) = Space(3) Then
                                fase = 1
                            Else
                                fase = 3
                            End If
                        Else
                            ' strc1 keeps the section total, and strc2 keeps the group subtotal,
                            ' which is cleared after it is printed.
                            strc1 = strc1 + valore
                            strc2 = strc2 + valore
                            DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(valore), rec, 15, 2)
                            ' The number is followed by five spaces and the description padded or
                            ' cut to exactly 70 characters. A 10-character description gets 60
                            ' trailing spaces.
                            linea = numconto + Space(5) + Mid(descr + Space(70), 1, 70)
                            linea1 = Mid(rec, 1, 15)
                            saldoda = saldoda + 1
                        End If
                        data1 = numconto
                    End If
                    sx_Select(Data.BatchRunner.FourthPassCursor)
                    sx_Go(saldoav)
                    If sx_Eof() Or fase1 <> 0 Then
                        linea2 = Space(65)
                        linea3 = ""
                        If sx_Eof() And c00 = 0 Then
                            c00 = 1
                            fase1 = 3
                        End If
                    Else
                        cdataesp = sx_GetString(StringTable.GetString2(599924))
                        descr = sx_GetString(StringTable.GetString2(599934))
                        valore = CDec(sx_GetDouble(StringTable.GetString2(599944)))
                        If Mid(cdataesp, 1, 3) <> Mid(data1sp, 1, 3) Then
                            If Mid(data1sp, 1, 3) = Space(3) Then
                                fase1 = 1
                            Else
                                fase1 = 3
                            End If
                        Else
                            strc3 = strc3 + valore
                            strc4 = strc4 + valore
                            DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(valore), rec, 15, 2)
                            linea2 = cdataesp + Space(5) + Mid(descr + Space(70), 1, 70)
                            linea3 = Mid(rec, 1, 15)
                            saldoav = saldoav + 1
                        End If
                        data1sp = cdataesp
                    End If
                    ' Trace of a group change: fase 3 emits dashes and drops to 2, the next pass
                    ' prints the strc2 subtotal and clears it, and the next prints the new group's
                    ' header. At fase 0 the held record is printed. After the end of the table, c0
                    ' is 1, so the header step is skipped.
                    If fase <> 0 Then
                        If fase = 3 Then
                            linea = Space(62)
                            linea1 = New String("-"c, 15)
                        End If
                        If fase = 2 Then
                            DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(strc2), rec, 15, 2)
                            linea = Space(62)
                            linea1 = Mid(rec, 1, 15)
                            strc2 = 0
                        End If
                        If fase = 1 And c0 = 0 Then
                            sx_Select(Data.BatchRunner.ReportOutputTextArea)
                            ' numconto still holds the record that started the break, so the
                            ' header names the new group. A failed seek uses the value at 480. The
                            ' description is trimmed and cut to at most 43 characters, so a
                            ' 50-character text keeps its first 43.
                            If sx_Seek(Mid(numconto, 1, 3)) Then
                                descr = sx_GetString(StringTable.GetString2(79042))
                            Else
                                descr = StringTable.GetString2(480)
                            End If
                            causadesc = Trim(descr)
                            causadesc = Trim(Mid(causadesc + Space(43), 1, 43))
                            linea = StringTable.GetString2(1160442) + causadesc + StringTable.GetString2(1160460)
                            linea1 = New String("-"c, 15)
                        End If
                        fase = fase - 1
                    End If
                    ' The right column repeats the same break sequence, using fase1, strc4, c00
                    ' and data1sp.
                    If fase1 <> 0 Then
                        If fase1 = 3 Then
                            linea2 = Space(62)
                            linea3 = New String("-"c, 15)
                        End If
                        If fase1 = 2 Then
                            DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(strc4), rec, 15, 2)
                            linea2 = Space(62)
                            linea3 = Mid(rec, 1, 15)
                            strc4 = 0
                        End If
                        If fase1 = 1 And c00 = 0 Then
                            sx_Select(Data.BatchRunner.ReportOutputTextArea)
                            If sx_Seek(Mid(cdataesp, 1, 3)) Then
                                descr = sx_GetString(StringTable.GetString2(79042))
                            Else
                                descr = StringTable.GetString2(480)
                            End If
                            causadesc = Trim(descr)
                            causadesc = Trim(Mid(causadesc + Space(43), 1, 43))
                            linea2 = StringTable.GetString2(1160442) + causadesc + StringTable.GetString2(1160460)
                            linea3 = New String("-"c, 15)
                        End If
                        fase1 = fase1 - 1
                    End If
                    ' The loop ends once a pass produces only blank text in all four parts, which
                    ' happens after both columns have reached the end of their tables and finished
                    ' their closing breaks. An empty table still contributes a dash line and a
                    ' zero subtotal.
                    driga = linea & linea1 & linea2 & linea3
                    If Trim(driga) = "" Then
                        Exit Do
                    End If
                    grid.AddItem(linea + StringTable.GetString2(11550) + Trim(linea1) + StringTable.GetString2(11550) + linea2 + StringTable.GetString2(11550) + Trim(linea3), -1)
                Loop
                ' The totals row shows the left total strc1 and the right total strc3.
                DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(strc1), rec, 15, 2)
                DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(strc3), rec1, 15, 2)
                linea = StringTable.GetString2(414476) + Space(44)
                linea1 = rec
                linea2 = StringTable.GetString2(414476) + Space(44)
                linea3 = rec1
                driga = linea & StringTable.GetString2(480) & linea2 & StringTable.GetString2(480)
                grid.AddItem(linea + StringTable.GetString2(11550) + Trim(linea1) + StringTable.GetString2(11550) + linea2 + StringTable.GetString2(11550) + Trim(linea3), -1)
                ' The difference goes on the lighter side, so both final totals equal the heavier
                ' side. With strc1 1000 and strc3 750, 250 is printed on the right, and tot1 and
                ' tot2 are both 1000. Equal totals take the Else branch and print a zero
                ' difference on the left.
                If strc1 > strc3 Then
                    DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(strc1 - strc3), rec1, 15, 2)
                    linea = Space(65)
                    linea1 = ""
                    ' AppState.CacheMinutes equal to 7 picks an alternative set of label texts,
                    ' here and in the second section.
                    If AppState.CacheMinutes = 7 Then
                        linea2 = StringTable.GetString2(1160478) + Space(30)
                    Else
                        linea2 = StringTable.GetString2(1160524) + Space(30)
                    End If
                    linea3 = rec1
                    tot1 = strc1
                    tot2 = strc3 + (strc1 - strc3)
                Else
                    DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(strc3 - strc1), rec, 15, 2)
                    If AppState.CacheMinutes = 7 Then
                        linea = StringTable.GetString2(1160568) + Space(30)
                    Else
                        linea = StringTable.GetString2(1160616) + Space(30)
                    End If
                    linea1 = rec
                    linea2 = Space(65)
                    linea3 = ""
                    tot1 = strc1 + (strc3 - strc1)
                    tot2 = strc3
                End If
                grid.AddItem(linea + StringTable.GetString2(11550) + Trim(linea1) + StringTable.GetString2(11550) + linea2 + StringTable.GetString2(11550) + Trim(linea3), -1)
                DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(tot1), rec, 15, 2)
                DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(tot2), rec1, 15, 2)
                linea = StringTable.GetString2(1160660) + Space(30)
                linea1 = rec
                linea2 = Space(50)
                linea3 = rec1
                grid.AddItem(linea + StringTable.GetString2(11550) + Trim(linea1) + StringTable.GetString2(11550) + linea2 + StringTable.GetString2(11550) + Trim(linea3), -1)
                ' rowCount records the grid size after the first section, before any summary rows
                ' are added.
                rowCount = grid.RowCount
                sx_Select(Data.BatchRunner.ReportExtraColumnCArea)
                sx_Close()
                sx_Select(Data.BatchRunner.FourthPassCursor)
                sx_Close()
                progres.ProgressBar.Value = 14
                progres.labelfondo.Text = Str(Int(progres.ProgressBar.Value / progres.ProgressBar.Maximum * 100)) + StringTable.GetString2(118050)
                progres.Show()
                progres.Refresh()
                ' The summary follows the first section only when some account hit the special
                ' categories and the caller did not ask to skip it. summaryRow then holds RowCount
                ' minus one.
                If i1 <> 0 And Not skipSummary Then
                    BuildSummaryReport(grid, piano, caadaperm, summaryOption)
                    summaryRow = grid.RowCount - 1
                Else
                    grid.AddItem("", -1)
                End If
            End If
            ' The second section reuses the same work variables, so every counter, subtotal and
            ' break flag is reset here. It reads ReportExtraColumnBArea on the left and
            ' PrimaryPageCursor on the right, and cuts descriptions to 50 characters.
            linea7 = ""
            saldoda1 = 1
            saldoav1 = 1
            strc5 = 0
            strc6 = 0
            data1 = Space(7)
            data1sp = Space(7)
            intesta = 0
            rec = Space(15)
            rec1 = Space(15)
            fase = 0
            fase1 = 0
            strc2 = 0
            strc4 = 0
            spazi = Space(30)
            c0 = 0
            c00 = 0
            Do
                ' The second section's two heading rows, using x1 and y1 from records 3 and 4, are
                ' added on the first pass only.
                If intesta = 0 Then
                    If AppState.CacheMinutes = 7 Then
                        drigala = StringTable.GetString2(1066960)
                    Else
                        drigala = StringTable.GetString2(1160704)
                    End If
                    grid.AddItem(StringTable.GetString2(741216) + caadaperm + StringTable.GetString2(533510) + piano + StringTable.GetString2(386766) + drigala + StringTable.GetString2(11550), -1)
                    With grid
                        .AddItem(x1 + StringTable.GetString2(386766) + y1, -1)
                    End With
                    intesta = 7
                End If
                sx_Select(Data.BatchRunner.ReportExtraColumnBArea)
                sx_Go(saldoda1)
                If sx_Eof() Or fase <> 0 Then
                    linea4 = Space(65)
                    linea5 = ""
                    If sx_Eof() And c0 = 0 Then
                        c0 = 1
                        fase = 3
                    End If
                Else
                    numconto = sx_GetString(StringTable.GetString2(599924))
                    descr = sx_GetString(StringTable.GetString2(599934))
                    valore = CDec(sx_GetDouble(StringTable.GetString2(599944)))
                    If Mid(numconto, 1, 3) <> Mid(data1, 1, 3) Then
                        If Mid(data1, 1, 3) = Space(3) Then
                            fase = 1
                        Else
                            fase = 3
                        End If
                    Else
                        fase = 0
                        ' strc5 totals the left column, and strc2 again serves as its group
                        ' subtotal.
                        strc5 = strc5 + valore
                        strc2 = strc2 + valore
                        DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(valore), rec, 15, 2)
                        linea4 = numconto + Space(5) + Mid(descr + Space(50), 1, 50)
                        linea5 = Mid(rec, 1, 15)
                        saldoda1 = saldoda1 + 1
                    End If
                    data1 = numconto
                End If
                sx_Select(Data.BatchRunner.PrimaryPageCursor)
                sx_Go(saldoav1)
                If sx_Eof() Or fase1 <> 0 Then
                    linea6 = Space(65)
                    linea7 = ""
                    If sx_Eof() And c00 = 0 Then
                        c00 = 1
                        fase1 = 3
                    End If
                Else
                    cdataesp = sx_GetString(StringTable.GetString2(599924))
                    descr = sx_GetString(StringTable.GetString2(599934))
                    valore = CDec(sx_GetDouble(StringTable.GetString2(599944)))
                    If Mid(cdataesp, 1, 3) <> Mid(data1sp, 1, 3) Then
                        If Mid(data1sp, 1, 3) = Space(3) Then
                            fase1 = 1
                        Else
                            fase1 = 3
                        End If
                    Else
                        fase1 = 0
                        ' strc6 totals the right column, and strc4 serves as its group subtotal.
                        strc4 = strc4 + valore
                        strc6 = strc6 + valore
                        DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(valore), rec, 15, 2)
                        linea6 = cdataesp + Space(5) + Mid(descr + Space(50), 1, 50)
                        linea7 = Mid(rec, 1, 15)
                        saldoav1 = saldoav1 + 1
                    End If
                    data1sp = cdataesp
                End If
                If fase <> 0 Then
                    If fase = 3 Then
                        linea4 = Space(65)
                        linea5 = New String("-"c, 15)
                    End If
                    If fase = 2 Then
                        DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(strc2), rec, 15, 2)
                        linea4 = Space(65)
                        linea5 = Mid(rec, 1, 15)
                        strc2 = 0
                    End If
                    If fase = 1 And c0 = 0 Then
                        sx_Select(Data.BatchRunner.ReportOutputTextArea)
                        If sx_Seek(Mid(numconto, 1, 3)) Then
                            descr = sx_GetString(StringTable.GetString2(79042))
                        Else
                            descr = StringTable.GetString2(480)
                        End If
                        causadesc = Trim(descr)
                        causadesc = Trim(Mid(causadesc + Space(43), 1, 43))
                        linea4 = StringTable.GetString2(1160442) + causadesc + StringTable.GetString2(1160460)
                        linea5 = New String("-"c, 15)
                    End If
                    fase = fase - 1
                End If
                If fase1 <> 0 Then
                    If fase1 = 3 Then
                        linea6 = Space(50)
                        linea7 = New String("-"c, 15)
                    End If
                    If fase1 = 2 Then
                        DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(strc4), rec, 15, 2)
                        linea6 = Space(50)
                        linea7 = Mid(rec, 1, 15)
                        strc4 = 0
                    End If
                    If fase1 = 1 And c00 = 0 Then
                        sx_Select(Data.BatchRunner.ReportOutputTextArea)
                        If sx_Seek(Mid(cdataesp, 1, 3)) Then
                            descr = sx_GetString(StringTable.GetString2(79042))
                        Else
                            descr = StringTable.GetString2(480)
                        End If
                        causadesc = Trim(descr)
                        causadesc = Trim(Mid(causadesc + Space(43), 1, 43))
                        linea6 = StringTable.GetString2(1160442) + causadesc + StringTable.GetString2(1160460)
                        linea7 = New String("-"c, 15)
                    End If
                    fase1 = fase1 - 1
                End If
                ' The same exit rule as in the first section applies: a pass with nothing to print
                ' in either column ends the loop.
                driga = linea4 & linea5 & linea6 & linea7
                If Trim(driga) = "" Then
                    Exit Do
                End If
                grid.AddItem(linea4 + StringTable.GetString2(11550) + Trim(linea5) + StringTable.GetString2(11550) + linea6 + StringTable.GetString2(11550) + Trim(linea7), -1)
            Loop
            ' Progress values 1, 5, 9, 14 and 18 mark the stages. Value 14 is reached only when
            ' the first section is built.
            progres.ProgressBar.Value = 18
            progres.labelfondo.Text = Str(Int(progres.ProgressBar.Value / progres.ProgressBar.Maximum * 100)) + StringTable.GetString2(118050)
            progres.Show()
            progres.Refresh()
            DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(strc5), rec, 15, 2)
            DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(strc6), rec1, 15, 2)
            linea4 = StringTable.GetString2(414476) + Space(44)
            linea5 = rec
            linea6 = StringTable.GetString2(414476) + Space(44)
            linea7 = rec1
            driga = linea4 & linea5 & linea6 & linea7
            grid.AddItem(linea4 + StringTable.GetString2(11550) + Trim(linea5) + StringTable.GetString2(11550) + linea6 + StringTable.GetString2(11550) + Trim(linea7), -1)
            rec = Space(15)
            rec1 = Space(15)
            ' The label pairs here are swapped relative to the first section's. For example, strc5
            ' 400 and strc6 650 take the Else branch, printing 250 on the left, and both grand
            ' totals become 650.
            If strc5 > strc6 Then
                DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(strc5 - strc6), rec1, 15, 2)
                linea4 = Space(65)
                linea5 = ""
                If AppState.CacheMinutes = 7 Then
                    linea6 = StringTable.GetString2(1160568) + Space(30)
                Else
                    linea6 = StringTable.GetString2(1160616) + Space(30)
                End If
                linea7 = rec1
                tot1 = strc5
                tot2 = strc6 + (strc5 - strc6)
            Else
                DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(strc6 - strc5), rec, 15, 2)
                If AppState.CacheMinutes = 7 Then
                    linea4 = StringTable.GetString2(1160478) + Space(30)
                Else
                    linea4 = StringTable.GetString2(1160524) + Space(30)
                End If
                linea5 = rec
                linea6 = Space(65)
                linea7 = ""
                tot1 = strc5 + (strc6 - strc5)
                tot2 = strc6
            End If
            driga = linea4 & StringTable.GetString2(480) & linea6 & StringTable.GetString2(480)
            grid.AddItem(linea4 + StringTable.GetString2(11550) + Trim(linea5) + StringTable.GetString2(11550) + linea6 + StringTable.GetString2(11550) + Trim(linea7), -1)
            rec = Space(15)
            rec1 = Space(15)
            DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(tot1), rec, 15, 2)
            DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(tot2), rec1, 15, 2)
            linea4 = StringTable.GetString2(1160660) + Space(30)
            linea5 = rec
            linea6 = Space(50)
            linea7 = rec1
            driga = linea4 & StringTable.GetString2(480) & linea6 & StringTable.GetString2(480)
            grid.AddItem(linea4 + StringTable.GetString2(11550) + Trim(linea5) + StringTable.GetString2(11550) + linea6 + StringTable.GetString2(11550) + Trim(linea7), -1)
            driga = Space(132)
            ' The check passes when the first section's left-minus-right equals the second
            ' section's right-minus-left, rounded to two decimals: 1000 - 750 and 650 - 400 both
            ' give 250. On a mismatch, the first-section report type shows a warning and adds a
            ' grid row with the rounded gap, for example 10 for 260 against 250. Other report
            ' types add only a blank row, since their strc1 and strc3 stay 0.
            If Math.Round(strc1 - strc3, 2) = Math.Round(strc6 - strc5, 2) Then
            Else
                If reportType = StringTable.GetString2(738048) Then
                    If AppState.CacheMinutes = 7 Then
                        QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1160738) + caadaperm + StringTable.GetString2(533510) + piano + StringTable.GetString2(1160846) + CStr(Math.Round((strc1 - strc3) - (strc6 - strc5), 2)) + StringTable.GetString2(1160922), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                    Else
                        QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1161082) + caadaperm + StringTable.GetString2(533510) + piano + StringTable.GetString2(1160846) + CStr(Math.Round((strc1 - strc3) - (strc6 - strc5), 2)) + StringTable.GetString2(1160922), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                    End If
                    grid.AddItem(StringTable.GetString2(1161184) + CStr(Math.Round((strc1 - strc3) - (strc6 - strc5), 2)), -1)
                Else
                    driga = Space(132)
                    grid.AddItem("", -1)
                End If
            End If
            ' All areas are closed before the section totals are copied out to the ByRef Doubles
            ' and the progress form is closed.
            sx_CloseAll()
            assetsDebit = CDbl(strc1)
            assetsCredit = CDbl(strc3)
            incomeDebit = CDbl(strc5)
            incomeCredit = CDbl(strc6)
            progres.Close()
            Return BuildBalanceReport
' Answering Yes resumes at the failing statement, so a lasting error asks again. Answering No
' closes every area and the progress form, sets result to -1, and returns whatever the dictionary
' held. progres is Nothing when the error came before the form was created.
L0:
            If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1064936) + Err.Description + StringTable.GetString2(480) + CStr(Err.Number) + StringTable.GetString2(489566), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                Resume
            End If
            sx_CloseAll()
            If progres IsNot Nothing Then progres.Close()
            result = -1
            Return BuildBalanceReport
        End Function

    End Module

End Namespace
