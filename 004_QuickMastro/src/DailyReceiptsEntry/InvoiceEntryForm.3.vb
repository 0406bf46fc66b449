' Handles the invoice entry form's status-bar hints, account checks, cancel and save buttons,
' function-key commands, and the split of a row's gross amount into net and VAT. The key handler
' sends keys to grid edits, lookup dialogs, the save routine, and the VAT split, which then feeds
' RecalculateTotals. Most actions are blocked once ImportCompleted is True. Cancel, Escape and
' save all set LastKeyCode and CloseRequested before Me.Close, and IsBusy2 is raised around
' RefreshRow and the sign-change dialog.
Imports System.Runtime.CompilerServices
Imports Apollo.ApolloAPI
Imports DocumentoCommerciale
Imports QuickMastro
Imports Data
Imports ModeRouting
Imports Formatting
Imports SessionState
Imports DateEntry
Imports AccountDialogs
Imports LedgerViewer
Imports App.VatDetails
Imports Invoicing2
Imports CodeUtils
Imports AmountTools

Namespace DailyReceiptsEntry
Partial Friend Class InvoiceEntryForm
	Inherits System.Windows.Forms.Form

	
	''' <summary>
	''' Does nothing while the form is hidden. Otherwise it blanks every item, so hints left over
	''' from the previous focus do not stay, and then rebuilds the hints for the focused control.
	''' </summary>
	Private Sub UpdateStatusBar()
		If Me.Visible = False Then Exit Sub
		For Each statusItem As ToolStripItem In StatusBar1.Items
			statusItem.Text = Space(8)
		Next
		StatusBar1.Items(0).Text = "Pronto"
		' After import or cancel only "Pronto" is shown, and every other item stays blank.
		If ImportCompleted = True Then Exit Sub

		' The F12 hint wording depends on AccountFlag, the same flag the F6 handler below tests
		' when it switches the desk label.
		If AccountFlag = "." Then
			StatusBar1.Items(6).Text = "[F12] Importa Doc.Mag"
		Else
			StatusBar1.Items(6).Text = "[F12] Importa Clienti/Fornit."
		End If
		StatusBar1.Items(2).Text = "[F7] Inserisci Riga"
		StatusBar1.Items(4).Text = "[F8] Cancella Riga"

		If ImportCompleted = False Then
			Dim found As Boolean
			
			' Any exception here is ignored, for example when ActiveControl or CurrentCell is
			' Nothing, and the hints not yet set stay blank.
			Try
				If Me.ActiveControl.Name = FlexConti.Name Then
					If FlexConti.CurrentCell.ColumnIndex = 2 Then
						StatusBar1.Items(3).Text = "[F3] Ricerca Conto"
					End If
					If FlexConti.CurrentCell.ColumnIndex = 3 Then
						StatusBar1.Items(3).Text = "[F3] Cambio Segno"
					End If
					For i As Integer = 0 To 8
						' F2 needs the cursor in column 0, and F9 also needs row 8 or above. For
						' example, row 3 column 0 shows both hints, but row 10 column 0 shows only
						' F2.
						If FlexConti.CurrentCell.ColumnIndex = 0 Then
							StatusBar1.Items(1).Text = "[F2] Cambio Lettera"
							found = True
						End If
						If FlexConti.CurrentCell.ColumnIndex = 0 And FlexConti.CurrentCell.RowIndex <= 8 Then
							StatusBar1.Items(5).Text = "[F9] Conti Speciali"
							found = True
						End If
						If found Then Exit For
					Next
				End If
				StatusBar1.Items(2).Text = "[F7] Inserisci Riga"
				StatusBar1.Items(4).Text = "[F8] Cancella Riga"
				' The ESC hint appears only while a record is busy or can be deleted, matching the
				' F9 guard in Form_KeyDown.
				If IsBusy Or CanDelete Then
					StatusBar1.Items(9).Text = "[ESC] ANNULLA"
				End If
				StatusBar1.Items(10).Text = "[F10] Lista Cespiti"
				StatusBar1.Items(11).Text = "[F11] Calcolo Iva"
				StatusBar1.Items(12).Text = "[F1] Note a Piè Fattura"
				If Me.ActiveControl.Name = "lblDeskOp" Then
					StatusBar1.Items(3).Text = "[F3] Ricerca Conto"
				End If
			Catch ex As Exception
			
			End Try
			
		End If
	End Sub
	
	
	
	
	''' <summary>
	''' ModeRouter parses a numeric mode from the trimmed account text. A result of zero means the
	''' account is invalid: a message is shown and the function exits, returning the default False.
	''' Otherwise the key is searched in the table, and a hit means the account is already used.
	''' </summary>
	Private Function IsContoAvailable(ByRef code As String, ByRef conto As String, ByRef key As String) As Boolean
		Dim nextNumber As Integer
		Dim contoText As String = Trim(conto)
		Dim modeCode As Integer = 0
		
		ModeRouter.ParseModeCode(contoText, modeCode)
		If modeCode <> 0 Then
			ModeRouter.ApplyMode(modeCode, nextNumber, "")
		Else
			MsgBox("Il Conto non è valido " & DocumentType, MsgBoxStyle.Critical, "ATTENZIONE")

			Exit Function
		End If
		' The table and its IdCo order must be selected before sx_Seek. The table is closed on
		' both outcomes.
		sx_Select(BatchRunner.Setting144)
		sx_SetOrder(sx_TagArea("IdCo"))
		If sx_Seek(Trim(key)) Then
			sx_Close()
			MsgBox("Il Conto è già stato utilizzato", MsgBoxStyle.Exclamation, "ATTENZIONE")
			IsContoAvailable = False
		Else
			sx_Close()
			IsContoAvailable = True
		End If
	End Function
	
	Private Sub CancelButton_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		' Both branches close with Escape recorded. When an account or a non-zero total was
		' entered, ImportCompleted is also set, so the OK button and the key dispatch ignore any
		' input during the close. For example, a blank account with total "0,00" takes the first
		' branch.
		If mskConto.Text.Trim = "" And Val(AmountFormatter.DecodeAmountText(mskTotFattura.Text)) = 0 Then
			LastKeyCode = System.Windows.Forms.Keys.Escape
			CloseRequested = True
			Me.Close()
		Else
			ImportCompleted = True
			LastKeyCode = System.Windows.Forms.Keys.Escape
			CloseRequested = True
			Me.Close()
		End If
	End Sub
	
	Private Sub cmdOK_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
		If ImportCompleted = True Then Exit Sub
		RunSaveProcess()
	End Sub
	
	''' <summary>
	''' RefreshRow reports through rowResult, and only a result of 1 leads to further action. For
	''' GIOR the form is reloaded for a new entry. Otherwise the form closes when the record can be
	''' deleted, or else a warning asks for at least one ledger row.
	''' </summary>
	Private Sub RunSaveProcess()
		Dim resultCode As Integer
		Dim rowResult As Integer
		resultCode = 99
		IsBusy2 = True
		rowResult = 0
		RefreshRow(rowResult)
		IsBusy2 = False
		If rowResult = 1 Then
			
			If ActionCode = "GIOR" Then
				LastKeyCode = 13
				IsLoading = True
				LoadFormData()
				FindLastProtocol()
				' Stops before RegisterVat if CloseRequested is now set. IsLoading then stays
				' True.
				If CloseRequested Then Exit Sub
				RegisterVat(False)
				IsLoading = False
				mskProgress.Text = ProgressText
				mskDeskOp.Text = ".Causale Contabile" & Space(90)
				FlexConti.Focus()
			Else
				If CanDelete Then
					Visible = False
					CloseRequested = True
					Me.Close()
					Exit Sub
				End If
				MsgBox("Attenzione: Inserire almeno una Riga contabile!", MsgBoxStyle.Information, "ATTENZIONE")
				
				If IsBusy = True Then Exit Sub
			End If
		End If
	End Sub
	
	Private Sub Form_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		' Integer division by &H10000 moves the modifier flags down. For example, Shift gives 1,
		' Control gives 2, and Shift+Control gives 3.
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		
		LastKeyCode = KeyCode
		
		If KeyCode = System.Windows.Forms.Keys.Escape Then
			' After import or cancel, Escape closes the form without asking.
			If ImportCompleted = True Then
                KeyCode = 0
                LastKeyCode = System.Windows.Forms.Keys.Escape
				CloseRequested = True
				Me.Close()
				KeyCode = 0
                eventArgs.Handled = True
				Exit Sub
			End If
			
			' If the user picks Cancel, the key falls through to the dispatch below, where Escape
			' matches no branch.
			If MsgBox("ATTENZIONE!" & Chr(13) & "Sei sicuro di voler uscire senza registrare?", MsgBoxStyle.OkCancel + MsgBoxStyle.Information, "ATTENZIONE") = MsgBoxResult.Ok Then
                KeyCode = 0
                LastKeyCode = System.Windows.Forms.Keys.Escape
				CloseRequested = True
				Me.Close()
				KeyCode = 0
                eventArgs.Handled = True
				Exit Sub
			End If
		End If
		
		If ImportCompleted = False Then
			Dim signText As String
			Dim dayDiff, retry As Integer
			Dim lookupCode, lookupResult As String

			If KeyCode = System.Windows.Forms.Keys.F3 And Not Me.ActiveControl Is Nothing Then
				
				If UCase(Me.ActiveControl.Name) = "LBLPERIODOIVA" Then
					' The date dialog reopens until the chosen date lies between
					' AppState.CurrencyCode and AppState.CurrencySymbol, both inclusive. For
					' example, a date one day before the lower bound gives dayDiff -1 and forces
					' another try.
					Do 
						retry = 0
                        Dim dateForm As New DateEntryForm
						dateForm.ShowDialog()
						dateForm.Dispose()
						
						dayDiff = DateDiff(DateInterval.Day, CDate(AppState.CurrencyCode), CDate(AppState.CurrentDateTimeText))
						If dayDiff < 0 Then
							MsgBox("ATTENZIONE: data superiore al limite Inferiore del Periodo Contabile", MsgBoxStyle.Exclamation, "ATTENZIONE")
							retry = 1
						End If
						dayDiff = DateDiff(DateInterval.Day, CDate(AppState.CurrentDateTimeText), CDate(AppState.CurrencySymbol))
						If dayDiff < 0 Then
							MsgBox("ATTENZIONE: data inferiore al limite Superiore del Periodo Contabile", MsgBoxStyle.Exclamation, "ATTENZIONE")
							retry = 1
						End If
					Loop Until retry = 0
					lblPeriodoIVA.Text = AppState.DisplayFooterText & " [" & AppState.VatPeriodText
					KeyCode = 0
					
				End If
                eventArgs.Handled = True
				Exit Sub
			End If
			If KeyCode = System.Windows.Forms.Keys.F1 And Not Me.ActiveControl Is Nothing Then
				If UCase(Me.ActiveControl.Name) = FlexConti.Name.ToUpper Then
					Dim gridRow As Integer
					gridRow = FlexConti.CurrentCell.RowIndex
					Dim editRow As Short
					editRow = gridRow
					' EditGridRow takes a Short by reference, so the row index is copied into a
					' Short first.
					EditGridRow(editRow)
					gridRow = editRow
                    eventArgs.Handled = True
					Exit Sub
				End If
			End If
			'CALCOLO IVA
			If KeyCode = System.Windows.Forms.Keys.F7 And Not Me.ActiveControl Is Nothing Then
				If UCase(Me.ActiveControl.Name) = FlexConti.Name.ToUpper Then
					Dim currentRow As Integer
					currentRow = FlexConti.CurrentCell.RowIndex
					
					RecalculateVatRow()
					RecalculateTotals()
					
                    eventArgs.Handled = True
					Exit Sub
				End If
			End If
			' F9 opens the delete confirmation only when a record is busy or deletable. Otherwise
			' the key is just consumed.
			If KeyCode = System.Windows.Forms.Keys.F9 Then
                KeyCode = 0
				If IsBusy = True Or CanDelete = True Then
					OnConfirmClick(cmdCancella, New System.EventArgs())
				End If
                eventArgs.Handled = True
				Exit Sub
			End If
			If KeyCode = System.Windows.Forms.Keys.F2 Then
				Visible = False
				Dim oStartDoc As String = ""
				Dim oActiveControl As Control = ActiveControl
				Dim startConto As String = Me.ContoCode.Trim
				' The search is pre-filled with the current account only when it is 7 characters
				' long, numeric and greater than zero, and properly formatted.
				If startConto.Length = 7 AndAlso Val(startConto) > 0 AndAlso AppHelpers.IsFormattedCode(startConto) = True Then
					oStartDoc = startConto
				End If
				' oStartDoc is cleared after the first ledger view, so later searches start empty.
				' Only Escape in the search dialog ends the loop and shows the form again.
				Do 'ripeto la ricerca fin quando l'utente non preme l'ESC
                    Dim searchForm As New DocumentSearchForm
                    Dim ledger As New LedgerForm
                    searchForm._resultRecord = ledger
                    searchForm.mskConto.Text = oStartDoc
					searchForm.ShowDialog(Me)
					Select Case searchForm.ExitKey
						Case System.Windows.Forms.Keys.Escape
							searchForm.Dispose() : ledger.Dispose()
							Exit Do
						Case Else
							If ledger.LoadLedger() Then
								ledger.ShowDialog()
							End If
							oStartDoc = ""
					End Select
					searchForm.Dispose() : ledger.Dispose()
				Loop
				
				Visible = True
                KeyCode = 0
                eventArgs.Handled = True
				Exit Sub
			End If
			
			If KeyCode = System.Windows.Forms.Keys.F3 And Not Me.ActiveControl Is Nothing AndAlso Me.ActiveControl.Name.ToUpper = FlexConti.Name.ToUpper Then
				If FlexConti.CurrentCell.ColumnIndex = 3 Then
					Dim signRow As Integer
					signRow = FlexConti.CurrentCell.RowIndex
					If FlexConti.TextMatrix(signRow, 3).Trim <> "" Then
						IsBusy2 = True
						KeyCode = 0
						With New VatRateForm
							.IsClosing = False
							.SelectedCode = "Cambio Segno Importo"
							.SelectedDescription = ""
							.Visible = False
							.CurrentFilter = "Im&porto determinato:"
							.PopulateForm()
							.ShowDialog()
							signText = .SelectedCode
							.Close()
						End With
						FlexConti.TextMatrix(signRow, 4) = signText
						RecalculateTotals()
						IsBusy2 = False
					End If
                    eventArgs.Handled = True
					Exit Sub
				End If
			End If
			If KeyCode = System.Windows.Forms.Keys.F4 Then
				KeyCode = 0
				Me.Refresh()
                Dim accountForm As New AccountEntryForm
				accountForm.ShowDialog()
                eventArgs.Handled = True
				
				Exit Sub
			End If
			If KeyCode = System.Windows.Forms.Keys.F5 Then
				With FlexConti
					Dim oRow As Integer = .Row
					' Deleting the current row appends a blank row at the end, so the row count
					' stays the same. Columns 1, 9 and 10 of the new row are copied from the row
					' that is last after the removal, and column 7 follows AppState.IsAutoSave.
					.RemoveItem(.Row)
					Dim lastColumn1 As String
					lastColumn1 = .TextMatrix(.RowCount - 1, 1)
					Dim lastColumn9 As String
					lastColumn9 = .TextMatrix(.RowCount - 1, 9)
					Dim lastColumn10 As String
					lastColumn10 = .TextMatrix(.RowCount - 1, 10)
					.AddItem("", -1)
					.TextMatrix(.RowCount - 1, 1) = lastColumn1
					.TextMatrix(.RowCount - 1, 9) = lastColumn9
					.TextMatrix(.RowCount - 1, 10) = lastColumn10
					If AppState.IsAutoSave Then
						.TextMatrix(.RowCount - 1, 7) = 1
					Else
						.TextMatrix(.RowCount - 1, 7) = 0
					End If
					' The cursor moves one row up to column 0, but stays at row 0. For example,
					' deleting row 5 leaves the cursor on row 4.
					If oRow > 0 Then
						oRow -= 1
					End If
					FlexConti.CurrentCell = FlexConti.Item(0, oRow)
				End With
                eventArgs.Handled = True
				Exit Sub
			End If
			
			If KeyCode = System.Windows.Forms.Keys.F12 And Not Me.ActiveControl Is Nothing Then
				If Me.ActiveControl.Name.ToUpper = FlexConti.Name.ToUpper Then
					KeyCode = 0
					Dim lookupRow As Integer
					lookupRow = FlexConti.CurrentCell.RowIndex
					Dim lookupColumn As Integer
					lookupColumn = FlexConti.CurrentCell.ColumnIndex
					' The code in column 9 is looked up and the result goes into column 8. A blank
					' code is skipped.
					lookupCode = FlexConti.TextMatrix(lookupRow, 9).Trim
					If lookupCode <> "" Then
						lookupResult = ""
						RecordLookup.PromptForCode(lookupCode, lookupResult)
						FlexConti.TextMatrix(lookupRow, 8) = lookupResult
					End If
                    eventArgs.Handled = True
					Exit Sub
				End If
			End If
			
			If KeyCode = System.Windows.Forms.Keys.F10 Then
				KeyCode = 0
				If ImportCompleted = False Then
                    eventArgs.Handled = True
					cmdOK.Focus()
					' F10 runs the same save path as the OK button.
					cmdOK_Click(cmdOK, New System.EventArgs())
					
					Exit Sub
				End If
			End If
			
			' Key code 117 is Keys.F6. It swaps the desk-label prefix while keeping 72 characters
			' starting at position 11. It also relabels the document type and the F12 hint.
			If KeyCode = 117 Then
				If AccountFlag = "." Then
					mskDeskOp.Text = ".Conto" & Mid(mskDeskOp.Text, 11, 72)
					AccountFlag = "."
					CategoryCode = "."
					lblTipoDoc.Text = "Clienti/Fornit."
					StatusBar1.Items(6).Text = "[F12] Importa Clienti/Fornit."
					StatusBar1.Refresh()
				Else
					mskDeskOp.Text = ".Causale Contabile" & Mid(mskDeskOp.Text, 11, 72)
					AccountFlag = "."
					CategoryCode = "."
					lblTipoDoc.Text = "DeskTop"
					StatusBar1.Items(6).Text = "[F12] Importa Doc.Mag"
					StatusBar1.Refresh()
                    KeyCode = 0
				End If
                KeyCode = 0
                eventArgs.Handled = True
				Exit Sub
			End If
			
		End If
		
		
	End Sub
	
	
	'CALCOLO IVA
	Private Sub RecalculateVatRow()
		' Splits the current row's gross amount in column 3 into net (column 5) and VAT (column 6)
		' using a percentage rate.
		Dim vatAmount As Decimal
		Dim netAmount As Decimal
		Dim grossAmount As Decimal
		Dim vatRate As Decimal
		Dim rowIndex As Integer
		
		rowIndex = FlexConti.CurrentCell.RowIndex
		grossAmount = Val(AmountFormatter.DecodeAmountText(FlexConti.TextMatrix(rowIndex, 3)))
		
		
		' A zero or negative gross amount leaves columns 5 and 6 unchanged.
		If grossAmount > 0 Then
			' A leading "." in column 4 means the rate comes from column 11. Otherwise column 4
			' holds the rate itself. The percentage is divided by 100 and rounded to two decimals.
			If Mid(FlexConti.TextMatrix(rowIndex, 4), 1, 1) = "." Then
				vatRate = Math.Round(Val(AmountFormatter.DecodeAmountText(FlexConti.TextMatrix(rowIndex, 11))) / 100, 2)
			Else
				vatRate = Math.Round(Val(AmountFormatter.DecodeAmountText(FlexConti.TextMatrix(rowIndex, 4))) / 100, 2)
			End If
			' For example, gross 100.00 at 22 gives 100 / 1.22 = 81.967…, rounded to a net of
			' 81.97.
			netAmount = CDec(Math.Round(CDec(grossAmount / (Decimal.One + vatRate)), 2))
			' The VAT is taken as gross minus the rounded net, so the two always add back to the
			' gross exactly. In the example above, the VAT is 18.03.
			vatAmount = CDec(Math.Round(CDec(grossAmount - netAmount), 2))
			FlexConti.TextMatrix(rowIndex, 5) = AmountFormatter.FormatDecimal(netAmount, 2)
			FlexConti.TextMatrix(rowIndex, 6) = AmountFormatter.FormatDecimal(vatAmount, 2)
		End If
	End Sub
	
	
End Class
End Namespace
