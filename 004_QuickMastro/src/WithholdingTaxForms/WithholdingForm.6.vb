' Event handlers for a withholding-tax form. They steer the recipient combo box and reveal the
' main frames once a recipient is entered. They keep the taxable-compensation field equal to the
' gross amount minus the three non-taxable amounts, then call RecalculateTotals. The closing
' handler may ask for confirmation before running maintenance. Each validating handler saves the
' Cancel flag first and writes it back at the end, so the recalculation in between cannot change
' whether focus may leave the field.
Imports System.ComponentModel
Imports App.Maintenance
Imports Formatting

Namespace WithholdingTaxForms
Partial Friend Class WithholdingForm
	Inherits System.Windows.Forms.Form

	Private Sub HandlePlaceholderEvent(ByVal sender As Object, ByVal eventArgs As EventArgs) Handles chkRegimiNoIrpef.CheckedChanged

	End Sub

	Private Sub SelectFirstPercipiente(ByVal sender As Object, ByVal eventArgs As EventArgs) Handles cmbPercipiente.Leave

		' Leaving the combo with no selection and blank text picks the first entry; the empty
		' Catch absorbs the out-of-range error raised when the list holds no items.
		If cmbPercipiente.SelectedItem Is Nothing And cmbPercipiente.Text.Trim = "" Then

			Try
				cmbPercipiente.SelectedIndex = 0
			Catch ex As Exception

			End Try
		End If

	End Sub

	Private Sub DisableAutoComplete(ByVal sender As Object, ByVal eventArgs As EventArgs) Handles cmbPercipiente.DropDown

		' Auto-complete is switched off while the drop-down list is open and restored to
		' SuggestAppend when it closes.
		cmbPercipiente.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.None

	End Sub

	Private Sub HandleEmptyEvent(ByVal sender As Object, ByVal eventArgs As EventArgs) Handles cmbPercipiente.SelectedIndexChanged

	End Sub

	Private Sub EnableAutoCompleteSuggest(ByVal sender As Object, ByVal eventArgs As EventArgs) Handles cmbPercipiente.DropDownClosed

		cmbPercipiente.AutoCompleteMode = System.Windows.Forms.AutoCompleteMode.SuggestAppend

	End Sub

	Private Sub HandleFormClosing(sender As Object, c As FormClosingEventArgs)

		' On a Windows shutdown no prompt is shown and maintenance runs straight away.
		If c.CloseReason = CloseReason.WindowsShutDown Then

			MaintenanceTasks.RunMaintenance(False, "")

		Else

			If Me.DialogResult = System.Windows.Forms.DialogResult.Cancel Then
				' The prompt appears only for a Cancel result, outside the mode matched by this
				' string, and only when _irpefExempt is False.
				If FormMode = Resources2.StringTable.GetString2(97196) Then

				Else
					Dim msgBoxBtn As DialogResult
					If Not _irpefExempt Then
						msgBoxBtn = MessageBox.Show(Me, Resources2.StringTable.GetString2(722336), Me.Text, MessageBoxButtons.YesNo, MessageBoxIcon.Question)
						If msgBoxBtn = System.Windows.Forms.DialogResult.No Then
							' Answering No keeps the form open.
							c.Cancel = True
						End If
					End If
				End If
			End If

			' This runs even when the prompt above cancelled the close.
			MaintenanceTasks.RunMaintenance(False, "")

		End If

	End Sub

	Private Sub ClickClienteOnEnter(sender As Object, e As KeyEventArgs) Handles cmbPercipiente.KeyDown

		' Enter or Tab confirms the recipient only while cmdClienteOK is still visible, and
		' suppressing the key press keeps the combo from handling it as well.
		If e.KeyCode = System.Windows.Forms.Keys.Return Or e.KeyCode = System.Windows.Forms.Keys.Return Or e.KeyCode = System.Windows.Forms.Keys.Tab Then

			If (cmdClienteOK.Visible = True) Then

				cmdClienteOK.PerformClick()
				e.SuppressKeyPress = True

			End If

		End If

	End Sub

	Private Sub ShowPercipienteFrames(ByVal sender As Object, ByVal eventArgs As EventArgs) Handles cmdClienteOK.Click

		' With blank text nothing changes. Otherwise cmdClienteOK is hidden, so later Enter or Tab
		' presses no longer trigger it.
		If (cmbPercipiente.Text.Trim <> "") Then
			Me.FrameMain.Visible = True
			Me.Frame2.Visible = True
			Me.cmdClienteOK.Visible = False
			Me.cmdOK.Visible = True

		End If

	End Sub

	Private Sub RefreshTotalsOnValidating(sender As Object, c As CancelEventArgs) Handles txtRitAcconto.Validating
		Dim Cancel As Boolean = c.Cancel

		Call RecalculateTotals()

		c.Cancel = Cancel
	End Sub

	Private Sub ComputeCompensoDecimalOnValidating(sender As Object, c As CancelEventArgs) Handles _txtSommeNonSoggThird.Validating
		Dim Cancel As Boolean = c.Cancel

		Dim compensoLordo As Double

		compensoLordo = CDbl(Val(AmountFormatter.DecodeAmountText(txtAmmontareLordo.Text)))

		Dim sogg As Double = CDbl(Val(AmountFormatter.DecodeAmountText(txtSommeNonSogg.Text)))

		Dim nonSogg_2 As Double = CDbl(Val(AmountFormatter.DecodeAmountText(_txtSommeNonSoggSecond.Text)))

		Dim nonSogg_3 As Double = CDbl(Val(AmountFormatter.DecodeAmountText(_txtSommeNonSoggThird.Text)))

		' Example: gross 1000 with non-taxable amounts 100, 50 and 0 gives 850, which is rounded
		' and written with two decimals.
		Dim compensoSogg As Double = compensoLordo - (sogg + nonSogg_2 + nonSogg_3)

		' The field is overwritten whenever it reads zero or differs from the computed value, so a
		' manual entry that disagrees is replaced.
		If CDec(Val(AmountFormatter.DecodeAmountText(txtCompensoSoggRit.Text))) = 0 Or compensoSogg <> CDec(Val(AmountFormatter.DecodeAmountText(txtCompensoSoggRit.Text))) Then
			Me.txtCompensoSoggRit.Text = AmountFormatter.FormatDecimalPlaces(System.Math.Round(compensoSogg, 2), 2)

		End If

		RecalculateTotals()
		c.Cancel = Cancel
	End Sub

	Private Sub ComputeCompensoRoundedOnValidating(sender As Object, c As CancelEventArgs) Handles _txtSommeNonSoggSecond.Validating

		Dim Cancel As Boolean = c.Cancel

		Dim compensoLordo As Double

		' Same calculation as the other two handlers; Val already returns a Double, so no CDbl is
		' needed here.
		compensoLordo = Val(AmountFormatter.DecodeAmountText(txtAmmontareLordo.Text))

		Dim sogg As Double = Val(AmountFormatter.DecodeAmountText(txtSommeNonSogg.Text))

		Dim nonSogg_2 As Double = Val(AmountFormatter.DecodeAmountText(_txtSommeNonSoggSecond.Text))

		Dim nonSogg_3 As Double = Val(AmountFormatter.DecodeAmountText(_txtSommeNonSoggThird.Text))

		Dim compensoSogg As Double = compensoLordo - (sogg + nonSogg_2 + nonSogg_3)

		If Val(AmountFormatter.DecodeAmountText(txtCompensoSoggRit.Text)) = 0 Or compensoSogg <> Val(AmountFormatter.DecodeAmountText(txtCompensoSoggRit.Text)) Then
			Me.txtCompensoSoggRit.Text = AmountFormatter.FormatDecimalPlaces(System.Math.Round(compensoSogg, 2), 2)
		End If

		RecalculateTotals()
		c.Cancel = Cancel
	End Sub

	Private Sub ComputeCompensoOnValidating(sender As Object, c As CancelEventArgs) Handles txtSommeNonSogg.Validating
		Dim Cancel As Boolean = c.Cancel

		Dim compensoLordo As Double

		compensoLordo = CDbl(Val(AmountFormatter.DecodeAmountText(txtAmmontareLordo.Text)))

		Dim sogg As Double = CDbl(Val(AmountFormatter.DecodeAmountText(txtSommeNonSogg.Text)))

		Dim nonSogg_2 As Double = CDbl(Val(AmountFormatter.DecodeAmountText(_txtSommeNonSoggSecond.Text)))

		Dim nonSogg_3 As Double = CDbl(Val(AmountFormatter.DecodeAmountText(_txtSommeNonSoggThird.Text)))

		Dim compensoSogg As Double = compensoLordo - (sogg + nonSogg_2 + nonSogg_3)

		If CDbl(Val(AmountFormatter.DecodeAmountText(txtCompensoSoggRit.Text))) = 0 Or compensoSogg <> CDbl(Val(AmountFormatter.DecodeAmountText(txtCompensoSoggRit.Text))) Then
			Me.txtCompensoSoggRit.Text = AmountFormatter.FormatDecimalPlaces(System.Math.Round(compensoSogg, 2), 2)

		End If

		RecalculateTotals()
		c.Cancel = Cancel

	End Sub

End Class
End Namespace
