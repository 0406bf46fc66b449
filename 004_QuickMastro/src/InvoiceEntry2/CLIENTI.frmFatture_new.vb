' Handles editing of an invoice grid and two header fields on the invoice entry form. Cell edits
' are screened before they start. When an edit ends, the column is normalised: column 3 is
' uppercased, a lookup dialog fills columns 6 and 7, columns 4 and 5 are derived from each other
' through the price in column 2, the price is rounded to a precision set per document kind, and
' column 0 reloads its row; totals are then recalculated. Key handling inserts rows from a
' selection dialog, clears or deletes rows and moves the cursor across cells. The cell text saved
' at end edit is compared on cell leave to decide whether to end the edit.
Option Strict Off
Option Explicit On

Imports App.VatDetails
Imports Calculation
Imports Dialogs
Imports Formatting
Imports GridForms
Imports Lookup
Imports Resources2
Imports SessionState

Namespace InvoiceEntry2
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Runs when a cell edit ends. The trimmed cell text is saved in CurrentCellText first so
    ''' CommitChangedCell can compare against it; if that read fails, the whole handler is skipped.
    ''' Every column branch checks _isBusy except the column 0 branch.
    ''' </summary>
    Private Sub HandleCellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles flexFatture.CellEndEdit

        Dim sValue, xValue, sOggetto, cod_art, s As String
        Dim sPercent As Decimal
        Dim PrezzoSconto As Decimal
        Dim importo_rif As Decimal

        Try
            CurrentCellText = Trim(flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex))
        Catch ex As Exception

            Exit Sub
        End Try

        With flexFatture


            If e.ColumnIndex = 3 And _isBusy = False Then
                sValue = flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex)
                flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex) = UCase(sValue)
            End If

            '-----------
            If e.ColumnIndex = 6 And _isBusy = False Then

                xValue = flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex)
                ' ESC characters (Chr(27)) are replaced with string-table entry 480 before the
                ' text is used as the lookup code. Entry 480 is the same one used elsewhere to
                ' blank cells.
                xValue = Replace(xValue, Chr(27), StringTable.GetString2(480))

                ' The dialog gets the typed code plus the marker "COD_ARTICOLO" in
                ' SelectedDescription. It is shown to the user only when the marker is still there
                ' after PopulateForm; otherwise the values PopulateForm set are used directly. The
                ' resulting code goes back into column 6 and the description into column 7.
                Dim f As New VatRateForm
                f.SelectedCode = Trim(xValue)
                f.SelectedDescription = "COD_ARTICOLO"
                f.PopulateForm()
                f.IsClosing = False

                If f.SelectedDescription = "COD_ARTICOLO" Then
                    f.ShowDialog()
                End If

                sOggetto = f.SelectedCode
                cod_art = f.SelectedDescription
                flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex) = sOggetto

                .TextMatrix(e.RowIndex, e.ColumnIndex + 1) = cod_art  ' ID ARTICOLO

                f.Close()
            End If

            '-----------
            If (e.ColumnIndex = 4 Or e.ColumnIndex = 5) And _isBusy = False Then
                s = flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex)
                ' The typed value in column 4 or 5 is reformatted through FormatDecimalField, with
                ' width 15 and AppState.PaymentTermsDays as the last argument, before the two
                ' columns are linked below.
                DecimalFieldFormatter.FormatDecimalField(CDec(Val(s)), sValue, 15, CShort(AppState.PaymentTermsDays))
                flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex) = sValue

                'ora vado a calcolarmi il valore risultante
                If e.ColumnIndex = 5 And _isBusy = False Then
                    With flexFatture
                        ' Editing column 5 derives column 4 as column 5 divided by the price in
                        ' column 2, rounded to 2 places. For example, 15 over a price of 100 gives
                        ' 0.15. An empty or zero price gives 0.
                        importo_rif = Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(e.RowIndex, 5)))
                        PrezzoSconto = Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(e.RowIndex, 2)))
                        If PrezzoSconto <> 0 Then sPercent = Math.Round(Val(importo_rif) / PrezzoSconto, 2)
                        .TextMatrix(e.RowIndex, 4) = AmountFormatter.FormatDecimalPlaces(sPercent, 2)
                    End With
                End If


                ' This is the reverse of the column 5 case: column 5 becomes column 4 times the
                ' price in column 2, rounded to 2 places. For example, 0.15 with a price of 100
                ' gives 15. No zero check is needed here, because an empty price simply yields 0.
                If e.ColumnIndex = 4 And _isBusy = False Then
                    With flexFatture
                        importo_rif = Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(e.RowIndex, 4)))
                        PrezzoSconto = Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(e.RowIndex, 2)))
                        sPercent = Math.Round(Val(importo_rif) * PrezzoSconto, 2)
                        .TextMatrix(e.RowIndex, 5) = AmountFormatter.FormatDecimalPlaces(sPercent, 2)
                    End With
                End If
            End If


            If e.ColumnIndex = 2 And _isBusy = False Then
                s = flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex)
                ' Two decimal places is the default. The Select Case replaces it with 0 to 4
                ' places according to AppState.ColumnWeights for the current DocumentKind, so any
                ' other setting keeps two places. For example, with a setting of 3, an entry of
                ' 12.5 is shown with three decimals. Val reads a period as the decimal separator
                ' and stops at the first character it cannot parse.
                sValue = AmountFormatter.FormatDecimal(CDec(Val(s)), 2)

                Select Case AppState.ColumnWeights(DocumentKind)

                    Case 0
                        sValue = AmountFormatter.FormatDecimalPlaces(Val(s), 0)
                    Case 1
                        sValue = AmountFormatter.FormatDecimalPlaces(Val(s), 1)
                    Case 2
                        sValue = AmountFormatter.FormatDecimalPlaces(Val(s), 2)
                    Case 3
                        sValue = AmountFormatter.FormatDecimalPlaces(Val(s), 3)
                    Case 4
                        sValue = AmountFormatter.FormatDecimalPlaces(Val(s), 4)
                End Select

                flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex) = sValue
            End If


            ' An edit in column 0 reloads the row through LoadInvoiceRows with False. If column 0
            ' is blank afterwards, every column of the row is reset to entry 480 and the next
            ' current cell is set to column 0 of that row. Totals are then recalculated and the
            ' handler ends early, so the final recalculation is not run twice.
            If e.ColumnIndex = 0 Then
                '1# colonna articolo
                LoadInvoiceRows(CShort(e.RowIndex), False)
                Dim sTmp As String = flexFatture.TextMatrix(e.RowIndex, 0).Trim
                If sTmp = "" Then

                    ' riporto il cursore sull'articolo
                    flexFatture.NextCurrentRow = e.RowIndex
                    flexFatture.NextCurrentCol = 0
                    For iCol As Integer = 0 To .ColumCount - 1
                        .TextMatrix(e.RowIndex, iCol) = StringTable.GetString2(480)
                    Next
                    RecalculateGrid()
                    Exit Sub

                End If


            End If

            'In caso di scorrimento dei dati durante la gestione, la cosa più prudente è quella di ricalcolare i totali
            RecalculateGrid()

        End With

    End Sub


    Private Sub OnSupplierTextChanged(sender As Object, e As EventArgs) Handles txtFornitore.TextChanged

    End Sub


    Private Sub OnFormActivated(sender As Object, e As EventArgs) Handles txtDataDoc.TextChanged

    End Sub


    ''' <summary>
    ''' Runs before an edit starts. Rows whose column 0 holds entry 30530, the marker F12 writes
    ''' into inserted rows, allow editing only in columns 0 and 1. Any column other than 0 is
    ''' refused with a message while the row has no article in column 0. UpdateStatusBar runs
    ''' whether or not the edit was cancelled.
    ''' </summary>
    Private Sub ValidateCellEdit(sender As Object, e As DataGridViewCellCancelEventArgs) Handles flexFatture.CellBeginEdit

        If e.ColumnIndex >= 2 And Trim(flexFatture.TextMatrix(e.RowIndex, 0)) = Trim(StringTable.GetString2(30530)) Then

            e.Cancel = True

        End If

        If e.ColumnIndex <> 0 And Len(Trim(flexFatture.TextMatrix(e.RowIndex, 0))) = 0 Then
            QuickMastro.MsgBoxOverrides.MsgBox("inserire l'articolo nella riga", MsgBoxStyle.Information, StringTable.GetString2(1720))
            e.Cancel = True
        End If


        UpdateStatusBar()
    End Sub


    Private Sub OnInvoiceGridCellEnter(sender As Object, e As DataGridViewCellEventArgs) Handles flexFatture.CellContentClick

    End Sub


    ''' <summary>
    ''' The four numbering options share this handler, and each call fetches a new number from
    ''' NextDocumentNumber. CheckedChanged fires for the option being cleared as well as the one
    ''' being set, so one switch runs this twice. Apollo.ApolloAPI.sx_Close is called after the
    ''' number is read and before it is shown.
    ''' </summary>
    Private Sub FillInvoiceNumber(sender As Object, e As EventArgs) Handles _OptionNReg_0.CheckedChanged, _OptionNReg_1.CheckedChanged, _OptionNReg_2.CheckedChanged, _OptionNReg_3.CheckedChanged

        ' qui aggiorno il prossimo numero documento

        Dim NrFatt As String
        NrFatt = NextDocumentNumber()

        Apollo.ApolloAPI.sx_Close()
        InvoiceNumberBox.Text = NrFatt


    End Sub


    Private Sub ValidateDocumentDate(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtDataDoc.Validating
        ' qui controllo che l'anno della data non sia diverso da quello corrente
        ' solo su inserimento nuova fattura viene gestito l avvertimento se l utente volesse gestire la registrazione fuori data

        If _isBusy = False Then

            Dim sData As String = txtDataDoc.Text

            ' Characters 7 to 10 of the text are read as the year, which matches a dd/mm/yyyy
            ' layout. A year later than the current one, or text that is not a date, is reported
            ' and replaced with AppState.CurrentDateTimeText.
            If Val(Mid(sData, 7, 4)) > Val(Mid(AppState.CurrentDateTimeText, 7, 4)) Or IsDate(txtDataDoc.Text) = False Then
                QuickMastro.MsgBoxOverrides.MsgBox("Data Fattura mancante o Anno Errato", MsgBoxStyle.Information, "Data Doc.")
                txtDataDoc.Text = AppState.CurrentDateTimeText
            Else
                ' An earlier year is allowed, but it triggers a warning dialog and focus returns
                ' to the date box. e.Cancel is not set, so validation still passes.
                If Val(Mid(sData, 7, 4)) < Val(Mid(AppState.CurrentDateTimeText, 7, 4)) Then
                    Dim f As New MessageDialog

                    f.lblTesto.Text = "ATTENZIONE!!! STA INSERENDO UNA REGISTRAZIONE COA AFFLUENZA CONTABILE."
                    f.ShowDialog()
                    txtDataDoc.Focus()
                    Exit Sub
                End If
            End If

        End If

    End Sub


    ''' <summary>
    ''' Runs on cell leave. EndEdit is forced only when the trimmed cell text differs from
    ''' CurrentCellText, the value saved by the last end edit.
    ''' </summary>
    Private Sub CommitChangedCell(sender As Object, e As DataGridViewCellEventArgs) Handles flexFatture.CellLeave
        Dim sValueGrid As String
        ' qui passo l evento del leave per stabilire con flexFatture.textmatrix se il dato e stato cambiato flexFatture.EndEdit
        sValueGrid = Trim(flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex))
        If sValueGrid <> CurrentCellText Then
            flexFatture.EndEdit()
        End If

    End Sub


    ''' <summary>
    ''' F6 and F5 act only when the active control's name matches entry 26644. Any key that is not a
    ''' qualifying F5 falls into the navigation branch for Backspace and Return.
    ''' </summary>
    Private Sub HandleGridKeyDown(sender As Object, e As KeyEventArgs) Handles flexFatture.KeyDown
        Dim sArticolo As String
        Dim i, iCol As Integer
        Dim iRiga As Short
        Dim sControllo As String = Me.ActiveControl.Name
        Dim lstArticoli As New List(Of String)

        ' F12: inserisco le righe scelte nella griglia di selezione
        If e.KeyCode = Keys.F12 Then
            If flexFatture.CurrentCell IsNot Nothing Then
                Dim frmSel As New GridSelectionForm
                frmSel.ShowDialog()
                If frmSel.Accepted Then
                    lstArticoli = frmSel.GetNonBlankItems()
                    Try
                        iRiga = CShort(flexFatture.CurrentCell.RowIndex)
                        ' Each non-blank item is inserted at the current row and the rows after
                        ' it, so existing rows shift down and the items keep their order. Column 0
                        ' gets marker 30530, column 1 the item text, and columns 2 to 4 entry 480.
                        ' Any exception stops the insertion and its message is shown.
                        For i = 0 To lstArticoli.Count - 1
                            sArticolo = Trim(lstArticoli(i))
                            If sArticolo <> "" Then
                                With flexFatture
                                    .AddItem("", iRiga)
                                    .TextMatrix(iRiga, 0) = StringTable.GetString2(30530)
                                    .TextMatrix(iRiga, 1) = sArticolo
                                    .TextMatrix(iRiga, 2) = StringTable.GetString2(480)
                                    .TextMatrix(iRiga, 3) = StringTable.GetString2(480)
                                    .TextMatrix(iRiga, 4) = StringTable.GetString2(480)
                                    iRiga += 1S
                                End With
                            End If
                        Next
                    Catch ex As Exception
                        MsgBox(ex.Message)
                    End Try
                End If
                frmSel.Close()
                frmSel.Dispose()
            End If
        End If

        ' F6: svuoto l'articolo della riga corrente e la ricarico
        If e.KeyCode = Keys.F6 And sControllo = StringTable.GetString2(26644) Then
            If flexFatture.CurrentCell IsNot Nothing Then
                flexFatture.TextMatrix(flexFatture.CurrentCell.RowIndex, 0) = StringTable.GetString2(480)
                flexFatture.CurrentCell = flexFatture.Item(0, flexFatture.CurrentCell.RowIndex)
                flexFatture.Row = flexFatture.CurrentCell.RowIndex
                ' LoadInvoiceRows is called here with True, unlike the False used after an
                ' ordinary column 0 edit.
                LoadInvoiceRows(CShort(flexFatture.CurrentCell.RowIndex), True)
                RecalculateGrid()
                e.Handled = True
                Exit Sub
            End If
        End If

        ' F5: elimino la riga corrente
        If e.KeyCode = Keys.F5 And sControllo = StringTable.GetString2(26644) Then
            With flexFatture
                If flexFatture.CurrentCell IsNot Nothing Then
                    ' One row is appended after the removal, so the grid keeps the same row count.
                    .RemoveItem(flexFatture.CurrentCell.RowIndex)
                    .RowCount = .RowCount + 1
                End If
            End With
        Else
            With flexFatture
                If flexFatture.CurrentCell IsNot Nothing Then
                    iCol = flexFatture.CurrentCell.ColumnIndex
                    ' Backspace moves one cell back: from column 0 to the last column of the
                    ' previous row, otherwise one column left. In row 1, column 0, the key is
                    ' swallowed without moving. If the new cell is hidden, string entry 62724 is
                    ' sent as keystrokes.
                    If e.KeyCode = Keys.Back Then
                        If flexFatture.CurrentCell.ColumnIndex = 0 Then
                            If flexFatture.CurrentCell.RowIndex = 1 Then
                                e.Handled = True
                                Exit Sub
                            End If
                            If flexFatture.CurrentCell.RowIndex > 0 Then flexFatture.CurrentCell = flexFatture.Item(.Cols - 1, flexFatture.CurrentCell.RowIndex - 1)
                        Else
                            .Col = .Col - 1
                        End If
                        e.Handled = True
                        If .ColHidden(flexFatture.CurrentCell.ColumnIndex) Then SendKeys.Send(StringTable.GetString2(62724))
                    End If
                    ' Return on the last column of the last row wraps to the first cell. From
                    ' column ColumCount-2 onward it jumps to column 0 of the next row; otherwise
                    ' it moves right only when the next column is visible. If it still lands on a
                    ' hidden column, entry 62736 is sent as keystrokes.
                    If e.KeyCode = Keys.Return Then
                        If flexFatture.CurrentCell.ColumnIndex = .Cols - 1 Then
                            If flexFatture.CurrentCell.RowIndex = .RowCount - 1 Then
                                flexFatture.CurrentCell = flexFatture.Item(0, 0)
                                e.Handled = True
                                Exit Sub
                            End If
                        End If
                        If flexFatture.CurrentCell.ColumnIndex >= .ColumCount - 2 Then
                            flexFatture.CurrentCell = flexFatture.Item(0, flexFatture.CurrentCell.RowIndex + 1)
                        Else
                            Dim iNextCol As Integer = flexFatture.CurrentCell.ColumnIndex + 1
                            If Not .ColHidden(iNextCol) Then flexFatture.CurrentCell = flexFatture.Item(iNextCol, flexFatture.CurrentCell.RowIndex)
                        End If
                        e.Handled = True
                        If .ColHidden(flexFatture.CurrentCell.ColumnIndex) Then SendKeys.Send(StringTable.GetString2(62736))
                    End If
                End If
            End With
        End If
    End Sub


    Private Sub OnGridScroll(sender As Object, e As ScrollEventArgs) Handles flexFatture.Scroll
        ' Each scroll has ScheduleHelper invalidate the rows now visible in the grid.
        ScheduleHelper.InvalidateVisibleRows(flexFatture)
    End Sub


End Class
End Namespace
