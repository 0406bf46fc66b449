' Drives an article search window built around the FlexConti grid, which is filled in pages as the
' user scrolls. The constructor resets the shared SessionState search fields and sets _gridMode to
' -1, so that InitializeGrid reads one record through the Apollo API to pick grid mode 1 or 2
' before it lays out the 22 columns. RowLeave stores the last row left; RowPostPaint compares it
' with the painted row to tell scrolling down from scrolling up, and MoveToRow then loads more
' rows below or 50 rows above. The reset button and RefreshTitle clear the state and reload the
' grid through FillGrid.
Imports ArticleLookup
Imports mrTextbox

Namespace ArticleLookup
Partial Friend Class ArticleSearchForm
    Inherits System.Windows.Forms.Form

    Public WithEvents chkCodEAN As System.Windows.Forms.CheckBox
    Public WithEvents cmdMultiOK As System.Windows.Forms.Button
    Public WithEvents chkSelMulti As System.Windows.Forms.CheckBox
    Public WithEvents Label1 As Label
    Public WithEvents txtCodCliente As mrTextbox.mrTextbox
    Public WithEvents lblDeskCliente As Label
    Public WithEvents chkListino As CheckBox
    Public WithEvents Label2 As Label

    Private _isClosed As Boolean = False
    Private _autoRefresh As Boolean = False
    Private _filterByGroup As Boolean = False
    ''' <summary>
    ''' Row index from the last RowLeave event; -1 means no row has been left yet, so the first
    ''' painted row counts as a downward move.
    ''' </summary>
    Private _lastRowLeft As Long = -1

    Public Sub New()
        InitializeComponent()
        ' _itemCount is later passed to sx_Go as a record position, so it is kept at 1 or more.
        If _itemCount < 1 Then _itemCount = 1

        _hasPriceList = False : MultiSelect = False

        FrameMulti.Enabled = False
        ExitCode = 0

        SessionState.AppState.LastKeyCode = 0
        SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560)
        SessionState.AppState.CurrentFilter = ""
        SessionState.AppState.CurrentVat = ""
        If OrderKey IsNot Nothing Then SessionState.AppState.CurrentCode = OrderKey
        _includeInactive = False

        _isNavigating = False
        _isLoading = False
        _bottomLocked = False
        ' -1 makes InitializeGrid query the data source once to choose between mode 1 and mode 2.
        _gridMode = -1 '--- forza gestione ricerca VARIANTe
        _allowEdit = True
        Call ResizeToScreen()
        FlexConti.TabIndex = 0 '''---- il primo 
    End Sub
    Private Sub OnRowLeave(sender As Object, e As DataGridViewCellEventArgs) Handles FlexConti.RowLeave
        _lastRowLeft = e.RowIndex
    End Sub

    ''' <summary>
    ''' Loads another page when the user reaches either edge of the grid. _isNavigating blocks
    ''' re-entry, because filling rows repaints the grid and raises RowPostPaint again; every exit
    ''' path clears the flag.
    ''' </summary>
    Private Sub MoveToRow(lrow As Long, Optional ByVal diz As String = "DOWN")
        If Not Me.Visible Then Exit Sub
        If _isNavigating Then Exit Sub
        _isNavigating = True
        Dim xSegno As Integer
        Dim xRiga As Integer
        Dim xFind As String
        ' Without a current cell there is nothing to position on, so the flag is cleared before
        ' leaving.
        If FlexConti.CurrentCell Is Nothing Then _isNavigating = False : Exit Sub
        FlexConti.Row = lrow
        Dim col As Integer = FlexConti.CurrentCell.ColumnIndex
        ' Keep the column 1 key of the current row so the same row can be found again after
        ' earlier rows are loaded above it.
        xFind = FlexConti.TextMatrix(lrow, 1)
        ' diz is compared with a string table entry, the same one OnRowPostPaint passes for the
        ' upward case; any other value, the default included, takes the downward branch.
        If diz = Resources2.StringTable.GetString2(47186) Then
            ' Rows are loaded above only at the top row and when no load is already running.
            If lrow < 1 And Not _isLoading Then
                xSegno = -50
                Call FillGridRows(xSegno)
                ' After 50 rows are added above, the saved key is searched in column 1. For
                ' example, if it now sits at row 51, Row and TopRow become 50 and row 51 is
                ' selected; a negative result falls back to row 1.
                xRiga = FlexConti.FindRow(xFind, -1, 1, False, False)
                If xRiga < 0 Then xRiga = 1
                FlexConti.Row = xRiga - 1
                FlexConti.TopRow = xRiga - 1
                FlexConti.Rows(xRiga).Selected = True
                FlexConti.Focus()
            End If
        Else
            'PAGINAZIONE ARTICOLI
            If lrow >= FlexConti.RowCount - 1 And Not _bottomLocked Then
                xSegno = +1
                Call FillGridRows(xSegno)
            Else
                Dim Guardia As Integer = FlexConti.Row + 1
            End If
        End If
        _isNavigating = False
    End Sub
    ''' <summary>
    ''' Infers the scroll direction: a painted row below the last row left means moving down, and
    ''' only the last row triggers a load; otherwise a load above runs only when row 0 is painted
    ''' and the grid is scrolled to the top.
    ''' </summary>
    Private Sub OnRowPostPaint(ByVal sender As Object, ByVal e As DataGridViewRowPostPaintEventArgs) Handles FlexConti.RowPostPaint

        If _isNavigating Then Exit Sub
        If _lastRowLeft < e.RowIndex Then
            If e.RowIndex >= FlexConti.RowCount - 1 Then
                MoveToRow(e.RowIndex, Resources2.StringTable.GetString2(47194))
            End If
        Else
            If e.RowIndex < 1 Then
                If FlexConti.TopRow < 1 Then MoveToRow(e.RowIndex, Resources2.StringTable.GetString2(47186))
            End If
        End If
    End Sub

    '----- interruttore su selezionati ------------
    Private Sub OnSelectionChanged(sender As Object, e As EventArgs) Handles FlexConti.SelectionChanged
        If _isNavigating Then Exit Sub
        ' Repaints the whole grid on each selection change only when _autoRefresh is set.
        If _autoRefresh Then FlexConti.Refresh()
    End Sub

    '''@5 gestione grafica griglia in modo diverso a seconda delle azioni da compiere dalla ricerca
    Public Sub InitializeGrid()
        ' Opens the table, moves to record _itemCount and compares one field with a fixed string
        ' table value: a match gives mode 2, which shows column 10 at the end of this method,
        ' anything else gives mode 1. The table is closed before the layout starts.
        If _gridMode = -1 Then '--- gestione griglia ricerca VARIANTe
            Data.BatchRunner.OpenReportExtraColumnAGTable("", True)

            Call Apollo.ApolloAPI.sx_Go(_itemCount)
            If Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(47106)) = Resources2.StringTable.GetString2(16796) Then _gridMode = 2 Else _gridMode = 1
            Call Apollo.ApolloAPI.sx_Close()
        End If

        With FlexConti
            .Visible = False
            .RowCount = 1

            FlexConti.ColumnHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(63258), 8, FontStyle.Regular)
            FlexConti.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowCount = 0
            .Cols = 22
            .SetGridStyle = 3
            .IsNewTable = True
            .ColWidth(0) = 60
            .ColWidth(1) = 100
            .ColWidth(2) = 500
            .ColWidth(3) = 100
            .ColWidth(4) = 70
            .ColWidth(5) = 80
            .ColWidth(6) = 80
            .ColWidth(7) = 250
            .ColWidth(8) = 30
            .ColWidth(9) = 30
            .ColWidth(10) = 80
            .ColWidth(11) = 80
            .ColWidth(12) = 80
            .ColWidth(13) = 80
            .ColWidth(14) = 80
            .ColWidth(15) = 80
            .ColWidth(16) = 80
            .ColWidth(17) = 80
            .ColWidth(18) = 80
            .ColWidth(19) = 80
            .ColWidth(20) = 80
            .ColWidth(21) = 80

            .ColHidden(8) = True
            .ColHidden(9) = True
            .ColHidden(6) = True
            .ColHidden(7) = True
            .ColHidden(10) = True
            .ColHidden(12) = True
            .ColHidden(13) = True
            .ColHidden(14) = True
            .ColHidden(16) = True
            .ColHidden(17) = True
            .ColHidden(18) = True


            ' This loop hides every column from 9 to 21, including 11, 15, 19, 20 and 21, which
            ' the lines above leave visible. The layout therefore starts with only columns 1 to 4
            ' shown, and OnShowDetailsChanged and mode 2 unhide some of them again.
            For J As Integer = 9 To .Cols - 1
                .ColHidden(J) = True
            Next

            'Grid
            FlexConti.DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(63258), 8, FontStyle.Regular)
            ''' RIDUCO L'ALTEZZA DELLE RIGHE
            FlexConti.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            ' Row heights are fixed at 28, with auto-sizing off and wrapping on, so long
            ' descriptions wrap inside a fixed height instead of making rows taller.
            FlexConti.RowTemplate.Height = 28
            FlexConti.DefaultCellStyle.WrapMode = DataGridViewTriState.[True]
            .FixedRows = 1
            .HeaderTextValue(0, Resources2.StringTable.GetString2(48626))
            .HeaderTextValue(1, Resources2.StringTable.GetString2(31266))
            .HeaderTextValue(2, Resources2.StringTable.GetString2(44858))
            .HeaderTextValue(3, Resources2.StringTable.GetString2(28878))
            .HeaderTextValue(4, Resources2.StringTable.GetString2(48638))
            .HeaderTextValue(5, Resources2.StringTable.GetString2(31298))
            .HeaderTextValue(6, Resources2.StringTable.GetString2(48652))
            .HeaderTextValue(7, Resources2.StringTable.GetString2(46732))
            .HeaderTextValue(10, Resources2.StringTable.GetString2(46914))
            .HeaderTextValue(11, Resources2.StringTable.GetString2(46770))
            .HeaderTextValue(12, Resources2.StringTable.GetString2(46786))
            .HeaderTextValue(13, Resources2.StringTable.GetString2(46802))
            .HeaderTextValue(14, Resources2.StringTable.GetString2(46818))
            .HeaderTextValue(15, Resources2.StringTable.GetString2(46834))
            .HeaderTextValue(16, Resources2.StringTable.GetString2(46854))
            .HeaderTextValue(17, Resources2.StringTable.GetString2(46874))
            .HeaderTextValue(18, Resources2.StringTable.GetString2(46894))
            .HeaderTextValue(19, Resources2.StringTable.GetString2(46932))
            .HeaderTextValue(20, Resources2.StringTable.GetString2(47034))
            .HeaderTextValue(21, Resources2.StringTable.GetString2(122668))
            .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(7) = DataGridViewContentAlignment.MiddleLeft
            ' Column 0 is typed Boolean so it draws as a checkbox, but it is hidden just below.
            .ColDataType(0) = GetType(Boolean) 'tipo checkbox
            .ColHidden(0) = True
            .ColHidden(5) = True

            .ExtendLastCol = False
            .ScrollTrack = True

            FlexConti.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            If _gridMode = 2 Then .ColHidden(10) = False ''' ind.VARIANTE 
        End With

    End Sub
    ''' <summary>
    ''' Runs when the chkRigaSingola checkbox changes, not when the form's visibility changes, and
    ''' reloads the grid only while the form is shown.
    ''' </summary>
    Private Sub OnFormVisibleChanged(sender As Object, e As EventArgs) Handles chkRigaSingola.CheckStateChanged
        If Me.Visible Then Call FillGrid(False, Resources2.StringTable.GetString2(1580))
    End Sub

    Private Sub OnShowDetailsChanged(sender As Object, e As EventArgs) Handles chkTutto.CheckStateChanged
        Dim flg As Boolean = True
        ' Checked shows columns 11, 12, 13, 15, 16 and 17; unchecked hides them again. Columns 14,
        ' 18 to 21 and 10 are left as they are.
        If chkTutto.CheckState = CheckState.Checked Then flg = False
        With FlexConti
            .ColHidden(11) = flg
            .ColHidden(12) = flg
            .ColHidden(13) = flg
            .ColHidden(15) = flg
            .ColHidden(16) = flg
            .ColHidden(17) = flg
        End With
    End Sub

    ''' <summary>
    ''' Clears the search code, the filters and the paging flags, and sets _gridMode straight to 1,
    ''' so no later InitializeGrid call queries the data source again for the mode.
    ''' </summary>
    Private Sub OnResetClicked(sender As Object, e As EventArgs) Handles cmdOk.Click
        SessionState.AppState.CurrentCode = ""
        OrderKey = ""
        SessionState.AppState.LastKeyCode = 0
        SessionState.AppState.CurrentDescription = Resources2.StringTable.GetString2(30560)
        SessionState.AppState.CurrentFilter = ""
        SessionState.AppState.CurrentVat = ""
        _includeInactive = False
        _isLoading = False
        _bottomLocked = False
        _gridMode = 1
        _allowEdit = True
        If 1 = 1 Then
            Call RefreshTitle()
        End If
        FlexConti.Focus()
    End Sub

    Public Sub RefreshTitle()
        ' Str puts a leading space before a non-negative number, so the price level stays
        ' separated from the title text.
        Text = Resources2.StringTable.GetString2(1110008) & Str(PriceLevel)
        ' A group typed in cmbGruppo, ignoring blanks, makes FillGrid run with True, which the
        ' constructor's _filterByGroup field does not take part in.
        If Trim(cmbGruppo.Text) <> "" Then
            Call FillGrid(True, Resources2.StringTable.GetString2(1580))
        Else
            Call FillGrid(False, Resources2.StringTable.GetString2(1580))
        End If
    End Sub
End Class 'ArticleSearchForm
End Namespace
