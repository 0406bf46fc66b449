' Handles keyboard shortcuts and control events for an invoice form built around the flexFatture
' grid and its header fields. HandleKeyDown is the hub: it handles form-wide keys (Enter, Escape,
' F10, F2, F9, F4) first, then grid-only keys that write marker texts into fixed columns, insert
' or remove rows, and call RecalculateTotals. The remaining handlers validate the document date,
' search the grid, open related dialogs and split a multi-part cell into several rows. Shared
' state ties them together: _isBusy suppresses date validation, and _hasPendingEdits stops the
' cell-change handler from reacting to its own edits.
Imports System.ComponentModel
Imports QuickMastro

Namespace Invoicing7
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Checks run in a fixed order and most branches leave the Sub, so a key reaches the grid
    ''' section only if no form-wide branch took it. Only some branches set Handled; F6, F1, F3, F8,
    ''' F5 and F12 leave the Sub without setting it.
    ''' </summary>
    Private Sub HandleKeyDown(ByVal sender As Object, ByVal eventArgs As KeyEventArgs) Handles MyBase.KeyDown
        Dim KeyCode As Integer = eventArgs.KeyCode

        Dim ctl_name As String
        Dim i_selrow As Integer
        Dim i_selcol As Integer
        Dim i_selrow0 As Integer
        Dim i_posi As Integer
        Dim mCol As Integer
        Dim mRow As Integer

        Dim xRow As Short
        Dim y_Lotti As GridForms.GridSelectionForm

        ' Enter on a blank customer code writes "0" and stops there, so no other key logic runs
        ' for that keystroke.
        If KeyCode = Keys.Enter And ActiveControl.Name = "txtCliente" Then
            If Trim(txtCliente.Text) = "" Then
                txtCliente.Text = "0"
                Exit Sub
            End If
        End If

        If KeyCode = Keys.None Then Exit Sub

        ' Both exit paths set DialogResultCode to 27, the numeric value of Keys.Escape, and set
        ' HasUnsavedChanges. If the user cancels the prompt, handling falls through, and no later
        ' branch acts on Escape.
        If KeyCode = Keys.Escape Then
            ' ESC = CHIUDE LA SCHEDA DATI
            If _isCancelOnly = True Then
                DialogResultCode = 27
                HasUnsavedChanges = True
                Me.Close()
                Exit Sub
            Else
                ' CHIEDE CONFERMA PRIMA DI USCIRE
                If MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(97992), vbOKCancel + vbInformation, Resources2.StringTable.GetString2(1720)) = vbOK Then
                    ' Only the confirmed path calls NotifyInvoiceChanged; the cancel-only path
                    ' closes without it.
                    Call NotifyInvoiceChanged()
                    DialogResultCode = 27
                    HasUnsavedChanges = True
                    Me.Close()
                    Me.Close()
                    Exit Sub
                End If
            End If
        End If

        '    F10 = SALVA LE MODIFICHE ALLA SCHEDA VENDITA
        If KeyCode = Keys.F10 Then
            ' mCol receives the current row index and is what indexes get_TextMatrix below. Totals
            ' are recalculated before saving only when at least one of columns 0, 1, 3 or 5 in
            ' that row has text.
            If Me.ActiveControl.Name = "flexFatture" Then
                With flexFatture
                    mCol = flexFatture.CurrentCell.RowIndex
                    mRow = flexFatture.CurrentCell.ColumnIndex
                    'SOLO SE NON E' UNA RIGA VUOTA
                    If Not (Len(Trim(.get_TextMatrix(mCol, 0))) = 0 And Len(Trim(.get_TextMatrix(mCol, 1))) = 0 And Len(Trim(.get_TextMatrix(mCol, 3))) = 0 And Len(Trim(.get_TextMatrix(mCol, 5))) = 0) Then
                        Call RecalculateTotals(False)
                    End If
                End With
            End If
            ' Clearing _isBusy lets handlers that check it, such as ValidateDocumentDate, run
            ' again during and after the save.
            _isBusy = False
            Call OnSaveClick(cmdOK, New System.EventArgs())
            eventArgs.Handled = True
            Return
        End If

        ' F2 needs a non-blank customer code. Without one it only shows a message; with one it
        ' runs the import and puts focus back on the grid.
        If KeyCode = Keys.F2 Then
            If Trim(txtCliente.Text) = "" Then
                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(99884), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                eventArgs.Handled = True
                Return
            Else
                Call ImportFromApollo()

                flexFatture.Focus()
                eventArgs.Handled = True
                Return
            End If
        End If

        ' F9 confirms as the OK button does, only in _cancelMode.
        If KeyCode = Keys.F9 And _cancelMode Then
            ' The save handler is called with Nothing for both arguments, so it must not depend on
            ' sender or eventArgs.
            eventArgs.Handled = True
            Call OnSaveClick(Nothing, Nothing)
            Return
        End If

        ' Unlike OpenCustomerSearch, F4 opens the account form without loading the current
        ' customer into it.
        If KeyCode = Keys.F4 Then
            eventArgs.Handled = True
            Dim objMemento As New Invoicing2.AccountEntryForm
            objMemento.ShowDialog()
            Return
        End If

        ' Grid shortcuts apply only when the grid has focus or the active control has no name. Any
        ' exception below ends the key handling with a message.
        ctl_name = UCase(Trim(Me.ActiveControl.Name))
        ' The name is compared in upper case, so any casing of the grid name qualifies. An empty
        ' name also enables the grid shortcuts.
        If ctl_name = "FLEXFATTURE" Or ctl_name = "" Then
            Try
                ' F7 is checked before CurrentCell is read below, so it does not depend on there
                ' being a current cell.
                If KeyCode = Keys.F7 Then
                    Call RecalculateNetPrice()
                    eventArgs.Handled = True
                    Exit Sub
                End If

                ' If the grid has no current cell, these reads throw and the Catch block shows the
                ' message instead.
                i_selcol = flexFatture.CurrentCell.ColumnIndex
                i_posi = flexFatture.CurrentCell.ColumnIndex
                i_selrow = flexFatture.CurrentCell.RowIndex

                ' Up on row 0 suppresses the key and resets the grid's next position to row 0,
                ' column 0. It returns to the first header tab and the customer box only when the
                ' cursor is also in column 0.
                If KeyCode = Keys.Up Then
                    'se sta sulla prima riga delle fatture e preme UP allora torna al cliente
                    If i_selrow = 0 Then
                        eventArgs.SuppressKeyPress = True
                        flexFatture.NextCurrentRow = 0
                        flexFatture.NextCurrentCol = 0
                        If i_selcol = 0 Then
                            ssTAB_FT_HEADER.SelectTab(0)
                            txtCliente.Focus()
                        End If
                        Exit Sub
                    End If
                End If
                ctl_name = Me.ActiveControl.Name

                ' F6 writes a marker into column 0 and lets FillInvoiceRows return the row to move
                ' to. The next column depends on RecentFiles(BranchId): a value of 4 or 0 selects
                ' column 0, anything else selects column 2. A non-numeric value makes CDbl throw,
                ' which is caught below.
                If eventArgs.KeyValue = Keys.F6 Then
                    flexFatture.set_TextMatrix(i_selrow, 0, Resources2.StringTable.GetString2(480))
                    i_selrow0 = FillInvoiceRows(i_selrow, True)
                    RecalculateTotals(False)
                    flexFatture.NextCurrentRow = i_selrow0
                    If CDbl(SessionState.AppState.RecentFiles(BranchId)) = 4 Or CDbl(SessionState.AppState.RecentFiles(BranchId)) = 0 Then
                        flexFatture.NextCurrentCol = 0
                    Else
                        flexFatture.NextCurrentCol = 2
                    End If
                    Exit Sub
                End If

                If eventArgs.KeyValue = Keys.F12 Then
                    ' Each non-blank, trimmed item from the dialog becomes a new row at
                    ' consecutive positions starting at the current row, so the items keep their
                    ' order. For example, with the current row at 5 and items A and B, A is
                    ' written at row 5 and B at row 6.
                    y_Lotti = New GridForms.GridSelectionForm
                    y_Lotti.ShowDialog()
                    If y_Lotti.Accepted Then
                        Dim lista_lotti As List(Of String) = y_Lotti.GetNonBlankItems()

                        xRow = flexFatture.CurrentCell.RowIndex
                        For Each sLotto As String In lista_lotti
                            Dim cLotto As String = Trim(sLotto)
                            If cLotto <> "" Then
                                With flexFatture
                                    .AddItem("", xRow)
                                    .set_TextMatrix(xRow, 0, Resources2.StringTable.GetString2(30530))
                                    .set_TextMatrix(xRow, 1, cLotto)
                                    .set_TextMatrix(xRow, 2, Resources2.StringTable.GetString2(480))
                                    .set_TextMatrix(xRow, 3, Resources2.StringTable.GetString2(480))
                                    .set_TextMatrix(xRow, 4, Resources2.StringTable.GetString2(480))
                                    xRow = xRow + 1
                                End With
                            End If
                        Next
                    End If

                    ' The dialog is closed whether or not it was accepted. There is no Exit Sub
                    ' here, but no later branch matches F12.
                    y_Lotti.Close()
                End If

                If eventArgs.KeyValue = Keys.F1 Then
                    ' The VAT lookup runs only when column 11 is visible and is the current
                    ' column. The chosen code goes to column 11 and the rate to column 12, and
                    ' totals are then recalculated.
                    If Not flexFatture.get_ColHidden(11) And i_selrow >= 0 And i_posi = 11 Then

                        Dim y_Mess As New VatRates.VatRateForm
                        y_Mess._selectedCode = ""
                        y_Mess.SetupGrid()
                        y_Mess.ShowDialog()
                        Dim s_messaggio As String = Trim(y_Mess._selectedCode)
                        Dim lloutput As String = y_Mess._selectedDescription
                        Dim i As String = y_Mess._selectedRate
                        y_Mess.Close()

                        With flexFatture
                            .set_TextMatrix(i_selrow, 11, s_messaggio)
                            .set_TextMatrix(i_selrow, 12, i)
                        End With

                        RecalculateTotals(False)

                        Exit Sub
                    End If

                End If

                ' F3 fills columns 0, 2, 3, 13 and 4 of the current row without inserting one,
                ' then moves the cursor to column 1 of that row for typing. The column-0 marker is
                ' one that SplitMultiValueCell recognises.
                If eventArgs.KeyValue = Keys.F3 Then
                    With flexFatture
                        .set_TextMatrix(i_selrow, 0, Resources2.StringTable.GetString2(31160))
                        .set_TextMatrix(i_selrow, 2, Resources2.StringTable.GetString2(16796))
                        .set_TextMatrix(i_selrow, 3, Resources2.StringTable.GetString2(480))
                        .set_TextMatrix(i_selrow, 13, Resources2.StringTable.GetString2(16796))
                        .set_TextMatrix(i_selrow, 4, Resources2.StringTable.GetString2(1580))
                        .CurrentCell = .Item(1, i_selrow)
                    End With
                    Exit Sub
                End If

                ' 10-01-2025 F8 inserisce riga con comando vuoto
                If eventArgs.KeyValue = Keys.F8 Then
                    ' Unlike F3, this inserts a row at the current position first, so the existing
                    ' row moves down and the new row receives the texts.
                    With flexFatture
                        Dim i_norm As Short = i_selrow

                        .AddItem("", i_norm)
                        .set_TextMatrix(i_selrow, 0, Resources2.StringTable.GetString2(30530))
                        .set_TextMatrix(i_selrow, 2, Resources2.StringTable.GetString2(480))
                        .set_TextMatrix(i_selrow, 3, Resources2.StringTable.GetString2(480))
                        .set_TextMatrix(i_selrow, 13, Resources2.StringTable.GetString2(480))
                        .set_TextMatrix(i_selrow, 4, Resources2.StringTable.GetString2(1580))
                        .CurrentCell = .Item(1, i_selrow)
                    End With
                    Exit Sub
                End If

                ' 10-01-2025 F5 cancella riga senza confermare
                If eventArgs.KeyValue = Keys.F5 Then

                    ' Removing the current row and then appending a filler row keeps the row count
                    ' unchanged before the totals are recalculated.
                    With flexFatture
                        .RemoveItem(i_selrow)
                        .AddItem(Resources2.StringTable.GetString2(480), -1)

                        RecalculateTotals(False)
                    End With

                    Exit Sub
                End If

            Catch x As Exception
                MsgBoxOverrides.MsgBox(x.Message, MsgBoxStyle.OkOnly, "")
            End Try
        End If
    End Sub

    ''' <summary>
    ''' Each time the grid gains focus, the status bar is refreshed.
    ''' </summary>
    Private Sub OnRefreshRequested(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles flexFatture.Enter
        Call UpdateStatusBar()
    End Sub

    Private Sub ValidateDocumentDate(eventSender As System.Object, eventArgs As System.ComponentModel.CancelEventArgs) Handles txtDataDoc.Validating
        Dim y_data As Date

        ' While _isBusy is set, the date is not checked at all. Validation never sets Cancel, so
        ' focus is never held in the box.
        If _isBusy Then Exit Sub
        If txtDataDoc.Text.Trim = "" Then
            txtDataDoc.Text = SessionState.AppState.CurrentDateTimeText
        End If

        ' The year is taken from characters 7 to 10, which assumes a dd/MM/yyyy layout in both
        ' texts. For example, "15/03/2026" against a current text ending in 2025 fails: it shows
        ' the message and resets the box to the current date. A lower year only warns and keeps
        ' the entered date.
        If Val(Mid(txtDataDoc.Text, 7, 4)) > Val(Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)) Or IsDate(txtDataDoc.Text) = False Then
            MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(62608), vbInformation, Resources2.StringTable.GetString2(53912))
            txtDataDoc.Text = SessionState.AppState.CurrentDateTimeText
        ElseIf Val(Mid(txtDataDoc.Text, 7, 4)) < Val(Mid(SessionState.AppState.CurrentDateTimeText, 7, 4)) Then
            MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(62644), vbInformation, Resources2.StringTable.GetString2(1720))
        End If
        y_data = txtDataDoc.Text
        ' A later check compares the date with Now using the interval from the string table. A
        ' positive difference only shows a warning that includes today's date.
        If DateDiff(Resources2.StringTable.GetString2(98066), Now, y_data) > 0 Then
            MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(96832) & Format(Now, "dd/MM/yyyy"), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
        End If

    End Sub

    ''' <summary>
    ''' Moves the grid's view and cursor back to the top-left cell.
    ''' </summary>
    Private Sub ResetGridScroll(eventSender As Object, eventArgs As EventArgs) Handles cmdTopRow0.Click
        flexFatture.TopRow = 0
        flexFatture.Row = 0
        flexFatture.Col = 0
        flexFatture.Refresh()
    End Sub

    Private Sub OpenDocumentReference(eventSender As Object, eventArgs As EventArgs) Handles cmdStampa.Click
        Dim y_aliq As ReportPrinting2.PrintPreviewForm

        ' A zero or non-numeric invoice number opens nothing. Otherwise the number is formatted
        ' with a string-table format, and the preview is opened with document type "V" for this
        ' branch.
        If Val(Me.InvoiceNumberTextBox.Text) <> 0 Then
            y_aliq = New ReportPrinting2.PrintPreviewForm
            y_aliq.Category = BranchId
            y_aliq.BaseAddress = Val(Me.InvoiceNumberTextBox.Text).ToString(Resources2.StringTable.GetString2(894))
            y_aliq.DocumentType = "V"
            y_aliq.ShowDialog()
        End If

    End Sub

    Private Sub FindNextRowByText(eventSender As Object, eventArgs As EventArgs) Handles btnRicercaTesto.Click
        Dim s_descr As String
        Dim f_descr As Integer
        Dim i_start As Integer
        Dim i As Integer

        Dim tFG As UC_FLEXGRID.UC_DataGridView = flexFatture

        ' The search starts on the row after the current cell, or at Row when there is no current
        ' cell. It does not wrap, so a search started on the last row always ends in the not-found
        ' message.
        i_start = tFG.Row
        If (tFG.CurrentCell IsNot Nothing) Then
            i_start = tFG.CurrentCell.RowIndex + 1
        End If

        s_descr = Trim(txtTestoDaCercare.Text)
        f_descr = -1
        For i = i_start To tFG.RowCount - 1
            ' Only column 1 is searched, for a substring match. An empty search text makes InStr
            ' return 1, so it matches the first row scanned.
            If InStr(1, Trim(tFG.get_TextMatrix(i, 1)), s_descr) > 0 Then
                f_descr = i
                Exit For
            End If
        Next   'i

        If f_descr >= 0 Then
            tFG.TopRow() = f_descr
            tFG.Row() = f_descr
            tFG.Col = 1
        Else
            MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(98254), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
        End If

        tFG.Refresh()

    End Sub

    Private Sub EditExchangeRate(eventSender As Object, eventArgs As EventArgs) Handles cmdMultiValuta.Click
        Dim riv As New CashChangeForm.CashChangeDialog

        ' The current value and ISO code are copied into the dialog and copied back after it
        ' closes, whatever way it was closed.
        With riv
            .ChannelIndex = BranchId
            .EnteredValue = txtChange_Val.Text
            .txtChange_Val.Text = txtChange_Val.Text
            .txtChange_ISO.Text = txtChange_ISO.Text
            .ShowDialog()
            txtChange_Val.Text = .txtChange_Val.Text
            txtChange_ISO.Text = .txtChange_ISO.Text
            .Close()
            .Dispose()
        End With
    End Sub

    Private Sub OnGridCellClick(eventSender As Object, eventArgs As DataGridViewCellEventArgs) Handles flexFatture.CellContentClick

    End Sub

    Private Sub OnNoOpClick(eventSender As Object, eventArgs As EventArgs) Handles txtCliente.TextChanged

    End Sub

    ''' <summary>
    ''' Splits the column-1 text of a row into several rows when that text contains the separator
    ''' from the string table.
    ''' </summary>
    Private Sub SplitMultiValueCell(eventSender As Object, eventArgs As DataGridViewCellEventArgs) Handles flexFatture.CellValueChanged
        Dim s_tasto0 As String
        Dim s_merc2 As Object
        Dim vett_art() As String
        Dim n_art As Integer

        ' 17-01-2025 separazione del memo del documento in più righe
        If Me.Visible And Not _hasPendingEdits Then

            _hasPendingEdits = True

            s_tasto0 = flexFatture.get_TextMatrix(eventArgs.RowIndex, 0)

            ' Only edits to column 1 qualify, and only in rows whose column 0 starts with one of
            ' the two markers written by F3, F8 and F12.
            If eventArgs.ColumnIndex = 1 And (s_tasto0.StartsWith(Resources2.StringTable.GetString2(31160).Trim) Or s_tasto0.StartsWith(Resources2.StringTable.GetString2(30530).Trim)) Then
                s_merc2 = flexFatture.get_TextMatrix(eventArgs.RowIndex, 1).TrimEnd()
                vett_art = s_merc2.Replace(Resources2.StringTable.GetString2(11544), "").Split(Resources2.StringTable.GetString2(2238))

                ' When the text has three parts and the row is R, part one stays in row R and
                ' parts two and three go to new rows R+1 and R+2.
                If vett_art.Length > 1 Then
                    Dim first As Boolean = True

                    n_art = eventArgs.RowIndex + 1
                    For Each x_merce As String In vett_art
                        Try
                            If first Then
                                first = False

                                ' Committing the pending edit first means the cell edit in
                                ' progress does not overwrite the first part.
                                flexFatture.EndEdit()
                                flexFatture.Update()

                                flexFatture.set_TextMatrix(eventArgs.RowIndex, 1, x_merce)
                            Else
                                ' inserisce una riga copiando quella di partenza
                                Dim dgrow As DataGridViewRow = flexFatture.Rows(eventArgs.RowIndex).Clone

                                ' Each new row starts as a copy of the source row. Every column's
                                ' text is then copied across, and column 1 is replaced with its
                                ' own part.
                                flexFatture.Rows.InsertCopy(eventArgs.RowIndex, n_art)

                                For col As Integer = 0 To flexFatture.ColumCount - 1
                                    flexFatture.set_TextMatrix(n_art, col, flexFatture.get_TextMatrix(eventArgs.RowIndex, col))
                                Next ' col
                                flexFatture.set_TextMatrix(n_art, 1, x_merce)
                                n_art = n_art + 1

                            End If

                        Catch ex As Exception
                            ' A failure on one part is only written to the console, and the loop
                            ' goes on with the next part.
                            Console.WriteLine(ex.Message)
                        End Try
                    Next

                    flexFatture.Update()
                    flexFatture.Refresh()
                End If
            End If

            ' The guard is cleared on every path through the block, whether or not a split
            ' happened.
            _hasPendingEdits = False
        End If

    End Sub

    Private Sub UpdateCustomerButtonVisibility(eventSender As Object, eventArgs As EventArgs) Handles txtCliente.Validated
        ' The edit button shows only for a seven-character code whose value is above 1000001. For
        ' example, "1000002" shows it, while "1000001" and "0" hide it.
        If txtCliente.Text.Trim.Length = 7 AndAlso Val(txtCliente.Text.Trim) > 1000001 Then
            btnModCliente.Visible = True
        Else
            btnModCliente.Visible = False
        End If
    End Sub

    Private Sub OpenCustomerSearch(eventSender As Object, eventArgs As EventArgs) Handles btnModCliente.Click
        Dim y As New Invoicing2.AccountEntryForm

        ' Unlike the F4 shortcut, this loads the account for the current customer code before
        ' showing the form.
        y.LoadAccount(txtCliente.Text)
        y.ShowDialog()

    End Sub

    Private Sub OnGridScroll(ByVal eventSender As Object, ByVal eventArgs As ScrollEventArgs) Handles flexFatture.Scroll
        ' Scrolling makes the helper redraw the rows now visible in the grid.
        Call Lookup.ScheduleHelper.InvalidateVisibleRows(flexFatture)
    End Sub
End Class

End Namespace
