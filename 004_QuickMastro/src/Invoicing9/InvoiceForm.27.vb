' Handles closing, the shipping-date field and cell editing for the flexFatture invoice grid.
' CellBeginEdit decides from the row's column-0 code, the mode in AppState and column 13 whether a
' cell may be edited at all. CellEndEdit then normalises the value by column, resolves codes
' through lookup dialogs, spreads long descriptions over the rows below, recalculates totals and
' sets the next cursor cell. The shared _isBusy flag is set on closing, held during the column-6
' lookup and checked by the column 1, 3, 6 and 11 branches, which are skipped while it is True.
Imports Calculation
Imports DatabaseAccess
Imports Formatting
Imports Resources2
Imports SessionState

Namespace Invoicing9
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    Private Sub HandleFormClosing(
         ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

        ' Only a user-initiated close clears the invoice records; either inner path sets _isBusy,
        ' so later CellEndEdit events skip the guarded column branches.
        If e.CloseReason = CloseReason.UserClosing Then
            If SelectedRowIndex = -1 AndAlso Not IsCancelledExit Then
                ClearInvoiceRecords()
                _isBusy = True
            Else

                ClearInvoiceRecords()
                _isBusy = True

            End If
        End If
    End Sub
    Private Sub ValidateSpedDate(
           ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) _
            Handles txtDataSped.Validating
        Dim dateText As String
        dateText = txtDataSped.Text.Trim()
        ' Text of zero or one character is left as typed; anything longer is parsed with CDate and
        ' written back in its Date-to-string form, or emptied if it cannot be parsed.
        If dateText.Length > 1 Then
            Try
                txtDataSped.Text = CDate(dateText)
            Catch ex As Exception
                txtDataSped.Text = ""
            End Try
        End If
    End Sub
    Private Sub ValidateCellEntry(
          ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) _
          Handles flexFatture.CellBeginEdit
        Dim rowCode As String
        ' Column 0 holds the row code, and every rule below depends on it or on the row's column
        ' 13.
        rowCode = Trim(flexFatture.TextMatrix(e.RowIndex, 0))
        ' A row without a code allows editing only in columns 0 and 1.
        If e.ColumnIndex > 1 And rowCode = "" Then
            e.Cancel = True
            flexFatture.Update()
            flexFatture.Refresh()
            Exit Sub
        End If
        ' Rows whose code starts with either prefix are locked past column 2; the second prefix is
        ' the one HandleCellEdited writes into the continuation rows of a wrapped description.
        If e.ColumnIndex > 2 And (rowCode.StartsWith(StringTable.GetString2(31160)) Or rowCode.StartsWith(StringTable.GetString2(30530))) Then
            e.Cancel = True
            flexFatture.Update()
            flexFatture.Refresh()
            Exit Sub
        End If
        ' Column 5 is editable only in modes 0 and 4, the same modes in which HandleCellEdited
        ' copies column 5 into column 4.
        If e.ColumnIndex = 5 And AppState.RecentFiles(SearchMode) <> 0 And AppState.RecentFiles(SearchMode) <> 4 Then
            e.Cancel = True
            flexFatture.Update()
            flexFatture.Refresh()
            Exit Sub
        End If

        ' When column 13 holds this marker, columns 2 and 13 are locked and the user is told why.
        If (e.ColumnIndex = 2 Or e.ColumnIndex = 13) And Trim(flexFatture.TextMatrix(e.RowIndex, 13)) = StringTable.GetString2(30566) Then
            e.Cancel = True
            flexFatture.Update()
            flexFatture.Refresh()
            QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(31640), vbInformation, StringTable.GetString2(1720))
            Exit Sub
        End If
    End Sub
    Private Sub HandleCellEdited(
         ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) _
         Handles flexFatture.CellEndEdit
        Dim decimalDigits As Integer
        Dim textLength As Integer
        Dim dotPosition As Integer
        Dim priceText As String
        Dim rate As Integer
        Dim index As Integer
        Dim vatCode As String
        Dim vatDescription As String
        Dim isSpecialCode As Boolean
        Dim enteredCode As String
        Dim selectedRate As String
        Dim selectedDescription As String
        Dim selectedCode As String
        Dim formattedText As String
        Dim enteredValue As String
        Dim amount As Decimal
        Dim cellText As String = ""
        Dim xRiga As Integer = e.RowIndex
        Dim xColonna As Integer = e.ColumnIndex
        Dim myflex As UC_FLEXGRID.UC_DataGridView = flexFatture

        If e.ColumnIndex = 11 And Not _isBusy Then
            enteredValue = UCase(Trim(flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex)))
            ' Anything above 400 is cleared. A value whose first character reads as zero, or whose
            ' whole value is zero, takes the next branch: "05" ends as Str(5) = " 5" with Str's
            ' leading space, and non-numeric text ends as " 0" unless it starts with the lookup
            ' marker.
            If Val(enteredValue) > 400 Then
                flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex) = ""
            ElseIf Val(Mid(enteredValue & Space(1), 1, 1)) = 0 Or Val(enteredValue) = 0 Then
                If Mid(enteredValue & Space(1), 1, 1) = StringTable.GetString2(106) Then
                    ' The lookup form is seeded with the typed code; the dialog opens only when
                    ' SetupGrid does not resolve exactly that code. The resolved code and rate
                    ' then go to columns 11 and 12.
                    Dim oAdd As New VatRates.VatRateForm
                    With oAdd
                        ._selectedCode = enteredValue
                        .SetupGrid()
                        selectedCode = Trim(._selectedCode)
                        selectedDescription = ._selectedDescription
                        selectedRate = ._selectedRate
                        If selectedCode <> enteredValue Or Not Len(selectedCode) = Len(enteredValue) Then
                            .ShowDialog()
                            selectedCode = Trim(._selectedCode)
                            selectedDescription = ._selectedDescription
                            selectedRate = ._selectedRate
                        End If
                        .Close()
                        .Dispose()
                    End With

                    With flexFatture
                        .TextMatrix(e.RowIndex, 11) = selectedCode
                        .TextMatrix(e.RowIndex, 12) = selectedRate
                    End With
                Else
                    flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex) = Str(Val(enteredValue))
                End If
            Else
                ' A value starting with a non-zero digit is kept, with every occurrence of one
                ' table string replaced by another, ignoring case.
                Dim replacedText = Replace(enteredValue, StringTable.GetString2(17202), StringTable.GetString2(584), 1, -1, CompareMethod.Text)
                myflex.TextMatrix(e.RowIndex, e.ColumnIndex) = replacedText
            End If

        End If
        If e.ColumnIndex = 1 And Not _isBusy Then
            Dim xRow = e.RowIndex

            Dim stringGiant As String = flexFatture.TextMatrix(xRow, 1)
            Dim ix As Integer = Len(stringGiant)


            'Se carattere fuori ASCII visibile (32-126) convertirlo in spazio.
            For i0 As Integer = 1 To ix
                Dim mc0$ = Mid(stringGiant, i0, 1)
                If Asc(mc0) < 32 Or Asc(mc0) > 126 Then
                    Mid(stringGiant, i0, 1) = Space(1)
                End If
            Next
            stringGiant = stringGiant.TrimEnd
            If Len(stringGiant) <= 70 Then
                flexFatture.TextMatrix(xRow, 1) = stringGiant
            Else
                Dim ygr As Integer = xRow
                Dim k0 As String = myflex.TextMatrix(xRow, 0)
                ' A longer description is wrapped at 70; the first line stays in this row and each
                ' further line goes into the next row, marked in column 0 with the continuation
                ' prefix.
                Dim li = AmountFormatter.WrapText(stringGiant, 70)
                Dim partIndex = -1
                For Each textLine As String In li
                    partIndex += 1
                    If partIndex = 0 Then

                        flexFatture.TextMatrix(xRow, 1) = textLine
                    Else
                        ygr += 1
                        ' Wrapping stops at the grid's last row or at the first following row that
                        ' already has a code, and any lines not yet placed are dropped.
                        If ygr > myflex.RowCount - 1 Then Exit For
                        Dim kgr As String = myflex.TextMatrix(ygr, 0)
                        kgr = kgr.Trim
                        If kgr = "" Then
                            flexFatture.TextMatrix(ygr, 0) = StringTable.GetString2(30530)
                            flexFatture.TextMatrix(ygr, 1) = textLine
                        Else
                            Exit For
                        End If

                    End If
                Next
            End If

        End If

        If e.ColumnIndex = 3 And Not _isBusy Then
            formattedText = flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex)
            flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex) = UCase(formattedText)
        End If
        If e.ColumnIndex = 6 And Not _isBusy Then
            ' _isBusy stays True until the end of this block, so any CellEndEdit handled meanwhile
            ' skips the guarded branches.
            _isBusy = True
            enteredCode = flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex)
            enteredCode = UCase(Replace(enteredCode, StringTable.GetString2(1308), StringTable.GetString2(480), 1, -1, CompareMethod.Binary))
            isSpecialCode = False
            ' Under either AppState condition, a code starting with the matching two-character
            ' prefix and followed by a positive number, such as prefix plus "05", is accepted as
            ' is with a fixed description and no lookup.
            If AppState.IsReportLocked Then
                If Mid(enteredCode, 1, 2) = StringTable.GetString2(31878) And Val(Mid(enteredCode, 3, 2)) > 0 Then
                    isSpecialCode = True
                    vatDescription = StringTable.GetString2(31886)
                End If
            End If
            If AppState.IsConnected Then
                If Mid(enteredCode, 1, 2) = StringTable.GetString2(31918) And Val(Mid(enteredCode, 3, 2)) > 0 Then
                    isSpecialCode = True
                    vatDescription = StringTable.GetString2(31926)
                End If
            End If
            If isSpecialCode Then
                vatCode = enteredCode
            Else
                Dim oCer As New App.VatDetails.VatRateForm
                ' The description is preset to a marker; if PopulateForm leaves the marker there,
                ' the code was not resolved and the dialog is shown. Code and description are
                ' written to columns 6 and 7.
                oCer.SelectedCode = Trim(enteredCode)
                oCer.SelectedDescription = StringTable.GetString2(30560)
                oCer.PopulateForm()
                oCer.IsClosing = False
                If oCer.SelectedDescription = StringTable.GetString2(30560) Then
                    oCer.ShowDialog()
                End If
                vatCode = oCer.SelectedCode
                vatDescription = oCer.SelectedDescription
                oCer.Close()
                oCer.Dispose()
            End If

            flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex) = vatCode
            myflex.TextMatrix(e.RowIndex, e.ColumnIndex + 1) = vatDescription
            ' LoadRowsFromFile fills MatrixValues, searched over indexes 1 to 100 for the chosen
            ' code; with no match, columns 9 and 10 keep their old values.
            LoadRowsFromFile()
            For index = 1 To 100
                If MatrixValues(1, index) = vatCode Then
                    ' rate is an Integer, so a field value of 0.4 becomes 0 and column 9 gets the
                    ' second marker even when the table entry's third field matches.
                    rate = Val(txtAliqRitAcc.Text)
                    If MatrixValues(3, index) = StringTable.GetString2(106) And rate > 0 Then
                        myflex.TextMatrix(e.RowIndex, 9) = StringTable.GetString2(8578)
                    Else
                        myflex.TextMatrix(e.RowIndex, 9) = StringTable.GetString2(1580)
                    End If
                    If MatrixValues(4, index) = StringTable.GetString2(106) Then
                        myflex.TextMatrix(e.RowIndex, 10) = StringTable.GetString2(8578)
                    Else
                        myflex.TextMatrix(e.RowIndex, 10) = StringTable.GetString2(1580)
                    End If
                    Exit For
                End If
            Next index
            _isBusy = False

        End If
        If e.ColumnIndex = 4 Or e.ColumnIndex = 5 Then
            cellText = flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex)
            ' Val reads the cell, for example "12.5" gives 12.5, which is formatted to width 15
            ' with AppState.PaymentTermsDays decimals in column 4 or 2 decimals in column 5.
            amount = Val(cellText)
            If e.ColumnIndex = 4 Then
                Call DecimalFieldFormatter.FormatDecimalField(amount, formattedText, 15, AppState.PaymentTermsDays)
            Else
                Call DecimalFieldFormatter.FormatDecimalField(amount, formattedText, 15, 2)
            End If
            flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex) = formattedText
            ' In modes 0 and 4, or when column 4 is hidden, column 5 is the only price input: it
            ' is copied to column 4 and columns 2 and 3 get fixed values.
            If AppState.RecentFiles(SearchMode) = 0 Or AppState.RecentFiles(SearchMode) = 4 Or myflex.ColHidden(4) Then
                With flexFatture
                    priceText = .TextMatrix(e.RowIndex, 5)
                    .TextMatrix(e.RowIndex, 2) = StringTable.GetString2(16796)
                    .TextMatrix(e.RowIndex, 3) = StringTable.GetString2(480)
                    .TextMatrix(e.RowIndex, 4) = priceText
                End With

            End If
        End If
        If e.ColumnIndex = 2 Then
            cellText = flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex)
            cellText = Trim(cellText)
            dotPosition = InStr(1, cellText, StringTable.GetString2(584), CompareMethod.Text)
            ' A value starting with the separator string gets a prefix first. The text is then cut
            ' to 7 characters, and the decimals equal the characters after the separator,
            ' defaulting to 2: seven characters with the separator at position 3 give 7 - 3 = 4
            ' decimals.
            If dotPosition = 1 Then
                cellText = StringTable.GetString2(1580) & cellText
            End If
            textLength = Len(cellText)
            If textLength > 7 Then
                cellText = Mid(cellText, 1, 7)
            End If
            decimalDigits = 2
            textLength = Len(cellText)
            dotPosition = InStr(1, cellText, StringTable.GetString2(584), CompareMethod.Text)
            If dotPosition > 0 Then
                decimalDigits = textLength - dotPosition
            End If
            formattedText = AmountFormatter.FormatDecimal(Val(cellText), decimalDigits)
            flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex) = formattedText
        End If
        If e.ColumnIndex = 13 Then
            ' Rounded to a whole number and capped, so 12345.6 becomes 12346 and then 9999;
            ' Math.Round rounds halves to even, so 2.5 becomes 2.
            amount = Math.Round(Val(myflex.TextMatrix(e.RowIndex, e.ColumnIndex)), 0)
            If amount > 9999 Then
                amount = 9999
            End If
            myflex.TextMatrix(e.RowIndex, e.ColumnIndex) = amount.ToString
        End If
        If e.ColumnIndex = 0 Then
            ' editedRow, returned by EditInvoiceRow, is the starting point for the empty-row
            ' search below.
            Dim editedRow As Integer = EditInvoiceRow(e.RowIndex, False)
            Dim rowCode As String = flexFatture.TextMatrix(e.RowIndex, 0)
            rowCode = rowCode.Trim
            ' Clearing the code blanks every cell of the row, and the cursor stays on column 0 of
            ' that row.
            If rowCode = "" Then

                flexFatture.NextCurrentRow = e.RowIndex
                flexFatture.NextCurrentCol = 0
                For columnIndex As Integer = 0 To myflex.ColumCount - 1
                    myflex.TextMatrix(e.RowIndex, columnIndex) = StringTable.GetString2(480)
                Next
                RecalculateTotals(False)
            Else
                RecalculateTotals(False)

                flexFatture.NextCurrentRow = e.RowIndex
                ' With the mode's flag set, the cursor jumps to the empty row found from
                ' editedRow; otherwise it stays on this row at the mode's column from RowLimits,
                ' or column 0 if that column is hidden.
                If AppState.RowSelectionFlags(SearchMode) Then
                    flexFatture.NextCurrentRow = LedgerDatabase.FindFirstEmptyRow(flexFatture, editedRow)
                    flexFatture.NextCurrentCol = 0
                Else
                    If flexFatture.Columns(AppState.RowLimits(SearchMode)).Visible Then
                        flexFatture.NextCurrentCol = AppState.RowLimits(SearchMode)
                    Else
                        flexFatture.NextCurrentCol = 0
                    End If
                End If
            End If
        Else
            RecalculateTotals(False)
            ' direzione dell'intasamento
            With flexFatture
                If .OnEnterGoNextCol Then
                    ' A value of -1 means no earlier step chose a target, so the default is the
                    ' next column of the edited row.
                    If .NextCurrentRow = -1 Then .NextCurrentRow = xRiga
                    If .NextCurrentCol = -1 Then .NextCurrentCol = xColonna + 1

                    ' The loop moves past hidden columns, wrapping to column 0 of the next row,
                    ' and never goes past the last row.
                    Do
                        If .NextCurrentCol <= .ColumCount - 1 Then
                            If .Columns(.NextCurrentCol).Visible Then Exit Do
                        End If
                        .NextCurrentCol += 1
                        If .NextCurrentCol > .ColumCount - 1 Then
                            .NextCurrentCol = 0
                            .NextCurrentRow += 1
                            If .NextCurrentRow > .RowCount - 1 Then .NextCurrentRow = .RowCount - 1
                        End If
                    Loop

                    If .NextCurrentCol > .ColumnCount - 1 Then
                        .NextCurrentCol = 0
                        .NextCurrentRow += 1
                        If .NextCurrentRow > .RowCount - 1 Then .NextCurrentRow = .RowCount - 1
                    End If
                End If
            End With
            myflex = Nothing
        End If
    End Sub

End Class
End Namespace
