' Fills the FlexConti grid with one page of records read through the sx_ cursor calls, moving
' forward or backward from the record shown in the current grid row. The seek key is built from
' that row's columns, chosen by SearchMode, plus a three-character suffix from column 5. Each
' record read is checked against the description filter, optional group membership and the
' single-row checkbox. It is then turned into a separator-joined row string and collected in a
' list, which goes into the grid at the top or the bottom. SkipFilter and SkipSearch record that
' the cursor reached the end or the start of the table, and they stop later calls in that
' direction.
Imports Data
Imports Formatting
Imports Resources2
Imports SessionState


Namespace App.PriceLists
Partial Friend Class PriceListForm
	Inherits Form

#Region "Funzioni"
	''' <summary>
	''' Direction 1 reads forward until 50 rows have been kept. Any other value reads backward, and
	''' its absolute value bounds the number of rows read, so -50 stops after 49 kept rows.
	''' </summary>
	Private Sub LoadGridRows(ByVal direction As Integer, Optional ByVal startCode As String = "###")
		Dim rowText As String
		Dim quantityText As String
		Dim groupDescription As String
		Dim paddedCode As String
		Dim paddedGroup As String
		Dim inGroup As Boolean
		Dim clientCode As String
		Dim linePriceText As String
		Dim totalDiscountText As String

		Dim totalDiscount As Decimal
		Dim discountSum As Decimal
		Dim taxedDiscountSum As Decimal

		Dim taxedDiff4Text As String
		Dim taxedDiff3Text As String
		Dim taxedDiff2Text As String
		Dim taxedDiff1Text As String
		Dim discount4Text As String
		Dim discount3Text As String
		Dim discount2Text As String
		Dim discount1Text As String

		Dim lineTax As Decimal
		Dim lineTaxable As Decimal
		Dim linePrice As Decimal
		Dim headerPrice4 As Decimal
		Dim headerPrice3 As Decimal
		Dim headerPrice2 As Decimal
		Dim headerPrice1 As Decimal
		Dim taxedPrice4 As Decimal
		Dim taxedPrice3 As Decimal
		Dim taxedPrice2 As Decimal
		Dim taxedPrice1 As Decimal

		Dim reloadFlag As String

		Dim discount4Value As Decimal
		Dim discount4 As Decimal
		Dim discount3Value As Decimal
		Dim discount3 As Decimal
		Dim discount2Value As Decimal
		Dim discount2 As Decimal
		Dim discount1Value As Decimal
		Dim discount1 As Decimal

		Dim priceField As String
		Dim discountGroup As String
		Dim vatCode As String
		Dim unit As String
		Dim quantity As Decimal
		Dim description As String
		Dim code As String
		Dim padding As String
		Dim filterText As String

		Dim rowsAdded As Integer
		Dim codeSuffix As String
		Dim CarSalva As String
		Dim queryText As String
		Dim topRow As Integer
		Dim recordNumber As Integer
		Dim currentRow As Integer
		Dim rowsRead As Integer
		Dim lastCode As String
		Dim colorToggle As Short


		CarSalva = ""

		colorToggle = 0
		If direction < 0 Then
			colorToggle = 1
		End If
		' Once the seek succeeds, lastCode is replaced by the seek key, and it then tracks the
		' code of the previous record so that a change of code can be detected.
		lastCode = StringTable.GetString2(46278)


		' Returns at once when the flag for the requested direction was set by an earlier call
		' that hit the end or the start of the table.
		With FlexConti
			If direction = 1 Then
				'AVANTI 
				If SkipFilter Then Exit Sub
				CarSalva = Trim(.get_TextMatrix(.Row, 0))
			Else
				'INDIETRO 
				If SkipSearch Then Exit Sub
				If startCode Is Nothing OrElse startCode.Contains(StringTable.GetString2(30566)) Then
					CarSalva = Trim(.get_TextMatrix(.Row, 0))
				Else
					CarSalva = Trim(startCode)
				End If
			End If
			currentRow = .Row
			topRow = .TopRow
		End With

		' The seek key is rebuilt from the current grid row. Mid$ over the value plus spaces both
		' pads and cuts to a fixed width. For example, "AB12" becomes "AB12" followed by nine
		' spaces in column 8 mode.
		With FlexConti
			If direction = 1 Then
				'AVANTI 
				CarSalva = Mid$(.get_TextMatrix(.Row, 8) & Space$(13), 1, 13)
				If SearchMode = 2 Then
					'CODICE A BARRA 
					CarSalva = Mid$(.get_TextMatrix(.Row, 10) & Space$(15), 1, 15)
				End If
				If SearchMode = 3 Then
					'INDICE DB 
					CarSalva = Trim$(.get_TextMatrix(.Row, 2))
				End If
			Else
				'INDIETRO 
				If SkipSearch Then Exit Sub
				CarSalva = Mid$(.get_TextMatrix(.Row, 8) & Space$(13), 1, 13)
				If SearchMode = 2 Then
					'CODICE A BARRA 
					CarSalva = Mid$(.get_TextMatrix(.Row, 10) & Space$(15), 1, 15)
				End If
				If SearchMode = 3 Then
					'INDICE DB 
					CarSalva = Trim$(.get_TextMatrix(.Row, 2))
				End If
			End If
			' The suffix is padded or cut to exactly 3 characters and appended to the key at the
			' seek, so the seek matches a composite index of code plus this field.
			codeSuffix = Mid$(.get_TextMatrix(.Row, 5) & Space$(3), 1, 3)
			currentRow = .Row
			.ScrollTrack = True
			topRow = .TopRow

		End With
		' Both counters start at 1, so the forward stop test (rowsRead - 50 >= 1) is met once 50
		' rows have been kept.
		rowsAdded = 1
		rowsRead = 1
		' Everything up to the tertiary close runs only when that table opens. Otherwise the
		' method goes straight to closing the remaining areas.
		If BatchRunner.OpenReportTertiaryTable("", True) = True Then

			BatchRunner.RunPrimaryIndexedBatch("", True)
			BatchRunner.OpenReportExtraColumnAOTable("", True)
			BatchRunner.OpenReportExtraColumnAFTable("", True)

			Dim rows As List(Of String)
			Dim opened As Boolean
			Dim matchesFilter As Boolean
			Dim skipRow As Boolean

			' Each mode sets a different index order on the AF area. The order must be active
			' before sx_Seek, because the seek key is matched against the current order.
			If SearchMode = 2 Then
				'CODICE A BARRA
				Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
				Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(46454)))
				' The key is padded to 15 again so its width matches the barcode order's key.
				CarSalva = Mid$(CarSalva & Space$(15), 1, 15)
				If CarSalva.Trim() = "" Then
					queryText = StringTable.GetString2(192202)
				Else
					queryText = queryText & StringTable.GetString2(116656) & CarSalva.Trim().ToUpper() & StringTable.GetString2(192240)
				End If
				Dim queryResult As Integer = Apollo.ApolloAPI.sx_Query(queryText)
			End If

			' In this mode the key stays trimmed, with no fixed width, as taken from column 2.
			If SearchMode = 3 Then
				'INDICE DB
				Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
				Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(61350)))
				filterText = Trim(txtFiltro.Text)
				If Trim(filterText) <> "" Then
					queryText = queryText & StringTable.GetString2(116656) & filterText & StringTable.GetString2(192288)
				End If
			End If

			If SearchMode = 1 Then
				Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
				Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30350)))
				' The 13-character width matches the code order used by this mode.
				CarSalva = Mid$(CarSalva & Space$(13), 1, 13)
				If CarSalva.Trim() <> "" Then
					queryText = queryText & StringTable.GetString2(116656) & CarSalva.Trim().ToUpper() & StringTable.GetString2(192340)
				End If
			End If

			rows = New List(Of String)
			' sx_Seek returns nonzero when the key is found. When it isn't found, no rows are read
			' and the grid is left as it was.
			If Apollo.ApolloAPI.sx_Seek(CarSalva & codeSuffix) <> 0 Then

				recordNumber = Apollo.ApolloAPI.sx_RecNo()

				Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
				opened = True

				' The filter is read once for the whole page. lastCode starts at the seek key, so
				' going forward the first record with a different code counts as a new code.
				filterText = Trim(txtFiltro.Text)
				lastCode = CarSalva
				' The cursor moves before any fields are read, so the record found by the seek,
				' which is already shown in the grid, is never added twice.
				Do
					Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
					If direction = 1 Then
						Apollo.ApolloAPI.sx_Skip(1)
						' At end of file, SkipFilter is set so that later forward calls exit at
						' the top of the method.
						If Apollo.ApolloAPI.sx_Eof() <> 0 Then
							SkipFilter = True
							Exit Do
						End If
					Else
						Apollo.ApolloAPI.sx_Skip(-1)
						' At the start of the file, SkipSearch is set, with the same effect on
						' backward calls.
						If Apollo.ApolloAPI.sx_Bof() <> 0 Then
							SkipSearch = True
							Exit Do
						End If
					End If

					padding = Space$(10)
					'Leggo riga su conti
					Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
					' The AF area is selected again here because lookups later in the loop select
					' the Counter64, primary and tertiary areas.
					code = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31266)) 'Codice
					description = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31282)) 'Descrizione
					quantity = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(28878)) 'Quantita
					unit = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(30308)) 'Unita di misura
					vatCode = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31298)) 'Iva
					discountGroup = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31342)) 'Gruppo sconto
					priceField = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(44800)) 'Prezzo

					discount1 = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(43632)) 'Sconto 1
					discount1Value = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(43704)) 'Sconto 1 a valore
					discount2 = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(43650)) 'Sconto 2
					discount2Value = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(43724)) 'Sconto 2 a valore
					discount3 = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(43668)) 'Sconto 3
					discount3Value = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(43744)) 'Sconto 3 a valore
					discount4 = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(43686)) 'Sconto 4
					discount4Value = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(43764)) 'Sconto 4 a valore
					reloadFlag = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(31190)) 'Ricaricare

					taxedPrice1 = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(46510))
					taxedPrice2 = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(46528))
					taxedPrice3 = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(46546))
					taxedPrice4 = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(46564))

					headerPrice1 = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(46582))
					headerPrice2 = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(46602))
					headerPrice3 = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(46622))
					headerPrice4 = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(46642))

					linePrice = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(44760)) 'Prezzo riga
					lineTaxable = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(44716)) 'Imponibile riga
					lineTax = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(44738)) 'Imposta riga

					' Each shown discount is the stored discount minus its value field.
					discount1Text = AmountFormatter.FormatDecimal(discount1 - discount1Value, AppState.PaymentTermsDays)
					discount2Text = AmountFormatter.FormatDecimal(discount2 - discount2Value, AppState.PaymentTermsDays)
					discount3Text = AmountFormatter.FormatDecimal(discount3 - discount3Value, AppState.PaymentTermsDays)
					discount4Text = AmountFormatter.FormatDecimal(discount4 - discount4Value, AppState.PaymentTermsDays)
					taxedDiff1Text = AmountFormatter.FormatDecimal(taxedPrice1 - headerPrice1, AppState.PaymentTermsDays)
					taxedDiff2Text = AmountFormatter.FormatDecimal(taxedPrice2 - headerPrice2, AppState.PaymentTermsDays)
					taxedDiff3Text = AmountFormatter.FormatDecimal(taxedPrice3 - headerPrice3, AppState.PaymentTermsDays)
					taxedDiff4Text = AmountFormatter.FormatDecimal(taxedPrice4 - headerPrice4, AppState.PaymentTermsDays)

					' Worked example: discounts 10, 5, 0 and 0 with zero value fields give
					' discountSum 15. A taxedPrice1 of 12 against a headerPrice1 of 10, with the
					' other pairs equal, gives 2. totalDiscount is therefore 17.
					taxedDiscountSum = (taxedPrice1 - headerPrice1) + (taxedPrice2 - headerPrice2) + (taxedPrice3 - headerPrice3) + (taxedPrice4 - headerPrice4)
					discountSum = (discount1 - discount1Value) + (discount2 - discount2Value) + (discount3 - discount3Value) + (discount4 - discount4Value)

					totalDiscount = discountSum + taxedDiscountSum

					totalDiscountText = AmountFormatter.FormatDecimal(totalDiscount, AppState.PaymentTermsDays)
					linePriceText = AmountFormatter.FormatDecimal(linePrice, 2)

					padding = ""

					' With chkListino checked, the quantity is replaced by the one stored in the
					' Counter64 area under client code plus item code. When no record is found,
					' the AF quantity stays.
					If chkListino.Checked = True Then
						Apollo.ApolloAPI.sx_Select(CShort(BatchRunner.Counter64))
						clientCode = txtCodCliente.Text
						If Apollo.ApolloAPI.sx_Seek(clientCode & code) <> 0 Then
							quantity = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(31378)) 'Quantita'
						End If
					End If

					' While _isUpdating, a row is kept only if the primary area has the key formed
					' by the group (15 characters) plus the code (13 characters). Otherwise every
					' row counts as in the group.
					If _isUpdating Then

						inGroup = False
						paddedGroup = Mid$(Trim$(cmbGruppo.Text) & Space$(15), 1, 15)
						Apollo.ApolloAPI.sx_Select(BatchRunner.PrimaryCursor)
						paddedCode = Mid$(code & Space$(13), 1, 13)
						If Apollo.ApolloAPI.sx_Seek(paddedGroup & paddedCode) <> 0 Then
							inGroup = True
						End If
					Else
						inGroup = True
					End If
					'MASTRO SEEK
					Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
					' Filtering is a case-insensitive substring match on the description, and an
					' empty filter matches every record.
					If filterText <> "" Then
						If InStr(1, description, filterText, CompareMethod.Text) > 0 Then
							matchesFilter = True
						Else
							matchesFilter = False
						End If
					Else
						matchesFilter = True
					End If

					' Records with a blank code or a failed filter are not counted in rowsRead, so
					' the loop keeps reading until enough matching rows are found or the table
					' ends.
					If matchesFilter And Trim$(code) <> "" Then
						Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
						If Apollo.ApolloAPI.sx_Seek(discountGroup) <> 0 Then

							' The group description comes from the tertiary area, looked up by
							' discountGroup. It is blank when no record is found.
							groupDescription = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(46662)).Trim()
						Else

							groupDescription = ""
						End If
						quantityText = AmountFormatter.FormatDecimal(quantity, AppState.PaymentTermsDays)

						' For rows that are built, the four discount texts are formatted again
						' with 0 as the second argument, replacing the texts made above.
						discount1Text = AmountFormatter.FormatDecimal(discount1 - discount1Value, 0)
						discount2Text = AmountFormatter.FormatDecimal(discount2 - discount2Value, 0)
						discount3Text = AmountFormatter.FormatDecimal(discount3 - discount3Value, 0)
						discount4Text = AmountFormatter.FormatDecimal(discount4 - discount4Value, 0)


						' This default layout leaves the code, quantity, unit, group and
						' group-description columns empty. Forward rows that repeat the previous
						' code keep it, so only the first row of each code shows those fields.
						rowText = StringTable.GetString2(48970) & StringTable.GetString2(11550) & description & StringTable.GetString2(11550) & StringTable.GetString2(11550) &
							StringTable.GetString2(11550) & vatCode & StringTable.GetString2(11550) & StringTable.GetString2(11550) &
							StringTable.GetString2(11550) & code & vatCode & StringTable.GetString2(11550) & code & StringTable.GetString2(11550) & priceField &
							StringTable.GetString2(11550) & discount1Text & StringTable.GetString2(11550) & discount2Text & StringTable.GetString2(11550) & discount3Text &
							StringTable.GetString2(11550) & discount4Text & StringTable.GetString2(11550) & taxedDiff1Text & StringTable.GetString2(11550) & taxedDiff2Text &
							StringTable.GetString2(11550) & taxedDiff3Text & StringTable.GetString2(11550) & taxedDiff4Text & StringTable.GetString2(11550) & totalDiscountText &
							StringTable.GetString2(11550) & linePriceText

						' With chkRigaSingola checked, only rows whose vatCode is three spaces or
						' the string-table value are kept.
						skipRow = False
						If chkRigaSingola.Checked = True Then

							If vatCode = Space$(3) Or vatCode = StringTable.GetString2(31520) Then

							Else
								skipRow = True
							End If
						End If
						' Going forward, the first record of each new code gets the full layout
						' when its vatCode is blank or matches. When the vatCode differs, the
						' record keeps the empty layout and, with chkRigaSingola checked, is
						' dropped.
						If code <> lastCode And direction > 0 Then
							lastCode = code

							If vatCode = Space$(3) Or vatCode = StringTable.GetString2(31520) Then

								rowText = StringTable.GetString2(48970) & code & StringTable.GetString2(11550) & description & StringTable.GetString2(11550) & quantityText &
									StringTable.GetString2(11550) & unit & StringTable.GetString2(11550) & vatCode & StringTable.GetString2(11550) & discountGroup &
									StringTable.GetString2(11550) & groupDescription & StringTable.GetString2(11550) & code & vatCode & StringTable.GetString2(11550) & code &
									StringTable.GetString2(11550) & priceField & StringTable.GetString2(11550) & discount1Text & StringTable.GetString2(11550) & discount2Text &
									StringTable.GetString2(11550) & discount3Text & StringTable.GetString2(11550) & discount4Text & StringTable.GetString2(11550) & taxedDiff1Text &
									StringTable.GetString2(11550) & taxedDiff2Text & StringTable.GetString2(11550) & taxedDiff3Text & StringTable.GetString2(11550) & taxedDiff4Text &
									StringTable.GetString2(11550) & totalDiscountText & StringTable.GetString2(11550) & linePriceText
							Else
								rowText = StringTable.GetString2(48970) & StringTable.GetString2(11550) & description & StringTable.GetString2(11550) & StringTable.GetString2(11550) &
									StringTable.GetString2(11550) & vatCode & StringTable.GetString2(11550) & StringTable.GetString2(11550) &
									StringTable.GetString2(11550) & code & vatCode & StringTable.GetString2(11550) & code & StringTable.GetString2(11550) & priceField &
									StringTable.GetString2(11550) & discount1Text & StringTable.GetString2(11550) & discount2Text & StringTable.GetString2(11550) & discount3Text &
									StringTable.GetString2(11550) & discount4Text & StringTable.GetString2(11550) & taxedDiff1Text & StringTable.GetString2(11550) & taxedDiff2Text &
									StringTable.GetString2(11550) & taxedDiff3Text & StringTable.GetString2(11550) & taxedDiff4Text & StringTable.GetString2(11550) & totalDiscountText &
									StringTable.GetString2(11550) & linePriceText
								If chkRigaSingola.Checked = True Then

									skipRow = True
								End If
							End If

							If colorToggle = 1 Then

								colorToggle = 2
							Else

								colorToggle = 1
							End If
						End If
						'CONTROLLO SE TORNO INDIETRO MI SONO SALTATO UN CODICE 
						If direction < 0 Then
							If lastCode <> code Then
								lastCode = code
								If colorToggle = 1 Then

									colorToggle = 2
								Else

									colorToggle = 1
								End If
							End If

							If vatCode = Space$(3) Or vatCode = StringTable.GetString2(31520) Then

								rowText = StringTable.GetString2(48970) & code & StringTable.GetString2(11550) & description & StringTable.GetString2(11550) & quantityText &
									StringTable.GetString2(11550) & unit & StringTable.GetString2(11550) & vatCode & StringTable.GetString2(11550) & discountGroup &
									StringTable.GetString2(11550) & groupDescription & StringTable.GetString2(11550) & code & vatCode & StringTable.GetString2(11550) & code &
									StringTable.GetString2(11550) & priceField & StringTable.GetString2(11550) & discount1Text & StringTable.GetString2(11550) & discount2Text &
									StringTable.GetString2(11550) & discount3Text & StringTable.GetString2(11550) & discount4Text & StringTable.GetString2(11550) & taxedDiff1Text &
									StringTable.GetString2(11550) & taxedDiff2Text & StringTable.GetString2(11550) & taxedDiff3Text & StringTable.GetString2(11550) & taxedDiff4Text &
									StringTable.GetString2(11550) & totalDiscountText & StringTable.GetString2(11550) & linePriceText
							Else

								rowText = StringTable.GetString2(48970) & StringTable.GetString2(11550) & description & StringTable.GetString2(11550) & StringTable.GetString2(11550) &
									StringTable.GetString2(11550) & vatCode & StringTable.GetString2(11550) & StringTable.GetString2(11550) &
									StringTable.GetString2(11550) & code & vatCode & StringTable.GetString2(11550) & code & StringTable.GetString2(11550) & priceField &
									StringTable.GetString2(11550) & discount1Text & StringTable.GetString2(11550) & discount2Text & StringTable.GetString2(11550) & discount3Text &
									StringTable.GetString2(11550) & discount4Text & StringTable.GetString2(11550) & taxedDiff1Text & StringTable.GetString2(11550) & taxedDiff2Text &
									StringTable.GetString2(11550) & taxedDiff3Text & StringTable.GetString2(11550) & taxedDiff4Text & StringTable.GetString2(11550) & totalDiscountText &
									StringTable.GetString2(11550) & linePriceText
								If chkRigaSingola.Checked = True Then

									skipRow = True
								End If
							End If
						End If

						' Backward rows are inserted at the front, so the list stays in table
						' order even though the records were read in reverse.
						If Len(lastCode) > 0 And inGroup = True And skipRow = False Then

							If direction < 0 Then

								rows.Insert(0, rowText)
							Else

								rows.Add(rowText)
							End If

							rowsAdded = rowsAdded + 1
							rowsRead = rowsRead + 1
						End If

					End If
					' Worked example: forward, the loop stops when rowsRead reaches 51. Backward
					' with direction -20, it stops when rowsRead reaches 20. Either direction also
					' stops once its end flag is set.
					If direction = 1 Then
						If (rowsRead - 50) >= Math.Abs(direction) Or SkipFilter Then
							Exit Do
						End If
					Else
						If rowsRead >= Math.Abs(direction) Or SkipSearch Then
							Exit Do
						End If
					End If
				Loop
				If rows.Count > 0 Then

					' Automatic column and row sizing is turned off before the bulk add.
					FlexConti.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
					FlexConti.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
					' Backward pages go in at index 0, above the existing rows. Forward pages, or
					' any page added to an empty grid, are passed with -1.
					If (direction < 0) And FlexConti.RowCount > 0 Then

						FlexConti.AddItems(rows, 0)
					Else

						FlexConti.AddItems(rows, -1)
					End If


				End If

			End If
			' The tertiary area is closed only on the branch where it was opened.
			Apollo.ApolloAPI.sx_Select(BatchRunner.ReportTertiaryTableArea)
			Apollo.ApolloAPI.sx_Close()

		End If
		' The Counter64, primary and AF areas are closed on every path that reaches here, whether
		' or not the tertiary table opened.
		Apollo.ApolloAPI.sx_Select(CShort(BatchRunner.Counter64))
		Apollo.ApolloAPI.sx_Close()

		Apollo.ApolloAPI.sx_Select(BatchRunner.PrimaryCursor)
		Apollo.ApolloAPI.sx_Close()
		Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
		Apollo.ApolloAPI.sx_Close()

	End Sub
#End Region

End Class
End Namespace
