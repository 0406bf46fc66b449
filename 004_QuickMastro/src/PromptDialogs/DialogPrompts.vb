Namespace PromptDialogs
Module DialogPrompts
    ''' <summary>
    ''' Shows a modal single-value entry dialog and reports back through the ByRef parameters.
    ''' result is 0 when a value came back in value, and 3 when none did, in which case value keeps
    ''' what the caller passed.
    ''' </summary>
    Public Sub PromptForText(ByRef value As String, ByRef result As Integer, Optional decimals As Boolean = False, Optional flag As Boolean = False)
        Dim frmDATA As New DateEntry2.DateInputForm
        frmDATA.blnPrimaVolta = flag
        ' The mask is pre-filled with the current date-time text, but CurrencySymbol replaces it
        ' when CacheMinutes is 6 or 7.
        frmDATA.mskData.Text = SessionState.AppState.CurrentDateTimeText
        If SessionState.AppState.CacheMinutes = 7 Or SessionState.AppState.CacheMinutes = 6 Then
            frmDATA.mskData.Text = SessionState.AppState.CurrencySymbol
        End If
        ' Both branches show the checkbox, so decimals only decides whether it starts ticked.
        If decimals = True Then
            frmDATA.chkDecimali.Visible = True
            frmDATA.chkDecimali.Checked = decimals
        Else
            frmDATA.chkDecimali.Visible = True
            frmDATA.chkDecimali.Checked = decimals
        End If

        frmDATA.lblTesto.Text = Resources2.StringTable.GetString2(270676)

        frmDATA.Text = Resources2.StringTable.GetString2(1315662)
        frmDATA.ShowDialog()
        frmDATA.Dispose()
        ' The outcome is read from the shared AppState.ThemeName rather than from the disposed
        ' form. An empty string gives result 3.
        If (SessionState.AppState.ThemeName = "") Then
            result = 3
        Else
            value = SessionState.AppState.ThemeName
            result = 0
        End If
    End Sub
    ''' <summary>
    ''' Period variant that fills fromValue from ThemeName and toValue from ExportFormat once the
    ''' dialog closes.
    ''' </summary>
    Public Sub PromptForPeriod(ByRef fromValue As String, ByRef toValue As String, ByRef result As Integer, Optional decimals As Boolean = False, Optional fromMenu As Boolean = False, Optional analytic As Boolean = False)
        Dim frmDATA As New QuickMastro.frm_AskDataPeriodo
        If analytic = True Then
            frmDATA.chkAnalitico.Visible = True

        End If

        frmDATA.pubIsFromMenu = fromMenu
        frmDATA.chkOrdina.Checked = True
        frmDATA.mskData2.Text = SessionState.AppState.CurrentDateTimeText
        ' Unlike PromptForText, only CacheMinutes 7 swaps in CurrencySymbol here.
        If SessionState.AppState.CacheMinutes = 7 Then
            frmDATA.mskData2.Text = SessionState.AppState.CurrencySymbol

        End If
        frmDATA.chkDecimali.Visible = True
        If decimals = True Then
            frmDATA.chkDecimali.Checked = decimals
        Else
            frmDATA.chkDecimali.Checked = decimals
        End If

        frmDATA.lblTesto.Text = Resources2.StringTable.GetString2(1315692)
        frmDATA.lblTesto2.Text = Resources2.StringTable.GetString2(50434)


        frmDATA.Text = Resources2.StringTable.GetString2(1315662)
        frmDATA.ShowDialog()
        ' The analytic checkbox is copied into IsDebugMode after the dialog closes and before the
        ' form is disposed. Without analytic, IsDebugMode is left unchanged.
        If analytic = True Then
            SessionState.AppState.IsDebugMode = frmDATA.chkAnalitico.Checked
        End If
        frmDATA.Dispose()
        If SessionState.AppState.ThemeName = "" Then
            result = 3
        Else
            fromValue = SessionState.AppState.ThemeName
            result = 0
        End If
        ' This check assigns result last, so result follows ExportFormat alone. For example, with
        ' ThemeName empty and ExportFormat set, fromValue is untouched yet result is 0.
        If SessionState.AppState.ExportFormat = "" Then
            result = 3
        Else
            toValue = SessionState.AppState.ExportFormat
            result = 0
        End If
    End Sub

End Module
End Namespace
