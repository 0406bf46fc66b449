' Account and cost-centre codes are checked here through a lookup form, and a few quantity, unit
' and group inputs on the article entry form are tidied. The two code checks follow the same
' order: prepare the code text, load lookup parameters into the shared SessionState.AppState, run
' the lookup or show it as a dialog, then read the chosen code and description back from that
' shared state. A code whose first character is not in an accepted set clears both the code and
' description boxes. Groups are read into the combo from a table cursor.
Imports Apollo.ApolloAPI

Namespace ArticleCostEntry
Partial Friend Class ArticleEntryForm
	Inherits System.Windows.Forms.Form
	Private Sub ValidateAccountCode()
		Dim ChiacchieraX As String
		Dim ControlloX As String
		ChiacchieraX = txtCodConta.Text
		' An empty or blank box is replaced by a preset string, so the lookup always receives some
		' value.
		If Trim(ChiacchieraX) = "" Then ChiacchieraX = Resources2.StringTable.GetString2(44972)
		ChiacchieraX = Replace(ChiacchieraX, Resources2.StringTable.GetString2(1308), Resources2.StringTable.GetString2(480))
		' The lookup form reads its inputs from SessionState.AppState, so every field must be set
		' before LookupItemCode or ShowDialog runs.
		With New AccountLookup.AccountLookupForm
			SessionState.AppState.CurrentCode = ChiacchieraX
			SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560)
			SessionState.AppState.ClickOK = False
			SessionState.AppState.vcNascondi = Resources2.StringTable.GetString2(44972)
			SessionState.AppState.vcOUT = Resources2.StringTable.GetString2(45954)
			SessionState.AppState.vcDEFAULT = Resources2.StringTable.GetString2(45960)
			SessionState.AppState.vcEXTRA = Resources2.StringTable.GetString2(16802)
			SessionState.AppState.vcEXTRA2 = Resources2.StringTable.GetString2(16796)
			SessionState.AppState.Lista = Resources2.StringTable.GetString2(44972)
			SessionState.AppState.Note = Resources2.StringTable.GetString2(44972)
			SessionState.AppState.Codice1_2 = Resources2.StringTable.GetString2(44972)
			.ActionCode = ""
			' The dialog opens only when the direct lookup returns an empty string and
			' CurrentDescription still holds the preset value given just above.
			If .LookupItemCode(Resources2.StringTable.GetString2(1580)) = "" Then
				If SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560) Then
					.ShowDialog(Me)
				End If
			End If
			.Close()
			.Dispose()
			' The result is read after Dispose because it lives in the shared state, not in the
			' disposed form.
			ControlloX = SessionState.AppState.CurrentCode
			' Only the first character of the returned code is tested, and it must match one of
			' five table strings.
			If Mid(ControlloX, 1, 1) <> Resources2.StringTable.GetString2(16796) And Mid(ControlloX, 1, 1) <> Resources2.StringTable.GetString2(16802) And Mid(ControlloX, 1, 1) <> Resources2.StringTable.GetString2(44972) And Mid(ControlloX, 1, 1) <> Resources2.StringTable.GetString2(45954) And Mid(ControlloX, 1, 1) <> Resources2.StringTable.GetString2(45960) Then
				QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(45966), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
				txtCodConta.Text = ""
				txtDeskConta.Text = ""
			Else
				txtCodConta.Text = SessionState.AppState.CurrentCode
				txtDeskConta.Text = SessionState.AppState.CurrentDescription
			End If
		End With
	End Sub
	Private Sub HandleAccountClosing(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtCodCosto.Validating
		' The incoming Cancel value is stored and put back, so this handler leaves the validation
		' outcome as it found it.
		Dim Cancel As Boolean = e.Cancel
		ValidateCostCenter()
		e.Cancel = Cancel
	End Sub
	Private Sub ValidateColliQuantity(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtColli.Validating
		Dim Cancel As Boolean = e.Cancel
		Dim ColliX As Object
		' Val reads the leading number of the text, so "12abc" gives 12; values above 9999 are
		' capped, and negative values are not.
		ColliX = Val(txtColli.Text)
		If ColliX > 9999 Then ColliX = 9999
		' Str puts a leading space before non-negative numbers, so "12345" becomes " 9999".
		txtColli.Text = Str(ColliX)
		e.Cancel = Cancel
	End Sub
	Private Sub UppercaseUnitOfMeasure(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles txtUnitaMisura.Validating
		Dim Cancel As Boolean = e.Cancel
		txtUnitaMisura.Text = UCase(txtUnitaMisura.Text)
		e.Cancel = Cancel
	End Sub
	Private Sub ValidateCostCenter()
		Dim ChiacchieraX As String
		Dim ControlloX As String
		ChiacchieraX = txtCodCosto.Text
		' Here the substitution runs before the blank check, the reverse of the account code
		' order.
		ChiacchieraX = Replace(ChiacchieraX, Resources2.StringTable.GetString2(1308), Resources2.StringTable.GetString2(480))
		If Trim(ChiacchieraX) = "" Then ChiacchieraX = Resources2.StringTable.GetString2(46092)
		With New AccountLookup.AccountLookupForm
			SessionState.AppState.CurrentCode = ChiacchieraX
			SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560)
			SessionState.AppState.ClickOK = False
			SessionState.AppState.vcNascondi = Resources2.StringTable.GetString2(46092)
			SessionState.AppState.vcOUT = Resources2.StringTable.GetString2(45954)
			SessionState.AppState.vcDEFAULT = Resources2.StringTable.GetString2(46098)
			SessionState.AppState.vcEXTRA = Resources2.StringTable.GetString2(16796)
			SessionState.AppState.vcEXTRA2 = Resources2.StringTable.GetString2(46092)
			SessionState.AppState.Lista = Resources2.StringTable.GetString2(46092)
			SessionState.AppState.Note = Resources2.StringTable.GetString2(46092)
			SessionState.AppState.Codice1_2 = Resources2.StringTable.GetString2(46092)
			.ActionCode = ""
			If .LookupItemCode(Resources2.StringTable.GetString2(1580)) = "" Then
				If SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560) Then
					.ShowDialog(Me)
				End If
			End If
			.Close()
			.Dispose()
			ControlloX = SessionState.AppState.CurrentCode
			' Four first characters are accepted here, not the five accepted for account codes.
			If Mid(ControlloX, 1, 1) <> Resources2.StringTable.GetString2(16796) And Mid(ControlloX, 1, 1) <> Resources2.StringTable.GetString2(46092) And Mid(ControlloX, 1, 1) <> Resources2.StringTable.GetString2(46104) And Mid(ControlloX, 1, 1) <> Resources2.StringTable.GetString2(46098) Then
				QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(46110), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
				txtCodCosto.Text = ""
				txtDeskCosto.Text = ""
			Else
				txtCodCosto.Text = SessionState.AppState.CurrentCode
				txtDeskCosto.Text = SessionState.AppState.CurrentDescription
			End If
		End With
	End Sub
	Private Sub HideArticleGrid()
		' Moving the details panel to the top fills the space left by the hidden grid, and
		' ShowArticleGrid does not move it back.
		frmDetails.Top = 0
		frmGrigliaArticoli.Visible = False
	End Sub
	Private Sub ShowArticleGrid()
		frmGrigliaArticoli.Visible = True
	End Sub
	Private Sub LoadGroups()
		cmbGruppo.Items.Clear()
		cmbGruppo.Items.Add(Resources2.StringTable.GetString2(46234))
		Dim i As String
		Dim ChiacchieraX As String
		ChiacchieraX = ""
		Data.BatchRunner.OpenReportExtraColumnAOTable("", True)
		sx_GoTop()
		' A value is added only when it differs from the one just before it, so "A, A, B, A" adds
		' A, B, A; a first value equal to the starting empty string is skipped.
		Do Until sx_Eof() <> 0
			i = sx_GetString(Resources2.StringTable.GetString2(46262))
			If i <> ChiacchieraX Then
				cmbGruppo.Items.Add(i)
				ChiacchieraX = i
			End If
			sx_Skip(1)
		Loop
		' The table opened above is closed once the cursor reaches the end.
		sx_Close()
	End Sub
End Class
End Namespace
