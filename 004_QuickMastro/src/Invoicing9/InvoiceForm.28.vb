' Handles the keyboard and validation events of an invoice form whose row grid, header fields, due
' dates and installment amounts are edited here. Function keys pressed in the grid insert,
' overwrite or delete rows, and RecalculateTotals runs after the changes that affect amounts.
' Function keys caught at form level cancel, confirm, load rows or open dialogs. The document-date
' and due-date validators fall back to the document date and share UpdateDueDate to refresh the
' day labels. RecalculateInstallments splits txtNetto by four percentages and puts a small
' rounding remainder on the largest installment.
Imports QuickMastro
Imports Resources2
Imports SessionState
Imports Formatting

Namespace Invoicing9
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set to 27, the same value as Keys.Escape, only on the Escape paths of FormKeyDown, always
    ''' together with IsCancelledExit = True just before the form closes.
    ''' </summary>
    Public ExitCode As Integer

    ''' <summary>
    ''' Reads the current cell once and then tests each function key in turn. Every matched branch
    ''' ends with Exit Sub except F12, which falls through to tests that cannot match. Any
    ''' exception, including a failed CDbl or a failed dialog, is shown in a MsgBox and not raised
    ''' out of the event.
    ''' </summary>
    Private Sub GridKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles flexFatture.KeyDown
        Try
            Dim startCol, col, row As Integer

            startCol = flexFatture.CurrentCell.ColumnIndex

            col = flexFatture.CurrentCell.ColumnIndex
            row = flexFatture.CurrentCell.RowIndex
            ' Up on the first row: back to the header
            If (e.KeyCode = Keys.Up) Then
                ' Only row 0 is handled. Up on a lower row is not suppressed, so the grid moves
                ' normally. Focus leaves for the first tab and txtCliente only when the key was
                ' pressed in column 0.
                If (row = 0) Then
                    e.SuppressKeyPress = True
                    Me.flexFatture.NextCurrentRow = 0
                    Me.flexFatture.NextCurrentCol = 0
                    If (startCol = 0) Then
                        ssTAB_FT_HEADER.SelectTab(0)
                        Me.txtCliente.Focus()
                    End If
                    Return
                End If
            End If


            Dim controlName As String

            ' The F1, F3, F5, F6 and F8 branches require this name to equal string table entry
            ' 26644. F12 does not test it.
            controlName = Me.ActiveControl.Name
            Dim descr, code, rate As String
            Dim newRow As Integer


            ' The row index returned by EditInvoiceRow becomes the next current row. The next
            ' column depends on AppState.RecentFiles(SearchMode): a value of 0 or 4 gives column
            ' 0, and any other numeric value gives column 2.
            If e.KeyValue = Keys.F6 And controlName = StringTable.GetString2(26644) Then
                flexFatture.TextMatrix(row, 0) = StringTable.GetString2(480)
                newRow = EditInvoiceRow(row, True)

                RecalculateTotals(False)
                Me.flexFatture.NextCurrentRow = newRow
                If CDbl(AppState.RecentFiles(SearchMode)) = 4 Or CDbl(AppState.RecentFiles(SearchMode)) = 0 Then
                    flexFatture.NextCurrentCol = 0
                Else
                    Me.flexFatture.NextCurrentCol = 2
                End If

                Exit Sub
            End If

            If (e.KeyValue = Keys.F12) Then

                ' The Using block disposes the selection dialog whether or not it was accepted.
                Using selectForm As New GridForms.GridSelectionForm
                selectForm.ShowDialog()
                If selectForm.Accepted = True Then
                    ' Each non-blank trimmed item is inserted at rowIdx, and rowIdx then
                    ' increases, so the items keep their dialog order. For example, with the
                    ' cursor on row 5, items A and B land on rows 5 and 6, and the former row 5
                    ' moves to row 7.
                    Dim items As List(Of String) = selectForm.GetNonBlankItems()

                    Dim rowIdx As Short
                    rowIdx = CShort(flexFatture.CurrentCell.RowIndex)
                    Dim item As String
                    For Each entry As String In items
                        item = Trim(entry)
                        If item <> "" Then
                            With flexFatture
                                .AddItem("", rowIdx)
                                ' Inserted rows get the same column 0 marker (entry 30530) that F8
                                ' gives its description rows, and entry 480 in columns 2 to 4.
                                .TextMatrix(rowIdx, 0) = StringTable.GetString2(30530)
                                .TextMatrix(rowIdx, 1) = item
                                .TextMatrix(rowIdx, 2) = StringTable.GetString2(480)
                                .TextMatrix(rowIdx, 3) = StringTable.GetString2(480)
                                .TextMatrix(rowIdx, 4) = StringTable.GetString2(480)
                                rowIdx = CShort(rowIdx + 1)
                            End With

                            ' The cap is checked after every insert. Rows beyond 1480 are cut, and
                            ' a failure to resize is shown rather than thrown.
                            If flexFatture.RowCount > 1480 Then
                                Try
                                    flexFatture.RowCount = 1480
                                Catch ex As Exception
                                    MsgBox(ex.Message)
                                End Try

                            End If
                        End If
                    Next

                End If
                selectForm.Close()
                End Using
            End If


            If e.KeyValue = Keys.F1 And controlName = StringTable.GetString2(26644) Then
                ' F1 acts only when column 11 is visible and the cursor is in it. In every other
                ' column the key falls through with no effect.
                If flexFatture.ColHidden(11) = False And row >= 0 And col = 11 Then

                    Dim frm As New VatRates.VatRateForm
                    ' Cleared before the dialog so that a blank code afterwards means nothing was
                    ' picked, and the handler then exits without touching the row.
                    frm._selectedCode = ""

                    frm.SetupGrid()

                    frm.ShowDialog()

                    code = Trim(frm._selectedCode)
                    descr = frm._selectedDescription
                    rate = frm._selectedRate

                    frm.Close()
                    If code = "" Then Exit Sub

                    With flexFatture


                        ' Only the code and the rate are written, into columns 11 and 12, and the
                        ' totals are then recomputed from them.
                        .TextMatrix(row, 11) = code
                        .TextMatrix(row, 12) = rate



                    End With

                    RecalculateTotals(False)

                    Exit Sub
                End If
            End If


            ' riga fatture
            If e.KeyValue = Keys.F3 And controlName = StringTable.GetString2(26644) Then

                With flexFatture

                    ' F3 overwrites the current row in place without inserting. Column 6 is set
                    ' from txtCodIVAPredf only when that box is non-blank; otherwise the row keeps
                    ' its text there. The cursor then moves to column 1 of the same row.
                    .TextMatrix(row, 0) = StringTable.GetString2(31160)
                    .TextMatrix(row, 2) = StringTable.GetString2(16796)
                    .TextMatrix(row, 3) = StringTable.GetString2(480)
                    .TextMatrix(row, 13) = StringTable.GetString2(16796)
                    .TextMatrix(row, 4) = StringTable.GetString2(1580)

                    If Trim(txtCodIVAPredf.Text) <> "" Then
                        .TextMatrix(row, 6) = txtCodIVAPredf.Text
                    End If

                    flexFatture.CurrentCell = flexFatture(1, row)

                End With

                Exit Sub
            End If

            ' riga di descrizione
            If e.KeyValue = Keys.F8 And controlName = StringTable.GetString2(26644) Then

                With flexFatture

                    Dim insertRow As Short
                    insertRow = CShort(row)


                    ' F8 inserts a blank row at the current index, which pushes the existing row
                    ' down, and then fills the new row at the same index. The same 1480-row cap as
                    ' F12 follows.
                    .AddItem("", insertRow)

                    .TextMatrix(row, 0) = StringTable.GetString2(30530)
                    .TextMatrix(row, 2) = StringTable.GetString2(480)
                    .TextMatrix(row, 3) = StringTable.GetString2(480)
                    .TextMatrix(row, 13) = StringTable.GetString2(480)
                    .TextMatrix(row, 4) = StringTable.GetString2(1580)

                    flexFatture.CurrentCell = flexFatture(1, row)
                    If flexFatture.RowCount > 1480 Then
                        Try
                            flexFatture.RowCount = 1480
                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try

                    End If
                End With

                Exit Sub
            End If

            'elimina voce di fattura
            If e.KeyValue = Keys.F5 And controlName = StringTable.GetString2(26644) Then
                With flexFatture
                    ' Removes the current row and then adds one row with entry 480, so the grid
                    ' keeps the row count it had before. The totals are recomputed because the
                    ' removed row may have carried amounts.
                    .RemoveItem(row)
                    .AddItem(StringTable.GetString2(480))
                End With


                RecalculateTotals(False)
                Exit Sub
            End If


            Exit Sub
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try
    End Sub


    ''' <summary>
    ''' Keys are tested in a fixed order: Return, Escape, F10, F2, F7, then F9 twice and F4. Each
    ''' handled key returns early, so a later test never sees a key an earlier one consumed.
    ''' </summary>
    Private Sub FormKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        ' Return in the control named by entry 27152 fills a blank txtCliente with entry 46 and
        ' stops there.
        If e.KeyCode = Keys.Return And Me.ActiveControl.Name = StringTable.GetString2(27152) Then
            If Trim(txtCliente.Text) = "" Then
                txtCliente.Text = StringTable.GetString2(46)
                Exit Sub
            End If
        End If


        If e.KeyCode = Keys.None Then
            Exit Sub
        End If


        If e.KeyCode = Keys.Escape Then

            ' While IsLoading is set, Escape closes at once without asking. Otherwise the form
            ' closes only after the user confirms with OK, and invoice records are cleared first.
            ' Cancel leaves the form open because no later test matches Escape.
            If Me.IsLoading Then
                ExitCode = 27
                IsCancelledExit = True
                Me.Close()
                Exit Sub
            Else
                If MsgBox(StringTable.GetString2(97992), MsgBoxStyle.OkCancel Or MsgBoxStyle.Information, StringTable.GetString2(1720)) = MsgBoxResult.Ok Then
                    Call ClearInvoiceRecords()
                    ExitCode = 27
                    IsCancelledExit = True
                    Me.Close()
                    Me.Close()
                    Exit Sub
                End If
            End If




        End If


        ' conferma
        If e.KeyCode = Keys.F10 Then
            ' Totals are recomputed only when the grid is active and its current row has text in
            ' column 0, 1, 3 or 5. _isBusy is then cleared before PrepareForm runs as if cmdOK
            ' were clicked, so DocumentDateValidating no longer skips its checks.
            If Me.ActiveControl.Name = StringTable.GetString2(26644) Then
                With Me.flexFatture
                    Dim curRow, curCol As Integer
                    curRow = flexFatture.CurrentCell.RowIndex
                    curCol = flexFatture.CurrentCell.ColumnIndex

                    If Trim(.TextMatrix(curRow, 0)) <> "" Or Trim(.TextMatrix(curRow, 1)) <> "" Or Trim(.TextMatrix(curRow, 3)) <> "" Or Trim(.TextMatrix(curRow, 5)) <> "" Then
                        RecalculateTotals(False)
                    End If
                End With
            End If

            _isBusy = False
            Call PrepareForm(cmdOK, New System.EventArgs())
            e.Handled = True

            Exit Sub


        End If

        ' fatture del cliente selezionato
        If e.KeyCode = Keys.F2 Then
            ' F2 needs a non-blank txtCliente. Otherwise it shows entry 93238, marks the key
            ' handled and loads nothing.
            If Trim(txtCliente.Text) = "" Then
                MsgBox(StringTable.GetString2(93238), MsgBoxStyle.Information, StringTable.GetString2(1720))
                e.Handled = True
                Exit Sub
            End If


            Call LoadInvoiceRowsForClient()
            Me.flexFatture.Focus()
            e.Handled = True
            Exit Sub

        End If

        ' The active control's name is trimmed and upper-cased before it is compared with entry
        ' 98040, so the match ignores case and padding.
        If e.KeyCode = Keys.F7 And UCase(Trim(Me.ActiveControl.Name)) = StringTable.GetString2(98040) Then
            Call RecalculateRowAmount()
            e.Handled = True

            Exit Sub
        End If

        ' The IsCancelMode test must come before the plain F9 test. In cancel mode F9 calls
        ' OnOkClick; otherwise it runs OnCustomerSearchClick with cmdLastDoc as the sender.
        If e.KeyCode = Keys.F9 And IsCancelMode = True Then
            e.Handled = True
            Call OnOkClick(Nothing, Nothing)

            Exit Sub
        End If

        If e.KeyCode = Keys.F9 Then

            Call OnCustomerSearchClick(cmdLastDoc, New System.EventArgs())
            e.Handled = True

            Exit Sub
        End If


        If e.KeyCode = Keys.F4 Then
            e.Handled = True

            ' F4 opens AccountEntryForm modally and disposes of it when it closes.
            Using accountForm As New Invoicing2.AccountEntryForm
                accountForm.ShowDialog()
            End Using
            Exit Sub
        End If

    End Sub


    ''' <summary>
    ''' Runs UpdateStatusBar each time flexFatture gains focus.
    ''' </summary>
    Private Sub HandleFormLoad(ByVal sender As Object, ByVal e As System.EventArgs) Handles flexFatture.Enter

        Call UpdateStatusBar()

    End Sub

    ''' <summary>
    ''' Does nothing while _isBusy is set. A blank box takes AppState.CurrentDateTimeText. The year
    ''' is read as characters 7 to 10 of the text, so both texts must keep the year in that
    ''' position.
    ''' </summary>
    Private Sub DocumentDateValidating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtDataDoc.Validating

        If _isBusy Then Exit Sub

        If Me.txtDataDoc.Text.Trim = "" Then
            Me.txtDataDoc.Text = AppState.CurrentDateTimeText
        End If
        Dim dateText As String
        dateText = txtDataDoc.Text


        ' A year later than the current one, or a text that is not a date, is rejected and
        ' replaced with the current date. An earlier year only raises a warning, and the text is
        ' kept.
        If Val(Mid(dateText, 7, 4)) > Val(Mid(AppState.CurrentDateTimeText, 7, 4)) Or IsDate(txtDataDoc.Text) = False Then

            MsgBox(StringTable.GetString2(62608), MsgBoxStyle.Information, StringTable.GetString2(53912))
            txtDataDoc.Text = AppState.CurrentDateTimeText

        Else
            If Val(Mid(dateText, 7, 4)) < Val(Mid(AppState.CurrentDateTimeText, 7, 4)) Then
                MsgBox(StringTable.GetString2(62644), MsgBoxStyle.Information, StringTable.GetString2(1720))
            End If
        End If
        dateText = txtDataDoc.Text

        Dim d1 As DateTime = CType(dateText, Date)

        ' The interval comes from entry 98066. A positive difference from Now to the document date
        ' only warns, showing Now formatted with entry 1114, and the date stays.
        If DateDiff(StringTable.GetString2(98066), Now, d1, vbSunday, vbFirstJan1) > 0 Then
            MsgBox(StringTable.GetString2(96832) & Format(Now, StringTable.GetString2(1114)), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
        End If

        ' Runs only after the document date is settled. All four day labels are then refreshed
        ' against it, which may also move due dates up to the new document date.
        LoadDueDates()

        Dim V As Integer
        For V = 0 To 3
            UpdateDueDate(V)
        Next

    End Sub


    Private Sub DueDate0Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtScade0.Validating

        ' An unparsable due date is replaced with the document date, so its label then shows 0
        ' days. The other three validators follow the same pattern.
        If Not IsDate(txtScade0.Text) Then

            txtScade0.Text = txtDataDoc.Text
        End If

        UpdateDueDate(0)

    End Sub


    ''' <summary>
    ''' Shows the days from the document date to due date k (0-3) in its label; a due date before
    ''' the document date is moved to it (as the sibling invoice forms' UpdateDueDays do).
    ''' </summary>
    Private Sub UpdateDueDate(ByVal k As Integer)
        Dim dueBox() As mrTextbox.mrTextbox = {txtScade0, txtScade1, txtScade2, txtScade3}
        Dim dayLabel() As Label = {lblGiorni0, lblGiorni1, lblGiorni2, lblGiorni3}
        ' Returns without changes when either text fails to parse, because both are then
        ' Date.MinValue. With a due date 30 days after the document date, the label becomes entry
        ' 480, then "30", then entry 93854.
        Dim docDate As Date = AmountTools.AppHelpers.ParseDate(txtDataDoc.Text), due As Date = AmountTools.AppHelpers.ParseDate(dueBox(k).Text)
        If docDate = Date.MinValue OrElse due = Date.MinValue Then Exit Sub
        If due < docDate Then dueBox(k).Text = txtDataDoc.Text : due = docDate
        dayLabel(k).Text = Resources2.StringTable.GetString2(480) & DateDiff(DateInterval.Day, docDate, due).ToString & Resources2.StringTable.GetString2(93854)
    End Sub

    ''' <summary>
    ''' Same pattern as DueDate0Validating, for the second due date.
    ''' </summary>
    Private Sub DueDate1Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtScade1.Validating


        If Not IsDate(txtScade1.Text) Then

            txtScade1.Text = txtDataDoc.Text
        End If
        UpdateDueDate(1)
    End Sub

    ''' <summary>
    ''' Same pattern as DueDate0Validating, for the third due date.
    ''' </summary>
    Private Sub DueDate2Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtScade2.Validating


        If Not IsDate(txtScade2.Text) Then

            txtScade2.Text = txtDataDoc.Text
        End If
        UpdateDueDate(2)

    End Sub
    ''' <summary>
    ''' Same pattern as DueDate0Validating, for the fourth due date.
    ''' </summary>
    Private Sub DueDate3Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtScade3.Validating

        If Not IsDate(txtScade3.Text) Then

            txtScade3.Text = txtDataDoc.Text
        End If

        UpdateDueDate(3)

    End Sub

    ''' <summary>
    ''' The index names the installment just edited. Only that installment's checkbox or percentage
    ''' is changed; the other three are only recomputed. Nothing happens when chkNoScadAliq is
    ''' checked.
    ''' </summary>
    Private Sub RecalculateInstallments(ByVal index As Integer)

        Dim rata, netto As Decimal
        Dim perc3, perc1, perc0, perc2 As Decimal
        netto = Val(AmountFormatter.NormalizeDecimalText(txtNetto.Text))
        If chkNoScadAliq.Checked = False Then
            perc0 = Val(AmountFormatter.NormalizeDecimalText(txtAliqRata0.Text))
            perc1 = Val(AmountFormatter.NormalizeDecimalText(txtAliqRata1.Text))
            perc2 = Val(AmountFormatter.NormalizeDecimalText(txtAliqRata2.Text))
            perc3 = Val(AmountFormatter.NormalizeDecimalText(txtAliqRata3.Text))
            Dim totPerc As Decimal
            totPerc = 0


            totPerc = totPerc + perc0
            totPerc = totPerc + perc1
            totPerc = totPerc + perc2
            totPerc = totPerc + perc3
            ' The edited installment's checkbox is ticked when its percentage is non-zero. It is
            ' never unticked here.
            If index = 0 Then
                If perc0 <> 0 Then
                    chkScade0.Checked = True
                End If
            End If
            If index = 1 Then
                If perc1 <> 0 Then
                    chkScade1.Checked = True
                End If
            End If
            If index = 2 Then
                If perc2 <> 0 Then
                    chkScade2.Checked = True
                End If
            End If
            If index = 3 Then
                If perc3 <> 0 Then
                    chkScade3.Checked = True
                End If
            End If
            ' When the total passes 100, only the edited installment is reset to zero. For
            ' example, with 40, 40 and 30 and index 2 edited, the 30 becomes 0 and the total is
            ' 80.
            If totPerc > 100 Then
                MsgBox(StringTable.GetString2(98072), MsgBoxStyle.Information, StringTable.GetString2(53912))

                If index = 0 Then
                    Me.txtAliqRata0.Text = AmountFormatter.FormatDecimal(0, 2)
                    perc0 = 0
                    Me.txtRataScad0.Text = AmountFormatter.FormatDecimal(0, 2)
                End If
                If index = 1 Then
                    Me.txtAliqRata1.Text = AmountFormatter.FormatDecimal(0, 2)
                    perc1 = 0
                    Me.txtRataScad1.Text = AmountFormatter.FormatDecimal(0, 2)
                End If
                If index = 2 Then
                    Me.txtAliqRata2.Text = AmountFormatter.FormatDecimal(0, 2)
                    perc2 = 0
                    Me.txtRataScad2.Text = AmountFormatter.FormatDecimal(0, 2)
                End If
                If index = 3 Then
                    Me.txtAliqRata3.Text = AmountFormatter.FormatDecimal(0, 2)
                    perc3 = 0
                    Me.txtRataScad3.Text = AmountFormatter.FormatDecimal(0, 2)
                End If
            End If
            Dim maxRata, totRate, diff As Decimal
            Dim maxIndex As Integer
            totRate = 0
            maxIndex = 0
            maxRata = 0
            Dim n As Integer
            ' Each amount is round(percentage × netto / 100, 2). maxIndex keeps the first strictly
            ' largest amount, so ties go to the lowest index.
            For n = 0 To 3
                rata = 0
                If n = 0 Then
                    rata = Math.Round(perc0 * netto / 100, 2)
                    Me.txtRataScad0.Text = AmountFormatter.FormatDecimal(rata, 2)
                End If
                If n = 1 Then
                    rata = Math.Round(perc1 * netto / 100, 2)
                    Me.txtRataScad1.Text = AmountFormatter.FormatDecimal(rata, 2)
                End If
                If n = 2 Then
                    rata = Math.Round(perc2 * netto / 100, 2)
                    Me.txtRataScad2.Text = AmountFormatter.FormatDecimal(rata, 2)
                End If
                If n = 3 Then
                    rata = Math.Round(perc3 * netto / 100, 2)
                    Me.txtRataScad3.Text = AmountFormatter.FormatDecimal(rata, 2)
                End If

                totRate = totRate + rata

                If rata > maxRata Then
                    maxIndex = n
                    maxRata = rata
                End If

            Next

            ' Only a remainder strictly between 0 and 0.04 is corrected. For example, netto 10.00
            ' at 33.33, 33.33 and 33.34 percent gives 3.33 three times and a diff of 0.01.
            ' Installment 0 becomes 3.34, and RecalculateInstallments2(0) follows. Larger gaps,
            ' such as percentages summing below 100, are left as they are.
            diff = Math.Round(netto - totRate, 2)

            If Math.Abs(diff) > 0 And Math.Abs(diff) < 0.04 Then

                If maxIndex = 0 Then
                    Me.txtRataScad0.Text = AmountFormatter.FormatDecimal(maxRata + diff, 2)
                    ' RecalculateInstallments2 is called only on this correction path, with the
                    ' index of the installment that absorbed the remainder.
                    RecalculateInstallments2(0)

                    Exit Sub
                End If

                If maxIndex = 1 Then
                    Me.txtRataScad1.Text = AmountFormatter.FormatDecimal(maxRata + diff, 2)
                    RecalculateInstallments2(1)
                    Exit Sub
                End If


                If maxIndex = 2 Then
                    Me.txtRataScad2.Text = AmountFormatter.FormatDecimal(maxRata + diff, 2)
                    RecalculateInstallments2(2)
                    Exit Sub
                End If


                If maxIndex = 3 Then
                    Me.txtRataScad3.Text = AmountFormatter.FormatDecimal(maxRata + diff, 2)
                    RecalculateInstallments2(3)
                    Exit Sub
                End If

            End If

        End If

    End Sub

End Class
End Namespace
