' Fills the FlexConti grid with the open lines of one supplier's or customer's documents, then
' pre-allocates an amount across those lines and calls ApplyPayment. For each record the query
' returns, it opens that account's file (or reuses the LastIndexThird area when the number matches
' AppState.ClientNote). It then seeks the document and adds a header row and up to nine
' installment rows, spending the record's credit and sharing out its deduction as it goes. Every
' step depends on which BatchRunner area is currently selected, so each read is preceded by an
' sx_Select. The field order passed to AddItem fixes the TextMatrix column indexes that the
' sorting and allocation passes rely on later.
Imports System.ComponentModel
Imports Apollo.ApolloAPI
Imports Data
Imports SessionState
Imports Formatting
Imports CodeUtils
Imports ModeRouting
Imports Resources2
Imports QuickMastro

Namespace PaymentAllocation
    Partial Friend Class FlexGridForm
        Inherits System.Windows.Forms.Form

        Private Sub RebuildPaymentGrid()
            Dim rowFlag, rowMark As String
            Dim paidAmount, rowAmount As Double
            Dim rowSide, rowDocument As String
            Dim rowIndex As Integer
            Dim lastDocument As String
            Dim grossAmount, netAmount, residualAmount, shareRatio As Double
            Dim costCenter As String
            Dim installmentAmount As Double
            Dim installmentAccount, accountField, dueText, dueField As String
            Dim installmentNo As Integer
            Dim detailFileBase, detailFile As String
            Dim modeIndex As Integer
            Dim rowSuffix As String
            Dim lineAmount As Double
            Dim lookupNote, lookupCode, accountName As String
            Dim resultCode As Integer
            Dim side As String
            Dim headerAmount, headerValue As Double
            Dim headerAccount, fieldText, selectMark As String
            Dim allocated As Double
            Dim documentDate, documentNote, documentTypeRaw, documentKind, secondField, dateText As String
            Dim periodCode, periodCount As Integer
            Dim typeCode, typeField, dateField, ratesFileBase, ratesFile, fileNumber As String
            Dim totalDue, creditPartOne, creditPartTwo, amountB, amountA As Double
            Dim extraField, recordType, codeField, registrationText, accountNumber, documentKey As String
            Dim recordIndex, queryResult As Integer
            Dim accountCode, queryText As String
            Dim recordCount As Integer
            Dim stampAmount, creditUsed, creditLeft, deductionTotal, spareTotal, deductionShare, amountToAllocate As Double
            Dim fileMissing As Boolean
            ' Many of these locals are reused across records and branches. Values such as side,
            ' rowSuffix and creditUsed are reset before each use rather than carried over.
            Dim documentState As String = ""

            ConfigureFlexGrid()

            ' Removes a StringTable text from the label before converting it. CDbl throws if the
            ' remainder is not numeric. This amount is the allocation budget for the non-pending
            ' branch; the pending branch replaces it with _creditAmount.
            Dim totalText As String = Replace(lblTotDaPagInc.Text, StringTable.GetString2(584), "")
            amountToAllocate = CDbl(totalText)

            ' These BatchRunner calls run before the query. ReportTertiaryTableArea and BankCursor
            ' are closed on each of the three return paths below: the resultCode 3 exit, the
            ' missing-detail exit and the final cleanup.
            BatchRunner.RunZoneSequence(StringTable.GetString2(70), True)
            sx_CloseIndexes()
            BatchRunner.OpenReportTertiaryTable("", True)
            BatchRunner.OpenReportOutputTextTable("", True)
            BatchRunner.RunBankSequence("", True)

            sx_Select(BatchRunner.Setting74)
            ' A non-empty SupplierCode takes precedence. CustomerCode is used only when the
            ' supplier code is blank.
            If SupplierCode <> "" Then
                accountCode = SupplierCode
            Else
                accountCode = CustomerCode
            End If

            ' The account code is concatenated between two StringTable fragments to build the
            ' query text, which runs against the Setting74 area selected just above.
            queryText = StringTable.GetString2(762736) & accountCode & StringTable.GetString2(762768)
            queryResult = sx_Query(queryText)
            recordCount = sx_QueryRecCount()

            Dim amountDifference As Double
            Dim includeHeader As Boolean
            Dim formatter As DateFormatter

            ' With no records the loop is skipped. Cleanup, sorting and allocation still run, on
            ' an empty grid.
            If recordCount > 0 Then
                sx_GoTop()
                For recordIndex = 1 To recordCount
                    ' All fields of the current query record are captured up front. Later
                    ' sx_Select calls switch areas, so these values can no longer be read from
                    ' Setting74 afterwards.
                    documentKey = sx_GetString(StringTable.GetString2(36998)).Trim
                    accountNumber = sx_GetString(StringTable.GetString2(519374)).Trim
                    registrationText = sx_GetString(StringTable.GetString2(519390)).Trim
                    codeField = sx_GetString(StringTable.GetString2(61138)).Trim
                    recordType = sx_GetString(StringTable.GetString2(190912)).Trim
                    extraField = sx_GetString(StringTable.GetString2(519414)).Trim
                    amountA = sx_GetDouble(StringTable.GetString2(30056))
                    amountB = sx_GetDouble(StringTable.GetString2(519436))
                    creditPartTwo = sx_GetDouble(StringTable.GetString2(519460))
                    deductionTotal = sx_GetDouble(StringTable.GetString2(514992))
                    creditPartOne = sx_GetDouble(StringTable.GetString2(519484))
                    totalDue = sx_GetDouble(StringTable.GetString2(490670))

                    ' creditLeft is the credit available to this record. It is spent first on the
                    ' header line and then on the installment lines in order, and is never carried
                    ' to the next record. creditPartTwo is also shown unchanged in column 13 of
                    ' every row. For example, parts of 100 and 50 give 150 to spend.
                    creditLeft = creditPartOne + creditPartTwo
                    amountDifference = amountA - amountB

                    sx_Skip(1)
                    fileMissing = False

                    formatter = New DateFormatter

                    ' Records whose recordType equals this StringTable value produce no grid rows
                    ' at all.
                    If recordType <> StringTable.GetString2(106) Then
                        ' Accounts other than AppState.ClientNote have their own file, named from
                        ' the client code, region, spacer, ReportNotesText, the account number
                        ' formatted with a StringTable pattern and a trailing StringTable text.
                        ' The ClientNote account uses the LastIndexThird area instead.
                        If Val(accountNumber) <> Val(AppState.ClientNote) Then
                            fileNumber = Val(accountNumber).ToString(StringTable.GetString2(498))
                            ratesFile = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ReportNotesText & fileNumber & StringTable.GetString2(90252)
                            ratesFileBase = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ReportNotesText & fileNumber
                            ' Dir returns an empty string when the file does not exist. The record
                            ' is then flagged fileMissing, so no rows are added and no area is
                            ' closed for it.
                            If Dir(ratesFile) = "" Then
                                MsgBoxOverrides.MsgBox(StringTable.GetString2(519576) & accountNumber & StringTable.GetString2(519694), MsgBoxStyle.Information, StringTable.GetString2(1720))
                                fileMissing = True
                            Else
                                ' Retries sx_Use until it returns a non-zero area handle, showing
                                ' a message after each failed attempt. The only way out of the
                                ' loop is a successful open.
                                Do
                                    BatchRunner.InstallmentArea = sx_Use(ratesFile, StringTable.GetString2(522870), 2, 3)
                                    If BatchRunner.InstallmentArea <> 0 Then
                                        Exit Do
                                    End If
                                    MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) & ratesFile & StringTable.GetString2(519748) & accountNumber, MsgBoxStyle.Information, StringTable.GetString2(1720))
                                Loop
                                ' Sets the index order by a StringTable tag name before selecting
                                ' the area, so the sx_Seek below looks up documentKey under that
                                ' order.
                                sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
                                sx_Select(BatchRunner.InstallmentArea)
                            End If
                        Else
                            sx_Select(BatchRunner.LastIndexThird)
                        End If

                        If Not fileMissing Then
                            ' A zero result from sx_Seek means the document is absent from the
                            ' file. The record then adds no rows and goes straight to closing its
                            ' installment area.
                            If sx_Seek(documentKey) <> 0 Then
                                dateField = sx_GetString(StringTable.GetString2(134866))
                                typeField = sx_GetString(StringTable.GetString2(134882))
                                typeCode = sx_GetString(StringTable.GetString2(134916))
                                periodCount = CInt(sx_GetDouble(StringTable.GetString2(134974)))
                                ' periodCode is the stored period count offset by
                                ' AppState.HeaderRowHeight. It is passed to ModeRouter.ApplyMode
                                ' further down.
                                periodCode = periodCount + AppState.HeaderRowHeight
                                typeCode = Mid(typeCode, 1, 1)
                                dateText = sx_GetString(StringTable.GetString2(134866))
                                secondField = sx_GetString(StringTable.GetString2(134882))
                                documentKind = sx_GetString(StringTable.GetString2(134900))
                                documentTypeRaw = sx_GetString(StringTable.GetString2(134916))
                                documentNote = sx_GetString(StringTable.GetString2(132866)).Trim
                                ' Rebuilds the date field by taking characters 1–2, 3–4 and 5–8
                                ' and joining them with a StringTable separator. An
                                ' eight-character value abcdefgh becomes ab, cd and efgh joined.
                                documentDate = Mid(dateText, 1, 2) & StringTable.GetString2(666) & Mid(dateText, 3, 2) & StringTable.GetString2(666) & Mid(dateText, 5, 4)
                                allocated = 0
                                creditUsed = 0
                                selectMark = StringTable.GetString2(1580)
                                stampAmount = deductionTotal
                                spareTotal = 0
                                fieldText = sx_GetString(StringTable.GetString2(134958))
                                typeCode = sx_GetString(StringTable.GetString2(134916))
                                ' The packed field holds the account in characters 1–7, the amount
                                ' text in characters 8–16 (decoded by
                                ' AmountFormatter.DecodeAmountText) and a side marker in character
                                ' 17. Installment fields use the same layout.
                                headerAccount = Mid(fieldText, 1, 7)
                                headerValue = Val(AmountFormatter.DecodeAmountText(Mid(fieldText, 8, 9)))
                                includeHeader = True
                                ' typeCode is padded with a space so that an empty code still
                                ' yields a first character. When that character is one of three
                                ' StringTable values, the header line is kept only if documentKind
                                ' starts with one of the four listed prefixes.
                                If Mid(typeCode & Space(1), 1, 1) = StringTable.GetString2(396) Or Mid(typeCode & Space(1), 1, 1) = StringTable.GetString2(100) Or Mid(typeCode & Space(1), 1, 1) = StringTable.GetString2(58) Then
                                    If Mid(documentKind & Space(4), 1, 4) <> StringTable.GetString2(332446) And Mid(documentKind & Space(5), 1, 5) <> StringTable.GetString2(277586) And Mid(documentKind & Space(5), 1, 5) <> StringTable.GetString2(277680) And Mid(documentKind & Space(5), 1, 5) <> StringTable.GetString2(277774) Then
                                        includeHeader = False
                                    End If
                                End If
                                ' A header row is considered only when the account part is not all
                                ' blanks and the type test above did not exclude it.
                                If Mid(headerAccount & Space(7), 1, 7) <> Space(7) And includeHeader Then
                                    headerAmount = Val(AmountFormatter.DecodeAmountText(Mid(fieldText, 8, 9)))
                                    side = Mid(fieldText, 17, 1)
                                    ' A negative amount is turned positive and its side swapped
                                    ' between the two StringTable side values, so every row shows
                                    ' a non-negative amount. Only non-negative amounts draw on
                                    ' credit: for example, a header of 120 against creditLeft 150
                                    ' takes 120 and leaves 30.
                                    If headerAmount < 0 Then
                                        headerAmount = Math.Abs(headerAmount)
                                        If side = StringTable.GetString2(46) Then
                                            side = StringTable.GetString2(64)
                                        Else
                                            side = StringTable.GetString2(46)
                                        End If
                                    Else
                                        If creditLeft > 0 Then
                                            If creditLeft >= headerAmount Then
                                                creditUsed = headerAmount
                                            Else
                                                creditUsed = creditLeft
                                            End If
                                            creditLeft -= creditUsed
                                        End If
                                    End If
                                    resultCode = 0
                                    accountName = headerAccount
                                    lookupCode = headerAccount
                                    lookupNote = ""
                                    ' accountName starts as the account code and is passed with
                                    ' lookupCode to RecordLookup.LoadRecordBatch. Whatever value
                                    ' it holds after the call is written to column 7 of the row.
                                    RecordLookup.LoadRecordBatch(lookupCode, accountName, StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), resultCode, lookupNote, True)
                                    ' Reselects the document's own area after the lookup, using
                                    ' the same ClientNote test as above.
                                    If Val(accountNumber) <> Val(AppState.ClientNote) Then
                                        sx_Select(BatchRunner.InstallmentArea)
                                    Else
                                        sx_Select(BatchRunner.LastIndexThird)
                                    End If
                                    lineAmount = headerAmount
                                    rowSuffix = StringTable.GetString2(408)
                                    ' The header row's suffix in the hidden sort column 16 changes
                                    ' from the default when documentKind starts with one of two
                                    ' prefixes paired with the matching side. The allocation
                                    ' passes apply the same kind/side test to flag rows with
                                    ' rowFlag.
                                    If Mid(Trim(documentKind), 1, 2) = StringTable.GetString2(59224) And side = StringTable.GetString2(46) Then rowSuffix = StringTable.GetString2(402)
                                    If Mid(Trim(documentKind), 1, 2) = StringTable.GetString2(132828) And side = StringTable.GetString2(64) Then rowSuffix = StringTable.GetString2(402)
                                    ' A zero-amount header adds no row. The column order here is 0
                                    ' mark, 1 account number, 2 document key, 8 kind, 9 side, 10
                                    ' amount, 11 credit used, 12 allocated, 13 credit part two, 14
                                    ' gross, 15 deduction, 16 sort key.
                                    If headerAmount <> 0 Then
                                        ' Column 16 of a header row is the document key, the
                                        ' suffix and an extra StringTable text. Installment rows
                                        ' use only the key and the suffix, which determines where
                                        ' the two kinds of row fall in the sort.
                                        With FlexConti
                                            .AddItem(selectMark & StringTable.GetString2(11550) & accountNumber & StringTable.GetString2(11550) & documentKey & StringTable.GetString2(11550) & registrationText & StringTable.GetString2(11550) & documentDate & StringTable.GetString2(11550) & documentNote & StringTable.GetString2(11550) & headerAccount & StringTable.GetString2(11550) & accountName & StringTable.GetString2(11550) & documentKind & StringTable.GetString2(11550) & side & StringTable.GetString2(11550) &
                                                formatter.Format(lineAmount, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                                formatter.Format(creditUsed, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                                formatter.Format(allocated, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                                formatter.Format(creditPartTwo, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                                formatter.Format(lineAmount, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                                formatter.Format(0, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                                documentKey & rowSuffix & StringTable.GetString2(386766), -1)
                                        End With
                                    End If
                                End If

                                resultCode = 0
                                modeIndex = periodCode
                                ' ApplyMode receives periodCode and a StringTable text and reports
                                ' through resultCode. The value 3 ends the whole rebuild.
                                ModeRouter.ApplyMode(modeIndex, resultCode, StringTable.GetString2(480))
                                ' On result 3, all open areas are closed and any error during
                                ' closing is swallowed. The form is then closed and the method
                                ' returns, leaving the grid partly filled.
                                If resultCode = 3 Then
                                    Try
                                        If Val(accountNumber) <> Val(AppState.ClientNote) Then
                                            sx_Select(BatchRunner.InstallmentArea)
                                        Else
                                            sx_Select(BatchRunner.LastIndexThird)
                                        End If
                                        sx_Close()
                                        sx_Select(BatchRunner.Setting74)
                                        sx_Close()
                                        sx_Select(BatchRunner.ReportTertiaryTableArea)
                                        sx_Close()
                                        sx_Select(BatchRunner.BankCursor)
                                        sx_Close()
                                        sx_Select(BatchRunner.Setting144)
                                        sx_Close()
                                    Catch ex As Exception
                                    End Try
                                    Close()
                                    Exit Sub
                                End If

                                ' For accounts other than ClientNote, the previous Setting144 area
                                ' is closed and the account's detail file is opened into
                                ' Setting144. The name is built the same way as the rates file,
                                ' but with BatchRunner.StatusText in place of ReportNotesText. For
                                ' ClientNote, whatever Setting144 already holds is used.
                                If Val(accountNumber) <> Val(AppState.ClientNote) Then
                                    sx_Select(BatchRunner.Setting144)
                                    sx_Close()
                                    fileNumber = Val(accountNumber).ToString(StringTable.GetString2(498))
                                    detailFile = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & BatchRunner.StatusText & fileNumber & StringTable.GetString2(90252)
                                    detailFileBase = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & BatchRunner.StatusText & fileNumber
                                    If Dir(detailFile) = "" Then
                                        MsgBoxOverrides.MsgBox(StringTable.GetString2(519576) & accountNumber & StringTable.GetString2(519694), MsgBoxStyle.Information, StringTable.GetString2(1720))
                                        fileMissing = True
                                    Else
                                        ' Same retry-until-open loop as for the rates file,
                                        ' showing a message after each failed sx_Use.
                                        Do
                                            BatchRunner.Setting144 = sx_Use(detailFile, StringTable.GetString2(762866), 2, 3)
                                            If BatchRunner.Setting144 <> 0 Then
                                                Exit Do
                                            End If
                                            MsgBoxOverrides.MsgBox(StringTable.GetString2(265868) & detailFile & StringTable.GetString2(519748) & accountNumber, MsgBoxStyle.Information, StringTable.GetString2(1720))
                                        Loop
                                        sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
                                        sx_Select(BatchRunner.Setting144)
                                    End If
                                End If

                                ' Switches Setting144 to a different tag order before seeking the
                                ' document key there.
                                sx_Select(BatchRunner.Setting144)
                                sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))
                                ' If the document has no detail record, every area is closed, a
                                ' message shows the key normalized by
                                ' AmountFormatter.NormalizeTextSafe, and the form closes. The
                                ' method then returns without sorting or allocating.
                                If sx_Seek(documentKey) = 0 Then
                                    If Val(accountNumber) <> Val(AppState.ClientNote) Then
                                        sx_Select(BatchRunner.InstallmentArea)
                                    Else
                                        sx_Select(BatchRunner.LastIndexThird)
                                    End If
                                    sx_Close()
                                    sx_Select(BatchRunner.Setting74)
                                    sx_Close()
                                    sx_Select(BatchRunner.ReportTertiaryTableArea)
                                    sx_Close()
                                    sx_Select(BatchRunner.BankCursor)
                                    sx_Close()
                                    sx_Select(BatchRunner.Setting144)
                                    sx_Close()
                                    sx_Select(BatchRunner.LastIndexThird)
                                    sx_Close()
                                    MsgBoxOverrides.MsgBox(StringTable.GetString2(762880) & AmountFormatter.NormalizeTextSafe(documentKey), MsgBoxStyle.OkOnly, "")
                                    Close()
                                    Exit Sub
                                End If

                                documentState = sx_GetString(StringTable.GetString2(135128))
                                ' Each document has nine installment slots. Field names are a
                                ' StringTable prefix plus the slot digit 1–9. The due text comes
                                ' from the detail area, while the packed account/amount field
                                ' comes from the document area, so the areas are switched each
                                ' pass.
                                For installmentNo = 1 To 9
                                    sx_Select(BatchRunner.Setting144)
                                    dueField = StringTable.GetString2(135162) & Trim(Str(installmentNo))
                                    dueText = sx_GetString(dueField).Trim
                                    If Val(accountNumber) <> Val(AppState.ClientNote) Then
                                        sx_Select(BatchRunner.InstallmentArea)
                                    Else
                                        sx_Select(BatchRunner.LastIndexThird)
                                    End If
                                    accountField = StringTable.GetString2(113250) & Trim(Str(installmentNo))
                                    fieldText = sx_GetString(accountField)
                                    installmentAccount = Mid(fieldText, 1, 7)
                                    ' Slots whose account part is all blanks are skipped. Only
                                    ' filled slots produce installment rows.
                                    If Mid(installmentAccount & Space(7), 1, 7) <> Space(7) Then
                                        side = Mid(fieldText, 17, 1)
                                        installmentAmount = Val(AmountFormatter.DecodeAmountText(Mid(fieldText, 8, 9)))
                                        If installmentAmount < 0 Then
                                            installmentAmount = Math.Abs(installmentAmount)
                                            If side = StringTable.GetString2(46) Then
                                                side = StringTable.GetString2(64)
                                            Else
                                                side = StringTable.GetString2(46)
                                            End If
                                        End If
                                        rowSuffix = StringTable.GetString2(408)
                                        If Mid(Trim(documentKind), 1, 2) = StringTable.GetString2(59224) And side = StringTable.GetString2(46) Then rowSuffix = StringTable.GetString2(46)
                                        If Mid(Trim(documentKind), 1, 2) = StringTable.GetString2(132828) And side = StringTable.GetString2(64) Then rowSuffix = StringTable.GetString2(46)
                                        selectMark = StringTable.GetString2(1580)
                                        allocated = 0
                                        resultCode = 0
                                        accountName = installmentAccount
                                        lookupCode = installmentAccount
                                        lookupNote = ""
                                        RecordLookup.LoadRecordBatch(lookupCode, accountName, StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), StringTable.GetString2(36966), resultCode, lookupNote, True)
                                        costCenter = ""
                                        If Mid(lookupCode, 1, 1) = StringTable.GetString2(46092) Or Mid(lookupCode, 1, 1) = StringTable.GetString2(44972) Then
                                            costCenter = sx_GetString(StringTable.GetString2(44948)).Trim
                                            If costCenter = "" Then costCenter = StringTable.GetString2(30576)
                                        End If
                                        If Val(accountNumber) <> Val(AppState.ClientNote) Then
                                            sx_Select(BatchRunner.InstallmentArea)
                                        Else
                                            sx_Select(BatchRunner.LastIndexThird)
                                        End If
                                        creditUsed = 0
                                        deductionShare = 0
                                        shareRatio = 1
                                        ' The deduction is shared in proportion to
                                        ' installmentAmount over totalDue. For example, 300 of a
                                        ' 1000 total with a deduction of 50 gives a ratio of 0.3
                                        ' and a share of 15. A totalDue of zero keeps the ratio at
                                        ' 1, so the whole deduction is taken.
                                        If costCenter = StringTable.GetString2(30576) Then
                                            If totalDue <> 0 Then shareRatio = installmentAmount / totalDue
                                            deductionShare = Math.Round(shareRatio * deductionTotal, 2)
                                        End If
                                        ' Caps the share at the record's total deduction. Then net
                                        ' = 300 − 15 = 285 and gross stays 300.
                                        If deductionShare > deductionTotal Then deductionShare = deductionTotal
                                        residualAmount = installmentAmount - deductionShare
                                        netAmount = residualAmount
                                        grossAmount = installmentAmount
                                        ' Credit is spent against the net amount. With creditLeft
                                        ' 200 the row takes 200 and leaves 0; with 400 it takes
                                        ' 285 and leaves 115 for the next slot.
                                        If creditLeft > 0 Then
                                            If creditLeft >= netAmount Then
                                                creditUsed = netAmount
                                            Else
                                                creditUsed = creditLeft
                                            End If
                                            creditLeft -= creditUsed
                                        End If
                                        With FlexConti
                                            ' Installment rows carry two columns more than header
                                            ' rows: 17 is the due text and 18 the cost center.
                                            ' Column 10 holds the net amount and column 14 the
                                            ' gross amount.
                                            .AddItem(selectMark & StringTable.GetString2(11550) & accountNumber & StringTable.GetString2(11550) & documentKey & StringTable.GetString2(11550) & registrationText & StringTable.GetString2(11550) & documentDate & StringTable.GetString2(11550) & documentNote & StringTable.GetString2(11550) & installmentAccount & StringTable.GetString2(11550) & accountName & StringTable.GetString2(11550) & documentKind & StringTable.GetString2(11550) & side & StringTable.GetString2(11550) &
                                                formatter.Format(netAmount, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                                formatter.Format(creditUsed, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                                formatter.Format(allocated, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                                formatter.Format(creditPartTwo, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                                formatter.Format(grossAmount, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                                formatter.Format(deductionShare, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                                documentKey & rowSuffix & StringTable.GetString2(11550) & dueText & StringTable.GetString2(11550) & costCenter, -1)
                                        End With
                                    End If
                                Next
                                sx_Select(BatchRunner.Setting144)
                                sx_Close()
                            End If
                        End If

                        ' Only a per-account file opened in this pass is closed. The shared
                        ' LastIndexThird area stays open until the final cleanup.
                        If Not fileMissing And Val(accountNumber) <> Val(AppState.ClientNote) Then
                            sx_Select(BatchRunner.InstallmentArea)
                            sx_Close()
                        End If
                    End If

                    ' Returns to the query area so that the next iteration's field reads come from
                    ' the already-advanced Setting74 record.
                    sx_Select(BatchRunner.Setting74)
                Next
            End If

            ' Final cleanup of the areas still open. Any exception while closing is ignored so
            ' that sorting and allocation still run.
            Try
                sx_Select(BatchRunner.Setting74)
                sx_Close()
                sx_Select(BatchRunner.ReportTertiaryTableArea)
                sx_Close()
                sx_Select(BatchRunner.BankCursor)
                sx_Close()
                sx_Select(BatchRunner.LastIndexThird)
                sx_Close()
            Catch ex As Exception
            End Try

            With FlexConti
                .ColHidden(16) = True
                .ColSel = 16
                .Col = 16
                .RowSel = 0
                .Row = 0
                .Visible = False
                .Sort_Manuale(New Integer() {16}, ListSortDirection.Ascending, 0)
                .Visible = True
            End With

            lastDocument = ""
            With FlexConti
                ' With a PendingDocument, only rows whose column 2 equals it receive an
                ' allocation, funded from _creditAmount. lastDocument stays empty in this branch,
                ' so the rowDocument = lastDocument tests pass only for rows whose column 2 is
                ' blank.
                If PendingDocument <> "" Then
                    amountToAllocate = _creditAmount
                    For rowIndex = 0 To .RowCount - 1
                        Dim currentDocument As String = Trim(.TextMatrix(rowIndex, 2))
                        If PendingDocument = currentDocument And amountToAllocate > 0 Then
                            rowDocument = Trim(.TextMatrix(rowIndex, 2))
                            documentKind = Trim(.TextMatrix(rowIndex, 8))
                            rowSide = Trim(.TextMatrix(rowIndex, 9))
                            rowAmount = CDbl(.TextMatrix(rowIndex, 10))
                            paidAmount = CDbl(.TextMatrix(rowIndex, 11))
                            ' The open amount is column 10 minus column 11, that is, the row
                            ' amount less the credit already used on it.
                            installmentAmount = rowAmount - paidAmount
                            allocated = 0
                            ' Rows whose documentKind prefix and side match the two flagged
                            ' combinations are marked, and those rows are allocated their full
                            ' open amount without reducing the budget.
                            rowFlag = StringTable.GetString2(360)
                            If Mid(Trim(documentKind), 1, 2) = StringTable.GetString2(59224) And rowSide = StringTable.GetString2(46) Then rowFlag = StringTable.GetString2(106)
                            If Mid(Trim(documentKind), 1, 2) = StringTable.GetString2(132828) And rowSide = StringTable.GetString2(64) Then rowFlag = StringTable.GetString2(106)
                            If allocated <> 0 Or rowFlag = StringTable.GetString2(106) And installmentAmount <> 0 Then selectMark = StringTable.GetString2(8578)
                            If amountToAllocate > 0 Or rowDocument = lastDocument Then
                                If rowFlag <> StringTable.GetString2(106) Then
                                    If installmentAmount > 0 Or rowDocument = lastDocument Then
                                        ' Greedy allocation. If the budget covers the open amount,
                                        ' the full amount is allocated and the budget reduced: 500
                                        ' against 200 leaves 300. Otherwise the remaining budget
                                        ' is allocated and the budget becomes allocated minus the
                                        ' open amount: 300 against 400 allocates 300 and leaves
                                        ' −100.
                                        If amountToAllocate >= installmentAmount Then
                                            allocated = installmentAmount
                                            amountToAllocate = Math.Round(amountToAllocate - installmentAmount, 2)
                                        Else
                                            If amountToAllocate <> 0 Then
                                                If amountToAllocate >= 0 Then
                                                    allocated = amountToAllocate
                                                    amountToAllocate = Math.Round(allocated - installmentAmount, 2)
                                                Else
                                                    allocated = 0
                                                End If
                                            End If
                                        End If
                                    End If
                                Else
                                    allocated = installmentAmount
                                End If
                            End If
                            Dim rowFormatter As New DateFormatter
                            ' Every row of the pending document gets the selected mark in column 0
                            ' and its allocation, formatted, in column 12, even when the
                            ' allocation is zero.
                            .TextMatrix(rowIndex, 0) = StringTable.GetString2(8578)
                            .TextMatrix(rowIndex, 12) = rowFormatter.Format(allocated, StringTable.GetString2(60400))
                        End If
                    Next
                Else
                    For rowIndex = 0 To .RowCount - 1
                        selectMark = StringTable.GetString2(1580)
                        rowDocument = Trim(.TextMatrix(rowIndex, 2))
                        Dim rowFormatter As DateFormatter
                        ' On entering a new document group while budget remains, the scan runs
                        ' down the contiguous rows with the same key. It adds to the budget the
                        ' column 10 amount of each row whose sort key equals the document key plus
                        ' either of the two flag suffixes.
                        If rowDocument <> lastDocument And amountToAllocate > 0 Then
                            lastDocument = rowDocument
                            For recordIndex = rowIndex To .RowCount - 1
                                If lastDocument <> Trim(.TextMatrix(recordIndex, 2)) Then
                                    Exit For
                                End If
                                If Trim(.TextMatrix(recordIndex, 2)) & StringTable.GetString2(46) = Trim(.TextMatrix(recordIndex, 16)) Or Trim(.TextMatrix(recordIndex, 2)) & StringTable.GetString2(402) = Trim(.TextMatrix(recordIndex, 16)) Then
                                    amountToAllocate += CDbl(.TextMatrix(recordIndex, 10))
                                End If
                            Next
                        End If
                        rowDocument = Trim(.TextMatrix(rowIndex, 2))
                        documentKind = Trim(.TextMatrix(rowIndex, 8))
                        rowSide = Trim(.TextMatrix(rowIndex, 9))
                        rowAmount = CDbl(.TextMatrix(rowIndex, 10))
                        paidAmount = CDbl(.TextMatrix(rowIndex, 11))
                        installmentAmount = rowAmount - paidAmount
                        rowMark = .TextMatrix(rowIndex, 0)
                        allocated = 0
                        rowFlag = StringTable.GetString2(360)
                        If Mid(Trim(documentKind), 1, 2) = StringTable.GetString2(59224) And rowSide = StringTable.GetString2(46) Then rowFlag = StringTable.GetString2(106)
                        If Mid(Trim(documentKind), 1, 2) = StringTable.GetString2(132828) And rowSide = StringTable.GetString2(64) Then rowFlag = StringTable.GetString2(106)
                        ' Same allocation rules as in the pending branch. Here they run over every
                        ' row in sorted order, so the budget carries from one document to the
                        ' next.
                        If amountToAllocate > 0 Or rowDocument = lastDocument Then
                            If rowFlag <> StringTable.GetString2(106) Then
                                If installmentAmount > 0 Or rowDocument = lastDocument Then
                                    If amountToAllocate >= installmentAmount Then
                                        allocated = installmentAmount
                                        amountToAllocate = Math.Round(amountToAllocate - installmentAmount, 2)
                                    Else
                                        If amountToAllocate <> 0 Then
                                            If amountToAllocate >= 0 Then
                                                allocated = amountToAllocate
                                                amountToAllocate = Math.Round(allocated - installmentAmount, 2)
                                            Else
                                                allocated = 0
                                            End If
                                        End If
                                    End If
                                End If
                            Else
                                allocated = installmentAmount
                            End If
                        End If
                        ' And binds tighter than Or, so a row is marked when it received an
                        ' allocation, or when it is flagged and still has an open amount. Marking
                        ' a row records its document in lastDocument, which lets later rows of
                        ' that document pass the outer tests even after the budget is spent.
                        If allocated <> 0 Or rowFlag = StringTable.GetString2(106) And installmentAmount <> 0 Then
                            selectMark = StringTable.GetString2(8578)
                            lastDocument = Trim(.TextMatrix(rowIndex, 2))
                        End If
                        ' Every row's mark and formatted allocation are rewritten, so rows that
                        ' allocate nothing get the default mark and a formatted zero.
                        .TextMatrix(rowIndex, 0) = selectMark
                        rowFormatter = New DateFormatter
                        .TextMatrix(rowIndex, 12) = rowFormatter.Format(allocated, StringTable.GetString2(60400))
                    Next
                End If
            End With

            ' ApplyPayment runs only after the grid has been filled, sorted and allocated. The two
            ' early returns above never reach it.
            ApplyPayment()
        End Sub
    End Class
End Namespace
