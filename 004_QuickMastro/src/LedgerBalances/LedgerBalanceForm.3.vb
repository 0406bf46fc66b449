' Fills FlexGridMastri with ledger movements for each account whose first three characters match a
' selected mastro code, one block per account, and marks which rows make up each account's open
' balance. The mastro list comes either from txtMastro or from a scan of an account table.
' Movements come from per-year index records that are gathered first and sorted by account code,
' then read from per-year data files opened as separate work areas. Each block ends with a totals
' row, and grand totals follow the last block. A final pass computes row ages and removes rows
' according to txtGiorniFiltro and chkHideSaldate.
Imports AmountTools
Imports Data
Imports DatedRecordStore
Imports FileServices
Imports Formatting
Imports IndexLookup
Imports QuickMastro
Imports Resources2
Imports SessionState
Imports UC_FLEXGRID

Namespace LedgerBalances

    Partial Friend Class LedgerBalanceForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' resultCode is set to 0 before any exit, and nothing later in the method changes it.
        ''' Apollo reads act on the currently selected work area, so each step that switches tables
        ''' selects its area again with sx_Select. Moving a read away from its sx_Select would make
        ''' it read whichever table was selected last.
        ''' </summary>
        Private Sub BuildLedgerGrid(ByRef resultCode As Integer)

            Dim contoCode As String
            Dim nextDescription As String
            Dim prevDescription As String
            Dim firstCell As String
            Dim dayCount As Integer
            Dim residual As Decimal
            Dim paidText As String
            Dim rowIndex As Integer
            Dim lastRow As Integer
            Dim matchedText As String
            Dim partialAmount As Decimal
            Dim zeroAmount As Decimal
            Dim creditCell As Decimal
            Dim debitCell As Decimal
            Dim matchedTotal As Decimal
            Dim balanceText As String
            Dim balance As Decimal
            Dim newRow As Integer
            Dim paidAmountText As String
            Dim remainingText As String
            Dim documentAmount As Decimal
            Dim normalizedText As String
            Dim refText As String
            Dim searchRow As Integer
            Dim paymentAmount As Decimal
            Dim docReference As String
            Dim runningText As String
            Dim amountText As String
            Dim avereText As String
            Dim dareText As String
            Dim printLine As String
            Dim linkedFlag As Integer
            Dim notes As String
            Dim docNumber As String
            Dim causale As String
            Dim description As String
            Dim reference As String
            Dim sign As String
            Dim skipFlag As Integer
            Dim regDate As String
            Dim docDate As String
            Dim indexYear As String
            Dim indexRecNo As String
            Dim indexCode As String
            Dim prefix As String
            Dim accountNameCopy As String
            Dim accountCode As String
            Dim skipAccount As Boolean = False

            ' Shows the two labels and the bar at 1% before the slow work starts. Me.Refresh makes
            ' them paint, because nothing in this method yields to the message loop.
            labeltop.Visible = True
            labelfondo.Visible = True
            ProgressBar.Visible = True
            labeltop.Text = StringTable.GetString2(130072)
            ProgressBar.Value = 1
            ' Int(Value / Maximum * 100) gives the whole percentage; Value 1 with Maximum 100
            ' shows 1. Str puts a leading space before non-negative numbers.
            labelfondo.Text = Str(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
            Me.Refresh()

            resultCode = 0
            Dim accountName As String
            Dim firstLine As Integer
            Dim blockStart As Integer
            Dim totalAvere As Decimal
            Dim totalDare As Decimal
            Dim lastPercent As Integer
            Dim percent As Integer
            Dim stopFlag As Integer
            Dim recordIndex As Integer
            Dim recordCount As Integer
            Dim lineCount As Integer
            Dim mastroCode As String
            Dim lastFileName As String
            Dim fileName As String
            Dim loopIndex As Integer
            Dim year As Integer
            Dim dayRange As Integer
            Dim toDate As String
            Dim fromDate As String
            Dim filterAccount As String
            Dim saleField5 As String
            Dim saleField4 As String
            Dim saleField3 As String
            Dim saleField2 As String
            Dim saleField1 As String
            Dim saleCode As String
            Dim currentNote As String
            Dim toYear As String
            Dim fromYear As String
            Dim readState As Integer
            Dim accountField5 As String
            Dim accountField4 As String
            Dim accountKind As String
            Dim accountField2 As String
            Dim accountMastro As String
            Dim mastroCount As Integer
            Dim mastroFilter As String
            Dim printFlag As Short
            Dim dare As Decimal
            Dim avere As Decimal
            Dim amount As Decimal
            Dim balanceCell As String
            Dim firstRow As Integer
            Dim grandDare As Decimal = 0
            Dim grandAvere As Decimal = 0
            Dim grandMatched As Decimal = 0
            Dim mastri(500) As String
            mastroFilter = Trim(txtMastro.Text)
            Dim mastroTotal As Integer

            ' A mastro of exactly three characters after trimming is used alone and is also stored
            ' in _statusIcon. Any other length, including empty, falls through to the table scan,
            ' which matches on _statusIcon or _reportCode instead.
            If Len(mastroFilter) = 3 Then
                _statusIcon = mastroFilter
                mastri(1) = mastroFilter
                mastroTotal = 1
            Else
                ' mastri is filled from index 1 and index 0 stays unused, so the comparison loop
                ' later runs from 1 to mastroTotal.
                mastroCount = 1
                BatchRunner.OpenReportOutputTextTable("", True)
                Apollo.ApolloAPI.sx_GoTop()
                If Not Apollo.ApolloAPI.sx_Eof() Then
                    Do
                        accountMastro = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79034))
                        accountField2 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79042))
                        accountKind = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79050))
                        accountField4 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(131136))
                        accountField5 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(131148))
                        ' An account row is kept when its mastro field equals _statusIcon or its
                        ' kind field equals _reportCode. Duplicates are not filtered out; a
                        ' repeated code only repeats a comparison later, because that loop stops
                        ' at the first match.
                        If (accountMastro = _statusIcon Or accountKind = _reportCode) Then
                            mastri(mastroCount) = accountMastro
                            mastroCount = mastroCount + 1
                            ' Collection stops after 499 codes: mastroCount reaches 500 right
                            ' after the 499th entry is stored, the message is shown and the scan
                            ' ends, so mastri(500) is never written.
                            If mastroCount > 499 Then
                                MsgBoxOverrides.MsgBox(StringTable.GetString2(515012), MsgBoxStyle.Information, StringTable.GetString2(1720))
                                Exit Do
                            End If
                        End If
                        Apollo.ApolloAPI.sx_Skip(1)
                        If Apollo.ApolloAPI.sx_Eof() Then Exit Do
                    Loop
                End If
                Apollo.ApolloAPI.sx_Close()

                ' mastroCount always points one past the last stored entry, so subtracting 1 gives
                ' the number stored. With no match it is 0, and then no account is found in the
                ' main loop.
                mastroTotal = mastroCount - 1
            End If

            InitializeGrid()
            Me.Refresh()

            readState = 11

            ' fromYear and toYear are the characters at positions 9 and 10 of the date masks, for
            ' example 23 from 01/03/2023. They drive both year loops and the mapping from an index
            ' year to its work area.
            fromYear = Mid$(mskData1.Text, 9, 2)
            toYear = Mid$(mskData2.Text, 9, 2)

            currentNote = AppState.ClientNote
            printFlag = 0
            readState = 11

            BatchRunner.RunUnorderedBatch("", True)
            Apollo.ApolloAPI.sx_Go(1)
            saleCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79050))
            saleField1 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104080))
            saleField2 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104088))
            saleField3 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104096))
            saleField4 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104104))
            saleField5 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104112))
            Apollo.ApolloAPI.sx_Close()

            filterAccount = Trim(txtCodConto.Text)

            ' Joining the first eight characters with those two rebuilds the first ten characters
            ' of each mask. The results go to CDate here and in the age calculation at the end.
            fromDate = Mid$(mskData1.Text, 1, 8) & fromYear
            toDate = Mid$(mskData2.Text, 1, 8) & toYear

            ' A negative day count means the end date comes before the start date; the method
            ' stops here, before any index or ledger file is read.
            dayRange = DateDiff(DateInterval.Day, CDate(fromDate), CDate(toDate))

            If dayRange < 0 Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(515092), MsgBoxStyle.Information, StringTable.GetString2(1720))
                Exit Sub
            End If

            Dim isFirstYear As Boolean = False
            Dim areas(100) As Integer
            ' areas holds one work-area number per year, indexed by year minus fromYear. A value
            ' of 0 means that year's file is missing or was not opened, and the main loop skips
            ' such years.
            For loopIndex = 0 To 100
                areas(loopIndex) = 0
            Next
            Dim areaIndex As Integer = 0
            Dim savedNote As String = AppState.ClientNote
            Dim indexList As New List(Of clsFaIndiciReturn)
            Dim remainder As Decimal
            Dim remaining As Decimal
            Dim found As Boolean
            Dim allSettled As Boolean
            Dim formatter As DateFormatter
            Dim row As Integer
            ' For each year in range, ClientNote and ArchiveKey are switched to that year and
            ' rll_setfile is called before LoadIndexRecords. The same indexList is handed over for
            ' every year.
            For year = CInt(Val(fromYear)) To CInt(Val(toYear))
                AppState.ClientNote = year.ToString(StringTable.GetString2(498))
                AppState.ArchiveKey = AppState.ClientNote
                FileSetup.rll_setfile()
                IndexQueries.LoadIndexRecords(fromDate, toDate, indexList, True)
            Next
            ' Restores the saved ClientNote and ArchiveKey and calls rll_setfile again, so that
            ' code after this point sees the session's own year rather than the last year of the
            ' loop.
            AppState.ClientNote = savedNote
            AppState.ArchiveKey = AppState.ClientNote
            FileSetup.rll_setfile()
            ' OrderBy is a stable sort, so one account's entries become contiguous and keep their
            ' loading order. The main loop depends on this: it finds an account's first entry and
            ' then walks forward only while sCodice still matches.
            indexList = indexList.OrderBy(Function(item) item.sCodice).ToList()

            ' Opens one data file per year in the same order as the index loop, so areas(0)
            ' belongs to fromYear, areas(1) to the next year, and so on. A year whose file does
            ' not exist keeps 0.
            For year = CInt(Val(fromYear)) To CInt(Val(toYear))
