' Recomputes per-account balance columns in an account table from two sources of dated postings.
' It then turns those balances into a grid listing with group totals, plus a second grid of tax
' figures. BuildReport drives the flow: it calls ProcessAccountBalances first, copies every
' account with a nonzero balance into a result table, and reads that table back to fill the report
' grid. All data access goes through ApolloAPI's current-area model, so each step selects its work
' area before reading, seeking, writing or skipping, and the shared area handles live on
' BatchRunner. ShowBalanceDetails separately lists a fixed query's result in a dialog, and the two
' highlighting helpers shade and bold a grid's last row.
Imports AmountTools
Imports Apollo
Imports ApolloFormatting
Imports Calculation
Imports Calculations
Imports ClinicLedger
Imports CsvSupport
Imports Data
Imports FileUtilities
Imports Formatting
Imports MessageLists
Imports NumberFormatting
Imports ProgressDialogs
Imports PromptDialogs
Imports QuickMastro
Imports Resources2
Imports SessionState

Namespace ReportingApp
    ''' <summary>
    ''' Holds no fields of its own. Each procedure keeps its working values in locals and reaches
    ''' shared state only through AppState and the area handles exposed by BatchRunner, so a call
    ''' leaves behind only what it writes to tables, grids and files.
    ''' </summary>
    Module ReportBuilder

        ''' <summary>
        ''' Shades every cell of the grid's final row and sets its font to bold at the grid's
        ''' default font size, truncated to a whole number by CInt. The grid must already hold at
        ''' least one row, because the target row index is RowCount minus one; it is called right
        ''' after the row to be marked has been added.
        ''' </summary>
        Private Sub HighlightLastRow(ByRef grid As UC_FLEXGRID.UC_DataGridView)
            With grid
                .CellBack(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1) = Color.WhiteSmoke
                .CellFont(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1, CInt(CType(grid, DataGridView).DefaultCellStyle.Font.Size)) = FontStyle.Bold
            End With
        End Sub

        ''' <summary>
        ''' Applies the same shading and bold font as HighlightLastRow, over the same last-row range
        ''' and with the same default-size rule.
        ''' </summary>
        Private Sub HighlightTotalRow(ByRef grid As UC_FLEXGRID.UC_DataGridView)
            With grid
                .CellBack(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1) = Color.WhiteSmoke
                .CellFont(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1, CInt(CType(grid, DataGridView).DefaultCellStyle.Font.Size)) = FontStyle.Bold
            End With
        End Sub

        ''' <summary>
        ''' Rebuilds four numeric columns of the account table from postings. result is an in/out
        ''' status: 3 means the run stopped, either because the prompt returned 3 or the source file
        ''' was missing, and every area was closed; 0 means it went ahead. dateText carries the
        ''' period end into each date range check and may be replaced by the prompt. mode decides
        ''' whether the prompt appears. total and otherTotal are zeroed on entry.
        ''' </summary>
        Public Sub ProcessAccountBalances(ByRef result As Integer, ByRef dateText As String, mode As String, ByRef total As Decimal, ByRef otherTotal As Decimal)
            total = 0
            otherTotal = 0
            Dim sourceFile, targetFile, noteCode, rowDate, periodText As String
            Dim inRange As Short
            Dim tagDate, tagCode, tagName, tagGroup, index As Integer
            Dim debit, credit, correction As Decimal
            correction = 0
            ' Only this mode value shows the text prompt. The prompt may change dateText, and a
            ' result of 3 aborts the run before any file is touched. In both branches periodText
            ' takes the currency code from AppState, and that value is passed as the second
            ' argument of every range check below.
            If mode = StringTable.GetString2(52) Then
                periodText = AppState.CurrencyCode
                dateText = AppState.CurrentDateTimeText
                result = 0
                DialogPrompts.PromptForText(dateText, result, False, False)
                If result = 3 Then
                    ApolloAPI.sx_CloseAll()
                    Exit Sub
                End If
            Else
                periodText = AppState.CurrencyCode
            End If
            LedgerOperations.RecalculateAccountTotals("")
            noteCode = AppState.ClientNote
            ' Both names are built from the same client code, region, spacer, note code and
            ' suffix; only the middle part taken from AppState differs. One client and note
            ' therefore always map to a matching source and target pair.
            sourceFile = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ReportTargetText & noteCode & StringTable.GetString2(90252)
            targetFile = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonCalculateText & noteCode & StringTable.GetString2(90252)

            Dim oldFile As String
            Dim recordNo As Integer
            Dim indexFile As String
            Dim recordKey, recordType, causeCode, statusCode, headerText, recordText As String
            Dim mainAccount, mainSign, mainDescription, mainFlag, fieldName As String
            Dim mainAmount As Double
            Dim slot As Integer
            Dim adjustedAmount As Decimal
            Dim prevReference, prevSubAccount, subAccount, yearCode, prevYearCode, entryDescription, prevField1, prevDate, regDate, lineAccount As String
            Dim extraAmount As Decimal
            Dim closedFlag As String
            Dim counterAccount, signCode, entryDate As String
            Dim adjustment3, entryAmount, value3, residual, value1, value2, adjustment1, adjustment2 As Decimal
            Dim workArea As Short
            Dim prevMissing As Boolean
            Dim otherYear As Boolean
            Dim yearDebit, yearCredit, ratio, proratedAmount, netAmount As Decimal
            Dim prevYearText, prevFile, prevFileBase As String
            Dim accountActive, lineActive As Boolean
            Dim lineTotal, lineAmount, grossAmount As Decimal
            Dim assetCount, liabilityCount, lineCount As Integer

            ' Dir returns an empty string when the path does not exist. A missing source therefore
            ' ends the run after a critical message, with result 3 and every open area closed;
            ' callers test for 3.
            If Dir(sourceFile) = "" Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(129744) & Trim(sourceFile) & StringTable.GetString2(153056), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                result = 3
                ApolloAPI.sx_CloseAll()
            Else
                ' The old file reuses the target's base name with a different suffix and is
                ' deleted before the copy, so nothing of that name is left when the table is
                ' reopened and its tags rebuilt.
                oldFile = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonCalculateText & noteCode & StringTable.GetString2(177568)
                If Dir(oldFile) <> "" Then Kill(oldFile)
                FileReplacer.ReplaceFile(sourceFile, targetFile, StringTable.GetString2(70))
                ' recordNo drives the clearing walk below, and result is set to 0 to report that
                ' the run went ahead.
                recordNo = 0
                result = 0
                BatchRunner.RunSecondaryOrderPass(StringTable.GetString2(70), True)
                ApolloAPI.sx_Select(BatchRunner.SecondaryPageCursor)
                indexFile = AppState.IndexFileName
                ' Four tags are built on the index file named in AppState, each from a pair of
                ' fixed strings. A returned 0 counts as a failure and triggers one critical
                ' message, but the run continues either way.
                tagCode = ApolloAPI.sx_IndexTag(indexFile, StringTable.GetString2(30350), StringTable.GetString2(127532), 0, 0, "")
                tagName = ApolloAPI.sx_IndexTag(indexFile, StringTable.GetString2(30080), StringTable.GetString2(44606), 0, 0, "")
                tagDate = ApolloAPI.sx_IndexTag(indexFile, StringTable.GetString2(46454), StringTable.GetString2(1270786), 0, 0, "")
                tagGroup = ApolloAPI.sx_IndexTag(indexFile, StringTable.GetString2(61350), StringTable.GetString2(1213070), 0, 0, "")
                If tagCode = 0 Or tagName = 0 Or tagDate = 0 Or tagGroup = 0 Then MsgBoxOverrides.MsgBox(StringTable.GetString2(561372) & AppState.ReportExtraColumnF, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                ' Sets the active order from the first tag's area, so every sx_Seek on this table
                ' below searches by that tag's key.
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                ' Clears the four balance columns on every record by walking record numbers from 1
                ' until sx_Go lands past the end. Going by number visits records in physical order
                ' whatever order was just set. Each record is committed at once, so later postings
                ' add to zero instead of amounts left from an earlier run.
                Do
                    recordNo = recordNo + 1
                    ApolloAPI.sx_Go(recordNo)
                    If ApolloAPI.sx_Eof() <> 0 Then Exit Do
                    ApolloAPI.sx_PutDouble(StringTable.GetString2(127554), 0)
                    ApolloAPI.sx_PutDouble(StringTable.GetString2(127564), 0)
                    ApolloAPI.sx_PutDouble(StringTable.GetString2(127574), 0)
                    ApolloAPI.sx_PutDouble(StringTable.GetString2(127584), 0)
                    ApolloAPI.sx_Commit()
                Loop

                ' Ten line slots, indexed 1 to 10 with element 0 unused, hold the fixed-width
                ' pieces of a posting's line fields. They are primed with blanks and default sign
                ' and flag strings, and every qualifying record overwrites all ten before they are
                ' read.
                Dim descriptions(10) As String
                Dim accountCodes(10) As String
                Dim signs(10) As String
                Dim amounts(10) As Decimal
                Dim flags(10) As String
                For index = 1 To 10
                    descriptions(index) = Space(30)
                    accountCodes(index) = Space(7)
                    signs(index) = StringTable.GetString2(64)
                    amounts(index) = 0
                    flags(index) = StringTable.GetString2(360)
                Next

                ' Walks the posting table from its top. The area is reselected at the start of
                ' each pass because posting a line leaves the account table current, and these
                ' fields must come from the posting record.
                BatchRunner.OpenReportQuantityColumnTable("", True)
                ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                ApolloAPI.sx_GoTop()
                Do
                    ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                    recordKey = ApolloAPI.sx_GetString(StringTable.GetString2(134854))
                    recordType = ApolloAPI.sx_GetString(StringTable.GetString2(134866))
                    rowDate = ApolloAPI.sx_GetString(StringTable.GetString2(134882))
                    ' A fixed string is appended to the trimmed cause code, so the comparisons
                    ' below match the trimmed code plus that string rather than the raw field.
                    causeCode = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(134900))) & StringTable.GetString2(480)
                    statusCode = ApolloAPI.sx_GetString(StringTable.GetString2(318028)).Trim()
                    inRange = 0
                    ' inRange is reset to 0 first, so a record counts only if IsDateInRange sets
                    ' it to 1.
                    DateChecks.IsDateInRange(rowDate, periodText, dateText, inRange)
                    ' These sixteen cause codes force a record out of range whatever its date, so
                    ' their amounts never reach the balance columns.
                    If causeCode = StringTable.GetString2(332362) Or causeCode = StringTable.GetString2(318346) Or causeCode = StringTable.GetString2(318358) Or causeCode = StringTable.GetString2(318370) Then inRange = 0
                    If causeCode = StringTable.GetString2(332372) Or causeCode = StringTable.GetString2(318576) Or causeCode = StringTable.GetString2(318588) Or causeCode = StringTable.GetString2(318600) Then inRange = 0
                    If causeCode = StringTable.GetString2(332434) Or causeCode = StringTable.GetString2(277210) Or causeCode = StringTable.GetString2(277304) Or causeCode = StringTable.GetString2(277398) Then inRange = 0
                    If causeCode = StringTable.GetString2(332446) Or causeCode = StringTable.GetString2(277586) Or causeCode = StringTable.GetString2(277680) Or causeCode = StringTable.GetString2(277774) Then inRange = 0
                    ' VB gives And higher precedence than Or, so this reads as (inRange = 1 And
                    ' status matches) Or (inRange = 1 And cause matches). An in-range record
                    ' qualifies either by its status or by one specific cause code; an
                    ' out-of-range record never qualifies.
                    If inRange = 1 And statusCode = StringTable.GetString2(106) Or inRange = 1 And causeCode = StringTable.GetString2(332382) Then
                        headerText = ApolloAPI.sx_GetString(StringTable.GetString2(132866))
                        recordText = ApolloAPI.sx_GetString(StringTable.GetString2(134958))
                        ' Each line field is fixed-width. Characters 1–7 hold the account code and
                        ' 8–16 a nine-character encoded amount, turned into a number by
                        ' DecodeAmountText and Val. Character 17 is the sign, 18–31 a
                        ' fourteen-character description and 32 a flag. The main line has its own
                        ' field; the ten further lines share one name prefix plus a slot digit.
                        mainAccount = Mid(recordText, 1, 7)
                        mainAmount = Val(AmountFormatter.DecodeAmountText(Mid(recordText, 8, 9)))
                        mainSign = Mid(recordText, 17, 1)
                        mainDescription = Mid(recordText, 18, 14)
                        mainFlag = Mid(recordText, 32, 1)
                        ' Slot digits run 0 to 9 while array indexes run 1 to 10, so index 1 reads
                        ' the field ending in 0 and index 10 the field ending in 9.
                        For index = 1 To 10
                            slot = index - 1
                            fieldName = StringTable.GetString2(134930) & Trim(Str(slot))
                            recordText = ApolloAPI.sx_GetString(fieldName)
                            accountCodes(index) = Mid(recordText, 1, 7)
                            amounts(index) = Val(AmountFormatter.DecodeAmountText(Mid(recordText, 8, 9)))
                            signs(index) = Mid(recordText, 17, 1)
                            descriptions(index) = Mid(recordText, 18, 14)
                            flags(index) = Mid(recordText, 32, 1)
                        Next
                        ApolloAPI.sx_Select(BatchRunner.SecondaryPageCursor)
                        ' Lines whose account part is seven blanks are empty and skipped. A code
                        ' missing from the account table produces an information message, that
                        ' line is dropped, and the loop moves on to the next slot.
                        For index = 1 To 10
                            If Mid(accountCodes(index), 1, 7) <> Space(7) Then
                                ApolloAPI.sx_Select(BatchRunner.SecondaryPageCursor)
                                If Not ApolloAPI.sx_Seek(Mid(accountCodes(index), 1, 7)) Then
                                    MsgBoxOverrides.MsgBox(StringTable.GetString2(1282138) & accountCodes(index), MsgBoxStyle.Information, StringTable.GetString2(1720))
                                Else
                                    ' Posting nets the line into the two balance columns, so at
                                    ' most one stays nonzero. For this sign the amount adds to the
                                    ' column read as debit. With debit 100, credit 30 and amount
                                    ' 50, the sum 150 exceeds 30, so the columns become 120 and 0.
                                    ' Had credit been 200, they would become 0 and 50; equal sides
                                    ' give 0 and 0.
                                    If Mid(signs(index), 1, 1) = StringTable.GetString2(64) Then
                                        debit = ApolloAPI.sx_GetDouble(StringTable.GetString2(127574))
                                        credit = ApolloAPI.sx_GetDouble(StringTable.GetString2(127584))
                                        debit = debit + amounts(index)
                                        If debit > credit Then
                                            ApolloAPI.sx_PutDouble(StringTable.GetString2(127574), debit - credit)
                                            ApolloAPI.sx_PutDouble(StringTable.GetString2(127584), 0)
                                        Else
                                            ApolloAPI.sx_PutDouble(StringTable.GetString2(127574), 0)
                                            ApolloAPI.sx_PutDouble(StringTable.GetString2(127584), credit - debit)
                                        End If
                                    Else
                                        ' For any other sign the same two columns are read the
                                        ' other way round, so the amount adds to the second column
                                        ' and offsets the first. With first 100, second 30 and
                                        ' amount 50, the sum 80 does not exceed 100, giving 20 and
                                        ' 0. With amount 90 the sum 120 exceeds 100, giving 0 and
                                        ' 20.
                                        credit = ApolloAPI.sx_GetDouble(StringTable.GetString2(127574))
                                        debit = ApolloAPI.sx_GetDouble(StringTable.GetString2(127584))
                                        debit = debit + amounts(index)
                                        If debit > credit Then
                                            ApolloAPI.sx_PutDouble(StringTable.GetString2(127574), 0)
                                            ApolloAPI.sx_PutDouble(StringTable.GetString2(127584), debit - credit)
                                        Else
                                            ApolloAPI.sx_PutDouble(StringTable.GetString2(127574), credit - debit)
                                            ApolloAPI.sx_PutDouble(StringTable.GetString2(127584), 0)
                                        End If
                                    End If
                                End If
                            End If
                        Next
                        ' The main line is posted after the ten slots under the same netting
                        ' rules. Here a missing account is detected with sx_Found after the seek,
                        ' and its message carries a different title string.
                        If Mid(mainAccount, 1, 7) <> Space(7) Then
                            ApolloAPI.sx_Select(BatchRunner.SecondaryPageCursor)
                            ApolloAPI.sx_Seek(Mid(mainAccount, 1, 7))
                            If Not ApolloAPI.sx_Found() Then
                                MsgBoxOverrides.MsgBox(StringTable.GetString2(1282138) & mainAccount, MsgBoxStyle.Information, StringTable.GetString2(1282166))
                            Else
                                If Mid(mainSign, 1, 1) = StringTable.GetString2(64) Then
                                    debit = ApolloAPI.sx_GetDouble(StringTable.GetString2(127574))
                                    credit = ApolloAPI.sx_GetDouble(StringTable.GetString2(127584))
                                    debit = debit + mainAmount
                                    If debit > credit Then
                                        ApolloAPI.sx_PutDouble(StringTable.GetString2(127574), debit - credit)
                                        ApolloAPI.sx_PutDouble(StringTable.GetString2(127584), 0)
                                    Else
                                        ApolloAPI.sx_PutDouble(StringTable.GetString2(127574), 0)
                                        ApolloAPI.sx_PutDouble(StringTable.GetString2(127584), credit - debit)
                                    End If
                                Else
                                    credit = ApolloAPI.sx_GetDouble(StringTable.GetString2(127574))
                                    debit = ApolloAPI.sx_GetDouble(StringTable.GetString2(127584))
                                    debit = debit + mainAmount
                                    If debit > credit Then
                                        ApolloAPI.sx_PutDouble(StringTable.GetString2(127574), 0)
                                        ApolloAPI.sx_PutDouble(StringTable.GetString2(127584), debit - credit)
                                    Else
                                        ApolloAPI.sx_PutDouble(StringTable.GetString2(127574), credit - debit)
                                        ApolloAPI.sx_PutDouble(StringTable.GetString2(127584), 0)
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ' Reselects the posting table before skipping; otherwise the skip would move
                    ' the account table's cursor, which is current after any posting.
                    ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                    ApolloAPI.sx_Skip(1)
                    If ApolloAPI.sx_Eof() <> 0 Then Exit Do
                Loop

                ' Second pass over another entry table, opened by RunBankSequence. Each in-range
                ' entry is posted to its counter account after being scaled by figures from its
                ' matching Setting74 record.
                ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                ApolloAPI.sx_GoTop()
                BatchRunner.RunZoneSequence("", True)
                ApolloAPI.sx_GoTop()
                BatchRunner.RunBankSequence("", True)
                ApolloAPI.sx_GoTop()
                ' EOF is tested before reading and again after each skip, so an empty entry table
                ' posts nothing.
                Do
                    ApolloAPI.sx_Select(BatchRunner.BankCursor)
                    If ApolloAPI.sx_Eof() <> 0 Then Exit Do
                    subAccount = ApolloAPI.sx_GetString(StringTable.GetString2(36998)).Trim()
                    yearCode = ApolloAPI.sx_GetString(StringTable.GetString2(519374)).Trim()
                    regDate = ApolloAPI.sx_GetString(StringTable.GetString2(61138)).Trim()
                    entryDescription = ApolloAPI.sx_GetString(StringTable.GetString2(135524)).Trim()
                    counterAccount = ApolloAPI.sx_GetString(StringTable.GetString2(522882)).Trim()
                    signCode = ApolloAPI.sx_GetString(StringTable.GetString2(522902)).Trim()
                    entryAmount = ApolloAPI.sx_GetDouble(StringTable.GetString2(522922))
                    extraAmount = ApolloAPI.sx_GetDouble(StringTable.GetString2(30032))
                    entryDate = ApolloAPI.sx_GetString(StringTable.GetString2(1282208))
                    ' Builds the eight-character date for the range check from characters 1–2, 4–5
                    ' and 7–10 of the stored text, dropping the separators at positions 3 and 6;
                    ' text shaped ab/cd/efgh becomes abcdefgh.
                    rowDate = Mid(entryDate, 1, 2) & Mid(entryDate, 4, 2) & Mid(entryDate, 7, 4)
                    inRange = 0
                    DateChecks.IsDateInRange(rowDate, periodText, dateText, inRange)
                    ' The residual and adjustments are cleared for every entry, so figures from
                    ' the previous entry cannot carry into this one.
                    residual = 0
                    adjustment1 = 0
                    adjustment2 = 0
                    adjustment3 = 0
                    If inRange = 1 Then
                        grossAmount = 0
                        assetCount = 0
                        liabilityCount = 0
                        lineCount = 0
                        lineAmount = 0
                        lineTotal = 0
                        ' An entry with a blank counter account is skipped entirely. For a counter
                        ' account missing from the account table, the message names the account,
                        ' registration date, normalised description and year code so the entry can
                        ' be traced.
                        If Trim(counterAccount) <> "" Then
                            ApolloAPI.sx_Select(BatchRunner.SecondaryPageCursor)
                            If Not ApolloAPI.sx_Seek(Trim(counterAccount)) Then
                                MsgBoxOverrides.MsgBox(StringTable.GetString2(1282138) & counterAccount & StringTable.GetString2(1282230) & regDate & StringTable.GetString2(1282262) & AmountFormatter.NormalizeTextSafe(entryDescription) & StringTable.GetString2(1282290) & yearCode & StringTable.GetString2(1282328), MsgBoxStyle.Information, StringTable.GetString2(1720))
                            Else
                                ' accountActive starts true and turns false only when the counter
                                ' account begins with either group character and its closed flag
                                ' equals the marker string. An inactive account skips the
                                ' proration below and keeps its raw amount.
                                accountActive = True
                                closedFlag = ApolloAPI.sx_GetString(StringTable.GetString2(44948)).Trim()
                                If Mid(counterAccount, 1, 1) = StringTable.GetString2(46092) Or Mid(counterAccount, 1, 1) = StringTable.GetString2(44972) Then
                                    If closedFlag = StringTable.GetString2(44978) Then accountActive = False
                                End If
                                ' Setting74 is sought by year code followed by sub-account, so
                                ' both parts come from the entry. With no match, the entry posts
                                ' nothing and the message at the end of this block is shown
                                ' instead.
                                ApolloAPI.sx_Select(BatchRunner.Setting74)
                                If ApolloAPI.sx_Seek(yearCode & subAccount) <> 0 Then
                                    prevSubAccount = ApolloAPI.sx_GetString(StringTable.GetString2(36998)).Trim()
                                    prevYearCode = ApolloAPI.sx_GetString(StringTable.GetString2(519374)).Trim()
                                    prevField1 = ApolloAPI.sx_GetString(StringTable.GetString2(519390)).Trim()
                                    prevDate = ApolloAPI.sx_GetString(StringTable.GetString2(61138)).Trim()
                                    prevReference = ApolloAPI.sx_GetString(StringTable.GetString2(519414)).Trim()
                                    grossAmount = ApolloAPI.sx_GetDouble(StringTable.GetString2(490670))
                                    ' When the matched record's year differs from the client note,
                                    ' its lines are read from that year's notes file instead of
                                    ' the posting table. The year is formatted from its numeric
                                    ' value with a fixed pattern, so the file name follows the
                                    ' same client, region, spacer and suffix scheme as the current
                                    ' files.
                                    If Val(prevYearCode) <> Val(AppState.ClientNote) Then
                                        prevYearText = Val(prevYearCode).ToString(StringTable.GetString2(498))
                                        prevFile = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ReportNotesText & prevYearText & StringTable.GetString2(90252)
                                        prevFileBase = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ReportNotesText & prevYearText
                                        ' A missing year file sets prevMissing, which skips the
                                        ' line scan, the proration and the posting for this entry.
                                        If Dir(prevFile) = "" Then
                                            MsgBoxOverrides.MsgBox(StringTable.GetString2(519576) & prevYearCode & StringTable.GetString2(519694), MsgBoxStyle.Information, StringTable.GetString2(1720))
                                            prevMissing = True
                                        Else
                                            ' The open is retried until TryOpenUniqueFile returns
                                            ' a nonzero area, with a message after each failure,
                                            ' so the run waits here until the file can be opened.
                                            Do
                                                BatchRunner.PreviousYearArea = CShort(BatchRunner.TryOpenUniqueFile(prevFile, StringTable.GetString2(70), StringTable.GetString2(396)))
                                                If BatchRunner.PreviousYearArea <> 0 Then Exit Do
                                                MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) & prevFile & StringTable.GetString2(519748) & yearCode, MsgBoxStyle.Information, StringTable.GetString2(1720))
                                            Loop
                                            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                                            ApolloAPI.sx_Select(BatchRunner.PreviousYearArea)
                                            ' workArea remembers which table holds the lines,
                                            ' either the year file or the posting table, so the
                                            ' scan can return to it after each seek in the account
                                            ' table.
                                            workArea = BatchRunner.PreviousYearArea
                                        End If
                                    Else
                                        ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                                        workArea = BatchRunner.LastIndexThird
                                    End If
                                    If Not prevMissing Then
                                        ' Scans line slots 1 to 9 of the record found for the
                                        ' matched sub-account. Non-blank lines are counted by
                                        ' leading character, and the account table is consulted
                                        ' for each line's closed flag before switching back to
                                        ' workArea.
                                        If ApolloAPI.sx_Seek(prevSubAccount) <> 0 Then
                                            recordText = ApolloAPI.sx_GetString(StringTable.GetString2(135150))
                                            For index = 1 To 9
                                                fieldName = StringTable.GetString2(134930) & Trim(Str(index))
                                                recordText = ApolloAPI.sx_GetString(fieldName)
                                                lineAccount = Mid(recordText, 1, 7)
                                                lineAmount = Val(AmountFormatter.DecodeAmountText(Mid(recordText, 8, 9)))
                                                If lineAccount <> Space(Len(lineAccount)) Then
                                                    If Mid(Trim(lineAccount), 1, 1) = StringTable.GetString2(46092) Then assetCount = assetCount + 1
                                                    If Mid(Trim(lineAccount), 1, 1) = StringTable.GetString2(44972) Then liabilityCount = liabilityCount + 1
                                                    lineCount = lineCount + 1
                                                    ApolloAPI.sx_Select(BatchRunner.SecondaryPageCursor)
                                                    lineActive = True
                                                    ' lineActive becomes false only when the line
                                                    ' account is found, the counter account starts with
                                                    ' either group character, and the closed flag equals
                                                    ' the marker.
                                                    If ApolloAPI.sx_Seek(Trim(lineAccount)) <> 0 Then
                                                        closedFlag = ApolloAPI.sx_GetString(StringTable.GetString2(44948)).Trim()
                                                        If Mid(counterAccount, 1, 1) = StringTable.GetString2(46092) Or Mid(counterAccount, 1, 1) = StringTable.GetString2(44972) Then
                                                            If closedFlag = StringTable.GetString2(44978) Then lineActive = False
                                                        End If
                                                    End If
                                                    ApolloAPI.sx_Select(workArea)
                                                    ' Not binds tighter than And, and And tighter than
                                                    ' Or. A line's amount therefore joins lineTotal when
                                                    ' the line is inactive, or when its account starts
                                                    ' with neither group character.
                                                    If Not lineActive Or Mid(Trim(lineAccount), 1, 1) <> StringTable.GetString2(44972) And Mid(Trim(lineAccount), 1, 1) <> StringTable.GetString2(46092) Then lineTotal = lineTotal + lineAmount
                                                End If
                                            Next
                                        Else
                                            MsgBoxOverrides.MsgBox(StringTable.GetString2(1282488) & AmountFormatter.NormalizeTextSafe(prevSubAccount) & StringTable.GetString2(1282290) & prevYearCode, MsgBoxStyle.Information, "")
                                        End If
                                        ' A year file opened above is closed once its lines are
                                        ' read, so each entry opens and closes its own copy.
                                        If Val(prevYearCode) <> Val(AppState.ClientNote) Then
                                            If BatchRunner.PreviousYearArea <> 0 Then
                                                ApolloAPI.sx_Select(BatchRunner.PreviousYearArea)
                                                ApolloAPI.sx_Close()
                                            End If
                                        End If
                                        adjustment1 = 0
                                        ' Proration adds the entry's share of the residual to its
                                        ' amount. netAmount is gross minus residual, the ratio is
                                        ' entry over net rounded to six places, and the share is
                                        ' residual times ratio rounded to two. With gross 1000,
                                        ' residual 200 and entry 400: net 800, ratio 0.5, share
                                        ' 100, posted amount 500. A zero net skips the division
                                        ' and leaves the share at 0.
                                        If accountActive Then
                                            ApolloAPI.sx_Select(BatchRunner.Setting74)
                                            value1 = ApolloAPI.sx_GetDouble(StringTable.GetString2(30056))
                                            value2 = ApolloAPI.sx_GetDouble(StringTable.GetString2(519436))
                                            value3 = ApolloAPI.sx_GetDouble(StringTable.GetString2(519484))
                                            residual = ApolloAPI.sx_GetDouble(StringTable.GetString2(514992))
                                            grossAmount = ApolloAPI.sx_GetDouble(StringTable.GetString2(490670))
                                            netAmount = Math.Round(grossAmount - residual, 2)
                                            proratedAmount = 0
                                            If netAmount <> 0 Then
                                                ratio = Math.Round(entryAmount / netAmount, 6)
                                                proratedAmount = Math.Round(residual * ratio, 2)
                                            End If
                                            adjustedAmount = 0
                                            ' adjustedAmount is set only for counter accounts
                                            ' starting with one of the two group characters, and
                                            ' both cases compute the same sum. For any other
                                            ' leading character, entryAmount becomes 0 here.
                                            If Mid(Trim(counterAccount), 1, 1) = StringTable.GetString2(46092) Then adjustedAmount = entryAmount + proratedAmount
                                            If Mid(Trim(counterAccount), 1, 1) = StringTable.GetString2(44972) Then adjustedAmount = entryAmount + proratedAmount
                                            entryAmount = adjustedAmount
                                        End If
                                        ' otherYear decides whether the second column pair, read
                                        ' here as year debit and year credit, is also written.
                                        ' That happens only when the matched record's year differs
                                        ' from the client note.
                                        otherYear = False
                                        If Val(prevYearCode) <> Val(AppState.ClientNote) Then otherYear = True
                                        ApolloAPI.sx_Select(BatchRunner.SecondaryPageCursor)
                                        If ApolloAPI.sx_Seek(Trim(counterAccount)) <> 0 Then
                                            ' Same netting as the first pass, now applied to the
                                            ' main pair with the year pair following the direction
                                            ' the main pair chose. If the debit side wins, with
                                            ' year debit 0, year credit 40 and amount 100, the
                                            ' year pair becomes 60 and 0. Each outcome is
                                            ' committed at once.
                                            If signCode = StringTable.GetString2(64) Then
                                                yearDebit = ApolloAPI.sx_GetDouble(StringTable.GetString2(127554))
                                                yearCredit = ApolloAPI.sx_GetDouble(StringTable.GetString2(127564))
                                                debit = ApolloAPI.sx_GetDouble(StringTable.GetString2(127574))
                                                credit = ApolloAPI.sx_GetDouble(StringTable.GetString2(127584))
                                                debit = debit + entryAmount
                                                yearDebit = yearDebit + entryAmount
                                                If debit > credit Then
                                                    ApolloAPI.sx_PutDouble(StringTable.GetString2(127574), debit - credit)
                                                    ApolloAPI.sx_PutDouble(StringTable.GetString2(127584), 0)
                                                    If otherYear Then
                                                        ApolloAPI.sx_PutDouble(StringTable.GetString2(127554), yearDebit - yearCredit)
                                                        ApolloAPI.sx_PutDouble(StringTable.GetString2(127564), 0)
                                                    End If
                                                    ApolloAPI.sx_Commit()
                                                Else
                                                    ApolloAPI.sx_PutDouble(StringTable.GetString2(127574), 0)
                                                    ApolloAPI.sx_PutDouble(StringTable.GetString2(127584), credit - debit)
                                                    If otherYear Then
                                                        ApolloAPI.sx_PutDouble(StringTable.GetString2(127554), 0)
                                                        ApolloAPI.sx_PutDouble(StringTable.GetString2(127564), yearCredit - yearDebit)
                                                    End If
                                                    ApolloAPI.sx_Commit()
                                                End If
                                            Else
                                                ' For any other sign, both pairs are read the other
                                                ' way round, so the amount adds to the second column
                                                ' of each pair before netting.
                                                yearCredit = ApolloAPI.sx_GetDouble(StringTable.GetString2(127554))
                                                yearDebit = ApolloAPI.sx_GetDouble(StringTable.GetString2(127564))
                                                credit = ApolloAPI.sx_GetDouble(StringTable.GetString2(127574))
                                                debit = ApolloAPI.sx_GetDouble(StringTable.GetString2(127584))
                                                debit = debit + entryAmount
                                                yearDebit = yearDebit + entryAmount
                                                If debit > credit Then
                                                    ApolloAPI.sx_PutDouble(StringTable.GetString2(127574), 0)
                                                    ApolloAPI.sx_PutDouble(StringTable.GetString2(127584), debit - credit)
                                                    If otherYear Then
                                                        ApolloAPI.sx_PutDouble(StringTable.GetString2(127554), 0)
                                                        ApolloAPI.sx_PutDouble(StringTable.GetString2(127564), yearDebit - yearCredit)
                                                    End If
                                                    ApolloAPI.sx_Commit()
                                                Else
                                                    ApolloAPI.sx_PutDouble(StringTable.GetString2(127574), credit - debit)
                                                    ApolloAPI.sx_PutDouble(StringTable.GetString2(127584), 0)
                                                    If otherYear Then
                                                        ApolloAPI.sx_PutDouble(StringTable.GetString2(127554), yearCredit - yearDebit)
                                                        ApolloAPI.sx_PutDouble(StringTable.GetString2(127564), 0)
                                                    End If
                                                    ApolloAPI.sx_Commit()
                                                End If
                                                ApolloAPI.sx_Commit()
                                            End If
                                        End If
                                    End If
                                Else
                                    MsgBoxOverrides.MsgBox(StringTable.GetString2(1282488) & subAccount & StringTable.GetString2(1282290) & yearCode, MsgBoxStyle.Information, StringTable.GetString2(1720))
                                End If
                            End If
                        End If
                    End If
                    ' Reselects the entry table before skipping, because the postings leave the
                    ' account table or Setting74 current.
                    ApolloAPI.sx_Select(BatchRunner.BankCursor)
                    ApolloAPI.sx_Skip(1)
                    If ApolloAPI.sx_Eof() <> 0 Then Exit Do
                Loop
                ' Closes the entry, account and posting areas, in that order.
                ApolloAPI.sx_Select(BatchRunner.BankCursor)
                ApolloAPI.sx_Close()
                ApolloAPI.sx_Select(BatchRunner.SecondaryPageCursor)
                ApolloAPI.sx_Close()
                ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                ApolloAPI.sx_Close()
                total = total - correction
            End If
        End Sub

        ''' <summary>
        ''' Lists the records returned by a fixed query, run after RunZoneSequence, as one formatted
        ''' text row each in a ReportGridForm dialog. Nothing is shown when the query returns no
        ''' records, but the Setting74 area is closed in both cases.
        ''' </summary>
        Public Sub ShowBalanceDetails()
            Dim regDate, yearCode, accountCode, refNumber, accountText, partialDescription, queryText As String
            Dim depreciationTotal, depreciation, partialValue, recordCount, baseValue, rowIndex, queryResult, otherValue, priorDepreciation, residualValue As Decimal
            Dim detailForm As New ReportGridForm()
            BatchRunner.RunZoneSequence("", True)
            queryText = StringTable.GetString2(1282540)
            queryResult = ApolloAPI.sx_Query(queryText)
            ' The count from sx_QueryRecCount both gates the listing and fixes how many records
            ' are read, with one sx_Skip per row.
            recordCount = ApolloAPI.sx_QueryRecCount()
            Dim residualText, baseText, depreciationText, priorText As String
            If recordCount > 0 Then
                detailForm.Text = StringTable.GetString2(1282744)
                detailForm.AddGridRow(StringTable.GetString2(566496), "", False)
                detailForm.AddGridRow(StringTable.GetString2(1282824), "", False)
                ApolloAPI.sx_GoTop()
                For rowIndex = 1 To recordCount
                    accountCode = ApolloAPI.sx_GetString(StringTable.GetString2(36998)).Trim()
                    yearCode = ApolloAPI.sx_GetString(StringTable.GetString2(519374)).Trim()
                    refNumber = ApolloAPI.sx_GetString(StringTable.GetString2(519390)).Trim()
                    regDate = ApolloAPI.sx_GetString(StringTable.GetString2(61138)).Trim()
                    partialDescription = ApolloAPI.sx_GetString(StringTable.GetString2(190912)).Trim()
                    baseValue = ApolloAPI.sx_GetDouble(StringTable.GetString2(30056))
                    partialValue = ApolloAPI.sx_GetDouble(StringTable.GetString2(519436))
                    depreciation = ApolloAPI.sx_GetDouble(StringTable.GetString2(519460))
                    otherValue = ApolloAPI.sx_GetDouble(StringTable.GetString2(514992))
                    priorDepreciation = ApolloAPI.sx_GetDouble(StringTable.GetString2(519484))
                    ' The remaining value is base minus prior and current depreciation: base 1000,
                    ' prior 300 and current 200 leave 500. Each amount is formatted to a
                    ' twelve-character field with two decimals before being joined with label
                    ' strings into one row.
                    depreciationTotal = priorDepreciation + depreciation
                    residualValue = baseValue - (priorDepreciation + depreciation)
                    accountText = AmountFormatter.NormalizeTextSafe(accountCode)
                    DecimalFieldFormatter.FormatDecimalField(baseValue, baseText, 12, 2)
                    DecimalFieldFormatter.FormatDecimalField(residualValue, residualText, 12, 2)
                    DecimalFieldFormatter.FormatDecimalField(depreciation, depreciationText, 12, 2)
                    DecimalFieldFormatter.FormatDecimalField(priorDepreciation, priorText, 12, 2)
                    detailForm.AddGridRow(StringTable.GetString2(672) & regDate & StringTable.GetString2(1282906) & refNumber & StringTable.GetString2(1282938) & accountText & StringTable.GetString2(201530) & yearCode & StringTable.GetString2(1282964) & baseText & StringTable.GetString2(1282994) & depreciationText & StringTable.GetString2(1283052) & priorText & StringTable.GetString2(1283108) & residualText & StringTable.GetString2(1283146), "", False)
                    ApolloAPI.sx_Skip(1)
                Next
            End If
            ApolloAPI.sx_Select(BatchRunner.Setting74)
            ApolloAPI.sx_Close()
            If recordCount > 0 Then
                ' The closing rows are added only when there were records, right before the modal
                ' ShowDialog.
                detailForm.AddGridRow(StringTable.GetString2(566496), "", False)
                detailForm.AddGridRow("", "", False)
                detailForm.ShowDialog()
            End If
        End Sub

        ''' <summary>
        ''' Fills reportGrid with an account listing and totals, and summaryGrid with tax figures.
        ''' status is in/out: ProcessAccountBalances sets it, and its value 3 is turned into -1
        ''' before returning with every area closed. decimalsMode 2 formats summary amounts with two
        ''' decimals; any other value passes 99 as the decimals argument.
        ''' </summary>
        Public Sub BuildReport(ByRef reportGrid As UC_FLEXGRID.UC_DataGridView, ByRef summaryGrid As UC_FLEXGRID.UC_DataGridView, ByRef status As Integer, ByRef periodMode As String, ByRef decimalsMode As Integer)
            Dim decimalPlaces As Integer
            If decimalsMode = 2 Then
                decimalPlaces = 2
            Else
                decimalPlaces = 99
            End If
            ' Reads header fields from record 1 of the table opened by RunUnorderedBatch, then
            ' closes that area; companyName gets a fixed suffix after trimming.
            BatchRunner.RunUnorderedBatch("", True)
            ApolloAPI.sx_Go(1)
            Dim tagResult As Short
            Dim streetNumber, address, postCode, taxCode As String
            Dim companyName As String = ApolloAPI.sx_GetString(StringTable.GetString2(79034))
            taxCode = ApolloAPI.sx_GetString(StringTable.GetString2(308520))
            Dim town As String = ApolloAPI.sx_GetString(StringTable.GetString2(308532))
            postCode = ApolloAPI.sx_GetString(StringTable.GetString2(308544))
            Dim province As String = ApolloAPI.sx_GetString(StringTable.GetString2(308554))
            address = ApolloAPI.sx_GetString(StringTable.GetString2(308564))
            Dim vatNumber As String = ApolloAPI.sx_GetString(StringTable.GetString2(308574))
            streetNumber = ApolloAPI.sx_GetString(StringTable.GetString2(308584))
            Dim phone As String = ApolloAPI.sx_GetString(StringTable.GetString2(308594))
            ApolloAPI.sx_Close()
            companyName = Trim(companyName) & StringTable.GetString2(313882)
            Dim rowIndex As Integer
            Dim rowCount As Short
            Dim supplierCode, supplierSerial, periodText, tempFile As String
            Dim suppliers(500, 5) As String
            ' Copies each record of the text column table into suppliers, from row 1 upward.
            ' Columns 3 and 4 start as 0 in text form, and column 5 holds the code field. The
            ' first record is read before EOF is tested, so an empty table still yields one row.
            ' Row indexes go up to 500, the array's upper bound, and rowCount ends as the number
            ' of rows stored.
            BatchRunner.OpenReportTextColumnTable("", True)
            ApolloAPI.sx_Select(BatchRunner.ReportTextColumnArea)
            ApolloAPI.sx_GoTop()
            rowIndex = 1
            Do
                ApolloAPI.sx_Select(BatchRunner.ReportTextColumnArea)
                suppliers(rowIndex, 1) = Trim(ApolloAPI.sx_GetString(StringTable.GetString2(79034)))
                suppliers(rowIndex, 2) = ApolloAPI.sx_GetString(StringTable.GetString2(254814))
                supplierSerial = ApolloAPI.sx_GetString(StringTable.GetString2(254822))
                supplierCode = ApolloAPI.sx_GetString(StringTable.GetString2(254838))
                suppliers(rowIndex, 3) = CStr(0)
                suppliers(rowIndex, 4) = CStr(0)
                suppliers(rowIndex, 5) = supplierCode
                rowIndex = rowIndex + 1
                ApolloAPI.sx_Skip(1)
                If ApolloAPI.sx_Eof() <> 0 Then Exit Do
            Loop
            ApolloAPI.sx_Select(BatchRunner.ReportTextColumnArea)
            ApolloAPI.sx_Close()
            rowCount = CShort(rowIndex - 1)
            status = 0
            Dim totalA, totalB As Decimal
            ' periodText goes to the balance run ByRef and comes back as the date text that later
            ' heads the report. The else branch starts it as ten blanks and passes the same mode
            ' string the balance run compares against, so that branch shows the date prompt.
            If periodMode = StringTable.GetString2(1160272) Then
                periodText = AppState.CurrentDateTimeText
                ProcessAccountBalances(status, periodText, StringTable.GetString2(480), totalA, totalB)
                If status = 3 Then
                    ApolloAPI.sx_CloseAll()
                    status = -1
                    Exit Sub
                End If
            Else
                periodText = Space(10)
                ProcessAccountBalances(status, periodText, StringTable.GetString2(52), totalA, totalB)
                If status = 3 Then
                    ApolloAPI.sx_CloseAll()
                    status = -1
                    Exit Sub
                End If
            End If

            ' The progress form is modeless and updated by hand at fixed steps. Its text is
            ' Int(value / Maximum * 100), so value 5 with Maximum 100 shows 5, and with Maximum
            ' 200 shows 2.
            Dim progress As New ProgressForm()
            progress.labeltop.Text = StringTable.GetString2(1283166)
            progress.Text = StringTable.GetString2(1283254)
            progress.ProgressBar.Value = 5
            progress.labelfondo.Text = Str(Int(progress.ProgressBar.Value / progress.ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
            progress.Show()
            progress.Refresh()
            BatchRunner.RunOrderedCapture("", True)
            ' The result table is rebuilt from scratch. A file named after it plus a fixed suffix
            ' is deleted, the table is opened and an index tag created (a returned 0 is reported,
            ' but the run goes on), and sx_Zap empties it before any rows are appended.
            tempFile = AppState.ReportExtraColumnR & StringTable.GetString2(177568)
            If Dir(tempFile) <> "" Then Kill(tempFile)
            BatchRunner.OpenReportExtraColumnRTable(StringTable.GetString2(70), True)
            Dim indexPath As String = AppState.IndexFilePath
            tagResult = ApolloAPI.sx_IndexTag(indexPath, StringTable.GetString2(1283292), StringTable.GetString2(1283304), 0, 0, "")
            If tagResult = 0 Then MsgBoxOverrides.MsgBox(StringTable.GetString2(1283374) & AppState.ReportExtraColumnR, MsgBoxStyle.Critical, StringTable.GetString2(1720))
            ApolloAPI.sx_Zap()
            ' Walks the account table from its top in the order the secondary pass sets. EOF is
            ' tested before the area is reselected, which works because every pass ends by
            ' selecting and skipping this table.
            BatchRunner.RunSecondaryOrderPass("", True)
            ApolloAPI.sx_Select(BatchRunner.SecondaryPageCursor)
            ApolloAPI.sx_GoTop()

            Dim interestTotal As Decimal = 0
            Dim netBalance, debitBalance, creditBalance As Decimal
            Dim accountCode, field1, field2, accountName, rateText, groupType, interestFlag, groupLabel, balanceText, netText As String
            Dim rate, interest, balance, netAmount, prevBalance, prevDebit, prevCredit As Decimal
            Dim prevBalanceText, liabilityPrevText, closedFlag As String
            Dim spare1, spare2 As Decimal
            Dim lineCounter, pageCounter, rowCounter As Integer
            Dim line As String
            Dim recordCounter As Integer
            Dim extraTotal1, extraTotal2, groupATotal, groupBTotal, groupANet, groupBNet As Decimal
            Dim netAmountText, amountText, groupPrefix As String
            Dim headerDone As Integer
            Dim assetNetTotal, groupBNetCopy, groupBTotalCopy, assetTotal, liabilityTotal, liabilityNetTotal, liabilityPrevTotal, assetPrevTotal As Decimal
            Dim differenceText As String
            Dim closedAssetTotal, closedNetTotal, rowRate As Decimal
            Dim closedNote, markerA, markerB, rowGroup, prevText, rateDisplay, rowAccount As String
            Dim rowBalance As Decimal
            Dim formatter As DateFormatter
            Dim creditLabel3, creditLabel1, incomeLabel2, incomeLabel0, incomeLabel1, incomeLabel3, creditLabel2, creditLabel4, creditLabel5 As String
            Dim credit3, credit1, income2, income0, income1, income3, credit2, credit4, credit5 As Decimal
            Dim regionalCreditLabel2, regionalLabel4, regionalLabel2, regionalLabel0, regionalLabel1, regionalLabel3, regionalCreditLabel1, regionalCreditLabel3, regionalCreditLabel4 As String
            Dim regionalCredit2, regionalIncome4, regionalIncome2, regionalIncome0, regionalIncome1, regionalIncome3, regionalCredit1, regionalCredit3, regionalCredit4, advance2, advance1, extra1, extra2, regionalAdvance2, regionalAdvance1, extra3, extra4, averageRate, regionalRate As Decimal
            Dim regionalTax, advances, taxableIncome, assetDifference, netDifference, netTax, taxBalance, regionalBase, taxBase, grossTax, bracketAmount As Decimal
            Dim bracket As Short
            Dim regionalAdvances, regionalBalance As Decimal
            Dim secondText As String
            Dim lowerText As String
            Dim upperText As String
            Dim headerText As String
            Dim yearHeader As String

            Do
                If ApolloAPI.sx_Eof() <> 0 Then Exit Do
                ApolloAPI.sx_Select(BatchRunner.SecondaryPageCursor)
                netBalance = 0
                accountCode = ApolloAPI.sx_GetString(StringTable.GetString2(127532)).Trim()
                accountName = ApolloAPI.sx_GetString(StringTable.GetString2(44606))
                prevDebit = ApolloAPI.sx_GetDouble(StringTable.GetString2(127554))
                prevCredit = ApolloAPI.sx_GetDouble(StringTable.GetString2(127564))
                debitBalance = ApolloAPI.sx_GetDouble(StringTable.GetString2(127574))
                creditBalance = ApolloAPI.sx_GetDouble(StringTable.GetString2(127584))
                field1 = ApolloAPI.sx_GetString(StringTable.GetString2(131136))
                field2 = ApolloAPI.sx_GetString(StringTable.GetString2(131148))
                ' balance and prevBalance start as absolute differences of the current and year
                ' column pairs, so their signs are restored only in the branch below.
                rate = Val(ApolloAPI.sx_GetString(StringTable.GetString2(127614)))
                balance = Math.Abs(debitBalance - creditBalance)
                prevBalance = Math.Abs(prevDebit - prevCredit)
                interestFlag = StringTable.GetString2(360)
                netAmount = 0
                If Mid(accountCode, 1, 1) = StringTable.GetString2(46092) Then groupLabel = StringTable.GetString2(1283432)
                If Mid(accountCode, 1, 1) = StringTable.GetString2(44972) Then groupLabel = StringTable.GetString2(1233640)
                ' Only accounts with a nonzero balance column and a leading character matching
                ' either group character get a row in the result table.
                If debitBalance <> 0 Or creditBalance <> 0 Then
                    If Mid(accountCode, 1, 1) = StringTable.GetString2(46092) Or Mid(accountCode, 1, 1) = StringTable.GetString2(44972) Then
                        If debitBalance - creditBalance <> 0 Then
                            ' The group record is chosen by record number equal to the numeric
                            ' value of the account's first character (Val gives 0 for a
                            ' non-digit). Its type field decides whether signs and interest apply.
                            ApolloAPI.sx_Select(BatchRunner.PrimaryPosition)
                            ApolloAPI.sx_Go(CInt(Val(Mid(accountCode, 1, 1))))
                            groupType = ApolloAPI.sx_GetString(StringTable.GetString2(254872))
                            ' For the matching group type, a balance turns negative when it sits
                            ' on the side opposite its group: a debit excess for accounts led by
                            ' one character, a credit excess or equal columns for the other. The
                            ' year balance follows the same rule from its own columns.
                            If groupType = StringTable.GetString2(70) Then
                                If debitBalance > creditBalance Then
                                    If Mid(accountCode, 1, 1) = StringTable.GetString2(44972) Then balance = -balance
                                Else
                                    If Mid(accountCode, 1, 1) = StringTable.GetString2(46092) Then balance = -balance
                                End If
                                If prevDebit > prevCredit Then
                                    If Mid(accountCode, 1, 1) = StringTable.GetString2(44972) Then prevBalance = -prevBalance
                                Else
                                    If Mid(accountCode, 1, 1) = StringTable.GetString2(46092) Then prevBalance = -prevBalance
                                End If
                                netBalance = balance
                                ' interest is rate percent of the signed balance, and the net
                                ' amount is balance minus interest: balance 2000 at rate 15 gives
                                ' interest 300 and net 1700. interestTotal adds interest for one
                                ' leading character and subtracts it for the other. interestFlag
                                ' marks rows with a nonzero rate.
                                interest = rate * balance / 100
                                netAmount = netBalance - interest
                                netBalance = netBalance - interest
                                If Mid(accountCode, 1, 1) = StringTable.GetString2(44972) Then
                                    interestTotal = interestTotal + interest
                                Else
                                    interestTotal = interestTotal - interest
                                End If
                                If rate <> 0 Then interestFlag = StringTable.GetString2(106)
                            End If
                        End If
                        ' Amounts are rounded to two places, turned into text with Str and
                        ' normalised by AmountFormatter before storing; the next pass reads them
                        ' back with Val. Outside the matching group type, the net amount stays 0
                        ' and the balance stays unsigned.
                        prevBalanceText = AmountFormatter.NormalizeDecimalText(Str(Math.Round(prevBalance, 2)))
                        balanceText = AmountFormatter.NormalizeDecimalText(Str(Math.Round(balance, 2)))
                        netText = AmountFormatter.NormalizeDecimalText(Str(Math.Round(netAmount, 2)))
                        rateText = AmountFormatter.NormalizeDecimalText(Str(Math.Round(rate, 2)))
                        ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnRArea)
                        ApolloAPI.sx_AppendBlank()
                        ' Each column is written through sx_Replace as bytes with a fixed length
                        ' argument of 1024, and the new record is committed right away.
                        ApolloAPI.sx_Replace(StringTable.GetString2(599924), 1024, ByteConverter.ToDefaultBytes(groupLabel))
                        ApolloAPI.sx_Replace(StringTable.GetString2(599934), 1024, ByteConverter.ToDefaultBytes(accountCode))
                        ApolloAPI.sx_Replace(StringTable.GetString2(599944), 1024, ByteConverter.ToDefaultBytes(balanceText))
                        ApolloAPI.sx_Replace(StringTable.GetString2(1283452), 1024, ByteConverter.ToDefaultBytes(rateText))
                        ApolloAPI.sx_Replace(StringTable.GetString2(1283472), 1024, ByteConverter.ToDefaultBytes(netText))
                        ApolloAPI.sx_Replace(StringTable.GetString2(1283492), 1024, ByteConverter.ToDefaultBytes(interestFlag))
                        ApolloAPI.sx_Replace(StringTable.GetString2(1283512), 1024, ByteConverter.ToDefaultBytes(prevBalanceText))
                        ApolloAPI.sx_Commit()
                    End If
                End If
                ApolloAPI.sx_Select(BatchRunner.SecondaryPageCursor)
                ApolloAPI.sx_Skip(1)
            Loop
            ' The group table is closed once the copy pass is done, and progress moves to 15.
            ApolloAPI.sx_Select(BatchRunner.PrimaryPosition)
            ApolloAPI.sx_Close()
            progress.ProgressBar.Value = 15
            progress.labelfondo.Text = Str(Int(progress.ProgressBar.Value / progress.ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
            progress.Show()
            progress.Refresh()
            spare1 = 0
            spare2 = 0
            lineCounter = 0
            pageCounter = 1
            ' Thirteen heading rows each repeat one text three times, joined by the separator
            ' string, and are left-aligned across columns 0 to 2; the second carries periodText as
            ' returned by the balance run. A further fixed line, indented 46 spaces, is shaded and
            ' bolded by HighlightLastRow.
            With reportGrid
                headerText = Mid(AppState.SpacerThirty, 1, 40)
                .AddItem(headerText & StringTable.GetString2(11550) & headerText & StringTable.GetString2(11550) & headerText, -1)
                AppHelpers.StyleGridCells(reportGrid, .RowCount - 1, 0, .RowCount - 1, 2, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
                headerText = StringTable.GetString2(1283532) & periodText
                .AddItem(headerText & StringTable.GetString2(11550) & headerText & StringTable.GetString2(11550) & headerText, -1)
                AppHelpers.StyleGridCells(reportGrid, .RowCount - 1, 0, .RowCount - 1, 2, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
                headerText = StringTable.GetString2(1283614)
                .AddItem(headerText & StringTable.GetString2(11550) & headerText & StringTable.GetString2(11550) & headerText, -1)
                AppHelpers.StyleGridCells(reportGrid, .RowCount - 1, 0, .RowCount - 1, 2, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
                headerText = StringTable.GetString2(1283726)
                .AddItem(headerText & StringTable.GetString2(11550) & headerText & StringTable.GetString2(11550) & headerText, -1)
                AppHelpers.StyleGridCells(reportGrid, .RowCount - 1, 0, .RowCount - 1, 2, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
                headerText = StringTable.GetString2(1283858)
                .AddItem(headerText & StringTable.GetString2(11550) & headerText & StringTable.GetString2(11550) & headerText, -1)
                AppHelpers.StyleGridCells(reportGrid, .RowCount - 1, 0, .RowCount - 1, 2, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
                headerText = StringTable.GetString2(1283988)
                .AddItem(headerText & StringTable.GetString2(11550) & headerText & StringTable.GetString2(11550) & headerText, -1)
                AppHelpers.StyleGridCells(reportGrid, .RowCount - 1, 0, .RowCount - 1, 2, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
                headerText = StringTable.GetString2(1284080)
                .AddItem(headerText & StringTable.GetString2(11550) & headerText & StringTable.GetString2(11550) & headerText, -1)
                AppHelpers.StyleGridCells(reportGrid, .RowCount - 1, 0, .RowCount - 1, 2, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
                headerText = StringTable.GetString2(1284206)
                .AddItem(headerText & StringTable.GetString2(11550) & headerText & StringTable.GetString2(11550) & headerText, -1)
                AppHelpers.StyleGridCells(reportGrid, .RowCount - 1, 0, .RowCount - 1, 2, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
                headerText = StringTable.GetString2(1284352)
                .AddItem(headerText & StringTable.GetString2(11550) & headerText & StringTable.GetString2(11550) & headerText, -1)
                AppHelpers.StyleGridCells(reportGrid, .RowCount - 1, 0, .RowCount - 1, 2, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
                headerText = StringTable.GetString2(1284508)
                .AddItem(headerText & StringTable.GetString2(11550) & headerText & StringTable.GetString2(11550) & headerText, -1)
                AppHelpers.StyleGridCells(reportGrid, .RowCount - 1, 0, .RowCount - 1, 2, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
                headerText = StringTable.GetString2(1284520)
                .AddItem(headerText & StringTable.GetString2(11550) & headerText & StringTable.GetString2(11550) & headerText, -1)
                AppHelpers.StyleGridCells(reportGrid, .RowCount - 1, 0, .RowCount - 1, 2, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
                headerText = StringTable.GetString2(1284652)
                .AddItem(headerText & StringTable.GetString2(11550) & headerText & StringTable.GetString2(11550) & headerText, -1)
                AppHelpers.StyleGridCells(reportGrid, .RowCount - 1, 0, .RowCount - 1, 2, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
                headerText = StringTable.GetString2(1284726)
                .AddItem(headerText & StringTable.GetString2(11550) & headerText & StringTable.GetString2(11550) & headerText, -1)
                AppHelpers.StyleGridCells(reportGrid, .RowCount - 1, 0, .RowCount - 1, 2, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
                line = Space(46) & StringTable.GetString2(1284840)
                .AddItem(line, -1)
                HighlightLastRow(reportGrid)
                rowCounter = rowCounter + 3
                line = StringTable.GetString2(1284956)
                reportGrid.AddItem(line, -1)
            End With
            ' The totals restart at zero here. groupANet and groupBNet get no explicit reset and
            ' start from their declared default of 0 on each call.
            closedAssetTotal = 0
            closedNetTotal = 0
            liabilityPrevTotal = 0
            assetPrevTotal = 0
            assetTotal = 0
            assetNetTotal = 0
            liabilityTotal = 0
            liabilityNetTotal = 0
            extraTotal2 = 0
            extraTotal1 = 0
            groupATotal = 0
            groupBTotal = 0
            lineCounter = 0
            headerDone = 0
            recordCounter = 1
            ' Second pass over the result table. Totals build up by the account's leading
            ' character, and each row whose account is still in the account table becomes one
            ' report line.
            ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnRArea)
            ApolloAPI.sx_GoTop()
            formatter = New DateFormatter()
            Do
                If ApolloAPI.sx_Eof() <> 0 Then Exit Do
                recordCounter = recordCounter + 1
                ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnRArea)
                rowGroup = ApolloAPI.sx_GetString(StringTable.GetString2(599924)).Trim()
                rowAccount = ApolloAPI.sx_GetString(StringTable.GetString2(599934)).Trim()
                rowBalance = Val(ApolloAPI.sx_GetString(StringTable.GetString2(599944)))
                rowRate = Val(ApolloAPI.sx_GetString(StringTable.GetString2(1283452)))
                netAmount = Val(ApolloAPI.sx_GetString(StringTable.GetString2(1283472)))
                prevBalance = Val(ApolloAPI.sx_GetString(StringTable.GetString2(1283512)))
                interestFlag = ApolloAPI.sx_GetString(StringTable.GetString2(1283492))
                ' The row's figures are added before the subtotal test below, so a subtotal
                ' printed there already includes the current row.
                If Mid(rowAccount, 1, 1) = StringTable.GetString2(44972) Then
                    assetTotal = assetTotal + rowBalance
                    assetNetTotal = assetNetTotal + netAmount
                    assetPrevTotal = assetPrevTotal + prevBalance
                End If
                If Mid(rowAccount, 1, 1) = StringTable.GetString2(46092) Then
                    liabilityTotal = liabilityTotal + rowBalance
                    liabilityNetTotal = liabilityNetTotal + netAmount
                    liabilityPrevTotal = liabilityPrevTotal + prevBalance
                End If
                groupPrefix = Mid(rowGroup, 1, 2)
                ' The first row whose group starts with the given two-character prefix triggers a
                ' one-time block: a fixed line, the assetTotal, assetNetTotal and assetPrevTotal
                ' figures so far, two blank 132-character lines and a new heading. headerDone
                ' stops it from repeating.
                If groupPrefix = StringTable.GetString2(1176818) And headerDone = 0 Then
                    amountText = formatter.Format(assetTotal, StringTable.GetString2(60400))
                    netAmountText = formatter.Format(assetNetTotal, StringTable.GetString2(60400))
                    prevText = formatter.Format(assetPrevTotal, StringTable.GetString2(60400))
                    headerDone = 1
                    line = StringTable.GetString2(1285128)
                    reportGrid.AddItem(line, -1)
                    line = StringTable.GetString2(1285280) & amountText & StringTable.GetString2(11550) & netAmountText & StringTable.GetString2(386766) & prevText
                    reportGrid.AddItem(line, -1)
                    reportGrid.AddItem(Space(132), -1)
                    reportGrid.AddItem(Space(132), -1)
                    line = StringTable.GetString2(1285330)
                    reportGrid.AddItem(line, -1)
                End If
                closedNote = ""
                ' The account is looked up again for its name and closed flag. Rows whose account
                ' is not found still count in the totals above but produce no report line.
                ApolloAPI.sx_Select(BatchRunner.SecondaryPageCursor)
                ApolloAPI.sx_GoTop()
                ApolloAPI.sx_Seek(Trim(rowAccount))
                If ApolloAPI.sx_Found() <> 0 Then
                    accountName = ApolloAPI.sx_GetString(StringTable.GetString2(44606))
                    If Mid(rowAccount, 1, 1) = StringTable.GetString2(46092) Or Mid(rowAccount, 1, 1) = StringTable.GetString2(44972) Then
                        closedFlag = ApolloAPI.sx_GetString(StringTable.GetString2(44948)).Trim()
                        ' A closed account gets a note in the last column. For one leading
                        ' character, its balance and net amount also feed closedAssetTotal and
                        ' closedNetTotal.
                        If closedFlag = StringTable.GetString2(44978) Then
                            closedNote = StringTable.GetString2(1285480)
                            If Mid(rowAccount, 1, 1) = StringTable.GetString2(44972) Then
                                closedAssetTotal = closedAssetTotal + rowBalance
                                closedNetTotal = closedNetTotal + netAmount
                            End If
                        End If
                    End If
                    amountText = Space(16)
                    netAmountText = Space(16)
                    rateDisplay = Space(6)
                    amountText = formatter.Format(rowBalance, StringTable.GetString2(60400))
                    netAmountText = formatter.Format(netAmount, StringTable.GetString2(60400))
                    rateDisplay = formatter.Format(rowRate, StringTable.GetString2(1285502))
                    prevText = formatter.Format(prevBalance, StringTable.GetString2(60400))
                    markerA = StringTable.GetString2(480)
                    markerB = StringTable.GetString2(480)
                    ' Rows split into the groupA or groupB totals by the second character of the
                    ' group label.
                    If Mid(rowGroup, 2, 1) = StringTable.GetString2(46) Then
                        groupATotal = groupATotal + rowBalance
                        groupANet = groupANet + netAmount
                    Else
                        groupBTotal = groupBTotal + rowBalance
                        groupBNet = groupBNet + netAmount
                    End If
                    ' Rows without the interest flag show a blank rate. Flagged rows add the
                    ' suffix string used by the progress text to a nonzero rate, switch both
                    ' markers, and show a fixed text in place of a zero net amount.
                    If interestFlag <> StringTable.GetString2(106) Then
                        rateDisplay = Space(6)
                    Else
                        If rowRate <> 0 Then rateDisplay &= StringTable.GetString2(118050)
                        markerA = StringTable.GetString2(1938)
                        markerB = StringTable.GetString2(1744)
                        If netAmount = 0 Then netAmountText = StringTable.GetString2(1580)
                    End If
                    ' Columns are joined with the separator string in this order: name, balance,
                    ' net, rate, year balance, account code, closed note. The amounts are trimmed,
                    ' so only the separator fixes the column boundaries.
                    line = accountName.TrimEnd() & StringTable.GetString2(11550) & Trim(amountText) & StringTable.GetString2(11550) & Trim(netAmountText) & StringTable.GetString2(11550) & Trim(rateDisplay) & StringTable.GetString2(11550) & Trim(prevText) & StringTable.GetString2(11550) & rowAccount & StringTable.GetString2(11550) & closedNote
                    reportGrid.AddItem(line, -1)
                    rowCounter = rowCounter + 1
                End If
                ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnRArea)
                ApolloAPI.sx_Skip(1)
            Loop
            ' The footer prints the liabilityTotal figures, then the differences of the two group
            ' totals for the current, net and year values; assetTotal 5000 against liabilityTotal
            ' 3000 prints 2000.
            line = StringTable.GetString2(1285128)
            reportGrid.AddItem(line, -1)
            groupBTotalCopy = groupBTotal
            groupBNetCopy = groupBNet
            amountText = formatter.Format(liabilityTotal, StringTable.GetString2(60400))
            netAmountText = formatter.Format(liabilityNetTotal, StringTable.GetString2(60400))
            liabilityPrevText = formatter.Format(liabilityPrevTotal, StringTable.GetString2(60400))
            line = StringTable.GetString2(1285512) & amountText & StringTable.GetString2(11550) & netAmountText & StringTable.GetString2(386766) & liabilityPrevText
            reportGrid.AddItem(line, -1)
            amountText = formatter.Format(assetTotal - liabilityTotal, StringTable.GetString2(60400))
            netAmountText = formatter.Format(assetNetTotal - liabilityNetTotal, StringTable.GetString2(60400))
            differenceText = formatter.Format(assetPrevTotal - liabilityPrevTotal, StringTable.GetString2(60400))
            line = StringTable.GetString2(1285542) & amountText & StringTable.GetString2(11550) & netAmountText & StringTable.GetString2(386766) & differenceText
            reportGrid.AddItem(line, -1)
            reportGrid.AddItem(Space(132), -1)
            line = StringTable.GetString2(1285128)
            reportGrid.AddItem(line, -1)

            ' The report grid is written to the export path before the summary is built, so the
            ' file holds the account listing without the tax summary.
            ExcelExport.ExportGridToFile(AppState.ExportFilePath, reportGrid, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0)
            ' Tax parameters come from the first area: labels and amounts from record 1, then
            ' bracket limits and rates from record 3, mostly under field names that record 1 also
            ' uses. The area is closed once both records are read.
            BatchRunner.UseFirstArea("")
            ApolloAPI.sx_Go(1)
            incomeLabel0 = ""
            incomeLabel1 = ApolloAPI.sx_GetString(StringTable.GetString2(1286086))
            incomeLabel2 = ApolloAPI.sx_GetString(StringTable.GetString2(1286110))
            incomeLabel3 = ApolloAPI.sx_GetString(StringTable.GetString2(1286134))
            creditLabel1 = ApolloAPI.sx_GetString(StringTable.GetString2(1286158))
            creditLabel2 = ApolloAPI.sx_GetString(StringTable.GetString2(1286182))
            creditLabel3 = ApolloAPI.sx_GetString(StringTable.GetString2(1286206))
            creditLabel4 = ApolloAPI.sx_GetString(StringTable.GetString2(1286230))
            creditLabel5 = ApolloAPI.sx_GetString(StringTable.GetString2(1286254))
            income0 = 0
            income1 = ApolloAPI.sx_GetDouble(StringTable.GetString2(1134032))
            income2 = ApolloAPI.sx_GetDouble(StringTable.GetString2(1134056))
            income3 = ApolloAPI.sx_GetDouble(StringTable.GetString2(1134080))
            credit1 = ApolloAPI.sx_GetDouble(StringTable.GetString2(1134104))
            credit2 = ApolloAPI.sx_GetDouble(StringTable.GetString2(1134128))
            credit3 = ApolloAPI.sx_GetDouble(StringTable.GetString2(1134152))
            credit4 = ApolloAPI.sx_GetDouble(StringTable.GetString2(1134176))
            credit5 = ApolloAPI.sx_GetDouble(StringTable.GetString2(1134200))
            regionalLabel0 = ApolloAPI.sx_GetString(StringTable.GetString2(1286278))
            regionalLabel1 = ApolloAPI.sx_GetString(StringTable.GetString2(1286300))
            regionalLabel2 = ApolloAPI.sx_GetString(StringTable.GetString2(1286322))
            regionalLabel3 = ApolloAPI.sx_GetString(StringTable.GetString2(1286344))
            regionalLabel4 = ApolloAPI.sx_GetString(StringTable.GetString2(1286366))
            regionalCreditLabel1 = ApolloAPI.sx_GetString(StringTable.GetString2(1286388))
            regionalCreditLabel2 = ApolloAPI.sx_GetString(StringTable.GetString2(1286410))
            regionalCreditLabel3 = ApolloAPI.sx_GetString(StringTable.GetString2(1286432))
            regionalCreditLabel4 = ApolloAPI.sx_GetString(StringTable.GetString2(1286454))
            regionalIncome0 = ApolloAPI.sx_GetDouble(StringTable.GetString2(1134224))
            regionalIncome1 = ApolloAPI.sx_GetDouble(StringTable.GetString2(1134246))
            regionalIncome2 = ApolloAPI.sx_GetDouble(StringTable.GetString2(1134268))
            regionalIncome3 = ApolloAPI.sx_GetDouble(StringTable.GetString2(1134290))
            regionalIncome4 = ApolloAPI.sx_GetDouble(StringTable.GetString2(1134312))
            regionalCredit1 = ApolloAPI.sx_GetDouble(StringTable.GetString2(1134334))
            regionalCredit2 = ApolloAPI.sx_GetDouble(StringTable.GetString2(1134356))
            regionalCredit3 = ApolloAPI.sx_GetDouble(StringTable.GetString2(1134378))
            regionalCredit4 = ApolloAPI.sx_GetDouble(StringTable.GetString2(1134400))
            averageRate = ApolloAPI.sx_GetDouble(StringTable.GetString2(304898))
            regionalRate = ApolloAPI.sx_GetDouble(StringTable.GetString2(304922))
            advance1 = ApolloAPI.sx_GetDouble(StringTable.GetString2(304944))
            advance2 = ApolloAPI.sx_GetDouble(StringTable.GetString2(304968))
            extra1 = ApolloAPI.sx_GetDouble(StringTable.GetString2(1134422))
            extra2 = ApolloAPI.sx_GetDouble(StringTable.GetString2(1134446))
            regionalAdvance1 = ApolloAPI.sx_GetDouble(StringTable.GetString2(304992))
            regionalAdvance2 = ApolloAPI.sx_GetDouble(StringTable.GetString2(305014))
            extra3 = ApolloAPI.sx_GetDouble(StringTable.GetString2(1134470))
            extra4 = ApolloAPI.sx_GetDouble(StringTable.GetString2(1134492))
            Dim bracketRates(10) As Decimal
            Dim bracketLimits(10) As Decimal
            bracketRates(0) = 0
            bracketLimits(0) = 0
            ApolloAPI.sx_Go(3)
            bracketLimits(1) = ApolloAPI.sx_GetDouble(StringTable.GetString2(1134008))
            bracketLimits(2) = ApolloAPI.sx_GetDouble(StringTable.GetString2(1134032))
            bracketLimits(3) = ApolloAPI.sx_GetDouble(StringTable.GetString2(1134056))
            bracketLimits(4) = ApolloAPI.sx_GetDouble(StringTable.GetString2(1134080))
            bracketLimits(5) = ApolloAPI.sx_GetDouble(StringTable.GetString2(1134104))
            bracketLimits(6) = ApolloAPI.sx_GetDouble(StringTable.GetString2(1134128))
            bracketLimits(7) = ApolloAPI.sx_GetDouble(StringTable.GetString2(1134152))
            bracketLimits(8) = ApolloAPI.sx_GetDouble(StringTable.GetString2(1134176))
            bracketRates(1) = ApolloAPI.sx_GetDouble(StringTable.GetString2(1134224))
            bracketRates(2) = ApolloAPI.sx_GetDouble(StringTable.GetString2(1134246))
            bracketRates(3) = ApolloAPI.sx_GetDouble(StringTable.GetString2(1134268))
            bracketRates(4) = ApolloAPI.sx_GetDouble(StringTable.GetString2(1134290))
            bracketRates(5) = ApolloAPI.sx_GetDouble(StringTable.GetString2(1134312))
            bracketRates(6) = ApolloAPI.sx_GetDouble(StringTable.GetString2(1134334))
            bracketRates(7) = ApolloAPI.sx_GetDouble(StringTable.GetString2(1134356))
            bracketRates(8) = ApolloAPI.sx_GetDouble(StringTable.GetString2(1134378))
            ApolloAPI.sx_Close()
            ' taxableIncome is the net difference plus four income figures. income0 is set to 0
            ' here, so only the three values read from the table add to it.
            assetDifference = assetTotal - liabilityTotal
            netDifference = assetNetTotal - liabilityNetTotal
            taxableIncome = netDifference + income0 + income1 + income2 + income3
            taxBase = taxableIncome
            grossTax = 0
            ' Progressive tax over eight brackets, with element 0 acting as a zero lower limit. A
            ' bracket wholly below the base adds its full width, one straddling it adds base minus
            ' its lower limit, and one wholly above adds 0. With limits 0, 1000 and 3000 and rates
            ' 10 and 20, a base of 2000 taxes 100 plus 200, so grossTax is 300. Each bracket's tax
            ' is rounded to two places before summing.
            For bracket = 1 To 8
                bracketAmount = bracketLimits(bracket) - bracketLimits(bracket - 1)
                If bracketLimits(bracket) > taxBase Then
                    If bracketLimits(bracket - 1) > taxBase Then
                        bracketAmount = 0
                    Else
                        If bracketLimits(bracket) > taxBase Then
                            bracketAmount = taxBase - bracketLimits(bracket - 1)
                        Else
                            bracketAmount = bracketLimits(bracket) - (taxBase - bracketLimits(bracket - 1))
                        End If
                    End If
                End If
                grossTax = grossTax + Math.Round(bracketRates(bracket) * bracketAmount / 100, 2)
            Next
            ' netTax is floored at 0 after rounding. The average rate is gross tax as a percentage
            ' of taxable income, so 300 on 2000 gives 15; a zero taxable income gives 0 without
            ' dividing. This replaces the averageRate value read from the table.
            netTax = Math.Round(grossTax, 2)
            advances = advance1 + advance2
            If netTax < 0 Then netTax = 0
            If taxableIncome <> 0 Then
                averageRate = Math.Round(grossTax / taxableIncome * 100, 2)
            Else
                averageRate = Math.Round(0D, 2)
            End If
            ' The balance due is netTax less the first four credits and both advances.
            taxBalance = netTax - credit1 - credit2 - credit3 - credit4 - advances
            ' The regional base is the same net difference plus five regional incomes. The tax is
            ' a flat regionalRate percent rounded to two places and floored at 0, so a base of
            ' 10000 at rate 3.9 gives 390. The balance subtracts the first three regional credits
            ' and both regional advances.
            regionalBase = netDifference + regionalIncome0 + regionalIncome1 + regionalIncome2 + regionalIncome3 + regionalIncome4
            regionalTax = Math.Round(regionalBase * regionalRate / 100, 2)
            If regionalTax < 0 Then regionalTax = 0
            regionalAdvances = regionalAdvance1 + regionalAdvance2
            regionalBalance = regionalTax - regionalCredit1 - regionalCredit2 - regionalCredit3 - regionalAdvances
            rowCounter = 1
            ' The summary grid is cleared and rebuilt row by row, mostly with lines that pair a
            ' figure with its regional counterpart. Amounts go through FormatFixedDouble at
            ' sixteen characters with decimalPlaces.
            With summaryGrid
                .RowCount = 0
                line = Mid(AppState.SpacerThirty, 1, 50) & StringTable.GetString2(11550)
                ' The year in the header is characters 7 to 10 of the current date-time text from
                ' AppState.
                yearHeader = StringTable.GetString2(1286476) & Mid(AppState.CurrentDateTimeText, 7, 4)
                .AddItem(line & StringTable.GetString2(11550) & yearHeader & StringTable.GetString2(11550) & yearHeader, -1)
                AppHelpers.StyleGridCells(summaryGrid, .RowCount - 1, 2, .RowCount - 1, 3, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
                .AddItem(New String("="c, 30) & StringTable.GetString2(11550) & New String("="c, 10) & StringTable.GetString2(11550) & New String("="c, 20) & StringTable.GetString2(11550) & New String("="c, 10), -1)
                line = Space(15) & StringTable.GetString2(1286540)
                .AddItem(line, -1)
                .AddItem(New String("="c, 30) & StringTable.GetString2(11550) & New String("="c, 10) & StringTable.GetString2(11550) & New String("="c, 20) & StringTable.GetString2(11550) & New String("="c, 10), -1)
                amountText = Space(16)
                secondText = Space(16)
                ' Both columns show the same difference; the first stays padded to sixteen
                ' characters and the second is trimmed.
                DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(assetDifference), amountText, 16, CShort(decimalPlaces))
                DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(assetDifference), secondText, 16, CShort(decimalPlaces))
                line = StringTable.GetString2(1286582) & amountText & StringTable.GetString2(1286626) & Trim(secondText)
                .AddItem(line, -1)
                DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(netDifference), amountText, 16, CShort(decimalPlaces))
                DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(netDifference), secondText, 16, CShort(decimalPlaces))
                line = StringTable.GetString2(1286672) & amountText & StringTable.GetString2(1286708) & Trim(secondText)
                .AddItem(line, -1)
                secondText = Space(16)
                DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(regionalIncome0), secondText, 16, CShort(decimalPlaces))
                line = StringTable.GetString2(1286746) & regionalLabel0 & StringTable.GetString2(11550) & Trim(secondText)
                .AddItem(line, -1)
                amountText = Space(16)
                secondText = Space(16)
                DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(income0), amountText, 16, CShort(decimalPlaces))
                DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(regionalIncome1), secondText, 16, CShort(decimalPlaces))
                line = incomeLabel0 & StringTable.GetString2(11550) & amountText & StringTable.GetString2(11550) & regionalLabel1 & StringTable.GetString2(11550) & Trim(secondText)
                .AddItem(line, -1)
                amountText = Space(16)
                secondText = Space(16)
                DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(income1), amountText, 16, CShort(decimalPlaces))
                DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(regionalIncome2), secondText, 16, CShort(decimalPlaces))
                line = incomeLabel1 & StringTable.GetString2(11550) & amountText & StringTable.GetString2(11550) & regionalLabel2 & StringTable.GetString2(11550) & Trim(secondText)
                .AddItem(line, -1)
                amountText = Space(16)
                secondText = Space(16)
                DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(income2), amountText, 16, CShort(decimalPlaces))
                DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(regionalIncome3), secondText, 16, CShort(decimalPlaces))
                line = incomeLabel2 & StringTable.GetString2(11550) & amountText & StringTable.GetString2(11550) & regionalLabel3 & StringTable.GetString2(11550) & Trim(secondText)
                .AddItem(line, -1)
                amountText = Space(16)
                DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(income3), amountText, 16, CShort(decimalPlaces))
                DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(regionalIncome4), secondText, 16, CShort(decimalPlaces))
                line = incomeLabel3 & StringTable.GetString2(11550) & Trim(amountText) & StringTable.GetString2(11550) & regionalLabel4 & StringTable.GetString2(11550) & Trim(secondText)
                .AddItem(line, -1)
                line = StringTable.GetString2(1286790)
                .AddItem(line, -1)
                amountText = Space(16)
                secondText = Space(16)
                DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(taxableIncome), amountText, 16, CShort(decimalPlaces))
                DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(regionalBase), secondText, 16, CShort(decimalPlaces))
                line = StringTable.GetString2(1286836) & amountText & StringTable.GetString2(1286878) & Trim(secondText)
                .AddItem(line, -1)
                amountText = Space(16)
                DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(netTax), amountText, 16, CShort(decimalPlaces))
                secondText = Space(16)
                DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(regionalTax), secondText, 16, CShort(decimalPlaces))
                ' The two rates go through Str and Trim rather than the fixed-width formatter, so
                ' they print with as many decimals as their values carry.
                line = StringTable.GetString2(1286916) & Trim(Str(averageRate)) & StringTable.GetString2(1286964) & amountText & StringTable.GetString2(1286972) & Trim(Str(regionalRate)) & StringTable.GetString2(1286964) & Trim(secondText)
                .AddItem(line, -1)
                line = StringTable.GetString2(1286988)
                .AddItem(line, -1)
                amountText = Space(16)
                DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(credit1), amountText, 16, CShort(decimalPlaces))
                DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(regionalCredit1), secondText, 16, CShort(decimalPlaces))
                line = creditLabel1 & StringTable.GetString2(11550) & amountText & StringTable.GetString2(11550) & regionalCreditLabel1 & StringTable.GetString2(11550) & Trim(secondText)
                .AddItem(line, -1)
                amountText = Space(16)
                DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(credit2), amountText, 16, CShort(decimalPlaces))
                DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(regionalCredit2), secondText, 16, CShort(decimalPlaces))
                line = creditLabel2 & StringTable.GetString2(11550) & amountText & StringTable.GetString2(11550) & regionalCreditLabel2 & StringTable.GetString2(11550) & Trim(secondText)
                .AddItem(line, -1)
                amountText = Space(16)
                DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(credit3), amountText, 16, CShort(decimalPlaces))
                DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(regionalCredit3), secondText, 16, CShort(decimalPlaces))
                line = creditLabel3 & StringTable.GetString2(11550) & amountText & StringTable.GetString2(11550) & regionalCreditLabel3 & StringTable.GetString2(11550) & Trim(secondText)
                .AddItem(line, -1)
                amountText = Space(16)
                DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(credit4), amountText, 16, CShort(decimalPlaces))
                DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(regionalCredit4), secondText, 16, CShort(decimalPlaces))
                line = creditLabel4 & StringTable.GetString2(11550) & amountText & StringTable.GetString2(11550) & regionalCreditLabel4 & StringTable.GetString2(11550) & Trim(secondText)
                .AddItem(line, -1)
                amountText = Space(16)
                DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(credit5), amountText, 16, CShort(decimalPlaces))
                line = creditLabel5 & StringTable.GetString2(11550) & amountText
                .AddItem(line, -1)
                amountText = Space(16)
                DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(advances), amountText, 16, CShort(decimalPlaces))
                DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(regionalAdvances), secondText, 16, CShort(decimalPlaces))
                line = StringTable.GetString2(1287036) & Trim(amountText) & StringTable.GetString2(1287072) & Trim(secondText)
                .AddItem(line, -1)
                .AddItem(New String("="c, 30) & StringTable.GetString2(11550) & New String("="c, 10) & StringTable.GetString2(11550) & New String("="c, 20) & StringTable.GetString2(11550) & New String("="c, 10), -1)
                amountText = Space(16)
                DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(taxBalance), amountText, 16, CShort(decimalPlaces))
                DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(regionalBalance), secondText, 16, CShort(decimalPlaces))
                line = StringTable.GetString2(1287110) & amountText & StringTable.GetString2(1287142) & Trim(secondText)
                .AddItem(line, -1)
                .AddItem(New String("="c, 30) & StringTable.GetString2(11550) & New String("="c, 10) & StringTable.GetString2(11550) & New String("="c, 20) & StringTable.GetString2(11550) & New String("="c, 10), -1)
                .AddItem("", -1)
                .AddItem(StringTable.GetString2(1287174), -1)
                ' One row per bracket lists the lower limit, upper limit and rate; limits pass 99
                ' as the decimals argument and rates pass 2. A bracket whose formatted upper limit
                ' is blank is left out, and a blank lower limit becomes fourteen spaces plus a
                ' fixed text.
                For bracket = 1 To 8
                    DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(bracketLimits(bracket - 1)), lowerText, 15, 99)
                    DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(bracketLimits(bracket)), upperText, 15, 99)
                    DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(CDbl(bracketRates(bracket)), secondText, 15, 2)
                    If Trim(upperText) <> "" Then
                        If Trim(lowerText) = "" Then lowerText = Space(14) & StringTable.GetString2(1580)
                        .AddItem(StringTable.GetString2(1287250) & lowerText & StringTable.GetString2(1287260) & upperText & StringTable.GetString2(11550) & secondText, -1)
                    End If
                Next
                line = StringTable.GetString2(1287270)
                .AddItem(line, -1)
            End With
            ' Every area is closed, progress moves to 20, and the progress form is closed once
            ' both grids are complete.
            ApolloAPI.sx_CloseAll()
            progress.ProgressBar.Value = 20
            progress.labelfondo.Text = Str(Int(progress.ProgressBar.Value / progress.ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
            progress.Show()
            progress.Refresh()
            progress.Close()
        End Sub
    End Module
End Namespace
