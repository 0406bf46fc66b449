' Edits a multi-row invoice in the flexFatture grid and collects it for export. Cell edits go
' through RecalculateTotals, which reformats the edited cell, can open a VAT-rate picker, and
' recomputes every line amount plus the quantity and invoice totals. ValidateAndCollectInvoices
' recalculates, checks the document date and copies each non-blank grid row into _invoiceRows.
' MergeSelectedRows rebuilds a block of serial-number rows under a header row through a product
' lookup dialog. The shared _isBusy flag makes the picker and recalculation code return at once
' while a dialog is open or the form is closing.
Imports Accounting
Imports AmountTools
Imports App.VatDetails
Imports ControlTheming
Imports Dialogs
Imports Formatting
Imports Lookup
Imports ProductLookup
Imports Resources2
Imports SessionState

Namespace InvoiceEntry6
Partial Friend Class InvoiceEntryForm
    Inherits Form

    Public WithEvents chkClientiForni As System.Windows.Forms.CheckBox

	Dim _cellValues(3000) As String
	Dim _cellGrid(2, 100) As String
	''' <summary>
	''' Filled by ValidateAndCollectInvoices from index 1 upward, one slot per grid row whose column
	''' 0 is not blank; index 0 is never written there.
	''' </summary>
	Dim _invoiceRows(999) As RecordExporter.StringLayoutTwo
	Dim _rowData(999) As Object

	Dim _columnHeaders(999) As String
	Dim _columnNames(3000) As String
    Dim _lastCellText As String = ""

	''' <summary>
	''' InitializeComponent must run first because it creates StatusBar1, which is styled next.
	''' </summary>
	Public Sub New()
		InitializeComponent()
		AppHelpers.StyleStatusBar(StatusBar1)
	End Sub

	''' <summary>
	''' Replaces the active control's text with a code chosen through VatRateForm; _isBusy stays set
	''' for the whole exchange so nested edit or recalculation handlers skip while the dialog is up.
	''' </summary>
	Private Sub EditActiveCell()
		Dim description As String
		Dim code As String

		If _isBusy = False Then
			_isBusy = True
			Dim textBoxValue As String = Me.ActiveControl.Text
			textBoxValue = Replace(textBoxValue, StringTable.GetString2(1308), StringTable.GetString2(480))

			Dim vatForm As New VatRateForm
			vatForm.IsClosing = False
			vatForm.SelectedCode = Trim(textBoxValue)
			' The description is primed with a sentinel string; if PopulateForm leaves it
			' unchanged, the typed code was not resolved and the user must pick one in the dialog.
			vatForm.SelectedDescription = StringTable.GetString2(30560)
			vatForm.PopulateForm()

			If vatForm.SelectedDescription = StringTable.GetString2(30560) Then
				vatForm.ShowDialog()
			End If
			code = vatForm.SelectedCode
			description = vatForm.SelectedDescription
			Me.ActiveControl.Text = code
			vatForm.Close()
			_isBusy = False
		End If
	End Sub

	Private Sub OnExitClick(ByVal sender As Object, ByVal e As EventArgs) Handles cmdCancel.Click
		' Setting _isBusy before closing makes any RecalculateTotals or EditActiveCell call raised
		' during shutdown return without touching the grid or opening dialogs.
		_isBusy = True
		Me.Close()
	End Sub

	''' <summary>
	''' Sets result to 99 when the date is invalid or no rows were collected; on success result is
	''' left as the caller passed it.
	''' </summary>
	Private Sub ValidateAndCollectInvoices(ByRef result As Short)
		RecalculateTotals()
		If IsDate(txtDataDoc.Text) = False Then
			Dim messageForm As New MessageDialog
			messageForm.lblTesto.Text = StringTable.GetString2(29392)
			txtDataDoc.Focus()
			messageForm.ShowDialog()
			result = 99
		Else
			Dim rowIndex As Integer = 0
			' Incremented before each store, so the first collected row lands in _invoiceRows(1)
			' and the count equals the last used index.
			Dim validRowCount As Decimal = 0


			With flexFatture
				Do
					Dim firstCell As String = Trim(.TextMatrix(rowIndex, 0))
					If Trim(firstCell) <> "" Then
						validRowCount += 1

						_invoiceRows(validRowCount).Field1 = .TextMatrix(rowIndex, 0)

						_invoiceRows(validRowCount).Field2 = .TextMatrix(rowIndex, 1)

						' Quantity is rounded to AppState.ColumnWeights(CurrentIndex) decimals,
						' the same precision RecalculateTotals uses for column 2.
						_invoiceRows(validRowCount).Field12 = AmountFormatter.RoundToDecimals(.TextMatrix(rowIndex, 2), AppState.ColumnWeights(CurrentIndex))

						_invoiceRows(validRowCount).Field6 = .TextMatrix(rowIndex, 3)

						_invoiceRows(validRowCount).Field3 = AmountFormatter.NormalizeDecimalText(.TextMatrix(rowIndex, 5))

						_invoiceRows(validRowCount).Field4 = .TextMatrix(rowIndex, 6)
						' Column 7 is normalized as a number only when column 6 holds a non-zero
						' numeric value; otherwise it is kept as trimmed text.
						If Val(_invoiceRows(validRowCount).Field4) <> 0 Then
							_invoiceRows(validRowCount).Field10 = AmountFormatter.NormalizeDecimalText(.TextMatrix(rowIndex, 7))
						Else
							_invoiceRows(validRowCount).Field10 = Trim(.TextMatrix(rowIndex, 7))
						End If

						' Price in column 4 is rounded to AppState.PaymentTermsDays decimals,
						' matching the precision of the line totals.
						_invoiceRows(validRowCount).Field8 = AmountFormatter.RoundToDecimals(.TextMatrix(rowIndex, 4), AppState.PaymentTermsDays)

						_invoiceRows(validRowCount).Field9 = .TextMatrix(rowIndex, 8)
					End If
					rowIndex = rowIndex + 1
				Loop While rowIndex < .RowCount
			End With

			If validRowCount = 0 Then
				QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(59302), MsgBoxStyle.Critical, StringTable.GetString2(1720))
				result = 99
			End If
		End If
	End Sub


	''' <summary>
	''' Rebuilds the serial-number rows that follow a header row: finds the header, gathers its
	''' marker rows, lets the user edit them in ProductLookupForm, then removes the old rows and
	''' inserts the returned ones directly below the header.
	''' </summary>
	Private Sub MergeSelectedRows(ByVal sender As Object, ByVal e As EventArgs) Handles cmdMatricola.Click
		Dim extraText As String
		Dim serialText As String
		Dim serialCount As Integer
		Dim index As Integer
		Dim lastRow As Integer
		Dim followingText As String
		Dim descriptionText As String
		Dim currentRow As Integer
		Dim unitText As String
		Dim markerPosition As Integer
		Dim scanRow As Integer
		Dim headerRow As Integer
		Dim insertOffset As Integer
		Dim cellText As String

		Dim serialRows(1000, 4) As String
		Dim cachedRows(1000, 4) As Object

		With flexFatture
			Try
				currentRow = .Row
				If .CurrentCell IsNot Nothing Then
					currentRow = .CurrentCell.RowIndex
				End If
				If currentRow >= 0 Then
					scanRow = currentRow
					headerRow = 0
					' Walks upward from the current row to the nearest row whose column 0 is
					' neither blank nor one of the two marker strings; headerRow stays 0 when none
					' is found, so a header on row 0 also takes the message branch.
					Do
						cellText = .TextMatrix(scanRow, 0)
						If cellText <> "" And cellText <> StringTable.GetString2(30530) And cellText <> StringTable.GetString2(31160) Then
							headerRow = scanRow
							Exit Do
						Else
							scanRow = scanRow - 1
						End If
					Loop While scanRow >= 1

					If headerRow > 0 Then
						scanRow = headerRow + 1
						lastRow = 0
						' Scans down while column 0 holds a marker; lastRow is the last marker
						' row. Example: header at 5, markers on 6 to 8, row 9 not a marker gives
						' lastRow 8.
						Do
							followingText = .TextMatrix(scanRow, 0)
							If followingText <> StringTable.GetString2(30530) And followingText <> StringTable.GetString2(31160) Then
								lastRow = scanRow - 1
								Exit Do
							Else
								scanRow = scanRow + 1
							End If
						Loop
						serialCount = 0

						For scanRow = headerRow To lastRow
							descriptionText = .TextMatrix(scanRow, 1)
							markerPosition = InStr(1, descriptionText, StringTable.GetString2(59996))
							If markerPosition > 0 Then
								' Takes up to 15 characters right after the marker text in the
								' description as the serial, and keeps the grid row index so the
								' row can be blanked later.
								serialRows(serialCount, 0) = Mid(descriptionText, markerPosition + Len(StringTable.GetString2(59996)), 15)
								serialRows(serialCount, 1) = scanRow
								serialRows(serialCount, 2) = .TextMatrix(scanRow, 2)
								serialRows(serialCount, 3) = .TextMatrix(scanRow, 3)
								serialCount = serialCount + 1
							End If
						Next

						followingText = .TextMatrix(headerRow, 0)
						descriptionText = .TextMatrix(headerRow, 1)
						unitText = .TextMatrix(headerRow, 3)
						Dim quantityText As String = .TextMatrix(headerRow, 2)
						Dim lookupForm As New ProductLookupForm
						lookupForm.LoadServiceRows(followingText, descriptionText, quantityText, unitText, serialRows)
						lookupForm.ShowDialog()


						' Blanks each collected row, stopping at the first empty serial slot,
						' since slots are filled contiguously from 0.
						For index = 0 To UBound(serialRows)
							If serialRows(index, 0) <> "" Then
								currentRow = serialRows(index, 1)
								.TextMatrix(currentRow, 0) = ""
								.TextMatrix(currentRow, 1) = ""
								.TextMatrix(currentRow, 2) = ""
								.TextMatrix(currentRow, 3) = ""
							Else
								Exit For
							End If
						Next

						scanRow = headerRow
						' Deletes blanked rows without advancing scanRow, because RemoveItem
						' shifts the next row into the same index; lastRow shrinks to match. In
						' the example, blanking rows 6 and 7 leaves header 5 followed by the
						' former row 8 at index 6.
						Do While scanRow <= lastRow And scanRow <= .RowCount - 1
							cellText = Trim(.TextMatrix(scanRow, 0))
							If cellText = "" Then
								.RemoveItem(scanRow)
								lastRow = lastRow - 1
							Else
								scanRow = scanRow + 1
							End If
						Loop

						' The edited rows come back through ScheduleHelper.TransferGridCache
						' rather than from the dialog object, and are read until the first blank
						' serial.
						Call ScheduleHelper.TransferGridCache(StringTable.GetString2(100), cachedRows)
						insertOffset = 1
						For index = 0 To UBound(cachedRows)

							serialText = Trim(cachedRows(index, 0))
							quantityText = cachedRows(index, 1)
							unitText = cachedRows(index, 2)
							extraText = cachedRows(index, 3)
							If serialText <> "" Then
								' Each new row is inserted at headerRow plus an increasing offset,
								' so rows keep their returned order and push any remaining marker
								' rows below them.
								.AddItem(StringTable.GetString2(60038) & _
								serialText & _
								StringTable.GetString2(11550) & quantityText & StringTable.GetString2(11550) & unitText, _
								(headerRow) + insertOffset)
								insertOffset = insertOffset + 1
							Else
								Exit For
							End If
						Next
					Else
                        QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(60108), MsgBoxStyle.Information, StringTable.GetString2(1720))
                    End If
				Else
                    QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(60176), MsgBoxStyle.Information, StringTable.GetString2(1720))
                End If
			Catch ex As Exception
				QuickMastro.MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, StringTable.GetString2(1720))
			End Try
		End With
	End Sub

	''' <summary>
	''' ExportInvoices reports through result: 1 reloads the form for a new invoice and returns
	''' focus to the date, 99 keeps the form open as is, 2 closes it.
	''' </summary>
	Private Sub OnConfirmClick(ByVal sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
		Dim amountText As String
		Dim vatCode As String
		Dim result As Integer = 0
		Try
			Dim rowIndex As Integer

			For rowIndex = 0 To (flexFatture.RowCount - 1)
				amountText = AmountFormatter.NormalizeDecimalText(flexFatture.TextMatrix(rowIndex, 5))
				vatCode = Trim(flexFatture.TextMatrix(rowIndex, 6))
			Next
			Call ExportInvoices(result)
			If result = 1 Then
                        Call LoadInvoice()
                        txtDataDoc.Focus()
			End If
			If result = 99 Then
				Exit Sub
			ElseIf result = 2 Then
				Me.Close()
				Exit Sub
			End If

		Catch ex As Exception
			QuickMastro.MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.Critical, StringTable.GetString2(1720))
		End Try
	End Sub

	Private Sub RecalculateTotals()
		Dim totalQuantityText As String
		Dim unitText As String
		Dim quantity As Decimal
		Dim vatCodeText As String
		Dim totalAmount As Decimal
		Dim totalQuantity As Decimal
		Dim price As Decimal
		Dim rowIndex As Integer
		Dim labelText As String
		Dim selectedCode As String
		Dim lineTotal As Decimal
		Dim amount As Decimal
		Dim selectedDescription As String
		Dim cellText As String
		Dim currentRow As Integer
		Dim currentColumn As Integer
		Dim amountText As String
		Dim priceText As String
		Dim formatted As String
		' The whole recalculation is skipped while _isBusy is set, including the totals refresh.
		If _isBusy = False Then
			With flexFatture
				If Me.ActiveControl.Name = StringTable.GetString2(30504) Then
					currentColumn = .CurrentCell.ColumnIndex
					currentRow = .CurrentCell.RowIndex
					If currentColumn = 0 Then
						' Editing column 0 of any row but the first reloads that row's item data
						' before the column checks below.
						If currentRow > 0 And Not _isBusy Then
							LoadRowItems(currentRow, False)
						End If
					End If
					' Marker rows are excluded from the picker and reformatting; the per-column
					' branches below act only on the cell just edited.
					If Trim(flexFatture.TextMatrix(currentRow, 0)) <> Trim(StringTable.GetString2(30530)) Then
						If currentColumn = 6 Then
							labelText = flexFatture.TextMatrix(currentRow, currentColumn)
							labelText = Replace(labelText, StringTable.GetString2(1308), StringTable.GetString2(480))
							Dim vatForm As New VatRateForm
							vatForm.SelectedCode = Trim(labelText)
							vatForm.SelectedDescription = StringTable.GetString2(30560)
							vatForm.PopulateForm()
							If vatForm.SelectedDescription = StringTable.GetString2(30560) Then
								vatForm.ShowDialog()
							End If
							selectedCode = vatForm.SelectedCode
							selectedDescription = vatForm.SelectedDescription
							flexFatture.TextMatrix(currentRow, currentColumn) = selectedCode
							' The chosen code goes into column 6 and its description into column
							' 7, the column ValidateAndCollectInvoices reads together with it.
							.TextMatrix(currentRow, currentColumn + 1) = selectedDescription
							vatForm.Close()
						End If
						If currentColumn = 4 Then
							cellText = flexFatture.TextMatrix(currentRow, currentColumn)
							cellText = AmountFormatter.RoundToDecimals(cellText, AppState.PaymentTermsDays)

							lineTotal = Val(cellText)
							formatted = AmountFormatter.FormatDecimalPlaces(lineTotal, AppState.PaymentTermsDays)
							flexFatture.TextMatrix(currentRow, currentColumn) = formatted
						End If
						If currentColumn = 5 Then
							cellText = flexFatture.TextMatrix(currentRow, currentColumn)
							cellText = AmountFormatter.RoundToDecimals(cellText, AppState.PaymentTermsDays)

							amount = Val(cellText)
							formatted = AmountFormatter.FormatDecimalPlaces(amount, AppState.PaymentTermsDays)
							flexFatture.TextMatrix(currentRow, currentColumn) = formatted
						End If
						If currentColumn = 2 Then
							cellText = flexFatture.TextMatrix(currentRow, currentColumn)
							cellText = AmountFormatter.RoundToDecimals(cellText, AppState.ColumnWeights(CurrentIndex))

							quantity = Val(cellText)
							formatted = AmountFormatter.FormatDecimalPlaces(quantity, AppState.ColumnWeights(CurrentIndex))
							flexFatture.TextMatrix(currentRow, currentColumn) = formatted
						End If
					End If
				End If
				totalAmount = 0
				totalQuantity = 0
				amountText = StringTable.GetString2(480)
				priceText = StringTable.GetString2(480)

				' Only rows with text in column 0 count toward the totals; each price and line
				' amount is rewritten in place at the configured precision.
				For rowIndex = 0 To .RowCount - 1
					If Len(Trim(.TextMatrix(rowIndex, 0))) > 0 Then
						price = Val(AmountFormatter.RoundToDecimals(.TextMatrix(rowIndex, 4), AppState.PaymentTermsDays))
						quantity = Val(AmountFormatter.RoundToDecimals(.TextMatrix(rowIndex, 2), AppState.ColumnWeights(CurrentIndex)))
						unitText = .TextMatrix(rowIndex, 3)
						Dim vatValueText As String = Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(rowIndex, 6)))
						vatCodeText = Trim(.TextMatrix(rowIndex, 6))
						' Math.Round on Decimal uses banker's rounding by default: price 12.50
						' times quantity 3 at 2 decimals gives 37.50, while an exact 2.345 becomes
						' 2.34, not 2.35.
						lineTotal = Math.Round((price * quantity), AppState.PaymentTermsDays)

						totalQuantity = totalQuantity + quantity
						totalAmount = totalAmount + lineTotal
						formatted = AmountFormatter.FormatDecimalPlaces(price, AppState.PaymentTermsDays)
						priceText = formatted
						flexFatture.TextMatrix(rowIndex, 4) = priceText
						formatted = AmountFormatter.FormatDecimalPlaces(lineTotal, AppState.PaymentTermsDays)
						amountText = formatted
						flexFatture.TextMatrix(rowIndex, 5) = amountText
					End If
				Next
			End With

			' Total quantity uses the quantity precision; a precision outside 0 to 4 leaves
			' totalQuantityText unset, which shows an empty total box.
			Select Case AppState.ColumnWeights(CurrentIndex)
				Case 0
					labelText = StringTable.GetString2(60344)
					totalQuantityText = AmountFormatter.FormatDecimalPlaces(totalQuantity, 0)
				Case 1
					labelText = StringTable.GetString2(60370)
					totalQuantityText = AmountFormatter.FormatDecimalPlaces(totalQuantity, 1)
				Case 2
					labelText = StringTable.GetString2(60400)
					totalQuantityText = AmountFormatter.FormatDecimalPlaces(totalQuantity, 2)
				Case 3
					labelText = StringTable.GetString2(60432)
					totalQuantityText = AmountFormatter.FormatDecimalPlaces(totalQuantity, 3)
				Case 4
                    labelText = StringTable.GetString2(60466)
                    totalQuantityText = AmountFormatter.FormatDecimalPlaces(totalQuantity, 4)
            End Select
			txtTotQuantita.Text = totalQuantityText
			txtTotFattura.Text = AmountFormatter.FormatDecimalPlaces(totalAmount, AppState.PaymentTermsDays)
		End If
	End Sub

	''' <summary>
	''' Sizes the form to the main screen less 100 pixels of height and 40 of width, capped at 1600
	''' wide; on a 1920 by 1080 screen that gives 1600 by 980. Left is set after PositionForm so the
	''' form sits 20 pixels in from the screen's left edge.
	''' </summary>
	Public Sub FitToScreen()

		Me.Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 100
		Me.Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width - 40
		If Me.Width > 1600 Then
			Me.Width = 1600
		End If
		Call AppUtilities.PositionForm(Me, 0, 0, True)
		Me.Left = AppState.MainMenuForm.pubMainScreen.Bounds.Left + 20

	End Sub

	''' <summary>
	''' Status bar panels 4, 6 and 11 get hint text only while the matching control has focus and
	''' are cleared otherwise, so the bar needs at least twelve items.
	''' </summary>
	Private Sub UpdateStatusBar()
		Dim controlName As String
		controlName = Me.ActiveControl.Name
		If controlName = StringTable.GetString2(26644) Then
			StatusBar1.Items(4).Text = StringTable.GetString2(60502)
			StatusBar1.Items(11).Text = StringTable.GetString2(62862)
		Else
			StatusBar1.Items(4).Text = ""
			StatusBar1.Items(11).Text = ""
		End If
		If controlName = StringTable.GetString2(26644) Then
			StatusBar1.Items(6).Text = StringTable.GetString2(60586)
		Else
			StatusBar1.Items(6).Text = ""
		End If


	End Sub

End Class
End Namespace
