' Handles the events of two grids on the article entry form. FlexInsDesk is an editable grid: when
' chkDistintaBase is checked it shows three lot columns, with a price-list lookup on column 0 and
' a decimal quantity in column 2; otherwise it shows one free-text column. FlexConti is a paged
' list that is read-only except for column 25, which toggles when clicked. When navigation reaches
' either end of FlexConti, LoadRows is called, and _isBusy blocks re-entry while it runs.
' CellEditInProgress plays the same guard role for cell edits. Enter, Esc and a double-click close
' the form after setting _visibleRowCount and calling SistemaTag.
Imports App.PriceLists
Imports Formatting
Imports Invoicing2
Imports SessionState

Namespace ArticleCostEntry
Partial Friend Class ArticleEntryForm
    Inherits System.Windows.Forms.Form

    ' flag per la chiusura standard della griglia 0=tasto INVIO 27=tasto ESC
    Dim _pageSize As Integer

    ''' <summary>
    ''' Reentrancy guard: the handler writes back into the same grid, so a nested end-edit returns
    ''' at once while CellEditInProgress is set. Every path clears the flag before leaving the outer
    ''' If.
    ''' </summary>
    Private Sub HandleBomCellEdit(a As Object, c As DataGridViewCellEventArgs) Handles FlexInsDesk.CellEndEdit
        Dim d As String
        Dim e As String
        Dim f As Integer
        Dim g As String
        Dim i As Integer
        Dim p As String
        Dim o As Integer
        Dim s As Boolean
        If Not CellEditInProgress Then
            CellEditInProgress = True
            Dim typedCode$
            Dim cleanedText As String
            Dim cellText$
            cellText = FlexInsDesk.TextMatrix(c.RowIndex, c.ColumnIndex)
            ' Pads or truncates the text to exactly 70 characters, so the cleaning loops always
            ' run 70 times. For example, "ABC" becomes "ABC" plus 67 spaces, and a 75-character
            ' entry is cut to 70.
            cellText = Mid(cellText & Space(70), 1, 70)
            cleanedText = cellText
            If Me.chkDistintaBase.Checked Then
                If c.ColumnIndex = 0 Then
                    ' In lot mode, column 0 takes a typed code that is passed to PriceListForm.
                    ' The dialog's result decides what goes into columns 0, 1 and 2.
                    typedCode = Trim(FlexInsDesk.TextMatrix(c.RowIndex, 0))
                    Dim priceList As New PriceListForm
                    ' The shared current code is trimmed and then padded or cut to 13 characters.
                    AppState.CurrentCode = Mid(Trim(typedCode) & Space(13), 1, 13)
                    AppState.CurrentDescription = Resources2.StringTable.GetString2(30560)
                    priceList.Description2 = Resources2.StringTable.GetString2(30560)
                    priceList.AllSelected = False
                    priceList.AccountCode = priceList.AccountCode
                    If s Then
                        priceList.AccountCode = Resources2.StringTable.GetString2(30560)
                    End If
                    priceList.SingleRowOnly = False
                    priceList.UpdateGroupFilter()
                    priceList.ResultCode = 0
                    ' The dialog is shown only if Description2 still holds the value assigned
                    ' above once UpdateGroupFilter has run. In that case the typed code is passed
                    ' in as AccountCode first.
                    If priceList.Description2 = Resources2.StringTable.GetString2(30560) Then
                        priceList.AccountCode = typedCode
                        priceList.ShowDialog()
                    End If
                    p = Trim(priceList.AccountCode)
                    Dim resultDescription As String = Trim(priceList.Description2)
                    o = priceList.ResultCode
                    ' ResultCode was reset to 0 above. A result of 27 writes the same table string
                    ' into columns 0 and 1. Any other result, including 0 when no dialog was
                    ' shown, copies the returned code and description and sets column 2.
                    Select Case o
                        Case 27
                            FlexInsDesk.TextMatrix(c.RowIndex, 0) = Resources2.StringTable.GetString2(480)
                            FlexInsDesk.TextMatrix(c.RowIndex, 1) = Resources2.StringTable.GetString2(480)
                        Case Else
                            FlexInsDesk.TextMatrix(c.RowIndex, 0) = priceList.AccountCode
                            FlexInsDesk.TextMatrix(c.RowIndex, 1) = resultDescription
                            FlexInsDesk.TextMatrix(c.RowIndex, 2) = Resources2.StringTable.GetString2(26564)
                    End Select
                    ' The dialog is disposed only after its code, description and result have been
                    ' read.
                    priceList.Dispose()
                    priceList = Nothing
                    CellEditInProgress = False
                ElseIf c.ColumnIndex = 1 Then
                    ' Replaces every character whose code is below 32 or above 125 with a table
                    ' string. A tab (9) or "~" (126) is replaced, while a space (32) or "}" (125)
                    ' is kept.
                    For i = 1 To Len(cellText)
                        g = Mid(cellText, i, 1)
                        If Asc(g) < 32 Or Asc(g) > 125 Then
                            Mid(cleanedText, i, 1) = Resources2.StringTable.GetString2(480)
                            f = Asc(g)
                        End If
                    Next
                    FlexInsDesk.TextMatrix(c.RowIndex, c.ColumnIndex) = cleanedText
                    CellEditInProgress = False
                ElseIf c.ColumnIndex = 2 Then
                    ' Uses the raw cell text, not the padded copy. Val parses only a leading
                    ' number with a period as separator: "3.456" gives 3.456, "12,5" gives 12, and
                    ' non-numeric text gives 0. The value is then formatted with 2 decimals.
                    e = FlexInsDesk.TextMatrix(c.RowIndex, c.ColumnIndex)
                    d = AmountFormatter.FormatDecimal(CDec(Val(e)), 2)
                    FlexInsDesk.TextMatrix(c.RowIndex, c.ColumnIndex) = d
                    CellEditInProgress = False
                End If
            Else
                ' Outside lot mode, the single free-text column always goes through the same
                ' character filter.
                For i = 1 To Len(cellText)
                    g = Mid(cellText, i, 1)
                    If Asc(g) < 32 Or Asc(g) > 125 Then
                        Mid(cleanedText, i, 1) = Resources2.StringTable.GetString2(480)
                        f = Asc(g)
                    End If
                Next
                FlexInsDesk.TextMatrix(c.RowIndex, c.ColumnIndex) = cleanedText
            End If
            CellEditInProgress = False
        End If
    End Sub
    ''' <summary>
    ''' In lot mode, row 0 allows editing only in column 1. Every other row blocks column 1, which
    ''' the price-list lookup fills, and allows columns 0 and 2. For example, an edit at (row 0, col
    ''' 1) proceeds, while one at (row 3, col 1) is cancelled. Outside lot mode nothing is
    ''' cancelled.
    ''' </summary>
    Private Sub HandleBomCellBeginEdit(a As Object, c As DataGridViewCellCancelEventArgs) Handles FlexInsDesk.CellBeginEdit
        If chkDistintaBase.Checked Then
            If (c.ColumnIndex = 0 Or c.ColumnIndex = 2) And c.RowIndex = 0 Then
                c.Cancel = True
            Else
                If c.ColumnIndex = 1 And c.RowIndex > 0 Then
                    c.Cancel = True
                Else
                End If
            End If
        Else
        End If
    End Sub
    ''' <summary>
    ''' A double-click closes the form with _visibleRowCount set to 0, the same value Enter sets.
    ''' IsClosing prevents a second close.
    ''' </summary>
    Private Sub CloseWithoutSelection(a As Object, c As DataGridViewCellEventArgs) Handles FlexConti.CellDoubleClick
        If IsClosing Then Exit Sub
        _visibleRowCount = 0
        SistemaTag()
        Me.Close()
    End Sub
    ''' <summary>
    ''' Acts only on column 25, the one column HandleContiCellBeginEdit leaves editable. A header
    ''' click has RowIndex -1 and is ignored.
    ''' </summary>
    Private Sub ToggleServedStatus(a As Object, c As DataGridViewCellEventArgs) Handles FlexConti.CellClick
        Dim d As Integer, e As Integer
        e = c.RowIndex
        d = c.ColumnIndex
        If d <> 25 Then Exit Sub
        If e < 0 Then Exit Sub
        ' "Servito" switches to table string 1580, and any other content, including that string,
        ' switches to "Servito".
        If Trim(FlexConti.TextMatrix(e, d)) = "Servito" Then FlexConti.TextMatrix(e, d) = Resources2.StringTable.GetString2(1580) Else FlexConti.TextMatrix(e, d) = "Servito"
    End Sub
    ''' <summary>
    ''' Records the row being left so CheckRowBoundary can compare it with the row being painted and
    ''' work out the direction of movement.
    ''' </summary>
    Private Sub TrackCurrentRow(a As Object, c As DataGridViewCellEventArgs) Handles FlexConti.RowLeave
        _currentRowIndex = c.RowIndex
    End Sub
    ''' <summary>
    ''' The argument a is a row index. The direction string is compared case-sensitively against
    ''' "UP" only, so "Down" from CheckRowBoundary and the default value both take the downward
    ''' branch.
    ''' </summary>
    Private Sub NavigateContiRows(a As Long, Optional c As String = "DOWN")
        If Not Me.Visible Then Exit Sub
        If _isBusy Then Exit Sub
        ' _isBusy stays set while LoadRows reloads the grid, so RowPostPaint calls during the
        ' reload return without navigating again.
        _isBusy = True
        If FlexConti.CurrentCell Is Nothing Then
            _isBusy = False
            Exit Sub
        End If
        FlexConti.Row = CInt(a)
        Dim foundRow As Integer
        Dim loadOffset As Integer
        Dim currentCode As String
        Dim currentCol As Integer
        currentCol = FlexConti.Col
        currentCode = FlexConti.TextMatrix(CInt(a), 0)
        If c = "UP" Then
            ' At the top row, unless TopBoundaryLocked is set, the previous page is loaded with a
            ' negative offset. For example, a _pageSize of 50 gives LoadRows(-50). The row holding
            ' the previously current code in column 0 is then reselected, falling back to row 0.
            If a < 1 And Not TopBoundaryLocked Then
                loadOffset = _pageSize * (-1)
                LoadRows(loadOffset)
                foundRow = FlexConti.FindRow(currentCode, -1, 0, False, False)
                If foundRow < 0 Then foundRow = 0
                FlexConti.Row = foundRow
                FlexConti.TopRow = foundRow
                FlexConti.Rows(foundRow).Selected = True
                FlexConti.Focus()
            End If
        Else
            ' At the last row, unless BottomBoundaryLocked is set, LoadRows is called with offset
            ' 1.
            If a >= FlexConti.RowCount - 1 And Not BottomBoundaryLocked Then
                loadOffset = 1
                LoadRows(loadOffset)
            Else
                Dim nextRow As Integer = FlexConti.Row + 1
            End If
        End If
        _isBusy = False
    End Sub
    ''' <summary>
    ''' When a painted row lies below the last row left, movement is treated as downward, and
    ''' loading happens only if that row is the grid's last. When it lies above, loading happens
    ''' only for row 0 with TopRow also at 0.
    ''' </summary>
    Private Sub CheckRowBoundary(a As Object, c As DataGridViewRowPostPaintEventArgs) Handles FlexConti.RowPostPaint
        If _isBusy = True Then Exit Sub
        If _currentRowIndex = c.RowIndex Then Exit Sub
        If _currentRowIndex < c.RowIndex Then
            If c.RowIndex >= FlexConti.RowCount - 1 Then
                NavigateContiRows(c.RowIndex, "Down")
            End If
        Else
            If c.RowIndex < 1 Then
                If FlexConti.TopRow < 1 Then
                    NavigateContiRows(c.RowIndex, "UP")
                End If
            End If
        End If
    End Sub
    ''' <summary>
    ''' Checked sets SearchMode 2 and unchecked sets 1. SearchMode picks which column digit keys
    ''' search: column 0 in mode 1, column 16 in mode 2. SelectedCode is cleared before the grid is
    ''' repopulated.
    ''' </summary>
    Private Sub OnCodeTypeChanged(a As Object, c As System.EventArgs) Handles chkRicercaInEan.CheckedChanged
        If chkRicercaInEan.Checked Then SearchMode = 2 Else SearchMode = 1
        SelectedCode = ""
        PopulateProductGrid()
    End Sub
    Private Sub HandleKeyDown(a As Object, c As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Dim d As Integer
        Dim e As String
        Select Case c.KeyCode
            Case Keys.Return
                ' Enter closes with 0. If the form is already closing, control falls through to
                ' the key search below.
                If Not IsClosing Then
                    c.Handled = True
                    _visibleRowCount = 0
                    SistemaTag()
                    Me.Close()
                    Exit Sub
                End If
            Case Keys.Escape
                ' Esc closes the form with 27 only while frmGrigliaArticoli is visible. Otherwise
                ' it calls EndEdit with cmdCancel as the sender.
                If frmGrigliaArticoli.Visible Then
                    c.Handled = True
                    _visibleRowCount = 27
                    SistemaTag()
                    Me.Close()
                Else
                    c.Handled = True
                    EndEdit(Me.cmdCancel, New System.EventArgs)
                End If
                Exit Sub
            Case Keys.F4
                c.Handled = True
                Dim accountForm As New AccountEntryForm
                accountForm.ShowDialog()
                accountForm.Dispose()
                Exit Sub
            ' In lot mode with the details frame visible, F5 removes the current row and calls
            ' AddItem with an empty string. There is no Exit Sub, so the key search below still
            ' runs.
            Case Keys.F5
                If chkDistintaBase.Checked And _
                    frmDetails.Visible And _
                    FlexInsDesk.RowCount > 0 Then
                    c.Handled = True
                    FlexInsDesk.RemoveItem(FlexInsDesk.CurrentCell.RowIndex)
                    FlexInsDesk.AddItem("", -1)
                End If

            ' F10 calls CancelEdit with cmdSave as the sender while the details frame is visible,
            ' and otherwise calls cmdModify_Click.
            Case Keys.F10
                c.Handled = True
                If frmDetails.Visible Then
                    CancelEdit(Me.cmdSave, New System.EventArgs)
                Else
                    cmdModify_Click(Me.cmdModify, New System.EventArgs)
                End If
                Exit Sub
            Case Else
        End Select
        ' Any key not handled above is turned into a character by its key code. For example, "7"
        ' (code 55) gives Val 7 and searches column 0, or column 16 in mode 2. "A" (code 65) and
        ' "0" give Val 0 and search column 1. A negative FindRow result leaves the selection
        ' unchanged.
        e = Chr(c.KeyCode)
        If SearchMode = 1 Then
            If Val(e) = 0 Then d = FlexConti.FindRow(e, -1, 1, False, False) _
                Else d = FlexConti.FindRow(e, -1, 0, False, False)
        Else
            If Val(e) = 0 Then d = FlexConti.FindRow(e, -1, 1, False, False) _
               Else d = FlexConti.FindRow(e, -1, 16, False, False)
        End If
        If d >= 0 Then
            FlexConti.CurrentCell = FlexConti(0, d)
            FlexConti.Row = d
        End If
    End Sub
    ''' <summary>
    ''' Checked shows columns 9, 10, 11, 13, 14, 15, 19, 20 and 21, and unchecked hides the same
    ''' nine. Other columns are not touched.
    ''' </summary>
    Private Sub UpdateColumnVisibility(a As Object, c As System.EventArgs) Handles chkTuttiRegistri.CheckedChanged
        Dim d As Boolean = True
        If chkTuttiRegistri.Checked Then d = False
        With FlexConti
            .ColHidden(9) = d
            .ColHidden(10) = d
            .ColHidden(11) = d
            .ColHidden(13) = d
            .ColHidden(14) = d
            .ColHidden(15) = d
            .ColHidden(19) = d
            .ColHidden(20) = d
            .ColHidden(21) = d
        End With
    End Sub
    ''' <summary>
    ''' DecimalPlaces is raised to at least 1. SelectedCode is captured, trimmed, before
    ''' SelectedDescription is reset, and the grid is loaded and positioned only while
    ''' RefreshPending is set.
    ''' </summary>
    Private Sub OnFormShown(a As Object, c As System.EventArgs) Handles MyBase.Shown
        If Me.DecimalPlaces < 1 Then Me.DecimalPlaces = 1
        lblHelpDecimale1.Text = "1 cifra decimale lista DETTAGLIATI: " & AppState.PaymentTermsDays
        Dim e As String = Trim(SelectedCode)
        SelectedDescription = Resources2.StringTable.GetString2(30560)
        FitToScreen()
        Me.Refresh()
        If RefreshPending Then
            PopulateProductGrid()
            Dim d As Integer = 0
            If e <> "" And e <> Resources2.StringTable.GetString2(28628) Then
                If SearchMode = 1 Then d = FlexConti.FindRow(e, -1, 0, False, False) _
                   Else d = FlexConti.FindRow(e, -1, 16, False, False)
                If d >= 0 Then
                    FlexConti.CurrentCell = FlexConti(0, d)
                    ' If the found cell's text differs from the code, for example a search for
                    ' "AB" landing on "ABC", the selection falls back to row 0. SelectedCode and
                    ' SelectedDescription then come from row 0.
                    If Trim(FlexConti.Text) <> e Then
                        d = 0
                    End If
                    SelectedCode = FlexConti.TextMatrix(d, 0)
                    SelectedDescription = FlexConti.TextMatrix(d, 1)
                    FlexConti.CurrentCell = FlexConti(0, d)
                    FlexConti.Row = d
                Else
                    If FlexConti.RowCount > 0 Then
                        FlexConti.CurrentCell = FlexConti(0, 0)
                        FlexConti.Row = 0
                    End If
                End If
            Else
                If FlexConti.RowCount > 0 Then
                    FlexConti.CurrentCell = FlexConti(0, 0)
                    FlexConti.Row = 0
                End If
            End If
            FlexConti.Visible = True
            Me.CellEditInProgress = False
            ' The flag is cleared so the population and positioning above run only once.
            Me.RefreshPending = False
        End If
        Me.Refresh()
    End Sub
    ''' <summary>
    ''' Checked builds the lot layout and disables the checkbox, so nothing shown here switches the
    ''' layout back. Unchecked builds a single 70-character column with no fixed rows.
    ''' </summary>
    Private Sub ConfigureGridLayout(a As Object, c As System.EventArgs) Handles chkDistintaBase.CheckedChanged
        If chkDistintaBase.Checked Then
            LabelDescrArticoli.Text = "GIACENZE DETTAGLIATE PER LOTTO"
            chkDistintaBase.Enabled = False
            With FlexInsDesk
                Dim d As Integer = 9
                .SetGridStyle = 3
                .ColumnHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), d - 1)
                .RowHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), d - 1)
                .DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), d)
                .ColumnCount = 3
                .FixedRows = 1
                .Font = New Font(Resources2.StringTable.GetString2(26250), d, FontStyle.Regular)
                .Clear()
                .ClearMergeCells(-1)
                ' The lot grid gets 50 rows, and row 0 is fixed and prefilled with table strings.
                ' That prefilled row is the one HandleBomCellBeginEdit treats differently.
                .RowCount = 50
                .ColDataType(2) = GetType(Decimal)
                .ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
                If .RowCount < 1 Then .RowCount = 1
                .FixedRows = 1
                .HeaderTextValue(0, Resources2.StringTable.GetString2(44830))
                .HeaderTextValue(1, Resources2.StringTable.GetString2(44858))
                .HeaderTextValue(2, Resources2.StringTable.GetString2(31498))
                .ColWidth(0) = 130
                .ColWidth(1) = 400
                .ColWidth(2) = 70
                .TextMatrix(0, 0) = Resources2.StringTable.GetString2(44902)
                .TextMatrix(0, 1) = Resources2.StringTable.GetString2(480)
                .TextMatrix(0, 2) = Resources2.StringTable.GetString2(44932)
                ' The input limits are 15 characters for code, 70 for description and 9 for
                ' quantity. The 70 matches the padding length in HandleBomCellEdit.
                CType(.Columns(2), DataGridViewTextBoxColumn).MaxInputLength = 9
                CType(.Columns(1), DataGridViewTextBoxColumn).MaxInputLength = 70
                CType(.Columns(0), DataGridViewTextBoxColumn).MaxInputLength = 15
                .AllowUserToOrderColumns = False

                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
                .ReadOnly = False
                .MultiSelect = False
                .EditMode = DataGridViewEditMode.EditOnKeystroke
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .DefaultCellStyle.WrapMode = DataGridViewTriState.True
                .ColumnHeadersHeight = 32
                .RowTemplate.Height = 28
                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .ExtendLastCol = False
                For Each column As DataGridViewColumn In .Columns
                    column.SortMode = DataGridViewColumnSortMode.NotSortable
                Next
            End With
            StatusBar.Items(5).Text = Resources2.StringTable.GetString2(47278)
        Else
            LabelDescrArticoli.Text = "GIACENZE DETTAGLIATE PER ARTICOLO"
            With FlexInsDesk
                Dim d As Integer = 9
                .SetGridStyle = 3
                .ColumnHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), d - 1)
                .RowHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), d - 1)
                .DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), d)
                .ColumnCount = 3
                .FixedRows = 1
                .Font = New Font(Resources2.StringTable.GetString2(26250), d, FontStyle.Regular)
                .Clear()
                .ClearMergeCells(-1)
                ' After the three-column setup above, the grid is reduced to one unfixed column
                ' for free text.
                .FixedRows = 0
                .Cols = 1
                .RowCount = 50
                .ExtendLastCol = True
                CType(.Columns(0), DataGridViewTextBoxColumn).MaxInputLength = 70
                .AllowUserToOrderColumns = False
                .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
                .ReadOnly = False
                .MultiSelect = False
                .EditMode = DataGridViewEditMode.EditOnKeystroke
                .SelectionMode = DataGridViewSelectionMode.FullRowSelect
                .DefaultCellStyle.WrapMode = DataGridViewTriState.True
                .ColumnHeadersHeight = 32
                .RowTemplate.Height = 28
                .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .ExtendLastCol = False
                For Each column As DataGridViewColumn In .Columns
                    column.SortMode = DataGridViewColumnSortMode.NotSortable
                Next
            End With
            StatusBar.Items(5).Text = Resources2.StringTable.GetString2(480)
        End If
    End Sub
    Private Sub HandleBomCellClick(a As Object, c As DataGridViewCellEventArgs) Handles FlexInsDesk.CellContentClick

    End Sub

    ''' <summary>
    ''' Every FlexConti edit is cancelled except in column 25, whose value ToggleServedStatus
    ''' changes on click.
    ''' </summary>
    Private Sub HandleContiCellBeginEdit(a As Object, c As DataGridViewCellCancelEventArgs) Handles FlexConti.CellBeginEdit
        c.Cancel = True
        If c.ColumnIndex = 25 Then c.Cancel = False
    End Sub
End Class
End Namespace
