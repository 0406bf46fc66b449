' Keyboard handling for the invoice entry form and the switch between its two document modes.
' OnFormKeyDown reads each key press and either closes the form, opens a dialog, edits the current
' FlexConti grid row, or calls another form method. Each branch ends by setting e.Handled and
' leaving the method, so one key triggers at most one action. IsReadOnly decides whether anything
' beyond Escape is handled. F6 calls ApplyDocumentType, which uses CheckDigit to choose the mode,
' relabels the form, sets the withholding fields, and stores the opposite value back into
' CheckDigit for the next press.
Namespace InvoiceEntry3
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form


    Private Sub OnFormKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown
        Dim pressedKey As Short
        Dim shiftState As Short
        Dim hasError As Integer
        Dim dayDiff As Integer
        Dim rowCode, rowDescription As String

        ' ExitKeyCode is set for every key before any branch runs, so code that reads it after the
        ' form closes sees the last key pressed.
        pressedKey = e.KeyCode
        ' Modifier flags sit above bit 16 of KeyData, so integer division by 65536 moves them
        ' down: Ctrl+F3 (KeyData &H20072) gives 2.
        shiftState = e.KeyData \ 65536
        ExitKeyCode = pressedKey

        ' Escape works even on a read-only form. A read-only form closes at once, and an editable
        ' one closes only when the user confirms with Ok.
        If pressedKey = System.Windows.Forms.Keys.Escape Then
            If IsReadOnly = True Then
                pressedKey = 0
                ExitKeyCode = System.Windows.Forms.Keys.Escape
                ClosedByEscape = True
                Me.Close()
                pressedKey = 0
                e.Handled = True
                Exit Sub
            Else
                If (QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(97992), MsgBoxStyle.OkCancel + MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Ok) Then
                    pressedKey = 0
                    ExitKeyCode = System.Windows.Forms.Keys.Escape
                    ClosedByEscape = True
                    Me.Close()
                    pressedKey = 0
                    e.Handled = True
                    Exit Sub
                End If
            End If
        End If



        ' Every key handled below this point is ignored while the form is read-only.
        If IsReadOnly = False Then
            ' This F3 check runs before the tab-dependent F3 check further down, and the name of
            ' the active control decides which of the two applies.
            If pressedKey = System.Windows.Forms.Keys.F3 And Not (Me.ActiveControl Is Nothing) Then
                If UCase(Me.ActiveControl.Name) = Resources2.StringTable.GetString2(484084) Then
                    ' The date dialog is shown again until both comparisons pass. Each pass reads
                    ' the AppState values as they stand after the dialog closes.
                    Do
                        hasError = 0
                        Dim dateForm As New DateEntry.DateEntryForm
                        dateForm.ShowDialog()
                        dateForm.Dispose()


                        ' DateDiff is negative when the second date is earlier than the first. For
                        ' example, a first value of 10 and a second of 5 on the same month gives
                        ' -5, so an error is shown and the loop repeats.
                        dayDiff = DateDiff(DateInterval.Day, CDate(SessionState.AppState.CurrencyCode), CDate(SessionState.AppState.CurrentDateTimeText))
                        If dayDiff < 0 Then
                            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(484108), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                            hasError = 1
                        End If

                        dayDiff = DateDiff(DateInterval.Day, CDate(SessionState.AppState.CurrentDateTimeText), CDate(SessionState.AppState.CurrencySymbol))
                        If dayDiff < 0 Then
                            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(484232), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                            hasError = 1
                        End If
                        If hasError = 0 Then Exit Do
                    Loop
                    ' The label is rebuilt only after a pass with no errors.
                    lblPeriodoIVA.Text = SessionState.AppState.DisplayFooterText & Resources2.StringTable.GetString2(59918) & SessionState.AppState.PeriodEndText
                    pressedKey = 0
                    e.Handled = True
                    Exit Sub
                End If
            End If

            ' F1, F2, the row-level F3, F4 and F5 act only on the first tab. F12, F7, F10 and F6
            ' act on any tab.
            If SSTabExtra.SelectedIndex = 0 Then

                If pressedKey = System.Windows.Forms.Keys.F1 And Not (Me.ActiveControl Is Nothing) Then
                    If UCase(Me.ActiveControl.Name) = FlexConti.Name.ToUpper Then
                        EditVatRow((FlexConti.CurrentCell.RowIndex))
                        e.Handled = True
                        Exit Sub
                    End If
                End If

                'RIMANDO
                If pressedKey = 113 Then
                    ' The form stays hidden while the search and ledger dialogs cycle, and it is
                    ' shown again only when the search is left with key 27.
                    Me.Visible = False
                    Dim accountCode As String = ""
                    Dim activeCtl As Control = Me.ActiveControl
                    'Se sono nel flexconto, l'elemento attivo è il controllo FLEXCONTO_V, quindi il form controllo invece ho:
                    Dim pendingCode As String = PendingCodeInput.Trim
                    ' A pending code seeds the search only if it is exactly seven characters long,
                    ' has a positive numeric value and passes IsFormattedCode. For example,
                    ' "0012345" has length 7 and Val 12345, so it qualifies.
                    If pendingCode.Length = 7 AndAlso Val(pendingCode) > 0 Then
                        If AmountTools.AppHelpers.IsFormattedCode((pendingCode)) Then accountCode = pendingCode
                    End If
