' Fills the VAT register grid from contract records. It picks a register from the option buttons,
' reads that register's header record and PeriodLength, and then walks
' BatchRunner.SecondPassCursor over the contract records. Each record goes through date,
' conversion, recurrence, customer and register filters before its sixteen fixed-width item fields
' are sliced, priced and added as grid rows. Reads switch between SecondPassCursor and
' LookupCursor with sx_Select, so the current work area has to be reselected before each read.
' After the scan it closes every table, optionally sorts by date and appends a separator row and a
' totals row.
Imports Apollo
Imports QuickMastro
Imports Data
Imports CodeValues
Imports Formatting
Imports Calculations
Imports SessionState
Imports Resources2
Imports Accounting

Namespace VatRegisterForms
Partial Class VatRegisterForm
	Inherits System.Windows.Forms.Form
	
	Public Sub LoadRegistryReport()
		Dim articleFilter As String
		Dim recordCount As Integer
		
		' The grid stays hidden until all rows and the totals are added, and is shown again only
		' at the very end.
		gridRegIVA.Visible = False
		
		' Option buttons 0 to 3 map to registers 1 to 4. If several are checked the last one wins,
		' and if none is checked PageIndex keeps its previous value.
		If GetOptionRegister()(0).Checked = True Then
			PageIndex = 1
		End If
		
		If GetOptionRegister()(1).Checked = True Then
			PageIndex = 2
		End If
		
		If GetOptionRegister()(2).Checked = True Then
			PageIndex = 3
		End If
		
		If GetOptionRegister()(3).Checked = True Then
			PageIndex = 4
		End If
		
		' With all registers selected, the header is read from register 1 and the per-record
		' register filter further down is skipped.
		If chkTuttiRegistri.CheckState = CheckState.Checked Then PageIndex = 1
		
		' The title uses PageIndex as set by the option buttons above.
		Me.Text = StringTable.GetString2(219052) & CStr(PageIndex)
		If chkTuttiRegistri.CheckState = CheckState.Checked Then Me.Text = StringTable.GetString2(219118)
		
		Dim totalSecondText, totalLinesText, rowKey, secondAmountText, lineTotalText As String
		Dim lineTotal As Decimal
		Dim priceText As String
		Dim netValue, discountValue, rate, price As Decimal
		Dim description, customerCode, recurrenceFilter As String
		Dim recordYear, recordMonth, recordDay As Integer
		Dim recordDate As String
		Dim endYear, endMonth, endDay, startYear, startMonth, startDay, include As Integer
		Dim addValue, renewalFlag, recurrence, endDateText, startDateText, recordKey As String
		Dim registerNumber As Integer
		Dim convertedTo, contractDate, invoiceNumber, lastInvoiceNumber, headerField8, headerField7, headerField6, headerField5, headerField4, headerField3, headerField2, headerField1, firstInvoiceNumber As String
		Dim renewalOk As Boolean
		
		Dim customerFilter As String = Trim(txtCliente.Text)
		
		BatchRunner.OpenReportExtraColumnAGTable("", True)
		
		' Moves to record number PageIndex of the table opened just above, so the eight header
		' fields and PeriodLength come from that register's record. That table is closed before
		' the scan opens its own tables.
		ApolloAPI.sx_Go(PageIndex)
		
		headerField1 = DataHelper.DecodeField(ApolloAPI.sx_GetString(StringTable.GetString2(117822)))
		headerField2 = DataHelper.DecodeField(ApolloAPI.sx_GetString(StringTable.GetString2(117842)))
		headerField3 = DataHelper.DecodeField(ApolloAPI.sx_GetString(StringTable.GetString2(117862)))
		headerField4 = DataHelper.DecodeField(ApolloAPI.sx_GetString(StringTable.GetString2(117882)))
		headerField5 = DataHelper.DecodeField(ApolloAPI.sx_GetString(StringTable.GetString2(117902)))
		headerField6 = DataHelper.DecodeField(ApolloAPI.sx_GetString(StringTable.GetString2(117922)))
		headerField7 = DataHelper.DecodeField(ApolloAPI.sx_GetString(StringTable.GetString2(117942)))
		headerField8 = DataHelper.DecodeField(ApolloAPI.sx_GetString(StringTable.GetString2(117960)))
		
		PeriodLength = ApolloAPI.sx_GetInteger(StringTable.GetString2(60746))
		
		ApolloAPI.sx_Close()
		
		Dim itemIndex, columnBase, columnIndex As Integer
		Dim itemData As String
		Dim formatter = New DateFormatter
		Dim totalLines, totalSecond As Decimal
		
		totalLines = 0
		totalSecond = 0
		
		' The loop below uses BatchRunner.SecondPassCursor and BatchRunner.LookupCursor after
		' these calls. sx_GoTop acts on whichever area is current at that point, and
		' firstInvoiceNumber is read from its first record.
		BatchRunner.RunOrderedPageBatch("", True)
		BatchRunner.OpenReportExtraColumnAOTable("", True)
		BatchRunner.RunSecondaryScanWithRetry("", True)
		
		ApolloAPI.sx_GoTop()
		
		' columnBase grows by 15 per record but only shifts the loop bounds. itemIndex is always 1
		' to 16 relative to it, so every record fills the same sixteen array slots.
		columnBase = 1
		firstInvoiceNumber = ApolloAPI.sx_GetString(StringTable.GetString2(29616))
		lastInvoiceNumber = ""
		' Each pass handles one SecondPassCursor record. The cursor is reselected first because
		' the customer lookup leaves LookupCursor current.
		Do While True
			ApolloAPI.sx_Select(BatchRunner.SecondPassCursor)
			If ApolloAPI.sx_Eof() = 0 Then
				Dim rateText, netText As String
				Dim rowAdded As Boolean = False
				
				invoiceNumber = ApolloAPI.sx_GetString(StringTable.GetString2(29616))
				contractDate = ApolloAPI.sx_GetString(StringTable.GetString2(29676))
				convertedTo = UCase(ApolloAPI.sx_GetString(StringTable.GetString2(97938)).Trim)
				registerNumber = CInt(Val(ApolloAPI.sx_GetString(StringTable.GetString2(29664)).Trim))
				recordKey = ApolloAPI.sx_GetString(StringTable.GetString2(29632))
				startDateText = ApolloAPI.sx_GetString(StringTable.GetString2(29728))
				endDateText = ApolloAPI.sx_GetString(StringTable.GetString2(29746))
				recurrence = ApolloAPI.sx_GetString(StringTable.GetString2(29764))
				renewalFlag = ApolloAPI.sx_GetString(StringTable.GetString2(29788)).Trim
				addValue = ApolloAPI.sx_GetString(StringTable.GetString2(29708)).Trim
				
				If renewalFlag = StringTable.GetString2(16796) Then renewalFlag = StringTable.GetString2(8578)
				
				include = 0
				
				' The bounds come from the form's StartDate and EndDate, read by position as
				' dd/mm/yyyy: characters 1–2 are the day, 4–5 the month and 7–10 the year, so "05"
				' gives day 5. Val turns an unreadable part into 0.
				startDay = CInt(Val(Mid(StartDate, 1, 2)))
				startMonth = CInt(Val(Mid(StartDate, 4, 2)))
				startYear = CInt(Val(Mid(StartDate, 7, 4)))
				endDay = CInt(Val(Mid(EndDate, 1, 2)))
				endMonth = CInt(Val(Mid(EndDate, 4, 2)))
				endYear = CInt(Val(Mid(EndDate, 7, 4)))
				
				' The compared date defaults to the contract date. The option buttons can switch
				' it to the start or end date, and it is split with the same character positions.
				recordDate = contractDate
				If OptDataContratto.Checked Then recordDate = contractDate
				If OptDataIni.Checked Then recordDate = startDateText
				If OptDataEnd.Checked Then recordDate = endDateText
				
				recordDay = CInt(Val(Mid(recordDate, 1, 2)))
				recordMonth = CInt(Val(Mid(recordDate, 4, 2)))
				recordYear = CInt(Val(Mid(recordDate, 7, 4)))
				
				' include starts at 1 and is passed to CheckDateRange together with the record
				' date and the bounds. Each later filter can only set it to 0, so a record is kept
				' only if it passes all of them.
				include = 1
				DateChecks.CheckDateRange(include, recordYear, recordMonth, recordDay, startYear, startMonth, startDay, endYear, endMonth, endDay)
				
				' The conversion filters act only when exactly one box is ticked. Non-converted
				' alone drops records with a convertedTo value, and converted alone drops records
				' without one; both or neither keeps every record.
				If chkNonConvertiti.Checked = True And chkConvertiti.Checked = False And convertedTo <> "" Then
					include = 0
				End If
				
				If convertedTo = "" And chkConvertiti.Checked = True And chkNonConvertiti.Checked = False Then
					include = 0
				End If
				
				' Only first characters are compared, so the combo text and the recurrence match
				' on their leading letter. A combo value whose first character equals entry 1580
				' turns this filter off.
				recurrenceFilter = Mid(Trim(cmbRicorrenza.Text), 1, 1)
				If recurrenceFilter <> StringTable.GetString2(1580) Then
					If recurrenceFilter <> Mid(Trim(recurrence), 1, 1) Then include = 0
				End If
				
				customerCode = ApolloAPI.sx_GetString(StringTable.GetString2(29648)).Trim
				
				description = ""
				' An empty customer box keeps every customer; otherwise the trimmed code has to
				' match exactly.
				If customerFilter <> "" And customerCode <> customerFilter Then
					include = 0
				End If
				
				If chkTuttiRegistri.Checked = False And PageIndex <> registerNumber Then include = 0
				
				If include = 1 Then
					' If the seek on LookupCursor fails, description stays empty. SecondPassCursor
					' is then reselected so that the item reads come from the contract record.
					ApolloAPI.sx_Select(BatchRunner.LookupCursor)
					If ApolloAPI.sx_Seek(customerCode) <> 0 Then
						description = ApolloAPI.sx_GetString(StringTable.GetString2(31548)).Trim
					End If
					
					ApolloAPI.sx_Select(BatchRunner.SecondPassCursor)
					
					lastInvoiceNumber = invoiceNumber
					
					' The loop runs from columnBase to columnBase + 15 inclusive, which is sixteen
					' slots. Both field names are built by appending the slot number.
					For columnIndex = columnBase To (columnBase + 15)
						itemIndex = 1 + (columnIndex - columnBase)
						Amounts(itemIndex) = ApolloAPI.sx_GetDouble(StringTable.GetString2(29994) & CStr(itemIndex))
						
						itemData = ApolloAPI.sx_GetString(StringTable.GetString2(29806) & itemIndex.ToString(StringTable.GetString2(498)))
						
						RowObjects(itemIndex) = startDateText
						EndDates(itemIndex) = endDateText
						
						' Appending a space guarantees one character even when the recurrence is
						' empty. A code not listed in the Select Case stays as that single
						' character.
						ContractTypes(itemIndex) = Mid(Trim(recurrence) & Space(1), 1, 1)
						RenewalFlags(itemIndex) = renewalFlag
						AddValues(itemIndex) = addValue
						
						Select Case ContractTypes(itemIndex)
							Case StringTable.GetString2(16796)
								ContractTypes(itemIndex) = StringTable.GetString2(219216)
							Case StringTable.GetString2(16802)
								ContractTypes(itemIndex) = StringTable.GetString2(219240)
							Case StringTable.GetString2(46092)
								ContractTypes(itemIndex) = StringTable.GetString2(219270)
							Case StringTable.GetString2(44972)
								ContractTypes(itemIndex) = StringTable.GetString2(219302)
							Case StringTable.GetString2(45954)
								ContractTypes(itemIndex) = StringTable.GetString2(219330)
						End Select
						
						' itemData is fixed-width: 1–13 code, 14–83 description, 84–99 amount,
						' 100–109 Field4, 115–119 Field6, 120 flag, 121–136 Field8 (used as the
						' price), 137–152 Field10, 153–159 Field9, 160 flag, 161–167 Field12 (used
						' as a multiplier).
						ContractRows(itemIndex).Field1 = Trim(Mid(itemData, 1, 13))
						ContractRows(itemIndex).Field2 = Trim(Mid(itemData, 14, 70))
						
						' A blank code marks an empty slot. Its fields are cleared and both flags
						' are set to entry 1580, and the row check below then skips it.
						If Trim(ContractRows(itemIndex).Field1) = "" Then
							ContractRows(itemIndex).Field3 = ""
							ContractRows(itemIndex).Field4 = ""
							ContractRows(itemIndex).Field12 = ""
							ContractRows(itemIndex).Field6 = ""
							ContractRows(itemIndex).Field7 = StringTable.GetString2(1580)
							ContractRows(itemIndex).Field8 = ""
							ContractRows(itemIndex).Field10 = ""
							ContractRows(itemIndex).Field9 = ""
							ContractRows(itemIndex).Field11 = StringTable.GetString2(1580)
						Else
							ContractRows(itemIndex).Field3 = AmountFormatter.FormatDecimal(Val(Mid(itemData, 84, 16)), 2)
							' A nonzero number at 100–109 stores its integer part in Field4 and a
							' two-decimal Field10. Otherwise both fields keep the raw text.
							If Val(Mid(itemData, 100, 10)) <> 0 Then
								ContractRows(itemIndex).Field4 = Int(Val(Mid(itemData, 100, 10)))
								ContractRows(itemIndex).Field10 = AmountFormatter.FormatDecimal(Val(Mid(itemData, 137, 16)), 2)
							Else
								ContractRows(itemIndex).Field4 = Trim(Mid(itemData, 100, 10))
								ContractRows(itemIndex).Field10 = Mid(itemData, 137, 16)
							End If
							ContractRows(itemIndex).Field12 = Math.Round(Val(Mid(itemData, 161, 7)), 2)
							ContractRows(itemIndex).Field6 = Trim(Mid(itemData, 115, 5))
							
							If Mid(itemData, 120, 1) = StringTable.GetString2(1580) Then
								ContractRows(itemIndex).Field7 = StringTable.GetString2(1580)
							Else
								ContractRows(itemIndex).Field7 = StringTable.GetString2(16796)
							End If
							' Field8 is rounded to the number of decimals held in
							' AppState.PaymentTermsDays.
							ContractRows(itemIndex).Field8 = Math.Round(Val(Mid(itemData, 121, 16)), AppState.PaymentTermsDays)
							ContractRows(itemIndex).Field9 = Trim(Mid(itemData, 153, 7))
							
							If Mid(itemData, 160, 1) = StringTable.GetString2(1580) Then
								ContractRows(itemIndex).Field11 = StringTable.GetString2(1580)
							Else
								ContractRows(itemIndex).Field11 = StringTable.GetString2(16796)
							End If
							
							price = CDbl(ContractRows(itemIndex).Field8)
							rate = Amounts(itemIndex)
							
							' Amounts above 500 have 500 removed before being used as a
							' percentage. For example, a price of 100 with an amount of 522 gives
							' rate 22 and discount 22. With Field12 at 2, netValue is (100 − 22) ×
							' 2 = 156, while lineTotal is 2 × 100 = 200.
							If rate > 500 Then
								rate = Amounts(itemIndex) - 500
							End If
							
							rateText = formatter.Format(rate, StringTable.GetString2(60400))
							discountValue = price * (rate / 100)
							netValue = (price - discountValue) * ContractRows(itemIndex).Field12
							netText = formatter.Format(netValue, StringTable.GetString2(60400))
							priceText = formatter.Format(price, StringTable.GetString2(60400))
							lineTotal = ContractRows(itemIndex).Field12 * ContractRows(itemIndex).Field8
							lineTotalText = formatter.Format(lineTotal, StringTable.GetString2(60400))
							renewalOk = True
							' When only tacit renewal is requested, slots whose renewal flag
							' differs from entry 106 are left out.
							If chkSoloRinnovoTacito.Checked = True And RenewalFlags(itemIndex) <> StringTable.GetString2(106) Then
								renewalOk = False
							End If
							
							' A row is added only for a non-blank code that differs from entry
							' 30530, passes the renewal check and matches articleFilter; an empty
							' articleFilter lets every code through.
							If Trim(Mid(itemData, 1, 13)) <> Trim(StringTable.GetString2(30530)) And Trim(Mid(itemData, 1, 13)) <> "" And renewalOk = True Then
								If Trim(Mid(itemData, 1, 13)) = articleFilter Or articleFilter = "" Then
									secondAmountText = StringTable.GetString2(31134)
									secondAmountText = formatter.Format(Val(ContractRows(itemIndex).Field10), StringTable.GetString2(219354))
									' recordKey is padded or cut to 10 characters and the slot
									' number is appended, giving one key per record slot.
									rowKey = Mid(recordKey & Space(10), 1, 10) & itemIndex.ToString(StringTable.GetString2(498))
									' Each row starts with entry 1580 and joins its fields with
									' entry 11550. Column 1 holds the contract date, which the
									' optional sort relies on.
									gridRegIVA.AddItem(StringTable.GetString2(1580) & _
										((StringTable.GetString2(11550) & _
										contractDate & StringTable.GetString2(11550) & _
										registerNumber & StringTable.GetString2(11550) & _
										invoiceNumber & StringTable.GetString2(11550) & _
										customerCode & StringTable.GetString2(11550) & _
										description & StringTable.GetString2(11550) & _
										ContractRows(itemIndex).Field1 & StringTable.GetString2(11550) & _
										ContractRows(itemIndex).Field2 & StringTable.GetString2(11550) & _
										priceText & StringTable.GetString2(11550) & _
										Trim(ContractRows(itemIndex).Field12) & StringTable.GetString2(11550) & _
										lineTotalText & StringTable.GetString2(11550) & _
										secondAmountText & StringTable.GetString2(11550) & _
										rowKey & StringTable.GetString2(11550)) + _
										AddValues(itemIndex) + StringTable.GetString2(11550) + _
										RowObjects(itemIndex) + StringTable.GetString2(11550) + _
										EndDates(itemIndex) + StringTable.GetString2(11550) + _
										ContractTypes(itemIndex) + StringTable.GetString2(11550) + _
										RenewalFlags(itemIndex) + StringTable.GetString2(11550) + _
										convertedTo), -1)
									' The totals add Val of the formatted texts, so they sum the
									' displayed figures rather than the unformatted decimals.
									totalLines = totalLines + Val(lineTotalText)
									totalSecond = totalSecond + Val(secondAmountText)
									rowAdded = True
									
								End If
								
							End If
						End If
						
					Next
				End If
				' sx_Skip acts on SecondPassCursor. Reaching end of file right after the skip ends
				' the loop, so the last record is handled before the exit.
				ApolloAPI.sx_Select(BatchRunner.SecondPassCursor)
				ApolloAPI.sx_Skip(1)
				
				If ApolloAPI.sx_Eof() <> 0 Then
					Exit Do
				End If
				
				columnBase = columnBase + 15
				recordCount = recordCount + 1
			Else
				Exit Do
			End If
		Loop
		
		' Closes every open work area, including the cursors used by the scan.
		ApolloAPI.sx_CloseAll()
		
		' Column 1 is typed as Date so the sort is chronological rather than textual.
		If chkOrdinaData.Checked Then
			With gridRegIVA
				.ColDataType(1) = GetType(Date)
				.Sort_Manuale(New Integer() {1}, System.ComponentModel.ListSortDirection.Ascending, 0)
			End With
		End If
		
		' The totals are added only when RowCount exceeds 2. First comes a separator row from
		' entry 219384, then a row starting with entry 219534 that holds both totals rounded to
		' two decimals.
		If gridRegIVA.RowCount - 1 > 1 Then
			
			totalLinesText = formatter.Format(Math.Round(totalLines, 2), StringTable.GetString2(60400))
			totalSecondText = formatter.Format(Math.Round(totalSecond, 2), StringTable.GetString2(60400))
			gridRegIVA.AddItem(StringTable.GetString2(219384), -1)
			
			gridRegIVA.AddItem(StringTable.GetString2(219534) & _
				totalLinesText & StringTable.GetString2(11550) & _
				totalSecondText, -1)
			
		End If
		gridRegIVA.Visible = True
		
	End Sub
	
End Class
End Namespace
