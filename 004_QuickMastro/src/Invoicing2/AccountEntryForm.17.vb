' Code-behind event handlers for an account entry form. Name and description boxes mirror each
' other; the name's ending picks the subject type, and validating the description either looks up
' an existing account (new entry) or normalises it (existing entry). A form-wide key handler maps
' Escape, F1, F3, F5, F10 and arrow keys to closing, reports, lookups, saving and focus moves.
' Payment and due-date combos cross-check one another, and other handlers cover printing, the
' intent-declaration dialog, postal code formatting and saving. IsLookupRunning, IsNewEntry and
' the _descriptionChanged/_isRecipientChanged flags are shared state read by several handlers.
Imports QuickMastro

Namespace Invoicing2
Partial Friend Class AccountEntryForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs after txtRagione validates. It upper-cases the name, copies it to the description and
    ''' then sets the subject type from the name's ending. When the marker sits at position 0,
    ''' neither the index-0 branch nor the MyPos &lt; 0 branch runs, so the type changes only if one
    ''' of the first six endings matches.
    ''' </summary>
    Private Sub OnCustomerNameTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtRagione.Validated
        Dim MyPos As Integer
        If IsLookupRunning Then Exit Sub

        txtRagione.Text = UCase(txtRagione.Text)
        txtDescriConto.Text = txtRagione.Text
        MyPos = txtRagione.Text.IndexOf(Resources2.StringTable.GetString2(17202))

        ' New entries stop here, so the name is mirrored but the subject type is left as it is.
        If IsNewEntry = True Then Exit Sub

        If MyPos > 0 Then
            cmbTipoSoggetto.SelectedIndex = 0
        End If

        ' Trailing blanks are trimmed and every occurrence of a table string is removed before the
        ' ending is tested.
        Dim MyVar As String = txtRagione.Text.TrimEnd().Replace(Resources2.StringTable.GetString2(584), "")

        ' A match on any of these six endings gives type 2, whether or not the marker was found.
        ' The remaining endings are tested only when the marker is absent: types 4, then 5,
        ' otherwise 1.
        If MyVar.EndsWith(Resources2.StringTable.GetString2(652960)) Or MyVar.EndsWith(Resources2.StringTable.GetString2(155352)) Or MyVar.EndsWith(Resources2.StringTable.GetString2(652972)) Or MyVar.EndsWith(Resources2.StringTable.GetString2(655972)) Or MyVar.EndsWith(Resources2.StringTable.GetString2(655986)) Or MyVar.EndsWith(Resources2.StringTable.GetString2(656000)) Then
            cmbTipoSoggetto.SelectedIndex = 2
        Else
            If MyPos < 0 Then
                If MyVar.EndsWith(Resources2.StringTable.GetString2(656010)) Or MyVar.EndsWith(Resources2.StringTable.GetString2(656054)) Or MyVar.EndsWith(Resources2.StringTable.GetString2(656070)) Then
                    cmbTipoSoggetto.SelectedIndex = 4
                Else


                    If MyVar.EndsWith(Resources2.StringTable.GetString2(656098)) Or MyVar.EndsWith(Resources2.StringTable.GetString2(656128)) Then
                        cmbTipoSoggetto.SelectedIndex = 5
                    Else
                        cmbTipoSoggetto.SelectedIndex = 1
                    End If

                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Copies the description back into the name box.
    ''' </summary>
    Private Sub OnDescriptionTextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDescriConto.TextChanged
        If IsLookupRunning Then Exit Sub
        ' The handler is detached during the copy so that setting txtRagione.Text does not run
        ' SyncDescriptionFromName, then reattached.
        RemoveHandler txtRagione.TextChanged, AddressOf SyncDescriptionFromName
        txtRagione.Text = txtDescriConto.Text
        AddHandler txtRagione.TextChanged, AddressOf SyncDescriptionFromName
    End Sub

    ''' <summary>
    ''' Runs when the description box gains focus. For an existing entry whose trimmed account code
    ''' is under 4 characters, it reloads the account view and sends focus back to txtConto.
    ''' </summary>
    Private Sub OnAccountCodeLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDescriConto.Enter
        If Len(Trim(txtConto.Text)) < 4 And IsNewEntry = False Then
            LoadAccountView()
            txtConto.Focus()
        End If
    End Sub

    ''' <summary>
    ''' Deliberately empty handler for postal code text changes.
    ''' </summary>
    Private Sub HandleNoOp(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtCap.TextChanged
    End Sub

    ''' <summary>
    ''' Runs while the description box validates. e.Cancel is never set, so focus is never held
    ''' back.
    ''' </summary>
    Private Sub OnFormClosing(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDescriConto.Validating
        If IsCloseConfirmed Then Exit Sub

        If IsNewEntry Then
            If Not Me.ActiveControl Is Nothing Then
                ' New entries skip validation when focus has moved to the control whose name
                ' matches this table entry.
                If Me.ActiveControl.Name = Resources2.StringTable.GetString2(646120) Then
                    Exit Sub
                End If
            End If
            ' The search runs only when the description changed and the recipient did not. Both
            ' flags are cleared first, so the search runs once per edit.
            If txtDescriConto.Enabled = True And _descriptionChanged = True And _isRecipientChanged = False Then
                _isRecipientChanged = False
                _descriptionChanged = False

                SearchAccount()
                If txtDescriConto.Text <> "" Then
                    LoadAccountDetails()
                    btnDelete.Visible = True
                Else
                    ' An empty description after the search leaves the bank label untouched.
                    Exit Sub
                End If
            End If
        Else
            txtDescriConto.Text = UCase(txtDescriConto.Text)
            DetermineSubjectType()
            ' For existing entries, a message box warns when the upper-cased description contains
            ' non-printable-ASCII characters, but the value is kept.
            If Not AmountTools.AppHelpers.IsPrintableAscii(txtDescriConto.Text) Then
                MsgBox(Resources2.StringTable.GetString2(656154), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
            End If
        End If
        ' The label is built from the full account code: group, then mastro, then account, between
        ' two table strings.
        lblCCBancaCli.Text = Resources2.StringTable.GetString2(656274) & mskGruppo.Text & mskMastro.Text & txtConto.Text & Resources2.StringTable.GetString2(656332)
    End Sub

    Private Sub OnFormKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Short = e.KeyCode  ' returns the character code.
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Return Or e.KeyCode = Keys.Tab Then
            If Me.ActiveControl.Name = txtDescriConto.Name Then
                If IsNewEntry = True Then
                    _isRecipientChanged = False
                End If
            End If
        End If
        ' 27 is the Escape key. The confirmation defaults to No, and the key counts as handled
        ' whether or not the form closes.
        If KeyCode = 27 Then ''BTN ESC
            If MsgBox(Resources2.StringTable.GetString2(656350), MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                Me.Close()
                KeyCode = 0
                e.Handled = True
                Exit Sub
            End If
            e.Handled = True
            KeyCode = 0
        End If

        ' 112 is F1. It opens the balance report modally with IsRefreshing set before it is shown
        ' and disposes the report once it closes.
        If KeyCode = 112 Then
            KeyCode = 0
            Dim MyForm As New BalanceReports4.BalanceReportForm
            MyForm.IsRefreshing = True

            MyForm.ShowDialog()
            MyForm.Dispose()

            e.Handled = True

        Else
            ' 114 is F3 and 116 is F5, each checked against the name of the focused control. When
            ' a trimmed code has 7 characters, only its first 6 are kept before the lookup opens;
            ' F5 clears the fund code instead.
            If KeyCode = 114 And Me.ActiveControl IsNot Nothing AndAlso Me.ActiveControl.Name = Resources2.StringTable.GetString2(635144) Then
                If Len(Trim(txtCodFondo.Text)) = 7 Then txtCodFondo.Text = Mid(txtCodFondo.Text + Space(7), 1, 6)
                OpenFundLookup()
                e.Handled = True
            ElseIf KeyCode = 116 And Me.ActiveControl IsNot Nothing AndAlso Me.ActiveControl.Name = Resources2.StringTable.GetString2(635144) Then
                txtCodFondo.Text = ""
                e.Handled = True
            ElseIf KeyCode = 114 And Me.ActiveControl IsNot Nothing AndAlso Me.ActiveControl.Name = Resources2.StringTable.GetString2(642316) Then
                If Len(Trim(txtContoAbbi.Text)) = 7 Then txtContoAbbi.Text = Mid(txtContoAbbi.Text, 1, 6)
                OpenAccountLookup()
                e.Handled = True
            Else
                ' F10 saves only while cmdOK is visible. An account code shorter than 4 trimmed
                ' characters gets a message instead.
                If KeyCode = 121 Then      ''BTN F10
                    If cmdOK.Visible = True Then
                        If Len(Trim(txtConto.Text)) < 4 Then
                            MsgBox(Resources2.StringTable.GetString2(656430), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                            KeyCode = 0
                            e.Handled = True
                            Exit Sub
                        End If
                        SaveRecord()
                        KeyCode = 0
                        e.Handled = True
                        Exit Sub
                    End If
                End If
                ' 38, 8 and 16 are Up, Backspace and Shift. From a control with TabIndex 0 or
                ' less, while FrameAbbina is visible, they jump focus to txtCEE_DARE.
                If (KeyCode = 38 Or KeyCode = 8 Or KeyCode = 16) And Me.ActiveControl IsNot Nothing Then
                    If Me.ActiveControl.TabIndex <= 0 And FrameAbbina.Visible = True Then
                        txtCEE_DARE.Focus()
                        KeyCode = 0
                        e.Handled = True
                        Exit Sub
                    End If
                End If
                ' 40 and 13 are Down and Enter. OnActiveControlChanged runs first, and the key is
                ' consumed if focus then rests on the named control.
                If KeyCode = 40 Or KeyCode = 13 Then

                    OnActiveControlChanged()
                    If Me.ActiveControl.Name = Resources2.StringTable.GetString2(526158) Then
                        e.Handled = True
                        KeyCode = 0
                        Exit Sub
                    End If
                End If

                ' The exact type is compared, so subclasses of mrTextbox do not match. Up and Down
                ' move to the previous or next tab stop, wrapping at the ends and entering nested
                ' containers. Any exception from the move is swallowed.
                If Me.ActiveControl.GetType = GetType(mrTextbox.mrTextbox) Then

                    Dim tb As TextBox = CType(Me.ActiveControl, mrTextbox.mrTextbox)
                    If e.KeyCode = Keys.Up Then
                        Try
                            Me.SelectNextControl(tb, False, True, True, True)
                            e.Handled = True
                        Catch EX As Exception
                        End Try

                    ElseIf e.KeyCode = Keys.Down Then
                        Try
                            Me.SelectNextControl(tb, True, True, True, True)
                            e.Handled = True
                        Catch EX As Exception
                        End Try
                    End If
                End If
            End If
        End If

    End Sub

    ''' <summary>
    ''' When the payment text contains the marker, one warning appears if any non-blank due date
    ''' lacks the second marker.
    ''' </summary>
    Private Sub ValidatePaymentDueDates(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbPagamento.SelectedIndexChanged
        If cmbPagamento.Text.Contains(Resources2.StringTable.GetString2(656484)) = True Then
            Dim b As Boolean = False
            If cmbScadenze1.Text.Trim <> "" And cmbScadenze1.Text.Contains(Resources2.StringTable.GetString2(94330)) = False Then b = True
            If cmbScadenze2.Text.Trim <> "" And cmbScadenze2.Text.Contains(Resources2.StringTable.GetString2(94330)) = False Then b = True
            If cmbScadenze3.Text.Trim <> "" And cmbScadenze3.Text.Contains(Resources2.StringTable.GetString2(94330)) = False Then b = True
            If cmbScadenze4.Text.Trim <> "" And cmbScadenze4.Text.Contains(Resources2.StringTable.GetString2(94330)) = False Then b = True
            If b = True Then MsgBox(Resources2.StringTable.GetString2(656506), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
        End If
    End Sub

    ''' <summary>
    ''' ValidateDueDate1 to ValidateDueDate4 run the reverse check for their own combo. When the
    ''' payment text lacks the marker, they warn if the due date is non-blank, differs from the
    ''' table value and contains the second marker. They show the same message as the payment check.
    ''' </summary>
    Private Sub ValidateDueDate1(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbScadenze1.SelectedIndexChanged
        If cmbPagamento.Text.Contains(Resources2.StringTable.GetString2(656484)) = False Then
            Dim b As Boolean = False
            If cmbScadenze1.Text.Trim <> "" And cmbScadenze1.Text.Trim <> Resources2.StringTable.GetString2(1580) And cmbScadenze1.Text.Contains(Resources2.StringTable.GetString2(94330)) = True Then b = True
            If b = True Then MsgBox(Resources2.StringTable.GetString2(656506), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
        End If
    End Sub

    Private Sub ValidateDueDate2(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbScadenze2.SelectedIndexChanged
        If cmbPagamento.Text.Contains(Resources2.StringTable.GetString2(656484)) = False Then
            Dim b As Boolean = False
            If cmbScadenze2.Text.Trim <> "" And cmbScadenze2.Text.Trim <> Resources2.StringTable.GetString2(1580) And cmbScadenze2.Text.Contains(Resources2.StringTable.GetString2(94330)) = True Then b = True
            If b = True Then MsgBox(Resources2.StringTable.GetString2(656506), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
        End If
    End Sub

    Private Sub ValidateDueDate3(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbScadenze3.SelectedIndexChanged
        If cmbPagamento.Text.Contains(Resources2.StringTable.GetString2(656484)) = False Then
            Dim b As Boolean = False
            If cmbScadenze3.Text.Trim <> "" And cmbScadenze3.Text.Trim <> Resources2.StringTable.GetString2(1580) And cmbScadenze3.Text.Contains(Resources2.StringTable.GetString2(94330)) = True Then b = True
            If b = True Then MsgBox(Resources2.StringTable.GetString2(656506), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
        End If
    End Sub

    Private Sub ValidateDueDate4(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbScadenze4.SelectedIndexChanged
        If cmbPagamento.Text.Contains(Resources2.StringTable.GetString2(656484)) = False Then
            Dim b As Boolean = False
            If cmbScadenze4.Text.Trim <> "" And cmbScadenze4.Text.Trim <> Resources2.StringTable.GetString2(1580) And cmbScadenze4.Text.Contains(Resources2.StringTable.GetString2(94330)) = True Then b = True
            If b = True Then MsgBox(Resources2.StringTable.GetString2(656506), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
        End If
    End Sub

    ''' <summary>
    ''' Printing calls STAMPA only while SSTab is visible; otherwise an information message is
    ''' shown.
    ''' </summary>
    Private Sub OnPrintClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEsporta.Click
        If SSTab.Visible = True Then
            STAMPA(Resources2.StringTable.GetString2(82480))
        Else

            MsgBox(Resources2.StringTable.GetString2(656656), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
        End If
    End Sub

    ''' <summary>
    ''' Opens the intent-declaration dialog modally and disposes it afterwards.
    ''' </summary>
    Private Sub OnOpenIntentDictionary(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAddModDicIntento.Click
        Dim newdichiarazione As New frm_FT_DicIntento
        Dim fullAccount As String = mskGruppo.Text & mskMastro.Text & txtConto.Text
        ' The account and description are prefilled only when the joined code is 7 characters
        ' after trimming, for example a 1-character group, 2-character mastro and 4-character
        ' account.
        If Len(fullAccount.Trim) = 7 Then
            newdichiarazione.txtContoCliente.Text = mskGruppo.Text & mskMastro.Text & txtConto.Text
            newdichiarazione.lblDeskConto.Text = txtDescriConto.Text.TrimEnd()
            newdichiarazione.lblDeskContoFiltro.Text = txtDescriConto.Text.TrimEnd()
        End If
        ' The dialog's grid is loaded before it is shown, whether or not the account was
        ' prefilled.
        newdichiarazione.LoadData(newdichiarazione.flexDicIntento)
        newdichiarazione.ShowDialog()
        newdichiarazione.Dispose()
    End Sub

    ''' <summary>
    ''' Val reads only the leading numeric part, so "12AB" becomes 12 and text with no leading
    ''' number becomes 0. The result is then formatted with a table format string.
    ''' </summary>
    Private Sub OnCapValidating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtCap.Validating
        txtCap.Text = Val(txtCap.Text).ToString(Resources2.StringTable.GetString2(894))
    End Sub

    ''' <summary>
    ''' The delete button's click saves the customer account, but only when the description is not
    ''' blank.
    ''' </summary>
    Private Sub OnDescriptionLeave(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDelete.Click
        If Trim(txtDescriConto.Text) <> "" Then
            SaveCustomerAccount()
        End If
    End Sub

    ''' <summary>
    ''' Deliberately empty handler for the recipient code selection.
    ''' </summary>
    Private Sub HandleEmptyClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmbFTECodDestinatario.SelectedIndexChanged
    End Sub
End Class
End Namespace
