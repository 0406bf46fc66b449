' Builds a two-period accounting report into a grid. Account structure is first read into two
' in-memory tables, one for balance accounts and one for income accounts. Prior-year and then
' current-year movements are posted into the fourth and third columns of those tables. Totals,
' subtotals and whole-unit rounding corrections are then derived, and the rows are written out
' with bold and background formatting. Both posting passes share the same account-kind lookup and
' sign rules; they differ in the target column and in how they obtain the account codes. A call to
' BuildBalanceSheet between the passes sets the period text used in the headings and returned to
' the caller, and a result of 3 from it abandons the build. Movements that match no account can be
' collected as messages, shown in a list after the grid is complete, and the grid is then passed
' to SaveGridValues.
Option Explicit On
Imports Apollo
Imports Resources2

Namespace App.Reports

    Partial Module CodeResolver

        ''' <summary>
        ''' Returns the period text used in the headings when the grid is built, or the entry 8578
        ''' string when BuildBalanceSheet reports 3 or the user declines a retry after an error.
        ''' reportDate chooses the period: a parseable date is passed on as given, the entry 1160272
        ''' value takes the current date-time text, and anything else passes ten spaces.
        ''' centeredLayout is used only by the message list form.
        ''' </summary>
        Public Function BuildReport(ByRef grid As UC_FLEXGRID.UC_DataGridView, reportDate As String, Optional centeredLayout As Boolean = False) As String
            Dim i As Integer
            Dim errorCount As Integer
            Dim currentYear, creditText, debitText, groupChar, rowText As String
            Dim incomeIndex, balanceIndex, stopFlag As Integer
            Dim nestedLevel As Double
            Dim printFlag, levelText As String
            Dim centsDiffPrevious, centsDiffCurrent As Double
            Dim levelCheck As String
            Dim spare4, spare3, spare2, spare1, truncResultPrevious, truncResultCurrent As Double
            Dim accountIndex As Integer
            Dim codePrefix As String
            Dim rowIndex As Integer
            Dim truncCPrevious, truncCCurrent, roundedRight, roundedLeft As Double
            Dim innerIndex As Integer
            Dim sideFlag As String
            Dim rightPrevious, rightCurrent, leftPrevious, leftCurrent As Double
            Dim selectedDate As String
            Dim printMode As Integer
            Dim accountPrefix, matchedAccount, accountKind As String
            Dim amount As Double
            Dim creditCode2, debitCode2, creditCode, debitCode As String
            Dim creditAmount, debitAmount As Double
            Dim description, movementCode, settingValue, settingsPath, targetPath, sourcePath As String
            Dim canProceed, incomeCount As Integer
            Dim trimmedCode As String
            Dim incomeRow, balanceCount As Integer
            Dim levelValue, unusedField As String
            Dim balanceRow As Integer
            Dim previousYear, headerText6, headerText5, headerText4, headerText3, headerText2, headerText1, footerText2, footerText1, companyCode As String
            Dim recordIndex As Integer
            Dim periodText As String
            ' Holds one text line per movement that found no matching account. errorCount marks
            ' the last filled slot, and the list is shown after the grid is built. Slot 0 is not
            ' used.
            Dim messages(50000) As String

            ' From here on, any runtime error, including an index past the 500 rows of the account
            ' tables, jumps to ErrorHandler, which offers to retry the failing statement.
            On Error GoTo ErrorHandler

            ' Slots 1 to 1000 start as empty strings; the rest of the array keeps its default
            ' value.
            For recordIndex = 1 To 1000
                messages(recordIndex) = ""
            Next

            Dim sheetResult As Short
            Dim specialCount As Integer
            ' Text and background colors for balance rows that carry a level value, which are the
            ' rows filled by the roll-up further down.
            Dim highlightForeColor As Color = Color.FromArgb(10, 55, 105)
            Dim highlightBackColor As Color = Color.FromArgb(245, 245, 245)
            ' Seven columns. Column 0 holds the description, 1 and 2 the current and prior
            ' figures. Columns 3 to 6 are hidden and carry the account code, the extra field and
            ' the two formatted figures, in the order the later AddItem strings join their cells.
            grid.Cols = 7
            Dim progress As ProgressDialogs.ProgressForm
            Dim balanceRows(,) As Object
            Dim incomeRows(,) As Object
            Dim code, extraText As String
            Dim useStoredCodes, found, skipMovement As Boolean
            Dim balanceDiffCurrent, balanceDiffPrevious, resultCurrent, resultPrevious As Decimal
            Dim resultPreviousValue, resultCurrentValue, sumCCurrent, sumCPrevious, roundingCurrent, roundingPrevious As Double
            Dim sumBCurrent, sumACurrent, sumDCurrent, sumECurrent, sumBPrevious, sumAPrevious, sumDPrevious, sumEPrevious As Double
            Dim truncBCurrent, truncACurrent, truncDCurrent, truncECurrent, truncBPrevious, truncAPrevious, truncDPrevious, truncEPrevious As Double
            Dim group3Current, group3Previous, group4Current, group4Previous, group2Current, group2Previous, group1Current, group1Previous As Double
            Dim subtotal1Previous, subtotal1Current, subtotal2Current, subtotal2Previous As Double
            Dim levelIndex, levelLength As Integer
            Dim levelKey As String
            Dim levelSumCurrent, levelSumPrevious, centsCurrent, centsPrevious As Double
            Dim centsLeftCurrent, centsLeftPrevious, centsRightCurrent, centsRightPrevious As Double
            Dim missingRoundingAccount As Boolean
            Dim firstBoldRow, lastRow As Integer

            With grid
                .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(1) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(5) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(6) = DataGridViewContentAlignment.MiddleRight
                .DefaultCellStyle.Font = New Font(StringTable.GetString2(196698), 10.0F)
                .ColHidden(3) = True
                .ColHidden(4) = True
                .ColHidden(5) = True
                .ColHidden(6) = True
            End With

            ' The percent label is Int(value / Maximum * 100) passed through Str, which puts a
            ' leading space before non-negative numbers; if Maximum were 100, a value of 5 would
            ' give " 5". The same update is repeated at 5, 8, 10, 13, 15, 17 and 19, with Refresh
            ' repainting while this method holds the UI thread.
            progress = New ProgressDialogs.ProgressForm()
            progress.labeltop.Text = StringTable.GetString2(1334984)
            progress.Text = StringTable.GetString2(1335060)
            progress.ProgressBar.Value = 1
            progress.labelfondo.Text = Str(Int(progress.ProgressBar.Value / progress.ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
            progress.Show()
            progress.Refresh()

            ' Reads the first record of the company table: the company code used to find the
            ' prior-year file, two footer lines and six header lines for the grid. The area is
            ' closed at once, and the SecondCursor2 handle is overwritten later when the settings
            ' file is opened.
            Data.BatchRunner.RunUnorderedBatch("", True)
            ApolloAPI.sx_Select(Data.BatchRunner.SecondCursor2)
            ApolloAPI.sx_Go(1)
            companyCode = ApolloAPI.sx_GetString(StringTable.GetString2(79034))
            footerText1 = ApolloAPI.sx_GetString(StringTable.GetString2(308520))
            footerText2 = ApolloAPI.sx_GetString(StringTable.GetString2(308532))
            headerText1 = ApolloAPI.sx_GetString(StringTable.GetString2(308544))
            headerText2 = ApolloAPI.sx_GetString(StringTable.GetString2(308554))
            headerText3 = ApolloAPI.sx_GetString(StringTable.GetString2(308564))
            headerText4 = ApolloAPI.sx_GetString(StringTable.GetString2(308574))
            headerText5 = ApolloAPI.sx_GetString(StringTable.GetString2(308584))
            headerText6 = ApolloAPI.sx_GetString(StringTable.GetString2(308594))
            ApolloAPI.sx_Close()

            ' The prior year is ClientNote minus one, as text. "24" gives "23"; "5" gives "4",
            ' which then gains the entry 1580 prefix because it is one character long. A
            ' ClientNote of 0 yields -1, which is replaced by the entry 598860 value before the
            ' length check.
            previousYear = Trim(Str(Val(SessionState.AppState.ClientNote) - 1))
            If Val(previousYear) < 0 Then
                previousYear = StringTable.GetString2(598860)
            End If
            If Len(previousYear) < 2 Then
                previousYear = StringTable.GetString2(1580) & previousYear
            End If
            companyCode = Trim(companyCode) & StringTable.GetString2(313882)

            ' Both tables are 1-based, leave row 0 unused and hold up to 500 accounts. Columns
            ' are: 1 code, 2 description, 3 current amount, 4 prior amount, 5 level, 6 extra
            ' field, 7 print flag. Rows with a blank level are leaves that receive postings; rows
            ' with a level are totals computed later from leaves.
            ReDim balanceRows(500, 7)
            ReDim incomeRows(500, 7)
            specialCount = 0

            Data.BatchRunner.RunOrderedSetBatch("", True)
            ApolloAPI.sx_Select(Data.BatchRunner.FifthCursor2)
            recordIndex = 1
            balanceRow = 1
            ' Walks the structure table by record number from 1 until Eof, reselecting the area
            ' each time. Records whose code starts with either of two excluded characters are
            ' dropped, so balanceRow counts only the kept rows.
            Do
                ApolloAPI.sx_Select(Data.BatchRunner.FifthCursor2)
                ApolloAPI.sx_Go(recordIndex)
                If ApolloAPI.sx_Eof() <> 0 Then Exit Do
                code = ApolloAPI.sx_GetString(StringTable.GetString2(79034))
                If Mid(code, 1, 1) <> StringTable.GetString2(46) And Mid(code, 1, 1) <> StringTable.GetString2(94) Then
                    ' The stored code is padded or cut to exactly eight characters; for example
                    ' "1234" becomes "1234" followed by four spaces.
                    balanceRows(balanceRow, 1) = Mid(ApolloAPI.sx_GetString(StringTable.GetString2(79034)) & Space(8), 1, 8)
                    balanceRows(balanceRow, 2) = ApolloAPI.sx_GetString(StringTable.GetString2(254814))
                    unusedField = ApolloAPI.sx_GetString(StringTable.GetString2(254822))
                    levelValue = ApolloAPI.sx_GetString(StringTable.GetString2(254838))
                    balanceRows(balanceRow, 3) = 0
                    balanceRows(balanceRow, 4) = 0
                    balanceRows(balanceRow, 5) = levelValue
                    balanceRows(balanceRow, 6) = ApolloAPI.sx_GetString(StringTable.GetString2(256386))
                    balanceRows(balanceRow, 7) = ApolloAPI.sx_GetString(StringTable.GetString2(256406))
                    balanceRow = balanceRow + 1
                End If
                recordIndex = recordIndex + 1
            Loop
            ApolloAPI.sx_Select(Data.BatchRunner.FifthCursor2)
            ApolloAPI.sx_Close()
            balanceCount = balanceRow - 1

            progress.ProgressBar.Value = 5
            progress.labelfondo.Text = Str(Int(progress.ProgressBar.Value / progress.ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
            progress.Show()
            progress.Refresh()

            Data.BatchRunner.OpenReportTextColumnTable("", True)
            ApolloAPI.sx_Select(Data.BatchRunner.ReportTextColumnArea)
            recordIndex = 1
            incomeRow = 1
            Do
                ApolloAPI.sx_Select(Data.BatchRunner.ReportTextColumnArea)
                ApolloAPI.sx_Go(recordIndex)
                If ApolloAPI.sx_Eof() <> 0 Then Exit Do
                ' The income table keeps only structure records whose code starts with the entry
                ' 396 marker. The code is padded to ten characters, and characters 2 to 9 are
                ' stored without the marker; for example, the marker followed by "7001" is stored
                ' as "7001" plus four spaces.
                code = Mid(ApolloAPI.sx_GetString(StringTable.GetString2(79034)) & Space(8), 1, 10)
                If Mid(code, 1, 1) = StringTable.GetString2(396) Then
                    trimmedCode = Mid(code & Space(8), 2, 8)
                    incomeRows(incomeRow, 1) = trimmedCode
                    incomeRows(incomeRow, 2) = ApolloAPI.sx_GetString(StringTable.GetString2(254814))
                    unusedField = ApolloAPI.sx_GetString(StringTable.GetString2(254822))
                    levelValue = ApolloAPI.sx_GetString(StringTable.GetString2(254838))
                    incomeRows(incomeRow, 3) = 0
                    incomeRows(incomeRow, 4) = 0
                    incomeRows(incomeRow, 5) = levelValue
                    incomeRows(incomeRow, 6) = ApolloAPI.sx_GetString(StringTable.GetString2(256386))
                    incomeRows(incomeRow, 7) = ApolloAPI.sx_GetString(StringTable.GetString2(256406))
                    incomeRow = incomeRow + 1
                End If
                recordIndex = recordIndex + 1
            Loop
            ApolloAPI.sx_Select(Data.BatchRunner.ReportTextColumnArea)
            ApolloAPI.sx_Close()
            incomeCount = incomeRow - 1

            progress.ProgressBar.Value = 8
            progress.labelfondo.Text = Str(Int(progress.ProgressBar.Value / progress.ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
            progress.Show()
            progress.Refresh()

            ' canProceed gates the prior-year pass and drops to 0 only when the prior-year
            ' movement file cannot be found.
            canProceed = 1
            ' A prior year of 15 or lower gives a critical message box, but processing carries on.
            ' A blank previousYear also has Val 0 and is excluded from the message by the Trim
            ' test.
            If Val(previousYear) <= 15 Then
                If Trim(previousYear) <> "" Then
                    QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1335110) & previousYear & StringTable.GetString2(1335360), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                End If
            End If
            ' When previousYear differs from the entry 45662 value and the company code is
            ' non-empty, the prior-year file is located from the client path parts, company code
            ' and year, and copied to targetPath. Otherwise the secondary movement table is
            ' emptied with sx_Zap before the prior pass opens it again.
            If previousYear <> StringTable.GetString2(45662) And Len(companyCode) <> 0 Then
                sourcePath = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & Trim(companyCode) & SessionState.AppState.ButtonSortText & previousYear & StringTable.GetString2(90252)
                targetPath = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ButtonCalculateText & SessionState.AppState.ClientNote & StringTable.GetString2(90252)
                ' If the prior-year file is missing, the user is told and the prior pass is
                ' skipped, so column 4 of both tables stays at zero.
                If Dir(sourcePath, FileAttribute.Normal) = "" Then
                    QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1155642), MsgBoxStyle.Information, StringTable.GetString2(1720))
                    canProceed = 0
                Else
                    FileUtilities.FileReplacer.ReplaceFile(sourcePath, targetPath, StringTable.GetString2(70))
                End If
            Else
                Data.BatchRunner.RunSecondaryOrderPass(StringTable.GetString2(70), True)
                ApolloAPI.sx_Select(Data.BatchRunner.SecondaryPageCursor)
                ApolloAPI.sx_Zap()
                ApolloAPI.sx_Close()
            End If

            progress.ProgressBar.Value = 10
            progress.labelfondo.Text = Str(Int(progress.ProgressBar.Value / progress.ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
            progress.Show()
            progress.Refresh()

            'Prior-year movements go into column 4
            If canProceed = 1 Then
                ' useStoredCodes decides whether prior movements keep their stored second code
                ' pair or go through ResolveCodePair. It becomes True only when the prior year's
                ' settings file exists and the field on its third record equals the entry 695160
                ' text. For whole-number years, years from 16 up skip this check, and the
                ' ClientNote test below sends their movements the stored-code way anyway.
                useStoredCodes = False
                If Val(previousYear) < 16 Then
                    settingsPath = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ReportSourceText & previousYear & StringTable.GetString2(177556)
                    If Dir(settingsPath, FileAttribute.Normal) <> "" Then
                        Data.BatchRunner.SecondCursor2 = CShort(Data.BatchRunner.TryOpenUniqueFile(settingsPath, "", StringTable.GetString2(396)))
                        ApolloAPI.sx_Go(3)
                        If Not ApolloAPI.sx_Eof() Then
                            settingValue = ApolloAPI.sx_GetString(StringTable.GetString2(425266)).Trim()
                            If settingValue = StringTable.GetString2(695160) Then
                                useStoredCodes = True
                            End If
                        End If
                        ApolloAPI.sx_Close()
                    End If
                End If
                Data.BatchRunner.RunOrderedCapture("", True)
                ' errorCount is reset here and keeps growing through the current-year pass, so the
                ' final list combines unmatched movements from both periods.
                errorCount = 0
                Data.BatchRunner.RunSecondaryOrderPass(StringTable.GetString2(70), True)
                ApolloAPI.sx_Select(Data.BatchRunner.SecondaryPageCursor)
                ApolloAPI.sx_GoTop()
                ' Each movement is read, posted into column 4 of at most one table row, and the
                ' cursor advanced with sx_Skip. The secondary area is reselected at the top and
                ' bottom of the loop because the account-kind lookup inside switches to
                ' PrimaryPosition.
                Do While Not ApolloAPI.sx_Eof()
                    ApolloAPI.sx_Select(Data.BatchRunner.SecondaryPageCursor)
                    movementCode = ApolloAPI.sx_GetString(StringTable.GetString2(127532))
                    description = ApolloAPI.sx_GetString(StringTable.GetString2(44606))
                    debitAmount = ApolloAPI.sx_GetDouble(StringTable.GetString2(127574))
                    creditAmount = ApolloAPI.sx_GetDouble(StringTable.GetString2(127584))
                    debitCode = ApolloAPI.sx_GetString(StringTable.GetString2(131136))
                    creditCode = ApolloAPI.sx_GetString(StringTable.GetString2(131148))
                    debitCode2 = ApolloAPI.sx_GetString(StringTable.GetString2(254324))
                    creditCode2 = ApolloAPI.sx_GetString(StringTable.GetString2(254346))
                    ' amount is the net size of the movement; debit 500 and credit 200 give 300.
                    ' Its sign is set later from the posting side and the account code.
                    amount = Math.Abs(debitAmount - creditAmount)
                    skipMovement = False
                    ' Up to year 16 without stored codes, ResolveCodePair receives the movement
                    ' code and both code pairs. Otherwise the stored second pair is used after
                    ' dropping a leading entry 396 marker, the same marker that identifies income
                    ' accounts in the structure table.
                    If Val(SessionState.AppState.ClientNote) <= 16 And Not useStoredCodes Then
                        ResolveCodePair(movementCode, debitCode, creditCode, debitCode2, creditCode2)
                    Else
                        If Mid(debitCode2, 1, 1) = StringTable.GetString2(396) Then
                            debitCode2 = Mid(debitCode2, 2, 8)
                        End If
                        If Mid(creditCode2, 1, 1) = StringTable.GetString2(396) Then
                            creditCode2 = Mid(creditCode2, 2, 8)
                        End If
                    End If
                    ' After this step the first and second code pairs hold the same eight
                    ' characters, so the balance and income branches below see identical codes
                    ' whichever variable they read.
                    debitCode = Mid(debitCode2, 1, 8)
                    creditCode = Mid(creditCode2, 1, 8)
                    debitCode2 = Mid(debitCode2, 1, 8)
                    creditCode2 = Mid(creditCode2, 1, 8)
                    ' Movements with zero on both sides are ignored. Movements that net to zero
                    ' pass this test but are stopped by the nonzero check further in.
                    If debitAmount <> 0 Or creditAmount <> 0 Then
                        ' Movements whose code begins with the entry 45954 character are counted
                        ' in specialCount, which later turns on an extra balance section. Of
                        ' these, the ones with credit above debit are not posted.
                        If Mid(movementCode, 1, 1) = StringTable.GetString2(45954) Then
                            specialCount = specialCount + 1
                            If debitAmount < creditAmount Then
                                skipMovement = True
                            End If
                        End If
                        ' Movements whose code starts with the entry 46104 character are left out
                        ' of both tables.
                        If Mid(movementCode, 1, 1) <> StringTable.GetString2(46104) And Not skipMovement Then
                            If debitAmount - creditAmount <> 0 Then
                                ApolloAPI.sx_Select(Data.BatchRunner.PrimaryPosition)
                                ' The account kind is read from PrimaryPosition at the record
                                ' number given by the first character of the movement code; a code
                                ' starting with "3" reads record 3. Two kind values route to the
                                ' balance table and a third to the income table. Other kinds post
                                ' nothing and raise no message.
                                ApolloAPI.sx_Go(CInt(Val(Mid(movementCode, 1, 1))))
                                accountKind = ApolloAPI.sx_GetString(StringTable.GetString2(254872))
                                If accountKind = StringTable.GetString2(94) Or accountKind = StringTable.GetString2(366) Then
                                    found = False
                                    ' The posting side is the larger one: debit above credit uses
                                    ' the debit code, otherwise the credit code. The amount is
                                    ' made negative when the code on that side starts with the
                                    ' listed one- or two-character prefix, so a 300 debit to such
                                    ' a code is stored as -300.
                                    If debitAmount > creditAmount Then
                                        matchedAccount = debitCode2
                                        If Mid(matchedAccount, 1, 1) = StringTable.GetString2(64) Or Mid(matchedAccount, 1, 2) = StringTable.GetString2(1176628) Then
                                            amount = -amount
                                        End If
                                    Else
                                        matchedAccount = creditCode2
                                        If Mid(matchedAccount, 1, 1) = StringTable.GetString2(58) Or Mid(matchedAccount, 1, 2) = StringTable.GetString2(1176636) Then
                                            amount = -amount
                                        End If
                                    End If
                                    ' Linear search for the first leaf row whose code equals the
                                    ' target. Assigning balanceCount to the loop variable makes
                                    ' Next end the loop after the match. Amounts are rounded to
                                    ' two places before they are added.
                                    For recordIndex = 1 To balanceCount
                                        If matchedAccount = balanceRows(recordIndex, 1) And matchedAccount <> "" And Trim(balanceRows(recordIndex, 5)) = "" Then
                                            balanceRows(recordIndex, 4) = balanceRows(recordIndex, 4) + Math.Round(amount, 2)
                                            recordIndex = balanceCount
                                            found = True
                                        End If
                                    Next
                                    ' An unmatched movement is recorded only when IsStateAllowed
                                    ' returns True; otherwise it is dropped without notice. The
                                    ' message names the prior year, the movement code and its
                                    ' description.
                                    If Not found And AmountTools.AppHelpers.IsStateAllowed() Then
                                        errorCount = errorCount + 1
                                        messages(errorCount) = StringTable.GetString2(1335414) & previousYear & StringTable.GetString2(1155884) & movementCode & StringTable.GetString2(106850) & description
                                    End If
                                End If
                                ' Income postings use other prefix tests. On the debit side, two
                                ' two-character prefixes or one six-character code flip the sign,
                                ' unless the six-character code equals entry 1176794. On the
                                ' credit side, two prefixes or either of two six-character codes
                                ' flip it.
                                If accountKind = StringTable.GetString2(70) Then
                                    found = False
                                    If debitAmount > creditAmount Then
                                        matchedAccount = debitCode
                                        accountPrefix = Mid(matchedAccount, 1, 2)
                                        If accountPrefix = StringTable.GetString2(1176746) Or accountPrefix = StringTable.GetString2(1176754) Or Mid(matchedAccount, 1, 6) = StringTable.GetString2(1176762) Then
                                            If Mid(matchedAccount, 1, 6) <> StringTable.GetString2(1176794) Then
                                                amount = -amount
                                            End If
                                        End If
                                    Else
                                        matchedAccount = creditCode
                                        accountPrefix = Mid(matchedAccount, 1, 2)
                                        If accountPrefix = StringTable.GetString2(1176818) Or Mid(matchedAccount, 1, 6) = StringTable.GetString2(1176794) Or Mid(matchedAccount, 1, 6) = StringTable.GetString2(1176834) Or accountPrefix = StringTable.GetString2(1176810) Then
                                            amount = -amount
                                        End If
                                    End If
                                    ' This seven-character test runs after the side test, so a
                                    ' code that matched both is flipped twice and keeps its
                                    ' original sign.
                                    If Mid(matchedAccount, 1, 7) = StringTable.GetString2(1333882) Then
                                        amount = -amount
                                    End If
                                    For recordIndex = 1 To incomeCount
                                        If matchedAccount = incomeRows(recordIndex, 1) And matchedAccount <> "" And Trim(incomeRows(recordIndex, 5)) = "" Then
                                            incomeRows(recordIndex, 4) = incomeRows(recordIndex, 4) + Math.Round(amount, 2)
                                            recordIndex = incomeCount
                                            found = True
                                        End If
                                    Next
                                    If Not found And AmountTools.AppHelpers.IsStateAllowed() Then
                                        errorCount = errorCount + 1
                                        messages(errorCount) = StringTable.GetString2(1333776) & previousYear & StringTable.GetString2(1155884) & movementCode & StringTable.GetString2(106850) & description
                                    End If
                                End If
                            End If
                        End If
                    End If
                    ApolloAPI.sx_Select(Data.BatchRunner.SecondaryPageCursor)
                    ApolloAPI.sx_Skip(1)
                Loop
                ApolloAPI.sx_Select(Data.BatchRunner.SecondaryPageCursor)
                ApolloAPI.sx_Close()
                ApolloAPI.sx_Select(Data.BatchRunner.PrimaryPosition)
                ApolloAPI.sx_Close()
            End If

            ' Provisional return value, replaced by the period text once BuildBalanceSheet has
            ' run.
            BuildReport = StringTable.GetString2(1580)
            sheetResult = 0
            ' The progress window is hidden while BuildBalanceSheet runs with sheetResult and the
            ' period text. A sheetResult of 3 closes the open tables and the progress window, then
            ' returns the entry 8578 string without adding anything to the grid. The three
            ' branches differ only in the period text and the third argument they pass.
            If IsDate(reportDate) Then
                periodText = reportDate
                progress.Hide()
                ProcessRunner.BalanceReports5.BuildBalanceSheet(sheetResult, periodText, "", False, False, True, False)
                progress.Show()
                If sheetResult = 3 Then
                    ApolloAPI.sx_CloseAll()
                    progress.Close()
                    BuildReport = StringTable.GetString2(8578)
                    Exit Function
                End If
            Else
                If reportDate = StringTable.GetString2(1160272) Then
                    periodText = SessionState.AppState.CurrentDateTimeText
                    progress.Hide()
                    ProcessRunner.BalanceReports5.BuildBalanceSheet(sheetResult, periodText, StringTable.GetString2(480), False, False, True, False)
                    progress.Show()
                    If sheetResult = 3 Then
                        ApolloAPI.sx_CloseAll()
                        progress.Close()
                        BuildReport = StringTable.GetString2(8578)
                        Exit Function
                    End If
                Else
                    ' With neither a date nor the entry 1160272 value, ten spaces are passed as
                    ' the period.
                    periodText = Space(10)
                    progress.Hide()
                    ProcessRunner.BalanceReports5.BuildBalanceSheet(sheetResult, periodText, StringTable.GetString2(52), False, False, True, False)
                    progress.Show()
                    If sheetResult = 3 Then
                        ApolloAPI.sx_CloseAll()
                        progress.Close()
                        BuildReport = StringTable.GetString2(8578)
                        Exit Function
                    End If
                End If
            End If

            ' printMode is 2 on a first run and 99 otherwise. Modes 0 and 99 select whole-unit
            ' figures built with Fix, plus the rounding corrections below; any other mode keeps
            ' full two-decimal amounts. The mode is also passed to FormatFixedDouble.
            If SessionState.AppState.IsFirstRun Then
                printMode = 2
            Else
                printMode = 99
            End If
            ' The period text, as it stands after BuildBalanceSheet, becomes both the heading date
            ' and the return value.
            selectedDate = periodText
            BuildReport = selectedDate

            progress.ProgressBar.Value = 13
            progress.labelfondo.Text = Str(Int(progress.ProgressBar.Value / progress.ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
            progress.Show()
            progress.Refresh()

            'Current-year movements go into column 3
            Data.BatchRunner.RunOrderedCapture("", True)
            Data.BatchRunner.RunSecondaryOrderPass("", True)
            ApolloAPI.sx_Select(Data.BatchRunner.SecondaryPageCursor)
            ApolloAPI.sx_GoTop()
            Do While Not ApolloAPI.sx_Eof()
                ApolloAPI.sx_Select(Data.BatchRunner.SecondaryPageCursor)
                movementCode = ApolloAPI.sx_GetString(StringTable.GetString2(127532))
                description = ApolloAPI.sx_GetString(StringTable.GetString2(44606))
                debitAmount = ApolloAPI.sx_GetDouble(StringTable.GetString2(127574))
                creditAmount = ApolloAPI.sx_GetDouble(StringTable.GetString2(127584))
                debitCode = Mid(ApolloAPI.sx_GetString(StringTable.GetString2(131136)), 1, 8)
                creditCode = Mid(ApolloAPI.sx_GetString(StringTable.GetString2(131148)), 1, 8)
                debitCode2 = Mid(ApolloAPI.sx_GetString(StringTable.GetString2(254324)), 1, 9)
                creditCode2 = Mid(ApolloAPI.sx_GetString(StringTable.GetString2(254346)), 1, 9)
                If Mid(debitCode2, 1, 1) = StringTable.GetString2(396) Then
                    debitCode2 = Mid(debitCode2, 2, 8)
                End If
                If Mid(creditCode2, 1, 1) = StringTable.GetString2(396) Then
                    creditCode2 = Mid(creditCode2, 2, 8)
                End If
                debitCode2 = Mid(debitCode2, 1, 8)
                creditCode2 = Mid(creditCode2, 1, 8)
                debitCode = debitCode2
                creditCode = creditCode2
                skipMovement = False
                amount = Math.Abs(debitAmount - creditAmount)
                If debitAmount <> 0 Or creditAmount <> 0 Then
                    If Mid(movementCode, 1, 1) = StringTable.GetString2(45954) Then
                        specialCount = specialCount + 1
                        If debitAmount < creditAmount Then
                            skipMovement = True
                        End If
                    End If
                    If Mid(movementCode, 1, 1) <> StringTable.GetString2(46104) And Not skipMovement Then
                        If debitAmount - creditAmount <> 0 Then
                            ApolloAPI.sx_Select(Data.BatchRunner.PrimaryPosition)
                            ApolloAPI.sx_Go(CInt(Val(Mid(movementCode, 1, 1))))
                            accountKind = ApolloAPI.sx_GetString(StringTable.GetString2(254872))
                            If accountKind = StringTable.GetString2(94) Or accountKind = StringTable.GetString2(366) Then
                                found = False
                                If debitAmount > creditAmount Then
                                    matchedAccount = debitCode2
                                    If Mid(matchedAccount, 1, 1) = StringTable.GetString2(64) Or Mid(matchedAccount, 1, 2) = StringTable.GetString2(1176628) Then
                                        amount = -1 * amount
                                    End If
                                Else
                                    matchedAccount = creditCode2
                                    If Mid(matchedAccount, 1, 1) = StringTable.GetString2(58) Or Mid(matchedAccount, 1, 2) = StringTable.GetString2(1176636) Then
                                        amount = -1 * amount
                                    End If
                                End If
                                For recordIndex = 1 To balanceCount
                                    ' The stored code is sliced to eight characters before
                                    ' comparing; stored codes are already eight wide, so this
                                    ' tests the same value as the prior pass.
                                    If matchedAccount = Mid(balanceRows(recordIndex, 1), 1, 8) And matchedAccount <> "" And Trim(balanceRows(recordIndex, 5)) = "" Then
                                        balanceRows(recordIndex, 3) = balanceRows(recordIndex, 3) + Math.Round(amount, 2)
                                        recordIndex = balanceCount
                                        found = True
                                    End If
                                Next
                                If Not found And AmountTools.AppHelpers.IsStateAllowed() Then
                                    errorCount = errorCount + 1
                                    ' Unmatched balance movements in this pass carry the current
                                    ' year from ClientNote in their message.
                                    messages(errorCount) = StringTable.GetString2(1333776) & SessionState.AppState.ClientNote & StringTable.GetString2(1155884) & movementCode & StringTable.GetString2(106850) & description
                                End If
                            End If
                            If accountKind = StringTable.GetString2(70) Then
                                found = False
                                If debitAmount > creditAmount Then
                                    matchedAccount = debitCode
                                    accountPrefix = Mid(matchedAccount, 1, 2)
                                    If accountPrefix = StringTable.GetString2(1176746) Or accountPrefix = StringTable.GetString2(1176754) Or Mid(matchedAccount, 1, 6) = StringTable.GetString2(1176762) Then
                                        If Mid(matchedAccount, 1, 6) <> StringTable.GetString2(1176794) Then
                                            amount = -amount
                                        End If
                                    End If
                                Else
                                    matchedAccount = creditCode
                                    accountPrefix = Mid(matchedAccount, 1, 2)
                                    If accountPrefix = StringTable.GetString2(1176818) Or Mid(matchedAccount, 1, 6) = StringTable.GetString2(1176794) Or Mid(matchedAccount, 1, 6) = StringTable.GetString2(1176834) Or accountPrefix = StringTable.GetString2(1176810) Then
                                        amount = -amount
                                    End If
                                End If
                                If Mid(matchedAccount, 1, 7) = StringTable.GetString2(1333882) Then
                                    amount = -amount
                                End If
                                For recordIndex = 1 To incomeCount
                                    If matchedAccount = incomeRows(recordIndex, 1) And matchedAccount <> "" And Trim(incomeRows(recordIndex, 5)) = "" Then
                                        incomeRows(recordIndex, 3) = incomeRows(recordIndex, 3) + Math.Round(amount, 2)
                                        recordIndex = incomeCount
                                        found = True
                                    End If
                                Next
                                If Not found And AmountTools.AppHelpers.IsStateAllowed() Then
                                    errorCount = errorCount + 1
                                    messages(errorCount) = StringTable.GetString2(1335526) & SessionState.AppState.ClientNote & StringTable.GetString2(1158858) & movementCode & StringTable.GetString2(106850) & description
                                End If
                            End If
                        End If
                    End If
                End If
                ApolloAPI.sx_Select(Data.BatchRunner.SecondaryPageCursor)
                ApolloAPI.sx_Skip(1)
            Loop
            ApolloAPI.sx_Select(Data.BatchRunner.SecondaryPageCursor)
            ApolloAPI.sx_Close()
            ApolloAPI.sx_Select(Data.BatchRunner.PrimaryPosition)
            ApolloAPI.sx_Close()

            progress.ProgressBar.Value = 15
            progress.labelfondo.Text = Str(Int(progress.ProgressBar.Value / progress.ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
            progress.Show()
            progress.Refresh()

            balanceDiffCurrent = 0
            balanceDiffPrevious = 0
            resultCurrent = 0
            resultPrevious = 0
            leftCurrent = 0
            leftPrevious = 0
            rightCurrent = 0
            rightPrevious = 0
            sideFlag = StringTable.GetString2(480)
            ' Totals both sides of the balance for both periods. Rows starting with the entry 58
            ' character add positive amounts to the left total and negative amounts, made
            ' positive, to the right. Rows starting with entry 64 do the reverse. sideFlag records
            ' the side of the last negative current amount seen.
            For innerIndex = 1 To balanceCount
                If Mid(balanceRows(innerIndex, 1), 1, 1) = StringTable.GetString2(58) Then
                    If balanceRows(innerIndex, 3) < 0 Then
                        rightCurrent = rightCurrent + Math.Abs(balanceRows(innerIndex, 3))
                        sideFlag = StringTable.GetString2(46)
                    Else
                        leftCurrent = leftCurrent + balanceRows(innerIndex, 3)
                    End If
                    If balanceRows(innerIndex, 4) < 0 Then
                        rightPrevious = rightPrevious + Math.Abs(balanceRows(innerIndex, 4))
                    Else
                        leftPrevious = leftPrevious + balanceRows(innerIndex, 4)
                    End If
                End If
                If Mid(balanceRows(innerIndex, 1), 1, 1) = StringTable.GetString2(64) Then
                    If balanceRows(innerIndex, 3) < 0 Then
                        leftCurrent = leftCurrent + Math.Abs(balanceRows(innerIndex, 3))
                        sideFlag = StringTable.GetString2(94)
                    Else
                        rightCurrent = rightCurrent + balanceRows(innerIndex, 3)
                    End If
                    If balanceRows(innerIndex, 4) < 0 Then
                        leftPrevious = leftPrevious + Math.Abs(balanceRows(innerIndex, 4))
                    Else
                        rightPrevious = rightPrevious + balanceRows(innerIndex, 4)
                    End If
                End If
            Next
            ' The imbalance is rounded to cents; left 1000.50 and right 900.25 give 100.25. It is
            ' added, whatever its sign, to the row whose eight-character code equals entry
            ' 1240544. The current value is later compared with the income result to choose the
            ' footer.
            balanceDiffCurrent = Math.Round(leftCurrent - rightCurrent, 2)
            balanceDiffPrevious = Math.Round(leftPrevious - rightPrevious, 2)
            For innerIndex = 1 To balanceCount
                If Not (balanceDiffCurrent < 0) Then
                    If Mid(balanceRows(innerIndex, 1), 1, 8) = StringTable.GetString2(1240544) Then
                        balanceRows(innerIndex, 3) = balanceRows(innerIndex, 3) + balanceDiffCurrent
                    End If
                Else
                    If Mid(balanceRows(innerIndex, 1), 1, 8) = StringTable.GetString2(1240544) Then
                        balanceRows(innerIndex, 3) = balanceRows(innerIndex, 3) + balanceDiffCurrent
                    End If
                End If
                If Not (balanceDiffPrevious < 0) Then
                    If Mid(balanceRows(innerIndex, 1), 1, 8) = StringTable.GetString2(1240544) Then
                        balanceRows(innerIndex, 4) = balanceRows(innerIndex, 4) + balanceDiffPrevious
                    End If
                Else
                    If Mid(balanceRows(innerIndex, 1), 1, 8) = StringTable.GetString2(1240544) Then
                        balanceRows(innerIndex, 4) = balanceRows(innerIndex, 4) + balanceDiffPrevious
                    End If
                End If
            Next
            roundedLeft = Math.Round(leftCurrent, 2)
            roundedRight = Math.Round(rightCurrent, 2)

            roundingCurrent = 0
            roundingPrevious = 0
            resultCurrentValue = 0
            resultPreviousValue = 0
            sumACurrent = 0
            sumAPrevious = 0
            sumBCurrent = 0
            sumBPrevious = 0
            sumCCurrent = 0
            sumCPrevious = 0
            sumDCurrent = 0
            sumDPrevious = 0
            sumECurrent = 0
            sumEPrevious = 0
            truncACurrent = 0
            truncAPrevious = 0
            truncBCurrent = 0
            truncBPrevious = 0
            truncCCurrent = 0
            truncCPrevious = 0
            truncDCurrent = 0
            truncDPrevious = 0
            truncECurrent = 0
            truncEPrevious = 0
            group3Current = 0
            group3Previous = 0
            group2Current = 0
            group2Previous = 0
            group4Current = 0
            group4Previous = 0
            group1Current = 0
            group1Previous = 0
            ' Groups A (prefix entry 1176746) and B (prefix entry 1176818) sum leaf income rows
            ' per period, both exactly and with Fix, which drops cents toward zero. Rows of 100.60
            ' and 200.70 give 301.30 and 300.
            For rowIndex = 1 To incomeCount
                codePrefix = Mid(incomeRows(rowIndex, 1), 1, 2)
                If Trim(incomeRows(rowIndex, 5)) = "" Then
                    If codePrefix = StringTable.GetString2(1176746) Then
                        sumACurrent = sumACurrent + incomeRows(rowIndex, 3)
                        sumAPrevious = sumAPrevious + incomeRows(rowIndex, 4)
                        truncACurrent = truncACurrent + Fix(incomeRows(rowIndex, 3))
                        truncAPrevious = truncAPrevious + Fix(incomeRows(rowIndex, 4))
                    End If
                    If codePrefix = StringTable.GetString2(1176818) Then
                        sumBCurrent = sumBCurrent + incomeRows(rowIndex, 3)
                        sumBPrevious = sumBPrevious + incomeRows(rowIndex, 4)
                        truncBCurrent = truncBCurrent + Fix(incomeRows(rowIndex, 3))
                        truncBPrevious = truncBPrevious + Fix(incomeRows(rowIndex, 4))
                    End If
                End If
            Next
            ' Groups 1 to 4 sum leaf rows whose trimmed code equals one of a fixed set of codes. C
            ' sums rows by a two-character prefix. D and E sum rows by prefix, but rows with one
            ' particular six-character code are subtracted instead of added.
            For accountIndex = 1 To incomeCount
                If Trim(incomeRows(accountIndex, 5)) = "" Then
                    If Trim(incomeRows(accountIndex, 1)) = StringTable.GetString2(1233684) Or Trim(incomeRows(accountIndex, 1)) = StringTable.GetString2(1233728) Then
                        group1Current = group1Current + incomeRows(accountIndex, 3)
                        group1Previous = group1Previous + incomeRows(accountIndex, 4)
                    End If
                    If Trim(incomeRows(accountIndex, 1)) = StringTable.GetString2(1335634) Or Trim(incomeRows(accountIndex, 1)) = StringTable.GetString2(1247192) Or Trim(incomeRows(accountIndex, 1)) = StringTable.GetString2(1247212) Then
                        group2Current = group2Current + incomeRows(accountIndex, 3)
                        group2Previous = group2Previous + incomeRows(accountIndex, 4)
                    End If
                    If Trim(incomeRows(accountIndex, 1)) = StringTable.GetString2(1335654) Or Trim(incomeRows(accountIndex, 1)) = StringTable.GetString2(1247232) Or Trim(incomeRows(accountIndex, 1)) = StringTable.GetString2(1247252) Then
                        group3Current = group3Current + incomeRows(accountIndex, 3)
                        group3Previous = group3Previous + incomeRows(accountIndex, 4)
                    End If
                    If Trim(incomeRows(accountIndex, 1)) = StringTable.GetString2(1235248) Or Trim(incomeRows(accountIndex, 1)) = StringTable.GetString2(1235292) Then
                        group4Current = group4Current + incomeRows(accountIndex, 3)
                        group4Previous = group4Previous + incomeRows(accountIndex, 4)
                    End If
                    If Mid(incomeRows(accountIndex, 1), 1, 2) = StringTable.GetString2(1176810) Then
                        sumCCurrent = sumCCurrent + incomeRows(accountIndex, 3)
                        sumCPrevious = sumCPrevious + incomeRows(accountIndex, 4)
                        truncCCurrent = truncCCurrent + Fix(incomeRows(accountIndex, 3))
                        truncCPrevious = truncCPrevious + Fix(incomeRows(accountIndex, 4))
                    End If
                    If Mid(incomeRows(accountIndex, 1), 1, 2) = StringTable.GetString2(1176754) Then
                        ' A D row is subtracted only when its six-character code equals entry
                        ' 1176794 and its seven-character code is not entry 1333882; in any other
                        ' case it is added.
                        If Mid(incomeRows(accountIndex, 1), 1, 6) <> StringTable.GetString2(1176794) Or Mid(incomeRows(accountIndex, 1), 1, 7) = StringTable.GetString2(1333882) Then
                            sumDCurrent = sumDCurrent + incomeRows(accountIndex, 3)
                            sumDPrevious = sumDPrevious + incomeRows(accountIndex, 4)
                            truncDCurrent = truncDCurrent + Fix(incomeRows(accountIndex, 3))
                            truncDPrevious = truncDPrevious + Fix(incomeRows(accountIndex, 4))
                        Else
                            sumDCurrent = sumDCurrent - incomeRows(accountIndex, 3)
                            sumDPrevious = sumDPrevious - incomeRows(accountIndex, 4)
                            truncDCurrent = truncDCurrent - Fix(incomeRows(accountIndex, 3))
                            truncDPrevious = truncDPrevious - Fix(incomeRows(accountIndex, 4))
                        End If
                    End If
                    If Mid(incomeRows(accountIndex, 1), 1, 2) = StringTable.GetString2(1176976) Then
                        If Mid(incomeRows(accountIndex, 1), 1, 6) <> StringTable.GetString2(1176834) Then
                            sumECurrent = sumECurrent + incomeRows(accountIndex, 3)
                            sumEPrevious = sumEPrevious + incomeRows(accountIndex, 4)
                            truncECurrent = truncECurrent + Fix(incomeRows(accountIndex, 3))
                            truncEPrevious = truncEPrevious + Fix(incomeRows(accountIndex, 4))
                        Else
                            sumECurrent = sumECurrent - incomeRows(accountIndex, 3)
                            sumEPrevious = sumEPrevious - incomeRows(accountIndex, 4)
                            truncECurrent = truncECurrent - Fix(incomeRows(accountIndex, 3))
                            truncEPrevious = truncEPrevious - Fix(incomeRows(accountIndex, 4))
                        End If
                    End If
                End If
            Next
            ' The period result is A + D + E − B − C, rounded to cents. It is also kept as a
            ' Decimal for the footer comparison and for posting into the result row.
            resultCurrentValue = Math.Round(sumACurrent + sumDCurrent + sumECurrent - sumBCurrent - sumCCurrent, 2)
            resultPreviousValue = Math.Round(sumAPrevious + sumDPrevious + sumEPrevious - sumBPrevious - sumCPrevious, 2)
            resultCurrent = CDec(resultCurrentValue)
            resultPrevious = CDec(resultPreviousValue)
            truncResultCurrent = truncACurrent + truncDCurrent + truncECurrent - truncBCurrent - truncCCurrent
            truncResultPrevious = truncAPrevious + truncDPrevious + truncEPrevious - truncBPrevious - truncCPrevious
            ' rounding is the whole-unit gap between truncating the total and truncating each row.
            ' With only A rows of 100.60 and 200.70, Fix(301.30) − 300 = 1, which is later booked
            ' to the rounding rows.
            roundingCurrent = Fix(resultCurrentValue) - truncResultCurrent
            roundingPrevious = Fix(resultPreviousValue) - truncResultPrevious
            ' In whole-unit modes the two subtotals, and the D and E totals, are replaced by their
            ' truncated forms; other modes keep full sums. Subtotal 1 is A − B and subtotal 2 is A
            ' + D + E − B.
            If printMode = 0 Or printMode = 99 Then
                subtotal1Current = truncACurrent - truncBCurrent
                subtotal1Previous = truncAPrevious - truncBPrevious
                subtotal2Current = truncACurrent + truncDCurrent + truncECurrent - truncBCurrent
                subtotal2Previous = truncAPrevious + truncDPrevious + truncEPrevious - truncBPrevious
                sumDCurrent = truncDCurrent
                sumDPrevious = truncDPrevious
                sumECurrent = truncECurrent
                sumEPrevious = truncEPrevious
            Else
                subtotal1Current = sumACurrent - sumBCurrent
                subtotal1Previous = sumAPrevious - sumBPrevious
                subtotal2Current = sumACurrent + sumDCurrent + sumECurrent - sumBCurrent
                subtotal2Previous = sumAPrevious + sumDPrevious + sumEPrevious - sumBPrevious
            End If
            ' Fills the fixed total rows of the income table by eight-character code. The result
            ' row adds the period result to whatever was posted there; the subtotal, D, E and
            ' group rows are overwritten.
            For rowIndex = 1 To incomeCount
                code = Mid(incomeRows(rowIndex, 1), 1, 8)
                If code = StringTable.GetString2(1177000) Then
                    incomeRows(rowIndex, 3) = incomeRows(rowIndex, 3) + resultCurrent
                    incomeRows(rowIndex, 4) = incomeRows(rowIndex, 4) + resultPrevious
                End If
                If code = StringTable.GetString2(1177020) Then
                    incomeRows(rowIndex, 3) = subtotal1Current
                    incomeRows(rowIndex, 4) = subtotal1Previous
                End If
                If code = StringTable.GetString2(1177040) Then
                    incomeRows(rowIndex, 3) = subtotal2Current
                    incomeRows(rowIndex, 4) = subtotal2Previous
                End If
                If code = StringTable.GetString2(1170256) Then
                    incomeRows(rowIndex, 3) = sumDCurrent
                    incomeRows(rowIndex, 4) = sumDPrevious
                End If
                If code = StringTable.GetString2(1177060) Then
                    incomeRows(rowIndex, 3) = sumECurrent
                    incomeRows(rowIndex, 4) = sumEPrevious
                End If
                If code = StringTable.GetString2(1240964) Or code = StringTable.GetString2(1335674) Then
                    incomeRows(rowIndex, 3) = group1Current
                    incomeRows(rowIndex, 4) = group1Previous
                End If
                If code = StringTable.GetString2(1241296) Or code = StringTable.GetString2(1335694) Then
                    incomeRows(rowIndex, 3) = group2Current
                    incomeRows(rowIndex, 4) = group2Previous
                End If
                If code = StringTable.GetString2(1241436) Or code = StringTable.GetString2(1335714) Then
                    incomeRows(rowIndex, 3) = group3Current
                    incomeRows(rowIndex, 4) = group3Previous
                End If
                If code = StringTable.GetString2(1241960) Or code = StringTable.GetString2(1335734) Then
                    incomeRows(rowIndex, 3) = group4Current
                    incomeRows(rowIndex, 4) = group4Previous
                End If
            Next

            ' In whole-unit modes, balance leaf rows with a non-blank extra field contribute their
            ' cents (value minus Fix of value) to a per-side total. The difference between the
            ' whole parts of the two totals is booked to the first row whose code equals entry
            ' 1239840, in both columns.
            If printMode = 0 Or printMode = 99 Then
                centsLeftCurrent = 0
                centsLeftPrevious = 0
                centsRightCurrent = 0
                centsRightPrevious = 0
                spare1 = 0
                spare2 = 0
                spare3 = 0
                spare4 = 0
                For levelIndex = 1 To balanceCount
                    levelCheck = Trim(balanceRows(levelIndex, 5))
                    code = Trim(balanceRows(levelIndex, 6))
                    centsCurrent = 0
                    centsPrevious = 0
                    If levelCheck = "" And code <> "" Then
                        centsCurrent = balanceRows(levelIndex, 3) - Fix(balanceRows(levelIndex, 3))
                        centsPrevious = balanceRows(levelIndex, 4) - Fix(balanceRows(levelIndex, 4))
                        If Mid(balanceRows(levelIndex, 1), 1, 1) = StringTable.GetString2(58) Then
                            centsLeftCurrent += centsCurrent
                            centsLeftPrevious += centsPrevious
                        End If
                        If Mid(balanceRows(levelIndex, 1), 1, 1) = StringTable.GetString2(64) Then
                            centsRightCurrent += centsCurrent
                            centsRightPrevious += centsPrevious
                        End If
                    End If
                Next
                ' Int rounds toward minus infinity. Left cents of 0.40 + 0.80 = 1.20 and right
                ' cents of 0.30 give Int(0.30) − Int(1.20) = 0 − 1 = −1.
                centsDiffCurrent = Int(centsRightCurrent) - Int(centsLeftCurrent)
                centsDiffPrevious = Int(centsRightPrevious) - Int(centsLeftPrevious)
                missingRoundingAccount = True
                For rowIndex = 1 To balanceCount
                    If Mid(balanceRows(rowIndex, 1), 1, 8) = StringTable.GetString2(1239840) Then
                        balanceRows(rowIndex, 3) = balanceRows(rowIndex, 3) + centsDiffCurrent
                        balanceRows(rowIndex, 4) = balanceRows(rowIndex, 4) + centsDiffPrevious
                        missingRoundingAccount = False
                        Exit For
                    End If
                Next
                ' A missing rounding account is reported once, and only when IsStateAllowed is
                ' True; the report continues without the adjustment.
                If missingRoundingAccount Then
                    If AmountTools.AppHelpers.IsStateAllowed() Then
                        QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1177120), MsgBoxStyle.Information, StringTable.GetString2(1720))
                    End If
                End If
                ' A positive income rounding goes to the row with code entry 1247332, and a
                ' negative one, as its absolute value, to entry 1247352. The D total row and the
                ' subtotal 2 row receive the signed rounding as well.
                For rowIndex = 1 To incomeCount
                    If Mid(incomeRows(rowIndex, 1), 1, 8) = StringTable.GetString2(1247332) Then
                        If roundingCurrent > 0 Then
                            incomeRows(rowIndex, 3) = incomeRows(rowIndex, 3) + roundingCurrent
                        End If
                        If roundingPrevious > 0 Then
                            incomeRows(rowIndex, 4) = incomeRows(rowIndex, 4) + roundingPrevious
                        End If
                    End If
                    If Mid(incomeRows(rowIndex, 1), 1, 8) = StringTable.GetString2(1247352) Then
                        If roundingCurrent < 0 Then
                            incomeRows(rowIndex, 3) = incomeRows(rowIndex, 3) + Math.Abs(roundingCurrent)
                        End If
                        If roundingPrevious < 0 Then
                            incomeRows(rowIndex, 4) = incomeRows(rowIndex, 4) + Math.Abs(roundingPrevious)
                        End If
                    End If
                    If Mid(incomeRows(rowIndex, 1), 1, 8) = StringTable.GetString2(1170256) Then
                        incomeRows(rowIndex, 3) = incomeRows(rowIndex, 3) + roundingCurrent
                        incomeRows(rowIndex, 4) = incomeRows(rowIndex, 4) + roundingPrevious
                    End If
                    If Mid(incomeRows(rowIndex, 1), 1, 8) = StringTable.GetString2(1177040) Then
                        incomeRows(rowIndex, 3) = incomeRows(rowIndex, 3) + roundingCurrent
                        incomeRows(rowIndex, 4) = incomeRows(rowIndex, 4) + roundingPrevious
                    End If
                Next
            End If

            ' Rolls level rows up from leaves, working from the bottom. A level of n uses the
            ' first n characters of the row's trimmed code as a key, then sums every other row
            ' whose level is blank or zero and whose code starts with that key; level 2 on code
            ' "1050" sums leaves starting "10". In whole-unit modes, leaves contribute their
            ' truncated values.
            For levelIndex = balanceCount To 1 Step -1
                levelText = Trim(balanceRows(levelIndex, 5))
                levelLength = CInt(Val(levelText))
                printFlag = Trim(balanceRows(levelIndex, 7))
                If levelText <> "" And levelLength > 0 Then
                    levelKey = Mid(Trim(balanceRows(levelIndex, 1)) & Space(levelLength), 1, levelLength)
                    levelSumPrevious = 0
                    levelSumCurrent = 0
                    For innerIndex = 1 To balanceCount
                        nestedLevel = Val(Trim(balanceRows(innerIndex, 5)))
                        If nestedLevel = 0 And innerIndex <> levelIndex And Mid(balanceRows(innerIndex, 1) + Space(levelLength), 1, levelLength) = levelKey Then
                            If printMode = 0 Or printMode = 99 Then
                                levelSumCurrent = levelSumCurrent + Fix(balanceRows(innerIndex, 3))
                                levelSumPrevious = levelSumPrevious + Fix(balanceRows(innerIndex, 4))
                            Else
                                levelSumCurrent = levelSumCurrent + balanceRows(innerIndex, 3)
                                levelSumPrevious = levelSumPrevious + balanceRows(innerIndex, 4)
                            End If
                        End If
                    Next
                    ' Rows whose print flag equals entry 112 keep their current values instead of
                    ' the computed sum.
                    If printFlag <> StringTable.GetString2(112) Then
                        balanceRows(levelIndex, 3) = levelSumCurrent
                        balanceRows(levelIndex, 4) = levelSumPrevious
                    End If
                End If
            Next

            ' Income level rows are rolled up only when their print flag differs from entry 112.
            ' The two rows with codes entry 1177326 and 1177346 take the D and E totals directly.
            ' Other level rows are summed from leaves only when their code starts with the entry
            ' 1580 character; level rows that fail this test keep their earlier values.
            For levelIndex = incomeCount To 1 Step -1
                levelText = Trim(incomeRows(levelIndex, 5))
                printFlag = Trim(incomeRows(levelIndex, 7))
                levelLength = CInt(Val(levelText))
                If printFlag <> StringTable.GetString2(112) Then
                    If levelText <> "" And levelLength > 0 Then
                        levelKey = Mid(Trim(incomeRows(levelIndex, 1)) & Space(levelLength), 1, levelLength)
                        levelSumPrevious = 0
                        levelSumCurrent = 0
                        code = Mid(incomeRows(levelIndex, 1), 1, 8)
                        If code = StringTable.GetString2(1177326) Or code = StringTable.GetString2(1177346) Then
                            If code = StringTable.GetString2(1177326) Then
                                If printMode = 0 Or printMode = 99 Then
                                    incomeRows(levelIndex, 3) = truncDCurrent
                                    incomeRows(levelIndex, 4) = truncDPrevious
                                Else
                                    incomeRows(levelIndex, 3) = sumDCurrent
                                    incomeRows(levelIndex, 4) = sumDPrevious
                                End If
                            End If
                            If code = StringTable.GetString2(1177346) Then
                                If printMode = 0 Or printMode = 99 Then
                                    incomeRows(levelIndex, 3) = truncECurrent
                                    incomeRows(levelIndex, 4) = truncEPrevious
                                Else
                                    incomeRows(levelIndex, 3) = sumECurrent
                                    incomeRows(levelIndex, 4) = sumEPrevious
                                End If
                            End If
                        Else
                            If Mid(incomeRows(levelIndex, 1), 1, 1) = StringTable.GetString2(1580) Then
                                For innerIndex = 1 To incomeCount
                                    nestedLevel = Val(Trim(incomeRows(innerIndex, 5)))
                                    If nestedLevel = 0 And innerIndex <> levelIndex And Mid(incomeRows(innerIndex, 1) + Space(levelLength), 1, levelLength) = levelKey Then
                                        If printMode = 0 Or printMode = 99 Then
                                            levelSumCurrent = levelSumCurrent + Fix(incomeRows(innerIndex, 3))
                                            levelSumPrevious = levelSumPrevious + Fix(incomeRows(innerIndex, 4))
                                        Else
                                            levelSumCurrent = levelSumCurrent + incomeRows(innerIndex, 3)
                                            levelSumPrevious = levelSumPrevious + incomeRows(innerIndex, 4)
                                        End If
                                    End If
                                Next
                                incomeRows(levelIndex, 3) = levelSumCurrent
                                incomeRows(levelIndex, 4) = levelSumPrevious
                            End If
                        End If
                    End If
                End If
            Next

            firstBoldRow = grid.RowCount - 1
            sheetResult = 0
            stopFlag = 0
            balanceIndex = 1
            incomeIndex = 1
            lastRow = 0
            ' Header block: six company header lines, a blank line, the title, a line with the
            ' currency code and period, and another blank line. The CellAlign call then centers
            ' column 0 from row 0 to the last row added.
            With grid
                .DefaultCellStyle.Font = New Font(.DefaultCellStyle.Font.Name, 9.0F, FontStyle.Regular)
                .RowsDefaultCellStyle.ForeColor = Color.FromArgb(60, 60, 60)
                .RowsDefaultCellStyle.Font = New Font(.DefaultCellStyle.Font.Name, 9.0F, FontStyle.Regular)
                .RowTemplate.Height = 30
                rowText = headerText1
                .AddItem(rowText, -1)
                rowText = headerText2
                .AddItem(rowText, -1)
                rowText = headerText3
                .AddItem(rowText, -1)
                rowText = headerText4
                .AddItem(rowText, -1)
                rowText = headerText5
                .AddItem(rowText, -1)
                rowText = headerText6
                .AddItem(rowText, -1)
                rowText = Space(200)
                .AddItem("", -1)
                rowText = StringTable.GetString2(1335754)
                .AddItem(rowText, -1)
                .AddItem(StringTable.GetString2(671020) & SessionState.AppState.CurrencyCode & StringTable.GetString2(533510) & selectedDate, -1)
                .AddItem("", -1)
                .CellAlign(0, 0, .RowCount - 1, 0) = DataGridViewContentAlignment.MiddleCenter
                grid.AddItem("", -1)
                ' Column heading row. The first cell is empty, the period text goes above the
                ' current figures, and above the prior figures go the first eight characters of
                ' CurrencySymbol plus the number in its characters 9 and 10 minus one, formatted
                ' with entry 498; a 12 there prints as 11. Every row from 0 to this one is then
                ' set bold.
                rowText = StringTable.GetString2(11550) & selectedDate & StringTable.GetString2(11550) & Mid(SessionState.AppState.CurrencySymbol, 1, 8) & (Val(Mid(SessionState.AppState.CurrencySymbol, 9, 2)) - 1).ToString(StringTable.GetString2(498))
                .AddItem(rowText, -1)
                lastRow = grid.RowCount - 1
                grid.CellFont(0, 0, lastRow, grid.ColumnCount - 1, CInt(grid.DefaultCellStyle.Font.Size)) = FontStyle.Bold
            End With

            ' Writes the balance table in stored order, skipping rows whose code starts with the
            ' entry 366 character; those rows go to the optional section below. The loop ends when
            ' balanceIndex passes balanceCount.
            Do
                code = ""
                extraText = ""
                If balanceIndex <= balanceCount Then
                    debitText = Space(15)
                    creditText = Space(15)
                    groupChar = Mid(balanceRows(balanceIndex, 1), 1, 1)
                    ' FormatFixedDouble fills a 15-character text field from the amount, according
                    ' to printMode.
                    DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(balanceRows(balanceIndex, 3), debitText, 15, printMode)
                    DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(balanceRows(balanceIndex, 4), creditText, 15, printMode)
                    code = balanceRows(balanceIndex, 1)
                    extraText = balanceRows(balanceIndex, 6)
                    ' Fixed layout: the description fills positions 1 to 149, the first figure 150
                    ' to 164, then a space, then the second figure 166 to 180. The grid cells take
                    ' slices 1–150, 151–165 and 167–181, followed by the code, the extra field and
                    ' both formatted fields for the hidden columns.
                    rowText = Mid(balanceRows(balanceIndex, 2) + Space(149), 1, 149) & Space(0) & debitText & Space(1) & creditText & Space(132)
                Else
                    Exit Do
                End If
                If Mid(code, 1, 1) <> StringTable.GetString2(366) Then
                    grid.AddItem(Mid(rowText, 1, 150) & StringTable.GetString2(11550) & Mid(rowText, 151, 15) & StringTable.GetString2(11550) & Mid(rowText, 167, 15) & StringTable.GetString2(11550) & code & StringTable.GetString2(11550) & extraText & StringTable.GetString2(11550) & debitText & StringTable.GetString2(11550) & creditText, -1)
                    Dim isBoldBalance As Boolean = False
                    lastRow = grid.RowCount - 1
                    ' Rows whose code starts with one of ten fixed prefixes are set bold across
                    ' the row. Rows whose text, trimmed and upper-cased, starts with the entry
                    ' 110704 text get a WhiteSmoke background.
                    If code.StartsWith(StringTable.GetString2(1335880)) Or code.StartsWith(StringTable.GetString2(1335898)) Or code.StartsWith(StringTable.GetString2(1335916)) Or code.StartsWith(StringTable.GetString2(1335934)) Or code.StartsWith(StringTable.GetString2(1335952)) Or code.StartsWith(StringTable.GetString2(1335970)) Or code.StartsWith(StringTable.GetString2(1335988)) Or code.StartsWith(StringTable.GetString2(1336006)) Or code.StartsWith(StringTable.GetString2(1336024)) Or code.StartsWith(StringTable.GetString2(1336042)) Then
                        isBoldBalance = True
                    End If
                    If isBoldBalance Then
                        grid.CellFont(lastRow, 0, lastRow, grid.ColumnCount - 1, CInt(grid.DefaultCellStyle.Font.Size)) = FontStyle.Bold
                    End If
                    If rowText.Trim().ToUpper().StartsWith(StringTable.GetString2(110704)) Then
                        grid.CellBack(lastRow, 0, lastRow, grid.ColumnCount - 1) = Color.WhiteSmoke
                    End If
                End If
                i = i + 1
                ' Printed level rows set CellForeColor to the highlight color, and they get the
                ' highlight background unless their print flag equals entry 112.
                If Trim(balanceRows(balanceIndex, 5)) <> "" And Mid(code, 1, 1) <> StringTable.GetString2(366) Then
                    grid.CellForeColor = highlightForeColor
                    If Trim(balanceRows(balanceIndex, 7)) <> StringTable.GetString2(112) Then
                        grid.CellBack(lastRow, 0, lastRow, grid.ColumnCount - 1) = highlightBackColor
                    End If
                    If Trim(balanceRows(balanceIndex, 7)) <> StringTable.GetString2(112) Then
                        grid.CellBack(lastRow, 0, lastRow, grid.ColumnCount - 1) = highlightBackColor
                    End If
                End If
                balanceIndex = balanceIndex + 1
                If stopFlag = 1 Then Exit Do
            Loop

            ' When either pass saw a movement of the entry 45954 kind, a second balance section
            ' lists the rows skipped above, those whose code starts with entry 366. It has its own
            ' centered bold title and column heading and uses the same row layout.
            If specialCount > 0 Then
                stopFlag = 0
                balanceIndex = 1
                firstBoldRow = grid.RowCount - 1
                With grid
                    .AddItem(StringTable.GetString2(480), -1)
                    .AddItem(StringTable.GetString2(480), -1)
                    .AddItem(StringTable.GetString2(480), -1)
                    rowText = StringTable.GetString2(1177420) & SessionState.AppState.CurrencyCode & StringTable.GetString2(1177490) & selectedDate
                    .AddItem(rowText, -1)
                    .CellAlign(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = DataGridViewContentAlignment.MiddleCenter
                End With
                rowText = StringTable.GetString2(11550) & selectedDate & StringTable.GetString2(11550) & Mid(SessionState.AppState.CurrencySymbol, 1, 8) & (Val(Mid(SessionState.AppState.CurrencySymbol, 9, 2)) - 1).ToString(StringTable.GetString2(498))
                grid.AddItem(rowText, -1)
                grid.AddItem(StringTable.GetString2(480), -1)
                lastRow = grid.RowCount - 1
                grid.CellFont(firstBoldRow, 0, lastRow, grid.ColumnCount - 1, CInt(grid.DefaultCellStyle.Font.Size)) = FontStyle.Bold
                Do
                    code = ""
                    extraText = ""
                    If balanceIndex <= balanceCount Then
                        debitText = Space(15)
                        creditText = Space(15)
                        groupChar = Mid(balanceRows(balanceIndex, 1), 1, 1)
                        DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(balanceRows(balanceIndex, 3), debitText, 15, printMode)
                        DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(balanceRows(balanceIndex, 4), creditText, 15, printMode)
                        code = balanceRows(balanceIndex, 1)
                        extraText = balanceRows(balanceIndex, 6)
                        rowText = Mid(balanceRows(balanceIndex, 2) + Space(149), 1, 149) & Space(0) & debitText & Space(1) & creditText & Space(132)
                    Else
                        Exit Do
                    End If
                    If Mid(code, 1, 1) = StringTable.GetString2(366) Then
                        grid.AddItem(Mid(rowText, 1, 150) & StringTable.GetString2(11550) & Mid(rowText, 151, 15) & StringTable.GetString2(11550) & Mid(rowText, 167, 15) & StringTable.GetString2(11550) & code & StringTable.GetString2(11550) & extraText & StringTable.GetString2(11550) & debitText & StringTable.GetString2(11550) & creditText, -1)
                    End If
                    balanceIndex = balanceIndex + 1
                    If stopFlag = 1 Then Exit Do
                Loop
                grid.AddItem("", -1)
            End If

            With grid
                .AddItem("", -1)
                .AddItem("", -1)
            End With

            progress.ProgressBar.Value = 17
            progress.labelfondo.Text = Str(Int(progress.ProgressBar.Value / progress.ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
            progress.Show()
            progress.Refresh()

            incomeIndex = 1
            firstBoldRow = grid.RowCount - 1
            ' The income section title has a different wording when CacheMinutes is 7; both
            ' versions include the currency code and the period text.
            If SessionState.AppState.CacheMinutes = 7 Then
                rowText = StringTable.GetString2(1177508) & SessionState.AppState.CurrencyCode & StringTable.GetString2(533510) & selectedDate
            Else
                rowText = StringTable.GetString2(1177604) & SessionState.AppState.CurrencyCode & StringTable.GetString2(1177490) & selectedDate
            End If
            With grid
                .AddItem(rowText, -1)
                .CellAlign(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = DataGridViewContentAlignment.MiddleCenter
            End With
            rowText = StringTable.GetString2(11550) & selectedDate & StringTable.GetString2(11550) & Mid(SessionState.AppState.CurrencySymbol, 1, 8) & (Val(Mid(SessionState.AppState.CurrencySymbol, 9, 2)) - 1).ToString(StringTable.GetString2(498))
            grid.AddItem(rowText, -1)
            grid.AddItem("", -1)
            lastRow = grid.RowCount - 1
            grid.CellFont(firstBoldRow, 0, lastRow, grid.ColumnCount - 1, CInt(grid.DefaultCellStyle.Font.Size)) = FontStyle.Bold
            i = 3
            stopFlag = 0
            ' Writes every income row, level rows included. Bold is set by a fixed list of code
            ' prefixes, and rows starting with the entry 110704 text or with code entry 1336100
            ' get a grey background. A blank row follows the subtotal 2 row.
            Do
                code = ""
                extraText = ""
                If incomeIndex <= incomeCount Then
                    debitText = Space(15)
                    creditText = Space(15)
                    DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(incomeRows(incomeIndex, 3), debitText, 15, printMode)
                    DoubleFormatting.DoubleFieldFormatter.FormatFixedDouble(incomeRows(incomeIndex, 4), creditText, 15, printMode)
                    code = incomeRows(incomeIndex, 1)
                    extraText = incomeRows(incomeIndex, 6)
                    rowText = Mid(incomeRows(incomeIndex, 2) + Space(149), 1, 149) & Space(0) & debitText & Space(1) & creditText & Space(132)
                Else
                    Exit Do
                End If
                grid.AddItem(Mid(rowText, 1, 150) & StringTable.GetString2(11550) & Mid(rowText, 151, 15) & StringTable.GetString2(11550) & Mid(rowText, 167, 15) & StringTable.GetString2(11550) & code & StringTable.GetString2(11550) & extraText & StringTable.GetString2(11550) & debitText & StringTable.GetString2(11550) & creditText, -1)
                Dim isBoldIncome As Boolean = False
                lastRow = grid.RowCount - 1
                If code.StartsWith(StringTable.GetString2(1233948)) Or code.StartsWith(StringTable.GetString2(1233640)) Or code.StartsWith(StringTable.GetString2(1240964)) Or code.StartsWith(StringTable.GetString2(1247172)) Or code.StartsWith(StringTable.GetString2(1233772)) Or code.StartsWith(StringTable.GetString2(1233904)) Or code.StartsWith(StringTable.GetString2(1234784)) Or code.StartsWith(StringTable.GetString2(1233992)) Or code.StartsWith(StringTable.GetString2(1234036)) Or code.StartsWith(StringTable.GetString2(1234080)) Or code.StartsWith(StringTable.GetString2(1234344)) Or code.StartsWith(StringTable.GetString2(1234564)) Or code.StartsWith(StringTable.GetString2(1234608)) Or code.StartsWith(StringTable.GetString2(1234652)) Or code.StartsWith(StringTable.GetString2(1234696)) Or code.StartsWith(StringTable.GetString2(1234740)) Or code.StartsWith(StringTable.GetString2(1336060)) Or code.StartsWith(StringTable.GetString2(1177326)) Or code.StartsWith(StringTable.GetString2(1234984)) Or code.StartsWith(StringTable.GetString2(1235556)) Or code.StartsWith(StringTable.GetString2(1235776)) Or code.StartsWith(StringTable.GetString2(1336076)) Or code.StartsWith(StringTable.GetString2(1177346)) Or code.StartsWith(StringTable.GetString2(1236020)) Or code.StartsWith(StringTable.GetString2(1236196)) Or code.StartsWith(StringTable.GetString2(1336088)) Or code.StartsWith(StringTable.GetString2(1336100)) Or code.StartsWith(StringTable.GetString2(1247532)) Or code.StartsWith(StringTable.GetString2(1177000)) Then
                    isBoldIncome = True
                End If
                If isBoldIncome Then
                    grid.CellFont(lastRow, 0, lastRow, grid.ColumnCount - 1, CInt(grid.DefaultCellStyle.Font.Size)) = FontStyle.Bold
                End If
                If rowText.Trim().ToUpper().StartsWith(StringTable.GetString2(110704)) Or code.StartsWith(StringTable.GetString2(1336100)) Then
                    grid.CellBack(lastRow, 0, lastRow, grid.ColumnCount - 1) = Color.WhiteSmoke
                End If
                i = i + 1
                If Mid(code, 1, 8) = StringTable.GetString2(1177040) Then
                    grid.AddItem("", -1)
                End If
                incomeIndex = incomeIndex + 1
            Loop
            grid.AddItem("", -1)
            i = i + 1

            ' The footer lines appear only when the current balance imbalance equals the income
            ' result to the cent. Otherwise a bold line naming the current year is written
            ' instead, cut into the same three slices as the data rows.
            If Math.Round(balanceDiffCurrent, 2) = Math.Round(resultCurrent, 2) Then
                rowText = Space(10) & footerText1
                grid.AddItem(rowText, -1)
                rowText = Space(10) & footerText2
                grid.AddItem(rowText, -1)
                i = i + 2
            Else
                currentYear = SessionState.AppState.ClientNote
                If SessionState.AppState.CacheMinutes = 7 Then
                    rowText = StringTable.GetString2(1177686) & currentYear
                Else
                    rowText = StringTable.GetString2(1177796) & currentYear
                End If
                rowText &= Space(200)
                grid.AddItem(Mid(rowText, 1, 150) & StringTable.GetString2(11550) & Mid(rowText, 151, 15) & StringTable.GetString2(11550) & Mid(rowText, 167, 15), -1)
                lastRow = grid.RowCount - 1
                grid.CellFont(lastRow, 0, lastRow, grid.ColumnCount - 1, CInt(grid.DefaultCellStyle.Font.Size)) = FontStyle.Bold
                i = i + 1
            End If

            progress.ProgressBar.Value = 19
            progress.labelfondo.Text = Str(Int(progress.ProgressBar.Value / progress.ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
            progress.Show()
            progress.Refresh()
            ' Closes the open tables and the progress window before the message list appears.
            ApolloAPI.sx_CloseAll()
            progress.Close()

            ' Unmatched postings are shown in a modal list framed by fixed heading and explanation
            ' lines; the form is disposed once it is closed.
            If errorCount > 0 Then
                Dim messagesForm As New MessageLists.MessageListForm()
                messagesForm._useCenteredLayout = centeredLayout
                messagesForm.AddGridRow(StringTable.GetString2(1336110), "", False)
                messagesForm.AddGridRow(StringTable.GetString2(566496), "", False)
                For recordIndex = 1 To errorCount
                    messagesForm.AddGridRow(messages(recordIndex), "", False)
                Next
                messagesForm.AddGridRow(StringTable.GetString2(566496), "", False)
                messagesForm.AddGridRow(StringTable.GetString2(1157462), "", False)
                messagesForm.AddGridRow(StringTable.GetString2(1177900), "", False)
                messagesForm.AddGridRow(StringTable.GetString2(1157664), "", False)
                messagesForm.AddGridRow("", "", False)
                messagesForm.AddGridRow(StringTable.GetString2(1177996), "", False)
                messagesForm.AddGridRow(StringTable.GetString2(1157962), "", False)
                messagesForm.AddGridRow(StringTable.GetString2(1158210), "", False)
                messagesForm.AddGridRow(StringTable.GetString2(566496), "", False)
                messagesForm.AddGridRow("", "", False)
                messagesForm.ShowDialog()
                messagesForm.Dispose()
            End If
            ' The finished grid is passed to SaveGridValues whether or not messages were shown.
            BalanceReport.BalanceReportBuilder.SaveGridValues(grid)
            Exit Function

' Shows the error text and number and asks whether to retry. Yes resumes at the failing statement,
' so a repeating failure asks again. No closes the open tables, closes the progress window if it
' exists and is not yet disposed, and returns the entry 8578 string, the same value used when
' BuildBalanceSheet abandons the build.
ErrorHandler:
            If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1064936) & Err.Description & StringTable.GetString2(480) & Err.Number & StringTable.GetString2(489566), MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                Resume
            End If
            ApolloAPI.sx_CloseAll()
            If progress IsNot Nothing AndAlso Not progress.IsDisposed Then progress.Close()
            BuildReport = StringTable.GetString2(8578)
        End Function

    End Module

End Namespace
