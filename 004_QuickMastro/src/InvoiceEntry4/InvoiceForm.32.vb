' Handles keyboard shortcuts and date checks for an invoice-entry form whose rows live in the
' flexFatture grid. The form-level KeyDown handler sends function keys either to header actions
' (close, confirm, import, repeat, account dialog) or, when the grid or an unnamed control has
' focus, to row edits that fill, insert, delete or discount grid rows. Most row edits then call
' RecalculateInvoiceTotals. EditDiscountLine takes a reference price from the current or an
' earlier row, asks a dialog for the discount, and writes it as a negative amount into an empty
' row. Validating handlers on the document date and the four due-date boxes repair bad dates, then
' refresh due days and installment amounts.
Imports Formatting
Imports GridForms
Imports Invoicing2
Imports QuickMastro
Imports SessionState
Imports VatRates

Namespace InvoiceEntry4
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Keys for the header (Esc, F10, F2, F9, F4) work from any control. Row-editing keys work only
    ''' while the active control's name is flexFatture or blank. Each handled key exits, so a press
    ''' triggers at most one action.
    ''' </summary>
    Private Sub HandleKeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        Dim KeyCode As Integer = eventArgs.KeyCode

        ' Enter on the grid while the customer box holds only blanks empties that box and ends the
        ' handler, so no other action runs for this press.
        If KeyCode = System.Windows.Forms.Keys.Enter And ActiveControl.Name = "flexFatture" Then
            If Trim$(txtCliente.Text) = "" Then
                txtCliente.Text = ""
                Exit Sub
            End If
        End If

        ' A zero key code leaves nothing to dispatch.
        If KeyCode = 0 Then
            Exit Sub
        End If

        If KeyCode = System.Windows.Forms.Keys.Escape Then
            ' With CancelOnEscape set, Escape closes at once with exit code 27 and Aborted raised.
            ' Otherwise the user must confirm, reports are sent, and the form closes the same way.
            ' If the prompt is cancelled, the press falls through and matches no later action.
            If CancelOnEscape Then
                _exitCode = 27
                Aborted = True
                Me.Close()
                Exit Sub
            Else
                If MsgBoxOverrides.MsgBox("Ready?", MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, "QuickMastro") = MsgBoxResult.Ok Then
                    Call SendInvoiceReports()

                    'E poi chiudo la maschera 
                    _exitCode = 27
                    Aborted = True
                    Me.Close()
                    Me.Close()
                    Exit Sub
                End If
            End If
        End If

        Dim nomeControlloAttivo As String

        ' F10 confirms the invoice. If the grid has focus and the current row has any text in
        ' code, description, amount or quantity (columns 0, 1, 3, 5), totals are recomputed first
        ' so the confirm sees that row. SkipDateValidation is cleared so the date check runs
        ' again.
        If KeyCode = System.Windows.Forms.Keys.F10 Then

            If (Me.ActiveControl.Name = "flexFatture") Then
                With Me.flexFatture
                    Dim i As Integer = Me.flexFatture.CurrentCell.RowIndex
                    Dim j As Integer = Me.flexFatture.CurrentCell.ColumnIndex
                    Dim strCod As String = .TextMatrix(i, 0) 'Codice
                    Dim strDes As String = .TextMatrix(i, 1) 'Descrizione
                    Dim strImp As String = .TextMatrix(i, 3) 'Importo
                    Dim strQta As String = .TextMatrix(i, 5) 'Quantita'

                    If (Trim$(strCod) <> "" Or Trim$(strDes) <> "" Or Trim$(strImp) <> "" Or Trim$(strQta) <> "") Then
                        Call RecalculateInvoiceTotals(False)
                    End If
                End With
            End If

            SkipDateValidation = False
            Call Me.OnConfirmClick(cmdOK, New System.EventArgs())
            eventArgs.Handled = True
            Exit Sub
        End If

        ' F2 imports invoices only after a customer is chosen, then returns focus to the grid.
        If KeyCode = System.Windows.Forms.Keys.F2 Then
            If Trim$(Me.txtCliente.Text) = "" Then

                MsgBoxOverrides.MsgBox("Devi scegliere prima un cliente!", MsgBoxStyle.Information, "QuickMastro")
                eventArgs.Handled = True
            Else
                Call ImportInvoices()
                Me.flexFatture.Focus()
                eventArgs.Handled = True
            End If
            Exit Sub
        End If

        ' The two F9 checks must stay in this order. With CanRepeatLast, F9 runs
        ' HandleConfirmClick; otherwise the next check calls RefreshInstallmentState with
        ' cmdLastFT as sender.
        If KeyCode = System.Windows.Forms.Keys.F9 And CanRepeatLast Then
            eventArgs.Handled = True
            HandleConfirmClick(Nothing, Nothing)
            Exit Sub
        End If

        If KeyCode = System.Windows.Forms.Keys.F9 Then
            Call Me.RefreshInstallmentState(cmdLastFT, New System.EventArgs())
            eventArgs.Handled = True
            Exit Sub
        End If

        ' F4 shows the account-entry dialog modally and disposes it; the invoice is left
        ' unchanged.
        If KeyCode = System.Windows.Forms.Keys.F4 Then
            eventArgs.Handled = True
            '22/09/2009
            Dim k As New AccountEntryForm()
            Call k.ShowDialog()
            k.Dispose()
            Exit Sub
        End If


        ' Row keys work only when the grid or an unnamed control is active. Upper-casing makes the
        ' name test ignore letter case.
        nomeControlloAttivo = UCase$(Trim$(ActiveControl.Name))
        If nomeControlloAttivo = "FLEXFATTURE" Or nomeControlloAttivo = "" Then

            Try
                ' F7 hands the current row to ApplyRowDiscount.
                If KeyCode = System.Windows.Forms.Keys.F7 Then
                    Call ApplyRowDiscount()
                    eventArgs.Handled = True
                    Exit Sub
                End If

                Dim nCol As Integer = Me.flexFatture.CurrentCell.ColumnIndex
                Dim nColOld As Integer = Me.flexFatture.CurrentCell.ColumnIndex
                Dim row As Integer = Me.flexFatture.CurrentCell.RowIndex

                'Sposto la cella attiva col record Precedente -----------------------------------------------
                If KeyCode = System.Windows.Forms.Keys.Up Then

                    ' Up on the first row swallows the key and parks the grid's next position at
                    ' row 0, column 0. If the cursor is already in column 0, focus moves to the
                    ' customer box on the first header tab.
                    If row = 0 Then
                        eventArgs.SuppressKeyPress = True
                        Me.flexFatture.NextCurrentRow = 0
                        Me.flexFatture.NextCurrentCol = 0

                        If nCol = 0 Then
                            Me.ssTAB_FT_HEADER.SelectTab(0)
                            Me.txtCliente.Focus()
                        End If

                        Exit Sub
                    End If

                End If

                nomeControlloAttivo = Me.ActiveControl.Name

                ' Key value 117 is F6. The row is marked "TL" and edited through EditInvoiceRow,
                ' then totals are recomputed and the grid is positioned on the row index it
                ' returns, in column 0.
                If eventArgs.KeyValue = 117 Then

                    With Me.flexFatture
                        .TextMatrix(row, 0) = "TL"

                        Dim idx As Integer = EditInvoiceRow(row, True)
                        Call RecalculateInvoiceTotals(False)

                        Me.flexFatture.NextCurrentRow = idx
                        If AppState.RecentFiles(OperationMode) = 4 Or AppState.RecentFiles(OperationMode) = 0 Then
                            Me.flexFatture.NextCurrentCol = 0
                        Else
                            Me.flexFatture.NextCurrentCol = 0
                        End If
                        Exit Sub
                    End With
                End If

                ' Key value 122 is F11, which opens the discount-line editor.
                If eventArgs.KeyValue = 122 Then
                    'F11
                    Call EditDiscountLine()
                    Exit Sub

                End If


                ' Key value 123 is F12. On acceptance, each trimmed non-blank item is inserted as
                ' a new "TL" row at the current position with 1 in columns 2–4, and each later
                ' item goes after the one before. For example, two items at row 5 land in rows 5
                ' and 6, pushing the old row 5 down to 7.
                If eventArgs.KeyValue = 123 Then
                    'F12
                    Dim k As New GridSelectionForm()
                    k.ShowDialog()

                    If k.Accepted Then
                        Dim ar As List(Of String) = k.GetNonBlankItems()
                        Dim i As Short = Me.flexFatture.CurrentCell.RowIndex
                        For Each s As String In ar
                            Dim q = Trim(s)
                            If q <> "" Then
                                With Me.flexFatture
                                    .AddItem("", i)
                                    .TextMatrix(i, 0) = "TL"
                                    .TextMatrix(i, 1) = q
                                    .TextMatrix(i, 2) = "1"
                                    .TextMatrix(i, 3) = "1"
                                    .TextMatrix(i, 4) = "1"
                                    i += 1
                                End With

                                '21/03/2025
                                If Me.flexFatture.RowCount > 1480 Then
                                    Try
                                        Me.flexFatture.RowCount = 1480
                                    Catch ex As Exception
                                        MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.OkOnly, "")
                                    End Try
                                End If

                            End If
                        Next

                    End If
                    k.Close()
                    k.Dispose()

                End If


                ' Key value 112 is F1. It opens the VAT rate picker only when column 11 is visible
                ' and the cursor is in it. The chosen code goes into column 11 and its rate into
                ' column 12, then totals are recomputed.
                If eventArgs.KeyValue = 112 Then

                    If Me.flexFatture.ColHidden(11) = False And row >= 0 Then
                        If nColOld = 11 Then
                            Dim k As New VatRateForm
                            k._selectedCode = ""
                            k.SetupGrid()
                            k.ShowDialog()
                            Dim Testo = Trim$(k._selectedCode)
                            Dim daStat = k._selectedDescription
                            Dim daNaz = k._selectedRate
                            k.Close()
                            With Me.flexFatture
                                .TextMatrix(row, 11) = Testo
                                .TextMatrix(row, 12) = daNaz
                            End With
                            Call RecalculateInvoiceTotals(False)
                            Exit Sub
                        End If
                    End If
                End If

                ' Key value 114 is F3. It turns the current row in place into a "TL" row with 1 in
                ' columns 2, 3, 4 and 13, copies the default VAT code into column 6 when one is
                ' set, and moves the cursor to the description. Totals are not recomputed here.
                If eventArgs.KeyValue = 114 Then
                    'F3
                    With Me.flexFatture
                        .TextMatrix(row, 0) = "TL"
                        .TextMatrix(row, 2) = "1" ' Quanti
                        .TextMatrix(row, 3) = "1" ' Prezzo
                        '14/07/2009
                        .TextMatrix(row, 13) = "1" ' Quantio (Quanti eliminati)

                        '25/11/2009
                        .TextMatrix(row, 4) = "1" ' % or Imp Ap Sc

                        '09/03/2010
                        If Trim(Me.txtCodIVAPredf.Text) <> "" Then
                            .TextMatrix(row, 6) = Me.txtCodIVAPredf.Text ' Codice IVA la prendo da txtCodIVAPredf
                        End If

                        Me.flexFatture.CurrentCell = Me.flexFatture(1, row)
                        Exit Sub
                    End With
                End If

                '21/03/2025
                If eventArgs.KeyValue = 119 Then
                    ' Key value 119 is F8. It inserts a blank row at the cursor and fills it like
                    ' F3 but without a VAT code, then applies the same 1480-row cap.
                    With Me.flexFatture
                        Dim i As Short = row
                        .AddItem("", i)
                        .TextMatrix(row, 0) = "TL"
                        .TextMatrix(row, 2) = "1"
                        .TextMatrix(row, 3) = "1"
                        .TextMatrix(row, 13) = "1"
                        .TextMatrix(row, 4) = "1"
                        Me.flexFatture.CurrentCell = Me.flexFatture(1, row)
                        If Me.flexFatture.RowCount > 1480 Then
                            Try
                                Me.flexFatture.RowCount = 1480
                            Catch ex As Exception
                                MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.OkOnly, "")
                            End Try
                        End If
                    End With
                    Exit Sub
                End If

                ' Key value 116 is F5. It deletes the current row and appends an empty one at the
                ' end, so the row count stays the same, then recomputes totals.
                If eventArgs.KeyValue = 116 Then
                    With Me.flexFatture
                        .RemoveItem(row)
                        .AddItem("", -1)
                        Call RecalculateInvoiceTotals(False)
                    End With
                    Exit Sub

                End If

                Exit Sub

            Catch ex As Exception
                ' Any error during row handling is shown as a message instead of being passed to
                ' the caller.
                MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.OkOnly, "")
            End Try
        End If


    End Sub

    ''' <summary>
    ''' Builds a discount line from a reference row's price (column 4), discount (column 7) and
    ''' description.
    ''' </summary>
    Public Sub EditDiscountLine()
        Dim idx As Integer = -1
        Dim defVal_Descr As String = ""
        Dim defVal_Prezzo As String = ""
        Dim defVal_Sconto As String = ""
        ' Without a current cell the defaults stay empty and the search starts at row 0.
        If Not (Me.flexFatture.CurrentCell Is Nothing) Then
            idx = Me.flexFatture.CurrentCell.RowIndex
            defVal_Descr = Me.flexFatture.TextMatrix(idx, 1).TrimEnd()
            defVal_Prezzo = Me.flexFatture.TextMatrix(idx, 4).Trim()
            defVal_Sconto = Me.flexFatture.TextMatrix(idx, 7)

            '23/11/2010
            Dim valPrezzo As Decimal = Val(AmountFormatter.RoundToDecimals(defVal_Prezzo, 2))
            ' A negative price on the current row discards every default and restarts from row 0.
            If valPrezzo < 0 Then
                defVal_Prezzo = ""
                defVal_Sconto = ""
                idx = -1
                defVal_Descr = ""
                defVal_Sconto = ""
            End If
        End If
        If idx < 0 Then
            idx = 0
        End If

        ' When the price rounds to zero, the loop scans upward for the nearest row that has a code
        ' and a positive price. For example, if current row 4 is empty and row 2 has a code and
        ' price 10, the defaults come from row 2 and idx becomes 2.
        If Val(AmountFormatter.RoundToDecimals(defVal_Prezzo, 2)) = 0 Then
            For i = idx To 0 Step -1
                Dim tmpCodice As String = Me.flexFatture.TextMatrix(i, 0).Trim()
                Dim tmpPrezzo As String = Me.flexFatture.TextMatrix(i, 4).Trim()

                If Trim(tmpCodice) <> "" And Val(AmountFormatter.RoundToDecimals(tmpPrezzo, 2)) > 0 Then
                    defVal_Prezzo = tmpPrezzo
                    defVal_Sconto = Me.flexFatture.TextMatrix(i, 7)
                    defVal_Descr = Me.flexFatture.TextMatrix(i, 1).TrimEnd()
                    idx = i
                    Exit For
                End If
            Next

        End If

        Dim k As New frm_FT_Sconto()
        k.pubIsFromMenu = IsFromMenu
        k.txtDescrizione.Text = "Prezzo del sotto conto " + defVal_Descr
        k.txtImporto.Text = defVal_Prezzo
        k.pubImposta = defVal_Sconto

        k.ShowDialog()
        Dim newDescr As String = k.pubReturn
        ' The dialog returns the string "null" to signal that nothing should be written.
        If newDescr <> "null" Then

            '22/09/2009
            'Popolo la prima riga VUOTA che trovo
            For i = idx To Me.flexFatture.RowCount - 1 Step 1
                ' Finds the first row at or after idx whose code is empty. If none is found, idx
                ' stays on the reference row and that row is overwritten.
                Dim codice As String = Me.flexFatture.TextMatrix(i, 0).Trim()
                If codice = "" Then
                    idx = i
                    Exit For
                End If
            Next

            Me.flexFatture.TextMatrix(idx, 0) = "TL"
            Dim descr As String = k.txtDescrizione.Text.TrimEnd
            Dim fscIva As String = k.txtCodIVA.Text.TrimEnd
            ' The entered amount is negated and formatted with AppState.PaymentTermsDays as the
            ' decimal count, so 25 is stored as -25 in both column 4 and column 5.
            Dim imp As String = AmountFormatter.FormatDecimal(CDec(Val(AmountFormatter.NormalizeDecimalText(k.txtImporto.Text.TrimEnd)) * -1), AppState.PaymentTermsDays)
            Me.flexFatture.TextMatrix(idx, 1) = descr
            Me.flexFatture.TextMatrix(idx, 2) = "1"
            Me.flexFatture.TextMatrix(idx, 4) = imp
            Me.flexFatture.TextMatrix(idx, 5) = imp
            Me.flexFatture.TextMatrix(idx, 6) = fscIva
            Me.flexFatture.CurrentCell = Me.flexFatture(1, idx)

            RecalculateInvoiceTotals(False)
        End If
    End Sub

    ''' <summary>
    ''' Entering the grid refreshes the status bar.
    ''' </summary>
    Private Sub HandleRefresh(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles flexFatture.Enter

        Call UpdateStatusBar()

    End Sub

    Private Sub ValidateDocDate(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtDataDoc.Validating

        ' While SkipDateValidation is set, no date check runs. F10 clears it before confirming.
        If SkipDateValidation = True Then
            Exit Sub
        End If

        ' An empty date is replaced with the current date text before any check.
        If Me.txtDataDoc.Text.Trim() = "" Then
            Me.txtDataDoc.Text = AppState.CurrentDateTimeText
        End If

        Dim data As String = Me.txtDataDoc.Text

        ' The year is read from characters 7–10, which assumes a dd/MM/yyyy layout. A later year
        ' than the current one, or an unparsable date, resets the field to the current date. An
        ' earlier year only produces a warning and the date is kept.
        If Val(Mid$(data, 7, 4)) > Val(Mid$(AppState.CurrentDateTimeText, 7, 4)) Or Not IsDate(Me.txtDataDoc.Text) Then
            MsgBoxOverrides.MsgBox("Data documento non corretta per l'esercizio corrente", MsgBoxStyle.Information, "Data Documento")
            Me.txtDataDoc.Text = AppState.CurrentDateTimeText
        Else
            If Val(Mid$(data, 7, 4)) < Val(Mid$(AppState.CurrentDateTimeText, 7, 4)) Then
                MsgBoxOverrides.MsgBox("Attenzione: la data documento è precedente a quella di inizio esercizio corrente (vedi setup base)", MsgBoxStyle.Information, "QuickMastro")
            End If

        End If

        data = Me.txtDataDoc.Text

        ' The text has already passed IsDate or been reset, so it can be converted here. A date
        ' later than today only produces a warning.
        Dim dtRif As DateTime = CDate(data)
        If DateDiff("d", Now, dtRif) > 0 Then
            MsgBoxOverrides.MsgBox("Attenzione: la data documento è successiva alla data corrente (" + Format(Now, "dd/MM/yyyy"), MsgBoxStyle.Exclamation, "QuickMastro")
        End If

        ' After the date settles, installments are reloaded, due days are refreshed for all four
        ' slots (0–3), and amounts are recomputed from slot 0.
        Call LoadInstallments()

        For x As Integer = 0 To 3
            Call UpdateDueDays(x)
        Next
        Call RecalculateInstallmentAmounts(0)

    End Sub

    Private Sub ValidateFirstDueDate(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtScade0.Validating
        ' An invalid first due date falls back to the document date before its due days are
        ' recomputed. The three handlers below do the same for slots 1 to 3.
        If IsDate(Me.txtScade0.Text) = False Then
            Me.txtScade0.Text = Me.txtDataDoc.Text
        End If
        Call UpdateDueDays(0)
    End Sub

    Private Sub ValidateSecondDueDate(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtScade1.Validating
        If IsDate(Me.txtScade1.Text) = False Then
            Me.txtScade1.Text = Me.txtDataDoc.Text
        End If
        Call UpdateDueDays(1)
    End Sub

    Private Sub ValidateThirdDueDate(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtScade2.Validating
        If IsDate(Me.txtScade2.Text) = False Then
            Me.txtScade2.Text = Me.txtDataDoc.Text
        End If
        Call UpdateDueDays(2)
    End Sub

    Private Sub ValidateFourthDueDate(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtScade3.Validating
        If IsDate(Me.txtScade3.Text) = False Then
            Me.txtScade3.Text = Me.txtDataDoc.Text
        End If
        Call UpdateDueDays(3)
    End Sub

End Class
End Namespace
