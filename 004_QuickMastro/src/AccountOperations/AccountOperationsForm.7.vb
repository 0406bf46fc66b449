' Handles keyboard, mouse and status-bar events for a ledger grid form, plus an account filter
' lookup. Double-click or Enter on a grid row goes to ProcessCurrentRowValue, and the filter
' button reloads through LoadLedgerReport with the two trimmed filter texts. F10 opens the
' document whose identifier is in column 4 of the current row, sets _reloadPending, and reloads
' the grid while keeping its scroll and row position. Validating the account filter can fall back
' to PromptForAccount, which exchanges code and description with an account lookup form through
' SessionState.AppState.
Imports System.ComponentModel

Namespace AccountOperations
Partial Friend Class AccountOperationsForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Set after F10 opens a document; the next Activated event clears it and reloads the report
    ''' once.
    ''' </summary>
    Private _reloadPending As Boolean

    Private Sub OnStatusLabelClick(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _StatusBar1_Panel1.Click, _
_StatusBar1_Panel2.Click, _StatusBar1_Panel5.Click, _StatusBar1_Panel6.Click
        Dim myObj As Object = CreateObject(Resources2.StringTable.GetString2(87654))
        ' Padding with three spaces makes Mid always return three characters, so short text is
        ' still compared safely, e.g. "ab" becomes "AB ".
        Dim panelCode$ = UCase(Mid(CType(sender, ToolStripStatusLabel).Text.Trim & Space(3), 1, 3))
        If panelCode = Resources2.StringTable.GetString2(87684) Then
            CallByName(myObj, Resources2.StringTable.GetString2(87694), CallType.Method, Resources2.StringTable.GetString2(87714))
        End If
        ' The second branch needs a matching first character and a positive number in the last two
        ' characters: "05" gives Val 5 and runs, while "00" or two letters give 0 and are skipped.
        If Mid$(panelCode, 1, 1) = Resources2.StringTable.GetString2(330) And Val((Mid$(panelCode, 2, 2))) > 0 Then
            CallByName(myObj, Resources2.StringTable.GetString2(87694), CallType.Method, Resources2.StringTable.GetString2(87728) & Trim(panelCode) & Resources2.StringTable.GetString2(87734))
        End If
    End Sub

    Private Sub OnGridCellClick(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridLibGio.CellDoubleClick
        ' Skips the header row, whose index is -1.
        If e.RowIndex >= 0 Then
            ProcessCurrentRowValue()
        End If
    End Sub
    Private Sub OnNoOpEvent(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles txtFiltroOperazConto.TextChanged
    End Sub
    Private Sub OnFilterKeyPress(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles GridLibGio.KeyPress
        ' Chr(13) is the Enter key.
        If e.KeyChar = Chr(13) Then ProcessCurrentRowValue()
    End Sub
    Private Sub OnActivatedRefresh(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Activated
        Me.Refresh()
        ' Static keeps its value between calls, so an Activated event raised while the reload or
        ' Focus is running does not start a second reload.
        Static _refreshing As Boolean = False
        If _refreshing = False And _reloadPending = True Then
            _reloadPending = False
            _refreshing = True
            LoadLedgerReport("", "")
            txtFiltroOperazConto.Focus()
            _refreshing = False
            Exit Sub
        End If
    End Sub
    Private Sub OnGridCellNoOp(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles GridLibGio.CellContentClick
    End Sub
    Private Sub OnFiltersChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnFiltroOpConto.Click
        Dim Vero As String = txtFiltroCausale.Text.Trim
        Dim VeroConto As String = txtFiltroOperazConto.Text.Trim
        LoadLedgerReport(Vero, VeroConto)

    End Sub
    Private Sub OnFormKeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' F4 hides this form, shows the selected document, then closes this form.
        If e.KeyCode = Keys.F4 Then
            Me.Visible = False
            DocumentLauncher.DocumentDispatcher.ShowSelectedDocument()
            Me.Close()
            e.Handled = True
            Exit Sub
        End If
        If e.KeyCode = Keys.F5 Then
            With GridLibGio
            ' Runs only with at least two rows; a trailing row with an empty column 3 is removed
            ' before sorting ascending on column 3, and the print buttons stay hidden afterwards.
            If .RowCount - 1 > 0 Then
                If .TextMatrix(.RowCount - 1, 3) = "" Then
                    .RemoveItem(.RowCount - 1)
                End If
                    cmdPrintAndBlock.Visible = False
                    cmdPrint.Visible = False
                    .Visible = False
                    .Sort_Manuale({3}, ListSortDirection.Ascending, 0)
                    .Visible = True
            End If
            End With
            e.Handled = True
            Exit Sub
        End If
        If e.KeyCode = Keys.F10 Then
            If GridLibGio.CurrentCell Is Nothing = False AndAlso GridLibGio.CurrentCell.RowIndex >= 0 Then
                Dim rowValue$ = GridLibGio.TextMatrix(GridLibGio.CurrentCell.RowIndex, 4)
                ' A zero or non-numeric identifier shows a message instead of opening anything.
                If Val(rowValue) > 0 Then
                    Dim firstRow As Integer
                    Dim currentRow As Integer
                    ' Saves the scroll position and selected row so they can be restored after the
                    ' reload.
                    firstRow = GridLibGio.FirstDisplayedScrollingRowIndex
                    currentRow = GridLibGio.Row
                    Me.Visible = False
                    DocumentLauncher.DocumentDispatcher.OpenFileWithOptions(rowValue, False, False, False)
                    _reloadPending = True
                    Me.Hide()
                    Me.Refresh()
                    Me.Show()
                    ' OpenedFromDetail decides whether the grid is repopulated with
                    ' PopulateLedgerGrid or reloaded through LoadLedgerReport.
                    If OpenedFromDetail = True Then
                        PopulateLedgerGrid("", "")
                    Else
                        LoadLedgerReport("", "")
                    End If
                    ' Restores the position only if the saved row still exists: a saved row 12
                    ' with 10 rows after the reload is skipped.
                    If currentRow >= 0 And currentRow < GridLibGio.RowCount Then
                        GridLibGio.FirstDisplayedScrollingRowIndex = firstRow
                        GridLibGio.Row = currentRow
                        GridLibGio.RowSel = currentRow
                        GridLibGio.ShowCell(currentRow, 0)
                    End If
                    Exit Sub
                Else
                    QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(596350), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                    e.Handled = True
                End If
            End If
        End If
    End Sub
    Private Sub OnAccountFilterValidating(ByVal sender As System.Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtFiltroOperazConto.Validating
        ' A trimmed text of exactly seven characters with the expected prefix is kept as is;
        ' anything else goes to the lookup, and focus moves to the grid in both cases.
        If txtFiltroOperazConto.Text.Trim.Length = 7 AndAlso txtFiltroOperazConto.Text.StartsWith(Resources2.StringTable.GetString2(246952)) Then
        Else
            PromptForAccount()
        End If
        GridLibGio.Focus()
    End Sub
    Private Sub PromptForAccount()
        lblDeskContoFiltro.Text = ""
        Dim VeroFatt$
        VeroFatt = txtFiltroOperazConto.Text.Trim
        VeroFatt = Replace(VeroFatt, Resources2.StringTable.GetString2(1308), Resources2.StringTable.GetString2(480))
        ' An empty code leaves the description label cleared and the filter text unchanged.
        If VeroFatt = "" Then Exit Sub
        Dim lookupForm As New AccountLookup.AccountLookupForm
        ' The lookup form gets its inputs through shared AppState fields rather than parameters,
        ' so they must be set before LookupItemCode is called.
        SessionState.AppState.CurrentCode = VeroFatt
        SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560)
        SessionState.AppState.LookupFlag = False
        SessionState.AppState.LookupParam1 = Resources2.StringTable.GetString2(46092)
        SessionState.AppState.LookupParam2 = Resources2.StringTable.GetString2(16796)
        SessionState.AppState.LookupParam3 = Resources2.StringTable.GetString2(44972)
        SessionState.AppState.LookupParam4 = Resources2.StringTable.GetString2(45954)
        SessionState.AppState.LookupParam5 = Resources2.StringTable.GetString2(46104)
        SessionState.AppState.LookupParam6 = Resources2.StringTable.GetString2(46098)
        SessionState.AppState.LookupParam7 = Resources2.StringTable.GetString2(45960)
        SessionState.AppState.LookupParam8 = Resources2.StringTable.GetString2(16802)
        With lookupForm
            .ActionCode = ""
            ' The dialog opens only when the direct lookup returns nothing and the description
            ' still holds the value set above.
            If .LookupItemCode(Resources2.StringTable.GetString2(1580)) = "" Then
                If SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560) Then
                    .ShowDialog(Me)
                End If
            End If
            .Close()
        End With
        ' Whatever AppState holds afterwards is copied back into the filter box and label.
        Me.txtFiltroOperazConto.Text = SessionState.AppState.CurrentCode
        lblDeskContoFiltro.Text = SessionState.AppState.CurrentDescription.TrimEnd()
    End Sub
End Class
End Namespace
