' Computes one period's tax and balance settlement from per-entry gross, net and offset arrays,
' stores the result in a period table, and renders it as rows of a report grid. BuildPeriodReport
' first buckets up to 100 entries by type. It then reads two rate fields and a reference date,
' picks the period table and position, and derives the charge, the collected amount, a debit or
' credit balance and the tax split out of the debit. It writes these figures back and places the
' credit at the following position as that position's opening balance. Results also leave through
' the ByRef arguments and through AppState.CreditLimit in prepaid mode, and an optional detail
' block repeats the intermediate figures.
Imports Apollo.ApolloAPI
Imports Resources2
Imports SessionState
Imports AmountTools
Imports Calculations
Imports Data

Namespace ApolloGridReports
Partial Module AllocationReport

    'OVERLOAD CON IMPORTI SCORPORO IVA E ICA SUL RICAVO
    Public Sub BuildPeriodReport(showDetail As Boolean, ByVal period As String, ByRef taxAmount As Double, startDate As String, endDate As String, ByRef grossValues As Object, ByRef netValues As Object, ByVal entryTypes As Object, ByRef taxableAmount As Decimal, ByRef costTotal As Decimal, ByRef grid As UC_FLEXGRID.UC_DataGridView, reserved As Object, ByRef lossAmount As Decimal, ByRef totals As ReportTotals, ByVal carriedAmount As Decimal, ByVal deductedAmount As Decimal, ByVal extraIncome As Decimal, ByVal extraCost As Decimal, ByVal regionalContribution As Decimal, ByVal otherIncome As Decimal, ByVal excludedIncome As Decimal, ByVal spareIncome As Decimal, ByVal firstReduction As Decimal, ByVal secondReduction As Decimal, ByVal spareReduction As Decimal, ByVal thirdReduction As Decimal, ByVal addedRevenue As Decimal, ByVal addedBase As Decimal, ByRef offsetValues As Object, ByVal ticketAdjustment As Decimal, ByVal customerAdjustment As Decimal)
        ' lossAmount is cleared first and later replaced by debitBalance. The other ByRef outputs
        ' (taxAmount, taxableAmount, costTotal and the totals fields) come from the same
        ' computation. totals.FourthAmount is added to rather than reset, so the caller's incoming
        ' value carries into the result.
        lossAmount = 0

        Dim detailTotal As Decimal, lastColumn As String, fifthColumn As String, amountText As String, baseText As String, debitText As String, showBlock As Boolean, descriptionText As String, labelText As String, valueText As String, titleText As String
        Dim taxBase As Decimal, netTaxable As Decimal, creditBalance As Decimal, debitBalance As Decimal, priorBalance As Decimal, grossCollected As Decimal, netRevenue As Decimal, totalCharge As Decimal, promoShare As Decimal, promoPercent As Decimal, promoAmount As Decimal, cardAmount As Decimal, cardPromoTotal As Decimal, ticketTotal As Decimal, customerTotal As Decimal, grandTotal As Decimal, cardNetTotal As Decimal, revenueAdded As Decimal, baseAdded As Decimal, residualBalance As Decimal
        Dim monthIndex As Integer, monthStep As Integer, openingBalance As Decimal
        Dim fileName As String, yearText As String
        Dim monthNumber As Integer, isInPeriod As Boolean
        Dim dateCheck As Integer
        Dim alternateRate As Decimal, referenceDate As String
        Dim offsetTotal As Decimal, customerShare As Decimal, grossTotal As Decimal, netTotal As Decimal, cardPromoGross As Decimal, cardPromoNet As Decimal, promoNetTotal As Decimal, cardNetCopy As Decimal

        ' index is shared by every loop in the method.
        Dim index As Integer
        Dim promoCollected As Decimal, promoGross As Decimal, ticketOffset As Decimal, ticketGross As Decimal, customerNet As Decimal, customerGross As Decimal, customerOffset As Decimal, ticketNet As Decimal, cardGross As Decimal, cardCollected As Decimal, cardNet As Decimal, promoNet As Decimal, codedGross As Decimal, firstTypeNet As Decimal, secondTypeNet As Decimal

        ' Reads entries 1 to 100 of entryTypes, grossValues, netValues and offsetValues, so each
        ' needs indexes up to 100 in its first dimension and column 1 in its second; index 0 is
        ' never read. Each element is compared against four type codes from the string table, and
        ' a match adds its gross, net or offset figures to that type's sums. The checks are
        ' independent Ifs, so an element matching none adds nothing. All values are read late
        ' bound through Object.
        For index = 1 To 100
            If entryTypes(index) = StringTable.GetString2(1113670) Then
                customerGross += grossValues(index, 1)
                customerOffset += offsetValues(index, 1)
            End If
            If entryTypes(index) = StringTable.GetString2(1113684) Then
                ticketGross += grossValues(index, 1)
                ticketOffset += offsetValues(index, 1)
            End If
            If entryTypes(index) = StringTable.GetString2(1113700) Then
                cardGross += grossValues(index, 1)
                ' cardNet and cardCollected take the same netValues element, as promoNet and
                ' promoCollected do below, so each pair ends equal; the Collected sums are the
                ' ones used in the later totals.
                cardNet += netValues(index, 1)
            End If
            If entryTypes(index) = StringTable.GetString2(1113716) Then
                promoGross += grossValues(index, 1)
                promoNet += netValues(index, 1)
            End If
            If entryTypes(index) = StringTable.GetString2(1113670) Then
                customerNet += netValues(index, 1)
            End If
            If entryTypes(index) = StringTable.GetString2(1113684) Then
                ticketNet += netValues(index, 1)
            End If
            If entryTypes(index) = StringTable.GetString2(1113700) Then
                cardCollected += netValues(index, 1)
            End If
            If entryTypes(index) = StringTable.GetString2(1113716) Then
                promoCollected += netValues(index, 1)
            End If
            ' Here the type is read through CallByName, which fetches from the element a property
            ' whose name comes from the string table, and compares it with two further codes. The
            ' matching net values become firstTypeNet and secondTypeNet, which feed
            ' totals.SecondAmount only.
            If CallByName(entryTypes(index), StringTable.GetString2(488788), CallType.Get) = StringTable.GetString2(1171264) Then
                firstTypeNet += netValues(index, 1)
            End If
            If CallByName(entryTypes(index), StringTable.GetString2(488788), CallType.Get) = StringTable.GetString2(1171356) Then
                secondTypeNet += netValues(index, 1)
            End If
            ' codedGross sums the gross of every element whose text AppHelpers.IsFormattedCode
            ' accepts, independently of the type matches above, so an element can count both here
            ' and in a type bucket; it feeds totals.ThirdAmount only.
            If AppHelpers.IsFormattedCode(CStr(entryTypes(index))) Then
                codedGross += grossValues(index, 1)
            End If
        Next

        sx_CloseAll()
        ' The net sums are reduced by the offsets and by the caller's adjustments. The Collected
        ' figures below add the offset back, so they differ from the raw net only by the
        ' adjustment. Example: customer net 1000, offset 50 and adjustment 20 give a customerNet
        ' of 930 and a customerCollected of 980.
        customerNet -= customerOffset
        customerNet -= customerAdjustment
        ticketNet -= ticketOffset
        ticketNet -= ticketAdjustment
        Dim collectedTotal As Decimal
        Dim yearAdjustment As Decimal
        yearAdjustment = 0
        Dim overallTotal As Decimal, cardPromoCollected As Decimal, customerRatio As Decimal

        Dim customerCollected As Decimal = customerNet + customerOffset
        Dim ticketCollected As Decimal = ticketNet + ticketOffset
        Dim cardPromoSum As Decimal = cardCollected + promoCollected
        cardNetCopy = cardCollected
        promoNetTotal = promoCollected
        ' cardPromoNet and cardPromoSum hold the same card plus promo net, while cardNetCopy and
        ' promoNetTotal keep its two parts for separate grid rows.
        cardPromoNet = cardCollected + promoCollected
        cardPromoGross = promoGross + cardGross
        ' netTotal, the three net parts after offsets and adjustments, later becomes netReference
        ' for residualBalance; overallTotal adds the offsets back.
        overallTotal = customerCollected + ticketCollected + cardPromoSum
        netTotal = customerNet + ticketNet + cardPromoNet
        ' collectedTotal is the customer plus ticket net after offsets and adjustments; it is
        ' stored with the period and shown negated as a deduction.
        collectedTotal = customerNet + ticketNet
        cardPromoCollected = cardPromoSum
        ' The gross figures are reduced by the adjustments only after the collected totals are
        ' taken. As a result, grossTotal, customerRatio, totals.ThirdAmount, grossCollected and
        ' the detail rows all use the adjusted gross values.
        customerGross -= customerAdjustment
        ticketGross -= ticketAdjustment
        grossTotal = customerGross + ticketGross + cardPromoGross
        ' customerRatio is the adjusted customer gross as a share of grossTotal; a zero total
        ' gives 0 instead of a division by zero. Example: a customer gross of 600 out of 1000
        ' gives 0.6, and with 250 of card and promo net, customerShare becomes 150.00.
        If grossTotal <> 0 Then
            customerRatio = customerGross / grossTotal
        Else
            customerRatio = 0
        End If
        customerShare = Math.Round(customerRatio * cardPromoCollected, 2)
        ' offsetTotal combines both offsets for the first deduction row.
        offsetTotal = customerOffset + ticketOffset

        BatchRunner.RunUnorderedBatch("", True)

        ' After sx_Go(1), the standard rate and the reference date are read. After sx_Go(2), the
        ' alternate rate is read through the same field key. An empty reference date falls back to
        ' AppState.CurrencySymbol, which is also parsed as a date further down.
        sx_Go(1)
        Dim rate As Decimal = Val(sx_GetString(StringTable.GetString2(425636)).Trim)
        referenceDate = sx_GetString(StringTable.GetString2(425660)).Trim
        If referenceDate = "" Then
            referenceDate = AppState.CurrencySymbol
        End If
        'Ricavo tipo periodo
        sx_Go(2)
        alternateRate = Val(sx_GetString(StringTable.GetString2(425636)).Trim)
        ' sx_Close ends these reads before the period table is opened below.
        sx_Close()
        dateCheck = 0
        isInPeriod = False
        ' isInPeriod needs the date check to leave dateCheck at 1 and the reference month to lie
        ' within the months of startDate and endDate. Each month is taken from characters 4 and 5
        ' through Mid, so all three strings must share that fixed layout. Example: a start month
        ' of 04, an end month of 06 and a reference month of 05 give True when dateCheck is 1.
        DateChecks.IsSecondDateEarlier(startDate, referenceDate, dateCheck)
        monthNumber = CInt(Val(Mid(referenceDate, 4, 2)))
        If dateCheck = 1 And (monthNumber >= Val(Mid(startDate, 4, 2)) And monthNumber <= Val(Mid(endDate, 4, 2))) Then
            isInPeriod = True
        End If
        ' The same comparison runs again with dateCheck reset. A result of 1 swaps the standard
        ' rate for the alternate one, so the rate follows the date test alone, even when the month
        ' test fails.
        dateCheck = 0
        DateChecks.IsSecondDateEarlier(startDate, referenceDate, dateCheck)
        If dateCheck = 1 Then rate = alternateRate

        ' rateFactor is the rate as a fraction rounded to four places; a rate of 22 gives 0.22. It
        ' is used both to split tax out of the debit and to compute the tax itself.
        Dim rateFactor As Decimal = Math.Round(rate / 100, 4)
        ' Characters 3 and 4 of the four characters taken from AppState.CurrencyCode at position 7
        ' are compared with AppState.ClientNote. When they differ, or UnitOfMeasure equals the
        ' given code, a file name is built from client fields plus those two characters, and the
        ' opened handle goes to BatchRunner.LastIndexFourth. Otherwise OpenReportCodeColumnTable
        ' is called. Either way, the following sx_Select uses LastIndexFourth.
        yearText = Mid(AppState.CurrencyCode, 7, 4)
        If AppState.UnitOfMeasure = StringTable.GetString2(360) Or Mid(yearText, 3, 2) <> AppState.ClientNote Then
            fileName = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.FormNoteText & Mid(yearText, 3, 2)
            BatchRunner.LastIndexFourth = CShort(BatchRunner.TryOpenUniqueFile(fileName, StringTable.GetString2(70), StringTable.GetString2(396)))
        Else
            BatchRunner.OpenReportCodeColumnTable(StringTable.GetString2(70), True)
        End If
        sx_Select(BatchRunner.LastIndexFourth)

        ' Period 13 starts at position 3 in the three-month mode set by AppState.PeriodType and at
        ' position 1 otherwise; any other period starts at its own number.
        If Val(period) = 13 Then
            If AppState.PeriodType = StringTable.GetString2(16802) Then
                sx_Go(3)
            Else
                sx_Go(1)
            End If
        Else
            sx_Go(Val(period))
        End If
        ' When the reference date lies in the period, the position moves on to the following one,
        ' and the opening balance is read there instead. Period 12 goes to 13, other periods
        ' advance by 3 in the three-month mode or by 1 otherwise, and period 13 goes to 14.
        ' Example: period 6 in the three-month mode reads position 9.
        If isInPeriod = True Then
            If Val(period) <> 13 Then
                If Val(period) = 12 Or Val(period) = 13 Then
                    sx_Go(13)
                Else
                    If AppState.PeriodType = StringTable.GetString2(16802) Then
                        sx_Go(Val(period) + 3)
                    Else
                        sx_Go(Val(period) + 1)
                    End If
                End If

            Else
                sx_Go(14)
            End If
        End If

        ' openingBalance comes from the same field key that carryForward is written to at the end,
        ' so it holds the credit stored by the run for the preceding period. It can still be
        ' replaced by the prepaid credit below.
        openingBalance = sx_GetDouble(StringTable.GetString2(270498))
        Dim firstPeriodValues(12) As Decimal, secondPeriodValues(12) As Decimal, periodTotals(12) As Decimal
        Dim periodSum As Decimal
        periodSum = 0
        ' monthStep is 3 in the three-month mode and 1 otherwise. The three arrays have 13 slots,
        ' with index 0 unused, and are zeroed before use.
        monthStep = 1
        If AppState.PeriodType = StringTable.GetString2(16802) Then
            monthStep = 3
        End If
        ' The period table is selected again before the loops below read it.
        sx_Select(BatchRunner.LastIndexFourth)
        For index = 1 To 12
            firstPeriodValues(index) = 0
            secondPeriodValues(index) = 0
            periodTotals(index) = 0
        Next
        Dim netSum As Decimal, grossSum As Decimal, carryForward As Decimal, netReference As Decimal, taxDue As Decimal
        Dim endDay As Date, referenceDay As Date
        Dim row As Integer
        ' For period 13 the loop visits every monthStep-th position: all 12, or only 3, 6, 9 and
        ' 12 in the three-month mode. monthIndex always stays below 13, so each visited position
        ' is read. A position's total is the sum of its two fields only when either is positive;
        ' otherwise it stays 0. periodSum accumulates these totals.
        If Val(period) = 13 Then
            For index = 1 To 12 / monthStep
                monthIndex = index * monthStep
                If monthIndex < Val(period) Then
                    sx_Go(monthIndex)
                    firstPeriodValues(monthIndex) = sx_GetDouble(StringTable.GetString2(1205948))
                    secondPeriodValues(monthIndex) = sx_GetDouble(StringTable.GetString2(1205970))
                    If firstPeriodValues(monthIndex) > 0 Or secondPeriodValues(monthIndex) > 0 Then
                        periodTotals(monthIndex) = firstPeriodValues(monthIndex) + secondPeriodValues(monthIndex)
                    End If
                    periodSum += periodTotals(monthIndex)
                End If
            Next index
        End If
        ' netSum and grossSum total all 100 net and gross values regardless of type. grossSum is
        ' the figure stored for the period. residualBalance is netTotal less grossSum and the
        ' opening balance, taken before any prepaid override.
        netSum = 0
        grossSum = 0
        For index = 1 To 100
            netSum += netValues(index, 1)
            grossSum += grossValues(index, 1)
        Next
        netReference = netTotal
        residualBalance = netReference - grossSum - openingBalance

        endDay = AppHelpers.ParseDate(endDate, False)
        referenceDay = AppHelpers.ParseDate(AppState.CurrencySymbol, False)
        ' In prepaid mode, a run whose end date equals the reference date uses
        ' AppState.CreditLimit as its opening balance instead of the table value, so the credit
        ' kept by earlier runs carries forward.
        If AppState.IsPrepaid Then
            If endDay = referenceDay Then
                openingBalance = AppState.CreditLimit
            End If
        End If

        baseAdded = addedBase
        revenueAdded = addedRevenue
        ' These working copies feed the balance step: the charge and collected amounts below use
        ' the adjusted gross values and the card plus promo net.
        cardNetTotal = cardPromoSum
        grandTotal = customerCollected + ticketCollected + cardPromoSum
        customerTotal = customerGross
        ticketTotal = ticketGross
        cardPromoTotal = cardGross + promoGross
        cardAmount = cardGross
        promoAmount = promoGross
        ' promoPercent is cardAmount's percentage of the combined card and promo gross, and
        ' promoShare applies it to the card plus promo net. Example: a card gross of 300 and a
        ' promo gross of 100 give 75.00, and a net of 200 then gives a share of 150.00. A zero
        ' combined gross sets the percentage to 0 instead of dividing.
        If cardPromoTotal <> 0 Then
            promoPercent = Math.Round(cardAmount / cardPromoTotal * 100, 2)
        Else
            promoPercent = 0
        End If

        promoShare = Math.Round(cardNetTotal * promoPercent / 100, 2)

        ' totalCharge adds promoShare to addedBase. netRevenue is addedRevenue plus the card and
        ' promo net, less promoShare. grossCollected adds the adjusted customer gross to the card
        ' gross. Each result is rounded to two places.
        totalCharge = Math.Round(baseAdded + promoShare, 2)
        netRevenue = Math.Round(revenueAdded + cardNetTotal - promoShare, 2)
        grossCollected = Math.Round(customerTotal + cardAmount, 2)

        ' priorBalance keeps the opening balance as used in the comparison, after any prepaid
        ' override, for the detail rows.
        priorBalance = openingBalance

        ' The charge is set against what was collected plus the prior balance, so at most one of
        ' debitBalance and creditBalance is non-zero, and both are zero on an exact match.
        ' Example: a charge of 500, collected 300 and a prior balance of 80 give a debit of 120
        ' and no credit. With a prior balance of 250, the result is a credit of 50.
        If totalCharge > grossCollected + priorBalance Then
            debitBalance = totalCharge - (grossCollected + priorBalance)
            creditBalance = 0
        Else
            creditBalance = grossCollected + priorBalance - totalCharge
            debitBalance = 0
        End If
        ' The taxable part is split out of the gross debit by dividing debitBalance by 1 plus
        ' rateFactor, with both sides scaled by 100. Example: a debit of 122 at rate 22 gives
        ' 100.00, and the tax below becomes 22.00. With no debit there is no taxable amount and no
        ' tax.
        If debitBalance > 0 Then
            netTaxable = Math.Round((debitBalance * 100) / ((1 + rateFactor) * 100), 2)
        Else
            netTaxable = 0
        End If
        ' lossAmount returns the full debit including tax, not just the taxable part.
        lossAmount = debitBalance
        ' A prepaid run for a period ending before the reference date stores its credit in
        ' AppState.CreditLimit; a debit outcome stores 0. The run ending on the reference date
        ' then picks that value up as its opening balance.
        If AppState.IsPrepaid Then
            endDay = AppHelpers.ParseDate(endDate, False)
            referenceDay = AppHelpers.ParseDate(AppState.CurrencySymbol, False)
            If endDay < referenceDay Then
                AppState.CreditLimit = creditBalance
            End If
        End If

        ' carryForward is the credit balance alone, so a period ending in debit passes 0 on.
        carryForward = creditBalance
        taxBase = netTaxable
        ' taxDue is taxBase times rateFactor, rounded to two places. taxAmount returns it as a
        ' Double, while taxableAmount and costTotal return the taxable part and netRevenue.
        If taxBase <> 0 Then
            taxDue = Math.Round(taxBase * rateFactor, 2)
        Else
            taxDue = 0
        End If
        taxAmount = Convert.ToDouble(taxDue)

        taxableAmount = netTaxable

        costTotal = netRevenue

        'predisposizione variabili di giro per Decisione Marginale
        totals.FirstAmount = 0
        ' SecondAmount is rebuilt from the income arguments, the added revenue and base, and both
        ' type nets, less deductedAmount, taxDue and excludedIncome. ThirdAmount is likewise
        ' replaced. FourthAmount adds taxDue and extraCost to the caller's value before the three
        ' reductions are taken off.
        totals.SecondAmount = extraIncome + otherIncome + addedRevenue + addedBase + firstTypeNet + secondTypeNet - deductedAmount - taxDue
        totals.SecondAmount = totals.SecondAmount - excludedIncome

        totals.ThirdAmount = customerGross + ticketGross + codedGross
        totals.FourthAmount = totals.FourthAmount + taxDue + extraCost
        totals.FourthAmount = totals.FourthAmount - firstReduction
        totals.FourthAmount = totals.FourthAmount - secondReduction
        totals.FourthAmount = totals.FourthAmount - thirdReduction

        ' For an ordinary period, the six figures are written to the period's own position and
        ' committed. The position then advances the same way as the in-period lookup, so the
        ' carry-forward lands where the next period's opening balance is read. Period 13 writes
        ' its carry-forward at position 14, first appending a blank entry when that position lies
        ' past the end.
        If Val(period) <> 13 Then
            sx_Select(BatchRunner.LastIndexFourth)
            sx_Go(Val(period))
            sx_PutDouble(StringTable.GetString2(1206044), 0)
            sx_PutDouble(StringTable.GetString2(1205992), collectedTotal)
            sx_PutDouble(StringTable.GetString2(1206012), grossSum)
            sx_PutDouble(StringTable.GetString2(787974), taxDue)
            ' The rate is stored in its percentage form alongside taxDue and taxBase; the first
            ' field of this group is written as 0.
            sx_PutDouble(StringTable.GetString2(1206064), taxBase)
            sx_PutDouble(StringTable.GetString2(1206086), rate)
            sx_Commit()

            If AppState.PeriodType = StringTable.GetString2(16802) Then
                If Val(period) = 12 Then
                    sx_Go(13)
                Else
                    sx_Go(Val(period) + 3)
                End If

            Else
                sx_Go(Val(period) + 1)
            End If

        Else
            sx_Go(14)

            If sx_Eof() Then
                sx_AppendBlank()
            End If
            sx_Go(14)
        End If

        sx_PutDouble(StringTable.GetString2(270498), carryForward)
        sx_Commit()

        ' All tables are closed before the grid is built; nothing below reads from them.
        sx_CloseAll()

        ' Each grid row is a single string whose cells are joined by a separator from the string
        ' table. AddItem returns the new row index, which is then used to style that row. Labels
        ' are repeated across columns 0 to 2, which StyleGridCells then aligns together.
        grid.AddItem(StringTable.GetString2(480), -1)
        titleText = StringTable.GetString2(1206750)
        grid.AddItem(StringTable.GetString2(480), -1)
        ' The title row is a prefix followed by the title in four more cells, centred over columns
        ' 2 to 5.
        row = grid.AddItem(StringTable.GetString2(386766) & titleText & StringTable.GetString2(11550) & titleText & StringTable.GetString2(11550) & titleText & StringTable.GetString2(11550) & titleText, -1)
        AppHelpers.StyleGridCells(grid, row, 2, row, 5, Nothing, Nothing, DataGridViewContentAlignment.MiddleCenter)
        valueText = Space(15)
        ' The rate row shows the rate actually used, whether standard or alternate, with endDate
        ' in its description; the row is shaded light gray across columns 0 to 5.
        valueText = rate.ToString(StringTable.GetString2(1490)) & StringTable.GetString2(118050)
        labelText = StringTable.GetString2(1205772)
        descriptionText = StringTable.GetString2(1205820) & endDate

        row = grid.AddItem(labelText & StringTable.GetString2(11550) & labelText & StringTable.GetString2(11550) & valueText & StringTable.GetString2(11550) & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550), -1)
        AppHelpers.StyleGridCells(grid, row, 0, row, 1, Nothing, Nothing, DataGridViewContentAlignment.MiddleRight)
        AppHelpers.StyleGridCells(grid, row, 4, row, 5, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
        grid.CellBack(row, 0, row, 5) = System.Drawing.Color.LightGray

        ' The deduction rows show offsetTotal, collectedTotal and the separate card and promo net
        ' parts, each negated so it reads as a subtraction in column 3.
        valueText = (offsetTotal * -1).ToString(StringTable.GetString2(1490))
        descriptionText = StringTable.GetString2(480)
        labelText = StringTable.GetString2(1206858)
        row = grid.AddItem(labelText & StringTable.GetString2(11550) & labelText & StringTable.GetString2(11550) & labelText & StringTable.GetString2(11550) & valueText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550), -1)
        AppHelpers.StyleGridCells(grid, row, 0, row, 2, Nothing, Nothing, DataGridViewContentAlignment.MiddleCenter)
        AppHelpers.StyleGridCells(grid, row, 4, row, 5, Nothing, Nothing, DataGridViewContentAlignment.MiddleCenter)

        valueText = (collectedTotal * -1).ToString(StringTable.GetString2(1490))
        descriptionText = StringTable.GetString2(480)
        labelText = StringTable.GetString2(1206950)
        row = grid.AddItem(labelText & StringTable.GetString2(11550) & labelText & StringTable.GetString2(11550) & labelText & StringTable.GetString2(11550) & valueText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550), -1)
        AppHelpers.StyleGridCells(grid, row, 0, row, 2, Nothing, Nothing, DataGridViewContentAlignment.MiddleCenter)
        AppHelpers.StyleGridCells(grid, row, 4, row, 5, Nothing, Nothing, DataGridViewContentAlignment.MiddleCenter)

        valueText = (cardNetCopy * -1).ToString(StringTable.GetString2(1490))
        descriptionText = StringTable.GetString2(480)
        labelText = StringTable.GetString2(1207040)
        row = grid.AddItem(labelText & StringTable.GetString2(11550) & labelText & StringTable.GetString2(11550) & labelText & StringTable.GetString2(11550) & valueText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550), -1)
        AppHelpers.StyleGridCells(grid, row, 0, row, 2, Nothing, Nothing, DataGridViewContentAlignment.MiddleCenter)
        AppHelpers.StyleGridCells(grid, row, 4, row, 5, Nothing, Nothing, DataGridViewContentAlignment.MiddleCenter)

        valueText = (promoNetTotal * -1).ToString(StringTable.GetString2(1490))
        descriptionText = StringTable.GetString2(480)
        labelText = StringTable.GetString2(1207072)
        row = grid.AddItem(labelText & StringTable.GetString2(11550) & labelText & StringTable.GetString2(11550) & labelText & StringTable.GetString2(11550) & valueText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550), -1)
        AppHelpers.StyleGridCells(grid, row, 0, row, 2, Nothing, Nothing, DataGridViewContentAlignment.MiddleCenter)
        AppHelpers.StyleGridCells(grid, row, 4, row, 5, Nothing, Nothing, DataGridViewContentAlignment.MiddleCenter)

        'BLOCCO SEPARATORE
        grid.AddItem(StringTable.GetString2(480), -1)

        ' The opening balance row, plus the year adjustment row that only period 13 adds (showing
        ' yearAdjustment, which stays 0 here), is hidden for period 13 when the reference date
        ' falls in the period. The final balance row is hidden in the opposite case, so period 13
        ' shows exactly one of the two and other periods show both.
        showBlock = True
        If Val(period) = 13 And isInPeriod = True Then showBlock = False
        If showBlock Then
            valueText = openingBalance.ToString(StringTable.GetString2(1490))
            descriptionText = StringTable.GetString2(480)
            labelText = StringTable.GetString2(1207116)
            row = grid.AddItem(labelText & StringTable.GetString2(11550) & labelText & StringTable.GetString2(11550) & labelText & StringTable.GetString2(11550) & valueText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550), -1)
            AppHelpers.StyleGridCells(grid, row, 0, row, 2, Nothing, Nothing, DataGridViewContentAlignment.MiddleCenter)
            AppHelpers.StyleGridCells(grid, row, 4, row, 5, Nothing, Nothing, DataGridViewContentAlignment.MiddleCenter)

            If Val(period) = 13 Then
                valueText = yearAdjustment.ToString(StringTable.GetString2(1490))
                descriptionText = StringTable.GetString2(480)
                labelText = StringTable.GetString2(1207168)
                row = grid.AddItem(labelText & StringTable.GetString2(11550) & labelText & StringTable.GetString2(11550) & labelText & StringTable.GetString2(11550) & valueText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550), -1)
                AppHelpers.StyleGridCells(grid, row, 0, row, 2, Nothing, Nothing, DataGridViewContentAlignment.MiddleCenter)
                AppHelpers.StyleGridCells(grid, row, 4, row, 5, Nothing, Nothing, DataGridViewContentAlignment.MiddleCenter)
            End If

        End If

        ' The collected amount, carriedAmount as passed in, and the negated total charge follow.
        ' carriedAmount appears only in the grid and takes no part in the balance.
        valueText = grossCollected.ToString(StringTable.GetString2(1490))
        descriptionText = StringTable.GetString2(480)
        labelText = StringTable.GetString2(1207226)
        row = grid.AddItem(labelText & StringTable.GetString2(11550) & labelText & StringTable.GetString2(11550) & labelText & StringTable.GetString2(11550) & valueText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550), -1)
        AppHelpers.StyleGridCells(grid, row, 0, row, 2, Nothing, Nothing, DataGridViewContentAlignment.MiddleCenter)
        AppHelpers.StyleGridCells(grid, row, 4, row, 5, Nothing, Nothing, DataGridViewContentAlignment.MiddleCenter)

        valueText = carriedAmount.ToString(StringTable.GetString2(1490))
        descriptionText = StringTable.GetString2(480)
        labelText = StringTable.GetString2(1207280)
        row = grid.AddItem(labelText & StringTable.GetString2(11550) & labelText & StringTable.GetString2(11550) & labelText & StringTable.GetString2(11550) & valueText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550), -1)
        AppHelpers.StyleGridCells(grid, row, 0, row, 2, Nothing, Nothing, DataGridViewContentAlignment.MiddleCenter)
        AppHelpers.StyleGridCells(grid, row, 4, row, 5, Nothing, Nothing, DataGridViewContentAlignment.MiddleCenter)

        valueText = (totalCharge * -1).ToString(StringTable.GetString2(1490))
        descriptionText = StringTable.GetString2(480)
        labelText = StringTable.GetString2(1207354)
        row = grid.AddItem(labelText & StringTable.GetString2(11550) & labelText & StringTable.GetString2(11550) & labelText & StringTable.GetString2(11550) & valueText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550), -1)
        AppHelpers.StyleGridCells(grid, row, 0, row, 2, Nothing, Nothing, DataGridViewContentAlignment.MiddleCenter)
        AppHelpers.StyleGridCells(grid, row, 4, row, 5, Nothing, Nothing, DataGridViewContentAlignment.MiddleCenter)

        grid.AddItem(StringTable.GetString2(1207384), -1)

        showBlock = True
        If Val(period) = 13 And Not isInPeriod Then showBlock = False
        If showBlock Then
            valueText = Space(15)
            debitText = Space(15)
            descriptionText = StringTable.GetString2(480)
            ' A non-zero carry-forward is shown as a credit in column 4. Otherwise the row shows
            ' the negated debit in column 3, so a zero balance appears as a debit of 0.
            If carryForward <> 0 Then
                labelText = StringTable.GetString2(1206684)
                valueText = carryForward.ToString(StringTable.GetString2(1490))
            Else
                labelText = StringTable.GetString2(1207428)
                debitText = (debitBalance * -1).ToString(StringTable.GetString2(1490))
            End If
            row = grid.AddItem(labelText & StringTable.GetString2(11550) & labelText & StringTable.GetString2(11550) & labelText & StringTable.GetString2(11550) & debitText & StringTable.GetString2(11550) & valueText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550), -1)
            AppHelpers.StyleGridCells(grid, row, 0, row, 2, Nothing, Nothing, DataGridViewContentAlignment.MiddleCenter)
        End If

        ' The taxable part and tax rows appear only when taxBase is non-zero, which requires a
        ' debit. AppState.IsReportLocked switches each row to an alternate label while keeping the
        ' same values.
        If taxBase <> 0 Then
            valueText = (taxBase * -1).ToString(StringTable.GetString2(1490))
            descriptionText = StringTable.GetString2(480)
            labelText = StringTable.GetString2(1207478)
            If AppState.IsReportLocked Then labelText = StringTable.GetString2(1207550)
            row = grid.AddItem(labelText & StringTable.GetString2(11550) & labelText & StringTable.GetString2(11550) & labelText & StringTable.GetString2(11550) & valueText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550), -1)
            AppHelpers.StyleGridCells(grid, row, 0, row, 2, Nothing, Nothing, DataGridViewContentAlignment.MiddleCenter)
            AppHelpers.StyleGridCells(grid, row, 4, row, 5, Nothing, Nothing, DataGridViewContentAlignment.MiddleCenter)

            valueText = (taxDue * -1).ToString(StringTable.GetString2(1490))
            descriptionText = StringTable.GetString2(480)
            labelText = StringTable.GetString2(1207612)
            If AppState.IsReportLocked Then labelText = StringTable.GetString2(1207704)
            row = grid.AddItem(labelText & StringTable.GetString2(11550) & labelText & StringTable.GetString2(11550) & labelText & StringTable.GetString2(11550) & valueText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550), -1)
            AppHelpers.StyleGridCells(grid, row, 0, row, 2, Nothing, Nothing, DataGridViewContentAlignment.MiddleCenter)
            AppHelpers.StyleGridCells(grid, row, 4, row, 5, Nothing, Nothing, DataGridViewContentAlignment.MiddleCenter)
        End If

        'BLOCCO SEPARATORE
        grid.AddItem(StringTable.GetString2(480), -1)

        ' The detail block requires both showDetail and AppState.IsSecureMode. Each row holds a
        ' label, a description repeated across columns 1 to 3, a base figure in column 4 and an
        ' amount in column 5, beginning after a shaded header row.
        If showDetail And AppState.IsSecureMode Then
            With grid
                titleText = StringTable.GetString2(1207786)
                .AddItem(StringTable.GetString2(480), -1)
                row = .AddItem(StringTable.GetString2(386766) & titleText & StringTable.GetString2(11550) & titleText & StringTable.GetString2(11550) & titleText & StringTable.GetString2(11550) & titleText, -1)
                AppHelpers.StyleGridCells(grid, row, 2, row, 5, Nothing, Nothing, DataGridViewContentAlignment.MiddleCenter)

                labelText = StringTable.GetString2(1207872)
                descriptionText = StringTable.GetString2(1207884)
                fifthColumn = StringTable.GetString2(294442)
                lastColumn = StringTable.GetString2(309836)
                row = .AddItem(labelText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & fifthColumn & StringTable.GetString2(11550) & lastColumn & StringTable.GetString2(11550), -1)
                AppHelpers.StyleGridCells(grid, row, 1, row, 3, Nothing, Nothing, DataGridViewContentAlignment.MiddleCenter)
                grid.CellBack(row, 0, row, 5) = System.Drawing.Color.LightGray

                ' The first three rows pair each source's added figure with its gross: baseAdded
                ' with the customer gross, revenueAdded with the ticket gross, and the card plus
                ' promo net with their combined gross. The total row pairs grandTotal with the sum
                ' of the three grosses.
                baseText = baseAdded.ToString(StringTable.GetString2(1490))
                amountText = customerTotal.ToString(StringTable.GetString2(1490))
                labelText = StringTable.GetString2(16796)
                descriptionText = StringTable.GetString2(1207900)
                fifthColumn = baseText
                lastColumn = StringTable.GetString2(480) & amountText
                row = .AddItem(labelText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & fifthColumn & StringTable.GetString2(11550) & lastColumn & StringTable.GetString2(11550), -1)
                AppHelpers.StyleGridCells(grid, row, 1, row, 3, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)

                baseText = revenueAdded.ToString(StringTable.GetString2(1490))
                amountText = ticketTotal.ToString(StringTable.GetString2(1490))
                labelText = StringTable.GetString2(16802)
                descriptionText = StringTable.GetString2(1207948)
                fifthColumn = baseText
                lastColumn = StringTable.GetString2(480) & amountText
                row = .AddItem(labelText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & fifthColumn & StringTable.GetString2(11550) & lastColumn & StringTable.GetString2(11550), -1)
                AppHelpers.StyleGridCells(grid, row, 1, row, 3, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)

                baseText = cardNetTotal.ToString(StringTable.GetString2(1490))
                amountText = cardPromoTotal.ToString(StringTable.GetString2(1490))
                labelText = StringTable.GetString2(46092)
                descriptionText = StringTable.GetString2(1207996)
                fifthColumn = baseText
                lastColumn = StringTable.GetString2(480) & amountText
                row = .AddItem(labelText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & fifthColumn & StringTable.GetString2(11550) & lastColumn & StringTable.GetString2(11550), -1)
                AppHelpers.StyleGridCells(grid, row, 1, row, 3, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)

                detailTotal = cardPromoTotal + ticketTotal + customerTotal
                baseText = grandTotal.ToString(StringTable.GetString2(1490))
                amountText = detailTotal.ToString(StringTable.GetString2(1490))
                labelText = StringTable.GetString2(44972)
                descriptionText = StringTable.GetString2(110704)
                fifthColumn = baseText
                lastColumn = StringTable.GetString2(480) & amountText
                row = .AddItem(labelText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & fifthColumn & StringTable.GetString2(11550) & lastColumn & StringTable.GetString2(11550), -1)
                AppHelpers.StyleGridCells(grid, row, 1, row, 3, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)

                ' The card and promo gross each get their own row, with an empty base column.
                baseText = ""
                amountText = cardAmount.ToString(StringTable.GetString2(1490))
                labelText = StringTable.GetString2(45954)
                descriptionText = StringTable.GetString2(1208010)
                fifthColumn = baseText
                lastColumn = StringTable.GetString2(480) & amountText
                row = .AddItem(labelText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & fifthColumn & StringTable.GetString2(11550) & lastColumn & StringTable.GetString2(11550), -1)
                AppHelpers.StyleGridCells(grid, row, 1, row, 3, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)

                baseText = ""
                amountText = promoAmount.ToString(StringTable.GetString2(1490))
                labelText = StringTable.GetString2(46104)
                descriptionText = StringTable.GetString2(1208072)
                fifthColumn = baseText
                lastColumn = StringTable.GetString2(480) & amountText
                row = .AddItem(labelText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & fifthColumn & StringTable.GetString2(11550) & lastColumn & StringTable.GetString2(11550), -1)
                AppHelpers.StyleGridCells(grid, row, 1, row, 3, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)

                ' A second title row opens the step-by-step breakdown, followed by a shaded header
                ' row.
                titleText = StringTable.GetString2(1208146)
                row = .AddItem(StringTable.GetString2(386766) & titleText & StringTable.GetString2(11550) & titleText & StringTable.GetString2(11550) & titleText & StringTable.GetString2(11550) & titleText, -1)
                AppHelpers.StyleGridCells(grid, row, 2, row, 5, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)

                baseText = baseAdded.ToString(StringTable.GetString2(1490))
                amountText = customerTotal.ToString(StringTable.GetString2(1490))
                labelText = StringTable.GetString2(1207872)
                descriptionText = ""
                fifthColumn = ""
                lastColumn = StringTable.GetString2(1208276)
                row = .AddItem(labelText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & fifthColumn & StringTable.GetString2(11550) & lastColumn & StringTable.GetString2(11550), -1)
                AppHelpers.StyleGridCells(grid, row, 1, row, 3, Nothing, Nothing, DataGridViewContentAlignment.MiddleCenter)
                grid.CellBack(row, 0, row, 5) = System.Drawing.Color.LightGray

                ' The remaining rows retrace the calculation in order: the card percentage
                ' (without the prefix the other amounts get), the share, total charge, netRevenue,
                ' collected amount, prior balance, debit and credit. The last row is the taxable
                ' part, with rateFactor times 100 shown in its description.
                baseText = ""
                amountText = promoPercent.ToString(StringTable.GetString2(1490))
                labelText = StringTable.GetString2(46098)
                descriptionText = StringTable.GetString2(1208294)
                fifthColumn = baseText
                lastColumn = amountText
                row = .AddItem(labelText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & fifthColumn & StringTable.GetString2(11550) & lastColumn & StringTable.GetString2(11550), -1)
                AppHelpers.StyleGridCells(grid, row, 1, row, 3, Nothing, Nothing, DataGridViewContentAlignment.MiddleCenter)

                baseText = ""
                amountText = promoShare.ToString(StringTable.GetString2(1490))
                labelText = StringTable.GetString2(45960)
                descriptionText = StringTable.GetString2(1208370)
                fifthColumn = baseText
                lastColumn = StringTable.GetString2(480) & amountText
                row = .AddItem(labelText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & fifthColumn & StringTable.GetString2(11550) & lastColumn & StringTable.GetString2(11550), -1)
                AppHelpers.StyleGridCells(grid, row, 1, row, 3, Nothing, Nothing, DataGridViewContentAlignment.MiddleCenter)

                baseText = ""
                amountText = totalCharge.ToString(StringTable.GetString2(1490))
                labelText = StringTable.GetString2(14904)
                descriptionText = StringTable.GetString2(1208448)
                fifthColumn = baseText
                lastColumn = StringTable.GetString2(480) & amountText
                row = .AddItem(labelText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & fifthColumn & StringTable.GetString2(11550) & lastColumn & StringTable.GetString2(11550), -1)
                AppHelpers.StyleGridCells(grid, row, 1, row, 3, Nothing, Nothing, DataGridViewContentAlignment.MiddleCenter)

                baseText = ""
                amountText = netRevenue.ToString(StringTable.GetString2(1490))
                labelText = StringTable.GetString2(173948)
                descriptionText = StringTable.GetString2(1208516)
                fifthColumn = baseText
                lastColumn = StringTable.GetString2(480) & amountText
                row = .AddItem(labelText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & fifthColumn & StringTable.GetString2(11550) & lastColumn & StringTable.GetString2(11550), -1)
                AppHelpers.StyleGridCells(grid, row, 1, row, 3, Nothing, Nothing, DataGridViewContentAlignment.MiddleCenter)

                baseText = ""
                amountText = grossCollected.ToString(StringTable.GetString2(1490))
                labelText = StringTable.GetString2(173956)
                descriptionText = StringTable.GetString2(1208596)
                fifthColumn = baseText
                lastColumn = StringTable.GetString2(480) & amountText
                row = .AddItem(labelText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & fifthColumn & StringTable.GetString2(11550) & lastColumn & StringTable.GetString2(11550), -1)
                AppHelpers.StyleGridCells(grid, row, 1, row, 3, Nothing, Nothing, DataGridViewContentAlignment.MiddleCenter)

                baseText = ""
                amountText = priorBalance.ToString(StringTable.GetString2(1490))
                labelText = StringTable.GetString2(291790)
                descriptionText = StringTable.GetString2(1208660)
                fifthColumn = baseText
                lastColumn = StringTable.GetString2(480) & amountText
                row = .AddItem(labelText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & fifthColumn & StringTable.GetString2(11550) & lastColumn & StringTable.GetString2(11550), -1)
                AppHelpers.StyleGridCells(grid, row, 1, row, 3, Nothing, Nothing, DataGridViewContentAlignment.MiddleCenter)

                baseText = ""
                amountText = debitBalance.ToString(StringTable.GetString2(1490))
                labelText = StringTable.GetString2(1189908)
                descriptionText = StringTable.GetString2(1208792)
                fifthColumn = baseText
                lastColumn = StringTable.GetString2(480) & amountText
                row = .AddItem(labelText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & fifthColumn & StringTable.GetString2(11550) & lastColumn & StringTable.GetString2(11550), -1)
                AppHelpers.StyleGridCells(grid, row, 1, row, 3, Nothing, Nothing, DataGridViewContentAlignment.MiddleCenter)

                baseText = ""
                amountText = creditBalance.ToString(StringTable.GetString2(1490))
                labelText = StringTable.GetString2(291798)
                descriptionText = StringTable.GetString2(1208888)
                fifthColumn = baseText
                lastColumn = StringTable.GetString2(480) & amountText
                row = .AddItem(labelText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & fifthColumn & StringTable.GetString2(11550) & lastColumn & StringTable.GetString2(11550), -1)
                AppHelpers.StyleGridCells(grid, row, 1, row, 3, Nothing, Nothing, DataGridViewContentAlignment.MiddleCenter)

                baseText = ""
                amountText = netTaxable.ToString(StringTable.GetString2(1490))
                labelText = StringTable.GetString2(647612)
                descriptionText = StringTable.GetString2(1208974) & rateFactor * 100 & StringTable.GetString2(678)
                fifthColumn = baseText
                lastColumn = StringTable.GetString2(480) & amountText
                row = .AddItem(labelText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & descriptionText & StringTable.GetString2(11550) & fifthColumn & StringTable.GetString2(11550) & lastColumn & StringTable.GetString2(11550), -1)
                AppHelpers.StyleGridCells(grid, row, 1, row, 3, Nothing, Nothing, DataGridViewContentAlignment.MiddleCenter)
                .AddItem(StringTable.GetString2(1199920), -1)
            End With
        End If
    End Sub

End Module
End Namespace
