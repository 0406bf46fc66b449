' Builds tax-code summary totals for a date range by scanning a series of record areas, each
' opened through ModeRouter.ApplyMode, and reading up to nine line slots from every record. Every
' distinct tax code gets a slot index in taxCodes the first time it is seen, and the parallel
' module arrays collect taxable and tax amounts under that index. Registers 17 to 20 feed the
' register, account-type and period totals, and register 16 feeds the base totals with reversed
' signs. Summary passes then add up the numeric codes and the other codes. When period rows exist,
' the register 16 amount is spread across the numeric codes in proportion to their period gross.
' The module arrays are shared state that each call resets, so a later call replaces an earlier
' call's totals.
Imports AmountTools
Imports Calculations
Imports Data
Imports Formatting
Imports ModeRouting
Imports NumberFormatting
Imports ProgressDialogs
Imports Resources2

Namespace StockReports
Module StockReportBuilder
	''' <summary>
	''' One entry per distinct tax code, filled in order of first appearance from index 1. Space(3)
	''' marks a free slot, and every later pass treats the first free slot as the end of the list.
	''' </summary>
	Private taxCodes(100) As String
	''' <summary>
	''' Column 1 holds taxable and column 2 holds tax for flagged rows of registers 17 to 20 up to
	''' the end month. Column 3 holds register 16 taxable for codes whose Val is zero.
	''' </summary>
	Private periodTotals(100,3) As Object
	''' <summary>
	''' In-range totals from registers 17 to 20: column 1 taxable, column 2 tax. For codes whose Val
	''' is zero, column 2 can be replaced by raw row text instead of a number.
	''' </summary>
	Private registerTotals(100,2) As Object
	''' <summary>
	''' Same layout as registerTotals, but fed only by register 16, whose amounts carry the opposite
	''' sign.
	''' </summary>
	Private baseTotals(100,2) As Object
	''' <summary>
	''' Per-code totals for records whose account type starts with the GetString2(396) character.
	''' Columns 1 and 2 accumulate, and column 4 only ever receives raw row text.
	''' </summary>
	Private secondTypeTotals(100,4) As Object
	''' <summary>
	''' Same as secondTypeTotals, for account types starting with the GetString2(58) character.
	''' </summary>
	Private firstTypeTotals(100,4) As Object
	''' <summary>
	''' The date texts are read by position: characters 1-2 are the day, 4-5 the month and 7-10 the
	''' year. A firstRegisterNumber of 0 scans registers 16 through 24; any other value scans only
	''' that register. The results array must accept indices up to (100,4).
	''' </summary>
	Public Sub BuildStockReport(ByVal title As String, ByRef periodTotal As Decimal, ByVal invoiceMode As Boolean, ByVal fromDateText As String, ByVal toDateText As String, ByVal firstRegisterNumber As Integer, ByRef hasPeriodData As Boolean, ByRef results(,) As Object, Optional ByVal showProgress As Boolean = True)
		Dim taxTotal, taxableTotal, baseTaxableTotal, baseTaxTotal As Decimal
		Dim allocatedText As String
		Dim allocatedTotalText, periodTotalText, allocatedTaxText, allocatedNetText, periodTaxText, periodTaxableText, shareText As String
		Dim allocatedGross, lineTotal As Decimal
		Dim taxText, netText As String
		Dim share, taxPart, netPart, numericTaxable, numericTotal, allocatedSum, allocatedTaxSum, allocatedNetSum, periodSum, periodTaxSum, periodTaxableSum As Decimal
		Dim otherBaseText, otherRegisterText, noteText, baseAmountText, registerAmountText, baseGrandText, registerGrandText, baseTaxTotalText, baseTaxableTotalText, registerTaxTotalText, registerTaxableTotalText, fieldB, fieldA, baseSumText, baseTaxText, baseTaxableText, lineSumText, lineTaxText, lineTaxableText, codeText, printLine As String
		Dim endReached, lineCount, pageNumber, register, offset As Integer
		Dim otherBaseSum, otherRegisterSum, baseGrandSum, baseTaxSum, baseTaxableSum, registerGrandSum, registerTaxSum, registerTaxableSum, taxAmount, taxableAmount As Decimal
		Dim codeIndex As Integer
		Dim codeField, rowData, rowField As String
		Dim inRange As Integer
		Dim monthText, accountCode, recordDate, recordNumber, accountType As String
		Dim searchMode As String
		Dim lastOffset As Integer
		Dim checkMode, padding As String
		Dim firstRegister As Integer
		Dim toDate, fromDate As String
		Dim status As Integer
		Dim extraTotal As Decimal
		Dim hasPeriodRows, slot, hasFirstType, hasSecondType As Integer
		Dim headerLine2, headerLine1, heading, extraField, periodField, registerField, taxCode As String
		Dim progress As New ProgressForm
		' Reads header values from the first record of the area opened here and closes it before
		' the next area is opened.
		BatchRunner.RunUnorderedBatch("", True)
		Apollo.ApolloAPI.sx_Go(1)
		registerField = Trim(Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(425342)))
		periodField = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(104080))
		extraField = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(453462))
		Apollo.ApolloAPI.sx_Close()
		heading = Space(12) & StringTable.GetString2(1201518) & periodField
		BatchRunner.ProcessFifthQueue("", True)
		Apollo.ApolloAPI.sx_GoTop()
		headerLine1 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(389292))
		headerLine2 = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(389306))
		Apollo.ApolloAPI.sx_Close()
		hasSecondType = 0
		hasFirstType = 0
		' Clears all 100 slots, because the module arrays keep their values from the previous
		' call.
		slot = 1
		Do
			taxCodes(slot) = Space(3)
			periodTotals(slot, 1) = 0
			periodTotals(slot, 2) = 0
			periodTotals(slot, 3) = 0
			registerTotals(slot, 1) = 0
			registerTotals(slot, 2) = 0
			baseTotals(slot, 1) = 0
			baseTotals(slot, 2) = 0
			firstTypeTotals(slot, 1) = 0
			firstTypeTotals(slot, 2) = 0
			firstTypeTotals(slot, 3) = 0
			firstTypeTotals(slot, 4) = 0
			secondTypeTotals(slot, 1) = 0
			secondTypeTotals(slot, 2) = 0
			secondTypeTotals(slot, 3) = 0
			secondTypeTotals(slot, 4) = 0
			slot = slot + 1
		Loop while slot <= 100
		hasPeriodRows = 0
		extraTotal = 0
		status = 0
		fromDate = fromDateText
		toDate = toDateText
		firstRegister = firstRegisterNumber
		padding = Space(20)
		' The exact-date recheck for registers 21 to 24 runs only when checkMode equals
		' GetString2(106).
		checkMode = StringTable.GetString2(360)
		' With 0, offsets 0..8 give registers 16..24; otherwise lastOffset 0 limits the loop to
		' the given register.
		If firstRegister <> 0 Then
			lastOffset = 0
		Else
			firstRegister = 16
			lastOffset = 8
		End If
		searchMode = StringTable.GetString2(360)
		' In invoice mode the date-ordered registers are read from the top instead of being
		' positioned by a date seek.
		If invoiceMode=True Then
			searchMode = StringTable.GetString2(106)
		End If
		' The bar runs from 0 to 20, and the label shows the truncated percentage, so value 1
		' displays 5.
		If showProgress=True Then
			progress.labeltop.Text = StringTable.GetString2(1212244)
			progress.Text = StringTable.GetString2(1212314)
			progress.ProgressBar.Value() = 1
			progress.ProgressBar.Maximum = 20
			progress.labelfondo.Text = Str(Int(progress.ProgressBar.Value() / progress.ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
			progress.Show()
			progress.Refresh()
		End If
		' These two tables stay open for the whole register loop; the tertiary area is closed only
		' after the loop ends.
		BatchRunner.OpenReportTertiaryTable("", True)
		BatchRunner.OpenReportQuantityColumnTable("", True)
		For offset = 0 To lastOffset
			register = firstRegister + offset
			status = 0
			' A status of 3 aborts the run: every area is closed and the sub returns. The module
			' arrays have already been reset, but the ByRef outputs and results are left
			' untouched.
			ModeRouter.ApplyMode(register, status, "")
			If status = 3 Then
				Apollo.ApolloAPI.sx_CloseAll()
				If showProgress=True Then
					progress.Close()
				End If
				exit sub
			End If
			if showProgress=True Then
				' Registers advance the bar from 6 up to 14 for the ninth register, leaving 15 and
				' above for the summary stages.
				progress.ProgressBar.Value() = 6 + offset
				progress.labelfondo.Text = Str(Int(progress.ProgressBar.Value() / progress.ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
				progress.Show()
				progress.Refresh()
			End If
			' Registers 21 to 24 are ordered by month and positioned on the two-digit start month,
			' or at the top when that month is absent.
			If register > 20 And register < 25 Then
				Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(61350)))
				If Apollo.ApolloAPI.sx_Seek(Mid(fromDate, 4, 2)) = 0 Then
					Apollo.ApolloAPI.sx_GoTop()
				End If
			Else
				' The scan does not stop at toDate; every record from the start position to end of
				' file is read and filtered by the range check.
				Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(46454)))
				If searchMode = StringTable.GetString2(106) Then
					Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
					Apollo.ApolloAPI.sx_GoTop()
				Else
					Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
					' Tries progressively shorter keys: YYYYMMDD, then YYYYMM, then YYYY, and
					' falls back to the top. A zero return from sx_Seek moves on to the next,
					' shorter key.
					If Apollo.ApolloAPI.sx_Seek(Mid(fromDate, 7, 4) & Mid(fromDate, 4, 2) & Mid(fromDate, 1, 2)) = 0 Then
						Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
						If Apollo.ApolloAPI.sx_Seek(Mid(fromDate, 7, 4) & Mid(fromDate, 4, 2)) = 0 Then
							Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
							If Apollo.ApolloAPI.sx_Seek(Mid(fromDate, 7, 4)) = 0 Then
								Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
								Apollo.ApolloAPI.sx_GoTop()
							End If
						End If
					End If
				End If
			End If
			' One pass per record. It reads the record, decides inRange, looks up the account
			' type, then distributes up to nine line slots into the per-code arrays.
			Do
				Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
				If Apollo.ApolloAPI.sx_Eof() <> 0 Then
					Exit Do
				End If
				accountType = StringTable.GetString2(360)
				recordNumber = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134866))
				recordDate = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134882))
				accountCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134854))
				monthText = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(135036))
				' inRange stays 0 unless a DateChecks call sets it to 1. For registers 21 to 24
				' the month check can be narrowed by a second, exact date check.
				inRange = 0
				If register > 20 And register < 25 Then
					DateChecks.IsMonthInRange(monthText, fromDate, toDate, inRange)
					If inRange = 1 And checkMode = StringTable.GetString2(106) Then
						inRange = 0
						DateChecks.IsDateInRange(recordDate, fromDate, toDate, inRange)
					End If
				Else
					DateChecks.IsDateInRange(recordDate, fromDate, toDate, inRange)
				End If
				' Looks the account code up in another area. A missing account shows a message and
				' leaves accountType at its default, but the record's amounts are still processed.
				Apollo.ApolloAPI.sx_Select(BatchRunner.LastIndexThird)
				Apollo.ApolloAPI.sx_Seek(accountCode)
				If Not Apollo.ApolloAPI.sx_Found() Then
					QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(790112) & accountCode, vbExclamation, StringTable.GetString2(1720))
				Else
					accountType = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134916))
					' Only the first character of the account type is compared below.
					accountType = Mid(accountType, 1, 1)
				End If
				' The lookup switched areas, so the record area is selected again before its row
				' fields are read.
				Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
				slot = 1
				' Field names are built by appending the slot number to fixed prefixes, so slot 3
				' reads the row field and the code field ending in "3".
				Do
					rowField = StringTable.GetString2(134930) & Trim(Str(slot))
					rowData = Apollo.ApolloAPI.sx_GetString(rowField)
					codeField = StringTable.GetString2(135162) & Trim(Str(slot))
					' A blank code means the slot is unused, and its row is skipped.
					taxCode = Apollo.ApolloAPI.sx_GetString(codeField).Trim
					If taxCode <> "" Then
						' Linear search over indices 1 to 99. A matching code accumulates into its
						' slot; otherwise the first free slot is claimed for the code. Because
						' slots fill in order, reaching a free slot means the code has not been
						' seen before.
						codeIndex = 1
						Do
							taxableAmount = 0
							taxAmount = 0
							' Character 30 sets the sign: the GetString2(64) character keeps
							' amounts positive, and anything else negates them. Taxable comes from
							' characters 8-16 and tax from 20-28, and tax is read only when
							' IsTaxableCode accepts the code.
							If register > 16 And register < 21 And inRange = 1 Then
								If taxCode = taxCodes(codeIndex) Then
									If Mid(rowData, 30, 1) = StringTable.GetString2(64) Then
										taxableAmount = Val(AmountFormatter.DecodeAmountText(Mid(rowData, 8, 9)))
										taxAmount = 0
										If AppHelpers.IsTaxableCode(taxCode) Then
											taxAmount = Val(AmountFormatter.DecodeAmountText(Mid(rowData, 20, 9)))
										End If
									Else
										taxableAmount = -1 * Val(AmountFormatter.DecodeAmountText(Mid(rowData, 8, 9)))
										taxAmount = 0
										If AppHelpers.IsTaxableCode(taxCode) Then
											taxAmount = -1 * Val(AmountFormatter.DecodeAmountText(Mid(rowData, 20, 9)))
										End If
									End If
									If inRange = 1 Then
										registerTotals(codeIndex, 1) = registerTotals(codeIndex, 1) + taxableAmount
										If accountType = StringTable.GetString2(58) Then
											firstTypeTotals(codeIndex, 1) = firstTypeTotals(codeIndex, 1) + taxableAmount
											hasFirstType = 1
										End If
										If accountType = StringTable.GetString2(396) Then
											secondTypeTotals(codeIndex, 1) = secondTypeTotals(codeIndex, 1) + taxableAmount
											hasSecondType = 1
										End If
										' A code such as "20" has a nonzero Val and gets its tax
										' added. A code with no leading digits has a Val of 0 and
										' adds taxable only.
										If Val(taxCodes(codeIndex)) <> 0 Then
											registerTotals(codeIndex, 2) = registerTotals(codeIndex, 2) + taxAmount
											If accountType = StringTable.GetString2(58) Then
												firstTypeTotals(codeIndex, 2) = firstTypeTotals(codeIndex, 2) + taxAmount
											End If
											If accountType = StringTable.GetString2(396) Then
												secondTypeTotals(codeIndex, 2) = secondTypeTotals(codeIndex, 2) + taxAmount
											End If
										End If
									End If
									' Period totals take only rows flagged at character 29 whose
									' month is at most the end month. With an end month of "06",
									' months 1 to 6 count.
									If Mid(rowData, 29, 1) = StringTable.GetString2(106) Then
										If Val(monthText) <= Val(Mid(toDate, 4, 2)) Then
											hasPeriodRows = 1
											periodTotals(codeIndex, 1) = periodTotals(codeIndex, 1) + taxableAmount
											periodTotals(codeIndex, 2) = periodTotals(codeIndex, 2) + taxAmount
										End If
									End If
									' Leaving right after the code is placed keeps each row
									' counted in exactly one slot.
									Exit Do
								End If
								' A new code claims this free slot, so the next search for the
								' same code matches here.
								If taxCodes(codeIndex) = Space(3) Then
									taxCodes(codeIndex) = taxCode
									If Mid(rowData, 30, 1) = StringTable.GetString2(64) Then
										taxableAmount = Val(AmountFormatter.DecodeAmountText(Mid(rowData, 8, 9)))
										taxAmount = 0
										If AppHelpers.IsTaxableCode(taxCode) Then
											taxAmount = Val(AmountFormatter.DecodeAmountText(Mid(rowData, 20, 9)))
										End If
									Else
										taxableAmount = -1 * Val(AmountFormatter.DecodeAmountText(Mid(rowData, 8, 9)))
										taxAmount = 0
										If AppHelpers.IsTaxableCode(taxCode) Then
											taxAmount = -1 * Val(AmountFormatter.DecodeAmountText(Mid(rowData, 20, 9)))
										End If
									End If
									If inRange = 1 Then
										registerTotals(codeIndex, 1) = registerTotals(codeIndex, 1) + taxableAmount
										registerTotals(codeIndex, 2) = registerTotals(codeIndex, 2) + taxAmount
										If accountType = StringTable.GetString2(58) Then
											firstTypeTotals(codeIndex, 1) = firstTypeTotals(codeIndex, 1) + taxableAmount
											firstTypeTotals(codeIndex, 2) = firstTypeTotals(codeIndex, 2) + taxAmount
											hasFirstType = 1
										End If
										If accountType = StringTable.GetString2(396) Then
											secondTypeTotals(codeIndex, 1) = secondTypeTotals(codeIndex, 1) + taxableAmount
											secondTypeTotals(codeIndex, 2) = secondTypeTotals(codeIndex, 2) + taxAmount
											hasSecondType = 1
										End If
										' For non-numeric codes, the tax columns are overwritten
										' with the undecoded text of characters 20-28. The summary
										' pass later shows that text as a note.
										If Val(taxCodes(codeIndex)) = 0 Then
											registerTotals(codeIndex, 2) = Mid(rowData, 20, 9)
											baseTotals(codeIndex, 2) = Mid(rowData, 20, 9)
											If accountType = StringTable.GetString2(58) Then
												firstTypeTotals(codeIndex, 2) = Mid(rowData, 20, 9)
												firstTypeTotals(codeIndex, 4) = Mid(rowData, 20, 9)
											End If
											If accountType = StringTable.GetString2(396) Then
												secondTypeTotals(codeIndex, 4) = Mid(rowData, 20, 9)
												secondTypeTotals(codeIndex, 2) = Mid(rowData, 20, 9)
											End If
										End if
									End If
									If Mid(rowData, 29, 1) = StringTable.GetString2(106) Then
										If Val(monthText) <= Val(Mid(toDate, 4, 2)) Then
											hasPeriodRows = 1
											periodTotals(codeIndex, 1) = periodTotals(codeIndex, 1) + taxableAmount
											periodTotals(codeIndex, 2) = periodTotals(codeIndex, 2) + taxAmount
										End If
									End If
									Exit Do
								End If
							End If
							' Register 16 uses the inverse sign rule: the GetString2(64) flag
							' negates the amounts and any other flag keeps them positive.
							If register = 16 And inRange = 1 Then
								If taxCode = taxCodes(codeIndex) Then
									If Mid(rowData, 30, 1) = StringTable.GetString2(64) Then
										taxableAmount = -1 * Val(AmountFormatter.DecodeAmountText(Mid(rowData, 8, 9)))
										taxAmount = 0
										If AppHelpers.IsTaxableCode(taxCode) Then
											taxAmount = -1 * Val(AmountFormatter.DecodeAmountText(Mid(rowData, 20, 9)))
										End If
									Else
										taxableAmount = Val(AmountFormatter.DecodeAmountText(Mid(rowData, 8, 9)))
										taxAmount = 0
										If AppHelpers.IsTaxableCode(taxCode) Then
											taxAmount = Val(AmountFormatter.DecodeAmountText(Mid(rowData, 20, 9)))
										End If
									End If
									baseTotals(codeIndex, 1) = baseTotals(codeIndex, 1) + taxableAmount
									If Val(taxCodes(codeIndex)) <> 0 Then
										baseTotals(codeIndex, 2) = baseTotals(codeIndex, 2) + taxAmount
									End If
									' For non-numeric codes, register 16 taxable on flagged rows
									' up to the end month goes into column 3. That column later
									' becomes extraTotal, the amount to be spread.
									If Val(taxCodes(codeIndex)) = 0 Then
										If Mid(rowData, 29, 1) = StringTable.GetString2(106) Then
											If Val(monthText) <= Val(Mid(toDate, 4, 2)) Then
												periodTotals(codeIndex, 3) = periodTotals(codeIndex, 3) + taxableAmount
											End If
										End If
									End If
									Exit Do
								End If
								If taxCodes(codeIndex) = Space(3) Then
									taxCodes(codeIndex) = taxCode
									If Mid(rowData, 30, 1) = StringTable.GetString2(64) Then
										taxableAmount = -1 * Val(AmountFormatter.DecodeAmountText(Mid(rowData, 8, 9)))
										taxAmount = 0
										If AppHelpers.IsTaxableCode(taxCode) Then
											taxAmount = -1 * Val(AmountFormatter.DecodeAmountText(Mid(rowData, 20, 9)))
										End If
									Else
										taxableAmount = Val(AmountFormatter.DecodeAmountText(Mid(rowData, 8, 9)))
										taxAmount = 0
										If AppHelpers.IsTaxableCode(taxCode) Then
											taxAmount = Val(AmountFormatter.DecodeAmountText(Mid(rowData, 20, 9)))
										End If
									End If
									baseTotals(codeIndex, 1) = baseTotals(codeIndex, 1) + taxableAmount
									baseTotals(codeIndex, 2) = baseTotals(codeIndex, 2) + taxAmount
									If Val(taxCodes(codeIndex)) = 0 Then
										baseTotals(codeIndex, 2) = Mid(rowData, 20, 9)
										If Mid(rowData, 29, 1) = StringTable.GetString2(106) Then
											If Val(monthText) <= Val(Mid(toDate, 4, 2)) Then
												periodTotals(codeIndex, 3) = periodTotals(codeIndex, 3) + taxableAmount
											End If
										End If
									End If
									Exit Do
								End If
							End If
							codeIndex = codeIndex + 1
						Loop until codeIndex = 100
					End If
					slot = slot + 1
				Loop While slot <= 9
				' Moves to the next record of the register area; the loop ends at end of file.
				Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
				Apollo.ApolloAPI.sx_Skip(1)
			Loop
			' Closing the register area here lets the next ApplyMode call open the following
			' register.
			Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)
			Apollo.ApolloAPI.sx_Close()
		Next
		Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
		Apollo.ApolloAPI.sx_Close()
		If showProgress=True Then
			progress.ProgressBar.Value() = 15
			progress.labelfondo.Text = Str(Int(progress.ProgressBar.Value() / progress.ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
			progress.Show()
			progress.Refresh()
		End If
		codeIndex = 1
		registerTaxableSum = 0
		registerTaxSum = 0
		registerGrandSum = 0
		baseTaxableSum = 0
		baseTaxSum = 0
		baseGrandSum = 0
		otherRegisterSum = 0
		otherBaseSum = 0
		pageNumber = 1
		lineCount = 0
		endReached = 0
		' First summary pass, over numeric codes only. It adds taxable, tax and gross for the
		' register and base totals. The pass stops after the first free slot, which has a Val of 0
		' and so adds nothing.
		Do
			printLine = Space(132)
			If taxCodes(codeIndex) = Space(3) Then
				endReached = 1
			End If
			If Val(taxCodes(codeIndex)) <> 0 Then
				codeText = Space(3)
				lineTaxableText = Space(15)
				lineTaxText = Space(15)
				lineSumText = Space(15)
				codeText = taxCodes(codeIndex)
				' FormatFixedDouble writes into the ByRef text field passed to it, here a
				' 15-character field.
				DoubleFieldFormatter.FormatFixedDouble(registerTotals(codeIndex, 1), lineTaxableText, 15, 2)
				DoubleFieldFormatter.FormatFixedDouble(registerTotals(codeIndex, 2), lineTaxText, 15, 2)
				DoubleFieldFormatter.FormatFixedDouble(registerTotals(codeIndex, 1) + registerTotals(codeIndex, 2), lineSumText, 15, 2)
				registerTaxableSum = registerTaxableSum + registerTotals(codeIndex, 1)
				registerTaxSum = registerTaxSum + registerTotals(codeIndex, 2)
				registerGrandSum = registerGrandSum + registerTotals(codeIndex, 1) + registerTotals(codeIndex, 2)
				baseTaxableText = Space(15)
				baseTaxText = Space(15)
				baseSumText = Space(15)
				DoubleFieldFormatter.FormatFixedDouble(baseTotals(codeIndex, 1), baseTaxableText, 15, 2)
				DoubleFieldFormatter.FormatFixedDouble(baseTotals(codeIndex, 2), baseTaxText, 15, 2)
				DoubleFieldFormatter.FormatFixedDouble(baseTotals(codeIndex, 1) + baseTotals(codeIndex, 2), baseSumText, 15, 2)
				baseTaxableSum = baseTaxableSum + baseTotals(codeIndex, 1)
				baseTaxSum = baseTaxSum + baseTotals(codeIndex, 2)
				baseGrandSum = baseGrandSum + baseTotals(codeIndex, 1) + baseTotals(codeIndex, 2)
			End If
			codeIndex = codeIndex + 1
			If endReached = 1 Then
				Exit Do
			End If
		Loop
		printLine = Space(132)
		fieldA = Space(15)
		fieldB = Space(15)
		Mid(printLine, 1, 6) = StringTable.GetString2(27600)
		DoubleFieldFormatter.FormatFixedDouble(registerTaxableSum, fieldA, 15, 2)
		registerTaxableTotalText = fieldA
		DoubleFieldFormatter.FormatFixedDouble(registerTaxSum, fieldA, 15, 2)
		registerTaxTotalText = fieldA
		DoubleFieldFormatter.FormatFixedDouble(baseTaxableSum, fieldB, 15, 2)
		baseTaxableTotalText = fieldB
		DoubleFieldFormatter.FormatFixedDouble(baseTaxSum, fieldB, 15, 2)
		baseTaxTotalText = fieldB
		DoubleFieldFormatter.FormatFixedDouble(registerGrandSum, fieldB, 15, 2)
		registerGrandText = fieldB
		DoubleFieldFormatter.FormatFixedDouble(baseGrandSum, fieldB, 15, 2)
		baseGrandText = fieldB
		endReached = 0
		codeIndex = 1
		' Second pass, over codes with a zero Val that are longer than one character. It adds
		' their taxable amounts into otherRegisterSum and otherBaseSum.
		Do
			printLine = Space(132)
			If taxCodes(codeIndex) = Space(3) Then
				endReached = 1
			End If
			If Val(taxCodes(codeIndex)) = 0 And Len(Trim(taxCodes(codeIndex))) > 1 Then
				codeText = Space(3)
				registerAmountText = Space(15)
				baseAmountText = Space(15)
				printLine = Space(132)
				codeText = Trim(taxCodes(codeIndex))
				DoubleFieldFormatter.FormatFixedDouble(registerTotals(codeIndex, 1), registerAmountText, 15, 2)
				DoubleFieldFormatter.FormatFixedDouble(baseTotals(codeIndex, 1), baseAmountText, 15, 2)
				' A non-numeric value in column 2 is the raw text stored during the scan and
				' becomes the note; otherwise a fixed string is used.
				If VarType(baseTotals(codeIndex, 2)) <> VariantType.Decimal And VarType(baseTotals(codeIndex, 2)) <> VariantType.Double And VarType(baseTotals(codeIndex, 2)) <> VariantType.Integer Then
					noteText = baseTotals(codeIndex, 2)
				Else
					noteText = StringTable.GetString2(480)
				End If
				otherRegisterSum = otherRegisterSum + registerTotals(codeIndex, 1)
				otherBaseSum = otherBaseSum + baseTotals(codeIndex, 1)
			End If
			codeIndex = codeIndex + 1
			If endReached = 1 Then
				Exit Do
			End If
		Loop
		printLine = Space(132)
		fieldA = Space(15)
		fieldB = Space(15)
		Mid(printLine, 1, 7) = StringTable.GetString2(27600)
		DoubleFieldFormatter.FormatFixedDouble(otherRegisterSum, fieldB, 15, 2)
		otherRegisterText = fieldB
		DoubleFieldFormatter.FormatFixedDouble(otherBaseSum, fieldB, 15, 2)
		otherBaseText = fieldB
		printLine = Space(132)
		If showProgress=True Then
			progress.ProgressBar.Value() = 16
			progress.labelfondo.Text = Str(Int(progress.ProgressBar.Value() / progress.ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
			progress.Show()
			progress.Refresh()
		End If
		' The allocation runs only when at least one period row was found. Otherwise the ByRef
		' periodTotal keeps the value the caller passed.
		If hasPeriodRows = 1 Then
			endReached = 0
			codeIndex = 1
			periodTaxableSum = 0
			periodTaxSum = 0
			periodSum = 0
			allocatedNetSum = 0
			allocatedTaxSum = 0
			allocatedSum = 0
			numericTotal = 0
			extraTotal = 0
			numericTaxable = 0
			periodTotal = 0
			' Pre-pass for the allocation. periodTotal is the gross over all codes, and extraTotal
			' is the register 16 amount that will be spread.
			Do
				If taxCodes(codeIndex) = Space(3) Then
					Exit Do
				End If
				If Val(taxCodes(codeIndex)) <> 0 Then
					numericTotal = numericTotal + periodTotals(codeIndex, 1) + periodTotals(codeIndex, 2)
					numericTaxable = numericTaxable + periodTotals(codeIndex, 1)
				End If
				periodTotal = periodTotal + periodTotals(codeIndex, 1) + periodTotals(codeIndex, 2)
				extraTotal = extraTotal + periodTotals(codeIndex, 3)
				codeIndex = codeIndex + 1
			Loop
			codeIndex = 1
			Do
				printLine = Space(132)
				If taxCodes(codeIndex) = Space(3) Then
					endReached = 1
				End If
				If Val(taxCodes(codeIndex)) <> 0 Then
					netPart = 0
					taxPart = 0
					share = 0
					codeText = Space(3)
					lineTaxableText = Space(15)
					lineTaxText = Space(15)
					netText = Space(15)
					taxText = Space(15)
					lineSumText = Space(15)
					baseSumText = Space(15)
					codeText = taxCodes(codeIndex)
					DoubleFieldFormatter.FormatFixedDouble(periodTotals(codeIndex, 1), lineTaxableText, 15, 2)
					DoubleFieldFormatter.FormatFixedDouble(periodTotals(codeIndex, 2), lineTaxText, 15, 2)
					DoubleFieldFormatter.FormatFixedDouble(periodTotals(codeIndex, 1) + periodTotals(codeIndex, 2), lineSumText, 15, 2)
					lineTotal = periodTotals(codeIndex, 1) + periodTotals(codeIndex, 2)
					' A zero periodTotal gives every code a share of 0, which avoids dividing by
					' zero.
					If periodTotal <> 0 Then
						share = lineTotal / periodTotal
					Else
						share = 0
					End If
					' Worked example: periodTotal 1000, lineTotal 250 → share 0.25. With
					' extraTotal 200, allocatedGross is 50. For code "20", netPart =
					' Round(5000/120, 2) = 41.67 and taxPart = 8.33.
					allocatedGross = Math.Round((extraTotal * share), 2)
					netPart = Math.Round(allocatedGross * 100 / (100 + Val(taxCodes(codeIndex))), 2)
					' Taking tax as the remainder makes netPart + taxPart equal allocatedGross
					' exactly after rounding.
					taxPart = allocatedGross - netPart
					DoubleFieldFormatter.FormatFixedDouble(netPart + taxPart, baseSumText, 15, 2)
					DoubleFieldFormatter.FormatFixedDouble(netPart, netText, 15, 2)
					DoubleFieldFormatter.FormatFixedDouble(taxPart, taxText, 15, 2)
					' The share is shown as an unrounded percentage followed by five spaces.
					shareText = Trim(Str(share * 100)) & Space(5)
					periodTaxableSum = periodTaxableSum + periodTotals(codeIndex, 1)
					periodTaxSum = periodTaxSum + periodTotals(codeIndex, 2)
					periodSum = periodSum + periodTotals(codeIndex, 1) + periodTotals(codeIndex, 2)
					allocatedNetSum = allocatedNetSum + netPart
					allocatedTaxSum = allocatedTaxSum + taxPart
					allocatedSum = allocatedSum + netPart + taxPart
				End If
				codeIndex = codeIndex + 1
				If endReached = 1 Then
					Exit Do
				End If
			Loop
			printLine = Space(132)
			fieldA = Space(15)
			fieldB = Space(15)
			DoubleFieldFormatter.FormatFixedDouble(periodTaxableSum, fieldA, 15, 2)
			periodTaxableText = fieldA
			DoubleFieldFormatter.FormatFixedDouble(periodTaxSum, fieldA, 15, 2)
			periodTaxText = fieldA
			DoubleFieldFormatter.FormatFixedDouble(allocatedNetSum, fieldA, 15, 2)
			allocatedNetText = fieldA
			DoubleFieldFormatter.FormatFixedDouble(allocatedTaxSum, fieldA, 15, 2)
			allocatedTaxText = fieldA
			DoubleFieldFormatter.FormatFixedDouble(periodSum, fieldB, 15, 2)
			periodTotalText = fieldB
			DoubleFieldFormatter.FormatFixedDouble(allocatedSum, fieldB, 15, 2)
			allocatedTotalText = fieldB
			fieldA = Space(15)
			DoubleFieldFormatter.FormatFixedDouble(extraTotal, fieldA, 15, 2)
			allocatedText = fieldA
			baseTaxTotal = baseTaxTotal + allocatedTaxSum
			baseTaxableTotal = baseTaxableTotal + allocatedNetSum
		End If
		' Every area is closed before the results are copied out, including on the path where no
		' period rows were found.
		Apollo.ApolloAPI.sx_CloseAll()
		taxableTotal = registerTaxableSum
		taxTotal = registerTaxSum
		baseTaxTotal = baseTaxSum
		baseTaxableTotal = baseTaxableSum
		' Copies all 100 slots, including free ones: columns 1-3 are the period totals and column
		' 4 is the code text, which is Space(3) for free slots.
		codeIndex = 1
		Do
			results(codeIndex, 1) = periodTotals(codeIndex, 1)
			results(codeIndex, 2) = periodTotals(codeIndex, 2)
			results(codeIndex, 3) = periodTotals(codeIndex, 3)
			results(codeIndex, 4) = taxCodes(codeIndex)
			codeIndex = codeIndex + 1
		Loop until  codeIndex > 100
		' hasPeriodData reports whether any flagged row up to the end month was accumulated, and
		' so whether the allocation ran.
		If hasPeriodRows <> 0 Then
			hasPeriodData = True
		Else
			hasPeriodData = False
		End If
		' Sets the bar to its maximum before closing the dialog; the close step does not refresh
		' the dialog.
		If showProgress=True Then
			progress.ProgressBar.Value() = 20
			progress.labelfondo.Text = Str(Int(progress.ProgressBar.Value() / progress.ProgressBar.Maximum * 100)) & StringTable.GetString2(118050)
			progress.Close()
		End If
	End Sub
End Module
End Namespace
