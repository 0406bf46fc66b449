' Handles the invoice entry form's keyboard shortcuts and resets or switches its fields.
' FormKeyDown maps Escape and the F1 to F10 keys to actions: closing, entering a checked date
' period, recomputing or clearing grid rows, account and ledger lookups, cancel and confirm. Most
' branches mark the key handled and exit, so at most one action runs per key press.
' ToggleDeskFields and ResetInvoiceFields share the ContoCode mode and related flags.
' ResetInvoiceFields and LoadSessionStatus each open a table, read from it and call sx_Close
' afterwards.
Imports Formatting
Imports SessionState
Imports AmountTools
Imports CodeUtils
Imports Data
Imports Resources2

Namespace Invoicing6
Partial Friend Class InvoiceEntryForm
	Inherits System.Windows.Forms.Form

	Private Sub FormKeyDown(ByVal a As Object, ByVal c As KeyEventArgs) Handles MyBase.KeyDown

		Dim lKeyAsc As Int16 = CInt(c.KeyCode)
		' Modifier bits such as Shift, Control and Alt sit above the low 16 bits of KeyData, so
		' integer division by &H10000 isolates them.
		Dim lShift As Int16 = CInt(c.KeyData) \ &H10000
		' Every key press is recorded here, including keys that are handled and swallowed later.
		DialogResultCode = lKeyAsc

		' In read-only mode Escape closes at once; otherwise the form closes only after a Yes
		' answer, and a No answer leaves the form open.
		If lKeyAsc = System.Windows.Forms.Keys.Escape Then
			If _readOnlyMode Then
				Me.Close()
				lKeyAsc = 0 : c.Handled = True : Exit Sub
			Else
				Select Case QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(60628), MsgBoxStyle.Question Or MsgBoxStyle.YesNo, StringTable.GetString2(128020))
					Case MsgBoxResult.Yes
						Me.Close()
						lKeyAsc = 0 : c.Handled = True : Exit Sub
				End Select
			End If
		End If

		If Me._readOnlyMode = False Then

			' F3 acts only on two specific controls, whose names are compared in upper case.
			If lKeyAsc = System.Windows.Forms.Keys.F3 And Not Me.ActiveControl Is Nothing Then
				If UCase(Me.ActiveControl.Name) = StringTable.GetString2(484084) Then
					' The date dialog is shown again until both range checks pass; isOk is reset
					' on every pass.
					Do
						Dim isOk As Integer = 0
						Dim dlgData As DateEntry.DateEntryForm = New DateEntry.DateEntryForm
						dlgData.ShowDialog()
						dlgData.Dispose()
						' AppState date strings are parsed as day at offset 0, month at offset 3
						' and year at offset 6. A negative day count means the current date falls
						' before the lower bound held in CurrencyCode.
						Dim nGiorni As Decimal = DateDiff(DateInterval.Day, New DateTime(CInt(AppState.CurrencyCode.Substring(6, 4)), CInt(AppState.CurrencyCode.Substring(3, 2)), CInt(AppState.CurrencyCode.Substring(0, 2))), New DateTime(CInt(AppState.CurrentDateTimeText.Substring(6, 4)), CInt(AppState.CurrentDateTimeText.Substring(3, 2)), CInt(AppState.CurrentDateTimeText.Substring(0, 2))))
						If nGiorni < 0 Then QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(484108), MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) : isOk = 1
						' The second check rejects a current date later than the upper bound in
						' CurrencySymbol, so a valid date lies between the two bounds inclusive.
						nGiorni = DateDiff(DateInterval.Day, New DateTime(CInt(AppState.CurrentDateTimeText.Substring(6, 4)), CInt(AppState.CurrentDateTimeText.Substring(3, 2)), CInt(AppState.CurrentDateTimeText.Substring(0, 2))), New DateTime(CInt(AppState.CurrencySymbol.Substring(6, 4)), CInt(AppState.CurrencySymbol.Substring(3, 2)), CInt(AppState.CurrencySymbol.Substring(0, 2))))
						If nGiorni < 0 Then QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(484232), MsgBoxStyle.Exclamation, StringTable.GetString2(1720)) : isOk = 1
						If isOk = 0 Then Exit Do
					Loop
					lblPeriodoIVA.Text = AppState.DisplayFooterText & StringTable.GetString2(59918) &
										 AppState.PeriodEndText
					lKeyAsc = 0 : c.Handled = True : Exit Sub
				ElseIf UCase(Me.ActiveControl.Name) = StringTable.GetString2(496488) Then
					' On the other F3 control, column 2 of the current row is recomputed from
					' column 0 through CalculateBalance and formatted to two decimals.
					Dim nRiga As Integer = FlexFA.CurrentCell.RowIndex
					Dim cDato As String = Trim(FlexFA.TextMatrix(nRiga, 0))
					Dim nDato As Decimal = AppHelpers.CalculateBalance(cDato)
					FlexFA.TextMatrix(nRiga, 2) = AmountFormatter.FormatDecimal(nDato, 2)
					lKeyAsc = 0 : c.Handled = True : Exit Sub
				End If
			End If


			If lKeyAsc = System.Windows.Forms.Keys.F7 Then
				lKeyAsc = 0
				' F7 triggers the submit handler with cmdCancella as sender only when one of the
				' two flags is set, but the key is swallowed either way.
				If Me.SkipValidation2 Or Me.AllowOverwrite Then
					Call OnSubmitClick(cmdCancella, New System.EventArgs())
				End If
				c.Handled = True
				Exit Sub
			End If


			If lKeyAsc = System.Windows.Forms.Keys.F10 Then
				If Me._readOnlyMode = False Then
					c.Handled = True
					' Moving focus to cmdOK first makes the current control lose focus and raise
					' its leave events before the confirm handler runs.
					cmdOK.Focus()
					Call OnConfirmClicked(cmdOK, New System.EventArgs())
					lKeyAsc = 0
				End If
				Exit Sub
			End If

			'######################################### F1 ########################################################

			If lKeyAsc = System.Windows.Forms.Keys.F1 And Not Me.ActiveControl Is Nothing Then
				If UCase(Me.ActiveControl.Name) = FlexFA.Name.ToUpper() Then
					Dim lRow As Integer = FlexFA.CurrentCell.RowIndex
					' UpdateGridRow takes a Short, so the row index is narrowed with CShort and
					' read back afterwards.
					Dim lRowShort As Short = CShort(lRow) : UpdateGridRow(lRowShort, StringTable.GetString2(59224))
					lRow = CInt(lRowShort)
				End If
				c.Handled = True
				Exit Sub
			End If


			If lKeyAsc = System.Windows.Forms.Keys.F2 Then
				' The form stays hidden while the search and ledger dialogs are open and is shown
				' again once the loop ends.
				Me.Visible = False

				Dim strHelp As String = ""
				'ricerca contropartita
				Dim ctlContr As Control
				ctlContr = Me.ActiveControl
				Dim strS As String = LastCode.Trim()
				' LastCode pre-fills the search only if it has exactly 7 characters, has a
				' positive numeric value and passes IsFormattedCode.
				If strS.Length = 7 AndAlso Val(strS) > 0 AndAlso AppHelpers.IsFormattedCode(strS) Then
					strHelp = strS
				End If

				Dim objConto As AccountDialogs.DocumentSearchForm
				Dim objContoCorr As LedgerViewer.LedgerForm
				' Each pass builds a fresh search form linked to a fresh ledger form through
				' _resultRecord. Escape ends the loop; any other exit loads the ledger and shows
				' it if loading succeeds. Later passes start with an empty search field.
				Do
					objConto = New AccountDialogs.DocumentSearchForm
					objContoCorr = New LedgerViewer.LedgerForm
					objConto._resultRecord = objContoCorr
					objConto.mskConto.Text = strHelp
					Call objConto.ShowDialog(Me)
					If objConto.ExitKey <> System.Windows.Forms.Keys.Escape Then
						If objContoCorr.LoadLedger() Then
							Call objContoCorr.ShowDialog()
						End If
					Else
						' Both forms are disposed here because the Exit Do skips the disposal at
						' the end of the loop body.
						objContoCorr.Dispose() : objConto.Dispose()
						Exit Do
					End If
					objContoCorr.Dispose() : objConto.Dispose()
					strHelp = ""
				Loop
				Me.Visible = True

				lKeyAsc = 0 : c.Handled = True : Exit Sub
			End If

			If lKeyAsc = System.Windows.Forms.Keys.F4 Then
				lKeyAsc = 0

				Dim objCalcolatrice As Invoicing2.AccountEntryForm = New Invoicing2.AccountEntryForm
				Call objCalcolatrice.ShowDialog()

				c.Handled = True
				Exit Sub
			End If

			If lKeyAsc = System.Windows.Forms.Keys.F6 Then
				' Passing False keeps the current mode value, so the layout is rebuilt from
				' ContoCode as it stands.
				Call ToggleDeskFields(False)
				lKeyAsc = 0 : c.Handled = True : Exit Sub
			End If

			If lKeyAsc = System.Windows.Forms.Keys.F5 Then
				Dim ndx As Object
				ndx = FlexFA.CurrentCell.RowIndex

				If AppState.IsAutoSave Then
					' F5 clears the current row: column 5 is set according to IsAutoSave and the
					' other six columns are set to one fixed entry.
					FlexFA.TextMatrix(ndx, 5) = StringTable.GetString2(8578)
				Else
					FlexFA.TextMatrix(ndx, 5) = StringTable.GetString2(1580)
				End If

				FlexFA.TextMatrix(ndx, 0) = StringTable.GetString2(480)
				FlexFA.TextMatrix(ndx, 1) = StringTable.GetString2(480)
				FlexFA.TextMatrix(ndx, 2) = StringTable.GetString2(480)
				FlexFA.TextMatrix(ndx, 3) = StringTable.GetString2(480)
				FlexFA.TextMatrix(ndx, 4) = StringTable.GetString2(480)
				FlexFA.TextMatrix(ndx, 6) = StringTable.GetString2(480)

				ndx = 1
				Dim y As Object
				' The cursor goes to the row just before the first of rows 0 to 4 with an empty
				' column 0. With rows 0 and 1 filled and row 2 empty, ndx becomes 2 and then 1.
				' With row 0 empty it stays 0. With no empty row, ndx keeps its start value 1 and
				' becomes 0.
				For y = 0 To 4
					If Trim(FlexFA.TextMatrix(y, 0)) = "" Then
						ndx = y
						Exit For
					End If
				Next
				If ndx > 0 Then ndx = ndx - 1
				FlexFA.CurrentCell = FlexFA(0, ndx)

				c.Handled = True
			End If
		End If
	End Sub

	''' <summary>
	''' When a is True, ContoCode and both desk flags are first swapped between the two entries.
	''' Each layout branch below then sets ContoCode to the opposite entry as well.
	''' </summary>
	Private Sub ToggleDeskFields(Optional ByVal a As Boolean = False)
		If a Then
			If Me.ContoCode = StringTable.GetString2(46) Then
				Me.ContoCode = StringTable.GetString2(64) : Me._deskFlagA = StringTable.GetString2(64) : Me._deskFlagB = StringTable.GetString2(64)
			Else
				Me.ContoCode = StringTable.GetString2(46) : Me._deskFlagA = StringTable.GetString2(46) : Me._deskFlagB = StringTable.GetString2(46)
			End If
		End If

		If Me.ContoCode = StringTable.GetString2(46) Then
			' Padding with 80 spaces keeps Mid from running short. The text's first three
			' characters are replaced by the prefix, and what follows is cut or padded to 72
			' characters.
			Me.mskDeskOp.Text = StringTable.GetString2(251614) & Mid(mskDeskOp.Text & Space(80), 4, 72)
			Me.txtDeskFT_Dogana.Text = StringTable.GetString2(251614) & Mid(txtDeskFT_Dogana.Text & Space(80), 4, 72)
			'descrizione spedizione
			Me.txtDescrizioneSpedizione.Text = StringTable.GetString2(251614) & Mid(txtDescrizioneSpedizione.Text & Space(80), 4, 72)
			Me.frameElenchi.Visible = True
			' The reference year is taken from characters 7 to 10 of the VAT date text.
			Me.txtAnnoFatRif.Text = Mid(Me.txtDataIVA.Text, 7, 4)

			Me.ContoCode = StringTable.GetString2(64) : Me._currency = StringTable.GetString2(46) : Me._bankName = StringTable.GetString2(46) : Me._docTypeFlagC = StringTable.GetString2(46)
			Me.lblTipoDoc.Text = StringTable.GetString2(496504)
			Call UpdateStatusBar()
		Else
			Me.mskDeskOp.Text = StringTable.GetString2(483188) & Mid(mskDeskOp.Text & Space(80), 4, 72)
			Me.txtDeskFT_Dogana.Text = StringTable.GetString2(483188) & Mid(txtDeskFT_Dogana.Text & Space(80), 4, 72)
			'descrizione spedizione
			Me.txtDescrizioneSpedizione.Text = StringTable.GetString2(483188) & Mid(txtDescrizioneSpedizione.Text & Space(80), 4, 72)
			Me.frameElenchi.Visible = False
			Me.txtAnnoFatRif.Text = Mid(Me.txtDataIVA.Text, 7, 4)

			Me.ContoCode = StringTable.GetString2(46) : Me._currency = StringTable.GetString2(64) : Me._bankName = StringTable.GetString2(64) : Me._docTypeFlagC = StringTable.GetString2(64)
			Me.lblTipoDoc.Text = StringTable.GetString2(496556)
			Call UpdateStatusBar()

		End If
	End Sub

	Private Sub ResetInvoiceFields()
		Me.CombinedAddress = ""
		' The total fields get their upper and lower limits from AppState on every reset.
		txtTotFattura.MaxNumber = Convert.ToInt64(AppState.Increment) : txtTotFattura.MinNumber = Convert.ToInt64(AppState.MinimumValue)
		txtTotDogana.MaxNumber = Convert.ToInt64(AppState.Increment) : txtTotDogana.MinNumber = Convert.ToInt64(AppState.MinimumValue)
		If Me.OperationMode = StringTable.GetString2(135300) Then
			Me.CounterPlusOne = "" : Me.CounterPlusTwo = "" : Me.CurrentNumber = ""

		End If
		Dim c As String
		Dim i As Integer
		Dim w As Integer
		' Column 6 of rows 0 to 4 is set in both grids to the entry chosen by IsAutoSave.
		For w = 0 To 4
			If AppState.IsAutoSave Then
				FlexFA.TextMatrix(w, 6) = StringTable.GetString2(8578) : Me.FlexFA_DOGANA.TextMatrix(w, 6) = StringTable.GetString2(8578)
			Else
				FlexFA.TextMatrix(w, 6) = StringTable.GetString2(1580) : Me.FlexFA_DOGANA.TextMatrix(w, 6) = StringTable.GetString2(1580)
			End If
		Next

		AppState.DecimalDigits = 2
		i = 0
		' All three VAT codes start from _defaultVatCode, and their descriptions are looked up
		' further down.
		Me._postalCode = Me._defaultVatCode
		Me._country = Me._defaultVatCode
		Me._taxCode = Me._defaultVatCode
		Me.ContoCode = StringTable.GetString2(46)
		Me._currency = StringTable.GetString2(64)
		Me._bankName = StringTable.GetString2(64)
		Me._docTypeFlagC = StringTable.GetString2(64)
		Me._registrationDate = AppState.LastRunStamp
		Me._documentDate = AppState.LastRunStamp

		txtDataIVA.Text = AppState.LastRunStamp
		Me.mskDataDoc.Text = Me._documentDate
		Me.mskDataReg.Text = Me._registrationDate
		Me.txtDataDocSped.Text = Me._documentDate
		Me.lblTipoDoc.Text = StringTable.GetString2(496556)

		Me.StatusBar1.Items(6).Text = StringTable.GetString2(485102)

		Dim d As String = ""

		' The month comes from characters 4 and 5 of the document date and is formatted through a
		' string-table pattern. The year is the two digits at characters 9 and 10.
		Dim d_meseProtocollo As String = Val(Mid(Me._documentDate, 4, 2)).ToString(StringTable.GetString2(498))
		Dim d_annoProtocollo As String = Mid(Me._documentDate, 9, 2)
		txtDataIVA.Text = Mid(AppState.LastRunStamp, 1, 3) & d_meseProtocollo & StringTable.GetString2(190006) & d_annoProtocollo

		' If the table cannot be opened, the method returns before the three descriptions are
		' filled.
		If BatchRunner.OpenReportTertiaryTable("", True) = False Then Call Apollo.ApolloAPI.sx_Close() : Exit Sub
		Dim cCodice As String = ""
		Dim cDescrizione As String = ""
		' cCodice and cDescrizione are reused for all three lookups, so each description is read
		' right after its own call.
		Call RecordLookup.FindRecord(Me._postalCode, cCodice, cDescrizione, True) : Me.txtCodIVAACQ.Text = Me._postalCode : Me.txtDeskIVAACQ.Text = cDescrizione
		Call RecordLookup.FindRecord(Me._country, cCodice, cDescrizione, True) : Me.txtCodIVAACQ2.Text = Me._country : Me.txtDeskIVAACQ2.Text = cDescrizione
		Call RecordLookup.FindRecord(Me._taxCode, cCodice, cDescrizione, True) : Me.txtCodIVAACQ3.Text = Me._taxCode : Me.txtDeskIVAACQ3.Text = cDescrizione
		Call Apollo.ApolloAPI.sx_Close()
	End Sub

	Private Sub LoadSessionStatus()
		Dim cDoc As String = StringTable.GetString2(894)
		' The last record is read by moving to the bottom of the table, and the table is closed
		' once its value is normalized.
		BatchRunner.Please_Wait_2("", True) : Apollo.ApolloAPI.sx_GoBottom()
		Dim cUltimo As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(134854))
		cDoc = AmountFormatter.NormalizeTextSafe(cUltimo) : Call Apollo.ApolloAPI.sx_Close()

		Me.CurrentNumber = AmountFormatter.IncrementWithLimits(cDoc)
		' If the incremented number equals this string-table entry, no next number is usable, so
		' the form hides and closes.
		If Me.CurrentNumber = StringTable.GetString2(30804) Then
			Me.Visible = False : Me.Close() : Exit Sub
		End If

	End Sub
End Class
End Namespace
