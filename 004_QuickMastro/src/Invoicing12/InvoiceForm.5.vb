' Handles the invoice form's keyboard shortcuts, checks the reference year, and switches the form
' between its two document views. HandleKeyDown sends function keys to dialogs (date entry,
' account search with ledger, account entry), a balance lookup, save, cancel, a row reset and
' ToggleView, while HandleKeyUp recalculates totals after every key release. ToggleView rewrites
' descriptions and labels, swaps two FlexGC columns and flips DotSeparator, the shared field that
' decides which view the next call produces. Dates are read as day/month/year text sliced by
' character position.
Imports Resources2

Namespace Invoicing12
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Accepts a year from 2002 up to the year in characters 7–10 of txtDataIVA; with "15/03/2024"
    ''' the range is 2002–2024. Non-numeric text gives Val 0 and is rejected. A rejected value is
    ''' shown a message and then replaced with the txtDataIVA year. Cancel is written back as read,
    ''' so focus may leave the box.
    ''' </summary>
    Private Sub ValidateYear(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtAnnoFatRif.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        If Val(txtAnnoFatRif.Text) < 2002 Or Val(txtAnnoFatRif.Text) > Val(Mid(txtDataIVA.Text, 7, 4)) Then
            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(487662), MsgBoxStyle.Information, StringTable.GetString2(53912))
            txtAnnoFatRif.Text = Mid(txtDataIVA.Text, 7, 4)
        End If
        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Recalculates after every key release on the form, so totals follow each edit made in any
    ''' control.
    ''' </summary>
    Private Sub HandleKeyUp(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyUp
        Dim KeyAscii As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        RecalculateTotals()
    End Sub

    Private Sub HandleKeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        ' Recorded for every key, before any shortcut handling.
        _exitKeyCode = KeyCode
        ' Escape closes a locked form at once. Otherwise the user must confirm, and a No answer
        ' falls through to checks where no branch matches 27.
        If KeyCode = 27 Then
            If IsLocked = True Then
                Me.Close()
                KeyCode = 0
                eventArgs.Handled = True
                Exit Sub
            Else
                If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(60628), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, StringTable.GetString2(128020)) = MsgBoxResult.Yes Then
                    Me.Close()
                    KeyCode = 0
                    eventArgs.Handled = True
                    Exit Sub
                End If
            End If
        End If
        If IsLocked = False Then
            ' F3 (114) acts only on the two controls whose upper-cased names match these strings.
            If KeyCode = 114 And Me.ActiveControl IsNot Nothing Then
                If UCase(Me.ActiveControl.Name) = StringTable.GetString2(484084) Then
