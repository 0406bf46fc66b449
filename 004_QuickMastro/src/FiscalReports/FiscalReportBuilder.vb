' Fills the two grids of a tax report form from accounting tables and returns 0, or -1 when the
' build is aborted. Marked rows of the account plan are loaded into an in-memory array. Each
' ledger row is then signed by its tax code and split into net and VAT, added to its matching
' array row, and copied into a work table. Group sums, special codes and summary rows are derived
' from the array, and the detail grid prints each account followed by its work-table lines. A
' non-deductible check, two cost and revenue records and two rates then feed the second grid, so
' the order of steps matters throughout.
Imports Apollo.ApolloAPI
Imports Data
Imports Resources2
Imports DoubleFormatting
Imports SessionState

Namespace FiscalReports
    ''' <summary>
    ''' Holds a single function. Every value it works with is either a local of BuildFiscalReport or
    ''' comes from AppState, the string table and the data areas it opens.
    ''' </summary>
    Module FiscalReportBuilder

        ''' <summary>
        ''' Builds both grids of the report and returns 0 on success. It returns -1 when the
        ''' balance-sheet step reports 3, or when the user declines to retry after an error. The
        ''' mode argument picks the balance-sheet variant, and totalsFlag decides whether the
        ''' summary message boxes appear.
        ''' </summary>
        Public Function BuildFiscalReport(ByRef reportForm As TaxReports.TaxReportForm, ByRef mode As String, ByRef reserved As String, ByRef totalsFlag As String) As Short

            Dim hybridRightText, hybridLeftText As String
            Dim docDateValue As Decimal
            Dim messageCount As Integer
            Dim roundingTaxTotal As Decimal
            Dim importCode As String
            Dim secondAccountAmount, firstAccountAmount As Decimal
            Dim rightText As String
            ' Summary-grid figures, computed only after the detail grid is built. They come from
            ' the group sums, the two records of the first area and the two rates.
            Dim revenueDeductions, revenueBalanceBeforeCredits, revenueBalance, revenueCredits, revenueTax, otherRevenues, totalRevenues, revenueInvoices, costDeductions, otherCosts, costBalanceBeforeCredits, costBalance, costCredits, costTax, totalCosts, invoicesWithRounding As Decimal
            ' Revenue slots 1 to 9 read from record 2 of the first area; the A set below comes
            ' from record 1. Slots 1 to 5 raise the taxable revenue total, and slots 6 to 9 are
            ' deducted from the revenue tax.
            Dim revenueAmountB9, revenueAmountB8, revenueAmountB7, revenueAmountB6, revenueAmountB5, revenueAmountB4, revenueAmountB3, revenueAmountB2, revenueAmountB1 As Decimal
            Dim revenueLabelB9, revenueLabelB8, revenueLabelB7, revenueLabelB6, revenueLabelB5, revenueLabelB4, revenueLabelB3, revenueLabelB2, revenueLabelB1 As String
            ' Cost slots 1 to 9 from record 2, used the same way as the revenue slots: 1 to 5
            ' raise the cost total and 6 to 9 are deducted from the cost tax.
            Dim costAmountB9, costAmountB8, costAmountB7, costAmountB6, costAmountB5, costAmountB4, costAmountB3, costAmountB2, costAmountB1 As Decimal
            Dim costLabelB9, costLabelB8, costLabelB7, costLabelB6, costLabelB5, costLabelB4, costLabelB3, costLabelB2, costLabelB1 As String
            ' Values from record 1. Each rate is a percentage applied to its side's total. The two
            ' credits of each side are added together and taken off that side's balance.
            Dim extraValueD, extraValueC, revenueCreditB, revenueCreditA, extraValueB, extraValueA, costCreditB, costCreditA, revenueRate, costRate As Decimal
            Dim revenueAmountA9, revenueAmountA8, revenueAmountA7, revenueAmountA6, revenueAmountA5, revenueAmountA4, revenueAmountA3, revenueAmountA2, revenueAmountA1 As Decimal
            Dim revenueLabelA9, revenueLabelA8, revenueLabelA7, revenueLabelA6, revenueLabelA5, revenueLabelA4, revenueLabelA3, revenueLabelA2, revenueLabelA1 As String
            Dim costAmountA9, costAmountA8, costAmountA7, costAmountA6, costAmountA5, costAmountA4, costAmountA3, costAmountA2, costAmountA1 As Decimal
            Dim costLabelA9, costLabelA8, costLabelA7, costLabelA6, costLabelA5, costLabelA4, costLabelA3, costLabelA2, costLabelA1 As String
            ' Fixed-width texts built only for the non-deductible summary message and its year
            ' captions.
            Dim secondValueText, firstValueText, secondAmountText, firstAmountText, previousYear, excessText, nonDeductibleText, deductibleLimitText, taxablePercentText, documentTotalText As String
            Dim secondAccountValue, firstAccountValue As Decimal
            Dim secondAccountName, firstAccountName, excessNote As String
            Dim excessAmount, deductibleLimit, nonDeductibleTotal As Decimal
            Dim suffixMark, prefixMark, linkedPercentText As String
            Dim linkedAmount As Decimal
            Dim linkedPercentRaw As String
            Dim linkedPercent As Decimal
            Dim linkedAmountRaw, linkedAccount, creditText, debitText, balanceText As String
            Dim spareTotalA, spareTotalB, spareTotalC As Decimal
            Dim lineCount As Integer
            Dim lineText As String
            Dim spareCounterA, rowIndex, spareCounterB, spareCounterC As Integer
            Dim innerTaxValue As Decimal
            Dim innerIndex As Integer
            Dim taxCodeText As String
            Dim balanceA, balanceB, balanceC, balanceD, balanceE, balanceF, balanceG, balanceH, totalCreditWhole, totalDebitWhole As Decimal
            Dim groupIndex As Integer
            Dim prefixText As String
            Dim accountRow As Integer
            Dim groupCCreditWhole, groupCDebitWhole As Decimal
            Dim percentText, residualText, amountText As String
            Dim vatAmount, netAmount As Decimal
            Dim codePrefix As String
            Dim matched As Boolean
            Dim taxFlag As String
            Dim residualAmount As Decimal
            Dim taxSign As String
            Dim amount As Decimal
            Dim creditTaxCode, debitTaxCode, creditCode, debitCode As String
            Dim vatPercent, credit, debit As Decimal
            Dim accountDescription, ledgerAccount As String
            Dim tagResult As Integer
            Dim importFilePath, clientName As String
            Dim decimalsMode, accountTotal As Integer
            Dim taxKind, accountGroup, accountCode As String
            Dim accountIndex As Integer
            Dim previousCode, signCode, invoiceNumber, invoiceDate, supplierInvoice, registrationDate, agencyCode, reasonCode, paymentCode, settingsCode As String
            Dim documentTotal, taxablePercent As Decimal
            Dim secondAccount, firstAccount As String
            Dim idx As Integer
            Dim lightGray As Color = Color.FromArgb(245, 245, 245)
            Dim darkBlue As Color = Color.FromArgb(0, 51, 153)
            Dim clientText As String
            ' Holds the messages for ledger codes that found no detail account. They are collected
            ' during the ledger pass and listed in the checkup form at the end.
            Dim checkMessages(1000) As String

            ' Any runtime error jumps to the handler at the end, which offers a retry.
            On Error GoTo L2

            ' Slots 1 to 1000 start as empty strings. The checkup list reads them from slot 1 up
            ' to messageCount.
            For idx = 1 To 1000
                checkMessages(idx) = ""
            Next

            Dim balanceResult As Integer
            Dim firstDeductPercent, secondDeductPercent As Decimal
            ' Cells mix strings (code, description, kind, note, style) and numbers (columns 3 and
            ' 4). Sums on those columns therefore run through late-bound Object arithmetic.
            Dim accounts(,) As Object
            Dim codeText, accountNote, lastAccountCode As String
            Dim progressForm As ProgressDialogs.ProgressForm
            ' Per-group sums over detail rows. Each group has an exact pair (columns 3 and 4) and
            ' a Whole pair built from values truncated toward zero, plus the rounding differences
            ' and the split total.
            Dim invoiceDebit, invoiceCredit, totalCredit, totalDebit, groupCDebit, groupCCredit, debitRounding, creditRounding, groupBDebit, groupADebit, groupDDebit, groupEDebit, groupBCredit, groupACredit, groupDCredit, groupECredit, groupBDebitWhole, groupADebitWhole, groupDDebitWhole, groupEDebitWhole, groupBCreditWhole, groupACreditWhole, groupDCreditWhole, groupECreditWhole, splitDebitTotal As Decimal
            ' These take either whole or exact sums depending on decimalsMode, and are then
            ' written into special account rows.
            Dim baseCredit, baseDebit, deductibleDebit As Object
            Dim deductibleCredit As Decimal
            Dim reverseRow, codeLength As Integer
            Dim codeMatch As String
            Dim sumDebit, sumCredit As Decimal

            ' intestazione colonne

            With reportForm.FlexFiscale
                ' The grid is reset before filling. Column 0 is left-aligned and the amount
                ' columns are right-aligned.
                .RowCount = 0
                ' Six columns are set, but only columns 0 to 4 get an explicit alignment; column 5
                ' keeps the grid default.
                .Cols = 6
                .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
                .ColAlignment(1) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
                .ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
            End With

            ' Record 1 of this table supplies six values: the two ledger accounts checked for
            ' non-deductible amounts, their deductible percentages, the taxable percentage and the
            ' document total. All six feed the check after the detail grid. sx_CloseAll then
            ' closes every open area before the next table is opened.
            BatchRunner.OpenReportAmountColumnTable("", True)
            sx_Go(1)
            firstAccount = sx_GetString(StringTable.GetString2(410562))
            secondAccount = sx_GetString(StringTable.GetString2(410584))
            firstDeductPercent = sx_GetDouble(StringTable.GetString2(410608))
            secondDeductPercent = sx_GetDouble(StringTable.GetString2(410630))
            taxablePercent = sx_GetDouble(StringTable.GetString2(1337262))
            documentTotal = sx_GetDouble(StringTable.GetString2(410676))
            sx_CloseAll()

            BatchRunner.RunUnorderedBatch("", True)
            ' Only the first record of this cursor is read. The codes are kept in locals, and the
            ' cursor is closed right after.
            sx_Select(BatchRunner.SecondCursor2)
            sx_Go(1)
            settingsCode = sx_GetString(StringTable.GetString2(79034))
            paymentCode = sx_GetString(StringTable.GetString2(308520))
            reasonCode = sx_GetString(StringTable.GetString2(308532))
            agencyCode = sx_GetString(StringTable.GetString2(308544))
            registrationDate = sx_GetString(StringTable.GetString2(308554))
            supplierInvoice = sx_GetString(StringTable.GetString2(308564))
            invoiceDate = sx_GetString(StringTable.GetString2(308574))
            invoiceNumber = sx_GetString(StringTable.GetString2(308584))
            signCode = sx_GetString(StringTable.GetString2(308594))
            sx_Close()

            ' This is one less than the client note, clamped when negative and prefixed when
            ' shorter than two characters. For example, a note of "10" gives "9", which then takes
            ' the prefix.
            previousCode = Trim(Str(Val(AppState.ClientNote) - 1))
            ' Str puts a leading space before a non-negative number, and Trim removes it. An empty
            ' or non-numeric note has Val 0, which gives -1 here, so the clamp replaces it.
            If Val(previousCode) < 0 Then
                previousCode = StringTable.GetString2(598860)
            End If
            If Len(previousCode) < 2 Then
                previousCode = StringTable.GetString2(1580) & previousCode
            End If
            settingsCode = Trim(settingsCode) & StringTable.GetString2(313882)

            ' Columns hold: 1 code, 2 description, 3 amount total, 4 net total, 5 kind (blank for
            ' detail rows, a prefix length for summary rows), 6 note, 7 a style field. Rows 1 to
            ' 500 are used.
            ReDim accounts(500, 7)
            ' This starting value is compared with each account code in the print loop. An account
            ' row whose code equals the last code that had its detail printed gets no detail
            ' lines.
            lastAccountCode = StringTable.GetString2(1283156)

            BatchRunner.OpenReportTextColumnTable("", True)
            sx_Select(BatchRunner.ReportTextColumnArea)
            ' Records are visited by number from 1 upward until sx_Go lands past the end, so each
            ' plan record is checked once in file order. Accounts keep that order in the array and
            ' in the grid.
            idx = 1
            accountIndex = 1
            Do
                sx_Select(BatchRunner.ReportTextColumnArea)
                sx_Go(idx)
                If sx_Eof() Then Exit Do
                ' The code is padded so the Mid calls never fall short. Only plan rows that begin
                ' with the marker character are kept, and characters 2 to 9 are stored without the
                ' marker.
                codeText = Mid(sx_GetString(StringTable.GetString2(79034)) & Space(8), 1, 10)
                If Mid(codeText, 1, 1) = StringTable.GetString2(396) Then
                    accountCode = Mid(codeText & Space(8), 2, 8)
                    accounts(accountIndex, 1) = accountCode
                    accounts(accountIndex, 2) = sx_GetString(StringTable.GetString2(254814))
                    accountGroup = sx_GetString(StringTable.GetString2(254822))
                    taxKind = sx_GetString(StringTable.GetString2(254838))
                    ' Columns 3 and 4 start at 0 so that the additions in the ledger pass and in
                    ' the group loops begin from a number.
                    accounts(accountIndex, 3) = 0
                    accounts(accountIndex, 4) = 0
                    accounts(accountIndex, 5) = taxKind
                    accounts(accountIndex, 6) = sx_GetString(StringTable.GetString2(256386))
                    accounts(accountIndex, 7) = sx_GetString(StringTable.GetString2(256406))
                    ' The index advances only for marked rows, so array rows are filled without
                    ' gaps from 1 to accountTotal.
                    accountIndex = accountIndex + 1
                End If
                idx = idx + 1
            Loop
            sx_Select(BatchRunner.ReportTextColumnArea)
            sx_Close()
            ' This is the number of marked plan rows. With zero rows, every account loop below is
            ' skipped.
            accountTotal = accountIndex - 1

            ' The result starts at 0. Only the two abort branches and the error handler set -1.
            balanceResult = 0
            BuildFiscalReport = 0

            ' A balance-sheet result of 3 aborts the build after closing every open area.
            If mode = StringTable.GetString2(1160272) Then
                ' clientText is handed to the balance-sheet call and later printed on the first
                ' grid line as clientName, so whatever it holds after the call is what appears
                ' there.
                clientText = AppState.CurrentDateTimeText
                ProcessRunner.BalanceReports5.BuildBalanceSheet(balanceResult, clientText, StringTable.GetString2(480), False, False, True, False)
                If balanceResult = 3 Then
                    sx_CloseAll()
                    BuildFiscalReport = -1
                    Exit Function
                End If
            Else
                ' The other mode passes ten spaces instead of the date text, together with a
                ' different fixed argument.
                clientText = Space(10)
                ProcessRunner.BalanceReports5.BuildBalanceSheet(balanceResult, clientText, StringTable.GetString2(52), False, False, True, False)
                If balanceResult = 3 Then
                    sx_CloseAll()
                    BuildFiscalReport = -1
                    Exit Function
                End If
            End If

            ' Outside the first run the mode is 99, which every branch below treats as whole
            ' units.
            If AppState.IsFirstRun Then
                ' decimalsMode is passed to FormatFixedDouble as the decimal count for most
                ' amounts in both grids, so 2 prints cents.
                decimalsMode = 2
            Else
                decimalsMode = 99
            End If

            ' The dialog is shown now and moves to 15, 17 and 19 after each stage. It is closed
            ' near the end, or in the handler on failure.
            progressForm = New ProgressDialogs.ProgressForm
            progressForm.labeltop.Text = StringTable.GetString2(1337284)
            progressForm.Text = StringTable.GetString2(1337354)
            progressForm.ProgressBar.Value = 4
            ' The label shows the bar value as a whole percent of its maximum. For example, 4 of
            ' 100 gives 4.
            progressForm.labelfondo.Text = Str(Int(progressForm.ProgressBar.Value / progressForm.ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
            progressForm.Show()
            progressForm.Refresh()

            ' Elimina eventuale file precedente

            clientName = clientText
            ' The path is a plain concatenation of these AppState values and a fixed suffix, and
            ' it is read only for the deletion below.
            importFilePath = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonDeleteText & AppState.ClientNote & StringTable.GetString2(177568)
            ' Dir returns an empty string when the file is absent, so Kill only runs on an
            ' existing file.
            If Dir(importFilePath) <> "" Then
                Kill(importFilePath)
            End If

            ' The work table receives one row per qualifying ledger row. The tag created on it is
            ' what sx_Seek relies on in the print loop to find the rows of an account code.
            BatchRunner.OpenReportExtraColumnRTable(StringTable.GetString2(70), True)
            sx_Select(BatchRunner.ReportExtraColumnRArea)
            ' A zero result from tagging only shows a message, and the build continues.
            tagResult = sx_IndexTag("", StringTable.GetString2(1283292), StringTable.GetString2(1333714), 0, 0, "")
            If tagResult = 0 Then
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1283374) & AppState.ReportExtraColumnR, MsgBoxStyle.OkOnly, "")
            End If

            ' The work table is emptied so each run starts without rows from an earlier build.
            sx_Zap()

            ' These two passes prepare the ledger cursor walked by the main loop. The same cursor
            ' is searched by ledger account when detail lines are printed.
            BatchRunner.RunOrderedCapture("", True)
            BatchRunner.RunSecondaryOrderPass("", True)

            sx_Select(BatchRunner.SecondaryPageCursor)
            sx_GoTop()

            ' The loop condition tests end-of-file on whichever area is selected. That is why the
            ' ledger cursor is selected again just before the sx_Skip at the bottom of the body.
            Do While Not sx_Eof()

                sx_Select(BatchRunner.SecondaryPageCursor)
                ' The current ledger row supplies nine fields: account, description, both sides,
                ' VAT percent, two codes and two tax codes.
                ledgerAccount = sx_GetString(StringTable.GetString2(127532))
                accountDescription = sx_GetString(StringTable.GetString2(44606))
                debit = sx_GetDouble(StringTable.GetString2(127574))
                credit = sx_GetDouble(StringTable.GetString2(127584))
                ' Val turns a non-numeric or empty percent into 0, and a zero percent means no VAT
                ' split below.
                vatPercent = Val(sx_GetString(StringTable.GetString2(127614)))
                debitCode = sx_GetString(StringTable.GetString2(131136))
                creditCode = sx_GetString(StringTable.GetString2(131148))
                debitTaxCode = sx_GetString(StringTable.GetString2(254324))
                creditTaxCode = sx_GetString(StringTable.GetString2(254346))

                ' Early client notes without batch tracking resolve codes through the resolver.
                ' Otherwise only the leading marker character is stripped.
                If Val(AppState.ClientNote) < 16 And Not AppState.IsBatchTracked Then
                    ' The resolver receives the ledger account and all four codes. The tax codes
                    ' it leaves behind are what the rest of the pass uses.
                    App.Reports.CodeResolver.ResolveCodePair(ledgerAccount, debitCode, creditCode, debitTaxCode, creditTaxCode)
                Else
                    ' Taking Mid from position 2 for 8 characters keeps at most eight characters
                    ' after the marker. Codes without the marker stay as they are.
                    If Mid(debitTaxCode, 1, 1) = StringTable.GetString2(396) Then
                        debitTaxCode = Mid(debitTaxCode, 2, 8)
                    End If
                    If Mid(creditTaxCode, 1, 1) = StringTable.GetString2(396) Then
                        creditTaxCode = Mid(creditTaxCode, 2, 8)
                    End If
                End If

                ' From here on, both codes are the resolved tax codes.
                debitCode = debitTaxCode
                creditCode = creditTaxCode

                ' The amount is the unsigned difference; its sign is restored below from the tax
                ' code. For example, debit 100 and credit 30 give 70.
                amount = Math.Abs(debit - credit)
                ' This default sign text marks a row without a VAT split. It is replaced at the
                ' VAT step and compared again when detail lines are printed.
                taxSign = StringTable.GetString2(360)
                residualAmount = 0
                importCode = ""

                ' Only the first seven characters are compared, and the unsigned amount of every
                ' ledger row is added, even zero rows.
                If Mid(ledgerAccount, 1, 7) = Mid(firstAccount, 1, 7) Then
                    firstAccountAmount = firstAccountAmount + amount
                End If

                ' The second account is only counted when its seven-character prefix differs from
                ' the first. This keeps a shared prefix from being added twice.
                If Mid(ledgerAccount, 1, 7) = Mid(secondAccount, 1, 7) And Mid(firstAccount, 1, 7) <> Mid(secondAccount, 1, 7) Then
                    secondAccountAmount = secondAccountAmount + amount
                End If

                ' Rows with both sides zero add nothing to the array or the work table. They were
                ' already counted, as zero, in the two account totals above.
                If debit <> 0 Or credit <> 0 Then

                    ' Accounts whose first character is either of these two values never reach the
                    ' work table.
                    If Mid(ledgerAccount, 1, 1) <> StringTable.GetString2(45954) And Mid(ledgerAccount, 1, 1) <> StringTable.GetString2(46104) Then

                        ' When debit equals credit, the code and sign steps are skipped. The row
                        ' is still written to the work table below with a zero amount.
                        If debit - credit <> 0 Then

                            sx_Select(BatchRunner.PrimaryPosition)
                            ' The record number is the numeric value of the ledger account's first
                            ' character. Its flag decides whether tax codes are applied.
                            sx_Go(Val(Mid(ledgerAccount, 1, 1)))
                            taxFlag = sx_GetString(StringTable.GetString2(254872))
                            ' A flag matching this value only restates the defaults. Any flag
                            ' other than the one tested next leaves importCode empty, so no
                            ' account receives the amount, no message is logged, and the row is
                            ' written without a VAT split.
                            If taxFlag = StringTable.GetString2(94) Then
                                importCode = ""
                                taxSign = StringTable.GetString2(360)
                            End If

                            If taxFlag = StringTable.GetString2(70) Then
                                ' matched is reset for each row, so each ledger row gets its own
                                ' lookup and its own message.
                                matched = False

                                ' The debit-side code is used when the debit is larger, otherwise
                                ' the credit-side code. Certain code prefixes flip the sign, and
                                ' one six-character code on the debit side is exempt from the
                                ' flip.
                                If debit > credit Then
                                    importCode = debitCode
                                    codePrefix = Mid(importCode, 1, 2)
                                    ' For example, debit 100 and credit 30 under one of these
                                    ' prefixes give an amount of -70, unless the first six
                                    ' characters equal the exempt code tested inside.
                                    If codePrefix = StringTable.GetString2(1176746) Or codePrefix = StringTable.GetString2(1176754) Or Mid(importCode, 1, 6) = StringTable.GetString2(1176762) Then
                                        If Mid(importCode, 1, 6) <> StringTable.GetString2(1176794) Then
                                            amount = -amount
                                        End If
                                    End If
                                Else
                                    importCode = creditCode
                                    codePrefix = Mid(importCode, 1, 2)
                                    ' On the credit side, two other prefixes and two six-character
                                    ' codes flip the sign, with no exemption. The code exempt on
                                    ' the debit side is one of the flipping codes here.
                                    If codePrefix = StringTable.GetString2(1176818) Or codePrefix = StringTable.GetString2(1176810) Or Mid(importCode, 1, 6) = StringTable.GetString2(1176794) Or Mid(importCode, 1, 6) = StringTable.GetString2(1176834) Then
                                        amount = -amount
                                    End If
                                End If
                                ' This seven-character code flips the sign again on either side.
                                ' Combined with a flip above, it can cancel out.
                                If Mid(importCode, 1, 7) = StringTable.GetString2(1333882) Then
                                    amount = -amount
                                End If

                                ' The VAT is the given percentage of the signed amount, and the
                                ' remainder is the net. For example, 122 at 22 gives VAT 26.84 and
                                ' net 95.16.
                                netAmount = amount
                                ' With a zero percent, the net stays equal to the signed amount,
                                ' residualAmount stays 0 and the sign text keeps its default.
                                If vatPercent <> 0 Then
                                    vatAmount = vatPercent * amount / 100
                                    residualAmount = netAmount - vatAmount
                                    netAmount = netAmount - vatAmount

                                    ' Accounts of one class add their VAT to the running tax total
                                    ' and all others subtract it. The total is negated later
                                    ' before it is used.
                                    If Mid(ledgerAccount, 1, 1) = StringTable.GetString2(44972) Then
                                        roundingTaxTotal = roundingTaxTotal + vatAmount
                                    Else
                                        roundingTaxTotal = roundingTaxTotal - vatAmount
                                    End If
                                    ' This sign text is what makes the print loop show the
                                    ' percent, the net and the VAT part on the row's detail line.
                                    taxSign = StringTable.GetString2(106)
                                End If

                                For idx = 1 To accountTotal
                                    ' A row takes amounts only when its column 5 is blank, meaning
                                    ' a detail row. An empty import code never matches, so it
                                    ' always counts as unmatched.
                                    If importCode = accounts(idx, 1) And importCode <> "" And Trim(CType(accounts(idx, 5), String)) = "" Then
                                        ' Both columns receive values rounded to cents, so the
                                        ' array sums agree with the two-decimal text stored in the
                                        ' work table.
                                        accounts(idx, 3) = accounts(idx, 3) + Math.Round(amount, 2)
                                        accounts(idx, 4) = accounts(idx, 4) + Math.Round(netAmount, 2)
                                        ' Setting the counter to the upper bound ends the loop
                                        ' after this pass. Only the first detail row carrying this
                                        ' code receives the amount, and it is marked as matched.
                                        idx = accountTotal
                                        matched = True
                                    End If
                                Next

                                ' An unmatched code is only logged when the state check allows it.
                                ' Messages fill slots from 1 upward, and index 0 is never used.
                                If Not matched And AmountTools.AppHelpers.IsStateAllowed() Then
                                    messageCount = messageCount + 1
                                    checkMessages(messageCount) = StringTable.GetString2(1176850) & AppState.ClientNote & StringTable.GetString2(1155884) & ledgerAccount & StringTable.GetString2(106850) & accountDescription
                                End If

                            End If
                        End If

                        ' The amount, net and percent are stored as text with two decimals. A row
                        ' without a split stores a zero net, because residualAmount was reset for
                        ' the row.
                        amountText = Trim(Formatting.AmountFormatter.FormatDecimalPlaces(Math.Round(amount, 2), 2))
                        residualText = Trim(Formatting.AmountFormatter.FormatDecimalPlaces(Math.Round(residualAmount, 2), 2))
                        percentText = Trim(Formatting.AmountFormatter.FormatDecimalPlaces(Math.Round(vatPercent, 2), 2))

                        ' A row is written only when at least one code is not all spaces. An empty
                        ' code counts as blank, because it equals Space(0).
                        If debitCode <> Space(Len(debitCode)) Or creditCode <> Space(Len(creditCode)) Then
                            ' Each qualifying row is appended whether or not its code matched an
                            ' account, so the work table can hold rows that no account row lists.
                            sx_Select(BatchRunner.ReportExtraColumnRArea)
                            sx_AppendBlank()
                            ' All values are stored as formatted text and are read back with Val
                            ' when the detail lines are built.
                            sx_Replace(StringTable.GetString2(599924), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(importCode))
                            sx_Replace(StringTable.GetString2(599934), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(ledgerAccount))
                            sx_Replace(StringTable.GetString2(599944), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(amountText))
                            sx_Replace(StringTable.GetString2(1283452), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(percentText))
                            sx_Replace(StringTable.GetString2(1283472), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(residualText))
                            sx_Replace(StringTable.GetString2(1283492), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(taxSign))
                            ' Each appended row is committed at once, before the next ledger row
                            ' is read.
                            sx_Commit()
                        End If

                    End If
                End If

                sx_Select(BatchRunner.SecondaryPageCursor)
                ' Skipping here, after every other area has been used, advances the ledger cursor
                ' by exactly one row per pass.
                sx_Skip(1)

            Loop

            ' The area used for the per-class flag lookups is closed once all ledger rows are
            ' processed.
            sx_Select(BatchRunner.PrimaryPosition)
            sx_Close()

            progressForm.ProgressBar.Value = 15
            progressForm.labelfondo.Text = Str(Int(progressForm.ProgressBar.Value / progressForm.ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
            progressForm.Show()
            progressForm.Refresh()

            ' All group and total sums are zeroed before the grouping loops, because those loops
            ' only add or subtract.
            invoiceDebit = 0
            invoiceCredit = 0
            debitRounding = 0
            creditRounding = 0
            totalDebit = 0
            totalCredit = 0

            groupADebit = 0
            groupACredit = 0
            groupBDebit = 0
            groupBCredit = 0
            groupCDebit = 0
            groupCCredit = 0

            groupDDebit = 0
            groupDCredit = 0
            groupEDebit = 0
            groupECredit = 0

            groupADebitWhole = 0
            groupACreditWhole = 0
            groupBDebitWhole = 0
            groupBCreditWhole = 0

            groupCDebitWhole = 0
            groupCCreditWhole = 0
            groupDDebitWhole = 0
            groupDCreditWhole = 0
            groupEDebitWhole = 0
            groupECreditWhole = 0
            splitDebitTotal = 0

            ' Each group keeps two sums: exact, and whole, where each row is truncated toward zero
            ' before adding. For example, rows 10.6 and 20.7 give 31.3 exact and 30 whole.
            For accountRow = 1 To accountTotal
                ' The first two characters of the code decide the group. Only detail rows, whose
                ' column 5 is blank, are grouped, and summary rows are left out.
                prefixText = Mid(accounts(accountRow, 1), 1, 2)
                If Trim(CType(accounts(accountRow, 5), String)) = "" Then
                    If prefixText = StringTable.GetString2(1176746) Then
                        ' Within each group, column 3 feeds the Debit sums and column 4 feeds the
                        ' Credit sums, in both the exact and the whole form.
                        groupADebit = groupADebit + accounts(accountRow, 3)
                        groupACredit = groupACredit + accounts(accountRow, 4)
                        groupADebitWhole = groupADebitWhole + Fix(accounts(accountRow, 3))
                        groupACreditWhole = groupACreditWhole + Fix(accounts(accountRow, 4))
                    End If
                    If prefixText = StringTable.GetString2(1176818) Then
                        groupBDebit = groupBDebit + accounts(accountRow, 3)
                        groupBCredit = groupBCredit + accounts(accountRow, 4)
                        groupBDebitWhole = groupBDebitWhole + Fix(accounts(accountRow, 3))
                        groupBCreditWhole = groupBCreditWhole + Fix(accounts(accountRow, 4))
                    End If

                    ' This six-character code is summed from column 3 alone, whatever its prefix.
                    ' The total is later added to the revenue side of the summary grid.
                    If Mid(accounts(accountRow, 1), 1, 6) = StringTable.GetString2(1337398) Then
                        splitDebitTotal = splitDebitTotal + accounts(accountRow, 3)
                    End If
                End If
            Next

            ' Groups C, D and E are collected in a second pass over the same rows, using the same
            ' detail-row filter.
            For groupIndex = 1 To accountTotal
                If Trim(CType(accounts(groupIndex, 5), String)) = "" Then
                    If Mid(accounts(groupIndex, 1), 1, 2) = StringTable.GetString2(1176810) Then
                        groupCDebit = groupCDebit + accounts(groupIndex, 3)
                        groupCCredit = groupCCredit + accounts(groupIndex, 4)
                        groupCDebitWhole = groupCDebitWhole + Fix(accounts(groupIndex, 3))
                        groupCCreditWhole = groupCCreditWhole + Fix(accounts(groupIndex, 4))
                    End If
                    If Mid(accounts(groupIndex, 1), 1, 2) = StringTable.GetString2(1176754) Then
                        ' Rows under this prefix normally add. Rows matching the six-character
                        ' code subtract, unless they also match the seven-character code.
                        If Mid(accounts(groupIndex, 1), 1, 6) <> StringTable.GetString2(1176794) Or Mid(accounts(groupIndex, 1), 1, 7) = StringTable.GetString2(1333882) Then
                            groupDDebit = groupDDebit + accounts(groupIndex, 3)
                            groupDCredit = groupDCredit + accounts(groupIndex, 4)
                            groupDDebitWhole = groupDDebitWhole + Fix(accounts(groupIndex, 3))
                            groupDCreditWhole = groupDCreditWhole + Fix(accounts(groupIndex, 4))
                        Else
                            groupDDebit = groupDDebit - accounts(groupIndex, 3)
                            groupDCredit = groupDCredit - accounts(groupIndex, 4)
                            groupDDebitWhole = groupDDebitWhole - Fix(accounts(groupIndex, 3))
                            groupDCreditWhole = groupDCreditWhole - Fix(accounts(groupIndex, 4))
                        End If
                    End If
                    ' Group E adds its rows, except those matching this six-character code, which
                    ' subtract. For example, rows of 100 and 30, where the 30 matches, give 70.
                    If Mid(accounts(groupIndex, 1), 1, 2) = StringTable.GetString2(1176976) Then
                        If Mid(accounts(groupIndex, 1), 1, 6) <> StringTable.GetString2(1176834) Then
                            groupEDebit = groupEDebit + accounts(groupIndex, 3)
                            groupECredit = groupECredit + accounts(groupIndex, 4)
                            groupEDebitWhole = groupEDebitWhole + Fix(accounts(groupIndex, 3))
                            groupECreditWhole = groupECreditWhole + Fix(accounts(groupIndex, 4))
                        Else
                            groupEDebit = groupEDebit - accounts(groupIndex, 3)
                            groupECredit = groupECredit - accounts(groupIndex, 4)
                            groupEDebitWhole = groupEDebitWhole - Fix(accounts(groupIndex, 3))
                            groupECreditWhole = groupECreditWhole - Fix(accounts(groupIndex, 4))
                        End If
                    End If
                End If
            Next

            ' The document totals are groups A, D and E minus groups B and C.
            totalDebit = groupADebit + groupDDebit + groupEDebit - groupBDebit - groupCDebit
            totalCredit = groupACredit + groupDCredit + groupECredit - groupBCredit - groupCCredit
            ' The invoice totals keep the exact sums. The first special row and the summary grid
            ' both read them.
            invoiceDebit = totalDebit : invoiceCredit = totalCredit
            ' The whole totals combine the groups with the same signs as the exact ones, so the
            ' two can be compared for rounding.
            totalDebitWhole = groupADebitWhole + groupDDebitWhole + groupEDebitWhole - groupBDebitWhole - groupCDebitWhole
            totalCreditWhole = groupACreditWhole + groupDCreditWhole + groupECreditWhole - groupBCreditWhole - groupCCreditWhole

            ' The rounding difference is the truncated total minus the sum of truncated rows. For
            ' the example above, Fix(31.3) - 30 = 1.
            debitRounding = Fix(totalDebit) - totalDebitWhole
            creditRounding = Fix(totalCredit) - totalCreditWhole
            ' The values 0 and 99 select whole-unit mode, so the D and E sums are swapped for
            ' their whole counterparts and the summary rows show whole values.
            If decimalsMode = 0 Or decimalsMode = 99 Then
                ' Base is A minus B, and deductible is A, D and E minus B, which leaves out group
                ' C. For example, A 1000, B 100, C 50, D 20 and E 10 give base 900, deductible 930
                ' and a document total of 880.
                baseDebit = groupADebitWhole - groupBDebitWhole
                baseCredit = groupACreditWhole - groupBCreditWhole
                deductibleDebit = groupADebitWhole + groupDDebitWhole + groupEDebitWhole - groupBDebitWhole
                deductibleCredit = groupACreditWhole + groupDCreditWhole + groupECreditWhole - groupBCreditWhole
                groupDDebit = groupDDebitWhole : groupDCredit = groupDCreditWhole
                groupEDebit = groupEDebitWhole : groupECredit = groupECreditWhole
            Else
                baseDebit = groupADebit - groupBDebit
                baseCredit = groupACredit - groupBCredit
                deductibleDebit = groupADebit + groupDDebit + groupEDebit - groupBDebit
                deductibleCredit = groupACredit + groupDCredit + groupECredit - groupBCredit
            End If

            ' The first special code adds the invoice totals to what it already holds. The other
            ' codes overwrite their columns.
            For accountRow = 1 To accountTotal
                ' Codes are compared on their first eight characters. These rows are not filtered
                ' by column 5, so if one is also a marker-led summary row, the reverse pass below
                ' overwrites what is set here.
                codeText = Mid(accounts(accountRow, 1), 1, 8)
                If codeText = StringTable.GetString2(1177000) Then
                    accounts(accountRow, 3) = accounts(accountRow, 3) + invoiceDebit
                    accounts(accountRow, 4) = accounts(accountRow, 4) + invoiceCredit
                End If
                If codeText = StringTable.GetString2(1177020) Then
                    accounts(accountRow, 3) = baseDebit
                    accounts(accountRow, 4) = baseCredit
                End If
                If codeText = StringTable.GetString2(1177040) Then
                    accounts(accountRow, 3) = deductibleDebit
                    accounts(accountRow, 4) = deductibleCredit
                End If
                If codeText = StringTable.GetString2(1170256) Then
                    accounts(accountRow, 3) = groupDDebit
                    accounts(accountRow, 4) = groupDCredit
                End If
                If codeText = StringTable.GetString2(1177060) Then
                    accounts(accountRow, 3) = groupEDebit
                    accounts(accountRow, 4) = groupECredit
                End If
            Next

            ' A positive rounding difference overwrites one account's column, and a negative one
            ' is added as a positive value to another account.
            If decimalsMode = 0 Or decimalsMode = 99 Then
                balanceA = 0
                balanceB = 0
                balanceC = 0
                balanceD = 0
                balanceE = 0
                balanceF = 0
                balanceG = 0
                balanceH = 0
                ' For example, a debit rounding of 1 sets column 3 of the first row to 1, while -1
                ' adds 1 to column 3 of the second row. A zero difference changes neither.
                For accountRow = 1 To accountTotal
                    If Mid(CType(accounts(accountRow, 1), String), 1, 8) = StringTable.GetString2(1233860) Then
                        If debitRounding > 0 Then accounts(accountRow, 3) = debitRounding
                        If creditRounding > 0 Then accounts(accountRow, 4) = creditRounding
                    End If
                    If Mid(CType(accounts(accountRow, 1), String), 1, 8) = StringTable.GetString2(1234740) Then
                        If debitRounding < 0 Then accounts(accountRow, 3) = accounts(accountRow, 3) + Math.Abs(debitRounding)
                        If creditRounding < 0 Then accounts(accountRow, 4) = accounts(accountRow, 4) + Math.Abs(creditRounding)
                    End If
                Next
            End If

            ' A row whose column 5 holds a number N is a summary row. When its code starts with
            ' the marker string, it is rebuilt from every detail row whose code shares its first N
            ' characters. For example, N = 2 and code "6100" collect every detail row starting
            ' "61". Two special codes take the D and E group totals instead.
            For reverseRow = accountTotal To 1 Step -1
                ' A column 5 that is not blank but has Val 0 is neither a summary row here nor a
                ' detail row in the earlier passes, yet the inner loop below still sums it.
                taxCodeText = Trim(CType(accounts(reverseRow, 5), String))
                codeLength = Val(taxCodeText)
                ' Both a non-blank text and a positive count are needed, so a count of 0 or below
                ' does not make a summary row.
                If taxCodeText <> "" And codeLength > 0 Then
                    ' The code is padded with spaces before cutting, so a code shorter than N
                    ' still compares against a key of length N.
                    codeMatch = Mid(Trim(accounts(reverseRow, 1)) & Space(codeLength), 1, codeLength)
                    sumCredit = 0
                    sumDebit = 0
                    codeText = Mid(accounts(reverseRow, 1), 1, 8)
                    ' These two codes take the D and E totals directly, whether or not a prefix
                    ' match would find members.
                    If codeText = StringTable.GetString2(1177326) Or codeText = StringTable.GetString2(1177346) Then
                        If codeText = StringTable.GetString2(1177326) Then
                            If decimalsMode = 0 Or decimalsMode = 99 Then
                                accounts(reverseRow, 3) = groupDDebitWhole
                                accounts(reverseRow, 4) = groupDCreditWhole
                            Else
                                accounts(reverseRow, 3) = groupDDebit
                                accounts(reverseRow, 4) = groupDCredit
                            End If
                        End If
                        If codeText = StringTable.GetString2(1177346) Then
                            If decimalsMode = 0 Or decimalsMode = 99 Then
                                accounts(reverseRow, 3) = groupEDebitWhole
                                accounts(reverseRow, 4) = groupECreditWhole
                            Else
                                accounts(reverseRow, 3) = groupEDebit
                                accounts(reverseRow, 4) = groupECredit
                            End If
                        End If
                    Else
                        ' Summary rows whose code does not start with the marker keep whatever the
                        ' earlier steps gave them.
                        If Mid(accounts(reverseRow, 1), 1, 1) = StringTable.GetString2(1580) Then
                            For innerIndex = 1 To accountTotal
                                innerTaxValue = Val(Trim(CType(accounts(innerIndex, 5), String)))
                                ' Only rows whose column 5 evaluates to 0 are summed, so summary
                                ' rows never feed other summary rows. The row being filled is
                                ' excluded. In whole-unit mode each row is truncated before it is
                                ' added, matching the group totals.
                                If innerTaxValue = 0 And Not (innerIndex = reverseRow) And Mid(accounts(innerIndex, 1) + Space(codeLength), 1, codeLength) = codeMatch Then
                                    If decimalsMode = 0 Or decimalsMode = 99 Then
                                        sumDebit = sumDebit + Fix(accounts(innerIndex, 3))
                                        sumCredit = sumCredit + Fix(accounts(innerIndex, 4))
                                    Else
                                        sumDebit = sumDebit + accounts(innerIndex, 3)
                                        sumCredit = sumCredit + accounts(innerIndex, 4)
                                    End If
                                End If
                            Next
                            ' The sums replace the row's previous values, so a summary row with no
                            ' matching members ends at 0.
                            accounts(reverseRow, 3) = sumDebit
                            accounts(reverseRow, 4) = sumCredit
                        End If
                    End If
                End If
            Next

            balanceResult = 0
            spareCounterC = 0
            spareCounterB = 1
            rowIndex = 1
            spareCounterA = 1

            progressForm.ProgressBar.Value = 17
            progressForm.labelfondo.Text = Str(Int(progressForm.ProgressBar.Value / progressForm.ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
            progressForm.Show()
            progressForm.Refresh()

            ' The print loop walks the array from its first row, in plan order.
            rowIndex = 1

            ' The first header line is indented by 20 spaces and carries whatever clientName
            ' holds. The second header line is indented by 46 spaces.
            lineText = Space(20) & StringTable.GetString2(1337414) & clientName
            With reportForm.FlexFiscale
                .AddItem(lineText, -1)
                lineText = Space(46) & StringTable.GetString2(1337484)
                .AddItem(lineText, -1)
                .AddItem("", -1)
            End With

            ' The count starts at 3 to cover the two header lines and the blank line.
            lineCount = 3
            spareTotalC = 0
            spareTotalB = 0
            spareTotalA = 0
            spareCounterC = 0

            Dim fontSize As Integer
            Dim addedRow As Integer

            ' The loop ends at the first index past accountTotal. With no marked rows, only the
            ' header lines and the final blank line are added.
            Do
                codeText = ""
                accountNote = ""
                balanceText = Space(15)
                If rowIndex <= accountTotal Then
                    debitText = Space(15)
                    creditText = Space(15)
                    ' Each amount is formatted into a 15-character field with decimalsMode
                    ' decimals. The balance is column 3 minus column 4; for example, 122 and 95.16
                    ' give 26.84.
                    DoubleFieldFormatter.FormatFixedDouble(accounts(rowIndex, 3), debitText, 15, decimalsMode)
                    DoubleFieldFormatter.FormatFixedDouble(accounts(rowIndex, 4), creditText, 15, decimalsMode)
                    DoubleFieldFormatter.FormatFixedDouble(accounts(rowIndex, 3) - accounts(rowIndex, 4), balanceText, 15, decimalsMode)

                    ' codeText keeps this row's code for the blank-line check after the detail
                    ' lines.
                    codeText = accounts(rowIndex, 1)
                    accountNote = accounts(rowIndex, 6)
                    lineText = accounts(rowIndex, 2)
                Else
                    Exit Do
                End If

                With reportForm.FlexFiscale
                    ' The description, the two totals and the balance are joined with separator
                    ' texts into one new grid row.
                    .AddItem(lineText & StringTable.GetString2(11550) & debitText & StringTable.GetString2(11550) & creditText & StringTable.GetString2(519852) & balanceText, -1)
                    lineCount = lineCount + 1
                    ' Summary rows are drawn bold and dark blue, with a gray background unless
                    ' column 7 holds the given value.
                    If Trim(CType(accounts(rowIndex, 5), String)) <> "" Then
                        ' The current default font size is passed along so that only the style
                        ' changes to bold, across every column of the row just added.
                        fontSize = .DefaultCellStyle.Font.Size
                        .CellFont(.RowCount - 1, 0, .RowCount - 1, .Cols - 1, fontSize) = FontStyle.Bold
                        .CellFore(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = darkBlue
                        If Trim(CType(accounts(rowIndex, 7), String)) <> StringTable.GetString2(112) Then
                            .CellBack(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = lightGray
                        End If
                    End If
                End With

                ' Rows with an empty code get no detail lines.
                If accounts(rowIndex, 1) <> "" Then
                    sx_Select(BatchRunner.ReportExtraColumnRArea)
                    sx_GoTop()

                    ' The seek positions on the first work row for this code. The inner loop stops
                    ' at the first row with a different code, so only that contiguous run is
                    ' listed. When the same code appears on consecutive account rows,
                    ' lastAccountCode keeps its detail from being printed twice.
                    If sx_Seek(Trim(accounts(rowIndex, 1))) And accounts(rowIndex, 1) <> lastAccountCode Then
                        ' lastAccountCode changes only when a run of detail is actually printed.
                        lastAccountCode = accounts(rowIndex, 1)
                        Do
                            sx_Select(BatchRunner.ReportExtraColumnRArea)
                            If sx_GetString(StringTable.GetString2(599924)).Trim() <> Trim(accounts(rowIndex, 1)) Then Exit Do

                            ' Values come back as text, are turned into numbers with Val, and are
                            ' rounded to cents.
                            linkedAccount = Trim(sx_GetString(StringTable.GetString2(599934)))
                            linkedAmountRaw = sx_GetString(StringTable.GetString2(599944))
                            linkedPercentRaw = sx_GetString(StringTable.GetString2(1283452))
                            residualAmount = Val(sx_GetString(StringTable.GetString2(1283472)))
                            taxSign = sx_GetString(StringTable.GetString2(1283492))

                            linkedAmount = Math.Round(Val(linkedAmountRaw), 2)
                            docDateValue = Math.Round(Val(docDateValue), 2)
                            linkedPercent = Math.Round(Val(linkedPercentRaw), 2)
                            residualAmount = Math.Round(residualAmount, 2)

                            ' The ledger cursor is searched by the stored ledger account to fetch
                            ' that account's description.
                            sx_Select(BatchRunner.SecondaryPageCursor)
                            sx_GoTop()

                            ' A work row whose ledger account is not found on the ledger cursor is
                            ' skipped and produces no grid line.
                            If sx_Seek(linkedAccount) Then
                                accountDescription = sx_GetString(StringTable.GetString2(44606))
                                debitText = Space(15)
                                creditText = Space(15)
                                linkedPercentText = Space(15)
                                DoubleFieldFormatter.FormatFixedDouble(linkedAmount, debitText, 15, decimalsMode)
                                DoubleFieldFormatter.FormatFixedDouble(residualAmount, creditText, 15, decimalsMode)
                                ' The percent uses a five-character field with two decimals,
                                ' whatever decimalsMode is.
                                DoubleFieldFormatter.FormatFixedDouble(linkedPercent, linkedPercentText, 5, 2)
                                prefixMark = StringTable.GetString2(480)
                                suffixMark = StringTable.GetString2(480)

                                ' Rows without the VAT sign show only the amount; the VAT-share
                                ' and percent columns stay blank. VAT rows get the percent suffix
                                ' and the two marks, and a zero residual is shown as a fixed text
                                ' instead of a formatted number.
                                If taxSign <> StringTable.GetString2(106) Then
                                    ' Rows without the VAT sign get blank net and percent fields,
                                    ' which Trim then removes from the line.
                                    creditText = Space(16)
                                    linkedPercentText = Space(6)
                                Else
                                    linkedPercentText &= StringTable.GetString2(1458)
                                    prefixMark = StringTable.GetString2(1938)
                                    suffixMark = StringTable.GetString2(1744)
                                    If residualAmount = 0 Then
                                        creditText = StringTable.GetString2(1580)
                                    End If
                                End If

                                ' When the percent is zero, the last column stays blank.
                                balanceText = Space(15)
                                ' When the percent is non-zero, the balance column shows amount
                                ' minus net, which is the VAT part. For example, 122 - 95.16 =
                                ' 26.84.
                                If linkedPercent <> 0 Then
                                    DoubleFieldFormatter.FormatFixedDouble(linkedAmount - residualAmount, balanceText, 15, decimalsMode)
                                End If

                                ' A detail line holds the mark, three spaces, the ledger
                                ' description, amount, net, percent, ledger account and VAT part.
                                ' They are joined with the same separator text as the account
                                ' rows.
                                lineText = prefixMark & Space(3) & accountDescription & StringTable.GetString2(11550) & Trim(debitText) & StringTable.GetString2(11550) & Trim(creditText) & StringTable.GetString2(11550) & Trim(linkedPercentText) & StringTable.GetString2(11550) & linkedAccount & StringTable.GetString2(11550) & Trim(balanceText)
                                addedRow = reportForm.FlexFiscale.AddItem(lineText, -1)
                                ' Rows carrying the VAT mark are colored a lighter blue, using the
                                ' row index that AddItem returned.
                                If prefixMark = StringTable.GetString2(1938) Then
                                    reportForm.FlexFiscale.CellFore(addedRow, 0, addedRow, reportForm.FlexFiscale.Cols - 1) = Color.FromArgb(0, 102, 204)
                                End If
                                lineCount = lineCount + 1
                            End If

                            ' Moving to the next work row keeps the run going until the code
                            ' changes.
                            sx_Select(BatchRunner.ReportExtraColumnRArea)
                            sx_Skip(1)
                        Loop
                    End If
                End If

                ' A blank line separates the rows after this summary code.
                If Mid(codeText, 1, 8) = StringTable.GetString2(1177040) Then
                    reportForm.FlexFiscale.AddItem("", -1)
                End If

                rowIndex = rowIndex + 1

            Loop

            ' A blank line closes the detail grid before it is exported.
            reportForm.FlexFiscale.AddItem("", -1)
            lineCount = lineCount + 1

            ' The non-deductible part is the amount times (100 - percent) / 100. For example, 1000
            ' at 40 percent gives 600.
            firstAccountAmount = firstAccountAmount * (100 - firstDeductPercent) / 100
            ' The second amount was only counted when its prefix differs from the first account's.
            ' With a shared prefix it is therefore 0, and the first total carries the whole
            ' non-deductible part.
            secondAccountAmount = secondAccountAmount * (100 - secondDeductPercent) / 100
            nonDeductibleTotal = firstAccountAmount + secondAccountAmount

            ' The limit is the document total times the percentage, rounded to cents. For example,
            ' 50000 at 1 percent gives 500, and a non-deductible total of 600 leaves an excess of
            ' 100.
            deductibleLimit = Math.Round(documentTotal * taxablePercent / 100, 2)
            ' A total equal to the limit counts as no excess.
            If nonDeductibleTotal > deductibleLimit Then
                excessAmount = nonDeductibleTotal - deductibleLimit
                excessNote = StringTable.GetString2(1337570)
                ' The excess note and amount are written to record 1 of this area. That record is
                ' where the first cost label and amount are read from further down.
                BatchRunner.UseFirstArea(StringTable.GetString2(70))
                sx_Go(1)
                sx_Replace(StringTable.GetString2(1337612), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(excessNote))
                sx_Replace(StringTable.GetString2(1134008), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(CStr(excessAmount)))
                sx_Close()
            Else
                excessNote = Space(30)
                excessAmount = 0
            End If

            ' Names start as the account codes and values start at 0, and the lookup receives them
            ' for each account. Whatever the names hold afterwards is shown in the summary
            ' message.
            BatchRunner.OpenReportTertiaryTable("", True)
            firstAccountName = firstAccount
            secondAccountName = secondAccount
            firstAccountValue = 0
            secondAccountValue = 0
            CodeUtils.RecordLookup.LoadRecordAmount(firstAccount, firstAccountName, firstAccountValue)
            CodeUtils.RecordLookup.LoadRecordAmount(secondAccount, secondAccountName, secondAccountValue)
            sx_Close()

            documentTotalText = Space(15)
            taxablePercentText = Space(6)
            deductibleLimitText = Space(15)
            nonDeductibleText = Space(15)
            excessText = Space(15)

            ' This assumes the year sits at characters 7 to 10 of the date text.
            previousYear = Trim(Str(Val(Mid(AppState.CurrentDateTimeText, 7, 4)) - 1))

            ' The message figures are formatted with two decimals each, independent of
            ' decimalsMode.
            DoubleFieldFormatter.FormatFixedDouble(documentTotal, documentTotalText, 15, 2)
            DoubleFieldFormatter.FormatFixedDouble(taxablePercent, taxablePercentText, 6, 2)
            DoubleFieldFormatter.FormatFixedDouble(deductibleLimit, deductibleLimitText, 15, 2)
            DoubleFieldFormatter.FormatFixedDouble(nonDeductibleTotal, nonDeductibleText, 15, 2)
            DoubleFieldFormatter.FormatFixedDouble(excessAmount, excessText, 15, 2)

            firstAmountText = Space(15)
            secondAmountText = Space(15)

            firstValueText = Space(7)
            secondValueText = Space(7)

            DoubleFieldFormatter.FormatFixedDouble(firstAccountAmount, firstAmountText, 15, 2)
            DoubleFieldFormatter.FormatFixedDouble(secondAccountAmount, secondAmountText, 15, 2)

            DoubleFieldFormatter.FormatFixedDouble(firstAccountValue, firstValueText, 6, 2)
            DoubleFieldFormatter.FormatFixedDouble(secondAccountValue, secondValueText, 6, 2)

            ' Zero values are replaced by a fixed text, so the message never shows an empty
            ' amount.
            If Val(documentTotalText) = 0 Then documentTotalText = Space(12) & StringTable.GetString2(31134)
            If Val(deductibleLimitText) = 0 Then deductibleLimitText = Space(12) & StringTable.GetString2(31134)
            If Val(excessText) = 0 Then excessText = Space(12) & StringTable.GetString2(31134)

            Dim dateFormatter As QuickMastro.DateFormatter
            ' The summary message boxes are skipped when totalsFlag equals this value.
            If totalsFlag <> StringTable.GetString2(1059320) Then
                dateFormatter = New QuickMastro.DateFormatter
                ' The message lists the previous year with the document total, percentage and
                ' limit. It then gives the current year (characters 7 to 10 of the date text) with
                ' the non-deductible total and the excess. Last comes each account name, cut or
                ' padded to 30 characters, with its non-deductible amount and deductible
                ' percentage.
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1337636) & previousYear & StringTable.GetString2(353698) & documentTotalText & StringTable.GetString2(1337760) & taxablePercentText & StringTable.GetString2(1337810) & deductibleLimitText & StringTable.GetString2(1337820) & Mid(AppState.CurrentDateTimeText, 7, 4) & StringTable.GetString2(353698) & nonDeductibleText & StringTable.GetString2(1337886) & excessText & StringTable.GetString2(1337962) & Mid(firstAccountName & Space(30), 1, 30) & StringTable.GetString2(353698) & Trim(firstAmountText) & StringTable.GetString2(1338016) & dateFormatter.Format(firstDeductPercent, StringTable.GetString2(60400)) & StringTable.GetString2(1338074) & Mid(secondAccountName & Space(30), 1, 30) & StringTable.GetString2(353698) & Trim(secondAmountText) & StringTable.GetString2(1338016) & dateFormatter.Format(secondDeductPercent, StringTable.GetString2(60400)) & StringTable.GetString2(1338086),
                                                   MsgBoxStyle.Information, StringTable.GetString2(1074150))

                ' A second notice follows when any non-deductible amount was found.
                If nonDeductibleTotal > 0 Then
                    QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1338262), MsgBoxStyle.Information, StringTable.GetString2(1720))
                End If
            End If

            ' Only the detail grid is exported, and this happens before the summary grid is
            ' filled.
            CsvSupport.ExcelExport.ExportGridToFile(AppState.ExportFilePath, reportForm.FlexFiscale, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, False, 0, "", False, -1, 0)

            ' Record 1 of the first area holds nine cost labels and amounts, nine revenue labels
            ' and amounts, the two rates and the credit values. If an excess was written above,
            ' its note and amount are what cost slot 1 reads now.
            BatchRunner.UseFirstArea(StringTable.GetString2(70))
            sx_Go(1)
            costLabelA1 = sx_GetString(StringTable.GetString2(1337612))
            costLabelA2 = sx_GetString(StringTable.GetString2(1286086))
            costLabelA3 = sx_GetString(StringTable.GetString2(1286110))
            costLabelA4 = sx_GetString(StringTable.GetString2(1286134))
            costLabelA5 = sx_GetString(StringTable.GetString2(1286158))
            costLabelA6 = sx_GetString(StringTable.GetString2(1286182))
            costLabelA7 = sx_GetString(StringTable.GetString2(1286206))
            costLabelA8 = sx_GetString(StringTable.GetString2(1286230))
            costLabelA9 = sx_GetString(StringTable.GetString2(1286254))
            costAmountA1 = sx_GetDouble(StringTable.GetString2(1134008))
            costAmountA2 = sx_GetDouble(StringTable.GetString2(1134032))
            costAmountA3 = sx_GetDouble(StringTable.GetString2(1134056))
            costAmountA4 = sx_GetDouble(StringTable.GetString2(1134080))
            costAmountA5 = sx_GetDouble(StringTable.GetString2(1134104))
            costAmountA6 = sx_GetDouble(StringTable.GetString2(1134128))
            costAmountA7 = sx_GetDouble(StringTable.GetString2(1134152))
            costAmountA8 = sx_GetDouble(StringTable.GetString2(1134176))
            costAmountA9 = sx_GetDouble(StringTable.GetString2(1134200))
            revenueLabelA1 = sx_GetString(StringTable.GetString2(1286278))
            revenueLabelA2 = sx_GetString(StringTable.GetString2(1286300))
            revenueLabelA3 = sx_GetString(StringTable.GetString2(1286322))
            revenueLabelA4 = sx_GetString(StringTable.GetString2(1286344))
            revenueLabelA5 = sx_GetString(StringTable.GetString2(1286366))
            revenueLabelA6 = sx_GetString(StringTable.GetString2(1286388))
            revenueLabelA7 = sx_GetString(StringTable.GetString2(1286410))
            revenueLabelA8 = sx_GetString(StringTable.GetString2(1286432))
            revenueLabelA9 = sx_GetString(StringTable.GetString2(1286454))
            revenueAmountA1 = sx_GetDouble(StringTable.GetString2(1134224))
            revenueAmountA2 = sx_GetDouble(StringTable.GetString2(1134246))
            revenueAmountA3 = sx_GetDouble(StringTable.GetString2(1134268))
            revenueAmountA4 = sx_GetDouble(StringTable.GetString2(1134290))
            revenueAmountA5 = sx_GetDouble(StringTable.GetString2(1134312))
            revenueAmountA6 = sx_GetDouble(StringTable.GetString2(1134334))
            revenueAmountA7 = sx_GetDouble(StringTable.GetString2(1134356))
            revenueAmountA8 = sx_GetDouble(StringTable.GetString2(1134378))
            revenueAmountA9 = sx_GetDouble(StringTable.GetString2(1134400))
            costRate = sx_GetDouble(StringTable.GetString2(304898))
            revenueRate = sx_GetDouble(StringTable.GetString2(304922))
            costCreditA = sx_GetDouble(StringTable.GetString2(304944))
            costCreditB = sx_GetDouble(StringTable.GetString2(304968))
            extraValueA = sx_GetDouble(StringTable.GetString2(1134422))
            extraValueB = sx_GetDouble(StringTable.GetString2(1134446))
            revenueCreditA = sx_GetDouble(StringTable.GetString2(304992))
            revenueCreditB = sx_GetDouble(StringTable.GetString2(305014))
            extraValueC = sx_GetDouble(StringTable.GetString2(1134470))
            extraValueD = sx_GetDouble(StringTable.GetString2(1134492))
            ' A second record is appended when it is missing, so the reads below never land on
            ' end-of-file.
            sx_Go(2)
            If sx_Eof() Then
                sx_AppendBlank()
                sx_Go(2)
            End If
            ' Record 2 uses the same fields, which are read into the B slots.
            costLabelB1 = sx_GetString(StringTable.GetString2(1337612))
            costLabelB2 = sx_GetString(StringTable.GetString2(1286086))
            costLabelB3 = sx_GetString(StringTable.GetString2(1286110))
            costLabelB4 = sx_GetString(StringTable.GetString2(1286134))
            costLabelB5 = sx_GetString(StringTable.GetString2(1286158))
            costLabelB6 = sx_GetString(StringTable.GetString2(1286182))
            costLabelB7 = sx_GetString(StringTable.GetString2(1286206))
            costLabelB8 = sx_GetString(StringTable.GetString2(1286230))
            costLabelB9 = sx_GetString(StringTable.GetString2(1286254))
            costAmountB1 = sx_GetDouble(StringTable.GetString2(1134008))
            costAmountB2 = sx_GetDouble(StringTable.GetString2(1134032))
            costAmountB3 = sx_GetDouble(StringTable.GetString2(1134056))
            costAmountB4 = sx_GetDouble(StringTable.GetString2(1134080))
            costAmountB5 = sx_GetDouble(StringTable.GetString2(1134104))
            costAmountB6 = sx_GetDouble(StringTable.GetString2(1134128))
            costAmountB7 = sx_GetDouble(StringTable.GetString2(1134152))
            costAmountB8 = sx_GetDouble(StringTable.GetString2(1134176))
            costAmountB9 = sx_GetDouble(StringTable.GetString2(1134200))
            revenueLabelB1 = sx_GetString(StringTable.GetString2(1286278))
            revenueLabelB2 = sx_GetString(StringTable.GetString2(1286300))
            revenueLabelB3 = sx_GetString(StringTable.GetString2(1286322))
            revenueLabelB4 = sx_GetString(StringTable.GetString2(1286344))
            revenueLabelB5 = sx_GetString(StringTable.GetString2(1286366))
            revenueLabelB6 = sx_GetString(StringTable.GetString2(1286388))
            revenueLabelB7 = sx_GetString(StringTable.GetString2(1286410))
            revenueLabelB8 = sx_GetString(StringTable.GetString2(1286432))
            revenueLabelB9 = sx_GetString(StringTable.GetString2(1286454))
            revenueAmountB1 = sx_GetDouble(StringTable.GetString2(1134224))
            revenueAmountB2 = sx_GetDouble(StringTable.GetString2(1134246))
            revenueAmountB3 = sx_GetDouble(StringTable.GetString2(1134268))
            revenueAmountB4 = sx_GetDouble(StringTable.GetString2(1134290))
            revenueAmountB5 = sx_GetDouble(StringTable.GetString2(1134312))
            revenueAmountB6 = sx_GetDouble(StringTable.GetString2(1134334))
            revenueAmountB7 = sx_GetDouble(StringTable.GetString2(1134356))
            revenueAmountB8 = sx_GetDouble(StringTable.GetString2(1134378))
            revenueAmountB9 = sx_GetDouble(StringTable.GetString2(1134400))
            sx_Close()

            ' The tax total was built with the opposite sign, so it is negated before being added
            ' to the invoice debit.
            roundingTaxTotal = -roundingTaxTotal
            ' For example, an invoice debit of 10000 and a negated tax total of -2200 give 7800.
            invoicesWithRounding = invoiceDebit + roundingTaxTotal
            ' Total costs add slots 1 to 5 of both records to the invoice figure. The same slot
            ' sum is also kept on its own as otherCosts.
            totalCosts = invoicesWithRounding + costAmountA1 + costAmountA2 + costAmountA3 + costAmountA4 + costAmountA5 + costAmountB1 + costAmountB2 + costAmountB3 + costAmountB4 + costAmountB5
            ' Tax is the total times the rate, rounded to cents and never below zero. For example,
            ' 10000 at 4 gives 400.
            costTax = Math.Round(totalCosts * costRate / 100, 2)
            costCredits = costCreditA + costCreditB
            If costTax < 0 Then
                costTax = 0
            End If
            ' The balance subtracts slots 6 to 9 of both records from the tax. For example, a tax
            ' of 400, deductions of 150 and credits of 50 give 250 before credits and 200 after.
            costBalance = costTax - costAmountA6 - costAmountA7 - costAmountA8 - costAmountA9
            costBalance = costBalance - costAmountB6 - costAmountB7 - costAmountB8 - costAmountB9
            ' The balance before credits is kept for its own line before the credits are
            ' subtracted.
            costBalanceBeforeCredits = costBalance
            costBalance = costBalance - costCredits
            otherCosts = costAmountA1 + costAmountA2 + costAmountA3 + costAmountA4 + costAmountA5 + costAmountB1 + costAmountB2 + costAmountB3 + costAmountB4 + costAmountB5
            costDeductions = costAmountA6 + costAmountA7 + costAmountA8 + costAmountA9 + costAmountB6 + costAmountB7 + costAmountB8 + costAmountB9
            ' Revenue invoices use the net columns of groups A and B.
            revenueInvoices = groupACredit - groupBCredit
            ' Total revenues add the split total and revenue slots 1 to 5 of both records to the
            ' invoice figure. The revenue tax, balance and credits then follow the same steps as
            ' the cost side.
            totalRevenues = revenueInvoices + splitDebitTotal + revenueAmountA1 + revenueAmountA2 + revenueAmountA3 + revenueAmountA4 + revenueAmountA5 + revenueAmountB1 + revenueAmountB2 + revenueAmountB3 + revenueAmountB4 + revenueAmountB5
            otherRevenues = revenueAmountA1 + revenueAmountA2 + revenueAmountA3 + revenueAmountA4 + revenueAmountA5 + revenueAmountB1 + revenueAmountB2 + revenueAmountB3 + revenueAmountB4 + revenueAmountB5
            ' Like the cost tax, this is rounded to cents and raised to 0 when negative.
            revenueTax = Math.Round(totalRevenues * revenueRate / 100, 2)
            If revenueTax < 0 Then
                revenueTax = 0
            End If
            revenueCredits = revenueCreditA + revenueCreditB
            revenueBalance = revenueTax - revenueAmountA6 - revenueAmountA7 - revenueAmountA8 - revenueAmountA9
            revenueBalance = revenueBalance - revenueAmountB6 - revenueAmountB7 - revenueAmountB8 - revenueAmountB9
            revenueBalanceBeforeCredits = revenueBalance
            revenueBalance = revenueBalance - revenueCredits
            revenueDeductions = revenueAmountA6 + revenueAmountA7 + revenueAmountA8 + revenueAmountA9 + revenueAmountB6 + revenueAmountB7 + revenueAmountB8 + revenueAmountB9

            lineCount = 1

            With reportForm.FlexImposte
                ' The title line takes the first 50 characters of the spacer text, a caption and
                ' the current year from the date text. It is drawn bold on a light gray
                ' background.
                lineText = Mid(AppState.SpacerThirty, 1, 50) & StringTable.GetString2(1338598) & Mid(AppState.CurrentDateTimeText, 7, 4)
                Dim headerRow As Integer = .AddItem(lineText, -1)
                .CellBack(headerRow, 0, headerRow, .Cols - 1) = Color.FromArgb(240, 240, 240)
                .CellFont(.RowCount - 1, 0, .RowCount - 1, .Cols - 1, .DefaultCellStyle.Font.Size) = FontStyle.Bold
                ' Client modes 2, 4, 5 and 8 use a different set of captions here and in the tax
                ' and balance lines.
                If AppState.CacheMinutes = 2 Or AppState.CacheMinutes = 4 Or AppState.CacheMinutes = 5 Or AppState.CacheMinutes = 8 Then
                    lineText = Space(15) & StringTable.GetString2(1286540)
                Else
                    lineText = Space(15) & StringTable.GetString2(1338642)
                End If
                headerRow = .AddItem(lineText, -1)
                .CellBack(headerRow, 0, headerRow, .Cols - 1) = Color.FromArgb(240, 240, 240)
                .CellFont(.RowCount - 1, 0, .RowCount - 1, .Cols - 1, .DefaultCellStyle.Font.Size) = FontStyle.Bold

                debitText = Space(16)
                rightText = Space(16)
                ' The first figures line pairs the cost invoices with the revenue invoices. The
                ' left field keeps its padding, and the right one is trimmed.
                DoubleFieldFormatter.FormatFixedDouble(invoiceDebit, debitText, 16, decimalsMode)
                DoubleFieldFormatter.FormatFixedDouble(revenueInvoices, rightText, 16, decimalsMode)
                lineText = StringTable.GetString2(1286582) & debitText & StringTable.GetString2(1338680) & Trim(rightText)
                .AddItem(lineText, -1)
                .CellFont(.RowCount - 1, 0, .RowCount - 1, .Cols - 1, .DefaultCellStyle.Font.Size) = FontStyle.Bold

                debitText = Space(16)
                ' The next line shows the negated tax total on the left and the split total on the
                ' right.
                DoubleFieldFormatter.FormatFixedDouble(roundingTaxTotal, debitText, 16, decimalsMode)
                DoubleFieldFormatter.FormatFixedDouble(splitDebitTotal, rightText, 16, decimalsMode)
                lineText = StringTable.GetString2(1338762) & debitText & StringTable.GetString2(1338804) & Trim(rightText)
                .AddItem(lineText, -1)
                .CellFont(.RowCount - 1, 0, .RowCount - 1, .Cols - 1, .DefaultCellStyle.Font.Size) = FontStyle.Bold
                ' A fixed separator line follows, and the same text is reused between later
                ' blocks.
                lineText = StringTable.GetString2(1338844)
                .AddItem(lineText, -1)

                debitText = Space(16)
                rightText = Space(16)
                ' The subtotal line shows invoices plus the tax total on the left, and revenue
                ' invoices plus the split total on the right.
                DoubleFieldFormatter.FormatFixedDouble(invoicesWithRounding, debitText, 16, decimalsMode)
                DoubleFieldFormatter.FormatFixedDouble(revenueInvoices + splitDebitTotal, rightText, 16, decimalsMode)
                lineText = StringTable.GetString2(1286672) & debitText & StringTable.GetString2(621042) & rightText
                .AddItem(lineText, -1)
                .CellFont(.RowCount - 1, 0, .RowCount - 1, .Cols - 1, .DefaultCellStyle.Font.Size) = FontStyle.Bold

                lineText = StringTable.GetString2(1338844)
                .AddItem(lineText, -1)

                lineText = StringTable.GetString2(1338926)
                .AddItem(lineText, -1)
                .CellFont(.RowCount - 1, 0, .RowCount - 1, .Cols - 1, .DefaultCellStyle.Font.Size) = FontStyle.Bold

                ' The gray background goes to the row added last, which is the block title.
                .CellBack(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = Color.FromArgb(240, 240, 240)
                debitText = Space(16)
                rightText = Space(16)
                ' One line is added for each of slots 1 to 5 of record 1, then of record 2. Each
                ' line holds the cost label, cost amount, revenue label and revenue amount.
                DoubleFieldFormatter.FormatFixedDouble(costAmountA1, debitText, 16, decimalsMode)
                DoubleFieldFormatter.FormatFixedDouble(revenueAmountA1, rightText, 16, decimalsMode)
                lineText = costLabelA1 & StringTable.GetString2(11550) & debitText & StringTable.GetString2(11550) & revenueLabelA1 & StringTable.GetString2(11550) & Trim(rightText)
                .AddItem(lineText, -1)

                debitText = Space(16)
                rightText = Space(16)
                DoubleFieldFormatter.FormatFixedDouble(costAmountA2, debitText, 16, decimalsMode)
                DoubleFieldFormatter.FormatFixedDouble(revenueAmountA2, rightText, 16, decimalsMode)
                lineText = costLabelA2 & StringTable.GetString2(11550) & debitText & StringTable.GetString2(11550) & revenueLabelA2 & StringTable.GetString2(11550) & Trim(rightText)
                .AddItem(lineText, -1)

                debitText = Space(16)
                rightText = Space(16)
                DoubleFieldFormatter.FormatFixedDouble(costAmountA3, debitText, 16, decimalsMode)
                DoubleFieldFormatter.FormatFixedDouble(revenueAmountA3, rightText, 16, decimalsMode)
                lineText = costLabelA3 & StringTable.GetString2(11550) & debitText & StringTable.GetString2(11550) & revenueLabelA3 & StringTable.GetString2(11550) & Trim(rightText)
                .AddItem(lineText, -1)

                debitText = Space(16)
                DoubleFieldFormatter.FormatFixedDouble(costAmountA4, debitText, 16, decimalsMode)
                DoubleFieldFormatter.FormatFixedDouble(revenueAmountA4, rightText, 16, decimalsMode)
                lineText = costLabelA4 & StringTable.GetString2(11550) & Trim(debitText) & StringTable.GetString2(11550) & revenueLabelA4 & StringTable.GetString2(11550) & Trim(rightText)
                .AddItem(lineText, -1)

                debitText = Space(16)
                DoubleFieldFormatter.FormatFixedDouble(costAmountA5, debitText, 16, decimalsMode)
                DoubleFieldFormatter.FormatFixedDouble(revenueAmountA5, rightText, 16, decimalsMode)
                lineText = costLabelA5 & StringTable.GetString2(11550) & Trim(debitText) & StringTable.GetString2(11550) & revenueLabelA5 & StringTable.GetString2(11550) & Trim(rightText)
                .AddItem(lineText, -1)

                debitText = Space(16)
                rightText = Space(16)
                DoubleFieldFormatter.FormatFixedDouble(costAmountB1, debitText, 16, decimalsMode)
                DoubleFieldFormatter.FormatFixedDouble(revenueAmountB1, rightText, 16, decimalsMode)
                lineText = costLabelB1 & StringTable.GetString2(11550) & debitText & StringTable.GetString2(11550) & revenueLabelB1 & StringTable.GetString2(11550) & Trim(rightText)
                .AddItem(lineText, -1)

                debitText = Space(16)
                rightText = Space(16)
                DoubleFieldFormatter.FormatFixedDouble(costAmountB2, debitText, 16, decimalsMode)
                DoubleFieldFormatter.FormatFixedDouble(revenueAmountB2, rightText, 16, decimalsMode)
                lineText = costLabelB2 & StringTable.GetString2(11550) & debitText & StringTable.GetString2(11550) & revenueLabelB2 & StringTable.GetString2(11550) & Trim(rightText)
                .AddItem(lineText, -1)

                debitText = Space(16)
                rightText = Space(16)
                DoubleFieldFormatter.FormatFixedDouble(costAmountB3, debitText, 16, decimalsMode)
                DoubleFieldFormatter.FormatFixedDouble(revenueAmountB3, rightText, 16, decimalsMode)
                lineText = costLabelB3 & StringTable.GetString2(11550) & debitText & StringTable.GetString2(11550) & revenueLabelB3 & StringTable.GetString2(11550) & Trim(rightText)
                .AddItem(lineText, -1)

                debitText = Space(16)
                DoubleFieldFormatter.FormatFixedDouble(costAmountB4, debitText, 16, decimalsMode)
                DoubleFieldFormatter.FormatFixedDouble(revenueAmountB4, rightText, 16, decimalsMode)
                lineText = costLabelB4 & StringTable.GetString2(11550) & Trim(debitText) & StringTable.GetString2(11550) & revenueLabelB4 & StringTable.GetString2(11550) & Trim(rightText)
                .AddItem(lineText, -1)

                debitText = Space(16)
                DoubleFieldFormatter.FormatFixedDouble(costAmountB5, debitText, 16, decimalsMode)
                DoubleFieldFormatter.FormatFixedDouble(revenueAmountB5, rightText, 16, decimalsMode)
                lineText = costLabelB5 & StringTable.GetString2(11550) & Trim(debitText) & StringTable.GetString2(11550) & revenueLabelB5 & StringTable.GetString2(11550) & Trim(rightText)
                .AddItem(lineText, -1)

                lineText = StringTable.GetString2(1338844)
                .AddItem(lineText, -1)

                ' These slot subtotals equal otherCosts and otherRevenues, which are part of the
                ' totals on the next line.
                DoubleFieldFormatter.FormatFixedDouble(otherCosts, debitText, 16, decimalsMode)
                DoubleFieldFormatter.FormatFixedDouble(otherRevenues, rightText, 16, decimalsMode)
                lineText = StringTable.GetString2(1339036) & debitText & StringTable.GetString2(1339076) & Trim(rightText)
                .AddItem(lineText, -1)
                .CellFont(.RowCount - 1, 0, .RowCount - 1, .Cols - 1, .DefaultCellStyle.Font.Size) = FontStyle.Bold

                .CellBack(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = Color.FromArgb(240, 240, 240)
                debitText = Space(16)
                rightText = Space(16)
                ' These totals are the bases that the tax line applies each rate to.
                DoubleFieldFormatter.FormatFixedDouble(totalCosts, debitText, 16, decimalsMode)
                DoubleFieldFormatter.FormatFixedDouble(totalRevenues, rightText, 16, decimalsMode)
                lineText = StringTable.GetString2(1286836) & debitText & StringTable.GetString2(1286878) & Trim(rightText)
                .AddItem(lineText, -1)
                .CellFont(.RowCount - 1, 0, .RowCount - 1, .Cols - 1, .DefaultCellStyle.Font.Size) = FontStyle.Bold

                debitText = Space(16)
                DoubleFieldFormatter.FormatFixedDouble(costTax, debitText, 16, decimalsMode)
                rightText = Space(16)
                DoubleFieldFormatter.FormatFixedDouble(revenueTax, rightText, 16, decimalsMode)
                If AppState.CacheMinutes = 2 Or AppState.CacheMinutes = 4 Or AppState.CacheMinutes = 5 Or AppState.CacheMinutes = 8 Then
                    ' Str of the rate with Trim prints it without padding; for example, 4 prints
                    ' as 4.
                    lineText = StringTable.GetString2(1339118) & Trim(Str(costRate)) & StringTable.GetString2(1286964) & debitText & StringTable.GetString2(1286972) & Trim(Str(revenueRate)) & StringTable.GetString2(1286964) & Trim(rightText)
                Else
                    lineText = StringTable.GetString2(1339134) & Trim(Str(costRate)) & StringTable.GetString2(1286964) & debitText & StringTable.GetString2(1286972) & Trim(Str(revenueRate)) & StringTable.GetString2(1286964) & Trim(rightText)
                End If
                .AddItem(lineText, -1)
                .CellFont(.RowCount - 1, 0, .RowCount - 1, .Cols - 1, .DefaultCellStyle.Font.Size) = FontStyle.Bold
                ' A line with a fixed text separates the tax block from the deductions.
                .AddItem(StringTable.GetString2(480), -1)
                lineText = StringTable.GetString2(1339148)
                .AddItem(lineText, -1)
                .CellFont(.RowCount - 1, 0, .RowCount - 1, .Cols - 1, .DefaultCellStyle.Font.Size) = FontStyle.Bold

                .CellBack(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = Color.FromArgb(240, 240, 240)
                debitText = Space(16)
                ' Deduction lines follow, each pairing a cost slot with the revenue slot of the
                ' same number.
                DoubleFieldFormatter.FormatFixedDouble(costAmountA6, debitText, 16, decimalsMode)
                DoubleFieldFormatter.FormatFixedDouble(revenueAmountA6, rightText, 16, decimalsMode)
                lineText = costLabelA6 & StringTable.GetString2(11550) & debitText & StringTable.GetString2(11550) & revenueLabelA6 & StringTable.GetString2(11550) & Trim(rightText)
                .AddItem(lineText, -1)

                debitText = Space(16)
                DoubleFieldFormatter.FormatFixedDouble(costAmountA7, debitText, 16, decimalsMode)
                DoubleFieldFormatter.FormatFixedDouble(revenueAmountA7, rightText, 16, decimalsMode)
                lineText = costLabelA7 & StringTable.GetString2(11550) & debitText & StringTable.GetString2(11550) & revenueLabelA7 & StringTable.GetString2(11550) & Trim(rightText)
                .AddItem(lineText, -1)

                debitText = Space(16)
                DoubleFieldFormatter.FormatFixedDouble(costAmountA8, debitText, 16, decimalsMode)
                DoubleFieldFormatter.FormatFixedDouble(revenueAmountA8, rightText, 16, decimalsMode)
                lineText = costLabelA8 & StringTable.GetString2(11550) & debitText & StringTable.GetString2(11550) & revenueLabelA8 & StringTable.GetString2(11550) & Trim(rightText)
                .AddItem(lineText, -1)

                debitText = Space(16)
                DoubleFieldFormatter.FormatFixedDouble(costAmountA9, debitText, 16, decimalsMode)
                DoubleFieldFormatter.FormatFixedDouble(revenueAmountA9, rightText, 16, decimalsMode)
                lineText = costLabelA9 & StringTable.GetString2(11550) & debitText & StringTable.GetString2(11550) & revenueLabelA9 & StringTable.GetString2(11550) & Trim(rightText)
                .AddItem(lineText, -1)

                debitText = Space(16)
                DoubleFieldFormatter.FormatFixedDouble(costAmountB6, debitText, 16, decimalsMode)
                DoubleFieldFormatter.FormatFixedDouble(revenueAmountB6, rightText, 16, decimalsMode)
                lineText = costLabelB6 & StringTable.GetString2(11550) & debitText & StringTable.GetString2(11550) & revenueLabelB6 & StringTable.GetString2(11550) & Trim(rightText)
                .AddItem(lineText, -1)

                ' The deduction totals cover slots 6 to 9 of both records, as in the balance
                ' computation.
                DoubleFieldFormatter.FormatFixedDouble(costDeductions, debitText, 16, decimalsMode)
                DoubleFieldFormatter.FormatFixedDouble(revenueDeductions, rightText, 16, decimalsMode)
                lineText = StringTable.GetString2(1339240) & debitText & StringTable.GetString2(1339300) & Trim(rightText)
                .AddItem(lineText, -1)

                DoubleFieldFormatter.FormatFixedDouble(costBalanceBeforeCredits, hybridLeftText, 16, decimalsMode)
                DoubleFieldFormatter.FormatFixedDouble(revenueBalanceBeforeCredits, hybridRightText, 16, decimalsMode)
                ' Bold and gray go to the deduction total line. It is still the last row at this
                ' point, because the balance line is added only after these two calls.
                .CellFont(.RowCount - 1, 0, .RowCount - 1, .Cols - 1, .DefaultCellStyle.Font.Size) = FontStyle.Bold

                .CellBack(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = Color.FromArgb(240, 240, 240)
                lineText = StringTable.GetString2(1339362) & hybridLeftText & StringTable.GetString2(1339412) & Trim(hybridRightText)
                .AddItem(lineText, -1)
                debitText = Space(16)
                ' The credit line shows the summed credits of each side, both trimmed.
                DoubleFieldFormatter.FormatFixedDouble(costCredits, debitText, 16, decimalsMode)
                DoubleFieldFormatter.FormatFixedDouble(revenueCredits, rightText, 16, decimalsMode)
                lineText = StringTable.GetString2(1287036) & Trim(debitText) & StringTable.GetString2(1287072) & Trim(rightText)
                .AddItem(lineText, -1)
                .CellFont(.RowCount - 1, 0, .RowCount - 1, .Cols - 1, .DefaultCellStyle.Font.Size) = FontStyle.Bold

                lineText = StringTable.GetString2(1338844)
                .AddItem(lineText, -1)

                debitText = Space(16)
                ' The final balance line uses the balances after credits. Its caption depends on
                ' the same client modes as the header.
                DoubleFieldFormatter.FormatFixedDouble(costBalance, debitText, 16, decimalsMode)
                DoubleFieldFormatter.FormatFixedDouble(revenueBalance, rightText, 16, decimalsMode)
                If AppState.CacheMinutes = 2 Or AppState.CacheMinutes = 4 Or AppState.CacheMinutes = 5 Or AppState.CacheMinutes = 8 Then
                    lineText = StringTable.GetString2(1339464) & debitText & StringTable.GetString2(1339494) & Trim(rightText)
                Else
                    lineText = StringTable.GetString2(1339524) & debitText & StringTable.GetString2(1339494) & Trim(rightText)
                End If

                .AddItem(lineText, -1)
                .CellFont(.RowCount - 1, 0, .RowCount - 1, .Cols - 1, .DefaultCellStyle.Font.Size) = FontStyle.Bold
                .AddItem(StringTable.GetString2(480), -1)
                ' headerRow still holds the index of the second header line, whose background is
                ' set again here.
                .CellBack(headerRow, 0, headerRow, .Cols - 1) = Color.FromArgb(240, 240, 240)
            End With

            progressForm.ProgressBar.Value = 19
            progressForm.labelfondo.Text = Str(Int(progressForm.ProgressBar.Value / progressForm.ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
            progressForm.Show()
            progressForm.Refresh()

            ' Every area is closed and the progress dialog removed before the checkup form opens.
            sx_CloseAll()
            progressForm.Close()

            ' The checkup form appears only when at least one ledger code found no matching detail
            ' account.
            If messageCount > 0 Then
                ' The form lists fixed header lines, each collected message in order, and fixed
                ' footer lines. ShowDialog blocks until the user closes the form, after which it
                ' is disposed.
                Dim checkupForm As New MessageLists.frmCheckup
                checkupForm.AddGridRow(StringTable.GetString2(1160210), "", False)
                checkupForm.AddGridRow(StringTable.GetString2(566496), "", False)
                For idx = 1 To messageCount
                    checkupForm.AddGridRow(checkMessages(idx), "", False)
                Next
                checkupForm.AddGridRow(StringTable.GetString2(566496), "", False)
                checkupForm.AddGridRow(StringTable.GetString2(1157462), "", False)
                checkupForm.AddGridRow(StringTable.GetString2(1177900), "", False)
                checkupForm.AddGridRow(StringTable.GetString2(1157664), "", False)
                checkupForm.AddGridRow("", "", False)
                checkupForm.AddGridRow(StringTable.GetString2(1177996), "", False)
                checkupForm.AddGridRow(StringTable.GetString2(1157962), "", False)
                checkupForm.AddGridRow(StringTable.GetString2(1158210), "", False)
                checkupForm.AddGridRow(StringTable.GetString2(566496), "", False)
                checkupForm.ShowDialog()
                checkupForm.Dispose()
            End If
            ' Reaching this point means the build finished normally.
            BuildFiscalReport = 0

            Exit Function

L2:
            ' Yes resumes at the failing statement, and the default button is No. Declining
            ' returns -1.
            If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(1064936) & Err.Description & StringTable.GetString2(480) & Err.Number & StringTable.GetString2(489566),
                                                  MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                ' Resume runs the failing statement again, so an error that persists brings this
                ' prompt back.
                Resume
            End If
            ' Declining closes every open area before the result is set to -1.
            sx_CloseAll()
            ' The check covers errors raised before the dialog was created.
            If progressForm IsNot Nothing Then progressForm.Close()
            BuildFiscalReport = -1
            Exit Function
        End Function

    End Module
End Namespace
