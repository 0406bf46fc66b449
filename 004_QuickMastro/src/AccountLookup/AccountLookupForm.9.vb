' Lets the user browse a grid of accounts, load more rows as they scroll, choose which extra
' column is shown, and pick a row with Enter, Escape or a double-click, all of which call
' CaptureRowAndHide. Rows are added in pages: the RowLeave handler records the last row left in
' _elapsedTicks, and the paint and scroll handlers compare against it and call MoveToRow, which
' calls LoadRows to fetch more rows before or after the current ones. _attivitaDone is a busy flag
' shared by the key, paging and selection handlers, so a reload cannot start while another is
' running. Selection and filter values are exchanged through shared AppState fields, which
' ClearFilters blanks before a new lookup.
Imports Resources2
Imports SessionState

Namespace AccountLookup
Partial Friend Class AccountLookupForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resets every lookup field this form shares through AppState, plus SelectedNote, to an empty
    ''' string, so values from a previous lookup do not carry into the next one.
    ''' </summary>
    Public Sub ClearFilters()
        AppState.pubConto_BbPartenza = ""
        AppState.pubConto_BbAvere = ""
        AppState.pubConto_BbDare = ""
        AppState.PubConto_CCAvere = ""
        AppState.pubConto_CCDare = ""
        AppState.pubConto_Annotazioni = ""
        AppState.pubConto_AtNome = ""
        AppState.pubConto_BbNuovo = ""
        AppState.ServerAddress = ""
        AppState.pubConto_CCPartenza = ""
        SelectedNote = ""
        AppState.CurrentLot = ""
        AppState.CurrentReference = ""
        AppState.pubConto_Cin = ""
        AppState.pubConto_ConoscenzaTerzi = ""
        AppState.CurrentBarcode = ""
        AppState.CurrentUnit = ""
        AppState.CurrentLocation = ""
        AppState.pubConto_Provincia = ""
        AppState.pubConto_Descrizione = ""
        AppState.ServerAddress = ""
        AppState.pubConto_SiglaProgetto = ""
        AppState.pubConto_Tipo = ""

    End Sub

    ''' <summary>
    ''' Each of the four option handlers shows exactly one of columns 11, 13, 14 and 15 and keeps 16
    ''' hidden. The handler also runs when its option is unchecked, so the Checked test lets only
    ''' the newly selected option change the grid.
    ''' </summary>
    Private Sub OptShowCap_CheckedChanged(sender As Object, e As EventArgs) Handles OptShowCap.CheckedChanged
        If sender.Checked Then
            With flexConti
                .ColHidden(16) = True
                .ColHidden(11) = True
                .ColHidden(13) = True
                .ColHidden(14) = True
                .ColHidden(15) = False
            End With
        End If
    End Sub

    Private Sub ShowRevenueColumns(sender As Object, e As EventArgs) Handles optShowCitta.CheckedChanged
        If sender.Checked Then
            With flexConti
                .ColHidden(16) = True
                .ColHidden(11) = True
                .ColHidden(13) = False
                .ColHidden(14) = True
                .ColHidden(15) = True
            End With
        End If
    End Sub

    ''' <summary>
    ''' Also requires the form to be visible, so the column layout is left alone while the form is
    ''' not on screen.
    ''' </summary>
    Private Sub ShowVisibleColumns(sender As Object, e As EventArgs) Handles optShowEMAIL.CheckedChanged
        If sender.Checked And Me.Visible Then
            With flexConti
                .ColHidden(16) = True
                .ColHidden(11) = False
                .ColHidden(13) = True
                .ColHidden(14) = True
                .ColHidden(15) = True
            End With
        End If
    End Sub

    Private Sub ShowAssetColumns(sender As Object, e As EventArgs) Handles OptShowProv.CheckedChanged
        If sender.Checked And Me.Visible Then
            With flexConti
                .ColHidden(16) = True
                .ColHidden(11) = True
                .ColHidden(13) = True
                .ColHidden(14) = False
                .ColHidden(15) = True
            End With
        End If
    End Sub

    Private Sub HandleEnterKey(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles flexConti.KeyDown
        If eventArgs.KeyCode = System.Windows.Forms.Keys.Return Then
            CaptureRowAndHide()
        End If
    End Sub

    ''' <summary>
    ''' Sizes the form against the main screen bounds. Height changes only when the form is shorter
    ''' than the screen: a 900-pixel screen gives 840 (screen minus 60), and any screen taller than
    ''' 1000 gives 1000. Width is capped at 1100. A screen between 1021 and 1100 pixels wide gets a
    ''' full-width form aligned to its left edge, and a narrower screen leaves the width unchanged.
    ''' </summary>
    Private Sub FitToMainScreen()

        If Me.Height < AppState.MainMenuForm.pubMainScreen.Bounds.Height Then
            If AppState.MainMenuForm.pubMainScreen.Bounds.Height > 1000 Then
                Me.Height = 1000
            Else
                Me.Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 60
            End If
        End If
        If AppState.MainMenuForm.pubMainScreen.Bounds.Width > 1100 Then
            Me.Width = 1100
        Else
            If AppState.MainMenuForm.pubMainScreen.Bounds.Width > 1020 Then
                Me.Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width
                Me.Left = AppState.MainMenuForm.pubMainScreen.Bounds.Left
            End If
        End If
        Me.Top = AppState.MainMenuForm.pubMainScreen.Bounds.Top + 20
        Me.Refresh()
    End Sub

    Private Sub HandleKeyDown(ByVal eventSender As Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        ' While a reload is running, the key is swallowed so it cannot start another one.
        If _attivitaDone Then eventArgs.SuppressKeyPress = True : Exit Sub

        Dim KeyCode As Short = eventArgs.KeyCode
        Dim Shift As Short = eventArgs.KeyData \ &H10000
        AppState.LastKeyCode = KeyCode
        Select Case KeyCode
            Case System.Windows.Forms.Keys.Escape
                CaptureRowAndHide()
            Case System.Windows.Forms.Keys.F2
                ' F2 and F4 differ only in SortMode (1 or 2). The code in column 0 of the current
                ' row is saved in AppState.CurrentCode only when that row index is above 0. The
                ' grid stays hidden while LookupItemCode reloads it, and the first/last flags are
                ' reset so paging can start again in both directions.
                With flexConti
                    CType(flexConti, Control).Visible = False
                    SortMode = 1
                    If CType(flexConti, DataGridView).CurrentRow IsNot Nothing AndAlso CType(flexConti, DataGridView).CurrentRow.Index > 0 Then
                        AppState.CurrentCode = .TextMatrix(CType(flexConti, DataGridView).CurrentRow.Index, 0)
                    End If
                    AppState.LastKeyCode = 0
                    AppState.CurrentDescription = StringTable.GetString2(30560)
                End With
                _attivitaDone = False
                ReachedFirst = False
                ReachedLast = False
                Call LookupItemCode(StringTable.GetString2(46092))
                With flexConti
                    CType(flexConti, Control).Visible = True
                    CType(flexConti, Control).Focus()
                End With
            Case System.Windows.Forms.Keys.F4
                With flexConti
                    CType(flexConti, Control).Visible = False
                    SortMode = 2
                    If CType(flexConti, DataGridView).CurrentRow IsNot Nothing AndAlso CType(flexConti, DataGridView).CurrentRow.Index > 0 Then
                        AppState.CurrentCode = .TextMatrix(CType(flexConti, DataGridView).CurrentRow.Index, 0)
                    End If
                    AppState.LastKeyCode = 0
                    AppState.CurrentDescription = StringTable.GetString2(30560)

                End With
                _attivitaDone = False
                ReachedFirst = False
                ReachedLast = False
                Call LookupItemCode(StringTable.GetString2(46092))
                With flexConti
                    CType(flexConti, Control).Visible = True
                    CType(flexConti, Control).Focus()
                End With
        End Select
        Dim KeyChar As Object = Chr(KeyCode)

    End Sub
    Private Sub OnGridCellClick(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexConti.RowLeave
        If Not (Me.Visible) Then Exit Sub

        ' Records the index of the row being left. OnRowPostPaint compares it with the row being
        ' painted to tell whether the user is moving down or up.
        _elapsedTicks = eventArgs.RowIndex

    End Sub

    ''' <summary>
    ''' Loads more rows when the user reaches either end of the grid. It sets _attivitaDone on entry
    ''' and clears it on every exit after that point, so nested calls coming from paint or scroll
    ''' events return at once. The code in column 0 of rowIndex is saved first so the same row can
    ''' be found again after new rows are inserted above it.
    ''' </summary>
    Private Sub MoveToRow(ByVal rowIndex As Long, Optional ByVal direction As String = "DOWN")

        Dim r As Integer
        Dim rr As Integer
        Dim i As Integer
        Dim Codice As String
        If Not (Me.Visible) Then Exit Sub
        If _attivitaDone Then Exit Sub
        _attivitaDone = True
        With flexConti
            If (CType(flexConti, DataGridView).CurrentCell Is Nothing) Then _attivitaDone = False : Exit Sub
            .Row = CInt(rowIndex)
            i = .Col
            Codice = .TextMatrix(CInt(rowIndex), 0)

            If direction = StringTable.GetString2(47186) Then
                ' At the top of the grid, unless the first row has already been reached, 80
                ' earlier rows are requested. The saved code is then searched for again, with row
                ' 1 used if it is not found. If the code is now at row 80, Row and TopRow become
                ' 79 and row 80 is selected.
                If rowIndex < 1 And ReachedFirst = False Then
                    rr = -80
                    Call LoadRows(rr, StringTable.GetString2(30566))
                    r = flexConti.FindRow(Codice, -1, 0, False, False)
                    If r < 0 Then r = 1

                    flexConti.Row = r - 1
                    flexConti.TopRow = r - 1
                    CType(flexConti, DataGridView).Rows(r).Selected = True
                    CType(flexConti, Control).Focus()
                End If
            Else
                ' At the last row, unless the end has already been reached, the next rows are
                ' requested with a count of 1.
                If rowIndex >= (flexConti.RowCount - 1) And ReachedLast = False Then
                    r = 1
                    LoadRows(r, StringTable.GetString2(30566))
                Else
                    r = flexConti.Row + 1
                End If
            End If
        End With
        _attivitaDone = False
    End Sub
    ''' <summary>
    ''' Starts paging from painting. Nothing happens while a search is running, while the busy flag
    ''' is set or while _isReadOnly is set. A painted row below the last row left means the user is
    ''' moving down, but paging starts only when that row is the grid's last. For example, with 50
    ''' rows, painting row 49 after leaving row 48 calls MoveToRow(49). Otherwise paging goes
    ''' upward, but only when row 0 is painted while TopRow is 0 or less.
    ''' </summary>
    Private Sub OnRowPostPaint(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles flexConti.RowPostPaint
        If _isSearching = True Then Exit Sub
        If _attivitaDone = False And _isReadOnly = False Then
            If _elapsedTicks < eventArgs.RowIndex Then
                If eventArgs.RowIndex < flexConti.RowCount - 1 Then Exit Sub
                MoveToRow(eventArgs.RowIndex, StringTable.GetString2(47194))
            Else
                If eventArgs.RowIndex < 1 Then
                    If flexConti.TopRow < 1 Then
                        MoveToRow(eventArgs.RowIndex, StringTable.GetString2(47186))
                    End If
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' When _isCapMode is set and no reload is running, each selection change forces the grid to
    ''' repaint.
    ''' </summary>
    Private Sub OnRefreshTick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles flexConti.SelectionChanged
        If _attivitaDone Then Exit Sub
        If Not (_isCapMode) Then Exit Sub
        CType(flexConti, Control).Refresh()

    End Sub

    Private Sub FocusGrid(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs)
        CType(flexConti, Control).Focus()
    End Sub

    ''' <summary>
    ''' Any focus that lands on the description filter is sent back to the grid, unless a click has
    ''' set _isClosing first. Nothing in this file clears _isClosing again.
    ''' </summary>
    Private Sub OnGridLeave(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtFiltroDescrizione.GotFocus
        If Not (_isClosing) Then
            CType(flexConti, Control).Focus()
        End If
    End Sub

    Private Sub FocusDescriptionFilter(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles txtFiltroDescrizione.Click
        _isClosing = True
        CType(txtFiltroDescrizione, Control).Focus()

    End Sub
    Private Sub OnCloseClicked(ByVal sender As Object, ByVal e As EventArgs) Handles flexConti.DoubleClick
        CaptureRowAndHide()
    End Sub
    ''' <summary>
    ''' Rebuilds the grid as a compact 500 by 600 list showing only code and description, and hides
    ''' the filter frame and Panel1. The form is centred vertically: a 1080-pixel screen gives Top =
    ''' 290.
    ''' </summary>
    Public Sub LoadAccounts()

        InitializeGrid()
        Me.FrameFiltro.Visible = False
        Me.Panel1.Visible = False
        Me.Height = 500
        Me.Width = 600
        Me.Top = (AppState.MainMenuForm.pubMainScreen.Bounds.Height - Me.Height) / 2
        CType(flexConti, Control).Height = Me.Height - 22

        flexConti.RowCount = 0

        With flexConti
            .Cols = 21
            .Clear()
            .ColWidth(0) = 90
            .ColWidth(1) = 400
            CType(flexConti, Control).Top = 0
            CType(flexConti, Control).Visible = True
        End With

        ' Columns 2 through 20 are hidden, leaving only the two columns that AddItem fills from
        ' its tab-separated text.
        For col As Integer = 2 To flexConti.Cols - 1
            flexConti.ColHidden(col) = True
        Next

        Call Global.Data.BatchRunner.OpenReportOutputTextTable("", True)
        Apollo.ApolloAPI.sx_GoTop()

        ' Reads the table in order from its first record until end of file. Only records whose
        ' field 695076 equals "S" become grid rows, and each record moves the cursor forward one
        ' record.
        Do While Apollo.ApolloAPI.sx_Eof() = 0

            Dim Codice As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79034))
            Dim Descrizione As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(79042)).Trim
            Dim tipoInquadramento As String = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(695076))

            If tipoInquadramento = "S" Then
                flexConti.AddItem(Codice & vbTab & Descrizione, -1)
            End If

            Apollo.ApolloAPI.sx_Skip(1)
        Loop
        Apollo.ApolloAPI.sx_Close()
        IsSuspended = True

    End Sub

    ''' <summary>
    ''' The free-records check box is set to match ShowFreeRecords. A non-empty description filter
    ''' is applied at once by clicking the filter button. When AppState.CurrentCode equals
    ''' StringTable entry 1112026, it is cleared and the plain account list is loaded in place of
    ''' the normal view.
    ''' </summary>
    Private Sub OnFormLoad(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles MyBase.Load
        FitToMainScreen()

        If ShowFreeRecords Then
            chkRecordLiberi.Checked = True
        Else
            chkRecordLiberi.Checked = False
        End If
        If CType(txtFiltroDescrizione, TextBox).Text.Trim <> "" Then
            cmdFiltro.PerformClick()
        End If
        If AppState.CurrentCode = StringTable.GetString2(1112026) Then
            AppState.CurrentCode = ""
            LoadAccounts()
        End If
    End Sub
    Private Sub OnOpenDialogClicked(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles btnAnaComune.Click
        Dim myForm As AccountSelection.AccountExportImportForm

        ' The form is hidden and the shared code cleared before the modal form opens. The modal
        ' form is disposed as soon as it closes, and this handler does not make this form visible
        ' again.
        Me.Visible = False
        AppState.CurrentCode = ""
        myForm = New AccountSelection.AccountExportImportForm
        myForm.ShowDialog()
        myForm.Dispose()

    End Sub
    ''' <summary>
    ''' The local flexConti hides the form's field and is late-bound, so TopRow and VisibleRows are
    ''' resolved at run time. Paging down starts once the last visible row reaches the row count:
    ''' with TopRow 30, 20 visible rows and 50 rows in total, 30 + 20 &gt;= 50, so MoveToRow is
    ''' called.
    ''' </summary>
    Private Sub OnGridScroll(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.ScrollEventArgs) Handles flexConti.Scroll
        Dim flexConti As Object = CType(eventSender, UC_FLEXGRID.UC_DataGridView)
        If eventArgs.ScrollOrientation = System.Windows.Forms.ScrollOrientation.VerticalScroll Then
            Dim r As Object = flexConti.TopRow + flexConti.VisibleRows(False)
            Dim rc As Object = flexConti.RowCount

            If r >= rc Then
                MoveToRow(eventArgs.NewValue, StringTable.GetString2(47194))
            End If
        End If
    End Sub

    Private Sub OnComboMastroChanged(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles comboMastro.SelectedIndexChanged
        ' _isSaving stops this handler from running again while its own check box changes are in
        ' progress.
        If _isSaving Then Exit Sub
        _isSaving = True
        Dim comboMastroText As String = comboMastro.Text.Trim

        ' When the combo text starts with this fixed phrase, all four category boxes are ticked
        ' and pubVisCatMastro is set to True. Any other text unticks all four and sets it to
        ' False.
        If comboMastroText.StartsWith("Nessun Mastro associabile") Then
            CheckAttivita.Checked = True
            CheckPassivita.Checked = True
            CheckRicavi.Checked = True
            CheckCosti.Checked = True
            AppState.pubVisCatMastro = True
        Else
            AppState.pubVisCatMastro = False
            CheckAttivita.Checked = False
            CheckPassivita.Checked = False
            CheckRicavi.Checked = False
            CheckCosti.Checked = False
        End If

        _isSaving = False
    End Sub

    Private Sub OnPlaceholderEvent(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles CheckPassivita.CheckedChanged


    End Sub
End Class
End Namespace
