' Handles user actions on an invoice entry form: picking an account for a grid row through a
' lookup dialog, splitting a row's amount by a percentage and computing its VAT, checking whether
' a document number is already recorded, and the OK, Cancel and close steps. Values pass between
' this form and its dialogs through shared AppState fields, so those fields are set before a
' dialog opens and read back after it closes. Closing always goes through ConfirmClose, which asks
' the user only when neither the button handlers nor read-only mode have already set IsConfirmed
' or IsReadOnly. In grid FlexFA, column 0 holds a code, 1 a description, 2 an amount, 3 a rate
' code and 5 a summary text.
Imports System.Math
Imports Data
Imports AmountTools
Imports Formatting
Imports AccountLookup
Imports ModeRouting
Imports Resources2
Imports SessionState
Imports TaxRateForms

Namespace InvoiceEntry7
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Opens the account lookup seeded with the row's current code, then writes the chosen code,
    ''' description and rate back into the row, but only when the returned code starts with one of
    ''' two accepted characters.
    ''' </summary>
    Private Sub EditGridRow(ByRef row As Short)
        Dim rowCode As String
        Dim accountCode As String

        rowCode = FlexFA.TextMatrix(row, 0)
        If Trim(rowCode) = "" Then
            rowCode = FlexFA.TextMatrix(row, 0)
        End If

        rowCode = Replace(rowCode, StringTable.GetString2(1308), StringTable.GetString2(480))

        Dim lookupForm As New AccountLookupForm

        ' The lookup reads its starting code, description and eight options from AppState, so they
        ' must be assigned before LookupItemCode or ShowDialog runs; the description set here also
        ' serves as a marker for whether anything was resolved.
        AppState.CurrentCode = rowCode
        AppState.CurrentDescription = StringTable.GetString2(30560)
        AppState.LookupReadOnly = False
        AppState.LookupOption1 = StringTable.GetString2(46092)
        AppState.LookupOption2 = StringTable.GetString2(16796)
        AppState.LookupOption3 = StringTable.GetString2(44972)
        AppState.LookupOption4 = StringTable.GetString2(45954)
        AppState.LookupOption5 = StringTable.GetString2(46104)
        AppState.LookupOption6 = StringTable.GetString2(46098)
        AppState.LookupOption7 = StringTable.GetString2(45960)
        AppState.LookupOption8 = StringTable.GetString2(16802)

        If ModeFlag = StringTable.GetString2(64) Then AppState.LookupOption3 = StringTable.GetString2(44972)

        lookupForm.ActionCode = ""
        ' A direct lookup is tried first, and the dialog opens only when that returns empty and
        ' the description still holds the marker value, so a successful direct lookup skips the
        ' dialog.
        If lookupForm.LookupItemCode(StringTable.GetString2(1580)) = "" Then
            If AppState.CurrentDescription = StringTable.GetString2(30560) Then
                lookupForm.ShowDialog(Me)
            End If
        End If
        lookupForm.Close()
        lookupForm.Dispose()

        ' The result comes back through AppState.CurrentCode whether the direct lookup or the
        ' dialog set it; if neither changed it, the original row code is what gets tested.
        accountCode = AppState.CurrentCode

        ' A code with an unexpected first character triggers a message and is not written into
        ' the grid.
        If Mid(accountCode, 1, 1) <> StringTable.GetString2(16796) _
           And Mid(accountCode, 1, 1) <> StringTable.GetString2(46092) Then
            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(486496), MsgBoxStyle.Information, StringTable.GetString2(1720))
            Exit Sub
        End If

        Dim headerCell As String = FlexFA.TextMatrix(0, 0)
        FlexFA.TextMatrix(row, 0) = AppState.CurrentCode
        FlexFA.TextMatrix(row, 1) = AppState.CurrentDescription
        ' The rate from the lookup is kept per row in ItemCodes, where RecalculateVatRow uses it
        ' to prefill the rate dialog.
        ItemCodes(row) = AppState.CurrentRate
    End Sub

    Private Sub OnHelpClicked(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdHelp.Click

        Dim newFrmHelp As New QuickMastro.frm_HELP
        newFrmHelp.SetInfo(StringTable.GetString2(507494))
        newFrmHelp.ShowDialog()
        newFrmHelp.Close()

    End Sub


    ''' <summary>
    ''' Asks only when the form is editable, the user started the close and nothing confirmed it
    ''' yet; Yes stores key code 27 in AppState and lets the close continue, No cancels it.
    ''' </summary>
    Private Sub ConfirmClose(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim Cancel As Boolean = eventArgs.Cancel
        Dim UnloadMode As System.Windows.Forms.CloseReason = eventArgs.CloseReason

        If IsReadOnly = False And UnloadMode = System.Windows.Forms.CloseReason.UserClosing Then
            If Not IsConfirmed Then
                If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(319120), MsgBoxStyle.Question Or MsgBoxStyle.YesNo, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                    AppState.LastKeyCode = 27
                Else
                    eventArgs.Cancel = True
                    Exit Sub
                End If
            End If

        End If

        ' Writes back the original Cancel value, so every path except the No answer leaves the
        ' close request as it arrived.
        eventArgs.Cancel = Cancel
    End Sub

    ''' <summary>
    ''' Skipped while _isLoading is set, so filling the form does not start a lookup; otherwise the
    ''' client code is resolved and its code and description are copied into the first row of
    ''' FlexGC. Validation is never cancelled here.
    ''' </summary>
    Private Sub SaveClientFields(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtCodCliente.Validating


        Dim cancel As Boolean = eventArgs.Cancel
        If Not _isLoading Then

            LookupClientCode()

            FlexGC.TextMatrix(0, 0) = txtCodCliente.Text
            FlexGC.TextMatrix(0, 1) = txtDeskCliente.Text

        End If

        eventArgs.Cancel = cancel
    End Sub


    ''' <summary>
    ''' Asks for a percentage, scales the row amount by it, may move the remainder to the next row,
    ''' then computes VAT on the scaled amount, writes it into the amount cell of vatRowIndex and
    ''' adds a summary in column 5.
    ''' </summary>
    Private Sub RecalculateVatRow(ByVal rowIndex As Short, ByVal vatRowIndex As Short)
        Dim taxableTotal, splitRate As Decimal
        Dim vatAmount, rawVat As Decimal
        Dim ratePercent As Decimal
        Dim vatRate As Decimal
        Dim rowType As String
        'taxableTotal: totale imponibile della riga

        Dim amount As Decimal
        Dim rowSplit As Boolean
        Dim nextRowRate As Decimal
        Dim remainingPercent As Decimal
        Dim rowRate As Decimal

        rowType = UCase(Mid(Trim(FlexFA.TextMatrix(rowIndex, 3) & Space(1)), 1, 1))

        LastKeyCode = 0

        Dim rateDialog As New TaxRateDialog

        ' Positioning reads Me.Parent, and any exception from it is ignored, so a failure here
        ' never stops the dialog from opening.
        Try
            rateDialog.StartPosition = System.Windows.Forms.FormStartPosition.Manual
            rateDialog.VerticalOffset = Me.Parent.Top + FlexFA.Top + (FlexFA.Height / 2)
            rateDialog.HorizontalOffset = 820
        Catch ex As Exception
        End Try

        rateDialog.ResultText = StringTable.GetString2(92164)
        rateDialog.txtaliquota.Text = StringTable.GetString2(92164)

        ' A rate stored for this row by EditGridRow replaces the default text when present.
        If ItemCodes(rowIndex) <> "" Then
            rateDialog.ResultText = ItemCodes(rowIndex)
            rateDialog.txtaliquota.Text = ItemCodes(rowIndex)
        End If

        rateDialog.ShowDialog()

        ' Val returns 0 for empty or non-numeric text, which turns the row amount into 0.00.
        ratePercent = Val(AmountFormatter.NormalizeDecimalText(rateDialog.ResultText))

        FlexFA.TextMatrix(rowIndex, 3) = FlexFA.TextMatrix(rowIndex, 3).ToUpper

        taxableTotal = Val(AmountFormatter.NormalizeDecimalText(FlexFA.TextMatrix(rowIndex, 2)))

        ' The unscaled amount stays in taxableTotal for the remainder; for example 200.00 at 60
        ' percent makes this row 120.00.
        amount = Round(Val(AmountFormatter.NormalizeDecimalText(FlexFA.TextMatrix(rowIndex, 2))) * ratePercent / 100, 2)
        FlexFA.TextMatrix(rowIndex, 2) = AmountFormatter.FormatDecimal(amount, 2)

        rowSplit = False

        ' No split when the edited row is the VAT row. Because And binds tighter than Or, the
        ' split runs when the next row's amount is zero, or when this row's two-digit rate equals
        ' the next row's column 3 value and is nonzero; the next row must exist.
        If rowIndex <> vatRowIndex Then
            rowRate = Val(Mid(FlexFA.TextMatrix(rowIndex, 3), 2, 2))

            nextRowRate = Val(AmountFormatter.NormalizeDecimalText(FlexFA.TextMatrix(rowIndex + 1, 3)))

            If Val(AmountFormatter.NormalizeDecimalText(FlexFA.TextMatrix(rowIndex + 1, 2))) = 0 _
                  Or rowRate = nextRowRate And rowRate <> 0 Then

                remainingPercent = 100 - ratePercent


                If remainingPercent <> 0 Then
                    FlexFA.TextMatrix(rowIndex + 1, 0) = FlexFA.TextMatrix(rowIndex, 0)
                    FlexFA.TextMatrix(rowIndex + 1, 1) = FlexFA.TextMatrix(rowIndex, 1)
                    ' Continuing the example, the remaining 40 percent of 200.00 gives 80.00 in
                    ' the next row, and the current cell moves to that row's rate column.
                    amount = Round(taxableTotal * remainingPercent / 100, 2)

                    splitRate = Val(Mid(FlexFA.TextMatrix(rowIndex, 3), 2, 2))
                    ' Only the numeric rate is copied, so the next row's column 3 has no leading
                    ' letter.
                    FlexFA.TextMatrix(rowIndex + 1, 3) = splitRate
                    FlexFA.TextMatrix(rowIndex + 1, 2) = AmountFormatter.FormatDecimal(amount, 2)
                    rowSplit = True

                    FlexFA.CurrentCell = FlexFA.Item(3, rowIndex + 1)
                End If
            End If
        End If


        vatAmount = 0
        rawVat = 0

        ' VAT is computed only when column 3 starts with one particular letter; otherwise 0.00
        ' goes to the VAT row. With rate digits 22 and an amount of 120.00, the raw value is
        ' 26.400 before AppHelpers.RoundAmount.
        If UCase(Mid(FlexFA.TextMatrix(rowIndex, 3), 1, 1)) = StringTable.GetString2(342) Then
            vatRate = Val(Mid(FlexFA.TextMatrix(rowIndex, 3), 2, 2))

            amount = Val(AmountFormatter.NormalizeDecimalText(FlexFA.TextMatrix(rowIndex, 2)))
            rawVat = CDbl(Round(vatRate / 100 * amount, 3))
            vatAmount = AppHelpers.RoundAmount(rawVat)
        End If

        FlexFA.TextMatrix(vatRowIndex, 2) = AmountFormatter.FormatDecimal(vatAmount, 2)

        FlexFA.TextMatrix(rowIndex, 5) = StringTable.GetString2(483160) & ratePercent & StringTable.GetString2(483172) & AmountFormatter.FormatDecimal(vatAmount, 2)

    End Sub

    ''' <summary>
    ''' Chooses a sub-account from how the document code ends, checks it through ModeRouter, then
    ''' seeks the account code plus the document number in an indexed table, returning True only
    ''' when the seek returns 0.
    ''' </summary>
    Private Function TryLookupCode(ByRef accountCode As String, ByRef documentCode As String, ByRef documentNumber As String) As Boolean
        Dim found As Boolean
        Dim errorCode As Integer

        Dim subAccount As String
        Dim suffix As String

        suffix = ""
        ' The three checks run in order and each match overwrites the last, so the last tested
        ' ending wins; with no match the suffix stays empty.
        If documentCode.Trim.EndsWith(StringTable.GetString2(16802)) Then
            suffix = StringTable.GetString2(16802)
        End If

        If documentCode.Trim.EndsWith(StringTable.GetString2(46092)) Then
            suffix = StringTable.GetString2(46092)
        End If
        If documentCode.Trim.EndsWith(StringTable.GetString2(44972)) Then
            suffix = StringTable.GetString2(44972)
        End If

        ' Sotto conto
        subAccount = Trim(StringTable.GetString2(59224) & suffix)

        ' Controllo sotto conto
        Dim checkResult As Integer
        checkResult = 0
        ' ParseModeCode fills checkResult by reference; zero shows a message and returns False
        ' without opening the table.
        ModeRouter.ParseModeCode(subAccount, checkResult)
        If checkResult <> 0 Then
            ModeRouter.ApplyMode(checkResult, errorCode, "")
        Else
            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(483514) & subAccount, MsgBoxStyle.Critical, StringTable.GetString2(1720))

            GoTo Uscita
        End If

        Apollo.ApolloAPI.sx_Select(BatchRunner.Setting144)

        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(265860)))

        ' The key is accountCode followed by the trimmed document number padded with spaces to 20
        ' characters, so "57" becomes 57 plus 18 spaces; the table is closed on both branches.
        If Apollo.ApolloAPI.sx_Seek(accountCode & Mid(Trim(documentNumber) & Space(20), 1, 20)) <> 0 Then
            Apollo.ApolloAPI.sx_Close()
            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(483580), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            found = False
        Else
            Apollo.ApolloAPI.sx_Close()
            found = True
        End If

