' Lists accounts in the FlexConti grid and filters them through eight shared filter slots on
' AppState, named FiltroSQL_1 to FiltroSQL_8. Each of the four account-class check boxes runs
' LoadDefaultFilters. The filter button runs FiltraPerMastro, which filters by the first three
' characters of comboMastro. Both routines follow the same order: hide the grid, reset the
' navigation flags, rewrite all eight slots, call LoadAccounts, then show and focus the grid. The
' confirm and cancel buttons store a key code (13 or 27) in AppState.LastKeyCode before calling
' LoadSelectedRow, so that routine can tell how the form was closed.
Imports mrTextbox
Imports UC_FLEXGRID
Imports AmountTools
Imports SessionState
Imports Resources2

Namespace AccountFilterForms
Partial Friend Class AccountFilterForm
    Inherits System.Windows.Forms.Form
    Dim LastClickedRow As Long = -1
    Dim NeedsRefresh As Boolean = False

    ''' <summary>
    ''' Styles the status bar, then loads the list with table string 1580. LoadDefaultFilters writes
    ''' this same string into every slot when no check box is ticked.
    ''' </summary>
    Public Sub New()
        MyBase.New()
        InitializeComponent()
        Dim tSBar As StatusStrip = StatusBar1
        AppHelpers.StyleStatusBar(tSBar)
        StatusBar1 = tSBar
        LoadAccounts(StringTable.GetString2(1580))
    End Sub

    ''' <summary>
    ''' Clears the AppState selection fields and then builds a 12-column layout. Column 0 is a
    ''' Boolean tick column, and row 0 is the fixed header row.
    ''' </summary>
    Private Sub InitializeFlexGrid()
        AppState.FiltrOk = False
        AppState.FiltrOk = True
        AppState.LastKeyCode = 0
        AppState.CurrentDescription = StringTable.GetString2(30560)
        AppState.CurrentCode = ""
        AppState.CurrentVat = ""

        HideExtraColumns = False
        IsNavigating = False
        _pendingValue = False
        AtEndReached = False
        SortMode = 1

        ' Held as Object, so each Font constructor needs the CSng conversion.
        Dim fontSize As Object = 9

        With FlexConti
            FlexConti.Visible = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .SetGridStyle = 7

            .ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font("Verdana", CSng(fontSize))
            .RowHeadersDefaultCellStyle.Font = New System.Drawing.Font("Verdana", CSng(fontSize))
            .DefaultCellStyle.Font = New System.Drawing.Font("Verdana", CSng(fontSize))

            ' With one fixed row, data rows start at index 1, which is where the select-all loop
            ' begins.
            .RowCount = 0
            .FixedRows = 1
            .Cols = 12

            .Clear()
            .ColDataType(0) = GetType(Boolean)
            .ColWidth(0) = 30
            .ColWidth(1) = 70
            .ColWidth(2) = 310
            .ColWidth(3) = 110
            .ColWidth(4) = 130
            .ColWidth(5) = 80
            .ColWidth(6) = 180
            .ColWidth(7) = 200
            .ColWidth(8) = 200
            .ColWidth(9) = 200
            .ColWidth(10) = 120
            .ColWidth(11) = 220
            ' Columns 6 to 9 are hidden. The visible width is therefore
            ' 30+70+310+110+130+80+120+220 = 1070.
            .ColHidden(6) = True
            .ColHidden(7) = True
            .ColHidden(8) = True
            .ColHidden(9) = True
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight

            .ColumnHeadersHeight = 32
            .HeaderTextValue(1, "Anno/Num. Pren.")
            .HeaderTextValue(2, "Intestazione")
            .HeaderTextValue(3, "Totale Docum.")
            .HeaderTextValue(4, "Totale Rimanenza")
            .HeaderTextValue(5, "Data Prenotaz.")
            .HeaderTextValue(10, "Anno Fatturazione")
            .HeaderTextValue(11, "Num. Fattura")
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight

            .ScrollTrack = True
            .Clear()
            .ClearMergeCells(-1)
            .AllowUserToOrderColumns = False
            .ReadOnly = False
            .MultiSelect = False
            ' With EditProgrammatically, users cannot start editing by clicking or typing. Cell
            ' changes such as the TextMatrix writes in OnSelectAllChanged come only from code.
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .AllowUserToOrderColumns = False

            .SetGridStyle = 7
            .ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font("Verdana", CSng(fontSize))
            .RowHeadersDefaultCellStyle.Font = New System.Drawing.Font("Verdana", CSng(fontSize))
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ExtendLastCol = False

            ' Every column is made NotSortable, so clicking a header never reorders the rows
            ' LoadAccounts produced.
            For i = 0 To .ColumnCount - 1
                .Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        End With
    End Sub

    ''' <summary>
    ''' Each of the four class check boxes has its own handler, and all of them call
    ''' LoadDefaultFilters.
    ''' </summary>
    Private Sub OnShownRefresh(sender As Object, e As System.EventArgs) Handles CheckAttivita.CheckStateChanged
        LoadDefaultFilters()
    End Sub

    Private Sub OnActivatedRefresh()
        LoadDefaultFilters()
    End Sub

    ''' <summary>
    ''' Exits early while the form is hidden, so check-state changes made before it is shown trigger
    ''' no reload. Slots 1 to 4 always end as string 1580. Slots 5 to 8 each depend on one box.
    ''' Example: with only CheckCosti ticked, slot 6 becomes string 46092 and the other seven slots
    ''' get 1580.
    ''' </summary>
    Private Sub LoadDefaultFilters()
        If Me.Visible = False Then Exit Sub

        FlexConti.Visible = False
        HideExtraColumns = False
        IsNavigating = False
        _pendingValue = False
        AtEndReached = False
        SortMode = 1

        AppState.FiltroSQL_1 = StringTable.GetString2(1580)
        AppState.FiltroSQL_2 = StringTable.GetString2(1580)
        AppState.FiltroSQL_3 = StringTable.GetString2(1580)
        AppState.FiltroSQL_4 = StringTable.GetString2(1580)
        AppState.FiltroSQL_5 = StringTable.GetString2(1580)
        AppState.FiltroSQL_6 = StringTable.GetString2(1580)
        AppState.FiltroSQL_7 = StringTable.GetString2(1580)
        AppState.FiltroSQL_8 = StringTable.GetString2(1580)
        ' These If/Else lines set slots 5 to 8 in both branches, so the values assigned just above
        ' for those slots never survive.
        If CheckAttivita.CheckState = CheckState.Checked Then AppState.FiltroSQL_8 = StringTable.GetString2(16796) Else AppState.FiltroSQL_8 = StringTable.GetString2(1580)
        If CheckPassivita.CheckState = CheckState.Checked Then AppState.FiltroSQL_7 = StringTable.GetString2(16802) Else AppState.FiltroSQL_7 = StringTable.GetString2(1580)
        If CheckCosti.CheckState = CheckState.Checked Then AppState.FiltroSQL_6 = StringTable.GetString2(46092) Else AppState.FiltroSQL_6 = StringTable.GetString2(1580)
        If CheckRicavi.CheckState = CheckState.Checked Then AppState.FiltroSQL_5 = StringTable.GetString2(44972) Else AppState.FiltroSQL_5 = StringTable.GetString2(1580)

        ' The argument is the same table string that slot 8 receives when CheckAttivita is ticked.
        LoadAccounts(StringTable.GetString2(16796))

        FlexConti.Visible = True
        FlexConti.Focus()
    End Sub

    Private Sub FiltraPerMastro()
        ' The grid stays hidden while the filters and the list are rebuilt. It is shown and
        ' focused only after LoadAccounts returns.
        FlexConti.Visible = False
        HideExtraColumns = False
        IsNavigating = False
        _pendingValue = False
        AtEndReached = False
        SortMode = 1

        ' Every slot starts as string 408. Slots 2 to 8 keep it unless the combo prefix matches
        ' below.
        AppState.FiltroSQL_1 = StringTable.GetString2(408)
        AppState.FiltroSQL_2 = StringTable.GetString2(408)
        AppState.FiltroSQL_3 = StringTable.GetString2(408)
        AppState.FiltroSQL_4 = StringTable.GetString2(408)
        AppState.FiltroSQL_5 = StringTable.GetString2(408)
        AppState.FiltroSQL_6 = StringTable.GetString2(408)
        AppState.FiltroSQL_7 = StringTable.GetString2(408)
        AppState.FiltroSQL_8 = StringTable.GetString2(408)
        ' Mid returns fewer than three characters when the combo text is shorter, and an empty
        ' string when it is empty.
        AppState.FiltroSQL_1 = Mid(comboMastro.Text, 1, 3)
        ' When the three-character prefix equals table string 36966, all eight slots are replaced
        ' with the eight strings below. Four of them are the same strings the class check boxes
        ' use in LoadDefaultFilters.
        If AppState.FiltroSQL_1 = StringTable.GetString2(36966) Then
            AppState.FiltroSQL_1 = StringTable.GetString2(16796)
            AppState.FiltroSQL_2 = StringTable.GetString2(16802)
            AppState.FiltroSQL_3 = StringTable.GetString2(46092)
            AppState.FiltroSQL_4 = StringTable.GetString2(44972)
            AppState.FiltroSQL_5 = StringTable.GetString2(45954)
            AppState.FiltroSQL_6 = StringTable.GetString2(46104)
            AppState.FiltroSQL_7 = StringTable.GetString2(46098)
            AppState.FiltroSQL_8 = StringTable.GetString2(45960)
        End If

        LoadAccounts(StringTable.GetString2(16796))

        FlexConti.Visible = True
        FlexConti.Focus()
    End Sub

    Private Sub OnLoadRefresh(sender As Object, e As System.EventArgs) Handles CheckCosti.CheckStateChanged
        LoadDefaultFilters()
    End Sub

    ''' <summary>
    ''' Performs the same reload as the check-box handlers.
    ''' </summary>
    Private Sub ReloadFilters()
        LoadDefaultFilters()
    End Sub

    Private Sub OnCheckChangedRefresh(sender As Object, e As System.EventArgs) Handles CheckPassivita.CheckStateChanged
        LoadDefaultFilters()
    End Sub

    Private Sub OnSelectionRefresh(sender As Object, e As System.EventArgs) Handles CheckRicavi.CheckStateChanged
        LoadDefaultFilters()
    End Sub

    ''' <summary>
    ''' Writes string 8578 when the box is checked and 1580 otherwise into column 0 of every data
    ''' row. The loop skips header row 0, and it does nothing when the grid has no data rows.
    ''' </summary>
    Private Sub OnSelectAllChanged(sender As Object, e As System.EventArgs) Handles chkSelTutti.CheckStateChanged
        Dim riga As Object
        Dim valore As String
        If chkSelTutti.CheckState = CheckState.Checked Then valore = StringTable.GetString2(8578) Else valore = StringTable.GetString2(1580)

        With FlexConti
            For riga = 1 To .RowCount - 1
                .TextMatrix(CInt(riga), 0) = valore
            Next
        End With
    End Sub

    ''' <summary>
    ''' Stores 27 in AppState.LastKeyCode before calling LoadSelectedRow, so the code is already in
    ''' place when that routine runs.
    ''' </summary>
    Private Sub OnConfirmClicked(sender As Object, e As System.EventArgs) Handles cmdAnnulla.Click
        AppState.LastKeyCode = 27
        LoadSelectedRow()
    End Sub

    ''' <summary>
    ''' When chkContropartita is checked and mskConto holds only spaces or nothing, a message is
    ''' shown and LoadSelectedRow is not called. Otherwise 13 is stored before the call. Both
    ''' conditions are always evaluated, because And does not short-circuit.
    ''' </summary>
    Private Sub OnConfirmWithAccountCheck(sender As Object, e As System.EventArgs) Handles cmdConferma.Click
        If chkContropartita.CheckState = CheckState.Checked And Trim(mskConto.Text) = "" Then
            QuickMastro.MsgBoxOverrides.MsgBox("Obbligo di scelta di un conto di contropartita. Conferma annullata!", MsgBoxStyle.Information, "ATTENTIONE...")
        Else
            AppState.LastKeyCode = 13
            LoadSelectedRow()
        End If
    End Sub

    ''' <summary>
    ''' Rebuilds the list from the comboMastro selection rather than from the check boxes.
    ''' </summary>
    Private Sub OnFilterClicked(sender As Object, e As System.EventArgs) Handles cmdFiltro.Click
        FiltraPerMastro()
    End Sub
End Class
End Namespace
