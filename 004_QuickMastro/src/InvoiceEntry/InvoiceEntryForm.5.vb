' Handles the form's key presses: Escape closes the form, asking for confirmation unless it is in
' read-only mode, and in editable mode function keys open dialogs, edit the current row of FlexFA
' or switch the desk view. Each key branch marks the event handled and exits, so one press runs at
' most one action. ToggleDeskView keeps _deskState and _decimalSeparator opposite to each other,
' rewrites the desk fields for the chosen state, swaps columns 2 and 3 of FlexGC, and ends with
' UpdateStatusBar.
Imports Resources2
Imports SessionState

Namespace InvoiceEntry
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

#Region "Variables Locales"
#End Region

    Private Sub HandleKeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Short = CShort(e.KeyCode)
        Dim shift As Short = CShort(e.KeyData \ &H10000)
        ' Stored before any branch runs, so it still holds the key even when the press closes the
        ' form.
        _closeKeyCode = KeyCode

        If KeyCode = Keys.Escape Then
            ' In read-only mode Escape closes at once, with no question.
            If _readOnlyMode Then
                Call Me.Close()
                KeyCode = 0
                e.Handled = True
                Exit Sub
            End If
            ' If the answer is No, the handler carries on with Escape, and no later branch reacts
            ' to it.
            If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(60628), vbQuestion Or vbYesNo, StringTable.GetString2(128020)) = vbYes Then
                Call Me.Close()
                KeyCode = 0
                e.Handled = True
                Exit Sub
            End If
        End If

        If _readOnlyMode = False Then
            If KeyCode = Keys.F3 And Not ActiveControl Is Nothing Then
                If UCase(ActiveControl.Name) = StringTable.GetString2(484084) Then
                    Dim iNumErr%
' The date dialog reopens until both checks pass; there is no other way out of this loop.
LabelPeriodoIVA:
                    iNumErr% = 0
                    Dim frmPeriodoIVA As New DateEntry.DateEntryForm
                    frmPeriodoIVA.ShowDialog()
                    frmPeriodoIVA.Dispose()

                    ' verifica congruenza della date input
                    Dim wDiffDate As Decimal
                    ' Each value is read by fixed position: year from characters 6 to 9, month
                    ' from 3 to 4, day from 0 to 1. DateDiff gives the second date minus the first
                    ' in days, so CurrentDateTimeText five days before CurrencyCode gives -5 and
                    ' shows the first error.
                    wDiffDate = DateDiff(DateInterval.Day, New Date(CInt(AppState.CurrencyCode.Substring(6, 4)), CInt(AppState.CurrencyCode.Substring(3, 2)), CInt(AppState.CurrencyCode.Substring(0, 2))), New Date(CInt(AppState.CurrentDateTimeText.Substring(6, 4)), CInt(AppState.CurrentDateTimeText.Substring(3, 2)), CInt(AppState.CurrentDateTimeText.Substring(0, 2))))
                    If wDiffDate < 0 Then
                        QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(484108), vbExclamation, StringTable.GetString2(1720))
                        iNumErr% = 1
                    End If
                    ' Second check: CurrencySymbol must not be earlier than CurrentDateTimeText,
                    ' so the three values must be in non-decreasing order.
                    wDiffDate = DateDiff(DateInterval.Day, New Date(CInt(AppState.CurrentDateTimeText.Substring(6, 4)), CInt(AppState.CurrentDateTimeText.Substring(3, 2)), CInt(AppState.CurrentDateTimeText.Substring(0, 2))), New Date(CInt(AppState.CurrencySymbol.Substring(6, 4)), CInt(AppState.CurrencySymbol.Substring(3, 2)), CInt(AppState.CurrencySymbol.Substring(0, 2))))
                    If wDiffDate < 0 Then
                        QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(484232), vbExclamation, StringTable.GetString2(1720))
                        iNumErr% = 1
                    End If
                    If iNumErr% Then GoTo LabelPeriodoIVA

                    lblPeriodoIVA.Text = AppState.DisplayFooterText & StringTable.GetString2(59918) & AppState.PeriodEndText
                    KeyCode = 0
                    e.Handled = True
                    Exit Sub

                ElseIf UCase(ActiveControl.Name) = StringTable.GetString2(496488) Then
                    ' Takes column 0 of the current row as the account text, computes its balance
                    ' and writes it into column 2 with two decimals.
                    Dim ii% = CType(FlexFA, DataGridView).CurrentCell.RowIndex
                    Dim DescConto$ = Trim(FlexFA.TextMatrix(ii, 0))
                    Dim impcalcolato As Decimal = AmountTools.AppHelpers.CalculateBalance(DescConto)
                    FlexFA.TextMatrix(ii, 2) = Formatting.AmountFormatter.FormatDecimal(impcalcolato, 2)
                    KeyCode = 0
                    e.Handled = True
                    Exit Sub
                End If
            End If

            If KeyCode = Keys.F7 Then
                KeyCode = 0
                ' F7 starts the cancel action only while IsLoading2 or IsImporting is set;
                ' otherwise the key is swallowed.
                If IsLoading2 Or IsImporting Then Call SubmitSelection(cmdCancella, New System.EventArgs())
                e.Handled = True
                Exit Sub
            End If

            If KeyCode = Keys.F10 Then
                If Not _readOnlyMode Then
                    e.Handled = True
                    Call cmdOK.Focus()
                    ' Runs the same request the OK button runs, with focus moved onto the button
                    ' first.
                    Call HandleNewRecordRequest(cmdOK, New System.EventArgs())
                    KeyCode = 0
                    e.Handled = True
                    Exit Sub
                End If
            End If

            ' F1 edits the current row only when FlexFA itself is the active control.
            If KeyCode = Keys.F1 And Not ActiveControl Is Nothing Then
                If UCase(ActiveControl.Name) = CType(FlexFA, Control).Name.ToUpper Then
                    Dim ind As Integer = CType(FlexFA, DataGridView).CurrentCell.RowIndex
                    Call EditGridRow(ind, StringTable.GetString2(59224))
                    e.Handled = True
                    Exit Sub
                End If
            End If

            ' The form stays hidden while the search and ledger dialogs run, and becomes visible
            ' again only after the loop ends.
            If KeyCode = Keys.F2 Then
                Visible = False
                Dim cClientePassatoX As String = ""
                Dim ctlControl As Control = ActiveControl
                Dim cTemp As String
                cTemp = NoteText.Trim
                ' NoteText is passed to the search as a starting account only if it is exactly
                ' seven characters long, has a positive numeric value and passes IsFormattedCode.
                If cTemp.Length = 7 Then
                    If Val(cTemp) > 0 Then
                        If AmountTools.AppHelpers.IsFormattedCode(cTemp) Then
                            cClientePassatoX = cTemp
                        End If
                    End If
                End If