Uscita:
        Return found
    End Function

    ''' <summary>
    ''' IsConfirmed is set before every Close so ConfirmClose does not ask again; for an editable
    ''' form both branches also set key code 27, and the non-empty branch additionally switches the
    ''' form to read-only.
    ''' </summary>
    Private Sub OnConfirmClick2(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
        If IsReadOnly Then
            'Nel caso di registrazione automatica non devo visualizzare il messaggio
            ' che avvisa che l'utente sta uscendo
            IsConfirmed = True
            Me.Close()
        Else
            If mskConto.Text.Trim = "" And Val(AmountFormatter.NormalizeDecimalText(mskTotFattura.Text)) = 0 Then
                LastKeyCode = 27
                IsConfirmed = True
                Me.Close()
            Else
                IsReadOnly = True
                LastKeyCode = 27
                IsConfirmed = True
                Me.Close()
            End If
        End If
    End Sub

    ''' <summary>
    ''' RefreshDisplayState sets isValid by reference, and nothing happens while it stays False.
    ''' </summary>
    Private Sub OnNextClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
        Dim isValid As Boolean

        isValid = False
        RefreshDisplayState(isValid)

        If isValid Then
            If OperationMode = StringTable.GetString2(135300) Then

                ResetForm2()
                ResetFormData()

                ProgressLabel0.Text = CurrentNumber

                ' The two following numbers are shown using AppState.NumberFormat; a current
                ' number of 41 shows 42 and 43.
                ProgressLabel12.Text = (Val(CurrentNumber) + 1).ToString(AppState.NumberFormat)
                ProgressLabel22.Text = (Val(CurrentNumber) + 2).ToString(AppState.NumberFormat)

                lblProtIVA_0.Text = ClientName
                lblProtIVA_1.Text = ClientAddress

                ResetForm()

                mskDataReg.Focus()

            Else

                ' Outside that mode the form closes only when HasPendingChanges is set; otherwise
                ' a message is shown and the form stays open.
                If HasPendingChanges Then
                    Me.Visible = False
                    IsConfirmed = True
                    Me.Close()
                Else
                    QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(319840), MsgBoxStyle.Information, StringTable.GetString2(1720))

                    If CanCancel Then Exit Sub
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Accepts years from 2002 up to the year in characters 7 to 10 of txtDataIVA; otherwise a
    ''' message is shown and that year replaces the entry, so 2025 against 15/03/2024 becomes 2024.
    ''' Validation is never cancelled.
    ''' </summary>
    Private Sub ValidateInvoiceYear(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtAnnoFatRif.Validating
        Dim cancel As Boolean = eventArgs.Cancel

        If Val(txtAnnoFatRif.Text) < 2002 Or Val(txtAnnoFatRif.Text) > Val(Mid(txtDataIVA.Text, 7, 4)) Then
            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(487662), MsgBoxStyle.Information, StringTable.GetString2(53912))
            txtAnnoFatRif.Text = Mid(txtDataIVA.Text, 7, 4)
        End If
        eventArgs.Cancel = cancel
    End Sub


    Private Sub HandleKeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown


        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000

        ' Every key press that reaches this handler refreshes the status bar.
        Call UpdateStatusBar()
    End Sub


End Class
End Namespace
