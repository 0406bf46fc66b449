' Invoice entry form logic: choosing an account for a row of the FlexFA detail grid, splitting a
' row amount by a rate picked in a dialog, checking a counter-account against an indexed table,
' bounding the reference year, and the exit and save buttons. AppState fields carry data into and
' out of the account lookup form. DetailLines keeps one rate text per grid row, which EditGridRow
' stores and ApplyAliquotaToRow offers as the dialog default. The buttons set IsClosing, and
' sometimes _isLocked, before calling Close, so ConfirmClose does not ask for confirmation on
' those closes.
Imports QuickMastro
Imports Resources2
Imports SessionState
Imports Formatting.AmountFormatter
Imports AmountTools
Imports ModeRouting

Namespace Invoicing5
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Runs the account lookup for grid row Cell. An accepted code and its description go into
    ''' FlexFA columns 0 and 1, and AppState.CurrentVatRate goes into DetailLines(Cell). A rejected
    ''' code leaves the row unchanged.
    ''' </summary>
    Private Sub EditGridRow(ByRef Cell As Short)

        Dim vdesk As String = FlexFA.TextMatrix(Cell, 0)

        If Trim(vdesk) = "" Then
            vdesk = FlexFA.TextMatrix(Cell, 0)
        End If


        vdesk = Replace(vdesk, StringTable.GetString2(1308), StringTable.GetString2(480))

        Dim VScroll As New AccountLookup.AccountLookupForm

        ' The lookup form is fed through AppState. The code seeds the search, the description is
        ' set to a known value, AccountSelected is cleared, and eight AllowedType slots are
        ' filled. Strings 46092, 16796 and 44972 come back below as tests on the first letter of
        ' the chosen code.
        AppState.CurrentCode = vdesk
        AppState.CurrentDescription = StringTable.GetString2(30560)
        AppState.AccountSelected = False
        AppState.AllowedType1 = StringTable.GetString2(46092)
        AppState.AllowedType2 = StringTable.GetString2(16796)
        AppState.AllowedType3 = StringTable.GetString2(44972)
        AppState.AllowedType4 = StringTable.GetString2(45954)
        AppState.AllowedType5 = StringTable.GetString2(46104)
        AppState.AllowedType6 = StringTable.GetString2(46098)
        AppState.AllowedType7 = StringTable.GetString2(45960)
        AppState.AllowedType8 = StringTable.GetString2(16802)

        If CurrentStatus = StringTable.GetString2(64) Then
            AppState.AllowedType3 = StringTable.GetString2(44972)
        End If

        VScroll.ActionCode = "0"


        ' The dialog opens only when LookupItemCode returns "0" and CurrentDescription still holds
        ' the value assigned before the lookup. Close and Dispose run in either case.
        If VScroll.LookupItemCode(StringTable.GetString2(1580)) = "0" Then
            If AppState.CurrentDescription = StringTable.GetString2(30560) Then
                VScroll.ShowDialog(Me)
            End If
        End If
        VScroll.Close()
        VScroll.Dispose()


        Dim FirstLetter As String
        FirstLetter = AppState.CurrentCode


        ' A code is accepted if its first character matches string 16796 or 46092. It is also
        ' accepted if it matches 44972 while the first three characters of mskDeskOp match 251614.
        ' Any other code shows a message and exits before the grid is written.
        If Mid(FirstLetter, 1, 1) <> StringTable.GetString2(16796) Then
            If Mid(FirstLetter, 1, 1) <> StringTable.GetString2(46092) Then
                If Mid(mskDeskOp.Text, 1, 3) = StringTable.GetString2(251614) And Mid(FirstLetter, 1, 1) = StringTable.GetString2(44972) Then
                Else
                    MsgBox(StringTable.GetString2(486496), MsgBoxStyle.Information, StringTable.GetString2(1720))
                    Exit Sub
                End If
            End If
        End If

        ' Among accepted codes, AccountMarker is set only for those not starting with 46092's or
        ' 44972's character. Otherwise it keeps its earlier value.
        If Mid(FirstLetter, 1, 1) <> StringTable.GetString2(46092) Then
            If Mid(FirstLetter, 1, 1) <> StringTable.GetString2(44972) Then
                AppState.AccountMarker = StringTable.GetString2(44978)
            End If
        End If

        Dim rigadesk As String

        rigadesk = FlexFA.TextMatrix(0, 0)

        ' Only a code that passed the check above is written. DetailLines must be sized beyond
        ' Cell.
        FlexFA.TextMatrix(Cell, 0) = AppState.CurrentCode
        FlexFA.TextMatrix(Cell, 1) = AppState.CurrentDescription


        ' ApplyAliquotaToRow later reads this entry as the default text for its rate dialog.
        DetailLines(Cell) = AppState.CurrentVatRate


    End Sub

    Private Sub OpenHelp(a_eventSender As System.Object, a_eventArgs As System.EventArgs) Handles cmdHelp.Click
        Dim scrivi As New frm_HELP
        scrivi.SetInfo(StringTable.GetString2(499734))
        scrivi.ShowDialog()
        scrivi.Close()
    End Sub

    ''' <summary>
    ''' Confirmation is asked only when the form is not locked, the user is closing it, and
    ''' IsClosing is false. Yes records Escape in AppState.LastKeyCode, and No cancels the close.
    ''' </summary>
    Private Sub ConfirmClose(eventSender As System.Object, eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason

        If _isLocked = False And UnloadMode = System.Windows.Forms.CloseReason.UserClosing Then
            If IsClosing = False Then
                If MsgBox(StringTable.GetString2(319120), MsgBoxStyle.Question Or MsgBoxStyle.YesNo, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                    AppState.LastKeyCode = System.Windows.Forms.Keys.Escape
                Else
                    eventArgs.Cancel = True
                    Exit Sub
                End If
            End If

        End If
        ' Cancel was captured on entry, so this keeps whatever value the event arrived with.
        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' After SelectClient refreshes the client fields, the code and description are copied into
    ''' FlexGC row 0. Cancel is never changed, so this validation never holds focus.
    ''' </summary>
    Private Sub CopyHeaderToGrid(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtCodCliente.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        If IsLocked = False Then
            SelectClient()
            FlexGC.TextMatrix(0, 0) = txtCodCliente.Text
            FlexGC.TextMatrix(0, 1) = txtDeskCliente.Text
        End If
        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Splits the amount in row Cell by the chosen percentage. Example: amount 1000 and rate 40
    ''' leave 400 in row Cell. If the split condition holds, 600 goes to row Cell+1. A second amount
    ''' then goes to row CellN, column 2.
    ''' </summary>
    Private Sub ApplyAliquotaToRow(ByVal Cell As Short, ByVal CellN As Short)

        Dim DescrColonna As Decimal
        Dim AliquotaPerc, RigaImponibile, RigaImposta As Decimal
        Dim RigaSplit As Integer
        Dim SegnoDareAvere, aliquota As String
        Dim vParam As New TaxRateForms.TaxRateDialog
        SegnoDareAvere = UCase(Mid(Trim(FlexFA.TextMatrix(Cell, 3) & Space(1)), 1, 1))
        ' ExitCode is reset here, so an earlier exit code does not survive a rate edit.
        ExitCode = 0
        'imposta la posizione della videata di scelta alquota IVA
        Try
            vParam.StartPosition = FormStartPosition.Manual
            vParam.VerticalOffset = Parent.Top + FlexFA.Top + FlexFA.Height / 2
            vParam.HorizontalOffset = 820
        Catch vErrore As Exception
        End Try

        vParam.ResultText = StringTable.GetString2(92164)
        vParam.txtaliquota.Text = StringTable.GetString2(92164)
        'se esiste un valore precedente lo riporta
        If DetailLines(Cell) <> "" Then
            vParam.ResultText = DetailLines(Cell)
            vParam.txtaliquota.Text = DetailLines(Cell)
        End If
        vParam.ShowDialog()
        aliquota = vParam.ResultText
        ' Val returns 0 for non-numeric text. A rate of 0 zeroes column 2 and leaves 100 percent
        ' of the amount for the next row.
        AliquotaPerc = Val(NormalizeDecimalText(aliquota))
        FlexFA.TextMatrix(Cell, 3) = FlexFA.TextMatrix(Cell, 3).ToUpper()
        ' The original amount is kept here because column 2 is overwritten next, and the remainder
        ' must be computed from the unsplit value.
        DescrColonna = Val(NormalizeDecimalText(FlexFA.TextMatrix(Cell, 2)))
        RigaImposta = Math.Round(Val(NormalizeDecimalText(FlexFA.TextMatrix(Cell, 2))) * AliquotaPerc / 100, 2)
        FlexFA.TextMatrix(Cell, 2) = FormatDecimal(RigaImposta, 2)
        RigaSplit = 0
        ' Splitting needs a row below, so it is skipped when Cell is CellN.
        If Cell <> CellN Then
            'se l'aliquota di competenza e' uguale a quella dell'aliquota successiva mette anche quella sotto
            Dim AliquotaSenzaSegno, AliquotaSenzaSegAltra As Decimal
            AliquotaSenzaSegno = Val(Mid(FlexFA.TextMatrix(Cell, 3), 2, 2))
            AliquotaSenzaSegAltra = Val(NormalizeDecimalText(FlexFA.TextMatrix(Cell + 1, 3)))
            ' And binds tighter than Or. The split happens when the next row's amount is zero, or
            ' when both rows carry the same nonzero rate from characters 2–3 of column 3.
            If Val(NormalizeDecimalText(FlexFA.TextMatrix(Cell + 1, 2))) = 0 Or AliquotaSenzaSegno = AliquotaSenzaSegAltra And AliquotaSenzaSegno <> 0 Then
                Dim Percentuale, PercentualeRimanente As Decimal
                PercentualeRimanente = 100 - AliquotaPerc
                ' A 100 percent rate leaves nothing to move, so the next row is left alone.
                If PercentualeRimanente <> 0 Then
                    FlexFA.TextMatrix(Cell + 1, 0) = FlexFA.TextMatrix(Cell, 0)
                    FlexFA.TextMatrix(Cell + 1, 1) = FlexFA.TextMatrix(Cell, 1)
                    RigaImposta = Math.Round(DescrColonna * PercentualeRimanente / 100, 2)
                    Percentuale = Val(Mid(FlexFA.TextMatrix(Cell, 3), 2, 2))
                    FlexFA.TextMatrix(Cell + 1, 3) = Percentuale
                    FlexFA.TextMatrix(Cell + 1, 2) = FormatDecimal(RigaImposta, 2)
                    RigaSplit = 1
                    FlexFA.CurrentCell = FlexFA(3, Cell + 1)

                End If

            End If
        End If
        RigaImponibile = 0 'inizializza
        RigaImposta = 0
        'riscrive riga Imposta
        'estrae dopo la U la percentuale
        If UCase(Mid(FlexFA.TextMatrix(Cell, 3), 1, 1)) = StringTable.GetString2(342) Then
            Dim Percentuale, Imponibile As Decimal
            Percentuale = Val(Mid(FlexFA.TextMatrix(Cell, 3), 2, 2))
            Imponibile = Val(NormalizeDecimalText(FlexFA.TextMatrix(Cell, 2)))
            RigaImponibile = CDbl(Math.Round(Percentuale / 100 * Imponibile, 3))
            RigaImposta = AppHelpers.RoundAmount(RigaImponibile)
        End If
        RigaImponibile = RigaImposta
        FlexFA.TextMatrix(CellN, 2) = FormatDecimal(RigaImponibile, 2)
        ' Column 5 gets a label built from the chosen rate and the amount just written to CellN.
        FlexFA.TextMatrix(Cell, 5) = StringTable.GetString2(483160) & CStr(AliquotaPerc) & StringTable.GetString2(483172) & FormatDecimal(RigaImponibile, 2)

    End Sub

    ''' <summary>
    ''' Returns True only when the mode lookup yields a nonzero A and sx_Seek returns 0 for the
    ''' built key. Both early exits return False.
    ''' </summary>
    Private Function ValidateTaxCode(ByRef NumeroContab As String, ByRef SottocontoPassato As String, ByRef SottoContoOra As String) As Boolean
        Dim CodiceContropartita As String


        Dim LetteraContropartita As String
        Dim A As Integer
        Dim Progressivo As Integer


        LetteraContropartita = ""
        ' The tests run in order and a later match overwrites an earlier one. This matters when
        ' one suffix string ends with another.
        If SottocontoPassato.Trim.EndsWith(StringTable.GetString2(16802)) Then LetteraContropartita = StringTable.GetString2(16802)
        If SottocontoPassato.Trim.EndsWith(StringTable.GetString2(46092)) Then LetteraContropartita = StringTable.GetString2(46092)
        If SottocontoPassato.Trim.EndsWith(StringTable.GetString2(44972)) Then LetteraContropartita = StringTable.GetString2(44972)
        CodiceContropartita = Trim(StringTable.GetString2(59224) & LetteraContropartita)

        ModeRouter.ParseModeCode(CodiceContropartita, A)

        If A <> 0 Then
            ModeRouter.ApplyMode(A, Progressivo, "")
        Else
            MsgBox(StringTable.GetString2(483514) & CodiceContropartita, MsgBoxStyle.Critical, StringTable.GetString2(1720))
            Exit Function
        End If

        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(265860)))
        ' The key is NumeroContab followed by SottoContoOra, trimmed and then padded or cut to
        ' exactly 20 characters. For example, "ABC" becomes "ABC" plus 17 spaces. The table is
        ' closed on both branches.
        If Apollo.ApolloAPI.sx_Seek(NumeroContab + Mid(Trim(SottoContoOra) + Space(20), 1, 20)) <> 0 Then
            Apollo.ApolloAPI.sx_Close()
            MsgBox(StringTable.GetString2(483580), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            ValidateTaxCode = False
            Exit Function
        Else
            Apollo.ApolloAPI.sx_Close()
        End If

        ValidateTaxCode = True

    End Function


    Private Sub ValidateYear(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtAnnoFatRif.Validating
        Dim Cancel As Boolean = eventArgs.Cancel
        ' Characters 7–10 of txtDataIVA are read as the year, as in a dd/mm/yyyy date. Years below
        ' 2002, above that year, or non-numeric (Val gives 0) are replaced by the IVA date's year.
        ' Focus is never held.
        If Val(txtAnnoFatRif.Text) < 2002 Or Val(txtAnnoFatRif.Text) > Val(Mid(txtDataIVA.Text, 7, 4)) Then
            MsgBox(StringTable.GetString2(487662), MsgBoxStyle.Information, StringTable.GetString2(53912))
            txtAnnoFatRif.Text = Mid(txtDataIVA.Text, 7, 4)
        End If
        eventArgs.Cancel = Cancel
    End Sub

    Private Sub OnKeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        UpdateStatusBar()
    End Sub

    ''' <summary>
    ''' All three paths set IsClosing before Close so ConfirmClose skips its prompt. A form that is
    ''' already locked simply closes.
    ''' </summary>
    Private Sub OnExitClicked(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        If _isLocked Then
            IsClosing = True
            Me.Close()
            Exit Sub
        End If

        'autocancella nella prima nota
        'se non e' mai stato toccato ed esce senza dare il totale fattura , avvalora la variabile per la cancellazione automatica
        If mskConto.Text.Trim() = "" And Val(NormalizeDecimalText(mskTotFattura.Text)) = 0 Then
            ExitCode = 27
            IsClosing = True
            Me.Close()
            Exit Sub
        End If
        ' Locking here also makes ConfirmClose skip its prompt if the close is retried.
        _isLocked = True
        ExitCode = 27
        IsClosing = True
        Me.Close()
    End Sub


    Private Sub OnSaveClicked(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Dim bOK As Boolean = False
        ' Nothing happens unless UpdateStatusFlag sets bOK to True.
        UpdateStatusFlag(bOK)
        If bOK Then
            ' In this operation mode the form is cleared and stays open for the next invoice, with
            ' focus returned to the registration date.
            If OperationMode = StringTable.GetString2(135300) Then
                ClearForm()
                '---torna al campo Data
                RefreshProgress()

                mskDataReg.Focus()
                Exit Sub
            End If

            If HideOnClose Then
                Me.Visible = False
                IsClosing = True
                Me.Close()
                Exit Sub

            Else
                MsgBox(StringTable.GetString2(319840), MsgBoxStyle.Information, StringTable.GetString2(1720))
                If AbortOnFailure Then Exit Sub
            End If

        End If

    End Sub

End Class
End Namespace
