' Handles two kinds of input on the invoice form: finished cell edits in the flexFatture line
' grid, and key presses anywhere on the form. HandleGridCellEdit rewrites the edited cell
' according to its column, sometimes filling neighbouring cells from a lookup dialog. Unless
' column 0 was edited, it then recalculates totals and picks the next visible cell through
' NextCurrentRow and NextCurrentCol. HandleFormKeyDown maps Escape, Enter and the function keys to
' actions such as closing, saving, importing, and inserting or deleting grid rows. The two
' handlers share the _suppressWarnings flag, which keeps grid writes made during a lookup from
' starting more lookups, and both cap the grid at 1480 rows when inserting.
Imports System.Threading.Thread

Namespace Invoicing10
Partial Friend Class InvoiceForm
    Inherits Form


    ''' <summary>
    ''' Runs once per finished edit, and each branch only rewrites cells of row e.RowIndex. Several
    ''' branches are skipped while _suppressWarnings is True, so values written during a lookup are
    ''' not looked up again. Column 0 then reloads the row, while every other column recalculates
    ''' totals and chooses the next cell.
    ''' </summary>
    Private Sub HandleGridCellEdit(sender As Object, e As DataGridViewCellEventArgs) Handles flexFatture.CellEndEdit
        Dim s As String
        Dim Valore As String = ""
        Dim CurrentRow As Integer = e.RowIndex
        Dim CurrentCol As Integer = e.ColumnIndex
        Dim objthis = Me.flexFatture


        ' Caches the trimmed text of the edited cell before any branch below rewrites it.
        _lastCellText = Trim(flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex))

        ' Column 11 holds a code, and any value whose Val is above 400 is cleared, so "450"
        ' becomes "".
        If e.ColumnIndex = 11 And _suppressWarnings = False Then
            Dim valE As String = UCase(Trim(flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex)))
            If Val(valE) > 400 Then
                flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex) = ""
            'ragionamento sul primo carattere
            ElseIf Val(Mid(valE & Space(1), 1, 1)) = 0 Or Val(valE) = 0 Then
                ' When the first character equals L13, a VatRateForm is primed with the typed code
                ' and SetupGrid fills its selected fields; the dialog is shown only if the code it
                ' resolved differs from the typed text in content or length.
                If Mid(valE & Space(1), 1, 1) = L13 Then
                    Dim key As New VatRates.VatRateForm()
                    key._selectedCode = valE
                    key.SetupGrid()
                    Dim sEanCorrente As String = Trim(key._selectedCode)
                    Dim sCodart As String = key._selectedDescription
                    Dim sDescrizione As String = key._selectedRate
                    If sEanCorrente <> valE Or Len(sEanCorrente) <> Len(valE) Then
                        key.ShowDialog()
                        sEanCorrente = Trim(key._selectedCode)
                        sCodart = key._selectedDescription
                        sDescrizione = key._selectedRate
                    End If
                    key.Close()
                    key = Nothing
                    With flexFatture
                        ' Column 11 receives the resolved code and column 12 receives
                        ' _selectedRate.
                        .TextMatrix(e.RowIndex, 11) = sEanCorrente
                        .TextMatrix(e.RowIndex, 12) = sDescrizione
                    End With
                Else
                    ' Str keeps a leading space for non-negative numbers, so "0" is written back
                    ' as " 0".
                    flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex) = Str(Val(valE))
                End If
            Else
                ' A value starting with a non-zero digit keeps its text, with every L01 occurrence
                ' replaced by a space, ignoring case.
                s = Replace(valE, L01, " ", 1, -1, vbTextCompare)
                objthis.TextMatrix(e.RowIndex, e.ColumnIndex) = s
            End If
        End If


        ' Column 3 is simply forced to upper case.
        If e.ColumnIndex = 3 And _suppressWarnings = False Then

            Valore = flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex)
            flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex) = UCase(Valore)
        End If

        If e.ColumnIndex = 6 And _suppressWarnings = False Then

            Dim IPROCES As Integer
            Dim bOK As Boolean
            Dim xm10 As String
            Dim Oms As String

            ' Raised before any grid write in this block, so the writes to columns 6, 7, 9 and 10
            ' do not re-enter the guarded branches; it is lowered again at the end of the block.
            _suppressWarnings = True
            Valore = flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex)

            ' Every L05 is turned into "." and the text is upper-cased before the prefix checks
            ' below.
            Valore = UCase(Replace(Valore, L05, ".", 1, -1, vbBinaryCompare))
            bOK = False
            'selezione del metodo..cerca sul cognome e nome o sulla descrizione
            If SessionState.AppState.IsReportLocked = True Then
                ' With IsReportLocked, a value like "##12" is kept as typed and column 7 gets
                ' "SottoConto"; "##00" or "##ab" do not match because Val gives 0.
                If Mid(Valore, 1, 2) = "##" And Val(Mid(Valore, 3, 2)) > 0 Then
                    bOK = True
                    xm10 = "SottoConto"
                End If
            End If
            If SessionState.AppState.IsConnected = True Then
                ' The "!!" test works the same way and labels column 7 "Codice"; the two prefixes
                ' differ, so at most one of these tests can match a value.
                If Mid(Valore, 1, 2) = "!!" And Val(Mid(Valore, 3, 2)) > 0 Then
                    bOK = True
                    xm10 = "Codice"
                End If
            End If

            If bOK = True Then  'già definito coi ##nn
                Oms = Valore

            Else
                'clienti di un conto solo....se ho definito il nuovo CoGe
                Dim key As App.VatDetails.VatRateForm
                ' The form is primed with the trimmed text and L26 as a marker description, and
                ' PopulateForm may resolve it; the dialog opens only when the description still
                ' equals the marker.
                key = New App.VatDetails.VatRateForm()
                key.SelectedCode = Trim(Valore)
                key.SelectedDescription = L26
                key.PopulateForm()
                key.IsClosing = False
                If key.SelectedDescription = L26 Then
                    key.ShowDialog()
                End If
                ' Whatever code and description the form ends with go to columns 6 and 7,
                ' including when the dialog was dismissed.
                Oms = key.SelectedCode
                xm10 = key.SelectedDescription
                key.Close()
                key.Dispose()
            End If

            flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex) = Oms
            flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex + 1) = xm10
            ' LoadVatRecords is called before the scan of _cellTexts row 1, entries 1 to 100; on
            ' the first entry equal to the chosen code, columns 9 and 10 are set to L16, and with
            ' no match they keep their values.
            LoadVatRecords()     'colonna dell'iva
            For IPROCES = 1 To 100
                If _cellTexts(1, IPROCES) = Oms Then
                    objthis.TextMatrix(e.RowIndex, 9) = L16
                    objthis.TextMatrix(e.RowIndex, 10) = L16
                    Exit For
                End If
            Next
            _suppressWarnings = False

        End If

        ' Val stops at the first character it cannot read, so "12,50" is taken as 12 before
        ' rounding into a 15-wide string; column 4 passes PaymentTermsDays where column 5 passes
        ' 2.
        If e.ColumnIndex = 4 Or e.ColumnIndex = 5 Then
            Valore = flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex)
            Dim curValueToRound As Decimal
            Dim ValoreArrotondato As String
            curValueToRound = Val(Valore)

            If e.ColumnIndex = 4 Then 'prezzo netto
                Calculation.DecimalFieldFormatter.FormatDecimalField(curValueToRound, ValoreArrotondato, 15, SessionState.AppState.PaymentTermsDays)
            Else
                Calculation.DecimalFieldFormatter.FormatDecimalField(curValueToRound, ValoreArrotondato, 15, 2)
            End If
            flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex) = ValoreArrotondato

            ' When RecentFiles(ActionMode) is 0 or 4, or column 4 is hidden, column 5 is copied
            ' into column 4 and columns 2 and 3 are reset; this also runs after a column 4 edit,
            ' so that edit is replaced by column 5's value.
            If SessionState.AppState.RecentFiles(ActionMode) = 0 Or SessionState.AppState.RecentFiles(ActionMode) = 4 Or objthis.ColHidden(4) Then 'lordo o senza
                s = objthis.TextMatrix(e.RowIndex, 5)
                flexFatture.TextMatrix(e.RowIndex, 2) = L22
                flexFatture.TextMatrix(e.RowIndex, 3) = L01
                flexFatture.TextMatrix(e.RowIndex, 4) = s
            End If
        End If

        ' Column 2: text starting with L05 gets L16 in front, is cut to 7 characters, and the
        ' count of characters after L05 sets the decimals (default 2).
        If e.ColumnIndex = 2 Then
            Dim pos2 As Integer
            Dim pos As Integer
            Dim DecNew As Integer

            Valore = flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex)
            Valore = Trim(Valore)
            ' mod 14/07/20
            pos = InStr(1, Valore, L05, 1)
            If pos = 1 Then 'lunghezza 7 problemi
                Valore = L16 & Valore 'Aggiungo 0,
            End If
            ' Truncation happens before the decimals are counted, so digits past the seventh
            ' character are dropped, not rounded.
            pos2 = Len(Valore)
            If pos2 > 7 Then Valore = Mid(Valore, 1, 7)


            DecNew = 2
            pos2 = Len(Valore)
            pos = InStr(1, Valore, L05, 1)
            If pos > 0 Then
                ' For a one-character L05, "1234" & L05 & "56" has length 7 and pos 5, giving
                ' DecNew = 2.
                DecNew = pos2 - pos
            End If
            Valore = Formatting.AmountFormatter.FormatDecimal(CDec(Val(Valore)), DecNew)
            flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex) = Valore


        End If

        ' Math.Round uses banker's rounding here, so 2.5 becomes 2 and 3.5 becomes 4; results
        ' above 9999 are capped, negatives are not.
        If e.ColumnIndex = 13 Then 'quantita doppio sconto
            Dim valore1 As Decimal
            valore1 = CDec(Math.Round(Val(objthis.TextMatrix(e.RowIndex, e.ColumnIndex)), 0))
            If valore1 > 9999 Then valore1 = 9999
            objthis.TextMatrix(e.RowIndex, e.ColumnIndex) = valore1.ToString
        End If

        If e.ColumnIndex = 0 Then
            Dim IndexNext As Integer

            ' A column 0 edit reloads the row through LoadInvoiceRows with False, recalculates
            ' totals, and sets the next column to 0; the next-cell search in the Else branch is
            ' skipped.
            IndexNext = LoadInvoiceRows(e.RowIndex, False)
            RecalculateTotals(False)
            If SessionState.AppState.RecentFiles(ActionMode) = 4 Or SessionState.AppState.RecentFiles(ActionMode) = 0 Then 'if prima colonna è la n° 2
                flexFatture.NextCurrentCol = 0
            Else
                flexFatture.NextCurrentCol = 0
            End If

        Else

            ' Every character outside ASCII 32 to 126, such as a tab or an accented letter,
            ' becomes a space, and trailing spaces are then trimmed.
            If e.ColumnIndex = 1 And _suppressWarnings = False Then

                Dim cRow As Integer
                Dim cCol As Integer
                Dim cVal As String
                Dim L As Integer
                Dim I As Integer
                Dim C As String

                cRow = e.RowIndex
                cCol = e.ColumnIndex

                cVal = flexFatture.TextMatrix(cRow, cCol)
                L = Len(cVal)
                For I = 1 To L
                    C = Mid(cVal, I, 1)
                    If Asc(C) < 32 Or Asc(C) > 126 Then 'veriri che siano caratteri stampabiIi
                        Mid$(cVal, I, 1) = Space(1)
                    End If
                Next
                flexFatture.TextMatrix(cRow, cCol) = RTrim(cVal)


            End If

            ' Totals are recalculated after an edit in any column other than 0, including the
            ' columns handled above.
            RecalculateTotals(False)

            If flexFatture.OnEnterGoNextCol Then

                ' A value of -1 means no target was set yet, so the default is the same row and
                ' the next column.
                If flexFatture.NextCurrentRow = -1 Then
                    flexFatture.NextCurrentRow = CurrentRow
                End If

                If flexFatture.NextCurrentCol = -1 Then
                    flexFatture.NextCurrentCol = CurrentCol + 1
                End If

                ' Skips hidden columns; stepping past the last column wraps to column 0 of the
                ' next row, clamped to the last row, so editing column 5 with 6 and 7 hidden lands
                ' on 8.
                Do While True
                    If flexFatture.NextCurrentCol <= flexFatture.ColumCount - 1 Then

                        If flexFatture.Columns(flexFatture.NextCurrentCol).Visible Then
                            Exit Do
                        End If
                    End If

                    flexFatture.NextCurrentCol = flexFatture.NextCurrentCol + 1
                    If flexFatture.NextCurrentCol > flexFatture.ColumCount - 1 Then
                        flexFatture.NextCurrentCol = 0

                        flexFatture.NextCurrentRow = flexFatture.NextCurrentRow + 1
                        If flexFatture.NextCurrentRow > flexFatture.RowCount - 1 Then flexFatture.NextCurrentRow = flexFatture.RowCount - 1

                    End If
                Loop


                ' Applies the same wrap and clamp once more, checking against ColumnCount.
                If flexFatture.NextCurrentCol > flexFatture.ColumnCount - 1 Then
                    flexFatture.NextCurrentCol = 0

                    flexFatture.NextCurrentRow = flexFatture.NextCurrentRow + 1
                    If flexFatture.NextCurrentRow > flexFatture.RowCount - 1 Then flexFatture.NextCurrentRow = flexFatture.RowCount - 1

                End If
            End If

        End If
    End Sub
    ''' <summary>
    ''' Checks run in a fixed order and each handled key returns at once. Escape, F10, F2, F9 and F4
    ''' work whatever control has focus; the other grid keys apply only when the grid is active or
    ''' the active control has no name.
    ''' </summary>
    Private Sub HandleFormKeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        Dim UControlName As String
        Dim CurrentCol As Integer
        Dim currentRow As Integer

        ' Enter in an empty txtCliente fills in L04 and stops; with text present the key falls
        ' through to the checks below.
        If e.KeyCode = Keys.Enter And Me.ActiveControl.Name = "txtCliente" Then
            With txtCliente
                If Trim(.Text) = "" Then
                    .Text = L04
                    Exit Sub
                End If
            End With

        End If

        Dim objthis As UC_FLEXGRID.UC_DataGridView
        If e.KeyCode = Keys.None Then Exit Sub

        If e.KeyCode = Keys.Escape Then
            ' With SuppressInfoMessage the form closes straight away without calling
            ' SendDocumentNumbers; otherwise it asks first, and Cancel keeps the form open.
            If SuppressInfoMessage Then
                ClosingMode = Keys.Escape
                IsAborted = True
                Me.Close()
                Exit Sub
            End If

            If RalveTra.MsgBoxOverrides.MsgBox(L1992, MsgBoxStyle.OkCancel + MsgBoxStyle.Information, L86) = MsgBoxResult.Ok Then

                SendDocumentNumbers()
                ClosingMode = Keys.Escape
                IsAborted = True
                Me.Close()
                Me.Close() 'showdialog
                Exit Sub
            End If

        End If

        ' When the grid is active and the current row has text in column 0, 1, 3 or 5, totals are
        ' recalculated before the save handler runs as if cmdOK were clicked.
        If e.KeyCode = Keys.F10 Then
            If Me.ActiveControl.Name = "flexFatture" Then
                objthis = flexFatture
                Dim currRow As Integer = CType(flexFatture, DataGridView).CurrentCell.RowIndex
                Dim currCol As Integer = CType(flexFatture, DataGridView).CurrentCell.ColumnIndex

                Dim sText0 As String
                Dim sText1 As String
                sText0 = Trim(objthis.TextMatrix(currRow, 0))
                sText1 = Trim(objthis.TextMatrix(currRow, 1))

                Dim sText3 As String
                Dim sText5 As String

                sText3 = Trim(objthis.TextMatrix(currRow, 3))
                sText5 = Trim(objthis.TextMatrix(currRow, 5))

                If sText0 <> "" Or sText1 <> "" Or sText3 <> "" Or sText5 <> "" Then
                    RecalculateTotals(False)
                End If

            End If
            _suppressWarnings = False
            OnConfirmSaveClick(cmdOK, New System.EventArgs())
            e.Handled = True
            Exit Sub
        End If

        ' F2 needs a customer in txtCliente; otherwise it shows a message and imports nothing.
        If e.KeyCode = Keys.F2 Then
            If Trim(txtCliente.Text) = "" Then
                RalveTra.MsgBoxOverrides.MsgBox(L7044, MsgBoxStyle.Information, L86)
                e.Handled = True
                Exit Sub
            End If
            ImportInvoices2()

            Me.flexFatture.Focus()
            e.Handled = True

            Exit Sub
        End If

        If e.KeyCode = Keys.F9 Then
            ' When _attachmentLockedByPdf is set, F9 runs the exit handler and returns, so the
            ' reset below is never reached.
            If _attachmentLockedByPdf = True Then
                e.Handled = True

                OnExitButtonClick(Nothing, Nothing)

                Exit Sub
            End If
        End If
        ' qui F9
        If e.KeyCode = Keys.F9 Then
            ' Otherwise F9 resets the invoice, passing cmdLastFT as the sender.
            ResetInvoiceState(cmdLastFT, New System.EventArgs())
            e.Handled = True
            Exit Sub
        End If
        If e.KeyCode = Keys.F4 Then
            e.Handled = True
            Dim key As Invoicing2.AccountEntryForm
            key = New Invoicing2.AccountEntryForm

            key.ShowDialog()
            key.Dispose()
            Exit Sub
        End If

        UControlName = UCase(Trim(Me.ActiveControl.Name))
        If UControlName = "FLEXFATTURE" Or UControlName = "" Then

            ' Errors such as a missing current cell on an empty grid are caught and shown in a
            ' message box.
            Try
                ' F7 is checked before CurrentCell is read, so it runs even when no cell is
                ' current.
                If e.KeyCode = Keys.F7 Then
                    Call RecalculateRowAmounts()
                    e.Handled = True
                    Exit Sub
                End If

                CurrentCol = CType(flexFatture, DataGridView).CurrentCell.ColumnIndex 'colonna cell..current
                Dim CurrentColTemp As Integer = CType(flexFatture, DataGridView).CurrentCell.ColumnIndex 'colonna per salvare current
                currentRow = CType(flexFatture, DataGridView).CurrentCell.RowIndex 'riga corrente

                'Verifica left, right, up, down: copiato da MODULE keydown
                If e.KeyCode = Keys.Up Then ' Freccia SU
                    ' Up on the first row is swallowed and the next cell is set to the first
                    ' column; from column 0 it also moves focus to the first header tab and the
                    ' customer box.
                    If currentRow = 0 Then
                        e.SuppressKeyPress = True
                        flexFatture.NextCurrentRow = 0
                        flexFatture.NextCurrentCol = 0
                        If CurrentCol = 0 Then
                            ssTAB_FT_HEADER.SelectTab(0)
                            Me.txtCliente.Focus()
                        End If

                        Exit Sub
                    End If
                End If
                UControlName = Me.ActiveControl.Name
                ' F6 sets column 0 to L01 and reloads the row with LoadInvoiceRows(row, True),
                ' whose return value becomes the next row, with column 0 as the next column.
                If e.KeyValue = 117 Then ' F6 riporta descrizione articolo
                    Dim currRow As Integer = currentRow

                    flexFatture.TextMatrix(currRow, 0) = L01
                    Dim L0 As Integer = LoadInvoiceRows(currRow, True)

                    RecalculateTotals(False)

                    flexFatture.NextCurrentRow = L0
                    If SessionState.AppState.RecentFiles(ActionMode) = 4 Or SessionState.AppState.RecentFiles(ActionMode) = 0 Then 'if prima colonna è la n° 2
                        flexFatture.NextCurrentCol = 0
                    Else
                        flexFatture.NextCurrentCol = 0
                    End If

                    Exit Sub
                End If

                If e.KeyValue = 122 Then 'F11
                    OpenDiscountDialog()
                    Exit Sub
                End If

                ' Each non-blank line returned by the selection dialog is inserted in order at the
                ' current row, marked "//" in column 0, with its text in column 1 and L01 in
                ' columns 2 to 4.
                If e.KeyValue = 123 Then 'F12

                    Dim f42 As New GridForms.GridSelectionForm()

                    f42.ShowDialog()
                    If f42.Accepted = True Then
                        Dim Clist As List(Of String) = f42.GetNonBlankItems()
                        Dim CRow As Short

                        Dim cvaloretex As String
                        With flexFatture
                            CRow = CType(flexFatture, DataGridView).CurrentCell.RowIndex
                            For Each cval As String In Clist
                                cvaloretex = Trim(cval)
                                If cvaloretex <> "" Then
                                    .AddItem("", CRow)
                                    .TextMatrix(CRow, 0) = "//"
                                    .TextMatrix(CRow, 1) = cvaloretex
                                    .TextMatrix(CRow, 2) = L01
                                    .TextMatrix(CRow, 3) = L01
                                    .TextMatrix(CRow, 4) = L01
                                    CRow += 1

                                    ' Above 1480 rows, the grid is cut to 1480, which drops rows
                                    ' from the end.
                                    If flexFatture.RowCount > 1480 Then
                                        Try
                                            flexFatture.RowCount = 1480
                                        Catch ex As Exception
                                            RalveTra.MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.OkOnly, "")
                                        End Try
                                    End If

                                End If
                            Next

                        End With

                    End If

                    f42.Close()
                    f42.Dispose()
                End If

                If e.KeyValue = 112 Then ' f1
                    ' F1 works only when column 11 is visible and current; unlike the column 11
                    ' edit path, the code dialog always opens, and its code and rate go to columns
                    ' 11 and 12.
                    If flexFatture.ColHidden(11) = False And currentRow >= 0 And CurrentColTemp = 11 Then
                        Dim key As New VatRates.VatRateForm()
                        Dim sEanCorrente As String
                        Dim sCodart As String
                        Dim sDescrizione As String
                        key._selectedCode = ""
                        key.SetupGrid()
                        key.ShowDialog()
                        sEanCorrente = Trim(key._selectedCode)
                        sCodart = key._selectedDescription
                        sDescrizione = key._selectedRate
                        key.Close()
                        With flexFatture
                            .TextMatrix(currentRow, 11) = sEanCorrente
                            .TextMatrix(currentRow, 12) = sDescrizione
                        End With
                        RecalculateTotals(False)
                        Exit Sub
                    End If
                End If

                If e.KeyValue = 114 Then ' F3 riporta nuovo articolo da inserire
                    With flexFatture
                        ' F3 prepares the current row as a new item and moves the current cell to
                        ' column 1 of the same row.
                        .TextMatrix(currentRow, 0) = L7092 'nuovo articolo
                        .TextMatrix(currentRow, 2) = L22
                        .TextMatrix(currentRow, 3) = L01
                        .TextMatrix(currentRow, 13) = L22
                        .TextMatrix(currentRow, 4) = L16
                        CType(flexFatture, DataGridView).CurrentCell = CType(flexFatture, DataGridView)(1, currentRow)
                    End With

                    Exit Sub

                End If

                If e.KeyValue = 119 Then 'F8 L'aggiuntaRigaInParteciparaProposte
                    With flexFatture
                        ' F8 inserts a "//" row above the current one and moves to its column 1,
                        ' with the same 1480-row cap as F12.
                        .AddItem("", currentRow)
                        .TextMatrix(currentRow, 0) = "//"
                        .TextMatrix(currentRow, 2) = L01
                        .TextMatrix(currentRow, 3) = L01
                        .TextMatrix(currentRow, 13) = L01
                        .TextMatrix(currentRow, 4) = L16
                        CType(flexFatture, DataGridView).CurrentCell = CType(flexFatture, DataGridView)(1, currentRow)
                        If flexFatture.RowCount > 1480 Then
                            Try
                                flexFatture.RowCount = 1480
                            Catch ex As Exception
                                RalveTra.MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.OkOnly, "")
                            End Try
                        End If
                    End With


                    Exit Sub

                End If

                If e.KeyValue = 116 Then ' F5 cancella riga flex
                    With flexFatture
                        ' F5 removes the current row and appends a blank row at the end, so the
                        ' row count stays the same before totals are recalculated.
                        .RemoveItem(currentRow)
                        .AddItem(L01, -1)
                        RecalculateTotals(False)
                    End With
                    Exit Sub
                End If

            Catch ex As Exception
                RalveTra.MsgBoxOverrides.MsgBox(ex.Message, MsgBoxStyle.OkOnly, "")
            End Try

        End If

    End Sub

End Class
End Namespace
