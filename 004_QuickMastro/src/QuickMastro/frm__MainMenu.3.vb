' Event handlers for the main menu form. The navigation handlers first return if EsisteTaskAttivo
' reports a running task, then assign a new form to pubActiveForm before calling ImpostaActiveForm
' with a caption. Other handlers show dialogs or messages directly. Form-level state shared across
' these handlers includes the keystroke buffer _barcodeBuffer with its stopwatch _elapsedTimer,
' the _isBusy2 guard for the full-menu checkbox, and pubMainScreen, which is refreshed on every
' move.
Namespace QuickMastro
Partial Public Class frm__MainMenu
    Inherits Form

    Private Sub CheckDailyReport(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles InsGestioneFattnonIncassatepagateNegliAnniPrecedentiPROFESSIONISTIToolStripMenuItem.Click
        If EsisteTaskAttivo() Then
            Exit Sub
        End If

        If Not ApolloChecks.ApolloValidator.ValidateItemCode(Resources2.StringTable.GetString2(1056248)) Then
            Exit Sub
        End If

        ' ClientNote is read numerically and reduced by one, so "2024" gives 2023 before
        ' formatting, while non-numeric text gives Val 0 and therefore -1.
        Dim AnnoCorrente As String = Format(Val(SessionState.AppState.ClientNote) - 1, Resources2.StringTable.GetString2(498))
        ' The path is plain concatenation of session fields, the year and a suffix, so any
        ' separators must already be inside those values; the existence test only selects which
        ' message to show.
        Dim File As String = SessionState.AppState.ClientCode & SessionState.AppState.ClientRegion & SessionState.AppState.SpacerTwenty & SessionState.AppState.ReportSourceText & AnnoCorrente & Resources2.StringTable.GetString2(90252)
        If IO.File.Exists(File) Then
            MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1060576), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
        Else
            MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1059932), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
        End If
    End Sub

    Private Sub OpenSuppliersMenu(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnFornitori.ClickButtonArea
        If EsisteTaskAttivo() Then
            Exit Sub
        End If

        pubActiveForm = New frm_MenuFT_Fornitori
        ImpostaActiveForm(btnFornitori.Text)
    End Sub

    Private Sub OpenHelpLink(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnHelp.Click
        Process.Start(Activation.LicenseChecks.HelpUrl)
    End Sub

    Private Sub OnBarcodeKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Enter Then
            If _elapsedTimer IsNot Nothing Then
                _elapsedTimer.Stop()
                ' A scan is accepted only if Enter arrives within 1500 ms of the last timer
                ' restart and more than five characters were collected, e.g. 12 characters in 300
                ' ms qualify while 3 characters do not; And evaluates both sides.
                If _elapsedTimer.Elapsed.TotalMilliseconds < 1500 And _barcodeBuffer.Length > 5 Then
                    ' Several stored substrings are removed one after another before the buffer is
                    ' copied and emptied.
                    _barcodeBuffer = _barcodeBuffer.Replace(Resources2.StringTable.GetString2(480), "")
                    _barcodeBuffer = _barcodeBuffer.Replace(Resources2.StringTable.GetString2(1061028), "")
                    _barcodeBuffer = _barcodeBuffer.Replace(Resources2.StringTable.GetString2(1061034), "")
                    _barcodeBuffer = _barcodeBuffer.Replace(Resources2.StringTable.GetString2(2238), "")
                    _barcodeBuffer = _barcodeBuffer.Replace(Resources2.StringTable.GetString2(11544), "")
                    _barcodeBuffer = _barcodeBuffer.Replace(Resources2.StringTable.GetString2(13780), "")
                    Dim QRData As String = _barcodeBuffer
                    _barcodeBuffer = ""
                    e.SuppressKeyPress = True
                    _elapsedTimer.Restart()
                    Exit Sub
                End If
            End If
            ' Any Enter that is not accepted as a scan is still swallowed, and it resets both the
            ' buffer and the timer.
            e.SuppressKeyPress = True
            _barcodeBuffer = ""
            _elapsedTimer.Restart()
        Else
            ' The timer starts at the first character of a new buffer, so the 1000 ms limit below
            ' counts from the start of the sequence rather than from the previous key.
            If _barcodeBuffer = "" Then _elapsedTimer.Restart()
            If _elapsedTimer.Elapsed.TotalMilliseconds > 1000 Then
                _barcodeBuffer = ""
                _elapsedTimer.Restart()
            End If
            ' KeyValue is the key code, so Chr maps it directly, e.g. 65 gives "A" whether or not
            ' Shift is held.
            _barcodeBuffer += Chr(CInt(e.KeyValue.ToString))
        End If
    End Sub

    Private Sub OpenExpiredSearchMenu(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles btnRicercheMovScade.ClickButtonArea
        If EsisteTaskAttivo() Then
            Exit Sub
        End If

        pubActiveForm = New frm_MenuRicercheScade
        ImpostaActiveForm(btnRicercheMovScade.Text)
    End Sub

    Private Sub FocusSearchBox(ByVal sender As Object, ByVal e As System.EventArgs) Handles LabelTrovaFunzione.Click
        LabelTrovaFunzione.Visible = False
        txtRicerca.Focus()
    End Sub

    Private Sub RunCashierLedgerLoop(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles ControlloDiCassaToolStripMenuItem.Click
        ' The cashier prompt reopens after each ledger view until its result equals 27; the ledger
        ' is shown only when LoadLedger returns True.
        While True
            Dim frmMovimenti As New frm_AskCassa
            frmMovimenti.ShowDialog()
            If frmMovimenti.result <> 27 Then
                Dim frmMastro As New LedgerViewer.LedgerForm
                frmMastro.AccountCode = frmMovimenti.Mastri_Conto
                frmMastro.FirstDate = frmMovimenti.Mastri_Data1
                frmMastro.LastDate = frmMovimenti.Mastri_Data2
                If frmMastro.LoadLedger() Then
                    frmMastro.ShowDialog()
                End If
            Else
                Exit While
            End If
        End While
    End Sub

    Private Sub ApplyFullMenuSetting(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles chkMenuCompleto.CheckedChanged
        ' While _isBusy2 is True, toggling the checkbox changes nothing at all, including the
        ' stored value.
        If Not _isBusy2 Then
            If chkMenuCompleto.Checked Then
                SessionState.AppState.IsBackorder = True
            Else
                SessionState.AppState.IsBackorder = False
            End If
            Data.BatchRunner.RunUnorderedBatch(Resources2.StringTable.GetString2(70), True)

            ' The code moves to record 2, writes one of two stored values into the named field
            ' with width 1024 according to the flag, and closes; sx_Close runs on both branches.
            Apollo.ApolloAPI.sx_Go(2)
            If Not SessionState.AppState.IsBackorder Then
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(425544), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(106)))
            Else
                Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(425544), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(480)))
            End If
            Apollo.ApolloAPI.sx_Close()

            ' The back and home handlers are invoked with Nothing for both arguments, so they must
            ' not rely on sender or e.
            btnIndietro_ClickButtonArea(Nothing, Nothing)
            btnHome_ClickButtonArea(Nothing, Nothing)
        End If
    End Sub

    Private Sub ClearSearchBox(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtRicerca.Enter
        txtRicerca.Text = ""
    End Sub

    Private Sub HandleNoOp(ByVal sender As Object, ByVal e As System.EventArgs)
    End Sub

    Private Sub CaptureMainScreen(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Move
        ' Screen.FromControl picks the screen holding the largest part of the form, updated on
        ' every move.
        pubMainScreen = Screen.FromControl(Me)
    End Sub

    Private Sub ConfirmPendingSync(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.FormClosing
        ' Closing is never cancelled here; the prompt appears only when the licence check passes
        ' and transforms are off, and maintenance runs only on Yes.
        If Activation.LicenseChecks.IsFieldEditable(Resources2.StringTable.GetString2(1061040), False) AndAlso Not SessionState.AppState.IsTransformEnabled Then
            If MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(1061066), MsgBoxStyle.Question + MsgBoxStyle.YesNo, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                Formatting.AmountFormatter.RunMaintenance()
            End If
        End If
    End Sub

    ''' <summary>
    ''' There is no Await, so this Async Sub runs synchronously; blank or whitespace-only text is
    ''' ignored, and only trailing spaces are trimmed from the search text.
    ''' </summary>
    Private Async Sub OnSearchTextEntered(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnRicerca.Click
        If EsisteTaskAttivo() Then
            Exit Sub
        End If
        If txtRicerca.Text.Trim = "" Then
            Exit Sub
        End If
        Dim frmRicerca As New frm_MenuRicerca
        frmRicerca.pubTestoRicerca = txtRicerca.Text.TrimEnd()
        frmRicerca.pubfrmCaller = Me
        pubActiveForm = frmRicerca
        ImpostaActiveForm(Resources2.StringTable.GetString2(199128))
    End Sub

End Class
End Namespace
