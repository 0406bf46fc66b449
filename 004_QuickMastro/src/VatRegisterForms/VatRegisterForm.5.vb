' Fills the client and article fields of a VAT register form through modal lookup dialogs, and
' keeps column 0 of the register grid consistent across related rows. A shared _isBusy flag stops
' a second lookup from starting from Validating or F2 while one is still open. The client lookup
' exchanges its request and results through SessionState.AppState fields. The article search reads
' its results back from the PriceListForm's own properties.
Namespace VatRegisterForms
Partial Class VatRegisterForm
    Inherits System.Windows.Forms.Form

#Region "Generali"

    Private Sub OpenArticleSearch()
        Dim resultCode As Integer
        Dim selectedCode As String
        If Not _isBusy Then
            _isBusy = True
            Dim searchText As String = txtCodArticolo.Text
            Dim priceList As New App.PriceLists.PriceListForm()
            With priceList
                ' Pads or cuts the typed code to exactly 13 characters, so "AB" becomes "AB" plus
                ' 11 spaces and a 20-character entry keeps only its first 13.
                .AccountCode = Mid(Trim(searchText) & Space(13), 1, 13)
                .Description2 = Resources2.StringTable.GetString2(30560)
                .AllSelected = False
                .UpdateGroupFilter()
                ' UpdateGroupFilter may replace the marker description; the dialog opens only if
                ' the marker is still there.
                If .Description2 = Resources2.StringTable.GetString2(30560) Then
                    ' Before the dialog opens, the raw search text replaces the padded code.
                    .AccountCode = searchText
                    .ShowDialog()
                End If
                selectedCode = Trim(.AccountCode)
                resultCode = .ResultCode
                ' A result code of 27 clears both code and description; any other result copies
                ' back the trimmed code and Description2.
                If resultCode = 27 Then
                    txtCodArticolo.Text = ""
                    txtDeskArticolo.Text = ""
                Else
                    txtCodArticolo.Text = selectedCode
                    txtDeskArticolo.Text = .Description2
                End If
                .Close()
                .Dispose()
            End With
            _isBusy = False
        End If
    End Sub

    Private Sub OnClientCodeValidating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCliente.Validating
        ' e.Cancel is written back unchanged, so this handler never keeps focus in the field; a
        ' blank code just clears the description.
        Dim cancel As Boolean = e.Cancel
        If Trim(txtCliente.Text) <> "" Then
            LookupClient()
        Else
            mskDeskConto.Text = ""
        End If
        e.Cancel = cancel
    End Sub

    Private Sub LookupClient()
        ' Skipped while another lookup runs or the form is hidden, so no dialog opens during load
        ' or close.
        If Not _isBusy And Me.Visible Then
            _isBusy = True
            Dim description As String
            Dim clientCode As String = txtCliente.Text
            ' Every occurrence of one resource string in the code is replaced by another before
            ' the lookup.
            clientCode = Replace(clientCode, Resources2.StringTable.GetString2(1308), Resources2.StringTable.GetString2(480), 1, -1, CompareMethod.Binary)
            Dim reference As String
            Dim lookup As New AccountLookup.AccountLookupForm()
            SessionState.AppState.CurrentCode = clientCode
            SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560)
            SessionState.AppState.SelectionMade = False
            SessionState.AppState.CurrentAddress = ""
            SessionState.AppState.CurrentCity = ""
            SessionState.AppState.CurrentZipCode = ""
            SessionState.AppState.CurrentProvince = ""
            SessionState.AppState.CurrentVatNumber = ""
            SessionState.AppState.CurrentTaxCode = ""
            SessionState.AppState.CurrentPhone = ""
            SessionState.AppState.CurrentEmail = ""
            lookup.ActionCode = Resources2.StringTable.GetString2(58)
            ' The dialog opens only when LookupItemCode returns empty and the marker description
            ' is still unchanged.
            If lookup.LookupItemCode(Resources2.StringTable.GetString2(1580)) = "" Then
                If SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560) Then
                    lookup.ShowDialog(Me)
                End If
            End If
            lookup.Close()
            lookup.Dispose()
            ' Results are read from AppState whether or not the dialog was shown.
            txtCliente.Text = SessionState.AppState.CurrentCode.Trim()
            ' The description is cut to its first 30 characters.
            description = Mid(SessionState.AppState.CurrentDescription, 1, 30)
            reference = SessionState.AppState.CurrentReference
            mskDeskConto.Text = description
            _isBusy = False
        End If
    End Sub

    Private Sub OnArticleCodeValidating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCodArticolo.Validating
        ' As with the client field, validation is never cancelled here; a non-blank article code
        ' opens the article search.
        Dim cancel As Boolean = e.Cancel
        Dim target As Object = Nothing
        If Trim(txtCodArticolo.Text) <> "" Then
            If target IsNot Nothing Then CallByName(target, Resources2.StringTable.GetString2(219572), CallType.Let, 0)
            OpenArticleSearch()
        End If
        e.Cancel = cancel
    End Sub

    Private Sub HandleFormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskData1.TextChanged
    End Sub

    Private Sub HandleGridCellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridRegIVA.CellContentClick
    End Sub

    Private Sub HandleKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs)
        Dim KeyCode As Short = e.KeyCode
        Dim Shift As Short = e.KeyData \ &H10000

        ' KeyCode is a local copy, so setting it to 0 only stops the checks below from matching
        ' again.
        If KeyCode = Keys.Escape Then KeyCode = 0 : Me.Close()

        If KeyCode = Keys.F2 Then Call OpenArticleSearch() : KeyCode = 0

        If KeyCode = Keys.Up _
        Or KeyCode = Keys.Back _
        Or KeyCode = Keys.ShiftKey Then
            ' Up, Backspace or Shift on a control whose tab index is 0 or less sets that control's
            ' TabIndex to 17.
            If Me.ActiveControl.TabIndex <= 0 Then
                Me.ActiveControl.TabIndex = 17
                KeyCode = 0
            End If

        End If

    End Sub

    Private Sub HandleGridCellBeginEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles gridRegIVA.CellBeginEdit
        ' Only column 0 of data rows can be edited; header edits (negative row index) are
        ' cancelled.
        If e.ColumnIndex <> 0 Or e.RowIndex < 0 Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' After column 0 of a row is edited, its value is copied to every other row whose trimmed
    ''' columns 2 and 3 match. For example, if the edited row has "A" and "22" there, a row holding
    ''' "A " and "22" takes the same column 0 value.
    ''' </summary>
    Private Sub HandleGridCellContentClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles gridRegIVA.CellEndEdit
        If e.ColumnIndex = 0 And e.RowIndex >= 0 Then
            Dim rowIndex As Integer
            Dim column3Text, column2Text, column0Value As String
            With gridRegIVA
                column0Value = .TextMatrix(e.RowIndex, 0)
                column2Text = Trim(.TextMatrix(e.RowIndex, 2))
                column3Text = Trim(.TextMatrix(e.RowIndex, 3))
                For rowIndex = 0 To .RowCount - 1
                    If Not (rowIndex = e.RowIndex) Then
                        If Trim(.TextMatrix(rowIndex, 2)) = column2Text And Trim(.TextMatrix(rowIndex, 3)) = column3Text Then .TextMatrix(rowIndex, 0) = column0Value
                    End If
                Next
            End With
        End If
    End Sub

#End Region
End Class
End Namespace
