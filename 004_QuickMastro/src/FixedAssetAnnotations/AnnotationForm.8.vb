' A cell edit in the annotation grid reformats that row according to the entry selected in the
' annotation type combo, filling a total in column 4 for types 1 and 2. A save dialog builds a
' default file name, writes the export through BuildExportFile, and offers to open the result.
Imports AmountTools
Imports QuickMastro
Imports Resources2
Imports SessionState

Namespace FixedAssetAnnotations
Partial Friend Class AnnotationForm
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Despite its name this runs on CellEndEdit; only rows after index 0 are reformatted.
	''' </summary>
	Private Sub OnAnnotationCellClick(sender As Object, e As DataGridViewCellEventArgs) Handles FlexAnnote.CellEndEdit


		If e.RowIndex > 0 Then
			Dim Quanti, Costo, Prezzo, Totale, dValue As Decimal
			Dim sValue As String

			' Type 0 only re-parses column 1 and rounds it to two decimals.
			If cmbTipoAnnotazione.SelectedIndex = 0 Then
				If Trim(FlexAnnote.TextMatrix(e.RowIndex, 1)) <> "" Then
					sValue = FlexAnnote.TextMatrix(e.RowIndex, 1)
					dValue = CDec(Formatting.AmountFormatter.ParseAmount(sValue))
					FlexAnnote.TextMatrix(e.RowIndex, 1) = AppHelpers.FormatNumber(Math.Round(dValue, 2))
				End If
			End If

			' Type 1 multiplies quantity (column 1) by price (column 3); an empty cell counts as
			' zero.
			If cmbTipoAnnotazione.SelectedIndex = 1 Then

				Quanti = 0
				Prezzo = 0

				If Trim(FlexAnnote.TextMatrix(e.RowIndex, 1)) <> "" Then
					sValue = FlexAnnote.TextMatrix(e.RowIndex, 1)
					Quanti = CDec(Formatting.AmountFormatter.ParseAmount(sValue))
				End If

				If Trim(FlexAnnote.TextMatrix(e.RowIndex, 3)) <> "" Then
					sValue = FlexAnnote.TextMatrix(e.RowIndex, 3)
					Prezzo = CDec(Formatting.AmountFormatter.ParseAmount(sValue))
				End If

				' COSTO TOTALE
				Totale = Math.Round(Quanti * Prezzo, 2)
				FlexAnnote.TextMatrix(e.RowIndex, 4) = AppHelpers.FormatNumber(Totale)

				dValue = Math.Round(Prezzo, 2)
				FlexAnnote.TextMatrix(e.RowIndex, 3) = AppHelpers.FormatNumber(dValue)

				' Column 1 is re-parsed here without the emptiness check and is written back
				' unrounded.
				sValue = FlexAnnote.TextMatrix(e.RowIndex, 1)
				dValue = CDec(Formatting.AmountFormatter.ParseAmount(sValue))
				FlexAnnote.TextMatrix(e.RowIndex, 1) = AppHelpers.FormatNumber(dValue)

			End If


			' Type 2 adds cost (column 1) and price (column 3) instead of multiplying them.
			If cmbTipoAnnotazione.SelectedIndex = 2 Then

				Costo = 0
				Prezzo = 0

				If Trim(FlexAnnote.TextMatrix(e.RowIndex, 1)) <> "" Then
					sValue = FlexAnnote.TextMatrix(e.RowIndex, 1)
					Costo = CDec(Formatting.AmountFormatter.ParseAmount(sValue))
				End If
				If Trim(FlexAnnote.TextMatrix(e.RowIndex, 3)) <> "" Then
					sValue = FlexAnnote.TextMatrix(e.RowIndex, 3)
					Prezzo = CDec(Formatting.AmountFormatter.ParseAmount(sValue))
				End If

				' COSTO TOTALE
				Totale = Math.Round(Costo + Prezzo, 2)
				FlexAnnote.TextMatrix(e.RowIndex, 4) = AppHelpers.FormatNumber(Totale)


				dValue = Math.Round(Prezzo, 2)
				FlexAnnote.TextMatrix(e.RowIndex, 3) = AppHelpers.FormatNumber(dValue)

				sValue = FlexAnnote.TextMatrix(e.RowIndex, 1)
				Costo = CDec(Formatting.AmountFormatter.ParseAmount(sValue))
				FlexAnnote.TextMatrix(e.RowIndex, 1) = AppHelpers.FormatNumber(Costo)

			End If

		End If

	End Sub

	''' <summary>
	''' Sets the type back to its first entry and returns focus to the combo.
	''' </summary>
	Private Sub ResetAnnotationType(sender As Object, e As EventArgs)

		cmbTipoAnnotazione.SelectedIndex = 0
		cmbTipoAnnotazione.Focus()

	End Sub

	Private Sub OnSaveButtonClick(sender As Object, e As EventArgs) Handles PdfButton.Click
		Dim FD As New SaveFileDialog

		' The name joins the location, a separator, the first five characters of the type text,
		' another separator, then characters 1–2, 4–5 and 7–10 of the current date-time text. This
		' requires the type text to be at least five characters long.
		FD.FileName = AppState.LocationName & StringTable.GetString2(1308) & cmbTipoAnnotazione.Text.Substring(0, 5).Trim & StringTable.GetString2(1308) & Mid(AppState.CurrentDateTimeText, 1, 2) & Mid(AppState.CurrentDateTimeText, 4, 2) & Mid(AppState.CurrentDateTimeText, 7, 4)

		FD.Filter = StringTable.GetString2(103976)
		FD.Title = StringTable.GetString2(16970)
		' From here on, a runtime error skips to the next statement instead of raising.
		On Error Resume Next
		Dim result As DialogResult = FD.ShowDialog()
		If result = Windows.Forms.DialogResult.OK And FD.FileName.Trim <> "" Then

			Dim nomefile As String
			nomefile = BuildExportFile(FD.FileName)

			' Opening is offered only when the export returns an existing path, but it opens the
			' name chosen in the dialog.
			If nomefile <> "" And IO.File.Exists(nomefile) = True Then
				If MsgBoxOverrides.MsgBox(StringTable.GetString2(45114), MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question + MsgBoxStyle.YesNo, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
					AppHelpers.OpenFileExternally(FD.FileName, "")
				End If
			End If


		End If
	End Sub

End Class
End Namespace
