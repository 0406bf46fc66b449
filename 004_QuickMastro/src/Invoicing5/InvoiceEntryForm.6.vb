' Handles keyboard shortcuts for the invoice entry form and switches the form between invoice and
' credit-note modes. HandleFormKeyDown reads each key and, while _isLocked is False, runs one of
' several actions. These cover closing, prompting for a period, showing an account balance,
' cancelling or saving, row selection, an account search loop, mode toggling and clearing a grid
' row. When locked, only Escape is acted on. ToggleDeskMode relabels fields and swaps FlexGC
' columns 2 and 3, and previousDocType is written only when it is called with True.
Namespace Invoicing5
Partial Friend Class InvoiceEntryForm
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Set only by ToggleDeskMode(True) to the document type that was current before its pre-flip.
	''' </summary>
	Private previousDocType As String
	
	Private Sub HandleFormKeyDown(ByVal sender As Object, ByVal e As  _
System.Windows.Forms.KeyEventArgs)
		Dim keyCode As Short = CShort(e.KeyCode)
		' Modifier bits shifted down, e.g. Shift gives 1, Ctrl gives 2 and Alt gives 4.
		Dim modifiers As Short = CShort(e.KeyData \ &H10000)
		
		' Stores the raw key before any branch zeroes keyCode, so ExitCode still shows which key
		' was pressed even when it is handled.
		ExitCode = keyCode
		If keyCode = System.Windows.Forms.Keys.Escape Then 'ESC
			' A locked form closes at once, while an editable one asks for confirmation and stays
			' open if the user answers No.
			If _isLocked Then
				Me.Close()
				keyCode = 0
				e.Handled = True
				Exit Sub
			Else
				If QuickMastro.MsgBoxOverrides.MsgBox("Uscire senza salvare eventuali modifiche", MsgBoxStyle.YesNo Or MsgBoxStyle.Question, "QUERY ") = MsgBoxResult.Yes Then
					Me.Close()
					keyCode = 0
					e.Handled = True
					Exit Sub
				End If
			End If
		End If
		
		If _isLocked = False Then
			If keyCode = System.Windows.Forms.Keys.F3 And Me.ActiveControl IsNot Nothing Then ' F3
				If UCase(Me.ActiveControl.Name) = "MSKANNO" Then
					Dim dateErrors As Integer
					Dim dateForm As DateEntry.DateEntryForm
					Dim dayDiff As Decimal
' Retry point: the period dialog reopens until both date checks pass, so the user cannot leave
' with an inverted range.
DaiIvaRichiestaPeriodo:
					dateErrors = 0
					dateForm = New DateEntry.DateEntryForm
					dateForm.ShowDialog()
					dateForm.Dispose()
					' Each date string is read positionally as dd/mm/yyyy (day at 0, month at 3,
					' year at 6), so each must be at least 10 characters long. A negative day
					' count means the first date is after the current one.
					dayDiff = CDec(DateDiff(DateInterval.Day, New System.DateTime(CInt(SessionState.AppState.CurrencyCode.Substring(6, 4)), CInt(SessionState.AppState.CurrencyCode.Substring(3, 2)), CInt(SessionState.AppState.CurrencyCode.Substring(0, 2))), New System.DateTime(CInt(SessionState.AppState.CurrentDateTimeText.Substring(6, 4)), CInt(SessionState.AppState.CurrentDateTimeText.Substring(3, 2)), CInt(SessionState.AppState.CurrentDateTimeText.Substring(0, 2))), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1))
					If dayDiff < 0 Then
						QuickMastro.MsgBoxOverrides.MsgBox("La data DAL é errata", MsgBoxStyle.Exclamation, "Informazione")
						dateErrors = 1
					End If
					' Second check: the current date must not be after the date held in
					' CurrencySymbol.
					dayDiff = CDec(DateDiff(DateInterval.Day, New System.DateTime(CInt(SessionState.AppState.CurrentDateTimeText.Substring(6, 4)), CInt(SessionState.AppState.CurrentDateTimeText.Substring(3, 2)), CInt(SessionState.AppState.CurrentDateTimeText.Substring(0, 2))), New System.DateTime(CInt(SessionState.AppState.CurrencySymbol.Substring(6, 4)), CInt(SessionState.AppState.CurrencySymbol.Substring(3, 2)), CInt(SessionState.AppState.CurrencySymbol.Substring(0, 2))), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1))
					If dayDiff < 0 Then
						QuickMastro.MsgBoxOverrides.MsgBox("La data AL é errata", MsgBoxStyle.Exclamation, "Informazione")
						dateErrors = 1
					End If
					If dateErrors <> 0 Then GoTo DaiIvaRichiestaPeriodo
					
					' Period label is built from the footer text, a fixed 23:59 end time and the
					' period end text.
					lblPeriodoIVA.Text = SessionState.AppState.DisplayFooterText & "  23:59" & SessionState.AppState.PeriodEndText
					keyCode = 0
					e.Handled = True
					
					Exit Sub
				ElseIf UCase(Me.ActiveControl.Name) = "FLEXFA" Then
					Dim rowIndex As Integer
					Dim accountCode As String
					Dim balance As Decimal
					
					rowIndex = FlexFA.CurrentCell.RowIndex
					
					' Column 0 holds the account code, and its balance goes to column 2 with two
					' decimals.
					accountCode = Trim(FlexFA.get_TextMatrix(rowIndex, 0)) 'codice conto
					
					balance = AmountTools.AppHelpers.CalculateBalance(accountCode)
					FlexFA.set_TextMatrix(rowIndex, 2, Formatting.AmountFormatter.FormatDecimal(balance, 2))
					keyCode = 0
					e.Handled = True
					
					Exit Sub
					
				End If
				
			ElseIf keyCode = 118 Then ' F7
				keyCode = 0
				' The cancel handler runs only when AbortOnFailure or HideOnClose is set, but the
				' key is marked handled either way.
				If AbortOnFailure Or HideOnClose Then OnConfirmClick(cmdCancella, New System.EventArgs())
				e.Handled = True
			ElseIf keyCode = 121 Then ' F10
				If _isLocked = False Then
					e.Handled = True
					' Focus moves to OK before the save handler runs, so the editing control loses
					' focus first.
					cmdOK.Focus()
					OnSaveClicked(cmdOK, New System.EventArgs())
					keyCode = 0
				End If
				e.Handled = True
			ElseIf keyCode = 112 And Me.ActiveControl IsNot Nothing Then ' F1
				If UCase(Me.ActiveControl.Name) = CType(FlexFA, Control).Name.ToUpper Then
					Dim currentRow As Integer
					Dim selectedRow As Short
					currentRow = FlexFA.CurrentCell.RowIndex
					selectedRow = CShort(currentRow)
					SelectFlexRow(selectedRow, "Codice Conto libero!")
					currentRow = CInt(selectedRow)
				End If
				e.Handled = True
			ElseIf keyCode = 113 Then 'F2
				Me.Visible = False
				Dim CodContoPartenza As String = ""
				Dim ActiveCtrl As Control = Me.ActiveControl
				Dim NumDocDaTastiera As String = ReferenceText.Trim()
				' A typed reference seeds the first search only if it is seven characters, has a
				' positive numeric value and passes IsFormattedCode.
				If NumDocDaTastiera.Length = 7 AndAlso Val(NumDocDaTastiera) > 0 Then
					If AmountTools.AppHelpers.IsFormattedCode(NumDocDaTastiera) Then CodContoPartenza = NumDocDaTastiera
				End If
				
' Search loop: each pass shows the search dialog, and unless it was closed with Escape, loads and
' shows the ledger. Only Escape leaves the loop, and the form stays hidden until then.
DO_CHIAMA_ANACONTI:
				Dim LChiamaAnacontifrm As New AccountDialogs.DocumentSearchForm
				Dim LSchedaConto As New LedgerViewer.LedgerForm
				' The ledger form is handed to the search dialog before it is shown. LoadLedger is
				' later called on that same instance.
				LChiamaAnacontifrm._resultRecord = LSchedaConto
				LChiamaAnacontifrm.mskConto.Text = CodContoPartenza
				LChiamaAnacontifrm.ShowDialog(CType(Me, IWin32Window))
				If LChiamaAnacontifrm.ExitKey <> System.Windows.Forms.Keys.Escape Then
					If LSchedaConto.LoadLedger() Then
						LSchedaConto.ShowDialog()
					End If
				Else
					LSchedaConto.Dispose() : LChiamaAnacontifrm.Dispose()
					GoTo esco_anaconti
				End If
				LSchedaConto.Dispose() : LChiamaAnacontifrm.Dispose()
				
				' The seed is cleared so every pass after the first starts blank.
				CodContoPartenza = ""
				GoTo DO_CHIAMA_ANACONTI
esco_anaconti:
				Me.Visible = True
				keyCode = 0
				e.Handled = True
				
			ElseIf keyCode = 115 Then 'F4
				keyCode = 0
				Dim accountForm As New Invoicing2.AccountEntryForm
				accountForm.ShowDialog()
				e.Handled = True
				
			ElseIf keyCode = 117 Then 'F6
				ToggleDeskMode(False)
				keyCode = 0
				e.Handled = True
				
			ElseIf keyCode = 116 Then 'F5
				Dim rigaCorrente As Object
				Dim idx As Object
				rigaCorrente = FlexFA.CurrentCell.RowIndex
				' Marks the row in column 5 (upper-case X when IsAutoSave), blanks the data
				' columns and sets column 7.
				If SessionState.AppState.IsAutoSave Then FlexFA.set_TextMatrix(CInt(rigaCorrente), 5, "X") Else FlexFA.set_TextMatrix(CInt(rigaCorrente), 5, "x")
				
				FlexFA.set_TextMatrix(CInt(rigaCorrente), 0, "")
				FlexFA.set_TextMatrix(CInt(rigaCorrente), 1, "")
				FlexFA.set_TextMatrix(CInt(rigaCorrente), 2, "")
				FlexFA.set_TextMatrix(CInt(rigaCorrente), 3, "")
				FlexFA.set_TextMatrix(CInt(rigaCorrente), 4, "")
				FlexFA.set_TextMatrix(CInt(rigaCorrente), 6, "")
				FlexFA.set_TextMatrix(CInt(rigaCorrente), 7, "X")
				
				' Finds the first blank code among rows 0–4 and moves to the row above it. With
				' rows 0–1 filled, row 2 is found and the cursor lands on row 1. If none is blank,
				' the default of 1 gives row 0.
				rigaCorrente = 1
				For idx = 0 To 4
					If Trim(FlexFA.get_TextMatrix(CInt(idx), 0)) = "" Then rigaCorrente = idx : Exit For
				Next idx
				If rigaCorrente > 0 Then rigaCorrente -= 1
				FlexFA.CurrentCell = FlexFA(0, CInt(rigaCorrente))
				
			End If
			
		End If
		
	End Sub
	
	
	''' <summary>
	''' With False, the mode flips and grid columns swap. With True, the pre-flip is undone by the
	''' branch below: FATTURA becomes NOTE CREDITO, then the else branch restores FATTURA. So True
	''' reapplies the current layout without swapping columns.
	''' </summary>
	Private Sub ToggleDeskMode(Optional ByVal pcg_registrazione As Boolean = False)
		
		If pcg_registrazione Then
			If CurrentStatus = "FATTURA" Then
				CurrentStatus = "NOTE CREDITO"
				previousDocType = "FATTURA"
			Else
				CurrentStatus = "FATTURA"
				previousDocType = "NOTE CREDITO"
			End If
		End If
		
		If CurrentStatus = "FATTURA" Then
			' Padding to 80 guarantees Mid returns 72 characters. The first three characters are
			' replaced by the prefix.
			mskDeskOp.Text = "NOTE " & Mid(mskDeskOp.Text & Space(80), 4, 72)
			txtDeskFV.Text = "NOTE " & Mid(txtDeskFV.Text & Space(80), 4, 72)
			frameElenchi.Visible = True
			' Year comes from characters 7–10 of the dd/mm/yyyy VAT date.
			txtAnnoFatRif.Text = Mid(txtDataIVA.Text, 7, 4)
			CurrentStatus = "NOTE CREDITO"
			Prefix = "FATTURA"
			lblTipoDoc.Text = "NOTA DI CREDITO"
			If Not pcg_registrazione Then
				Dim gridGC As UC_FLEXGRID.UC_DataGridView = FlexGC
				' Exchanges the contents of columns 2 and 3 in every FlexGC row.
				For riga As Integer = 0 To gridGC.RowCount - 1
					Dim A_sw As String, ACsw As String
					A_sw = gridGC.get_TextMatrix(riga, 2)
					ACsw = gridGC.get_TextMatrix(riga, 3)
					gridGC.set_TextMatrix(riga, 2, "")
					gridGC.set_TextMatrix(riga, 3, "")
					gridGC.set_TextMatrix(riga, 2, ACsw)
					gridGC.set_TextMatrix(riga, 3, A_sw)
				Next riga
				gridGC = Nothing
			End If
			
			UpdateStatusBar()
			
		Else
			mskDeskOp.Text = "FATTURA " & Mid(mskDeskOp.Text & Space(80), 4, 72)
			txtDeskFV.Text = "FATTURA " & Mid(txtDeskFV.Text & Space(80), 4, 72)
			frameElenchi.Visible = False 'Non mostro Elenco
			txtAnnoFatRif.Text = Mid(txtDataIVA.Text, 7, 4)
			CurrentStatus = "FATTURA"
			Prefix = "NOTE CREDITO"
			lblTipoDoc.Text = "FATTURA"
			If Not pcg_registrazione Then
				Dim gridGC As UC_FLEXGRID.UC_DataGridView = FlexGC
				For riga As Integer = 0 To gridGC.RowCount - 1
					Dim A_sw As String, ACsw As String
					A_sw = gridGC.get_TextMatrix(riga, 2)
					ACsw = gridGC.get_TextMatrix(riga, 3)
					gridGC.set_TextMatrix(riga, 2, "")
					gridGC.set_TextMatrix(riga, 3, "")
					gridGC.set_TextMatrix(riga, 2, ACsw)
					gridGC.set_TextMatrix(riga, 3, A_sw)
				Next riga
				gridGC = Nothing
			End If
			
			UpdateStatusBar()
			
		End If
	End Sub
	
End Class

End Namespace
