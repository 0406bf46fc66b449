' Handles the invoice form's keyboard commands and keeps the document date, due dates and payment
' installments consistent. The form-level KeyDown handler routes each key: Escape closes the form,
' F10 goes to save, F2 imports, F9 and F4 start other actions, and the remaining keys edit rows in
' the flexFatture grid before calling RecalculateTotals. The Validating handlers on the document
' date and the four due-date boxes replace bad input with a usable date and then refresh due days
' through UpdateDueDays. RecalculateInstallments splits the net amount into four percentage-based
' installments and adds any small rounding leftover to the largest one. _isHighlightMode selects
' what F9 does, and _suppressValidation turns the document-date checks on or off.
Imports UC_FLEXGRID
Imports System.Web.Services.Description
Imports DocumentoCommerciale
Imports System.ComponentModel
Imports QuickMastro

Namespace Invoicing4
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When True, F9 calls OnOkClick instead of raising the customer-change action.
    ''' </summary>
    Private _isHighlightMode As Boolean


    ''' <summary>
    ''' Routes each key to one action, and sets e.Handled on the keys it acts on so the focused
    ''' control does not handle them again. Grid commands run only while the grid, or a control with
    ''' no name, is active.
    ''' </summary>
    Private Sub HandleKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown


        ' Enter in an empty customer box fills in the no-customer placeholder and stops there, so
        ' no other branch sees that Enter.
        If e.KeyCode = Keys.Enter And Me.ActiveControl.Name = "txtCliente" Then
            If Trim(txtCliente.Text) = "" Then
                txtCliente.Text = "Senza Cliente"
                Exit Sub
            End If
        End If

        ' Keys.None carries no command.
        If e.KeyCode = Keys.None Then Exit Sub

        If e.KeyCode = Keys.Escape Then
            ' A view-only form closes at once with ExitCode 27 and IsCancelled set, without asking
            ' first.
            If IsViewOnly Then
                ExitCode = 27
                IsCancelled = True
                Me.Close()
                Exit Sub
            End If

            ' Otherwise the user must confirm closing without saving. Cancel leaves the form open,
            ' and Escape then matches no later command.
            Dim dd As MsgBoxResult = MsgBoxOverrides.MsgBox("Vuoi chiudere senza salvare ?", MsgBoxStyle.Information + MsgBoxStyle.OkCancel, "QuickMastro")
            If dd = MsgBoxResult.Ok Then
                ' UpdateInvoiceRecords runs before the form is marked cancelled and closed.
                UpdateInvoiceRecords()
                ExitCode = 27
                IsCancelled = True
                Me.Close()
                Me.Close()
                Exit Sub
            End If
        End If


        If e.KeyCode = Keys.F10 Then 'Salva

            ' F10 pressed inside the grid recalculates first, but only when the current row has
            ' content in column 0, 1, 3 or 5, so a blank row does not trigger the totals.
            If Me.ActiveControl.Name = "flexFatture" Then
                With flexFatture
                    Dim NumRow As Integer = flexFatture.CurrentCell.RowIndex
                    Dim NumColu As Integer = flexFatture.CurrentCell.ColumnIndex
                    If Trim(.TextMatrix(NumRow, 0)) <> "" Or _
                       Trim(.TextMatrix(NumRow, 1)) <> "" Or _
                       Trim(.TextMatrix(NumRow, 3)) <> "" Or _
                       Trim(.TextMatrix(NumRow, 5)) <> "" Then
                        RecalculateTotals(False)
                    End If
                End With
            End If

            ' Clearing the flag turns the checks in ValidateInvoiceDate back on before the save
            ' path runs.
            _suppressValidation = False

            ' OnBeforeSave is called with cmdOK as sender, as if the OK button had been clicked.
            OnBeforeSave(cmdOK, New System.EventArgs)
            e.Handled = True

        ElseIf e.KeyCode = Keys.F2 Then

            ' F2 imports only when a customer has been entered; after importing, focus moves to
            ' the grid so the imported lines can be edited.
            If Trim(txtCliente.Text) = "" Then
                MsgBoxOverrides.MsgBox("Device il cliente !", MsgBoxStyle.Information, "QuickMastro")
                e.Handled = True
            Else
                ImportInvoices()
                flexFatture.Focus()
                e.Handled = True
            End If

        ElseIf e.KeyCode = Keys.F9 And _isHighlightMode Then

            e.Handled = True
            OnOkClick(Nothing, Nothing)

        ElseIf e.KeyCode = Keys.F9 Then

            ' Plain F9 raises OnCustomerChanged with cmdLastDoc as sender.
            OnCustomerChanged(cmdLastDoc, New System.EventArgs)
            e.Handled = True

        ElseIf e.KeyCode = Keys.F4 Then
            e.Handled = True

            ' F4 opens the account entry dialog modally, so this handler waits until the dialog
            ' closes.
            Dim accountForm As New Invoicing2.AccountEntryForm
            accountForm.ShowDialog()

        Else

            ' The control name is upper-cased so it can be compared against "FLEXFATTURE" whatever
            ' its case.
            Dim p1 As String = UCase(Trim(Me.ActiveControl.Name))

            Select Case True
                Case p1 = "FLEXFATTURE" Or p1 = ""
                    With flexFatture

                        Dim colIndex As Integer

                        Try

                            ' F7 is tested before any cell position is read and recalculates the
                            ' current row's amount.
                            If e.KeyCode = Keys.F7 Then
                                RecalculateRowAmount()
                                e.Handled = True
                                Exit Sub
                            End If

                            colIndex = .CurrentCell.ColumnIndex

                            Dim currentCol As Integer = .CurrentCell.ColumnIndex
                            Dim currentRow As Integer = .CurrentCell.RowIndex

                            ' Up on the first row cancels the keystroke and sets the next cursor
                            ' position to row 0, column 0. From column 0 it also leaves the grid
                            ' for the customer box on the first header tab.
                            If e.KeyCode = Keys.Up Then
                                If currentRow = 0 Then
                                    e.SuppressKeyPress = True
                                    flexFatture.NextCurrentRow = 0
                                    flexFatture.NextCurrentCol = 0

                                    If colIndex = 0 Then
                                        ssTAB_FT_HEADER.SelectTab(0)
                                        txtCliente.Focus()
                                    End If
                                    Exit Sub
                                End If
                            End If

                            p1 = Me.ActiveControl.Name

                            'F6
                            If e.KeyValue = 117 Then

                                ' F6 writes "1" into column 0 of the current row, then calls
                                ' LoadInvoiceLines from that row. The row number it returns
                                ' becomes the next current row.
                                flexFatture.TextMatrix(currentRow, 0) = "1"

                                Dim nextRow As Integer = LoadInvoiceLines(CShort(currentRow), True)

                                RecalculateTotals(False)

                                ' The cursor goes to column 0 of the row that LoadInvoiceLines
                                ' returned, whatever the mode value is.
                                flexFatture.NextCurrentRow = nextRow

                                If CDbl(SessionState.AppState.RecentFiles(ModeIndex)) = 4 Or CDbl(SessionState.AppState.RecentFiles(ModeIndex)) = 0 Then
                                    flexFatture.NextCurrentCol = 0
                                Else
                                    flexFatture.NextCurrentCol = 0
                                End If

                                Exit Sub
                            End If

                            'F12
                            If e.KeyValue = 123 Then

                                ' F12 opens the selection dialog. Each selected item becomes a
                                ' "PR" row with columns 2 to 4 set to "1".
                                Dim selectionForm As New GridForms.GridSelectionForm
                                selectionForm.ShowDialog()
                                If selectionForm.Accepted = True Then

                                    Dim items As List(Of String) = selectionForm.GetNonBlankItems()
                                    Dim sv As String, Row As Short

                                    Row = flexFatture.CurrentCell.RowIndex


                                    ' Row goes up by one after each insert, so the items fill
                                    ' consecutive rows from the cursor in the order they were
                                    ' selected. With the cursor on row 5 and items A and B, A goes
                                    ' into row 5 and B into row 6.
                                    For Each sv In items
                                        ' Items that are only whitespace trim to empty and are
                                        ' skipped.
                                        sv = Trim(sv)

                                        If sv <> "" Then
                                            With flexFatture
                                                .AddItem("", Row)
                                                .TextMatrix(Row, 0) = "PR"
                                                .TextMatrix(Row, 1) = sv
                                                .TextMatrix(Row, 2) = "1"
                                                .TextMatrix(Row, 3) = "1"
                                                .TextMatrix(Row, 4) = "1"
                                                Row += 1
                                            End With

                                            ' The grid is held to at most 1480 rows. It is trimmed
                                            ' after every insert that pushes it past 1480.
                                            If flexFatture.RowCount > 1480 Then
                                                Try
                                                    flexFatture.RowCount = 1480
                                                Catch ex As Exception
                                                    MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.OkOnly, "")
                                                End Try
                                            End If
                                        End If

                                    Next

                                End If
                                ' The dialog is closed whether or not the selection was accepted.
                                selectionForm.Close()

                            End If

                            'F1
                            If e.KeyValue = 112 Then
                                ' F1 opens the VAT picker only when column 11 is visible and the
                                ' cursor is in that column on a valid row.
                                If flexFatture.ColHidden(11) = False And currentRow >= 0 And currentCol = 11 Then

                                    Dim vatForm As New VatRates.VatRateForm
                                    ' _selectedCode is cleared before the dialog opens, so a value
                                    ' left from earlier is not read back.
                                    vatForm._selectedCode = ""
                                    vatForm.SetupGrid()
                                    vatForm.ShowDialog()

                                    ' The code, description and rate are read before Close. The
                                    ' code goes into column 11, the rate into column 12, and then
                                    ' the totals are recalculated.
                                    Dim vatCode As String = Trim(vatForm._selectedCode)
                                    Dim vatDescription As String = vatForm._selectedDescription
                                    Dim vatRate As String = vatForm._selectedRate

                                    vatForm.Close()

                                    With flexFatture
                                        .TextMatrix(currentRow, 11) = vatCode
                                        .TextMatrix(currentRow, 12) = vatRate
                                    End With

                                    RecalculateTotals(False)

                                    Exit Sub
                                End If
                            End If

                            'F3
                            If e.KeyValue = 114 Then
                                With flexFatture
                                    ' F3 changes the current row into a "V" row: columns 2 and 13
                                    ' become "N", column 3 becomes "1" and column 4 becomes "0".
                                    ' The default VAT code goes into column 6 only when
                                    ' txtCodIVAPredf is not blank. The cursor then moves to column
                                    ' 1.
                                    .TextMatrix(currentRow, 0) = "V"
                                    .TextMatrix(currentRow, 2) = "N"
                                    .TextMatrix(currentRow, 3) = "1"
                                    .TextMatrix(currentRow, 13) = "N"

                                    .TextMatrix(currentRow, 4) = "0"

                                    If Trim(txtCodIVAPredf.Text) <> "" Then
                                        .TextMatrix(currentRow, 6) = txtCodIVAPredf.Text
                                    End If

                                    flexFatture.CurrentCell = flexFatture(1, currentRow)

                                End With
                                Exit Sub
                            End If


                            'F8
                            If e.KeyValue = 119 Then
                                Dim Row As Int16
                                With flexFatture
                                    Row = currentRow

                                    ' F8 inserts one "PR" row at the cursor, with column 13 set to
                                    ' "1" and column 4 set to "0", and moves the cursor to column
                                    ' 1. The same 1480-row cap as F12 is applied afterwards.
                                    .AddItem("", Row)

                                    .TextMatrix(currentRow, 0) = "PR"
                                    .TextMatrix(currentRow, 2) = "1"
                                    .TextMatrix(currentRow, 3) = "1"
                                    .TextMatrix(currentRow, 13) = "1"
                                    .TextMatrix(currentRow, 4) = "0"
                                    flexFatture.CurrentCell = flexFatture(1, currentRow)
                                    If flexFatture.RowCount > 1480 Then
                                        Try
                                            flexFatture.RowCount = 1480
                                        Catch ex As Exception
                                            MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.OkOnly, "")
                                        End Try
                                    End If
                                End With
                                Exit Sub
                            End If

                            'F5
                            If e.KeyValue = 116 Then
                                With flexFatture
                                    ' F5 removes the current row and then calls AddItem with -1,
                                    ' so the grid keeps the same number of rows. The totals are
                                    ' then recalculated without the removed row.
                                    .RemoveItem(currentRow)
                                    .AddItem("1", -1)
                                    RecalculateTotals(False)
                                End With
                                Exit Sub
                            End If

                        Catch ex As Exception
                            ' Any error from a grid command is shown in a message box, and the
                            ' handler then exits.
                            MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.OkOnly, "")
                        End Try

                    End With
                    Exit Sub

            End Select


        End If

    End Sub

    ''' <summary>
    ''' Entering the grid refreshes the status bar.
    ''' </summary>
    Private Sub HandleCalcClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles flexFatture.Enter
        UpdateStatusBar()
    End Sub

    Private Sub ValidateInvoiceDate(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDataDoc.Validating
        ' These checks are skipped while _suppressValidation is True; F10 clears the flag before
        ' saving.
        If Not _suppressValidation Then
            ' An empty date defaults to the application's current date text.
            If Me.txtDataDoc.Text.Trim = "" Then
                Me.txtDataDoc.Text = SessionState.AppState.CurrentDateTimeText
            End If

            Dim docDateText As String = Me.txtDataDoc.Text
            ' The year is taken from characters 7 to 10, so both texts must use the dd/MM/yyyy
            ' layout.
            Dim docYear As Double = Val(Mid(docDateText, 7, 4))
            Dim currentYear As Double = Val(Mid(SessionState.AppState.CurrentDateTimeText, 7, 4))
            ' A later year, or text that is not a date, resets the field to the current date. An
            ' earlier year only shows a warning.
            If docYear > currentYear Or Not IsDate(Me.txtDataDoc.Text) Then
                MsgBoxOverrides.MsgBox("Data errata !", MsgBoxStyle.Information, "QuickMastro")
                Me.txtDataDoc.Text = SessionState.AppState.CurrentDateTimeText
            Else
                If docYear < currentYear Then
                    MsgBoxOverrides.MsgBox("Attenzione: la data documento precede quella corrente !", MsgBoxStyle.Information, "QuickMastro")
                End If
            End If
            docDateText = Me.txtDataDoc.Text
            ' The second check compares the date with the system clock in days. A date later in
            ' the current year passes the year test but still gets a warning here.
            Dim docDate As Date = CDate(docDateText)
            If DateDiff("d", Now, docDate) > 0 Then
                MsgBoxOverrides.MsgBox("Attenzione: la data del documento è posteriore a quella attuale di sistema " + Format(Now, "dd/MM/yyyy"), MsgBoxStyle.Exclamation, "QuickMastro")
            End If

            ' Any change to the document date refills the installments and recomputes the due days
            ' for all four installments.
            Me.FillInstallments()

            For s As Integer = 0 To 3
                Me.UpdateDueDays(s)
            Next
        End If
    End Sub

    Private Sub ValidateDueDate0(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtScade0.Validating
        ' A due date that is not valid falls back to the document date before the due days are
        ' recomputed. The three handlers below work the same way for installments 1 to 3.
        If Not IsDate(Me.txtScade0.Text) Then
            Me.txtScade0.Text = Me.txtDataDoc.Text
        End If
        Me.UpdateDueDays(0)
    End Sub

    Private Sub ValidateDueDate1(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtScade1.Validating
        If Not IsDate(Me.txtScade1.Text) Then
            Me.txtScade1.Text = Me.txtDataDoc.Text
        End If
        Me.UpdateDueDays(1)
    End Sub

    Private Sub ValidateDueDate2(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtScade2.Validating
        If Not IsDate(Me.txtScade2.Text) Then
            Me.txtScade2.Text = Me.txtDataDoc.Text
        End If
        Me.UpdateDueDays(2)
    End Sub

    Private Sub ValidateDueDate3(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtScade3.Validating
        If Not IsDate(Me.txtScade3.Text) Then
            Me.txtScade3.Text = Me.txtDataDoc.Text
        End If
        Me.UpdateDueDays(3)
    End Sub

    ''' <summary>
    ''' index is the installment whose percentage was just changed. Amounts are computed from
    ''' txtNetto and the four percentage boxes.
    ''' </summary>
    Private Sub RecalculateInstallments(ByVal index As Integer)


        Dim netAmount As Decimal = Val(Formatting.AmountFormatter.NormalizeDecimalText(txtNetto.Text))
        ' When chkNoScadAliq is checked, no amount is recalculated.
        If chkNoScadAliq.Checked Then
            Return
        End If
        Dim rate0 As Decimal = CDec(Val(Formatting.AmountFormatter.NormalizeDecimalText(txtAliqRata0.Text)))
        Dim rate1 As Decimal = CDec(Val(Formatting.AmountFormatter.NormalizeDecimalText(txtAliqRata1.Text)))
        Dim rate2 As Decimal = CDec(Val(Formatting.AmountFormatter.NormalizeDecimalText(txtAliqRata2.Text)))
        Dim rate3 As Decimal = CDec(Val(Formatting.AmountFormatter.NormalizeDecimalText(txtAliqRata3.Text)))
        Dim totalRate As Decimal = 0
        totalRate += rate0
        totalRate += rate1
        totalRate += rate2
        totalRate += rate3
        ' A non-zero percentage ticks the matching due checkbox. A zero percentage does not untick
        ' it.
        If index = 0 Then
            If rate0 <> 0 Then
                Me.chkScade0.Checked = True
            End If
        End If
        If index = 1 Then
            If rate1 <> 0 Then
                Me.chkScade1.Checked = True
            End If
        End If
        If index = 2 Then
            If rate2 <> 0 Then
                Me.chkScade2.Checked = True
            End If
        End If
        If index = 3 Then
            If rate3 <> 0 Then
                Me.chkScade3.Checked = True
            End If
        End If
        ' If the four percentages add up to more than 100, only the installment just edited is
        ' reset to 0% with a 0.00 amount. For example, with 60 and 50 while editing index 1, rate1
        ' becomes 0 and rate0 keeps its 60.
        If totalRate > 100 Then
            MsgBoxOverrides.MsgBox("Errore: percentuale superiore al 100%", MsgBoxStyle.Information, "QuickMastro")

            If index = 0 Then
                Me.txtAliqRata0.Text = Formatting.AmountFormatter.FormatDecimal(0, 2)
                rate0 = 0
                Me.txtRataScad0.Text = Formatting.AmountFormatter.FormatDecimal(0, 2)
            End If

            If index = 1 Then
                Me.txtAliqRata1.Text = Formatting.AmountFormatter.FormatDecimal(0, 2)
                rate1 = 0
                Me.txtRataScad1.Text = Formatting.AmountFormatter.FormatDecimal(0, 2)
            End If

            If index = 2 Then
                Me.txtAliqRata2.Text = Formatting.AmountFormatter.FormatDecimal(0, 2)
                rate2 = 0
                Me.txtRataScad2.Text = Formatting.AmountFormatter.FormatDecimal(0, 2)
            End If

            If index = 3 Then
                Me.txtAliqRata3.Text = Formatting.AmountFormatter.FormatDecimal(0, 2)
                rate3 = 0
                Me.txtRataScad3.Text = Formatting.AmountFormatter.FormatDecimal(0, 2)
            End If

        End If
        Dim totalInstallments As Decimal
        Dim maxInstallment As Decimal, maxIndex As Integer = 0
        ' Each amount is the rate times the net amount divided by 100, rounded to two decimals.
        ' The largest amount is tracked, and with strict > the first one wins on ties. If every
        ' amount is zero, maxIndex stays 0.
        For s As Integer = 0 To 3
            Dim installment As Decimal = 0
            If s = 0 Then
                installment = Math.Round(rate0 * netAmount / 100, 2)
                Me.txtRataScad0.Text = Formatting.AmountFormatter.FormatDecimal(installment, 2)
            End If
            If s = 1 Then
                installment = Math.Round(rate1 * netAmount / 100, 2)
                Me.txtRataScad1.Text = Formatting.AmountFormatter.FormatDecimal(installment, 2)
            End If
            If s = 2 Then
                installment = Math.Round(rate2 * netAmount / 100, 2)
                Me.txtRataScad2.Text = Formatting.AmountFormatter.FormatDecimal(installment, 2)
            End If
            If s = 3 Then
                installment = Math.Round(rate3 * netAmount / 100, 2)
                Me.txtRataScad3.Text = Formatting.AmountFormatter.FormatDecimal(installment, 2)
            End If
            totalInstallments += installment


            If installment > maxInstallment Then
                maxIndex = s
                maxInstallment = installment
            End If
        Next
        ' The leftover from rounding is corrected only when it is between 0.01 and 0.03. Larger
        ' gaps, such as percentages that do not add up to 100, are left as they are. For example,
        ' a net of 100.00 with three rates of 33.33 gives three amounts of 33.33 and a difference
        ' of 0.01, so installment 0 becomes 33.34.
        Dim difference As Decimal = netAmount - totalInstallments
        difference = Math.Round(difference, 2)
        If Math.Abs(difference) > 0 And Math.Abs(difference) < 0.04 Then
            If maxIndex = 0 Then
                Me.txtRataScad0.Text = Formatting.AmountFormatter.FormatDecimal(maxInstallment + difference, 2)
                ' After the largest installment is adjusted, RecalculateInstallments2 is called
                ' for that index.
                Me.RecalculateInstallments2(0)
            ElseIf maxIndex = 1 Then
                Me.txtRataScad1.Text = Formatting.AmountFormatter.FormatDecimal(maxInstallment + difference, 2)
                Me.RecalculateInstallments2(1)
            ElseIf maxIndex = 2 Then
                Me.txtRataScad2.Text = Formatting.AmountFormatter.FormatDecimal(maxInstallment + difference, 2)
                Me.RecalculateInstallments2(2)
            ElseIf maxIndex = 3 Then
                Me.txtRataScad3.Text = Formatting.AmountFormatter.FormatDecimal(maxInstallment + difference, 2)
                Me.RecalculateInstallments2(3)
            End If
        End If
    End Sub

End Class
End Namespace
