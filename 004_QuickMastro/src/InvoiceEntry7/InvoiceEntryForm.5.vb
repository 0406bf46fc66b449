' Handles function-key shortcuts for an invoice-entry form and resets the form for a new entry.
' OnFormKeyDown closes the form on Escape, asking first unless read-only; when not read-only it
' dispatches F1–F7 and F10 to date checks, balance recalculation, row editing and clearing, search
' dialogs, mode switching, cancel and confirm. SwitchOperationMode toggles ModeFlag between two
' resource values and redraws the description prefixes, label and swapped FlexGC columns to match.
' ResetForm clears the grids, opens a table, looks up account descriptions through FindRecord, and
' derives the dates from AppState.LastRunStamp.
Imports QuickMastro
Imports SessionState
Imports Data.BatchRunner
Imports AccountDialogs
Imports LedgerViewer
Imports DateEntry
Imports AmountTools.AppHelpers
Imports Invoicing2
Imports Formatting.AmountFormatter
Imports CodeUtils.RecordLookup
Imports Resources2.StringTable
Imports Apollo.ApolloAPI

Namespace InvoiceEntry7
	Partial Friend Class InvoiceEntryForm
		Inherits Form

		Private Sub OnFormKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
			Dim keyCode, shiftState As Short
			keyCode = CShort(e.KeyCode)
			' KeyData keeps the modifier keys above bit 16, so integer division by 65536 leaves
			' them as small flags, e.g. Ctrl+F3 gives 2.
			shiftState = CShort(CInt(e.KeyData) \ 65536)
			LastKeyCode = keyCode
			' In read-only mode Escape closes at once; otherwise answering No keeps the form open
			' and execution falls through to the checks below, none of which match Escape.
			If keyCode = Keys.Escape Then
				If IsReadOnly = True Then
					Me.Close()
					keyCode = 0
					Exit Sub
				Else
					If MsgBoxOverrides.MsgBox(GetString2(60628),
											  MsgBoxStyle.Question + MsgBoxStyle.YesNo,
											  GetString2(128020)) = MsgBoxResult.Yes Then
						Me.Close()
						keyCode = 0
						Exit Sub
					End If
				End If
			End If
			' Every function-key shortcut below runs only when the form is editable.
			If IsReadOnly = False Then
				'Controlli particolari sul form aperto

				If keyCode = 114 And Not ActiveControl Is Nothing Then
					If UCase(ActiveControl.Name) = GetString2(484084) Then 'Chiamo il calendario
						Dim dioBubu As Integer
						Dim giro As Decimal
						' The date dialog reopens until both checks pass: the CurrencyCode date
						' must not fall after CurrentDateTimeText, and CurrentDateTimeText must
						' not fall after CurrencySymbol.
						Do
							dioBubu = 0
							Dim calendario As New DateEntryForm
							calendario.ShowDialog()
							calendario.Dispose()
							' Each string is read as dd?mm?yyyy (positions 0-1 day, 3-4 month, 6-9
							' year), so "05/03/2024" becomes 5 March 2024. DateDiff returns the
							' second date minus the first, so a negative count means the first
							' date is later.
							giro = DateDiff(DateInterval.Day, New Date(
												 CInt(AppState.CurrencyCode.Substring(6, 4)), CInt(AppState.CurrencyCode.Substring(3, 2)), CInt(AppState.CurrencyCode.Substring(0, 2))),
												 New Date(
												 CInt(AppState.CurrentDateTimeText.Substring(6, 4)), CInt(AppState.CurrentDateTimeText.Substring(3, 2)), CInt(AppState.CurrentDateTimeText.Substring(0, 2))), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
							If giro < 0 Then
								MsgBoxOverrides.MsgBox(GetString2(484108), MsgBoxStyle.Exclamation, GetString2(1720))
								dioBubu = 1
							End If

							giro = DateDiff(DateInterval.Day, New Date(
											 CInt(AppState.CurrentDateTimeText.Substring(6, 4)), CInt(AppState.CurrentDateTimeText.Substring(3, 2)), CInt(AppState.CurrentDateTimeText.Substring(0, 2))),
											 New Date(
											 CInt(AppState.CurrencySymbol.Substring(6, 4)), CInt(AppState.CurrencySymbol.Substring(3, 2)), CInt(AppState.CurrencySymbol.Substring(0, 2))), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1)
							If giro < 0 Then
								MsgBoxOverrides.MsgBox(GetString2(484232), MsgBoxStyle.Exclamation, GetString2(1720))
								dioBubu = 1
							End If
							If dioBubu = 0 Then Exit Do
						Loop
						' The period label is rebuilt from AppState only once the loop has
						' accepted the dates.
						lblPeriodoIVA.Text = AppState.DisplayFooterText & GetString2(59918) & AppState.PeriodEndText
						keyCode = 0
					End If
					' F3 on the grid recomputes the balance for the id in column 0 of the current
					' row and writes it to column 2 with two decimals.
					If ActiveControl.Name = FlexFA.Name Then
						Dim riga As Integer
						Dim devoId As String
						Dim SensoObbj As Decimal
						' This needs a current cell; with none, RowIndex cannot be read.
						riga = DirectCast(FlexFA, DataGridView).CurrentCell.RowIndex
						devoId = Trim(FlexFA.TextMatrix(riga, 0))
						SensoObbj = CalculateBalance(devoId)

						FlexFA.TextMatrix(riga, 2) = FormatDecimal(SensoObbj, 2)
						e.Handled = True
						keyCode = 0
						Exit Sub
					End If

				End If

				If keyCode = 118 Then 'tasto F7
					keyCode = 0
					' F7 runs the confirm handler with cmdCancella as sender, and only when
					' cancelling is allowed or there are pending changes.
					If CanCancel = True Or HasPendingChanges = True Then OnConfirmClick(cmdCancella, New EventArgs())
					e.Handled = True
					Exit Sub
				End If

				If keyCode = 121 Then 'F10 conferma
					If IsReadOnly = False Then
						e.Handled = True
						' Moving focus first lets the control being left raise its leave and
						' validation events before the confirm handler runs.
						cmdOK.Focus()
						OnNextClick(cmdOK, New EventArgs())
						keyCode = 0
						Exit Sub
					End If
				End If

				If keyCode = 112 And Not ActiveControl Is Nothing Then
					If UCase(ActiveControl.Name) = FlexFA.Name.ToUpper Then
						Dim riga As Integer
						riga = DirectCast(FlexFA, DataGridView).CurrentCell.RowIndex
						EditGridRow(riga, GetString2(59224))
						e.Handled = True
						Exit Sub
					End If
				End If

				' F2 hides the form and repeats the search dialog until it ends with ExitKey 27
				' (Escape); after any other exit the ledger form is shown when LoadLedger returns
				' True.
				If keyCode = 113 Then 'Ricerca avanzata F2
					Me.Visible = False
					Dim tbF As String
					Dim ctrF As Control
					tbF = ""
					ctrF = ActiveControl
					Dim valore As String
					valore = ClientCodeInput.Trim
					' The account field is prefilled only on the first pass, and only from a
					' seven-character positive code that passes IsFormattedCode; tbF is cleared at
					' the end of each pass.
					If valore.Length = 7 AndAlso Val(valore) > 0 AndAlso IsFormattedCode(valore) Then
						tbF = valore
					End If
					Do
						Dim ricerca As New DocumentSearchForm
						Dim ricercaConto As New LedgerForm
						' The search dialog gets the ledger form through _resultRecord; LoadLedger
						' then decides whether that form is shown.
						ricerca._resultRecord = ricercaConto
						ricerca.mskConto.Text = tbF
						ricerca.ShowDialog(Me)
						If ricerca.ExitKey = 27 Then
							ricerca.Dispose()
							ricercaConto.Dispose()
							Exit Do
						Else
							If ricercaConto.LoadLedger() Then
								ricercaConto.ShowDialog()
							End If
						End If
						ricerca.Dispose()
						ricercaConto.Dispose()
						tbF = ""
					Loop
					' The form becomes visible again only after the search loop ends.
					Me.Visible = True
					keyCode = 0
					e.Handled = True
					Exit Sub

				End If

				If keyCode = 115 Then 'F4
					keyCode = 0
					Dim ricercaRit As New AccountEntryForm()
					ricercaRit.ShowDialog()
					e.Handled = True
					Exit Sub
				End If

				If keyCode = 117 Then 'F6
					SwitchOperationMode()
					keyCode = 0
					e.Handled = True
					Exit Sub
				End If
				If keyCode = 116 Then 'F5
					' F5 clears the current FlexFA row, sets column 5 according to IsAutoSave,
					' then moves the current cell.
					Dim riga, Index As Integer
					Dim g As Integer
					riga = DirectCast(FlexFA, DataGridView).CurrentCell.RowIndex
					If AppState.IsAutoSave Then
						FlexFA.TextMatrix(riga, 5) = GetString2(8578)
					Else
						FlexFA.TextMatrix(riga, 5) = GetString2(1580)
					End If

					FlexFA.TextMatrix(riga, 0) = GetString2(480)
					FlexFA.TextMatrix(riga, 1) = GetString2(480)
					FlexFA.TextMatrix(riga, 2) = GetString2(480)
					FlexFA.TextMatrix(riga, 3) = GetString2(480)
					FlexFA.TextMatrix(riga, 4) = GetString2(480)
					FlexFA.TextMatrix(riga, 6) = GetString2(480)
					Index = 1
					' Finds the first of rows 0–4 with a blank column 0 and steps back one row:
					' rows 0 and 1 filled gives g=2, so Index=1. With no blank row Index stays 1
					' and becomes 0, so the grid needs at least five rows.
					For g = 0 To 4
						If Trim(FlexFA.TextMatrix(g, 0)) = "" Then
							Index = g
							Exit For
						End If
					Next
					If Index > 0 Then Index -= 1
					DirectCast(FlexFA, DataGridView).CurrentCell = DirectCast(FlexFA, DataGridView)(0, Index)
					e.Handled = True
				End If

			End If
		End Sub

		''' <summary>
		''' With invertOnly True, the flip here and the flip below cancel out: ModeFlag keeps its
		''' value, the display is redrawn for it, AlternateModeFlag ends equal to it, and the FlexGC
		''' columns are not swapped.
		''' </summary>
		Private Sub SwitchOperationMode(Optional ByVal invertOnly As Boolean = False)
			If invertOnly = True Then
				If ModeFlag = GetString2(46) Then
					ModeFlag = GetString2(64)
					AlternateModeFlag = GetString2(46)
				Else
					ModeFlag = GetString2(46)
					AlternateModeFlag = GetString2(64)
				End If
			End If
			' Any ModeFlag other than resource 46 takes the Else branch and is set to resource 46.
			If ModeFlag = GetString2(46) Then
				With mskDeskOp
					' Padding with 80 spaces before Mid(…, 4, 72) drops the first three characters
					' and always yields 72 more, so "XYZabc" becomes the prefix plus "abc" and 69
					' spaces.
					.Text = GetString2(251614) & Mid(.Text & Space(80), 4, 72)
				End With
				With txtDeskFV
					.Text = GetString2(251614) & Mid(.Text & Space(80), 4, 72)
				End With
				frameElenchi.Visible = True
				' Characters 7–10 of a dd/mm/yyyy date are the four-digit year.
				txtAnnoFatRif.Text = Mid(txtDataIVA.Text, 7, 4)
				ModeFlag = GetString2(64)
				PreviousModeFlag = GetString2(46)
				lblTipoDoc.Text = GetString2(507586)
				If invertOnly = False Then
					With FlexGC
						Dim i As Integer
						' Swaps columns 2 and 3 of every FlexGC row so the two columns follow the
						' new mode.
						For i = 0 To .RowCount - 1
							Dim dioBubu, dioPan As String
							dioBubu = .TextMatrix(i, 2)
							dioPan = .TextMatrix(i, 3)
							.TextMatrix(i, 2) = GetString2(480)
							.TextMatrix(i, 3) = GetString2(480)
							.TextMatrix(i, 2) = dioPan
							.TextMatrix(i, 3) = dioBubu
						Next
					End With
				End If
				UpdateStatusBar()
			Else
				With mskDeskOp
					.Text = GetString2(483188) & Mid(.Text & Space(80), 4, 72)
				End With
				With txtDeskFV
					.Text = GetString2(483188) & Mid(mskDeskOp.Text & Space(80), 4, 72)
				End With
				frameElenchi.Visible = False
				txtAnnoFatRif.Text = Mid(txtDataIVA.Text, 7, 4)
				ModeFlag = GetString2(46)
				PreviousModeFlag = GetString2(64)
				lblTipoDoc.Text = GetString2(507656)
				If invertOnly = False Then
					With FlexGC
						Dim i As Integer
						For i = 0 To .RowCount - 1
							Dim dioBubu, dioPan As String
							dioBubu = .TextMatrix(i, 2)
							dioPan = .TextMatrix(i, 3)
							.TextMatrix(i, 2) = GetString2(480)
							.TextMatrix(i, 3) = GetString2(480)
							.TextMatrix(i, 2) = dioPan
							.TextMatrix(i, 3) = dioBubu
						Next
					End With
				End If
				UpdateStatusBar()
			End If
		End Sub

		''' <summary>
		''' The order matters: grids and defaults are set first, then the table is opened for the
		''' lookups, and each failed step closes everything and exits, leaving the later fields
		''' untouched.
		''' </summary>
		Private Sub ResetForm()
			EmptyText = ""
			ModeFlag = GetString2(46)

			Dim i As Integer
			For i = 0 To FlexFA.RowCount - 1
				With FlexFA
					.TextMatrix(i, 0) = GetString2(480)
					.TextMatrix(i, 1) = GetString2(480)
					.TextMatrix(i, 2) = GetString2(31134)
					.TextMatrix(i, 3) = GetString2(480)
					.TextMatrix(i, 4) = GetString2(31134)
					.TextMatrix(i, 5) = GetString2(480)
					.TextMatrix(i, 6) = GetString2(1580)
				End With
			Next
			For i = 0 To FlexFV.RowCount - 1
				With FlexFV
					.TextMatrix(i, 0) = GetString2(480)
					.TextMatrix(i, 1) = GetString2(480)
					.TextMatrix(i, 2) = GetString2(31134)
					.TextMatrix(i, 3) = GetString2(480)
					.TextMatrix(i, 4) = GetString2(31134)
					.TextMatrix(i, 5) = GetString2(480)
					.TextMatrix(i, 6) = GetString2(1580)
				End With
			Next

			mskConto.Text = GetString2(480)
			mskDeskConto.Text = GetString2(480)
			mskTotFattura.Text = GetString2(31134)
			mskNumFT.Text = GetString2(480)
			mskDeskOp.Text = GetString2(483188) & Space(40)
			lblPeriodoIVA.Text = AppState.DisplayFooterText & GetString2(59918) & AppState.PeriodEndText
			txtTypeDoc.Text = ContoText
			mskTotFattura.MaxNumber = Convert.ToInt64(AppState.Increment)
			mskTotFattura.MinNumber = Convert.ToInt64(AppState.MinimumAmount)
			txtTotMaskFV.MaxNumber = Convert.ToInt64(AppState.Increment)
			txtTotMaskFV.MinNumber = Convert.ToInt64(AppState.MinimumAmount)

			If OperationMode = GetString2(135300) Then
				ClientName = GetString2(480)
				ClientAddress = GetString2(480)
				CurrentNumber = GetString2(480)
			End If
			' Column 6 of rows 0–4 is set again by IsAutoSave, overriding the value written above;
			' both grids need at least five rows.
			For i = 0 To 4
				If AppState.IsAutoSave = True Then
					FlexFA.TextMatrix(i, 6) = GetString2(8578)
					FlexFV.TextMatrix(i, 6) = GetString2(8578)
				Else
					FlexFA.TextMatrix(i, 6) = GetString2(1580)
					FlexFV.TextMatrix(i, 6) = GetString2(1580)
				End If
			Next
			AppState.ActiveModule = 2
			i = 0
			FlexGC.TextMatrix(0, 0) = txtCodCliente.Text.Trim
			FlexFV.TextMatrix(0, 0) = ApolloVatNumber
			FlexGC.TextMatrix(1, 0) = ApolloVatNumber
			If OpenReportTertiaryTable("", True) = False Then
				sx_CloseAll()
				Exit Sub
			End If
			Dim conto, desk As String, conto1 As String
			conto = txtCodCliente.Text
			conto1 = conto
			desk = ""
			' The code reads desk back as the description and treats a blank conto1 afterwards as
			' a failed lookup.
			FindRecord(conto, conto1, desk, True)
			txtDeskCliente.Text = desk
			FlexGC.TextMatrix(0, 1) = desk
			If Trim(conto1) = "" Then
				sx_CloseAll()
				MsgBoxOverrides.MsgBox(GetString2(507710), MsgBoxStyle.Information, GetString2(1720))
				Exit Sub
			End If
			conto = FlexFV.TextMatrix(0, 0)
			conto1 = conto
			desk = ""
			FindRecord(conto, conto1, desk, True)
			FlexFV.TextMatrix(0, 1) = desk
			FlexGC.TextMatrix(1, 1) = desk
			CurrentIvaCodeAcq = ApolloDeskName
			CurrentIvaCodeVen = ApolloUserName
			ModeFlag = GetString2(46)
			PreviousModeFlag = GetString2(64)
			txtCodIVAACQ.Text = CurrentIvaCodeAcq
			FindRecord(CurrentIvaCodeAcq, conto1, desk, True)
			txtDeskIVAACQ.Text = desk
			txtCodIVAVEN.Text = CurrentIvaCodeVen
			FindRecord(CurrentIvaCodeVen, conto1, desk, True)
			txtDeskIVAVEN.Text = desk
			sx_Close()
			' conto1 here holds what the last FindRecord call left, the one for CurrentIvaCodeVen.
			If Trim(conto1) = "" Then
				MsgBoxOverrides.MsgBox(GetString2(508028), MsgBoxStyle.Information, GetString2(1720))
				sx_CloseAll()
				Exit Sub
			End If

			DataRegistrazione = AppState.LastRunStamp
			DataDocumento = AppState.LastRunStamp
			txtDataIVA.Text = AppState.LastRunStamp
			mskDataDoc.Text = DataDocumento
			mskDataReg.Text = DataRegistrazione
			lblTipoDoc.Text = GetString2(507656)

			Dim meseRif, Giorni As String

			' For "05/03/2024", Mid(…, 4, 2) gives "03", which Val turns into 3 before formatting;
			' Mid(…, 9, 2) gives "24".
			meseRif = Val(Mid(DataDocumento, 4, 2)).ToString(GetString2(498))
			Giorni = Mid(DataDocumento, 9, 2)

			' txtDataIVA becomes the first three characters of LastRunStamp, then the formatted
			' month, a resource separator and the two characters taken into Giorni.
			txtDataIVA.Text = Mid(AppState.LastRunStamp, 1, 3) & meseRif & GetString2(190006) & Giorni
		End Sub

	End Class
End Namespace
