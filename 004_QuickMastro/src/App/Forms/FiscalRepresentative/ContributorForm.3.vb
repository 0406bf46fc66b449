' Builds the on-screen result grids for an export run. It first copies every row of the current
' work area into docTable and stops if any linked code stored there has no matching row. It then
' clears the grids and makes one sweep over the document area when OptionDTE is checked (modes 21
' to 24) and another when OptionDTR is checked (modes 17 to 20). In each sweep, every record is
' filtered by document kind and payment date, and its nine line slots are decoded into taxable,
' tax, exempt and other amounts. The account is then looked up in the registry area and the row is
' routed to an included grid or to FlexScarti. Finally the grids are sorted, the count labels are
' filled, and tab pages are shown according to the option boxes.
Imports System.ComponentModel
Imports Resources2
Imports Data
Imports AmountTools
Imports Formatting
Imports Calculations
Imports ModeRouting
Imports SessionState
Imports QuickMastro

Namespace App.Forms.FiscalRepresentative
    Partial Friend Class ContributorForm
        Inherits Form

        ''' <summary>
        ''' Returns -1 when the user cancels at a missing linked code, at an unhandled line code or
        ''' at a missing registry account. Every other early exit and normal completion leave the
        ''' result at the Integer default of 0. Callers therefore cannot tell a finished run from an
        ''' abort caused by permission 3, a cancelled document seek, or an issue year before 2000.
        ''' </summary>
        Public Function RunExport() As Integer
            Dim amountText As String
            Dim initialAmount As Decimal
            Dim documentType As String
            Dim lastPercent As Integer, percent As Integer
            Dim status As String
            Dim posB As Integer, posA As Integer
            Dim detailText As String, detailField As String, docNature As String
            Dim rowIndex As Integer, noteRow As Integer
            Dim selectedFlag As String, blankField As String, periodLabel As String
            Dim exemptTotal As Decimal, netTotal As Decimal
            Dim excluded As Boolean
            Dim lookupIndex As Integer
            Dim originalCountryCode As String, entityKind As String, taxCode As String, vatNumber As String, companyName As String, accountFlag As String
            Dim countryCode As String, subjectCode As String, residenceCountry As String
            Dim addressPart5 As String, addressPart4 As String, addressPart3 As String, addressPart2 As String, addressPart1 As String, registeredName As String, countryField As String
            Dim tableIndex As Integer, handled As Integer
            Dim codeText As String
            Dim sign As Integer
            Dim valueField As String, signMarker As String, memoText2 As String, memoFlag As String, accountCode As String, memoText As String
            Dim charCode As Integer
            Dim noteText As String, ownVatFlag As String
            Dim otherAmount As Decimal, documentAmount As Decimal, taxAmountD As Decimal, taxAmountC As Decimal, taxAmount As Decimal, taxAmountB As Decimal, taxAmountA As Decimal, taxableAmount As Decimal, exemptAmount As Decimal
            Dim inRange As Integer, docYear As Integer, docMonth As Integer, docDay As Integer, endYear As Integer, endMonth As Integer, endDay As Integer, startYear As Integer, startMonth As Integer, startDay As Integer
            Dim paymentYearText As String
            Dim include As Boolean
            Dim docKind As String, progressiveYear As String, paymentDate As String, issueDate As String, referenceDoc As String, documentKey As String, paymentDateRaw As String, issueDateRaw As String
            Dim recordIndex As Integer, recordCount As Integer, permission As Integer, mode As Integer, pass As Integer
            Dim reportTitle As String, noteFlag As String
            Dim typeACount As Integer, typeDCount As Integer, typeCCount As Integer, exemptCount As Integer
            Dim progressCaption As String
            Dim baseMode As Integer, rowIdx As Integer, idx As Integer, docCount As Integer
            Dim secondaryCode As String, linkedCode As String, memoKey As String
            Dim recordNo As Integer

            ' A single formatter serves both the amount cells of every grid row, which use format
            ' entry 60400, and the three count labels at the end, which use format entry 87058.
            Dim formatter As New DateFormatter
            ' The period bounds are read as plain text once per run. They are cut by fixed
            ' positions further down: characters 1-2 give the day, 4-5 the month and 7-10 the
            ' year. Characters 3 and 6 are never read, so any separator works, but the day and
            ' month must each take two digits.
            Dim startDateText As String = CType(mskData1, TextBox).Text
            Dim endDateText As String = CType(mskData2, TextBox).Text
            ' The progressive text box is refreshed from GetLastProgressive before any data area
            ' is touched, so it shows the current value even when the run stops early.
            CType(txt_DatiTrasm_Progressivo, TextBox).Text = GetLastProgressive()
            ' _isProcessing is cleared at the start. This method never sets it back, so its value
            ' after the run is whatever other code assigns.
            _isProcessing = False

            ' The counters are Short. Selected, unselected and discarded totals above 32767 would
            ' raise an overflow exception when they are incremented. Included non-variation rows
            ' are counted apart from included variations, and the pairs are summed only for the
            ' labels at the end.
            Dim selectedCount As Short, unselectedCount As Short, selectedVariations As Short, unselectedVariations As Short
            Dim discardedCount As Short = 0
            selectedCount = 0
            unselectedCount = 0
            selectedVariations = 0
            unselectedVariations = 0
            ' Row 0 and column 0 stay unused because recordNo starts at 1. The rows grow with the
            ' record count of the source area, so the records plus the end marker row always fit.
            Dim docTable(250, 15) As String
            ' linkedCodes and secondaryCodes are parallel to docTable by recordNo. A slot is
            ' filled only when that row's key is non-blank; otherwise it stays Nothing. Visual
            ' Basic string comparison treats Nothing as equal to "", so the check further down
            ' skips those slots.
            Dim linkedCodes(250) As String
            Dim secondaryCodes(250) As String
            ' The reading loop below starts with sx_GoTop and no sx_Select. It therefore reads
            ' whichever work area is current after this call, so the call must leave the code
            ' table as the current area.
            BatchRunner.OpenReportDateColumnTable("", True)

            ' recordCount comes from the same area straight after moving to the top. It is used
            ' only to size the arrays before any row is read.
            Apollo.ApolloAPI.sx_GoTop()
            recordCount = Apollo.ApolloAPI.sx_RecCount()
            ' The arrays are enlarged only beyond the default 250 rows. For example, 300 records
            ' give upper bounds of 301: rows 1 to 300 hold the records and row 301 holds the end
            ' marker. ReDim without Preserve is harmless here because nothing has been stored yet.
            If recordCount + 1 > 250 Then
                ReDim docTable(recordCount + 1, 15)
                ReDim linkedCodes(recordCount + 1)
                ReDim secondaryCodes(recordCount + 1)
            End If
            ' Rows are numbered from 1. After the loop, recordNo points one past the last record,
            ' which is exactly where the end marker is written.
            recordNo = 1
            Do While Not Apollo.ApolloAPI.sx_Eof()
                ' Column 1 holds the row key that every later lookup matches against. Columns 2 to
                ' 10 copy further fields of the same record, and only column 10 is read again, by
                ' the other-amount scans in both sweeps.
                memoKey = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135564))
                docTable(recordNo, 1) = memoKey
                docTable(recordNo, 2) = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(30080))
                docTable(recordNo, 3) = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(46454))
                docTable(recordNo, 4) = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(385306))
                docTable(recordNo, 5) = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(385328))
                docTable(recordNo, 6) = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(385342))
                docTable(recordNo, 7) = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(385362))
                docTable(recordNo, 8) = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(385382))
                docTable(recordNo, 9) = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(385400))
                docTable(recordNo, 10) = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(385626))

                ' Both codes are trimmed when read, so the comparisons made against them later do
                ' not depend on padding in the stored field.
                secondaryCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(385420)).Trim
                linkedCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(30608)).Trim

                ' A row with a blank key adds nothing to the link arrays, so it can never take
                ' part in the linked-code check or in the code remapping done in the DTE sweep.
                If Trim(memoKey) <> "" Then
                    linkedCodes(recordNo) = linkedCode
                    secondaryCodes(recordNo) = secondaryCode
                End If

                ' The counter and the cursor move together, so row n of docTable always matches
                ' the n-th record in the area's current order.
                recordNo = recordNo + 1
                Apollo.ApolloAPI.sx_Skip(1)
            Loop

            ' The code area is closed before the export areas are opened. Everything needed from
            ' it afterwards lives in docTable and the two link arrays.
            Apollo.ApolloAPI.sx_Close()

            ' This marker row ends every later scan of docTable. The scans in the DTE line loop
            ' and both other-amount searches stop when they reach it, instead of running on
            ' through the unused rows up to the upper bound.
            docTable(recordNo, 1) = StringTable.GetString2(189192)
            ' docCount includes the marker row itself, so the validation loop below also compares
            ' each linked code against the marker text.
            docCount = recordNo
            Dim missing As Boolean, isVariation As Boolean
            Dim columnField As String
            Dim isTaxable As Boolean
            Dim flagA As String, flagB As String
            Dim counter As Short
            Dim totalAmount As Decimal

            ' Every non-blank linked code must equal some row key, either exactly after trimming
            ' or by numeric value when the code's Val is above zero. For example, a linked code
            ' "0012" matches a key "12". The scan runs before the grids are cleared, so a failed
            ' check leaves the previous results on screen.
            For idx = 1 To UBound(linkedCodes)
                If linkedCodes(idx) <> "" Then
                    missing = True

                    ' The inner scan stops at the first matching row. A code is flagged missing
                    ' only after all docCount rows have been compared without a match.
                    For rowIdx = 1 To docCount
                        If Trim(docTable(rowIdx, 1)) = Trim(linkedCodes(idx)) Then
                            missing = False
                            Exit For
                        End If

                        ' The numeric comparison applies only to codes whose Val is positive. This
                        ' keeps codes such as all letters or "0", which both give 0, from matching
                        ' every key that also evaluates to 0.
                        If Val(Trim(linkedCodes(idx))) > 0 Then
                            If Val(Trim(docTable(rowIdx, 1))) = Val(Trim(linkedCodes(idx))) Then
                                missing = False
                                Exit For
                            End If
                        End If
                    Next

                    ' The message shows the offending code between two string-table texts. The
                    ' function then returns -1 without opening any export area.
                    If missing Then
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(385648) & linkedCodes(idx) & StringTable.GetString2(385700), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                        RunExport = -1
                        Exit Function
                    End If
                End If
            Next

            ' The caption changes and _isValidated is cleared, so any earlier validation no longer
            ' counts once a new search has started.
            Me.Text = StringTable.GetString2(385838)
            _isValidated = False

            ' Pulisco i flex
            flexDati.RowCount = 0
            flexDati.Clear()

            ' Each result grid is reset to zero rows before InitializeGrids runs. Later code
            ' addresses the row it has just added as RowCount - 1, which is correct only because
            ' grids are appended to and never pre-filled.
            FlexSource.RowCount = 0
            FlexSource.Clear()

            FlexPassive.RowCount = 0
            FlexPassive.Clear()

            FlexVariazioni.RowCount = 0
            FlexVariazioni.Clear()

            Flex_NV_Passive.RowCount = 0
            Flex_NV_Passive.Clear()

            ' FlexScarti is cleared here just once for both sweeps. Discarded records from the DTE
            ' and DTR sweeps therefore end up in the same grid.
            FlexScarti.RowCount = 0
            FlexScarti.Clear()
            '
            ' Esegue le ricerche relative al periodo selezionato.
            '
            InitializeGrids()
            ' The tab control stays hidden while the loops run and is shown again only at the end.
            ' Any early exit leaves it hidden, with the progress frame still visible.
            SSTab1.Visible = False

            ' The line arrays are declared with upper bound 10, but only slots 1 to 9 are used.
            ' Index 0 and index 10 are never written.
            Dim lineCodes(10) As Object
            Dim lineTypes(10) As Object
            Dim lineFlagsA(10) As Object
            Dim lineFlagsB(10) As Object
            Dim lineTaxes(10) As String
            Dim lineAmounts(10) As Object
            Dim lineAccounts(10) As String
            Dim detailValues(10) As Object
            Dim detailFlags(10) As String
            ' These two calls run after the grids are reset and before either sweep. The sweeps
            ' read _dataRows, _dataRowCount and LookupTable, none of which this method assigns.
            LoadEntries()
            LoadRecordsIntoTable()
            ' Refresh is called after each progress change because the whole run happens on the UI
            ' thread. Without it, the bar and labels would not repaint until the method returns.
            FrameBarra.Visible = True
            labeltop.Text = StringTable.GetString2(385978)
            ProgressBar.Value = 1
            labelfondo.Text = Str(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
            Me.Refresh()

            ' The DTE and DTR blocks are independent If statements. If both options are checked,
            ' both sweeps run one after the other and share the counters, FlexScarti and the
            ' progress controls.
            If OptionDTE.Checked Then
                ' The tertiary table and the two batches are opened at the start of each sweep.
                ' The DTE block ends with sx_CloseAll, so the DTR block has to open them again.
                BatchRunner.OpenReportTertiaryTable("", True)
                BatchRunner.RunOrderedPageBatch("", True)
                BatchRunner.RunAuxiliaryBatch("", True)

                ' baseMode 21 gives modes 21 to 24 for the four passes. The same value also
                ' selects the sign rule that tests signMarker against entry 46 instead of entry
                ' 64.
                baseMode = 21
                progressCaption = StringTable.GetString2(386052)
                ' These four counters are zeroed per sweep and incremented per included record.
                ' This method never shows them.
                exemptCount = 0
                typeCCount = 0
                typeDCount = 0
                typeACount = 0
                noteFlag = StringTable.GetString2(1580)
                reportTitle = StringTable.GetString2(132828)

                ' Each pass handles one mode. ModeRouter.ApplyMode receives the mode and a
                ' permission value that starts at 0, and the Setting144 area is then read in its
                ' own index order.
                For pass = 0 To 3
                    mode = baseMode + pass
                    permission = 0
                    ModeRouter.ApplyMode(mode, permission, "")
                    ' A permission of 3 ends the whole export at once. All areas are closed and
                    ' the function returns 0, leaving grids that may be partly filled.
                    If permission = 3 Then
                        Apollo.ApolloAPI.sx_CloseAll()
                        Exit Function
                    End If

                    ' Setting144 is selected, ordered by the tag named in entry 30350, and moved
                    ' to its first record. Its record count is taken only for the progress bar.
                    Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                    Apollo.ApolloAPI.sx_GoTop()
                    recordCount = Apollo.ApolloAPI.sx_RecCount()
                    recordIndex = 0
                    Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)

                    ' The loop ends at end of file. The same condition is checked again right
                    ' after each skip at the bottom of the body.
                    Do While Not Apollo.ApolloAPI.sx_Eof()
                        recordIndex = recordIndex + 1

                        ' The percentage is Int(recordIndex / recordCount * 100), clamped to the
                        ' range 1 to 100. For example, record 37 of 200 gives Int(18.5), which is
                        ' 18. The bar is repainted only when the value changes, so a pass repaints
                        ' at most about 100 times.
                        If recordIndex > 1 Or lastPercent <> percent Then
                            percent = Int(recordIndex / recordCount * 100)
                            If percent = 0 Then percent = 1
                            If percent > 100 Then percent = 100
                            If percent <> lastPercent Then
                                ProgressBar.Maximum = 100
                                ProgressBar.Value = percent
                                labeltop.Text = progressCaption
                                labelfondo.Text = Str(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
                                lastPercent = percent
                                Me.Refresh()
                            End If
                        End If

                        Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
                        ' Both raw dates are read as eight characters: day in 1-2, month in 3-4
                        ' and year in 5-8. They are rebuilt for display with entry 666 between the
                        ' parts. The payment date, not the issue date, is the one used for the
                        ' period test.
                        issueDateRaw = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134866))
                        paymentDateRaw = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134882))
                        documentKey = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134854))
                        referenceDoc = Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(386136)))
                        ' A blank reference document is shown as entry 342, so that grid cell is
                        ' never empty.
                        If referenceDoc = "" Then referenceDoc = StringTable.GetString2(342)
                        issueDate = Mid(issueDateRaw, 1, 2) & StringTable.GetString2(666) & Mid(issueDateRaw, 3, 2) & StringTable.GetString2(666) & Mid(issueDateRaw, 5, 4)
                        paymentDate = Mid(paymentDateRaw, 1, 2) & StringTable.GetString2(666) & Mid(paymentDateRaw, 3, 2) & StringTable.GetString2(666) & Mid(paymentDateRaw, 5, 4)

                        ' A progressive year whose Val is below 2010 is replaced by the issue
                        ' year. This includes a blank field, whose Val is 0.
                        progressiveYear = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(386158)).Trim
                        If Val(progressiveYear) < 2010 Then progressiveYear = Mid(issueDateRaw, 5, 4)

                        ' docKind is cleared first so that a failed seek leaves it blank.
                        ' documentType is set only when the seek succeeds; if the user presses OK
                        ' after a failed seek, documentType keeps the value from the previous
                        ' record.
                        docKind = ""
                        Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                        If Apollo.ApolloAPI.sx_Seek(documentKey) Then
                            docKind = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134916)).Trim
                            documentType = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(132866))
                        Else
                            ' A document key that is not found in LastIndexThird asks the user to
                            ' continue. Cancel closes every area and returns 0, while OK goes on
                            ' with this record.
                            If MsgBoxOverrides.MsgBox(StringTable.GetString2(386178) & AmountFormatter.NormalizeTextSafe(documentKey) & StringTable.GetString2(386212), MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                Exit Function
                            End If
                        End If
                        '
                        ' Eventuali criteri di selezione
                        '
                        Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
                        ' Each unchecked kind box drops records of that docKind. A record whose
                        ' seek failed has a blank docKind, so none of these four tests can exclude
                        ' it.
                        include = True
                        If CheckFAE.CheckState = CheckState.Unchecked And docKind = StringTable.GetString2(396) Then include = False
                        If CheckFAI.CheckState = CheckState.Unchecked And docKind = StringTable.GetString2(58) Then include = False
                        If CheckFARC.CheckState = CheckState.Unchecked And docKind = StringTable.GetString2(100) Then include = False
                        If chkFTOrdinarie.CheckState = CheckState.Unchecked And docKind = StringTable.GetString2(360) Then include = False

                        ' paymentYearText stores Val of the payment year as text. It is compared
                        ' by value with txtAnnoRiferimento further down, and a blank year gives
                        ' "0".
                        paymentYearText = Val(Mid(paymentDateRaw, 5, 4))
                        ' The period bounds are parsed again for every record. They come from text
                        ' read once at the start, so the values are the same on every iteration.
                        startDay = Val(Mid(startDateText, 1, 2))
                        startMonth = Val(Mid(startDateText, 4, 2))
                        startYear = Val(Mid(startDateText, 7, 4))

                        endDay = Val(Mid(endDateText, 1, 2))
                        endMonth = Val(Mid(endDateText, 4, 2))
                        endYear = Val(Mid(endDateText, 7, 4))

                        ' Day, month and year are taken from the raw payment date at positions 1,
                        ' 3 and 5, matching the eight-character layout used for display.
                        docDay = Val(Mid(paymentDateRaw, 1, 2))
                        docMonth = Val(Mid(paymentDateRaw, 3, 2))
                        docYear = Val(Mid(paymentDateRaw, 5, 4))

                        inRange = 0
                        ' inRange starts at 0, and the record stays included only if it is 1 after
                        ' the call. Any other value drops the record before any amount is
                        ' computed.
                        DateChecks.IsDatePartsInRange(inRange, docYear, docMonth, docDay, startYear, startMonth, startDay, endYear, endMonth, endDay)
                        If inRange <> 1 Then include = False

                        ' A record is a variation when the first three characters of documentType
                        ' equal entry 251614. This flag decides both the sign rule and which grid
                        ' the record goes to.
                        If Mid(documentType, 1, 3) = StringTable.GetString2(251614) Then
                            isVariation = True
                        Else
                            isVariation = False
                        End If

                        ' All accumulators are zeroed for every record, including excluded ones,
                        ' because excluded records leave the If below without touching them.
                        exemptAmount = 0
                        taxableAmount = 0
                        taxAmountA = 0
                        taxAmountB = 0
                        taxAmount = 0
                        taxAmountC = 0
                        taxAmountD = 0
                        documentAmount = 0
                        otherAmount = 0
                        ownVatFlag = StringTable.GetString2(1580)

                        ' Only included records are decoded. Filtered-out records go nowhere, not
                        ' even to FlexScarti.
                        If include Then
                            Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)

                            ' The note text is uppercased and trimmed before punctuation is
                            ' replaced. Lowercase letters therefore survive as capitals, while
                            ' characters in the replaced ranges become entry 480.
                            noteText = UCase(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135022))).Trim

                            ' The four loops cover codes 33-47, 58-64, 91-96 and 123-255. Between
                            ' them they leave untouched only control characters, the space, the
                            ' digits 0-9 and the capital letters A-Z, along with any character
                            ' whose code is above 255.
                            For charCode = 33 To 47
                                noteText = Replace(noteText, Chr(charCode), StringTable.GetString2(480), 1, -1, CompareMethod.Binary)
                            Next charCode

                            For charCode = 58 To 64
                                noteText = Replace(noteText, Chr(charCode), StringTable.GetString2(480), 1, -1, CompareMethod.Binary)
                            Next charCode

                            For charCode = 91 To 96
                                noteText = Replace(noteText, Chr(charCode), StringTable.GetString2(480), 1, -1, CompareMethod.Binary)
                            Next charCode

                            ' The last range includes codes 128 to 255, whose characters come from
                            ' the system code page through Chr. Accented capitals produced by
                            ' UCase fall in this range.
                            For charCode = 123 To 255
                                noteText = Replace(noteText, Chr(charCode), StringTable.GetString2(480), 1, -1, CompareMethod.Binary)
                            Next charCode

                            ' The memo field has a fixed layout: characters 1-7 hold the account
                            ' code, 8-16 a nine-character amount that is decoded by
                            ' AmountFormatter, and 17 a single flag.
                            memoText = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135150))
                            accountCode = Mid(memoText, 1, 7)
                            ' The decoded amount goes through Val, then CStr, then CDec. Text that
                            ' Val cannot read becomes 0 rather than raising an error.
                            documentAmount = CDec(CStr(Val(AmountFormatter.DecodeAmountText(Mid(memoText, 8, 9)))))
                            memoFlag = Mid(memoText, 17, 1)

                            ' The same memo field is read a second time just for the sign marker.
                            ' The padding to 17 characters makes a short value yield a space,
                            ' where Mid would otherwise return an empty string.
                            memoText2 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135150))
                            signMarker = Mid(memoText2 & Space(17), 17, 1)

                            ' Each of the nine slots reads a code field and a value field whose
                            ' names are the base names in entries 135162 and 134930 followed by
                            ' the slot number. For example, slot 3 reads the base name followed by
                            ' "3".
                            For idx = 1 To 9
                                Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
                                columnField = StringTable.GetString2(135162) & Trim(Str(idx))
                                lineCodes(idx) = Apollo.ApolloAPI.sx_GetString(columnField).Trim

                                valueField = StringTable.GetString2(134930) & Trim(Str(idx))
                                memoText = Apollo.ApolloAPI.sx_GetString(valueField)

                                ' The value field layout is: 1-7 account, 8-16 amount, 17-19 type,
                                ' 20-28 tax amount and 29-30 two single-character flags. Only the
                                ' amount, tax and account are used later in this method.
                                lineAccounts(idx) = Mid(memoText, 1, 7)
                                lineAmounts(idx) = CStr(Val(AmountFormatter.DecodeAmountText(Mid(memoText, 8, 9))))
                                lineTypes(idx) = Mid(memoText, 17, 3)
                                lineFlagsA(idx) = Mid(memoText, 29, 1)
                                lineFlagsB(idx) = Mid(memoText, 30, 1)

                                ' The tax amount is decoded only for codes that
                                ' AppHelpers.IsTaxableCode accepts or that start with entry 46.
                                ' Any other slot stores entry 1580 in lineTaxes.
                                If AppHelpers.IsTaxableCode(lineCodes(idx)) Or Mid(lineCodes(idx), 1, 1) = StringTable.GetString2(46) Then
                                    lineTaxes(idx) = Val(AmountFormatter.DecodeAmountText(Mid(memoText, 20, 9)))

                                    ' A code starting with entry 46 is replaced by the linked code
                                    ' of the docTable row whose trimmed key equals it. The search
                                    ' stops at the end marker or after row 200. If nothing
                                    ' matches, the code is kept as it is.
                                    If Mid(lineCodes(idx), 1, 1) = StringTable.GetString2(46) Then
                                        counter = 0
                                        ' The counter starts at 0 and is incremented first, so row
                                        ' 1 is the first row examined, matching the 1-based layout
                                        ' of docTable.
                                        Do
                                            counter = counter + 1
                                            If docTable(counter, 1) = StringTable.GetString2(189192) Then Exit Do
                                            If counter > 200 Then Exit Do
                                            If Trim(docTable(counter, 1)) = lineCodes(idx) Then
                                                lineCodes(idx) = linkedCodes(counter)
                                                Exit Do
                                            End If
                                        Loop
                                    End If
                                Else
                                    lineTaxes(idx) = StringTable.GetString2(1580)
                                End If

                                ' The sign depends only on signMarker, baseMode and isVariation,
                                ' so it is the same for all nine slots of a record. Variations are
                                ' never negated. A non-variation whose marker equals entry 46 (in
                                ' this sweep) gets -1.
                                sign = 1
                                If baseMode >= 21 Then
                                    If signMarker = StringTable.GetString2(46) Then
                                        If Not isVariation Then sign = -1
                                    Else
                                        sign = 1
                                    End If
                                Else
                                    If signMarker = StringTable.GetString2(64) Then
                                        If Not isVariation Then sign = -1
                                    Else
                                        sign = 1
                                    End If
                                End If

                                ' The first slot applies the sign to documentAmount once and
                                ' captures it as initialAmount. A later test relies on that
                                ' captured value to spot records that start from zero.
                                If idx = 1 Then
                                    documentAmount = documentAmount * sign
                                    initialAmount = documentAmount
                                End If

                                ' Blank slot codes skip the taxable and tax buckets, but they
                                ' still reach the exempt test below, because six spaces satisfy
                                ' its blank-code condition.
                                If Trim(lineCodes(idx)) <> "" Then
                                    ' Codes starting with entry 342, except those with the
                                    ' three-character prefix in entry 386244, are reduced to the
                                    ' number in characters 2-6. For example, a code whose
                                    ' remaining characters are "00022" becomes "22".
                                    If Mid(lineCodes(idx), 1, 1) = StringTable.GetString2(342) And Mid(lineCodes(idx) + Space(3), 1, 3) <> StringTable.GetString2(386244) Then
                                        codeText = Trim(Str(Val(Mid(Trim(lineCodes(idx)) & Space(6), 2, 5))))
                                        lineCodes(idx) = Trim(codeText)
                                    End If

                                    ' A slot counts as taxable when a _dataRows row matches its
                                    ' code exactly or by positive Val, and that row's column 2 is
                                    ' entry 106 or the code is numeric. In addition, the code must
                                    ' not start with entry 330, 70 or 360.
                                    isTaxable = False
                                    For rowIdx = 1 To _dataRowCount
                                        ' In this sweep, a matching row that fails the inner tests
                                        ' does not stop the scan, so a later row with the same
                                        ' code can still mark the slot taxable.
                                        If _dataRows(rowIdx, 1) = Trim(lineCodes(idx)) Or Val(Trim(lineCodes(idx))) > 0 And Val(_dataRows(rowIdx, 1)) = Val(Trim(lineCodes(idx))) Then
                                            If _dataRows(rowIdx, 2) = StringTable.GetString2(106) Or Val(Trim(lineCodes(idx))) > 0 Then
                                                codeText = Mid(lineCodes(idx) + Space(1), 1, 1)
                                                If codeText <> StringTable.GetString2(330) And codeText <> StringTable.GetString2(70) And codeText <> StringTable.GetString2(360) Then
                                                    isTaxable = True
                                                    Exit For
                                                End If
                                            End If
                                        End If
                                    Next rowIdx

                                    ' Taxable slots add their signed amount to taxableAmount.
                                    ' Other slots, except those with the exempt prefix, are
                                    ' subtracted from documentAmount. For example, 122 minus a
                                    ' line of 22 leaves 100 when sign is 1.
                                    If isTaxable Then
                                        taxableAmount = taxableAmount + CDbl(lineAmounts(idx)) * sign
                                    Else
                                        If Mid(lineCodes(idx) + Space(3), 1, 3) <> StringTable.GetString2(386244) Then
                                            ' amountText is declared as a String but holds a
                                            ' number here. Visual Basic converts it back
                                            ' implicitly in the arithmetic below and in the bucket
                                            ' sums that follow.
                                            amountText = CDbl(lineAmounts(idx)) * sign
                                            documentAmount = documentAmount * sign - amountText
                                        End If
                                    End If

                                    ' Codes starting with entry 330 go to taxAmountA, and codes
                                    ' starting with entry 70 or 360 go to taxAmountB. All three
                                    ' also add to taxAmount. Such codes can never be taxable, so
                                    ' their amount has already been subtracted from documentAmount
                                    ' above.
                                    codeText = Mid(lineCodes(idx) + Space(1), 1, 1)
                                    If codeText = StringTable.GetString2(330) Or codeText = StringTable.GetString2(70) Or codeText = StringTable.GetString2(360) Then
                                        amountText = CDbl(lineAmounts(idx)) * sign
                                        taxAmount = taxAmount + amountText
                                        If codeText = StringTable.GetString2(330) Then
                                            taxAmountA = taxAmountA + amountText
                                        Else
                                            taxAmountB = taxAmountB + amountText
                                        End If
                                    End If
                                End If

                                ' The exempt bucket takes the line amount for codes with the
                                ' exempt prefix. For numeric codes, blank codes and codes starting
                                ' with entry 46, it takes the decoded tax value instead,
                                ' multiplied by the sign.
                                If Mid(lineCodes(idx) + Space(3), 1, 3) = StringTable.GetString2(386244) Or Val(lineCodes(idx)) > 0 Or Mid(lineCodes(idx) + Space(6), 1, 6) = Space(6) Or Mid(lineCodes(idx) + Space(6), 1, 1) = StringTable.GetString2(46) Then
                                    If Mid(lineCodes(idx) + Space(3), 1, 3) = StringTable.GetString2(386244) Then
                                        exemptAmount = exemptAmount + CDbl(lineAmounts(idx)) * sign
                                    Else
                                        exemptAmount = exemptAmount + CDbl(lineTaxes(idx)) * sign
                                    End If
                                Else
                                    ' handled records whether some rule below recognized the code.
                                    ' A code that no rule recognizes makes the user decide whether
                                    ' to continue.
                                    handled = 0
                                    ' In this sweep, two-character prefixes from entries 31918 and
                                    ' 31878 count as other amounts. The DTR sweep uses a single
                                    ' three-character prefix instead.
                                    If Mid(lineCodes(idx) + Space(6), 1, 2) = StringTable.GetString2(31918) Or Mid(lineCodes(idx) + Space(6), 1, 2) = StringTable.GetString2(31878) Then
                                        otherAmount = otherAmount + amountText
                                        handled = 1
                                    Else
                                        ' The scan compares the first six characters of each
                                        ' docTable key with the code and adds to otherAmount when
                                        ' column 10 equals entry 106. It sets no handled flag, so
                                        ' such a code still prompts unless a first-character rule
                                        ' below also applies.
                                        For tableIndex = 1 To UBound(docTable, 1)
                                            If docTable(tableIndex, 1) = StringTable.GetString2(189192) Then Exit For
                                            If Mid(docTable(tableIndex, 1) & Space(6), 1, 6) = Mid(lineCodes(idx) + Space(6), 1, 6) Then
                                                If docTable(tableIndex, 10) = StringTable.GetString2(106) Then
                                                    otherAmount = otherAmount + amountText
                                                    Exit For
                                                End If
                                            End If
                                        Next tableIndex
                                    End If

                                    ' A first character equal to entry 360 adds the amount to
                                    ' taxAmountC. Entries 330 and 70 only mark the code as handled
                                    ' here, because their amounts were already added to the tax
                                    ' totals above.
                                    If Mid(lineCodes(idx) + Space(1), 1, 1) = StringTable.GetString2(360) Then
                                        taxAmountC = taxAmountC + amountText
                                        handled = 1
                                    End If
                                    If Mid(lineCodes(idx) + Space(1), 1, 1) = StringTable.GetString2(330) Then handled = 1
                                    If Mid(lineCodes(idx) + Space(1), 1, 1) = StringTable.GetString2(70) Then handled = 1

                                    ' OK on this prompt keeps the record, and the slot simply adds
                                    ' nothing more. Cancel closes every area and returns -1.
                                    If handled = 0 Then
                                        If MsgBoxOverrides.MsgBox(StringTable.GetString2(386254) + lineCodes(idx) + StringTable.GetString2(386310) + StringTable.GetString2(2238) + StringTable.GetString2(2238) + StringTable.GetString2(386348) + AmountFormatter.NormalizeTextSafe(documentKey), MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                            Apollo.ApolloAPI.sx_CloseAll()
                                            RunExport = -1
                                            Exit Function
                                        End If
                                    End If
                                End If
                            Next idx

                            ' Party fields are reset per record, so a record whose account is
                            ' missing from the registry area shows blanks instead of the previous
                            ' party's data. residenceCountry defaults to entry 8586.
                            countryField = ""
                            registeredName = ""
                            addressPart1 = ""
                            addressPart2 = ""
                            addressPart3 = ""
                            addressPart4 = ""
                            addressPart5 = ""
                            residenceCountry = StringTable.GetString2(8586)
                            subjectCode = ""
                            countryCode = ""
                            flagA = ""
                            flagB = ""
                            accountFlag = StringTable.GetString2(58)

                            ' When the first line's account starts with entry 44972, accountFlag
                            ' comes from ReportTertiaryTableArea. Any value other than entry 58 is
                            ' stored as entry 106, so the flag always ends up as one of those two
                            ' values.
                            If Mid(lineAccounts(1) & Space(1), 1, 1) = StringTable.GetString2(44972) Then
                                Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                If Apollo.ApolloAPI.sx_Seek(lineAccounts(1)) Then
                                    accountFlag = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(386382)).Trim
                                    If accountFlag <> StringTable.GetString2(58) Then accountFlag = StringTable.GetString2(106)
                                End If
                            End If

                            ' accountCode comes from the first seven characters of the memo field.
                            ' A failed seek prompts the user, and Cancel closes every area and
                            ' returns -1.
                            Apollo.ApolloAPI.sx_Select(BatchRunner.RegistryArea)
                            If Apollo.ApolloAPI.sx_Seek(accountCode) = False Then
                                If MsgBoxOverrides.MsgBox(StringTable.GetString2(386404) & accountCode, MsgBoxStyle.OkCancel, "") = MsgBoxResult.Cancel Then
                                    Apollo.ApolloAPI.sx_CloseAll()
                                    RunExport = -1
                                    Exit Function
                                End If
                                ' After OK, the name comes from ReportTertiaryTableArea while the
                                ' identifiers are set to spaces. Later tests trim them, so this
                                ' record is treated as having no VAT number and no tax code.
                                Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                Apollo.ApolloAPI.sx_Seek(accountCode)
                                companyName = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(44606))
                                vatNumber = Space(11)
                                taxCode = Space(16)
                            Else
                                ' The registry branch reads the identifiers trimmed and uppercases
                                ' the tax code and entity kind before any comparison. A blank
                                ' residence counts as entry 8586.
                                companyName = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31548))
                                vatNumber = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31592)).Trim
                                taxCode = Trim(UCase(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31600))))
                                entityKind = UCase(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(94174))).Trim
                                residenceCountry = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31582)).Trim
                                If residenceCountry = "" Then residenceCountry = StringTable.GetString2(8586)
                                ' A non-default residence with neither identifier gets entry
                                ' 386552 as its VAT number, but only when DteCheckBox is checked.
                                ' The later empty-identifier checks then see a non-blank value.
                                If residenceCountry <> StringTable.GetString2(8586) And vatNumber = "" And taxCode = "" Then
                                    If DteCheckBox.CheckState = CheckState.Checked Then vatNumber = StringTable.GetString2(386552)
                                End If
                                ' subjectCode is entityKind prefixed with entry 330 for the four
                                ' listed kinds. It switches to prefix 336 when the residence is
                                ' entry 8586 and the tax code is shorter than 15 characters; all
                                ' other kinds always get prefix 336.
                                If entityKind = StringTable.GetString2(16796) Or entityKind = StringTable.GetString2(44972) Or entityKind = StringTable.GetString2(16802) Or entityKind = StringTable.GetString2(46104) Then
                                    subjectCode = StringTable.GetString2(330) & entityKind
                                    If residenceCountry = StringTable.GetString2(8586) And Len(taxCode) < 15 Then subjectCode = StringTable.GetString2(336) & entityKind
                                Else
                                    subjectCode = StringTable.GetString2(336) & entityKind
                                End If
                                ' Both flags are normalized so that only entry 106 survives; any
                                ' other value becomes an empty string in the grid.
                                flagA = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(386578))
                                flagB = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(386596))
                                If flagA <> StringTable.GetString2(106) Then flagA = ""
                                If flagB <> StringTable.GetString2(106) Then flagB = ""
                                ' countryField copies the residence before cleaning and is later
                                ' used to decide the row shading. It is compared with entry 8586
                                ' exactly like residenceCountry.
                                countryField = residenceCountry
                                registeredName = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31548)).Trim
                                addressPart1 = Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31608))).Trim
                                addressPart2 = Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31624))).Trim
                                addressPart3 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(132088)).Trim
                                addressPart4 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(132102)).Trim
                                addressPart5 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(299542)).Trim
                                countryCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(386616)).Trim
                                ' Text fields are passed through StripInvalidChars before they are
                                ' placed in the grids. The identifiers are cleaned only after the
                                ' DteCheckBox substitution, so a substituted VAT number is cleaned
                                ' as well.
                                companyName = StripInvalidChars(companyName)
                                taxCode = StripInvalidChars(taxCode)
                                vatNumber = StripInvalidChars(vatNumber)
                                countryField = StripInvalidChars(countryField)
                                registeredName = StripInvalidChars(registeredName)
                                addressPart1 = StripInvalidChars(addressPart1)
                                addressPart3 = StripInvalidChars(addressPart3)
                                addressPart4 = StripInvalidChars(addressPart4)
                                addressPart5 = StripInvalidChars(addressPart5)
                                residenceCountry = StripInvalidChars(residenceCountry)
                                ' originalCountryCode keeps the code as read. countryCode is then
                                ' rewritten for display.
                                originalCountryCode = countryCode
                                If countryCode = StringTable.GetString2(36966) Then
                                    countryCode = ""
                                Else
                                    ' A country code found by FindRowIndex gets entry 313896 as a
                                    ' prefix when column 3 of its LookupTable row, uppercased,
                                    ' equals entry 106, and entry 480 otherwise. A code that is
                                    ' not found stays as it is.
                                    lookupIndex = FindRowIndex(countryCode)
                                    If lookupIndex > 0 Then
                                        If UCase(LookupTable(lookupIndex, 3)) = StringTable.GetString2(106) Then
                                            countryCode = StringTable.GetString2(313896) & countryCode
                                        Else
                                            countryCode = StringTable.GetString2(480) & countryCode
                                        End If
                                    End If
                                End If
                            End If

                            ' Records whose docKind is entry 100 are always excluded in this sweep
                            ' and go to FlexScarti, whatever their amounts.
                            excluded = False
                            If docKind = StringTable.GetString2(100) Then excluded = True
                            totalAmount = taxableAmount + otherAmount + taxAmountB + taxAmountA
                            ' A record with a positive exempt total counts only as exempt.
                            ' Otherwise each positive bucket is counted on its own, so one record
                            ' can raise several type counters.
                            If exemptAmount > 0 Then
                                If Not excluded Then exemptCount = exemptCount + 1
                            Else
                                If taxAmountC > 0 Then
                                    If Not excluded Then typeCCount = typeCCount + 1
                                End If
                                If taxAmountD > 0 Then
                                    If Not excluded Then typeDCount = typeDCount + 1
                                End If
                                If taxAmountA > 0 Then
                                    If Not excluded Then typeACount = typeACount + 1
                                End If
                            End If
                            ' netTotal and exemptTotal are taken at this point, before the zero
                            ' test below can reset documentAmount, so the grids show the amounts
                            ' as computed.
                            netTotal = documentAmount + taxAmount
                            exemptTotal = exemptAmount
                            ' A record whose first-slot amount and exempt total are both zero is
                            ' excluded. For example, an amount of 0 in slot 1 with no exempt lines
                            ' sends the record to FlexScarti.
                            If initialAmount = 0 And exemptAmount = 0 Then
                                excluded = True
                                documentAmount = initialAmount
                            End If
                            ' ownVatFlag becomes entry 8578 when the record's VAT number equals
                            ' the contributor's own number. Blank numbers never match, because an
                            ' empty VAT number is ruled out first.
                            If Trim(vatNumber) = Trim(CType(txtPartitaIVAContrib, TextBox).Text) And Trim(vatNumber) <> "" Then ownVatFlag = StringTable.GetString2(8578)
                            ' With chkSoggResidentiIT checked, records whose residence is entry
                            ' 8586 or blank are excluded.
                            If chkSoggResidentiIT.CheckState = CheckState.Checked Then
                                If residenceCountry = StringTable.GetString2(8586) Or residenceCountry = "" Then excluded = True
                            End If
                            ' periodLabel joins entry 265356 with characters 7-10 of
                            ' AppState.DisplayFooterText. It is written only into the variation
                            ' rows.
                            periodLabel = StringTable.GetString2(265356) & Mid(AppState.DisplayFooterText, 7, 4)
                            blankField = Space(15)
                            ' Entry 8578 marks a row as selected and entry 1580 as not selected.
                            ' The counters further down rely on exactly this pair. noteFlag starts
                            ' unselected unless chkSelNote is checked.
                            selectedFlag = StringTable.GetString2(8578)
                            noteFlag = StringTable.GetString2(1580)
                            If chkSelNote.CheckState = CheckState.Checked Then noteFlag = StringTable.GetString2(8578)
                            ' A payment year that differs by value from txtAnnoRiferimento leaves
                            ' the row included but unselected, with both flags set to entry 1580.
                            If Val(paymentYearText) <> Val(CType(txtAnnoRiferimento, TextBox).Text) Then
                                selectedFlag = StringTable.GetString2(1580)
                                noteFlag = StringTable.GetString2(1580)
                            End If

                            ' An issue year below 2000 stops the whole run with a message. All
                            ' areas are closed and the function returns 0, keeping the rows
                            ' already added.
                            If Not excluded Then
                                If Val(Mid(issueDate, 7, 4)) < 2000 Then
                                    MsgBoxOverrides.MsgBox(StringTable.GetString2(386640) & issueDate & StringTable.GetString2(1866) & documentType & StringTable.GetString2(386692) & AmountFormatter.NormalizeTextSafe(documentKey) & StringTable.GetString2(386712), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                                    Apollo.ApolloAPI.sx_CloseAll()
                                    Exit Function
                                End If
                                ' For domestic or blank residence with chkPIVANoValid checked and
                                ' a subjectCode starting with entry 336, a nonzero result from
                                ' ControllaPIVACF unselects the row. The exception is a blank VAT
                                ' number together with a non-blank tax code.
                                If residenceCountry = StringTable.GetString2(8586) Or Trim(residenceCountry) = "" Then
                                    If chkPIVANoValid.CheckState = CheckState.Checked Then
                                        If Mid(subjectCode, 1, 1) = StringTable.GetString2(336) Then
                                            If AppHelpers.ControllaPIVACF(Trim(vatNumber), StringTable.GetString2(8586)) <> 0 Then
                                                If Not (Trim(vatNumber) = "" And Trim(taxCode) <> "") Then
                                                    selectedFlag = StringTable.GetString2(1580)
                                                    noteFlag = StringTable.GetString2(1580)
                                                End If
                                            End If
                                        End If
                                    End If
                                End If
                                ' Domestic records with no identifiers are always unselected. With
                                ' chkEmptyCodFiscale checked, a blank tax code alone is enough to
                                ' unselect them.
                                If residenceCountry = StringTable.GetString2(8586) Or Trim(residenceCountry) = "" Then
                                    If Trim(taxCode) = "" And Trim(vatNumber) = "" Then
                                        selectedFlag = StringTable.GetString2(1580)
                                        noteFlag = StringTable.GetString2(1580)
                                    End If
                                    If chkEmptyCodFiscale.CheckState = CheckState.Checked Then
                                        If Trim(taxCode) = "" Then
                                            selectedFlag = StringTable.GetString2(1580)
                                            noteFlag = StringTable.GetString2(1580)
                                        End If
                                    End If
                                End If
                                ' The tax code is dropped only after all checks above have run, so
                                ' those checks still see the original value.
                                If NoTaxCodeWithVatCheckBox.CheckState = CheckState.Checked Then
                                    If Trim(vatNumber) <> "" Then taxCode = ""
                                End If

                                ' Variations go to FlexVariazioni and are counted by noteFlag.
                                ' Non-variations go to FlexSource and are counted by selectedFlag.
                                If isVariation Then
                                    If noteFlag = StringTable.GetString2(1580) Then
                                        unselectedVariations = unselectedVariations + 1
                                    Else
                                        selectedVariations = selectedVariations + 1
                                    End If
                                    ' The row is passed as one string whose cells are joined by
                                    ' entry 11550. Index -1 appends it at the end. Unlike
                                    ' FlexSource rows, variation rows carry periodLabel and
                                    ' blankField, which shifts the later columns.
                                    FlexVariazioni.AddItem(noteFlag & StringTable.GetString2(11550) & AmountFormatter.NormalizeTextSafe(documentKey) & StringTable.GetString2(11550) &
                                        paymentDate & StringTable.GetString2(11550) & issueDate & StringTable.GetString2(11550) & accountCode & StringTable.GetString2(11550) &
                                        documentType & StringTable.GetString2(11550) & vatNumber & StringTable.GetString2(11550) & taxCode & StringTable.GetString2(11550) &
                                        formatter.Format(taxableAmount, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                        formatter.Format(taxAmountB, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                        formatter.Format(taxAmountA, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                        ownVatFlag & StringTable.GetString2(11550) & countryCode & StringTable.GetString2(11550) & accountFlag & StringTable.GetString2(11550) &
                                        formatter.Format(otherAmount, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                        formatter.Format(netTotal, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                        formatter.Format(exemptTotal, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                        periodLabel & StringTable.GetString2(11550) & blankField & StringTable.GetString2(11550) & StringTable.GetString2(11550) & StringTable.GetString2(11550) &
                                        noteText & StringTable.GetString2(11550) & registeredName & StringTable.GetString2(11550) & referenceDoc & StringTable.GetString2(11550) &
                                        countryField & StringTable.GetString2(11550) & StringTable.GetString2(11550) & StringTable.GetString2(11550) & StringTable.GetString2(11550) &
                                        StringTable.GetString2(11550) & StringTable.GetString2(11550) &
                                        reportTitle & StringTable.GetString2(386766) & subjectCode & StringTable.GetString2(386774), -1)
                                    ' Because of that shift, the flags and the mode go to columns
                                    ' 25 to 27 here, against 21 to 23 in FlexSource and
                                    ' FlexScarti.
                                    noteRow = FlexVariazioni.RowCount - 1
                                    FlexVariazioni.TextMatrix(noteRow, 25) = flagA
                                    FlexVariazioni.TextMatrix(noteRow, 26) = flagB
                                    FlexVariazioni.TextMatrix(noteRow, 27) = Str(mode)
                                    ' Columns 33 to the last are shaded grey on every variation
                                    ' row. Rows with a non-default, non-blank country are also
                                    ' tinted over columns 19 to 34.
                                    FlexVariazioni.CellBack(FlexVariazioni.RowCount - 1, 33, FlexVariazioni.RowCount - 1, FlexVariazioni.ColumnCount - 1) = Color.FromArgb(230, 230, 230)
                                    If countryField <> StringTable.GetString2(8586) And Trim(countryField) <> "" Then
                                        FlexVariazioni.CellBack(FlexVariazioni.RowCount - 1, 19, FlexVariazioni.RowCount - 1, 34) = Color.FromArgb(235, 255, 245)
                                    End If
                                Else
                                    ' Only selectedFlag decides the count for non-variation rows.
                                    ' noteFlag does not affect FlexSource at all.
                                    If selectedFlag = StringTable.GetString2(1580) Then
                                        unselectedCount = unselectedCount + 1
                                    Else
                                        selectedCount = selectedCount + 1
                                    End If
                                    ' The cell order matches the variation row except that
                                    ' periodLabel and blankField are missing. docKind is then
                                    ' written directly into column 29.
                                    FlexSource.AddItem(selectedFlag & StringTable.GetString2(11550) & AmountFormatter.NormalizeTextSafe(documentKey) & StringTable.GetString2(11550) &
                                        paymentDate & StringTable.GetString2(11550) & issueDate & StringTable.GetString2(11550) & accountCode & StringTable.GetString2(11550) &
                                        documentType & StringTable.GetString2(11550) & vatNumber & StringTable.GetString2(11550) & taxCode & StringTable.GetString2(11550) &
                                        formatter.Format(taxableAmount, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                        formatter.Format(taxAmountB, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                        formatter.Format(taxAmountA, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                        ownVatFlag & StringTable.GetString2(11550) & countryCode & StringTable.GetString2(11550) & accountFlag & StringTable.GetString2(11550) &
                                        formatter.Format(otherAmount, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                        formatter.Format(netTotal, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                        formatter.Format(exemptTotal, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                        noteText & StringTable.GetString2(11550) & registeredName & StringTable.GetString2(11550) & referenceDoc & StringTable.GetString2(11550) &
                                        countryField & StringTable.GetString2(11550) & StringTable.GetString2(11550) & StringTable.GetString2(11550) & StringTable.GetString2(11550) &
                                        StringTable.GetString2(11550) & StringTable.GetString2(11550) &
                                        reportTitle & StringTable.GetString2(11550) & subjectCode, -1)
                                    ' The row index is taken right after AddItem, which relies on
                                    ' the append that index -1 performs.
                                    rowIndex = FlexSource.RowCount - 1
                                    FlexSource.TextMatrix(rowIndex, 29) = docKind
                                    FlexSource.TextMatrix(rowIndex, 21) = flagA
                                    FlexSource.TextMatrix(rowIndex, 22) = flagB
                                    FlexSource.TextMatrix(rowIndex, 23) = Str(mode)
                                    ' Foreign or non-blank country rows are tinted over columns 18
                                    ' to 26, the same range used for FlexScarti rows.
                                    If countryField <> StringTable.GetString2(8586) And Trim(countryField) <> "" Then
                                        FlexSource.CellBack(FlexSource.RowCount - 1, 18, FlexSource.RowCount - 1, 26) = Color.FromArgb(235, 255, 245)
                                    End If
                                End If
                            Else
                                ' Both branches write the same row. Excluded records from this
                                ' sweep go to FlexScarti whether or not they are variations, and
                                ' each adds one to discardedCount.
                                If isVariation Then
                                    discardedCount = discardedCount + 1
                                    ' Discarded rows start with entry 48970 joined directly to the
                                    ' key, with no entry 11550 between them. They also carry the
                                    ' five address parts, which the included grids leave empty.
                                    FlexScarti.AddItem(StringTable.GetString2(48970) & AmountFormatter.NormalizeTextSafe(documentKey) & StringTable.GetString2(11550) &
                                        paymentDate & StringTable.GetString2(11550) & issueDate & StringTable.GetString2(11550) & accountCode & StringTable.GetString2(11550) &
                                        documentType & StringTable.GetString2(11550) & vatNumber & StringTable.GetString2(11550) & taxCode & StringTable.GetString2(11550) &
                                        formatter.Format(taxableAmount, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                        formatter.Format(taxAmountB, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                        formatter.Format(taxAmountA, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                        ownVatFlag & StringTable.GetString2(11550) & countryCode & StringTable.GetString2(11550) & accountFlag & StringTable.GetString2(11550) &
                                        formatter.Format(otherAmount, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                        formatter.Format(netTotal, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                        formatter.Format(exemptTotal, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                        noteText & StringTable.GetString2(11550) & registeredName & StringTable.GetString2(11550) & referenceDoc & StringTable.GetString2(11550) &
                                        countryField & StringTable.GetString2(11550) & addressPart2 & StringTable.GetString2(11550) & addressPart1 & StringTable.GetString2(11550) &
                                        addressPart3 & StringTable.GetString2(11550) & addressPart4 & StringTable.GetString2(11550) & addressPart5 & StringTable.GetString2(11550) &
                                        reportTitle & StringTable.GetString2(11550) & subjectCode, -1)
                                    rowIndex = FlexScarti.RowCount - 1
                                    FlexScarti.TextMatrix(rowIndex, 29) = docKind
                                    FlexScarti.TextMatrix(rowIndex, 21) = flagA
                                    FlexScarti.TextMatrix(rowIndex, 22) = flagB
                                    FlexScarti.TextMatrix(rowIndex, 23) = Str(mode)
                                    If countryField <> StringTable.GetString2(8586) And Trim(countryField) <> "" Then
                                        FlexScarti.CellBack(FlexScarti.RowCount - 1, 18, FlexScarti.RowCount - 1, 26) = Color.FromArgb(235, 255, 245)
                                    End If
                                Else
                                    ' This branch duplicates the variation branch above, so a
                                    ' change to the discard row must be made in both places.
                                    discardedCount = discardedCount + 1
                                    FlexScarti.AddItem(StringTable.GetString2(48970) & AmountFormatter.NormalizeTextSafe(documentKey) & StringTable.GetString2(11550) &
                                        paymentDate & StringTable.GetString2(11550) & issueDate & StringTable.GetString2(11550) & accountCode & StringTable.GetString2(11550) &
                                        documentType & StringTable.GetString2(11550) & vatNumber & StringTable.GetString2(11550) & taxCode & StringTable.GetString2(11550) &
                                        formatter.Format(taxableAmount, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                        formatter.Format(taxAmountB, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                        formatter.Format(taxAmountA, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                        ownVatFlag & StringTable.GetString2(11550) & countryCode & StringTable.GetString2(11550) & accountFlag & StringTable.GetString2(11550) &
                                        formatter.Format(otherAmount, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                        formatter.Format(netTotal, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                        formatter.Format(exemptTotal, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                        noteText & StringTable.GetString2(11550) & registeredName & StringTable.GetString2(11550) & referenceDoc & StringTable.GetString2(11550) &
                                        countryField & StringTable.GetString2(11550) & addressPart2 & StringTable.GetString2(11550) & addressPart1 & StringTable.GetString2(11550) &
                                        addressPart3 & StringTable.GetString2(11550) & addressPart4 & StringTable.GetString2(11550) & addressPart5 & StringTable.GetString2(11550) &
                                        reportTitle & StringTable.GetString2(11550) & subjectCode, -1)
                                    rowIndex = FlexScarti.RowCount - 1
                                    FlexScarti.TextMatrix(rowIndex, 29) = docKind
                                    FlexScarti.TextMatrix(rowIndex, 21) = flagA
                                    FlexScarti.TextMatrix(rowIndex, 22) = flagB
                                    FlexScarti.TextMatrix(rowIndex, 23) = Str(mode)
                                    If countryField <> StringTable.GetString2(8586) And Trim(countryField) <> "" Then
                                        FlexScarti.CellBack(FlexScarti.RowCount - 1, 18, FlexScarti.RowCount - 1, 26) = Color.FromArgb(235, 255, 245)
                                    End If
                                End If
                            End If
                        End If

                        ' Setting144 is selected again before the skip, because the lookups in the
                        ' body leave other areas current.
                        Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
                        Apollo.ApolloAPI.sx_Skip(1)
                        If Apollo.ApolloAPI.sx_Eof() Then Exit Do
                    Loop

                    ' The pass ends by closing Setting144. The next pass selects it again after
                    ' ApplyMode, so ApplyMode has to make that area available for each mode.
                    Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
                    Apollo.ApolloAPI.sx_Close()
                Next pass

                ' Every area is closed between sweeps. This is why the DTR block reopens the
                ' tertiary table and reruns both batches.
                Apollo.ApolloAPI.sx_CloseAll()
            End If

            ' The DTR sweep mirrors the DTE sweep. Its differences are the mode range, the sign
            ' marker, the doc-nature rules, the other-amount prefix, taxAmountD, the exclusion
            ' rules and the target grids.
            If OptionDTR.Checked Then
                BatchRunner.OpenReportTertiaryTable("", True)
                BatchRunner.RunOrderedPageBatch("", True)
                BatchRunner.RunAuxiliaryBatch("", True)

                ' The progress bar is reset to 1 with its own caption before the first DTR pass.
                ' Otherwise it would still show the last DTE percentage.
                labeltop.Text = StringTable.GetString2(386790)
                ProgressBar.Value = 1
                labelfondo.Text = Str(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
                Me.Refresh()

                ' baseMode 17 gives modes 17 to 20. Because 17 is below 21, the sign rule tests
                ' signMarker against entry 64.
                baseMode = 17
                progressCaption = StringTable.GetString2(386852)
                exemptCount = 0
                typeCCount = 0
                typeDCount = 0
                typeACount = 0
                ' accountFlag is set once for the whole sweep. The DTR block never reads line
                ' accounts, so every DTR row carries entry 58.
                accountFlag = StringTable.GetString2(58)
                ' reportTitle differs by sweep and is written into the last cell of every row,
                ' which lets rows from the two sweeps be told apart.
                reportTitle = StringTable.GetString2(59224)

                For pass = 0 To 3
                    mode = baseMode + pass
                    permission = 0
                    ModeRouter.ApplyMode(mode, permission, "")
                    If permission = 3 Then
                        Apollo.ApolloAPI.sx_CloseAll()
                        Exit Function
                    End If

                    Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
                    Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
                    Apollo.ApolloAPI.sx_GoTop()
                    recordCount = Apollo.ApolloAPI.sx_RecCount()
                    recordIndex = 0
                    Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)

                    Do While Not Apollo.ApolloAPI.sx_Eof()
                        recordIndex = recordIndex + 1

                        If recordIndex > 1 Or lastPercent <> percent Then
                            percent = Int(recordIndex / recordCount * 100)
                            If percent = 0 Then percent = 1
                            If percent > 100 Then percent = 100
                            If percent <> lastPercent Then
                                ProgressBar.Maximum = 100
                                ProgressBar.Value = percent
                                labeltop.Text = progressCaption
                                labelfondo.Text = Str(Int(ProgressBar.Value / ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
                                lastPercent = percent
                                Me.Refresh()
                            End If
                        End If

                        Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
                        issueDateRaw = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134866))
                        paymentDateRaw = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134882))
                        documentKey = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134854))
                        referenceDoc = Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(386136)))
                        If referenceDoc = "" Then referenceDoc = StringTable.GetString2(342)
                        issueDate = Mid(issueDateRaw, 1, 2) & StringTable.GetString2(666) & Mid(issueDateRaw, 3, 2) & StringTable.GetString2(666) & Mid(issueDateRaw, 5, 4)
                        paymentDate = Mid(paymentDateRaw, 1, 2) & StringTable.GetString2(666) & Mid(paymentDateRaw, 3, 2) & StringTable.GetString2(666) & Mid(paymentDateRaw, 5, 4)

                        ' Here the progressive year is not trimmed. Val ignores leading spaces, so
                        ' the fallback to the issue year works the same way.
                        progressiveYear = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(386158))
                        If Val(progressiveYear) < 2010 Then progressiveYear = Mid(issueDateRaw, 5, 4)
                        paymentYearText = Val(Mid(paymentDateRaw, 5, 4))

                        ' include starts as True before the seek. A missing document sets it to
                        ' False, so unlike the DTE sweep the record is skipped when the user
                        ' presses OK.
                        docKind = ""
                        include = True
                        Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
                        If Apollo.ApolloAPI.sx_Seek(documentKey) Then
                            docKind = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134916)).Trim
                            documentType = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(132866))
                            ' A doc nature equal to entry 386938 turns a blank docKind or one
                            ' equal to entry 360 into entry 46. A nature equal to entry 386964
                            ' with kind 360 excludes the record.
                            docNature = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135280))
                            If UCase(Trim(docNature)) = StringTable.GetString2(386938) Then
                                If docKind = "" Or docKind = StringTable.GetString2(360) Then docKind = StringTable.GetString2(46)
                            End If
                            If UCase(Trim(docNature)) = StringTable.GetString2(386964) And docKind = StringTable.GetString2(360) Then include = False

                            ' Nine detail fields are read into detailValues. detailFlags defaults
                            ' to entry 360 and becomes entry 106 for docKind entry 100 only when
                            ' neither search text from entries 318494 and 318524 appears.
                            For counter = 1 To 9
                                detailField = StringTable.GetString2(134940) & Trim(Str(counter))
                                detailValues(counter) = Apollo.ApolloAPI.sx_GetString(detailField)
                                detailFlags(counter) = StringTable.GetString2(360)
                                If docKind = StringTable.GetString2(100) Then
                                    detailText = detailValues(counter)
                                    posA = InStr(detailText, StringTable.GetString2(318494), CompareMethod.Binary)
                                    posB = InStr(detailText, StringTable.GetString2(318524), CompareMethod.Binary)
                                    If posA = 0 And posB = 0 Then detailFlags(counter) = StringTable.GetString2(106)
                                End If
                            Next counter
                        Else
                            ' include is set to False before the prompt, so OK skips this record,
                            ' while Cancel ends the run and returns 0.
                            include = False
                            If MsgBoxOverrides.MsgBox(StringTable.GetString2(386178) & AmountFormatter.NormalizeTextSafe(documentKey) & StringTable.GetString2(386212), MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                Apollo.ApolloAPI.sx_CloseAll()
                                Exit Function
                            End If
                        End If

                        ' Eventuali criteri di selezione
                        Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
                        ' These filters run after the nature rules, so a record whose kind was
                        ' turned into entry 46 is no longer subject to chkFTOrdinarie.
                        If CheckFAE.CheckState = CheckState.Unchecked And docKind = StringTable.GetString2(396) Then include = False
                        If CheckFAI.CheckState = CheckState.Unchecked And docKind = StringTable.GetString2(58) Then include = False
                        If CheckFARC.CheckState = CheckState.Unchecked And docKind = StringTable.GetString2(100) Then include = False
                        If chkFTOrdinarie.CheckState = CheckState.Unchecked And docKind = StringTable.GetString2(360) Then include = False

                        startDay = Val(Mid(startDateText, 1, 2))
                        startMonth = Val(Mid(startDateText, 4, 2))
                        startYear = Val(Mid(startDateText, 7, 4))

                        endDay = Val(Mid(endDateText, 1, 2))
                        endMonth = Val(Mid(endDateText, 4, 2))
                        endYear = Val(Mid(endDateText, 7, 4))

                        docDay = Val(Mid(paymentDateRaw, 1, 2))
                        docMonth = Val(Mid(paymentDateRaw, 3, 2))
                        docYear = Val(Mid(paymentDateRaw, 5, 4))

                        inRange = 0
                        DateChecks.IsDatePartsInRange(inRange, docYear, docMonth, docDay, startYear, startMonth, startDay, endYear, endMonth, endDay)
                        If inRange <> 1 Then include = False

                        If Mid(documentType, 1, 3) = StringTable.GetString2(251614) Then
                            isVariation = True
                        Else
                            isVariation = False
                        End If

                        exemptAmount = 0
                        taxableAmount = 0
                        taxAmountA = 0
                        taxAmountB = 0
                        taxAmount = 0
                        taxAmountC = 0
                        taxAmountD = 0
                        documentAmount = 0
                        otherAmount = 0
                        ownVatFlag = StringTable.GetString2(1580)

                        If include Then
                            Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)

                            noteText = UCase(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135022))).Trim

                            For charCode = 33 To 47
                                noteText = Replace(noteText, Chr(charCode), StringTable.GetString2(480), 1, -1, CompareMethod.Binary)
                            Next charCode

                            For charCode = 58 To 64
                                noteText = Replace(noteText, Chr(charCode), StringTable.GetString2(480), 1, -1, CompareMethod.Binary)
                            Next charCode

                            For charCode = 91 To 96
                                noteText = Replace(noteText, Chr(charCode), StringTable.GetString2(480), 1, -1, CompareMethod.Binary)
                            Next charCode

                            For charCode = 123 To 255
                                noteText = Replace(noteText, Chr(charCode), StringTable.GetString2(480), 1, -1, CompareMethod.Binary)
                            Next charCode

                            memoText = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135150))
                            accountCode = Mid(memoText, 1, 7)
                            documentAmount = CDec(CStr(Val(AmountFormatter.DecodeAmountText(Mid(memoText, 8, 9)))))
                            memoFlag = Mid(memoText, 17, 1)

                            memoText2 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135150))
                            signMarker = Mid(memoText2 & Space(17), 17, 1)

                            For idx = 1 To 9
                                Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
                                columnField = StringTable.GetString2(135162) & Trim(Str(idx))
                                lineCodes(idx) = Apollo.ApolloAPI.sx_GetString(columnField).Trim

                                valueField = StringTable.GetString2(134930) & Trim(Str(idx))
                                memoText = Apollo.ApolloAPI.sx_GetString(valueField)

                                lineAccounts(idx) = Mid(memoText, 1, 7)
                                lineAmounts(idx) = CStr(Val(AmountFormatter.DecodeAmountText(Mid(memoText, 8, 9))))
                                lineTypes(idx) = Mid(memoText, 17, 3)
                                lineFlagsA(idx) = Mid(memoText, 29, 1)
                                lineFlagsB(idx) = Mid(memoText, 30, 1)

                                ' Unlike the DTE sweep, only IsTaxableCode decides whether the tax
                                ' value is decoded, and codes starting with entry 46 are not
                                ' remapped through docTable.
                                If AppHelpers.IsTaxableCode(lineCodes(idx)) Then
                                    lineTaxes(idx) = Val(AmountFormatter.DecodeAmountText(Mid(memoText, 20, 9)))
                                Else
                                    lineTaxes(idx) = StringTable.GetString2(1580)
                                End If

                                sign = 1
                                If baseMode >= 21 Then
                                    If signMarker = StringTable.GetString2(46) Then
                                        If Not isVariation Then sign = -1
                                    Else
                                        sign = 1
                                    End If
                                Else
                                    If signMarker = StringTable.GetString2(64) Then
                                        If Not isVariation Then sign = -1
                                    Else
                                        sign = 1
                                    End If
                                End If

                                ' The first slot still applies the sign to documentAmount, but
                                ' this sweep never captures initialAmount. The zero-amount
                                ' exclusion is replaced here by the total test further down.
                                If idx = 1 Then documentAmount = documentAmount * sign

                                ' amountText is reset for every slot. A slot that sets no amount
                                ' therefore adds 0 to otherAmount, taxAmountC or taxAmountD.
                                amountText = 0
                                If Trim(lineCodes(idx)) <> "" Then
                                    If Mid(lineCodes(idx), 1, 1) = StringTable.GetString2(342) And Mid(lineCodes(idx) + Space(3), 1, 3) <> StringTable.GetString2(386244) Then
                                        codeText = Trim(Str(Val(Mid(Trim(lineCodes(idx)) & Space(6), 2, 5))))
                                        lineCodes(idx) = Trim(codeText)
                                    End If

                                    isTaxable = False
                                    ' The row matching rules are the same as in the DTE sweep.
                                    ' Here, however, the first matching row ends the scan even if
                                    ' it fails the inner tests, so only that row decides.
                                    For rowIdx = 1 To _dataRowCount
                                        If _dataRows(rowIdx, 1) = Trim(lineCodes(idx)) Or Val(Trim(lineCodes(idx))) > 0 And Val(_dataRows(rowIdx, 1)) = Val(Trim(lineCodes(idx))) Then
                                            If _dataRows(rowIdx, 2) = StringTable.GetString2(106) Or Val(Trim(lineCodes(idx))) > 0 Then
                                                codeText = Mid(lineCodes(idx) + Space(1), 1, 1)
                                                If codeText <> StringTable.GetString2(330) And codeText <> StringTable.GetString2(70) And codeText <> StringTable.GetString2(360) Then isTaxable = True
                                            End If
                                            ' The Exit For is placed outside the inner If, so a
                                            ' matching row whose column 2 is not entry 106 leaves
                                            ' the slot non-taxable for good.
                                            Exit For
                                        End If
                                    Next rowIdx

                                    If isTaxable Then
                                        taxableAmount = taxableAmount + CDbl(lineAmounts(idx)) * sign
                                    Else
                                        If Mid(lineCodes(idx) + Space(3), 1, 3) <> StringTable.GetString2(386244) Then
                                            amountText = CDbl(lineAmounts(idx)) * sign
                                            documentAmount = documentAmount * sign - amountText
                                        End If
                                    End If

                                    codeText = Mid(lineCodes(idx) + Space(1), 1, 1)
                                    If codeText = StringTable.GetString2(330) Or codeText = StringTable.GetString2(70) Or codeText = StringTable.GetString2(360) Then
                                        amountText = CDbl(lineAmounts(idx)) * sign
                                        taxAmount = taxAmount + amountText
                                        If codeText = StringTable.GetString2(330) Then
                                            taxAmountA = taxAmountA + amountText
                                        Else
                                            taxAmountB = taxAmountB + amountText
                                        End If
                                    End If
                                End If

                                If Mid(lineCodes(idx) + Space(3), 1, 3) = StringTable.GetString2(386244) Or Val(lineCodes(idx)) > 0 Or Mid(lineCodes(idx) + Space(6), 1, 6) = Space(6) Or Mid(lineCodes(idx) + Space(6), 1, 1) = StringTable.GetString2(46) Then
                                    If Mid(lineCodes(idx) + Space(3), 1, 3) = StringTable.GetString2(386244) Then
                                        exemptAmount = exemptAmount + CDbl(lineAmounts(idx)) * sign
                                    Else
                                        exemptAmount = exemptAmount + CDbl(lineTaxes(idx)) * sign
                                    End If
                                Else
                                    handled = 0
                                    ' This sweep recognizes other amounts by the three-character
                                    ' prefix in entry 386978, then falls back to the same docTable
                                    ' column 10 scan.
                                    If Mid(lineCodes(idx) + Space(6), 1, 3) = StringTable.GetString2(386978) Then
                                        otherAmount = otherAmount + amountText
                                        handled = 1
                                    Else
                                        For tableIndex = 1 To UBound(docTable, 1)
                                            If docTable(tableIndex, 1) = StringTable.GetString2(189192) Then Exit For
                                            If Mid(docTable(tableIndex, 1) & Space(6), 1, 6) = Mid(lineCodes(idx) + Space(6), 1, 6) Then
                                                If docTable(tableIndex, 10) = StringTable.GetString2(106) Then
                                                    otherAmount = otherAmount + amountText
                                                    Exit For
                                                End If
                                            End If
                                        Next tableIndex
                                    End If

                                    If Mid(lineCodes(idx) + Space(1), 1, 1) = StringTable.GetString2(360) Then
                                        taxAmountC = taxAmountC + amountText
                                        handled = 1
                                    End If
                                    If Mid(lineCodes(idx) + Space(1), 1, 1) = StringTable.GetString2(330) Then handled = 1
                                    ' Codes starting with entry 70 add to taxAmountD in this
                                    ' sweep. That makes the type D counter meaningful here, while
                                    ' in the DTE sweep taxAmountD stays 0.
                                    If Mid(lineCodes(idx) + Space(1), 1, 1) = StringTable.GetString2(70) Then
                                        taxAmountD = taxAmountD + amountText
                                        handled = 1
                                    End If
                                    ' The exempt prefix is compared in upper case here.
                                    ' Exempt-prefix codes already take the exempt branch above, so
                                    ' this test only affects codes that reach the else branch.
                                    If UCase(Mid(lineCodes(idx) + Space(1), 1, 3)) = StringTable.GetString2(386244) Then handled = 1

                                    If handled = 0 Then
                                        ' The prompt text differs from the DTE one, but the result
                                        ' is the same: Cancel closes every area and returns -1,
                                        ' while OK continues.
                                        If MsgBoxOverrides.MsgBox(StringTable.GetString2(386254) + lineCodes(idx) + StringTable.GetString2(386988) + AmountFormatter.NormalizeTextSafe(documentKey), MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical Or MsgBoxStyle.Question, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                                            Apollo.ApolloAPI.sx_CloseAll()
                                            RunExport = -1
                                            Exit Function
                                        End If
                                    End If
                                End If
                            Next idx

                            status = StringTable.GetString2(1580)
                            countryField = ""
                            registeredName = ""
                            addressPart1 = ""
                            addressPart2 = ""
                            addressPart3 = ""
                            addressPart4 = ""
                            addressPart5 = ""
                            residenceCountry = StringTable.GetString2(8586)
                            subjectCode = ""
                            countryCode = ""
                            flagA = ""
                            flagB = ""

                            ' The seek result is checked through sx_Found instead of the return
                            ' value. The outcome matches the DTE lookup.
                            Apollo.ApolloAPI.sx_Select(BatchRunner.RegistryArea)
                            Apollo.ApolloAPI.sx_Seek(accountCode)
                            If Not Apollo.ApolloAPI.sx_Found() Then
                                If MsgBoxOverrides.MsgBox(StringTable.GetString2(386404) & accountCode, MsgBoxStyle.OkCancel, "") = MsgBoxResult.Cancel Then
                                    Apollo.ApolloAPI.sx_CloseAll()
                                    RunExport = -1
                                    Exit Function
                                End If
                                Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
                                Apollo.ApolloAPI.sx_Seek(accountCode)
                                companyName = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(44606))
                                vatNumber = Space(11)
                                taxCode = Space(16)
                            Else
                                companyName = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31548))
                                ' The VAT number is read untrimmed here. Every later test trims
                                ' it, but the padded value is what goes into the grid cell.
                                vatNumber = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31592))
                                taxCode = Trim(UCase(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31600))))
                                entityKind = UCase(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(94174))).Trim
                                residenceCountry = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31582)).Trim
                                If residenceCountry = "" Then residenceCountry = StringTable.GetString2(8586)
                                ' Only three entity kinds receive prefix 330 in this sweep. The
                                ' kind in entry 46104, which DTE also accepts, falls through to
                                ' prefix 336.
                                If entityKind = StringTable.GetString2(16796) Or entityKind = StringTable.GetString2(44972) Or entityKind = StringTable.GetString2(16802) Then
                                    subjectCode = StringTable.GetString2(330) & entityKind
                                    If residenceCountry = StringTable.GetString2(8586) And Len(taxCode) < 15 Then subjectCode = StringTable.GetString2(336) & entityKind
                                Else
                                    subjectCode = StringTable.GetString2(336) & entityKind
                                End If
                                flagA = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(386578))
                                flagB = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(386596))
                                If flagA <> StringTable.GetString2(106) Then flagA = ""
                                If flagB <> StringTable.GetString2(106) Then flagB = ""
                                countryField = residenceCountry
                                registeredName = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31548)).Trim
                                addressPart1 = Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31608))).Trim
                                addressPart2 = Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31624))).Trim
                                addressPart3 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(132088)).Trim
                                addressPart4 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(132102)).Trim
                                addressPart5 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(299542)).Trim
                                countryCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(386616)).Trim
                                companyName = StripInvalidChars(companyName)
                                taxCode = StripInvalidChars(taxCode)
                                vatNumber = StripInvalidChars(vatNumber)
                                countryField = StripInvalidChars(countryField)
                                registeredName = StripInvalidChars(registeredName)
                                addressPart1 = StripInvalidChars(addressPart1)
                                addressPart3 = StripInvalidChars(addressPart3)
                                addressPart4 = StripInvalidChars(addressPart4)
                                addressPart5 = StripInvalidChars(addressPart5)
                                residenceCountry = StripInvalidChars(residenceCountry)
                                originalCountryCode = countryCode
                                If countryCode = StringTable.GetString2(36966) Then
                                    countryCode = ""
                                Else
                                    lookupIndex = FindRowIndex(countryCode)
                                    If lookupIndex > 0 Then
                                        If UCase(LookupTable(lookupIndex, 3)) = StringTable.GetString2(106) Then
                                            countryCode = StringTable.GetString2(313896) & countryCode
                                        Else
                                            countryCode = StringTable.GetString2(480) & countryCode
                                        End If
                                    End If
                                End If
                                ' ownVatFlag and the residence exclusion are evaluated only when
                                ' the account exists in the registry area. Records taken from the
                                ' fallback path keep entry 1580.
                                If Trim(vatNumber) = Trim(CType(txtPartitaIVAContrib, TextBox).Text) And Trim(vatNumber) <> "" Then ownVatFlag = StringTable.GetString2(8578)
                                If chkSoggResidentiIT.CheckState = CheckState.Checked Then
                                    If residenceCountry = StringTable.GetString2(8586) Or residenceCountry = "" Then excluded = True
                                End If
                            End If

                            ' excluded is reset here. Every exclusion that counts for this sweep
                            ' is decided from this point on, and the type counters below therefore
                            ' never skip a record.
                            excluded = False
                            If exemptAmount > 0 Then
                                If Not excluded Then exemptCount = exemptCount + 1
                            Else
                                If taxAmountC > 0 Then
                                    If Not excluded Then typeCCount = typeCCount + 1
                                End If
                                If taxAmountD > 0 Then
                                    If Not excluded Then typeDCount = typeDCount + 1
                                End If
                                If taxAmountA > 0 Then
                                    If Not excluded Then typeACount = typeACount + 1
                                End If
                            End If
                            netTotal = documentAmount + taxAmount
                            exemptTotal = exemptAmount
                            periodLabel = StringTable.GetString2(265356) & Mid(AppState.DisplayFooterText, 7, 4)
                            blankField = Space(15)
                            ' totalAmount adds the taxable, other and both tax buckets. A total of
                            ' 0 or below excludes the record; for example, a negated non-variation
                            ' with only taxable lines gives a negative total.
                            totalAmount = taxableAmount + otherAmount + taxAmountB + taxAmountA
                            If Not (totalAmount > 0) Then excluded = True
                            selectedFlag = StringTable.GetString2(8578)
                            noteFlag = StringTable.GetString2(1580)
                            If chkSelNote.CheckState = CheckState.Checked Then noteFlag = StringTable.GetString2(8578)
                            ' Variations are re-included regardless of their total. Only the
                            ' residence rule that follows can still exclude them.
                            If isVariation Then excluded = False
                            ' A domestic variation with a blank VAT number is marked unselected
                            ' through noteFlag alone. selectedFlag is not used for variation rows.
                            If residenceCountry = StringTable.GetString2(8586) Or Trim(residenceCountry) = "" Then
                                If Trim(vatNumber) = "" And isVariation Then noteFlag = StringTable.GetString2(1580)
                            End If
                            ' This residence exclusion runs after the variation override, so with
                            ' chkSoggResidentiIT checked even domestic variations are excluded.
                            If chkSoggResidentiIT.CheckState = CheckState.Checked Then
                                If residenceCountry = StringTable.GetString2(8586) Or residenceCountry = "" Then excluded = True
                            End If

                            If Not excluded Then
                                If Val(Mid(issueDate, 7, 4)) < 2000 Then
                                    MsgBoxOverrides.MsgBox(StringTable.GetString2(386640) & issueDate & StringTable.GetString2(1866) & documentType & StringTable.GetString2(386692) & AmountFormatter.NormalizeTextSafe(documentKey) & StringTable.GetString2(386712), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                                    Apollo.ApolloAPI.sx_CloseAll()
                                    Exit Function
                                End If
                                ' The DTR validity check unselects when ControllaPIVACF returns
                                ' nonzero or when the VAT number is blank. It makes no exception
                                ' for rows that have a tax code, unlike the DTE rule.
                                If chkPIVANoValid.CheckState = CheckState.Checked Then
                                    If Mid(subjectCode, 1, 1) = StringTable.GetString2(336) Then
                                        If residenceCountry = StringTable.GetString2(8586) Or Trim(residenceCountry) = "" Then
                                            If AppHelpers.ControllaPIVACF(Trim(vatNumber), StringTable.GetString2(8586)) <> 0 Or Trim(vatNumber) = "" Then
                                                selectedFlag = StringTable.GetString2(1580)
                                                noteFlag = StringTable.GetString2(1580)
                                            End If
                                        End If
                                    End If
                                End If
                                ' Here chkEmptyCodFiscale unselects domestic rows only when both
                                ' identifiers are blank, which the unconditional check below also
                                ' covers.
                                If chkEmptyCodFiscale.CheckState = CheckState.Checked Then
                                    If residenceCountry = StringTable.GetString2(8586) Or Trim(residenceCountry) = "" Then
                                        If Trim(taxCode) = "" And Trim(vatNumber) = "" Then
                                            selectedFlag = StringTable.GetString2(1580)
                                            noteFlag = StringTable.GetString2(1580)
                                        End If
                                    End If
                                End If
                                ' The year mismatch rule is the same as in the DTE sweep and
                                ' applies to both flags.
                                If Val(paymentYearText) <> Val(CType(txtAnnoRiferimento, TextBox).Text) Then
                                    selectedFlag = StringTable.GetString2(1580)
                                    noteFlag = StringTable.GetString2(1580)
                                End If
                                ' Domestic rows with no identifiers are unselected whatever the
                                ' check boxes say.
                                If residenceCountry = StringTable.GetString2(8586) Or Trim(residenceCountry) = "" Then
                                    If Trim(taxCode) = "" And Trim(vatNumber) = "" Then
                                        selectedFlag = StringTable.GetString2(1580)
                                        noteFlag = StringTable.GetString2(1580)
                                    End If
                                End If
                                ' The tax code is dropped last, after all the identifier checks,
                                ' exactly as in the DTE sweep.
                                If NoTaxCodeWithVatCheckBox.CheckState = CheckState.Checked Then
                                    If Trim(vatNumber) <> "" Then taxCode = ""
                                End If

                                ' DTR variations go to Flex_NV_Passive and non-variations to
                                ' FlexPassive, and they share the selected and unselected counters
                                ' with the DTE sweep.
                                If isVariation Then
                                    If noteFlag = StringTable.GetString2(1580) Then
                                        unselectedVariations = unselectedVariations + 1
                                    Else
                                        selectedVariations = selectedVariations + 1
                                    End If
                                    ' The row layout matches FlexVariazioni, including periodLabel
                                    ' and blankField. docKind is also written into column 29
                                    ' below.
                                    Flex_NV_Passive.AddItem(noteFlag & StringTable.GetString2(11550) & AmountFormatter.NormalizeTextSafe(documentKey) & StringTable.GetString2(11550) &
                                        paymentDate & StringTable.GetString2(11550) & issueDate & StringTable.GetString2(11550) & accountCode & StringTable.GetString2(11550) &
                                        documentType & StringTable.GetString2(11550) & vatNumber & StringTable.GetString2(11550) & taxCode & StringTable.GetString2(11550) &
                                        formatter.Format(taxableAmount, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                        formatter.Format(taxAmountB, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                        formatter.Format(taxAmountA, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                        ownVatFlag & StringTable.GetString2(11550) & countryCode & StringTable.GetString2(11550) & accountFlag & StringTable.GetString2(11550) &
                                        formatter.Format(otherAmount, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                        formatter.Format(netTotal, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                        formatter.Format(exemptTotal, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                        periodLabel & StringTable.GetString2(11550) & blankField & StringTable.GetString2(11550) & StringTable.GetString2(11550) & StringTable.GetString2(11550) &
                                        noteText & StringTable.GetString2(11550) & registeredName & StringTable.GetString2(11550) & referenceDoc & StringTable.GetString2(11550) &
                                        countryField & StringTable.GetString2(11550) & StringTable.GetString2(11550) & StringTable.GetString2(11550) & StringTable.GetString2(11550) &
                                        StringTable.GetString2(11550) & StringTable.GetString2(11550) &
                                        reportTitle & StringTable.GetString2(386766) & subjectCode & StringTable.GetString2(386774), -1)
                                    ' The flags and the mode go to columns 25 to 27, following the
                                    ' shifted layout of variation rows.
                                    noteRow = Flex_NV_Passive.RowCount - 1
                                    Flex_NV_Passive.TextMatrix(noteRow, 25) = flagA
                                    Flex_NV_Passive.TextMatrix(noteRow, 26) = flagB
                                    Flex_NV_Passive.TextMatrix(noteRow, 27) = Str(mode)
                                    Flex_NV_Passive.TextMatrix(noteRow, 29) = docKind
                                    ' Grey shading starts at column 33. The country tint covers
                                    ' columns 19 to 33, one column fewer than in FlexVariazioni.
                                    Flex_NV_Passive.CellBack(noteRow, 33, noteRow, Flex_NV_Passive.ColumnCount - 1) = Color.FromArgb(230, 230, 230)
                                    If countryField <> StringTable.GetString2(8586) And Trim(countryField) <> "" Then
                                        Flex_NV_Passive.CellBack(Flex_NV_Passive.RowCount - 1, 19, Flex_NV_Passive.RowCount - 1, 33) = Color.FromArgb(235, 255, 245)
                                    End If
                                Else
                                    ' The count follows selectedFlag, as it does for FlexSource.
                                    If selectedFlag = StringTable.GetString2(1580) Then
                                        unselectedCount = unselectedCount + 1
                                    Else
                                        selectedCount = selectedCount + 1
                                    End If
                                    ' FlexPassive rows use the FlexSource layout. As a result, the
                                    ' flags, mode and docKind sit at columns 21, 22, 23 and 29.
                                    FlexPassive.AddItem(selectedFlag & StringTable.GetString2(11550) & AmountFormatter.NormalizeTextSafe(documentKey) & StringTable.GetString2(11550) &
                                        paymentDate & StringTable.GetString2(11550) & issueDate & StringTable.GetString2(11550) & accountCode & StringTable.GetString2(11550) &
                                        documentType & StringTable.GetString2(11550) & vatNumber & StringTable.GetString2(11550) & taxCode & StringTable.GetString2(11550) &
                                        formatter.Format(taxableAmount, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                        formatter.Format(taxAmountB, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                        formatter.Format(taxAmountA, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                        ownVatFlag & StringTable.GetString2(11550) & countryCode & StringTable.GetString2(11550) & accountFlag & StringTable.GetString2(11550) &
                                        formatter.Format(otherAmount, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                        formatter.Format(netTotal, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                        formatter.Format(exemptTotal, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                        noteText & StringTable.GetString2(11550) & registeredName & StringTable.GetString2(11550) & referenceDoc & StringTable.GetString2(11550) &
                                        countryField & StringTable.GetString2(11550) & StringTable.GetString2(11550) & StringTable.GetString2(11550) & StringTable.GetString2(11550) &
                                        StringTable.GetString2(11550) & StringTable.GetString2(11550) &
                                        reportTitle & StringTable.GetString2(11550) & subjectCode, -1)
                                    ' The row just appended is addressed as RowCount - 1, as with
                                    ' every other grid.
                                    rowIndex = FlexPassive.RowCount - 1
                                    FlexPassive.TextMatrix(rowIndex, 29) = docKind
                                    FlexPassive.TextMatrix(rowIndex, 21) = flagA
                                    FlexPassive.TextMatrix(rowIndex, 22) = flagB
                                    FlexPassive.TextMatrix(rowIndex, 23) = Str(mode)
                                    If countryField <> StringTable.GetString2(8586) And Trim(countryField) <> "" Then
                                        FlexPassive.CellBack(FlexPassive.RowCount - 1, 18, FlexPassive.RowCount - 1, 26) = Color.FromArgb(235, 255, 245)
                                    End If
                                End If
                            Else
                                ' Only excluded non-variations are listed in FlexScarti. An
                                ' excluded DTR variation, which can only come from the residence
                                ' rule, is added to no grid and no counter.
                                If Not isVariation Then
                                    discardedCount = discardedCount + 1
                                    FlexScarti.AddItem(StringTable.GetString2(48970) & AmountFormatter.NormalizeTextSafe(documentKey) & StringTable.GetString2(11550) &
                                        paymentDate & StringTable.GetString2(11550) & issueDate & StringTable.GetString2(11550) & accountCode & StringTable.GetString2(11550) &
                                        documentType & StringTable.GetString2(11550) & vatNumber & StringTable.GetString2(11550) & taxCode & StringTable.GetString2(11550) &
                                        formatter.Format(taxableAmount, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                        formatter.Format(taxAmountB, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                        formatter.Format(taxAmountA, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                        ownVatFlag & StringTable.GetString2(11550) & countryCode & StringTable.GetString2(11550) & accountFlag & StringTable.GetString2(11550) &
                                        formatter.Format(otherAmount, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                        formatter.Format(netTotal, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                        formatter.Format(exemptTotal, StringTable.GetString2(60400)) & StringTable.GetString2(11550) &
                                        noteText & StringTable.GetString2(11550) & registeredName & StringTable.GetString2(11550) & referenceDoc & StringTable.GetString2(11550) &
                                        countryField & StringTable.GetString2(11550) & addressPart2 & StringTable.GetString2(11550) & addressPart1 & StringTable.GetString2(11550) &
                                        addressPart3 & StringTable.GetString2(11550) & addressPart4 & StringTable.GetString2(11550) & addressPart5 & StringTable.GetString2(11550) &
                                        reportTitle & StringTable.GetString2(11550) & subjectCode, -1)
                                    noteRow = FlexScarti.RowCount - 1
                                    FlexScarti.TextMatrix(noteRow, 29) = docKind
                                    FlexScarti.TextMatrix(noteRow, 21) = flagA
                                    FlexScarti.TextMatrix(noteRow, 22) = flagB
                                    FlexScarti.TextMatrix(noteRow, 23) = Str(mode)
                                    If countryField <> StringTable.GetString2(8586) And Trim(countryField) <> "" Then
                                        FlexScarti.CellBack(FlexScarti.RowCount - 1, 18, FlexScarti.RowCount - 1, 26) = Color.FromArgb(235, 255, 245)
                                    End If
                                    ' Columns 0 to 10 of DTR discard rows are drawn in a distinct
                                    ' foreground color. This sets them apart from DTE discards in
                                    ' the shared FlexScarti grid.
                                    FlexScarti.CellFore(FlexScarti.RowCount - 1, 0, FlexScarti.RowCount - 1, 10) = Color.FromArgb(125, 7, 156)
                                End If
                            End If
                        End If

                        ' Setting144 is selected again before moving on, because the registry and
                        ' document lookups above change the current area.
                        Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
                        Apollo.ApolloAPI.sx_Skip(1)
                        If Apollo.ApolloAPI.sx_Eof() Then Exit Do
                    Loop

                    Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
                    Apollo.ApolloAPI.sx_Close()
                Next pass

                ' Every area is closed after the DTR sweep. Nothing opened by either sweep stays
                ' open once the grids are filled.
                Apollo.ApolloAPI.sx_CloseAll()
            End If

            ' Sorting runs even for grids left empty because their option was not checked. The
            ' cursor and selection are set to the top-left cell first.
            With FlexSource
                .RowSel = 0
                .Row = 0
                .ColSel = 0
                .Col = 0
                ' FlexSource and FlexPassive are passed a one-element array holding 0 for an
                ' ascending sort.
                .Sort_Manuale(New Integer(0) {}, ListSortDirection.Ascending, 0)
            End With

            With FlexPassive
                .ColSel = 0
                .Col = 0
                .RowSel = 0
                .Row = 0
                .Sort_Manuale(New Integer(0) {}, ListSortDirection.Ascending, 0)
            End With

            ' The variation grids and FlexScarti are passed the columns 2 and 1, in that order,
            ' for an ascending sort.
            With FlexVariazioni
                .ColSel = 2
                .Col = 1
                .RowSel = 0
                .Row = 0
                .Sort_Manuale(New Integer() {2, 1}, ListSortDirection.Ascending, 0)
            End With

            With Flex_NV_Passive
                .ColSel = 2
                .Col = 1
                .RowSel = 0
                .Row = 0
                .Sort_Manuale(New Integer() {2, 1}, ListSortDirection.Ascending, 0)
            End With

            With FlexScarti
                .ColSel = 2
                .Col = 1
                .RowSel = 0
                .Row = 0
                .Sort_Manuale(New Integer() {2, 1}, ListSortDirection.Ascending, 0)
            End With

            FrameRiepilogoRicerca.Visible = True
            ' Each label sums the non-variation and variation counts of both sweeps. Discarded
            ' rows have their own label. All three use format entry 87058.
            lblSelezionati.Text = StringTable.GetString2(196468) & formatter.Format(selectedCount + selectedVariations, StringTable.GetString2(387058))
            lblNonSelezionati.Text = StringTable.GetString2(387072) & formatter.Format(unselectedCount + unselectedVariations, StringTable.GetString2(387058))
            lblScartati.Text = StringTable.GetString2(387110) & formatter.Format(discardedCount, StringTable.GetString2(387058))
            ' The progress frame is hidden and the tabs are shown only on this normal path. Every
            ' early exit skips these lines.
            FrameBarra.Visible = False
            SSTab1.Visible = True

            ' Tab 4 starts hidden and is shown again when either option is checked. With neither
            ' option checked, every handled tab ends up hidden.
            SSTab1.TabPages(4).Visible = False

            ' Tabs 0 and 1, which belong to the DTE sweep, follow OptionDTE.
            If OptionDTE.Checked = False Then
                SSTab1.TabPages(0).Visible = False
                SSTab1.TabPages(1).Visible = False
            Else
                SSTab1.TabPages(0).Visible = True
                SSTab1.TabPages(1).Visible = True
                SSTab1.TabPages(4).Visible = True
            End If

            ' Tabs 2 and 3, which belong to the DTR sweep, follow OptionDTR. When both options are
            ' checked, all five handled tabs are visible.
            If OptionDTR.Checked = False Then
                SSTab1.TabPages(2).Visible = False
                SSTab1.TabPages(3).Visible = False
            Else
                SSTab1.TabPages(2).Visible = True
                SSTab1.TabPages(3).Visible = True
                SSTab1.TabPages(4).Visible = True
            End If
        End Function

    End Class
End Namespace
