' Builds a two-sided balance summary in a grid from two ledger cursors. Rows of the Delta cursor
' are read one by one and summed per key into one list, and rows of the Epsilon cursor likewise
' into a second list; both cursors are then closed. The first list is written down the grid in
' groups that share a three-character key prefix, each with a heading looked up in the
' ReportOutputTextArea table and a subtotal row. The second list is then laid beside it in columns
' 2 and 3, reusing rows from the header onward, and grand totals and their difference close the
' report.
Imports Apollo.ApolloAPI

Namespace BalanceReports
Partial Module BalanceReportBuilder


	''' <summary>
	''' nrIndexFocus receives the grid index of the header row. Every entry key from either cursor
	''' needs at least three characters, because the grouping code calls Substring(0, 3) on it and a
	''' shorter key would throw.
	''' </summary>
	Public Sub BuildSummaryReport(ByRef gridAnalitica As UC_FLEXGRID.UC_DataGridView, ByRef captionId As String, ByRef captionAlias As String, ByRef nrIndexFocus As Integer)
		Dim maxRowCounter1, maxRowCounter2 As Integer
		Dim currRecord, maxRecord, nrRecord, m As Integer
		Dim currDebito, currCredito As Double
		Dim totDebito, totCredito, sldConto, sldSottoConto As Double

		Dim strCausale As String
		Dim clfrSpace, sclfrSpace, bclfrSpace, mclfrSpace, tmpForReplace As String
		Dim currIndex, nrSottoconto, nrMastro As Integer
		Dim totDebitoFromScadenziario As Double
		Dim codiceConto, codiceSottoConto, tmpCodiceSottoSottoConto As String
		Dim i1 As New List(Of EntryRecord)
		Dim i2 As New List(Of EntryRecord)
		Dim aA2 As LineKey = Nothing

		Dim tmpMiscClass As GroupState = Nothing
		tmpMiscClass = New GroupState(tmpMiscClass)
		tmpMiscClass.Needle = ""

		m = 0
		currIndex = 0
		currRecord = 0
		currCredito = 0.0
		totDebitoFromScadenziario = 0.0
		totDebito = 0.0
		totCredito = 0.0
		sclfrSpace = Space(7)
		mclfrSpace = Space(7)
		nrSottoconto = 0
		bclfrSpace = Space(15)
		clfrSpace = Space(15)
		nrMastro = 0
		tmpForReplace = ""
		tmpCodiceSottoSottoConto = ""

		sx_Select(Data.BatchRunner.DeltaCursor)

		maxRecord = sx_RecCount()
		sx_Select(Data.BatchRunner.EpsilonCursor)
		Dim maxCurrRecord As Integer
		maxCurrRecord = sx_RecCount()
		Dim pmi As Integer
		Dim newEntry As EntryRecord
		' Record numbers start at 1, and the loop stops at the first position where sx_Eof returns
		' nonzero, so a table with no rows leaves i1 empty.
		While True
			currRecord = currRecord + 1
			sx_Select(Data.BatchRunner.DeltaCursor)
			sx_Go(currRecord)

			If sx_Eof() = 0 Then
				''valEuroConto
				tmpMiscClass.Needle = sx_GetString(Resources2.StringTable.GetString2(599924))
				codiceConto = sx_GetString(Resources2.StringTable.GetString2(599934))
				currDebito = sx_GetDouble(Resources2.StringTable.GetString2(599944))
				totDebito = totDebito + currDebito
				' The key is placed in tmpMiscClass.Needle before FindIndex so the ContainsNeedle
				' predicate can compare each list entry against it. A match adds the amount to
				' that entry; otherwise a new entry keeps the first account code seen as its
				' description. For example, two rows with one key and amounts 10 and 5 become a
				' single entry of 15.
				pmi = i1.FindIndex(AddressOf tmpMiscClass.ContainsNeedle)
				If pmi >= 0 Then
					i1(pmi).Quantity += currDebito
				Else
					newEntry = New EntryRecord
					newEntry.Key = tmpMiscClass.Needle
					newEntry.Description = codiceConto
					newEntry.Quantity = currDebito
					i1.Add(newEntry)
				End If
			Else
				Exit While
			End If
		End While

		''valEuroSottoConto
		While True
			currIndex = currIndex + 1
			sx_Select(Data.BatchRunner.EpsilonCursor)
			sx_Go(currIndex)

			If sx_Eof() = 0 Then
				' The second cursor is aggregated the same way, with the key held in aA2.Fragment
				' for the ContainsFragment predicate; its sums go to totCredito.
				aA2 = New LineKey(aA2)
				aA2.Fragment = sx_GetString(Resources2.StringTable.GetString2(599924))
				codiceSottoConto = sx_GetString(Resources2.StringTable.GetString2(599934))
				currDebito = sx_GetDouble(Resources2.StringTable.GetString2(599944))
				totCredito = totCredito + currDebito
				pmi = i2.FindIndex(AddressOf aA2.ContainsFragment)
				If pmi >= 0 Then
					i2(pmi).Quantity += currDebito
				Else
					newEntry = New EntryRecord
					newEntry.Key = aA2.Fragment
					newEntry.Description = codiceSottoConto
					newEntry.Quantity = currDebito
					i2.Add(newEntry)
				End If
			Else
				Exit While
			End If
		End While
		' Both ledger tables are closed here. From this point on, only ReportOutputTextArea is read.
		sx_Select(Data.BatchRunner.DeltaCursor)
		sx_Close()
		sx_Select(Data.BatchRunner.EpsilonCursor)
		sx_Close()

		strCausale = Resources2.StringTable.GetString2(740958)

		nrIndexFocus = gridAnalitica.AddItem(
			Resources2.StringTable.GetString2(741216) & captionAlias & Resources2.StringTable.GetString2(533510) & captionId & Resources2.StringTable.GetString2(386766) & strCausale, -1
		)
		' maxRowCounter1 is the header row's index, and the second list starts writing from that
		' row.
		maxRowCounter1 = gridAnalitica.RowCount - 1
		maxRowCounter2 = gridAnalitica.RowCount

		Dim currRow As Integer
		currRow = maxRowCounter1

		''valEuroConto_Dare-Avere
		Dim fII As New EntryRecord()
		Dim conta As Integer
		conta = 0
		Dim sldContoSingolo As Double
		sldContoSingolo = 0.0
		nrRecord = 0
		sldConto = 0.0
		sldSottoConto = 0.0
		Dim sw138 As String
		Dim sw1382 As String
		' Groups are formed only from consecutive entries in first-seen order. Example: keys
		' 101001 (50), 101002 (30) and 201001 (20) give heading 101, two rows, subtotal 80, a
		' blank row, heading 201, one row, and then the closing subtotal 20 after the loop.
		For Each ii As EntryRecord In i1
			sw138 = ""
			sw1382 = ""
			sw138 = ii.Key & Resources2.StringTable.GetString2(480) & ii.Description
			sw1382 = ii.Quantity.ToString(Resources2.StringTable.GetString2(1490))
			''Inizio cifra turntover a prima riga
			If conta = 0 OrElse ii.Key.Substring(0, 3) <> fII.Key.Substring(0, 3) Then
				If conta <> 0 Then
					''setto il valore precedente
					nrRecord = gridAnalitica.AddItem(
						Resources2.StringTable.GetString2(1161274) & sldContoSingolo.ToString(Resources2.StringTable.GetString2(1490)), -1)
					''end-add empty row
					gridAnalitica.AddItem(
						Space(10) & Resources2.StringTable.GetString2(11550), -1
					)
				End If
				sldContoSingolo = 0.0
				'add 1st new row
				Dim tmpDescrizioneRigo As String = ""
				sx_Select(Data.BatchRunner.ReportOutputTextArea)
				' When the prefix is not found, the heading shows the prefix with an empty
				' description.
				If sx_Seek(ii.Key.Substring(0, 3)) <> 0 Then
					tmpDescrizioneRigo = sx_GetString(Resources2.StringTable.GetString2(79042))
				End If
				gridAnalitica.AddItem(
					ii.Key.Substring(0, 3) & Space(6) & tmpDescrizioneRigo & Resources2.StringTable.GetString2(1161292), -1
				)

			End If
			sldConto += ii.Quantity
			sldContoSingolo += ii.Quantity
			fII = ii
			conta = conta + 1
			gridAnalitica.AddItem(
				sw138 & Resources2.StringTable.GetString2(11550) & sw1382, -1
			)
		Next
		' The loop never closes the last group, so this is done here; it also runs when i1 is
		' empty and then adds a zero subtotal.
		nrRecord = gridAnalitica.AddItem(
			Resources2.StringTable.GetString2(1161274) & sldContoSingolo.ToString(Resources2.StringTable.GetString2(1490)), -1)
		''nuova riga vuota
		gridAnalitica.AddItem(
			Space(10) & Resources2.StringTable.GetString2(11550), -1
		)

		nrRecord = gridAnalitica.RowCount - 1

		''fornisco la chiave di un rigo del Mastro fittizio
		fII = New EntryRecord()
		' Restarting at the header row lets the second list share rows with the first. Each step
		' overwrites columns 2 and 3 of row currRow while that row exists and appends a new row
		' only once currRow is past the last row.
		currRow = maxRowCounter1
		sldContoSingolo = 0.0
		conta = 0
		For Each ii As EntryRecord In i2
			Dim key3 As String = ""
			Dim valEur3 As String = ""
			key3 = ii.Key & Resources2.StringTable.GetString2(480) & ii.Description
			valEur3 = ii.Quantity.ToString(Resources2.StringTable.GetString2(1490))
			''Inizio cifra totale Mastro a prima riga
			If conta = 0 OrElse ii.Key.Substring(0, 3) <> fII.Key.Substring(0, 3) Then
				If conta <> 0 Then
					''setto il valore precedente
					If currRow > gridAnalitica.RowCount - 1 Then
						currRow = gridAnalitica.AddItem(
							Resources2.StringTable.GetString2(1161324) & sldContoSingolo.ToString(Resources2.StringTable.GetString2(1490)), -1
						)
						currRow = currRow + 1
					Else
						gridAnalitica.TextMatrix(currRow, 2) = Resources2.StringTable.GetString2(1161346)
						gridAnalitica.TextMatrix(currRow, 3) = sldContoSingolo.ToString(Resources2.StringTable.GetString2(1490))
						currRow = currRow + 1
					End If
				End If
				sldContoSingolo = 0.0
				Dim tmpDescrizioneRigoMastro As String = ""
				sx_Select(Data.BatchRunner.ReportOutputTextArea)
				If sx_Seek(ii.Key.Substring(0, 3)) <> 0 Then
					tmpDescrizioneRigoMastro = sx_GetString(Resources2.StringTable.GetString2(79042))
				End If
				'add 1st new row
				If currRow > gridAnalitica.RowCount - 2 Then
					currRow = gridAnalitica.AddItem(
						Resources2.StringTable.GetString2(386766) & Space(10) & Resources2.StringTable.GetString2(11550), -1
					)
					''add 1st new row
					currRow = gridAnalitica.AddItem(
						Resources2.StringTable.GetString2(386766) & ii.Key.Substring(0, 3) & Space(6) & tmpDescrizioneRigoMastro & Resources2.StringTable.GetString2(1161292), -1
					)
					currRow = currRow + 1
				Else
					gridAnalitica.TextMatrix(currRow + 1, 2) = ii.Key.Substring(0, 3) & Space(6) & tmpDescrizioneRigoMastro
					gridAnalitica.TextMatrix(currRow + 1, 3) = Resources2.StringTable.GetString2(1161362)
					currRow = currRow + 2
				End If
			End If
			sldSottoConto += ii.Quantity
			sldContoSingolo += ii.Quantity
			fII = ii
			conta = conta + 1
			' Each entry takes one row on the right side, overwritten or appended by the same rule
			' as the subtotals.
			If currRow > gridAnalitica.RowCount - 1 Then
				currRow = gridAnalitica.AddItem(
					Resources2.StringTable.GetString2(386766) & key3 & Resources2.StringTable.GetString2(11550) & valEur3, -1
				)
				currRow = currRow + 1
			Else
				gridAnalitica.TextMatrix(currRow, 2) = key3
				gridAnalitica.TextMatrix(currRow, 3) = valEur3
				currRow = currRow + 1
			End If
		Next
		' The last group of the second list is closed here, since the loop only closes a group
		' when the next one starts.
		If currRow > gridAnalitica.RowCount - 1 Then
			currRow = gridAnalitica.AddItem(
				Resources2.StringTable.GetString2(1161324) & sldContoSingolo.ToString(Resources2.StringTable.GetString2(1490)), -1
			)
			''nuova riga vuota
			currRow = gridAnalitica.AddItem(
				Resources2.StringTable.GetString2(386766) & Space(10) & Resources2.StringTable.GetString2(11550), -1
			)
			currRow = currRow + 1
		Else
			gridAnalitica.TextMatrix(currRow, 2) = Resources2.StringTable.GetString2(1161346)
			gridAnalitica.TextMatrix(currRow, 3) = sldContoSingolo.ToString(Resources2.StringTable.GetString2(1490))
			currRow = currRow + 2
		End If
		Dim totDiffLeft As String = ""
		Dim totDiffRight As String = ""
		Dim totDiffLeftTTL As String = ""
		Dim totDiffRightTTL As String = ""
		' Both sums are rounded to two decimals before they are compared, so 120.004 and 120.001
		' both become 120.00 and leave both difference cells empty. The unrounded difference goes
		' on the left when the second list's sum is larger and on the right when the first list's
		' sum is larger; for example, 90 against 100 puts 10 on the right.
		If Math.Round(sldSottoConto, 2) > Math.Round(sldConto, 2) Then
			totDiffLeft = (sldSottoConto - sldConto).ToString(Resources2.StringTable.GetString2(1490))
			totDiffLeftTTL = Resources2.StringTable.GetString2(1161382)
		End If

		If Math.Round(sldSottoConto, 2) < Math.Round(sldConto, 2) Then
			totDiffRight = (sldConto - sldSottoConto).ToString(Resources2.StringTable.GetString2(1490))
			totDiffRightTTL = Resources2.StringTable.GetString2(1161382)
		End If
		' The grand total row and the difference row are always appended after every other row,
		' whatever rows the two lists reused.
		currRow = gridAnalitica.AddItem(Resources2.StringTable.GetString2(1161404) & sldConto.ToString(Resources2.StringTable.GetString2(1490)) & Resources2.StringTable.GetString2(538254) & sldSottoConto.ToString(Resources2.StringTable.GetString2(1490)), -1)
		currRow = gridAnalitica.AddItem(
			totDiffLeftTTL & Resources2.StringTable.GetString2(11550) & totDiffLeft & Resources2.StringTable.GetString2(11550) & totDiffRightTTL & Resources2.StringTable.GetString2(11550) & totDiffRight, -1)
	End Sub

End Module
End Namespace
