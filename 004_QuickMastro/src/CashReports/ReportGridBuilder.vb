' Fills a grid control with a report of in and out amounts for a date range: two title rows, one
' row per accepted source record, a totals row, then category summaries and two lists of extra
' entries. BuildReport first reads header text and the code lists of type A and C through the sx_
' table calls. It then walks the main cursor from the start date and passes each record through a
' long chain of include and exclude rules driven by itipopren, Tipo_Stampa, targheonly and the
' incl_ switches. Accepted records add to running totals and to the category arrays, which the
' summary blocks later walk in first-seen order up to the first empty slot. Linked records
' overwrite itipopren through ModeRouter, so the mode the caller passed can change during the
' scan, and the closing extras lookup uses whatever value is current then.
Imports AmountTools
Imports ClinicLedger
Imports Data
Imports DataImport2
Imports Formatting
Imports ModeRouting
Imports RecordStore
Imports Resources2
Imports SessionState

Namespace CashReports
    ''' <summary>
    ''' The module has no fields of its own. All working state lives in locals of BuildReport, apart
    ''' from what the called helpers and AppState keep.
    ''' </summary>
    Module ReportGridBuilder

        ''' <summary>
        ''' The grid is filled in place. dadata and adata are read by character position (1–2, 4–5
        ''' and 7–10) to build seek keys, and whole to bound the extras by date. itipopren and
        ''' ibs_salone are ByRef and are overwritten during the scan, so the caller sees the last
        ''' values set. ncli is repeated across the first title row. The incl_ switches default to
        ''' True, and each one, when False, drops one family of operation codes after all other
        ''' filtering.
        ''' </summary>
        Public Sub BuildReport(ByRef dy_prn As UC_FLEXGRID.UC_DataGridView, ByRef ibs_salone As Integer, ByRef dadata As String, ByRef adata As String, ByRef itipopren As Integer, ByRef ncli As String, ByRef nforn As String, ByRef tls1 As String, ByRef tls2 As String, ByRef tls3 As String, ByRef tls4 As String, ByRef tls5 As String, ByRef Npagorig As Integer, ByRef npagdest As String, ByVal Tipo_Stampa As String, ByRef prenraggr As Boolean, ByVal targheonly As String, Optional ByVal incl_river As Boolean = True, Optional ByVal incl_waiv As Boolean = True, Optional ByVal incl_coop As Boolean = True, Optional ByVal incl_vass As Boolean = True, Optional ByVal incl_fatt As Boolean = True, Optional ByVal incl_nonfatt As Boolean = True)

            Dim group3Found As Boolean
            Dim recordAmount As Double
            Dim ledgerAmount As Double
            Dim isSecondGroupCode As Boolean
            Dim ledgerText As String
            Dim positiveAmount As Decimal
            Dim negativeAmount As Decimal
            Dim rowIndex As Integer = 0
            ' totalIn and totalOut sum amounts by sign marker. totalOther sums values that have no
            ' grouping category. totalGrouped sums values that do have one. totalSecondValue sums
            ' the second value of categorised lines. totalLedger sums the ledger lookups. Only
            ' some of these are printed in the totals row after EndOfRecords.
            Dim totalValue, totalSecondValue, totalOut, totalLedger, totalIn, totalOther, totalGrouped, totalSpare, totalSecondFormatted As Decimal
            Dim originalPage As Integer
            Dim headerPart3, headerPart1, headerCode, headerPart2, headerPart4, headerPart5 As String
            Dim otherTotalText, inTotalText, outTotalText, secondTotalText, groupedTotalText, inText, outText, periodTitle As String
            ' The three group sets hold 81 elements each, with slots 1 to 80 used. Slot n in every
            ' group array belongs to the same category as categoryCodes(n), declared further down.
            ' This lets the group sections print by walking the category list and checking the
            ' matching flag slot.
            Dim group1Values(80) As Decimal
            Dim group1Seconds(80) As Decimal
            Dim group1Flags(80) As String
            Dim group1Found As Boolean
            Dim group2Values(80) As Decimal
            Dim group2Seconds(80) As Decimal
            Dim group2Flags(80) As String
            Dim group2Found As Boolean
            Dim group3Values(80) As Decimal
            Dim group3Seconds(80) As Decimal
            Dim group3Flags(80) As String
            ' The same formatter instance turns the two eight-character date fields of every
            ' record row into display text.
            Dim dateFormatter As New QuickMastro.DateFormatter()

            totalIn = 0
            totalOut = 0
            totalOther = 0
            totalSecondValue = 0
            totalGrouped = 0
            totalLedger = 0
            totalValue = 0
            totalSpare = 0
            totalSecondFormatted = 0
            originalPage = Npagorig

            ' Opens the header source and reads its first record by number. The five trimmed
            ' header parts are combined into headerLine below. The table is then closed so the
            ' next open starts from a clean area.
            BatchRunner.RunUnorderedBatch("", True)
            Apollo.ApolloAPI.sx_Go(1)
            headerCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79050)).Trim()
            headerPart1 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104080)).Trim()
            headerPart2 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104088)).Trim()
            headerPart3 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104096)).Trim()
            headerPart4 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104104)).Trim()
            headerPart5 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104112)).Trim()
            Apollo.ApolloAPI.sx_Close()

            Dim initIndex As Integer
            ' itipopren is captured before the price-sequence update and written back afterwards,
            ' so the filtering below starts from the value the method was called with.
            Dim savedMode As Integer = itipopren
            DataImporter.UpdatePriceSequences()
            itipopren = savedMode

            ' Each slot holds one distinct category code met during the scan, filled in first-seen
            ' order from slot 1. categoryValues and categorySeconds accumulate per slot.
            ' categoryNotes holds a text note for codes that are not numeric. Every summary loop
            ' stops at the first slot whose trimmed code is empty.
            Dim categoryCodes(80) As String
            Dim categoryValues(80) As Decimal
            Dim categorySeconds(80) As Decimal
            Dim categoryNotes(80) As String

            ' Codes start as three spaces, which Trim turns into an empty string, so an untouched
            ' slot counts as free both in the accumulation search and in the summary loops.
            For initIndex = 1 To 80
                categoryCodes(initIndex) = Space(3)
                categoryValues(initIndex) = 0
                categorySeconds(initIndex) = 0
                categoryNotes(initIndex) = StringTable.GetString2(480)
                group1Values(initIndex) = 0
                group1Seconds(initIndex) = 0
                group1Flags(initIndex) = ""
                group2Values(initIndex) = 0
                group2Seconds(initIndex) = 0
                group2Flags(initIndex) = ""
                group3Values(initIndex) = 0
                group3Seconds(initIndex) = 0
                group3Flags(initIndex) = ""
            Next

            ' group1Found and group2Found gate the group summary sections at the end. Each becomes
            ' True the first time a record carrying the matching flag is added to a category.
            group1Found = False
            group2Found = False
            ' Because ibs_salone is ByRef, the caller sees it reset to 0 even if no linked record
            ' is ever routed through ModeRouter.
            ibs_salone = 0

            ' The record file is rebuilt before any report table is opened, so the scan below
            ' reads the rebuilt data.
            AmountFormatter.RebuildRecordFile()

            Dim periodText, headerLine As String
            Dim fontSize As Integer
            Dim codesACount, codesCCount As Integer
            Dim tableIndex As Short
            Dim codeName, codeType As String
            Dim previousPercent, recordCounter, recordTotal, percent, lastSeparatorRow, recordLevel As Integer
            Dim lineText As String
            Dim skipFlag As Integer
            Dim statusText As String
            Dim codeIndex As Short
            Dim groupKey As String
            Dim levelIndex As Short
            Dim thirdFlag As String
            Dim negatedValue As Double
            Dim savedRecNo, catIndex As Integer
            Dim amountValue As Decimal
            Dim flagsText, categoryText, dateFromText, dateToText As String
            Dim isFirstGroupCode As Boolean
            Dim recordKey As String
            Dim recordValue As Decimal
            Dim otherValueText, loadedAccount, valueText, categoryCode, accountKey, secondValueText, secondValueCopy, loadedSign, firstFlag As String
            Dim amount, includeRecord As Decimal
            Dim linkedCount As Integer
            Dim operationCode, accountCode, descriptionExtra, itemCode, recordDate, dueDate, description, itemDescription, sign, accountName, paymentType, ledgerTotalText, separatorText As String
            Dim sumValues, sumSeconds As Decimal
            Dim valueCell, secondCell, sumValuesText, sumSecondsText As String
            Dim currentRow As Integer
            Dim noteText, categoryKind As String
            Dim headerAdded, inPeriod As Integer
            Dim entryDate, entryGroup, entryKind, entryText, entryAmountText As String
            Dim entryQuantity, entryPrice As Decimal
            Dim entryTotal As Double
            Dim entryQuantityText, entryPriceText, entryTotalText, entryHeader As String

            Dim columnSpan As Integer = 8

            ' Columns 0 and 1 are hidden and serve only as leading cells for the tab-separated
            ' rows. Columns 9, 10 and 15–18 are right-aligned amount columns. Columns 7 and 8 are
            ' the wide, left-aligned text columns.
            With dy_prn
                .ReadOnly = True
                .BorderStyle = BorderStyle.None
                .GridColor = Color.Gray
                .SetGridStyle = 1
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .ColWidth(0) = 20
                .ColWidth(1) = 20
                .ColHidden(0) = True
                .ColHidden(1) = True
                .DecimalSeparator = "|"
                .ColAlignment(2) = DataGridViewContentAlignment.MiddleCenter
                .ColWidth(3) = 80
                .ColAlignment(3) = DataGridViewContentAlignment.MiddleCenter
                .ColWidth(4) = 80
                .ColAlignment(4) = DataGridViewContentAlignment.MiddleCenter
                .ColWidth(5) = 80
                .ColAlignment(5) = DataGridViewContentAlignment.MiddleCenter
                .ColWidth(6) = 85
                .ColAlignment(6) = DataGridViewContentAlignment.MiddleCenter
                .ColWidth(7) = 340
                .ColAlignment(7) = DataGridViewContentAlignment.MiddleLeft
                .ColWidth(8) = 330
                .ColAlignment(8) = DataGridViewContentAlignment.MiddleLeft
                .ColWidth(9) = 100
                .ColAlignment(9) = DataGridViewContentAlignment.MiddleRight
                .ColWidth(10) = 100
                .ColAlignment(10) = DataGridViewContentAlignment.MiddleRight
                .ColWidth(11) = 70
                .ColAlignment(11) = DataGridViewContentAlignment.MiddleCenter
                .ColWidth(12) = 45
                .ColAlignment(12) = DataGridViewContentAlignment.MiddleCenter
                .ColWidth(13) = 30
                .ColAlignment(13) = DataGridViewContentAlignment.MiddleCenter
                .ColWidth(14) = 30
                .ColAlignment(14) = DataGridViewContentAlignment.MiddleCenter
                .ColWidth(15) = 95
                .ColAlignment(15) = DataGridViewContentAlignment.MiddleRight
                .ColWidth(16) = 100
                .ColAlignment(16) = DataGridViewContentAlignment.MiddleRight
                .ColWidth(17) = 90
                .ColAlignment(17) = DataGridViewContentAlignment.MiddleRight
                .ColWidth(18) = 90
                .ColAlignment(18) = DataGridViewContentAlignment.MiddleRight

                .ExtendLastCol = False

                .ColHidden(0) = True

                ' AddItem splits its text on tabs into consecutive cells and returns the new row
                ' index. That index is what the styling calls use to target the row just added.
                .AddItem("", -1)
                ' The first title row repeats ncli across seven cells. Cells 2–7 and 8–14 are then
                ' styled as two runs, so the repeated text reads as one block on each side.
                rowIndex = .AddItem(StringTable.GetString2(386766) & AppState.SpacerThirty & vbTab & AppState.SpacerThirty & vbTab & AppState.SpacerThirty & vbTab & AppState.SpacerThirty & vbTab & AppState.SpacerThirty & vbTab & AppState.SpacerThirty & vbTab & ncli & vbTab & ncli & vbTab & ncli & vbTab & ncli & vbTab & ncli & vbTab & ncli & vbTab & ncli, -1)
                AppHelpers.StyleGridCells(dy_prn, rowIndex, 2, rowIndex, 7, Nothing, Nothing, DataGridViewContentAlignment.NotSet)
                AppHelpers.StyleGridCells(dy_prn, rowIndex, 8, rowIndex, 14, Nothing, Nothing, DataGridViewContentAlignment.NotSet)

                ' periodText joins the start and end strings between two fixed labels. It is
                ' reused both in the second title row and in the title of the category summary.
                periodText = StringTable.GetString2(671020) & dadata & StringTable.GetString2(533510) & adata
                ' headerLine interleaves header parts 2, 1, 3, 4 and 5, in that order, with fixed
                ' separator strings.
                headerLine = StringTable.GetString2(104150) & headerPart2 & StringTable.GetString2(104164) & headerPart1 & StringTable.GetString2(59918) & headerPart3 & StringTable.GetString2(480) & headerPart4 & StringTable.GetString2(480) & headerPart5

                ' The second title row puts headerLine in the left block and periodText in the
                ' right block, matching the two runs styled in the first title row.
                rowIndex = .AddItem(StringTable.GetString2(386766) & headerLine & vbTab & headerLine & vbTab & headerLine & vbTab & headerLine & vbTab & headerLine & vbTab & headerLine & vbTab & periodText & vbTab & periodText & vbTab & periodText & vbTab & periodText & vbTab & periodText & vbTab & periodText, -1)
                AppHelpers.StyleGridCells(dy_prn, rowIndex, 2, rowIndex, 7, Nothing, Nothing, DataGridViewContentAlignment.NotSet)
                AppHelpers.StyleGridCells(dy_prn, rowIndex, 8, rowIndex, 13, Nothing, Nothing, DataGridViewContentAlignment.NotSet)

                .DecimalSeparator = "."

                ' Six columns are set to Double with a two-decimal format, after the title rows,
                ' so only the record and summary rows carry numeric cells.
                .ColDataType(9) = GetType(Double)
                .ColDataType(10) = GetType(Double)
                .ColDataType(15) = GetType(Double)
                .ColDataType(16) = GetType(Double)
                .ColDataType(17) = GetType(Double)
                .ColDataType(18) = GetType(Double)

                .ColNumFormat(9) = "0.00"
                .ColNumFormat(10) = "0.00"
                .ColNumFormat(15) = "0.00"
                .ColNumFormat(16) = "0.00"
                .ColNumFormat(17) = "0.00"
                .ColNumFormat(18) = "0.00"

                ' Two fixed caption rows follow. CellBack shades from rowIndex - 1 to rowIndex,
                ' which covers both captions from column 2 to the last column.
                rowIndex = .AddItem("TARGA", -1)
                rowIndex = .AddItem("KM", -1)

                dy_prn.CellBack(rowIndex - 1, 2, rowIndex, .ColumCount - 1) = Color.LightGray

                ' Column 3 is hidden when the unit setting equals one fixed string, or when
                ' prenraggr is False. It stays visible only when neither holds.
                If AppState.UnitOfMeasure = StringTable.GetString2(360) Or Not prenraggr Then
                    .ColHidden(3) = True
                End If

                ' No rows or columns are frozen, so the title rows scroll with the data.
                .FixedRows = 0
                .FixedCols = 0
            End With

            ' fontSize is captured once. Every later CellFont call passes it, so bolding keeps the
            ' grid's default size.
            fontSize = CInt(dy_prn.DefaultCellStyle.Font.Size)
            ' Index 0 is unused. Column 1 holds the code name and column 2 its type. 30 codes of
            ' each type fit, and both lists are enlarged below when the source holds more records.
            Dim codesA(30, 2) As String
            Dim codesC(30, 2) As String
            codesACount = 0
            codesCCount = 0

            ' Slots 1–30 are blanked. The ReDim below replaces both arrays when more than 30
            ' records exist, and that resets their contents.
            For tableIndex = 1 To 30
                codesA(tableIndex, 1) = ""
                codesA(tableIndex, 2) = ""
                codesC(tableIndex, 1) = ""
                codesC(tableIndex, 2) = ""
            Next

            ' The arrays are sized to the record count because, in the worst case, every record
            ' lands in the same list. With a count of 40, for example, both lists get slots 1 to
            ' 40.
            BatchRunner.OpenReportOutputTextTable("", True)
            Apollo.ApolloAPI.sx_GoTop()
            If Apollo.ApolloAPI.sx_RecCount() > 30 Then
                ReDim codesA(Apollo.ApolloAPI.sx_RecCount(), 2)
                ReDim codesC(Apollo.ApolloAPI.sx_RecCount(), 2)
            End If

            ' The type field is upper-cased and trimmed before comparison, so "c " and "C" both
            ' count as C. Records of any other type are skipped.
            Do While Apollo.ApolloAPI.sx_Eof() = 0
                codeName = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(256366)).Trim()
                codeType = UCase(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(586474))).Trim()

                If codeType = "C" Then
                    codesCCount = codesCCount + 1
                    codesC(codesCCount, 1) = codeName
                    codesC(codesCCount, 2) = codeType
                End If

                If codeType = "A" Then
                    codesACount = codesACount + 1
                    codesA(codesACount, 1) = codeName
                    codesA(codesACount, 2) = codeType
                End If

                Apollo.ApolloAPI.sx_Skip(1)
            Loop

            Apollo.ApolloAPI.sx_Close()

            ' A list left empty gets a single default name. This guarantees the item-code checks
            ' at 410, 454 and 497 always have at least one entry to compare against.
            If codesACount = 0 Then
                codesA(1, 1) = "CONSUMI"
                codesA(1, 2) = "A"
                codesACount = 1
            End If

            If codesCCount = 0 Then
                codesC(1, 1) = "PNEUMATICI"
                codesC(1, 2) = "C"
                codesCCount = 1
            End If

            ' The tertiary table is opened for the item description lookups done per record.
            ' ScanAlphaTags then prepares the alpha cursor that drives the main scan.
            BatchRunner.OpenReportTertiaryTable("", True)
            Apollo.ApolloAPI.sx_GoTop()
            BatchRunner.ScanAlphaTags("", True)

            ' The seek key is built from characters 7–10, then 4–5, then 1–2 of dadata, so
            ' "DD/MM/YYYY" becomes "YYYYMMDD". A miss retries with the year and month, then with
            ' the year alone, and finally starts from the top. sx_Seek returning 0 means not
            ' found.
            If Apollo.ApolloAPI.sx_Seek(Mid(dadata, 7, 4) & Mid(dadata, 4, 2) & Mid(dadata, 1, 2)) = 0 Then
                If Apollo.ApolloAPI.sx_Seek(Mid(dadata, 7, 4) & Mid(dadata, 4, 2)) = 0 Then
                    If Apollo.ApolloAPI.sx_Seek(Mid(dadata, 7, 4)) = 0 Then
                        Apollo.ApolloAPI.sx_GoTop()
                    End If
                End If
            End If

            ' recordTotal is the whole table count, not the count from the start date, so percent
            ' measures position against all records.
            recordTotal = Apollo.ApolloAPI.sx_RecCount()
            recordCounter = 0
            percent = 0
            previousPercent = 0
            ' lastSeparatorRow starts at the last title row. This prevents a separator from being
            ' added before any record row exists.
            lastSeparatorRow = dy_prn.RowCount - 1
            recordLevel = 0
            loadedSign = ""

            ' Each pass of the outer loop adds at most one record row. The inner loop keeps
            ' loading and filtering records until one passes or the cursor reaches its end.
            Do
                Do
                    ' percent is floor(counter / total × 100), clamped to 1..100. With 3 records
                    ' read out of 200, 1.5 gives 1. With 250 read out of 200 the value is capped
                    ' at 100.
                    recordCounter = recordCounter + 1
                    If recordCounter > 1 Or previousPercent <> percent Then
                        percent = CInt(Int(recordCounter / recordTotal * 100))
                        If percent = 0 Then percent = 1
                        If percent > 100 Then percent = 100
                    End If

                    lineText = Space(132)
                    ' The alpha cursor is selected again on each pass because the side lookups
                    ' later in the loop select other areas.
                    Apollo.ApolloAPI.sx_Select(BatchRunner.AlphaCursor)
                    If Apollo.ApolloAPI.sx_Eof() <> 0 Then GoTo EndOfRecords

                    ' Every field is reset to its blank width before the loader runs, so a value
                    ' left unset by the loader never carries over from the previous record.
                    dueDate = Space(8)
                    recordDate = Space(8)
                    amount = 0
                    includeRecord = 0
                    sign = StringTable.GetString2(480)
                    accountCode = Space(5)
                    accountName = Space(5)
                    description = Space(25)
                    itemCode = Space(7)
                    itemDescription = Space(30)
                    descriptionExtra = Space(14)
                    operationCode = StringTable.GetString2(45662)
                    paymentType = StringTable.GetString2(480)

                    ' The loader fills the ByRef fields from the current record and the period
                    ' bounds. It also sets includeRecord, where 1 keeps the record, and
                    ' recordLevel, which decides below whether the cursor is advanced here.
                    RecordLoader.MX_Estrai_Dati_Riga_Zero(dueDate, recordDate, description, amount, sign, accountCode, includeRecord, dadata, adata, recordLevel, itemCode, descriptionExtra, operationCode, paymentType)

                    ' The main and extra descriptions are trimmed separately and then joined with
                    ' a fixed separator, so padding never sits between them.
                    description = Trim(description)
                    descriptionExtra = Trim(descriptionExtra)
                    description = Trim(description & StringTable.GetString2(480) & descriptionExtra)

                    ' operationCode and linkedCount are re-read straight from the alpha cursor and
                    ' replace whatever the loader put into operationCode. Every filter below tests
                    ' these cursor values.
                    Apollo.ApolloAPI.sx_Select(BatchRunner.AlphaCursor)
                    operationCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134900))
                    linkedCount = CInt(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(134974)))

                    ' When targheonly equals the flag string, records whose first five
                    ' operation-code characters match either of two codes are excluded before any
                    ' other rule. Padding to five characters lets shorter codes compare safely.
                    If targheonly = StringTable.GetString2(106) Then
                        If Mid(operationCode & Space(5), 1, 5) = StringTable.GetString2(282242) Or Mid(operationCode & Space(5), 1, 5) = StringTable.GetString2(515286) Then
                            includeRecord = 0
                        End If
                    End If

                    ' First filtering stage. It can only clear includeRecord and runs only when
                    ' the loader kept the record.
                    If includeRecord = 1 Then
                        ' For this print type, unlinked records whose item code starts with either
                        ' of two characters are dropped.
                        If Tipo_Stampa = StringTable.GetString2(70) And linkedCount = 0 And (Mid(itemCode, 1, 1) = StringTable.GetString2(16796) Or Mid(itemCode, 1, 1) = StringTable.GetString2(16802)) Then
                            includeRecord = 0
                        End If

                        ' With this cache setting and print type, four operation-code families
                        ' (one 4-character, one 3-character and two 5-character prefixes) are
                        ' dropped.
                        If AppState.CacheMinutes = 4 And Tipo_Stampa = StringTable.GetString2(112) Then
                            If Mid(operationCode, 1, 4) = StringTable.GetString2(279902) Or Mid(operationCode, 1, 3) = StringTable.GetString2(317530) Or Mid(operationCode, 1, 5) = StringTable.GetString2(282214) Or Mid(operationCode, 1, 5) = StringTable.GetString2(282200) Then
                                includeRecord = 0
                            End If
                        End If

                        ' When incl_vass is False, the same four families are dropped in every
                        ' mode. When it is True, modes 17–20 drop two of them and modes 21–24 drop
                        ' the other two.
                        If Not incl_vass Then
                            If Mid(operationCode, 1, 4) = StringTable.GetString2(279902) Or Mid(operationCode, 1, 3) = StringTable.GetString2(317530) Or Mid(operationCode, 1, 5) = StringTable.GetString2(282214) Or Mid(operationCode, 1, 5) = StringTable.GetString2(282200) Then
                                includeRecord = 0
                            End If
                        Else
                            If itipopren > 16 And itipopren < 21 Then
                                If Mid(operationCode, 1, 4) = StringTable.GetString2(279902) Or Mid(operationCode, 1, 5) = StringTable.GetString2(282200) Then
                                    includeRecord = 0
                                End If
                            End If
                            If itipopren > 20 And itipopren < 25 Then
                                If Mid(operationCode, 1, 3) = StringTable.GetString2(317530) Or Mid(operationCode, 1, 5) = StringTable.GetString2(282214) Then
                                    includeRecord = 0
                                End If
                            End If
                        End If
                    End If

                    ' Records above level 11 are always excluded, whatever the earlier stages
                    ' decided.
                    If recordLevel > 11 Then includeRecord = 0

                    ' Second stage, split by mode: 21 to 24, exactly 16, and every other value,
                    ' which covers 17 to 20.
                    If includeRecord = 1 Then
                        ' In modes 21–24, some 2- and 3-character operation codes and one
                        ' 5-character prefix are dropped. The test on the trimmed length keeps
                        ' longer codes that share the prefix from matching.
                        If itipopren > 20 And itipopren < 25 Then
                            If Len(Trim(operationCode)) = 2 Then
                                If Mid(operationCode, 1, 2) = StringTable.GetString2(59224) Or Mid(operationCode, 1, 2) = StringTable.GetString2(233792) Then
                                    includeRecord = 0
                                End If
                            End If
                            If Len(Trim(operationCode)) = 3 Then
                                If Mid(operationCode, 1, 3) = StringTable.GetString2(59232) Or Mid(operationCode, 1, 3) = StringTable.GetString2(59242) Or Mid(operationCode, 1, 3) = StringTable.GetString2(59252) Then
                                    includeRecord = 0
                                End If
                            End If
                            If Mid(operationCode, 1, 5) = StringTable.GetString2(279772) Then includeRecord = 0

                            ' And binds tighter than Or, so this reads as (length 2 and a
                            ' 3-character prefix) or (a 5-character prefix) or (length 3 and one
                            ' of three 4-character prefixes). Each mode then keeps only its own
                            ' code: 21 keeps the 3-character code, and 22, 23 and 24 each keep one
                            ' 4-character code.
                            If Len(Trim(operationCode)) = 2 And Mid(operationCode & Space(3), 1, 3) = StringTable.GetString2(332362) Or Mid(operationCode, 1, 5) = StringTable.GetString2(135234) Or Len(Trim(operationCode)) = 3 And (Mid(operationCode & Space(4), 1, 4) = StringTable.GetString2(318346) Or Mid(operationCode & Space(4), 1, 4) = StringTable.GetString2(318358) Or Mid(operationCode & Space(4), 1, 4) = StringTable.GetString2(318370)) Then
                                If itipopren = 21 And Mid(operationCode & Space(3), 1, 3) <> StringTable.GetString2(332362) Then includeRecord = 0
                                If itipopren = 22 And Mid(operationCode & Space(4), 1, 4) <> StringTable.GetString2(318346) Then includeRecord = 0
                                If itipopren = 23 And Mid(operationCode & Space(4), 1, 4) <> StringTable.GetString2(318358) Then includeRecord = 0
                                If itipopren = 24 And Mid(operationCode & Space(4), 1, 4) <> StringTable.GetString2(318370) Then includeRecord = 0
                            Else
                                skipFlag = 0
                                If includeRecord <> 0 Then
                                    ' Records outside the mode-specific codes get the item-based
                                    ' rules. The first one repeats the drop of unlinked items
                                    ' starting with either of two characters.
                                    If Tipo_Stampa = StringTable.GetString2(70) And linkedCount = 0 And (Mid(itemCode, 1, 1) = StringTable.GetString2(16796) Or Mid(itemCode, 1, 1) = StringTable.GetString2(16802)) Then
                                        includeRecord = 0
                                    End If
                                    ' In targheonly mode, only items whose first character is one
                                    ' of two markers survive, and the two operation codes excluded
                                    ' at 333 are dropped again.
                                    If targheonly = StringTable.GetString2(106) Then
                                        If Mid(operationCode & Space(5), 1, 5) <> StringTable.GetString2(282242) And Mid(operationCode & Space(5), 1, 5) <> StringTable.GetString2(515286) Then
                                            If Mid(itemCode, 1, 1) = StringTable.GetString2(44972) Or Mid(itemCode, 1, 1) = StringTable.GetString2(16796) Then
                                            Else
                                                includeRecord = 0
                                            End If
                                        Else
                                            includeRecord = 0
                                        End If
                                    Else
                                        ' Outside targheonly mode, one print type drops everything
                                        ' here. Another keeps items starting with one marker
                                        ' unconditionally, and items starting with the other
                                        ' marker only when their first three characters are found
                                        ' in the C list.
                                        If Tipo_Stampa = StringTable.GetString2(360) Then includeRecord = 0
                                        If Tipo_Stampa = StringTable.GetString2(94) Then
                                            If Mid(itemCode, 1, 1) = StringTable.GetString2(16796) Or Mid(itemCode, 1, 1) = StringTable.GetString2(44972) Then
                                                includeRecord = 0
                                                If Mid(itemCode, 1, 1) = StringTable.GetString2(44972) Then includeRecord = 1
                                                For codeIndex = 1 To codesCCount
                                                    If codesC(codeIndex, 1) = Mid(itemCode, 1, 3) Then
                                                        includeRecord = 1
                                                        Exit For
                                                    End If
                                                Next
                                            Else
                                                includeRecord = 0
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        Else
                            ' Mode 16 drops several 2- and 3-character codes and two 5-character
                            ' prefixes, the union of the families that modes 17–24 each treat as
                            ' their own.
                            If itipopren = 16 Then
                                If Len(Trim(operationCode)) = 2 Then
                                    If Mid(operationCode, 1, 2) = StringTable.GetString2(59224) Or Mid(operationCode, 1, 2) = StringTable.GetString2(132828) Then
                                        includeRecord = 0
                                    End If
                                End If
                                If Len(Trim(operationCode)) = 3 Then
                                    If Mid(operationCode, 1, 3) = StringTable.GetString2(59232) Or Mid(operationCode, 1, 3) = StringTable.GetString2(59242) Or Mid(operationCode, 1, 3) = StringTable.GetString2(59252) Then
                                        includeRecord = 0
                                    End If
                                End If
                                If Len(Trim(operationCode)) = 3 Then
                                    If Mid(operationCode, 1, 3) = StringTable.GetString2(132836) Or Mid(operationCode, 1, 3) = StringTable.GetString2(132846) Or Mid(operationCode, 1, 3) = StringTable.GetString2(132856) Then
                                        includeRecord = 0
                                    End If
                                End If
                                If Mid(operationCode, 1, 5) = StringTable.GetString2(279772) Then includeRecord = 0
                                If Mid(operationCode, 1, 5) = StringTable.GetString2(135234) Then includeRecord = 0

                                ' The empty Then branch lets records with this 2-character code
                                ' and 3-character prefix through without the item-based rules that
                                ' follow.
                                If Len(Trim(operationCode)) = 2 And Mid(operationCode & Space(3), 1, 3) = StringTable.GetString2(332382) Then
                                Else
                                    skipFlag = 0
                                    If includeRecord <> 0 Then
                                        If Tipo_Stampa = StringTable.GetString2(70) And linkedCount = 0 And (Mid(itemCode, 1, 1) = StringTable.GetString2(16796) Or Mid(itemCode, 1, 1) = StringTable.GetString2(16802)) Then
                                            includeRecord = 0
                                        End If
                                        ' Same item rule as at 405, using the C list. Here the
                                        ' print-type drop at 464 runs after it and can still clear
                                        ' the record.
                                        If Tipo_Stampa = StringTable.GetString2(94) Then
                                            If Mid(itemCode, 1, 1) = StringTable.GetString2(16796) Or Mid(itemCode, 1, 1) = StringTable.GetString2(44972) Then
                                                includeRecord = 0
                                                If Mid(itemCode, 1, 1) = StringTable.GetString2(44972) Then includeRecord = 1
                                                For codeIndex = 1 To codesCCount
                                                    If codesC(codeIndex, 1) = Mid(itemCode, 1, 3) Then
                                                        includeRecord = 1
                                                        Exit For
                                                    End If
                                                Next
                                            Else
                                                includeRecord = 0
                                            End If
                                        End If
                                        If Tipo_Stampa = StringTable.GetString2(360) Then includeRecord = 0
                                    End If
                                End If
                            Else
                                If Len(Trim(operationCode)) = 2 Then
                                    If Mid(operationCode, 1, 2) = StringTable.GetString2(132828) Or Mid(operationCode, 1, 2) = StringTable.GetString2(233792) Then
                                        includeRecord = 0
                                    End If
                                End If
                                If Len(Trim(operationCode)) = 3 Then
                                    If Mid(operationCode, 1, 3) = StringTable.GetString2(132836) Or Mid(operationCode, 1, 3) = StringTable.GetString2(132846) Or Mid(operationCode, 1, 3) = StringTable.GetString2(132856) Then
                                        includeRecord = 0
                                    End If
                                End If
                                If Mid(operationCode, 1, 5) = StringTable.GetString2(135234) Then includeRecord = 0

                                ' With the same precedence as at 384, this matches the 17–20 code
                                ' family. Mode 17 keeps one 3-character code, and modes 18, 19 and
                                ' 20 each keep one 4-character code.
                                If Len(Trim(operationCode)) = 2 And Mid(operationCode, 1, 2) = StringTable.GetString2(59224) Or Mid(operationCode, 1, 5) = StringTable.GetString2(279772) Or Len(Trim(operationCode)) = 3 And (Mid(operationCode, 1, 3) = StringTable.GetString2(59232) Or Mid(operationCode, 1, 3) = StringTable.GetString2(59242) Or Mid(operationCode, 1, 3) = StringTable.GetString2(59252)) Then
                                    If itipopren = 17 And Mid(operationCode & Space(3), 1, 3) <> StringTable.GetString2(332372) Then includeRecord = 0
                                    If itipopren = 18 And Mid(operationCode & Space(4), 1, 4) <> StringTable.GetString2(318576) Then includeRecord = 0
                                    If itipopren = 19 And Mid(operationCode & Space(4), 1, 4) <> StringTable.GetString2(318588) Then includeRecord = 0
                                    If itipopren = 20 And Mid(operationCode & Space(4), 1, 4) <> StringTable.GetString2(318600) Then includeRecord = 0
                                Else
                                    If Tipo_Stampa = StringTable.GetString2(70) And linkedCount = 0 And (Mid(itemCode, 1, 1) = StringTable.GetString2(16796) Or Mid(itemCode, 1, 1) = StringTable.GetString2(16802)) Then
                                        includeRecord = 0
                                    End If
                                    ' In this branch targheonly only removes the two excluded
                                    ' codes. The other print-type rules are skipped for records
                                    ' that already failed that test.
                                    If targheonly = StringTable.GetString2(106) And (Mid(operationCode & Space(5), 1, 5) = StringTable.GetString2(282242) Or Mid(operationCode & Space(5), 1, 5) = StringTable.GetString2(515286)) Then
                                        includeRecord = 0
                                    Else
                                        If Tipo_Stampa = StringTable.GetString2(360) Then includeRecord = 0
                                        ' Same item rule as at 405, but with two different leading
                                        ' markers and the A list instead of the C list.
                                        If Tipo_Stampa = StringTable.GetString2(94) Then
                                            If Mid(itemCode, 1, 1) = StringTable.GetString2(16802) Or Mid(itemCode, 1, 1) = StringTable.GetString2(46092) Then
                                                includeRecord = 0
                                                If Mid(itemCode, 1, 1) = StringTable.GetString2(46092) Then includeRecord = 1
                                                For codeIndex = 1 To codesACount
                                                    If codesA(codeIndex, 1) = Mid(itemCode, 1, 3) Then
                                                        includeRecord = 1
                                                        Exit For
                                                    End If
                                                Next
                                            Else
                                                includeRecord = 0
                                            End If
                                        End If
                                    End If
                                End If
                            End If
                        End If
                    End If

                    ' These four switches run after every stage and for every record, so they can
                    ' only remove records, never restore them.
                    If Not incl_nonfatt And Mid(operationCode & Space(3), 1, 3) = StringTable.GetString2(1188222) Then includeRecord = 0
                    If Not incl_river And Mid(operationCode & Space(3), 1, 3) = StringTable.GetString2(317982) Then includeRecord = 0
                    If Not incl_waiv And Mid(operationCode & Space(3), 1, 3) = StringTable.GetString2(317992) Then includeRecord = 0
                    If Not incl_coop And Mid(operationCode & Space(3), 1, 3) = StringTable.GetString2(318002) Then includeRecord = 0

                    ' The first record with a non-zero includeRecord leaves the search and becomes
                    ' the current row.
                    If includeRecord <> 0 Then
                        Exit Do
                    End If

                    ' The cursor is advanced here only for level 11. For other levels this loop
                    ' does not move the cursor itself before calling the loader again.
                    If recordLevel = 11 Then
                        Apollo.ApolloAPI.sx_Select(BatchRunner.AlphaCursor)
                        Apollo.ApolloAPI.sx_Skip(1)
                        If Apollo.ApolloAPI.sx_Eof() <> 0 Then GoTo EndOfRecords
                    End If
                Loop

                ' Per-record lookup outputs are cleared so a record without a linked lookup prints
                ' empty value, category and flag cells.
                recordValue = 0
                accountKey = accountCode
                loadedAccount = accountName
                valueText = ""
                categoryCode = ""
                secondValueText = ""
                firstFlag = ""
                thirdFlag = ""
                ' levelIndex is recordLevel - 1, so level 1 maps to 0. The lookup below runs only
                ' for levels 1 to 10.
                levelIndex = CShort(recordLevel - 1)
                statusText = StringTable.GetString2(360)

                ' itipopren is overwritten from a shared setting plus linkedCount and sent to
                ' ModeRouter. Because the parameter is ByRef, later records are filtered under the
                ' new mode and the caller receives it. The extras section at the end also keys on
                ' it.
                If linkedCount <> 0 And levelIndex >= 0 And levelIndex <= 9 Then
                    itipopren = AppState.HeaderRowHeight + linkedCount
                    ibs_salone = 0
                    ModeRouter.ApplyMode(itipopren, ibs_salone, "")
                    ' On failure the value, category and second value are blanked and the account
                    ' name is cleared. On success the loaded account name replaces the record's
                    ' own.
                    If Not RecordLoader.TryLoadByKey(accountKey, loadedAccount, levelIndex, itemCode, valueText, categoryCode, secondValueText, loadedSign, firstFlag, statusText, recordAmount, thirdFlag) Then
                        valueText = ""
                        categoryCode = ""
                        secondValueText = ""
                        accountName = ""
                        statusText = StringTable.GetString2(360)
                    Else
                        accountName = loadedAccount
                        ' At levelIndex 0 a successful lookup keeps only the account name. Value,
                        ' category and status are reset, so level-1 rows never feed the category
                        ' arrays.
                        If levelIndex = 0 Then
                            categoryCode = ""
                            secondValueText = ""
                            valueText = ""
                            statusText = StringTable.GetString2(360)
                        End If
                    End If
                End If

                ' Negative amounts are stored as their absolute value with the sign marker
                ' flipped. For example, -12.50 under one marker becomes 12.50 under the other, so
                ' the in/out columns only ever hold non-negative numbers.
                If amount < 0 Then
                    amount = Math.Abs(amount)
                    If sign = StringTable.GetString2(64) Then
                        sign = StringTable.GetString2(46)
                    Else
                        sign = StringTable.GetString2(64)
                    End If
                End If

                ' Both running sums start unset. The first record assigns instead of adding, which
                ' gives the same result as adding to zero.
                If positiveAmount = 0 And negativeAmount = 0 Then
                    If sign = StringTable.GetString2(64) Then
                        positiveAmount = amount
                    Else
                        negativeAmount = amount
                    End If
                Else
                    If sign = StringTable.GetString2(64) Then
                        positiveAmount = positiveAmount + amount
                    Else
                        negativeAmount = negativeAmount + amount
                    End If
                End If

                ' The item description is looked up in the tertiary table by the padded item code.
                ' A miss leaves 25 spaces, which the later Trim reduces to an empty string.
                Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                If Apollo.ApolloAPI.sx_Seek(itemCode) <> 0 Then
                    itemDescription = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(44606))
                Else
                    itemDescription = Space(25)
                End If

                otherValueText = ""

                ' Only linked records compute a record value, ledger text and category
                ' contribution. Unlinked records print with empty value columns.
                If linkedCount <> 0 Then
                    ' Val reads the leading numeric part of the text, so "40.5x" gives 40.5 and an
                    ' empty string gives 0.
                    recordValue = CDec(Val(valueText))
                    ' In modes 17–20 values carrying one sign marker are negated; in other modes
                    ' values carrying the other marker are. For example, "40" with a second value
                    ' "8" becomes "-40" and "-8". Trim removes the leading space Str adds to
                    ' positive numbers.
                    If itipopren > 16 And itipopren < 21 Then
                        If loadedSign = StringTable.GetString2(46) Then
                            recordValue = recordValue * -1
                            valueText = Trim(Str(recordValue))
                            If Val(secondValueText) <> 0 Then
                                negatedValue = Val(secondValueText) * -1
                                secondValueText = Trim(Str(negatedValue))
                            End If
                        End If
                    Else
                        If loadedSign = StringTable.GetString2(64) Then
                            recordValue = recordValue * -1
                            valueText = Trim(Str(recordValue))
                            If Val(secondValueText) <> 0 Then
                                negatedValue = Val(secondValueText) * -1
                                secondValueText = Trim(Str(negatedValue))
                            End If
                        End If
                    End If

                    ledgerText = ""
                    isFirstGroupCode = False
                    isSecondGroupCode = False

                    ' The code is padded to four characters before matching, so a 3-character code
                    ' never matches by accident. Three codes of each group are the ones that
                    ' select modes 22–24 and 18–20 above.
                    Select Case Mid(operationCode & Space(4), 1, 4)
                        Case StringTable.GetString2(318334), StringTable.GetString2(318346), StringTable.GetString2(318358), StringTable.GetString2(318370)
                            isFirstGroupCode = True
                        Case StringTable.GetString2(318564), StringTable.GetString2(318576), StringTable.GetString2(318588), StringTable.GetString2(318600)
                            isSecondGroupCode = True
                    End Select

                    ' Only level-1 records of the first group get a ledger amount. The alpha
                    ' cursor position is saved first because the lookup may move or reorder it.
                    If isFirstGroupCode And levelIndex = 0 Then
                        Apollo.ApolloAPI.sx_Select(BatchRunner.AlphaCursor)
                        savedRecNo = Apollo.ApolloAPI.sx_RecNo()
                        recordKey = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(132866))
                        ' When inventory tracking is on, the amount returned by TryLoadByKey is
                        ' used. Otherwise the ledger is read by operation code and record key, and
                        ' nothing is added if that read fails.
                        If AppState.IsInventoryTracked Then
                            ledgerText = AmountFormatter.FormatDecimal(CDec(recordAmount), 2)
                            totalLedger = totalLedger + recordAmount
                        Else
                            If LedgerOperations.TryReadLedgerAmount(operationCode, recordKey, ledgerAmount) Then
                                ledgerText = ledgerAmount.ToString("0.00")
                                totalLedger = totalLedger + ledgerAmount
                            End If
                        End If
                        ' The alpha cursor is selected again, its order tag reset and its record
                        ' restored, so the main scan continues from the same record whatever the
                        ' lookup left behind.
                        Apollo.ApolloAPI.sx_Select(BatchRunner.AlphaCursor)
                        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                        Apollo.ApolloAPI.sx_Go(savedRecNo)
                    End If

                    ' The second group reads the ledger by period with the account code. It saves
                    ' and restores the cursor the same way as the first group.
                    If isSecondGroupCode And levelIndex = 0 Then
                        Apollo.ApolloAPI.sx_Select(BatchRunner.AlphaCursor)
                        savedRecNo = Apollo.ApolloAPI.sx_RecNo()
                        recordKey = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(132866))
                        If LedgerOperations.TryReadLedgerAmountByPeriod(operationCode, recordKey, ledgerAmount, accountCode) Then
                            ledgerText = ledgerAmount.ToString("0.00")
                            totalLedger = totalLedger + ledgerAmount
                        End If
                        Apollo.ApolloAPI.sx_Select(BatchRunner.AlphaCursor)
                        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                        Apollo.ApolloAPI.sx_Go(savedRecNo)
                    End If

                    ' Only records with an item code and a level above 1 feed the categories.
                    ' totalSecondValue adds their non-zero second values before the category
                    ' search.
                    If itemCode <> Space(7) And levelIndex > 0 Then
                        secondValueCopy = secondValueText
                        If Val(secondValueText) <> 0 Then totalSecondValue = totalSecondValue + Val(secondValueText)
                        catIndex = 1
                        ' The search stops at the first slot whose code matches or is empty. Slots
                        ' fill strictly in order, so an empty slot means the code is new. A blank
                        ' categoryCode skips the search entirely, and only slots 1–78 are ever
                        ' used.
                        Do While catIndex < 79 And Trim(categoryCode) <> ""
                            If categoryCodes(catIndex) = categoryCode Then
                                categoryValues(catIndex) = categoryValues(catIndex) + recordValue
                                If Val(secondValueText) <> 0 Then categorySeconds(catIndex) = categorySeconds(catIndex) + Val(secondValueText)
                                ' firstFlag routes the value to group 1 or group 2 depending on
                                ' which of two markers it holds. thirdFlag independently routes it
                                ' to group 3, so one record can add to two groups.
                                If firstFlag = StringTable.GetString2(64) Then
                                    group1Flags(catIndex) = StringTable.GetString2(106)
                                    group1Values(catIndex) = group1Values(catIndex) + recordValue
                                    group1Seconds(catIndex) = group1Seconds(catIndex) + Val(secondValueText)
                                    group1Found = True
                                End If
                                If firstFlag = StringTable.GetString2(106) Then
                                    group2Flags(catIndex) = StringTable.GetString2(106)
                                    group2Values(catIndex) = group2Values(catIndex) + recordValue
                                    group2Seconds(catIndex) = group2Seconds(catIndex) + Val(secondValueText)
                                    group2Found = True
                                End If
                                If thirdFlag = StringTable.GetString2(70) Then
                                    group3Flags(catIndex) = StringTable.GetString2(106)
                                    group3Values(catIndex) = group3Values(catIndex) + recordValue
                                    group3Seconds(catIndex) = group3Seconds(catIndex) + Val(secondValueText)
                                    group3Found = True
                                End If
                                Exit Do
                            End If
                            ' A new slot stores the code and its first amounts. For a code whose
                            ' Val is 0 the note keeps the record's second value text; for a
                            ' numeric code a fixed string is used.
                            If Trim(categoryCodes(catIndex)) = "" Then
                                If Val(categoryCode) = 0 Then
                                    categoryNotes(catIndex) = secondValueCopy
                                Else
                                    categoryNotes(catIndex) = StringTable.GetString2(480)
                                End If
                                categoryCodes(catIndex) = categoryCode
                                categoryValues(catIndex) = categoryValues(catIndex) + recordValue
                                If Val(secondValueText) <> 0 Then categorySeconds(catIndex) = categorySeconds(catIndex) + Val(secondValueText)
                                If firstFlag = StringTable.GetString2(64) Then
                                    group1Flags(catIndex) = StringTable.GetString2(106)
                                    group1Values(catIndex) = group1Values(catIndex) + recordValue
                                    group1Seconds(catIndex) = group1Seconds(catIndex) + Val(secondValueText)
                                    group1Found = True
                                End If
                                If firstFlag = StringTable.GetString2(106) Then
                                    group2Flags(catIndex) = StringTable.GetString2(106)
                                    group2Values(catIndex) = group2Values(catIndex) + recordValue
                                    group2Seconds(catIndex) = group2Seconds(catIndex) + Val(secondValueText)
                                    group2Found = True
                                End If
                                If thirdFlag = StringTable.GetString2(70) Then
                                    group3Flags(catIndex) = StringTable.GetString2(106)
                                    group3Values(catIndex) = group3Values(catIndex) + recordValue
                                    group3Seconds(catIndex) = group3Seconds(catIndex) + Val(secondValueText)
                                    group3Found = True
                                End If
                                Exit Do
                            End If
                            catIndex = catIndex + 1
                        Loop

                        ' Values whose category is neither numeric nor starting with "P" go to the
                        ' other column and lose their main value cell. Examples: category "10" or
                        ' "P2" adds to totalGrouped, while "A1" or a blank category becomes an
                        ' other amount.
                        If Mid(Trim(categoryCode) & Space(1), 1, 1) <> "P" And Val(categoryCode) = 0 Then
                            otherValueText = recordValue.ToString("0.00")
                            valueText = ""
                        Else
                            otherValueText = ""
                            totalGrouped = totalGrouped + recordValue
                        End If
                    End If

                    ' Each eight-character date is split into its 2-, 2- and 4-character parts,
                    ' joined with a separator and reformatted, for both the record date and the
                    ' due date.
                    dateFromText = dateFormatter.Format(Mid(recordDate, 1, 2) & StringTable.GetString2(666) & Mid(recordDate, 3, 2) & StringTable.GetString2(666) & Mid(recordDate, 5, 4), StringTable.GetString2(1438))
                    dateToText = dateFormatter.Format(Mid(dueDate, 1, 2) & StringTable.GetString2(666) & Mid(dueDate, 3, 2) & StringTable.GetString2(666) & Mid(dueDate, 5, 4), StringTable.GetString2(1438))
                    lineText = dateFromText & vbTab & accountCode & vbTab & accountName & vbTab & dateToText & vbTab & operationCode & vbTab & description
                Else
                    ' Unlinked records clear the second value and category, so their category cell
                    ' prints empty and they never reach the category arrays.
                    secondValueText = ""
                    categoryCode = ""
                    dateFromText = dateFormatter.Format(Mid(recordDate, 1, 2) & StringTable.GetString2(666) & Mid(recordDate, 3, 2) & StringTable.GetString2(666) & Mid(recordDate, 5, 4), StringTable.GetString2(1438))
                    dateToText = dateFormatter.Format(Mid(dueDate, 1, 2) & StringTable.GetString2(666) & Mid(dueDate, 3, 2) & StringTable.GetString2(666) & Mid(dueDate, 5, 4), StringTable.GetString2(1438))
                    lineText = dateFromText & vbTab & accountCode & vbTab & accountName & vbTab & dateToText & vbTab & operationCode & vbTab & description
                End If

                ' The item cell joins the code and the trimmed description with a fixed separator.
                ' A missing description leaves just the code and the separator.
                lineText = lineText & vbTab & itemCode & StringTable.GetString2(480) & Trim(itemDescription)

                ' Amounts add to totalIn or totalOut by sign marker. Because negatives were
                ' flipped above, both totals only grow.
                If amount <> 0 Then
                    If sign = StringTable.GetString2(64) Then
                        totalIn = totalIn + amount
                    Else
                        totalOut = totalOut + amount
                    End If
                End If

                ' Non-empty values are normalised to two decimals and totalled, together with any
                ' non-zero second value. Values moved to the other column were blanked earlier and
                ' are not counted here.
                If Trim(valueText) <> "" Then
                    amountValue = CDec(Val(valueText))
                    valueText = amountValue.ToString("0.00")
                    totalValue = totalValue + amountValue
                    If Val(secondValueText) <> 0 Then
                        amountValue = CDec(Val(secondValueText))
                        secondValueText = amountValue.ToString("0.00")
                        totalSecondFormatted = totalSecondFormatted + amountValue
                    End If
                End If

                ' Each amount shows in exactly one of the two cells, chosen by sign marker. The
                ' other cell stays empty.
                If sign = StringTable.GetString2(64) Then
                    inText = amount.ToString("0.00")
                    outText = ""
                Else
                    inText = ""
                    outText = amount.ToString("0.00")
                End If

                ' totalOther takes the signed record value of every line whose amount went to the
                ' other column.
                If Trim(otherValueText) <> "" Then
                    totalOther = totalOther + recordValue
                    valueText = ""
                End If

                ' Numeric category codes are shown rounded to two decimals through the shared
                ' number formatter. Other codes print as stored.
                categoryText = categoryCode
                If Val(categoryCode) <> 0 Then
                    categoryText = AppHelpers.FormatNumber(CStr(Math.Round(Val(categoryCode), 2)))
                End If

                ' flagsText is the trimmed firstFlag, with thirdFlag appended after a separator
                ' when it holds the group-3 marker.
                flagsText = Trim(firstFlag)
                If thirdFlag = StringTable.GetString2(70) Then flagsText = Trim(firstFlag & StringTable.GetString2(480)) & thirdFlag

                ' The row text follows the fixed tab order: leading cell, dates and account,
                ' description and item, in, out, category, payment type, flags, status, value,
                ' second value, other and ledger.
                lineText = StringTable.GetString2(386766) & lineText & vbTab & inText & vbTab & outText & vbTab & categoryText & vbTab & paymentType & vbTab & flagsText & vbTab & statusText & vbTab & valueText & vbTab & secondValueText & vbTab & otherValueText & vbTab & ledgerText
                dy_prn.AddItem(lineText, -1)

                Apollo.ApolloAPI.sx_Select(BatchRunner.AlphaCursor)

                ' A separator row is added after a level-11 record only if record rows were added
                ' since the last separator. Consecutive level-11 records therefore never produce
                ' back-to-back separators.
                If recordLevel = 11 Then
                    If lastSeparatorRow < dy_prn.RowCount - 1 Then
                        dy_prn.AddItem(StringTable.GetString2(386766) & New String("-"c, 10) & StringTable.GetString2(519852) & New String("-"c, 10) & StringTable.GetString2(1188232) & New String("-"c, 10) & StringTable.GetString2(386766) & New String("-"c, 10), -1)
                    End If
                    lastSeparatorRow = dy_prn.RowCount - 1
                    Apollo.ApolloAPI.sx_Select(BatchRunner.AlphaCursor)
                    Apollo.ApolloAPI.sx_Skip(1)
                End If

                ' The outer loop ends when the cursor is at its end after the row is added. The
                ' inner loop also jumps straight to EndOfRecords when it finds the end while
                ' searching.
                If Apollo.ApolloAPI.sx_Eof() <> 0 Then
                    Exit Do
                End If
            Loop

