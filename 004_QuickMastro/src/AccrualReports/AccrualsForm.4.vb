' Lets the user pick an account and open a ledger from the grid. Validating mskConto passes the
' code, a placeholder description and type filters through shared AppState fields to a lookup
' form, then reads the resulting code and description back. Double-clicking a grid row with a
' valid account opens a search dialog that fills a ledger form, then closes this form.
Imports ControlTheming.AppUtilities
Imports Resources2.StringTable
Imports SessionState
Imports AccountLookup
Imports AccountDialogs
Imports LedgerViewer

Namespace AccrualReports
Partial Friend Class AccrualsForm
	Inherits Form

	Private Sub ValidateAccount()
		Dim myconto As String
		
		myconto = mskConto.Text
		' The typed code is normalized by swapping one string-table value for another before the
		' lookup.
		myconto = Replace(myconto, GetString2(1308), GetString2(480))
			
		Dim F1 As New AccountLookupForm
		AppState.CurrentCode = myconto
		AppState.CurrentDescription = GetString2(30560)
		AppState.AccountChanged = False
		
		AppState.AccountTypeFilter1 = GetString2(46092)
		AppState.AccountTypeFilter2 = GetString2(44972)
		AppState.AccountTypeFilter3 = GetString2(44972)
		AppState.AccountTypeFilter4 = GetString2(44972)
		AppState.AccountTypeFilter5 = GetString2(44972)
		AppState.AccountTypeFilter6 = GetString2(44972)
		AppState.AccountTypeFilter7 = GetString2(44972)
		AppState.AccountTypeFilter8 = GetString2(44972)

		F1.ClearFilters()
		
		F1.ActionCode = ""
		
		AppState.AccountChanged = False
		
		AppState.CurrentCode = myconto
		AppState.CurrentDescription = GetString2(30560)
		If F1.LookupItemCode(GetString2(1580)) = "" Then
			' The picker dialog opens only if the direct lookup returns empty and the description
			' still holds the placeholder.
			If AppState.CurrentDescription = GetString2(30560) Then
				F1.ShowDialog(Me)
			End If
			
		End If
		F1.Close()
		Dim A As String
		A = AppState.CurrentCode
		' This only warns; the code is still written back even if its first character matches
		' neither filter prefix.
		If Mid(A, 1, 1) <> GetString2(44972) And Mid(A, 1, 1) <> GetString2(46092) Then
			QuickMastro.MsgBoxOverrides.MsgBox(GetString2(496646), MsgBoxStyle.Information, GetString2(1720))
		End If
		mskConto.Text = AppState.CurrentCode
		lblDeskConto.Text = AppState.CurrentDescription
	End Sub
	Private Sub HandleFormClosing(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles mskConto.Validating
		' Cancel is written back unchanged, so this validation never keeps focus in the field.
		Dim Cancel As Boolean = eventArgs.Cancel
		lblDeskConto.Text = ""
		If Trim(mskConto.Text) <> "" Then
			Call ValidateAccount()
		End If
		eventArgs.Cancel = Cancel
	End Sub
	Private Sub HandleGridCellClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles FlexRatei.CellMouseDoubleClick
		Dim conto As String
		
		
		With FlexRatei
			If .CurrentCell.RowIndex < 0 Then Exit Sub
			' The first seven characters of column 1 are taken, so "1234567 Cash" gives "1234567",
			' while "12" fails the length test.
			conto = Trim(Mid(.TextMatrix(.CurrentCell.RowIndex, 1), 1, 7))
			If Len(conto) = 7 And Val(conto) > 0 Then
				Dim NewMovG As New DocumentSearchForm
				Dim ledgerForm As New LedgerForm
				
				NewMovG._resultRecord = ledgerForm
				NewMovG.mskConto.Text = conto
				
				NewMovG.ShowDialog()
				If NewMovG.ExitKey = Keys.Escape Then Exit Sub
				
				Visible = False
				
				If ledgerForm.LoadLedger() Then ledgerForm.ShowDialog()
				AppState.PendingCommand = GetString2(305036)
				Me.Close()
			End If
		End With
		
	End Sub
	Private Sub ResizeToMainScreen()
		Me.Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 60
		Me.Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width
		
		' The width is capped at 1600, and the grid stretches down to FrameBottom with a 50
		' margin.
		If Me.Width > 1600 Then Me.Width = 1600
		Call ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)
		
		With FlexRatei
			.Height = FrameBottom.Top - .Top - 50
		End With
		
	End Sub
End Class
End Namespace
