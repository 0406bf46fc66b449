' Validates and fills the VAT register form's filter fields and handles its keyboard shortcuts.
' The two date boxes are clamped between the dates held in AppState.CurrencyCode and
' AppState.CurrencySymbol. A non-blank client code opens an account lookup that talks to the form
' only through shared AppState fields, and the result is written back to the code and description
' boxes. Function keys sort gridFatturato, and gridTmp allows editing only in its first column.
Imports System.ComponentModel
Imports SessionState

Namespace VatRegisterReports2
Partial Friend Class VatRegisterForm
    Inherits System.Windows.Forms.Form

#Region "VALIDATION"

    ''' <summary>
    ''' Clamps the start date to the allowed range. Both bounds are checked against the original
    ''' parsed value, so only the earlier bound's text can win when the range itself is inverted.
    ''' </summary>
    Private Sub ValidateStartDate(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mskData1.Validating
        Dim ucc = e.Cancel
        Dim xData As Date = CDate(mskData1.Text)
        If xData < CDate(AppState.CurrencyCode) Then mskData1.Text = AppState.CurrencyCode
        If xData > CDate(AppState.CurrencySymbol) Then mskData1.Text = AppState.CurrencySymbol
        e.Cancel = ucc
    End Sub


    ''' <summary>
    ''' Same clamp as the start date, applied to the end-date box.
    ''' </summary>
    Private Sub ValidateEndDate(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mskData2.Validating
        Dim ucc = e.Cancel
        Dim xData As Date = CDate(mskData2.Text)
        If xData < CDate(AppState.CurrencyCode) Then mskData2.Text = AppState.CurrencyCode
        If xData > CDate(AppState.CurrencySymbol) Then mskData2.Text = AppState.CurrencySymbol
        e.Cancel = ucc
    End Sub


    ''' <summary>
    ''' Clearing the client code also clears its description, so the two fields never disagree.
    ''' </summary>
    Private Sub ValidateClientCode(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCliente.Validating
        Dim ucc = e.Cancel
        If Trim(txtCliente.Text) <> "" Then
            OpenClientLookup()
        Else
            mskDeskConto.Text = ""
        End If
        e.Cancel = ucc
    End Sub


    ''' <summary>
    ''' AppState carries the input and output of the lookup. CurrentCode, the description sentinel
    ''' and the eight filters must be set before LookupItemCode runs. The dialog is shown only when
    ''' the direct lookup returns an empty string and the description still equals the sentinel set
    ''' here.
    ''' </summary>
    Private Sub OpenClientLookup()
        Dim description As String
        Dim code As String = txtCliente.Text
        code = Replace(code, Resources2.StringTable.GetString2(1308), Resources2.StringTable.GetString2(480))
        Dim lookup As New AccountLookup.AccountLookupForm()
        AppState.CurrentCode = code
        AppState.CurrentDescription = Resources2.StringTable.GetString2(30560)
        AppState.LookupSelected = False
        AppState.LookupFilter1 = Resources2.StringTable.GetString2(16796)
        AppState.LookupFilter2 = Resources2.StringTable.GetString2(16796)
        AppState.LookupFilter3 = Resources2.StringTable.GetString2(16796)
        AppState.LookupFilter4 = Resources2.StringTable.GetString2(16796)
        AppState.LookupFilter5 = Resources2.StringTable.GetString2(16796)
        AppState.LookupFilter6 = Resources2.StringTable.GetString2(16796)
        AppState.LookupFilter7 = Resources2.StringTable.GetString2(16796)
        AppState.LookupFilter8 = Resources2.StringTable.GetString2(16796)
        lookup.ActionCode = Resources2.StringTable.GetString2(58)
        If lookup.LookupItemCode(Resources2.StringTable.GetString2(1580)) = "" Then
            If AppState.CurrentDescription = Resources2.StringTable.GetString2(30560) Then lookup.ShowDialog(Me)
        End If
        lookup.Close()
        lookup.Dispose()
        ' Reads the lookup's result back from AppState after the dialog is disposed.
        txtCliente.Text = AppState.CurrentCode
        ' Mid keeps at most 30 characters. A 45-character name is cut to 30, and a 12-character
        ' one is kept whole.
        description = Mid(AppState.CurrentDescription, 1, 30)
        mskDeskConto.Text = description
    End Sub


    Private Sub ValidateArticleCode(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCodArticolo.Validating
        Dim ucc = e.Cancel
        If Trim(txtCodArticolo.Text) <> "" Then
            ' Resets the group filter to its first entry before searching by article code.
            cmbGruppo.SelectedIndex = 0
            SearchArticle(Trim(txtCodArticolo.Text))
        Else
            txtDeskArticolo.Text = ""
        End If
        e.Cancel = ucc
    End Sub

#End Region

    Private Sub HideForm(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnChiude.Click
        Me.Hide()
    End Sub

    Private Sub OnFormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCliente.TextChanged
    End Sub


    Private Sub OnFormShown(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCodArticolo.TextChanged
    End Sub


    Private Sub HandleKeyShortcuts(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)

        Dim KeyCode As Short = CShort(e.KeyCode) 'convert key args to shifts: '7 = shift control alt
        ' KeyData divided by &H10000 leaves the modifier bits: Shift is 1, Control 2, Alt 4, so
        ' Ctrl+Shift gives 3.
        Dim Shift As Short = CShort(e.KeyData \ &H10000)

        If KeyCode = System.Windows.Forms.Keys.Escape Then
            ' Setting KeyCode to 0 stops any later branch from matching the same key.
            KeyCode = 0
            Me.Close()
        End If

        If KeyCode = System.Windows.Forms.Keys.F2 Then
            ' F2 starts an article search with an empty code.
            SearchArticle("")
            KeyCode = 0
        End If

        If KeyCode = System.Windows.Forms.Keys.F4 Then
            With gridFatturato
                ' F4, F5 and F6 each sort ascending on one column (2, 3 or 5) and move the
                ' selection back to the top-left cell.
                .Sort_Manuale(New Integer() {2}, ListSortDirection.Ascending, 0)
                .RowSel = 0
                .ColSel = 0
            End With
            KeyCode = 0
        End If

        If KeyCode = System.Windows.Forms.Keys.F5 Then
            With gridFatturato
                .Sort_Manuale(New Integer() {3}, ListSortDirection.Ascending, 0)
                .RowSel = 0
                .ColSel = 0
            End With
            KeyCode = 0
        End If

        If KeyCode = System.Windows.Forms.Keys.F6 Then
            With gridFatturato
                .Sort_Manuale(New Integer() {5}, ListSortDirection.Ascending, 0)
                .RowSel = 0
                .ColSel = 0
            End With
            KeyCode = 0
        End If

        If KeyCode = System.Windows.Forms.Keys.Up Or KeyCode = System.Windows.Forms.Keys.Back Or KeyCode = System.Windows.Forms.Keys.ShiftKey Then
            ' When the active control is first in tab order, its TabIndex is set to 17.
            If Me.ActiveControl.TabIndex <= 0 Then
                Me.ActiveControl.TabIndex = 17
                KeyCode = 0
            End If
        End If

    End Sub


    Private Sub RestrictGridEditing(ByVal sender As Object, ByVal e As DataGridViewCellCancelEventArgs) Handles gridTmp.CellBeginEdit
        ' Any edit outside column 0 is cancelled, so only the first column can change.
        If e.ColumnIndex <> 0 Then
            e.Cancel = True
        End If
    End Sub

    Private Sub OnFormResize(ByVal sender As Object, ByVal e As EventArgs)

    End Sub
End Class
End Namespace
