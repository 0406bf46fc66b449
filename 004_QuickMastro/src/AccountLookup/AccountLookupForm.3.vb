' Builds the lookup filter in the shared SessionState.AppState fields from this form's checkboxes
' and the comboMastro text, then reruns the lookup and redisplays the flexConti grid. There are
' two paths. Toggling the Costi, Passivita or Ricavi checkbox runs ResetAndShowPanel, and clicking
' cmdFiltro runs ApplyFilter. Both clear the same paging and editing flags, hide the grid while
' the fields are rewritten, call LookupItemCode with the same argument, and then show and focus
' the grid. While ApplyFilter runs, the _isSaving flag makes every handler here skip its work.
Namespace AccountLookup
Partial Friend Class AccountLookupForm
    Inherits System.Windows.Forms.Form

    Private Sub ResetAndShowPanel()
        If Me.Visible Then
            flexConti.Visible = False
            IsEditing = False
            _attivitaDone = False
            ReachedFirst = False
            ReachedLast = False
            SortMode = 1
            ' These three fields start at the same default string, but the checkbox branches below
            ' replace each one, so each ends up holding either its checkbox's string or that
            ' default.
            SessionState.AppState.Whr_ggBegin = Resources2.StringTable.GetString2(1580)
            SessionState.AppState.Whr_ggEnd = Resources2.StringTable.GetString2(1580)
            SessionState.AppState.Whr_RegEF = Resources2.StringTable.GetString2(1580)
            SessionState.AppState.Whr_Ana = ""
            If CheckAttivita.CheckState = CheckState.Checked Then
                SessionState.AppState.Whr_RegEF = Resources2.StringTable.GetString2(16796)
            Else
                SessionState.AppState.Whr_RegEF = Resources2.StringTable.GetString2(1580)
            End If

            If CheckPassivita.CheckState = CheckState.Checked Then
                SessionState.AppState.Whr_ggEnd = Resources2.StringTable.GetString2(16802)
            Else
                SessionState.AppState.Whr_ggEnd = Resources2.StringTable.GetString2(1580)
            End If

            If CheckCosti.CheckState = CheckState.Checked Then
                SessionState.AppState.Whr_ggBegin = Resources2.StringTable.GetString2(46092)
            Else
                SessionState.AppState.Whr_ggBegin = Resources2.StringTable.GetString2(1580)
            End If
            If CheckRicavi.CheckState = CheckState.Checked Then
                SessionState.AppState.Whr_Parz = Resources2.StringTable.GetString2(44972)
            Else
                SessionState.AppState.Whr_Parz = Resources2.StringTable.GetString2(1580)
            End If


            SessionState.AppState.ServerAddress = Resources2.StringTable.GetString2(360)
            LookupItemCode(Resources2.StringTable.GetString2(16796))
            ' The grid stays hidden from the start of the method until LookupItemCode returns, so
            ' it is never shown half-filtered.
            flexConti.Visible = True
            flexConti.Focus()
        End If
    End Sub

    Private Sub ApplyFilter()

        ' _isSaving is cleared again before LookupItemCode runs, so only the field rewriting is
        ' shielded from the handlers.
        _isSaving = True
        _isCityMode = True

        flexConti.Visible = False
        IsEditing = False
        _attivitaDone = False
        ReachedFirst = False
        ReachedLast = False
        SortMode = 1


        ' Every filter field starts from one default string, so any field the later steps leave
        ' alone keeps that value.
        SessionState.AppState.Whr_RegApp = Resources2.StringTable.GetString2(514)
        SessionState.AppState.Whr_From = SessionState.AppState.Whr_RegApp
        SessionState.AppState.Whr_To = SessionState.AppState.Whr_RegApp
        SessionState.AppState.Whr_ke = SessionState.AppState.Whr_RegApp
        SessionState.AppState.Whr_Parz = SessionState.AppState.Whr_RegApp
        SessionState.AppState.Whr_ggBegin = SessionState.AppState.Whr_RegApp
        SessionState.AppState.Whr_ggEnd = SessionState.AppState.Whr_RegApp
        SessionState.AppState.Whr_RegEF = SessionState.AppState.Whr_RegApp

        ' Takes the first three characters of the combo text. For example, "ABCxyz" gives "ABC",
        ' and shorter text is taken whole. Whr_RegEF keeps this prefix even when it equals the
        ' string compared next.
        SessionState.AppState.Whr_RegEF = Mid(comboMastro.Text, 1, 3)
        ' Unless the prefix matches that string, it replaces the default in seven other fields.
        If SessionState.AppState.Whr_RegEF <> Resources2.StringTable.GetString2(36966) Then
            SessionState.AppState.Whr_RegApp = SessionState.AppState.Whr_RegEF
            SessionState.AppState.Whr_From = SessionState.AppState.Whr_RegEF
            SessionState.AppState.Whr_To = SessionState.AppState.Whr_RegEF
            SessionState.AppState.Whr_ke = SessionState.AppState.Whr_RegEF
            SessionState.AppState.Whr_Parz = SessionState.AppState.Whr_RegEF
            SessionState.AppState.Whr_ggBegin = SessionState.AppState.Whr_RegEF
            SessionState.AppState.Whr_ggEnd = SessionState.AppState.Whr_RegEF
        End If


        ' Checked boxes then override four of those fields, so a checkbox wins over the combo.
        ' With "ABC" and only CheckCosti checked, Whr_To gets the Costi string, while Whr_RegApp,
        ' Whr_From and Whr_ke keep "ABC".
        If CheckAttivita.Checked = True Then SessionState.AppState.Whr_RegApp = Resources2.StringTable.GetString2(16796)
        If CheckPassivita.Checked = True Then SessionState.AppState.Whr_From = Resources2.StringTable.GetString2(16802)
        If CheckCosti.Checked = True Then SessionState.AppState.Whr_To = Resources2.StringTable.GetString2(46092)
        If CheckRicavi.Checked = True Then SessionState.AppState.Whr_ke = Resources2.StringTable.GetString2(44972)
        _isSaving = False
        LookupItemCode(Resources2.StringTable.GetString2(16796))
        flexConti.Visible = True
        flexConti.Focus()
    End Sub

    ''' <summary>
    ''' These three checkbox handlers behave the same way. CheckAttivita has no handler here, so
    ''' toggling it takes effect only on the next refresh.
    ''' </summary>
    Private Sub OnRefreshRequested(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckCosti.CheckStateChanged
        If Me.Visible And _isSaving = False Then
            ResetAndShowPanel()
        End If
    End Sub

    Private Sub OnSelectionRequested(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckPassivita.CheckStateChanged
        If Me.Visible And _isSaving = False Then
            ResetAndShowPanel()
        End If
    End Sub

    Private Sub OnUpdateRequested(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles CheckRicavi.CheckStateChanged
        If Me.Visible And _isSaving = False Then
            ResetAndShowPanel()
        End If
    End Sub

    ''' <summary>
    ''' A click is ignored while the form is hidden or while a filter is being applied.
    ''' </summary>
    Private Sub OnLoadRequested(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdFiltro.Click
        If Me.Visible And _isSaving = False Then
            ApplyFilter()
        End If
    End Sub

End Class
End Namespace
