' Saves the rows of the flexFatture grid as a document. ExportInvoices copies the non-empty rows
' into _invoiceLines and takes a document number either from InvoiceNumberBox or from
' NextDocumentNumber. It then appends header records, each holding fifteen packed lines, to the
' table that Data.BatchRunner.OpenTable opens. NextDocumentNumber sets the shared DocumentKind
' field and leaves that table open and positioned, and ExportInvoices depends on this when it
' reads the last date and seeks the new number. Item quantities are then added to per-kind totals
' in a second table, ExportInvoiceRows runs, and result becomes 1.
Imports Apollo

Namespace InvoiceEntry2
Partial Friend Class InvoiceEntryForm
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Returns Nothing when the table cannot be opened, because nextNumber is then never assigned,
	''' and ExportInvoices treats that as an abort.
	''' </summary>
	Private Function NextDocumentNumber() As String

		Dim kindValue As Integer
		Dim nextNumber As String

		' If none of the four options is checked, DocumentKind keeps its previous value; if
		' several are checked, the later test wins.
		If _OptionNReg_0.Checked = True Then DocumentKind = 1
		If _OptionNReg_1.Checked = True Then DocumentKind = 2
		If _OptionNReg_2.Checked = True Then DocumentKind = 3
		If _OptionNReg_3.Checked = True Then DocumentKind = 4

		If Data.BatchRunner.OpenTable(Resources2.StringTable.GetString(70), True) = True Then
			Call ApolloAPI.sx_GoTop()
			' The kind is sought as trimmed text, so kind 3 seeks "3". When no record matches, the
			' fixed string-table value becomes the number.
			If ApolloAPI.sx_Seek(Trim(Str(DocumentKind))) Then
				Dim lastNumber As Integer = 0
				' Walks forward while the kind field still matches and keeps each record's number,
				' so the value kept is from the last record before the kind changes or the file
				' ends. For example, numbers 5, 6 and 7 under kind 2 give lastNumber 7 and a
				' result of 8, formatted with the string-table format.
				Do
					kindValue = CInt(Val(ApolloAPI.sx_GetString(Resources2.StringTable.GetString(59744))))

					If kindValue <> DocumentKind Then Exit Do
					lastNumber = CInt(Val(ApolloAPI.sx_GetString(Resources2.StringTable.GetString(60826))))
					Call ApolloAPI.sx_Skip(1)
					' The cursor stays wherever the scan stopped, and ExportInvoices reads the
					' date field from that record.
					If ApolloAPI.sx_Eof() Then Exit Do
				Loop
				nextNumber = (lastNumber + 1).ToString(Resources2.StringTable.GetString(894))
			Else
				nextNumber = Resources2.StringTable.GetString(60844)
			End If
		End If
		NextDocumentNumber = nextNumber

	End Function

	''' <summary>
	''' Sets result to 99 when the grid is empty, the table will not open, no number is returned or
	''' the date warning is cancelled. A duplicate number gives a string-table value, and success
	''' gives 1.
	''' </summary>
	Private Sub ExportInvoices(ByRef result As Integer)

		' Runs first so that the cells copied below hold recalculated values.
		Call RecalculateGrid()

		Dim otherFieldName, invoiceFieldName, itemCode As String
		Dim gridRow As Integer
		Dim lineText As String
		Dim lineIndex, lineNumber As Integer
		Dim lastDocDate As String
		Dim recordNumber, firstLine As Integer
		Dim cellCode As String
		Dim rowIndex, lineCount As Integer
		Dim documentNumber As String = ""
		lineCount = 0
		rowIndex = 0
		Dim lastDate, docDate As Date
		Dim decimals As Integer
		Dim currentInvoiced, quantity, currentOther As Object
		Dim price As Double
		With Me.flexFatture
			Do
				' Rows with a blank first column are skipped. lineCount is a 1-based index into
				' _invoiceLines.
				cellCode = Trim(.TextMatrix(rowIndex, 0))
				If Trim(cellCode) <> "" Then
					lineCount = lineCount + 1
					' Field5, Field7 and Field11 are never filled from the grid, so these spaces
					' keep their slots in the packed line at a fixed width. Field10 and Field9 are
					' overwritten below.
					_invoiceLines(lineCount).Field5 = Space(5)
					_invoiceLines(lineCount).Field7 = Space(1)
					_invoiceLines(lineCount).Field10 = Space(16)
					_invoiceLines(lineCount).Field9 = Space(7)
					_invoiceLines(lineCount).Field11 = Space(1)
					_invoiceLines(lineCount).Field1 = .TextMatrix(rowIndex, 0)
					_invoiceLines(lineCount).Field2 = .TextMatrix(rowIndex, 1)
					' DocumentKind here is the value held on entry, because NextDocumentNumber
					' refreshes it only later and only when the number is generated.
					_invoiceLines(lineCount).Field12 = Formatting.AmountFormatter.RoundToDecimals(.TextMatrix(rowIndex, 2), SessionState.AppState.ColumnWeights((DocumentKind)))
					_invoiceLines(lineCount).Field6 = .TextMatrix(rowIndex, 3)
					_invoiceLines(lineCount).Field3 = Formatting.AmountFormatter.RoundToDecimals(.TextMatrix(rowIndex, 5), SessionState.AppState.PaymentTermsDays)
					_invoiceLines(lineCount).Field4 = .TextMatrix(rowIndex, 6)
					' The column 7 text is decoded as an amount only when Field4 is nonzero;
					' otherwise it is just trimmed.
					If Val(_invoiceLines(lineCount).Field4) <> 0 Then
						_invoiceLines(lineCount).Field10 = Formatting.AmountFormatter.DecodeAmountText(.TextMatrix(rowIndex, 7))
					Else
						_invoiceLines(lineCount).Field10 = Trim(.TextMatrix(rowIndex, 7))
					End If

					_invoiceLines(lineCount).Field8 = Formatting.AmountFormatter.RoundToDecimals(.TextMatrix(rowIndex, 4), SessionState.AppState.PaymentTermsDays)
					_invoiceLines(lineCount).Field9 = .TextMatrix(rowIndex, 8)
				End If
				rowIndex = rowIndex + 1
				' Collection reads rows 0 to the last grid row, the same rows the stock update
				' reads.
				If rowIndex >= .RowCount Then Exit Do
			Loop
		End With

		If lineCount = 0 Then
			Call QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString(59302), MsgBoxStyle.Critical, Resources2.StringTable.GetString(1720))
			result = 99
		Else
			firstLine = 1
			recordNumber = 1

			' A manually typed number only opens the table, so DocumentKind is not recomputed from
			' the options.
			If chkVariazNumDoc.CheckState = CheckState.Checked Then
				documentNumber = InvoiceNumberBox.Text
				If Data.BatchRunner.OpenTable(Resources2.StringTable.GetString(70), True) = False Then
					result = 99
					Exit Sub
				End If
			Else
				documentNumber = NextDocumentNumber()
				If documentNumber Is Nothing Then
					result = 99
					Exit Sub
				End If
			End If
			' The date comes from the current record, which after NextDocumentNumber is where its
			' scan stopped.
			lastDocDate = ApolloAPI.sx_GetString(Resources2.StringTable.GetString(29676))

			' Checked only for the first number of a kind. A positive DateDiff means the stored
			' date is later than the document date; for example, a stored 10th against a document
			' 8th gives 2 and asks for confirmation, and Cancel aborts and closes the table.
			If Val(documentNumber) = 1 Then
				If Not ApolloAPI.sx_Eof() Then
					If Trim(lastDocDate) <> "" Then
						lastDate = CDate(lastDocDate)
						docDate = CDate(Me.txtDataDoc.Text)
						If DateDiff(DateInterval.Day, docDate, lastDate) > 0 Then
							If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString(60858), CType(MsgBoxStyle.OkCancel + MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, MsgBoxStyle), Resources2.StringTable.GetString(1720)) = MsgBoxResult.Cancel Then
								result = 99
								Call ApolloAPI.sx_Close()
								Exit Sub
							End If
						End If
					End If
				End If
			End If

			Me.InvoiceNumberBox.Text = documentNumber
			If lineCount > 0 Then
				' A number already on file aborts before anything is written.
				If ApolloAPI.sx_Seek(documentNumber) Then
					Call QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString(60984) & documentNumber, MsgBoxStyle.Critical, Resources2.StringTable.GetString(1720))
					Call ApolloAPI.sx_CloseAll()
					result = CInt(Resources2.StringTable.GetString(61058))
					Exit Sub
				End If

				Do
					Call ApolloAPI.sx_Select(Data.BatchRunner.ScanCursorOne)
					Call ApolloAPI.sx_AppendBlank()
					Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString(59744), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(CStr(DocumentKind)))
					Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString(60826), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(documentNumber))
					Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString(29632), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Formatting.AmountFormatter.FormatPaddedValue(CStr(recordNumber), 2)))

					Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString(61082), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtCodCausale.Text)))
					Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString(61106), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(txtFornitore.Text)))
					Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString(61126), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(txtNOTE.Text)))

					If optFattura.Checked = True Then
						Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString(61138), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString(61156)))
					Else
						Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString(61138), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString(61164)))
					End If
					Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString(29676), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtDataDoc.Text))

					' Slots beyond lineCount in the last record are left as the blank append
					' created them.
					For lineNumber = firstLine To firstLine + 14
						If lineNumber <= lineCount Then
							lineIndex = 1 + (lineNumber - firstLine)
							' Each part is padded and then cut to its width, so overlong values
							' are truncated. The widths add up to 167 characters, and Field10
							' comes before Field9.
							lineText = Mid(_invoiceLines(lineNumber).Field1 & Space(13), 1, 13) & Mid(_invoiceLines(lineNumber).Field2 & Space(70), 1, 70) & Mid(_invoiceLines(lineNumber).Field3 & Space(16), 1, 16) & Mid(_invoiceLines(lineNumber).Field4 & Space(10), 1, 10) & Mid(_invoiceLines(lineNumber).Field5 & Space(5), 1, 5) & Mid(_invoiceLines(lineNumber).Field6 & Space(5), 1, 5) & Mid(_invoiceLines(lineNumber).Field7 & Space(1), 1, 1) & Mid(_invoiceLines(lineNumber).Field8 & Space(16), 1, 16) & Mid(_invoiceLines(lineNumber).Field10 & Space(16), 1, 16) & Mid(_invoiceLines(lineNumber).Field9 & Space(7), 1, 7) & Mid(_invoiceLines(lineNumber).Field11 & Space(1), 1, 1) & Mid(_invoiceLines(lineNumber).Field12 & Space(7), 1, 7)
							Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString(29806) & lineIndex.ToString(Resources2.StringTable.GetString(498)), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(lineText & Space(164)))
						End If
					Next
					Call ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString(61172), Val(Formatting.AmountFormatter.RoundToDecimals(Me.txtTotFattura.Text, SessionState.AppState.PaymentTermsDays)))
					Call ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString(61190), Val(Formatting.AmountFormatter.RoundToDecimals(Me.txtTotQuantita.Text, SessionState.AppState.ColumnWeights((DocumentKind)))))
					' Every record stores the total line count, not the number of lines it holds.
					Call ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString(29818), lineCount)
					Call ApolloAPI.sx_Replace(Resources2.StringTable.GetString(59848), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString(480)))
					Call ApolloAPI.sx_Commit()

					firstLine = firstLine + 15
					recordNumber = recordNumber + 1
					If firstLine > lineCount Then Exit Do
				Loop

			End If

			Call ApolloAPI.sx_CloseAll()
			decimals = 2
			' Weights 0 to 4 are used directly as decimal places; any other value keeps 2.
			Select Case SessionState.AppState.ColumnWeights((DocumentKind))
				Case 0
					decimals = 0
				Case 1
					decimals = 1
				Case 2
					decimals = 2
				Case 3
					decimals = 3
				Case 4
					decimals = 4
			End Select

			With Me.flexFatture
				Call Data.BatchRunner.OpenReportExtraColumnAFTable(Resources2.StringTable.GetString(70), True)
				' Reads the grid again instead of _invoiceLines, so the blank rows and the two
				' string-table codes are filtered by the test below.
				For gridRow = 0 To .RowCount - 1
					' Padded to 13 characters, the same width Field1 has in the packed line.
					itemCode = Mid(Trim(.TextMatrix(gridRow, 0)) & Space(13), 1, 13)
					price = Val(Formatting.AmountFormatter.DecodeAmountText((.TextMatrix(gridRow, 4))))
					quantity = 0
					If (Trim(itemCode) <> "" And Trim(itemCode) <> Trim(Resources2.StringTable.GetString(31160))) And Trim(itemCode) <> Trim(Resources2.StringTable.GetString(30530)) Then
						quantity = Val(Formatting.AmountFormatter.DecodeAmountText((.TextMatrix(gridRow, 2))))
						Call ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
						If ApolloAPI.sx_Seek(itemCode) Then
							If optFattura.Checked = True Then
								' The field name is the prefix followed by the kind, so each kind
								' keeps its own running quantity. Invoices add to one set of
								' fields and other documents to another, rounded to the chosen
								' decimals.
								invoiceFieldName = Resources2.StringTable.GetString(61206) & Trim(DocumentKind)
								currentInvoiced = ApolloAPI.sx_GetDouble(invoiceFieldName)
								Call ApolloAPI.sx_PutDouble(invoiceFieldName, System.Math.Round(currentInvoiced + quantity, decimals))
								Call ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString(61236), price)
							Else
								price = Val(Formatting.AmountFormatter.RoundToDecimals(.TextMatrix(gridRow, 4), SessionState.AppState.PaymentTermsDays))
								otherFieldName = Resources2.StringTable.GetString(61256) & Trim(DocumentKind)
								currentOther = ApolloAPI.sx_GetDouble(otherFieldName)
								Call ApolloAPI.sx_PutDouble(otherFieldName, System.Math.Round(currentOther + quantity, decimals))
							End If
							Call ApolloAPI.sx_Commit()
						Else
							' An unknown item is only reported; the loop continues and earlier
							' updates stay committed.
							Call QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString(61274) & itemCode, MsgBoxStyle.Information, Resources2.StringTable.GetString(53912))
						End If
					End If
				Next

				Call ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
				Call ApolloAPI.sx_Close()
			End With

			' Runs only after both tables have been closed.
			Call ExportInvoiceRows()
			result = 1
			Me.txtDataDoc.Focus()
		End If
	End Sub

End Class
End Namespace