Fc:
                    Dim K As Integer = 0
                    Dim d As DateEntry.DateEntryForm = New DateEntry.DateEntryForm
                    d.ShowDialog()
                    d.Dispose()

                    ' Each date string is sliced as day at 0, month at 3 and year at 6, so
                    ' "05/11/2023" gives 5 November 2023. A shorter or non-numeric string throws
                    ' here.
                    Dim x As Decimal = DateDiff(DateInterval.Day, New Date(CInt(SessionState.AppState.CurrencyCode.Substring(6, 4)), CInt(SessionState.AppState.CurrencyCode.Substring(3, 2)), CInt(SessionState.AppState.CurrencyCode.Substring(0, 2))), _
                                                New Date(CInt(SessionState.AppState.CurrentDateTimeText.Substring(6, 4)), CInt(SessionState.AppState.CurrentDateTimeText.Substring(3, 2)), CInt(SessionState.AppState.CurrentDateTimeText.Substring(0, 2))))
                    ' Negative when the CurrentDateTimeText date falls before the CurrencyCode
                    ' date.
                    If x < 0 Then
                        QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(484108), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                        K = 1
                    End If

                    x = DateDiff(DateInterval.Day, New Date(CInt(SessionState.AppState.CurrentDateTimeText.Substring(6, 4)), CInt(SessionState.AppState.CurrentDateTimeText.Substring(3, 2)), CInt(SessionState.AppState.CurrentDateTimeText.Substring(0, 2))), _
                                                New Date(CInt(SessionState.AppState.CurrencySymbol.Substring(6, 4)), CInt(SessionState.AppState.CurrencySymbol.Substring(3, 2)), CInt(SessionState.AppState.CurrencySymbol.Substring(0, 2))))
                    ' Negative when the CurrencySymbol date falls before the CurrentDateTimeText
                    ' date.
                    If x < 0 Then
                        QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(484232), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                        K = 1
                    End If

                    ' Reopens the date dialog until CurrencyCode ≤ CurrentDateTimeText ≤
                    ' CurrencySymbol as days; equal days pass.
                    If K <> 0 Then GoTo Fc

                    lblPeriodoIVA.Text = SessionState.AppState.DisplayFooterText & StringTable.GetString2(59918) & SessionState.AppState.PeriodEndText
                    KeyCode = 0
                    eventArgs.Handled = True
                    Exit Sub
                End If
                If UCase(Me.ActiveControl.Name) = StringTable.GetString2(496488) Then
                    ' Looks up the balance for the code in column 0 of the current row and writes
                    ' it to column 2 with two decimals.
                    Dim riga As Integer = FlexFA.CurrentCell.RowIndex
                    Dim piva As String = Trim(FlexFA.TextMatrix(riga, 0))
                    Dim KPJ As Decimal = AmountTools.AppHelpers.CalculateBalance(piva)
                    FlexFA.TextMatrix(riga, 2) = Formatting.AmountFormatter.FormatDecimal(KPJ, 2)
                    KeyCode = 0
                    eventArgs.Handled = True
                    Exit Sub
                End If
            End If
            If KeyCode = 118 Then
                KeyCode = 0
                ' F7 (118) cancels only when one of these two flags is set, but the key is marked
                ' handled either way.
                If SkipContoSync Or _canHideOnExit Then cmdCancella_Click(cmdCancella, New EventArgs())
                eventArgs.Handled = True
            ElseIf KeyCode = 121 Then
                If Not IsLocked Then
                    eventArgs.Handled = True
                    ' Moving focus to cmdOK first lets the control being left raise its Validating
                    ' handler, such as ValidateYear, before the save runs. F10 (121) saves only
                    ' when the form is unlocked.
                    cmdOK.Focus()
                    OnSaveClick(cmdOK, New EventArgs)
                    KeyCode = 0
                End If
                eventArgs.Handled = True
            ElseIf KeyCode = 112 And Me.ActiveControl IsNot Nothing Then
                If UCase(Me.ActiveControl.Name) = Me.FlexFA.Name.ToUpper Then
                    Dim i As Integer = FlexFA.CurrentCell.RowIndex
                    LoadLookupRow(i, StringTable.GetString2(59224))
                End If
                eventArgs.Handled = True : Exit Sub
            ElseIf KeyCode = 113 Then
                ' F2 (113) hides the form while the search and ledger dialogs loop.
                Me.Visible = False
                Dim conto As String = ""
                Dim objAtt As Control = Me.ActiveControl
                Dim Buf As String = _paymentTerms.Trim
                ' Prefills the search only with a seven-character, positive code that
                ' IsFormattedCode accepts.
                If Buf.Length = 7 Then
                    If Val(Buf) > 0 Then
                        If AmountTools.AppHelpers.IsFormattedCode(Buf) = True Then
                            conto = Buf
                        End If
                    End If
                End If

                Do
                    Dim frmConto As AccountDialogs.DocumentSearchForm = New AccountDialogs.DocumentSearchForm
                    Dim frmCerca As LedgerViewer.LedgerForm = New LedgerViewer.LedgerForm
                    frmConto._resultRecord = frmCerca
                    frmConto.mskConto.Text = conto
                    frmConto.ShowDialog(Me)
                    ' Any exit other than Escape loads and shows the ledger, then the search opens
                    ' again. Escape ends the loop.
                    If frmConto.ExitKey <> 27 Then
                        If frmCerca.LoadLedger() Then
                            frmCerca.ShowDialog()
                        End If
                    Else
                        frmConto.Dispose()
                        frmCerca.Dispose()
                        Exit Do
                    End If
                    frmConto.Dispose()
                    frmCerca.Dispose()
                    ' Only the first search is prefilled.
                    conto = ""
                Loop
                Me.Visible = True
                KeyCode = 0
                eventArgs.Handled = True
            ElseIf KeyCode = 115 Then
                KeyCode = 0
                ' F4 (115) opens the account entry dialog modally.
                Dim cerca As Invoicing2.AccountEntryForm = New Invoicing2.AccountEntryForm
                cerca.ShowDialog()
                eventArgs.Handled = True
            ElseIf KeyCode = 117 Then
                ' F6 (117) switches the view.
                ToggleView()
                KeyCode = 0
                eventArgs.Handled = True
                Exit Sub
            ElseIf KeyCode = 116 Then
                ' F5 (116) resets the current FlexFA row. Column 5 depends on IsAutoSave, and
                ' columns 0–4, 6 and 7 get fixed strings.
                Dim i, idx
                i = FlexFA.CurrentCell.RowIndex
                If SessionState.AppState.IsAutoSave = True Then
                    FlexFA.TextMatrix(i, 5) = StringTable.GetString2(8578)
                Else
                    FlexFA.TextMatrix(i, 5) = StringTable.GetString2(1580)
                End If
                FlexFA.TextMatrix(i, 0) = StringTable.GetString2(480)
                FlexFA.TextMatrix(i, 1) = StringTable.GetString2(480)
                FlexFA.TextMatrix(i, 2) = StringTable.GetString2(480)
                FlexFA.TextMatrix(i, 3) = StringTable.GetString2(480)
                FlexFA.TextMatrix(i, 4) = StringTable.GetString2(480)
                FlexFA.TextMatrix(i, 6) = StringTable.GetString2(480)
                FlexFA.TextMatrix(i, 7) = StringTable.GetString2(8578)

                ' Finds the first of rows 0–4 with a blank column 0 and selects the row above it.
                ' Example: rows 0–1 filled and row 2 blank gives 2−1=1. A blank row 0 gives 0, and
                ' no blank row leaves 1−1=0.
                i = 1
                For idx = 0 To 4
                    If Trim(FlexFA.TextMatrix(idx, 0)) = "" Then i = idx : Exit For
                Next
                If i > 0 Then
                    i = i - 1
                End If
                FlexFA.CurrentCell = FlexFA(0, i)
            End If
        End If

    End Sub

    ''' <summary>
    ''' Each call shows the view opposite to the one DotSeparator records and then flips
    ''' DotSeparator. Both branches also reset txtAnnoFatRif to the txtDataIVA year.
    ''' </summary>
    Private Sub ToggleView(Optional ByVal CodCliForn As Boolean = False)

        ' With CodCliForn, DotSeparator is flipped first, so the branch below flips it back. The
        ' net effect is that the other separators toggle, the opposite view is shown, and FlexGC
        ' is left unswapped.
        If CodCliForn Then
            If DotSeparator = StringTable.GetString2(46) Then
                DotSeparator = StringTable.GetString2(64)
                SecondColumnSeparator = StringTable.GetString2(64)
                FourthColumnSeparator = StringTable.GetString2(64)
                FifthColumnSeparator = StringTable.GetString2(46)
            Else
                DotSeparator = StringTable.GetString2(46)
                SecondColumnSeparator = StringTable.GetString2(46)
                FourthColumnSeparator = StringTable.GetString2(46)
                FifthColumnSeparator = StringTable.GetString2(64)
            End If
        End If


        If DotSeparator = StringTable.GetString2(46) Then
            ' Replaces the first three characters with a prefix and keeps characters 4–75, padded
            ' to 72. "ABCDEF" becomes the prefix plus "DEF" and 69 spaces.
            mskDeskOp.Text = StringTable.GetString2(251614) & Mid(mskDeskOp.Text & Space(80), 4, 72)
            txtDeskFV.Text = Mid(mskDeskOp.Text & Space(11), 1, 13) & StringTable.GetString2(480) & txtDeskCliente.Text
            ' TrimEnd with an empty char array trims trailing whitespace.
            txtDescrizioneFAI2.Text = mskDeskOp.Text.TrimEnd(New Char() {}) & StringTable.GetString2(499746)
            frameElenchi.Visible = True
            txtAnnoFatRif.Text = Mid(txtDataIVA.Text, 7, 4)
            DotSeparator = StringTable.GetString2(64)
            FirstColumnSeparator = StringTable.GetString2(46)
            lblTipoDoc.Text = StringTable.GetString2(499780)

            If CodCliForn = False Then
                ' Swaps columns 2 and 3 in every FlexGC row. Two calls restore the original order.
                With FlexGC
                    Dim I As Int32 = 0
                    For I = 0 To .RowCount - 1
                        Dim cCod As String = .TextMatrix(I, 2)
                        Dim cDen As String = .TextMatrix(I, 3)
                        .TextMatrix(I, 2) = StringTable.GetString2(480)
                        .TextMatrix(I, 3) = StringTable.GetString2(480)
                        .TextMatrix(I, 2) = cDen
                        .TextMatrix(I, 3) = cCod
                    Next
                End With
            End If

            ' Totals are recomputed after the view and separators change.
            RecalculateTotals()


        Else
            ' Same prefix replacement as the other view, but txtDeskFV and txtDescrizioneFAI2 are
            ' left as they are.
            mskDeskOp.Text = StringTable.GetString2(483188) & Mid(mskDeskOp.Text & Space(80), 4, 72)
            frameElenchi.Visible = False
            txtAnnoFatRif.Text = Mid(txtDataIVA.Text, 7, 4)
            DotSeparator = StringTable.GetString2(46)
            FirstColumnSeparator = StringTable.GetString2(64)
            lblTipoDoc.Text = StringTable.GetString2(499034)

            If CodCliForn = False Then
                With FlexGC
                    Dim I As Int32 = 0
                    For I = 0 To .RowCount - 1
                        Dim cCod As String = .TextMatrix(I, 2)
                        Dim cDen As String = .TextMatrix(I, 3)
                        .TextMatrix(I, 2) = StringTable.GetString2(480)
                        .TextMatrix(I, 3) = StringTable.GetString2(480)
                        .TextMatrix(I, 2) = cDen
                        .TextMatrix(I, 3) = cCod
                    Next
                End With
            End If

            RecalculateTotals()
        End If

    End Sub

End Class
End Namespace
