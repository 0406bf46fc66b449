' Event handlers for the account entry form's fields. Most of them open a lookup dialog, preload
' it with what the fields already hold, and copy a choice back only when one is usable. The
' article lookup talks to its search form through both the form's own properties and the shared
' SessionState.AppState, so results are read back from AppState after the dialog closes. When
' IsCloseConfirmed is True, the validation handlers that check it return at once so no dialog
' opens during closing. The group code is normalised to six digits on validation.
Imports System.ComponentModel
Imports UC_FLEXGRID
Imports GemBox.Spreadsheet
Namespace Invoicing2
Partial Friend Class AccountEntryForm
    Inherits System.Windows.Forms.Form

    Private Sub ValidateArticleCode(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCodArtiPred.Validating
        ' Once the close is confirmed, no lookup runs, so leaving the field while the form shuts
        ' does not open a search dialog.
        If IsCloseConfirmed = True Then Exit Sub
        ' Validation while the form is hidden changes nothing.
        If Me.Visible = True Then
            If Trim(Me.txtCodArtiPred.Text) <> "" Then
                Me.LookupArticle(True)
            Else
                ' An empty code also empties its description, so the two fields never disagree.
                Me.txtDeskArtiPred.Text = ""
            End If
        End If
    End Sub
    ''' <summary>
    ''' Passes the search key both in OrderKey and in AppState.CurrentCode, and takes the result
    ''' back from AppState.CurrentCode, CurrentDescription and LastKeyCode. With allowDialog False,
    ''' no dialog is shown and the shared values are cleared instead.
    ''' </summary>
    Private Sub LookupArticle(Optional ByVal allowDialog As Boolean = True)
        Dim keyCode As Integer
        Dim proceed As Boolean = True
        ' IsLookupRunning makes a nested call a no-op while a lookup is already in progress.
        If Me.IsLookupRunning = False Then
            Me.IsLookupRunning = True
            Dim searchText As String
            searchText = UCase(Me.txtCodArtiPred.Text)

            Dim FORM_Cerca_codice_articolo = New ArticleLookup.ArticleSearchForm
            ' The key is trimmed, right-padded with spaces and cut to 13 characters: "ab12"
            ' becomes "AB12" followed by 9 spaces, and a 16-character code keeps its first 13.
            With FORM_Cerca_codice_articolo

                'funzione di ricerca dell'articolo nell'archivio anagrafica magazzino
                .OrderKey = Mid(Trim(searchText) + Space(13), 1, 13) : SessionState.AppState.CurrentCode = Mid(Trim(searchText) + Space(13), 1, 13) : ._showAllItems = False
                .RefreshTitle()


                ' The dialog is used only when, after RefreshTitle, the shared description equals
                ' string-table entry 30560. Otherwise whatever RefreshTitle left in AppState is
                ' taken directly. Before showing the dialog, CurrentCode is reset to the unpadded
                ' uppercase text.
                If SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560) Then
                    SessionState.AppState.CurrentCode = searchText
                    If allowDialog Then
                        .ShowDialog()
                    Else
                        ' Clearing the keys and the shared code and description leaves both form
                        ' fields empty below.
                        .OrderKey = "" : .SecondaryCode = "" : SessionState.AppState.CurrentCode = "" : SessionState.AppState.CurrentDescription = ""
                    End If
                End If
                Dim p3ChiaviFiltrate As String

                p3ChiaviFiltrate = Trim(SessionState.AppState.CurrentCode)
                keyCode = SessionState.AppState.LastKeyCode
                ' 27 is the Escape key code. When it is the last key recorded, both fields are
                ' cleared rather than filled from AppState.
                If keyCode = 27 Then
                    Me.txtCodArtiPred.Text = ""
                    Me.txtDeskArtiPred.Text = ""
                Else
                    ' The code is copied untrimmed and the description trimmed, so the code keeps
                    ' any padding the search left.
                    Me.txtCodArtiPred.Text = SessionState.AppState.CurrentCode
                    Me.txtDeskArtiPred.Text = Trim(SessionState.AppState.CurrentDescription)
                End If

            End With
            FORM_Cerca_codice_articolo.Close()
            FORM_Cerca_codice_articolo.Dispose()
            ' Resetting the flag after the form is disposed lets the next validation search again.
            Me.IsLookupRunning = False
        End If
    End Sub
    Private Sub SelectAvereWithAbbreviation(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAvere_CEE_ABB.Click
        Dim description As String
        Dim code As String
        ' Builds the dialog filter from the first character of the group and the first two of the
        ' master: group "000006" with master "45" gives "045".
        Dim groupPrefix = Mid(mskGruppo.Text, 1, 1) & Mid(mskMastro.Text, 1, 2)
        Dim FORM_Ricerca_cod = New CodeDialogs.GridSelectionForm
        With FORM_Ricerca_cod
            ._filterMode = Me._operatorCode
            ' Preloads the dialog with the current code. The name is built from the constants
            ' around the current code and description, so the grid opens on the present choice.
            ._selectedCode = Me.txtCEE_AVERE_COD_ABB.Text : code = Me.txtCEE_AVERE_COD_ABB.Text : description = txtCEE_AVERE_ABB.Text : ._viewMode = Resources2.StringTable.GetString2(46) : ._statusFlag = Costanti.RICERCA_STANDARD : ._selectedName = Costanti.codice_interno_parziale + code + Costanti.des + description : ._recordType = groupPrefix : .ShowDialog()

            ' Writes back only when the trimmed code is neither the not-found/many-found marker
            ' nor empty. Cancelling or a failed search therefore leaves both fields as they were.
            If ._selectedCode.Trim <> Costanti.NO_DATA_FOUND_OR_MANY_VALUE_FOUND And ._selectedCode.Trim <> "" Then
                Me.txtCEE_AVERE_COD_ABB.Text = ._selectedCode
                txtCEE_AVERE_ABB.Text = ._selectedName.TrimEnd
            End If

        End With
        FORM_Ricerca_cod.Dispose()
    End Sub
    ''' <summary>
    ''' Same flow as the abbreviated credit button, but on the ordinary credit fields and without
    ''' setting _statusFlag.
    ''' </summary>
    Private Sub SelectAvere(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAvere_CEE_ORD.Click
        Dim description As String
        Dim code As String
        Dim groupPrefix = Mid(mskGruppo.Text, 1, 1) & Mid(mskMastro.Text, 1, 2)
        Dim FORM_Ricerca_cod = New CodeDialogs.GridSelectionForm
        With FORM_Ricerca_cod
            ._filterMode = Me._operatorCode

            ._selectedCode = Me.txtCEE_AVERE_COD.Text : code = Me.txtCEE_AVERE_COD.Text : description = txtCEE_AVERE.Text : ._viewMode = Resources2.StringTable.GetString2(46) : ._selectedName = Costanti.codice_interno_parziale + code + Costanti.des + description : ._recordType = groupPrefix : .ShowDialog()

            If ._selectedCode.Trim <> Costanti.NO_DATA_FOUND_OR_MANY_VALUE_FOUND And ._selectedCode.Trim <> "" Then
                Me.txtCEE_AVERE_COD.Text = ._selectedCode
                txtCEE_AVERE.Text = ._selectedName.TrimEnd
            End If

        End With
        FORM_Ricerca_cod.Dispose()
    End Sub

    Private Sub OnFormPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.PaintEventArgs) Handles FrameAnagrafica.Paint

    End Sub
    Private Sub OnGroupTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles mskGruppo.TextChanged

    End Sub
    ''' <summary>
    ''' Debit counterpart of the abbreviated credit selection. Its view mode comes from
    ''' CODICE_SEZIONE_DARE rather than string-table entry 46.
    ''' </summary>
    Private Sub SelectDareWithAbbreviation(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDare_CEE_ABB.Click
        Dim description As String
        Dim code As String
        Dim groupPrefix = Mid(mskGruppo.Text, 1, 1) & Mid(mskMastro.Text, 1, 2)
        Dim FORM_Ricerca_cod = New CodeDialogs.GridSelectionForm
        With FORM_Ricerca_cod
            ._filterMode = Me._operatorCode

            ._selectedCode = Me.txtCEE_DARE_COD_ABB.Text : code = Me.txtCEE_DARE_COD_ABB.Text : description = txtCEE_DARE_ABB.Text : ._viewMode = Costanti.CODICE_SEZIONE_DARE : ._statusFlag = Costanti.RICERCA_STANDARD : ._selectedName = Costanti.codice_interno_parziale + code + Costanti.des + description : ._recordType = groupPrefix : .ShowDialog()

            If ._selectedCode.Trim <> Costanti.NO_DATA_FOUND_OR_MANY_VALUE_FOUND And ._selectedCode.Trim <> ("") Then
                Me.txtCEE_DARE_COD_ABB.Text = ._selectedCode
                txtCEE_DARE_ABB.Text = ._selectedName.TrimEnd
            End If
        End With
        FORM_Ricerca_cod.Dispose()
    End Sub
    Private Sub OnFormActivated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCodFondo.TextChanged

    End Sub
    ''' <summary>
    ''' Ordinary debit fields, filled the same way and likewise without _statusFlag.
    ''' </summary>
    Private Sub SelectDare(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDare_CEE_ORD.Click
        Dim description As String
        Dim code As String
        Dim groupPrefix = Mid(mskGruppo.Text, 1, 1) & Mid(mskMastro.Text, 1, 2)
        Dim FORM_Ricerca_cod = New CodeDialogs.GridSelectionForm
        With FORM_Ricerca_cod

            ._filterMode = Me._operatorCode

            ._selectedCode = Me.txtCEE_DARE_COD.Text : code = Me.txtCEE_DARE_COD.Text : description = txtCEE_DARE.Text : ._viewMode = Costanti.CODICE_SEZIONE_DARE : ._selectedName = Costanti.codice_interno_parziale + code + Costanti.des + description : ._recordType = groupPrefix : .ShowDialog()

            If ._selectedCode.Trim <> Costanti.NO_DATA_FOUND_OR_MANY_VALUE_FOUND And ._selectedCode.Trim <> ("") Then
                Me.txtCEE_DARE_COD.Text = ._selectedCode

                Me.txtCEE_DARE.Text = ._selectedName.TrimEnd
            End If
        End With
        FORM_Ricerca_cod.Dispose()
    End Sub
    Private Sub FormatRecipientCell(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexDestinatari.CellEndEdit
        ' Every edited recipient cell is stored in uppercase.
        flexDestinatari.TextMatrix(e.RowIndex, e.ColumnIndex) = UCase(flexDestinatari.TextMatrix(e.RowIndex, e.ColumnIndex))

        ' Column 1 is forced to exactly 15 characters: "abc" becomes "ABC" plus 12 spaces, and
        ' longer text is cut.
        If e.ColumnIndex = 1 Then
            flexDestinatari.TextMatrix(e.RowIndex, e.ColumnIndex) = Mid(flexDestinatari.TextMatrix(e.RowIndex, e.ColumnIndex) + Space(15), 1, 15)
        End If
    End Sub
    Private Sub NormalizeGroupCode(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles mskGruppo.Validating
        ' Val reads the leading number and formats it to six digits, so "12" becomes "000012".
        Dim groupCode = Val(Me.mskGruppo.Text).ToString("000000")
        ' A zero or non-numeric entry (Val gives 0) is replaced by "000006", so the field is never
        ' left at zero.
        If Val(groupCode) = 0 Then
            groupCode = "000006"
        End If
        Me.mskGruppo.Text = groupCode
    End Sub
    Private Sub txtCoAbbiMain_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCoAbbiMain.TextChanged

    End Sub
    Private Sub ValidateFundCode(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCodFondo.Validating
        ' The fund lookup opens only when a code is typed; an empty field passes validation
        ' untouched.
        If Trim(Me.txtCodFondo.Text) <> "" Then
            OpenFundLookup()
        End If
    End Sub
    Private Sub OnGroupChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCodFondo.Enter
        ' Status bar hints are refreshed both on entering and on leaving the fund code field.
        UpdateStatusBarHints()
    End Sub
    Private Sub OnMasterChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCodFondo.Leave
        UpdateStatusBarHints()
    End Sub

    Private Sub ValidateOnClose(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCoAbbiMain.Validating
        If IsCloseConfirmed = True Then Exit Sub

        ' Unlike the fund code, the account lookup runs even when the field is empty, unless the
        ' close is confirmed.
        OpenAccountLookup()

    End Sub
End Class
End Namespace