' Each time the search is not left with 27, the ledger is shown if LoadLedger succeeds. Both forms
' are then disposed, the code is cleared and a new pair is created here, so later searches start
' empty.
RIMANDO:
                    Dim searchForm As New AccountDialogs.DocumentSearchForm
                    Dim ledgerForm As New LedgerViewer.LedgerForm
                    searchForm._resultRecord = ledgerForm
                    searchForm.mskConto.Text = accountCode

                    searchForm.ShowDialog((Me))

                    If searchForm.ExitKey <> 27 Then
                        If ledgerForm.LoadLedger() = True Then
                            ledgerForm.ShowDialog()
                        End If
                        accountCode = ""
                        ledgerForm.Dispose() : searchForm.Dispose()
                        GoTo RIMANDO
                    End If
                    ledgerForm.Dispose() : searchForm.Dispose()

                    Me.Visible = True
                    pressedKey = 0
                    e.Handled = True
                    Exit Sub
                End If
                'F3 modifica causale in riga
                If pressedKey = System.Windows.Forms.Keys.F3 And Not (Me.ActiveControl Is Nothing) Then
                    If Me.ActiveControl.Name.ToUpper = FlexConti.Name.ToUpper Then
                        ' Only column 3 is changed, and not when its text equals string 386244,
                        ' which the existing comment calls the total row.
                        If FlexConti.CurrentCell.ColumnIndex = 3 Then
                            Dim rowIndex As Integer = FlexConti.CurrentCell.RowIndex
                            If FlexConti.TextMatrix(rowIndex, 3).Trim <> Resources2.StringTable.GetString2(386244) Then 'cambio causale solo se non è totale
                                ' IsAttachmentChanged is True only while the rate dialog is open.
                                IsAttachmentChanged = True
                                pressedKey = 0
                                Dim selectedCode As String
                                Dim vatForm As New App.VatDetails.VatRateForm
                                With vatForm
                                    .IsClosing = False
                                    .SelectedCode = Resources2.StringTable.GetString2(1580)
                                    .SelectedDescription = Resources2.StringTable.GetString2(30560)
                                    .Visible = False
                                    .CurrentFilter = Trim(DocumentType2)
                                    .PopulateForm()
                                    .ShowDialog()
                                    selectedCode = .SelectedCode
                                    .Close()
                                End With
                                ' If the dialog ends without a choice, SelectedCode still holds
                                ' the preset string 1580, and that value is written to the cell.
                                FlexConti.TextMatrix(rowIndex, 3) = selectedCode
                                IsAttachmentChanged = False
                            End If
                            e.Handled = True
                            Exit Sub
                        End If
                    End If
                End If
                If pressedKey = System.Windows.Forms.Keys.F4 Then
                    pressedKey = 0
                    Me.Refresh()

                    Dim entryForm As New Invoicing2.AccountEntryForm
                    entryForm.ShowDialog()
                    e.Handled = True
                    Exit Sub
                End If
                'CAMBIO OPERAZIONE
                If (pressedKey = System.Windows.Forms.Keys.F5) Then
                    ' Columns 0 to 5 and the line description are cleared, and columns 6 and 7 are
                    ' set to defaults, with column 6 depending on IsAutoSave. Withholding is then
                    ' recalculated.
                    If Not (FlexConti.CurrentCell Is Nothing) Then

                        Dim row As Integer = FlexConti.CurrentCell.RowIndex
                        Dim col As Integer
                        For col = 0 To 5
                            FlexConti.TextMatrix(row, col) = Resources2.StringTable.GetString2(480)
                        Next col
                        If SessionState.AppState.IsAutoSave = True Then
                            FlexConti.TextMatrix(row, 6) = Resources2.StringTable.GetString2(8578)
                        Else
                            FlexConti.TextMatrix(row, 6) = Resources2.StringTable.GetString2(1580)
                        End If
                        FlexConti.TextMatrix(row, 7) = Resources2.StringTable.GetString2(1580)
                        LineDescriptions(row) = ""
                        RecalculateWithholding()
                        ' The cursor moves up one row to column 0. On row 0 it stays on row 0, and
                        ' from row 3 it goes to row 2.
                        If row > 0 Then row = row - 1
                        FlexConti.CurrentCell = FlexConti.Item(0, row)
                        e.Handled = True
                        Exit Sub
                    End If
                End If
            End If
            If pressedKey = System.Windows.Forms.Keys.F12 And Not (Me.ActiveControl Is Nothing) Then
                If Me.ActiveControl.Name.ToUpper = FlexConti.Name.ToUpper Then
                    pressedKey = 0
                    Dim currentRow As Integer = FlexConti.CurrentCell.RowIndex
                    Dim currentColumn As Integer = FlexConti.CurrentCell.ColumnIndex
                    ' Columns 0 and 2 to 6 trigger the lookup. Column 1 and any column above 6 do
                    ' not.
                    If currentColumn = 0 Or currentColumn = 2 Or currentColumn = 4 Or currentColumn = 5 Or currentColumn = 3 Or currentColumn = 6 Then
                        rowCode = FlexConti.TextMatrix(currentRow, 0).Trim
                        If rowCode <> "" Then
                            ' rowDescription is emptied before PromptForCode is called, and
                            ' whatever it holds afterwards replaces column 5. The code always
                            ' comes from column 0, whichever column is current.
                            rowDescription = ""
                            CodeUtils.RecordLookup.PromptForCode(rowCode, rowDescription)
                            FlexConti.TextMatrix(currentRow, 5) = rowDescription
                        End If
                    End If
                    e.Handled = True
                    Exit Sub
                End If
            End If
            If pressedKey = System.Windows.Forms.Keys.F7 Then
                pressedKey = 0
                ' F7 calls SaveRateiAndClose only when there are pending changes or the form hides
                ' instead of closing, and it passes cmdCancella as sender.
                If (HasPendingChanges = True Or HideInsteadOfClose = True) Then SaveRateiAndClose(cmdCancella, New System.EventArgs())
                e.Handled = True
                Exit Sub
            End If

            ' 121 is the F10 key code. Focus moves to cmdOK before HandleConfirmClick runs.
            If pressedKey = 121 Then
                pressedKey = 0
                If IsReadOnly = False Then
                    e.Handled = True
                    Me.cmdOK.Focus()
                    HandleConfirmClick(cmdOK, New System.EventArgs())
                    e.Handled = True
                    Exit Sub
                End If
            End If
            If pressedKey = System.Windows.Forms.Keys.F6 Then
                ApplyDocumentType()
                pressedKey = 0
                e.Handled = True
            End If
        End If
    End Sub
    ''' <summary>
    ''' Without toggle, each call takes the branch that CheckDigit selects and then stores the other
    ''' value, so repeated F6 presses alternate the modes. With toggle True, the flip at the start
    ''' cancels the flip at the end, so CheckDigit ends where it started. Any CheckDigit value other
    ''' than string 64 takes the Else branch.
    ''' </summary>
    Private Sub ApplyDocumentType(Optional ByVal toggle As Boolean = False)
        If toggle = True Then
            If CheckDigit = Resources2.StringTable.GetString2(46) Then
                CheckDigit = Resources2.StringTable.GetString2(64)
            Else
                CheckDigit = Resources2.StringTable.GetString2(46)
            End If
        End If
        If CheckDigit = Resources2.StringTable.GetString2(64) Then
            ' The text is padded with 80 spaces so that Mid always returns 72 characters, starting
            ' at the fourth. The first three characters are replaced by the mode prefix, and the
            ' result is the prefix length plus 72.
            mskDeskOp.Text = Resources2.StringTable.GetString2(251614) & Mid(mskDeskOp.Text & Space(80), 4, 72)
            ' For a date typed as dd/mm/yyyy, characters 7 to 10 are the four-digit year.
            txtAnnoFatRif.Text = Mid(txtDataIVA.Text, 7, 4)
            CheckDigit = Resources2.StringTable.GetString2(46)
            AlternateMode = Resources2.StringTable.GetString2(64)
            lblTipoDoc.Text = Resources2.StringTable.GetString2(106494)
            UpdateStatusBar()
            If SessionState.AppState.CacheMinutes = 4 Then
                Call QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(484356), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))

            End If
            ' ATTENZIONE CHE I PREZZI SONO TUTTI RIFERITI AI CORRISPETTIVI
            ' LA FATTURA E GLI IMPONIBILI SI CALCOLERA' DOPO
            txtRitAcconto.Text = Resources2.StringTable.GetString2(31134)
            ' In this mode the withholding fields are reset and locked. The Else branch unlocks
            ' them but leaves their text as it is.
            txtAltreRitenute.Text = Resources2.StringTable.GetString2(31134)
            txtRitAcconto.Enabled = False
            txtAltreRitenute.Enabled = False
            txtCompensoRitAccto.Enabled = False

        Else
            mskDeskOp.Text = Resources2.StringTable.GetString2(483188) & Mid(mskDeskOp.Text & Space(80), 4, 72)
            txtAnnoFatRif.Text = Mid(txtDataIVA.Text, 7, 4)
            CheckDigit = Resources2.StringTable.GetString2(64)
            AlternateMode = Resources2.StringTable.GetString2(46)
            lblTipoDoc.Text = Resources2.StringTable.GetString2(509438)
            txtRitAcconto.Enabled = True
            txtAltreRitenute.Enabled = True
            txtCompensoRitAccto.Enabled = True
            UpdateStatusBar()
        End If
    End Sub

End Class
End Namespace
