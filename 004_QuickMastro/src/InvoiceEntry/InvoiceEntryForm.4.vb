' Partial form for entering invoice rows and their VAT in the FlexFA grid. SaveGridRow fills
' AppState, runs AccountLookupForm, then writes the chosen code and description into the row. It
' also stores AppState.VatRate in RowBuffer, which GrdDetail_SelChange later offers as the default
' rate in TaxRateDialog before it recomputes the amount columns. The OK and Cancel handlers set
' IsPrinting before closing, so ConfirmClosing skips its "exit without saving" prompt.
' CheckDuplicateCode picks a mode from the document type, then seeks the key in an Apollo table.
Imports AccountLookup
Imports AmountTools
Imports Formatting
Imports ModeRouting
Imports QuickMastro
Imports SessionState
Imports TaxRateForms

Namespace InvoiceEntry
Partial Friend Class InvoiceEntryForm
	Inherits System.Windows.Forms.Form

	Private Sub SaveGridRow(ByRef row As Short)
		Dim ww As String
		ww = FlexFA.get_TextMatrix(row, 0)
		If Trim(ww) = "" Then ww = FlexFA.get_TextMatrix(row, 0)
		' Line breaks in the cell are replaced with "~" before the text is passed to the lookup
		' through AppState.CurrentCode.
		ww = Replace(ww, vbCrLf, "~")
		Dim _wLast = New AccountLookupForm
		AppState.CurrentCode = ww
		AppState.CurrentDescription = "999999"
		AppState.LookupConfirmed = False
		AppState.CodeType1 = "J"
		AppState.CodeType2 = "E"
		AppState.CodeType3 = "P"
		AppState.CodeType4 = "T"
		AppState.CodeType5 = "V"
		AppState.CodeType6 = "U"
		AppState.CodeType7 = "K"
		AppState.CodeType8 = "I"
		
		If _deskState = "PREVENTIVO" Then AppState.CodeType3 = "P"
		_wLast.ActionCode = ""
		' The lookup dialog opens only when LookupItemCode returns an empty string and
		' CurrentDescription still holds the value set above.
		If _wLast.LookupItemCode("") = "" Then If AppState.CurrentDescription = "999999" Then _wLast.ShowDialog(Me)
		_wLast.Close()
		ww = AppState.CurrentCode
		' The warning does not stop the method, so the row is still written with whatever code was
		' returned. Codes starting with "P" pass only when mskDeskOp begins with "USC".
		If Mid(ww, 1, 1) <> "E" And Mid(ww, 1, 1) <> "J" Then
			If Mid(mskDeskOp.Text, 1, 3) = "USC" And Mid(ww, 1, 1) = "P" Then
				'OK
			Else
				MsgBox("ATTENZIONE!!!! SELEZIONARE UN CODICE IVA CORRETTO..", MsgBoxStyle.Information, "...")
			End If
		End If
		If Mid(ww, 1, 1) <> "J" And Mid(ww, 1, 1) <> "P" Then
			' CodeType4 holds "T" here, as set above.
			AppState.SelectedType = AppState.CodeType4
		End If
		FlexFA.get_TextMatrix(0, 0)
		FlexFA.set_TextMatrix(row, 0, AppState.CurrentCode)
		FlexFA.set_TextMatrix(row, 1, AppState.CurrentDescription)
		' GrdDetail_SelChange reads RowBuffer(row) as the default rate for this row.
		RowBuffer(row) = AppState.VatRate
	End Sub
	
	Private Sub ShowHelp(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdHelp.Click
		Dim HELP As New frm_HELP
		HELP.SetInfo("DAFattureElettron.htm#Lettera_appr")
		HELP.ShowDialog()
		HELP.Close()
	End Sub
	
	Private Sub ConfirmClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
		Dim Cancel As Boolean = eventArgs.Cancel
		Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason
		If _readOnlyMode = False And UnloadMode = System.Windows.Forms.CloseReason.UserClosing And IsPrinting = False Then
			If MsgBox("Uscire senza salvare?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "...") = MsgBoxResult.Yes Then
				AppState.LastKeyCode = 27
			Else
				eventArgs.Cancel = True
				Exit Sub
			End If
		End If
		eventArgs.Cancel = Cancel
	End Sub
	
	Private Sub SyncClientCells(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtCodCliente.Validating
		Dim Cancel As Boolean = eventArgs.Cancel
		
		If IsLoading = False Then
			SelectCustomer()
			Me.FlexGC.set_TextMatrix(0, 0, txtCodCliente.Text)
			Me.FlexGC.set_TextMatrix(0, 1, txtDeskCliente.Text)
		End If
		eventArgs.Cancel = Cancel
	End Sub
	
	Private Sub GrdDetail_SelChange(ByVal row As Short, ByVal targetRow As Short)
		Dim Mese As Decimal
		Dim Prz As Decimal
		Dim ImponibileNew As Decimal
		Dim Imp As Decimal
		Dim Imposta As Decimal
		Dim i As Integer
		Dim ImponibileNewApp As Decimal
		Dim aTMP As String
		Dim wIVA As Decimal
		
		aTMP = UCase(Mid(Trim(FlexFA.get_TextMatrix(row, 3) & Space(1)), 1, 1))
		
		_closeKeyCode = 0
		Dim wForm As New TaxRateDialog
		Try
			With wForm
				.StartPosition = Windows.Forms.FormStartPosition.Manual
				' If Me.Parent is Nothing, the exception is swallowed, and the dialog keeps its
				' manual start position with the offsets unset.
				.VerticalOffset = CInt((Me.Parent.Top) + FlexFA.Top + (FlexFA.Height / 2))
				.HorizontalOffset = 820
			End With
		Catch ex As Exception
			
		End Try
		
		' Val("") is 0, so the rate falls back to "4" only when nothing is stored in RowBuffer for
		' the row.
		wForm.ResultText = "4"
		wForm.txtAliquota.Text = "4"
		If RowBuffer(row) <> "" Then
			wForm.ResultText = RowBuffer(row)
			wForm.txtAliquota.Text = RowBuffer(row)
		End If
		wForm.ShowDialog()
		wIVA = Val(AmountFormatter.DecodeAmountText(wForm.ResultText))
		wForm.Dispose()
		FlexFA.set_TextMatrix(row, 3, FlexFA.get_TextMatrix(row, 3).ToUpper)
		
		Imp = Val(AmountFormatter.DecodeAmountText(FlexFA.get_TextMatrix(row, 2)))
		' Column 2 goes from the taxable amount to the tax on it. For example, 200 at rate 22
		' becomes 44.00.
		Imposta = System.Math.Round(Val(AmountFormatter.DecodeAmountText(FlexFA.get_TextMatrix(row, 2))) * wIVA / 100, 2)
		FlexFA.set_TextMatrix(row, 2, AmountFormatter.FormatDecimal(Imposta, 2))
		i = 0
		If row <> targetRow Then
			Dim Altro As Decimal = Val(Mid(FlexFA.get_TextMatrix(row, 3), 2, 2))
			Dim AltroSucc As Decimal = Val(AmountFormatter.DecodeAmountText(FlexFA.get_TextMatrix(row + 1, 3)))
			' The split into the next row happens when that row's amount is 0, or when chars 2–3
			' of this row's column 3 equal the next row's decoded column 3 and are nonzero.
			If Val(AmountFormatter.DecodeAmountText(FlexFA.get_TextMatrix(row + 1, 2))) = 0 Or Altro = AltroSucc And Altro <> 0 Then
				Mese = 100 - wIVA
				If Mese <> 0 Then
					FlexFA.set_TextMatrix(row + 1, 0, FlexFA.get_TextMatrix(row, 0))
					FlexFA.set_TextMatrix(row + 1, 1, FlexFA.get_TextMatrix(row, 1))
					' The remaining share of the original amount goes to the next row. With 200 at
					' rate 22, Mese is 78 and the next row gets 156.00.
					Imposta = System.Math.Round((Imp * Mese) / 100, 2)
					Prz = Val(Mid(FlexFA.get_TextMatrix(row, 3), 2, 2))
					FlexFA.set_TextMatrix(row + 1, 3, Prz)
					FlexFA.set_TextMatrix(row + 1, 2, AmountFormatter.FormatDecimal(Imposta, 2))
					i = 1
					FlexFA.CurrentCell = FlexFA.Item(3, row + 1)
				End If
			End If
		End If
		ImponibileNewApp = 0
		If UCase(Mid(FlexFA.get_TextMatrix(row, 3), 1, 1)) = "A" Then
			Prz = Val(Mid(FlexFA.get_TextMatrix(row, 3), 2, 2))
			' This reads column 2 as rewritten above, so Imp is now the tax amount. With "A50" and
			' 44.00, the value is 22.000 before RoundAmount.
			Imp = Val(AmountFormatter.DecodeAmountText(FlexFA.get_TextMatrix(row, 2)))
			
			ImponibileNew = System.Convert.ToDouble(Math.Round(Prz / 100 * Imp, 3))
			ImponibileNewApp = AppHelpers.RoundAmount(ImponibileNew)
		End If
		' When column 3 does not start with "A", targetRow's column 2 is set to 0.00.
		FlexFA.set_TextMatrix(targetRow, 2, AmountFormatter.FormatDecimal(ImponibileNewApp, 2))
		
		FlexFA.set_TextMatrix(row, 5, "% " & CStr(wIVA) & " di " & AmountFormatter.FormatDecimal(ImponibileNewApp, 2))
	End Sub
	
	Private Function CheckDuplicateCode(ByRef keyPrefix As String, ByRef docType As String, ByRef docNumber As String) As Boolean
		Dim counter As Integer
		Dim modeCode As String
		Dim suffix As String = ""
		' A trimmed string ends in one character, so at most one suffix applies. Any other ending
		' leaves modeCode empty.
		If docType.Trim().EndsWith("I") Then suffix = "I"
		If docType.Trim().EndsWith("J") Then suffix = "J"
		If docType.Trim().EndsWith("P") Then suffix = "P"
		modeCode = Trim("" & suffix)
		Dim modeId As Integer = 0
		ModeRouter.ParseModeCode(modeCode, modeId)
		' If ParseModeCode leaves modeId at 0, the function shows the code and exits, returning
		' the Boolean default False.
		If modeId <> 0 Then
			ModeRouter.ApplyMode(modeId, counter, "")
		Else
			MsgBox("" & modeCode, MsgBoxStyle.Critical, "...")
			Exit Function
		End If
		Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
		Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(""))
		' The key is keyPrefix followed by the document number padded or cut to 20 chars. For
		' example, "123" becomes "123" plus 17 spaces. A nonzero seek result means the key exists,
		' so the function returns False.
		If Apollo.ApolloAPI.sx_Seek(keyPrefix & Mid(Trim(docNumber) & Space(20), 1, 20)) <> 0 Then
			Apollo.ApolloAPI.sx_Close()
			MsgBox("", MsgBoxStyle.Exclamation, "...")
			CheckDuplicateCode = False
		Else
			Apollo.ApolloAPI.sx_Close()
			CheckDuplicateCode = True
		End If
	End Function
	
	Private Sub ExitButtonClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdCancel.Click
		' Both branches set IsPrinting so ConfirmClosing does not ask again. An editable form is
		' also switched to read-only, with _closeKeyCode set to 27.
		If _readOnlyMode Then
			
			IsPrinting = True
			Me.Close()
		Else
			_readOnlyMode = True
			_closeKeyCode = 27
			IsPrinting = True
			Me.Close()
		End If
		
	End Sub
	
	Private Sub HandleNewRecordRequest(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdOK.Click
		Dim bWarning As Boolean = False
		
		RefreshValidity(bWarning)
		
		' The handler continues only when RefreshValidity returns bWarning as True.
		If bWarning = False Then Exit Sub
		
		' In APPUNTAMENTO mode the form stays open and is cleared for the next entry.
		If OperationMode = "APPUNTAMENTO" Then
			ClearForm()
			RefreshProgress()
			mskDataReg.Focus()
			Exit Sub
		End If
		
		If IsImporting = True Then
			Me.Visible = False
			IsPrinting = True
			Me.Close()
		
			Exit Sub
		
		End If
		
		MsgBox("Operazione effettuata in modo corretto", MsgBoxStyle.Information, "...")
		If IsLoading2 Then Exit Sub
	End Sub
	
	Private Sub ValidateYear(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtAnnoFatRif.Validating
		Dim Cancel As Boolean = eventArgs.Cancel
		' The upper limit is the year in chars 7–10 of txtDataIVA. With "15/03/2024", entering
		' 2025 resets to 2024. Cancel is never set, so focus still moves on.
		If Val(txtAnnoFatRif.Text) < 2002 Or Val(txtAnnoFatRif.Text) > Val(Mid(txtDataIVA.Text, 7, 4)) Then
			MsgBox("PERIODO NON CORRETTO!!!", MsgBoxStyle.Information, "RIPROVA")
			txtAnnoFatRif.Text = Mid(txtDataIVA.Text, 7, 4)
		End If
		eventArgs.Cancel = Cancel
	End Sub
	
	Private Sub HandleKeyDown2(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		Dim wRowCol, wKeyCode As Short
		
		wKeyCode = e.KeyCode
		wRowCol = e.KeyData \ 65536
		' Of this handler, only the status bar refresh has an effect.
		UpdateStatusBar()
	End Sub
	
End Class
End Namespace
