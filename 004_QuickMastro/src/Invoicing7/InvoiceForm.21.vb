' Handles editing of the invoice-line grid flexFatture. It decides whether a cell may enter edit
' mode, normalises the value typed into each column once editing ends, and chooses the cell the
' cursor moves to next. Columns are identified by fixed indexes. Several rules depend on the row's
' code in column 0 and on the mode value AppState.RecentFiles(BranchId), where 0 and 4 switch on
' one set of behaviour. VAT codes typed in columns 6 and 11 are resolved through lookup forms that
' show a dialog only when the typed code is not matched. _enteredCellText links the enter and
' leave handlers so that only a changed cell is committed.
Imports Calculation
Imports Formatting
Imports Resources2
Imports SessionState

Namespace Invoicing7
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Trimmed text of the current cell when it was entered, also refreshed when editing ends.
    ''' CommitIfChanged compares against it.
    ''' </summary>
    Private _enteredCellText As String

#Region " Fatture"

    ''' <summary>
    ''' Cancels the start of an edit when the cell is not editable for this row. Cancelled cases
    ''' refresh the grid so the cell redraws unchanged.
    ''' </summary>
    Private Sub ValidateCellEdit(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles flexFatture.CellBeginEdit
        Dim C As String

        C = Trim$(flexFatture.TextMatrix(e.RowIndex, 0))
        ' Rows whose code begins with either of the two string-table prefixes allow editing only
        ' in columns 0 to 2.
        If e.ColumnIndex > 2 And (C.StartsWith(StringTable.GetString2(31160)) Or C.StartsWith(StringTable.GetString2(30530))) Then
            e.Cancel = True
            flexFatture.Update()
            flexFatture.Refresh()
            Exit Sub
        End If
        ' Column 5 is editable only in modes 0 and 4.
        If e.ColumnIndex = 5 And CDbl(AppState.RecentFiles(BranchId)) <> 0 And CDbl(AppState.RecentFiles(BranchId)) <> 4 Then
            e.Cancel = True
            flexFatture.Update()
            flexFatture.Refresh()
            Exit Sub
        End If
        ' No column other than the code column can be edited until column 0 holds a code.
        If e.ColumnIndex <> 0 And Len(Trim$(flexFatture.TextMatrix(e.RowIndex, 0))) = 0 Then
            e.Cancel = True
            flexFatture.Update()
            flexFatture.Refresh()
        Else
            ' Column 1 reverses the first rule: it is editable only for rows whose code has one of
            ' the two prefixes, compared here after trimming the prefixes.
            If e.ColumnIndex = 1 Then
                Dim sValue As String

                sValue = Trim$(flexFatture.TextMatrix(e.RowIndex, 0))
                If Not sValue.StartsWith(StringTable.GetString2(31160).Trim()) AndAlso Not sValue.StartsWith(StringTable.GetString2(30530).Trim()) Then ' * rimuoveva il trim ma dava problemi la cella in modalità edit, ora se lo testo funziona.
                    e.Cancel = True
                    Exit Sub
                End If
            End If
            ' When column 13 holds a specific marker value, columns 2 and 13 are locked and an
            ' information message is shown.
            If (e.ColumnIndex = 2 Or e.ColumnIndex = 13) And Trim$(flexFatture.TextMatrix(e.RowIndex, 13)) = StringTable.GetString2(30566) Then
                e.Cancel = True
                flexFatture.Update()
                flexFatture.Refresh()
                QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(31640), MsgBoxStyle.Information, StringTable.GetString2(1720))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Normalises the edited cell according to its column, then recalculates totals and sets
    ''' NextCurrentRow/NextCurrentCol for the cursor. The branches for columns 11, 1, 3 and 6 are
    ''' skipped while _isBusy is set.
    ''' </summary>
    Private Sub HandleCellLeave(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexFatture.CellEndEdit
        _enteredCellText = Trim$(flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex))
        Dim S1 As String

        S1 = ""
        Dim rg As Integer, cl As Integer
        rg = e.RowIndex
        cl = e.ColumnIndex
        With flexFatture
            If e.ColumnIndex = 11 And Not _isBusy Then
                Dim x As String
                x = UCase(Trim$(flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex)))
                ' A numeric value above 400 is cleared; for example, "500" empties the cell.
                If Val(x) > 400 Then
                    flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex) = ""
                ElseIf Val(Mid$(x + Space(1), 1, 1)) = 0 Or Val(x) = 0 Then
                    ' Codes starting with this prefix are looked up in VatRateForm. The dialog
                    ' appears only when SetupGrid leaves a selected code different from what was
                    ' typed, so an exact match fills the row silently.
                    If Mid$(x + Space(1), 1, 1) = StringTable.GetString2(106) Then
                        Dim envl As New VatRates.VatRateForm
                        With envl
                            ._selectedCode = x
                            .SetupGrid()

                            Dim y As String, z As String
                            y = Trim$(._selectedCode)
                            z = ._selectedDescription
                            Dim x1 As String
                            x1 = ._selectedRate
                            If y <> x Or Len(y) <> Len(x) Then
                                .ShowDialog()
                                y = Trim$(._selectedCode)
                                z = ._selectedDescription
                                x1 = ._selectedRate
                            End If
                            .Close()
                            With flexFatture
                                ' The resolved code goes back into column 11 and its rate into
                                ' column 12.
                                .TextMatrix(e.RowIndex, 11) = y
                                .TextMatrix(e.RowIndex, 12) = x1
                            End With
                        End With
                    Else
                        ' Str keeps a leading sign space for non-negative numbers, so "0" becomes
                        ' " 0".
                        flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex) = Str(Val(x))
                    End If
                Else
                    Dim x1 As String
                    ' A value that starts with a nonzero digit and is at most 400, for example
                    ' "22", is kept, with every occurrence of one string-table entry replaced by
                    ' another, case-insensitively.
                    x1 = Replace(x, StringTable.GetString2(17202), StringTable.GetString2(584), 1, -1, CompareMethod.Text)
                    flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex) = x1
                End If
            End If

            If e.ColumnIndex = 1 And Not _isBusy Then
                Dim sValue As String
                Dim Ln As Integer

                sValue = flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex)
                Ln = Len(sValue)
                ' Every character outside printable ASCII 32–126 becomes a space. The text is then
                ' right-trimmed and padded or cut to exactly 70 characters.
                For x1 As Integer = 1 To Ln
                    Dim ch As String
                    ch = Mid$(sValue, x1, 1)
                    If Asc(ch) < 32 Or Asc(ch) > 126 Then Mid$(sValue, x1, 1) = Space(1)
                Next
                sValue = RTrim$(sValue)

                Dim mJ As Integer
                mJ = 1
                Dim oldflexFattureCol As String
                oldflexFattureCol = .TextMatrix(e.RowIndex, 0)

                flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex) = Mid$(sValue + Space(70), 1, 70)
            End If

            If e.ColumnIndex = 3 And Not _isBusy Then
                Dim c As String
                c = flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex)
                flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex) = UCase(c)
            End If

            If e.ColumnIndex = 6 And Not _isBusy Then
                ' _isBusy is raised before the lookup and LoadRows, so any end-edit raised by
                ' these cell writes skips the guarded branches instead of re-entering this one.
                _isBusy = True
                Dim S As String, tmpIva As String, sCnt As String, Valida As Boolean

                S = flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex)
                S = UCase(Replace(S, StringTable.GetString2(1308), StringTable.GetString2(480), 1, -1, CompareMethod.Binary))
                Valida = False
                If AppState.IsReportLocked Then
                    ' When the matching AppState flag is set, a code is accepted without lookup
                    ' and gets a fixed description. This needs its first two characters to equal
                    ' the prefix and its next two to form a positive number, for example the
                    ' prefix followed by "10". If both flags match, the second assignment wins.
                    If Mid(S, 1, 2) = StringTable.GetString2(31878) And Val(Mid(S, 3, 2)) > 0 Then
                        Valida = True
                        sCnt = StringTable.GetString2(31886)
                    End If
                End If
                If AppState.IsConnected Then
                    If Mid(S, 1, 2) = StringTable.GetString2(31918) And Val(Mid(S, 3, 2)) > 0 Then
                        Valida = True
                        sCnt = StringTable.GetString2(31926)
                    End If
                End If
                If Valida Then
                    tmpIva = S
                Else
                    Dim vatForm As New App.VatDetails.VatRateForm
                    With vatForm
                        .SelectedCode = Trim(S)
                        ' The description is preset to a sentinel. If PopulateForm leaves it
                        ' unchanged, the code was not found and the dialog lets the user pick one.
                        .SelectedDescription = StringTable.GetString2(30560)
                        .PopulateForm()
                        .IsClosing = False
                        If .SelectedDescription = StringTable.GetString2(30560) Then
                            .ShowDialog()
                        End If
                        tmpIva = .SelectedCode
                        sCnt = .SelectedDescription
                        .Close()
                        .Dispose()
                    End With
                End If
                ' The code is written to column 6 and its description to column 7 before LoadRows
                ' rebuilds the rows.
                flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex) = tmpIva
                flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex + 1) = sCnt
                LoadRows()
                _isBusy = False
            End If

            ' Columns 4 and 5 are reformatted to width 15. Column 4 takes its decimal count from
            ' AppState.PaymentTermsDays, and column 5 always uses 2.
            If e.ColumnIndex = 4 Or e.ColumnIndex = 5 Then
                Dim Ql2 As String
                Dim xz As Decimal
                Dim sFmt As String

                Ql2 = flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex)
                xz = Val(Ql2)

                If e.ColumnIndex = 4 Then
                    DecimalFieldFormatter.FormatDecimalField(xz, sFmt, 15,
                     CShort(AppState.PaymentTermsDays))
                Else
                    DecimalFieldFormatter.FormatDecimalField(xz, sFmt, 15, 2)
                End If
                flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex) = sFmt
                ' In modes 0 and 4, or when column 4 is hidden, the formatted column 5 amount is
                ' copied into column 4. Columns 2 and 3 are overwritten with fixed values.
                If CDbl(AppState.RecentFiles(BranchId)) = 0 Or CDbl(AppState.RecentFiles(BranchId)) = 4 Or .ColHidden(4) Then
                    With flexFatture
                        Dim tmpOpe As String
                        tmpOpe = .TextMatrix(e.RowIndex, 5)
                        .TextMatrix(e.RowIndex, 2) = StringTable.GetString2(16796)
                        .TextMatrix(e.RowIndex, 3) = StringTable.GetString2(480)
                        .TextMatrix(e.RowIndex, 4) = tmpOpe
                    End With
                End If
            End If

            ' A value that starts with the separator string gets a prefix, and the text is cut to
            ' 7 characters. The decimal count is the number of characters after the separator, or
            ' 2 when there is none; with the separator at position 3 of a 6-character value, nDec
            ' = 3.
            If e.ColumnIndex = 2 Then
                Dim x As String
                Dim d As Integer, rg1 As Integer, x1 As String
                Dim nDec As Integer
                x = flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex)
                x = Trim$(x)
                d = InStr(1, x, StringTable.GetString2(584), CompareMethod.Text)
                If d = 1 Then x = StringTable.GetString2(1580) + x
                rg1 = Len(x)
                If rg1 > 7 Then
                    x = Mid$(x,
                     1, 7)
                End If
                nDec = 2
                rg1 = Len(x)
                d = InStr(1, x, StringTable.GetString2(584), CompareMethod.Text)
                If d > 0 Then
                    nDec = rg1 - d
                End If

                x1 = AmountFormatter.FormatDecimal(CDec(Val(x)), nDec)
                flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex) = x1
            End If

            If e.ColumnIndex = 13 Then
                Dim xv As Decimal
                ' Rounds to a whole number with Math.Round's default banker's rounding (2.5 gives
                ' 2) and caps the result at 9999.
                xv = Math.Round(Val(flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex)), 0)
                If xv > 9999 Then xv = 9999
                flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex) = xv.ToString()
            End If

            If e.ColumnIndex = 0 Then
                Dim Ok As Integer
                Dim tmpCodice As String

                ' FillInvoiceRows processes the code in column 0 and returns the row the cursor
                ' should move to.
                Ok = FillInvoiceRows(CShort(e.RowIndex), False)
                tmpCodice = flexFatture.TextMatrix(e.RowIndex, 0).Trim()
                ' An empty code clears every cell in the row and keeps the cursor on column 0 of
                ' the same row.
                If tmpCodice = "" Then
                    flexFatture.NextCurrentRow = e.RowIndex
                    flexFatture.NextCurrentCol = 0
                    For k As Integer = 0 To flexFatture.ColumCount - 1
                        flexFatture.TextMatrix(e.RowIndex, k) = StringTable.GetString2(480)
                    Next
                    RecalculateTotals(False)
                Else
                    RecalculateTotals(False)
                    flexFatture.NextCurrentRow = Ok
                    ' In modes 0 and 4 the cursor stays in the code column; otherwise it goes to
                    ' column 2.
                    If CDbl(AppState.RecentFiles(BranchId)) = 4 Or CDbl(AppState.RecentFiles(BranchId)) = 0 Then
                        flexFatture.NextCurrentCol = 0
                    Else
                        flexFatture.NextCurrentCol = 2
                    End If
                End If
            Else
                RecalculateTotals(False)
                With flexFatture
                    If .OnEnterGoNextCol Then
                        ' -1 means no target has been set yet, so the default is the next column
                        ' of the edited row.
                        If .NextCurrentRow = -1 Then
                            .NextCurrentRow = rg
                        End If
                        If .NextCurrentCol = -1 Then
                            .NextCurrentCol = cl + 1
                        End If
                        ' Skips hidden columns. Running past the last column wraps to column 0 of
                        ' the next row, clamped to the last row. OrElse keeps Columns() from being
                        ' indexed out of range.
                        Do While True
                            If .NextCurrentCol > .ColumCount - 1 OrElse Not .Columns(.NextCurrentCol).Visible Then .NextCurrentCol = .NextCurrentCol + 1 Else Exit Do
                            If .NextCurrentCol > .ColumCount - 1 Then
                                .NextCurrentCol = 0
                                .NextCurrentRow = .NextCurrentRow + 1
                                If .NextCurrentRow > .RowCount - 1 Then .NextCurrentRow = .RowCount - 1
                            End If
                        Loop
                        If .NextCurrentCol > .ColumnCount - 1 Then
                            .NextCurrentCol = 0
                            .NextCurrentRow = .NextCurrentRow + 1
                            If .NextCurrentRow > .RowCount - 1 Then .NextCurrentRow = .RowCount - 1
                        End If
                    End If
                End With
            End If
        End With
    End Sub

    Private Sub CaptureCellText(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexFatture.CellEnter
        _enteredCellText = Trim$(flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex))
    End Sub

    ''' <summary>
    ''' Commits the pending edit only when the trimmed text differs from what was captured on entry,
    ''' so moving through cells without typing does not force an end-edit.
    ''' </summary>
    Private Sub CommitIfChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexFatture.CellLeave
        Dim tmpCell As String

        tmpCell = Trim$(flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex))
        If tmpCell <> _enteredCellText Then
            With flexFatture
                .EndEdit()
                .Update()
            End With
        End If
    End Sub
#End Region

End Class
End Namespace