ricerca_anagrafica:
                Dim frmRicerca As New AccountDialogs.DocumentSearchForm
                Dim frmScheda As New LedgerViewer.LedgerForm
                frmRicerca._resultRecord = frmScheda
                frmRicerca.mskConto.Text = cClientePassatoX
                frmRicerca.ShowDialog(Me)
                ' Any close other than code 27 shows the ledger if it loads, then reopens an empty
                ' search. Only a close with code 27 ends the loop.
                If frmRicerca.ExitKey <> 27 Then
                    If frmScheda.LoadLedger() Then frmScheda.ShowDialog()
                    cClientePassatoX = ""
                    frmScheda.Dispose() : frmRicerca.Dispose()
                    GoTo ricerca_anagrafica
                End If
                frmScheda.Dispose() : frmRicerca.Dispose()

                Visible = True
                KeyCode = 0
                e.Handled = True
                Exit Sub
            End If

            If KeyCode = Keys.F4 Then
                KeyCode = 0
                Dim frmConti As New Invoicing2.AccountEntryForm
                frmConti.ShowDialog()
                e.Handled = True
                Exit Sub
            End If

            If KeyCode = Keys.F6 Then
                Call ToggleDeskView(False)
                KeyCode = 0
                e.Handled = True
                Exit Sub
            End If

            ' Resets the current row. Column 5 gets one of two texts depending on IsAutoSave, and
            ' columns 0 to 4 and 6 get the same table string.
            If KeyCode = Keys.F5 Then
                Dim ind As Object = CType(FlexFA, DataGridView).CurrentCell.RowIndex
                If AppState.IsAutoSave Then
                    FlexFA.TextMatrix(ind, 5) = StringTable.GetString2(8578)
                Else
                    FlexFA.TextMatrix(ind, 5) = StringTable.GetString2(1580)
                End If
                FlexFA.TextMatrix(ind, 0) = StringTable.GetString2(480)
                FlexFA.TextMatrix(ind, 1) = StringTable.GetString2(480)
                FlexFA.TextMatrix(ind, 2) = StringTable.GetString2(480)
                FlexFA.TextMatrix(ind, 3) = StringTable.GetString2(480)
                FlexFA.TextMatrix(ind, 4) = StringTable.GetString2(480)
                FlexFA.TextMatrix(ind, 6) = StringTable.GetString2(480)

                ' Looks at rows 0 to 4 for the first one with an empty column 0. If none is empty,
                ' ind keeps its starting value of 1.
                Dim ij As Object
                ind = 1
                For ij = 0 To 4
                    If Trim(FlexFA.TextMatrix(ij, 0)) = "" Then
                        ind = ij
                        Exit For
                    End If
                Next

                ' The cursor moves to the row before the first empty one. With rows 0 and 1 filled
                ' and row 2 empty, ind is 2 and row 1 is selected. An empty row 0 keeps ind at 0,
                ' and a full block gives 1 - 1 = 0.
                If ind > 0 Then ind = ind - 1
                CType(FlexFA, DataGridView).CurrentCell = CType(FlexFA, DataGridView)(0, ind)
                e.Handled = True
                Exit Sub
            End If
        End If
    End Sub

    ''' <summary>
    ''' With ind False the state flips: the view changes and the FlexGC columns swap. With ind True
    ''' the pre-flip below cancels the main flip, so the view for the current state is redrawn and
    ''' _deskState ends unchanged.
    ''' </summary>
    Private Sub ToggleDeskView(Optional ByVal ind As Boolean = False)

        ' Pre-flip. It also leaves _altDeskState holding the opposite of the state that _deskState
        ' has at the end.
        If ind Then
            If _deskState = StringTable.GetString2(46) Then
                _deskState = StringTable.GetString2(64)
                _altDeskState = StringTable.GetString2(46)
            Else
                _deskState = StringTable.GetString2(46)
                _altDeskState = StringTable.GetString2(64)
            End If
        End If

        If _deskState = StringTable.GetString2(46) Then
            ' Mid drops the first three characters and pads to exactly 72 characters, so the
            ' prefix replaces the old three-character prefix. For example, "ABCxyz" becomes the
            ' prefix plus "xyz" and 69 spaces.
            mskDeskOp.Text = StringTable.GetString2(251614) & Mid(mskDeskOp.Text & Space(80), 1 + 3, 72)
            txtDeskFV.Text = StringTable.GetString2(251614) & Mid(txtDeskFV.Text & Space(80), 1 + 3, 72)
            frameElenchi.Visible = True
            ' Characters 7 to 10 of txtDataIVA, the same positions read as the year above, are
            ' copied in both branches.
            txtAnnoFatRif.Text = Mid(txtDataIVA.Text, 7, 4)

            _deskState = StringTable.GetString2(64)
            _decimalSeparator = StringTable.GetString2(46)
            lblTipoDoc.Text = StringTable.GetString2(502944)
            ' The swap runs only on a real toggle, so two toggles put columns 2 and 3 back in
            ' place. The blank written first is overwritten right away by the swapped value.
            If Not ind Then
                With FlexGC
                    For ii As Integer = 0 To .RowCount - 1
                        Dim ss1$ = .TextMatrix(ii, 2)
                        Dim ss2$ = .TextMatrix(ii, 3)
                        .TextMatrix(ii, 2) = StringTable.GetString2(480)
                        .TextMatrix(ii, 3) = StringTable.GetString2(480)
                        .TextMatrix(ii, 2) = ss2$
                        .TextMatrix(ii, 3) = ss1$
                    Next
                End With
            End If
            Call UpdateStatusBar()
        Else
            mskDeskOp.Text = StringTable.GetString2(483188) & Mid(mskDeskOp.Text & Space(80), 1 + 3, 72)
            txtDeskFV.Text = StringTable.GetString2(483188) & Mid(txtDeskFV.Text & Space(80), 1 + 3, 72)
            frameElenchi.Visible = False
            txtAnnoFatRif.Text = Mid(txtDataIVA.Text, 7, 4)

            _deskState = StringTable.GetString2(46)
            _decimalSeparator = StringTable.GetString2(64)
            lblTipoDoc.Text = StringTable.GetString2(503042)
            If Not ind Then
                With FlexGC
                    For ii As Integer = 0 To .RowCount - 1
                        Dim ss1$ = .TextMatrix(ii, 2)
                        Dim ss2$ = .TextMatrix(ii, 3)
                        .TextMatrix(ii, 2) = StringTable.GetString2(480)
                        .TextMatrix(ii, 3) = StringTable.GetString2(480)
                        .TextMatrix(ii, 2) = ss2$
                        .TextMatrix(ii, 3) = ss1$
                    Next
                End With
            End If
            Call UpdateStatusBar()
        End If
    End Sub

End Class
End Namespace