' Reached either by the jumps from the search loop or by falling out of the outer loop. The totals
' are final at this point.
EndOfRecords:
            inTotalText = totalIn.ToString("0.00")
            outTotalText = totalOut.ToString("0.00")
            otherTotalText = totalOther.ToString("0.00")
            secondTotalText = totalSecondValue.ToString("0.00")
            groupedTotalText = totalGrouped.ToString("0.00")
            ledgerTotalText = totalLedger.ToString("0.00")

            ' The totals row shows in, out, an empty cell, the grouped total behind a label, the
            ' second-value total, the other total and the ledger total.
            lineText = StringTable.GetString2(1188246) & vbTab & inTotalText & vbTab & outTotalText & vbTab & vbTab & StringTable.GetString2(519852) & groupedTotalText & vbTab & secondTotalText & vbTab & otherTotalText & vbTab & ledgerTotalText
            dy_prn.AddItem(lineText, -1)
            With dy_prn
                .CellFont(.RowCount, 0, .RowCount - 1, .Cols - 1, fontSize) = FontStyle.Bold
            End With

            ' Two banner rows follow, each styled black on white across columns 2–8.
            separatorText = StringTable.GetString2(1188302)
            rowIndex = dy_prn.AddItem(StringTable.GetString2(386766) & separatorText & vbTab & separatorText & vbTab & separatorText & vbTab & separatorText & vbTab & separatorText & vbTab & separatorText & vbTab & separatorText, -1)
            AppHelpers.StyleGridCells(dy_prn, rowIndex, 2, rowIndex, 8, Color.Black, Color.White, DataGridViewContentAlignment.NotSet)

            separatorText = StringTable.GetString2(1188490)
            rowIndex = dy_prn.AddItem(vbTab & separatorText & vbTab & separatorText & vbTab & separatorText & vbTab & separatorText & vbTab & separatorText & vbTab & separatorText & vbTab & separatorText & vbTab & separatorText, -1)
            AppHelpers.StyleGridCells(dy_prn, rowIndex, 2, rowIndex, 8, Color.Black, Color.White, DataGridViewContentAlignment.NotSet)

            dy_prn.AddItem("", -1)

            ' The category summary title wraps periodTitle between two fixed strings and is shaded
            ' across columns 7–10.
            periodTitle = StringTable.GetString2(1188646) & periodText
            lineText = StringTable.GetString2(1188670) & periodTitle & StringTable.GetString2(1188688)
            With dy_prn
                rowIndex = .AddItem(lineText, -1)
            End With
            dy_prn.CellBack(rowIndex, 7, rowIndex, 10) = Color.LightGray
            dy_prn.CellAlign(rowIndex, 8, rowIndex, 10) = DataGridViewContentAlignment.MiddleRight
            With dy_prn
                .CellFont(.RowCount, 0, .RowCount - 1, .Cols - 1, fontSize) = FontStyle.Bold
            End With

            sumValues = 0
            sumSeconds = 0
            catIndex = 1
            ' Lists every used category slot in first-seen order. Numeric codes show their summed
            ' second values; non-numeric codes show the stored note instead.
            Do While catIndex < 79
                If Trim(categoryCodes(catIndex)) = "" Then
                    Exit Do
                End If
                valueCell = Space(15)
                secondCell = Space(15)
                valueCell = categoryValues(catIndex).ToString("0.00")
                If Val(categoryCodes(catIndex)) <> 0 Then
                    secondCell = categorySeconds(catIndex).ToString("0.00")
                    categoryText = AppHelpers.FormatNumber(CStr(Math.Round(Val(categoryCodes(catIndex)), 2)))
                Else
                    categoryText = categoryCodes(catIndex)
                    secondCell = Trim(categoryNotes(catIndex))
                End If
                sumValues = sumValues + categoryValues(catIndex)
                sumSeconds = sumSeconds + categorySeconds(catIndex)
                lineText = StringTable.GetString2(202536) & categoryText & vbTab & valueCell & vbTab & secondCell
                rowIndex = dy_prn.AddItem(StringTable.GetString2(386766) & lineText, -1)
                dy_prn.CellAlign(rowIndex, 6, rowIndex, 8) = DataGridViewContentAlignment.MiddleRight
                catIndex = catIndex + 1
            Loop

            ' The sums row adds categorySeconds for every category, including non-numeric ones
            ' whose second cells showed notes, so its second total can differ from the listed
            ' cells.
            sumValuesText = Space(15)
            sumSecondsText = Space(15)
            sumValuesText = sumValues.ToString("0.00")
            sumSecondsText = sumSeconds.ToString("0.00")
            lineText = StringTable.GetString2(1188744) & sumValuesText & vbTab & sumSecondsText
            rowIndex = dy_prn.AddItem(StringTable.GetString2(386766) & lineText, -1)
            dy_prn.CellBack(rowIndex, 7, rowIndex, 10) = Color.LightGray
            dy_prn.CellAlign(rowIndex, 6, rowIndex, 8) = DataGridViewContentAlignment.MiddleRight
            With dy_prn
                .CellFont(.RowCount, 0, .RowCount - 1, .Cols - 1, fontSize) = FontStyle.Bold
            End With

            ' The numeric section lists only codes with Val above 0. A code such as "-5" appears
            ' in the full list above but not here.
            dy_prn.AddItem(StringTable.GetString2(480), -1)
            currentRow = dy_prn.Row
            rowIndex = dy_prn.AddItem(StringTable.GetString2(1188774), -1)
            With dy_prn
                .CellFont(.RowCount, 0, .RowCount - 1, .Cols - 1, fontSize) = FontStyle.Bold
            End With
            dy_prn.CellBack(rowIndex, 7, rowIndex, 10) = Color.LightGray
            dy_prn.CellAlign(rowIndex, 8, rowIndex, 10) = DataGridViewContentAlignment.MiddleRight

            sumValues = 0
            sumSeconds = 0
            For catIndex = 1 To 78
                If Trim(categoryCodes(catIndex)) = "" Then
                    Exit For
                End If
                If Val(categoryCodes(catIndex)) > 0 Then
                    noteText = StringTable.GetString2(1458)
                    valueCell = Space(15)
                    secondCell = Space(15)
                    valueCell = categoryValues(catIndex).ToString("0.00")
                    secondCell = categorySeconds(catIndex).ToString("0.00")
                    sumValues = sumValues + categoryValues(catIndex)
                    sumSeconds = sumSeconds + categorySeconds(catIndex)
                    categoryText = AppHelpers.FormatNumber(CStr(Math.Round(Val(categoryCodes(catIndex)), 2)))
                    rowIndex = dy_prn.AddItem(StringTable.GetString2(1188670) & vbTab & valueCell & vbTab & categoryText & vbTab & secondCell & vbTab, -1)
                    dy_prn.CellAlign(rowIndex, 8, rowIndex, 10) = DataGridViewContentAlignment.MiddleRight
                End If
            Next

            sumValuesText = Space(15)
            sumSecondsText = Space(15)
            sumValuesText = sumValues.ToString("0.00")
            sumSecondsText = sumSeconds.ToString("0.00")
            ' The total row for the numeric section is built the same way as the listing above,
            ' with the value and second sums side by side.
            rowIndex = dy_prn.AddItem(StringTable.GetString2(1188862) & vbTab & sumValuesText & StringTable.GetString2(386766) & sumSecondsText & vbTab, -1)
            dy_prn.CellBack(rowIndex, 7, rowIndex, 10) = Color.LightGray
            dy_prn.CellAlign(rowIndex, 7, rowIndex, 10) = DataGridViewContentAlignment.MiddleRight
            With dy_prn
                .CellFont(.RowCount, 0, .RowCount - 1, .Cols - 1, fontSize) = FontStyle.Bold
            End With

            dy_prn.AddItem("", -1)
            currentRow = dy_prn.Row
            ' The next section lists non-numeric codes whose first character is either of two
            ' fixed markers.
            rowIndex = dy_prn.AddItem(StringTable.GetString2(1188892), -1)
            With dy_prn
                .CellFont(.RowCount, 0, .RowCount - 1, .Cols - 1, fontSize) = FontStyle.Bold
            End With
            dy_prn.CellBack(rowIndex, 7, rowIndex, 10) = Color.LightGray
            dy_prn.CellAlign(rowIndex, 8, rowIndex, 10) = DataGridViewContentAlignment.MiddleRight

            sumValues = 0
            sumSeconds = 0
            For catIndex = 1 To 78
                ' categoryKind is taken before the empty check. An empty slot gives a space and
                ' matches nothing, and the loop then stops on the check.
                categoryKind = Mid(Trim(categoryCodes(catIndex)) & Space(3), 1, 1)
                If Trim(categoryCodes(catIndex)) = "" Then
                    Exit For
                End If
                If Val(categoryCodes(catIndex)) = 0 And (categoryKind = StringTable.GetString2(70) Or categoryKind = StringTable.GetString2(360)) Then
                    noteText = categoryNotes(catIndex)
                    valueCell = Space(15)
                    secondCell = Space(15)
                    If categoryNotes(catIndex) <> "" Then secondCell = Trim(categoryNotes(catIndex))
                    valueCell = categoryValues(catIndex).ToString("0.00")
                    sumValues = sumValues + categoryValues(catIndex)
                    sumSeconds = sumSeconds + categorySeconds(catIndex)
                    rowIndex = dy_prn.AddItem(StringTable.GetString2(1189012) & StringTable.GetString2(480) & valueCell & vbTab & categoryCodes(catIndex) & vbTab & secondCell & vbTab, -1)
                    dy_prn.CellAlign(rowIndex, 8, rowIndex, 10) = DataGridViewContentAlignment.MiddleRight
                End If
            Next

            sumValuesText = Space(15)
            sumSecondsText = Space(15)
            sumValuesText = sumValues.ToString("0.00")
            sumSecondsText = sumSeconds.ToString("0.00")
            rowIndex = dy_prn.AddItem(StringTable.GetString2(1188862) & vbTab & sumValuesText & vbTab & vbTab & sumSecondsText & vbTab, -1)
            With dy_prn
                .CellFont(.RowCount, 0, .RowCount - 1, .Cols - 1, fontSize) = FontStyle.Bold
            End With
            dy_prn.CellBack(rowIndex, 7, rowIndex, 10) = Color.LightGray
            dy_prn.CellAlign(rowIndex, 7, rowIndex, 10) = DataGridViewContentAlignment.MiddleRight

            dy_prn.AddItem("", -1)
            currentRow = dy_prn.Row
            rowIndex = dy_prn.AddItem(StringTable.GetString2(1189032), -1)
            With dy_prn
                .CellFont(.RowCount, 0, .RowCount - 1, .Cols - 1, fontSize) = FontStyle.Bold
            End With
            dy_prn.CellBack(rowIndex, 7, rowIndex, 10) = Color.LightGray
            dy_prn.CellAlign(rowIndex, 8, rowIndex, 10) = DataGridViewContentAlignment.MiddleRight

            sumValues = 0
            sumSeconds = 0
            For catIndex = 1 To 78
                categoryKind = Mid(Trim(categoryCodes(catIndex)) & Space(3), 1, 1)
                If Trim(categoryCodes(catIndex)) = "" Then
                    Exit For
                End If
                ' Same listing as the previous section, restricted to non-numeric codes starting
                ' with "A".
                If Val(categoryCodes(catIndex)) = 0 And categoryKind = "A" Then
                    noteText = categoryNotes(catIndex)
                    valueCell = Space(15)
                    secondCell = Space(15)
                    If categoryNotes(catIndex) <> "" Then secondCell = Trim(categoryNotes(catIndex))
                    valueCell = categoryValues(catIndex).ToString("0.00")
                    sumValues = sumValues + categoryValues(catIndex)
                    sumSeconds = sumSeconds + categorySeconds(catIndex)
                    rowIndex = dy_prn.AddItem(StringTable.GetString2(1189012) & StringTable.GetString2(480) & valueCell & vbTab & categoryCodes(catIndex) & vbTab & secondCell & vbTab, -1)
                    dy_prn.CellAlign(rowIndex, 8, rowIndex, 10) = DataGridViewContentAlignment.MiddleRight
                End If
            Next

            sumValuesText = Space(15)
            sumSecondsText = Space(15)
            sumValuesText = sumValues.ToString("0.00")
            sumSecondsText = sumSeconds.ToString("0.00")
            rowIndex = dy_prn.AddItem(StringTable.GetString2(1188862) & vbTab & sumValuesText & vbTab & vbTab & sumSecondsText & vbTab, -1)
            With dy_prn
                .CellFont(.RowCount, 0, .RowCount - 1, .Cols - 1, fontSize) = FontStyle.Bold
            End With
            dy_prn.CellBack(rowIndex, 7, rowIndex, 10) = Color.LightGray
            dy_prn.CellAlign(rowIndex, 7, rowIndex, 10) = DataGridViewContentAlignment.MiddleRight

            dy_prn.AddItem("", -1)
            currentRow = dy_prn.Row
            rowIndex = dy_prn.AddItem(StringTable.GetString2(1189138), -1)
            With dy_prn
                .CellFont(.RowCount, 0, .RowCount - 1, .Cols - 1, fontSize) = FontStyle.Bold
            End With
            dy_prn.CellBack(rowIndex, 7, rowIndex, 10) = Color.LightGray
            dy_prn.CellAlign(rowIndex, 8, rowIndex, 10) = DataGridViewContentAlignment.MiddleRight

            sumValues = 0
            sumSeconds = 0
            For catIndex = 1 To 78
                If Trim(categoryCodes(catIndex)) = "" Then
                    Exit For
                End If
                categoryKind = Mid(Trim(categoryCodes(catIndex)) & Space(3), 1, 1)
                ' Codes starting with "P" are also the ones counted in totalGrouped at 717 rather
                ' than in the other column.
                If Val(categoryCodes(catIndex)) = 0 And categoryKind = "P" Then
                    noteText = categoryNotes(catIndex)
                    valueCell = Space(15)
                    secondCell = Space(15)
                    If categoryNotes(catIndex) <> "" Then secondCell = Trim(categoryNotes(catIndex))
                    valueCell = categoryValues(catIndex).ToString("0.00")
                    sumValues = sumValues + categoryValues(catIndex)
                    sumSeconds = sumSeconds + categorySeconds(catIndex)
                    rowIndex = dy_prn.AddItem(StringTable.GetString2(1189012) & StringTable.GetString2(480) & valueCell & vbTab & categoryCodes(catIndex) & vbTab & secondCell & vbTab, -1)
                    dy_prn.CellAlign(rowIndex, 8, rowIndex, 10) = DataGridViewContentAlignment.MiddleRight
                End If
            Next

            sumValuesText = Space(15)
            sumSecondsText = Space(15)
            sumValuesText = sumValues.ToString("0.00")
            sumSecondsText = sumSeconds.ToString("0.00")
            rowIndex = dy_prn.AddItem(StringTable.GetString2(1188862) & vbTab & sumValuesText & vbTab & vbTab & sumSecondsText & vbTab, -1)
            With dy_prn
                .CellFont(.RowCount, 0, .RowCount - 1, .Cols - 1, fontSize) = FontStyle.Bold
            End With
            dy_prn.CellBack(rowIndex, 7, rowIndex, 10) = Color.LightGray
            dy_prn.CellAlign(rowIndex, 7, rowIndex, 10) = DataGridViewContentAlignment.MiddleRight

            ' A fixed closing row ends the category sections, before any group sections.
            dy_prn.AddItem(StringTable.GetString2(1189252), -1)

            ' Each group section appears only if at least one record set its flag. It lists
            ' positive numeric codes whose group flag slot holds the marker.
            If group1Found Then
                dy_prn.AddItem("", -1)
                currentRow = dy_prn.Row
                rowIndex = dy_prn.AddItem(StringTable.GetString2(1189362), -1)
                With dy_prn
                    .CellFont(.RowCount, 0, .RowCount - 1, .Cols - 1, fontSize) = FontStyle.Bold
                End With
                dy_prn.CellBack(rowIndex, 7, rowIndex, 10) = Color.LightGray
                dy_prn.CellAlign(rowIndex, 8, rowIndex, 10) = DataGridViewContentAlignment.MiddleRight

                sumValues = 0
                sumSeconds = 0
                For catIndex = 1 To 78
                    If Trim(categoryCodes(catIndex)) = "" Then
                        Exit For
                    End If
                    categoryKind = Mid(Trim(categoryCodes(catIndex)) & Space(3), 1, 1)
                    noteText = categoryNotes(catIndex)
                    valueCell = Space(15)
                    secondCell = Space(15)
                    If Val(categoryCodes(catIndex)) > 0 Then
                        If group1Flags(catIndex) = StringTable.GetString2(106) Then
                            valueCell = group1Values(catIndex).ToString("0.00")
                            secondCell = group1Seconds(catIndex).ToString("0.00")
                            sumValues = sumValues + group1Values(catIndex)
                            sumSeconds = sumSeconds + group1Seconds(catIndex)
                            rowIndex = dy_prn.AddItem(StringTable.GetString2(1189012) & StringTable.GetString2(480) & valueCell & vbTab & categoryCodes(catIndex) & vbTab & secondCell & vbTab, -1)
                            dy_prn.CellAlign(rowIndex, 8, rowIndex, 10) = DataGridViewContentAlignment.MiddleRight
                        End If
                    End If
                Next

                sumValuesText = Space(15)
                sumSecondsText = Space(15)
                sumValuesText = sumValues.ToString("0.00")
                sumSecondsText = sumSeconds.ToString("0.00")
                rowIndex = dy_prn.AddItem(StringTable.GetString2(1188862) & vbTab & sumValuesText & vbTab & vbTab & sumSecondsText & vbTab, -1)
                With dy_prn
                    .CellFont(.RowCount, 0, .RowCount - 1, .Cols - 1, fontSize) = FontStyle.Bold
                End With
                dy_prn.CellBack(rowIndex, 7, rowIndex, 10) = Color.LightGray
                dy_prn.CellAlign(rowIndex, 8, rowIndex, 10) = DataGridViewContentAlignment.MiddleRight
                dy_prn.AddItem("", -1)
            End If

            ' Group 2 mirrors group 1 and reads the second set of arrays filled when firstFlag
            ' held the other marker.
            If group2Found Then
                dy_prn.AddItem("", -1)
                currentRow = dy_prn.Row
                rowIndex = dy_prn.AddItem(StringTable.GetString2(1189496), -1)
                With dy_prn
                    .CellFont(.RowCount, 0, .RowCount - 1, .Cols - 1, fontSize) = FontStyle.Bold
                End With
                dy_prn.CellBack(rowIndex, 7, rowIndex, 10) = Color.LightGray
                dy_prn.CellAlign(rowIndex, 8, rowIndex, 10) = DataGridViewContentAlignment.MiddleRight

                sumValues = 0
                sumSeconds = 0
                For catIndex = 1 To 78
                    If Trim(categoryCodes(catIndex)) = "" Then
                        Exit For
                    End If
                    categoryKind = Mid(Trim(categoryCodes(catIndex)) & Space(3), 1, 1)
                    noteText = categoryNotes(catIndex)
                    valueCell = Space(15)
                    secondCell = Space(15)
                    If Val(categoryCodes(catIndex)) > 0 Then
                        If group2Flags(catIndex) = StringTable.GetString2(106) Then
                            valueCell = group2Values(catIndex).ToString("0.00")
                            secondCell = group2Seconds(catIndex).ToString("0.00")
                            sumValues = sumValues + group2Values(catIndex)
                            sumSeconds = sumSeconds + group2Seconds(catIndex)
                            rowIndex = dy_prn.AddItem(StringTable.GetString2(1189012) & StringTable.GetString2(480) & valueCell & vbTab & categoryCodes(catIndex) & vbTab & secondCell & vbTab, -1)
                            dy_prn.CellAlign(rowIndex, 8, rowIndex, 10) = DataGridViewContentAlignment.MiddleRight
                        End If
                    End If
                Next

                sumValuesText = Space(15)
                sumSecondsText = Space(15)
                sumValuesText = sumValues.ToString("0.00")
                sumSecondsText = sumSeconds.ToString("0.00")
                rowIndex = dy_prn.AddItem(StringTable.GetString2(1188862) & vbTab & sumValuesText & vbTab & vbTab & sumSecondsText & vbTab, -1)
                dy_prn.CellAlign(rowIndex, 8, rowIndex, 10) = DataGridViewContentAlignment.MiddleRight
                With dy_prn
                    .CellFont(.RowCount, 0, .RowCount - 1, .Cols - 1, fontSize) = FontStyle.Bold
                End With
                dy_prn.CellBack(rowIndex, 7, rowIndex, 10) = Color.LightGray
                dy_prn.AddItem("", -1)
            End If

            ' Group 3 is filled from thirdFlag and is independent of the first two groups.
            If group3Found Then
                dy_prn.AddItem("", -1)
                currentRow = dy_prn.Row
                rowIndex = dy_prn.AddItem(StringTable.GetString2(1189624), -1)
                With dy_prn
                    .CellFont(.RowCount, 0, .RowCount - 1, .Cols - 1, fontSize) = FontStyle.Bold
                End With
                dy_prn.CellBack(rowIndex, 7, rowIndex, 10) = Color.LightGray
                dy_prn.CellAlign(rowIndex, 8, rowIndex, 10) = DataGridViewContentAlignment.MiddleRight

                sumValues = 0
                sumSeconds = 0
                For catIndex = 1 To 78
                    If Trim(categoryCodes(catIndex)) = "" Then
                        Exit For
                    End If
                    categoryKind = Mid(Trim(categoryCodes(catIndex)) & Space(3), 1, 1)
                    noteText = categoryNotes(catIndex)
                    valueCell = Space(15)
                    secondCell = Space(15)
                    If Val(categoryCodes(catIndex)) > 0 Then
                        If group3Flags(catIndex) = StringTable.GetString2(106) Then
                            valueCell = group3Values(catIndex).ToString("0.00")
                            secondCell = group3Seconds(catIndex).ToString("0.00")
                            sumValues = sumValues + group3Values(catIndex)
                            sumSeconds = sumSeconds + group3Seconds(catIndex)
                            rowIndex = dy_prn.AddItem(StringTable.GetString2(1189012) & StringTable.GetString2(480) & valueCell & vbTab & categoryCodes(catIndex) & vbTab & secondCell & vbTab, -1)
                            dy_prn.CellAlign(rowIndex, 8, rowIndex, 10) = DataGridViewContentAlignment.MiddleRight
                        End If
                    End If
                Next

                sumValuesText = Space(15)
                sumSecondsText = Space(15)
                sumValuesText = sumValues.ToString("0.00")
                sumSecondsText = sumSeconds.ToString("0.00")
                rowIndex = dy_prn.AddItem(StringTable.GetString2(1188862) & vbTab & sumValuesText & vbTab & vbTab & sumSecondsText & vbTab, -1)
                With dy_prn
                    .CellFont(.RowCount, 0, .RowCount - 1, .Cols - 1, fontSize) = FontStyle.Bold
                End With
                dy_prn.CellBack(rowIndex, 7, rowIndex, 10) = Color.LightGray
                dy_prn.CellAlign(rowIndex, 7, rowIndex, 10) = DataGridViewContentAlignment.MiddleRight
                dy_prn.AddItem("", -1)
            End If

            ' Every area is closed before the extras table is opened, so no cursor from the main
            ' scan stays selected.
            Apollo.ApolloAPI.sx_CloseAll()

            headerAdded = 0
            ' The extras table holds entries keyed by group. Both passes below run only when it
            ' has records.
            BatchRunner.RunExtrasCapture("", True)

            If Apollo.ApolloAPI.sx_RecCount() > 0 Then
                ' groupKey is itipopren minus 16, formatted with a fixed format string. For
                ' example, mode 18 gives group 2. The mode may already have been changed by a
                ' linked record.
                groupKey = (itipopren - 16).ToString(StringTable.GetString2(498))
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
                If Apollo.ApolloAPI.sx_Seek(groupKey) <> 0 Then
                    Do While Apollo.ApolloAPI.sx_Eof() = 0
                        recordDate = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(258972)).Trim()
                        inPeriod = 0
                        ' The period check is inclusive at both ends and compares parsed dates,
                        ' not strings. Records outside the period are skipped without ending the
                        ' loop.
                        If AppHelpers.ParseDate(recordDate, False) >= AppHelpers.ParseDate(dadata, False) And AppHelpers.ParseDate(recordDate, False) <= AppHelpers.ParseDate(adata, False) Then inPeriod = 1

                        If inPeriod <> 0 Then
                            entryGroup = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29664))
                            entryKind = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(240000))
                            entryDate = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(258990))
                            amountValue = CDec(Math.Round(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(259002)), 2))
                            entryText = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79066)).TrimEnd()
                            entryQuantity = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(259020)))
                            entryPrice = CDec(Math.Round(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(259030)), 2))
                            entryTotal = Math.Round(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(259046)), 2)

                            ' Only in-period entries of the current group and the first kind are
                            ' printed. The header row is added once, before the first match.
                            If Val(entryGroup) = itipopren - 16 And entryKind = StringTable.GetString2(259258) Then
                                If headerAdded = 0 Then
                                    dy_prn.AddItem("", -1)
                                    entryHeader = StringTable.GetString2(1189750)
                                    lineText = StringTable.GetString2(202536) & entryHeader & vbTab & entryHeader & vbTab & entryHeader & vbTab & entryHeader & vbTab
                                    With dy_prn
                                        rowIndex = .AddItem(lineText, -1)
                                        AppHelpers.StyleGridCells(dy_prn, rowIndex, 6, rowIndex, 9, Color.Black, Nothing, DataGridViewContentAlignment.MiddleLeft)
                                        .CellBack(rowIndex, 6, rowIndex, 10) = Color.LightGray
                                    End With
                                    headerAdded = 1
                                End If

                                entryAmountText = Space(15)
                                ' A zero amount leaves the cell blank rather than printing 0.00.
                                If amountValue <> 0 Then entryAmountText = amountValue.ToString("0.00")

                                lineText = StringTable.GetString2(202536) & entryText & vbTab & entryText & vbTab & entryText & vbTab & entryText & vbTab & entryAmountText
                                With dy_prn
                                    rowIndex = .AddItem(lineText, -1)
                                    .CellFont(rowIndex, 6, rowIndex, 9, fontSize) = FontStyle.Regular
                                    AppHelpers.StyleGridCells(dy_prn, rowIndex, 6, rowIndex, 9, Color.Black, Nothing, DataGridViewContentAlignment.MiddleLeft)
                                End With
                            Else
                                ' The index is ordered by group, so an in-period entry from
                                ' another group ends the pass. Out-of-period entries never reach
                                ' this test.
                                If Val(entryGroup) <> itipopren - 16 Then
                                    Exit Do
                                End If
                            End If
                        End If

                        Apollo.ApolloAPI.sx_Skip(1)
                    Loop
                End If

                ' The second pass starts over from the seek and lists the other kind of entry with
                ' its own header row.
                headerAdded = 0
                Apollo.ApolloAPI.sx_GoTop()
                groupKey = (itipopren - 16).ToString(StringTable.GetString2(498))
                Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
                If Apollo.ApolloAPI.sx_Seek(groupKey) <> 0 Then
                    Do While Apollo.ApolloAPI.sx_Eof() = 0
                        recordDate = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(258972)).Trim()
                        inPeriod = 0
                        If AppHelpers.ParseDate(recordDate, False) >= AppHelpers.ParseDate(dadata, False) And AppHelpers.ParseDate(recordDate, False) <= AppHelpers.ParseDate(adata, False) Then inPeriod = 1

                        If inPeriod <> 0 Then
                            entryGroup = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(29664))
                            entryKind = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(240000))
                            entryDate = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(258990))
                            amountValue = CDec(Math.Round(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(259002)), 2))
                            ' This pass trims both ends of the text; the first pass trims only the
                            ' end and so keeps leading spaces.
                            entryText = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79066)).Trim()
                            entryQuantity = CDec(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(259020)))
                            entryPrice = CDec(Math.Round(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(259030)), 2))
                            entryTotal = Math.Round(Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(259046)), 2)

                            If Val(entryGroup) = itipopren - 16 And entryKind = StringTable.GetString2(259268) Then
                                If headerAdded = 0 Then
                                    rowIndex = dy_prn.AddItem(StringTable.GetString2(1189812), -1)
                                    With dy_prn
                                        .CellFont(.RowCount, 0, .RowCount - 1, .Cols - 1, fontSize) = FontStyle.Bold
                                    End With
                                    dy_prn.CellBack(rowIndex, 4, rowIndex, 11) = Color.LightGray
                                    headerAdded = 1
                                End If

                                ' The quantity is printed with CStr, so it is not fixed to two
                                ' decimals like the price and total.
                                entryQuantityText = CStr(entryQuantity)
                                entryPriceText = Space(15)
                                entryPriceText = entryPrice.ToString("0.00")
                                entryTotalText = Space(15)
                                entryTotalText = entryTotal.ToString("0.00")

                                ' The entry text fills four cells, followed by quantity, price and
                                ' total, and the row is reset to regular weight.
                                lineText = StringTable.GetString2(386766) & entryText & vbTab & entryText & vbTab & entryText & vbTab & entryText & StringTable.GetString2(386766) & entryQuantityText & vbTab & entryPriceText & vbTab & entryTotalText
                                With dy_prn
                                    rowIndex = .AddItem(StringTable.GetString2(386766) & lineText, -1)
                                    AppHelpers.StyleGridCells(dy_prn, rowIndex, 4, rowIndex, 7, Color.Black, Nothing, DataGridViewContentAlignment.MiddleLeft)
                                    With dy_prn
                                        .CellFont(rowIndex, 0, rowIndex, .Cols - 1, fontSize) = FontStyle.Regular
                                    End With
                                End With
                            Else
                                If Val(entryGroup) <> itipopren - 16 Then
                                    Exit Do
                                End If
                            End If
                        End If

                        Apollo.ApolloAPI.sx_Skip(1)
                    Loop
                End If
            End If

            ' All areas are closed again. Row = -1 leaves the grid with no current row after
            ' filling.
            Apollo.ApolloAPI.sx_CloseAll()
            dy_prn.Row = -1

        End Sub
    End Module
End Namespace
