Imports System.IO
Imports UC_FLEXGRID
Imports Resources2
Imports SessionState
Imports Formatting

Namespace App.Reporting
    ''' <summary>
    ''' The module keeps no fields of its own; each function works on local arrays, on AppState and
    ''' on whichever Apollo work area is currently selected, so the order of sx_Select calls decides
    ''' which table each read, seek, skip or write touches.
    ''' </summary>
    Module ReportBuilder
        ''' <summary>
        ''' Fills grid with the rolling-sum variant of the summary and returns True on every path,
        ''' including the early exits to uscita. periodDate and limitDate are read by position:
        ''' month from characters 4-5, four-digit year from 7-10 and two-digit year from 9-10, so
        ''' '15/03/2025' gives month 3 and year 2025. When loadMovements is False no movement table
        ''' is opened and all 24 months come from the yearly files. ceilingForm is touched only when
        ''' showProgress is True.
        ''' </summary>
        Public Function FillMonthlySummary(ByVal loadMovements As Boolean, ByVal periodDate As String, ByVal limitDate As String, ByRef grid As UC_DataGridView, ByRef ceilingForm As CeilingReports.CeilingForm, Optional ByVal showProgress As Boolean = False) As Boolean
            Dim emptyText As String
            Dim zeroAmount As Decimal
            Dim result As Boolean
            Dim textCol3, textCol11, textCol6, textCol5, textCol4 As String
            Dim includeRow As Boolean
            Dim rowType, rowYear As String
            Dim currentYear, limitMonth, limitYear, rowMonth, rowIndex, periodYear, periodMonth As Integer
            Dim salesText, consistencyText, fiscalText, partialText, cell14, depreciationText, acquisitionText As String
            Dim cell13, cell12, cell11, cell10, cell9, cell8, cell7, cell6, cell5, cell4, cell3, cell2, cell1, cell0 As String
            Dim pastIndex As Integer
            Dim rolling12Depreciation, rolling12Acquisition As Decimal
            Dim priorIndex, previousIndex As Integer
            Dim priorAcquisition, previousPartial As Decimal
            Dim periodLabelCopy As String
            Dim acquisitionSum, depreciationSum As Decimal
            Dim salePartyName, saleParty, saleCompetence, purchaseCompetence, purchaseDocument, purchasePartyName, purchaseParty, purchaseAccountName, purchaseAccount, purchaseDate, costCenter2, costCenter1, kindName, assetKind, assetName, assetCode As String
            Dim fiscalValue, depreciationValue, acquisitionValue As Decimal
            Dim monthText, yearText As String
            Dim yearValue, firstPeriod, openResult As Integer
            Dim tablePath As String
            Dim salesValue, partialValue, openingDepreciation, openingAcquisition, consistencyValue, secondAmount, amount As Decimal
            Dim slot As Integer
            Dim causeCode, causeField, accountLine, accountField, headerCause As String
            Dim inRange As Integer
            Dim headerKey, partyCode, docDate, docNumber, accountType As String
            Dim modeResult, tableNumber, tableIndex As Integer
            Dim endDate, startDate, periodLabel As String
            Dim monthNumber, startAsset, lastPercent, progressPercent, periodIndex, periodSlot, itemIndex As Integer
            Dim periodText, olderYearSuffix, targetPath, sourcePath, filePath, yearSuffix As String
            Dim priorYear As Short = CShort(Val(Mid(periodDate, 7, 4)) - 1)
            result = True
            ' Two-digit suffix of the previous year, formatted with a table format string: for
            ' '15/03/2025' characters 9-10 are '25', so the suffix value is 24.
            yearSuffix = (Val(Mid(periodDate, 9, 2)) - 1).ToString(StringTable.GetString2(498))
            ' A yearly record file name is the client code, region, spacer, form note, year suffix
            ' and a fixed extension; the same pattern is rebuilt for every yearly file in both
            ' functions, so a change to it must be made at each of those places.
            filePath = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.FormNoteText & yearSuffix & StringTable.GetString2(90252)
            ' When the previous year's file is missing the user is told, and a copy of the
            ' client's base record file is made under the year-specific name so that the later
            ' reads of that year find a file to open.
            If Not File.Exists(filePath) Then
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1058644) & yearSuffix & StringTable.GetString2(1263336), MsgBoxStyle.Information, StringTable.GetString2(1720))
                sourcePath = AppState.ClientCode & AppState.ClientRegion & AppState.FormNoteText & StringTable.GetString2(90252)
                targetPath = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.FormNoteText & yearSuffix & StringTable.GetString2(177556)
                ' CopyRecordFile gets the base path, built from the same prefix with neither
                ' spacer nor year suffix, and the year-specific target path.
                Riga.FileTransfer.FileTransferModule.CopyRecordFile(sourcePath, targetPath)
            End If
            ' Same check for two years back, 23 for a period year of 2025, done without a message;
            ' this is the file the opening period is read from further down.
            olderYearSuffix = (Val(Mid(periodDate, 9, 2)) - 2).ToString(StringTable.GetString2(498))
            filePath = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.FormNoteText & olderYearSuffix & StringTable.GetString2(90252)
            If Not File.Exists(filePath) Then
                sourcePath = AppState.ClientCode & AppState.ClientRegion & AppState.FormNoteText & StringTable.GetString2(90252)
                targetPath = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.FormNoteText & olderYearSuffix & StringTable.GetString2(177556)
                Riga.FileTransfer.FileTransferModule.CopyRecordFile(sourcePath, targetPath)
            End If
            periodText = periodDate
            ' Layout of the working arrays, all used from index 1: period 1 is the opening period,
            ' periods 2-13 are January to December of the previous year and 14-25 the same months
            ' of the current year. Asset slot 1 holds the opening figures, slot 2 the stored
            ' monthly figures, and slots 3 to 99 the cause codes met in the movement tables.
            Dim assetCodes(100) As String
            Dim consistencyByPeriod(25) As Decimal
            Dim acquisitionByAsset(100, 25) As Decimal
            Dim depreciationByAsset(100, 25) As Decimal
            Dim extraByPeriod(25) As Decimal
            Dim periodLabels(25) As String
            Dim assetTypes(100) As String
            ' Six spaces mark a free slot; the probe in the movement scan claims the first slot
            ' still holding exactly this value, so the marker here and the comparison there must
            ' stay the same.
            For itemIndex = 1 To 100
                assetCodes(itemIndex) = Space(6)
                assetTypes(itemIndex) = ""
                For periodSlot = 1 To 25
                    acquisitionByAsset(itemIndex, periodSlot) = 0
                    depreciationByAsset(itemIndex, periodSlot) = 0
                    periodLabels(periodSlot) = ""
                    extraByPeriod(periodSlot) = 0
                Next
            Next
            Dim savedCurrencyCode, savedCurrencySymbol, savedClientNote, savedDateTimeText As String
            Dim depreciationByPeriod(), fiscalByPeriod(), partialByPeriod(), acquisitionByPeriod(), carriedByPeriod(), salesByPeriod() As Decimal
            Dim formatter As QuickMastro.DateFormatter
            Dim amountText As String
            ' Movement scan over the twelve months of the current year. It writes into periods
            ' 14-25 of depreciationByAsset, acquisitionByAsset and consistencyByPeriod, and claims
            ' slot codes from 3 upwards.
            If loadMovements Then
                AppState.IsGridSorted = False
                ' The caller's period texts and client note are parked in RemarkText, InternalNote
                ' and ContactEmail, and savedDateTimeText keeps the date text; they are put back
                ' after the month loop, before anything below reads AppState.CurrencyCode.
                AppState.RemarkText = AppState.CurrencyCode
                AppState.InternalNote = AppState.CurrencySymbol
                savedClientNote = AppState.ClientNote
                AppState.ContactEmail = AppState.ClientNote
                savedCurrencyCode = AppState.CurrencyCode
                savedCurrencySymbol = AppState.CurrencySymbol
                savedDateTimeText = AppState.CurrentDateTimeText
                ' Swaps the tab view for the progress labels and bar while the scan runs; the
                ' block after uscita swaps them back.
                If showProgress Then
                    With ceilingForm
                        .SSTabPlafond.Visible = False
                        .labeltop.Visible = True
                        .labelfondo.Visible = True
                        .ProgressBar.Visible = True
                        .labeltop.Text = StringTable.GetString2(1263524)
                        ' The percent label starts from the bar's current fill, before the first
                        ' month updates it.
                        .labelfondo.Text = Str(Int(.ProgressBar.Value / .ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
                        .Refresh()
                    End With
                End If
                progressPercent = 0
                lastPercent = -1
                ' The scan starts at period 14, the first current-year month, and probes slots
                ' from 3 so that slots 1 and 2 stay free for the opening and stored figures.
                periodIndex = 14
                startAsset = 3
                For monthNumber = 1 To 12
                    ' The label carries the month at characters 4-5 and the four-digit year at
                    ' 7-10; the date range, the grid's year and month columns and the pruning and
                    ' write-back passes all slice it at those positions, so its prefix and
                    ' separator must keep that layout.
                    periodLabel = StringTable.GetString2(189230) & monthNumber.ToString(StringTable.GetString2(498)) & StringTable.GetString2(666) & Val(Mid(periodText, 7, 4)).ToString(StringTable.GetString2(486))
                    periodLabels(periodIndex) = periodLabel
                    ' Start and end dates share the label's month-and-year part and differ only in
                    ' the day prefix, giving the range IsDateInRange tests each document date
                    ' against.
                    startDate = StringTable.GetString2(189230) & Mid(periodLabel, 4, 7)
                    endDate = StringTable.GetString2(1171222) & Mid(periodLabel, 4, 7)
                    If showProgress Then
                        ' periodIndex starts at 14, so the first test holds on every pass. The
                        ' percent is the period's share of 25: period 14 gives Int(56) = 56, and
                        ' each later month adds 4, reaching 100 at period 25, so the bar redraws
                        ' every month; lastPercent starting at -1 makes the first month redraw
                        ' too.
                        If periodIndex > 2 Or lastPercent <> progressPercent Then
                            progressPercent = CInt(Int(periodIndex / 25 * 100))
                            If progressPercent = 0 Then progressPercent = 1
                            If progressPercent > 100 Then progressPercent = 100
                            If lastPercent <> progressPercent Then
                                With ceilingForm
                                    ' The bar value is scaled to its own Maximum: with a Maximum
                                    ' of 200, 56 percent sets it to 112. The label then shows Str
                                    ' of the rounded-down share, which carries a leading space.
                                    .ProgressBar.Value = CInt(progressPercent * .ProgressBar.Maximum / 100)
                                    .labeltop.Text = StringTable.GetString2(1263592) & Mid(periodLabel & Space(7), 4, 7)
                                    .labelfondo.Text = Str(Int(.ProgressBar.Value / .ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
                                    lastPercent = progressPercent
                                    .ProgressBar.Refresh()
                                    .Refresh()
                                End With
                            End If
                        End If
                    End If
                    ' Points the session at this month so rll_setfile and OpenReportTextColumnTable open
                    ' that month's movement tables. The client note takes characters 9-10 of the
                    ' end date.
                    AppState.CurrencyCode = startDate
                    AppState.CurrencySymbol = endDate
                    AppState.CurrentDateTimeText = AppState.CurrencySymbol
                    AppState.ClientNote = Mid(AppState.CurrencySymbol, 9, 2)
                    AppState.ArchiveKey = AppState.ClientNote
                    FileServices.FileSetup.rll_setfile()
                    Data.BatchRunner.OpenReportTextColumnTable("", True)
                    For tableIndex = 1 To 8
                        ' Table numbers run from HeaderRowHeight + 2 to HeaderRowHeight + 9; only
                        ' 17 to 20 and 21 to 24 feed the two branches below. With HeaderRowHeight
                        ' at 15, for example, the eight tables are exactly 17 to 24, four per
                        ' branch.
                        tableNumber = AppState.HeaderRowHeight + tableIndex + 1
                        modeResult = 0
                        ModeRouting.ModeRouter.ApplyMode(tableNumber, modeResult, "")
                        ' A modeResult of 3 from ApplyMode closes every area and abandons the
                        ' remaining tables of this month; the month still counts as scanned and
                        ' periodIndex moves on to the next one.
                        If modeResult = 3 Then
                            Apollo.ApolloAPI.sx_CloseAll()
                            Exit For
                        End If
                        ' The movement table is read from its first record to the end in the
                        ' Setting144 area.
                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                        Apollo.ApolloAPI.sx_GoTop()
                        Do While Apollo.ApolloAPI.sx_Eof() = 0
                            ' The type is reset for each record to the same table value the
                            ' acquisition branch tests for, so a party the seek below does not
                            ' find still counts in that branch, after the warning message.
                            accountType = StringTable.GetString2(360)
                            ' Document number, date, party code and header key are read once per
                            ' record and shared by all nine lines of that record.
                            docNumber = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134866))
                            docDate = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134882))
                            partyCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134854))
                            headerKey = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135108))
                            inRange = 0
                            ' IsDateInRange reports through inRange; only the value 1 lets a
                            ' record's lines add anything, so records dated outside this month
                            ' still walk the probe but change nothing.
                            Calculations.DateChecks.IsDateInRange(docDate, startDate, endDate, inRange)
                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.LastIndexThird)
                            ' A seek result of 0 means the party was not found; otherwise the type
                            ' is the first character of the party's field.
                            If Apollo.ApolloAPI.sx_Seek(partyCode) = 0 Then
                                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(790112) & partyCode, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                            Else
                                accountType = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134916))
                                accountType = Mid(accountType, 1, 1)
                            End If
                            ' The seek left the party area selected, so the movement area is
                            ' reselected before the record's header and line fields are read.
                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                            headerCause = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135128)).Trim
                            ' Each record has nine numbered line fields and nine cause fields; Str
                            ' of a positive number starts with a space, which Trim removes, so
                            ' index 1 appends '1' to the field name. A blank cause skips its line.
                            For itemIndex = 1 To 9
                                accountField = StringTable.GetString2(134930) & Trim(Str(itemIndex))
                                accountLine = Apollo.ApolloAPI.sx_GetString(accountField)
                                causeField = StringTable.GetString2(135162) & Trim(Str(itemIndex))
                                causeCode = Apollo.ApolloAPI.sx_GetString(causeField).Trim
                                If causeCode <> "" Then
                                    ' Linear probe for the cause code: the first slot holding the
                                    ' same code takes the amount, otherwise the first free slot is
                                    ' claimed for it. A new code lands in the lowest free slot,
                                    ' and later records with that code reuse it.
                                    slot = startAsset
                                    Do
                                        amount = 0
                                        secondAmount = 0
                                        ' First branch, tables 17 to 20 within the month: the
                                        ' amount goes into depreciationByAsset only.
                                        If tableNumber > 16 And tableNumber < 21 And inRange = 1 Then
                                            If causeCode = assetCodes(slot) Then
                                                ' When character 30 of the line equals the table
                                                ' marker, characters 8-16 decode to amount and 20-28
                                                ' to secondAmount, both positive. Otherwise both are
                                                ' negated, but only when the header key equals
                                                ' characters 5-8 of the document date; if not,
                                                ' amount stays 0 and the slot still matches and ends
                                                ' the probe.
                                                If Mid(accountLine, 30, 1) = StringTable.GetString2(64) Then
                                                    ' Val stops at the first character it cannot read as
                                                    ' part of a number, and CDec turns the result into
                                                    ' the Decimal that is summed.
                                                    amountText = Mid(accountLine, 8, 9) : amount = CDec(Val(AmountFormatter.DecodeAmountText(amountText)))
                                                    amountText = Mid(accountLine, 20, 9) : secondAmount = CDec(Val(AmountFormatter.DecodeAmountText(amountText)))
                                                Else
                                                    If headerKey = Mid(docDate, 5, 4) Then
                                                        amount = CDec(-1 * Val(AmountFormatter.DecodeAmountText(Mid(accountLine, 8, 9))))
                                                        secondAmount = CDec(-1 * Val(AmountFormatter.DecodeAmountText(Mid(accountLine, 20, 9))))
                                                    End If
                                                End If
                                                depreciationByAsset(slot, periodIndex) = depreciationByAsset(slot, periodIndex) + amount
                                                Exit Do
                                            End If
                                            ' A free slot takes the code and its amount by the
                                            ' same sign rules as a matching one, so the first line
                                            ' seen for a code also counts.
                                            If assetCodes(slot) = Space(6) Then
                                                assetCodes(slot) = causeCode
                                                If Mid(accountLine, 30, 1) = StringTable.GetString2(64) Then
                                                    amountText = Mid(accountLine, 8, 9) : amount = CDec(Val(AmountFormatter.DecodeAmountText(amountText)))
                                                    amountText = Mid(accountLine, 20, 9) : secondAmount = CDec(Val(AmountFormatter.DecodeAmountText(amountText)))
                                                Else
                                                    If headerKey = Mid(docDate, 5, 4) Then
                                                        amount = CDec(-1 * Val(AmountFormatter.DecodeAmountText(Mid(accountLine, 8, 9))))
                                                        secondAmount = CDec(-1 * Val(AmountFormatter.DecodeAmountText(Mid(accountLine, 20, 9))))
                                                    End If
                                                End If
                                                depreciationByAsset(slot, periodIndex) = depreciationByAsset(slot, periodIndex) + amount
                                                Exit Do
                                            End If
                                        End If
                                        ' Second branch, tables 21 to 24 within the month, only
                                        ' for parties of the tested type. Its sign rules differ
                                        ' from the first branch: a marked line adds its amount
                                        ' only when the header key matches the date, and then to
                                        ' depreciationByAsset as well; an unmarked line is taken
                                        ' positive with no header test.
                                        If tableNumber > 20 And tableNumber < 25 And inRange = 1 And accountType = StringTable.GetString2(360) Then
                                            If causeCode = assetCodes(slot) Then
                                                If Mid(accountLine, 30, 1) = StringTable.GetString2(64) Then
                                                    If headerKey = Mid(docDate, 5, 4) Then
                                                        amountText = Mid(accountLine, 8, 9) : amount = CDec(Val(AmountFormatter.DecodeAmountText(amountText)))
                                                        amountText = Mid(accountLine, 20, 9) : secondAmount = CDec(Val(AmountFormatter.DecodeAmountText(amountText)))
                                                        depreciationByAsset(slot, periodIndex) = depreciationByAsset(slot, periodIndex) + amount
                                                    End If
                                                Else
                                                    amountText = Mid(accountLine, 8, 9) : amount = CDec(Val(AmountFormatter.DecodeAmountText(amountText)))
                                                    amountText = Mid(accountLine, 20, 9) : secondAmount = CDec(Val(AmountFormatter.DecodeAmountText(amountText)))
                                                End If
                                                ' Every amount matched here also goes into
                                                ' acquisitionByAsset and consistencyByPeriod; a
                                                ' marked line whose header key does not match adds
                                                ' 0. Example: an unmarked line decoding to 150 adds
                                                ' 150 to both, and a marked, matching line of 80
                                                ' adds 80 to depreciationByAsset, acquisitionByAsset
                                                ' and consistencyByPeriod alike.
                                                acquisitionByAsset(slot, periodIndex) = acquisitionByAsset(slot, periodIndex) + amount : consistencyByPeriod(periodIndex) = consistencyByPeriod(periodIndex) + amount
                                                Exit Do
                                            End If
                                            ' Claiming a free slot here follows the same rules as
                                            ' the matching case just above.
                                            If assetCodes(slot) = Space(6) Then
                                                assetCodes(slot) = causeCode
                                                If Mid(accountLine, 30, 1) = StringTable.GetString2(64) Then
                                                    If headerKey = Mid(docDate, 5, 4) Then
                                                        amountText = Mid(accountLine, 8, 9) : amount = CDec(Val(AmountFormatter.DecodeAmountText(amountText)))
                                                        amountText = Mid(accountLine, 20, 9) : secondAmount = CDec(Val(AmountFormatter.DecodeAmountText(amountText)))
                                                        depreciationByAsset(slot, periodIndex) = depreciationByAsset(slot, periodIndex) + amount
                                                    End If
                                                Else
                                                    amountText = Mid(accountLine, 8, 9) : amount = CDec(Val(AmountFormatter.DecodeAmountText(amountText)))
                                                    amountText = Mid(accountLine, 20, 9) : secondAmount = CDec(Val(AmountFormatter.DecodeAmountText(amountText)))
                                                End If
                                                acquisitionByAsset(slot, periodIndex) = acquisitionByAsset(slot, periodIndex) + amount : consistencyByPeriod(periodIndex) = consistencyByPeriod(periodIndex) + amount
                                                Exit Do
                                            End If
                                        End If
                                        ' A slot holding another code, or a line neither branch
                                        ' accepts, moves the probe on. The loop ends when slot
                                        ' reaches 100 before testing it, so slots 3 to 99 are
                                        ' probed; once all 97 hold other codes, a new code's line
                                        ' is left out of every total.
                                        slot = slot + 1
                                    Loop Until slot = 100
                                End If
                            Next
                            ' Skip acts on the selected area, so the movement area is selected
                            ' again before advancing to its next record.
                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                            Apollo.ApolloAPI.sx_Skip(1)
                        Loop
                        ' Each numbered table is closed before the next table number is applied.
                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                        Apollo.ApolloAPI.sx_Close()
                    Next
                    ' All areas are closed at the end of each month; the next month starts by
                    ' calling rll_setfile and OpenReportTextColumnTable again.
                    Apollo.ApolloAPI.sx_CloseAll()
                    periodIndex = periodIndex + 1
                Next
                ' Restores the caller's session values from the parking fields and clears
                ' RemarkText and InternalNote. The current-year test below reads
                ' AppState.CurrencyCode, so this restore has to come before the stored figures are
                ' read.
                AppState.IsGridSorted = False
                AppState.CurrencyCode = AppState.RemarkText
                AppState.CurrencySymbol = AppState.InternalNote : AppState.RemarkText = "" : AppState.InternalNote = ""
                AppState.CurrentDateTimeText = savedDateTimeText
                AppState.ClientNote = AppState.ContactEmail
                AppState.ArchiveKey = AppState.ClientNote
                ' rll_setfile runs again so the session's file setup follows the restored values.
                FileServices.FileSetup.rll_setfile()
            End If

            ' ReDim gives fresh zeroed arrays of 26 elements, 0 to 25, for the per-period figures
            ' that the steps below fill and the totals step overwrites.
            ReDim depreciationByPeriod(25)
            ReDim fiscalByPeriod(25)
            ReDim partialByPeriod(25)
            ReDim acquisitionByPeriod(25)
            ReDim carriedByPeriod(25)
            ReDim salesByPeriod(25)
            consistencyValue = 0 : openingAcquisition = 0 : openingDepreciation = 0 : partialValue = 0 : salesValue = 0
            ' Opening figures come from the file two years back: for a period year of 2025 the
            ' suffix value is 23.
            yearSuffix = (Val(Mid(periodText, 9, 2)) - 2).ToString(StringTable.GetString2(498))
            filePath = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.FormNoteText & yearSuffix
            ' If that file is missing the user is told and the opening values stay at zero; the
            ' run continues with an all-zero period 1.
            If Not File.Exists(filePath & StringTable.GetString2(90252)) Then
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1058644) & yearSuffix & StringTable.GetString2(2238), MsgBoxStyle.Information, StringTable.GetString2(1720))
            Else
                tablePath = filePath
                ' TryOpenUniqueFile gets the path without extension; a result of 0 means the open
                ' failed, and the jump to uscita then leaves the grid exactly as the caller passed
                ' it.
                openResult = Data.BatchRunner.TryOpenUniqueFile(tablePath, StringTable.GetString2(70), StringTable.GetString2(396))
                If openResult = 0 Then
                    QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) & tablePath & StringTable.GetString2(519748) & yearSuffix, MsgBoxStyle.Information, StringTable.GetString2(1720))
                    Apollo.ApolloAPI.sx_CloseAll()
                    GoTo uscita
                End If
                ' Records in a yearly file are numbered by month, as the later sx_Go calls with
                ' the month number show, so record 12 holds the December figures used as the
                ' opening.
                Apollo.ApolloAPI.sx_Go(12)
                consistencyValue = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(115748)))
                openingAcquisition = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(660634)))
                openingDepreciation = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(660656)))
                partialValue = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(660676)))
                salesValue = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(660956)))
                Apollo.ApolloAPI.sx_Close()
            End If

            firstPeriod = 1
            ' Period 1 is filled from the opening record: slot 1 receives its acquisition and
            ' depreciation, and the per-period arrays its partial, consistency and sales values.
            partialByPeriod(firstPeriod) = partialValue
            acquisitionByPeriod(firstPeriod) = openingAcquisition
            depreciationByPeriod(firstPeriod) = openingDepreciation
            consistencyByPeriod(firstPeriod) = consistencyValue
            ' Slot 1 gets a fixed code and the same type value the totals and grid loops filter
            ' on, so the opening figures are counted and listed.
            assetCodes(firstPeriod) = StringTable.GetString2(1263692)
            assetTypes(firstPeriod) = StringTable.GetString2(106)
            ' The opening label uses its own prefix and the year two back; the grid later slices
            ' it at the same positions as the monthly labels.
            periodLabels(firstPeriod) = StringTable.GetString2(265356) & (Val(Mid(periodText, 7, 4)) - 2).ToString(StringTable.GetString2(486))
            depreciationByAsset(firstPeriod, firstPeriod) = openingDepreciation
            salesByPeriod(firstPeriod) = salesValue
            acquisitionByAsset(firstPeriod, firstPeriod) = openingAcquisition
            periodIndex = 2
            ' yearValue 1 then 0 walks the previous year and then the current year; for a period
            ' year of 2025, periods 2-13 are 2024 and 14-25 are 2025, with periodIndex counting on
            ' across both.
            For yearValue = 1 To 0 Step -1
                For monthNumber = 1 To 12
                    periodLabel = StringTable.GetString2(189230) & monthNumber.ToString(StringTable.GetString2(498)) & StringTable.GetString2(666) & (Val(Mid(periodText, 7, 4)) - yearValue).ToString(StringTable.GetString2(486))
                    ' For current-year months this writes the same label text the movement scan
                    ' already stored.
                    periodLabels(periodIndex) = periodLabel
                    salesByPeriod(periodIndex) = 0
                    startDate = StringTable.GetString2(189230) & Mid(periodLabel, 4, 7)
                    endDate = StringTable.GetString2(1171222) & Mid(periodLabel, 4, 7)
                    yearText = Mid(periodLabel, 7, 4)
                    monthText = Mid(periodLabel, 4, 2)
                    ' The two-digit year here comes straight from characters 3-4 of the label
                    ' year, without the format string used for the other suffixes.
                    tablePath = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.FormNoteText & Mid(yearText, 3, 2)
                    ' The open result is stored in LastIndexFourth before the month record is
                    ' read.
                    Data.BatchRunner.LastIndexFourth = CShort(Data.BatchRunner.TryOpenUniqueFile(tablePath, StringTable.GetString2(70), StringTable.GetString2(396)))
                    ' sx_Go moves to the record numbered by the month, so March reads record 3.
                    Apollo.ApolloAPI.sx_Go(CInt(Val(monthText)))
                    acquisitionValue = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(660634)))
                    depreciationValue = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(660656)))
                    consistencyValue = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(115748)))
                    fiscalValue = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(1263704)))
                    salesValue = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(660956)))
                    partialValue = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(660676)))
                    extraByPeriod(periodIndex) = zeroAmount
                    ' Stored figures are used for every month when loadMovements is False. When it
                    ' is True they are used only for months whose year is before the session year:
                    ' with a session year of 2025, the 2024 months take stored values and the 2025
                    ' months keep what the movement scan collected.
                    If Not loadMovements Or Val(yearText) < Val(Mid(AppState.CurrencyCode, 7, 4)) Then
                        partialByPeriod(periodIndex) = partialValue
                        salesByPeriod(periodIndex) = salesValue
                        ' Slot 2 gathers the stored monthly acquisition and depreciation, adding
                        ' to any amount already there, and gets the counted type.
                        assetCodes(2) = StringTable.GetString2(61422)
                        assetTypes(2) = StringTable.GetString2(106)
                        depreciationByAsset(2, periodIndex) = depreciationByAsset(2, periodIndex) + depreciationValue
                        acquisitionByAsset(2, periodIndex) = acquisitionByAsset(2, periodIndex) + acquisitionValue
                        acquisitionByPeriod(periodIndex) = acquisitionValue
                        depreciationByPeriod(periodIndex) = depreciationValue
                        fiscalByPeriod(periodIndex) = fiscalValue
                        ' The stored consistency is added to whatever the scan put into that
                        ' period, while the other per-period values replace theirs.
                        consistencyByPeriod(periodIndex) = consistencyByPeriod(periodIndex) + consistencyValue
                    End If
                    ' Each month's yearly file is closed before the next month opens its own.
                    Apollo.ApolloAPI.sx_CloseAll()
                    periodIndex = periodIndex + 1
                Next
            Next

            ' OpenReportDateColumnTable opens the asset master used by the seeks below. The order tag
            ' must be set before seeking by code.
            Data.BatchRunner.OpenReportDateColumnTable("", True)
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
            ' Master lookups run over the slots in order and stop at the first blank code. If slot
            ' 2 was never filled, the scan stops there and slots 3 onward keep an empty type.
            For itemIndex = 1 To 100
                assetCode = Trim(assetCodes(itemIndex))
                If assetCode = "" Then Exit For
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportDateColumnArea)
                ' A nonzero seek result means the code was found; a code that is not found keeps
                ' the type it already had.
                If Apollo.ApolloAPI.sx_Seek(assetCode) <> 0 Then
                    assetName = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135564)).Trim
                    assetKind = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135572)).Trim
                    kindName = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(30632)).Trim
                    costCenter1 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135772))
                    costCenter2 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135780))
                    purchaseDate = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135802))
                    purchaseAccount = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(385282))
                    purchaseAccountName = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(30402))
                    purchaseParty = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(385306))
                    purchasePartyName = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(385328))
                    purchaseDocument = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(385342))
                    purchaseCompetence = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(385362))
                    saleCompetence = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(385382))
                    ' The value stored in assetTypes decides whether the slot counts in the totals
                    ' and appears in the grid. Slots 1 and 2 are looked up too, so a master record
                    ' carrying their code replaces the type set for them above.
                    assetTypes(itemIndex) = saleCompetence
                    saleParty = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(385420)).Trim
                    salePartyName = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(30608)).Trim
                End If
            Next
            ' Closes the master area opened for the lookups.
            Apollo.ApolloAPI.sx_Close()

            ' Period totals for periods 2 to 25 in ascending order, so each rolling sum below
            ' reads periods whose totals are already final. Period 1 keeps its opening values.
            For periodIndex = 2 To 25
                depreciationSum = 0 : acquisitionSum = 0
                periodLabelCopy = periodLabels(periodIndex)
                For itemIndex = 1 To 100
                    ' Only slots whose type equals the counted value are summed; any other slot's
                    ' amounts drop out of both totals.
                    If assetTypes(itemIndex) = StringTable.GetString2(106) Then
                        acquisitionSum = acquisitionSum + acquisitionByAsset(itemIndex, periodIndex)
                        depreciationSum = depreciationSum + depreciationByAsset(itemIndex, periodIndex)
                    End If
                Next
                previousPartial = 0 : priorAcquisition = 0

                If periodIndex > 1 Then
                    previousIndex = periodIndex - 1
                    previousPartial = partialByPeriod(previousIndex)
                    ' From period 13 on, priorAcquisition is the total twelve periods back, so
                    ' period 14 carries period 2; periods before 13 carry 0.
                    If periodIndex - 12 > 0 Then
                        priorIndex = periodIndex - 12
                        priorAcquisition = acquisitionByPeriod(priorIndex)
                    End If
                    ' The summed values replace the per-period acquisition and depreciation read
                    ' from the files; the stored figures still count because slot 2 holds them.
                    acquisitionByPeriod(periodIndex) = acquisitionSum : depreciationByPeriod(periodIndex) = depreciationSum : carriedByPeriod(periodIndex) = priorAcquisition
                End If

                rolling12Acquisition = 0 : rolling12Depreciation = 0
                ' The rolling sums cover the twelve periods before this one, not the period
                ' itself, and stop at period 1. Period 5 sums periods 1 to 4; period 14 sums
                ' periods 2 to 13.
                For itemIndex = 1 To 12
                    pastIndex = periodIndex - itemIndex
                    If pastIndex > 0 Then
                        rolling12Acquisition = rolling12Acquisition + acquisitionByPeriod(pastIndex)
                        rolling12Depreciation = rolling12Depreciation + depreciationByPeriod(pastIndex)
                    End If
                Next

                previousIndex = periodIndex - 1

                ' Sales, partial and fiscal are overwritten with the rolling results, replacing
                ' the stored values read earlier. Example: if the twelve preceding periods total
                ' 1200 in acquisition and 300 in depreciation, sales becomes 1200, partial 300 and
                ' fiscal 900.
                salesByPeriod(periodIndex) = rolling12Acquisition : partialByPeriod(periodIndex) = rolling12Depreciation : fiscalByPeriod(periodIndex) = rolling12Acquisition - partialByPeriod(periodIndex)
            Next

            ' Fifteen columns: 0 year, 1 month name, 2 row marker, 3 fiscal, 4 sales, 5 and 6
            ' acquisition and depreciation, 7 asset code, 8 and 9 copies of 5 and 6, 11 partial,
            ' 12 consistency, 13 month number and 14 a second marker.
            grid.Cols = 15
            grid.ColWidth(0) = 80
            grid.ColWidth(1) = 60 * 2
            grid.ColWidth(2) = 60 * 2
            grid.ColWidth(3) = 90 * 2
            grid.ColWidth(4) = 90 * 2
            grid.ColWidth(5) = 90 * 2
            grid.ColWidth(6) = 90 * 2
            grid.ColWidth(7) = 90 * 2
            grid.ColWidth(8) = 90 * 2
            grid.ColWidth(9) = 90 * 2
            grid.ColWidth(10) = 95 * 2
            grid.ColWidth(11) = 95 * 2
            grid.ColWidth(12) = 90 * 2

            ' The grid is emptied before the header rows go in, so the pruning and write-back
            ' passes see only rows built here.
            grid.RowCount = 0 : grid.Clear()
            grid.ColAlignment(0) = Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            grid.ColAlignment(1) = Windows.Forms.DataGridViewContentAlignment.MiddleLeft
            grid.ColAlignment(2) = Windows.Forms.DataGridViewContentAlignment.MiddleLeft
            grid.ColAlignment(3) = Windows.Forms.DataGridViewContentAlignment.MiddleRight
            grid.ColAlignment(4) = Windows.Forms.DataGridViewContentAlignment.MiddleRight
            grid.ColAlignment(5) = Windows.Forms.DataGridViewContentAlignment.MiddleRight
            grid.ColAlignment(6) = Windows.Forms.DataGridViewContentAlignment.MiddleRight
            grid.ColAlignment(7) = Windows.Forms.DataGridViewContentAlignment.MiddleRight
            grid.ColAlignment(8) = Windows.Forms.DataGridViewContentAlignment.MiddleRight
            grid.ColAlignment(9) = Windows.Forms.DataGridViewContentAlignment.MiddleRight
            grid.ColAlignment(10) = Windows.Forms.DataGridViewContentAlignment.MiddleRight
            grid.ColAlignment(11) = Windows.Forms.DataGridViewContentAlignment.MiddleRight

            ' Hidden columns still carry data: column 13 holds the month number and column 2 the
            ' totals-row marker, which the later passes read back from the grid.
            grid.ColHidden(2) = True
            grid.ColHidden(7) = True
            grid.ColHidden(10) = True
            grid.ColHidden(12) = True
            grid.ColHidden(13) = True
            grid.ColHidden(14) = True

            grid.ExtendLastCol = False

            cell0 = StringTable.GetString2(240024)
            cell1 = StringTable.GetString2(189714)
            cell2 = StringTable.GetString2(480)
            cell3 = StringTable.GetString2(1263726)
            cell4 = StringTable.GetString2(1263760)
            cell5 = StringTable.GetString2(1263792)
            cell6 = StringTable.GetString2(1263818)
            cell7 = StringTable.GetString2(46672)
            cell8 = StringTable.GetString2(1263848)
            cell9 = StringTable.GetString2(1263878)
            cell10 = StringTable.GetString2(1263906)
            cell11 = StringTable.GetString2(1263930)
            cell12 = StringTable.GetString2(115748)
            cell13 = StringTable.GetString2(189714)
            ' Cells are joined with a table separator string, and AddItem with -1 appends the row
            ' at the end. This header row has 14 cells, the data rows 15.
            grid.AddItem(cell0 & StringTable.GetString2(11550) & cell1 & StringTable.GetString2(11550) & cell2 & StringTable.GetString2(11550) & cell3 & StringTable.GetString2(11550) & cell4 & StringTable.GetString2(11550) & cell5 & StringTable.GetString2(11550) & cell6 & StringTable.GetString2(11550) & cell7 & StringTable.GetString2(11550) & cell8 & StringTable.GetString2(11550) & cell9 & StringTable.GetString2(11550) & cell10 & StringTable.GetString2(11550) & cell11 & StringTable.GetString2(11550) & cell12 & StringTable.GetString2(11550) & cell13, -1)

            cell0 = ""
            cell1 = ""
            cell2 = StringTable.GetString2(480)
            cell3 = StringTable.GetString2(1263956)
            cell4 = StringTable.GetString2(1263982)
            cell5 = ""
            cell6 = ""
            cell7 = ""
            cell8 = StringTable.GetString2(189488)
            cell9 = StringTable.GetString2(295122)
            cell10 = ""
            cell11 = StringTable.GetString2(1264006)
            cell12 = StringTable.GetString2(1264046)
            cell13 = ""
            ' Second header row, built the same way.
            grid.AddItem(cell0 & StringTable.GetString2(11550) & cell1 & StringTable.GetString2(11550) & cell2 & StringTable.GetString2(11550) & cell3 & StringTable.GetString2(11550) & cell4 & StringTable.GetString2(11550) & cell5 & StringTable.GetString2(11550) & cell6 & StringTable.GetString2(11550) & cell7 & StringTable.GetString2(11550) & cell8 & StringTable.GetString2(11550) & cell9 & StringTable.GetString2(11550) & cell10 & StringTable.GetString2(11550) & cell11 & StringTable.GetString2(11550) & cell12 & StringTable.GetString2(11550) & cell13, -1)

            ' The formatter turns each amount into display text with a fixed table format; the
            ' write-back parses this text later, so the stored figures follow what the format
            ' shows.
            formatter = New QuickMastro.DateFormatter
            ' For each of the 25 periods the per-asset rows come first, then one gray totals row
            ' and one blank spacer row.
            For periodIndex = 1 To 25
                For itemIndex = 1 To 100
                    If assetTypes(itemIndex) = StringTable.GetString2(106) Then
                        acquisitionText = formatter.Format(acquisitionByAsset(itemIndex, periodIndex), StringTable.GetString2(60400))
                        depreciationText = formatter.Format(depreciationByAsset(itemIndex, periodIndex), StringTable.GetString2(60400))
                        ' Year and month name are sliced from the period label; MonthName follows
                        ' the current culture and the result is upper-cased.
                        cell0 = Mid(periodLabels(periodIndex), 7, 4)
                        cell1 = UCase(MonthName(CInt(Val(Mid(periodLabels(periodIndex), 4, 2))), False))
                        cell2 = "" : cell3 = "" : cell4 = ""
                        cell5 = acquisitionText : cell6 = depreciationText : cell7 = assetCodes(itemIndex)
                        cell8 = acquisitionText : cell9 = depreciationText : cell10 = "" : cell11 = "" : cell12 = ""
                        cell13 = Mid(periodLabels(periodIndex), 4, 2)
                        cell14 = ""
                        ' A per-asset row is added only when its acquisition or depreciation for
                        ' the period is nonzero. Its column 2 stays blank, which keeps it out of
                        ' the write-back.
                        If acquisitionByAsset(itemIndex, periodIndex) <> 0 Or depreciationByAsset(itemIndex, periodIndex) <> 0 Then grid.AddItem(cell0 & StringTable.GetString2(11550) & cell1 & StringTable.GetString2(11550) & cell2 & StringTable.GetString2(11550) & cell3 & StringTable.GetString2(11550) & cell4 & StringTable.GetString2(11550) & cell5 & StringTable.GetString2(11550) & cell6 & StringTable.GetString2(11550) & cell7 & StringTable.GetString2(11550) & cell8 & StringTable.GetString2(11550) & cell9 & StringTable.GetString2(11550) & cell10 & StringTable.GetString2(11550) & cell11 & StringTable.GetString2(11550) & cell12 & StringTable.GetString2(11550) & cell13 & StringTable.GetString2(11550) & cell14, -1)
                    End If
                Next
                ' The totals row takes its values from the per-period arrays as the totals step
                ' left them.
                partialText = formatter.Format(partialByPeriod(periodIndex), StringTable.GetString2(60400))
                fiscalText = formatter.Format(fiscalByPeriod(periodIndex), StringTable.GetString2(60400))
                acquisitionText = formatter.Format(acquisitionByPeriod(periodIndex), StringTable.GetString2(60400))
                depreciationText = formatter.Format(depreciationByPeriod(periodIndex), StringTable.GetString2(60400))
                consistencyText = formatter.Format(consistencyByPeriod(periodIndex), StringTable.GetString2(60400))
                salesText = formatter.Format(salesByPeriod(periodIndex), StringTable.GetString2(60400))
                If periodLabels(periodIndex) <> "" Then
                    cell0 = Mid(periodLabels(periodIndex), 7, 4)
                    cell1 = UCase(MonthName(CInt(Val(Mid(periodLabels(periodIndex), 4, 2))), False))
                Else
                    cell0 = ""
                    cell1 = ""
                End If

                ' Columns 2 and 14 both get the row marker; the write-back in this function
                ' recognizes totals rows by column 2.
                cell2 = StringTable.GetString2(110704)
                cell3 = ""
                cell3 = fiscalText
                cell4 = salesText
                cell5 = acquisitionText : cell6 = depreciationText : cell7 = ""
                ' These column positions are the ones the write-back reads back: 3 fiscal, 4
                ' sales, 5 acquisition, 6 depreciation, 11 partial and 12 consistency.
                cell8 = acquisitionText : cell9 = depreciationText : cell10 = emptyText : cell11 = partialText : cell12 = consistencyText
                cell13 = Mid(periodLabels(periodIndex), 4, 2)
                cell14 = StringTable.GetString2(110704)
                grid.AddItem(cell0 & StringTable.GetString2(11550) & cell1 & StringTable.GetString2(11550) & cell2 & StringTable.GetString2(11550) & cell3 & StringTable.GetString2(11550) & cell4 & StringTable.GetString2(11550) & cell5 & StringTable.GetString2(11550) & cell6 & StringTable.GetString2(11550) & cell7 & StringTable.GetString2(11550) & cell8 & StringTable.GetString2(11550) & cell9 & StringTable.GetString2(11550) & cell10 & StringTable.GetString2(11550) & cell11 & StringTable.GetString2(11550) & cell12 & StringTable.GetString2(11550) & cell13 & StringTable.GetString2(11550) & cell14, -1)
                With grid
                    ' CellBack colours the row just added, from column 0 to the last column.
                    .CellBack(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = Color.LightGray
                End With

                ' The spacer row has no month, so Val gives 0 and both later passes leave it
                ' alone.
                grid.AddItem("", -1)
            Next

            ' Month and year of periodDate bound the rows that are kept.
            periodMonth = CInt(Val(Mid(periodDate, 4, 2)))
            periodYear = CInt(Val(Mid(periodDate, 7, 4)))

            With grid
                rowIndex = 0
                ' Rows with a month after the period month in the period year or later are
                ' removed: for '15/03/2025', April to December 2025 go and every 2024 row stays.
                ' After a removal rowIndex is set to 0 and then incremented, so the scan restarts
                ' from row 1.
                Do While rowIndex <= .RowCount - 1
                    ' Year and month are read back from grid text: column 0 holds the four-digit
                    ' year and hidden column 13 the two-digit month.
                    rowMonth = CInt(Val(.TextMatrix(rowIndex, 13)))
                    yearValue = CInt(Val(.TextMatrix(rowIndex, 0)))
                    If rowMonth > periodMonth And yearValue >= periodYear Then
                        .RemoveItem(rowIndex)
                        rowIndex = 0
                    End If
                    rowIndex = rowIndex + 1
                Loop
            End With

            ' Write-back window: currentYear comes from the restored session period, limitYear and
            ' limitMonth from limitDate.
            limitYear = CInt(Val(Mid(limitDate, 7, 4)))
            limitMonth = CInt(Val(Mid(limitDate, 4, 2)))
            currentYear = CInt(Val(Mid(AppState.CurrencyCode, 7, 4)))
            acquisitionSum = 0 : depreciationSum = 0

            With grid
                rowIndex = 0
                ' The loop stops before the final row, which after the fill and pruning is a
                ' spacer row.
                Do While rowIndex < .RowCount - 1
                    monthText = .TextMatrix(rowIndex, 13)
                    rowYear = .TextMatrix(rowIndex, 0)
                    rowType = Trim(.TextMatrix(rowIndex, 2))
                    ' Only totals rows with the marker in column 2, in the session year and with a
                    ' month from 1 to 12, qualify; per-asset rows and spacer rows fail this test.
                    If Val(monthText) > 0 And Val(monthText) < 13 And Val(rowYear) = currentYear And rowType = StringTable.GetString2(110704) Then
                        includeRow = True
                        ' Rows before the limit month are skipped. With limitDate '01/06/2025' and
                        ' periodDate '15/09/2025', the totals rows for June to September 2025 are
                        ' written; May fails this test and later months were already pruned.
                        If limitYear > Val(rowYear) Then includeRow = False
                        If limitYear = Val(rowYear) And limitMonth > Val(monthText) Then includeRow = False
                        If includeRow Then
                            ' The row's year file is rebuilt with the same formatted two-digit
                            ' suffix as at the start: '2025' gives 25.
                            yearSuffix = Val(Mid(rowYear, 3, 2)).ToString(StringTable.GetString2(498))
                            filePath = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.FormNoteText & yearSuffix & StringTable.GetString2(90252)
                            ' A missing or unopenable file ends the run. Months already committed
                            ' stay written.
                            If Not File.Exists(filePath) Then
                                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1058644) & yearSuffix & StringTable.GetString2(1264066), MsgBoxStyle.Information, StringTable.GetString2(1720))
                                Apollo.ApolloAPI.sx_CloseAll()
                                GoTo uscita
                            End If

                            tablePath = filePath
                            ' A 0 result from the open ends the run the same way as a missing
                            ' file.
                            openResult = Data.BatchRunner.TryOpenUniqueFile(tablePath, StringTable.GetString2(70), StringTable.GetString2(396))
                            If openResult = 0 Then
                                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) & filePath & StringTable.GetString2(519748) & yearSuffix, MsgBoxStyle.Information, StringTable.GetString2(1720))
                                Apollo.ApolloAPI.sx_CloseAll()
                                GoTo uscita
                            End If
                            ' Moves to the record numbered by the row's month, the record the
                            ' stored-figure read used for that month.
                            Apollo.ApolloAPI.sx_Go(CInt(Val(monthText)))
                            textCol4 = .TextMatrix(rowIndex, 4)
                            textCol5 = .TextMatrix(rowIndex, 5)
                            textCol6 = .TextMatrix(rowIndex, 6)
                            textCol11 = .TextMatrix(rowIndex, 11)
                            textCol3 = .TextMatrix(rowIndex, 3)
                            consistencyText = .TextMatrix(rowIndex, 12)
                            ' Grid text is normalized and parsed with Val, which reads up to the
                            ' first character it cannot take as part of a number.
                            fiscalValue = CDec(Val(AmountFormatter.NormalizeDecimalText(textCol3)))
                            acquisitionValue = CDec(Val(AmountFormatter.NormalizeDecimalText(textCol5)))
                            depreciationValue = CDec(Val(AmountFormatter.NormalizeDecimalText(textCol6)))
                            consistencyValue = CDec(Val(AmountFormatter.NormalizeDecimalText(consistencyText)))
                            salesValue = CDec(Val(AmountFormatter.NormalizeDecimalText(textCol4)))
                            partialValue = CDec(Val(AmountFormatter.NormalizeDecimalText(textCol11)))
                            ' Each value goes back under the field name it was read from in the
                            ' stored-figure step, so a month written here is read back on the next
                            ' run as the displayed figure.
                            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(1263704), CDbl(fiscalValue))
                            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(660634), CDbl(acquisitionValue))
                            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(660656), CDbl(depreciationValue))
                            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(115748), CDbl(consistencyValue))
                            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(660956), CDbl(salesValue))
                            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(660676), CDbl(partialValue))
                            ' The file is closed after each row, so every qualifying totals row
                            ' opens its year's file afresh.
                            Apollo.ApolloAPI.sx_Commit()
                            Apollo.ApolloAPI.sx_Close()
                        End If
                    End If
                    rowIndex = rowIndex + 1
                Loop
            End With

uscita:
            ' The tab view is restored here, also after the jumps to uscita.
            If showProgress Then
                With ceilingForm
                    .labeltop.Visible = False
                    .labelfondo.Visible = False
                    .ProgressBar.Visible = False
                    .SSTabPlafond.Visible = True
                End With
            End If
            ' result is set to True at the start and never changed, so callers get True even after
            ' an early exit.
            Return result
        End Function

        ''' <summary>
        ''' Same pipeline as FillMonthlySummary: the file checks, movement scan, stored-figure read,
        ''' master lookup, pruning and write-back match it step for step. It differs in the totals
        ''' step, which keeps a year-to-date acquisition sum and a carried balance instead of
        ''' rolling sums, in the column layout, in starting the grid rows at period 2 and in
        ''' recognizing totals rows by column 14. It returns True on every path.
        ''' </summary>
        Public Function FillMonthlySummaryExtended(ByVal loadMovements As Boolean, ByVal periodDate As String, ByVal limitDate As String, ByRef grid As UC_DataGridView, ByRef ceilingForm As CeilingReports.CeilingForm, Optional ByVal showProgress As Boolean = False) As Boolean
            Dim emptyText As String
            Dim limitIndex As Integer
            Dim yearRunning, zeroAmount As Decimal
            Dim result As Boolean
            Dim textCol3, textCol11, textCol6, textCol5, textCol4 As String
            Dim includeRow As Boolean
            Dim rowType, rowYear As String
            Dim currentYear, limitMonth, limitYear, rowMonth, rowIndex, periodYear, periodMonth As Integer
            Dim salesText, consistencyText, fiscalText, partialText, carriedText, depreciationText, acquisitionText As String
            Dim cell14, cell13, cell12, cell11, cell10, cell9, cell8, cell7, cell6, cell5, cell4, cell3, cell2, cell1, cell0, periodLabelCopy As String
            Dim acquisitionSum, depreciationSum As Decimal
            Dim yearKey, salePartyName, saleParty, saleCompetence, purchaseCompetence, purchaseDocument, purchasePartyName, purchaseParty, purchaseAccountName, purchaseAccount, purchaseDate, costCenter2, costCenter1, kindName, assetKind, assetName, assetCode As String
            Dim fiscalValue, depreciationValue, acquisitionValue As Decimal
            Dim monthText, yearText As String
            Dim yearValue, firstPeriod, openResult As Integer
            Dim tablePath As String
            Dim salesValue, partialValue, openingDepreciation, openingAcquisition, consistencyValue, secondAmount, amount As Decimal
            Dim slot As Integer
            Dim causeCode, causeField, accountLine, accountField, headerCause As String
            Dim inRange As Integer
            Dim headerKey, partyName, partyCode, docDate, docNumber, accountType As String
            Dim modeResult, tableNumber, tableIndex As Integer
            Dim endDate, startDate, periodLabel As String
            Dim monthNumber, startAsset, periodIndex, lastPercent, progressPercent, periodSlot, itemIndex As Integer
            Dim periodText, olderYearSuffix, targetPath, sourcePath, filePath, yearSuffix As String
            Dim priorYear As Short = CShort(Val(Mid(periodDate, 7, 4)) - 1)
            result = True
            ' Previous-year file check and copy, as in FillMonthlySummary: '15/03/2025' gives a
            ' suffix value of 24.
            yearSuffix = (Val(Mid(periodDate, 9, 2)) - 1).ToString(StringTable.GetString2(498))
            filePath = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.FormNoteText & yearSuffix & StringTable.GetString2(90252)
            If Not File.Exists(filePath) Then
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1058644) & yearSuffix & StringTable.GetString2(1263336), MsgBoxStyle.Information, StringTable.GetString2(1720))
                sourcePath = AppState.ClientCode & AppState.ClientRegion & AppState.FormNoteText & StringTable.GetString2(90252)
                targetPath = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.FormNoteText & yearSuffix & StringTable.GetString2(177556)
                Riga.FileTransfer.FileTransferModule.CopyRecordFile(sourcePath, targetPath)
            End If
            ' Two years back, 23 for 2025, copied without a message when missing.
            olderYearSuffix = (Val(Mid(periodDate, 9, 2)) - 2).ToString(StringTable.GetString2(498))
            filePath = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.FormNoteText & olderYearSuffix & StringTable.GetString2(90252)
            If Not File.Exists(filePath) Then
                sourcePath = AppState.ClientCode & AppState.ClientRegion & AppState.FormNoteText & StringTable.GetString2(90252)
                targetPath = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.FormNoteText & olderYearSuffix & StringTable.GetString2(177556)
                Riga.FileTransfer.FileTransferModule.CopyRecordFile(sourcePath, targetPath)
            End If

            periodText = periodDate
            Dim assetCodes(100) As String
            ' consistencyByPeriod is Double in this function; the Decimal amounts and stored
            ' values added to it are converted on each addition.
            Dim consistencyByPeriod(25) As Double
            Dim acquisitionByAsset(100, 25) As Decimal
            Dim depreciationByAsset(100, 25) As Decimal
            Dim extraByPeriod(25) As Decimal
            Dim periodLabels(25) As String
            Dim assetTypes(100) As String
            ' Free-slot marker and zeroed arrays, laid out as in FillMonthlySummary.
            For itemIndex = 1 To 100
                assetCodes(itemIndex) = Space(6)
                assetTypes(itemIndex) = ""
                For periodSlot = 1 To 25
                    acquisitionByAsset(itemIndex, periodSlot) = 0
                    depreciationByAsset(itemIndex, periodSlot) = 0
                    periodLabels(periodSlot) = ""
                    extraByPeriod(periodSlot) = 0
                Next
            Next
            Dim savedCurrencyCode, savedCurrencySymbol, savedClientNote, savedDateTimeText As String
            Dim depreciationByPeriod(), fiscalByPeriod(), partialByPeriod(), acquisitionByPeriod(), spareByPeriod(), salesByPeriod(), carriedByPeriod() As Decimal
            Dim formatter As QuickMastro.DateFormatter
            Dim amountText As String
            ' Movement scan into periods 14-25, the same as in FillMonthlySummary apart from also
            ' reading partyName from each record.
            If loadMovements Then
                AppState.IsGridSorted = False
                AppState.RemarkText = AppState.CurrencyCode
                AppState.InternalNote = AppState.CurrencySymbol
                savedClientNote = AppState.ClientNote
                AppState.ContactEmail = AppState.ClientNote
                savedCurrencyCode = AppState.CurrencyCode
                savedCurrencySymbol = AppState.CurrencySymbol
                savedDateTimeText = AppState.CurrentDateTimeText
                If showProgress Then
                    With ceilingForm
                        .SSTabPlafond.Visible = False
                        .labeltop.Visible = True
                        .labelfondo.Visible = True
                        .ProgressBar.Visible = True
                        .labeltop.Text = StringTable.GetString2(1263524)
                        ' The percent label starts from the bar's current fill.
                        .labelfondo.Text = Str(Int(.ProgressBar.Value / .ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
                        .Refresh()
                    End With
                End If
                progressPercent = 0
                lastPercent = -1
                ' periodIndex 14 and startAsset 3 leave periods 2-13 and slots 1 and 2 for the
                ' stored and opening figures.
                periodIndex = 14
                startAsset = 3
                For monthNumber = 1 To 12
                    periodLabel = StringTable.GetString2(189230) & monthNumber.ToString(StringTable.GetString2(498)) & StringTable.GetString2(666) & Val(Mid(periodText, 7, 4)).ToString(StringTable.GetString2(486))
                    periodLabels(periodIndex) = periodLabel
                    startDate = StringTable.GetString2(189230) & Mid(periodLabel, 4, 7)
                    endDate = StringTable.GetString2(1171222) & Mid(periodLabel, 4, 7)
                    If showProgress Then
                        If periodIndex > 2 Or lastPercent <> progressPercent Then
                            ' Same percent rule as before: 56 at period 14, rising by 4 a month to
                            ' 100 at period 25.
                            progressPercent = CInt(Int(periodIndex / 25 * 100))
                            If progressPercent = 0 Then progressPercent = 1
                            If progressPercent > 100 Then progressPercent = 100
                            If lastPercent <> progressPercent Then
                                With ceilingForm
                                    .ProgressBar.Value = CInt(progressPercent * .ProgressBar.Maximum / 100)
                                    .labeltop.Text = StringTable.GetString2(1263592) & Mid(periodLabel & Space(7), 4, 7)
                                    .labelfondo.Text = Str(Int(.ProgressBar.Value / .ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
                                    lastPercent = progressPercent
                                    .ProgressBar.Refresh()
                                    .Refresh()
                                End With
                            End If
                        End If
                    End If
                    ' Each month repoints the session period, date text and client note before the
                    ' file setup and table open, as in FillMonthlySummary; everything up to the
                    ' restore below runs against that month's tables.
                    AppState.CurrencyCode = startDate
                    AppState.CurrencySymbol = endDate
                    AppState.CurrentDateTimeText = AppState.CurrencySymbol
                    AppState.ClientNote = Mid(AppState.CurrencySymbol, 9, 2)
                    AppState.ArchiveKey = AppState.ClientNote
                    FileServices.FileSetup.rll_setfile()
                    Data.BatchRunner.OpenReportTextColumnTable("", True)
                    For tableIndex = 1 To 8
                        ' Table numbers HeaderRowHeight + 2 to HeaderRowHeight + 9; numbers 17-20
                        ' and 21-24 select the two branches below.
                        tableNumber = AppState.HeaderRowHeight + tableIndex + 1
                        modeResult = 0
                        ModeRouting.ModeRouter.ApplyMode(tableNumber, modeResult, "")
                        If modeResult = 3 Then
                            Apollo.ApolloAPI.sx_CloseAll()
                            Exit For
                        End If
                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                        Apollo.ApolloAPI.sx_GoTop()
                        Do While Apollo.ApolloAPI.sx_Eof() = 0
                            accountType = StringTable.GetString2(360)
                            docNumber = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134866))
                            docDate = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134882))
                            partyCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134854))
                            partyName = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135036))
                            headerKey = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135108))
                            inRange = 0
                            Calculations.DateChecks.IsDateInRange(docDate, startDate, endDate, inRange)
                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.LastIndexThird)
                            ' An unfound party keeps the default type after the warning, and the
                            ' second branch accepts that type.
                            If Apollo.ApolloAPI.sx_Seek(partyCode) = 0 Then
                                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(790112) & partyCode, MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                            Else
                                accountType = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134916))
                                accountType = Mid(accountType, 1, 1)
                            End If
                            ' The movement area is reselected after the party seek.
                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                            headerCause = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135128)).Trim
                            For itemIndex = 1 To 9
                                accountField = StringTable.GetString2(134930) & Trim(Str(itemIndex))
                                accountLine = Apollo.ApolloAPI.sx_GetString(accountField)
                                causeField = StringTable.GetString2(135162) & Trim(Str(itemIndex))
                                causeCode = Apollo.ApolloAPI.sx_GetString(causeField).Trim
                                If causeCode <> "" Then
                                    ' Probe from slot 3 for the first matching or first free slot,
                                    ' as in FillMonthlySummary.
                                    slot = startAsset
                                    Do
                                        amount = 0
                                        secondAmount = 0
                                        ' Tables 17-20: amounts to depreciationByAsset, with the
                                        ' marker and header-key sign rules used in
                                        ' FillMonthlySummary.
                                        If tableNumber > 16 And tableNumber < 21 And inRange = 1 Then
                                            If causeCode = assetCodes(slot) Then
                                                If Mid(accountLine, 30, 1) = StringTable.GetString2(64) Then
                                                    amountText = Mid(accountLine, 8, 9) : amount = CDec(Val(AmountFormatter.DecodeAmountText(amountText)))
                                                    amountText = Mid(accountLine, 20, 9) : secondAmount = CDec(Val(AmountFormatter.DecodeAmountText(amountText)))
                                                Else
                                                    If headerKey = Mid(docDate, 5, 4) Then
                                                        amount = CDec(-1 * Val(AmountFormatter.DecodeAmountText(Mid(accountLine, 8, 9))))
                                                        secondAmount = CDec(-1 * Val(AmountFormatter.DecodeAmountText(Mid(accountLine, 20, 9))))
                                                    End If
                                                End If
                                                depreciationByAsset(slot, periodIndex) = depreciationByAsset(slot, periodIndex) + amount
                                                Exit Do
                                            End If
                                            If assetCodes(slot) = Space(6) Then
                                                assetCodes(slot) = causeCode
                                                If Mid(accountLine, 30, 1) = StringTable.GetString2(64) Then
                                                    amountText = Mid(accountLine, 8, 9) : amount = CDec(Val(AmountFormatter.DecodeAmountText(amountText)))
                                                    amountText = Mid(accountLine, 20, 9) : secondAmount = CDec(Val(AmountFormatter.DecodeAmountText(amountText)))
                                                Else
                                                    If headerKey = Mid(docDate, 5, 4) Then
                                                        amount = CDec(-1 * Val(AmountFormatter.DecodeAmountText(Mid(accountLine, 8, 9))))
                                                        secondAmount = CDec(-1 * Val(AmountFormatter.DecodeAmountText(Mid(accountLine, 20, 9))))
                                                    End If
                                                End If
                                                depreciationByAsset(slot, periodIndex) = depreciationByAsset(slot, periodIndex) + amount
                                                Exit Do
                                            End If
                                        End If
                                        ' Tables 21-24 for parties of the default type: amounts to
                                        ' acquisitionByAsset and consistencyByPeriod, and to
                                        ' depreciationByAsset as well for marked lines whose
                                        ' header key matches.
                                        If tableNumber > 20 And tableNumber < 25 And inRange = 1 And accountType = StringTable.GetString2(360) Then
                                            If causeCode = assetCodes(slot) Then
                                                If Mid(accountLine, 30, 1) = StringTable.GetString2(64) Then
                                                    If headerKey = Mid(docDate, 5, 4) Then
                                                        amountText = Mid(accountLine, 8, 9) : amount = CDec(Val(AmountFormatter.DecodeAmountText(amountText)))
                                                        amountText = Mid(accountLine, 20, 9) : secondAmount = CDec(Val(AmountFormatter.DecodeAmountText(amountText)))
                                                        depreciationByAsset(slot, periodIndex) = depreciationByAsset(slot, periodIndex) + amount
                                                    End If
                                                Else
                                                    amountText = Mid(accountLine, 8, 9) : amount = CDec(Val(AmountFormatter.DecodeAmountText(amountText)))
                                                    amountText = Mid(accountLine, 20, 9) : secondAmount = CDec(Val(AmountFormatter.DecodeAmountText(amountText)))
                                                End If
                                                acquisitionByAsset(slot, periodIndex) = acquisitionByAsset(slot, periodIndex) + amount : consistencyByPeriod(periodIndex) = consistencyByPeriod(periodIndex) + amount
                                                Exit Do
                                            End If
                                            If assetCodes(slot) = Space(6) Then
                                                assetCodes(slot) = causeCode
                                                If Mid(accountLine, 30, 1) = StringTable.GetString2(64) Then
                                                    If headerKey = Mid(docDate, 5, 4) Then
                                                        amountText = Mid(accountLine, 8, 9) : amount = CDec(Val(AmountFormatter.DecodeAmountText(amountText)))
                                                        amountText = Mid(accountLine, 20, 9) : secondAmount = CDec(Val(AmountFormatter.DecodeAmountText(amountText)))
                                                        depreciationByAsset(slot, periodIndex) = depreciationByAsset(slot, periodIndex) + amount
                                                    End If
                                                Else
                                                    amountText = Mid(accountLine, 8, 9) : amount = CDec(Val(AmountFormatter.DecodeAmountText(amountText)))
                                                    amountText = Mid(accountLine, 20, 9) : secondAmount = CDec(Val(AmountFormatter.DecodeAmountText(amountText)))
                                                End If
                                                acquisitionByAsset(slot, periodIndex) = acquisitionByAsset(slot, periodIndex) + amount : consistencyByPeriod(periodIndex) = consistencyByPeriod(periodIndex) + amount
                                                Exit Do
                                            End If
                                        End If
                                        ' Slots up to 99 are probed; a code that finds no matching
                                        ' or free slot adds nothing.
                                        slot = slot + 1
                                    Loop Until slot = 100
                                End If
                            Next
                            ' Reselects the movement area so the skip advances the movement table.
                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                            Apollo.ApolloAPI.sx_Skip(1)
                        Loop
                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
                        Apollo.ApolloAPI.sx_Close()
                    Next
                    ' Closes every area at the end of the month before the next repointing.
                    Apollo.ApolloAPI.sx_CloseAll()
                    periodIndex = periodIndex + 1
                Next
                ' Session values are restored before the stored figures are read, since the
                ' current-year test reads AppState.CurrencyCode.
                AppState.IsGridSorted = False
                AppState.CurrencyCode = AppState.RemarkText
                AppState.CurrencySymbol = AppState.InternalNote : AppState.RemarkText = "" : AppState.InternalNote = ""
                AppState.CurrentDateTimeText = savedDateTimeText
                AppState.ClientNote = AppState.ContactEmail
                AppState.ArchiveKey = AppState.ClientNote
                FileServices.FileSetup.rll_setfile()
            End If

            ' Fresh zeroed per-period arrays, now also carriedByPeriod, which the totals step
            ' fills from period 14.
            ReDim depreciationByPeriod(25)
            ReDim fiscalByPeriod(25)
            ReDim partialByPeriod(25)
            ReDim acquisitionByPeriod(25)
            ReDim spareByPeriod(25)
            ReDim salesByPeriod(25)
            ReDim carriedByPeriod(25)
            consistencyValue = 0 : openingAcquisition = 0 : openingDepreciation = 0 : partialValue = 0 : salesValue = 0
            ' Opening figures from December of the year two back, as in FillMonthlySummary; a
            ' missing file leaves them at zero and a failed open ends the run with the grid
            ' untouched.
            yearSuffix = (Val(Mid(periodText, 9, 2)) - 2).ToString(StringTable.GetString2(498))
            filePath = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.FormNoteText & yearSuffix
            If Not File.Exists(filePath & StringTable.GetString2(90252)) Then
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1058644) & yearSuffix & StringTable.GetString2(2238), MsgBoxStyle.Information, StringTable.GetString2(1720))
            Else
                tablePath = filePath
                openResult = Data.BatchRunner.TryOpenUniqueFile(tablePath, StringTable.GetString2(70), StringTable.GetString2(396))
                If openResult = 0 Then
                    QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) & tablePath & StringTable.GetString2(519748) & yearSuffix, MsgBoxStyle.Information, StringTable.GetString2(1720))
                    Apollo.ApolloAPI.sx_CloseAll()
                    GoTo uscita
                End If
                Apollo.ApolloAPI.sx_Go(12)
                consistencyValue = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(115748)))
                openingAcquisition = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(660634)))
                openingDepreciation = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(660656)))
                partialValue = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(660676)))
                salesValue = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(660956)))
                Apollo.ApolloAPI.sx_Close()
            End If

            firstPeriod = 1
            partialByPeriod(firstPeriod) = partialValue
            acquisitionByPeriod(firstPeriod) = openingAcquisition
            depreciationByPeriod(firstPeriod) = openingDepreciation
            consistencyByPeriod(firstPeriod) = consistencyValue
            assetCodes(firstPeriod) = StringTable.GetString2(1263692)
            assetTypes(firstPeriod) = StringTable.GetString2(106)
            periodLabels(firstPeriod) = StringTable.GetString2(265356) & (Val(Mid(periodText, 7, 4)) - 2).ToString(StringTable.GetString2(486))
            depreciationByAsset(firstPeriod, firstPeriod) = openingDepreciation
            salesByPeriod(firstPeriod) = salesValue
            acquisitionByAsset(firstPeriod, firstPeriod) = openingAcquisition
            periodIndex = 2
            ' Stored monthly figures for the previous year into periods 2-13 and the current year
            ' into 14-25.
            For yearValue = 1 To 0 Step -1
                For monthNumber = 1 To 12
                    periodLabel = StringTable.GetString2(189230) & monthNumber.ToString(StringTable.GetString2(498)) & StringTable.GetString2(666) & (Val(Mid(periodText, 7, 4)) - yearValue).ToString(StringTable.GetString2(486))
                    periodLabels(periodIndex) = periodLabel
                    salesByPeriod(periodIndex) = 0
                    startDate = StringTable.GetString2(189230) & Mid(periodLabel, 4, 7)
                    endDate = StringTable.GetString2(1171222) & Mid(periodLabel, 4, 7)
                    yearText = Mid(periodLabel, 7, 4)
                    monthText = Mid(periodLabel, 4, 2)
                    tablePath = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.FormNoteText & Mid(yearText, 3, 2)
                    Data.BatchRunner.LastIndexFourth = CShort(Data.BatchRunner.TryOpenUniqueFile(tablePath, StringTable.GetString2(70), StringTable.GetString2(396)))
                    Apollo.ApolloAPI.sx_Go(CInt(Val(monthText)))
                    acquisitionValue = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(660634)))
                    depreciationValue = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(660656)))
                    consistencyValue = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(115748)))
                    fiscalValue = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(1263704)))
                    salesValue = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(660956)))
                    partialValue = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(660676)))
                    extraByPeriod(periodIndex) = zeroAmount
                    ' Same rule as in FillMonthlySummary: with loadMovements True only months
                    ' before the session year take stored figures.
                    If Not loadMovements Or Val(yearText) < Val(Mid(AppState.CurrencyCode, 7, 4)) Then
                        partialByPeriod(periodIndex) = partialValue
                        salesByPeriod(periodIndex) = salesValue
                        assetCodes(2) = StringTable.GetString2(61422)
                        assetTypes(2) = StringTable.GetString2(106)
                        depreciationByAsset(2, periodIndex) = depreciationByAsset(2, periodIndex) + depreciationValue
                        acquisitionByAsset(2, periodIndex) = acquisitionByAsset(2, periodIndex) + acquisitionValue
                        acquisitionByPeriod(periodIndex) = acquisitionValue
                        depreciationByPeriod(periodIndex) = depreciationValue
                        fiscalByPeriod(periodIndex) = fiscalValue
                        consistencyByPeriod(periodIndex) = consistencyByPeriod(periodIndex) + consistencyValue
                    End If
                    Apollo.ApolloAPI.sx_CloseAll()
                    periodIndex = periodIndex + 1
                Next
            Next

            ' Asset master lookup in slot order, stopping at the first blank code; each found slot
            ' takes its type from the master.
            Data.BatchRunner.OpenReportDateColumnTable("", True)
            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
            For itemIndex = 1 To 100
                assetCode = Trim(assetCodes(itemIndex))
                If assetCode = "" Then Exit For
                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportDateColumnArea)
                If Apollo.ApolloAPI.sx_Seek(assetCode) <> 0 Then
                    assetName = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135564)).Trim
                    assetKind = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135572)).Trim
                    kindName = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(30632)).Trim
                    costCenter1 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135772))
                    costCenter2 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135780))
                    purchaseDate = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135802))
                    purchaseAccount = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(385282))
                    purchaseAccountName = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(30402))
                    purchaseParty = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(385306))
                    purchasePartyName = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(385328))
                    purchaseDocument = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(385342))
                    purchaseCompetence = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(385362))
                    saleCompetence = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(385382))
                    assetTypes(itemIndex) = saleCompetence
                    saleParty = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(385420)).Trim
                    salePartyName = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(30608)).Trim
                End If
            Next
            Apollo.ApolloAPI.sx_Close()

            ' yearKey tracks the calendar year of the period being totalled, yearRunning the
            ' acquisition total so far in that year.
            yearKey = ""
            For periodIndex = 2 To 25
                depreciationSum = 0 : acquisitionSum = 0
                periodLabelCopy = periodLabels(periodIndex)
                ' The running total restarts when the label year changes: at period 2 for the
                ' previous year and at period 14 for the current one.
                If yearKey = "" Then
                    yearKey = Mid(periodLabelCopy, 7, 4) : yearRunning = 0
                Else
                    If Mid(periodLabelCopy, 7, 4) <> yearKey Then
                        yearKey = Mid(periodLabelCopy, 7, 4) : yearRunning = 0
                    End If
                End If

                For itemIndex = 1 To 100
                    If assetTypes(itemIndex) = StringTable.GetString2(106) Then
                        acquisitionSum = acquisitionSum + acquisitionByAsset(itemIndex, periodIndex)
                        depreciationSum = depreciationSum + depreciationByAsset(itemIndex, periodIndex)
                    End If
                Next
                If periodIndex > 1 Then
                    ' Period acquisition and depreciation are replaced by the sums over counted
                    ' slots. Sales and partial are not recomputed here and keep the values read
                    ' from the yearly files, or zero for months filled from movements.
                    acquisitionByPeriod(periodIndex) = acquisitionSum : depreciationByPeriod(periodIndex) = depreciationSum
                End If

                ' fiscalByPeriod becomes the year-to-date acquisition sum. Example: acquisitions
                ' of 100 in January and 50 in February give 100 and 150; January of the next year
                ' starts again from its own total.
                If Mid(periodLabelCopy, 7, 4) = yearKey Then fiscalByPeriod(periodIndex) = yearRunning + acquisitionSum : yearRunning = fiscalByPeriod(periodIndex)
                ' carriedByPeriod starts in the first current-year month from the previous
                ' December's year-to-date sum and then drops by each later month's depreciation;
                ' January's own depreciation is not subtracted. Example: a previous-year total of
                ' 1200 gives 1200 in January, and depreciation of 50 in February and 30 in March
                ' leaves 1150 and 1120. Periods before 14 stay at 0.
                If periodIndex >= 14 Then
                    If periodIndex = 14 Then
                        carriedByPeriod(periodIndex) = fiscalByPeriod(periodIndex - 1)
                    Else
                        carriedByPeriod(periodIndex) = carriedByPeriod(periodIndex - 1) - depreciationByPeriod(periodIndex)
                    End If
                End If
            Next

            ' This function does not empty the grid itself, so its header rows are appended after
            ' whatever rows the grid already holds, and the pruning and write-back passes scan
            ' those rows too.
            grid.Cols = 15
            grid.ColWidth(0) = 90
            grid.ColWidth(1) = 60 * 2
            grid.ColWidth(2) = 95 * 2
            grid.ColWidth(3) = 120 * 2
            grid.ColWidth(4) = 95 * 2
            grid.ColWidth(5) = 95 * 2
            grid.ColWidth(6) = 95 * 2
            grid.ColWidth(7) = 95 * 2
            grid.ColWidth(8) = 95 * 2
            grid.ColWidth(9) = 95 * 2
            grid.ColWidth(10) = 95 * 2
            grid.ColWidth(11) = 95 * 2
            grid.ColWidth(12) = 95 * 2

            grid.ColAlignment(0) = Windows.Forms.DataGridViewContentAlignment.MiddleCenter
            grid.ColAlignment(1) = Windows.Forms.DataGridViewContentAlignment.MiddleLeft
            grid.ColAlignment(2) = Windows.Forms.DataGridViewContentAlignment.MiddleRight
            grid.ColAlignment(3) = Windows.Forms.DataGridViewContentAlignment.MiddleRight
            grid.ColAlignment(4) = Windows.Forms.DataGridViewContentAlignment.MiddleRight
            grid.ColAlignment(5) = Windows.Forms.DataGridViewContentAlignment.MiddleRight
            grid.ColAlignment(6) = Windows.Forms.DataGridViewContentAlignment.MiddleRight
            grid.ColAlignment(7) = Windows.Forms.DataGridViewContentAlignment.MiddleRight
            grid.ColAlignment(8) = Windows.Forms.DataGridViewContentAlignment.MiddleRight
            grid.ColAlignment(9) = Windows.Forms.DataGridViewContentAlignment.MiddleRight
            grid.ColAlignment(10) = Windows.Forms.DataGridViewContentAlignment.MiddleRight
            grid.ColAlignment(11) = Windows.Forms.DataGridViewContentAlignment.MiddleRight

            ' Visible columns are 0 to 3 and 5 to 7: year, month, carried balance, year-to-date
            ' figure, acquisition, depreciation and asset code.
            grid.ColHidden(4) = True
            grid.ColHidden(8) = True
            grid.ColHidden(9) = True
            grid.ColHidden(10) = True
            grid.ColHidden(11) = True
            grid.ColHidden(12) = True
            grid.ColHidden(13) = True
            grid.ColHidden(14) = True
            grid.ExtendLastCol = False

            ' Header rows are built as in FillMonthlySummary, with other captions for columns 2
            ' and 3 and blanks in columns 4 and 11.
            cell0 = StringTable.GetString2(240024)
            cell1 = StringTable.GetString2(189714)
            cell2 = StringTable.GetString2(659988)
            cell3 = StringTable.GetString2(1264274)
            cell4 = ""
            cell5 = StringTable.GetString2(1263792)
            cell6 = StringTable.GetString2(1263818)
            cell7 = StringTable.GetString2(46672)
            cell8 = StringTable.GetString2(1263848)
            cell9 = StringTable.GetString2(1263878)
            cell10 = StringTable.GetString2(1263906)
            cell11 = ""
            cell12 = StringTable.GetString2(115748)
            cell13 = StringTable.GetString2(189714)
            grid.AddItem(cell0 & StringTable.GetString2(11550) & cell1 & StringTable.GetString2(11550) & cell2 & StringTable.GetString2(11550) & cell3 & StringTable.GetString2(11550) & cell4 & StringTable.GetString2(11550) & cell5 & StringTable.GetString2(11550) & cell6 & StringTable.GetString2(11550) & cell7 & StringTable.GetString2(11550) & cell8 & StringTable.GetString2(11550) & cell9 & StringTable.GetString2(11550) & cell10 & StringTable.GetString2(11550) & cell11 & StringTable.GetString2(11550) & cell12 & StringTable.GetString2(11550) & cell13, -1)

            cell0 = ""
            cell1 = ""
            cell2 = StringTable.GetString2(322822)
            cell3 = StringTable.GetString2(1264308)
            cell4 = ""
            cell5 = ""
            cell6 = ""
            cell7 = ""
            cell8 = StringTable.GetString2(189488)
            cell9 = StringTable.GetString2(295122)
            cell10 = ""
            cell11 = ""
            cell12 = StringTable.GetString2(1264046)
            cell13 = ""
            cell14 = ""
            grid.AddItem(cell0 & StringTable.GetString2(11550) & cell1 & StringTable.GetString2(11550) & cell2 & StringTable.GetString2(11550) & cell3 & StringTable.GetString2(11550) & cell4 & StringTable.GetString2(11550) & cell5 & StringTable.GetString2(11550) & cell6 & StringTable.GetString2(11550) & cell7 & StringTable.GetString2(11550) & cell8 & StringTable.GetString2(11550) & cell9 & StringTable.GetString2(11550) & cell10 & StringTable.GetString2(11550) & cell11 & StringTable.GetString2(11550) & cell12 & StringTable.GetString2(11550) & cell13 & StringTable.GetString2(11550) & cell14, -1)

            formatter = New QuickMastro.DateFormatter
            ' Rows start at period 2, so the opening period gets no rows in this grid.
            For periodIndex = 2 To 25
                For itemIndex = 1 To 100
                    If assetTypes(itemIndex) = StringTable.GetString2(106) Then
                        acquisitionText = formatter.Format(acquisitionByAsset(itemIndex, periodIndex), StringTable.GetString2(60400))
                        depreciationText = formatter.Format(depreciationByAsset(itemIndex, periodIndex), StringTable.GetString2(60400))
                        carriedText = ""
                        If limitIndex >= 14 Then carriedText = formatter.Format(carriedByPeriod(periodIndex), StringTable.GetString2(60400))

                        cell0 = Mid(periodLabels(periodIndex), 7, 4)
                        cell1 = UCase(MonthName(CInt(Val(Mid(periodLabels(periodIndex), 4, 2))), False))
                        cell2 = carriedText : cell3 = "" : cell4 = ""
                        cell5 = acquisitionText : cell6 = depreciationText : cell7 = assetCodes(itemIndex)
                        cell8 = acquisitionText : cell9 = depreciationText : cell10 = "" : cell11 = "" : cell12 = ""
                        cell13 = Mid(periodLabels(periodIndex), 4, 2)
                        cell14 = ""
                        ' Per-asset rows appear only when the slot has a nonzero amount for the
                        ' period, as in FillMonthlySummary.
                        If acquisitionByAsset(itemIndex, periodIndex) <> 0 Or depreciationByAsset(itemIndex, periodIndex) <> 0 Then grid.AddItem(cell0 & StringTable.GetString2(11550) & cell1 & StringTable.GetString2(11550) & cell2 & StringTable.GetString2(11550) & cell3 & StringTable.GetString2(11550) & cell4 & StringTable.GetString2(11550) & cell5 & StringTable.GetString2(11550) & cell6 & StringTable.GetString2(11550) & cell7 & StringTable.GetString2(11550) & cell8 & StringTable.GetString2(11550) & cell9 & StringTable.GetString2(11550) & cell10 & StringTable.GetString2(11550) & cell11 & StringTable.GetString2(11550) & cell12 & StringTable.GetString2(11550) & cell13 & StringTable.GetString2(11550) & cell14, -1)
                    End If
                Next

                partialText = formatter.Format(partialByPeriod(periodIndex), StringTable.GetString2(60400))
                fiscalText = formatter.Format(fiscalByPeriod(periodIndex), StringTable.GetString2(60400))
                acquisitionText = formatter.Format(acquisitionByPeriod(periodIndex), StringTable.GetString2(60400))
                depreciationText = formatter.Format(depreciationByPeriod(periodIndex), StringTable.GetString2(60400))
                consistencyText = formatter.Format(consistencyByPeriod(periodIndex), StringTable.GetString2(60400))
                salesText = formatter.Format(salesByPeriod(periodIndex), StringTable.GetString2(60400))

                If periodLabels(periodIndex) <> "" Then
                    cell0 = Mid(periodLabels(periodIndex), 7, 4)
                    cell1 = UCase(MonthName(CInt(Val(Mid(periodLabels(periodIndex), 4, 2))), False))
                Else
                    cell0 = ""
                    cell1 = ""
                End If

                ' Column 2 shows the carried balance, 0 before period 14. Column 3 shows the
                ' year-to-date figure only on the month whose upper-cased name equals a table
                ' string; since MonthName follows the current culture, that match depends on it.
                cell2 = formatter.Format(carriedByPeriod(periodIndex), StringTable.GetString2(60400)) : cell3 = ""
                If cell1 = StringTable.GetString2(700656) Then cell3 = fiscalText
                cell4 = salesText
                cell5 = acquisitionText : cell6 = depreciationText : cell7 = ""
                cell8 = acquisitionText : cell9 = depreciationText : cell10 = emptyText : cell11 = partialText : cell12 = consistencyText
                cell13 = Mid(periodLabels(periodIndex), 4, 2)
                ' Column 14 is the only marker on totals rows here, because column 2 holds the
                ' carried balance; the write-back below tests column 14 for that reason.
                cell14 = StringTable.GetString2(110704)

                grid.AddItem(cell0 & StringTable.GetString2(11550) & cell1 & StringTable.GetString2(11550) & cell2 & StringTable.GetString2(11550) & cell3 & StringTable.GetString2(11550) & cell4 & StringTable.GetString2(11550) & cell5 & StringTable.GetString2(11550) & cell6 & StringTable.GetString2(11550) & cell7 & StringTable.GetString2(11550) & cell8 & StringTable.GetString2(11550) & cell9 & StringTable.GetString2(11550) & cell10 & StringTable.GetString2(11550) & cell11 & StringTable.GetString2(11550) & cell12 & StringTable.GetString2(11550) & cell13 & StringTable.GetString2(11550) & cell14, -1)

                With grid
                    ' Light gray marks the totals row, and a blank spacer row follows it.
                    .CellBack(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = Color.LightGray
                End With
                grid.AddItem("", -1)
            Next

            ' Pruning of rows after the period month, done as in FillMonthlySummary, restarting
            ' from row 1 after each removal.
            periodMonth = CInt(Val(Mid(periodDate, 4, 2)))
            periodYear = CInt(Val(Mid(periodDate, 7, 4)))

            With grid
                rowIndex = 0
                Do While rowIndex <= .RowCount - 1
                    rowMonth = CInt(Val(.TextMatrix(rowIndex, 13)))
                    yearValue = CInt(Val(.TextMatrix(rowIndex, 0)))
                    If rowMonth > periodMonth And yearValue >= periodYear Then
                        .RemoveItem(rowIndex)
                        rowIndex = 0
                    End If
                    rowIndex = rowIndex + 1
                Loop
            End With

            ' Write-back window from limitDate, limited to the session year taken from the
            ' restored AppState.CurrencyCode.
            limitYear = CInt(Val(Mid(limitDate, 7, 4)))
            limitMonth = CInt(Val(Mid(limitDate, 4, 2)))
            currentYear = CInt(Val(Mid(AppState.CurrencyCode, 7, 4)))
            acquisitionSum = 0 : depreciationSum = 0

            With grid
                rowIndex = 0
                ' The final spacer row is not visited.
                Do While rowIndex < .RowCount - 1
                    monthText = .TextMatrix(rowIndex, 13)
                    rowYear = .TextMatrix(rowIndex, 0)
                    rowType = Trim(.TextMatrix(rowIndex, 14))
                    ' Only rows whose column 14 equals the row marker, in the caller's current year
                    ' with month 1 to 12, from the limit month on, are written back.
                    If Val(monthText) > 0 And Val(monthText) < 13 And Val(rowYear) = currentYear And rowType = StringTable.GetString2(110704) Then
                        includeRow = True
                        If limitYear > Val(rowYear) Then includeRow = False
                        If limitYear = Val(rowYear) And limitMonth > Val(monthText) Then includeRow = False
                        If includeRow Then
                            ' The row year's last two digits give the file suffix: '2025' gives
                            ' 25.
                            yearSuffix = Val(Mid(rowYear, 3, 2)).ToString(StringTable.GetString2(498))
                            filePath = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.FormNoteText & yearSuffix & StringTable.GetString2(90252)
                            If Not File.Exists(filePath) Then
                                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1058644) & yearSuffix & StringTable.GetString2(1264066), MsgBoxStyle.Information, StringTable.GetString2(1720))
                                Apollo.ApolloAPI.sx_CloseAll()
                                GoTo uscita
                            End If

                            tablePath = filePath
                            openResult = Data.BatchRunner.TryOpenUniqueFile(tablePath, StringTable.GetString2(70), StringTable.GetString2(396))
                            ' A failed open ends the run like a missing file; rows already written
                            ' stay written.
                            If openResult = 0 Then
                                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) & filePath & StringTable.GetString2(519748) & yearSuffix, MsgBoxStyle.Information, StringTable.GetString2(1720))
                                Apollo.ApolloAPI.sx_CloseAll()
                                GoTo uscita
                            End If
                            ' Moves to the record numbered by the row's month.
                            Apollo.ApolloAPI.sx_Go(CInt(Val(monthText)))
                            textCol4 = .TextMatrix(rowIndex, 4)
                            textCol5 = .TextMatrix(rowIndex, 5)
                            textCol6 = .TextMatrix(rowIndex, 6)
                            textCol11 = .TextMatrix(rowIndex, 11)
                            textCol3 = .TextMatrix(rowIndex, 3)
                            consistencyText = .TextMatrix(rowIndex, 12)
                            ' Same column-to-field mapping as in FillMonthlySummary: 3 fiscal, 4
                            ' sales, 5 acquisition, 6 depreciation, 11 partial and 12 consistency.
                            fiscalValue = CDec(Val(AmountFormatter.NormalizeDecimalText(textCol3)))
                            acquisitionValue = CDec(Val(AmountFormatter.NormalizeDecimalText(textCol5)))
                            depreciationValue = CDec(Val(AmountFormatter.NormalizeDecimalText(textCol6)))
                            consistencyValue = CDec(Val(AmountFormatter.NormalizeDecimalText(consistencyText)))
                            salesValue = CDec(Val(AmountFormatter.NormalizeDecimalText(textCol4)))
                            partialValue = CDec(Val(AmountFormatter.NormalizeDecimalText(textCol11)))
                            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(1263704), CDbl(fiscalValue))
                            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(660634), CDbl(acquisitionValue))
                            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(660656), CDbl(depreciationValue))
                            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(115748), CDbl(consistencyValue))
                            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(660956), CDbl(salesValue))
                            Apollo.ApolloAPI.sx_PutDouble(StringTable.GetString2(660676), CDbl(partialValue))
                            ' Commits the month's record, then closes the file before the next
                            ' row.
                            Apollo.ApolloAPI.sx_Commit()
                            Apollo.ApolloAPI.sx_Close()
                        End If
                    End If
                    rowIndex = rowIndex + 1
                Loop
            End With

uscita:
            ' The tab view is restored here, also after the jumps to uscita.
            If showProgress Then
                With ceilingForm
                    .labeltop.Visible = False
                    .labelfondo.Visible = False
                    .ProgressBar.Visible = False
                    .SSTabPlafond.Visible = True
                End With
            End If
            ' result is never changed after being set to True, so this returns True on every path.
            Return result
        End Function
    End Module
End Namespace
