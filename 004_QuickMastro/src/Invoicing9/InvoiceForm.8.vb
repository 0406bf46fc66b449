' Event handlers of the invoice form that save typed payment terms and carriers into a lookup
' table, merge duplicate invoice lines and normalize a rate field. Both save handlers open the
' table through BatchRunner and seek the first record of their type key. They then walk records of
' that type with sx_Skip until they find the typed text or run past the type, appending a new
' record in that case. Every path after the table is opened ends with sx_Close. The merge handler
' folds matching grid rows into the first one, drops blank rows, then calls RecalculateTotals so
' the totals follow the new rows.
Imports System.ComponentModel
Imports Apollo
Imports UC_FLEXGRID
Imports Data
Imports Calculation
Imports Formatting
Imports SessionState
Imports ApolloFormatting

Namespace Invoicing9
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

	''' <summary>
	''' Saves the payment term in cmbPagamento with the code in txtCodPagamento. If the exact key is
	''' found, that record's fields are rewritten and the combo list is reloaded; if no record of
	''' the type matches, a record is appended and the uppercased text is added to the list.
	''' </summary>
	Private Sub cmdRegModPag_Click(sender As Object, e As EventArgs) Handles cmdRegModPag.Click

		' Padding to 50 characters and then cutting keeps Mid working on short text, and only the
		' first 50 characters decide whether the text counts as blank.
		If Trim(Mid(cmbPagamento.Text & Space(50), 1, 50)) = "" Then Exit Sub

		BatchRunner.OpenReportExtraColumnAMTable(Resources2.StringTable.GetString2(70), True)

		If ApolloAPI.sx_Seek(Resources2.StringTable.GetString2(79058)) Then

			' The seek key is the type key followed by the uppercased description, padded or cut
			' to exactly 50 characters. A hit means this description is already stored, so only
			' its fields are overwritten.
			If ApolloAPI.sx_Seek(Resources2.StringTable.GetString2(79058) & UCase(Mid(cmbPagamento.Text & Space(50), 1, 50))) Then

				ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(31266), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(79058)))

				ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(79066), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(Trim(cmbPagamento.Text))))

				ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(93328), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(txtCodPagamento.Text)))

				ApolloAPI.sx_Close()

				' LoadPaymentTerms rebuilds the combo, so the typed text is saved first and put
				' back afterwards.
				Dim Selpag As String = cmbPagamento.Text

				LoadPaymentTerms()

				cmbPagamento.Text = Selpag

				Exit Sub

			End If

			' Reached when records of the type exist but the exact key did not match, so the scan
			' moves forward from the first record of the type.
			Do

				If ApolloAPI.sx_Eof() Or ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31266)).Trim() <> Resources2.StringTable.GetString2(79058) Then

					ApolloAPI.sx_AppendBlank()

					ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(31266), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(79058)))

					ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(79066), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(Trim(cmbPagamento.Text))))

					ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(93328), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(txtCodPagamento.Text)))

					ApolloAPI.sx_Close()

					Dim tmpPag As String = UCase(cmbPagamento.Text)

					cmbPagamento.Items.Add(tmpPag)

					Exit Sub

				End If

				' A record matched by this scan is left unchanged, so its code is not updated
				' here, unlike on the exact-key path above.
				If ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(79066)).Trim() = UCase(Trim(cmbPagamento.Text)) Then

					ApolloAPI.sx_Close()

					Exit Sub

				End If

				ApolloAPI.sx_Skip(1)

			Loop

		End If

		' Reached only when no record of this type exists, so the first one is appended then.
		ApolloAPI.sx_AppendBlank()

		ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(31266), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(79058)))

		ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(79066), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(Trim(cmbPagamento.Text))))

		ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(93328), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(txtCodPagamento.Text)))

		ApolloAPI.sx_Close()

		cmbPagamento.Items.Add(UCase(cmbPagamento.Text))

	End Sub

	''' <summary>
	''' Saves the carrier in cmbVettore using the same scan-and-append scheme as payment terms. It
	''' stores only a description, with no code, and never rewrites an existing record.
	''' </summary>
	Private Sub cmdRegVettore_Click(sender As Object, e As EventArgs) Handles cmdRegVettore.Click

		Dim tmpVet As String

		Dim resultdb As Boolean

		resultdb = False

		cmbVettore.Text = UCase(Trim(cmbVettore.Text))

		If cmbVettore.Text = "" Then Exit Sub

		BatchRunner.OpenReportExtraColumnAMTable(Resources2.StringTable.GetString2(70), True)

		If ApolloAPI.sx_Seek(Resources2.StringTable.GetString2(93348)) Then

			resultdb = True

		End If

		Do

			' When the type seek fails, resultdb stays False, so the first pass appends at once.
			If CBool(Not resultdb) Or ApolloAPI.sx_Eof() Or ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(31266)).Trim() <> Resources2.StringTable.GetString2(93348) Then

				ApolloAPI.sx_AppendBlank()

				ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(31266), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(93348)))

				ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(79066), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(cmbVettore.Text)))

				ApolloAPI.sx_Close()

				tmpVet = cmbVettore.Text

				cmbVettore.Items.Add(tmpVet)

				Exit Do

			End If

			If ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(79066)).Trim() = Trim(cmbVettore.Text) Then

				ApolloAPI.sx_Close()

				Exit Do

			End If

			ApolloAPI.sx_Skip(1)

		Loop

	End Sub

	''' <summary>
	''' Merges invoice lines whose quantity (column 0), description (column 1), column 6 and price
	''' all match, summing their column 2 values into the first such row. The price is column 4
	''' rounded to AppState.PaymentTermsDays decimals. Example: two rows with quantity 2, price 5.00
	''' and the same description and column 6, holding 10 and 15 in column 2, become one row holding
	''' 25.
	''' </summary>
	Public Sub cmdRiordina_Click(sender As Object, e As EventArgs) Handles cmdRiordina.Click

		'Riordina
		Dim DescVoce As String
		Dim TmpDesc As String
		Dim AliqIva As String
		Dim CodIva As String
		Dim Quant As String
		Dim BaseRow As Integer
		Dim TmpQt As String
		Dim TmpPr As Decimal
		Dim TmpBaseRow As Integer
		Dim TmpTotal As String
		Dim TotalVal As String
		Dim IndCurr As Integer
		Dim i As Integer

		If (flexFatture.RowCount - 1) <= 0 Then Exit Sub

		BaseRow = 0

		' Each pass takes the first non-empty row at or after IndCurr as the base and folds every
		' later matching row into it.
		For IndCurr = 0 To flexFatture.RowCount - 1

			TmpBaseRow = 0

			i = IndCurr

			Do While i <= flexFatture.RowCount - 1

				If Trim(flexFatture.TextMatrix(i, 0)) <> "" Then

					With flexFatture

						If TmpBaseRow = 0 Then

							Quant = Trim(.TextMatrix(i, 0))

							DescVoce = .TextMatrix(i, 1)

							AliqIva = .TextMatrix(i, 6)

							TmpPr = Val(AmountFormatter.RoundToDecimals(.TextMatrix(i, 4), CShort(AppState.PaymentTermsDays)))

							BaseRow = i

							TmpBaseRow = 1

						Else

							If TmpPr = Val(AmountFormatter.RoundToDecimals((.TextMatrix(i, 4)), CShort(AppState.PaymentTermsDays))) And _
								Quant = Trim(.TextMatrix(i, 0)) And _
								DescVoce = .TextMatrix(i, 1) And _
								AliqIva = .TextMatrix(i, 6) Then

								CodIva = AmountFormatter.NormalizeDecimalText(.TextMatrix(i, 2))

								TmpQt = AmountFormatter.RoundToDecimals((.TextMatrix(i, 5)), 2)

								TmpDesc = .TextMatrix(i, 6)

								TmpTotal = AmountFormatter.NormalizeDecimalText(.TextMatrix(i, 7))

								TmpPr = Val(AmountFormatter.RoundToDecimals(.TextMatrix(i, 4), CShort(AppState.PaymentTermsDays)))

								Dim Imponile As String = AmountFormatter.NormalizeDecimalText(.TextMatrix(BaseRow, 2))

								Dim Xtotal As Decimal = Val(Imponile) + Val(CodIva)

								DecimalFieldFormatter.FormatDecimalField(Xtotal, TotalVal, 15, CShort(AppState.ColumnWeights(SearchMode)))

								.TextMatrix(BaseRow, 2) = Trim(TotalVal)

								.RemoveItem(i)

								' RemoveItem shifts the following rows up, so i is stepped back to
								' recheck the row now at this index.
								i = i - 1

							End If

						End If

					End With

				End If

				i = i + 1

			Loop

		Next IndCurr

		'Rimuovo le righe vuote

		IndCurr = 0

		' After a removal the index is not advanced, because the next row moves into that index.
		' The last grid row is never checked. BaseRow ends on the last non-empty row seen, which
		' is where the cursor is placed.
		Do While IndCurr < flexFatture.RowCount - 1

			If Trim(flexFatture.TextMatrix(IndCurr, 0)) = "" Then
				flexFatture.RemoveItem(IndCurr)
			Else
				BaseRow = IndCurr
				IndCurr = IndCurr + 1
			End If

		Loop

		RecalculateTotals(False)

		' Sets the grid back to 1480 rows after the removals shrank it.
		flexFatture.RowCount = 1480

		flexFatture.Row = BaseRow

		flexFatture.Col = 0

		Me.Refresh()

		flexFatture.Focus()

	End Sub

	''' <summary>
	''' e.Cancel is saved and restored unchanged, so this handler never cancels validation.
	''' </summary>
	Private Sub txtAliqRivalsa_Validating(sender As Object, e As CancelEventArgs) Handles txtAliqRivalsa.Validating

		Dim KCancel As Boolean

		KCancel = e.Cancel

		' A decimal comma is read as a point and Str adds a leading space, e.g. "4,5"
		' becomes " 4.5".
		txtAliqRivalsa.Text = Str(Val(Replace(txtAliqRivalsa.Text, ",", ".")))

		' Val stops at the first non-numeric character, so "abc" becomes " 0". A nonzero rate
		' clears txtAliqContrib, while a zero rate leaves it as it is.
		If Val(txtAliqRivalsa.Text) <> 0 Then txtAliqContrib.Text = ""

		e.Cancel = KCancel

	End Sub

End Class
End Namespace
