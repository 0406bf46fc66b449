' Handles editing in the invoice lines grid (flexFatture) and the form's keyboard shortcuts. After
' each cell edit, the value is normalised by column, lookup dialogs are opened for the codes in
' columns 6 and 11, totals are recalculated and the next cell is chosen through NextCurrentRow and
' NextCurrentCol. The _dataLoaded flag is shared by these handlers: while it is True, the column
' 1, 3, 6 and 11 rules and the date check are skipped. Function keys insert, fill, remove or save
' rows, and two buttons copy the invoice total into either the cash field or the electronic
' payment field.
Imports SessionState

Namespace Invoicing3
Partial Friend Class InvoiceEntryForm
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Runs after any cell edit. Each column index selects its own normalising rule. After that,
	''' column 0 hands the row to EditInvoiceRow, and any other column recalculates totals and
	''' advances the cursor.
	''' </summary>
	Private Sub HandleGridCellEdited(ByVal a As Object, ByVal c As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexFatture.CellEndEdit
		Dim LenTrim As Integer
		Dim CodCau As String
		Dim CodIva1 As String
		Dim xvalore As String
		Dim DescrSottCt As String
		Dim IndexStr As Integer
		Dim CtrimKey As String
		Dim OkCod As Boolean
		Dim myCampo As String
		Dim CxLen As Integer
		Dim N As Integer
		Dim ByteX As Integer
		Dim ByteZ As String
		Dim RowMem As String
		Dim MyCausInt As String
		Dim RowF9 As Integer
		Dim ColF9 As Integer
		Dim MyCampo1 As String
		Dim MyTesto As String
		Dim FlexGridX1 As UC_FLEXGRID.UC_DataGridView
		Dim myQnt As Decimal
		' Keeps the trimmed text the user typed, before any rule below rewrites the cell.
		_lastCellText = Trim(flexFatture.TextMatrix(c.RowIndex, c.ColumnIndex))
		Dim MyStringa As String = ""
		RowF9 = c.RowIndex
		ColF9 = c.ColumnIndex
		FlexGridX1 = flexFatture

		If c.ColumnIndex = 11 And _dataLoaded = False Then
			myCampo = UCase(Trim(flexFatture.TextMatrix(c.RowIndex, c.ColumnIndex)))
			' Codes above 400 are rejected by blanking the cell, so "450" becomes "".
			If Val(myCampo) > 400 Then
				flexFatture.TextMatrix(c.RowIndex, c.ColumnIndex) = ""
			ElseIf Val(Mid(myCampo & Space(1), 1, 1)) = 0 Or Val(myCampo) = 0 Then
				If Mid(myCampo & Space(1), 1, 1) = Resources2.StringTable.GetString2(106) Then
					Dim frm As New VatRates.VatRateForm
					With frm
						' SetupGrid is given the typed code and may resolve it on its own. The
						' dialog opens only when the resolved code differs from the typed one, and
						' column 12 then receives the rate, not the description.
						._selectedCode = myCampo
						.SetupGrid()
						CodIva1 = Trim(._selectedCode)
						CtrimKey = ._selectedDescription
						DescrSottCt = ._selectedRate
						If CodIva1 <> myCampo Or Len(CodIva1) <> Len(myCampo) Then
							.ShowDialog()
							CodIva1 = Trim(._selectedCode)
							CtrimKey = ._selectedDescription
							DescrSottCt = ._selectedRate
						End If

						.Close()
						.Dispose()
					End With

					With flexFatture
						.TextMatrix(c.RowIndex, 11) = CodIva1
						.TextMatrix(c.RowIndex, 12) = DescrSottCt
					End With
				Else
					' Val turns non-numeric text into 0, and Str adds a leading space for
					' non-negative numbers, so "X" is stored as " 0".
					flexFatture.TextMatrix(c.RowIndex, c.ColumnIndex) = Str(Val(myCampo))
				End If
			Else
				Dim MyX As String
				' A numeric code from 1 to 400 is kept, with one string-table substring replaced
				' by another, ignoring case.
				MyX = Replace(myCampo, Resources2.StringTable.GetString2(17202), Resources2.StringTable.GetString2(584), 1, -1, vbTextCompare)
				FlexGridX1.TextMatrix(c.RowIndex, c.ColumnIndex) = MyX
			End If
		End If
		If c.ColumnIndex = 1 And _dataLoaded = False Then
			MyTesto = flexFatture.TextMatrix(c.RowIndex, c.ColumnIndex)
			' Every character outside printable ASCII 32-126 becomes a space. For example, "Abc"
			' followed by a tab becomes "Abc ", and then "Abc".
			For ByteX = 1 To Len(MyTesto)
				ByteZ = Mid(MyTesto, ByteX, 1)
				If Asc(ByteZ) < 32 Or Asc(ByteZ) > 126 Then
					'sostituisce l'asc <32 o >126 con SPACE
					Mid(MyTesto, ByteX, 1) = Space(1)
				End If
			Next ByteX
			MyTesto = RTrim(MyTesto)
			IndexStr = 1
			RowMem = flexFatture.TextMatrix(c.RowIndex, 0)
			' The description is always stored at exactly 70 characters: shorter text is padded
			' with spaces and longer text is cut.
			flexFatture.TextMatrix(c.RowIndex, c.ColumnIndex) = Mid(MyTesto & Space(70), 1, 70)

		End If
		If c.ColumnIndex = 3 And _dataLoaded = False Then
			MyTesto = flexFatture.TextMatrix(c.RowIndex, c.ColumnIndex)
			flexFatture.TextMatrix(c.RowIndex, c.ColumnIndex) = UCase(MyTesto)
		End If
		If c.ColumnIndex = 6 And _dataLoaded = False Then
			' Raised before LoadInvoiceRows so that CellEndEdit events fired while it fills the
			' grid skip the column 1, 3, 6 and 11 rules. It is reset afterwards.
			_dataLoaded = True
			CodCau = flexFatture.TextMatrix(c.RowIndex, c.ColumnIndex)
			CodCau = UCase(Replace(CodCau, Resources2.StringTable.GetString2(1308), Resources2.StringTable.GetString2(480)))
			OkCod = False
			' A code is accepted without the dialog only when the matching AppState flag is on,
			' its first two characters equal the expected prefix and characters 3-4 read as a
			' number above 0. The fixed description then comes from the string table.
			If AppState.IsReportLocked Then
				If Mid(CodCau, 1, 2) = Resources2.StringTable.GetString2(31878) And Val(Mid(CodCau, 3, 2)) > 0 Then
					OkCod = True
					MyCausInt = Resources2.StringTable.GetString2(31886)
				End If
			End If
			If AppState.IsConnected Then
				If Mid(CodCau, 1, 2) = Resources2.StringTable.GetString2(31918) And Val(Mid(CodCau, 3, 2)) > 0 Then
					OkCod = True
					MyCausInt = Resources2.StringTable.GetString2(31926)
				End If
			End If
			If OkCod Then
				xvalore = CodCau
			Else
				' PopulateForm starts from a known description value. The dialog is shown only if
				' that value is unchanged, meaning the code was not resolved.
				Dim CICont1 As New App.VatDetails.VatRateForm
				With CICont1
					.SelectedCode = Trim(CodCau)
					.SelectedDescription = Resources2.StringTable.GetString2(30560)
					.PopulateForm()
					.IsClosing = False

					If .SelectedDescription = Resources2.StringTable.GetString2(30560) Then
						.ShowDialog()
					End If
					xvalore = .SelectedCode
					MyCausInt = .SelectedDescription
					.Close()
					.Dispose()
				End With
			End If
			' The chosen code goes into column 6 and its description into column 7, the next
			' column, before the rows are reloaded.
			flexFatture.TextMatrix(c.RowIndex, c.ColumnIndex) = xvalore
			FlexGridX1.TextMatrix(c.RowIndex, c.ColumnIndex + 1) = MyCausInt
			LoadInvoiceRows()
			_dataLoaded = False
		End If
		If c.ColumnIndex = 4 Or c.ColumnIndex = 5 Then
			MyStringa = flexFatture.TextMatrix(c.RowIndex, c.ColumnIndex)
			' Val reads only the leading number, so "12abc" becomes 12.
			myQnt = Val(MyStringa)

			If c.ColumnIndex = 4 Then

				' Column 4 takes its decimal count from AppState.PaymentTermsDays, while column 5
				' always takes 2 decimals. Both are formatted in a 15-character field.
				Calculation.DecimalFieldFormatter.FormatDecimalField(myQnt, MyTesto, 15, AppState.PaymentTermsDays)
			Else

				Calculation.DecimalFieldFormatter.FormatDecimalField(myQnt, MyTesto, 15, 2)
			End If

			flexFatture.TextMatrix(c.RowIndex, c.ColumnIndex) = MyTesto
			' For document types 0 and 4, or when column 4 is hidden, the column 5 value is copied
			' into column 4, and columns 2 and 3 are overwritten with fixed string-table values.
			If AppState.RecentFiles(_documentType) = 0 Or AppState.RecentFiles(_documentType) = 4 Or FlexGridX1.ColHidden(4) Then
				'i dati della QNT vengono riportati nella DESCRIZIONE
				With flexFatture
					MyCampo1 = .TextMatrix(c.RowIndex, 5)
					.TextMatrix(c.RowIndex, 2) = Resources2.StringTable.GetString2(16796)
					.TextMatrix(c.RowIndex, 3) = Resources2.StringTable.GetString2(480)
					.TextMatrix(c.RowIndex, 4) = MyCampo1
				End With
			End If

		End If
		If c.ColumnIndex = 2 Then
			MyStringa = flexFatture.TextMatrix(c.RowIndex, c.ColumnIndex)
			MyStringa = Trim(MyStringa)
			' A value starting with the separator gets a prefix so that it reads as a number. The
			' text is then cut to 7 characters.
			LenTrim = InStr(1, MyStringa, Resources2.StringTable.GetString2(584), vbTextCompare)
			If LenTrim = 1 Then
				MyStringa = Resources2.StringTable.GetString2(1580) & MyStringa
			End If
			CxLen = Len(MyStringa)
			If CxLen > 7 Then MyStringa = Mid(MyStringa, 1, 7)
			N = 2
			CxLen = Len(MyStringa)
			LenTrim = InStr(1, MyStringa, Resources2.StringTable.GetString2(584), vbTextCompare)
			' The decimal count is the number of characters after the separator, and defaults to 2
			' when there is none. For a 6-character value with the separator at position 3, N = 6
			' - 3 = 3.
			If LenTrim > 0 Then N = CxLen - LenTrim
			MyTesto = Formatting.AmountFormatter.FormatDecimal(Val(MyStringa), N)
			flexFatture.TextMatrix(c.RowIndex, c.ColumnIndex) = MyTesto
		End If
		If c.ColumnIndex = 13 Then
			' Val yields a Double, and Math.Round rounds halves to even (2.5 gives 2). Only the
			' upper bound is enforced, so 12345.6 becomes 9999.
			myQnt = Math.Round(Val(FlexGridX1.TextMatrix(c.RowIndex, c.ColumnIndex)), 0)
			If myQnt > 9999 Then myQnt = 9999
			FlexGridX1.TextMatrix(c.RowIndex, c.ColumnIndex) = myQnt.ToString()
		End If
		If c.ColumnIndex = 0 Then
			Dim IndClinew As Integer
			' EditInvoiceRow returns the row the cursor should move to next, and the cursor is
			' placed in column 0 of that row.
			IndClinew = EditInvoiceRow(c.RowIndex, False)
			Call RecalculateTotals(False)
			flexFatture.NextCurrentRow = IndClinew
			If AppState.RecentFiles(_documentType) = 4 Or AppState.RecentFiles(_documentType) = 0 Then
				flexFatture.NextCurrentCol = 0
			Else
				flexFatture.NextCurrentCol = 0
			End If
		Else
			Call RecalculateTotals(False)
			With flexFatture
				If .OnEnterGoNextCol Then
					' A value of -1 means no target has been set, so the default target is the
					' cell to the right of the one just edited.
					If .NextCurrentRow = -1 Then .NextCurrentRow = RowF9
					If .NextCurrentCol = -1 Then .NextCurrentCol = ColF9 + 1
					' Hidden columns are skipped. Going past the last column wraps to column 0 of
					' the next row, and the row is clamped to the last grid row.
					Do While .NextCurrentCol > .ColumCount - 1 OrElse .Columns(.NextCurrentCol).Visible = False
						.NextCurrentCol = .NextCurrentCol + 1
						If .NextCurrentCol > .ColumCount - 1 Then
							.NextCurrentCol = 0
							.NextCurrentRow = .NextCurrentRow + 1
							If .NextCurrentRow > .RowCount - 1 Then .NextCurrentRow = .RowCount - 1
						End If
					Loop
					If .NextCurrentCol > .ColumnCount - 1 Then
						.NextCurrentCol = 0
						.NextCurrentRow = .NextCurrentRow + 1
						If .NextCurrentRow > .RowCount - 1 Then .NextCurrentRow = .RowCount - 1
					End If
				End If
			End With
			FlexGridX1 = Nothing
		End If
	End Sub

	''' <summary>
	''' Form-level key handler. Escape is handled first, then F9 while busy; all other keys are
	''' ignored while busy or when closing without a prompt.
	''' </summary>
	Private Sub HandleKeyDown(ByVal a As Object, ByVal c As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		If c.KeyCode = Keys.None Then Exit Sub

		If c.KeyCode = Keys.Escape Then
			' Sets ExitCode 27, the Escape key value, and closes the form at once. Without this
			' flag, the user must first confirm an OK/Cancel prompt and ValidateState runs before
			' closing.
			If _closeWithoutPrompt Then
				ExitCode = 27
				_closeRequested = True
				Me.Close()
				Exit Sub
			End If
			If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(97992), MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Ok Then
				ValidateState()
				ExitCode = 27
				_closeRequested = True
				Me.Close()
				Me.Close()
				Exit Sub
			End If

		End If
		Dim MyCampo As String
		Dim RowFattura As Integer
		Dim ColFattura As Integer
		Dim ColFattura1 As Integer
		Dim CodICa As String
		Dim SottoctrimKey As String
		Dim CtrimDescr As String
		Dim myVoce As String
		Dim uaa As Integer
		Dim rigsel As Short
		Dim frmSel As GridForms.GridSelectionForm
		' While busy, F9 acts as the OK button.
		If c.KeyCode = Keys.F9 And _isBusy Then
			c.Handled = True
			OkButtonClick(Nothing, Nothing)
			Exit Sub
		End If
		If _isBusy Then Exit Sub
		If _closeWithoutPrompt Then Exit Sub
		' When the active control has the expected name and the current row has text in column 0,
		' 1, 3 or 5, F10 recalculates totals and then saves.
		If c.KeyCode = Keys.F10 Then
			If Me.ActiveControl.Name = Resources2.StringTable.GetString2(26644) Then
				With flexFatture
					RowFattura = CInt(flexFatture.CurrentCell.RowIndex)
					ColFattura = CInt(flexFatture.CurrentCell.ColumnIndex)
					If Trim(.TextMatrix(RowFattura, 0)) <> "" Or Trim(.TextMatrix(RowFattura, 1)) <> "" Or Trim(.TextMatrix(RowFattura, 3)) <> "" Or Trim(.TextMatrix(RowFattura, 5)) <> "" Then RecalculateTotals(False)
				End With
			End If
			_dataLoaded = False
			SaveInvoice(cmdOK, New System.EventArgs())
			c.Handled = True

			Exit Sub
		Else
			MyCampo = UCase(Trim(Me.ActiveControl.Name))
			' The remaining shortcuts apply only when the active control's upper-cased name
			' matches one of two string-table names.
			If MyCampo = Resources2.StringTable.GetString2(98040) Or MyCampo = Resources2.StringTable.GetString2(1567) Then
				Try
					If c.KeyCode = Keys.F7 Then
						Call ComputeNetFromGross()
						c.Handled = True
						Exit Sub
					End If
					ColFattura = CInt(flexFatture.CurrentCell.ColumnIndex)
					ColFattura1 = CInt(flexFatture.CurrentCell.ColumnIndex)
					RowFattura = CInt(flexFatture.CurrentCell.RowIndex)
					' Up on the first row is swallowed so the cursor stays at row 0, column 0.
					If c.KeyCode = Keys.Up Then
						If RowFattura = 0 Then
							c.SuppressKeyPress = True
							flexFatture.NextCurrentRow = 0
							flexFatture.NextCurrentCol = 0
							Exit Sub
						End If
					End If
					MyCampo = Me.ActiveControl.Name
					' F6 clears column 0, then lets EditInvoiceRow edit the row in its second
					' mode.
					If c.KeyValue = 117 Then
						flexFatture.TextMatrix(RowFattura, 0) = Resources2.StringTable.GetString2(480)
						Dim IndClinew As Integer
						IndClinew = EditInvoiceRow(RowFattura, True)
						Call RecalculateTotals(False)
						flexFatture.NextCurrentRow = IndClinew
						If AppState.RecentFiles(_documentType) = 4 Or AppState.RecentFiles(_documentType) = 0 Then
							flexFatture.NextCurrentCol = 0
						Else
							flexFatture.NextCurrentCol = 0
						End If
						Exit Sub
					End If
					' F12 inserts each non-blank selected item as a new row, starting at the
					' current row, so the items keep their list order.
					If c.KeyValue = 123 Then
						frmSel = New GridForms.GridSelectionForm
						With frmSel
							.ShowDialog()
							If .Accepted Then
								Dim CustList As List(Of String)
								CustList = .GetNonBlankItems()
								rigsel = flexFatture.CurrentCell.RowIndex
								'aggiunge
								For Each myitem As String In CustList
									myVoce = Trim(myitem)
									If myVoce <> "" Then
										With flexFatture
											.AddItem("", rigsel)
											.TextMatrix(rigsel, 0) = Resources2.StringTable.GetString2(30530)
											.TextMatrix(rigsel, 1) = myVoce
											.TextMatrix(rigsel, 2) = Resources2.StringTable.GetString2(480)
											.TextMatrix(rigsel, 3) = Resources2.StringTable.GetString2(480)
											.TextMatrix(rigsel, 4) = Resources2.StringTable.GetString2(480)
											rigsel = rigsel + 1
										End With
									End If
								Next
							End If
							.Close()
							.Dispose()
						End With
					End If
					' F1 in visible column 11 always opens the VAT rate dialog with an empty
					' starting code, then writes the code and rate as the column 11 edit rule
					' does.
					If c.KeyValue = 112 Then ''Eventuale IVA x categorie e tasto F1
						If Not flexFatture.ColHidden(11) Then
							If RowFattura >= 0 And ColFattura1 = 11 Then
								Dim CICont As New VatRates.VatRateForm
								CICont._selectedCode = ""
								CICont.SetupGrid()
								CICont.ShowDialog()
								CodICa = Trim(CICont._selectedCode)
								SottoctrimKey = CICont._selectedDescription
								CtrimDescr = CICont._selectedRate
								CICont.Close()
								CICont.Dispose()
								With flexFatture
									.TextMatrix(RowFattura, 11) = CodICa
									.TextMatrix(RowFattura, 12) = CtrimDescr
								End With
								RecalculateTotals(False)
								Exit Sub
							End If
						End If
					End If
					' F3 fills the current row with fixed values in columns 0, 2, 3, 4 and 13,
					' then moves to column 1.
					If c.KeyValue = 114 Then
						With flexFatture
							.TextMatrix(RowFattura, 0) = Resources2.StringTable.GetString2(31160)
							.TextMatrix(RowFattura, 2) = Resources2.StringTable.GetString2(16796)
							.TextMatrix(RowFattura, 3) = Resources2.StringTable.GetString2(480)
							.TextMatrix(RowFattura, 13) = Resources2.StringTable.GetString2(16796)
							.TextMatrix(RowFattura, 4) = 0
							flexFatture.CurrentCell = flexFatture(1, RowFattura)
						End With

						Exit Sub
					End If
					' Inserts a row above the current one, fills its default columns and puts the
					' cursor in column 1 of the new row.
					If c.KeyValue = 119 Then ''// F8 inserimento riga
						With flexFatture
							rigsel = RowFattura
							.AddItem("", rigsel)
							.TextMatrix(RowFattura, 0) = Resources2.StringTable.GetString2(30530)
							.TextMatrix(RowFattura, 2) = Resources2.StringTable.GetString2(480)
							.TextMatrix(RowFattura, 3) = Resources2.StringTable.GetString2(480)
							.TextMatrix(RowFattura, 13) = Resources2.StringTable.GetString2(480)
							.TextMatrix(RowFattura, 4) = Resources2.StringTable.GetString2(1580)
							flexFatture.CurrentCell = flexFatture(1, RowFattura)
						End With
						Exit Sub
					End If
					' F5 removes the current row and appends an empty one at the end, so the row
					' count stays the same.
					If c.KeyValue = 116 Then
						With flexFatture
							.RemoveItem(RowFattura)
							.AddItem(Resources2.StringTable.GetString2(480), -1)
							RecalculateTotals(False)
						End With
						Exit Sub
					End If

				Catch exxc As Exception
					' Any error from the shortcuts above is only shown in a message box; the key
					' event then continues unhandled.
					MsgBox(exxc.Message)
				End Try
			End If
		End If

	End Sub
	'fine giri x attivare la tastiera sul contanti o elettronico
	Private Sub CopyTotalToCash(ByVal a As Object, ByVal c As System.EventArgs) Handles btnContanti.Click
		' The cash and electronic fields are mutually exclusive: the total goes into one and the
		' other is cleared.
		_cashPaymentChecked = True
		Me.txtContanti.Text = Me.txtTotFattura.Text
		Me.txtElettronico.Text = ""
	End Sub

	Private Sub CopyTotalToElectronic(ByVal a As Object, ByVal c As System.EventArgs) Handles btnElettronico.Click
		_cashPaymentChecked = False
		Me.txtContanti.Text = ""
		Me.txtElettronico.Text = Me.txtTotFattura.Text
	End Sub
	''' <summary>
	''' Refreshes the status bar each time the grid gains focus.
	''' </summary>
	Private Sub HandleSetupRequested(ByVal a As Object, ByVal c As System.EventArgs) Handles flexFatture.Enter
		Call UpdateStatusBar()
	End Sub
	''' <summary>
	''' Checks the document date when the field loses focus, except while _dataLoaded is set.
	''' </summary>
	Private Sub ValidateDocumentDate(ByVal a As Object, ByVal c As System.ComponentModel.CancelEventArgs) Handles txtDataDoc.Validating
		Dim XDataScad1 As Date
		Dim xdata As String
		If _dataLoaded Then Exit Sub
		' An empty date defaults to the current date text.
		If Me.txtDataDoc.Text.Trim() = "" Then Me.txtDataDoc.Text = AppState.CurrentDateTimeText
		xdata = Me.txtDataDoc.Text
		' Characters 7-10 are read as the year. A year later than the current one, or text that is
		' not a date, is reported and replaced with today's date.
		If Val(Mid(xdata, 7, 4)) > Val(Mid(AppState.CurrentDateTimeText, 7, 4)) Or Not IsDate(Me.txtDataDoc.Text) Then
			QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(62608), MsgBoxStyle.Information, Resources2.StringTable.GetString2(53912))
			Me.txtDataDoc.Text = AppState.CurrentDateTimeText
			Exit Sub
		ElseIf Val(Mid(xdata, 7, 4)) < Val(Mid(AppState.CurrentDateTimeText, 7, 4)) Then
			QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(62644), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
		End If
		XDataScad1 = xdata
		' XDataScad1 can be converted here because invalid dates have already returned above. A
		' positive DateDiff from now, in the string-table interval, shows a warning that includes
		' today's date.
		If DateDiff(Resources2.StringTable.GetString2(98066), Now, XDataScad1) > 0 Then
			QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(96832) & Format(Now, Resources2.StringTable.GetString2(1114)), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
		End If
	End Sub
	''' <summary>
	''' Scrolls the grid to the top and selects row 0, column 0.
	''' </summary>
	Private Sub ResetGridView(ByVal a As Object, ByVal c As System.EventArgs)
		'non eliminare....lo riaggancerò
		flexFatture.TopRow = 0
		flexFatture.Row = 0 : flexFatture.Col = 0
		flexFatture.Refresh()
	End Sub

End Class
End Namespace
