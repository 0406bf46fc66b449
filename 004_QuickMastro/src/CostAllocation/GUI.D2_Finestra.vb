' Sets up a balance-sheet reclassification window with two grids, sizes it from the main screen,
' and adjusts the balances and account descriptions that the grids show. The constructor applies
' the fixed grid setup once. ResizeLayout recomputes column widths and fonts from the current
' size. The Activated handler reveals the grid and tab control and sets the title.
' RefreshAccountDescriptions and SubtractMovements both work on the keyed collections
' _accountBalances and _aggregatedBalances, matching entries by account code (strConto), so they
' see each other's changes.
Imports ICSharpCode.SharpZipLib.Core
Imports ICSharpCode.SharpZipLib.Zip
Imports System.IO.Compression
Imports GemBox.Spreadsheet


Namespace CostAllocation
Partial Friend Class CostAllocationForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Reset to 0 again in the constructor.
    ''' </summary>
    Public DisplayMode As Integer = 0

    ''' <summary>
    ''' Separate from the private _isDirty below, which starts as True.
    ''' </summary>
    Public IsDirty As Boolean = False

#Region "variabili globali x riclassificazione di bilancio"
    '---------------------------------------------------------
    '----- variabili globali x controllo bilancio tabella -----
    '---------------------------------------------------------

    Private CurrentLevel As Integer = 0
    Private BackdropColor As Color = Color.Gainsboro
    Private DetailCount As Integer = 30

    ''' <summary>
    ''' Created empty, so the list is never Nothing after construction.
    ''' </summary>
    Private CostEntries As List(Of AccountRow2) = New List(Of AccountRow2)()

#End Region

    Private FixedColumnCount As Integer = 5
    Public AggregateMode As Boolean = True

    Private _isDirty As Boolean = True



    ''' <summary>
    ''' InitializeComponent must run first, because every later step touches designer-created
    ''' controls.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        Dim formBounds As Rectangle
        Dim fontSize As Integer

        ControlTheming.AppUtilities.AutoForeColorControls(Me, Nothing, Nothing)

        DisplayMode = 0
        CompanyCode = SessionState.AppState.CurrencyCode
        CompanyTitle = SessionState.AppState.CurrencySymbol

        ' Size follows the main screen, then is capped. For a 1920x1080 screen the width is 1910,
        ' which is over 1600 and so becomes 1400, and the height is 1040, which becomes 1024. A
        ' width from 1401 to 1600 is kept.
        Me.Height = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Height - 40
        Me.Width = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Width - 10
        If Me.Width > 1600 Then Me.Width = 1400
        If Me.Height > 1024 Then Me.Height = 1024

        formBounds = ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)

        ' Stays hidden until OnActivated shows it.
        SSTab.Visible = False

        fontSize = 10
        With flexBilancio
            .DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), fontSize, FontStyle.Regular)
            .ColumnHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), fontSize)
            .RowHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), fontSize)
            .SetGridStyle = 2
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .IsNewTable = True
            ' Seven columns exist, but the loop below hides columns 4 to 6, so only the first four
            ' are visible and sized by ResizeLayout.
            .ColumnCount = 7
            .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.BackColor = Color.White
            .DefaultCellStyle.ForeColor = Color.Black
            .RowsDefaultCellStyle = .DefaultCellStyle
            .BackgroundColor = .DefaultCellStyle.BackColor
            .RowCount = 0
            .Clear()
            .ClearMergeCells(-1)
            Dim x As Integer
            For x = 4 To .ColumnCount - 1
                .ColHidden(x) = True
            Next
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
        End With

        With flexBilancioCentri
            fontSize = 12
            .DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), fontSize, FontStyle.Regular)
            .ColumnHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), fontSize)
            .RowHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), fontSize)
            .SetGridStyle = 2
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .IsNewTable = True
            .ColumnCount = 6
            .ColWidth(0) = 80
            .ColWidth(1) = 400
            .ColWidth(2) = 150
            .ColWidth(3) = 80
            .ColWidth(4) = 400
            .ColWidth(5) = 150
            .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleRight
            .CellFont(0, 0, .RowCount - 1, .ColumnCount - 1, fontSize) = FontStyle.Regular
            .DefaultCellStyle.BackColor = Color.White
            .DefaultCellStyle.ForeColor = Color.Black
            .RowsDefaultCellStyle = .DefaultCellStyle
            .BackgroundColor = .DefaultCellStyle.BackColor
            .RowCount = 0
            .Clear()
            .ClearMergeCells(-1)
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
        End With

        ' The checkbox is forced off only when the license check rejects the field; otherwise it
        ' keeps its designer state.
        If Not Activation.LicenseChecks.IsFieldEditable(Resources2.StringTable.GetString2(779592), True) Then chkAbbinaCCDeskAgg.Checked = False
    End Sub


    ''' <summary>
    ''' Repeats the constructor's size cap, then picks a font size from the resulting width. For
    ''' example, 1500 passes the 1200 and 1400 tests but not 1600, giving 12.
    ''' </summary>
    Public Sub ResizeLayout()
        Me.Height = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Height - 40
        Me.Width = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Width - 10
        If Me.Width > 1600 Then Me.Width = 1400
        If Me.Height > 1024 Then Me.Height = 1024

        Dim formBounds As Rectangle
        Dim fontSize As Integer
        Dim colUnit As Integer

        formBounds = ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)

        fontSize = 9
        If Me.Width > 1200 Then
            fontSize = 11
        End If
        If Me.Width > 1400 Then
            fontSize = 12
        End If
        If Me.Width > 1600 Then
            fontSize = 13
        End If

        cmdElaboraProspetto.Font = New Font(Resources2.StringTable.GetString2(26478), 8.0F, FontStyle.Regular)

        colUnit = CInt((flexBilancio.Width - 24) / 10)

        With flexBilancio
            ' Reapplies each visible column's alignment over all current rows, matching the
            ' constructor's ColAlignment setup.
            .CellAlign(0, 0, .RowCount - 1, 0) = DataGridViewContentAlignment.MiddleLeft
            .CellAlign(0, 1, .RowCount - 1, 1) = DataGridViewContentAlignment.MiddleRight
            .CellAlign(0, 2, .RowCount - 1, 2) = DataGridViewContentAlignment.MiddleLeft
            .CellAlign(0, 3, .RowCount - 1, 3) = DataGridViewContentAlignment.MiddleRight
            .CellFont(0, 0, .RowCount - 1, .ColumnCount - 1, fontSize) = FontStyle.Regular
            .AllowUserToOrderColumns = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

            ' Splits the tab page width into eighths: columns 0 and 2 take three units each and
            ' columns 1 and 3 one each, 8 in total. A tab width of 820 gives a unit of 100 and
            ' widths of 300, 100, 300 and 100.
            colUnit = CInt((TabPageBilancio.Width - 20) / 8)
            .ColWidth(0) = colUnit * 3
            .ColWidth(1) = colUnit * 1
            .ColWidth(2) = colUnit * 3
            .ColWidth(3) = colUnit * 1
            .AllowUserToOrderColumns = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

            Dim col As DataGridViewColumn
            ' Sorting is turned off so the rows keep the order they were filled in.
            For Each col In .Columns
                col.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        End With

        With flexBilancioCentri
            .DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), fontSize)
            .ColumnHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), fontSize, FontStyle.Bold)
            ' Uses sixteenths of flexBilancio's width, split 1+5+2 for each half of the six
            ' columns. A width of 824 gives a unit of 50 and widths of 50, 250, 100, 50, 250 and
            ' 100. CInt rounds the division to the nearest whole number.
            colUnit = CInt((flexBilancio.Width - 24) / 16)
            .ColWidth(0) = colUnit
            .ColWidth(1) = colUnit * 5
            .ColWidth(2) = colUnit * 2
            .ColWidth(3) = colUnit
            .ColWidth(4) = colUnit * 5
            .ColWidth(5) = colUnit * 2
            .AllowUserToOrderColumns = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

            For Each centerCol As DataGridViewColumn In .Columns
                centerCol.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        End With
    End Sub


    ''' <summary>
    ''' Hide keeps the form instance and its loaded data, so the form can be shown again without
    ''' rebuilding it.
    ''' </summary>
    Private Sub HideForm(ByVal sender As Object, ByVal e As System.EventArgs) Handles cmdExit.Click
        Hide()
    End Sub

    ''' <summary>
    ''' The grid is hidden while the title is rebuilt from session values, then both the grid and
    ''' the tab control are made visible.
    ''' </summary>
    Private Sub OnActivated(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Activated
        flexBilancio.Visible = False
        Text = "RICLASSIFICAZIONE VOCI DI BILANCIO - " & SessionState.AppState.PaddedSpacer & " - " & SessionState.AppState.ImportNote

        flexBilancio.Visible = True
        SSTab.Visible = True
    End Sub


    '''PER TAB BILANCIO 
    Private Sub RefreshAccountDescriptions()

        ' Nothing is updated and no close call is made when the table fails to open.
        If Global.Data.BatchRunner.OpenReportTertiaryTable("", True) Then
            If _accountBalances IsNot Nothing AndAlso _accountBalances.Count > 0 Then
                For Each X In _accountBalances
                    Dim strCnt As String = X.Value.strConto
                    ' A nonzero seek result means the account was found. The description comes
                    ' from the field named by the resource string, with trailing spaces trimmed.
                    ' An account that is not found keeps its previous description.
                    If Apollo.ApolloAPI.sx_Seek(strCnt) <> 0 Then
                        X.Value.strDeskConto = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(44606)).TrimEnd()
                    End If
                Next

                ' The aggregated entries get descriptions only when _accountBalances has entries,
                ' since this block sits inside that check.
                If _aggregatedBalances IsNot Nothing Then
                    For Each X In _aggregatedBalances
                        Dim strCnt As String = X.Value.strConto
                        If Apollo.ApolloAPI.sx_Seek(strCnt) <> 0 Then
                            X.Value.strDeskConto = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(44606)).TrimEnd()
                        End If
                    Next
                End If
            End If

            ' Reached only after a successful open, so every open is paired with one close.
            Apollo.ApolloAPI.sx_Close()

        End If


    End Sub


    ''' <summary>
    ''' Subtracts each aggregated entry's Amount3, Amount4, Amount8 and Amount9 from the account
    ''' entry with the same code. For example, an account Amount3 of 500 with an aggregated Amount3
    ''' of 120 becomes 380. Each call subtracts again, so running it twice doubles the reduction.
    ''' </summary>
    Private Sub SubtractMovements()

        ' _aggregatedBalances must not be Nothing, because the loop runs outside the Try and would
        ' throw.
        For Each Item In _aggregatedBalances
            Dim cntX As String = Item.Value.strConto
            ' If the account lookup throws, for instance when the code has no entry in
            ' _accountBalances, that aggregated entry is skipped and the loop continues with the
            ' next one.
            Try
                _accountBalances(cntX).Amount3 -= Item.Value.Amount3
                _accountBalances(cntX).Amount4 -= Item.Value.Amount4
                _accountBalances(cntX).Amount8 -= Item.Value.Amount8
                _accountBalances(cntX).Amount9 -= Item.Value.Amount9
            Catch ex As Exception

            End Try
        Next

    End Sub

End Class

End Namespace
