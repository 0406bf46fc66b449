' Keeps totals current by calling CalculateTotals after any text change in the QuantityBoxes or
' PriceBoxes arrays; InitializeInputs only calls GenerateReport.
Namespace BankForms
Partial Class MainForm
	Inherits System.Windows.Forms.Form

    Private Sub OnFirstTextBoxChanged(sender As Object, e As EventArgs) Handles QuantityBoxes.TextChanged
        Dim Index As Short = QuantityBoxes.GetIndex(sender)
        ' TextChanged fires on every edit, so totals are recalculated after each change.
        CalculateTotals()
    End Sub

    Private Sub OnSecondTextBoxChanged(sender As Object, e As EventArgs) Handles PriceBoxes.TextChanged
        Dim Index As Short = PriceBoxes.GetIndex(sender)
        CalculateTotals()
    End Sub

    Private Sub InitializeInputs()
        GenerateReport()
    End Sub
End Class
End Namespace
