' Handles the invoice entry form's load and the deadline grid's cell edits. On load, the form is
' positioned and coloured from session settings, and the date field may receive focus. After an
' edit to the grid's first column, the cell holds either the normalised date or a date filled in
' from elsewhere.
Namespace Invoicing
Partial Friend Class InvoiceEntryForm
    Inherits Form


    Private Sub HandleFormLoad(sender As Object, e As EventArgs) Handles MyBase.Load
        If Me.ApplyRates Then
            ControlTheming.AppUtilities.PositionForm(Me, SessionState.AppState.blnSmartClient, SessionState.AppState.ItemCount, False)
            Me.BackColor = SessionState.AppState.HeaderColor

            ' Controls get white text only when IsDarkColor reports the header colour as dark
            ' against 175.
            If ControlTheming.AppUtilities.IsDarkColor(SessionState.AppState.HeaderColor, 175) Then
                ControlTheming.AppUtilities.AutoForeColorControls(Me, Color.White, SessionState.AppState.HeaderColor)
            End If

        Else
            ' Without ApplyRates, positioning ignores session values and passes zeros and True
            ' instead.
            ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)
        End If

        If Me.AccountingEnabled Then
            If txtDatReg.Enabled = True Then
                ' Clearing the flag after focusing means later loads don't steal focus again.
                If Me._focusPending Then
                    txtDatReg.Focus()
                    Me._focusPending = False
                End If
            End If
        End If
    End Sub

    Private Sub FillDeadlineCell(sender As Object, e As DataGridViewCellEventArgs) Handles FlexScadenze.CellEndEdit
        Dim righe As String
        Dim Value As String

        If e.ColumnIndex = 0 Then
            righe = FlexScadenze.TextMatrix(e.RowIndex, 0).Trim
            Value = AmountTools.AppHelpers.NormalizeDateString(righe, False)
            ' An empty normalised result falls back to the registration date on row 0, and to the
            ' previous row's date otherwise. For example, a blank entry in row 3 copies row 2.
            If Value = "" Then
                Value = txtDatReg.Text
                If e.RowIndex > 0 Then
                    Value = FlexScadenze.TextMatrix(e.RowIndex - 1, 0).Trim
                End If
            End If
            FlexScadenze.TextMatrix(e.RowIndex, 0) = Value
        End If
    End Sub

End Class
End Namespace
