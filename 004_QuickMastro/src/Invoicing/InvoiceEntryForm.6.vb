' Handles the keyboard, close-confirmation and field validation for an invoice due-date entry
' form, and writes its due-date grid rows to a cursor opened by BatchRunner. F3 picks an existing
' document from VatRegisterForm and copies its date, reference and number into the form. F10 or
' cmdOK runs PostDeadlines, which checks that the grid rows add up to TotalAmount, appends one
' record per non-zero row and may then open OperationEntryForm. IsClosing is set before each
' programmatic Close so that HandleFormClosing does not ask the user to confirm.
Imports QuickMastro
Imports Apollo.ApolloAPI
Imports Resources2
Imports Formatting
Imports ApolloFormatting
Imports SessionState
Imports Dialogs
Imports Billing2
Imports CashDeskEntry
Imports AmountTools
Imports Data

Namespace Invoicing
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    Private Sub HandleFormKeyDown(sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Short = CShort(e.KeyCode)
        Dim Shift As Short = CShort((e.KeyData \ &H10000))

        ' Escape closes without the confirmation prompt, because IsClosing is set before Close
        ' raises FormClosing.
        If KeyCode = System.Windows.Forms.Keys.Escape Then
            IsClosing = True
            ExitKeyCode = CShort(System.Windows.Forms.Keys.Escape)
            Close()
            KeyCode = 0
            Exit Sub
        End If

        If KeyCode = Keys.F3 Then

            ' F3 opens the register picker only when ForceTotalCalculation is set. The
            ' CompanyTypeCode prefix preselects one of the two options and disables the other.
            If ForceTotalCalculation Then
                Dim ofrmCO As VatRegisterForm = New VatRegisterForm
                If Me.CompanyTypeCode.StartsWith(StringTable.GetString2(132828)) Then
                    ofrmCO.OptCliente.Checked = True
                    ofrmCO.OptFornitori.Enabled = False
                End If
                If Me.CompanyTypeCode.StartsWith(StringTable.GetString2(59224)) Then
                    ofrmCO.OptFornitori.Checked = True
                    ofrmCO.OptCliente.Enabled = False
                End If
                ofrmCO.ShowDialog()
                ' A blank document number means nothing was chosen, so the form is left unchanged.
                ' Otherwise the chosen date also becomes the first due date in grid row 0.
                If ofrmCO.SelectedDocumentNumber.Trim <> "" Then
                    txtDatReg.Text = ofrmCO.SelectedDate
                    FlexScadenze.TextMatrix(0, 0) = ofrmCO.SelectedDate
                    lblAnnoFattura.Text = ofrmCO.SelectedReference
                    txtNumOp.Text = ofrmCO.SelectedDocumentNumber
                    txtNumOp.Focus()
                End If
                ofrmCO.Dispose()

                KeyCode = 0
                Exit Sub
            End If

            KeyCode = 0
        End If

        ' Without accounting, F10 behaves like pressing OK, and the key is suppressed so the
        ' focused control does not also receive it. With accounting, it goes to PostDueDates with
        ' cmdContabilizza as the sender.
        If KeyCode = Keys.F10 Then ' 05/03/2014-CZ9b
            If Me.AccountingEnabled = False Then

                e.Handled = True
                e.SuppressKeyPress = True

                cmdOK.PerformClick()

            Else

                PostDueDates(cmdContabilizza, New System.EventArgs)
                KeyCode = 0
            End If


        End If


    End Sub

    Private Sub HandleFormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim UnloadMode As System.Windows.Forms.CloseReason = e.CloseReason
        ' ExitKeyCode is reset to Escape on every close, whatever the reason.
        ExitKeyCode = CShort(System.Windows.Forms.Keys.Escape)
        ' Only a user-initiated close that did not come from this form's own code asks for
        ' confirmation. Answering No cancels the close.
        If UnloadMode = System.Windows.Forms.CloseReason.UserClosing And Not IsClosing Then
            Dim sMessage As String = StringTable.GetString2(417342)
            If MsgBox(sMessage, MsgBoxStyle.YesNo Or MsgBoxStyle.Question, StringTable.GetString2(1720)) = MsgBoxResult.No Then
                e.Cancel = True
            Else
                IsClosing = True
                Close()
            End If
        End If

    End Sub

    Private Sub PostDeadlines(sender As Object, e As System.EventArgs) Handles cmdOK.Click

        Dim sRecNo As Decimal

        Dim scampoFatturaNC, sNumOp, sDatRif, sRfMan, sScadenza As String

        Dim r, c As Integer
        Dim imp, ImpTot As Decimal

        ' Every due date in column 0 that does not parse is normalized. If it cannot be
        ' normalized, the cell is replaced with the registration date and posting stops, so the
        ' user must confirm again.
        For r = 0 To FlexScadenze.RowCount - 1
            Dim tmp As String = CType(FlexScadenze.TextMatrix(r, 0), String)
            If Not IsDate(tmp) Then
                tmp = AppHelpers.NormalizeDateString(tmp, True)
                If tmp = "" Then
                    FlexScadenze.EndEdit()
                    Me.FlexScadenze.TextMatrix(r, 0) = CType(Me.txtDatReg.Text.Trim, String)
                    FlexScadenze.Refresh()
                    Exit Sub
                Else
                    FlexScadenze.EndEdit()
                    Me.FlexScadenze.TextMatrix(r, 0) = tmp
                End If
            End If
        Next
        ImpTot = 0

        ' Amounts in column 1 are rounded to 2 decimals before summing, and ImpTot becomes the
        ' amount still missing. For example, a total of 100.00 with rows of 60.00 and 39.50 leaves
        ' 0.50, which is reported and blocks posting.
        For c = 0 To FlexScadenze.RowCount - 1
            Dim tmp As String = CType(FlexScadenze.TextMatrix(c, 1), String)
            ImpTot = ImpTot + Math.Round(Val(AmountFormatter.NormalizeDecimalText(tmp)), 2)
        Next
        ImpTot = Math.Round(Me.TotalAmount - ImpTot, 2)

        ' A zero TotalAmount is also refused, even though the difference is then zero.
        If ImpTot <> 0 Or Me.TotalAmount = 0 Then
            'scrivo se manca qualcosa per chiudere la fattura
            MsgBox(StringTable.GetString2(682104) & ImpTot & StringTable.GetString2(204534), MsgBoxStyle.Information, StringTable.GetString2(1720))

        Else

            If Trim(Me.txtCodCassa.Text) = "" Then
                MsgBox(StringTable.GetString2(704046), MsgBoxStyle.Information, StringTable.GetString2(1720))
                Exit Sub
            End If
            If Trim(Me.txtCodCliForni.Text) = "" Then
                MsgBox(StringTable.GetString2(704146), MsgBoxStyle.Information, StringTable.GetString2(1720))
                Exit Sub
            End If

            ' 02/04/2013 MODIFICHE al TITOLO della ProceduraFattura
            BatchRunner.OpenReportOutputTextTable("", True)
            ' The document title starts with one of two texts chosen by chkFatNC. The
            ' client/supplier lookup below then prefixes it.
            If Me.chkFatNC.Checked = True Then
                scampoFatturaNC = StringTable.GetString2(110500)
            Else
                scampoFatturaNC = StringTable.GetString2(54278)
            End If
            ' The prefix depends on the CompanyTypeCode padded to two characters, or, when that
            ' code is blank, on a field of the found record. An unknown client/supplier code gets
            ' the second prefix.
            If sx_Seek(Me.txtCodCliForni.Text) Then
                If Mid(Trim(CompanyTypeCode) + Space(2), 1, 2) = StringTable.GetString2(132828) Or (UCase(sx_GetString(StringTable.GetString2(127542)).Trim) = StringTable.GetString2(58) And Trim(CompanyTypeCode) = "") Then
                    scampoFatturaNC = StringTable.GetString2(58) + scampoFatturaNC
                Else
                    scampoFatturaNC = StringTable.GetString2(330) + scampoFatturaNC
                End If
            Else
                scampoFatturaNC = StringTable.GetString2(330) + scampoFatturaNC
            End If
            sx_Close()
            ' When the first character of the company type matches this code, the whole title is
            ' replaced and any credit-note marker is dropped.
            If Mid(Trim(CompanyTypeCode) + Space(2), 1, 1) = StringTable.GetString2(88) Then
                scampoFatturaNC = StringTable.GetString2(88)
            End If
            ' FINE MODIFICHE al TITOLO della ProceduraFattura

            DescriptionPrefix = StringTable.GetString2(16796)

            ' Pairs of company type codes map to the same description prefix. Codes not listed
            ' keep the default set just above.
            Select Case Trim(CompanyTypeCode)
                Case StringTable.GetString2(132828)
                    DescriptionPrefix = StringTable.GetString2(16796)
                Case StringTable.GetString2(59224)
                    DescriptionPrefix = StringTable.GetString2(16796)
                Case StringTable.GetString2(132836)
                    DescriptionPrefix = StringTable.GetString2(16802)
                Case StringTable.GetString2(59232)
                    DescriptionPrefix = StringTable.GetString2(16802)

                Case StringTable.GetString2(132846)
                    DescriptionPrefix = StringTable.GetString2(46092)
                Case StringTable.GetString2(59242)
                    DescriptionPrefix = StringTable.GetString2(46092)

                Case StringTable.GetString2(132856)
                    DescriptionPrefix = StringTable.GetString2(44972)
                Case StringTable.GetString2(59252)
                    DescriptionPrefix = StringTable.GetString2(44972)
            End Select

            ' Rows are written only when BatchRunner opens its pass. Otherwise sRecNo stays 0.
            If BatchRunner.RunQuaternaryOrderPass(StringTable.GetString2(70), True) Then
                For c = 0 To FlexScadenze.RowCount - 1
                    Dim tmp As String = CType(FlexScadenze.TextMatrix(c, 1), String)
                    ' Rows whose amount evaluates to 0 write no record.
                    If Val(AmountFormatter.NormalizeDecimalText(tmp)) = 0 Then GoTo SkipRow

                    Apollo.ApolloAPI.sx_Select(BatchRunner.QuaternaryPageCursor)
                    sx_AppendBlank()

                    ' The credit-note test reads characters 2 and 3 of the built title, not
                    ' chkFatNC directly, so it also depends on the prefix and override chosen
                    ' above. Credit-note amounts are stored negated with two decimals.
                    If Mid(scampoFatturaNC, 2, 2) = StringTable.GetString2(110500) Then ' NC
                        imp = CDec(Math.Round(Val(AmountFormatter.NormalizeDecimalText(tmp)) * -1, 2))
                        tmp = AmountFormatter.FormatDecimalPlaces(imp, 2)
                    Else
                        tmp = AmountFormatter.NormalizeDecimalText(tmp)
                    End If

                    sScadenza = FlexScadenze.TextMatrix(c, 0)
                    sRfMan = Me.FlexScadenze.TextMatrix(c, 2)
                    sDatRif = FlexScadenze.TextMatrix(c, 3)

                    sx_Replace(StringTable.GetString2(135310), 1024, ByteConverter.ToDefaultBytes(sScadenza))
                    sx_Replace(StringTable.GetString2(135322), 1024, ByteConverter.ToDefaultBytes(tmp))
                    sx_Replace(StringTable.GetString2(135334), 1024, ByteConverter.ToDefaultBytes(sRfMan))
                    sx_Replace(StringTable.GetString2(135346), 1024, ByteConverter.ToDefaultBytes(sDatRif))
                    sx_Replace(StringTable.GetString2(135358), 1024, ByteConverter.ToDefaultBytes(Me.txtDescrizione.Text))
                    sx_Replace(StringTable.GetString2(135376), 1024, ByteConverter.ToDefaultBytes(Me.txtCodCliForni.Text))
                    sx_Replace(StringTable.GetString2(135394), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText((Me.txtNumOp.Text))))
                    sx_Replace(StringTable.GetString2(135410), 1024, ByteConverter.ToDefaultBytes(Me.txtNumFatt.Text))
                    sx_Replace(StringTable.GetString2(135428), 1024, ByteConverter.ToDefaultBytes(Me.txtCodCassa.Text))
                    sx_Replace(StringTable.GetString2(135450), 1024, ByteConverter.ToDefaultBytes(Me.txtDatReg.Text))
                    sx_Replace(StringTable.GetString2(135468), 1024, ByteConverter.ToDefaultBytes(scampoFatturaNC))
                    ' The row index is appended to DescriptionPrefix, so each written record of
                    ' one posting gets its own operation code.
                    sNumOp = DescriptionPrefix & c.ToString(StringTable.GetString2(498))

                    sx_Replace(StringTable.GetString2(135486), 1024, ByteConverter.ToDefaultBytes(sNumOp))
                    ' A lblAnnoFattura whose numeric value is nonzero counts as True. A blank or
                    ' non-numeric label falls back to AppState.ClientNote.
                    If Val(Me.lblAnnoFattura.Text) Then
                        sx_Replace(StringTable.GetString2(135506), 1024, ByteConverter.ToDefaultBytes(Me.lblAnnoFattura.Text))
                    Else ' 23/04/2013
                        sx_Replace(StringTable.GetString2(135506), 1024, ByteConverter.ToDefaultBytes(AppState.ClientNote))
                    End If
                    sx_Replace(StringTable.GetString2(135524), 1024, ByteConverter.ToDefaultBytes(Space(5)))

