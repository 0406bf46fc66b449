' Handles the invoice entry form's keyboard shortcuts, date and due-date validation, and the split
' of the net amount into up to four percentage-based installments. HandleKeyDown2 routes function
' keys to header actions or, when the line grid flexFatture has focus, to row edits that usually
' end in RecalculateTotals. The date validators reset bad input to a default date and then refresh
' the due-day fields through LoadInstallments and UpdateDueDays. CheckInstallmentRates turns the
' four percentage fields into amounts and moves a small rounding remainder onto the largest
' installment. The flag _suppressWarnings is shared: while it is True, ValidateDocumentDate does
' nothing, and the F10 path clears it before confirming.
Namespace Invoicing11
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Branches are tested in order, so a key matched by an earlier branch never reaches the grid
    ''' handling in the final Else. Several branches set c.Handled so that other handlers skip the
    ''' key.
    ''' </summary>
    Private Sub HandleKeyDown2(ByVal a As Object, ByVal c As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim dd As String
        With Me
            ' Enter in the customer box only fills a placeholder name when the box is blank. Any
            ' other text lets the key through unchanged.
            If c.KeyCode = Keys.Enter And .ActiveControl.Name = "txtCliente" Then
                    If Trim$(Me.txtCliente.Text) = "" Then
                        Me.txtCliente.Text = "CLIENTE INDETERMINATO"
                        Exit Sub
                    End If
            ElseIf c.KeyCode = Keys.None Then
                Exit Sub
            ElseIf c.KeyCode = Keys.Escape Then
                ' When IsDirty is True the form closes at once with DialogResultCode 27. Otherwise
                ' the user is asked to confirm, and SaveFatturaFiles runs before closing only if
                ' OK is chosen. Cancel leaves the form open.
                If IsDirty Then
                    DialogResultCode = 27
                    _exitRequested = True
                    Me.Close()
                    Exit Sub
                Else
                    If QuickMastro.MsgBoxOverrides.MsgBox(My.Resources.Resource.UI_PROMPT_ABBANDONARE_IMMISSIONE_DOCUMENTO_IN_ESSERE, MsgBoxStyle.Information + MsgBoxStyle.OkCancel, My.Resources.Resource.UI_PROMPT_TEXT_INFO) = vbOK Then
                        SaveFatturaFiles()
                        DialogResultCode = 27
                        _exitRequested = True
                        Me.Close()
                        Me.Close()
                        Exit Sub
                    Else
                        Exit Sub
                    End If
                End If
            ElseIf c.KeyCode = Keys.F10 Then
                'TASTO FUNZIONE CHE EQUIVALE A "CONFERMA"
                ' TRATTA CASO SPECIALE 
                ' ---------------------
                If Me.ActiveControl.Name = "flexFatture" Then
                    ' F10 first recalculates totals when the grid has focus and the current row
                    ' has text in column 0, 1, 3 or 5, so the pending row is counted before
                    ' confirming.
                    With Me.flexFatture
                        Dim riga As Integer
                        Dim colonna As Integer
                        riga = .CurrentCell.RowIndex
                        colonna = .CurrentCell.ColumnIndex
                        If Trim(.TextMatrix(riga, 0)) <> "" Or Trim(.TextMatrix(riga, 1)) <> "" Or Trim(.TextMatrix(riga, 3)) <> "" Or Trim(.TextMatrix(riga, 5)) <> "" Then
                            RecalculateTotals(False)
                        End If
                    End With
                End If
                ' Warnings are turned back on before the confirm handler runs, so
                ' ValidateDocumentDate does its checks again on later validations. The handler is
                ' called with cmdOK as sender, as if that button had been clicked.
                _suppressWarnings = False
                OnDueDatesClick(Me.cmdOK, New System.EventArgs())
                c.Handled = True
            ElseIf c.KeyCode = Keys.F2 Then
                ' F2 needs a customer first. With one set, the rows are loaded and focus moves to
                ' the grid for editing.
                If Trim$(Me.txtCliente.Text) = "" Then
                    QuickMastro.MsgBoxOverrides.MsgBox(My.Resources.Resource.UI_MSG_SPECIFICARE_CLIENTE_PRIMA, MsgBoxStyle.Information, My.Resources.Resource.UI_PROMPT_TEXT_INFO)
                    c.Handled = True
                    Exit Sub
                Else
                    LoadInvoiceRows()
                    Me.flexFatture.Focus()
                    c.Handled = True
                End If

            ElseIf (c.KeyCode = Keys.F9 And IsReadOnly) Then
                ' On a read-only document F9 starts cancellation of the invoice. Otherwise the
                ' next branch loads the last document entered.
                c.Handled = True
                ConfirmCancelInvoice(Nothing, Nothing)
            ElseIf c.KeyCode = Keys.F9 Then
                'ULTIMO DOCUMENTO INSERITO
                OnLoadInvoicesClick(cmdLastDoc, New System.EventArgs())
                c.Handled = True
            ElseIf c.KeyCode = Keys.F4 Then
                ' F4 opens the account entry dialog modally and disposes it once it closes.
                c.Handled = True
                Dim accountForm As New Invoicing2.AccountEntryForm()
                accountForm.ShowDialog()
                accountForm.Dispose()
            Else
                dd = UCase(Trim$(.ActiveControl.Name))
                ' Grid keys are processed when the grid has focus or the active control has no
                ' name. Any exception in this block is shown in a message.
                If (dd = "FLEXFATTURE") Or (dd = "") Then
                    ' F7 is checked before the row and column are read, so it works even when the
                    ' grid has no current cell to inspect.
                    Try
                        If c.KeyCode = Keys.F7 Then
                            RecalculateNetAmount()
                            c.Handled = True
                            Exit Sub
                        End If
                        ' ------------------------------------------------
                        ' tratta casi speciali per UP e DOWN
                        ' ------------------------------------------------
                        Dim ColonnaAttuale, colonna As Integer
                        Dim riga As Integer
                        colonna = .flexFatture.CurrentCell.ColumnIndex
                        ColonnaAttuale = .flexFatture.CurrentCell.ColumnIndex
                        riga = .flexFatture.CurrentCell.RowIndex

                        ' Up on the first row is swallowed instead of moving the grid. From column
                        ' 0 focus goes to the first header tab and the customer box.
                        If c.KeyCode = Keys.Up And riga = 0 Then
                            c.SuppressKeyPress = True
                            flexFatture.NextCurrentRow = 0
                            flexFatture.NextCurrentCol = 0
                            If colonna = 0 Then
                                '-----------------------------------------------------------------------------------------------------------
                                ' se sono nella colonna codice passo allo SSTab della testata
                                '-----------------------------------------------------------------------------------------------------------
                                ssTAB_FT_HEADER.SelectTab(0)
                                Me.txtCliente.Focus()
                            End If
                            Exit Sub
                        End If

                        dd = .ActiveControl.Name
                        ' KeyValue 117 is Keys.F6. The code in column 0 is cleared, and
                        ' SelectInvoiceRow returns the row that becomes current. Totals are then
                        ' recalculated. Both branches set the next column to 0, whatever
                        ' RecentFiles(ActionKind) holds.
                        If c.KeyValue = 117 Then
                            .flexFatture.TextMatrix(riga, 0) = ""
                            Dim riga_successiva As Integer
                            riga_successiva = SelectInvoiceRow(riga, True)
                            RecalculateTotals(False)
                            flexFatture.NextCurrentRow = riga_successiva
                            If CDbl(SessionState.AppState.RecentFiles(ActionKind)) = 4 Or CDbl(SessionState.AppState.RecentFiles(ActionKind)) = 0 Then
                                flexFatture.NextCurrentCol = 0
                            Else
                                .flexFatture.NextCurrentCol = 0
                            End If
                            Exit Sub
                        ElseIf c.KeyValue = 123 Then
                            ' KeyValue 123 is Keys.F12. It opens a multi-selection dialog, and
                            ' each non-blank code becomes a new row inserted at the current row.
                            ' idx moves down after each insert, so codes keep list order. For
                            ' example, with the current row at 3 and codes A, B, A goes to row 3
                            ' and B to row 4, and the old row 3 moves to row 5.
                            Dim frmSelezione As New GridForms.GridSelectionForm()
                            frmSelezione.ShowDialog()
                            If frmSelezione.Accepted Then
                                Dim lst As List(Of String) = frmSelezione.GetNonBlankItems()
                                Dim idx As Int16
                                idx = Me.flexFatture.CurrentCell.RowIndex
                                Dim element As String
                                Dim codice As String
                                For Each element In lst
                                    codice = Trim(element)
                                    If codice <> "" Then
                                        With Me.flexFatture
                                            .AddItem("", idx)
                                            .TextMatrix(idx, 0) = "FF"
                                            .TextMatrix(idx, 1) = codice
                                            .TextMatrix(idx, 2) = ""
                                            .TextMatrix(idx, 3) = ""
                                            .TextMatrix(idx, 4) = ""
                                        End With
                                        idx = idx + 1
                                        ' More than 1480 rows are cut back to 1480. If resizing
                                        ' fails, the error is shown and the rows stay.
                                        If (Me.flexFatture.RowCount > 1480) Then
                                            Try
                                                Me.flexFatture.RowCount = 1480
                                            Catch ex As Exception
                                                QuickMastro.MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.OkOnly, "")
                                            End Try
                                        End If
                                    End If
                                Next
                            End If
                            ' The dialog is closed and disposed whether or not the selection was
                            ' accepted.
                            frmSelezione.Close()
                            frmSelezione.Dispose()
                        ElseIf c.KeyValue = 112 Then
                            ' KeyValue 112 is Keys.F1. It only acts when column 11 is visible and
                            ' the current cell is in column 11. The VAT rate dialog then fills the
                            ' code and its rate.
                            If (Not Me.flexFatture.ColHidden(11)) And riga >= 0 And ColonnaAttuale = 11 Then
                                Dim frmAliquota As New VatRates.VatRateForm()
                                ' The selected code is cleared before the dialog opens, so an
                                ' empty code afterwards means nothing was chosen and the row is
                                ' left as it was.
                                frmAliquota._selectedCode = ""
                                frmAliquota.SetupGrid()
                                frmAliquota.ShowDialog()
                                Dim lotto As String = Trim$(frmAliquota._selectedCode)
                                Dim ubicazione As String = frmAliquota._selectedDescription
                                Dim rateazione As String = frmAliquota._selectedRate
                                frmAliquota.Close()
                                If lotto <> "" Then
                                    With Me.flexFatture
                                        ' The code goes into column 11 and the rate into column
                                        ' 12. Totals are recalculated because the rate feeds them.
                                        .TextMatrix(riga, 11) = lotto
                                        .TextMatrix(riga, 12) = rateazione
                                    End With
                                    RecalculateTotals(False)
                                End If
                            End If
                        Else
                            ' KeyValue 114 is Keys.F3. It turns the current row into a marked row
                            ' with "FFF" in column 0 and placeholder text in columns 2 and 13, and
                            ' sets column 4 to 0. The cursor then moves to column 1 of that row.
                            If c.KeyValue = 114 Then
                                .flexFatture.TextMatrix(riga, 0) = "FFF"
                                .flexFatture.TextMatrix(riga, 2) = "XXXXXX"
                                .flexFatture.TextMatrix(riga, 3) = ""
                                .flexFatture.TextMatrix(riga, 13) = "XXXXXX"
                                .flexFatture.TextMatrix(riga, 4) = 0
                                '
                                ' set or not codec iva predefinito
                                '
                                If Trim$(.txtCodIVAPredf.Text) <> "" Then
                                    'CARICA L'IVA PREDEFINITA SULLA CLIENTELA
                                    .flexFatture.TextMatrix(riga, 6) = .txtCodIVAPredf.Text
                                End If
                                Me.flexFatture.CurrentCell = Me.flexFatture.Item(1, riga)
                            ElseIf c.KeyValue = 119 Then
                                'INSERT NUOVO PRODOTTO
                                With .flexFatture
                                    ' KeyValue 119 is Keys.F8. It inserts a blank row at the
                                    ' current position, so the existing row moves down. The new
                                    ' row gets the "FF" marker and an entry prompt in column 4,
                                    ' and the cursor goes to column 1. The row is converted with
                                    ' CShort, so the index must fit in Int16.
                                    Dim idx As Int16 = CShort(riga)
                                    .AddItem("", idx)
                                    .TextMatrix(riga, 0) = "FF"
                                    .TextMatrix(riga, 2) = ""
                                    .TextMatrix(riga, 3) = ""
                                    .TextMatrix(riga, 13) = ""
                                    .TextMatrix(riga, 4) = My.Resources.Resource.UI_MSG_MERCANZIA_INSERIRE

                                    Me.flexFatture.CurrentCell = Me.flexFatture.Item(1, riga)
                                End With

                                ' This applies the same 1480-row cap as the F12 path after a
                                ' single insert.
                                If (Me.flexFatture.RowCount > 1480) Then
                                    Try
                                        Me.flexFatture.RowCount = 1480
                                    Catch ex As Exception
                                        QuickMastro.MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.OkOnly, "")
                                    End Try
                                End If

                            ElseIf c.KeyValue = 116 Then
                                ' Cancellazione riga corrente (plus update dei totali)
                                With .flexFatture
                                    ' KeyValue 116 is Keys.F5. It removes the current row and
                                    ' appends a blank row at the end, so the grid keeps the same
                                    ' row count. Totals are then recalculated without the removed
                                    ' line.
                                    .RemoveItem(riga)
                                    .AddItem("", -1)
                                End With
                                RecalculateTotals(False)
                            End If
                        End If
                    Catch ex As Exception
                        ' Any exception from the grid keys is only shown. The row edits done
                        ' before it stay in place.
                        MsgBox(ex.Message)
                    End Try
                End If 'If Me.ActiveControl.Name = "flexFatture" Then

            End If
        End With
    End Sub

    ''' <summary>
    ''' Runs each time the grid gets focus, despite its name, so the status bar panels show the grid
    ''' state.
    ''' </summary>
    Private Sub OnFormLoad2(ByVal a As Object, ByVal c As System.EventArgs) Handles flexFatture.Enter
        UpdateStatusBarPanels()
    End Sub
    ''' <summary>
    ''' The event is never cancelled, so focus always leaves the date box. Bad input is corrected in
    ''' place instead. Nothing here runs while _suppressWarnings is True.
    ''' </summary>
    Private Sub ValidateDocumentDate(ByVal a As Object, ByVal c As System.ComponentModel.CancelEventArgs) Handles txtDataDoc.Validating
        Dim xData As String
        If _suppressWarnings = False Then
            If Me.txtDataDoc.Text.Trim = "" Then
                Me.txtDataDoc.Text = SessionState.AppState.CurrentDateTimeText
            End If
            ' The year is read as characters 7 to 10, which assumes a dd/MM/yyyy layout in both
            ' this text and CurrentDateTimeText. For example, "15/03/2031" gives 2031.
            xData = Me.txtDataDoc.Text
            ' controllo di congruità anno
            If Val(Mid$(xData, 7, 4)) > Val(Mid$(SessionState.AppState.CurrentDateTimeText, 7, 4)) Or Not IsDate(Me.txtDataDoc.Text) Then
                ' A year after the current one, or text that is not a date, is rejected and
                ' replaced with the current date text.
                QuickMastro.MsgBoxOverrides.MsgBox(My.Resources.Resource.UI_PROMPT_IMMISSIONE_ERRATA_DATA_ANNO_200X, MsgBoxStyle.Information, My.Resources.Resource.UI_PROMPT_IMMISSIONE_ERRATA)
                Me.txtDataDoc.Text = SessionState.AppState.CurrentDateTimeText
            Else
                ' An earlier year is accepted, with only a notice that the document is backdated.
                If Val(Mid$(xData, 7, 4)) < Val(Mid$(SessionState.AppState.CurrentDateTimeText, 7, 4)) Then
                    QuickMastro.MsgBoxOverrides.MsgBox(My.Resources.Resource.UI_PROMPT_CONTROLLARE_ANNO_IMMESSO_DOC_RETRODATATO, MsgBoxStyle.Information, My.Resources.Resource.UI_PROMPT_TEXT_INFO)
                End If
            End If
            ' controllo di congruità data
            xData = Me.txtDataDoc.Text
            ' This check uses the text as it stands after any reset above. A date later than today
            ' is kept and only warned about, with today's date shown in the message.
            If DateDiff("d", Now, CDate(xData)) > 0 Then
                QuickMastro.MsgBoxOverrides.MsgBox(My.Resources.Resource.UI_MSG_DATA_DOCUMENTO_RIFERITO_FUTURO + Format(Now, "dd/MM/yyyy"), MsgBoxStyle.Exclamation, My.Resources.Resource.UI_PROMPT_TEXT_INFO)
            End If

            ' The installments are reloaded and all four due-day fields are refreshed, because
            ' every due date is counted from the document date.
            LoadInstallments()

            Dim indice As Integer
            For indice = 0 To 3
                UpdateDueDays(indice)
            Next indice
        End If
    End Sub

    ''' <summary>
    ''' Each of the four due-date validators falls back to the document date when the text is not a
    ''' valid date. Each then refreshes only its own slot through UpdateDueDays.
    ''' </summary>
    Private Sub ValidateDueDate0(ByVal a As Object, ByVal c As System.ComponentModel.CancelEventArgs) Handles txtScade0.Validating
        If Not IsDate(Me.txtScade0.Text) Then
            Me.txtScade0.Text = Me.txtDataDoc.Text
        End If
        UpdateDueDays(0)
    End Sub
    Private Sub ValidateDueDate1(ByVal a As Object, ByVal c As System.ComponentModel.CancelEventArgs) Handles txtScade1.Validating
        If Not IsDate(Me.txtScade1.Text) Then
            Me.txtScade1.Text = Me.txtDataDoc.Text
        End If
        UpdateDueDays(1)
    End Sub
    Private Sub ValidateDueDate2(ByVal a As Object, ByVal c As System.ComponentModel.CancelEventArgs) Handles txtScade2.Validating
        If Not IsDate(Me.txtScade2.Text) Then
            Me.txtScade2.Text = Me.txtDataDoc.Text
        End If
        UpdateDueDays(2)
    End Sub
    Private Sub ValidateDueDate3(ByVal a As Object, ByVal c As System.ComponentModel.CancelEventArgs) Handles txtScade3.Validating
        If Not IsDate(Me.txtScade3.Text) Then
            Me.txtScade3.Text = Me.txtDataDoc.Text
        End If
        UpdateDueDays(3)
    End Sub
    '
    ' se modifica importo manualmente salta in cascata tutti i dati
    '

    Private Sub CheckInstallmentRates(ByVal a As Integer)
        '-------------------------------------------------------
        ' INPUT:
        ' un numero: quale tra 0,1,2,3 rata cui ricalcolare l'importo
        ' VINCOLI:
        ' - la somma delle rate non può superare 100 % dell'importo
        '-------------------------------------------------------
        Dim importo As Decimal ' importo complessivo la fattura su cui patttuire con percentuali
        Dim rata0, rata1, rata2, rata3 As Decimal
        ' The net amount from txtNetto is the base for every installment amount. Val parses the
        ' normalized text, so unparsable text counts as 0.
        importo = CDec(Val(Formatting.AmountFormatter.NormalizeDecimalText(Me.txtNetto.Text)))
        ' When chkNoScadAliq is checked the percentages are ignored and no field is changed.
        If Not Me.chkNoScadAliq.Checked Then
            rata0 = CDec(Val(Formatting.AmountFormatter.NormalizeDecimalText(Me.txtAliqRata0.Text)))
            rata1 = CDec(Val(Formatting.AmountFormatter.NormalizeDecimalText(Me.txtAliqRata1.Text)))
            rata2 = CDec(Val(Formatting.AmountFormatter.NormalizeDecimalText(Me.txtAliqRata2.Text)))
            rata3 = CDec(Val(Formatting.AmountFormatter.NormalizeDecimalText(Me.txtAliqRata3.Text)))
            Dim tot_perc As Decimal
            tot_perc = 0
            tot_perc = tot_perc + rata0
            tot_perc = tot_perc + rata1
            tot_perc = tot_perc + rata2
            tot_perc = tot_perc + rata3
            ' A nonzero percentage in the slot being edited also ticks that slot's due-date
            ' checkbox. Other slots' checkboxes are left as they are.
            If a = 0 Then If rata0 <> 0 Then Me.chkScade0.Checked = True
            If a = 1 Then If rata1 <> 0 Then Me.chkScade1.Checked = True
            If a = 2 Then If rata2 <> 0 Then Me.chkScade2.Checked = True
            If a = 3 Then If rata3 <> 0 Then Me.chkScade3.Checked = True
            ' If the four percentages add up to more than 100, only the edited slot is reset to 0
            ' percent and 0 amount. The other slots keep their values.
            If tot_perc > 100 Then
                QuickMastro.MsgBoxOverrides.MsgBox(My.Resources.Resource.UI_MSG_ERRORE_SEN_DISP, MsgBoxStyle.Information, My.Resources.Resource.UI_PROMPT_IMMISSIONE_ERRATA)
                If a = 0 Then Me.txtAliqRata0.Text = Formatting.AmountFormatter.FormatDecimal(0, 2) : rata0 = 0
                If a = 0 Then Me.txtRataScad0.Text = Formatting.AmountFormatter.FormatDecimal(0, 2)
                If a = 1 Then Me.txtAliqRata1.Text = Formatting.AmountFormatter.FormatDecimal(0, 2) : rata1 = 0
                If a = 1 Then Me.txtRataScad1.Text = Formatting.AmountFormatter.FormatDecimal(0, 2)
                If a = 2 Then Me.txtAliqRata2.Text = Formatting.AmountFormatter.FormatDecimal(0, 2) : rata2 = 0
                If a = 2 Then Me.txtRataScad2.Text = Formatting.AmountFormatter.FormatDecimal(0, 2)
                If a = 3 Then Me.txtAliqRata3.Text = Formatting.AmountFormatter.FormatDecimal(0, 2) : rata3 = 0
                If a = 3 Then Me.txtRataScad3.Text = Formatting.AmountFormatter.FormatDecimal(0, 2)
            End If
            Dim objetoSimulado As Decimal
            Dim total As Decimal
            Dim indMayor As Integer
            Dim mayor As Decimal
            Dim indice As Integer
            total = 0
            indMayor = 0
            mayor = 0
            ' Each amount is the percentage of the net amount rounded to 2 decimals. The loop also
            ' tracks the largest amount. The comparison is strict, so on a tie the lowest index
            ' wins, and with all amounts at 0 the index stays 0.
            For indice = 0 To 3
                objetoSimulado = 0
                If indice = 0 Then
                    objetoSimulado = Math.Round(rata0 * importo / 100, 2)
                    Me.txtRataScad0.Text = Formatting.AmountFormatter.FormatDecimal(objetoSimulado, 2)
                End If
                If indice = 1 Then
                    objetoSimulado = Math.Round(rata1 * importo / 100, 2)
                    Me.txtRataScad1.Text = Formatting.AmountFormatter.FormatDecimal(objetoSimulado, 2)
                End If
                If indice = 2 Then
                    objetoSimulado = Math.Round(rata2 * importo / 100, 2)
                    Me.txtRataScad2.Text = Formatting.AmountFormatter.FormatDecimal(objetoSimulado, 2)
                End If
                If indice = 3 Then
                    objetoSimulado = Math.Round(rata3 * importo / 100, 2)
                    Me.txtRataScad3.Text = Formatting.AmountFormatter.FormatDecimal(objetoSimulado, 2)
                End If
                total = total + objetoSimulado
                If objetoSimulado > mayor Then
                    indMayor = indice
                    mayor = objetoSimulado
                End If
            Next indice
            Dim dif As Decimal
            ' The gap left by rounding is added to the largest installment only when it is nonzero
            ' and under 0.04. For example, a net amount of 100.00 split 33.33/33.33/33.33 gives
            ' three amounts of 33.33 that total 99.99. The gap is 0.01, so slot 0 becomes 33.34.
            ' Larger gaps, such as percentages that deliberately total 50, are left alone.
            dif = Math.Round(importo - total, 2)
            If Math.Abs(dif) > 0 And (Math.Abs(dif) < 0.04) Then
                ' After the adjusted amount is written, RecalculateInstallments is called for that
                ' slot only, so its other fields follow the changed amount.
                If indMayor = 0 Then
                    Me.txtRataScad0.Text = Formatting.AmountFormatter.FormatDecimal(mayor + dif, 2)
                    RecalculateInstallments(0)
                ElseIf indMayor = 1 Then
                    Me.txtRataScad1.Text = Formatting.AmountFormatter.FormatDecimal(mayor + dif, 2)
                    RecalculateInstallments(1)
                ElseIf indMayor = 2 Then
                    Me.txtRataScad2.Text = Formatting.AmountFormatter.FormatDecimal(mayor + dif, 2)
                    RecalculateInstallments(2)
                ElseIf indMayor = 3 Then
                    Me.txtRataScad3.Text = Formatting.AmountFormatter.FormatDecimal(mayor + dif, 2)
                    RecalculateInstallments(3)
                Else
                End If
            Else
            End If
        Else ' se non devo considerare le aliquote
        End If
    End Sub

End Class
End Namespace
