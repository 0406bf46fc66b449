' Builds a due-date statement inside a caller-supplied grid from tables read through ApolloAPI,
' then appends summary sections and two note sections. It first reads company fields and opens the
' report tables. It then positions the main area by a date key or a search key, sets up the grid
' columns when the grid is still nearly empty, and writes heading rows. Next it walks the main
' records from that position to end of file, expands each into up to nine rate rows, and keeps
' those that pass the due-date or document-number filter. Along the way it accumulates grand
' totals and per-payment-code totals in parallel 80-slot arrays, which every later summary loop
' reads in slot order until the first empty key. Every sx_ call acts on the area last chosen with
' sx_Select, so the main area is reselected after each lookup into another table.
Imports System.Globalization
Imports Apollo
Imports Data
Imports AmountTools
Imports CodeUtils
Imports Formatting
Imports Calculations
Imports ModeRouting
Imports SessionState
Imports DataImport2
Imports ProgressDialogs
Imports Resources2

Namespace App.Grids
    Partial Module GridReferenceHelpers
        ''' <summary>
        ''' status is an in/out flag. It is reset to 0 and then handed to ModeRouter.ApplyMode, and
        ''' the value 3 makes the whole report stop with every area closed. fromDate and toDate are
        ''' read by position as day at characters 1-2, month at 4-5 and year at 7-10. When
        ''' searchMode equals the table string 106, the method works in document-number mode and
        ''' uses searchKey and limitValue instead of dates. outputMode picks which row layouts are
        ''' emitted, and reportType picks the column set, the sign rule and the optional sections.
        ''' </summary>
        Public Sub FillDueDateStatement(ByRef grid As UC_FLEXGRID.UC_DataGridView, ByRef status As Integer, ByRef fromDate As String, ByRef toDate As String, ByRef reportType As Integer, ByRef headerText As String, ByRef extraText As String, ByRef outputMode As String, ByRef extraValue As String, ByRef searchMode As String, ByRef searchKey As String, ByRef limitValue As String, ByRef extraNumber As Integer, ByVal showColumnThree As Boolean, ByVal showDetails As Boolean)

            ' The culture is a clone, so overriding its decimal and group separators leaves
            ' CultureInfo.CurrentCulture untouched. Every amount written through ToString with the
            ' format string 1490 uses this clone. Values built with CStr or Str fall back to the
            ' current culture instead.
            Dim numberCulture As CultureInfo = CType(CultureInfo.CurrentCulture.Clone(), CultureInfo)
            numberCulture.NumberFormat.NumberDecimalSeparator = StringTable.GetString2(584)
            numberCulture.NumberFormat.NumberGroupSeparator = StringTable.GetString2(17202)

            ' The form is not shown here. It appears only once the record loop first changes the
            ' percentage, and it is closed at the very end of the non-aborted path.
            Dim progress As New ProgressForm

            ' After the batch runs, the area it leaves selected is moved to record 1, and the
            ' company fields below are read from that record.
            BatchRunner.RunUnorderedBatch("", True)
            ApolloAPI.sx_Go(1)

            Dim totalText As String
            Dim priceText As String
            Dim quantityText As String
            Dim rowText As String
            Dim noteAmountText As String
            Dim noteTotal As Decimal
            Dim notePrice As Decimal
            Dim noteQuantity As Decimal
            Dim noteText As String
            Dim noteAmount As Decimal
            Dim noteSubject As String
            Dim noteKind As String
            Dim noteType As String
            Dim seekKey As String
            Dim sectionStarted As Boolean
            Dim sectionForeignText As String
            Dim sectionAmountText As String
            Dim foreignCell As String
            Dim amountCell As String
            Dim descSuffix As String
            Dim sectionForeign As Decimal
            Dim sectionAmount As Decimal
            Dim labelText As String
            Dim monthOffset As String
            Dim rangeResult As Integer
            Dim paymentCodeText As String
            Dim creditText As String
            Dim debitText As String
            Dim docAmountText As String
            Dim foreignText As String
            Dim amountText As String
            Dim rateIdx As Integer
            Dim groupIndex As Integer
            Dim docShort As String
            Dim dueShort As String
            Dim dueText As String
            Dim inRange As Integer
            Dim dueYear As Integer
            Dim dueMonth As Integer
            Dim dueDay As Integer
            Dim toYear As Integer
            Dim toMonth As Integer
            Dim toDay As Integer
            Dim fromYear As Integer
            Dim fromMonth As Integer
            Dim fromDay As Integer
            Dim negatedText As String
            Dim rateField As String
            Dim codeValue As String
            Dim codeField As String
            Dim extraCode As String
            Dim signFlag As String
            Dim recordText As String
            Dim regDateText As String
            Dim rateIndex As Integer
            Dim dueOverride As String
            Dim regDateRaw As String
            Dim monthText As String
            Dim dueDateRaw As String
            Dim docDateRaw As String
            Dim customerCode As String
            Dim rawCustomerCode As String
            Dim docNumber As String
            Dim loopCount As Integer
            Dim lastPercent As Integer
            Dim percent As Integer
            Dim recordIndex As Integer
            Dim recordCount As Integer
            Dim companyLine As String
            Dim periodLine As String
            Dim lookupAccount As String
            Dim paymentType As String
            Dim docNote As String
            Dim dueDateText As String
            Dim docDateText As String
            Dim descriptionText As String
            Dim docAccount As String
            Dim docAmount As Decimal
            Dim totalForeignText As String
            Dim totalAmountText As String
            Dim totalForeign As Decimal
            Dim totalDocAmount As Decimal
            Dim totalAmount As Decimal
            Dim archivedForeign As Decimal
            Dim archivedAmount As Decimal
            Dim initIndex As Integer
            Dim companyField1 As String
            Dim companyField2 As String
            Dim companyField3 As String
            Dim companyField4 As String
            Dim companyField5 As String

            ' Seven company fields are read and trimmed. They are used only to build companyLine
            ' when outputMode equals the table string 233792.
            Dim companyField0 As String = ApolloAPI.sx_GetString(StringTable.GetString2(79050)).Trim
            companyField1 = ApolloAPI.sx_GetString(StringTable.GetString2(104080)).Trim
            companyField2 = ApolloAPI.sx_GetString(StringTable.GetString2(104088)).Trim
            companyField3 = ApolloAPI.sx_GetString(StringTable.GetString2(104096)).Trim
            companyField4 = ApolloAPI.sx_GetString(StringTable.GetString2(104104)).Trim
            companyField5 = ApolloAPI.sx_GetString(StringTable.GetString2(104112)).Trim
            Dim companyField6 As String = ApolloAPI.sx_GetString(StringTable.GetString2(94020)).Trim

            ' This area is closed once the company fields have been copied, and before the report
            ' tables are opened.
            ApolloAPI.sx_Close()

            ' These opens come before any seek in this method. All the later sx_Select calls pick
            ' areas named by BatchRunner members, so those areas must already be available.
            BatchRunner.OpenReportOutputTextTable("", True)
            BatchRunner.RunOrderedPageBatch("", True)
            BatchRunner.OpenReportTertiaryTable("", True)
            BatchRunner.OpenReportAmountColumnTable("", True)

            ' reportType is ByRef, and its value is copied and written back around the import
            ' step. Whatever that call does, the report keeps the type it was called with, and
            ' every later branch depends on that type.
            Dim savedReportType As Integer = reportType
            DataImporter.UpdatePriceSequences()
            reportType = savedReportType

            ' The rate arrays use only indexes 1 to 9, one per rate field on a record. The group
            ' arrays form parallel slots for payment codes. The record loop and every summary loop
            ' visit only slots 1 to 79, because they test groupIndex < 80.
            Dim rateRawAmounts(10) As String
            Dim rateCodes3(10) As String
            Dim rateForeignAmounts(10) As String
            Dim rateNotes(10) As String
            Dim rateAccounts(10) As String
            Dim rateSigns(10) As String
            Dim rateFlags(10) As String
            Dim groupForeignA(80) As Decimal
            Dim groupAmountA(80) As Decimal
            Dim rateAmounts(10) As Decimal
            Dim groupAmounts(80) As Decimal
            Dim groupForeignAmounts(80) As Decimal
            Dim ratePaymentCodes(10) As String
            Dim groupDescriptions(80) As String
            Dim groupKeys(80) As String
            Dim groupFlagsA(80) As String
            Dim hasGroupA As Boolean
            Dim groupForeignB(80) As Decimal
            Dim groupAmountB(80) As Decimal
            Dim groupFlagsB(80) As String
            Dim groupFlagsC(80) As String
            Dim groupForeignC(80) As Decimal
            Dim groupAmountC(80) As Decimal

            ' Each rate slot starts with blanks of the widths cut from the record text: 3 for the
            ' code, 30 for notes, 7 for the account and 9 for amounts. This keeps the first record
            ' from seeing Nothing.
            For initIndex = 1 To 9
                rateCodes3(initIndex) = Space(3)
                rateNotes(initIndex) = Space(30)
                rateAccounts(initIndex) = Space(7)
                rateSigns(initIndex) = StringTable.GetString2(64)
                rateAmounts(initIndex) = 0
                rateForeignAmounts(initIndex) = Space(9)
                rateRawAmounts(initIndex) = Space(9)
                rateFlags(initIndex) = StringTable.GetString2(360)
                ratePaymentCodes(initIndex) = ""
            Next initIndex

            ' A key of exactly three spaces marks a group slot as empty. Slots are claimed in
            ' order, so the first empty key marks the end of the used slots, and every summary
            ' loop stops there.
            For initIndex = 1 To 80
                groupKeys(initIndex) = Space(3)
                groupAmounts(initIndex) = 0
                groupForeignAmounts(initIndex) = 0
                groupDescriptions(initIndex) = StringTable.GetString2(480)
                groupAmountA(initIndex) = 0
                groupForeignA(initIndex) = 0
                groupFlagsA(initIndex) = ""
                groupAmountB(initIndex) = 0
                groupForeignB(initIndex) = 0
                groupFlagsB(initIndex) = ""
                groupAmountC(initIndex) = 0
                groupForeignC(initIndex) = 0
                groupFlagsC(initIndex) = ""
            Next initIndex

            ' hasGroupA, hasGroupB and hasGroupC become True only when some included rate matches
            ' the type or status code for that subtotal. Each one gates its own optional summary
            ' section.
            Dim hasGroupB As Boolean
            Dim hasGroupC As Boolean = False
            hasGroupA = False
            hasGroupB = False
            archivedAmount = 0
            archivedForeign = 0
            totalAmount = 0
            totalDocAmount = 0
            totalForeign = 0
            totalAmountText = Space(15)
            totalForeignText = Space(13)
            ' The totals are formatted once before the loop. If no record passes the filter, the
            ' grand-total row still shows formatted zeros instead of blank padding.
            totalAmountText = totalAmount.ToString(StringTable.GetString2(1490), numberCulture)
            totalForeignText = totalForeign.ToString(StringTable.GetString2(1490), numberCulture)
            dueDateText = Space(8)
            docDateText = Space(8)
            descriptionText = Space(25)
            docAccount = Space(7)
            docAmount = 0
            ' These defaults are overwritten for every record from the raw date fields. They
            ' matter only if no record is read.
            dueDateText = AppState.CurrentDateTimeText
            docDateText = AppState.CurrentDateTimeText
            lookupAccount = Space(7)
            paymentType = StringTable.GetString2(480)
            ' status is cleared before ApplyMode, so a 3 left over from an earlier call cannot
            ' abort this run.
            status = 0

            ModeRouter.ApplyMode(reportType, status, "")

            Dim statusCode As String
            Dim statusText As String
            Dim typeCode As String
            Dim blankText As String
            Dim foreignCol As String
            Dim accountDescription As String

            ' With status 3 nothing is added to the grid. Every area is closed, and the progress
            ' form is never shown or closed.
            If status = 3 Then
                ApolloAPI.sx_CloseAll()
            Else
                ' In date mode, the main area is ordered by the tag named by string 46454 and
                ' searched with a key built as year + month + day. The year comes from fromDate
                ' characters 7-10, the month from 4-5 and the day from 1-2.
                ApolloAPI.sx_Select(BatchRunner.Setting144)
                If searchMode <> StringTable.GetString2(106) Then
                    ApolloAPI.sx_Select(BatchRunner.Setting144)
                    ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(46454)))
                    ApolloAPI.sx_Select(BatchRunner.Setting144)
                    If ApolloAPI.sx_Seek(Mid(fromDate, 7, 4) + Mid(fromDate, 4, 2) + Mid(fromDate, 1, 2)) = 0 Then
                        ApolloAPI.sx_Select(BatchRunner.Setting144)
                        ' The shorter keys are tried only after the longer one returns 0. The
                        ' order is year + month, then year alone, and finally the top of the file.
                        ' For a start date whose exact day has no record, this tries the month
                        ' prefix before falling back to the year.
                        If ApolloAPI.sx_Seek(Mid(fromDate, 7, 4) + Mid(fromDate, 4, 2)) = 0 Then
                            ApolloAPI.sx_Select(BatchRunner.Setting144)
                            If ApolloAPI.sx_Seek(Mid(fromDate, 7, 4)) = 0 Then
                                ApolloAPI.sx_Select(BatchRunner.Setting144)
                                ApolloAPI.sx_GoTop()
                            End If
                        End If
                    End If
                Else
                    ' In document-number mode the area is ordered by the tag named by string 30350
                    ' and searched for the exact searchKey. If that seek fails, the user gets a
                    ' message, status is set to 3 and all areas are closed before returning.
                    ApolloAPI.sx_Select(BatchRunner.Setting144)
                    ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                    If ApolloAPI.sx_Seek(searchKey) = 0 Then
                        QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(463398), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                        status = 3
                        ApolloAPI.sx_CloseAll()
                        Exit Sub
                    End If
                End If

                Dim amountCol As String
                Dim codeCol As String
                Dim notesCol As String
                Dim codeText As String
                Dim codeInitial As String
                Dim showAdvance As Boolean
                Dim showAdvanceDetails As Boolean
                Dim advanceInitial As String
                Dim percentA As String
                Dim advanceCode As String
                Dim percentB As String
                Dim advanceDescription As String
                Dim advanceTotalA As Decimal
                Dim advanceTotalB As Decimal
                Dim advanceBase As Decimal
                Dim advanceAmountB As Decimal
                Dim advanceAmountA As Decimal
                Dim companyRow As Integer

                ' The layout is applied only while the grid has fewer than 5 rows. A grid that
                ' already holds a report keeps its widths and alignments, and the new rows are
                ' appended under the old ones.
                With grid
                    If .RowCount < 5 Then
                        .AllowUserToOrderColumns = False
                        .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                        .ReadOnly = False
                        .MultiSelect = False
                        .EditMode = DataGridViewEditMode.EditProgrammatically
                        .SelectionMode = DataGridViewSelectionMode.FullRowSelect

                        .DefaultCellStyle.WrapMode = DataGridViewTriState.True
                        .DefaultCellStyle.ForeColor = Color.Black
                        .DefaultCellStyle.BackColor = Color.White

                        .ColumnHeadersHeight = 34
                        .RowTemplate.Height = 32
                        .DefaultCellStyle.Font = New Font(StringTable.GetString2(26250), 9)
                        .ColumnHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), 9)
                        .IsNewTable = False
                        .FixedCols = 0
                        .FixedRows = 1
                        ' There are 15 columns, numbered 0 to 14. Column 4 is the wide description
                        ' column, and columns 6, 7, 9 and 12 are right-aligned for amounts.
                        .Cols = 15
                        .GridColor = Color.WhiteSmoke
                        .SetGridStyle = 7
                        .DecimalSeparator = StringTable.GetString2(584)
                        .ColWidth(0) = 60
                        .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
                        .ColWidth(1) = 65
                        .ColWidth(2) = 65
                        .ColWidth(3) = 65
                        .ColAlignment(3) = DataGridViewContentAlignment.MiddleCenter
                        .ColWidth(4) = 350
                        .ColAlignment(4) = DataGridViewContentAlignment.MiddleLeft
                        .ColWidth(5) = 60
                        .ColAlignment(5) = DataGridViewContentAlignment.MiddleCenter
                        .ColWidth(6) = 100
                        .ColAlignment(6) = DataGridViewContentAlignment.MiddleRight
                        .ColWidth(7) = 100
                        .ColAlignment(7) = DataGridViewContentAlignment.MiddleRight
                        .ColWidth(8) = 45
                        .ColAlignment(8) = DataGridViewContentAlignment.MiddleCenter
                        .ColWidth(9) = 100
                        .ColAlignment(9) = DataGridViewContentAlignment.MiddleRight
                        .ColWidth(10) = 50
                        .ColAlignment(10) = DataGridViewContentAlignment.MiddleCenter
                        .ColWidth(11) = 45
                        .ColAlignment(11) = DataGridViewContentAlignment.MiddleCenter
                        .ColWidth(12) = 100
                        .ColAlignment(12) = DataGridViewContentAlignment.MiddleRight
                        .ColWidth(13) = 50
                        .ColWidth(14) = 220
                        .ColAlignment(14) = DataGridViewContentAlignment.MiddleLeft
                    End If
                    ' The spacer row and the company/period row are added only for output mode
                    ' 233792. Each cell gets the same text, joined by separator string 11550, the
                    ' same joiner used by nearly every AddItem in this method. StyleGridCells is
                    ' then applied over the column ranges that hold that text.
                    If outputMode = StringTable.GetString2(233792) Then
                        .AddItem(AppState.SpacerThirty + StringTable.GetString2(11550) + AppState.SpacerThirty + StringTable.GetString2(11550) + AppState.SpacerThirty + StringTable.GetString2(11550) + AppState.SpacerThirty + StringTable.GetString2(11550) + AppState.SpacerThirty + StringTable.GetString2(11550) + headerText + StringTable.GetString2(11550) + headerText + StringTable.GetString2(11550) + headerText + StringTable.GetString2(11550) + headerText + StringTable.GetString2(11550) + headerText + StringTable.GetString2(11550) + headerText + StringTable.GetString2(11550) + headerText + StringTable.GetString2(11550) + headerText, -1)
                        AppHelpers.StyleGridCells(grid, .RowCount - 1, 0, .RowCount - 1, 4, Nothing, Nothing, DataGridViewContentAlignment.NotSet)
                        AppHelpers.StyleGridCells(grid, .RowCount - 1, 5, .RowCount - 1, 12, Nothing, Nothing, DataGridViewContentAlignment.NotSet)

                        periodLine = StringTable.GetString2(671020) + fromDate + StringTable.GetString2(533510) + toDate
                        ' companyLine puts company field 2 before field 1, then fields 3, 6, 4 and
                        ' 5, joined by fixed table strings. Field 0 is read but does not appear in
                        ' this line.
                        companyLine = StringTable.GetString2(104150) + companyField2 + StringTable.GetString2(104164) + companyField1 + StringTable.GetString2(480) + companyField3 + StringTable.GetString2(480) + companyField6 + StringTable.GetString2(480) + companyField4 + StringTable.GetString2(480) + companyField5
                        companyRow = .AddItem(companyLine + StringTable.GetString2(11550) + companyLine + StringTable.GetString2(11550) + companyLine + StringTable.GetString2(11550) + companyLine + StringTable.GetString2(11550) + companyLine + StringTable.GetString2(11550) + companyLine + StringTable.GetString2(11550) + companyLine + StringTable.GetString2(11550) + companyLine + StringTable.GetString2(386766) + periodLine + StringTable.GetString2(11550) + periodLine + StringTable.GetString2(11550) + periodLine + StringTable.GetString2(11550) + periodLine + StringTable.GetString2(11550) + periodLine + StringTable.GetString2(11550), -1)
                        AppHelpers.StyleGridCells(grid, companyRow, 9, companyRow, 13, Nothing, Nothing, DataGridViewContentAlignment.NotSet)
                        AppHelpers.StyleGridCells(grid, companyRow, 0, companyRow, 7, Nothing, Nothing, DataGridViewContentAlignment.NotSet)
                    End If

                    ClearGridViewRef(grid)

                    'TOTALI
                    If reportType > 20 And reportType < 25 Then
                        .ColDataType(6) = GetType(Double)
                        .ColDataType(7) = GetType(Double)
                        .ColDataType(9) = GetType(Double)
                        .ColDataType(12) = GetType(Double)

                        .ColNumFormat(6) = StringTable.GetString2(1490)
                        .ColNumFormat(7) = StringTable.GetString2(1490)
                        .ColNumFormat(9) = StringTable.GetString2(1490)
                        .ColNumFormat(12) = StringTable.GetString2(1490)

                        .AddItem(StringTable.GetString2(1180620), -1)
                        .AddItem(StringTable.GetString2(1180834), -1)
                    Else
                        .ColDataType(5) = GetType(Double)
                        .ColDataType(6) = GetType(Double)
                        .ColDataType(7) = GetType(Double)
                        .ColDataType(9) = GetType(Double)
                        .ColDataType(12) = GetType(Double)

                        .ColNumFormat(5) = StringTable.GetString2(1490)
                        .ColNumFormat(6) = StringTable.GetString2(1490)
                        .ColNumFormat(7) = StringTable.GetString2(1490)
                        .ColNumFormat(9) = StringTable.GetString2(1490)
                        .ColNumFormat(12) = StringTable.GetString2(1490)

                        .AddItem(StringTable.GetString2(1181014), -1)
                        .AddItem(StringTable.GetString2(1181218), -1)
                    End If

                    ' The shading and centering cover exactly the two heading rows just added,
                    ' from RowCount - 2 through the last row.
                    .CellBack(.RowCount - 2, 0, .RowCount - 1, .ColumnCount - 1) = Color.LightGray
                    .CellAlign(.RowCount - 2, 0, .RowCount - 1, .ColumnCount - 1) = DataGridViewContentAlignment.MiddleCenter

                    ClearGridViewRef(grid)

                    ' Column 3 is hidden only when showColumnThree is False. The fixed row set
                    ' during layout is released once the headings exist.
                    If Not showColumnThree Then .ColHidden(3) = True

                    .FixedRows = 0
                    .FixedCols = 0
                End With

                ' recordCount is the whole table's count, but the loop starts at the sought
                ' position. The computed percentage can therefore stay below 100 when the walk
                ' starts mid-table.
                ApolloAPI.sx_Select(BatchRunner.Setting144)
                recordCount = ApolloAPI.sx_RecCount()
                recordIndex = 0
                percent = 0
                lastPercent = 0

                Dim rawDocNumber As String
                Dim descriptionRaw As String
                Dim bankAccount As String
                Dim workText As String
                Dim numberValue As Integer
                Dim bankField1 As String
                Dim bankField2 As String

                ' This loop runs its body before checking Eof, so the record under the cursor
                ' after the seek is always processed once. The loop ends only after sx_Skip moves
                ' past the last record.
                Do
                    loopCount = loopCount + 1
                    recordIndex = recordIndex + 1
                    ' The percentage is Int(recordIndex / recordCount * 100), clamped to the range
                    ' 1 to 100, and the form is redrawn only when that integer changes. For
                    ' example, with 400 records, index 3 gives 0.75, which Int turns into 0 and
                    ' the clamp raises to 1. Indexes 4 to 7 also give 1 and cause no redraw, and
                    ' index 8 gives 2, which triggers an update.
                    If recordIndex > 1 Or Not lastPercent = percent Then
                        percent = CInt(Int(recordIndex / recordCount * 100))
                        If percent = 0 Then percent = 1
                        If percent > 100 Then percent = 100
                        If Not percent = lastPercent Then
                            progress.ProgressBar.Maximum = 100
                            progress.ProgressBar.Value = percent
                            progress.labeltop.Text = StringTable.GetString2(515206) + Trim(AppState.ClientNote)
                            progress.labelfondo.Text = Str(Int(progress.ProgressBar.Value / progress.ProgressBar.Maximum * 100)) + StringTable.GetString2(118050)
                            lastPercent = percent
                            progress.Show()
                            progress.Refresh()
                        End If
                    End If
                    ' paymentType is reset for every record. This stops a customer found on the
                    ' previous record from lending its payment type to a record whose customer
                    ' lookup fails.
                    paymentType = StringTable.GetString2(480)

                    ApolloAPI.sx_Select(BatchRunner.Setting144)
                    ' The document number and customer code are normalised for display. The raw
                    ' customer code is kept as well, because the lookup seek below needs the field
                    ' exactly as stored.
                    rawDocNumber = ApolloAPI.sx_GetString(StringTable.GetString2(135010))
                    docNumber = AmountFormatter.NormalizeText(rawDocNumber)
                    rawCustomerCode = ApolloAPI.sx_GetString(StringTable.GetString2(134854))
                    customerCode = AmountFormatter.NormalizeTextSafe(rawCustomerCode)
                    docNote = ApolloAPI.sx_GetString(StringTable.GetString2(135022))
                    docDateRaw = ApolloAPI.sx_GetString(StringTable.GetString2(134866))
                    dueDateRaw = ApolloAPI.sx_GetString(StringTable.GetString2(134882))
                    descriptionRaw = ApolloAPI.sx_GetString(StringTable.GetString2(132866))
                    monthText = ApolloAPI.sx_GetString(StringTable.GetString2(135036))
                    regDateRaw = ApolloAPI.sx_GetString(StringTable.GetString2(1181406))
                    typeCode = ApolloAPI.sx_GetString(StringTable.GetString2(135128)).Trim
                    statusCode = ApolloAPI.sx_GetString(StringTable.GetString2(490652)).Trim
                    dueOverride = ""

                    ' The customer is looked up in the LastIndexThird area. On a hit, that record
                    ' supplies an override due date, a payment type and nine note fields named by
                    ' prefix string 134940 plus a digit from 1 to 9. The payment type keeps only
                    ' its first character plus string 480, and one value of it is mapped to string
                    ' 45662.
                    ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                    If ApolloAPI.sx_Seek(rawCustomerCode) <> 0 Then
                        dueOverride = ApolloAPI.sx_GetString(StringTable.GetString2(134882))
                        paymentType = ApolloAPI.sx_GetString(StringTable.GetString2(134916))
                        paymentType = Mid(paymentType, 1, 1) + StringTable.GetString2(480)
                        If paymentType = StringTable.GetString2(360) Then paymentType = StringTable.GetString2(45662)
                        For rateIndex = 1 To 9
                            rateNotes(rateIndex) = ApolloAPI.sx_GetString(StringTable.GetString2(134940) + Trim(Str(rateIndex)))
                        Next rateIndex
                    Else
                        ' On a miss, the notes are reset to 30 blanks and dueOverride stays empty.
                        ' Without this, rate notes from the previous record's customer would
                        ' appear on this record.
                        For rateIndex = 1 To 9
                            rateNotes(rateIndex) = Space(30)
                        Next rateIndex
                    End If

                    ApolloAPI.sx_Select(BatchRunner.Setting144)
                    ' The raw dates are stored as eight characters: day at 1-2, month at 3-4 and
                    ' year at 5-8. They become day, separator 666, month, separator 666 and year.
                    ' The separator positions matter, because the code below slices these texts at
                    ' fixed offsets.
                    regDateText = Mid(regDateRaw, 1, 2) + StringTable.GetString2(666) + Mid(regDateRaw, 3, 2) + StringTable.GetString2(666) + Mid(regDateRaw, 5, 4)
                    docDateText = Mid(docDateRaw, 1, 2) + StringTable.GetString2(666) + Mid(docDateRaw, 3, 2) + StringTable.GetString2(666) + Mid(docDateRaw, 5, 4)
                    dueDateText = Mid(dueDateRaw, 1, 2) + StringTable.GetString2(666) + Mid(dueDateRaw, 3, 2) + StringTable.GetString2(666) + Mid(dueDateRaw, 5, 4)

                    ' The document field is fixed-width. Characters 1-7 hold the account and 8-16
                    ' the encoded amount, which DecodeAmountText and Val turn into a number.
                    ' Character 17 holds the sign flag and characters 18-31 an extra code.
                    recordText = ApolloAPI.sx_GetString(StringTable.GetString2(135150))
                    docAccount = Mid(recordText, 1, 7)
                    workText = Mid(recordText, 8, 9)
                    docAmount = CDec(Val(AmountFormatter.DecodeAmountText(workText)))
                    signFlag = Mid(recordText, 17, 1)
                    extraCode = Mid(recordText, 18, 14)
                    ' The document's own account is copied here because docAccount is overwritten
                    ' with each rate's account before the bank lookup needs the original.
                    bankAccount = docAccount

                    ' The description keeps the first 3 characters of the raw description, then
                    ' the trimmed note, then everything from character 14 onward. Characters 4 to
                    ' 13 are dropped, so descriptionRaw must be at least 13 characters long for
                    ' Substring(13) to succeed.
                    descriptionText = (docAccount + StringTable.GetString2(480) + descriptionRaw.Substring(0, 3) + docNote.Trim + descriptionRaw.Substring(13)).TrimEnd()

                    ' For each of the nine rates, a payment-code field named by string 135162 plus
                    ' the digit is read, along with a fixed-width rate field named by string
                    ' 134930 plus the digit. In the rate field, characters 1-7 hold the account
                    ' and 8-16 the amount. Characters 17-19 hold a three-character code, 20-28
                    ' nine characters of foreign or raw text, 29 a flag and 30 the sign.
                    For rateIndex = 1 To 9
                        codeField = StringTable.GetString2(135162) + Trim(Str(rateIndex))
                        codeValue = ApolloAPI.sx_GetString(codeField).Trim
                        ratePaymentCodes(rateIndex) = codeValue

                        rateField = StringTable.GetString2(134930) + Trim(Str(rateIndex))
                        recordText = ApolloAPI.sx_GetString(rateField)
                        rateAccounts(rateIndex) = Mid(recordText, 1, 7)
                        workText = Mid(recordText, 8, 9)
                        rateAmounts(rateIndex) = CDec(Val(AmountFormatter.DecodeAmountText(workText)))
                        rateCodes3(rateIndex) = Mid(recordText, 17, 3)
                        rateRawAmounts(rateIndex) = Mid(recordText, 20, 9)

                        ' Characters 20-28 are decoded as an amount only when the payment code is
                        ' numeric and positive. Otherwise the raw text is kept unchanged, and
                        ' later Val calls on it decide whether it counts as an amount or as zero.
                        If Val(ratePaymentCodes(rateIndex)) > 0 Then
                            workText = Mid(recordText, 20, 9)
                            rateForeignAmounts(rateIndex) = AmountFormatter.DecodeAmountText(workText)
                        Else
                            rateForeignAmounts(rateIndex) = Mid(recordText, 20, 9)
                        End If

                        rateFlags(rateIndex) = Mid(recordText, 29, 1)
                        rateSigns(rateIndex) = Mid(recordText, 30, 1)

                        ' The sign rule depends on the report type. Types 17 to 20 negate a rate
                        ' whose sign character equals string 46, and every other type negates on
                        ' string 64. For example, an amount of 150 with the matching sign becomes
                        ' -150. A nonzero foreign value is negated through Val and stored back as
                        ' trimmed text.
                        If reportType > 16 And reportType < 21 Then
                            If rateSigns(rateIndex) = StringTable.GetString2(46) Then
                                rateAmounts(rateIndex) = rateAmounts(rateIndex) * -1
                                If Not Val(rateForeignAmounts(rateIndex)) = 0 Then
                                    negatedText = CStr(Val(rateForeignAmounts(rateIndex)) * -1)
                                    rateForeignAmounts(rateIndex) = Trim(Str(negatedText))
                                End If
                            End If
                        Else
                            If rateSigns(rateIndex) = StringTable.GetString2(64) Then
                                rateAmounts(rateIndex) = rateAmounts(rateIndex) * -1
                                If Not Val(rateForeignAmounts(rateIndex)) = 0 Then
                                    negatedText = CStr(Val(rateForeignAmounts(rateIndex)) * -1)
                                    rateForeignAmounts(rateIndex) = Trim(Str(negatedText))
                                End If
                            End If
                        End If
                    Next rateIndex

                    ' VERIFICA SE LA DATA SCADENZA è MINORE O UGUALE ALLA DATA DI INPUT PASSATA IN CHIAMATA A LIVELLO DI STORICA
                    fromDay = CInt(Val(Mid(fromDate, 1, 2)))
                    ' The bounds come from the separated fromDate and toDate texts (characters 1,
                    ' 4 and 7). The due date comes from the unseparated raw field (characters 1, 3
                    ' and 5), so the two use different offsets.
                    fromMonth = CInt(Val(Mid(fromDate, 4, 2)))
                    fromYear = CInt(Val(Mid(fromDate, 7, 4)))
                    toDay = CInt(Val(Mid(toDate, 1, 2)))
                    toMonth = CInt(Val(Mid(toDate, 4, 2)))
                    toYear = CInt(Val(Mid(toDate, 7, 4)))
                    dueDay = CInt(Val(Mid(dueDateRaw, 1, 2)))
                    dueMonth = CInt(Val(Mid(dueDateRaw, 3, 2)))
                    dueYear = CInt(Val(Mid(dueDateRaw, 5, 4)))
                    ' inRange starts at 0, and only the value 1 lets a record through. In date
                    ' mode the range helper sets it from the due-date parts. In document-number
                    ' mode it becomes 1 when Val(docNumber) <= Val(limitValue): a document
                    ' numbered 120 with a limit of 150 is kept, while 151 is skipped.
                    inRange = 0

                    If searchMode <> StringTable.GetString2(106) Then
                        DateChecks.IsDatePartsInRange(inRange, dueYear, dueMonth, dueDay, fromYear, fromMonth, fromDay, toYear, toMonth, toDay)
                    Else
                        If Val(docNumber) <= Val(limitValue) Then inRange = 1
                    End If

                    If inRange = 1 Then
                        ' dueText keeps characters 1-6 (day, separator, month, separator) plus
                        ' characters 9-10, the last two digits of the year. A customer override is
                        ' cut from its raw form at characters 1-2, 3-4 and 7-8, which also gives a
                        ' two-digit year.
                        dueText = Mid(dueDateText, 1, 6) + Mid(dueDateText, 9, 2)
                        If dueOverride <> "" Then dueText = Mid(dueOverride, 1, 2) + StringTable.GetString2(666) + Mid(dueOverride, 3, 2) + StringTable.GetString2(666) + Mid(dueOverride, 7, 2)
                        ' The three output modes 670910, 1181418 and 233792 need the short
                        ' document and due dates for their rows. Any other mode cuts the date
                        ' texts down to day and month only.
                        If outputMode = StringTable.GetString2(670910) Or outputMode = StringTable.GetString2(1181418) Or outputMode = StringTable.GetString2(233792) Then
                            dueShort = Mid(dueDateText, 1, 6) + Mid(dueDateText, 9, 2)
                            docShort = Mid(docDateText, 1, 6) + Mid(docDateText, 9, 2)
                        Else
                            dueDateText = Mid(dueDateText, 1, 2) + Mid(dueDateText, 4, 2)
                            docDateText = Mid(docDateText, 1, 2) + Mid(docDateText, 4, 2)
                        End If
                        ' groupIndex is set to 0 here and becomes 1 as soon as any rate is
                        ' accumulated. The separator row after the record is therefore added only
                        ' when at least one rate on it had an account.
                        groupIndex = 0
                        For rateIdx = 1 To 9
                            ' A rate counts only when its account is not seven blanks. docAmount
                            ' is added to totalDocAmount once per counted rate, so a document with
                            ' three rates adds its amount three times.
                            If rateAccounts(rateIdx) <> Space(7) Then
                                totalAmount = totalAmount + rateAmounts(rateIdx)
                                totalDocAmount = totalDocAmount + docAmount
                                totalForeign = CDec(totalForeign + Val(rateForeignAmounts(rateIdx)))
                                totalAmountText = Space(15)
                                totalForeignText = Space(13)
                                totalAmountText = totalAmount.ToString(StringTable.GetString2(1490), numberCulture)
                                totalForeignText = totalForeign.ToString(StringTable.GetString2(1490), numberCulture)
                                amountText = Space(15)
                                foreignText = Space(13)
                                amountText = rateAmounts(rateIdx).ToString(StringTable.GetString2(1490), numberCulture)
                                ' A nonzero foreign value is formatted as an amount. Otherwise the
                                ' raw text is padded to 13 characters for display, and the slot is
                                ' replaced with string 1580 before the group sums read it.
                                If Not Val(rateForeignAmounts(rateIdx)) = 0 Then
                                    foreignText = Val(rateForeignAmounts(rateIdx)).ToString(StringTable.GetString2(1490), numberCulture)
                                Else
                                    foreignText = Mid(rateForeignAmounts(rateIdx) + Space(13), 1, 13)
                                    rateForeignAmounts(rateIdx) = StringTable.GetString2(1580)
                                End If
                                ' Debit and credit are filled only in the three detailed modes and
                                ' only on the first rate. A record whose sign flag equals string
                                ' 64 puts its document amount in the debit cell, and any other
                                ' flag puts it in the credit cell. Later rates of the same
                                ' document leave both cells blank, so the document amount appears
                                ' once.
                                If outputMode = StringTable.GetString2(670910) Or outputMode = StringTable.GetString2(1181418) Or outputMode = StringTable.GetString2(233792) Then
                                    docAmountText = Space(15)
                                    docAmountText = docAmount.ToString(StringTable.GetString2(1490), numberCulture)
                                    If signFlag = StringTable.GetString2(64) Then
                                        debitText = docAmountText
                                        creditText = ""
                                    Else
                                        debitText = ""
                                        creditText = docAmountText
                                    End If
                                    If Not rateIdx = 1 Then
                                        debitText = ""
                                        creditText = ""
                                    End If
                                Else
                                    debitText = ""
                                    creditText = ""
                                End If
                                ' A numeric payment code is rounded to 2 decimals and passed
                                ' through FormatCode. A non-numeric code is shown as read.
                                If Not Val(ratePaymentCodes(rateIdx)) = 0 Then
                                    workText = CStr(Math.Round(Val(ratePaymentCodes(rateIdx)), 2))
                                    paymentCodeText = AppHelpers.FormatCode(workText)
                                Else
                                    paymentCodeText = ratePaymentCodes(rateIdx)
                                End If
                                ' The record's month number is checked against fromMonth and
                                ' toMonth. For report type 24 with archiving enabled, any rate
                                ' whose month falls outside that range is also added to the
                                ' archived totals. Those totals appear near the end and are
                                ' subtracted from the grand summary.
                                rangeResult = 0
                                numberValue = CInt(Val(monthText))
                                DateChecks.IsValueInRange(rangeResult, numberValue, fromMonth, toMonth)
                                If rangeResult = 0 And reportType = 24 And AppState.IsArchiveEnabled Then
                                    archivedAmount = archivedAmount + rateAmounts(rateIdx)
                                    archivedForeign = CDec(archivedForeign + Val(rateForeignAmounts(rateIdx)))
                                End If
                                ' For type 24 with archiving enabled, months above 12 get a new
                                ' label. The offset is the month minus 12: month 14 gives offset 2
                                ' and becomes prefix 313896 plus "2", while month 22 gives offset
                                ' 10 and takes fixed string 1181426. This happens after the range
                                ' check has already used the numeric month.
                                If Val(monthText) > 12 And reportType = 24 And AppState.IsArchiveEnabled Then
                                    monthOffset = Trim(Str(Val(monthText) - 12))
                                    If Val(monthOffset) > 9 Then
                                        monthText = StringTable.GetString2(1181426)
                                    Else
                                        monthText = StringTable.GetString2(313896) + Mid(monthOffset, 1, 1)
                                    End If
                                End If
                                ' The rate account's description is looked up in the tertiary
                                ' area, and then the customer area is selected again. The main
                                ' area is reselected before the next read and before the skip.
                                ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                docAccount = rateAccounts(rateIdx)
                                lookupAccount = rateAccounts(rateIdx)
                                RecordLookup.FindRecord(docAccount, lookupAccount, accountDescription, False)
                                ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                                amountCol = amountText
                                foreignCol = foreignText
                                ' Both layouts follow the same pattern. The first rate of a
                                ' document first emits a header row with the number, dates,
                                ' customer, description, month and debit/credit, with the amount
                                ' and notes cells blanked. Each rate then emits a detail row with
                                ' a blank document number. In that row the description becomes the
                                ' rate account and its description, or empty when showDetails is
                                ' False.
                                If outputMode = StringTable.GetString2(670910) Or outputMode = StringTable.GetString2(1181418) Or outputMode = StringTable.GetString2(233792) Then
                                    If reportType > 20 And reportType < 25 Then
                                        If rateIdx = 1 Then
                                            amountCol = ""
                                            codeCol = ""
                                            foreignCol = ""
                                            notesCol = ""
                                            grid.AddItem(docNumber + StringTable.GetString2(11550) + Mid(dueText, 1, 8) + StringTable.GetString2(11550) + Mid(docShort, 1, 8) + StringTable.GetString2(11550) + customerCode + StringTable.GetString2(11550) + Mid(descriptionText + Space(50), 1, 50).TrimEnd() + StringTable.GetString2(11550) + monthText + StringTable.GetString2(11550) + debitText + StringTable.GetString2(11550) + creditText + StringTable.GetString2(11550) + StringTable.GetString2(11550) + amountCol + StringTable.GetString2(11550) + codeCol + StringTable.GetString2(11550) + paymentType + StringTable.GetString2(11550) + foreignCol + StringTable.GetString2(11550) + typeCode + StringTable.GetString2(11550) + Mid(notesCol + Space(25), 1, 25), -1)
                                        End If
                                        descriptionText = rateAccounts(rateIdx) + StringTable.GetString2(480) + accountDescription
                                        If Not showDetails Then descriptionText = ""
                                        debitText = ""
                                        creditText = ""
                                        blankText = ""
                                        grid.AddItem(blankText + StringTable.GetString2(11550) + Mid(dueText, 1, 8) + StringTable.GetString2(11550) + Mid(docShort, 1, 8) + StringTable.GetString2(11550) + customerCode + StringTable.GetString2(11550) + Mid(descriptionText + Space(50), 1, 50).TrimEnd() + StringTable.GetString2(11550) + monthText + StringTable.GetString2(11550) + debitText + StringTable.GetString2(11550) + creditText + StringTable.GetString2(11550) + StringTable.GetString2(11550) + amountText + StringTable.GetString2(11550) + paymentCodeText + StringTable.GetString2(11550) + paymentType + StringTable.GetString2(11550) + foreignText + StringTable.GetString2(11550) + typeCode + StringTable.GetString2(11550) + Mid(rateNotes(rateIdx) + Space(25), 1, 25), -1)
                                    Else
                                        ' In the layout for types outside 21 to 24, statusText
                                        ' appends the status code only when it equals string 70.
                                        ' These rows join the description with string 621042
                                        ' instead of a month cell, and they carry the rate flag in
                                        ' the amount-area column.
                                        statusText = Trim(typeCode)
                                        If statusCode = StringTable.GetString2(70) Then statusText = Trim(typeCode) + StringTable.GetString2(480) + statusCode
                                        If rateIdx = 1 Then
                                            amountCol = ""
                                            codeCol = ""
                                            foreignCol = ""
                                            notesCol = ""
                                            grid.AddItem(docNumber + StringTable.GetString2(11550) + Mid(dueText, 1, 8) + StringTable.GetString2(11550) + Mid(docShort, 1, 8) + StringTable.GetString2(11550) + customerCode + StringTable.GetString2(11550) + Mid(descriptionText + Space(50), 1, 50).TrimEnd() + StringTable.GetString2(621042) + debitText + StringTable.GetString2(11550) + creditText + StringTable.GetString2(11550) + rateFlags(rateIdx) + StringTable.GetString2(11550) + amountCol + StringTable.GetString2(11550) + codeCol + StringTable.GetString2(11550) + paymentType + StringTable.GetString2(11550) + foreignCol + StringTable.GetString2(11550) + typeCode + StringTable.GetString2(11550) + Mid(notesCol + Space(25), 1, 25), -1)
                                            ' Under the header row, the document's own account is
                                            ' looked up in the ThirdCursor2 area. If it is found,
                                            ' an extra row shows two bank fields padded to 16 and
                                            ' 13 characters. The main area is then reselected for
                                            ' the rest of the record.
                                            bankField1 = ""
                                            bankField2 = ""
                                            ApolloAPI.sx_Select(BatchRunner.ThirdCursor2)
                                            If ApolloAPI.sx_Seek(bankAccount) <> 0 Then
                                                bankField1 = ApolloAPI.sx_GetString(StringTable.GetString2(31592)).TrimEnd()
                                                bankField2 = ApolloAPI.sx_GetString(StringTable.GetString2(31600)).TrimEnd()
                                                bankField1 = Mid(bankField1 + Space(13), 1, 13)
                                                bankField2 = Mid(bankField2 + Space(16), 1, 16)
                                                grid.AddItem(StringTable.GetString2(1181434) + bankField2 + StringTable.GetString2(131368) + bankField1, -1)
                                            End If
                                            ApolloAPI.sx_Select(BatchRunner.Setting144)
                                        End If
                                        descriptionText = rateAccounts(rateIdx) + StringTable.GetString2(480) + accountDescription
                                        If Not showDetails Then descriptionText = ""
                                        debitText = ""
                                        creditText = ""
                                        blankText = ""
                                        grid.AddItem(blankText + StringTable.GetString2(11550) + Mid(dueText, 1, 8) + StringTable.GetString2(11550) + Mid(docShort, 1, 8) + StringTable.GetString2(11550) + customerCode + StringTable.GetString2(11550) + Mid(descriptionText + Space(50), 1, 50).TrimEnd() + StringTable.GetString2(621042) + debitText + StringTable.GetString2(11550) + creditText + StringTable.GetString2(11550) + rateFlags(rateIdx) + StringTable.GetString2(11550) + amountText + StringTable.GetString2(11550) + paymentCodeText + StringTable.GetString2(11550) + paymentType + StringTable.GetString2(11550) + foreignText + StringTable.GetString2(11550) + typeCode + StringTable.GetString2(11550) + Mid(rateNotes(rateIdx) + Space(25), 1, 25), -1)
                                    End If
                                End If

                                ' Each rate is grouped by its trimmed payment code through a
                                ' linear scan of slots 1 to 79. A matching key adds the amounts to
                                ' that slot. Otherwise the first empty slot is claimed for the
                                ' code, so slots keep the order in which codes were first met. An
                                ' empty code is "" rather than three blanks, so it claims a slot
                                ' like any other key. If all 79 slots hold other keys, the rate is
                                ' left out of every group total.
                                groupIndex = 1
                                Do While groupIndex < 80
                                    If groupKeys(groupIndex) = ratePaymentCodes(rateIdx) Then
                                        groupAmounts(groupIndex) = groupAmounts(groupIndex) + rateAmounts(rateIdx)
                                        groupForeignAmounts(groupIndex) = CDec(groupForeignAmounts(groupIndex) + Val(rateForeignAmounts(rateIdx)))
                                        ' Besides the overall group sums, type code 64 feeds
                                        ' subtotal A and type code 106 feeds subtotal B. Status
                                        ' code 70 feeds subtotal C. Each subtotal marks its slot
                                        ' with flag 106 so its summary section can find it, and
                                        ' sets its has-group switch.
                                        If typeCode = StringTable.GetString2(64) Then
                                            groupFlagsA(groupIndex) = StringTable.GetString2(106)
                                            groupAmountA(groupIndex) = groupAmountA(groupIndex) + rateAmounts(rateIdx)
                                            groupForeignA(groupIndex) = CDec(groupForeignA(groupIndex) + Val(rateForeignAmounts(rateIdx)))
                                            hasGroupA = True
                                        End If
                                        If typeCode = StringTable.GetString2(106) Then
                                            groupFlagsB(groupIndex) = StringTable.GetString2(106)
                                            groupAmountB(groupIndex) = groupAmountB(groupIndex) + rateAmounts(rateIdx)
                                            groupForeignB(groupIndex) = CDec(groupForeignB(groupIndex) + Val(rateForeignAmounts(rateIdx)))
                                            hasGroupB = True
                                        End If
                                        If statusCode = StringTable.GetString2(70) Then
                                            groupFlagsC(groupIndex) = StringTable.GetString2(106)
                                            groupAmountC(groupIndex) = groupAmountC(groupIndex) + rateAmounts(rateIdx)
                                            groupForeignC(groupIndex) = CDec(groupForeignC(groupIndex) + Val(rateForeignAmounts(rateIdx)))
                                            hasGroupC = True
                                        End If
                                        Exit Do
                                    End If
                                    ' A newly claimed slot gets its description from the rate's
                                    ' raw characters 20-28 when the code is not numeric. Numeric
                                    ' codes get string 480, and their summary rows use a fixed
                                    ' suffix instead.
                                    If groupKeys(groupIndex) = Space(3) Then
                                        If Val(ratePaymentCodes(rateIdx)) = 0 Then
                                            groupDescriptions(groupIndex) = rateRawAmounts(rateIdx)
                                        Else
                                            groupDescriptions(groupIndex) = StringTable.GetString2(480)
                                        End If
                                        groupKeys(groupIndex) = ratePaymentCodes(rateIdx)
                                        groupAmounts(groupIndex) = groupAmounts(groupIndex) + rateAmounts(rateIdx)
                                        groupForeignAmounts(groupIndex) = CDec(groupForeignAmounts(groupIndex) + Val(rateForeignAmounts(rateIdx)))
                                        If typeCode = StringTable.GetString2(64) Then
                                            groupFlagsA(groupIndex) = StringTable.GetString2(106)
                                            groupAmountA(groupIndex) = groupAmountA(groupIndex) + rateAmounts(rateIdx)
                                            groupForeignA(groupIndex) = CDec(groupForeignA(groupIndex) + Val(rateForeignAmounts(rateIdx)))
                                            hasGroupA = True
                                        End If
                                        If typeCode = StringTable.GetString2(106) Then
                                            groupFlagsB(groupIndex) = StringTable.GetString2(106)
                                            groupAmountB(groupIndex) = groupAmountB(groupIndex) + rateAmounts(rateIdx)
                                            groupForeignB(groupIndex) = CDec(groupForeignB(groupIndex) + Val(rateForeignAmounts(rateIdx)))
                                            hasGroupB = True
                                        End If
                                        If statusCode = StringTable.GetString2(70) Then
                                            groupFlagsC(groupIndex) = StringTable.GetString2(106)
                                            groupAmountC(groupIndex) = groupAmountC(groupIndex) + rateAmounts(rateIdx)
                                            groupForeignC(groupIndex) = CDec(groupForeignC(groupIndex) + Val(rateForeignAmounts(rateIdx)))
                                            hasGroupC = True
                                        End If
                                        Exit Do
                                    End If
                                    groupIndex = groupIndex + 1
                                Loop
                            End If
                        Next rateIdx
                        ' In the three detailed modes, a dashed separator row closes each document
                        ' that produced at least one rate row.
                        If (outputMode = StringTable.GetString2(670910) Or outputMode = StringTable.GetString2(1181418) Or outputMode = StringTable.GetString2(233792)) And groupIndex <> 0 Then
                            If reportType > 20 And reportType < 25 Then
                                grid.AddItem(New String("-"c, 10) + StringTable.GetString2(519852) + New String("-"c, 10) + StringTable.GetString2(202536) + New String("-"c, 10) + StringTable.GetString2(519852) + New String("-"c, 10) + StringTable.GetString2(11550), -1)
                            Else
                                grid.AddItem(New String("-"c, 10) + StringTable.GetString2(519852) + New String("-"c, 10) + StringTable.GetString2(202536) + New String("-"c, 10) + StringTable.GetString2(519852) + New String("-"c, 10) + StringTable.GetString2(11550), -1)
                            End If
                        End If
                    End If
                    ' The main area must be selected again here, because the lookups above left
                    ' another area current, and the skip and Eof test would otherwise move the
                    ' wrong cursor.
                    ApolloAPI.sx_Select(BatchRunner.Setting144)
                    ApolloAPI.sx_Skip(1)
                    If ApolloAPI.sx_Eof() <> 0 Then Exit Do
                Loop

                ClearGridViewRef(grid)

                ' The grand-total row uses the running totals, or the zeros formatted before the
                ' loop when nothing was included.
                grid.AddItem(StringTable.GetString2(1181458) + totalAmountText + StringTable.GetString2(519852) + totalForeignText + StringTable.GetString2(11550), -1)
                With grid
                    .CellBack(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1) = Color.LightGray
                End With

                ClearGridViewRef(grid)
                labelText = StringTable.GetString2(1181494)
                grid.AddItem(StringTable.GetString2(11550) + labelText + StringTable.GetString2(11550) + labelText + StringTable.GetString2(11550) + labelText + StringTable.GetString2(11550) + labelText + StringTable.GetString2(11550) + labelText, -1)
                With grid
                    AppHelpers.StyleGridCells(grid, .RowCount - 1, 1, .RowCount - 1, 5, Nothing, Nothing, DataGridViewContentAlignment.NotSet)
                End With

                labelText = StringTable.GetString2(1181636)
                grid.AddItem(StringTable.GetString2(11550) + labelText + StringTable.GetString2(11550) + labelText + StringTable.GetString2(11550) + labelText + StringTable.GetString2(11550) + labelText + StringTable.GetString2(11550) + labelText, -1)
                With grid
                    AppHelpers.StyleGridCells(grid, .RowCount - 1, 1, .RowCount - 1, 5, Nothing, Nothing, DataGridViewContentAlignment.NotSet)
                End With

                ' The first summary section lists slots whose key is numeric and positive. Each
                ' row shows the formatted code, the group amount and the foreign amount, and the
                ' section ends with a shaded total row.
                grid.AddItem("", -1)
                ResetGridViewRef(grid)
                grid.AddItem(StringTable.GetString2(1181766), -1)
                With grid
                    .CellBack(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1) = Color.LightGray
                End With
                ResetGridViewRef(grid)
                sectionAmount = 0
                sectionForeign = 0
                groupIndex = 1

                ' Every summary loop stops at the first key of three blanks, which works because
                ' slots are filled in order with no gaps.
                Do While groupIndex < 80
                    If groupKeys(groupIndex) = Space(3) Then Exit Do
                    If Val(groupKeys(groupIndex)) > 0 Then
                        descSuffix = StringTable.GetString2(1458)
                        amountCell = Space(15)
                        foreignCell = Space(15)
                        amountCell = groupAmounts(groupIndex).ToString(StringTable.GetString2(1490), numberCulture)
                        foreignCell = groupForeignAmounts(groupIndex).ToString(StringTable.GetString2(1490), numberCulture)
                        sectionAmount = sectionAmount + groupAmounts(groupIndex)
                        sectionForeign = sectionForeign + groupForeignAmounts(groupIndex)
                        workText = CStr(Math.Round(Val(groupKeys(groupIndex)), 2))
                        codeText = AppHelpers.FormatCode(workText)
                        grid.AddItem(StringTable.GetString2(1181874) + codeText + descSuffix + StringTable.GetString2(1181902) + amountCell + StringTable.GetString2(11550) + codeText + StringTable.GetString2(386766) + foreignCell + StringTable.GetString2(11550), -1)
                    End If
                    groupIndex = groupIndex + 1
                Loop

                sectionAmountText = Space(15)
                sectionForeignText = Space(15)
                sectionAmountText = sectionAmount.ToString(StringTable.GetString2(1490), numberCulture)
                sectionForeignText = sectionForeign.ToString(StringTable.GetString2(1490), numberCulture)

                ResetGridViewRef(grid)
                grid.AddItem(StringTable.GetString2(1181924) + StringTable.GetString2(11550) + sectionAmountText + StringTable.GetString2(11550) + StringTable.GetString2(386766) + sectionForeignText + StringTable.GetString2(11550), -1)
                With grid
                    .CellBack(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1) = Color.LightGray
                End With

                ResetGridViewRef(grid)
                ResetGridViewRef(grid)
                grid.AddItem("", -1)
                ResetGridViewRef(grid)
                grid.AddItem(StringTable.GetString2(1181980), -1)
                With grid
                    .CellBack(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1) = Color.LightGray
                End With
                ResetGridViewRef(grid)
                sectionAmount = 0
                sectionForeign = 0
                groupIndex = 1

                Do While groupIndex < 80
                    If groupKeys(groupIndex) = Space(3) Then Exit Do
                    ' The initial is taken from the trimmed key padded with blanks, so an empty
                    ' key yields a blank and matches none of the letters tested. This section
                    ' takes non-numeric keys starting with string 70 or string 360, and the next
                    ' two sections take initials 330 and 342.
                    codeInitial = Mid(Trim(groupKeys(groupIndex)) + Space(6), 1, 1)
                    If Val(groupKeys(groupIndex)) = 0 And (codeInitial = StringTable.GetString2(70) Or codeInitial = StringTable.GetString2(360)) Then
                        descSuffix = StringTable.GetString2(480) + groupDescriptions(groupIndex)
                        amountCell = groupAmounts(groupIndex).ToString(StringTable.GetString2(1490), numberCulture)
                        foreignCell = groupForeignAmounts(groupIndex).ToString(StringTable.GetString2(1490), numberCulture)
                        sectionAmount = sectionAmount + groupAmounts(groupIndex)
                        sectionForeign = sectionForeign + groupForeignAmounts(groupIndex)
                        grid.AddItem(StringTable.GetString2(1181874) + groupKeys(groupIndex) + descSuffix + StringTable.GetString2(1181902) + amountCell + StringTable.GetString2(11550) + groupKeys(groupIndex) + StringTable.GetString2(386766) + foreignCell + StringTable.GetString2(11550), -1)
                    End If
                    groupIndex = groupIndex + 1
                Loop

                sectionAmountText = sectionAmount.ToString(StringTable.GetString2(1490), numberCulture)
                sectionForeignText = sectionForeign.ToString(StringTable.GetString2(1490), numberCulture)

                ResetGridViewRef(grid)
                grid.AddItem(StringTable.GetString2(1182118) + StringTable.GetString2(11550) + sectionAmountText + StringTable.GetString2(11550) + StringTable.GetString2(386766) + sectionForeignText + StringTable.GetString2(11550), -1)
                With grid
                    .CellBack(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1) = Color.LightGray
                End With

                ResetGridViewRef(grid)
                ResetGridViewRef(grid)
                grid.AddItem("", -1)
                ResetGridViewRef(grid)
                grid.AddItem(StringTable.GetString2(1182210), -1)
                With grid
                    .CellBack(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1) = Color.LightGray
                End With
                ResetGridViewRef(grid)
                sectionAmount = 0
                sectionForeign = 0
                groupIndex = 1

                Do While groupIndex < 80
                    If groupKeys(groupIndex) = Space(3) Then Exit Do
                    codeInitial = Mid(Trim(groupKeys(groupIndex)) + Space(3), 1, 1)
                    If Val(groupKeys(groupIndex)) = 0 And codeInitial = StringTable.GetString2(330) Then
                        descSuffix = StringTable.GetString2(480) + groupDescriptions(groupIndex)
                        amountCell = groupAmounts(groupIndex).ToString(StringTable.GetString2(1490), numberCulture)
                        foreignCell = groupForeignAmounts(groupIndex).ToString(StringTable.GetString2(1490), numberCulture)
                        sectionAmount = sectionAmount + groupAmounts(groupIndex)
                        sectionForeign = sectionForeign + groupForeignAmounts(groupIndex)
                        grid.AddItem(StringTable.GetString2(1181874) + groupKeys(groupIndex) + descSuffix + StringTable.GetString2(1181902) + amountCell + StringTable.GetString2(11550) + groupKeys(groupIndex) + StringTable.GetString2(386766) + foreignCell + StringTable.GetString2(11550), -1)
                    End If
                    groupIndex = groupIndex + 1
                Loop

                sectionAmountText = sectionAmount.ToString(StringTable.GetString2(1490), numberCulture)
                sectionForeignText = sectionForeign.ToString(StringTable.GetString2(1490), numberCulture)

                ResetGridViewRef(grid)
                grid.AddItem(StringTable.GetString2(1182336) + StringTable.GetString2(11550) + sectionAmountText + StringTable.GetString2(11550) + StringTable.GetString2(386766) + sectionForeignText + StringTable.GetString2(11550), -1)
                With grid
                    .CellBack(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1) = Color.LightGray
                End With

                ResetGridViewRef(grid)
                ResetGridViewRef(grid)
                grid.AddItem("", -1)
                ResetGridViewRef(grid)
                grid.AddItem(StringTable.GetString2(1182400), -1)
                With grid
                    .CellBack(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1) = Color.LightGray
                End With
                ResetGridViewRef(grid)
                sectionAmount = 0
                sectionForeign = 0
                groupIndex = 1

                Do While groupIndex < 80
                    If groupKeys(groupIndex) = Space(3) Then Exit Do
                    codeInitial = Mid(Trim(groupKeys(groupIndex)) + Space(6), 1, 1)
                    If Val(groupKeys(groupIndex)) = 0 And codeInitial = StringTable.GetString2(342) Then
                        descSuffix = StringTable.GetString2(480) + groupDescriptions(groupIndex)
                        amountCell = groupAmounts(groupIndex).ToString(StringTable.GetString2(1490), numberCulture)
                        foreignCell = groupForeignAmounts(groupIndex).ToString(StringTable.GetString2(1490), numberCulture)
                        sectionAmount = sectionAmount + groupAmounts(groupIndex)
                        sectionForeign = sectionForeign + groupForeignAmounts(groupIndex)
                        grid.AddItem(StringTable.GetString2(1181874) + groupKeys(groupIndex) + descSuffix + StringTable.GetString2(1181902) + amountCell + StringTable.GetString2(11550) + groupKeys(groupIndex) + StringTable.GetString2(386766) + foreignCell + StringTable.GetString2(11550), -1)
                    End If
                    groupIndex = groupIndex + 1
                Loop

                sectionAmountText = sectionAmount.ToString(StringTable.GetString2(1490), numberCulture)
                sectionForeignText = sectionForeign.ToString(StringTable.GetString2(1490), numberCulture)

                ResetGridViewRef(grid)
                grid.AddItem(StringTable.GetString2(1182528) + StringTable.GetString2(11550) + sectionAmountText + StringTable.GetString2(11550) + StringTable.GetString2(386766) + sectionForeignText + StringTable.GetString2(11550), -1)
                With grid
                    .CellBack(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1) = Color.LightGray
                End With

                ResetGridViewRef(grid)
                grid.AddItem(StringTable.GetString2(1182610), -1)
                ' The type-code sections list only slots flagged 106 in their own subtotal arrays.
                ' Numeric keys are formatted as codes, and other keys get a blank and the stored
                ' description. Each section is added only when its has-group switch was set during
                ' the record loop.
                If hasGroupA Then
                    grid.AddItem("", -1)
                    ResetGridViewRef(grid)
                    grid.AddItem(StringTable.GetString2(1182714), -1)
                    With grid
                        .CellBack(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1) = Color.LightGray
                    End With
                    ResetGridViewRef(grid)

                    sectionAmount = 0
                    sectionForeign = 0
                    groupIndex = 1

                    Do While groupIndex < 80
                        codeText = groupKeys(groupIndex)
                        If groupKeys(groupIndex) = Space(3) Then Exit Do
                        If Val(groupKeys(groupIndex)) > 0 Then
                            workText = CStr(Math.Round(Val(groupKeys(groupIndex)), 2))
                            codeText = AppHelpers.FormatCode(workText)
                            descSuffix = StringTable.GetString2(1458)
                        Else
                            descSuffix = StringTable.GetString2(480) + groupDescriptions(groupIndex)
                        End If
                        If groupFlagsA(groupIndex) = StringTable.GetString2(106) Then
                            amountCell = groupAmountA(groupIndex).ToString(StringTable.GetString2(1490), numberCulture)
                            foreignCell = groupForeignA(groupIndex).ToString(StringTable.GetString2(1490), numberCulture)
                            sectionAmount = sectionAmount + groupAmountA(groupIndex)
                            sectionForeign = sectionForeign + groupForeignA(groupIndex)
                            grid.AddItem(StringTable.GetString2(1181874) + codeText + descSuffix + StringTable.GetString2(1181902) + amountCell + StringTable.GetString2(11550) + codeText + StringTable.GetString2(386766) + foreignCell + StringTable.GetString2(11550), -1)
                        End If
                        groupIndex = groupIndex + 1
                    Loop

                    sectionAmountText = sectionAmount.ToString(StringTable.GetString2(1490), numberCulture)
                    sectionForeignText = sectionForeign.ToString(StringTable.GetString2(1490), numberCulture)

                    ResetGridViewRef(grid)
                    grid.AddItem(StringTable.GetString2(1182862) + StringTable.GetString2(11550) + sectionAmountText + StringTable.GetString2(11550) + StringTable.GetString2(386766) + sectionForeignText + StringTable.GetString2(11550), -1)
                    With grid
                        .CellBack(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1) = Color.LightGray
                    End With
                    ResetGridViewRef(grid)
                End If

                If hasGroupB Then
                    grid.AddItem("", -1)
                    ResetGridViewRef(grid)
                    grid.AddItem(StringTable.GetString2(1182958), -1)
                    With grid
                        .CellBack(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1) = Color.LightGray
                    End With
                    ResetGridViewRef(grid)

                    sectionAmount = 0
                    sectionForeign = 0
                    groupIndex = 1

                    Do While groupIndex < 80
                        codeText = groupKeys(groupIndex)
                        If groupKeys(groupIndex) = Space(3) Then Exit Do
                        If Val(groupKeys(groupIndex)) > 0 Then
                            workText = CStr(Math.Round(Val(groupKeys(groupIndex)), 2))
                            codeText = AppHelpers.FormatCode(workText)
                            descSuffix = StringTable.GetString2(1458)
                        Else
                            descSuffix = StringTable.GetString2(480) + groupDescriptions(groupIndex)
                        End If
                        If groupFlagsB(groupIndex) = StringTable.GetString2(106) Then
                            amountCell = groupAmountB(groupIndex).ToString(StringTable.GetString2(1490), numberCulture)
                            foreignCell = groupForeignB(groupIndex).ToString(StringTable.GetString2(1490), numberCulture)
                            sectionAmount = sectionAmount + groupAmountB(groupIndex)
                            sectionForeign = sectionForeign + groupForeignB(groupIndex)
                            grid.AddItem(StringTable.GetString2(1181874) + codeText + descSuffix + StringTable.GetString2(1181902) + amountCell + StringTable.GetString2(11550) + codeText + StringTable.GetString2(386766) + foreignCell + StringTable.GetString2(11550), -1)
                        End If
                        groupIndex = groupIndex + 1
                    Loop

                    sectionAmountText = sectionAmount.ToString(StringTable.GetString2(1490), numberCulture)
                    sectionForeignText = sectionForeign.ToString(StringTable.GetString2(1490), numberCulture)

                    ResetGridViewRef(grid)
                    grid.AddItem(StringTable.GetString2(1183106) + StringTable.GetString2(11550) + sectionAmountText + StringTable.GetString2(11550) + StringTable.GetString2(386766) + sectionForeignText + StringTable.GetString2(11550), -1)
                    With grid
                        .CellBack(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1) = Color.LightGray
                    End With
                    ResetGridViewRef(grid)
                End If

                ' The status-code section builds its rows with separator 11550 only, not with the
                ' row pieces the other sections use. Its closing total row is right-aligned in
                ' column 0.
                If hasGroupC Then
                    grid.AddItem(StringTable.GetString2(480), -1)
                    rowText = StringTable.GetString2(1183202)
                    Dim totalRow As Integer = grid.AddItem(rowText, -1)
                    Dim noteIndex As Integer
                    With grid
                        .CellBack(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1) = Color.LightGray
                    End With

                    sectionAmount = 0
                    sectionForeign = 0
                    noteIndex = 1
                    Dim noteCode As String

                    Do While noteIndex < 80
                        If groupKeys(noteIndex) = Space(3) Then Exit Do
                        If Val(groupKeys(noteIndex)) > 0 Then
                            descSuffix = StringTable.GetString2(1458)
                        Else
                            descSuffix = StringTable.GetString2(480) + groupDescriptions(noteIndex)
                        End If
                        If groupFlagsC(noteIndex) = StringTable.GetString2(106) Then
                            amountCell = groupAmountC(noteIndex).ToString(StringTable.GetString2(1490), numberCulture)
                            foreignCell = groupForeignC(noteIndex).ToString(StringTable.GetString2(1490), numberCulture)
                            sectionAmount = sectionAmount + groupAmountC(noteIndex)
                            sectionForeign = sectionForeign + groupForeignC(noteIndex)

                            noteCode = groupKeys(noteIndex)
                            If Not Val(groupKeys(noteIndex)) = 0 Then
                                workText = CStr(Math.Round(Val(groupKeys(noteIndex)), 2))
                                noteCode = AppHelpers.FormatCode(workText)
                            End If

                            rowText = StringTable.GetString2(1181874) + noteCode + descSuffix + StringTable.GetString2(11550) + amountCell + StringTable.GetString2(11550) + noteCode + StringTable.GetString2(11550) + foreignCell
                            grid.AddItem(rowText, -1)
                        End If
                        noteIndex = noteIndex + 1
                    Loop

                    sectionAmountText = sectionAmount.ToString(StringTable.GetString2(1490), numberCulture)
                    sectionForeignText = sectionForeign.ToString(StringTable.GetString2(1490), numberCulture)

                    rowText = StringTable.GetString2(1183326) + sectionAmountText + StringTable.GetString2(386766) + sectionForeignText
                    totalRow = grid.AddItem(rowText, -1)
                    With grid
                        .CellBack(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1) = Color.LightGray
                    End With

                    grid.CellAlign(totalRow, 0, totalRow, 0) = DataGridViewContentAlignment.MiddleRight
                    grid.AddItem(StringTable.GetString2(480), -1)
                End If

                ' The advance block depends on an application switch paired with report types.
                ' IsMultiSelect goes with 17 or 21, IsSearchEnabled with 18 or 22, AllowDelete
                ' with 19 or 23 and AllowCreate with 20 or 24. When none of these matches, the
                ' full group list and the archive section are shown instead.
                showAdvance = False
                If AppState.IsMultiSelect And (reportType = 17 Or reportType = 21) Then showAdvance = True
                If AppState.IsSearchEnabled And (reportType = 18 Or reportType = 22) Then showAdvance = True
                If AppState.AllowDelete And (reportType = 19 Or reportType = 23) Then showAdvance = True
                If AppState.AllowCreate And (reportType = 20 Or reportType = 24) Then showAdvance = True
                If showAdvance Then
                    ResetGridViewRef(grid)
                    grid.AddItem("", -1)
                    ResetGridViewRef(grid)

                    grid.AddItem(StringTable.GetString2(1183352), -1)
                    With grid
                        .CellBack(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1) = Color.LightGray
                    End With
                    ResetGridViewRef(grid)

                    ' Detail rows under the advance heading are produced only for types 21 to 24
                    ' with the matching switch. Types 17 to 20 get just the heading.
                    showAdvanceDetails = False
                    If AppState.IsMultiSelect And reportType = 21 Then showAdvanceDetails = True
                    If AppState.IsSearchEnabled And reportType = 22 Then showAdvanceDetails = True
                    If AppState.AllowDelete And reportType = 23 Then showAdvanceDetails = True
                    If AppState.AllowCreate And reportType = 24 Then showAdvanceDetails = True

                    If showAdvanceDetails Then
                        BatchRunner.OpenReportDateColumnTable("", True)
                        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
                        sectionAmount = 0
                        sectionForeign = 0
                        groupIndex = 1
                        advanceTotalA = 0
                        advanceAmountA = 0
                        advanceAmountB = 0
                        advanceTotalB = 0
                        advanceBase = 0

                        ' Only non-numeric keys whose initial equals string 46 take part. Each key
                        ' is sought in the date-column table, which supplies two percentages and a
                        ' description.
                        Do While groupIndex < 80
                            If groupKeys(groupIndex) = Space(3) Then Exit Do
                            advanceInitial = Mid(Trim(groupKeys(groupIndex)) + Space(6), 1, 1)
                            If Val(groupKeys(groupIndex)) = 0 And advanceInitial = StringTable.GetString2(46) Then
                                advanceCode = Trim(groupKeys(groupIndex))
                                ApolloAPI.sx_Select(BatchRunner.ReportDateColumnArea)
                                percentA = ""
                                percentB = ""
                                advanceDescription = ""
                                If ApolloAPI.sx_Seek(advanceCode) <> 0 Then
                                    percentA = ApolloAPI.sx_GetString(StringTable.GetString2(30584)).Trim
                                    percentB = ApolloAPI.sx_GetString(StringTable.GetString2(30608)).Trim
                                    advanceDescription = ApolloAPI.sx_GetString(StringTable.GetString2(30632)).Trim
                                Else
                                    ' When the code is missing from that table, the user is
                                    ' warned, percentA takes default string 30804, and percentB
                                    ' stays empty, so Val gives 0 and advance B becomes zero.
                                    QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(30654) + advanceCode + StringTable.GetString2(30744), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                                    percentA = StringTable.GetString2(30804)
                                End If
                                ' Each advance is the group amount times the percentage divided by
                                ' 100, rounded to 2 decimals. A group amount of 1000 with a
                                ' percentage of 4 gives 40.00. The slot's foreign amount is
                                ' overwritten with advance B, and the base and both advances are
                                ' summed for the closing row.
                                advanceAmountB = CDec(Math.Round(groupAmounts(groupIndex) * (Val(percentB) / 100), 2))
                                advanceAmountA = CDec(Math.Round(groupAmounts(groupIndex) * (Val(percentA) / 100), 2))

                                groupForeignAmounts(groupIndex) = advanceAmountB
                                advanceTotalA = advanceTotalA + advanceAmountA
                                advanceTotalB = advanceTotalB + advanceAmountB
                                advanceBase = advanceBase + groupAmounts(groupIndex)
                                grid.AddItem(StringTable.GetString2(519852) + StringTable.GetString2(11550) + advanceCode + StringTable.GetString2(480) + advanceDescription + StringTable.GetString2(1183504) + groupAmounts(groupIndex).ToString(StringTable.GetString2(1490), numberCulture) + StringTable.GetString2(11550) + percentB + StringTable.GetString2(11550) + advanceAmountB.ToString(StringTable.GetString2(1490), numberCulture) + StringTable.GetString2(11550) + percentA + StringTable.GetString2(386766) + advanceAmountA.ToString(StringTable.GetString2(1490), numberCulture) + StringTable.GetString2(11550), -1)
                            End If
                            groupIndex = groupIndex + 1
                        Loop
                        ' This closes the area just opened for the percentage lookup, while the
                        ' remaining areas stay open until the final CloseAll.
                        ApolloAPI.sx_Close()

                        ResetGridViewRef(grid)
                        grid.AddItem(StringTable.GetString2(1183518) + advanceBase.ToString(StringTable.GetString2(1490), numberCulture) + StringTable.GetString2(386766) + advanceTotalB.ToString(StringTable.GetString2(1490), numberCulture) + StringTable.GetString2(519852) + advanceTotalA.ToString(StringTable.GetString2(1490), numberCulture) + StringTable.GetString2(11550), -1)
                        With grid
                            .CellBack(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1) = Color.LightGray
                        End With

                        ResetGridViewRef(grid)

                        grid.AddItem("", -1)
                    End If
                Else
                    grid.AddItem("", -1)
                    ResetGridViewRef(grid)
                    grid.AddItem(StringTable.GetString2(1183560), -1)
                    With grid
                        .CellBack(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1) = Color.LightGray
                    End With

                    ResetGridViewRef(grid)
                    sectionAmount = 0
                    sectionForeign = 0
                    groupIndex = 1

                    ' This loop lists every used slot, numeric or not, with its amount and foreign
                    ' amount, and sums them into the section total shown next.
                    Do While groupIndex < 80
                        codeText = groupKeys(groupIndex)
                        If groupKeys(groupIndex) = Space(3) Then Exit Do

                        If Val(groupKeys(groupIndex)) > 0 Then
                            workText = CStr(Math.Round(Val(groupKeys(groupIndex)), 2))
                            codeText = AppHelpers.FormatCode(workText)
                            descSuffix = StringTable.GetString2(1458)
                        Else
                            descSuffix = StringTable.GetString2(480) + groupDescriptions(groupIndex)
                        End If
                        amountCell = groupAmounts(groupIndex).ToString(StringTable.GetString2(1490), numberCulture)
                        foreignCell = groupForeignAmounts(groupIndex).ToString(StringTable.GetString2(1490), numberCulture)
                        sectionAmount = sectionAmount + groupAmounts(groupIndex)
                        sectionForeign = sectionForeign + groupForeignAmounts(groupIndex)

                        grid.AddItem(StringTable.GetString2(1181874) + codeText + descSuffix + StringTable.GetString2(1181902) + amountCell + StringTable.GetString2(11550) + codeText + StringTable.GetString2(386766) + foreignCell + StringTable.GetString2(11550), -1)
                        groupIndex = groupIndex + 1
                    Loop

                    sectionAmountText = sectionAmount.ToString(StringTable.GetString2(1490), numberCulture)
                    sectionForeignText = sectionForeign.ToString(StringTable.GetString2(1490), numberCulture)

                    ResetGridViewRef(grid)
                    grid.AddItem(StringTable.GetString2(1183698) + StringTable.GetString2(11550) + sectionAmountText + StringTable.GetString2(11550) + StringTable.GetString2(386766) + sectionForeignText + StringTable.GetString2(11550), -1)
                    With grid
                        .CellBack(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1) = Color.LightGray
                    End With

                    ResetGridViewRef(grid)
                    grid.AddItem("", -1)
                    ' The archive rows appear only when something was archived, which can happen
                    ' only for type 24 with archiving enabled. The second row shows what remains
                    ' after subtracting: a section total of 5000 with 1200 archived shows 3800.
                    ' The foreign columns are handled the same way.
                    If archivedAmount <> 0 Or archivedForeign <> 0 Then
                        ResetGridViewRef(grid)
                        grid.AddItem("", -1)
                        ResetGridViewRef(grid)
                        grid.AddItem(StringTable.GetString2(1183748), -1)
                        With grid
                            .CellBack(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1) = Color.LightGray
                        End With

                        ResetGridViewRef(grid)
                        sectionAmountText = archivedAmount.ToString(StringTable.GetString2(1490), numberCulture)
                        sectionForeignText = archivedForeign.ToString(StringTable.GetString2(1490), numberCulture)

                        grid.AddItem(StringTable.GetString2(1183906) + StringTable.GetString2(11550) + sectionAmountText + StringTable.GetString2(11550) + StringTable.GetString2(386766) + sectionForeignText + StringTable.GetString2(11550), -1)

                        sectionAmountText = (sectionAmount - archivedAmount).ToString(StringTable.GetString2(1490), numberCulture)
                        sectionForeignText = (sectionForeign - archivedForeign).ToString(StringTable.GetString2(1490), numberCulture)

                        grid.AddItem(StringTable.GetString2(1184012) + StringTable.GetString2(11550) + sectionAmountText + StringTable.GetString2(11550) + StringTable.GetString2(386766) + sectionForeignText + StringTable.GetString2(11550), -1)
                        With grid
                            .CellBack(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1) = Color.LightGray
                        End With

                        ResetGridViewRef(grid)
                    End If
                    ApolloAPI.sx_CloseAll()
                End If

                ' The note sections come from the table left selected by RunNotesBatch, and they
                ' are skipped when that table is empty.
                sectionStarted = False

                BatchRunner.RunNotesBatch("", True)

                If ApolloAPI.sx_RecCount() > 0 Then
                    ' The note key is reportType minus 16, formatted with string 498. Report type
                    ' 21 searches for the key built from 5.
                    numberValue = reportType - 16
                    seekKey = numberValue.ToString(StringTable.GetString2(498))
                    ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
                    If ApolloAPI.sx_Seek(seekKey) <> 0 Then
                        ' In this pass, an in-range note is shown only when its type equals
                        ' reportType minus 16 and its kind equals string 259258. An in-range note
                        ' of a different type ends the scan. Out-of-range notes are skipped
                        ' without checking their type, so they never end it.
                        Do
                            If ApolloAPI.sx_Eof() <> 0 Then Exit Do
                            dueDateRaw = ApolloAPI.sx_GetString(StringTable.GetString2(258972)).Trim
                            inRange = 0
                            fromDay = CInt(Val(Mid(fromDate, 1, 2)))
                            fromMonth = CInt(Val(Mid(fromDate, 4, 2)))
                            fromYear = CInt(Val(Mid(fromDate, 7, 4)))
                            toDay = CInt(Val(Mid(toDate, 1, 2)))
                            toMonth = CInt(Val(Mid(toDate, 4, 2)))
                            toYear = CInt(Val(Mid(toDate, 7, 4)))
                            ' Note dates are stored with separators, so day, month and year are
                            ' read at characters 1, 4 and 7, unlike the main table's raw dates.
                            dueDay = CInt(Val(Mid(dueDateRaw, 1, 2)))
                            dueMonth = CInt(Val(Mid(dueDateRaw, 4, 2)))
                            dueYear = CInt(Val(Mid(dueDateRaw, 7, 4)))

                            DateChecks.IsDatePartsInRange(inRange, dueYear, dueMonth, dueDay, fromYear, fromMonth, fromDay, toYear, toMonth, toDay)

                            If inRange <> 0 Then
                                noteType = ApolloAPI.sx_GetString(StringTable.GetString2(29664))
                                noteKind = ApolloAPI.sx_GetString(StringTable.GetString2(240000))
                                noteSubject = ApolloAPI.sx_GetString(StringTable.GetString2(258990))
                                noteAmount = CDec(Math.Round(ApolloAPI.sx_GetDouble(StringTable.GetString2(259002)), 2))
                                noteText = ApolloAPI.sx_GetString(StringTable.GetString2(79066))
                                noteQuantity = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(259020)))
                                notePrice = CDec(Math.Round(ApolloAPI.sx_GetDouble(StringTable.GetString2(259030)), 2))
                                noteTotal = CDec(Math.Round(ApolloAPI.sx_GetDouble(StringTable.GetString2(259046)), 2))

                                If Val(noteType) = reportType - 16 And noteKind = StringTable.GetString2(259258) Then
                                    ' The section heading is added once, before the first matching
                                    ' note, so a pass with no matches adds nothing.
                                    If Not sectionStarted Then
                                        ClearGridViewRef(grid)

                                        grid.AddItem(StringTable.GetString2(1184096), -1)

                                        With grid
                                            AppHelpers.StyleGridCells(grid, .RowCount - 1, 0, .RowCount - 1, 3, Nothing, Nothing, DataGridViewContentAlignment.NotSet)
                                            .CellBack(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1) = Color.LightGray
                                        End With

                                        ClearGridViewRef(grid)
                                        sectionStarted = True
                                    End If

                                    noteAmountText = Space(15)
                                    ' A zero amount is left as 15 blanks, so the amount cell looks
                                    ' empty rather than showing a formatted zero.
                                    If noteAmount <> 0 Then noteAmountText = noteAmount.ToString(StringTable.GetString2(1490), numberCulture)
                                    rowText = noteText + StringTable.GetString2(11550) + noteText + StringTable.GetString2(11550) + noteText + StringTable.GetString2(11550) + noteText + StringTable.GetString2(11550) + noteText + StringTable.GetString2(11550) + noteText + StringTable.GetString2(11550) + noteText + StringTable.GetString2(11550) + noteAmountText

                                    With grid
                                        .AddItem(rowText, -1)
                                        AppHelpers.StyleGridCells(grid, .RowCount - 1, 0, .RowCount - 1, 6, Nothing, Nothing, DataGridViewContentAlignment.NotSet)
                                    End With
                                ElseIf Not Val(noteType) = reportType - 16 Then
                                    Exit Do
                                End If
                            End If
                            ApolloAPI.sx_Skip(1)
                        Loop

                        If sectionStarted Then ClearGridViewRef(grid)
                    End If
                    sectionStarted = False

                    ' The second pass goes back to the top and repeats the same search on the same
                    ' key. This time it picks notes of kind 259268, which are shown with quantity,
                    ' price and total.
                    ApolloAPI.sx_GoTop()
                    numberValue = reportType - 16
                    seekKey = numberValue.ToString(StringTable.GetString2(498))
                    ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
                    If ApolloAPI.sx_Seek(seekKey) <> 0 Then
                        Do
                            If ApolloAPI.sx_Eof() <> 0 Then Exit Do
                            dueDateRaw = ApolloAPI.sx_GetString(StringTable.GetString2(258972)).Trim
                            inRange = 0
                            fromDay = CInt(Val(Mid(fromDate, 1, 2)))
                            fromMonth = CInt(Val(Mid(fromDate, 4, 2)))
                            fromYear = CInt(Val(Mid(fromDate, 7, 4)))
                            toDay = CInt(Val(Mid(toDate, 1, 2)))
                            toMonth = CInt(Val(Mid(toDate, 4, 2)))
                            toYear = CInt(Val(Mid(toDate, 7, 4)))
                            dueDay = CInt(Val(Mid(dueDateRaw, 1, 2)))
                            dueMonth = CInt(Val(Mid(dueDateRaw, 4, 2)))
                            dueYear = CInt(Val(Mid(dueDateRaw, 7, 4)))

                            DateChecks.IsDatePartsInRange(inRange, dueYear, dueMonth, dueDay, fromYear, fromMonth, fromDay, toYear, toMonth, toDay)

                            If inRange <> 0 Then
                                noteType = ApolloAPI.sx_GetString(StringTable.GetString2(29664))
                                noteKind = ApolloAPI.sx_GetString(StringTable.GetString2(240000))
                                noteSubject = ApolloAPI.sx_GetString(StringTable.GetString2(258990))
                                noteAmount = CDec(Math.Round(ApolloAPI.sx_GetDouble(StringTable.GetString2(259002)), 2))
                                noteText = ApolloAPI.sx_GetString(StringTable.GetString2(79066)).Trim
                                noteQuantity = CDec(ApolloAPI.sx_GetDouble(StringTable.GetString2(259020)))
                                notePrice = CDec(Math.Round(ApolloAPI.sx_GetDouble(StringTable.GetString2(259030)), 2))
                                noteTotal = CDec(Math.Round(ApolloAPI.sx_GetDouble(StringTable.GetString2(259046)), 2))

                                If Val(noteType) = reportType - 16 And noteKind = StringTable.GetString2(259268) Then
                                    If Not sectionStarted Then
                                        ClearGridViewRef(grid)

                                        grid.AddItem(StringTable.GetString2(1184306), -1)

                                        With grid
                                            AppHelpers.StyleGridCells(grid, .RowCount - 1, 0, .RowCount - 1, 2, Nothing, Nothing, DataGridViewContentAlignment.NotSet)
                                            .CellBack(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1) = Color.LightGray
                                        End With

                                        ClearGridViewRef(grid)
                                        sectionStarted = True
                                    End If

                                    ' The quantity goes through CStr, so it follows the current
                                    ' culture rather than the cloned numberCulture used for price
                                    ' and total.
                                    quantityText = CStr(noteQuantity)
                                    priceText = Space(15)
                                    priceText = notePrice.ToString(StringTable.GetString2(1490), numberCulture)
                                    totalText = Space(15)
                                    totalText = noteTotal.ToString(StringTable.GetString2(1490), numberCulture)
                                    rowText = noteText + StringTable.GetString2(11550) + noteText + StringTable.GetString2(11550) + noteText + StringTable.GetString2(11550) + noteText + StringTable.GetString2(386766) + quantityText + StringTable.GetString2(11550) + priceText + StringTable.GetString2(11550) + totalText
                                    With grid
                                        .AddItem(rowText, -1)
                                        AppHelpers.StyleGridCells(grid, .RowCount - 1, 0, .RowCount - 1, 3, Nothing, Nothing, DataGridViewContentAlignment.NotSet)
                                    End With
                                ElseIf Not Val(noteType) = reportType - 16 Then
                                    Exit Do
                                End If
                            End If
                            ApolloAPI.sx_Skip(1)
                        Loop

                        If sectionStarted Then ClearGridViewRef(grid)
                    End If
                End If

                ' All areas, including the notes table, are closed here on the normal path, and
                ' the progress form is closed last.
                ApolloAPI.sx_CloseAll()
                progress.Close()
            End If

        End Sub

    End Module
End Namespace
