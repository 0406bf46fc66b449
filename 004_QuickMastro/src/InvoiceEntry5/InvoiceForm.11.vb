' Handles the editing events of the invoice lines grid flexFatture. When an edit ends, the edited
' value is normalised according to its column: VAT code lookup, description clean-up, uppercasing,
' amount formatting and capping. Totals are then recalculated and the next cell is chosen through
' NextCurrentRow and NextCurrentCol. Before an edit starts, cells are locked according to the row
' code in column 0 and the value in column 13. Function keys reload, insert, retag or delete rows.
' The shared _isLoading flag suppresses processing for columns 11, 1, 3 and 6.
Imports SessionState.AppState
Imports Calculation.DecimalFieldFormatter

Namespace InvoiceEntry5
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Despite its name, this handler is wired to CellEndEdit, so it runs once per finished edit.
    ''' Each column block reads the cell back through TextMatrix and rewrites it.
    ''' </summary>
    Private Sub HandleCellValueChanged(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles flexFatture.CellEndEdit

        Dim intRow As Integer
        Dim intCol As Integer
        Dim lngRiferimento As Integer
        Dim StrImp As String
        Dim StrNew As String
        Dim StrID As String
        Dim strExp As String

        intRow = e.RowIndex
        intCol = e.ColumnIndex
        With flexFatture

            ' For column 11 (VAT code): numbers above 400 are cleared. A value starting with "J"
            ' is resolved through VatRateForm. Any other value whose first character or whole
            ' value reads as zero is replaced by its numeric value. Everything else only has
            ' commas turned into dots.
            If e.ColumnIndex = 11 And _isLoading = False Then

                Dim vimporto As String
                vimporto = UCase(Trim(flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex)))

                ' Val reads only the leading numeric part, so "450X" gives 450 and the cell is
                ' emptied.
                If Val(vimporto) > 400 Then

                    flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex) = ""

                ElseIf Val(Mid(vimporto & Space(1), 1, 1)) = 0 Or Val(vimporto) = 0 Then
                    ' Appending a space makes an empty entry yield " " rather than nothing, so
                    ' this comparison and the Val on the first character always have a character
                    ' to test.
                    If (Mid(vimporto & Space(1), 1, 1) = "J") Then

                        Dim vCodice As String
                        Dim vDesiderato As String
                        Dim testobarcode As String
                        Dim frmPopUp As New VatRates.VatRateForm
                        With frmPopUp
                            ' SetupGrid runs with the typed code preloaded; the code, description
                            ' and rate it leaves behind are read before deciding whether the user
                            ' must pick one.
                            ._selectedCode = vimporto
                            .SetupGrid()

                            vCodice = Trim(._selectedCode)
                            vDesiderato = ._selectedDescription
                            testobarcode = ._selectedRate

                            ' The dialog opens only when SetupGrid did not return exactly the
                            ' typed code, e.g. "J1" typed and "J10" returned.
                            If vCodice <> vimporto Or Len(vCodice) <> Len(vimporto) Then
                                .ShowDialog()
                                vCodice = Trim(._selectedCode)
                                vDesiderato = ._selectedDescription
                                testobarcode = ._selectedRate
                            End If
                            .Close()
                            .Dispose()
                        End With
                        With flexFatture
                            ' Only the code and the rate are written back (columns 11 and 12); the
                            ' description read from the form is not stored.
                            .TextMatrix(e.RowIndex, 11) = vCodice
                            .TextMatrix(e.RowIndex, 12) = testobarcode
                        End With

                    Else

                        ' Str keeps a leading space for non-negative numbers, so "ABC" or "0,5"
                        ' both end up as " 0".
                        flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex) = Str(Val(vimporto))

                    End If

                Else

                    ' Turning the decimal comma into a dot lets later Val calls read the full
                    ' number: "12,5" becomes "12.5" instead of reading as 12.
                    StrImp = Replace(vimporto, ",", ".", 1, -1, vbTextCompare)

                    flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex) = StrImp

                End If

            End If

            ' For column 1 (description): control and non-ASCII characters become spaces, trailing
            ' spaces are removed, and the text is padded or truncated to exactly 70 characters.
            If e.ColumnIndex = 1 And _isLoading = False Then

                StrImp = flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex)

                ' On an empty cell the loop does not run and the result is 70 spaces.
                For lngRiferimento = 1 To Len(StrImp)
                    StrID = Mid(StrImp, lngRiferimento, 1)
                    If Asc(StrID) < 32 Or Asc(StrID) > 126 Then
                        Mid(StrImp, lngRiferimento, 1) = Space(1)
                    End If
                Next lngRiferimento

                StrImp = RTrim(StrImp)

                ' Padding with 70 spaces and taking the first 70 characters gives a fixed width:
                ' "Bolt" becomes "Bolt" plus 66 spaces, and longer text is cut.
                flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex) = Mid(StrImp & Space(70), 1, 70)

            End If

            If e.ColumnIndex = 3 And _isLoading = False Then

                strExp = flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex)
                flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex) = UCase(strExp)

            End If

            ' For column 6: dots are removed and the text uppercased, so "lt.05" becomes "LT05".
            ' The flag stays True while the popup and LoadAddressTable run, so nested end-edits of
            ' the guarded columns do nothing.
            If e.ColumnIndex = 6 And _isLoading = False Then

                _isLoading = True

                strExp = flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex)

                strExp = UCase(Replace(strExp, ".", "", 1, -1, CompareMethod.Binary))

                Dim vdefault As String
                Dim flagVar As Boolean

                flagVar = False

                If SessionState.AppState.IsReportLocked = True Then
                    ' The two characters after the prefix must read as a positive number: "LT05"
                    ' is accepted directly, while "LT00" or a bare "LT" falls through to the
                    ' popup.
                    If Mid(strExp, 1, 2) = "LT" And Val(Mid(strExp, 3, 2)) > 0 Then
                        flagVar = True
                        vdefault = "LT"
                    End If
                End If
                If SessionState.AppState.IsConnected = True Then
                    If Mid(strExp, 1, 2) = "SW" And Val(Mid(strExp, 3, 2)) > 0 Then
                        flagVar = True
                        vdefault = "SW"
                    End If
                End If

                If flagVar = True Then
                    StrNew = strExp
                Else
                    Dim frmPopUp As New App.VatDetails.VatRateForm
                    With frmPopUp
                        .SelectedCode = Trim(strExp)
                        ' "LTSW" serves as a marker. If PopulateForm replaces the description, the
                        ' code was resolved without the user; if the marker survives, the dialog
                        ' opens.
                        .SelectedDescription = "LTSW"
                        .PopulateForm()
                        .IsClosing = False
                        If .SelectedDescription = "LTSW" Then
                            .ShowDialog()
                        End If

                        StrNew = .SelectedCode
                        vdefault = .SelectedDescription

                        .Close()
                        .Dispose()
                    End With
                End If

                flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex) = StrNew

                ' The neighbouring column 7 receives "LT", "SW" or the description chosen on the
                ' form.
                flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex + 1) = vdefault

                LoadAddressTable()

                _isLoading = False

            End If
            ' Columns 4 and 5 are not gated by _isLoading. The value is parsed with Val and
            ' FormatDecimalField fills StrImp to width 15. Column 4 uses PaymentTermsDays decimals
            ' and column 5 uses 2.
            If e.ColumnIndex = 4 Or e.ColumnIndex = 5 Then

                strExp = flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex)

                Dim vimporto As Decimal
                vimporto = Val(strExp)

                If e.ColumnIndex = 4 Then
                    FormatDecimalField(vimporto, StrImp, 15, PaymentTermsDays)
                    strExp = StrImp
                Else
                    FormatDecimalField(vimporto, StrImp, 15, 2)
                    strExp = StrImp
                End If

                flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex) = strExp

                ' When RecentFiles(RegistrationNumber) is 0 or 4, or column 4 is hidden, the row
                ' is collapsed: column 2 becomes "0", column 3 is cleared and column 4 takes
                ' column 5's value.
                If RecentFiles(RegistrationNumber) = 0 Or RecentFiles(RegistrationNumber) = 4 Or .ColHidden(4) = True Then
                    With flexFatture
                        ' Column 5 is read before column 4 is overwritten, because column 4
                        ' receives it.
                        Dim vw8 As String = .TextMatrix(e.RowIndex, 5)
                        .TextMatrix(e.RowIndex, 2) = "0"
                        .TextMatrix(e.RowIndex, 3) = ""
                        .TextMatrix(e.RowIndex, 4) = vw8
                    End With

                End If

            End If
            ' For column 2: a leading dot gets a "0" and the text is cut to 7 characters. The
            ' number of decimals equals the digits after the dot, defaulting to 2. For example
            ' ".125" gives "0.125" with 3 decimals, and "12345.678" becomes "12345.6" with 1.
            If e.ColumnIndex = 2 Then

                strExp = flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex)

                strExp = Trim(strExp)

                Dim intPos2 As Integer = InStr(1, strExp, ".", CompareMethod.Text)

                If intPos2 = 1 Then
                    strExp = "0" & strExp
                End If

                Dim iLen3 As Integer = Len(strExp)

                ' The cut is applied before the decimals are counted, so any digits beyond the
                ' seventh character are dropped rather than rounded.
                If iLen3 > 7 Then
                    strExp = Mid(strExp, 1, 7)

                End If

                Dim itotdec As Integer = 2

                iLen3 = Len(strExp)
                intPos2 = InStr(1, strExp, ".", CompareMethod.Text)
                If intPos2 > 0 Then
                    itotdec = iLen3 - intPos2
                End If

                StrImp = Formatting.AmountFormatter.FormatDecimal(Val(strExp), itotdec)

                flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex) = StrImp

            End If

            ' For column 13 the value is rounded to a whole number and capped at 9999. Math.Round
            ' rounds halves to even, so "2.5" gives 2; "12000" gives 9999; negative values are not
            ' capped.
            If e.ColumnIndex = 13 Then
                Dim vChange As Decimal
                vChange = Math.Round(Val(flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex)), 0)
                If vChange > 9999 Then
                    vChange = 9999
                End If
                flexFatture.TextMatrix(e.RowIndex, e.ColumnIndex) = vChange.ToString()
            End If

            ' For column 0 (row code), LoadInvoiceRows returns the row to move to. A blank code
            ' wipes every cell of the row and keeps focus on it. Otherwise focus moves to the
            ' returned row, at column 0 or column 2 depending on RecentFiles(RegistrationNumber).
            If e.ColumnIndex = 0 Then
                Dim lngRowVar As Integer = LoadInvoiceRows(e.RowIndex, False)
                Dim bCompare As String = flexFatture.TextMatrix(e.RowIndex, 0).Trim()
                If bCompare = "" Then
                    flexFatture.NextCurrentRow = e.RowIndex
                    flexFatture.NextCurrentCol = 0
                    For intI As Integer = 0 To flexFatture.ColumCount - 1
                        flexFatture.TextMatrix(e.RowIndex, intI) = ""
                    Next
                    RecalculateTotals(False)
                Else

                    RecalculateTotals(False)
                    flexFatture.NextCurrentRow = lngRowVar
                    If RecentFiles(RegistrationNumber) = 4 Or RecentFiles(RegistrationNumber) = 0 Then
                        flexFatture.NextCurrentCol = 0
                    Else
                        flexFatture.NextCurrentCol = 2
                    End If
                End If
            Else

                ' A value of -1 in NextCurrentRow or NextCurrentCol means no target has been set
                ' yet, so it defaults to the same row and the next column.
                RecalculateTotals(False)

                With flexFatture
                    If .OnEnterGoNextCol Then
                        If .NextCurrentRow = -1 Then .NextCurrentRow = intRow
                        If .NextCurrentCol = -1 Then .NextCurrentCol = intCol + 1
                        ' OrElse checks the bound first, so Columns() is never indexed past the
                        ' end. Hidden columns are skipped, wrapping to column 0 of the next row,
                        ' with the row clamped to the last one.
                        Do While .NextCurrentCol > .ColumCount - 1 OrElse Not (.Columns(.NextCurrentCol).Visible)
                            .NextCurrentCol = .NextCurrentCol + 1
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
    ''' <summary>
    ''' Wired to CellBeginEdit. Column 5 is locked unless RecentFiles(RegistrationNumber) is 0 or 4.
    ''' Every column except 0 is locked while column 0 is blank. Update and Refresh repaint the grid
    ''' after each cancel.
    ''' </summary>
    Private Sub HandleCellValidating(ByVal sender As Object, ByVal e As DataGridViewCellCancelEventArgs) Handles flexFatture.CellBeginEdit
        Dim ttComm As String
        ttComm = Trim(flexFatture.TextMatrix(e.RowIndex, 0))
        If e.ColumnIndex = 5 And RecentFiles(RegistrationNumber) <> 0 And RecentFiles(RegistrationNumber) <> 4 Then
            e.Cancel = True

            flexFatture.Update()
            flexFatture.Refresh()
        ElseIf e.ColumnIndex <> 0 And Len(Trim(flexFatture.TextMatrix(e.RowIndex, 0))) = 0 Then
            e.Cancel = True

            flexFatture.Update()
            flexFatture.Refresh()
        Else
            If e.ColumnIndex = 1 And ttComm <> "" Then
                Dim vVerific As String = Trim(flexFatture.TextMatrix(e.RowIndex, 0))
                ' Only rows whose code starts with "30" (set by F3) or "23" (set by F8 and F12)
                ' allow editing column 1, unless _askForNumber is True.
                If vVerific.StartsWith("30".Trim()) = False AndAlso vVerific.StartsWith("23".Trim()) = False Then
                    If _askForNumber = False Then
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
            End If
            If e.ColumnIndex = 2 Or e.ColumnIndex = 13 Then
                ' A "1" in column 13 locks both column 2 and column 13 and shows an information
                ' message instead of starting the edit.
                If Trim(flexFatture.TextMatrix(e.RowIndex, 13)) = "1" Then
                    e.Cancel = True

                    flexFatture.Update()
                    flexFatture.Refresh()
                    RalveTra.MsgBoxOverrides.MsgBox("Aggiornamentare essere area degli articoli discounti agggiuntivi", MsgBoxStyle.Information, "Gestione Richieste...")
                    Exit Sub
                Else
                    UpdateStatusBar()
                End If

            Else
                UpdateStatusBar()

            End If
        End If


    End Sub
    ''' <summary>
    ''' Any exception, such as reading CurrentCell on an empty grid, is shown in a message box
    ''' instead of propagating. Most shortcuts require the grid itself to be the active control.
    ''' </summary>
    Private Sub HandleKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles flexFatture.KeyDown
        Try
            Dim w As Integer
            Dim curcol As Integer
            Dim currow As Integer
            curcol = flexFatture.CurrentCell.ColumnIndex
            w = flexFatture.CurrentCell.ColumnIndex
            currow = flexFatture.CurrentCell.RowIndex

            If e.KeyCode = Keys.Up Then

                ' Up on the first row is swallowed. From column 0 it moves focus to the first
                ' header tab and txtFornitore.
                If currow = 0 Then
                    e.SuppressKeyPress = True

                    flexFatture.NextCurrentRow = 0
                    flexFatture.NextCurrentCol = 0
                    If curcol = 0 Then
                        ssTabIntesta.SelectTab(0)
                        txtFornitore.Focus()
                    End If
                    Exit Sub
                End If

            End If

            Dim SSTabActiveName As String = ActiveControl.Name

            ' F6 blanks the row code and reloads through LoadInvoiceRows with True, then places
            ' focus with the same rules as a column 0 edit.
            If e.KeyValue = Keys.F6 And SSTabActiveName = "flexFatture" Then
                flexFatture.TextMatrix(currow, 0) = ""
                Dim lngRowVar As Integer = LoadInvoiceRows(currow, True)

                RecalculateTotals(False)
                flexFatture.NextCurrentRow = lngRowVar
                If RecentFiles(RegistrationNumber) = 4 Or RecentFiles(RegistrationNumber) = 0 Then
                    flexFatture.NextCurrentCol = 0
                Else
                    flexFatture.NextCurrentCol = 2
                End If

                Exit Sub
            ElseIf e.KeyValue = Keys.F12 Then

                ' F12 has no active-control check. When the selection form is accepted, each
                ' non-blank item becomes a new "23" row with the item in column 1.
                Dim mThread As New GridForms.GridSelectionForm
                mThread.ShowDialog()

                If mThread.Accepted Then
                    Dim vlista As List(Of String) = mThread.GetNonBlankItems()
                    Dim row As Short = Me.flexFatture.CurrentCell.RowIndex

                    For Each vitem As String In vlista

                        Dim vEan As String = Trim(vitem)
                        If vEan = "" Then

                        Else
                            With flexFatture
                                ' Inserting at row and then incrementing it keeps the items in
                                ' list order, pushing the original current row down below them.
                                .AddItem("", row)
                                .TextMatrix(row, 0) = "23"
                                .TextMatrix(row, 1) = vEan
                                .TextMatrix(row, 2) = ""
                                .TextMatrix(row, 3) = ""
                                .TextMatrix(row, 4) = ""
                                row = row + 1
                            End With
                        End If

                    Next

                End If

                mThread.Close()
                mThread.Dispose()

            End If

            ' F1 on a visible column 11 always opens the VAT picker with an empty code and writes
            ' the chosen code and rate into columns 11 and 12.
            If e.KeyValue = Keys.F1 And SSTabActiveName = "flexFatture" Then
                If flexFatture.ColHidden(11) = False Then
                    If currow >= 0 And w = 11 Then

                        Dim frmPopUp As New VatRates.VatRateForm
                        With frmPopUp
                            ._selectedCode = ""
                            .SetupGrid()
                            .ShowDialog()
                            Dim vimporto As String = Trim(._selectedCode)
                            Dim vComp As String = ._selectedDescription
                            Dim vBarcode As String = ._selectedRate
                            .Close()
                            .Dispose()

                            With flexFatture
                                .TextMatrix(currow, 11) = vimporto
                                .TextMatrix(currow, 12) = vBarcode
                            End With
                        End With
                        RecalculateTotals(False)
                        Exit Sub
                    End If
                End If
            ElseIf (e.KeyValue = Keys.F3 And SSTabActiveName = "flexFatture") Then
                With flexFatture
                    ' F3 turns the current row into a "30" row with zeros in columns 2, 4 and 13
                    ' and an empty column 3, then moves to column 1, which the begin-edit rule
                    ' unlocks for "30" rows.
                    .TextMatrix(currow, 0) = "30"
                    .TextMatrix(currow, 2) = "0"
                    .TextMatrix(currow, 3) = ""
                    .TextMatrix(currow, 13) = "0"
                    .TextMatrix(currow, 4) = "0"
                    CType(flexFatture, DataGridView).CurrentCell = CType(flexFatture, DataGridView).Item(1, currow)
                End With

                Exit Sub
            ElseIf (e.KeyValue = Keys.F8 And SSTabActiveName = "flexFatture") Then
                With flexFatture
                    ' F8 inserts a new "23" row above the current one; unlike F3, column 13 is
                    ' left empty. The cursor then moves to column 1.
                    .AddItem("", currow)
                    .TextMatrix(currow, 0) = "23"
                    .TextMatrix(currow, 2) = ""
                    .TextMatrix(currow, 3) = ""
                    .TextMatrix(currow, 13) = ""
                    .TextMatrix(currow, 4) = "0"
                    CType(flexFatture, DataGridView).CurrentCell = CType(flexFatture, DataGridView).Item(1, currow)
                End With

                Exit Sub

            ElseIf (e.KeyValue = Keys.F5 And SSTabActiveName = "flexFatture") Then
                With flexFatture
                    ' F5 deletes the current row and adds an empty one with AddItem("", -1), so
                    ' the row count stays unchanged before totals are recalculated.
                    .RemoveItem(currow)
                    .AddItem("", -1)
                    RecalculateTotals(False)
                End With

                Exit Sub
            End If
        Catch ex As Exception
            MsgBox(ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' When a hidden column is entered, the cursor moves one column right. From the last column it
    ''' moves to column 0 of the next row, unless this is the last row.
    ''' </summary>
    Private Sub HandleCellEnter(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles flexFatture.CellEnter

        With flexFatture
            ' A negative Row is forced to 0 before Row and Col are used in the checks below.
            If .Row < 0 Then .Row = 0

            If .ColHidden(.Col) Then
                If .Col < .Cols - 1 Then
                    .Col = .Col + 1
                Else
                    If .Row < .RowCount - 1 Then
                        .Col = 0
                        .Row = .Row + 1
                    End If
                End If
            End If
            If .Col = 2 Then
                ' For columns 2, 4 and 5, a blank grid Text is replaced with "0" so numeric
                ' editing starts from zero.
                If Trim(CType(flexFatture, DataGridView).Text) = "" Then CType(flexFatture, DataGridView).Text = "0"
            End If
            If .Col = 4 Then
                If Trim(CType(flexFatture, DataGridView).Text) = "" Then CType(flexFatture, DataGridView).Text = "0"
            End If
            If .Col = 5 Then
                If Trim(CType(flexFatture, DataGridView).Text) = "" Then CType(flexFatture, DataGridView).Text = "0"
            End If
        End With


    End Sub

    ''' <summary>
    ''' This handler has no statements, so text changes in txtDataDoc trigger nothing here.
    ''' </summary>
    Private Sub HandleEmptyEvent(ByVal sender As Object, ByVal e As EventArgs) Handles txtDataDoc.TextChanged


    End Sub

    ''' <summary>
    ''' This handler has no statements; clicking cell content does nothing beyond the grid's default
    ''' behaviour.
    ''' </summary>
    Private Sub HandleEmptyCellEvent(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles flexFatture.CellContentClick

    End Sub

End Class
End Namespace
