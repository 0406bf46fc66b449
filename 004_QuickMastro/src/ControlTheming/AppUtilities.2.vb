' Validates and rebuilds archive records for source tables 16 to 24, then clears one string-table
' entry out of text fields. For each source record it parses fixed-width fields and looks up the
' record with the same key in BatchRunner.LastIndexThird. It compares table index, code, amount,
' dates and period, reports mismatches to the grid, and shows a message box for the serious ones.
' If a serious mismatch is confirmed, the archive record is deleted and appended again from the
' source data, and a flag set on rewrite triggers LicenseVerifier.RunProcess at the end. ApolloAPI
' calls act on whichever work area was last selected, so the code reselects before each read or
' move.
Imports Apollo
Imports AmountTools
Imports ApolloFormatting
Imports Connections
Imports Data
Imports Formatting
Imports ModeRouting
Imports ProgressDialogs
Imports QuickMastro
Imports Resources2
Imports SessionState
Imports UC_FLEXGRID

Namespace ControlTheming

    Partial Module AppUtilities

        ''' <summary>
        ''' Appends diagnostic lines to grid with AddItem(text, -1) and may show Critical or YesNo
        ''' message boxes. It returns result, which is assigned False at the start. The two early
        ''' exits after a failed key increment or a "No" answer call sx_CloseAll and close the
        ''' progress form before returning.
        ''' </summary>
        Public Function ImportRecords(ByRef grid As UC_DataGridView) As Boolean
            Dim result As Boolean
            Dim restartFlag As String
            Dim monthValue As Integer
            Dim archiveAmount As Decimal
            Dim archiveCode, archiveDateToFormatted, archiveDateTo, archiveDateFrom As String
            Dim archiveIndex, modeResult As Integer
            Dim archiveType As String
            Dim value10, value9, value8, value7, value6, value5, value4, value3, value2, value1, descText As String
            Dim flagChar, noteText, signChar, amountText, lastCode, lastKey As String
            Dim answer As Object
            Dim periodText As String
            Dim periodNumber, archiveMonth, sourceMonth As Integer
            Dim totalSign As String
            Dim totalAmount As Decimal
            Dim totalCode, archiveSign, archiveStatus, archiveTotal, errorFlag As String
            Dim sumAmounts, sumValues As Decimal
            Dim fieldName As String
            Dim index As Integer
            Dim mainAmountCopy, mainAmount As Decimal
            Dim mainCode, rowText, dateToFormatted, dateFromFormatted, lockText, periodField, noteField As String
            Dim dateTo, dateFrom, description, documentNumber, recordKey, normalizedKey, rawKey As String
            Dim recordCount, lastPercent, percent, counter, processed As Integer
            Dim recordIndex As Object
            Dim tableNumber As Integer
            Dim altSign, signValue, accountCode As String
            Dim lineCodes(10) As Object
            Dim lineAmounts(10) As Decimal
            Dim lineCurrencies(10) As Object
            Dim lineValues(10) As Object
            Dim lineFlags(10) As Object
            Dim lineSigns(10) As Object
            Dim lineNotes(10) As String
            Dim lineKeys(10) As String
            Dim keyField As String
            Dim formatter As DateFormatter

            result = False
            ' Opens the table that holds the two account codes. sx_Go(1) then positions on its
            ' first record, so accountA and accountB come from that record only.
            BatchRunner.OpenReportAmountColumnTable("", True)
            ApolloAPI.sx_Go(1)
            Dim accountA As String = ApolloAPI.sx_GetString(StringTable.GetString2(320724))
            Dim accountB As String = ApolloAPI.sx_GetString(StringTable.GetString2(320712))
            ApolloAPI.sx_Close()
            ' Defaults before any record is read. signValue and accountCode are reassigned for
            ' every record, and accountCode and altSign are reassigned again for each rebuilt
            ' record.
            accountCode = accountB
            signValue = StringTable.GetString2(46)
            altSign = StringTable.GetString2(64)
            ' A single progress form is reused for all nine tables and closed on every exit path.
            Dim progress As ProgressForm = New ProgressForm()
            BatchRunner.OpenTables(StringTable.GetString2(70), True)
            ' Each pass of this loop handles one source table. ModeRouter.ApplyMode is passed the
            ' table number and appears to make Setting144 refer to that table, because only
            ' Setting144 is selected afterwards.
            For tableNumber = 16 To 24
                ModeRouter.ApplyMode(tableNumber, modeResult, "")
                recordIndex = 1
                processed = 0
                counter = 0
                percent = 0
                lastPercent = 1
                ApolloAPI.sx_Select(BatchRunner.Setting144)
                recordCount = ApolloAPI.sx_RecCount()
                ApolloAPI.sx_GoTop()
                Do
                    processed = processed + 1
                    counter = counter + 1
                    If counter > 1 Or (lastPercent <> percent And recordCount > 0) Then
                        ' Percent is the truncated share of records read, clamped to 1..100. For
                        ' example, 37 of 200 gives Int(18.5) = 18, and the first record of 500
                        ' gives 0, which is raised to 1.
                        percent = CInt(Int(counter / recordCount * 100))
                        If percent = 0 Then percent = 1
                        If percent > 100 Then percent = 100
                        If percent <> lastPercent Then
                            progress.ProgressBar.Maximum = 100
                            progress.Text = StringTable.GetString2(1325884)
                            progress.ProgressBar.Value = percent
                            ' (tableNumber - 15) shows tables 16 to 24 to the user as steps 1 to
                            ' 9.
                            progress.labeltop.Text = StringTable.GetString2(1325904) & (tableNumber - 15) & StringTable.GetString2(1325972)
                            progress.labelfondo.Text = Str(Int(progress.ProgressBar.Value / progress.ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
                            lastPercent = percent
                            progress.Show()
                            progress.Refresh()
                        End If
                    End If
                    ' A seek into LastIndexThird on the previous record leaves that area selected,
                    ' so Setting144 is selected again before Eof is tested and fields are read.
                    ApolloAPI.sx_Select(BatchRunner.Setting144)
                    If ApolloAPI.sx_Eof() <> 0 Then Exit Do
                    rawKey = ApolloAPI.sx_GetString(StringTable.GetString2(135010))
                    normalizedKey = AmountFormatter.NormalizeText(rawKey)
                    recordKey = ApolloAPI.sx_GetString(StringTable.GetString2(134854))
                    documentNumber = AmountFormatter.FormatNumberText(recordKey)
                    description = ApolloAPI.sx_GetString(StringTable.GetString2(135022))
                    dateFrom = ApolloAPI.sx_GetString(StringTable.GetString2(134866))
                    dateTo = ApolloAPI.sx_GetString(StringTable.GetString2(134882))
                    noteField = ApolloAPI.sx_GetString(StringTable.GetString2(132866))
                    periodField = ApolloAPI.sx_GetString(StringTable.GetString2(135036))
                    lockText = ApolloAPI.sx_GetString(StringTable.GetString2(135128)).Trim()
                    dateFromFormatted = Mid(dateFrom, 1, 2) & StringTable.GetString2(666) & Mid(dateFrom, 3, 2) & StringTable.GetString2(666) & Mid(dateFrom, 5, 4)
                    dateToFormatted = Mid(dateTo, 1, 2) & StringTable.GetString2(666) & Mid(dateTo, 3, 2) & StringTable.GetString2(666) & Mid(dateTo, 5, 4)
                    rowText = ApolloAPI.sx_GetString(StringTable.GetString2(135150))
                    ' Fixed-width layout of the main row: characters 1-7 are the code, 8-16 a
                    ' nine-character amount, and 17 the sign. The sign becomes signValue, which
                    ' later chooses the account mapping.
                    mainCode = Mid(rowText, 1, 7)
                    ' The amount text is normalized, parsed with Val and rounded to two decimals.
                    ' Val reads only the leading number, so non-numeric text gives 0.
                    mainAmount = CDec(Math.Round(Val(AmountFormatter.NormalizeDecimalText(Mid(rowText, 8, 9))), 2))
                    mainAmountCopy = mainAmount
                    signValue = Mid(rowText, 17, 1)
                    ' Reads the nine line fields numbered 1 to 9, whose names are a string-table
                    ' prefix followed by the index. Element 0 of each array stays unused.
                    For index = 1 To 9
                        ApolloAPI.sx_Select(BatchRunner.Setting144)
                        ' Each line field is cut as follows: code 1-7, amount 8-16, currency
                        ' 17-19, value 20-28, flag 29, sign 30 and note 31-44.
                        keyField = StringTable.GetString2(135162) & Trim(Str(index))
                        lineKeys(index) = ApolloAPI.sx_GetString(keyField)
                        fieldName = StringTable.GetString2(134930) & Trim(Str(index))
                        rowText = ApolloAPI.sx_GetString(fieldName)
                        lineCodes(index) = Mid(rowText, 1, 7)
                        lineAmounts(index) = CDec(Math.Round(Val(AmountFormatter.NormalizeDecimalText(Mid(rowText, 8, 9))), 2))
                        lineCurrencies(index) = Mid(rowText, 17, 3)
                        ' A line value is parsed only when its key field has text. Otherwise it is
                        ' set to entry 1580.
                        If AppHelpers.HasText(lineKeys(index)) Then
                            lineValues(index) = AmountFormatter.NormalizeDecimalText(Mid(rowText, 20, 9))
                        Else
                            lineValues(index) = StringTable.GetString2(1580)
                        End If
                        lineFlags(index) = Mid(rowText, 29, 1)
                        lineSigns(index) = Mid(rowText, 30, 1)
                        ' Padding with 14 spaces before Mid guarantees a 14-character note even
                        ' when the stored row is shorter than 44 characters.
                        lineNotes(index) = Mid(rowText & Space(14), 31, 14)
                    Next
                    sumValues = 0
                    sumAmounts = 0
                    For index = 1 To 9
                        ' sumValues adds up only the lines whose key parses to a non-zero number.
                        ' It becomes the amount of the rebuilt total line.
                        If Val(lineKeys(index)) <> 0 Then sumValues = CDec(sumValues + Val(lineValues(index)))
                        sumAmounts = sumAmounts + lineAmounts(index)
                    Next
                    errorFlag = StringTable.GetString2(360)
                    ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                    ' A seek result of 0 means no archive record has this key. The record is
                    ' reported and flagged, and the archive* variables are set from the source so
                    ' that the checks below do not add a second table-index error.
                    If ApolloAPI.sx_Seek(recordKey) = 0 Then
                        grid.AddItem(StringTable.GetString2(1326000) & recordKey & StringTable.GetString2(1326074) & dateToFormatted & StringTable.GetString2(538430) & description & StringTable.GetString2(1326120) & mainCode & StringTable.GetString2(1326150) & Str(mainAmount) & StringTable.GetString2(1326172), -1)
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(1279852) & recordKey & StringTable.GetString2(1279948), MsgBoxStyle.Critical, "")
                        errorFlag = StringTable.GetString2(106)
                        archiveType = ""
                        archiveIndex = tableNumber - AppState.HeaderRowHeight
                        archiveDateFrom = dateFrom
                        archiveDateTo = dateTo
                        archiveDateToFormatted = dateToFormatted
                    Else
                        ' Key found: the stored type, total line, status, table index and dates
                        ' are read from the archive record. The main and total rows are split with
                        ' the same 7/9/1 layout as the source.
                        archiveType = ApolloAPI.sx_GetString(StringTable.GetString2(134900))
                        archiveTotal = ApolloAPI.sx_GetString(StringTable.GetString2(134958))
                        archiveStatus = ApolloAPI.sx_GetString(StringTable.GetString2(134916))
                        archiveIndex = CInt(ApolloAPI.sx_GetDouble(StringTable.GetString2(134974)))
                        archiveDateFrom = ApolloAPI.sx_GetString(StringTable.GetString2(134866))
                        archiveDateTo = ApolloAPI.sx_GetString(StringTable.GetString2(134882))
                        archiveDateToFormatted = Mid(archiveDateTo, 1, 2) & StringTable.GetString2(666) & Mid(archiveDateTo, 3, 2) & StringTable.GetString2(666) & Mid(archiveDateTo, 5, 4)
                        rowText = ApolloAPI.sx_GetString(StringTable.GetString2(135150))
                        archiveCode = Mid(rowText, 1, 7)
                        archiveAmount = CDec(Val(AmountFormatter.NormalizeDecimalText(Mid(rowText, 8, 9))))
                        archiveSign = Mid(rowText, 17, 1)
                        ' Only the first character of the status is kept.
                        archiveStatus = Mid(archiveStatus, 1, 1)
                        totalCode = Mid(archiveTotal, 1, 7)
                        totalAmount = CDec(Val(AmountFormatter.NormalizeDecimalText(Mid(archiveTotal, 8, 9))))
                        totalSign = Mid(archiveTotal, 17, 1)
                    End If
                    If archiveIndex + AppState.HeaderRowHeight <> tableNumber Then
                        grid.AddItem(StringTable.GetString2(1280102) & recordKey & StringTable.GetString2(1326318), -1)
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(1280102) & recordKey & StringTable.GetString2(1280198), MsgBoxStyle.Critical, "")
                        errorFlag = StringTable.GetString2(106)
                    End If
                    If archiveIndex = 0 Or mainCode <> archiveCode Or mainAmount <> archiveAmount Then errorFlag = StringTable.GetString2(106)
                    ' A date difference is accepted when the source month (characters 3-4) equals
                    ' the archive month or is one less. For example, 3 against 4 passes and 3
                    ' against 5 does not.
                    If dateFrom <> archiveDateFrom Or dateTo <> archiveDateTo Then
                        sourceMonth = CInt(Val(Mid(dateTo, 3, 2)))
                        archiveMonth = CInt(Val(Mid(archiveDateTo, 3, 2)))
                        If sourceMonth + 1 <> archiveMonth And sourceMonth <> archiveMonth Then
                            ' In the PeriodMode matching entry 16796, a month gap is serious only
                            ' when the archive type is not entry 132856 and the lock field is
                            ' blank. In any other mode it is only reported to the grid.
                            If AppState.PeriodMode = StringTable.GetString2(16796) Then
                                If Trim(archiveType) <> StringTable.GetString2(132856) And Trim(lockText) = "" Then errorFlag = StringTable.GetString2(106)
                            Else
                                grid.AddItem(StringTable.GetString2(1326430) & dateToFormatted & StringTable.GetString2(1326490) & archiveDateToFormatted & StringTable.GetString2(1326570) & sourceMonth & StringTable.GetString2(1326596) & recordKey, -1)
                            End If
                        End If
                    End If
                    periodNumber = CInt(Val(periodField))
                    monthValue = CInt(Val(Mid(dateTo, 3, 2)))
                    ' When the source year is later than the archive year and the record is not
                    ' locked, this mode moves the expected month forward by one. The record is
                    ' flagged unless the source year is exactly the archive year + 1.
                    If Val(Mid(dateTo, 5, 4)) > Val(Mid(archiveDateTo, 5, 4)) And Trim(lockText) = "" Then
                        If AppState.PeriodMode = StringTable.GetString2(16796) Then
                            monthValue = CInt(Val(Mid(dateTo, 3, 2)) + 1)
                            If Val(Mid(dateTo, 5, 4)) <> Val(Mid(archiveDateTo, 5, 4)) + 1 Then errorFlag = StringTable.GetString2(106)
                        End If
                    End If
                    formatter = New DateFormatter()
                    ' For archive type 132856, the period field must equal monthValue +
                    ' RoundingMode. When it does not, the expected period is reported as a period
                    ' number plus a year.
                    If Trim(archiveType) = StringTable.GetString2(132856) And monthValue + AppState.RoundingMode <> periodNumber Then
                        ' Periods above 12 roll into the next year. For example, period 14 with an
                        ' archive year Y is shown as 2, then entry 666, then Y+1.
                        If periodNumber > 12 Then
                            periodNumber = CInt(CStr(periodNumber - 12))
                            periodText = periodNumber & StringTable.GetString2(666) & CStr(Val(Mid(archiveDateTo, 5, 4)) + 1)
                        Else
                            ' Periods up to 12 are formatted through DateFormatter with pattern
                            ' entry 498, followed by the archive year.
                            periodText = formatter.Format(periodNumber, StringTable.GetString2(498)) & StringTable.GetString2(666) & Mid(archiveDateTo, 5, 4)
                        End If
                        grid.AddItem(StringTable.GetString2(1326638) & periodText & StringTable.GetString2(1326720) & archiveDateToFormatted & StringTable.GetString2(1326596) & recordKey, -1)
                    Else
                        ' For other types in this mode, the period may equal monthValue or
                        ' monthValue + 1. Any other value is reported to the grid without setting
                        ' the error flag.
                        If AppState.PeriodMode = StringTable.GetString2(16796) Then
                            If periodNumber <> monthValue And periodNumber <> monthValue + 1 Then grid.AddItem(StringTable.GetString2(1326790) & dateToFormatted & StringTable.GetString2(1326570) & periodNumber & StringTable.GetString2(1326862) & archiveDateToFormatted & StringTable.GetString2(1326570) & monthValue & StringTable.GetString2(1326596) & recordKey, -1)
                        End If
                    End If
                    ' A rebuild is offered only for flagged records whose document number parses
                    ' to a positive value. Flagged records with no number are left as they are.
                    If errorFlag = StringTable.GetString2(106) And Val(documentNumber) > 0 Then
                        answer = StringTable.GetString2(360)
                        If MsgBoxOverrides.MsgBox(StringTable.GetString2(1279852) & documentNumber & StringTable.GetString2(1326926), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "") = MsgBoxResult.Yes Then answer = StringTable.GetString2(106)
                        If answer = StringTable.GetString2(106) Then
                            restartFlag = CStr(1)
                            ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                            ApolloAPI.sx_GoBottom()
                            ' Reads the key of the last record in the LastIndexThird order and
                            ' increments it. If IncrementWithLimits returns entry 30804, the
                            ' method aborts before anything is deleted.
                            lastKey = ApolloAPI.sx_GetString(StringTable.GetString2(134854))
                            lastCode = AmountFormatter.NormalizeTextSafe(lastKey)
                            lastCode = AmountFormatter.IncrementWithLimits(lastCode)
                            If lastCode = StringTable.GetString2(30804) Then
                                ApolloAPI.sx_CloseAll()
                                progress.Close()
                                Return result
                            End If
                            ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                            ' Removes the existing archive record. Pack runs right after the
                            ' commit, before the record is appended again.
                            If ApolloAPI.sx_Seek(recordKey) <> 0 Then
                                ApolloAPI.sx_Delete()
                                ApolloAPI.sx_Commit()
                                ApolloAPI.sx_Pack()
                            End If
                            ' If the key is still found after the delete, the user chooses to go
                            ' on, which adds a second record, or to abort the whole import.
                            ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                            If ApolloAPI.sx_Seek(recordKey) <> 0 Then
                                grid.AddItem(StringTable.GetString2(1326962) & AmountFormatter.NormalizeTextSafe(recordKey), -1)
                                If MsgBoxOverrides.MsgBox(StringTable.GetString2(1327032) & AmountFormatter.NormalizeTextSafe(recordKey) & StringTable.GetString2(489566) & documentNumber, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, StringTable.GetString2(1720)) = MsgBoxResult.No Then
                                    ApolloAPI.sx_CloseAll()
                                    progress.Close()
                                    Return result
                                End If
                            End If
                            GetMessageText(archiveType, tableNumber)
                            ' Chooses the account for the rebuilt total line from the row sign.
                            ' For tables 17-20, sign entry 46 maps to accountB and altSign entry
                            ' 64. Tables 16 and 21-24 use the reverse: sign entry 46 maps to
                            ' accountA and altSign entry 64.
                            If tableNumber >= 17 And tableNumber <= 20 Then
                                If signValue = StringTable.GetString2(46) Then
                                    accountCode = accountB
                                    altSign = StringTable.GetString2(64)
                                Else
                                    accountCode = accountA
                                    altSign = StringTable.GetString2(46)
                                End If
                            End If
                            ' For example, on table 22 with sign entry 46, accountCode becomes
                            ' accountA, while the same sign on table 18 gives accountB.
                            If tableNumber = 16 Or (tableNumber >= 21 And tableNumber <= 24) Then
                                If signValue = StringTable.GetString2(46) Then
                                    accountCode = accountA
                                    altSign = StringTable.GetString2(64)
                                Else
                                    accountCode = accountB
                                    altSign = StringTable.GetString2(46)
                                End If
                            End If
                            ' The new record is appended to the area selected here, and each
                            ' sx_Replace and sx_PutDouble below writes to that appended record.
                            ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                            ApolloAPI.sx_AppendBlank()
                            dateFrom = Mid(dateFromFormatted, 1, 2) & Mid(dateFromFormatted, 4, 2) & Mid(dateFromFormatted, 7, 4)
                            dateTo = Mid(dateToFormatted, 1, 2) & Mid(dateToFormatted, 4, 2) & Mid(dateToFormatted, 7, 4)
                            ' Each field is written with sx_Replace, passing the field name, the
                            ' constant 1024 and the value's bytes from
                            ' ByteConverter.ToDefaultBytes.
                            ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(recordKey))
                            ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(dateFrom))
                            ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(dateTo))
                            ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(noteField))
                            ApolloAPI.sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(archiveType))
                            ' The status of a rebuilt record is written as entry 360.
                            ApolloAPI.sx_Replace(StringTable.GetString2(134916), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(360)))
                            mainAmount = Math.Round(mainAmount, 2)
                            sumValues = Math.Round(sumValues, 2)
                            rowText = Mid(mainCode, 1, 7)
                            ' FormatCheckAmountDecimal output is trimmed, padded with 9 spaces and
                            ' cut to 9 characters. This keeps the amount left-aligned in its fixed
                            ' 9-character slot.
                            amountText = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(mainAmount, 9)) & Space(9), 1, 9)
                            signChar = Mid(signValue, 1, 1)
                            ApolloAPI.sx_Replace(StringTable.GetString2(135150), 1024, ByteConverter.ToDefaultBytes(rowText & amountText & signChar))
                            ' Line fields are written as code 7, amount 9, sign 1, note 14 and
                            ' flag 1 characters. Currency and value are not part of what is
                            ' written back.
                            For index = 1 To 9
                                rowText = Mid(CStr(lineCodes(index)), 1, 7)
                                amountText = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(lineAmounts(index), 9)) & Space(9), 1, 9)
                                signChar = Mid(CStr(lineSigns(index)), 1, 1)
                                noteText = Mid(lineNotes(index), 1, 14)
                                flagChar = Mid(CStr(lineFlags(index)), 1, 1)
                                fieldName = StringTable.GetString2(134930) & Trim(Str(index))
                                ApolloAPI.sx_Replace(fieldName, 1024, ByteConverter.ToDefaultBytes(rowText & amountText & signChar & noteText & flagChar))
                            Next
                            ' The total line uses the chosen account, the rounded sumValues,
                            ' altSign, the first 14 characters of the record's note, and flag
                            ' entry 360.
                            rowText = Mid(accountCode, 1, 7)
                            amountText = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(sumValues, 9)) & Space(9), 1, 9)
                            signChar = Mid(altSign, 1, 1)
                            noteText = Mid(noteField, 1, 14)
                            flagChar = StringTable.GetString2(360)
                            ApolloAPI.sx_Replace(StringTable.GetString2(134958), 1024, ByteConverter.ToDefaultBytes(rowText & amountText & signChar & noteText & flagChar))
                            ApolloAPI.sx_PutDouble(StringTable.GetString2(134974), tableNumber - AppState.HeaderRowHeight)
                        End If
                    End If
                    ' The row is advanced in the source table, which must be reselected because
                    ' the rebuild branch left LastIndexThird selected.
                    ApolloAPI.sx_Select(BatchRunner.Setting144)
                    ApolloAPI.sx_Skip(1)
                    If ApolloAPI.sx_Eof() <> 0 Then Exit Do
                    recordIndex = recordIndex + 1
                    ApolloAPI.sx_Select(BatchRunner.Setting144)
                Loop
                ApolloAPI.sx_Select(BatchRunner.Setting144)
                ApolloAPI.sx_Close()
            Next
            ApolloAPI.sx_CloseAll()
            ' Second pass: each source table is reopened with mode argument entry 70. Entry 11550
            ' is replaced with entry 480 in the description and note fields.
            For tableNumber = 16 To 24
                ModeRouter.ApplyMode(tableNumber, modeResult, StringTable.GetString2(70))
                ApolloAPI.sx_Select(BatchRunner.Setting144)
                ApolloAPI.sx_GoTop()
                Do
                    descText = ApolloAPI.sx_GetString(StringTable.GetString2(135022))
                    noteField = ApolloAPI.sx_GetString(StringTable.GetString2(132866))
                    ' Fields are written back only when at least one of the two contains entry
                    ' 11550, so unchanged records are not rewritten.
                    If InStr(noteField, StringTable.GetString2(11550)) > 0 Or InStr(descText, StringTable.GetString2(11550)) > 0 Then
                        descText = Replace(descText, StringTable.GetString2(11550), StringTable.GetString2(480))
                        noteField = Replace(noteField, StringTable.GetString2(11550), StringTable.GetString2(480))
                        ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(noteField))
                        ApolloAPI.sx_Replace(StringTable.GetString2(135022), 1024, ByteConverter.ToDefaultBytes(descText))
                    End If
                    ApolloAPI.sx_Skip(1)
                    If ApolloAPI.sx_Eof() <> 0 Then Exit Do
                Loop
                ApolloAPI.sx_Close()
            Next
            ApolloAPI.sx_CloseAll()
            ' Third pass: the table opened by OpenTables with entry 70 gets the same replacement
            ' across ten value fields and the note field.
            BatchRunner.OpenTables(StringTable.GetString2(70), True)
            ApolloAPI.sx_GoTop()
            Do
                value1 = ApolloAPI.sx_GetString(StringTable.GetString2(1327100))
                value2 = ApolloAPI.sx_GetString(StringTable.GetString2(1172278))
                value3 = ApolloAPI.sx_GetString(StringTable.GetString2(1327120))
                value4 = ApolloAPI.sx_GetString(StringTable.GetString2(1327140))
                value5 = ApolloAPI.sx_GetString(StringTable.GetString2(1327160))
                value6 = ApolloAPI.sx_GetString(StringTable.GetString2(1327180))
                value7 = ApolloAPI.sx_GetString(StringTable.GetString2(1327200))
                value8 = ApolloAPI.sx_GetString(StringTable.GetString2(1327220))
                value9 = ApolloAPI.sx_GetString(StringTable.GetString2(1327240))
                value10 = ApolloAPI.sx_GetString(StringTable.GetString2(1327260))
                noteField = ApolloAPI.sx_GetString(StringTable.GetString2(132866))
                ' If any of the eleven fields contains entry 11550, all eleven are processed and
                ' written back together. Fields without a match are written back unchanged.
                If InStr(noteField, StringTable.GetString2(11550)) > 0 Or InStr(value1, StringTable.GetString2(11550)) > 0 Or InStr(value2, StringTable.GetString2(11550)) > 0 Or InStr(value3, StringTable.GetString2(11550)) > 0 Or InStr(value4, StringTable.GetString2(11550)) > 0 Or InStr(value5, StringTable.GetString2(11550)) > 0 Or InStr(value6, StringTable.GetString2(11550)) > 0 Or InStr(value7, StringTable.GetString2(11550)) > 0 Or InStr(value8, StringTable.GetString2(11550)) > 0 Or InStr(value9, StringTable.GetString2(11550)) > 0 Or InStr(value10, StringTable.GetString2(11550)) > 0 Then
                    value1 = Replace(value1, StringTable.GetString2(11550), StringTable.GetString2(480))
                    value2 = Replace(value2, StringTable.GetString2(11550), StringTable.GetString2(480))
                    value3 = Replace(value3, StringTable.GetString2(11550), StringTable.GetString2(480))
                    value4 = Replace(value4, StringTable.GetString2(11550), StringTable.GetString2(480))
                    value5 = Replace(value5, StringTable.GetString2(11550), StringTable.GetString2(480))
                    value6 = Replace(value6, StringTable.GetString2(11550), StringTable.GetString2(480))
                    value7 = Replace(value7, StringTable.GetString2(11550), StringTable.GetString2(480))
                    value8 = Replace(value8, StringTable.GetString2(11550), StringTable.GetString2(480))
                    value9 = Replace(value9, StringTable.GetString2(11550), StringTable.GetString2(480))
                    value10 = Replace(value10, StringTable.GetString2(11550), StringTable.GetString2(480))
                    noteField = Replace(noteField, StringTable.GetString2(11550), StringTable.GetString2(480))
                    ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(noteField))
                    ApolloAPI.sx_Replace(StringTable.GetString2(1327100), 1024, ByteConverter.ToDefaultBytes(value1))
                    ApolloAPI.sx_Replace(StringTable.GetString2(1172278), 1024, ByteConverter.ToDefaultBytes(value2))
                    ApolloAPI.sx_Replace(StringTable.GetString2(1327120), 1024, ByteConverter.ToDefaultBytes(value3))
                    ApolloAPI.sx_Replace(StringTable.GetString2(1327140), 1024, ByteConverter.ToDefaultBytes(value4))
                    ApolloAPI.sx_Replace(StringTable.GetString2(1327160), 1024, ByteConverter.ToDefaultBytes(value5))
                    ApolloAPI.sx_Replace(StringTable.GetString2(1327180), 1024, ByteConverter.ToDefaultBytes(value6))
                    ApolloAPI.sx_Replace(StringTable.GetString2(1327200), 1024, ByteConverter.ToDefaultBytes(value7))
                    ApolloAPI.sx_Replace(StringTable.GetString2(1327220), 1024, ByteConverter.ToDefaultBytes(value8))
                    ApolloAPI.sx_Replace(StringTable.GetString2(1327240), 1024, ByteConverter.ToDefaultBytes(value9))
                    ApolloAPI.sx_Replace(StringTable.GetString2(1327260), 1024, ByteConverter.ToDefaultBytes(value10))
                End If
                ApolloAPI.sx_Skip(1)
                If ApolloAPI.sx_Eof() <> 0 Then Exit Do
            Loop
            ApolloAPI.sx_CloseAll()
            progress.Close()
            ' restartFlag becomes "1" only after the user confirms a rebuild. In that case
            ' RunProcess is called once, after all tables have been closed.
            If CDbl(restartFlag) = 1 Then LicenseVerifier.RunProcess("", False, False, False)
            Return result
        End Function

    End Module

End Namespace