RetryOpen:
                ' The name joins client code, region, the trimmed notes text with the year (in the
                ' same format as the index loop) and a fixed suffix.
                fileName = AppState.ClientCode & AppState.ClientRegion & Trim(AppState.SpacerTwenty & AppState.ReportNotesText & year.ToString(StringTable.GetString2(498))) & StringTable.GetString2(90252)
                lastFileName = fileName

                areas(areaIndex) = 0
                If System.IO.File.Exists(fileName) Then
                    Dim aliasRandom As New Random
                    ' The alias is built from a fixed text, the year and a random number from 0 to
                    ' 49. A return value of 0 means the open failed.
                    areas(areaIndex) = BatchRunner.TryOpenUniqueFile(fileName, "", StringTable.GetString2(515188) & year.ToString(StringTable.GetString2(498)) & aliasRandom.Next(50).ToString)
                    If areas(areaIndex) = 0 Then
                        ' Only Abort leaves, by closing every work area and exiting the
                        ' application. Retry and Ignore both jump back to RetryOpen and try the
                        ' same file again, so this repeats until the open succeeds or the user
                        ' aborts.
                        If MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) & fileName, MsgBoxStyle.AbortRetryIgnore + MsgBoxStyle.Information, StringTable.GetString2(1720)) = vbAbort Then
                            Apollo.ApolloAPI.sx_CloseAll()
                            AppHelpers.ExitApplication(False, "")
                        End If
                        GoTo RetryOpen
                    End If
                    ' This order applies to the area just opened. The main loop selects the area
                    ' again and sets a different tag before it positions on a record.
                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                End If

                areaIndex = areaIndex + 1
            Next

            labeltop.Visible = True
            ProgressBar.Visible = True
            labelfondo.Visible = True
            ' The grid stays hidden while rows are added and is shown again at the end.
            FlexGridMastri.Visible = False
            Me.Refresh()

            BatchRunner.OpenReportTertiaryTable("", True)

            ' The account table drives the main loop. Its order depends on whether _reportName
            ' equals a fixed string, and that order sets the sequence of account blocks in the
            ' grid.
            If _reportName = StringTable.GetString2(106) Then
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
            Else
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
            End If

            Apollo.ApolloAPI.sx_GoTop()
            labeltop.Text = StringTable.GetString2(515206) & Trim(AppState.ClientNote)
            ProgressBar.Value = 1
            labelfondo.Text = Str(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)

            labelfondo.Refresh()
            labeltop.Refresh()
            ProgressBar.Refresh()

            lineCount = 0

            Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)

            recordCount = Apollo.ApolloAPI.sx_RecCount()
            recordIndex = 0
            stopFlag = 0
            recordIndex = 0
            percent = 0
            lastPercent = 0

            formatter = New DateFormatter

            Dim indexPos As Integer
            Dim cellText As String
            Dim strippedText As String

            Do
                recordIndex = recordIndex + 1
                ' The percentage is skipped only on the first pass, when recordIndex is 1 and both
                ' percentages are still 0. After that it is recalculated for each record and
                ' clamped to 1..100, and the bar is repainted only when the whole number changes.
                ' With 200 records, records 2 and 3 give 1% and record 50 gives 25%.
                If recordIndex > 1 Or lastPercent <> percent Then
                    percent = CInt(Int(recordIndex / recordCount * 100))
                    If percent = 0 Then percent = 1
                    If percent > 100 Then percent = 100

                    If percent <> lastPercent Then
                        ProgressBar.Maximum = 100
                        ProgressBar.Value = percent
                        labelfondo.Text = Str(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)

                        ProgressBar.Refresh()
                        labelfondo.Refresh()

                        lastPercent = percent
                    End If
                End If

                ' Per-account state restarts here: the totals, blockStart as the line count when
                ' the account began, and firstLine.
                totalDare = 0
                totalAvere = 0

                blockStart = lineCount
                firstLine = 1

                Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                ' Code, name and the dare and avere totals are read before the Eof test. At Eof
                ' the values are never used, because the loop exits first.
                contoCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(127532))
                accountName = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(44606))
                skipAccount = False
                Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                accountCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(127532))
                accountNameCopy = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(44606))
                dare = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(127574)))
                avere = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(127584)))
                If Apollo.ApolloAPI.sx_Eof() Then Exit Do

                found = False

                ' The account belongs to the report when its first three characters equal one of
                ' the collected codes. Each code is padded with three spaces so that Mid always
                ' yields three characters; a two-character code 12 becomes "12 " and matches an
                ' account that starts with 12 followed by a space.
                prefix = Mid$(accountCode, 1, 3)
                For loopIndex = 1 To mastroTotal
                    mastroCode = mastri(loopIndex) & Space$(3)
                    If prefix = Mid$(mastroCode, 1, 3) Then
                        found = True
                        Exit For
                    End If
                Next loopIndex

                If found Then
                    ' firstRow is the grid row that the account's first movement will take. The
                    ' balance allocation later walks back only to this row, so the rows of earlier
                    ' accounts are not touched by it.
                    firstRow = FlexGridMastri.RowCount

                    ' And binds tighter than Or, so the test is (both zero) or (the difference
                    ' rounds to zero). The first case is contained in the second, so an account is
                    ' skipped only when it balances to the cent and _isFilterEnabled is set; dare
                    ' 150.004 against avere 150.00 gives 0.004, which rounds to 0.
                    If dare = 0 And avere = 0 Or System.Math.Round((dare - avere), 2) = 0 Then
                        If _isFilterEnabled Then skipAccount = True
                    End If
                    If Not skipAccount Then
                        ' FindIndex returns this account's first entry in the sorted list, or -1
                        ' when the account has no index records; in that case no rows are added
                        ' and no block is written.
                        indexPos = indexList.FindIndex(Function(entry) entry.sCodice = contoCode)
                        If indexPos >= 0 Then
                            While True

                                indexCode = indexList.Item(indexPos).sCodice
                                indexRecNo = indexList.Item(indexPos).sNumRec
                                indexYear = indexList.Item(indexPos).sAnno
                                If indexCode <> contoCode Then
                                    Exit While
                                End If

                                ' The work area comes from the entry's year minus fromYear: with
                                ' fromYear 22, an entry for year 23 uses areas(1). An entry
                                ' earlier than fromYear ends the walk for the whole account, not
                                ' just for that entry.
                                areaIndex = CInt(Val(indexYear) - Val(fromYear))
                                If areaIndex < 0 Then
                                    Exit While
                                End If
                                If Val(indexYear) = Val(fromYear) Then
                                    isFirstYear = True
                                Else
                                    isFirstYear = False
                                End If
                                ' Years whose file is missing have area 0 and are passed over.
                                ' Otherwise the area becomes current and is stored in
                                ' LastIndexThird, and sx_Go jumps to the record number held in the
                                ' index entry, so reading starts at that movement.
                                If areas(areaIndex) <> 0 Then
                                    Apollo.ApolloAPI.sx_Select(CShort(areas(areaIndex)))
                                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))

                                    BatchRunner.LastIndexThird = CShort(areas(areaIndex))

                                    Apollo.ApolloAPI.sx_Go(CInt(Val(indexRecNo)))

                                    ' readState is reset to 11 before each entry and handed to
                                    ' ReadDatedEntry. After the read, 11 ends both loops below,
                                    ' while a value of 1 is required by the linked-document rule
                                    ' and the second payment rule.
                                    readState = 11
                                    Do
                                        Apollo.ApolloAPI.sx_Select(CShort(areas(areaIndex)))
                                        If Apollo.ApolloAPI.sx_Eof() Then Exit Do

                                        Do
                                            ' Each field is reset to blanks of its width before
                                            ' the read, so a value that the read leaves unset
                                            ' cannot carry over from the previous movement.
                                            docDate = Space(6)
                                            regDate = Space(6)
                                            amount = 0
                                            skipFlag = 0
                                            sign = StringTable.GetString2(480)
                                            reference = Space(5)
                                            description = Space(25)
                                            causale = Space(5)
                                            docNumber = Space(7)
                                            notes = Space(25)

                                            DatedRecordLoader.ReadDatedEntry(accountCode, docDate, regDate, description, amount, sign, reference, skipFlag, fromDate, toDate, readState, docNumber, notes, causale, False)

                                            Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                                            linkedFlag = Apollo.ApolloAPI.sx_GetInteger(StringTable.GetString2(134974))
                                            ' Characters 5 and 6 are dropped from both dates, so
                                            ' 01032023 becomes 010323 before it reaches
                                            ' formatter.Format.
                                            regDate = Mid(regDate, 1, 4) & Mid(regDate, 7, 2)
                                            docDate = Mid(docDate, 1, 4) & Mid(docDate, 7, 2)

                                            ' skipFlag = 1 is the state in which a movement is
                                            ' added to the grid, so these rules hide a movement by
                                            ' setting 0. One causale is hidden outside the first
                                            ' year, another is hidden in every year, and any
                                            ' movement is hidden when txtCodConto holds a code
                                            ' other than this account.
                                            If Mid(causale, 1, 5) = StringTable.GetString2(282242) And Not isFirstYear Then skipFlag = 0

                                            If Mid(causale, 1, 5) = StringTable.GetString2(515286) Then skipFlag = 0

                                            If filterAccount <> "" And filterAccount <> accountCode Then skipFlag = 0

                                            ' Reading continues while movements are hidden and
                                            ' more remain. It stops on the first shown movement or
                                            ' when readState turns 11.
                                            If skipFlag = 1 Then
                                                Exit Do
                                            End If

                                            If readState = 11 Then
                                                Exit Do
                                            End If
                                        Loop

                                        ' A hidden movement that also ended the reading adds
                                        ' nothing and ends this entry. A shown movement is added
                                        ' even when readState is 11, and the exit at the bottom of
                                        ' the loop then stops after it.
                                        If skipFlag = 0 And readState = 11 Then Exit Do

                                        printLine = Space(132)
                                        If lineCount = blockStart Then
                                            Mid$(printLine, 1, 7) = Mid$(accountCode & Space(3), 1, 7)
                                            Mid$(printLine, 9, 20) = Mid$(accountNameCopy & Space(20), 1, 20)
                                        End If
                                        If firstLine = 1 Then
                                            firstLine = 0
                                            Mid$(printLine, 1, 3) = Mid$(contoCode & Space(3), 1, 3)
                                            Mid$(printLine, 9, 20) = Mid$(accountName & Space(20), 1, 20)
                                            blockStart = lineCount
                                        End If

                                        dareText = Space$(15)
                                        avereText = Space$(15)
                                        balanceCell = Space$(15)
                                        amountText = Space$(15)
                                        runningText = Space$(15)
                                        amountText = formatter.Format(amount, StringTable.GetString2(60400))

                                        ' Only a sign equal to one fixed string goes to dare. Any
                                        ' other value, a blank included, goes to avere and
                                        ' totalAvere.
                                        If sign = StringTable.GetString2(64) Then
                                            dareText = amountText
                                            totalDare = totalDare + amount
                                        Else
                                            avereText = amountText
                                            totalAvere = totalAvere + amount
                                        End If

                                        ' And binds tighter than Or here: the first causale is
                                        ' always handled as a payment, and the second only when
                                        ' readState is 1. paymentAmount starts as this movement's
                                        ' amount.
                                        If causale = StringTable.GetString2(135234) Or causale = StringTable.GetString2(279772) And readState = 1 Then
                                            Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                                            docReference = Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(320126)))
                                            paymentAmount = amount

                                            ' Looks for the first grid row, from row 1 onward and
                                            ' across all accounts listed so far, whose reference
                                            ' in column 5 equals this record's document reference;
                                            ' blank references never match. Column 14 adds up the
                                            ' payments and column 13 is the amount less them: a
                                            ' document of 1000.00 and a payment of 400.00 give
                                            ' 600.00 and 400.00.
                                            For searchRow = 1 To FlexGridMastri.RowCount - 1
                                                refText = Trim(FlexGridMastri.TextMatrix(searchRow, 5))
                                                If refText = docReference And refText <> "" Then
                                                    ' For the first causale the document amount is read
                                                    ' from column 6 (dare); for the other it is read
                                                    ' from column 7 (avere).
                                                    If causale = StringTable.GetString2(135234) Then
                                                        cellText = FlexGridMastri.TextMatrix(searchRow, 6)
                                                        strippedText = AmountFormatter.RemoveDecimalSeparator(cellText)
                                                        normalizedText = AmountFormatter.NormalizeDecimalText(strippedText)
                                                    Else
                                                        cellText = FlexGridMastri.TextMatrix(searchRow, 7)
                                                        strippedText = AmountFormatter.RemoveDecimalSeparator(cellText)
                                                        normalizedText = AmountFormatter.NormalizeDecimalText(strippedText)
                                                    End If

                                                    ' Cell text passes through RemoveDecimalSeparator
                                                    ' and NormalizeDecimalText before Val and is then
                                                    ' rounded to cents. Val reads a leading number and
                                                    ' ignores what follows, so unreadable text gives 0.
                                                    documentAmount = CDec(System.Math.Round(Val(normalizedText), 2))
                                                    cellText = FlexGridMastri.TextMatrix(searchRow, 14)
                                                    strippedText = AmountFormatter.RemoveDecimalSeparator(cellText)
                                                    normalizedText = AmountFormatter.NormalizeDecimalText(strippedText)
                                                    paymentAmount = CDec(System.Math.Round(Val(normalizedText), 2)) + paymentAmount
                                                    remainingText = formatter.Format(documentAmount - paymentAmount, StringTable.GetString2(60400))
                                                    paidAmountText = formatter.Format(paymentAmount, StringTable.GetString2(60400))
                                                    FlexGridMastri.TextMatrix(searchRow, 13) = remainingText
                                                    FlexGridMastri.TextMatrix(searchRow, 14) = paidAmountText
                                                    Exit For
                                                End If
                                            Next searchRow
                                        End If
                                        ' The balance column shows the account's running dare
                                        ' minus avere after this movement; 100.00 dare followed by
                                        ' 30.00 avere shows 100.00 and then 70.00.
                                        runningText = formatter.Format(totalDare - totalAvere, StringTable.GetString2(60400))
                                        balanceCell = runningText

                                        ' The pieces, in order, are code, name, registration date,
                                        ' document date, description, reference, dare, avere,
                                        ' running balance, an empty piece and notes. Later steps
                                        ' read reference, dare, avere and document date back from
                                        ' columns 5, 6, 7 and 3.
                                        FlexGridMastri.AddItem(contoCode & StringTable.GetString2(11550) & accountName & StringTable.GetString2(11550) & formatter.Format(regDate, StringTable.GetString2(515300)) & StringTable.GetString2(11550) & formatter.Format(docDate, StringTable.GetString2(515300)) & StringTable.GetString2(11550) & description & StringTable.GetString2(11550) & reference & StringTable.GetString2(11550) & dareText & StringTable.GetString2(11550) & avereText & StringTable.GetString2(11550) & balanceCell & StringTable.GetString2(11550) & StringTable.GetString2(11550) & notes, -1)
                                        ' A row read with readState 1 and linkedFlag set starts as
                                        ' an open document: column 13 gets the full amount and
                                        ' column 14 gets zero. The payment search and the balance
                                        ' allocation both read these columns back.
                                        If linkedFlag > 0 And readState = 1 Then
                                            newRow = FlexGridMastri.RowCount - 1
                                            remainingText = formatter.Format(amount, StringTable.GetString2(60400))
                                            paidAmountText = formatter.Format(0, StringTable.GetString2(60400))
                                            FlexGridMastri.TextMatrix(newRow, 13) = remainingText
                                            FlexGridMastri.TextMatrix(newRow, 14) = paidAmountText
                                        End If

                                        ' lineCount counts the rows added and is compared with
                                        ' blockStart to tell whether this account produced any
                                        ' rows.
                                        lineCount = lineCount + 1
                                        Apollo.ApolloAPI.sx_Select(CShort(areas(areaIndex)))
                                        If readState = 11 Then Exit Do
                                        If Apollo.ApolloAPI.sx_Eof() Then Exit Do
                                    Loop
                                End If

                                ' Moves to the next index entry. The walk stops at the end of the
                                ' list, or at the top on the first entry that belongs to another
                                ' account.
                                indexPos = indexPos + 1
                                If indexPos >= indexList.Count Then
                                    Exit While
                                End If
                            End While
                        End If

                        ' Only an account that added at least one movement gets a totals row. An
                        ' account whose movements were all hidden leaves nothing in the grid.
                        If blockStart <> lineCount Then

                            DropGridReferenceAlt(FlexGridMastri)
                            lineCount = lineCount + 1

                            dareText = Space$(15)
                            avereText = Space$(15)
                            balanceCell = Space$(15)

                            dareText = formatter.Format(totalDare, StringTable.GetString2(60400))
                            avereText = formatter.Format(totalAvere, StringTable.GetString2(60400))

                            'scrivo il saldo della quadrata
                            allSettled = False

                            ' The direction depends on _reportCode. For one value the open balance
                            ' is dare minus avere and is matched against rows with a dare amount;
                            ' otherwise it is avere minus dare, matched against rows with an avere
                            ' amount.
                            If _reportCode = StringTable.GetString2(58) Then
                                balance = System.Math.Round(totalDare - totalAvere, 2)
                                balanceText = formatter.Format(balance, StringTable.GetString2(60400))

                                matchedTotal = 0
                                ' A positive balance is spread over the account's rows from the
                                ' newest back to firstRow, using each row's open amount in column
                                ' 13. Balance 700 over open amounts 500, 300 and 200 (newest
                                ' first) marks 500 and 200, clears the third row, and brings
                                ' matchedTotal to 700.
                                If balance > 0 Then
                                    remaining = balance
                                    For loopIndex = FlexGridMastri.RowCount - 1 To firstRow Step -1
                                        If Trim(FlexGridMastri.TextMatrix(loopIndex, 6)) <> "" Then
                                            cellText = FlexGridMastri.TextMatrix(loopIndex, 13)
                                            strippedText = AmountFormatter.RemoveDecimalSeparator(cellText)
                                            normalizedText = AmountFormatter.NormalizeDecimalText(strippedText)
                                            debitCell = CDec(System.Math.Round(Val(normalizedText), 2))

                                            cellText = FlexGridMastri.TextMatrix(loopIndex, 14)
                                            strippedText = AmountFormatter.RemoveDecimalSeparator(cellText)
                                            normalizedText = AmountFormatter.NormalizeDecimalText(strippedText)
                                            creditCell = CDec(System.Math.Round(Val(normalizedText), 2))
                                            ' A row whose column 13 is blank or zero reads as 0
                                            ' and is never matched.
                                            If debitCell > 0 Then
                                                If remaining >= debitCell Then
                                                    remaining = System.Math.Round(remaining - debitCell, 2)
                                                    ' A matched row shows the covered amount in column
                                                    ' 9, turns red and gets one marker in column 11.
                                                    ' Unmatched rows get _backColor and the other
                                                    ' marker, and the final pass filters on these
                                                    ' markers.
                                                    FlexGridMastri.TextMatrix(loopIndex, 9) = formatter.Format(debitCell, StringTable.GetString2(60400))
                                                    FlexGridMastri.CellFore(loopIndex, 0, loopIndex, FlexGridMastri.ColumnCount - 1) = Color.Red
                                                    FlexGridMastri.TextMatrix(loopIndex, 11) = StringTable.GetString2(360)
                                                    matchedTotal = matchedTotal + debitCell
                                                ElseIf remaining > 0 Then
                                                    remainder = remaining
                                                    remaining = 0
                                                    zeroAmount = 0
                                                    partialAmount = System.Math.Round(remainder + zeroAmount, 2)
                                                    FlexGridMastri.TextMatrix(loopIndex, 9) = formatter.Format(partialAmount, StringTable.GetString2(60400))
                                                    FlexGridMastri.CellFore(loopIndex, 0, loopIndex, FlexGridMastri.ColumnCount - 1) = Color.Red
                                                    FlexGridMastri.TextMatrix(loopIndex, 11) = StringTable.GetString2(360)
                                                    matchedTotal = matchedTotal + remainder
                                                Else
                                                    FlexGridMastri.TextMatrix(loopIndex, 9) = ""
                                                    FlexGridMastri.CellFore(loopIndex, 0, loopIndex, FlexGridMastri.ColumnCount - 1) = _backColor
                                                    FlexGridMastri.TextMatrix(loopIndex, 11) = StringTable.GetString2(106)
                                                End If
                                            Else
                                                FlexGridMastri.CellFore(loopIndex, 0, loopIndex, FlexGridMastri.ColumnCount - 1) = _backColor
                                                FlexGridMastri.TextMatrix(loopIndex, 11) = StringTable.GetString2(106)
                                            End If
                                        Else
                                            FlexGridMastri.CellFore(loopIndex, 0, loopIndex, FlexGridMastri.ColumnCount - 1) = _backColor
                                            FlexGridMastri.TextMatrix(loopIndex, 11) = StringTable.GetString2(106)
                                        End If
                                    Next loopIndex
                                Else
                                    ' With a balance of zero or less nothing is open. Every row of
                                    ' the account gets the settled marker, and allSettled extends
                                    ' it to the totals row and blank row added below.
                                    For loopIndex = FlexGridMastri.RowCount - 1 To firstRow Step -1
                                        FlexGridMastri.CellFore(loopIndex, 0, loopIndex, FlexGridMastri.ColumnCount - 1) = _backColor
                                        FlexGridMastri.TextMatrix(loopIndex, 11) = StringTable.GetString2(106)
                                    Next loopIndex
                                    allSettled = True
                                End If
                            Else

                                balance = System.Math.Round(totalAvere - totalDare, 2)
                                balanceText = formatter.Format(balance, StringTable.GetString2(60400))

                                matchedTotal = 0
                                If balance > 0 Then
                                    remaining = balance
                                    For loopIndex = FlexGridMastri.RowCount - 1 To firstRow Step -1
                                        ' The same allocation as the dare branch, applied to rows
                                        ' with an avere amount in column 7. In this branch a row
                                        ' without a positive open amount also has column 9
                                        ' cleared.
                                        If Trim(FlexGridMastri.TextMatrix(loopIndex, 7)) <> "" Then
                                            debitCell = CDec(CDbl(Trim(FlexGridMastri.TextMatrix(loopIndex, 7))))

                                            cellText = FlexGridMastri.TextMatrix(loopIndex, 13)
                                            strippedText = AmountFormatter.RemoveDecimalSeparator(cellText)
                                            normalizedText = AmountFormatter.NormalizeDecimalText(strippedText)
                                            debitCell = CDec(System.Math.Round(Val(normalizedText), 2))

                                            cellText = FlexGridMastri.TextMatrix(loopIndex, 14)
                                            strippedText = AmountFormatter.RemoveDecimalSeparator(cellText)
                                            normalizedText = AmountFormatter.NormalizeDecimalText(strippedText)
                                            creditCell = CDec(System.Math.Round(Val(normalizedText), 2))
                                            If debitCell > 0 Then
                                                If remaining >= debitCell Then
                                                    remaining = System.Math.Round(remaining - debitCell, 2)
                                                    FlexGridMastri.TextMatrix(loopIndex, 9) = formatter.Format(debitCell, StringTable.GetString2(60400))
                                                    FlexGridMastri.CellFore(loopIndex, 0, loopIndex, FlexGridMastri.ColumnCount - 1) = Color.Red
                                                    FlexGridMastri.TextMatrix(loopIndex, 11) = StringTable.GetString2(360)
                                                    matchedTotal = matchedTotal + debitCell
                                                ElseIf remaining > 0 Then
                                                    remainder = remaining
                                                    remaining = 0
                                                    FlexGridMastri.TextMatrix(loopIndex, 9) = formatter.Format(remainder, StringTable.GetString2(60400))
                                                    FlexGridMastri.CellFore(loopIndex, 0, loopIndex, FlexGridMastri.ColumnCount - 1) = Color.Red
                                                    FlexGridMastri.TextMatrix(loopIndex, 11) = StringTable.GetString2(360)
                                                    matchedTotal = matchedTotal + remainder
                                                Else
                                                    FlexGridMastri.TextMatrix(loopIndex, 9) = ""
                                                    FlexGridMastri.CellFore(loopIndex, 0, loopIndex, FlexGridMastri.ColumnCount - 1) = _backColor
                                                    FlexGridMastri.TextMatrix(loopIndex, 11) = StringTable.GetString2(106)
                                                End If
                                            Else
                                                FlexGridMastri.TextMatrix(loopIndex, 9) = ""
                                                FlexGridMastri.CellFore(loopIndex, 0, loopIndex, FlexGridMastri.ColumnCount - 1) = _backColor
                                                FlexGridMastri.TextMatrix(loopIndex, 11) = StringTable.GetString2(106)
                                            End If
                                        Else
                                            FlexGridMastri.CellFore(loopIndex, 0, loopIndex, FlexGridMastri.ColumnCount - 1) = _backColor
                                            FlexGridMastri.TextMatrix(loopIndex, 11) = StringTable.GetString2(106)
                                        End If
                                    Next loopIndex
                                Else
                                    For loopIndex = FlexGridMastri.RowCount - 1 To firstRow Step -1
                                        FlexGridMastri.CellFore(loopIndex, 0, loopIndex, FlexGridMastri.ColumnCount - 1) = _backColor
                                        FlexGridMastri.TextMatrix(loopIndex, 11) = StringTable.GetString2(106)
                                    Next loopIndex
                                    allSettled = True
                                End If
                            End If

                            'Riporto i totali
                            grandDare = grandDare + totalDare
                            grandAvere = grandAvere + totalAvere
                            grandMatched = grandMatched + matchedTotal

                            '*** Aggiungo la riga della quadratura
                            matchedText = formatter.Format(matchedTotal, StringTable.GetString2(60400))
                            ' The totals row starts with a fixed text and then holds the account's
                            ' dare, avere, open balance and matched total. Its column 4 is right
                            ' aligned.
                            FlexGridMastri.AddItem(StringTable.GetString2(515320) & dareText & StringTable.GetString2(11550) & avereText & StringTable.GetString2(11550) & balanceText & StringTable.GetString2(11550) & matchedText & StringTable.GetString2(11550), -1)
                            FlexGridMastri.CellAlign(FlexGridMastri.RowCount - 1, 4, FlexGridMastri.RowCount - 1, 4) = DataGridViewContentAlignment.MiddleRight

                            DropGridReferenceAlt(FlexGridMastri)
                            FlexGridMastri.AddItem("", -1)

                            ' lastRow is the blank row just added and lastRow - 1 is the totals
                            ' row. Both take the settled marker and colour, so they disappear
                            ' together with the account's rows when chkHideSaldate is checked.
                            If allSettled Then
                                lastRow = FlexGridMastri.RowCount - 1
                                FlexGridMastri.CellFore(lastRow - 1, 0, lastRow - 1, FlexGridMastri.ColumnCount - 1) = _backColor
                                FlexGridMastri.TextMatrix(lastRow - 1, 11) = StringTable.GetString2(106)

                                FlexGridMastri.CellFore(lastRow, 0, lastRow, FlexGridMastri.ColumnCount - 1) = _backColor
                                FlexGridMastri.TextMatrix(lastRow, 11) = StringTable.GetString2(106)
                            End If

                            ' Account state is reset after the block; the next iteration resets it
                            ' again at the top anyway.
                            lineCount = lineCount + 1
                            blockStart = lineCount
                            totalDare = 0
                            totalAvere = 0

                        End If
                    End If

                End If

                Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                ' The account area is selected before skipping because the movement reads left
                ' another area current.
                Apollo.ApolloAPI.sx_Skip(1)
                If Apollo.ApolloAPI.sx_Eof() Or stopFlag = 1 Then Exit Do

            Loop

            ' Closes every work area, including the per-year files. The passes below work only on
            ' grid text.
            Apollo.ApolloAPI.sx_CloseAll()

            ' Covers every row, including row 0. A dare row whose column 9 holds a value equal to
            ' zero goes back to unmatched and settled. CDbl parses with the current culture, and
            ' the empty check keeps blank cells away from it.
            For rowIndex = 0 To FlexGridMastri.RowCount - 1

                paidText = Trim(FlexGridMastri.TextMatrix(rowIndex, 9))
                If Trim(FlexGridMastri.TextMatrix(rowIndex, 6)) <> "" Then
                    If paidText <> "" Then
                        residual = CDec(CDbl(paidText))
                        If residual = 0 Then
                            FlexGridMastri.TextMatrix(rowIndex, 9) = ""
                            FlexGridMastri.CellFore(rowIndex, 0, rowIndex, FlexGridMastri.ColumnCount - 1) = _backColor
                            FlexGridMastri.TextMatrix(rowIndex, 11) = StringTable.GetString2(106)
                        End If
                    End If
                End If
            Next rowIndex

            ' The grand total row holds the sums of all account dare and avere totals and of their
            ' matched amounts.
            FlexGridMastri.AddItem(StringTable.GetString2(515348) & formatter.Format(grandDare, StringTable.GetString2(60400)) & StringTable.GetString2(11550) & formatter.Format(grandAvere, StringTable.GetString2(60400)) & StringTable.GetString2(386766) & formatter.Format(grandMatched, StringTable.GetString2(60400)) & StringTable.GetString2(11550), -1)
            FlexGridMastri.CellAlign(FlexGridMastri.RowCount - 1, 4, FlexGridMastri.RowCount - 1, 4) = DataGridViewContentAlignment.MiddleRight

            DropGridReferenceAlt(FlexGridMastri)
            FlexGridMastri.AddItem("", -1)
            ' The final filter starts at row 1. After each RemoveItem the index steps back by one,
            ' so the row that moves up into that position is checked next.
            row = 1
            Do Until row > FlexGridMastri.RowCount - 1
                ' For a matched row, column 12 gets the days from the document date in column 3 to
                ' toDate; 01/12 to 31/12 gives 30. With txtGiorniFiltro at 60 that row is removed
                ' because 60 > 30. An empty filter reads as 0 and keeps every row not dated after
                ' toDate.
                If FlexGridMastri.TextMatrix(row, 11) = StringTable.GetString2(360) Then
                    Dim rowDate As Date = CDate(FlexGridMastri.TextMatrix(row, 3))
                    Dim endDate As Date = CDate(toDate)
                    dayCount = DateDiff(DateInterval.Day, rowDate, endDate)
                    FlexGridMastri.TextMatrix(row, 12) = Str(dayCount)

                    If Val(txtGiorniFiltro.Text) > dayCount Then
                        FlexGridMastri.RemoveItem(row)
                        row = row - 1
                    End If
                Else
                    ' When chkHideSaldate is checked, settled rows are removed. Another row with a
                    ' blank column 0 is removed when the row above has a blank column 4, unless
                    ' the uppercase description of the row above or of this row equals one of two
                    ' fixed texts.
                    If chkHideSaldate.CheckState = CheckState.Checked Then
                        If FlexGridMastri.TextMatrix(row, 11) = StringTable.GetString2(106) Then
                            FlexGridMastri.RemoveItem(row)
                            row = row - 1
                        Else
                            firstCell = Trim(FlexGridMastri.TextMatrix(row, 0))
                            prevDescription = UCase$(Trim(FlexGridMastri.TextMatrix(row - 1, 4)))
                            nextDescription = UCase$(Trim(FlexGridMastri.TextMatrix(row, 4)))
                            If firstCell = "" And Trim(FlexGridMastri.TextMatrix(row - 1, 4)) = "" And prevDescription <> StringTable.GetString2(110704) And nextDescription <> StringTable.GetString2(515396) Then
                                FlexGridMastri.RemoveItem(row)
                                row = row - 1
                            End If
                        End If
                    End If
                End If
                row = row + 1
            Loop

            ' Hides the progress controls and shows the finished grid again.
            labeltop.Visible = False
            ProgressBar.Visible = False
            labelfondo.Visible = False
            FlexGridMastri.Visible = True
            Me.Refresh()

        End Sub

    End Class
End Namespace