SkipRow:
                Next

                ' The record number is taken after the last append and is passed to
                ' OperationEntryForm as its starting row.
                sRecNo = sx_RecNo()
                sx_Close()
            End If


            ' The form is hidden while OperationEntryForm is shown, then closed without the
            ' confirmation prompt.
            Me.Hide()
            If AccountingEnabled = True Then
                Dim frmOp As OperationEntryForm =
                    New OperationEntryForm
                frmOp._rowNumber = sRecNo
                frmOp.ShowDialog()
                frmOp.Dispose()
            End If

            IsClosing = True
            Close()
            Exit Sub



        End If

    End Sub

    Private Sub ValidateCustomerCode(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCodCliForni.Validating
        Dim Cancel As Boolean = e.Cancel
        ' The lookup kind passed to SearchCassaImpose depends on the first character of
        ' CompanyTypeCode. e.Cancel is written back unchanged, so this lookup never blocks leaving
        ' the field.
        If Mid(CompanyTypeCode, 1, 1) = StringTable.GetString2(88) Then       '05/03/2014-CZ9
            SearchCassaImpose(Me.txtCodCliForni.Text, StringTable.GetString2(704850)) 'cliente/fornitore
        Else
            SearchCassaImpose(Me.txtCodCliForni.Text, StringTable.GetString2(122776)) 'cliente/fornitore
        End If
        e.Cancel = Cancel
    End Sub

    Private Sub ValidateCashAccountCode(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtCodCassa.Validating
        Dim Cancel As Boolean = e.Cancel
        ' Ticking chkQualsiasiConto selects the same lookup kind as that company type.
        If Mid(CompanyTypeCode, 1, 1) = StringTable.GetString2(88) Or chkQualsiasiConto.Checked = True Then
            SearchCassaImpose(Me.txtCodCassa.Text, StringTable.GetString2(704872)) 'cassa
        Else
            SearchCassaImpose(Me.txtCodCassa.Text, StringTable.GetString2(557030)) 'cassa
        End If
        e.Cancel = Cancel
    End Sub

    Private Sub ValidateDocumentDate(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDatReg.Validating
        Dim Cancel As Boolean = e.Cancel
        On Error GoTo ErrorInDatVal
        Dim TestData As String
        TestData = txtDatReg.Text
        ' An unparseable date is reported and reset to the current date text. TestData still holds
        ' the typed text, which the year check below uses.
        If Not IsDate(TestData) Then
            MsgBox(StringTable.GetString2(704894), MsgBoxStyle.Information, StringTable.GetString2(1720))
            Cancel = True
            txtDatReg.Text = AppState.CurrentDateTimeText
        End If

        ' Characters 7 to 10 are compared as a number against the same positions in the current
        ' date text, so an earlier year shows an alert and keeps focus. Val returns 0 for
        ' non-numeric text, so an invalid date also triggers this alert.
        If Val(Mid(TestData, 7, 4)) < Val(Mid(AppState.CurrentDateTimeText, 7, 4)) Then
            Dim frmAlert As MessageDialog = New MessageDialog
            frmAlert.lblTesto.Text = StringTable.GetString2(590772)
            frmAlert.ShowDialog()
            frmAlert.Dispose()
            Cancel = True
        End If

        GoTo EndCheckDateRout

' Any runtime error during the checks shows a generic message and cancels leaving the field.
ErrorInDatVal:

        MsgBox(StringTable.GetString2(28576), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
        Cancel = True
EndCheckDateRout:
        e.Cancel = Cancel
    End Sub

End Class
End Namespace
