' Builds the balance sheet form's initial layout. It sizes the window from the main menu's screen
' bounds with upper caps, then derives a font size from the resulting width. It resets and styles
' each grid with the same sequence: row and column counts, alignment, colours, font, clearing,
' column widths, and row selection with programmatic-only editing. InitializeComponent must run
' before anything else because every control used here is created there. The public flags and
' totals keep their initial values throughout this constructor.
Imports ControlTheming
Imports SessionState

Namespace BalanceReports2
Partial Friend Class BalanceSheetForm
    Inherits Form

    Public Aut_Stampa As String
    ''' <summary>
    ''' Both flags start False and all four totals start at zero; nothing in the constructor changes
    ''' them.
    ''' </summary>
    Public ContiOffChecked As Boolean = False
    Public EconomicOnlyChecked As Boolean = False
    Public AssetsTotal As Decimal = 0
    Public LiabilitiesTotal As Decimal = 0
    Public CurrentBalance As Decimal = 0
    Public CostsTotal As Decimal = 0

#Region "Form Caricamento Dati e Azioni Modificabili"
    ''' <summary>
    ''' Every grid is emptied (RowCount = 0, Clear, ClearMergeCells) so the form opens with no data
    ''' rows.
    ''' </summary>
    Public Sub New()
        InitializeComponent()
        Dim formBounds As Rectangle
        Dim FS As Integer
        ' Runs before any grid styling, so the explicit ForeColor values assigned to the grids
        ' below are applied after it.
        AppUtilities.AutoForeColorControls(Me, Nothing, Nothing)
        ' Index 4 is the fifth page, so the tab control must already hold at least five pages when
        ' this runs.
        SSTab.TabPages.Item(4).Enabled = False
        CurrentUserName = AppState.CurrencyCode
        Aut_Stampa = AppState.CurrencySymbol
        ' Example: a 1920x1080 screen gives height 1040 and width 1910. The caps below then turn
        ' these into 1024 and 1500.
        Me.Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 40
        Me.Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width - 10
        ' The width cap tests against 1600 but sets 1500, so any width above 1600 ends at 1500.
        If Width > 1600 Then Width = 1500
        If Height > 1024 Then Height = 1024
        ' Called after the size caps so that placement uses the final width and height.
        formBounds = AppUtilities.PositionForm(Me, 0, 0, True)
        SSTab.Visible = False
        ' Top is set to frame top minus label height plus 3, so the label's bottom edge ends 3
        ' pixels below the top of frameTotali.
        lblHelp.Top = frameTotali.Top - lblHelp.Height + 3
        ' The font size follows the capped width: 1500 gives 14 and 1100 keeps 10. The grids below
        ' use FS directly or as FS - 3.
        FS = 10
        If Width > 1200 Then
            FS = 14
        End If
        If Width > 1600 Then
            FS = 14
        End If
        With _FlexBilancio_0
            .IsNewTable = False
            .RowCount = 0
            ' Seven columns are created, but widths and alignment are set only for columns 0-3,
            ' which form two label/amount pairs.
            .ColumnCount = 7
            .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.BackColor = Color.Snow
            .DefaultCellStyle.ForeColor = Color.Black
            .DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), FS)
            .RowsDefaultCellStyle = .DefaultCellStyle
            .BackgroundColor = .DefaultCellStyle.BackColor
            .Clear()
            .ClearMergeCells(-1)
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            ' ReadOnly is False, yet EditProgrammatically stops users from starting an edit by
            ' typing or clicking; only code calling BeginEdit can open a cell.
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            ' Setting the grid line colour equal to the cell background makes the lines invisible.
            .GridColor = .DefaultCellStyle.BackColor
            .SetGridStyle = 3
            ' Widths are derived from the grid's own width. Example: width 900 gives 340, 90, 340,
            ' 90. Label columns get a third plus 40; amount columns get a sixth minus 60.
            .ColWidth(0) = CInt(.Width / 3 + 40)
            .ColWidth(1) = CInt(.Width / 3 / 2 - 60)
            .ColWidth(2) = CInt(.Width / 3 + 40)
            .ColWidth(3) = CInt(.Width / 3 / 2 - 60)
        End With
        ' Configured the same way as grid 0; only the order of the assignments differs.
        With _FlexBilancio_1
            .IsNewTable = False
            .RowCount = 0
            .ColumnCount = 7
            .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.BackColor = Color.Snow
            .DefaultCellStyle.ForeColor = Color.Black
            .DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), FS)
            .RowsDefaultCellStyle = .DefaultCellStyle
            .BackgroundColor = .DefaultCellStyle.BackColor
            .Clear()
            .ClearMergeCells(-1)
            .GridColor = .DefaultCellStyle.BackColor
            .SetGridStyle = 3
            .ColWidth(0) = CInt(.Width / 3 + 40)
            .ColWidth(1) = CInt(.Width / 3 / 2 - 60)
            .ColWidth(2) = CInt(.Width / 3 + 40)
            .ColWidth(3) = CInt(.Width / 3 / 2 - 60)
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
        End With
        With _FlexBilancio_2
            .IsNewTable = False
            .RowCount = 0
            .ColumnCount = 7
            .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.BackColor = Color.Snow
            .DefaultCellStyle.ForeColor = Color.Black
            .DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), FS)
            .RowsDefaultCellStyle = .DefaultCellStyle
            .BackgroundColor = .DefaultCellStyle.BackColor
            .GridColor = .DefaultCellStyle.BackColor
            .SetGridStyle = 7
            .Clear()
            .ClearMergeCells(-1)
            ' This grid uses smaller offsets (+20 and -30). Example: width 900 gives 320, 120,
            ' 320, 120.
            .ColWidth(0) = CInt(.Width / 3 + 20)
            .ColWidth(1) = CInt(.Width / 3 / 2 - 30)
            .ColWidth(2) = CInt(.Width / 3 + 20)
            .ColWidth(3) = CInt(.Width / 3 / 2 - 30)
            ' With ColumnCount 7, the loop hides columns 4, 5 and 6, so only the two label/amount
            ' pairs show.
            For i As Integer = 4 To .ColumnCount - 1
                ' nascondo le colonne non utilizzate
                .ColHidden(i) = True
            Next
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
        End With
        With _FlexBilancio_3
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            ' resetto la grid
            .IsNewTable = False
            .RowCount = 0
            ' Only four columns here, and the font size is fixed at 12, so this grid does not
            ' follow FS.
            .ColumnCount = 4
            ' SetGridStyle is assigned 7 here and 0 further down; 0 is the value left when the
            ' constructor ends.
            .SetGridStyle = 7
            .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
            .Clear()
            .ClearMergeCells(-1)
            .ColWidth(0) = CInt(.Width / 3 + 40)
            .ColWidth(1) = CInt(.Width / 3 / 2 - 60)
            .ColWidth(2) = CInt(.Width / 3 + 40)
            .ColWidth(3) = CInt(.Width / 3 / 2 - 60)
            ' colore della grid
            .DefaultCellStyle.BackColor = Color.White
            .DefaultCellStyle.ForeColor = Color.Black
            .DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), 12, FontStyle.Regular)
            .RowsDefaultCellStyle = .DefaultCellStyle
            .BackgroundColor = .DefaultCellStyle.BackColor
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .SetGridStyle = 0
            ' Applies to rows created from now on; because RowCount was reset to 0, every later
            ' row will be at least 26 pixels high.
            .RowTemplate.MinimumHeight = 26
        End With
        ' in alto
        With _FlexBilancio_4
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            ' resetto la grid
            .IsNewTable = False
            .RowCount = 0
            ' This count of 7 is replaced by 8 a few lines down. The grid ends with eight columns
            ' in two mirrored groups of four.
            .ColumnCount = 7
            ' colore della grid
            .DefaultCellStyle.BackColor = Color.White
            .DefaultCellStyle.ForeColor = Color.Black
            ' The body font is three points below FS (11 or 7), while the header fonts below use
            ' full FS.
            .DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), FS - 3)
            .RowsDefaultCellStyle = .DefaultCellStyle
            .BackgroundColor = .DefaultCellStyle.BackColor
            ' resetto la grid
            .RowCount = 0
            ' Must come before the HeaderTextValue calls, which address column indexes up to 7.
            .ColumnCount = 8
            .Clear()
            .ClearMergeCells(-1)
            ' Widths are set only for the label and amount columns of each group (2,3 and 6,7);
            ' columns 0,1,4,5 keep their existing widths.
            .ColWidth(2) = CInt(.Width / 3 + 40)
            .ColWidth(3) = CInt(.Width / 3 / 2 - 60)
            .ColWidth(6) = CInt(.Width / 3 + 40)
            .ColWidth(7) = CInt(.Width / 3 / 2 - 60)
            .ScrollBars = ScrollBars.Both
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            ' Both groups share the header strings at positions 1 and 3. Positions 2 and 6 differ,
            ' and positions 0 and 4 stay blank.
            .HeaderTextValue(0, "")
            .HeaderTextValue(1, Resources2.StringTable.GetString2(31266))
            .HeaderTextValue(2, Resources2.StringTable.GetString2(739920))
            .HeaderTextValue(3, Resources2.StringTable.GetString2(28878))
            .HeaderTextValue(4, "")
            .HeaderTextValue(5, Resources2.StringTable.GetString2(31266))
            .HeaderTextValue(6, Resources2.StringTable.GetString2(739958))
            .HeaderTextValue(7, Resources2.StringTable.GetString2(28878))
            .ColumnHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), FS)
            .RowHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), FS)
            .FixedRows = 1
            ' centro del titolo delle colonne
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        End With
        With _FlexBilancioComparativo
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .IsNewTable = False
            .RowCount = 0
            ' Twelve columns are created, but no widths, alignment or headers are set here; only
            ' colours, fonts and behaviour are set.
            .ColumnCount = 12
            Dim AllColLColor As Color = Color.FromArgb(&HF5, &HF5, &HF5)
            ' colore della grid
            .DefaultCellStyle.BackColor = Color.White
            ' The body text uses a dark custom colour instead of the plain black used by the other
            ' grids.
            .DefaultCellStyle.ForeColor = Color.FromArgb(&H13, &H33, &H37)
            ' As in grid 4, the body font is FS - 3 and the header fonts use full FS.
            .DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), FS - 3)
            .RowsDefaultCellStyle = .DefaultCellStyle
            .BackgroundColor = .DefaultCellStyle.BackColor
            .Clear()
            .ClearMergeCells(-1)
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            ' quando clicca su una riga, seleziona tutte le colonne
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .AllowUserToOrderColumns = False
            .GridColor = .DefaultCellStyle.BackColor
            .SetGridStyle = 7
            .ColumnHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), FS)
            .RowHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), FS)
        End With
        With Me.flexBilancio
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .IsNewTable = False
            ' This main grid uses style 2. Its font is fixed at 12 regardless of screen width.
            .SetGridStyle = 2
            .ColumnCount = 7
            .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
            .DefaultCellStyle.BackColor = Color.White
            .DefaultCellStyle.ForeColor = Color.Black
            .DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), 12, FontStyle.Regular)
            .RowsDefaultCellStyle = .DefaultCellStyle
            .BackgroundColor = .DefaultCellStyle.BackColor
            ' Rows are reset after styling, so only the column layout and cell style carry over.
            .RowCount = 0
            .Clear()
            .ClearMergeCells(-1)
            ' nascondo le colonne non utilizzate
            For i As Integer = 4 To .ColumnCount - 1
                .ColHidden(i) = True
            Next
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            ' quando clicca su una riga, seleziona tutte le colonne
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
        End With
        ' The percentage filter box starts with a default text from the string table, so it is
        ' never empty when the form opens.
        txtFiltroPercentuale.Text = Resources2.StringTable.GetString2(16802)
    End Sub
#End Region

End Class
End Namespace
