' Event handlers for the invoice form: resize and repaint on refresh requests, rebuild the caption
' from a string-table entry plus the registration number, and pass grid scrolls to
' Lookup.ScheduleHelper.
Namespace InvoiceEntry5
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    Private Sub OnRefreshRequested(ByVal sender As Object, ByVal e As System.EventArgs)
        ResizeToMainScreen()
        ' Refresh runs after the resize, so the repaint uses the new size.
        Me.Refresh()
    End Sub

    Private Sub UpdateCaption(ByVal sender As Object, ByVal e As System.EventArgs)
        ' The caption is replaced, not appended to, so repeated events never show the number
        ' twice.
        Me.Text = Resources2.StringTable.GetString2(106952) & RegistrationNumber.ToString
    End Sub

    Private Sub OnGridScrolled(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles flexFatture.Scroll
        Call Lookup.ScheduleHelper.InvalidateVisibleRows(flexFatture)
    End Sub
End Class
End Namespace
