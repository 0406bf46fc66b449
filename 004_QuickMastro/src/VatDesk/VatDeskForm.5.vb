' Resolves the codes typed into the form's account and VAT text boxes when each box is validated.
' Each lookup writes the typed code into the shared AppState and sets the lookup flag, filters and
' ActionCode. It then asks a fresh AccountLookupForm to resolve the code, showing that form as a
' modal dialog only when LookupItemCode returns an empty string. The result is read back from
' AppState.CurrentCode and AppState.CurrentDescription into the text box and its label. AppState
' therefore carries both the request and the answer, so it must be filled before the lookup and
' read after it.
Imports AccountLookup
Imports SessionState
Imports Resources2

Namespace VatDesk


Partial Class VatDeskForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resolves txtINCASSID against the account lookup and fills lblINCASSID with the matching
    ''' description; the ID1, ID2 and ID3 handlers repeat these steps with their own controls.
    ''' </summary>
    Private Sub ValidateIncassiD(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtINCASSID.Validating
        ' _isBusy is shared with the other INCASSI handlers and ValidateIvaInde, so while any of
        ' them has a lookup open, a Validating event on one of these boxes returns at once instead
        ' of opening a second lookup.
        If Me._isBusy = True Then Exit Sub
        Me._isBusy = True
        Dim lookupForm As New AccountLookupForm
        ' The lookup starts from whatever the user typed; if the lookup leaves CurrentCode
        ' unchanged, the same text is written back below.
        AppState.CurrentCode = txtINCASSID.Text
        ' All eight filters get the same table string here; the INCASSIA handlers differ only in
        ' Filter2 and ActionCode. IsVatLookup is cleared so that the lookup does not run in VAT
        ' mode left over from an earlier VAT lookup.
        AppState.IsVatLookup = False : AppState.Filter1 = StringTable.GetString2(16796) : AppState.Filter2 = StringTable.GetString2(16796) : AppState.Filter3 = StringTable.GetString2(16796) : AppState.Filter4 = StringTable.GetString2(16796) : AppState.Filter5 = StringTable.GetString2(16796) : AppState.Filter6 = StringTable.GetString2(16796) : AppState.Filter7 = StringTable.GetString2(16796) : AppState.Filter8 = StringTable.GetString2(16796)

        lookupForm.ActionCode = StringTable.GetString2(82)

        ' LookupItemCode is tried first; only an empty return value brings up the dialog so the
        ' user can pick a code by hand.
        If lookupForm.LookupItemCode(StringTable.GetString2(1580)) = "" Then lookupForm.ShowDialog()
        ' Both label and text box are overwritten even when nothing changed, so a code the lookup
        ' rewrites is normalised in the box.
        Me.lblINCASSID.Text = AppState.CurrentDescription
        Me.txtINCASSID.Text = AppState.CurrentCode
        ' The form is created anew for each validation and closed and disposed here, so no lookup
        ' form outlives the handler.
        lookupForm.Close()
        lookupForm.Dispose()
        Me._isBusy = False
    End Sub

    ''' <summary>
    ''' Same steps as the INCASSID handlers, but with a different Filter2 and ActionCode, and the
    ''' lookup form is disposed before the results are copied. The order does not matter because the
    ''' values come from AppState, not from the form.
    ''' </summary>
    Private Sub ValidateIncassia1(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtINCASSIA1.Validating
        If Me._isBusy = True Then Exit Sub
        Me._isBusy = True
        Dim lookupForm As New AccountLookupForm
        AppState.CurrentCode = txtINCASSIA1.Text
        AppState.IsVatLookup = False : AppState.Filter1 = StringTable.GetString2(16796) : AppState.Filter2 = StringTable.GetString2(44972) : AppState.Filter3 = StringTable.GetString2(16796) : AppState.Filter4 = StringTable.GetString2(16796) : AppState.Filter5 = StringTable.GetString2(16796) : AppState.Filter6 = StringTable.GetString2(16796) : AppState.Filter7 = StringTable.GetString2(16796) : AppState.Filter8 = StringTable.GetString2(16796)

        lookupForm.ActionCode = StringTable.GetString2(480)

        If lookupForm.LookupItemCode(StringTable.GetString2(1580)) = "" Then lookupForm.ShowDialog()
        lookupForm.Close()
        lookupForm.Dispose()
        Me.lblINCASSIA1.Text = AppState.CurrentDescription
        Me.txtINCASSIA1.Text = AppState.CurrentCode
        Me._isBusy = False
    End Sub
    ''' <summary>
    ''' _isDirty guards only this box, so this lookup can still run while an _isBusy lookup is open
    ''' elsewhere on the form.
    ''' </summary>
    Private Sub ValidateIvacq(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtIVACQ.Validating
        If Me._isDirty = True Then Exit Sub
        Me._isDirty = True
        CheckIvacq()
        Me._isDirty = False
    End Sub

    ''' <summary>
    ''' Runs the VAT-mode lookup for txtIVACQ. Unlike the other lookups, it updates the controls
    ''' only when the code actually changed.
    ''' </summary>
    Private Sub CheckIvacq()

        Dim lookupForm As New AccountLookupForm
        AppState.CurrentCode = txtIVACQ.Text

        ' VAT mode sets no filters, so Filter1 to Filter8 keep whatever the last non-VAT lookup
        ' stored in AppState.
        AppState.IsVatLookup = True
        lookupForm.ActionCode = ""

        If lookupForm.LookupItemCode(StringTable.GetString2(1580)) = "" Then lookupForm.ShowDialog()
        lookupForm.Close()
        lookupForm.Dispose()

        ' For example, if "A1" is typed and the lookup returns "A1", both the label and the box
        ' stay as they were; if it returns "B2", both are replaced.
        If AppState.CurrentCode = txtIVACQ.Text Then Exit Sub


        Me.lblIVACQ.Text = AppState.CurrentDescription
        Me.txtIVACQ.Text = AppState.CurrentCode

    End Sub
    ''' <summary>
    ''' Same as ValidateIncassiD, bound to txtINCASSID1 and lblINCASSID1.
    ''' </summary>
    Private Sub ValidateIncassiD1(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtINCASSID1.Validating
        If Me._isBusy = True Then Exit Sub
        Me._isBusy = True
        Dim lookupForm As New AccountLookupForm
        AppState.CurrentCode = txtINCASSID1.Text
        AppState.IsVatLookup = False : AppState.Filter1 = StringTable.GetString2(16796) : AppState.Filter2 = StringTable.GetString2(16796) : AppState.Filter3 = StringTable.GetString2(16796) : AppState.Filter4 = StringTable.GetString2(16796) : AppState.Filter5 = StringTable.GetString2(16796) : AppState.Filter6 = StringTable.GetString2(16796) : AppState.Filter7 = StringTable.GetString2(16796) : AppState.Filter8 = StringTable.GetString2(16796)

        lookupForm.ActionCode = StringTable.GetString2(82)

        If lookupForm.LookupItemCode(StringTable.GetString2(1580)) = "" Then lookupForm.ShowDialog()
        Me.lblINCASSID1.Text = AppState.CurrentDescription
        Me.txtINCASSID1.Text = AppState.CurrentCode
        lookupForm.Close()
        lookupForm.Dispose()
        Me._isBusy = False
    End Sub

    ''' <summary>
    ''' Same as ValidateIncassiD, bound to txtINCASSID2 and lblINCASSID2.
    ''' </summary>
    Private Sub ValidateIncassiD2(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtINCASSID2.Validating
        If Me._isBusy = True Then Exit Sub
        Me._isBusy = True
        Dim lookupForm As New AccountLookupForm
        AppState.CurrentCode = txtINCASSID2.Text
        AppState.IsVatLookup = False : AppState.Filter1 = StringTable.GetString2(16796) : AppState.Filter2 = StringTable.GetString2(16796) : AppState.Filter3 = StringTable.GetString2(16796) : AppState.Filter4 = StringTable.GetString2(16796) : AppState.Filter5 = StringTable.GetString2(16796) : AppState.Filter6 = StringTable.GetString2(16796) : AppState.Filter7 = StringTable.GetString2(16796) : AppState.Filter8 = StringTable.GetString2(16796)

        lookupForm.ActionCode = StringTable.GetString2(82)

        If lookupForm.LookupItemCode(StringTable.GetString2(1580)) = "" Then lookupForm.ShowDialog()
        Me.lblINCASSID2.Text = AppState.CurrentDescription
        Me.txtINCASSID2.Text = AppState.CurrentCode
        lookupForm.Close()
        lookupForm.Dispose()
        Me._isBusy = False
    End Sub
    ''' <summary>
    ''' Same as ValidateIncassiD, bound to txtINCASSID3 and lblINCASSID3.
    ''' </summary>
    Private Sub ValidateIncassiD3(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtINCASSID3.Validating
        If Me._isBusy = True Then Exit Sub
        Me._isBusy = True
        Dim lookupForm As New AccountLookupForm
        AppState.CurrentCode = txtINCASSID3.Text
        AppState.IsVatLookup = False : AppState.Filter1 = StringTable.GetString2(16796) : AppState.Filter2 = StringTable.GetString2(16796) : AppState.Filter3 = StringTable.GetString2(16796) : AppState.Filter4 = StringTable.GetString2(16796) : AppState.Filter5 = StringTable.GetString2(16796) : AppState.Filter6 = StringTable.GetString2(16796) : AppState.Filter7 = StringTable.GetString2(16796) : AppState.Filter8 = StringTable.GetString2(16796)

        lookupForm.ActionCode = StringTable.GetString2(82)

        If lookupForm.LookupItemCode(StringTable.GetString2(1580)) = "" Then lookupForm.ShowDialog()
        Me.lblINCASSID3.Text = AppState.CurrentDescription
        Me.txtINCASSID3.Text = AppState.CurrentCode
        lookupForm.Close()
        lookupForm.Dispose()
        Me._isBusy = False
    End Sub
    ''' <summary>
    ''' Validates txtIVAVEN by calling OpenIvaDialog under its own _isExiting guard. A Validating
    ''' event on this box raised while that call runs is ignored.
    ''' </summary>
    Private Sub ValidateRemaining(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtIVAVEN.Validating
        If Me._isExiting = True Then Exit Sub
        Me._isExiting = True
        OpenIvaDialog()
        Me._isExiting = False
    End Sub
    ''' <summary>
    ''' Same as ValidateIncassia1, bound to txtINCASSIA2 and lblINCASSIA2.
    ''' </summary>
    Private Sub ValidateIncassia2(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtINCASSIA2.Validating
        If Me._isBusy = True Then Exit Sub
        Me._isBusy = True
        Dim lookupForm As New AccountLookupForm
        AppState.CurrentCode = txtINCASSIA2.Text
        AppState.IsVatLookup = False : AppState.Filter1 = StringTable.GetString2(16796) : AppState.Filter2 = StringTable.GetString2(44972) : AppState.Filter3 = StringTable.GetString2(16796) : AppState.Filter4 = StringTable.GetString2(16796) : AppState.Filter5 = StringTable.GetString2(16796) : AppState.Filter6 = StringTable.GetString2(16796) : AppState.Filter7 = StringTable.GetString2(16796) : AppState.Filter8 = StringTable.GetString2(16796)

        lookupForm.ActionCode = StringTable.GetString2(480)

        If lookupForm.LookupItemCode(StringTable.GetString2(1580)) = "" Then lookupForm.ShowDialog()
        lookupForm.Close()
        lookupForm.Dispose()
        Me.lblINCASSIA2.Text = AppState.CurrentDescription
        Me.txtINCASSIA2.Text = AppState.CurrentCode
        Me._isBusy = False
    End Sub
    ''' <summary>
    ''' Same as ValidateIncassia1, bound to txtINCASSIA3 and lblINCASSIA3.
    ''' </summary>
    Private Sub ValidateIncassia3(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtINCASSIA3.Validating
        If Me._isBusy = True Then Exit Sub
        Me._isBusy = True
        Dim lookupForm As New AccountLookupForm
        AppState.CurrentCode = txtINCASSIA3.Text
        AppState.IsVatLookup = False : AppState.Filter1 = StringTable.GetString2(16796) : AppState.Filter2 = StringTable.GetString2(44972) : AppState.Filter3 = StringTable.GetString2(16796) : AppState.Filter4 = StringTable.GetString2(16796) : AppState.Filter5 = StringTable.GetString2(16796) : AppState.Filter6 = StringTable.GetString2(16796) : AppState.Filter7 = StringTable.GetString2(16796) : AppState.Filter8 = StringTable.GetString2(16796)

        lookupForm.ActionCode = StringTable.GetString2(480)

        If lookupForm.LookupItemCode(StringTable.GetString2(1580)) = "" Then lookupForm.ShowDialog()
        lookupForm.Close()
        lookupForm.Dispose()
        Me.lblINCASSIA3.Text = AppState.CurrentDescription
        Me.txtINCASSIA3.Text = AppState.CurrentCode
        Me._isBusy = False
    End Sub
    ''' <summary>
    ''' VAT-mode lookup done inline and guarded by the shared _isBusy flag. Unlike CheckIvacq, it
    ''' always copies the result back, even when the code is unchanged.
    ''' </summary>
    Private Sub ValidateIvaInde(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtIVAINDE.Validating
        If Me._isBusy = True Then Exit Sub
        Me._isBusy = True
        Dim lookupForm As New AccountLookupForm
        AppState.CurrentCode = txtIVAINDE.Text

        AppState.IsVatLookup = True
        lookupForm.ActionCode = ""

        If lookupForm.LookupItemCode(StringTable.GetString2(1580)) = "" Then lookupForm.ShowDialog()
        lookupForm.Close()
        lookupForm.Dispose()
        Me.lblIVAINDE.Text = AppState.CurrentDescription
        Me.txtIVAINDE.Text = AppState.CurrentCode
        Me._isBusy = False
    End Sub
    ''' <summary>
    ''' _isReadOnly acts here only as this box's reentry guard around CheckIvaSaldo.
    ''' </summary>
    Private Sub ValidateIvaSaldo(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtIVASaldo.Validating
        If Me._isReadOnly = True Then Exit Sub
        Me._isReadOnly = True
        CheckIvaSaldo()
        Me._isReadOnly = False
    End Sub
    ''' <summary>
    ''' VAT-mode lookup for txtIVASaldo. It has the same steps as ValidateIvaInde, and it always
    ''' overwrites the label and the box with the values left in AppState.
    ''' </summary>
    Private Sub CheckIvaSaldo()
        Dim lookupForm As New AccountLookupForm
        AppState.CurrentCode = txtIVASaldo.Text
        AppState.IsVatLookup = True
        lookupForm.ActionCode = ""
        If lookupForm.LookupItemCode(StringTable.GetString2(1580)) = "" Then lookupForm.ShowDialog()
        lookupForm.Close()
        lookupForm.Dispose()
        Me.lblIVASaldo.Text = AppState.CurrentDescription
        Me.txtIVASaldo.Text = AppState.CurrentCode
    End Sub

End Class
End Namespace
