' Extends a DataGridView-based control with a row-and-column API: cells are read and written by
' (row, column), rows are added from tab-separated strings, and CSV files are loaded and saved.
' Beside the grid's own rows it keeps parallel arrays: merge start columns per cell, row and
' column border widths, and column data types and number formats. Methods that add, remove or
' resize rows or columns call ResizeArray and the Clear/Move helpers. This keeps those arrays in
' step, because CellPainting, CellClick and CellMouseUp index them by the painted cell. Column
' types drive validation rewriting, header-click sorting and Sort_Manuale keys, while Row/Col act
' as a cursor for single-cell properties.
Imports System.Text
Imports System.IO
Imports System.ComponentModel
Imports System.Reflection

<ToolboxItem(True), ToolboxBitmap(GetType(TheToolboxItem), "icon.bmp")>
Partial Public Class UC_DataGridView
    Inherits UC_DataGridViewBase

#Region "Hotfix código nuovo win 10"
    ''' <summary>
    ''' Turns two pointer-down messages on the same cell within 500 ms into a CellDoubleClick event.
    ''' After a double tap, lastTapCell is cleared, so a third tap starts a new pair instead of
    ''' firing again. Taps that land outside cells leave the stored tap untouched. Every message,
    ''' including the one that raised the double click, still reaches the base WndProc.
    ''' </summary>
    Protected Overrides Sub WndProc(ByRef m As Message)
        Select Case m.Msg
            Case WM_POINTERDOWN
                ' gestione "tap"
                Dim currentTapTime As DateTime = DateTime.Now
                ' The tap position comes from the current cursor position converted to client
                ' coordinates, not from the message parameters.
                Dim p As Point = PointToClient(Cursor.Position)
                Dim hti As DataGridView.HitTestInfo = Me.HitTest(p.X, p.Y)
                If hti.Type = DataGridViewHitTestType.Cell Then
                    Dim currentTapCell As DataGridViewCell = Me.Rows(hti.RowIndex).Cells(hti.ColumnIndex)
                    If Not lastTapCell Is Nothing AndAlso currentTapCell.Equals(lastTapCell) Then
                        ' Example: taps at 0 ms and 350 ms on one cell give 350 < 500 and raise
                        ' the double click; a tap at 600 ms after the first would only become the
                        ' new first tap.
                        If (currentTapTime - lastTapTime).TotalMilliseconds < 500 Then
                            ' si comporta come faceva DataGridView WinMob5...
                            Dim dgvedt As New DataGridViewCellEventArgs(hti.ColumnIndex, hti.RowIndex)
                            OnCellDoubleClick(dgvedt)
                            lastTapCell = Nothing
                            ' Exit Select only leaves the Select block, so MyBase.WndProc below
                            ' still runs for this message.
                            Exit Select
                        End If
                    End If
                    lastTapTime = currentTapTime
                    lastTapCell = currentTapCell
                End If
        End Select
        MyBase.WndProc(m)
    End Sub
#End Region

#Region "Inizio associazione Funzioni Griglia esterna"
    ''' <summary>
    ''' Holds the color last given to the ranged CellForeColor setter; it is stored before the range
    ''' is checked.
    ''' </summary>
    Private newColor As Color = Color.Black
    ''' <summary>
    ''' Indexed (row, column). Each entry holds the first column of the merged span the cell belongs
    ''' to, or -1 when the cell is not merged. SetMergeCells writes it, CellPainting and the click
    ''' handlers read it, and ResizeArray grows it. It starts at 2 x 2, so an empty grid can still
    ''' index (0, 0).
    ''' </summary>
    Private prvArrMergeTheRowCells(,) As Integer = New Integer(1, 1) {}
    ''' <summary>
    ''' Line width per row: a value above 0 makes CellPainting draw a line of that width along the
    ''' top of the row, and -1 means no line. ResizeArray gives it an upper bound equal to RowCount,
    ''' one slot more than there are rows.
    ''' </summary>
    Private prvRowBorder() As Integer = New Integer(1) {}
    ''' <summary>
    ''' Line width per column, drawn by CellPainting along the left edge of the column when above 0;
    ''' -1 means no line. Sized like prvRowBorder, with one spare slot.
    ''' </summary>
    Private prvColumnBorder() As Integer = New Integer(1) {}
    ''' <summary>
    ''' One color shared by every row line and one by every column line; passing a color to
    ''' GridRowLines or GridColLines changes it for all of them.
    ''' </summary>
    Private prvRowBorderColor As Color = Color.DarkGray
    Private prvColBorderColor As Color = Color.DarkGray
    ''' <summary>
    ''' Data type per column, set through set_ColDataType. It decides how CellValidating rewrites
    ''' typed text, how a header click sorts and how Sort_Manuale builds keys; Nothing is treated as
    ''' plain text.
    ''' </summary>
    Private prvColType() As Type = New Type(1) {}
    ''' <summary>
    ''' Numeric format string per column, used by CellValidating for Decimal and Double columns; an
    ''' empty or Nothing entry gives unformatted output. set_ColNumFormat grows it on demand;
    ''' ResizeArray leaves it alone.
    ''' </summary>
    Private prvColNumFormat() As String = New String(1) {}
    ''' <summary>
    ''' True from the first scroll event of a gesture until EndScroll, so the Scroll handler moves
    ''' the first displayed row only once per gesture.
    ''' </summary>
    Private prvIsScrolling As Boolean
    ''' <summary>
    ''' Added to each row's MinimumHeight when Clone copies rows from another grid.
    ''' </summary>
    Public pubPaddingRow As Object = 10
    ''' <summary>
    ''' Raised while Clone runs, so the dirty-state handler does not commit edits in the middle of
    ''' the copy.
    ''' </summary>
    Private prvIsWorking As Boolean = False

#End Region
#Region "Proprieta aggiuntive"
    Sub New()  ' This call is required by the Windows.Forms Form Designer.
        Try

            '    ' Add any initialization after the InitializeComponent() call.
            InitializeComponent()
            LOG("")

            ' DoubleBuffered is not public on DataGridView, so it is switched on for this instance
            ' through reflection.
            GetType(DataGridView).InvokeMember("DoubleBuffered", BindingFlags.SetProperty Or BindingFlags.Instance Or BindingFlags.NonPublic, Nothing, Me, New Object() {True})
            Me.GridColor = Color.WhiteSmoke
            ' The shadowed GridColor only stores a value; writing MyBase.GridColor is what changes
            ' the painted grid lines.
            MyBase.GridColor = Me.GridColor
            ' This property helps prevent the screen from flickering while scrolling.
            Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
            Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
            Me.CausesValidation = False
            Me.AutoGenerateColumns = False
            Me.StandardTab = True
            Me.AllowUserToResizeRows = False
            Me.AllowUserToResizeColumns = False
            Me.AllowUserToOrderColumns = False
            Me.AllowUserToAddRows = False
            Me.AllowUserToDeleteRows = False
            ' In the designer the grid starts without rows or columns.
            If LicenseManager.UsageMode = LicenseUsageMode.Designtime Then
                Me.Rows.Clear()
                Me.Columns.Clear()
            End If

            If LicenseManager.UsageMode = LicenseUsageMode.Runtime Then
                With Me.DefaultCellStyle
                    .SelectionBackColor = Color.Khaki
                    .SelectionForeColor = Color.Black
                    .BackColor = Color.White
                    .ForeColor = Color.Black
                    .Font = New Font("Arial", 8, FontStyle.Regular)
                    .WrapMode = DataGridViewTriState.[True]
                End With
                With Me.ColumnHeadersDefaultCellStyle
                    .SelectionBackColor = Color.LightGray
                    .SelectionForeColor = Color.Black
                    .BackColor = Color.LightGray
                    .ForeColor = Color.Black
                    .Font = New Font("Arial", 8, FontStyle.Regular)
                    .WrapMode = DataGridViewTriState.[True]
                End With
                With Me.RowHeadersDefaultCellStyle
                    .SelectionBackColor = Color.LightGray
                    .SelectionForeColor = Color.Black
                    .BackColor = Color.LightGray
                    .ForeColor = Color.Black
                    .Font = New Font("Arial", 8, FontStyle.Regular)
                    .WrapMode = DataGridViewTriState.[True]
                End With
                Me.ForeColor = Color.Black
                Me.BackgroundColor = Color.White
                Me.RowsDefaultCellStyle.BackColor = Color.White
                Me.EnableHeadersVisualStyles = False
                ' Column headers start hidden; FixedRows or ColumnHeadersVisible turns them on.
                Me.ColumnHeadersVisible = False
                ' Row and Col ignore a new value while the grid has no rows or columns, so on an
                ' empty grid the cursor keeps its field defaults.
                Me.Row = 0
                Me.Col = 0
                ' The field is set directly, so this format keeps its case; values written through
                ' DateFormat are trimmed and upper-cased.
                Me._DateFormat = "dd/MM/yyyy"
            End If

            Me._StopPaint = False
            Me.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            Me.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            Me.RowHeadersVisible = False
            Me.BorderStyle = BorderStyle.None
            Me.CellBorderStyle = DataGridViewCellBorderStyle.SingleVertical
            Me.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
            Me.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            Me.EditMode = DataGridViewEditMode.EditOnKeystroke
            'proprieta nascoste
            Me.EnableHeadersVisualStyles = False
            Me.AllowDrop = False
            Me.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText 'Copy Header
            Me.ReadOnly = False
            Me.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing 'ROWS Larghezza FISSA
            Me.ShowCellToolTips = False
            ' Applying SingleStd sets the border styles and copies the stored grid color into the
            ' base GridColor.
            Me.SetGridStyle = UC_DataGridView.GridStyle.SingleStd
            ClearMergeCells() 'CREA ARRAY RIGA COL PER MERGE

        Catch ex As Exception
            MsgBox("ERRORE " & vbCr & vbCr & ex.Message)
            If ex.InnerException IsNot Nothing Then
                MsgBox(ex.InnerException)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Returns the grid to the constructor's runtime defaults and empties it. RowCount and
    ''' ColumnCount go to 0 through the shadowed setters. The loaders call it first, so loading a
    ''' file discards all existing columns, styles and merges. Column header and row header styles
    ''' and the date format are not reset here.
    ''' </summary>
    Sub ResetGrid()

        Try

            Me._StopPaint = False

            Me.SetStyle(ControlStyles.AllPaintingInWmPaint, True)
            Me.SetStyle(ControlStyles.OptimizedDoubleBuffer, True)
            Me.CausesValidation = False
            Me.AutoGenerateColumns = False
            Me.StandardTab = True
            Me.AllowUserToResizeRows = False
            Me.AllowUserToResizeColumns = False
            Me.AllowUserToOrderColumns = False
            Me.AllowUserToAddRows = False
            Me.AllowUserToDeleteRows = False

            ' Rows are emptied before columns; both setters call ResizeArray, which grows arrays
            ' but does not shrink them.
            Me.RowCount = 0
            Me.ColumnCount = 0

            With Me.DefaultCellStyle
                .SelectionBackColor = Color.Khaki
                .SelectionForeColor = Color.Black
                .BackColor = Color.White
                .ForeColor = Color.Black
                .Font = New Font("Arial", 8, FontStyle.Regular)
                .WrapMode = DataGridViewTriState.[True]
            End With

            MyBase.GridColor = Color.WhiteSmoke
            Me.ForeColor = Color.Black
            Me.BackgroundColor = Color.White
            Me.RowsDefaultCellStyle.BackColor = Color.White
            Me.EnableHeadersVisualStyles = False
            Me.ColumnHeadersVisible = False
            Me.Row = 0
            Me.Col = 0

            Me.SelectionMode = DataGridViewSelectionMode.FullRowSelect
            Me.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            Me.RowHeadersVisible = False
            Me.BorderStyle = BorderStyle.None
            Me.CellBorderStyle = DataGridViewCellBorderStyle.SingleVertical
            Me.ColumnHeadersBorderStyle = DataGridViewHeaderBorderStyle.Single
            Me.ColumnHeadersHeightSizeMode = DataGridViewColumnHeadersHeightSizeMode.DisableResizing
            Me.EditMode = DataGridViewEditMode.EditOnKeystroke
            'proprieta nascoste
            Me.EnableHeadersVisualStyles = False
            Me.AllowDrop = False
            Me.ClipboardCopyMode = DataGridViewClipboardCopyMode.EnableAlwaysIncludeHeaderText 'Copy Header
            Me.ReadOnly = False
            Me.RowHeadersWidthSizeMode = DataGridViewRowHeadersWidthSizeMode.DisableResizing 'ROWS Larghezza FISSA
            Me.ShowCellToolTips = False
            Me.SetGridStyle = UC_DataGridView.GridStyle.SingleStd

            ClearMergeCells() 'CREA ARRAY RIGA COL PER MERGE

        Catch ex As Exception
            MsgBox("ERRORE " & vbCr & vbCr & ex.Message)
            If ex.InnerException IsNot Nothing Then
                MsgBox(ex.InnerException)
            End If
        End Try

    End Sub


    ''' <summary>
    ''' Color that SetGridStyle copies into the base GridColor and that CellPainting uses for the
    ''' borders of merged spans. Changing it alone does not repaint the grid lines until a style is
    ''' applied.
    ''' </summary>
    Private _GridColor As Color = Color.WhiteSmoke
    ''' <summary>
    ''' Previous cursor position. Row, Col, set_TextMatrix, SelectCell and CellClick save the cursor
    ''' here before it moves.
    ''' </summary>
    Private _OldRow As Integer = 0
    Private _OldCol As Integer = 0
    ''' <summary>
    ''' When True, the next AddItems or AddItem call empties the grid and its merge data before
    ''' adding, then clears the flag.
    ''' </summary>
    Private _IsNewTable As Boolean = False
    Private _IsOnHeaderClick_AvvisoRiordina As Boolean = False
    ''' <summary>
    ''' Cursor read and written through Row/Col. Moving it through those properties does not move
    ''' the grid's CurrentCell.
    ''' </summary>
    Private currRow As Integer = 0
    Private currCol As Integer = 0

    ''' <summary>
    ''' Target cell for the next Enter move, where -1 means not chosen. KeyDown fills them;
    ''' DrawCellNext or CellPainting apply them and reset both to -1.
    ''' </summary>
    Private _NextCol As Integer = -1
    Private _NextRow As Integer = -1
    Private _GridStyle As GridStyle
    ''' <summary>
    ''' Also raised briefly by CellPainting while it moves the current cell to a pending Enter
    ''' target.
    ''' </summary>
    Private _StopPaint As Boolean = False
    Private _ClipSeparators As String = ""
    ''' <summary>
    ''' WM_POINTERDOWN is the message WndProc reads as a tap.
    ''' </summary>
    Private Const WM_POINTERDOWN As Integer = &H246
    Private Const WM_LBUTTONDOWN As Integer = &H201
    Private Const WM_LBUTTONDBLCLK As Integer = &H203
    ''' <summary>
    ''' Time and cell of the last tap that hit a cell; DateTime.MinValue and Nothing mean there was
    ''' no earlier tap.
    ''' </summary>
    Private lastTapTime As DateTime = DateTime.MinValue
    Private lastTapCell As DataGridViewCell = Nothing

    Private _DateFormat As String = "dd/MM/yyyy"
    ''' <summary>
    ''' Passed to the date comparer when a header click sorts a DateTime column. The setter trims
    ''' and upper-cases, so "dd/MM/yyyy" is stored as "DD/MM/YYYY"; assigning Nothing throws at
    ''' Trim.
    ''' </summary>
    Public Property DateFormat() As String
        Get
            Return _DateFormat
        End Get
        Set(ByVal value As String)
            _DateFormat = value.Trim().ToUpper()
        End Set
    End Property
    ''' <summary>
    ''' True only when 0 &lt;= iRow &lt; Rows.Count and 0 &lt;= iCol &lt; ColumnCount. Most cell
    ''' readers and writers call it first and silently do nothing on False. Example: with 3 rows and
    ''' 2 columns, (2, 1) passes while (3, 0) and (0, -1) fail.
    ''' </summary>
    Private Function bCheckRowCol(ByVal iRow As Integer, ByVal iCol As Integer) As Boolean
        Dim bOk As Boolean = True
        If iRow < 0 Then bOk = False
        If iCol < 0 Then bOk = False
        If iRow > Rows.Count - 1 Then bOk = False
        If iCol > ColumnCount - 1 Then bOk = False
        Return bOk
    End Function

    ''' <summary>
    ''' STData and ControlStile share the value of SingleStd, so choosing either applies the
    ''' SingleStd branch and reads back as SingleStd.
    ''' </summary>
    Enum GridStyle 'Debug
        None
        Excel
        ExcelHorizLine
        ExcelHorizLineAlternato
        ExcelWideBorder
        Raised
        SingleAlternato
        SingleStd
        STData = SingleStd
        ControlStile = SingleStd
    End Enum
    ''' <summary>
    ''' Takes an Integer, so enum members and plain numbers both work. A value matching no member
    ''' changes nothing visible but is still stored. Each branch sets only the properties it names.
    ''' For example, switching from ExcelHorizLineAlternato to SingleStd keeps the alternating row
    ''' color, cell padding and row auto-size set earlier.
    ''' </summary>
    Public Property SetGridStyle As Integer
        Get
            Return _GridStyle
        End Get
        Set(ByVal value As Integer)

            'NONE
            If value = GridStyle.None Then
                ' Grid lines take the background color and every border style is None, so no lines
                ' show.
                MyBase.GridColor = Me.BackgroundColor
                Me.BorderStyle = System.Windows.Forms.BorderStyle.None
                Me.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.None
                Me.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[None]
                Me.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[None]

            End If

            'EXCEL 
            If value = GridStyle.Excel Then
                MyBase.GridColor = Me.GridColor
                Me.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
                Me.CellBorderStyle = System.Windows.Forms.DataGridViewCellBorderStyle.[Single]
                Me.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
                Me.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]


            End If

            'EXCEL LINEA ORIZZONTALE
            If value = GridStyle.ExcelHorizLine Then
                MyBase.GridColor = Me.GridColor
                Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
                Me.CellBorderStyle = DataGridViewCellBorderStyle.SingleVertical
                Me.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
                Me.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
                ' Rows grow to fit their whole content, matching the wrap mode set on the default
                ' cell styles.
                Me.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells

                Me.DefaultCellStyle.Padding = New Padding(2, 0, 0, 0)

            End If

            'EXCEL LINEA ORIZZONTALE Alternato
            If value = GridStyle.ExcelHorizLineAlternato Then
                MyBase.GridColor = Me.GridColor
                Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
                Me.CellBorderStyle = DataGridViewCellBorderStyle.SingleVertical
                Me.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
                Me.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
                Me.AutoSizeRowsMode = System.Windows.Forms.DataGridViewAutoSizeRowsMode.AllCells
                Me.DefaultCellStyle.Padding = New Padding(2, 0, 0, 0)

                'alternate rows
                Dim altRowsDataGridViewCellStyle As New DataGridViewCellStyle()
                ' A new style object gives every second row a light gray background and replaces
                ' any alternating style set before.
                altRowsDataGridViewCellStyle.BackColor = Color.FromArgb(240, 240, 240)
                Me.AlternatingRowsDefaultCellStyle = altRowsDataGridViewCellStyle

            End If

            'EXCEL RIGHE LARGHE
            If value = GridStyle.ExcelWideBorder Then
                ' ExcelWideBorder leaves the border settings of the previous style in place and
                ' only widens the padding; CellPainting checks this style to draw thick
                ' background-colored cell edges.
                Me.DefaultCellStyle.Padding = New Padding(8, 8, 8, 8)

                ' The row template grows by 8 on every assignment, so setting this style twice
                ' adds 16 to new rows.
                Me.RowTemplate.Height += 8
            End If

            'EXCEL BOX ALTERNATO
            If value = GridStyle.SingleAlternato Then
                MyBase.GridColor = Me.GridColor
                Me.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
                Me.CellBorderStyle = DataGridViewCellBorderStyle.[Single]
                Me.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
                Me.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]

                'alternate rows
                Dim altRowsDataGridViewCellStyle As New DataGridViewCellStyle()
                altRowsDataGridViewCellStyle.BackColor = Color.FromArgb(240, 240, 240)
                Me.AlternatingRowsDefaultCellStyle = altRowsDataGridViewCellStyle

            End If

            'EXCEL BOX STANDARD
            If value = GridStyle.SingleStd Then
                MyBase.GridColor = Me.GridColor
                Me.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
                Me.CellBorderStyle = DataGridViewCellBorderStyle.[Single]
                Me.RowHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
                Me.ColumnHeadersBorderStyle = System.Windows.Forms.DataGridViewHeaderBorderStyle.[Single]
            End If
            Me._GridStyle = value
        End Set
    End Property

#Region "Utils"
    ''' <summary>
    ''' Writes sTesto, with Nothing turned into "", as the header of column iCol and returns the
    ''' header as stored. A negative index means column 0. At design time it changes nothing and
    ''' returns "".
    ''' </summary>
    Function HeaderTextValue(ByVal iCol As Integer, Optional ByVal sTesto As String = "") As String

        If LicenseManager.UsageMode = LicenseUsageMode.Runtime Then
            Dim strTesto As String

            If iCol < 0 Then iCol = 0
            strTesto = sTesto
            If strTesto = Nothing Then strTesto = ""
            Me.Columns(iCol).HeaderText = strTesto
            Return Me.Columns(iCol).HeaderText
        Else
            Return ""
        End If

    End Function
    ''' <summary>
    ''' Sorts through the base Sort in the given direction. With iCol below 0 it walks every column
    ''' from first to last: each is switched to Programmatic sort mode and then used to re-sort all
    ''' rows. With iCol given, only that column is used. Errors are shown with the column passed in.
    ''' </summary>
    Sub Set_SortOrder(Optional ByVal isOrdByHeader As Boolean = False, Optional ByVal iCol As Integer = -1, Optional ByVal theSortOrder As System.ComponentModel.ListSortDirection = System.ComponentModel.ListSortDirection.Ascending)
        Try

            Dim FromCol As Integer
            Dim ToCol As Integer
            If iCol < 0 Then

                FromCol = 0
                ToCol = Me.[ColumnCount] - 1
            Else
                FromCol = iCol
                ToCol = iCol
            End If

            'Ciclo la/le colonne
            For idx = FromCol To ToCol
                Columns(idx).SortMode = DataGridViewColumnSortMode.Programmatic
                Columns(idx).HeaderCell.SortGlyphDirection = SortOrder
                Me.Sort(Columns(idx), theSortOrder)
            Next
        Catch ex As Exception
            MsgBox("ERRORE Set_SortOrder " & vbCr & vbCr & ex.Message & vbCr & vbCr & "  COL: " & iCol.ToString)
            If ex.InnerException IsNot Nothing Then
                MsgBox(ex.InnerException)
            End If
        End Try

    End Sub
    Property IsOnHeaderClick_AvvisoRiordina As Boolean
        Get
            Return Me._IsOnHeaderClick_AvvisoRiordina
        End Get
        Set(ByVal value As Boolean)
            Me._IsOnHeaderClick_AvvisoRiordina = value
        End Set
    End Property
    Sub MessaggioRiordinaOnHeaderClick(ByVal bAttivo As Boolean)

    End Sub
    ''' <summary>
    ''' Removes one row and then shifts the row-border and merge entries up by one from that index,
    ''' so the rows below keep their own entries. Indexes outside 0 to RowCount - 1 are ignored. The
    ''' shifts run after RemoveAt, so they see the reduced RowCount.
    ''' </summary>
    Sub RemoveItem(ByVal iRiga As Integer)
        'Verifica se è una riga già esistente o da creare

        Try
            'Verifico se la riga è già esistente
            If iRiga >= 0 And iRiga <= Me.RowCount - 1 Then
                Me.Rows.RemoveAt(iRiga)
                MoveDownRowsBorder(iRiga)
                MoveMergeCells(iRiga)
                ResizeArray()

            End If

        Catch ex As Exception
            MsgBox("InsertCheckBox riga:" & iRiga.ToString & vbCr & ex.Message)
        End Try

    End Sub

#End Region

#Region "Aggiunta/inserimento di una o più righe"
    ''' <summary>
    ''' Adds one row per string, each string holding cell texts separated by tabs. When lStartingRow
    ''' names an existing row, the strings are inserted there; otherwise blank rows are appended
    ''' first. Both paths then reset borders and merges for every row and write the texts with
    ''' set_TextMatrix. Returns the index after the last written row. Example: with 3 rows and two
    ''' strings appended, rows 3 and 4 are filled and 5 is returned.
    ''' </summary>
    Function AddItems(ByVal lstStrings As List(Of String), Optional ByVal lStartingRow As Integer = -1) As Integer
        'NB: QUESTA SUB SERVE SOLO PER ACCODARE delle nuove RIGHE
        'VERIFICARE ANCHE InsertItems che serve per INSERIRE righe 
        '
        Me.SuspendLayout()
        Dim ErrSequnza As Integer
        Dim iCurrRow As Integer = 0
        Dim iBeginCurrRow As Integer = 0
        Dim iCurrCol As Integer = 0
        Dim bAddRow As Boolean
        Dim idx As Integer
        Try

            ' IsNewTable empties the grid and forces append mode, so a caller can rebuild the
            ' table by setting the flag and calling AddItems once.
            If Me._IsNewTable Then
                Me.RowCount = 0 'EVITA FLICKERING 
                Me.Rows.Clear()
                ClearMergeCells()
                Me._IsNewTable = False
                lStartingRow = -1
            End If
            bAddRow = True


            If lstStrings.Count > 0 Then 'verifica almeno una colonna
                'Verifico se accodare/inserire

                If lStartingRow >= 0 And lStartingRow <= Me.RowCount - 1 Then

                    'INSERIMENTO DI righe
                    bAddRow = False

                    iBeginCurrRow = lStartingRow

                Else
                    bAddRow = True
                    iBeginCurrRow = Me.RowCount

                    'accodamento creo righe temporanee
                    ErrSequnza = 10
                    'accodamento creo righe temporanee
                    For Each item As String In lstStrings

                        ' AddCopy(0) builds the new row from the first row's settings, so appended
                        ' rows look like the existing ones; an empty grid gets a plain new row.
                        If Me.RowCount > 0 Then
                            ErrSequnza = 11
                            Me.Rows.AddCopy(0)
                        Else
                            ErrSequnza = 12
                            Me.Rows.Add()
                        End If

                    Next
                    ErrSequnza = 19
                End If

                ErrSequnza = 20

                'INSERIMENTO
                If Not bAddRow Then
                    ' Each clone of the row at iBeginCurrRow is inserted at that same index, so
                    ' the strings end up in reverse order. The set_TextMatrix pass below rewrites
                    ' those rows in list order. Example: inserting "A" and "B" at row 2 first
                    ' leaves B at 2 and A at 3; the second pass then writes A at 2 and B at 3.
                    idx = lstStrings.Count - 1
                    Try
                        For Each item As String In lstStrings
                            Dim NewRow As New DataGridViewRow()
                            NewRow = Me.Rows(iBeginCurrRow).Clone
                            iCurrCol = 0
                            For Each stritem As String In item.Split(vbTab)
                                NewRow.Cells(iCurrCol).Value = stritem
                                iCurrCol = iCurrCol + 1
                                ' Texts beyond the last column stop the loop for that string.
                                If iCurrCol > Me.ColumCount - 1 Then Exit For
                            Next
                            Me.Rows.Insert(iBeginCurrRow, NewRow)

                        Next
                        ErrSequnza = 30
                    Catch ex As Exception
                        MsgBox(ex.Message & vbCr & idx.ToString, MsgBoxStyle.Critical, "ERRORE ADDITEMS")
                    End Try
                End If

                ErrSequnza = 40
                ResizeArray()
                ErrSequnza = 50
                ' Every row's border and merge entry is reset here, in both the append and insert
                ' paths, so SetMergeCells and GridRowLines settings made before any AddItems call
                ' are lost.
                ClearRowsBorder(-1)
                ErrSequnza = 60
                ClearMergeCells()
                ErrSequnza = 70
                iCurrRow = iBeginCurrRow

                If iCurrRow < 0 Then iCurrRow = 0
                ' set_TextMatrix skips columns beyond ColumnCount, and an empty field leaves its
                ' cell as it was.
                For Each Row As String In lstStrings
                    Dim StrItem() As String = Split(Row, vbTab) 'Array che contiene colonne item diviso da tab

                    iCurrCol = 0
                    For Each sColValue As String In StrItem 'ciclo le colonne
                        Me.set_TextMatrix(iCurrRow, iCurrCol, sColValue)
                        iCurrCol = iCurrCol + 1
                    Next
                    iCurrRow = iCurrRow + 1
                Next
                ErrSequnza = 80
            End If


        Catch ex As Exception
            MsgBox(ex.Message & vbCr & "ERROR: " & ErrSequnza.ToString, MsgBoxStyle.Critical, "ERROR ADDITEMS")
        End Try
        Me.ResumeLayout()
        Return iCurrRow

    End Function

    ''' <summary>
    ''' Inserts one blank row per string at lStartingRow, then fills them in list order from that
    ''' row, so the first string lands at lStartingRow. Like AddItems, it resets borders and merges
    ''' for all rows. Returns the row after the last one written. An invalid start index raises an
    ''' exception that is shown in a message box.
    ''' </summary>
    Function InsertItems(ByVal lstStrings As List(Of String), Optional ByVal lStartingRow As Integer = 0) As Integer
        'NB: QUESTA SUB SERVE SOLO PER INSERIRE delle nuove RIGHE
        'VERIFICARE ANCHE AddItems che serve per ACCODARNE le righe 
        '
        Dim iCurrRow As Long = lStartingRow
        Dim IdCol As Long = 0


        Try

            If lstStrings.Count > 0 Then 'verifica righe 

                'accodamento creo righe temporanee
                For idx = 0 To lstStrings.Count - 1
                    Me.Rows.Insert(lStartingRow)
                Next

                ResizeArray()

                ClearRowsBorder(-1)
                ClearMergeCells()

                For Each Row As String In lstStrings
                    Dim StrItem() As String = Split(Row, vbTab) 'Array che contiene colonne item diviso da tab

                    IdCol = 0
                    For Each sColValue As String In StrItem 'ciclo le colonne
                        Me.set_TextMatrix(iCurrRow, IdCol, sColValue)
                        IdCol = IdCol + 1
                    Next
                    iCurrRow = iCurrRow + 1
                Next
            End If


        Catch ex As Exception

            MsgBox(ex.Message, MsgBoxStyle.Critical, "ERRORE InsertItems")
        End Try

        Return iCurrRow

    End Function

    ''' <summary>
    ''' Adds one row from a tab-separated string. An index outside the rows appends a row and resets
    ''' border and merge entries from that row. An existing index inserts a blank row there and
    ''' resets them for all rows. Texts are written only into existing columns. The local i records
    ''' the step reached, so the error message shows where it stopped. Returns the row written; with
    ''' IsNewTable set, the grid is emptied first.
    ''' </summary>
    Function AddItem(ByVal StrTesto As String, Optional ByVal iRiga As Integer = -1) As Integer
        Dim iCurRow As Integer
        Dim i As Integer = 0
        Dim iBegin As Integer = Me.Rows.Count
        Try
            If Me._IsNewTable Then
                i = 1
                Me.RowCount = 0 'EVITA FLICKERING 
                Me.Rows.Clear()
                ClearMergeCells()
                iRiga = -1
                Me._IsNewTable = False
            End If
            'Verifico se è una riga già esistente o da creare
            Dim strItems() As String 'Array che contiene colonne item diviso da tab
            If iRiga < 0 Or iRiga >= Me.RowCount Then
                'da creare

                i = 2
                Try
                    ' Any exception from Add is swallowed, and the row index is then taken as
                    ' Rows.Count - 1, the last row present.
                    iCurRow = Me.Rows.Add(1)
                Catch ex As Exception
                End Try

                iCurRow = Me.Rows.Count - 1
                i = 3
                ResizeArray()
                i = 4
                ' ClearRowsBorder clears from the given row through the last row; ClearMergeCells
                ' with an index clears only that row.
                ClearRowsBorder(iCurRow)
                i = 5
                ClearMergeCells(iCurRow)
                i = 6
            Else
                i = 7
                Try
                    If iRiga < 0 Then iRiga = 0
                    Me.Rows.Insert(iRiga)
                Catch ex As Exception
                    MsgBox("ERRORE AddItem.Insert " & vbCr & vbCr & ex.Message & vbCr & vbCr & "ROWS: " & Me.RowCount.ToString & "  COLS: " & Me.ColumnCount.ToString & vbCr & vbCr & "iRiga: " & iRiga.ToString & vbCr)
                End Try
                iCurRow = iRiga
                i = 8
                ResizeArray()
                i = 9
                ClearRowsBorder()
                i = 10
                ClearMergeCells()
            End If
            i = 11
            strItems = StrTesto.Split(vbTab) 'Array che contiene colonne item diviso da tab
            Dim iCount As Integer
            i = 12
            For iCount = 0 To strItems.Length - 1
                If iCount < Me.ColumnCount Then
                    i = 13
                    Me.set_TextMatrix(iCurRow, iCount, strItems(iCount))
                End If
            Next
        Catch ex As Exception
            MsgBox("ERRORE AddItem iProgErr=" & i.ToString & vbCr & vbCr & ex.Message & vbCr & vbCr & StrTesto & vbCr & vbCr & "ROWS: " & Me.RowCount.ToString & "  COLS: " & Me.ColumnCount.ToString & vbCr & vbCr & "iRiga: " & iRiga.ToString & vbCr & vbCr & "Begin Row:" & iBegin.ToString)
            If ex.InnerException IsNot Nothing Then
                MsgBox(ex.InnerException)
            End If
        End Try

        Return iCurRow
    End Function
#End Region

    Property IsNewTable As Boolean
        Get
            Return Me._IsNewTable
        End Get
        Set(ByVal value As Boolean)
            Me._IsNewTable = value
        End Set
    End Property
    Property StopPaint As Boolean
        Get
            Return Me._StopPaint
        End Get
        Set(ByVal value As Boolean)
            Me._StopPaint = value
        End Set
    End Property

    ''' <summary>
    ''' Negative values are ignored. After the base count changes, ResizeArray grows the side
    ''' arrays. Each newly added row gets its border and merge entries reset to -1, so values left
    ''' from a larger earlier table do not reappear. Shrinking leaves the arrays as they are.
    ''' Example: going from 2 to 5 rows resets the entries for rows 2, 3 and 4.
    ''' </summary>
    Shadows Property RowCount() As Integer
        Get
            Return MyBase.RowCount
        End Get
        Set(ByVal value As Integer)
            If value < 0 Then
                Exit Property
            End If
            Dim actRows As Integer = MyBase.RowCount
            MyBase.RowCount = value
            ResizeArray()
            'Aggiorna altre strutture Pulendo le ultime righe aggiunte (Height, backColor ecc)

            If actRows < value And actRows >= 0 And value > 0 Then
                ' aggiornamento di tutte le ultime righe con i valori predefiniti

                For r As Integer = actRows To MyBase.RowCount - 1
                    ClearRowsBorder(r)

                    'GESTIONE Collegamento alla pulizia Merge cell
                    ClearMergeCells(r)

                    For c As Integer = 0 To MyBase.ColumnCount - 1

                    Next
                Next

            End If

        End Set
    End Property
    ''' <summary>
    ''' Alias that routes through the shadowed ColumnCount setter, so the side arrays stay in step.
    ''' </summary>
    Property ColumCount() As Integer
        Get
            Return MyBase.Columns.Count
        End Get
        Set(ByVal value As Integer)
            Me.ColumnCount = value
        End Set
    End Property
    ''' <summary>
    ''' Reads and writes the base grid line color directly, unlike GridColor, which only stores a
    ''' color for SetGridStyle and merged borders.
    ''' </summary>
    Property GrigliaColor() As Color
        Get
            Return MyBase.GridColor
        End Get
        Set(ByVal value As Color)
            MyBase.GridColor = value
        End Set
    End Property
    ''' <summary>
    ''' Negative values are ignored. The arrays are grown, and each new column gets no column border
    ''' and an unmerged entry in every existing row. Example: going from 2 to 4 columns sets entries
    ''' (r, 2) and (r, 3) to -1 for every row r.
    ''' </summary>
    Shadows Property ColumnCount() As Integer
        Get
            Return MyBase.Columns.Count
        End Get
        Set(ByVal value As Integer)
            If value < 0 Then
                Exit Property
            End If
            Dim actCols As Integer = MyBase.ColumnCount
            MyBase.ColumnCount = value
            ResizeArray()
            If actCols < MyBase.ColumnCount Then
                ' aggiornamento di tutte le ultime colonne con i valori predefiniti
                For c As Integer = actCols To MyBase.ColumnCount - 1
                    ClearColumnsBorder(c)
                Next

                'gestione Collegamento alla pulizia Merge cell
                For r As Integer = 0 To MyBase.RowCount - 1
                    For c As Integer = actCols To MyBase.ColumnCount - 1
                        prvArrMergeTheRowCells(r, c) = -1
                    Next
                Next
            End If
        End Set
    End Property
    ''' <summary>
    ''' Hidden from designer serialization; negative values are ignored before the shadowed
    ''' ColumnCount setter runs.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Property Cols() As Integer
        Get
            Return MyBase.ColumnCount
        End Get
        Set(ByVal value As Integer)
            If value < 0 Then
                Exit Property
            End If
            Me.ColumnCount = value
        End Set
    End Property

    ''' <summary>
    ''' Reads or writes the cell at the Row/Col cursor. The getter returns "" when the cursor is out
    ''' of range or the value is Nothing. The setter ignores Nothing and goes through
    ''' set_TextMatrix, so the check box and combo rules apply.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Property TextValue() As String
        Get
            If bCheckRowCol(currRow, currCol) AndAlso (Rows(currRow).Cells(currCol).Value <> Nothing) Then
                Return Rows(currRow).Cells(currCol).Value.ToString

            End If

            Return ""
        End Get
        Set(ByVal value As String)
            If value IsNot Nothing And bCheckRowCol(currRow, currCol) Then
                set_TextMatrix(currRow, currCol, value)
            End If
        End Set
    End Property
    Overridable Property ScrollTrack() As Boolean
        Get
            Return True
        End Get
        Set(ByVal New_ScrollTrack As Boolean)
        End Set
    End Property

    ''' <summary>
    ''' The getter maps the grid's SortOrder to a ListSortDirection, and an unsorted grid reports
    ''' Ascending. The setter sorts all rows by the column at the Col cursor and shows any failure,
    ''' for example on a grid without columns, in a message box.
    ''' </summary>
    <Browsable(True), System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden), DefaultValue(0)>
    Overridable Property SortRule() As System.ComponentModel.ListSortDirection
        Get
            Dim retval As System.ComponentModel.ListSortDirection = System.ComponentModel.ListSortDirection.Ascending
            If SortOrder = SortOrder.Ascending Then retval = System.ComponentModel.ListSortDirection.Ascending
            If SortOrder = SortOrder.Descending Then retval = System.ComponentModel.ListSortDirection.Descending
            Return retval
        End Get
        Set(ByVal New_Sort As System.ComponentModel.ListSortDirection)
            Try

                If New_Sort = System.ComponentModel.ListSortDirection.Ascending Or New_Sort = System.ComponentModel.ListSortDirection.Descending Then
                    MyBase.Sort(Columns(currCol), New_Sort)
                End If
            Catch ex As Exception
                MsgBox("SortRule " & vbCr & ex.Message)
            End Try
        End Set
    End Property

    ''' <summary>
    ''' Works on the cell at the Row/Col cursor. The setter skips invalid positions and stores
    ''' Color.Empty as white.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Overridable Property CellBackColor() As Color
        Get
            Return Rows(Row).Cells(Col).Style.BackColor
        End Get
        Set(ByVal value As Color)
            Try

                If bCheckRowCol(Row, Col) Then
                    If value = Color.Empty Then
                        Rows(Row).Cells(Col).Style.BackColor = Color.White
                    Else
                        Rows(Row).Cells(Col).Style.BackColor = value
                    End If
                End If
            Catch ex As Exception
                MsgBox("CellBackColor value:" & value.ToString & vbCr & ex.Message)
            End Try

        End Set
    End Property

    ''' <summary>
    ''' Works on the cell at the Row/Col cursor. The setter skips invalid positions and stores
    ''' Color.Empty as black.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Overridable Property CellForeColor() As Color
        Get
            Return Rows(Row).Cells(Col).Style.ForeColor

        End Get
        Set(ByVal value As Color)
            Try

                If bCheckRowCol(Row, Col) Then
                    If value = Color.Empty Then
                        Rows(Row).Cells(Col).Style.ForeColor = Color.Black
                    Else
                        Rows(Row).Cells(Col).Style.ForeColor = value
                    End If
                End If
            Catch ex As Exception
                MsgBox("CellForeColor value:" & value.ToString & vbCr & ex.Message)
            End Try

        End Set
    End Property
    'Verifica se la riga è visibile all'interno della parte della griglia visibile
    Public ReadOnly Property [RowIsVisible](Optional ByVal iRow As Integer = -1) As Boolean
        Get
            ' -1, the default, means no row and gives False. Otherwise a row counts as visible
            ' from the first displayed row through one past the last fully displayed row. Example:
            ' with row 10 on top and 5 rows fully shown, rows 10 to 15 give True.
            If iRow = -1 Then
                Return False
            Else
                If iRow >= Me.FirstDisplayedScrollingRowIndex And iRow <= (Me.FirstDisplayedScrollingRowIndex + Me.DisplayedRowCount(False)) Then
                    Return True
                Else
                    Return False
                End If

            End If
        End Get
    End Property
    ''' <summary>
    ''' The getter returns the first displayed row plus the number of fully displayed rows, for
    ''' example 10 + 5 = 15. The setter makes value the first displayed row, with negatives raised
    ''' to 0.
    ''' </summary>
    <Browsable(True), System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Overridable Property BottomRow() As Integer
        Get

            Return Me.FirstDisplayedScrollingRowIndex + Me.DisplayedRowCount(False)


        End Get
        Set(ByVal value As Integer)
            Try
                If value < 0 Then value = 0
                Me.FirstDisplayedScrollingRowIndex = value


            Catch ex As Exception
                MsgBox("BottomRow value:" & value.ToString & vbCr & ex.Message)
            End Try

        End Set
    End Property

    ''' <summary>
    ''' Scrolls so value becomes the first displayed row. Negative values become 0, values at or
    ''' past RowCount are ignored, and other errors are shown in a message box.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(System.ComponentModel.DesignerSerializationVisibility.Hidden)>
    Overridable Property TopRow() As Integer
        Get
            Return MyBase.FirstDisplayedScrollingRowIndex
        End Get
        Set(ByVal value As Integer)

            Try
                If value < 0 Then value = 0

                If value < MyBase.RowCount Then
                    MyBase.FirstDisplayedScrollingRowIndex = value
                End If

            Catch ex As Exception
                MsgBox("TopRow value:" & value.ToString & vbCr & ex.Message)
            End Try

        End Set
    End Property

    Property LeftCol() As Integer
        Get
            Return 0
        End Get
        Set(ByVal value As Integer)

        End Set
    End Property
    ''' <summary>
    ''' Sets the width of the line CellPainting draws along the top of row iRow; 0 or -1 draws
    ''' nothing. For Color, Nothing means Color.Empty, so leaving cColor out keeps the current
    ''' color, and a color given changes the line color of every row. iRow is not range-checked
    ''' against the array.
    ''' </summary>
    Property GridRowLines(ByVal iRow As Integer, Optional ByVal cColor As Color = Nothing) As Integer
        Get
            Return prvRowBorder(iRow)
        End Get
        Set(ByVal Value As Integer)
            prvRowBorder(iRow) = Value
            If Not cColor = Nothing Then prvRowBorderColor = cColor

        End Set
    End Property

    ''' <summary>
    ''' Same as GridRowLines for the line along the left edge of column iCol, with one color shared
    ''' by all column lines.
    ''' </summary>
    Property GridColLines(ByVal iCol As Integer, Optional ByVal cColor As Color = Nothing) As Integer
        Get
            Return prvColumnBorder(iCol)
        End Get
        Set(ByVal Value As Integer)
            prvColumnBorder(iCol) = Value
            If cColor <> Nothing Then prvColBorderColor = cColor
        End Set
    End Property
    <System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Overridable Property GridLines() As Integer
        Get
            Return 0
        End Get
        Set(ByVal New_GridLines As Integer)
        End Set
    End Property

    ''' <summary>
    ''' -1 reads the width of the column at the Col cursor.
    ''' </summary>
    Public ReadOnly Property get_ColWidth(Optional ByVal iCol As Integer = -1) As Integer
        Get
            If iCol = -1 Then
                Return Me.Columns(currCol).Width
            Else
                Return Me.Columns(iCol).Width
            End If

        End Get
    End Property

    ''' <summary>
    ''' bValore True hides the row, False shows it.
    ''' </summary>
    Sub set_RowHidden(ByVal iRow As Integer, ByVal bValore As Boolean)
        Me.Rows(iRow).Visible = Not bValore
    End Sub
    Sub set_RowHeight(ByVal iRow As Integer, ByVal iValore As Integer)
        Me.Rows(iRow).Height = iValore
    End Sub
    Function get_RowHeight(ByVal iRow As Integer) As Integer
        Return Me.Rows(iRow).Height
    End Function

    ''' <summary>
    ''' The fixed-cell colors map to the row header style only; column headers keep their own style.
    ''' </summary>
    Public Property BackColorFixed() As Color
        Get
            Return MyBase.RowHeadersDefaultCellStyle.BackColor
        End Get
        Set(ByVal value As Color)
            MyBase.RowHeadersDefaultCellStyle.BackColor = value
        End Set
    End Property

    Public Property ForeColorFixed() As Color
        Get
            Return MyBase.RowHeadersDefaultCellStyle.ForeColor
        End Get
        Set(ByVal value As Color)
            MyBase.RowHeadersDefaultCellStyle.ForeColor = value
        End Set
    End Property

    ''' <summary>
    ''' Shadows the base GridColor: writing it only stores the value. The stored value reaches the
    ''' painted grid lines when SetGridStyle copies it into MyBase.GridColor, and CellPainting uses
    ''' it as the pen color for merged-cell borders.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property GridColor() As Color
        Get

            Return Me._GridColor
        End Get
        Set(ByVal value As Color)
            Me._GridColor = value
        End Set
    End Property
    ''' <summary>
    ''' Central cell writer used by the fill methods. Out-of-range coordinates are ignored. In
    ''' Visual Basic an empty string equals Nothing, so an empty or Nothing sTesto skips the whole
    ''' body and leaves the cell as it was. Check box cells accept only the column's TrueValue or
    ''' FalseValue text, and other text becomes FalseValue. Combo cells select the matching item;
    ''' all other cells take the text as their value. The cursor is first copied into OldRow/OldCol.
    ''' </summary>
    Sub set_TextMatrix(ByVal iRow As Integer, ByVal iCol As Integer, ByVal sTesto As String)
        'Verifica di riga e colonna da impostare
        If Not bCheckRowCol(iRow, iCol) Then Exit Sub

        If sTesto = Nothing Then sTesto = ""
        If sTesto <> Nothing Then
            Try
                OldRow = currRow
                OldCol = currCol

                ' Cell kinds are told apart by comparing type names.
                Dim datType As Type = Rows(iRow).Cells(iCol).GetType
                Dim IsComboCell As Boolean = False

                If datType.ToString = GetType(DataGridViewComboBoxCell).ToString() Then
                    IsComboCell = True
                End If
                If datType.ToString = GetType(ComboBox).ToString() Then
                    IsComboCell = True
                End If

                If datType.ToString = GetType(Boolean).ToString() Or _
                    datType.ToString = GetType(DataGridViewCheckBoxCell).ToString() Then
                    ' The check box rules need the column to be a DataGridViewCheckBoxColumn,
                    ' whose TrueValue and FalseValue define the accepted texts. InsertCheckBox
                    ' sets these to "-1" and "0", so for example "yes" is stored as "0".
                    Dim cboCol As New DataGridViewCheckBoxColumn
                    cboCol = CType(Columns(iCol), DataGridViewCheckBoxColumn)
                    If (cboCol.FalseValue.ToString() <> sTesto And cboCol.TrueValue.ToString() <> sTesto) Or sTesto = "" Then
                        sTesto = cboCol.FalseValue.ToString()
                    End If
                End If
                If IsComboCell Then
                    FindComboBoxItem(iRow, iCol, sTesto)
                Else
                    If sTesto = "" Then sTesto = " "
                    Rows(iRow).Cells(iCol).Value = sTesto
                End If

            Catch ex As Exception
                MsgBox(Rows(iRow).Cells(iCol).ToString & vbCr & vbCr & "ERRORE set_TextMatrix  RowsCount: " & Me.RowCount.ToString & vbCr & " Riga:" & iRow.ToString & " Col:" & iCol.ToString & vbCr & vbCr & ex.Message & vbCr & sTesto, MsgBoxStyle.OkOnly, Me.Name)
            End Try
        End If

    End Sub
    ''' <summary>
    ''' Writes the same text into every cell of the rectangle from the start corner to the end
    ''' corner, both inclusive. Both corners must be valid cells, and a start after the end writes
    ''' nothing because the loops count upward.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Sub TextCell(ByVal iStartRow As Integer, ByVal iStartCol As Integer, ByVal iEndRow As Integer, ByVal iEndCol As Integer, ByVal sTesto As String)
        Dim i, j As Integer

        If bCheckRowCol(iStartRow, iStartCol) = False Then Exit Sub
        If bCheckRowCol(iEndRow, iEndCol) = False Then Exit Sub
        For i = iStartRow To iEndRow
            For j = iStartCol To iEndCol
                Me.set_TextMatrix(i, j, sTesto)
            Next
        Next


    End Sub
    ''' <summary>
    ''' Selects the first item whose text equals sTesto, ignoring case and surrounding spaces; with
    ''' no match the cell keeps its value. Items are read late-bound, so an item without ToUpper
    ''' raises an error that is shown in a message box.
    ''' </summary>
    Private Sub FindComboBoxItem(ByVal iRow As Integer, ByVal iCol As Integer, ByVal sTesto As String)
        Dim i As Integer = -1
        Dim cboCell As DataGridViewComboBoxCell = CType(Rows(iRow).Cells(iCol), DataGridViewComboBoxCell)

        If bCheckRowCol(iRow, iCol) Then
            Try
                For i = 0 To cboCell.Items.Count - 1
                    If cboCell.Items(i).ToUpper().Trim() = sTesto.ToUpper().Trim() Then
                        cboCell.Value = cboCell.Items(i)
                        Exit For
                    End If
                Next
            Catch ex As Exception
                MsgBox("FindComboBoxItem Item: " & i.ToString & "  Riga: " & iRow.ToString & " Col:" & iCol.ToString & " Value:" & sTesto & vbCr & ex.Message)
            End Try
        End If


    End Sub
    ''' <summary>
    ''' Sets the background color of every cell in the inclusive rectangle; invalid corners change
    ''' nothing. A cell style with no font first receives the grid's default font, so the style
    ''' carries a font from then on.
    ''' </summary>
    Sub set_CellBack(ByVal iRow As Integer, ByVal iCol As Integer, ByVal iRow2 As Integer, ByVal iCol2 As Integer, ByVal cColor As Color)
        Dim i As Integer
        Dim j As Integer

        Try

            If Not bCheckRowCol(iRow, iCol) Then Exit Sub
            If Not bCheckRowCol(iRow2, iCol2) Then Exit Sub

            For i = iRow To iRow2
                For j = iCol To iCol2
                    Dim cellStyle As System.Windows.Forms.DataGridViewCellStyle
                    cellStyle = Rows(i).Cells(j).Style
                    If cellStyle.Font Is Nothing Then
                        cellStyle.Font = Me.DefaultCellStyle.Font
                    End If
                    cellStyle.BackColor = cColor
                    Rows(i).Cells(j).Style.ApplyStyle(cellStyle)
                Next
            Next

        Catch ex As Exception
            MsgBox("set_CellBack riga:" & i.ToString & " Col:" & j.ToString & vbCr & ex.Message)
        End Try


    End Sub
    ''' <summary>
    ''' Same as set_CellBack for the text color.
    ''' </summary>
    Sub set_CellFore(ByVal iRow As Integer, ByVal iCol As Integer, ByVal iRow2 As Integer, ByVal iCol2 As Integer, ByVal cColor As Color)
        Dim i As Integer
        Dim j As Integer

        Try

            If Not bCheckRowCol(iRow, iCol) Then Exit Sub
            If Not bCheckRowCol(iRow2, iCol2) Then Exit Sub

            For i = iRow To iRow2
                For j = iCol To iCol2
                    Dim cellStyle As System.Windows.Forms.DataGridViewCellStyle
                    cellStyle = Rows(i).Cells(j).Style
                    If cellStyle.Font Is Nothing Then
                        cellStyle.Font = Me.DefaultCellStyle.Font
                    End If
                    cellStyle.ForeColor = cColor
                    Rows(i).Cells(j).Style.ApplyStyle(cellStyle)
                Next
            Next

        Catch ex As Exception
            MsgBox("set_CellFore riga:" & i.ToString & " Col:" & j.ToString & vbCr & ex.Message)
        End Try


    End Sub
    ''' <summary>
    ''' Changes size and style but keeps the font family: a cell without its own font takes the
    ''' family of the grid's default font, and otherwise keeps its own. Check box cells are skipped
    ''' through IsValidTextCell. Example: a cell showing Arial becomes Arial at iSize points with
    ''' sStyleFont. iErrStep in the error message shows whether a cell style had been read.
    ''' </summary>
    Sub set_CellFont(ByVal iRow As Integer, ByVal iCol As Integer, ByVal iRow2 As Integer, ByVal iCol2 As Integer, ByVal iSize As Integer, Optional ByVal sStyleFont As System.Drawing.FontStyle = FontStyle.Regular)
        Dim i As Integer
        Dim j As Integer
        Dim iErrStep As Integer

        Try

            If Not bCheckRowCol(iRow, iCol) Then Exit Sub
            If Not bCheckRowCol(iRow2, iCol2) Then Exit Sub

            For i = iRow To iRow2
                For j = iCol To iCol2

                    Dim CellType As Type = Rows(i).Cells(j).GetType
                    If IsValidTextCell(CellType) Then

                        Dim cellStyle As System.Windows.Forms.DataGridViewCellStyle
                        cellStyle = Rows(i).Cells(j).Style
                        iErrStep = 2
                        If cellStyle.Font Is Nothing Then
                            cellStyle.Font = New Font(Me.DefaultCellStyle.Font.FontFamily.Name, iSize, sStyleFont)

                            Rows(i).Cells(j).Style.ApplyStyle(cellStyle)
                        Else
                            Rows(i).Cells(j).Style.Font = New Font(cellStyle.Font.FontFamily.Name, iSize, sStyleFont)

                        End If
                    End If
                Next
            Next

        Catch ex As Exception
            MsgBox(iErrStep.ToString & vbCr & "Set_CellFont Rows: " & Me.RowCount.ToString & "  Riga:" & i.ToString & " Col:" & j.ToString & vbCr & ex.Message)
        End Try


    End Sub
    ''' <summary>
    ''' False for Boolean and check box cell types and True for every other type, compared by type
    ''' name.
    ''' </summary>
    Function IsValidTextCell(ByVal tType As Type) As Boolean
        If tType.ToString() = GetType(Boolean).ToString() Or _
                        tType.ToString() = GetType(DataGridViewCheckBoxCell).ToString() Then
            Return False
        Else
            Return True
        End If
    End Function
    ''' <summary>
    ''' Same rectangle fill as TextCell, writing sTesto into every cell through set_TextMatrix.
    ''' </summary>
    Sub set_Cell(ByVal iRow As Integer, ByVal iCol As Integer, ByVal iRow2 As Integer, ByVal iCol2 As Integer, ByVal sTesto As String)
        Dim i, j As Integer

        If bCheckRowCol(iRow, iCol) = False Then Exit Sub
        If bCheckRowCol(iRow2, iCol2) = False Then Exit Sub

        For i = iRow To iRow2
            For j = iCol To iCol2
                set_TextMatrix(i, j, sTesto)
            Next
        Next

    End Sub
    ''' <summary>
    ''' Sets the alignment of every cell in the inclusive rectangle, with the same font defaulting
    ''' as set_CellBack; invalid corners change nothing.
    ''' </summary>
    Sub set_CellAlign(ByVal iRow As Integer, ByVal iCol As Integer, ByVal iRow2 As Integer, ByVal iCol2 As Integer, ByVal iAlign As System.Windows.Forms.DataGridViewContentAlignment)
        Dim i As Integer
        Dim j As Integer

        Try

            If Not bCheckRowCol(iRow, iCol) Then Exit Sub
            If Not bCheckRowCol(iRow2, iCol2) Then Exit Sub

            For i = iRow To iRow2
                For j = iCol To iCol2
                    Dim cellStyle As System.Windows.Forms.DataGridViewCellStyle
                    cellStyle = Rows(i).Cells(j).Style
                    If cellStyle.Font Is Nothing Then
                        cellStyle.Font = Me.DefaultCellStyle.Font
                    End If
                    cellStyle.Alignment = iAlign
                    Rows(i).Cells(j).Style.ApplyStyle(cellStyle)
                Next
            Next

        Catch ex As Exception
            MsgBox("set_CellAlign riga:" & i.ToString & " Col:" & j.ToString & vbCr & ex.Message)
        End Try


    End Sub
    ''' <summary>
    ''' Reads only the start cell, with negative indexes raised to 0; iRow2 and iCol2 do not affect
    ''' the result.
    ''' </summary>
    Function get_Cell(ByVal iRow As Integer, ByVal iCol As Integer, ByVal iRow2 As Integer, ByVal iCol2 As Integer) As String
        If iRow < 0 Then iRow = 0
        If iCol < 0 Then iCol = 0

        Return get_TextMatrix(iRow, iCol)

    End Function


    ''' <summary>
    ''' True when the column is hidden; a negative index checks column 0.
    ''' </summary>
    Function get_ColHidden(ByVal iCol As Integer) As Boolean
        If iCol < 0 Then iCol = 0
        Return Not Columns(iCol).Visible
    End Function
    ''' <summary>
    ''' Returns the text of a cell, or "" for coordinates outside the grid. A cell whose value is
    ''' Nothing first gets "0" (check box) or "" written into it, so reading can change the cell.
    ''' Check box cells report "-1" when the shown state, including pending edits, is checked and
    ''' "0" otherwise, matching the values InsertCheckBox sets.
    ''' </summary>
    Function get_TextMatrix(ByVal iRow As Integer, ByVal iCol As Integer) As String
        If Not bCheckRowCol(iRow, iCol) Then Return ""

        Dim sTesto As New Object

        Try
            Dim CellType As Type = Rows(iRow).Cells(iCol).GetType
            ' With late binding an empty string also equals Nothing here, so cells holding "" pass
            ' this test too.
            If Rows(iRow).Cells(iCol).Value = Nothing Then
                If CellType.ToString = GetType(DataGridViewCheckBoxCell).ToString() Then
                    Rows(iRow).Cells(iCol).Value = "0"
                Else
                    Rows(iRow).Cells(iCol).Value = ""
                End If
            End If

            sTesto = Rows(iRow).Cells(iCol).Value
            If CellType.ToString = GetType(DataGridViewCheckBoxCell).ToString() Then
                If Rows(iRow).Cells(iCol).EditedFormattedValue Then
                    sTesto = "-1"
                Else : sTesto = "0"
                End If


            End If

        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.OkOnly, "get_TextMatrix")
        End Try
        Return CStr(sTesto)
    End Function

    ''' <summary>
    ''' A positive value shows the row header column and 0 or less hides it; the getter returns 0
    ''' whatever the state.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Property [HeaderRows]() As Integer
        Get
            Return 0
        End Get
        Set(ByVal value As Integer)
            If value > 0 Then
                MyBase.RowHeadersVisible = True
            Else
                MyBase.RowHeadersVisible = False
            End If


        End Set
    End Property

    Public Property ColSel() As Integer
        Get
            Return currCol
        End Get
        Set(ByVal value As Integer)

        End Set
    End Property
    ''' <summary>
    ''' Moves the cursor row and makes the first cell of that row current. A value of 0 is ignored,
    ''' leaving both cursor and current cell unchanged. For a row that does not exist, the cursor
    ''' still changes while the error from CurrentCell is swallowed.
    ''' </summary>
    Public Property RowSel() As Integer
        Get
            Return currRow
        End Get
        Set(ByVal value As Integer)
            If value = 0 Then Exit Property
            currRow = value

            Try
                Me.CurrentCell = Me.Rows(value).Cells(0)
            Catch ex As Exception

            End Try
        End Set
    End Property
    ' CellBackColor(Row, Col)
    ' CellBackColor(Row, Col) = BackColor
    <System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Property CellBackColor(ByVal iRowStart As Integer, ByVal iColStart As Integer, Optional ByVal iRowEnd As Integer = -1, Optional ByVal iColEnd As Integer = -1) As Color
        Get
            ' The getter reads only the start cell. The setter passes all four indexes to
            ' set_CellBack, whose range check rejects the -1 defaults, so a color is applied only
            ' when a valid end corner is given.
            Return Rows(iRowStart).Cells(iColStart).Style.BackColor
        End Get
        Set(ByVal value As Color)
            set_CellBack(iRowStart, iColStart, iRowEnd, iColEnd, value)
        End Set
    End Property
    Public Property ClipSeparators As String
        Get
            Return _ClipSeparators
        End Get
        Set(ByVal value As String)
            _ClipSeparators = value

        End Set
    End Property
    <System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Property CellForeColor(ByVal iRowStart As Integer, ByVal iColStart As Integer, Optional ByVal iRowEnd As Integer = -1, Optional ByVal iColEnd As Integer = -1) As Color
        Get
            Return Color.White
        End Get

        Set(ByVal value As Color)
            Dim i As Integer
            Dim j As Integer

            Try
                ' The color is kept in newColor before the checks. As with CellBackColor, the end
                ' corner must be a valid cell or nothing is painted.
                newColor = value
                If Not bCheckRowCol(iRowStart, iColStart) Then Exit Property
                If Not bCheckRowCol(iRowEnd, iColEnd) Then Exit Property
                If iRowStart > -1 And iColEnd > -1 Then

                    For i = iRowStart To iRowEnd
                        For j = iColStart To iColEnd
                            Rows(i).Cells(j).Style.ForeColor = newColor
                        Next
                    Next
                End If

            Catch ex As Exception
                MsgBox("CellForeColor riga:" & i.ToString & " Col:" & j.ToString & vbCr & ex.Message)
            End Try

        End Set
    End Property
    ''' <summary>
    ''' Moves the cursor row. Negative values are ignored, and the move happens only while the
    ''' present cursor row lies inside the grid, so on an empty grid the cursor stays put. The new
    ''' value is not compared with RowCount; readers such as TextValue and CellBackColor check it
    ''' with bCheckRowCol. OldRow keeps the previous row.
    ''' </summary>
    Shadows Property Row() As Integer
        Get
            Return currRow
        End Get
        Set(ByVal iRig As Integer)

            If iRig < 0 Then
                Exit Property
            End If

            If iRig < 0 Then iRig = 0
            If currRow < 0 Then currRow = 0

            If currRow >= 0 And currRow <= MyBase.RowCount - 1 Then
                OldRow = currRow
                currRow = iRig
            End If
        End Set
    End Property
    ''' <summary>
    ''' Same rules as Row for the cursor column, checked against ColumnCount, with OldCol keeping
    ''' the previous column.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Property Col() As Integer
        Get
            Return currCol
        End Get
        Set(ByVal iCol As Integer)
            If iCol < 0 Then
                Exit Property
            End If

            If currCol < 0 Then currCol = 0
            If currCol >= 0 And currCol <= MyBase.ColumnCount - 1 Then
                OldCol = currCol
                currCol = iCol
            End If
        End Set
    End Property

    ''' <summary>
    ''' Removes all rows but keeps the columns, then resets merge and border entries. With no rows
    ''' left, ClearArrayMergedRowCol takes its empty branch and resets only the first entry of each
    ''' array.
    ''' </summary>
    Public Overloads Sub Clear()
        Me.Rows.Clear()
        ClearArrayMergedRowCol()
    End Sub
    ''' <summary>
    ''' Turns off auto-sizing for the column and lowers MinimumWidth when the request is below it,
    ''' never under 2, the least DataGridView accepts. It then sets the width. Example: iSize 1
    ''' gives MinimumWidth 2 and width 2, while iSize 80 with minimum 5 gives width 80.
    ''' </summary>
    Private Sub ColWidth(ByVal iCol As Integer, ByVal iSize As Integer)
        Dim curColumn As DataGridViewColumn = Columns(iCol)
        curColumn.AutoSizeMode = DataGridViewAutoSizeColumnMode.None
        If iSize < curColumn.MinimumWidth Then curColumn.MinimumWidth = Math.Max(iSize, 2)
        curColumn.Width = Math.Max(iSize, curColumn.MinimumWidth)
    End Sub
    ''' <summary>
    ''' Saves the cursor as OldRow/OldCol and makes the given cell current. It does not move the
    ''' Row/Col cursor, and a bad position is shown in a message box.
    ''' </summary>
    Sub SelectCell(ByVal iRow As Integer, ByVal iCol As Integer)
        OldRow = currRow
        OldCol = currCol

        Try

            CurrentCell = Me.Rows(iRow).Cells(iCol)
        Catch ex As Exception
            MsgBox("SelectCell riga:" & iRow.ToString & " Col:" & iCol.ToString & vbCr & ex.Message)
        End Try
    End Sub
    Sub set_ColWidth(ByVal iCol As Integer, ByVal iSize As Integer)
        ColWidth(iCol, iSize)
    End Sub
    <System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    ReadOnly Property GetColWidth(ByVal iCol As Integer) As Integer
        Get
            If iCol < 0 Then iCol = 0
            Return Me.Columns(iCol).Width
        End Get
    End Property

    Public Function isColHidden(ByVal iCol As Integer) As Boolean
        If iCol < 0 Then iCol = 0
        Return Not Me.Columns(iCol).Visible
    End Function

    ''' <summary>
    ''' Only one fixed column exists, the row header column. The getter reports 1 when it is
    ''' visible, and any positive value shows it.
    ''' </summary>
    Shadows Property FixedCols As Integer
        Get
            If RowHeadersVisible Then
                FixedCols = 1
            Else
                FixedCols = 0
            End If

        End Get
        Set(ByVal value As Integer)
            If value > 0 Then
                RowHeadersVisible = True
            Else
                RowHeadersVisible = False
            End If

        End Set
    End Property

    ''' <summary>
    ''' Only one fixed row exists, the column header row. The getter reports 1 when it is visible,
    ''' and any positive value shows it.
    ''' </summary>
    <System.ComponentModel.DefaultValue(1)>
    Public Property [FixedRows]() As Integer
        Get
            If ColumnHeadersVisible Then
                FixedRows = 1
            Else
                FixedRows = 0
            End If

        End Get
        Set(ByVal value As Integer)
            If value > 0 Then
                ColumnHeadersVisible = True
            Else
                ColumnHeadersVisible = False
            End If

        End Set
    End Property

    Public Property ExtendLastCol() As Boolean
        Get

        End Get
        Set(ByVal value As Boolean)

        End Set
    End Property
    Sub set_ColHidden(ByVal iCol As Integer, ByVal isHidden As Boolean)
        ColHidden(iCol, isHidden)
    End Sub
    Private Sub ColHidden(ByVal iCol As Integer, ByVal isHidden As Boolean)
        If iCol < 0 Then iCol = 0
        If isHidden Then
            Columns(iCol).Visible = False
        Else
            Columns(iCol).Visible = True
        End If
    End Sub

    ''' <summary>
    ''' Appends items from a "|"-separated list to a combo box column. Existing items stay, and
    ''' empty pieces become empty items, so "A||B" adds "A", "" and "B". The column must already be
    ''' a DataGridViewComboBoxColumn, for example after set_ColDataType with the ComboBox type.
    ''' </summary>
    Sub set_ColComboList(ByVal iCol As Integer, ByVal sElenco As String)

        Dim combo As DataGridViewComboBoxColumn = CType(Columns(iCol), DataGridViewComboBoxColumn)

        For Each stritem As String In sElenco.Split(New String() {"|"}, System.StringSplitOptions.None)
            combo.Items.Add(stritem)
        Next

    End Sub
    ''' <summary>
    ''' Selects by text, not by position: the number is turned into a string and matched against the
    ''' item texts at the cursor, so 2 selects an item whose text is "2".
    ''' </summary>
    WriteOnly Property ComboIndex As Integer  'Gestione Risposta Combo
        Set(ByVal value As Integer)
            FindComboBoxItem(currRow, currCol, CStr(value))
        End Set
    End Property
    ''' <summary>
    ''' The setter stores any image as the cell value. The getter casts the value back and throws
    ''' when the cell holds something else.
    ''' </summary>
    Property CellPicture(ByVal iRow As Integer, ByVal iCol As Integer) As Image
        Get

            Return CType(Rows(iRow).Cells(iCol).Value, Image)

        End Get
        Set(ByVal Value As Image)
            Try

                Rows(iRow).Cells(iCol).Value = Value
            Catch ex As Exception
                MsgBox("CellPicture " & vbCr & ex.Message & vbCr & vbCr & vbCr & "Row:" & iRow.ToString & "  Col:" & iCol.ToString)
            End Try
        End Set
    End Property
    ''' <summary>
    ''' Tests a format by formatting 1234.56 with it, and any exception means invalid. Custom
    ''' numeric format strings accept many arbitrary texts, so a string can pass without containing
    ''' a numeric placeholder.
    ''' </summary>
    Public Function IsValidNumericFormat(ByVal format As String) As Boolean
        Try
            Call 1234.56.ToString(format)
            Return True
        Catch ex As FormatException
            Return False
        Catch ex As Exception
            Return False
        End Try
    End Function

    ''' <summary>
    ''' Stores a number format for column iCol and grows the array to reach it. A rejected format is
    ''' stored as "", which makes CellValidating skip formatting. Example: "N2" on a Decimal column
    ''' with "." as separator shows 1234.5 as 1,234.50 after validation.
    ''' </summary>
    Sub set_ColNumFormat(ByVal iCol As Integer, Optional ByVal strFormat As String = "")
        Try

            If prvColNumFormat.Length <= iCol Then
                ReDim Preserve prvColNumFormat(iCol)
            End If

            If IsValidNumericFormat(strFormat) Then
                prvColNumFormat(iCol) = strFormat
            Else
                prvColNumFormat(iCol) = ""
            End If

        Catch ex As Exception
            MsgBox("set_ColNumFormat " & vbCr & ex.Message & vbCr & vbCr & vbCr & "Col:" & iCol.ToString)

        End Try
    End Sub

    Sub set_ColDataType(ByVal iCol As Integer, ByVal tType As Type)
        ColDataType(iCol, tType)
    End Sub
    Function get_ColDataType(ByVal iCol As Integer) As Type
        Try

            Return prvColType(iCol)
        Catch ex As Exception
            MsgBox("Errore get_ColDataType" & vbCr & vbCr & "Col:" & iCol.ToString & vbCr & ex.Message)
        End Try
    End Function
    ''' <summary>
    ''' With a type, Image, Boolean and ComboBox first swap the column for an image, check box or
    ''' combo box column; any type is then recorded. Without a type, it returns the stored type, or
    ''' String when none is set. Negative indexes mean column 0, and the array grows to reach iCol.
    ''' Errors are shown in a message box.
    ''' </summary>
    Private Function ColDataType(ByVal iCol As Integer, Optional ByVal tType As Type = Nothing) As Type

        If iCol < 0 Then iCol = 0
        Try

            If Not tType Is Nothing Then
                'SETTA IL Type dalla colonna
                If tType.ToString = GetType(Image).ToString Then InsertImage(iCol)
                If tType.ToString = GetType(Boolean).ToString Then InsertCheckBox(iCol)
                If tType.ToString = GetType(ComboBox).ToString Then InsertComboBox(iCol)

                If prvColType.Length <= iCol Then
                    ReDim Preserve prvColType(iCol)
                End If
                prvColType(iCol) = tType
            Else
                If prvColType.Length <= iCol Then
                    ReDim Preserve prvColType(iCol)
                End If

                If prvColType(iCol) Is Nothing Then
                    Return GetType(String)
                Else
                    Return prvColType(iCol)
                End If
            End If

            Return prvColType(iCol)

        Catch ex As Exception
            MsgBox("Errore ColDataType" & vbCr & vbCr & "Col:" & iCol.ToString & vbCr & ex.Message)
        End Try

    End Function

    ''' <summary>
    ''' Replaces the column at iCol with a new image column that keeps only the header text and
    ''' DataPropertyName; width, visibility and styles of the old column are not carried over.
    ''' </summary>
    Private Sub InsertImage(ByVal iCol As Object)
        Try
            Dim theImgCol As New DataGridViewImageColumn
            theImgCol.HeaderText = Columns.[Item](iCol).HeaderText
            theImgCol.DataPropertyName = Columns.[Item](iCol).DataPropertyName
            Columns.RemoveAt(iCol)
            Columns.Insert(iCol, theImgCol)
        Catch ex As Exception
            MsgBox("InsertImage col:" & iCol.ToString & vbCr & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Same replacement with a combo box column; items are added later through set_ColComboList.
    ''' </summary>
    Private Sub InsertComboBox(ByVal iCol As Object)
        Try
            Dim theCombCol As New DataGridViewComboBoxColumn
            theCombCol.HeaderText = Columns.[Item](iCol).HeaderText
            theCombCol.DataPropertyName = Columns.[Item](iCol).DataPropertyName
            Columns.RemoveAt(iCol)
            Columns.Insert(iCol, theCombCol)
        Catch ex As Exception
            MsgBox("InsertComboBox col:" & iCol.ToString & vbCr & ex.Message)
        End Try

    End Sub

    ''' <summary>
    ''' Same replacement with a check box column, only for an existing index. "0" and "-1" are the
    ''' false and true values that set_TextMatrix and get_TextMatrix rely on.
    ''' </summary>
    Private Sub InsertCheckBox(ByVal iCol As Object)
        Try

            If iCol < ColumnCount And iCol >= 0 Then
                Dim theCheckCol As New DataGridViewCheckBoxColumn
                theCheckCol.HeaderText = Columns.[Item](iCol).HeaderText
                theCheckCol.DataPropertyName = Columns.[Item](iCol).DataPropertyName
                theCheckCol.FalseValue = "0"
                theCheckCol.TrueValue = "-1"

                Columns.RemoveAt(iCol)
                Columns.Insert(iCol, theCheckCol)
            End If
        Catch ex As Exception
            MsgBox("InsertCheckBox col:" & iCol.ToString & vbCr & ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Sets alignment in the column's default style; alignment set on single cells through
    ''' set_CellAlign takes precedence.
    ''' </summary>
    Sub set_ColAlignment(ByVal iCol As Integer, ByVal iAlign As DataGridViewContentAlignment)
        ColAlignment(iCol, iAlign)
    End Sub
    Private Sub ColAlignment(ByVal iCol As Integer, ByVal iAlign As DataGridViewContentAlignment)
        If iCol < 0 Then iCol = 0
        Columns(iCol).DefaultCellStyle.Alignment = iAlign

    End Sub

#Region "Caricamento di un csv in griglia"

    ''' <summary>
    ''' Loads with a comma as the default separator, unlike the semicolon default of LoadGridCSV
    ''' itself.
    ''' </summary>
    Function LoadGrid(ByVal sNomeFileCsv As String, Optional ByVal strSeparatore As String = ",") As String
        Dim sResult As String = LoadGridCSV(sNomeFileCsv, strSeparatore)
        Return sResult
    End Function
    ''' <summary>
    ''' Replaces the grid with the lines of a text file. ResetGrid drops every row and column, and
    ''' the file is read whole. Lines without the separator are skipped, so blank and single-field
    ''' lines do not become rows. Each line is split on the separator and every qualifier character
    ''' is removed. The first accepted line fixes the column count, and each line becomes one row.
    ''' Returns "" on success or the error text; the Row cursor goes to 0 when rows were loaded.
    ''' </summary>
    Function LoadGridContentCSV(ByVal sNomeFileCsv As String, Optional ByVal strSeparatore As String = ";", Optional ByVal strQualificatore As String = """") As String
        'TUTTI I PARAMETRI E IL LOAD VIENE ESEGUITO DIRETTAMENTE IN RUN TIME
        Dim Result As String = ""
        ResetGrid()
        ColumnHeadersVisible = False
        RowHeadersVisible = False

        Try
            Dim strSep As String = Trim(strSeparatore)
            ' A blank separator falls back to ";".
            If strSep = "" Then strSep = ";"

            Dim dt As New System.Data.DataTable()

            Dim strContents As String = System.IO.File.ReadAllText(sNomeFileCsv)

            If strContents = "" Then Exit Try
            'csv to datatable
            Dim FirstRow As Boolean = True

            ' Lines are split on Environment.NewLine, which is CR LF on Windows, so a file with
            ' bare LF line ends arrives as one line.
            For Each strRowContents As String In strContents.Split(New String() {Environment.NewLine}, StringSplitOptions.None)

                If InStr(strRowContents, strSep) > 0 Then
                    ''GESTIONE NUOVA  
                    Dim RowContents As String() = {strSep}
                    If strRowContents <> "" Then
                        Dim rowData As String() = strRowContents.Split(RowContents, StringSplitOptions.None)


                        If strQualificatore <> "" And strRowContents <> "" Then
                            For idx As Integer = 0 To rowData.Count - 1
                                ' Qualifiers are removed after splitting, so a separator inside a
                                ' quoted field still splits it: "a;b";c gives the fields a, b and
                                ' c.
                                rowData(idx) = Replace(rowData(idx), strQualificatore, "")
                            Next
                        End If


                        If FirstRow Then
                            FirstRow = False
                            For Each valCol As String In rowData
                                dt.Columns.Add(New DataColumn())
                            Next
                            ' Goes through the shadowed ColumnCount setter, so the side arrays
                            ' grow to the new column count.
                            ColumnCount = rowData.Count
                        End If



                        Me.Rows.Add(rowData)
                        ''GESTIONE NUOVA
                    End If
                End If
            Next

        Catch ex As Exception
            Result = ex.Message & vbNewLine & "(LoadGridContentCSV)"

        End Try
        If RowCount > 0 Then
            ClearMergeCells()
            Row = 0
        End If
        Return Result
    End Function

    ''' <summary>
    ''' Same steps as LoadGridContentCSV; only the label in the returned error text differs.
    ''' </summary>
    Function LoadGridCSV(ByVal sNomeFileCsv As String, Optional ByVal strSeparatore As String = ";", Optional ByVal strQualificatore As String = """") As String
        'TUTTI I PARAMETRI E IL LOAD VIENE ESEGUITO DIRETTAMENTE IN RUN TIME
        Dim Result As String = ""
        ResetGrid()
        ColumnHeadersVisible = False
        RowHeadersVisible = False

        Try
            Dim strSep As String = Trim(strSeparatore)
            If strSep = "" Then strSep = ";"

            Dim dt As New System.Data.DataTable()

            Dim strContents As String = System.IO.File.ReadAllText(sNomeFileCsv)

            If strContents = "" Then Exit Try
            'csv to datatable
            Dim FirstRow As Boolean = True

            For Each strRowContents As String In strContents.Split(New String() {Environment.NewLine}, StringSplitOptions.None)

                If InStr(strRowContents, strSep) > 0 Then
                    ''GESTIONE NUOVA  
                    Dim RowContents As String() = {strSep}
                    If strRowContents <> "" Then
                        Dim rowData As String() = strRowContents.Split(RowContents, StringSplitOptions.None)
                        If strQualificatore <> "" And strRowContents <> "" Then
                            For idx As Integer = 0 To rowData.Count - 1
                                rowData(idx) = Replace(rowData(idx), strQualificatore, "")
                            Next
                        End If


                        If FirstRow Then
                            FirstRow = False
                            For Each valCol As String In rowData
                                dt.Columns.Add(New DataColumn())
                            Next
                            ColumnCount = rowData.Count
                        End If

                        Me.Rows.Add(rowData)

                    End If
                    ''GESTIONE NUOVA
                End If
            Next
        Catch ex As Exception
            Result = ex.Message & vbNewLine & "(LOADGRIDCSV)"

        End Try
        If RowCount > 0 Then
            ClearMergeCells()
            Row = 0
        End If
        Return Result
    End Function

#End Region
    'Allineamento di una o più linee (riga/colonna)
    Sub AlignCell(ByVal iStartRow As Integer, ByVal iStartCol As Integer, ByVal iEndRow As Integer, ByVal iEndCol As Integer, ByVal iAlign As System.Windows.Forms.DataGridViewContentAlignment)
        set_CellAlign(iStartRow, iStartCol, iEndRow, iEndCol, iAlign)
    End Sub
    ''' <summary>
    ''' Returns the first column of the merged span holding the cell, or -1 when it is not merged.
    ''' Indexes outside the array also give -1, because the swallowed error leaves the preset
    ''' result.
    ''' </summary>
    Public Function isCellMerged(ByVal iRow As Integer, ByVal iCol As Integer) As Integer
        isCellMerged = -1
        Try
            Return prvArrMergeTheRowCells(iRow, iCol)

        Catch ex As Exception
        End Try
    End Function
    ''' <summary>
    ''' Searches column iCol from rowStart down and returns the first row whose text contains the
    ''' search text, or -1. Without bCaseSensitive both sides are upper-cased. Empty cells never
    ''' match, while an empty search text matches the first non-empty cell. Negative rowStart and
    ''' iCol become 0. As a side effect the grid is switched to full-row selection.
    ''' </summary>
    Function FindRow(ByVal StrSearchString As String, Optional ByVal rowStart As Integer = -1, Optional ByVal iCol As Integer = -1, Optional ByVal bCaseSensitive As Boolean = False, Optional ByVal bFullMatch As Boolean = False) As Integer
        Dim StrRowValue As String
        Dim RowValueLen As Integer
        Dim FindStringLen As Integer
        Dim i As Integer
        FindRow = -1 '-1 = not found
        Try

            Me.SelectionMode = DataGridViewSelectionMode.FullRowSelect

            If rowStart < 0 Then rowStart = 0
            If iCol < 0 Then iCol = 0
            If Not bCaseSensitive Then StrSearchString = StrSearchString.ToUpper()
            If rowStart > Me.Rows.Count - 1 Then Exit Try
            If iCol > Me.ColumnCount - 1 Then Exit Try

            For i = rowStart To Me.Rows.Count - 1
                StrRowValue = get_TextMatrix(i, iCol)

                If StrRowValue.Trim() <> "" Then
                    If StrSearchString.Trim() = "" Then
                        FindRow = i
                        Exit For
                    End If

                    If Not bCaseSensitive Then
                        StrRowValue = StrRowValue.ToUpper()
                    End If
                    If bFullMatch Then
                        FindStringLen = StrSearchString.Length()
                    Else
                        RowValueLen = StrRowValue.Length
                    End If

                    If StrRowValue.Contains(StrSearchString) Then
                        If bFullMatch Then
                            ' Containment plus equal length means the texts are identical, so a
                            ' full match for "AB" finds "AB" but not "ABC".
                            If (StrSearchString.Length() = StrRowValue.Length) Then
                                FindRow = i
                                Exit For
                            End If
                        Else

                            FindRow = i
                            Exit For
                        End If
                    End If
                End If
            Next
        Catch ex As Exception

            MsgBox("FindRow:" & vbCr & ex.Message, MsgBoxStyle.Critical)

        End Try
    End Function
#End Region

#Region "RowBorder/ColumnBorder/MergeCells"
    ''' <summary>
    ''' Negative values are ignored, so the last valid position is kept.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property OldRow() As Integer
        Get
            Return Me._OldRow
        End Get
        Set(ByVal value As Integer)
            If value >= 0 Then Me._OldRow = value
        End Set
    End Property
    <System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Public Property OldCol() As Integer
        Get
            Return Me._OldCol
        End Get
        Set(ByVal value As Integer)
            If value >= 0 Then Me._OldCol = value
        End Set
    End Property
    ''' <summary>
    ''' Marks columns iColStart to iColEnd of row iRow as one span by writing iColStart into each
    ''' entry. Columns past ColumnCount are skipped, and rows past RowCount are ignored.
    ''' CellPainting then draws the span as one box with the start cell's text. Example:
    ''' SetMergeCells(2, 1, 3) sets entries (2, 1), (2, 2) and (2, 3) to 1. A later call over the
    ''' same cells overwrites them.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Sub SetMergeCells(ByVal iRow As Integer, ByVal iColStart As Integer, ByVal iColEnd As Integer)
        If iRow < Me.RowCount Then
            For i As Integer = iColStart To iColEnd
                If i < Me.ColumnCount Then prvArrMergeTheRowCells(iRow, i) = iColStart
            Next
        End If
    End Sub
    ''' <summary>
    ''' Grows the arrays and marks cells unmerged: every row when iRow is negative, only row iRow
    ''' otherwise. On an empty grid only entry (0, 0) is reset.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Sub ClearMergeCells(Optional ByVal iRow As Integer = -1)

        If Me.RowCount > 0 Then

            Me.ResizeArray()
            Dim iEnd As Integer
            If iRow < 0 Then

                iEnd = RowCount - 1
                iRow = 0

            Else
                iEnd = iRow

            End If



            For i As Integer = iRow To iEnd
                For c As Integer = 0 To ColumnCount - 1
                    prvArrMergeTheRowCells(i, c) = -1

                Next
            Next
        Else
            Me.ResizeArray()
            prvArrMergeTheRowCells(0, 0) = -1
        End If

    End Sub
    ''' <summary>
    ''' After a row removal, each row from iRow down takes the merge entries of the row below it;
    ''' errors are shown in a message box.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Sub MoveMergeCells(ByVal iRow As Integer)
        Try

            If Me.RowCount > 0 Then

                For i As Integer = iRow To (RowCount - 1)
                    For c As Integer = 0 To ColumnCount - 1

                        prvArrMergeTheRowCells(i, c) = prvArrMergeTheRowCells(i + 1, c)
                    Next

                Next

            End If
        Catch ex As Exception
            MsgBox("MoveMergeCells riga:" & iRow.ToString & vbCr & ex.Message)
        End Try

    End Sub
    ''' <summary>
    ''' Shifts row border widths up by one from iRow, each row taking the value of the row below it,
    ''' as RemoveItem needs after a removal. Rows at or past the array's last index keep their
    ''' values.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Sub MoveDownRowsBorder(Optional ByVal iRow As Integer = -1)
        Try

            If Me.RowCount > 0 Then

                If iRow < 0 Then iRow = 0
                'Start iRow -> loop fino UltimaRiga Relativa(RowCount - 1)
                For i As Integer = iRow To (RowCount - 1)
                    If i < UBound(prvRowBorder) Then
                        prvRowBorder(i) = prvRowBorder(i + 1)
                    End If

                Next

            End If
        Catch ex As Exception
            MsgBox("MoveDownRowsBorder riga:" & iRow.ToString & vbCr & ex.Message)

        End Try

    End Sub
    ''' <summary>
    ''' Resets border widths to -1 from iRow, or 0 when negative, through the last row, not only row
    ''' iRow. Example: ClearRowsBorder(3) on 10 rows clears rows 3 to 9.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Sub ClearRowsBorder(Optional ByVal iRow As Integer = -1)
        Dim iEnd As Integer
        If Me.RowCount > 0 Then

            If iRow < 0 Then
                iRow = 0
            End If

            iEnd = Me.RowCount - 1

            For i As Integer = iRow To iEnd

                If i <= UBound(prvRowBorder) Then prvRowBorder(i) = -1

            Next

        End If

    End Sub
    ''' <summary>
    ''' Same as ClearRowsBorder for columns: from iCol, or 0 when negative, through the last column.
    ''' </summary>
    <System.ComponentModel.DesignerSerializationVisibility(ComponentModel.DesignerSerializationVisibility.Hidden)>
    Sub ClearColumnsBorder(Optional ByVal iCol As Integer = -1)
        Dim iEnd As Integer

        If Me.ColumnCount > 0 Then
            If iCol < 0 Then
                iCol = 0
            End If

            iEnd = Me.ColumnCount - 1

            For i As Integer = iCol To iEnd

                If i <= UBound(prvColumnBorder) Then prvColumnBorder(i) = -1

            Next

        End If

    End Sub

#End Region
#Region "GRID SAVE"

    ''' <summary>
    ''' Writes the visible rows to a file, without a header line. Hidden columns are left out unless
    ''' bAncheInvisibili is True. Each field is wrapped in the qualifier with embedded qualifiers
    ''' doubled, and each field, the last included, is followed by the separator: cells a and x"y
    ''' give "a";"x""y";. Values that cannot be converted to String are written empty. No file is
    ''' written when there are no rows. Returns "" or the error text.
    ''' </summary>
    Public Function SaveGridContentCSV(ByVal sNomeFileCsv As String, Optional ByVal sSeparatore As String = ";", Optional ByVal sQualificatore As String = """", Optional ByVal bAncheInvisibili As Boolean = False) As String
        Dim strResult As String = ""

        'DA PARAMETRO
        Dim strSeparatore As String
        Dim strQualificatore As String
        Try

            Dim strNomeFilecsv As String = sNomeFileCsv
            strSeparatore = sSeparatore
            strQualificatore = sQualificatore

            Dim sb As New StringBuilder()
            Dim nCol As Integer = 0
            Dim nRow As Integer = 0
            Dim strOutput As String
            Dim strRow As String = ""
            If Me.Rows.Count > 0 Then
                For nRow = 0 To Me.Rows.Count - 1
                    If Me.Rows(nRow).Visible Then
                        strRow = ""
                        For nCol = 0 To Me.Columns.Count - 1
                            Try

                                ' The Or lets bAncheInvisibili override the hidden-column test.
                                If Not Me.get_ColHidden(nCol) Or bAncheInvisibili Then
                                    strOutput = ""
                                    Dim m_value As String = ""
                                    If Not TypeOf (Rows(nRow).Cells(nCol).Value) Is DBNull Then
                                        Try
                                            m_value = CType(Rows(nRow).Cells(nCol).Value, String)
                                        Catch ex As Exception
                                            m_value = ""
                                        End Try
                                    End If

                                    Dim sanita_Value As String = Replace(m_value, strQualificatore, strQualificatore & strQualificatore)
                                    strRow &= strQualificatore & sanita_Value & strQualificatore & strSeparatore
                                End If

                            Catch ex As Exception
                                MsgBox(ex.Message)
                            End Try
                        Next
                        sb.AppendLine(strRow)
                    End If
                Next
                System.IO.File.WriteAllText(strNomeFilecsv, sb.ToString())
            End If
        Catch ex As Exception
            strResult = ex.Message & vbNewLine & "(SaveGridContentCSV)"
        End Try
        Return strResult
    End Function

    'GESTIONE NUOVA
    Function SaveGridALLCSV(ByVal sNomeFileCsv As String, Optional ByVal sSeparatore As String = ";", Optional ByVal sQualificatore As String = """") As String
        Return SaveGridCSV(sNomeFileCsv, sSeparatore, sQualificatore, True)
    End Function

    ''' <summary>
    ''' Same field format as SaveGridContentCSV. A header line of column header texts comes first
    ''' when column headers are visible. bTutto includes hidden columns in the header and the rows,
    ''' while hidden rows are always left out. No file is written when there are no rows.
    ''' </summary>
    Function SaveGridCSV(ByVal sNomeFileCsv As String, Optional ByVal sSeparatore As String = ";", Optional ByVal sQualificatore As String = """", Optional ByVal bTutto As Boolean = False) As String
        'DA PARAMETRO
        'GRID IN RUNTIME GIA ESEGUITA NEL PROCESSO INVOCANTE


        'VOCI PREDEFINITI
        Dim strResult As String = ""
        Dim strSeparatore As String = sSeparatore
        Dim strQualificatore As String = sQualificatore
        Dim strNomeFilecsv As String = sNomeFileCsv

        Try

            Dim sb As New StringBuilder()
            Dim nCol As Integer = 0
            Dim nRow As Integer = 0
            Dim strOutput As String
            Dim strRow As String = ""
            If Me.Rows.Count > 0 Then

                If Me.ColumnHeadersVisible Then
                    strRow = ""

                    For nCol = 0 To Me.Columns.Count - 1
                        Try
                            If (Me.Columns(nCol).Visible Or bTutto) Then
                                strOutput = ""
                                Dim m_header As String = ""
                                Try
                                    m_header = Me.Columns(nCol).HeaderText
                                Catch ex As Exception
                                    m_header = ""
                                End Try

                                Dim sanita_header As String = Replace(m_header, strQualificatore, strQualificatore & strQualificatore)

                                strRow &= strQualificatore & sanita_header & strQualificatore & strSeparatore

                            End If

                        Catch ex As Exception
                            MsgBox(ex.Message)
                        End Try
                    Next
                    sb.AppendLine(strRow)
                End If

                For nRow = 0 To Me.Rows.Count - 1

                    If Me.Rows(nRow).Visible Then
                        strRow = ""
                        For nCol = 0 To Me.Columns.Count - 1
                            Try

                                If Not Me.get_ColHidden(nCol) Or bTutto Then

                                    strOutput = ""

                                    Dim m_value As String = ""
                                    If Not TypeOf (Rows(nRow).Cells(nCol).Value) Is DBNull Then
                                        Try
                                            m_value = CType(Rows(nRow).Cells(nCol).Value, String)
                                        Catch ex As Exception
                                            m_value = ""
                                        End Try
                                    End If

                                    Dim sanita_Value As String = Replace(m_value, strQualificatore, strQualificatore & strQualificatore)

                                    strRow &= strQualificatore & sanita_Value & strQualificatore & strSeparatore

                                End If

                            Catch ex As Exception
                                MsgBox(ex.Message)
                            End Try
                        Next
                        sb.AppendLine(strRow)
                    End If
                Next

                System.IO.File.WriteAllText(strNomeFilecsv, sb.ToString())
            End If
        Catch ex As Exception
            strResult = ex.Message & vbNewLine & "(SAVEGRID)"
        End Try

        Return strResult
    End Function

    ''' <summary>
    ''' Plain export: fields are joined with the separator without qualifiers or escaping, and every
    ''' row and column is written, hidden ones included. The header line goes before the first row
    ''' when headers are visible. Values come from get_TextMatrix, so check boxes appear as -1 or 0
    ''' and Nothing cells get "" written into the grid as they are read. With no rows an empty file
    ''' is still written.
    ''' </summary>
    Function SaveGrid(ByVal sNomeFileCsv As String, ByVal sSeparatore As String, Optional ByVal iVal3 As Boolean = True) As String


        Dim result As String = ""
        Try
            Dim strNomeFilecsv As String = sNomeFileCsv
            Dim strSeparatore As String = sSeparatore

            Dim sb As New StringBuilder()
            If Me.Rows.Count > 0 Then


                For nRow = 0 To Me.Rows.Count - 1


                    Dim strArray As String() = New String(Me.Columns.Count - 1) {}

                    If nRow.Equals(0) And Me.ColumnHeadersVisible Then
                        'Header
                        For nCol = 0 To Me.Columns.Count - 1

                            strArray(nCol) = Me.Columns(nCol).HeaderText

                        Next
                        sb.AppendLine(String.Join(strSeparatore, strArray))

                    End If

                    'Row
                    For nCol = 0 To Me.Columns.Count - 1
                        strArray(nCol) = Me.get_TextMatrix(nRow, nCol)
                    Next


                    sb.AppendLine(String.Join(strSeparatore, strArray))
                Next

            End If
            System.IO.File.WriteAllText(strNomeFilecsv, sb.ToString())
        Catch ex As Exception
            result = ex.Message & vbNewLine & "(SAVEGRID)"
        End Try
        Return result
    End Function


    Sub ShowCell(ByVal iRow As Integer, ByVal iValore As Integer)
    End Sub
    Sub PrintGrid(ByVal sVal1 As String, ByVal bVal2 As Boolean, ByVal iVal3 As Integer, ByVal iVal4 As Integer, ByVal iVal5 As Integer)
    End Sub
#End Region

#Region "ARRAY MERGE Array altezza array"
    ''' <summary>
    ''' Reallocates all side arrays to the current size through ResizeArray with bInit, then marks
    ''' every cell unmerged and every row and column without a border. With no rows or no columns,
    ''' only the first entry of each array is reset.
    ''' </summary>
    Private Sub ClearArrayMergedRowCol()
        If Me.RowCount > 0 And Me.ColumnCount > 0 Then
            Me.ResizeArray(True)
            For r As Integer = 0 To Me.RowCount - 1
                For c As Integer = 0 To Me.ColumnCount - 1
                    prvArrMergeTheRowCells(r, c) = -1

                Next
            Next
            For r As Integer = 0 To Me.RowCount - 1

                prvRowBorder(r) = -1

            Next
            For c As Integer = 0 To Me.ColumnCount - 1
                prvColumnBorder(c) = -1
            Next
        Else
            prvArrMergeTheRowCells(0, 0) = -1
            prvRowBorder(0) = -1
            prvColumnBorder(0) = -1
        End If

    End Sub
    ''' <summary>
    ''' Grows the merge array and the row-border, column-border and column-type arrays when the grid
    ''' has more rows or columns than the merge array holds. With bInit it reallocates them to the
    ''' current size regardless. Example: a merge array with bounds (1, 1) and a grid of 5 rows and
    ''' 3 columns triggers a resize, and prvRowBorder then gets upper bound 5.
    ''' </summary>
    Private Sub ResizeArray(Optional ByVal bInit As Boolean = False)
        Dim iOldRows As Integer = 0
        Dim iOldCols As Integer = 0
        If Not bInit Then
            iOldRows = UBound(prvArrMergeTheRowCells, 1)
            iOldCols = UBound(prvArrMergeTheRowCells, 2)
        End If
        If iOldRows < (Me.RowCount - 1) Or _
           iOldCols < (Me.ColumnCount - 1) Or _
           bInit Then

            Dim nRows As Integer = Me.RowCount
            Dim nCols As Integer = Me.ColumnCount
            Try

                ResizeBidimArray(prvArrMergeTheRowCells, nRows, nCols)

                ' Border arrays get upper bounds equal to the counts, one slot more than needed,
                ' and MoveDownRowsBorder reads that extra slot; prvColType is kept at the column
                ' count so the validators can index any column.
                ReDim Preserve prvRowBorder(nRows)
                ReDim Preserve prvColumnBorder(nCols)
                ReDim Preserve prvColType(nCols)
            Catch ex As Exception
                MsgBox("MoveMergeCells Righe,Colonne:" & nRows.ToString & "," & nCols.ToString & vbCr & ex.Message)
            End Try

        End If
    End Sub
#End Region 'ARRAY MERGE

#Region "Aggiunta publica per funzioni riconoscibili primitiva grid fortran"
    ''' <summary>
    ''' Handles vertical scrolling once per gesture. On the first event it suspends layout and sets
    ''' the first displayed row two rows from the current top in the scroll direction. EndScroll
    ''' clears the flag, resumes layout and invalidates the grid. Example: with row 10 on top, an
    ''' increment shows row 12 first, clamped to the last row, and a decrement shows row 8, clamped
    ''' to 0.
    ''' </summary>
    Private Sub UC_DataGridView_Scroll(ByVal sender As Object, ByVal e As System.Windows.Forms.ScrollEventArgs) Handles MyBase.Scroll

        If MyBase.Visible Then
            If e.Type = ScrollEventType.EndScroll Then
                prvIsScrolling = False
                ' Clears _StopPaint once a scroll ends, so the custom painting in
                ' CellPainting runs again.
                Me._StopPaint = False
                Me.ResumeLayout()
                Me.Invalidate()

            Else

                If Not prvIsScrolling Then
                    prvIsScrolling = True
                    Me._StopPaint = False

                    Me.SuspendLayout()
                    If e.ScrollOrientation = ScrollOrientation.VerticalScroll Then

                        Dim nRow As Integer = Me.FirstDisplayedScrollingRowIndex
                        'Muove una pagina in testa
                        If e.Type = ScrollEventType.LargeIncrement OrElse e.Type = ScrollEventType.SmallIncrement Then
                            nRow = Math.Min(nRow + 2, RowCount - 1)
                            'Pagina in fondo
                        ElseIf e.Type = ScrollEventType.LargeDecrement OrElse e.Type = ScrollEventType.SmallDecrement Then
                            nRow = Math.Max(nRow - 2, 0)
                        End If

                        ' When the chosen row is hidden, the next visible row below is used; if
                        ' there is none, the first displayed row stays as it is.
                        If Not Rows(nRow).Visible Then
                            Do
                                nRow += 1
                                If nRow > RowCount - 1 Then
                                    nRow = -1
                                    Exit Do
                                End If
                            Loop While Not Rows(nRow).Visible
                        End If

                        If nRow >= 0 Then
                            FirstDisplayedScrollingRowIndex = nRow
                        End If
                    End If

                End If
            End If
        End If
    End Sub

    Private Sub UC_DataGridView_RowPrePaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPrePaintEventArgs) Handles MyBase.RowPrePaint

        If Not prvIsScrolling Then

        End If

    End Sub

    Private Sub UC_DataGridView_RowPostPaint(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewRowPostPaintEventArgs) Handles MyBase.RowPostPaint

        If Not prvIsScrolling Then

        End If

    End Sub

    ''' <summary>
    ''' Writes the chosen item's text into the current cell as soon as a combo selection is
    ''' committed. set_TextMatrix matches the text back to a combo item. Errors, such as having no
    ''' selected item, are ignored.
    ''' </summary>
    Private Sub ComboBox_SelectionChangeCommitted(ByVal sender As Object, ByVal e As System.EventArgs)
        If MyBase.Visible Then
            Dim editCombo As ComboBox = CType(sender, ComboBox)

            Dim cellRow As Integer
            Dim cellCol As Integer
            Try

                cellRow = Me.CurrentCell.RowIndex
                cellCol = Me.CurrentCell.ColumnIndex

                Me.set_TextMatrix(cellRow, cellCol, editCombo.SelectedItem.ToString)

            Catch ex As Exception

            End Try
        End If
    End Sub

#End Region

#Region "Gestione Funzionalita grid fortran"

    ''' <summary>
    ''' Makes this grid a copy of dgwSource: layout and behavior properties, grid, header and cell
    ''' styles, column widths, visibility and headers, the merge, type and number-format arrays, and
    ''' every row with values, value types, styles and visibility. prvIsWorking is raised for the
    ''' whole copy, so the dirty-state handler leaves edits alone. The source's private arrays are
    ''' read directly, which Visual Basic allows between instances of one class. Errors are shown
    ''' with the row and column reached.
    ''' </summary>
    Sub Clone(ByVal dgwSource As UC_DataGridView)
        prvIsWorking = True
        Dim tmpRow As Long
        Dim tmpCol As Long

        Try

            With dgwSource
                Me.Clear()
                Me.ClearSelection()
                'MERGE/BORDERS
                ClearArrayMergedRowCol()
                ClearColumnsBorder()
                ClearMergeCells()
                Me.ClearRowsBorder()

                'Column
                Me.SetGridStyle = .SetGridStyle


                Me.RowCount = 0
                ' Columns are rebuilt by count through the shadowed setter, which also grows the
                ' side arrays.
                Me.ColumnCount = .ColumnCount


                'aggiunta tutte le righe vuote
                Rows.Clear()
                'senza righe
                For iColIdx As Integer = 0 To .ColumnCount - 1
                    Dim iCellType As Type = .Columns(iColIdx).GetType
                    set_ColDataType(iColIdx, iCellType)

                    Me.ColWidth(iColIdx, .GetColWidth(iColIdx))

                Next

                Me.DecimalSeparator = .DecimalSeparator

                Me.CausesValidation = .CausesValidation
                Me.AutoGenerateColumns = .AutoGenerateColumns
                Me.StandardTab = .StandardTab
                Me.AllowUserToResizeRows = .AllowUserToResizeRows
                Me.AllowUserToResizeColumns = .AllowUserToResizeColumns
                Me.AllowUserToOrderColumns = .AllowUserToOrderColumns
                Me.AllowUserToAddRows = .AllowUserToAddRows

                Me.AllowUserToDeleteRows = .AllowUserToDeleteRows
                Me.Height = .Height
                Me.Width = .Width

                Me.VirtualMode = .VirtualMode
                Me.Left = .Left
                Me.Margin = .Margin
                Me.Font = .Font
                Me.ColumnHeadersVisible = .ColumnHeadersVisible

                Dim _SelectionMode = .SelectionMode
                Dim _AutoSizeColumnsMode = .AutoSizeColumnsMode
                Dim _RowHeadersVisible = .RowHeadersVisible

                Dim _BorderStyle = .BorderStyle
                Dim _CellBorderStyle = .CellBorderStyle

                Dim _ColumnHeadersBorderStyle = .ColumnHeadersBorderStyle
                Dim _ColumnHeadersHeightSizeMode = .ColumnHeadersHeightSizeMode

                Dim _EditMode = .EditMode

                Dim _AllowDrop = .AllowDrop
                Dim _ClipboardCopyMode = .ClipboardCopyMode
                Dim _ReadOnly = .ReadOnly
                Dim _RowHeadersWidthSizeMode = .RowHeadersWidthSizeMode
                Dim _ShowCellToolTips = .ShowCellToolTips

                Me.SelectionMode = _SelectionMode
                Me.AutoSizeColumnsMode = _AutoSizeColumnsMode

                Me.RowHeadersVisible = _RowHeadersVisible
                Me.BorderStyle = _BorderStyle
                Me.CellBorderStyle = _CellBorderStyle
                Me.ColumnHeadersBorderStyle = _ColumnHeadersBorderStyle
                Me.ColumnHeadersHeightSizeMode = _ColumnHeadersHeightSizeMode
                Me.EditMode = _EditMode
                Me.AllowDrop = _AllowDrop
                Me.ClipboardCopyMode = _ClipboardCopyMode
                Me.ReadOnly = _ReadOnly
                Me.RowHeadersWidthSizeMode = _RowHeadersWidthSizeMode
                Me.ShowCellToolTips = _ShowCellToolTips

                Me.DefaultCellStyle.SelectionBackColor = .DefaultCellStyle.SelectionBackColor
                Me.DefaultCellStyle.SelectionForeColor = .DefaultCellStyle.SelectionForeColor

                Me.ColumnHeadersDefaultCellStyle.BackColor = .ColumnHeadersDefaultCellStyle.BackColor

                Me.AlternatingRowsDefaultCellStyle.BackColor = .AlternatingRowsDefaultCellStyle.BackColor

                Me.ColumnHeadersHeight = .ColumnHeadersHeight
                Me.ColumnHeadersBorderStyle = .ColumnHeadersBorderStyle
                Me.ColumnHeadersHeightSizeMode = .ColumnHeadersHeightSizeMode
                Me.RowHeadersBorderStyle = .RowHeadersBorderStyle


                ' Style objects are cloned, so the two grids never share a style object and a
                ' later change to one does not show in the other.
                Dim tmpColumnHead As DataGridViewCellStyle = .ColumnHeadersDefaultCellStyle.Clone()
                If tmpColumnHead IsNot Nothing Then Me.ColumnHeadersDefaultCellStyle = tmpColumnHead
                Dim tmpRowHeadersDefaultCellStyle As DataGridViewCellStyle = .RowHeadersDefaultCellStyle.Clone()
                If tmpRowHeadersDefaultCellStyle IsNot Nothing Then Me.RowHeadersDefaultCellStyle = tmpRowHeadersDefaultCellStyle
                Me.RowHeadersWidth = .RowHeadersWidth
                Me.RowHeadersWidthSizeMode = .RowHeadersWidthSizeMode
                Me.ClipSeparators = .ClipSeparators

                Dim tmpDefaultCellStyle As DataGridViewCellStyle = .DefaultCellStyle.Clone()
                If tmpDefaultCellStyle IsNot Nothing Then Me.DefaultCellStyle = tmpDefaultCellStyle
                Me.ForeColor = .ForeColor

                Me.BackgroundColor = .BackgroundColor

                Dim tmprowsdefaultCellStyle As DataGridViewCellStyle = .RowsDefaultCellStyle.Clone()
                If tmprowsdefaultCellStyle IsNot Nothing Then Me.RowsDefaultCellStyle = tmprowsdefaultCellStyle
                Me.EnableHeadersVisualStyles = .EnableHeadersVisualStyles


                'Nuove proprieta
                Try
                    Me.RowHeadersBorderStyle = .RowHeadersBorderStyle
                    Me.ColumnHeadersBorderStyle = .ColumnHeadersBorderStyle
                    Me.DefaultCellStyle.Padding = .DefaultCellStyle.Padding

                    Me.GrigliaColor = .GrigliaColor

                Catch ex As Exception

                End Try

                For dgvcol As Integer = 0 To ColumnCount - 1
                    tmpCol = dgvcol

                    Columns(dgvcol).HeaderCell = CType(.Columns(dgvcol).HeaderCell.Clone(), DataGridViewColumnHeaderCell)
                    If .Columns(dgvcol).HeaderCell.Style IsNot Nothing Then
                        Dim tmpCellStyle As DataGridViewCellStyle = .Columns(dgvcol).HeaderCell.Style.Clone()

                        Columns(dgvcol).HeaderCell.Style = tmpCellStyle
                    End If

                    If .Columns(dgvcol).DefaultCellStyle IsNot Nothing Then
                        Dim tmpDefaultCellStylePadding As DataGridViewCellStyle = .Columns(dgvcol).DefaultCellStyle.Clone()

                        Columns(dgvcol).DefaultCellStyle = tmpDefaultCellStylePadding
                        Dim tmpCellStyle As DataGridViewContentAlignment = .Columns(dgvcol).DefaultCellStyle.Alignment
                        Columns(dgvcol).DefaultCellStyle.Alignment = tmpCellStyle
                    End If
                    Columns(dgvcol).HeaderCell.Value = .Columns(dgvcol).HeaderCell.Value
                    Columns(dgvcol).Visible = .Columns(dgvcol).Visible
                Next

                'MERGED CELL
                Try
                    ' The merge array takes the source's bounds and receives its entries for the
                    ' source's rows and columns.
                    prvArrMergeTheRowCells = New Integer(.prvArrMergeTheRowCells.GetUpperBound(0), .prvArrMergeTheRowCells.GetUpperBound(1)) {}

                    For r As Long = 0 To .RowCount - 1

                        If r < .RowCount Then

                            For c As Integer = 0 To .ColumnCount - 1

                                prvArrMergeTheRowCells(r, c) = .prvArrMergeTheRowCells(r, c)

                            Next
                        End If

                    Next
                Catch ex As Exception


                End Try


                'TYPE
                Try
                    prvColType = New Type(.prvColType.GetUpperBound(0)) {}

                    For c As Long = 0 To .ColumnCount - 1
                        If c < .ColumnCount Then

                            prvColType(c) = .prvColType(c)

                        End If

                    Next

                    'COL NUM FORMAT
                    prvColNumFormat = New String(.prvColNumFormat.GetUpperBound(0)) {}

                    For c As Long = 0 To .ColumnCount - 1
                        If c < .ColumnCount Then

                            prvColNumFormat(c) = .prvColNumFormat(c)

                        End If

                    Next


                Catch ex As Exception


                End Try

                Try

                    For r As Long = 0 To .RowCount - 1

                        tmpRow = r
                        ' Each row is cloned from the source; cell value types, values and styles
                        ' are then set explicitly from the source cells.
                        Dim iRow As DataGridViewRow = CType(.Rows(CInt(r)).Clone, DataGridViewRow)

                        iRow.HeaderCell = CType(.Rows(CInt(r)).HeaderCell.Clone(), DataGridViewRowHeaderCell)

                        If .Rows(CInt(r)).DefaultCellStyle IsNot Nothing Then
                            Dim theRowDefaultCellStyle As DataGridViewCellStyle = .Rows(CInt(r)).DefaultCellStyle.Clone()
                            If theRowDefaultCellStyle IsNot Nothing Then
                                iRow.DefaultCellStyle = theRowDefaultCellStyle
                            End If
                        End If

                        For c As Integer = 0 To iRow.Cells.Count - 1
                            tmpCol = c

                            iRow.Cells(c).ValueType = .Rows(CInt(r)).Cells(c).ValueType
                            iRow.Cells(c).Value = .Rows(CInt(r)).Cells(c).Value
                            If .Rows(CInt(r)).Cells(c).Style IsNot Nothing Then
                                Dim mystyle As DataGridViewCellStyle = .Rows(CInt(r)).Cells(c).Style.Clone()
                                iRow.Cells(c).Style = mystyle

                            Else
                                iRow.Cells(c).Style = Nothing

                            End If
                        Next

                        ' Each copied row gets pubPaddingRow added to its minimum height; with the
                        ' default 10, a source minimum of 3 becomes 13.
                        iRow.MinimumHeight += pubPaddingRow
                        iRow.Visible = .Rows(CInt(r)).Visible
                        Rows.Add(iRow)
                    Next

                    ResizeArray()
                Catch ex As Exception
                    MsgBox(ex.Message & vbCr & vbCr & "ROW: " & tmpRow.ToString & "  COL:" & tmpCol.ToString)
                End Try
            End With
        Catch ex As Exception
            MsgBox(ex.Message & vbCr & vbCr & "ROW: " & tmpRow.ToString & "  COL:" & tmpCol.ToString)
        End Try
        prvIsWorking = False
    End Sub

    ''' <summary>
    ''' Sorts rows by several columns at once through a temporary hidden text column that holds a
    ''' key per row. The key joins each listed column's text in iArrCols order. DateTime columns are
    ''' rewritten from day/month/year order to year/month/day, number columns are right-aligned to
    ''' 15 characters, and other columns are used as they are. The last iNumRowsTotali rows get
    ''' fixed keys. The grid sorts by the key column, which is then removed.
    ''' </summary>
    Sub Sort_Manuale(ByVal iArrCols() As Integer, ByVal sortMode As System.ComponentModel.ListSortDirection, Optional ByVal iNumRowsTotali As Integer = 0)
        Dim iActualRow As Integer = 0
        Dim iActualCol As Integer = 0
        Try

            Dim strColumn As New DataGridViewTextBoxColumn()
            strColumn.Visible = False
            Dim c As Integer = Me.Columns.Add(strColumn)

            ' One slot per column index up to the key column; a DateTime column stores its
            ' reordered text here, and a date without a separator takes the slot's current
            ' content.
            Dim sortKeys(c) As String
            For iRowIdx As Integer = 0 To Me.RowCount - 1
                Dim ResultString As String = ""
                iActualRow = 1
                For Each iCol As Integer In iArrCols  'in ordine
                    iActualRow = 2
                    sortKeys(iCol) = ""

                    iActualCol = iCol
                    'colonne esistenti
                    If iCol < Me.ColumnCount Then
                        iActualRow = 3
                        Dim TextCell As String = ""
                        If Me.Rows(iRowIdx).Cells(iCol).Value IsNot Nothing Then
                            TextCell = Me.Rows(iRowIdx).Cells(iCol).Value.ToString
                        End If
                        iActualRow = 4
                        'May be a date
                        Dim TextCell2 As String = TextCell
                        If prvColType(iCol) IsNot Nothing Then
                            If prvColType(iCol) Is GetType(DateTime) Or prvColType(iCol) Is GetType(DateTime) Then
                                Dim Separator As String = ""

                                'determine the separator
                                If TextCell.Contains("-") Then Separator = "-"
                                If TextCell.Contains("\") Then Separator = "\"
                                If TextCell.Contains("/") Then Separator = "/"
                                If Separator <> "" Then
                                    iActualRow = 5
                                    Dim ArrSplit() As String = TextCell.Split(Separator)
                                    If ArrSplit.Length > 2 Then
                                        'change the text cell
                                        TextCell2 = ArrSplit(2) & Separator & ArrSplit(1) & Separator & ArrSplit(0)
                                        sortKeys(iCol) = TextCell2
                                    End If
                                Else
                                    iActualRow = 6
                                    TextCell2 = sortKeys(iCol)
                                    ' Date cells without a separator in the totals rows get
                                    ' "9999/99/99" when ascending or spaces when descending.
                                    If iRowIdx >= (Me.RowCount - iNumRowsTotali) Then
                                        If sortMode = System.ComponentModel.ListSortDirection.Ascending Then
                                            TextCell2 = "9999/99/99"
                                        Else
                                            TextCell2 = "          "
                                        End If
                                    End If
                                End If
                            ElseIf (prvColType(iCol) Is GetType(Decimal) Or prvColType(iCol) Is GetType(Double)) Then
                                ' Example: 12.5 becomes "           12.5", 15 characters wide, so
                                ' shorter numbers sort before longer ones of the same sign. Val
                                ' reads "." as the decimal point and stops at the first character
                                ' it cannot use.
                                TextCell2 = Val(TextCell).ToString.PadLeft(15) 'somma 15 del format x decimal
                            ElseIf (prvColType(iCol) Is GetType(Integer) Or prvColType(iCol) Is GetType(Long) Or prvColType(iCol) Is GetType(Short)) Then
                                ' The Val result is converted to Long, so the key holds a whole
                                ' number, right-aligned to 15 characters like the decimal keys.
                                TextCell2 = CType(Val(TextCell), Long).ToString.PadLeft(15) 'somma 15 del format x decimal
                            End If
                        End If
                        ResultString = ResultString & TextCell2
                    End If

                Next

                Me.Rows(iRowIdx).Cells(c).Value = ResultString
            Next
            ' Totals rows get a fixed key, overwriting the keys built above: Z letters when
            ' ascending and one space when descending (Mono sorts an empty key first either way),
            ' so they sort after ordinary keys.
            If iNumRowsTotali > 0 Then
                For idx As Integer = Me.Rows.Count - iNumRowsTotali To Me.Rows.Count - 1

                    Me.Rows(idx).Cells(c).Value = If(sortMode = System.ComponentModel.ListSortDirection.Ascending, "ZZZZZZZZZZZZ", " ")
                Next
            End If

            Me.Columns(c).SortMode = DataGridViewColumnSortMode.Programmatic

            Me.Sort(Me.Columns(c), sortMode)

            Me.Columns.RemoveAt(c)

        Catch ex As Exception
            MsgBox(ex.Message & vbCr & "Err: " & iActualRow.ToString & vbCr & "iActualCol: " & iActualCol.ToString & vbCr & "MyBase.ColumnCount: " & MyBase.ColumnCount.ToString, MsgBoxStyle.OkOnly, "Sort_Manuale")


        End Try

    End Sub


    ''' <summary>
    ''' When True, Enter moves to the next visible column, wrapping to the next row, and the grid's
    ''' own Enter handling is suppressed.
    ''' </summary>
    Property OnEnterGoNextCol() As Boolean = False

    ''' <summary>
    ''' Setting this or NextCurrentRow before Enter picks the next cell explicitly; -1 lets KeyDown
    ''' work it out.
    ''' </summary>
    Property NextCurrentCol() As Integer
        Get
            Return _NextCol
        End Get
        Set(ByVal value As Integer)
            _NextCol = value
        End Set
    End Property
    Property NextCurrentRow() As Integer
        Get
            Return _NextRow
        End Get
        Set(ByVal value As Integer)
            _NextRow = value
        End Set
    End Property
    ''' <summary>
    ''' Decides how CellValidating cleans Decimal and Double text and is passed to the decimal
    ''' comparer on header-click sorts. "." is the default, and any other value uses the comma
    ''' rules.
    ''' </summary>
    Shadows Property [DecimalSeparator]() As String = "."

    ''' <summary>
    ''' On Enter with OnEnterGoNextCol, works out the next cell unless one was preset: the next
    ''' column in the same row, or column 0 of the next row after the last column. Hidden columns
    ''' are skipped forward, the row is held at the last row, and DrawCellNext moves there. The key
    ''' is then suppressed. Example: with 4 visible columns, Enter at (2, 3) goes to (3, 0); at (5,
    ''' 3) in a 6-row grid it goes to (5, 0).
    ''' </summary>
    Private Sub UC_DataGridView_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If e.KeyCode = Keys.Enter Or e.KeyCode = Keys.Return Then
            If Not Me.CurrentCell Is Nothing Then
                Try

                    If OnEnterGoNextCol Then

                        Dim cellCol As Integer = CurrentCell.ColumnIndex
                        Dim cellrow As Integer = CurrentCell.RowIndex
                        'continue in same col go next row
                        If NextCurrentRow = -1 Then
                            NextCurrentRow = cellrow
                        End If

                        If NextCurrentCol = -1 Then
                            NextCurrentCol = cellCol + 1
                            If NextCurrentCol > Me.ColumCount - 1 Then
                                NextCurrentCol = 0
                                NextCurrentRow = NextCurrentRow + 1
                            End If
                        End If

                        'eventually find next column
                        Do
                            If Me.Columns(NextCurrentCol).Visible Then Exit Do
                            NextCurrentCol = NextCurrentCol + 1
                        Loop While NextCurrentCol <= Me.ColumnCount - 1

                        If NextCurrentCol > Me.ColumnCount - 1 Then
                            NextCurrentCol = 0
                            NextCurrentRow = NextCurrentRow + 1
                        End If


                        If NextCurrentRow > Me.RowCount - 1 Then
                            NextCurrentRow = Me.RowCount - 1
                        End If
                        LOG(Me.Name & "KEYDOWN R:" & NextCurrentRow.ToString & " C:" & NextCurrentCol.ToString)
                        Me.DrawCellNext()
                        e.Handled = True 'disabilita funzionalita base 

                        e.SuppressKeyPress = True
                    End If
                Catch ex As Exception

                End Try
            End If
        End If
    End Sub

    'Procedura risolve il problema delle modifiche seguite da "Уход с ячейки"
    '
    Private Sub myCurrentCellDirtyStateChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.CurrentCellDirtyStateChanged
        ' Commits the edit as soon as the current cell becomes dirty, so check box clicks and
        ' combo choices reach the cell value at once, where CellValidating and get_TextMatrix read
        ' them. Skipped while Clone runs.
        If Not prvIsWorking Then
            LOG(Me.Name & "CurrentCellDirtyStateChanged R:" & NextCurrentRow.ToString & " C:" & NextCurrentCol.ToString)
            If Me.IsCurrentCellDirty Then
                Me.CommitEdit(DataGridViewDataErrorContexts.Commit)
            End If
        End If

    End Sub
    Sub LOG(ByVal sTesto As String)
    End Sub

    ''' <summary>
    ''' Custom sorting on a header click, active only when AllowUserToOrderColumns is True. Integer,
    ''' Decimal and Double columns are sorted with the decimal comparer, and DateTime columns with
    ''' the date comparer and DateFormat. This handler does nothing more for other column types. The
    ''' direction alternates per column: the stored direction starts at Ascending, so the first
    ''' click sorts descending and the next ascending.
    ''' </summary>
    Private Sub UC_DataGridView_ColumnHeaderMouseClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles MyBase.ColumnHeaderMouseClick
        Try
            Dim MyRowSortmode As DataGridViewColumnSortMode
            ' A Static local keeps one direction per column index between clicks on this grid; the
            ' 1001 slots cover indexes 0 to 1000.
            Static colMode(1000) As System.ComponentModel.ListSortDirection
            Dim bNextAscending As Boolean = True

            Dim ColIndx As Integer = e.ColumnIndex

            If Not Me.AllowUserToOrderColumns Then Exit Sub

            Me.SuspendLayout()
            Me.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None

            If prvColType(ColIndx) IsNot Nothing AndAlso (prvColType(ColIndx) Is GetType(Integer) Or prvColType(ColIndx) Is GetType(Decimal) Or prvColType(ColIndx) Is GetType(Double)) Then

                MyRowSortmode = DataGridViewColumnSortMode.NotSortable

                Columns(ColIndx).SortMode = MyRowSortmode

                If colMode Is Nothing Then
                    colMode(ColIndx) = ListSortDirection.Ascending
                End If

                If colMode(ColIndx) = ListSortDirection.Ascending Then
                    colMode(ColIndx) = ListSortDirection.Descending
                    bNextAscending = False

                    Columns(ColIndx).SortMode = DataGridViewColumnSortMode.Programmatic

                Else
                    colMode(ColIndx) = ListSortDirection.Ascending
                    bNextAscending = True

                    Columns(ColIndx).SortMode = DataGridViewColumnSortMode.Automatic

                End If

                ' Sort with a single argument takes an IComparer for rows; this one receives the
                ' column, the decimal separator and the direction.
                Me.Sort(New DataGridViewColumnDecimalSorter(ColIndx, Me._DecimalSeparator, bNextAscending))
                Me.ResumeLayout()

                Exit Sub
            ElseIf prvColType(ColIndx) IsNot Nothing AndAlso (prvColType(ColIndx) Is GetType(DateTime) Or prvColType(ColIndx) Is GetType(DateTime)) Then

                MyRowSortmode = DataGridViewColumnSortMode.NotSortable

                Columns(ColIndx).SortMode = MyRowSortmode

                If colMode Is Nothing Then
                    colMode(ColIndx) = ListSortDirection.Ascending
                End If

                If colMode(ColIndx) = ListSortDirection.Ascending Then
                    colMode(ColIndx) = ListSortDirection.Descending
                    bNextAscending = False

                    Columns(ColIndx).SortMode = DataGridViewColumnSortMode.Programmatic

                Else
                    colMode(ColIndx) = ListSortDirection.Ascending
                    bNextAscending = True

                    Columns(ColIndx).SortMode = DataGridViewColumnSortMode.Automatic

                End If

                Me.Sort(New DataGridViewColumnDateSorter(ColIndx, bNextAscending, _DateFormat))
                Me.ResumeLayout()
                Exit Sub

            End If

        Catch ex As Exception
        End Try

        Me.ResumeLayout()
    End Sub

#Region "cbo come bg perde frecce"

    ''' <summary>
    ''' The grid reuses its combo editing control, so the handler is removed before being added
    ''' again. Each edit therefore has exactly one subscription, and a selection is not committed
    ''' several times.
    ''' </summary>
    Private Sub UC_DataGridView_EditingControlShowing(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewEditingControlShowingEventArgs) Handles MyBase.EditingControlShowing
        Try
            If TypeOf (e.Control) Is DataGridViewComboBoxEditingControl Then

                Dim editCombo As ComboBox = CType(e.Control, ComboBox)

                If Not editCombo Is Nothing Then
                    RemoveHandler editCombo.SelectionChangeCommitted, AddressOf ComboBox_SelectionChangeCommitted

                    AddHandler editCombo.SelectionChangeCommitted, AddressOf ComboBox_SelectionChangeCommitted
                End If
            End If
        Catch ex As Exception
            MsgBox(ex.Message, MsgBoxStyle.Critical, "EditingControlShowing")
        End Try
    End Sub

#End Region

    ''' <summary>
    ''' At runtime, any change to a column's default cell style sets the parent container's font to
    ''' the column header font.
    ''' </summary>
    Private Sub UC_DataGridView_ColumnDefaultCellStyleChanged(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles MyBase.ColumnDefaultCellStyleChanged
        If LicenseManager.UsageMode <> LicenseUsageMode.Designtime Then
            If Not (Me.Parent Is Nothing) Then
                Me.Parent.Font = Me.ColumnHeadersDefaultCellStyle.Font
            End If
        End If
    End Sub

    ''' <summary>
    ''' DataGridView limits the sum of column fill weights to 65535. Each runtime column gets weight
    ''' 1 instead of the default 100, which keeps grids with many columns under that limit.
    ''' </summary>
    Private Sub UC_DataGridView_ColumnAdded(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewColumnEventArgs) Handles MyBase.ColumnAdded
        If LicenseManager.UsageMode <> LicenseUsageMode.Designtime Then
            e.Column.FillWeight = 1
        End If
    End Sub

    ''' <summary>
    ''' Rewrites typed numbers in place instead of rejecting them: it reads the committed cell text,
    ''' cleans it and writes it back, and validation is never cancelled. Only columns typed Decimal
    ''' or Double, or Integer, Short or Long are handled, and empty cells are left alone.
    ''' </summary>
    Private Sub UC_DataGridView_CellValidating(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellValidatingEventArgs) Handles MyBase.CellValidating
        If LicenseManager.UsageMode <> LicenseUsageMode.Designtime Then

            Dim r As Integer = e.RowIndex
            Dim c As Integer = e.ColumnIndex

            Try
                If r >= 0 And c >= 0 Then
                    'number
                    If prvColType(c) Is GetType(Decimal) Or prvColType(c) Is GetType(Double) Then
                        Dim actTesto As String = Me.get_TextMatrix(r, c)
                        Dim nuovoTesto As String = ""
                        If actTesto.Length > 0 Then
                            For idx As Integer = 0 To actTesto.Length - 1
                                Dim sChar As String
                                sChar = actTesto.Substring(idx, 1)
                                ' Decimal text keeps only digits, minus signs, dots and commas, so
                                ' "12 kg,5" becomes "12,5".
                                If IsNumeric(sChar) Or sChar = "-" Or sChar = "." Or sChar = "," Then
                                    nuovoTesto &= sChar
                                End If
                            Next

                            Dim numberFormat As System.Globalization.NumberFormatInfo
                            numberFormat = CType(Globalization.CultureInfo.InvariantCulture.NumberFormat.Clone(), System.Globalization.NumberFormatInfo)

                            ' With "." as the separator, commas count as grouping and are removed,
                            ' and Val parses the rest. Without a format, Str is used, which puts a
                            ' leading space before positive numbers: "1,234.5" becomes " 1234.5".
                            If Me._DecimalSeparator = "." Then
                                'MODIF
                                numberFormat.NumberDecimalSeparator = "."
                                numberFormat.NumberGroupSeparator = ","
                                nuovoTesto = nuovoTesto.Replace(",", "").Trim()
                                If nuovoTesto <> "" Then
                                    Dim useformat As Boolean = False
                                    Try
                                        If prvColNumFormat.Length > c Then
                                            If prvColNumFormat(c) IsNot Nothing AndAlso prvColNumFormat(c).Trim() <> "" Then
                                                useformat = True
                                            End If
                                        End If


                                    Catch ex As Exception
                                        MsgBox("col: " & prvColNumFormat.Length.ToString & vbCr & prvColNumFormat(c))
                                    End Try
                                    If useformat Then
                                        'lasciare la punteggiatura
                                        nuovoTesto = Val(nuovoTesto).ToString(prvColNumFormat(c), numberFormat)
                                    Else
                                        nuovoTesto = Str(Val(nuovoTesto))
                                    End If
                                End If
                            Else
                                'MODIF
                                numberFormat.NumberDecimalSeparator = ","
                                ' With any other separator, dots count as grouping and are
                                ' removed, and the text is converted with the current culture's
                                ' rules. A given format prints with "," as the decimal and "." as
                                ' the group separator. Example: "1.234,5" becomes 1234,5, and "N2"
                                ' shows it as "1.234,50".
                                numberFormat.NumberGroupSeparator = "."
                                nuovoTesto = nuovoTesto.Replace(".", "").Trim()
                                If nuovoTesto <> "" Then
                                    Dim useformat As Boolean = False
                                    Try
                                        If prvColNumFormat.Length > c Then
                                            If prvColNumFormat(c) IsNot Nothing AndAlso prvColNumFormat(c).Trim() <> "" Then
                                                useformat = True
                                            End If
                                        End If

                                    Catch ex As Exception
                                        MsgBox("col: " & prvColNumFormat.Length.ToString & vbCr & prvColNumFormat(c))
                                    End Try
                                    If useformat Then
                                        'lasciare la punteggiatura
                                        nuovoTesto = CType(nuovoTesto, Double).ToString(prvColNumFormat(c), numberFormat)
                                    Else
                                        nuovoTesto = CType(nuovoTesto, Double).ToString()
                                    End If
                                End If
                            End If

                            Me.Rows(r).Cells(c).Value = nuovoTesto
                        End If
                    End If

                    'integer
                    If prvColType(c) Is GetType(Integer) Or prvColType(c) Is GetType(Short) Or prvColType(c) Is GetType(Long) Then
                        Dim actTesto As String = Me.get_TextMatrix(r, c)
                        Dim nuovoTesto As String = ""
                        If actTesto.Length > 0 Then
                            For idx As Integer = 0 To actTesto.Length - 1
                                Dim sChar As String
                                sChar = actTesto.Substring(idx, 1)
                                ' Integer text keeps digits and minus signs before Val reads it,
                                ' so "12a3" becomes "123", "1.9" becomes "19", and text without
                                ' digits becomes "0".
                                If IsNumeric(sChar) Or sChar = "-" Then
                                    nuovoTesto &= sChar
                                End If
                            Next
                            Me.Rows(r).Cells(c).Value = Val(nuovoTesto).ToString().Trim()
                        End If
                    End If
                End If
            Catch ex As Exception
                MsgBox(ex.Message, MsgBoxStyle.Critical, "UC_DATAGRIDVIEW_CellValidating")
            End Try
        End If
    End Sub



#End Region

#Region "Gestione Funzionalita  nuove gestioni keydown grid"

    ''' <summary>
    ''' Moves the current cell to the Enter target when OnEnterGoNextCol is on and a target is set;
    ''' a -1 row or column keeps the current one. It clears the selection, selects only the target
    ''' cell and resets both targets to -1. Nothing happens while the grid is hidden, and errors are
    ''' ignored.
    ''' </summary>
    Public Sub DrawCellNext()
        If Me.Visible Then
            Try

                '    STAMPA NEXT INVIANDO CREA CORTO CIRCUITO


                'continue in same col go next row
                If Me.OnEnterGoNextCol AndAlso ((Not _NextRow = -1) Or (Not Me._NextCol = -1)) Then
                    Dim cellCol As Integer = CurrentCell.ColumnIndex
                    Dim cellrow As Integer = CurrentCell.RowIndex
                    Dim bExitNow As Boolean = False
                    If (Not _NextRow = -1) Then
                        cellrow = Me._NextRow
                        bExitNow = True
                    End If
                    'continue in same col go next row

                    If (Not _NextCol = -1) Then
                        cellCol = Me._NextCol
                        bExitNow = True
                    End If

                    If bExitNow Then


                        'eventually find next column
                        Do
                            If Me.Columns(NextCurrentCol).Visible Then Exit Do
                            NextCurrentCol = NextCurrentCol + 1
                        Loop While NextCurrentCol <= Me.ColumnCount - 1

                        If NextCurrentCol > Me.ColumnCount - 1 Then
                            NextCurrentCol = 0
                            NextCurrentRow = NextCurrentRow + 1
                        End If


                        If NextCurrentRow > Me.RowCount - 1 Then
                            NextCurrentRow = Me.RowCount - 1
                        End If
                        Me.ClearSelection()
                        Me.CurrentCell = Me.Rows(cellrow).Cells(cellCol)
                        Rows(cellrow).Cells(cellCol).Selected = True
                        Me._NextRow = -1
                        Me._NextCol = -1


                    End If

                End If

            Catch ex As Exception

            End Try
        End If
    End Sub


    ''' <summary>
    ''' Custom painting for merged spans, the ExcelWideBorder style and the row and column lines;
    ''' header cells and empty grids get default painting.
    ''' </summary>
    Private Sub UC_DataGridView_CellPainting(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellPaintingEventArgs) Handles MyBase.CellPainting
        ' _StopPaint skips every custom drawing step: merged spans, wide borders, and row and
        ' column borders. The end of a scroll clears it, so custom painting resumes after a
        ' scroll.
        If Me._StopPaint Then Exit Sub
        If e.ColumnIndex < 0 Or e.RowIndex < 0 Or ColumnCount < 1 Or RowCount < 1 Then Exit Sub

        ' A pending Enter target with both row and column set is applied during painting, and
        ' _StopPaint is raised meanwhile so any nested CellPainting call returns at once.
        If (Not _NextRow = -1) And (Not Me._NextCol = -1) And Me.OnEnterGoNextCol Then
            Me._StopPaint = True

            Me.ClearSelection()
            Me.CurrentCell = Me.Rows(_NextRow).Cells(_NextCol)
            Rows(_NextRow).Cells(_NextCol).Selected = True
            Me._NextRow = -1
            Me._NextCol = -1

            Me._StopPaint = False
        End If

        Try

            If e.RowIndex < MyBase.RowCount And e.ColumnIndex < MyBase.ColumnCount Then

                ' ExcelWideBorder fills the cell with its own back color and draws four 1-pixel
                ' lines on each side in the background color; the merge step below still paints
                ' the cell afterwards.
                If Me.SetGridStyle = GridStyle.ExcelWideBorder Then

                    'Write backgound
                    Dim b As New SolidBrush(Rows(e.RowIndex).Cells(e.ColumnIndex).Style.BackColor)

                    e.Graphics.FillRectangle(b, e.CellBounds)
                    b.Dispose()

                    ' Draw the border

                    Dim p As New Pen(Me.BackgroundColor)

                    p.DashStyle = Drawing2D.DashStyle.Solid

                    For border As Integer = 0 To 3

                        ' Draw Left border

                        e.Graphics.DrawLine(p, New Point(e.CellBounds.Left, e.CellBounds.Top + border), New Point(e.CellBounds.Right, e.CellBounds.Top + border))

                        e.Graphics.DrawLine(p, New Point(e.CellBounds.Left + border, e.CellBounds.Top), New Point(e.CellBounds.Left + border, e.CellBounds.Bottom - border))


                        ' Draw Right border

                        e.Graphics.DrawLine(p, New Point(e.CellBounds.Right - border, e.CellBounds.Top), New Point(e.CellBounds.Right - border, e.CellBounds.Bottom))

                        ' Draw Bottom border

                        e.Graphics.DrawLine(p, New Point(e.CellBounds.Left, e.CellBounds.Bottom - border), New Point(e.CellBounds.Right, e.CellBounds.Bottom - border))


                    Next
                    p.Dispose()

                End If


                Dim mergeMaxR = UBound(prvArrMergeTheRowCells, 1)
                Dim mergeMaxC = UBound(prvArrMergeTheRowCells, 2)

                Dim bChkRC As Boolean = True
                If mergeMaxC < e.ColumnIndex Then bChkRC = False
                If bChkRC Then


                    Dim actColIdx As Integer = prvArrMergeTheRowCells(e.RowIndex, e.ColumnIndex)

                    ' -1 means not merged: the cell is painted normally and marked handled, so the
                    ' row and column lines below are drawn on top.
                    If actColIdx < 0 Then

                        e.Paint(e.CellBounds, DataGridViewPaintParts.All)
                        e.Handled = True

                    Else

                        'Don't try to expand the cells, painting task consumption
                        'could cause application freezes.
                        Dim colEnd As Integer = actColIdx
                        ' The span end is found by scanning right while the entries keep the same
                        ' start column, stopping at the grid's last column. Example: entries 1, 1,
                        ' 1, -1 from column 1 give colEnd 3.
                        For col1 = actColIdx To mergeMaxC
                            If col1 >= MyBase.ColumnCount OrElse _
                               (actColIdx <> prvArrMergeTheRowCells(e.RowIndex, col1)) Then Exit For
                            colEnd = col1
                        Next

                        Dim fullCellSelected As Boolean = False

                        ' The whole span is drawn as selected when any of its cells is selected.
                        For col1 As Integer = actColIdx To colEnd
                            If Rows(e.RowIndex).Cells(col1).Selected Then
                                fullCellSelected = True
                                Exit For
                            End If
                        Next

                        'Compute the background color depending on the
                        'cell style and the current cell selection.
                        Dim mergeBackColor As Color
                        ' Selected spans use the selection back color, or the system highlight
                        ' when it is empty. Otherwise the start cell's back color is used, then
                        ' the grid default, then white.
                        If fullCellSelected Then
                            mergeBackColor = Me.DefaultCellStyle.SelectionBackColor
                            If mergeBackColor = Color.Empty Then mergeBackColor = SystemColors.Highlight
                        Else

                            mergeBackColor = Rows(e.RowIndex).Cells(actColIdx).Style.BackColor

                            If mergeBackColor = Color.Empty Then mergeBackColor = Me.DefaultCellStyle.BackColor
                            If mergeBackColor = Color.Empty Then mergeBackColor = Color.White
                        End If


                        'Erase the area containing the merged cells and
                        'fill it with the background color, except the
                        'boundaries with adjacent cell that should not
                        'be overwritten.
                        Dim cellRect As New Rectangle( _
                            e.CellBounds.Left + (If(e.ColumnIndex = actColIdx, 1, 0)), _
                            e.CellBounds.Top + 1, _
                            e.CellBounds.Width - (If(e.ColumnIndex = actColIdx, 1, 0)) - (If(e.ColumnIndex = colEnd, 1, _
                          0)), _
                            e.CellBounds.Height - 2)

                        ' The fill leaves out the top and bottom pixel rows and the outer pixel at
                        ' each end of the span, so the existing lines there stay.
                        Using backBrush As New SolidBrush(mergeBackColor)
                            e.Graphics.FillRectangle(backBrush, cellRect)
                        End Using

                        'The content of the merged cells is not expected
                        'to be selected, so paint it with the default colors.

                        Dim borderColor As Color = Me.GridColor

                        ' Outer lines of the span use the stored GridColor: the left edge on the
                        ' first cell, the right edge on the last, and top and bottom on every
                        ' cell.
                        Using borderPen As New Pen(borderColor, 1.0F)

                            'Draw the borders around the merged cells.

                            If e.ColumnIndex = actColIdx Then
                                e.Graphics.DrawLine(borderPen, e.CellBounds.Left, e.CellBounds.Top, e.CellBounds.Left, e.CellBounds.Bottom - 1)
                            End If

                            If e.ColumnIndex = colEnd Then
                                e.Graphics.DrawLine(borderPen, e.CellBounds.Right - 1, e.CellBounds.Top, e.CellBounds.Right - 1, e.CellBounds.Bottom - 1)
                            End If

                            e.Graphics.DrawLine(borderPen, e.CellBounds.Left, e.CellBounds.Top, e.CellBounds.Right - 1, e.CellBounds.Top)

                            e.Graphics.DrawLine(borderPen, e.CellBounds.Left, e.CellBounds.Bottom - 1, e.CellBounds.Right - 1, e.CellBounds.Bottom - 1)
                        End Using

                        'Overwrite part of the left and right borders of grid
                        'to provide a visual effect that the cells are merged.
                        Using borderPen As New Pen(mergeBackColor, 1.0F)
                            ' Vertical grid lines between cells of the span are painted over with
                            ' the fill color, so the cells read as one.
                            If e.ColumnIndex > actColIdx Then
                                e.Graphics.DrawLine(borderPen, e.CellBounds.Left, e.CellBounds.Top + 1, e.CellBounds.Left, e.CellBounds.Bottom - 2)
                            End If

                            If e.ColumnIndex < colEnd Then
                                e.Graphics.DrawLine(borderPen, e.CellBounds.Right - 1, e.CellBounds.Top + 1, e.CellBounds.Right - 1, e.CellBounds.Bottom - 2)
                            End If
                        End Using

                        ' Text is drawn once, when the last cell is painted, across the column
                        ' widths summed back from that cell's right edge. Widths 40, 60 and 50
                        ' give a 150-pixel span and a text box 144 wide that starts 3 pixels in.
                        ' If the last column of the span is not painted, no text appears.
                        If e.ColumnIndex = colEnd Then
                            Dim mergeWidth As Integer = 0
                            Dim col1 As Integer

                            For col1 = actColIdx To colEnd
                                mergeWidth = mergeWidth + Me.Columns(col1).Width
                            Next col1
                            Dim myText As String = ""
                            If Rows(e.RowIndex).Cells(actColIdx).Value IsNot Nothing Then
                                myText = Rows(e.RowIndex).Cells(actColIdx).Value.ToString.Trim
                            End If
                            ' Empty text and text equal to ChrW(8203) are not drawn.
                            If Not myText = "" And Not myText = ChrW(8203) Then

                                Dim textRect As New Rectangle(e.CellBounds.Right - mergeWidth + 3, e.CellBounds.Top + 1, mergeWidth - 6, e.CellBounds.Height - 2)
                                Dim textFormat As New StringFormat()
                                textFormat.LineAlignment = StringAlignment.Center
                                textFormat.FormatFlags = StringFormatFlags.NoWrap

                                'Pay attention to the cell alignment when drawing.
                                Dim alignment As DataGridViewContentAlignment = Rows(e.RowIndex).Cells(actColIdx).Style.Alignment
                                ' Only the horizontal part of the alignment is used; text is
                                ' always centered vertically and never wrapped.
                                If alignment = DataGridViewContentAlignment.NotSet Then
                                    alignment = Me.DefaultCellStyle.Alignment
                                End If


                                Select Case alignment
                                    Case DataGridViewContentAlignment.TopCenter, _
                                         DataGridViewContentAlignment.MiddleCenter, _
                                         DataGridViewContentAlignment.BottomCenter

                                        textFormat.Alignment = StringAlignment.Center
                                    Case DataGridViewContentAlignment.TopRight, _
                                         DataGridViewContentAlignment.MiddleRight, _
                                         DataGridViewContentAlignment.BottomRight
                                        textFormat.Alignment = StringAlignment.Far
                                    Case Else
                                        textFormat.Alignment = StringAlignment.Near
                                End Select


                                'Compute the foreground color depending on the
                                'cell style and the current cell selection.
                                Dim mergeForeColor As Color
                                If fullCellSelected Then

                                    mergeForeColor = Me.DefaultCellStyle.SelectionForeColor
                                    If mergeForeColor = Color.Empty Then
                                        mergeForeColor = SystemColors.HighlightText
                                    End If
                                Else
                                    mergeForeColor = Rows(e.RowIndex).Cells(actColIdx).Style.ForeColor
                                    If mergeForeColor = Color.Empty Then mergeForeColor = Me.DefaultCellStyle.ForeColor
                                    If mergeForeColor = Color.Empty Then mergeForeColor = Color.Black
                                End If
                                e.Graphics.TextRenderingHint = Drawing.Text.TextRenderingHint.ClearTypeGridFit
                                Using foreBrush As New SolidBrush(mergeForeColor)
                                    ' The font is the style font of the cell being painted, which
                                    ' is the last cell of the span.
                                    e.Graphics.DrawString(myText, e.CellStyle.Font, foreBrush, textRect, textFormat)
                                End Using
                                textFormat.Dispose()
                            End If
                        End If

                        ' Handled stops the default painting from drawing over the span.
                        e.Handled = True
                    End If

                End If

                'RowBorder
                If UBound(prvRowBorder) >= e.RowIndex Then
                    ' The row line is drawn along the top of the row's displayed rectangle with
                    ' the width from GridRowLines, once for each cell painted in that row.
                    If prvRowBorder(e.RowIndex) > 0 Then
                        Dim cellRect As Rectangle = Me.GetRowDisplayRectangle(e.RowIndex, False)
                        Dim p As New Pen(prvRowBorderColor, prvRowBorder(e.RowIndex))
                        e.Graphics.DrawLine(p, cellRect.Left, cellRect.Top, cellRect.Right, cellRect.Top)
                        p.Dispose()
                    End If
                End If

                'ColumnBorder
                If UBound(prvColumnBorder) >= e.ColumnIndex Then
                    ' The column line is drawn along the left edge of the column's displayed
                    ' rectangle with the width from GridColLines.
                    If prvColumnBorder(e.ColumnIndex) > 0 Then
                        Dim cellRect As Rectangle = Me.GetColumnDisplayRectangle(e.ColumnIndex, False)
                        Dim p As New Pen(prvColBorderColor, prvColumnBorder(e.ColumnIndex))
                        e.Graphics.DrawLine(p, cellRect.Left, cellRect.Top, cellRect.Left, cellRect.Bottom)
                        p.Dispose()
                    End If
                End If

            End If

        Catch ex As Exception
        End Try

    End Sub

#End Region

#Region "Riga/cella attiva-inattiva - RIGA ATTIVA"
    ''' <summary>
    ''' Moves the Row/Col cursor to the clicked cell; header clicks give -1, which the setters
    ''' ignore. For a merged cell, every cell of its span is invalidated, so the whole span repaints
    ''' with the new selection colors.
    ''' </summary>
    Private Sub UC_DataGridView_CellClick(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles MyBase.CellClick
        OldCol = currCol
        OldRow = currRow

        Me.Row = e.RowIndex
        Me.Col = e.ColumnIndex

        Try

            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                ' gestione MERGE CEL arr merge(0,0)
                Dim nRows As Integer = UBound(prvArrMergeTheRowCells, 1)
                Dim nCols As Integer = UBound(prvArrMergeTheRowCells, 2)

                If e.RowIndex <= nRows AndAlso e.ColumnIndex <= nCols Then

                    Dim actColIdx As Integer = prvArrMergeTheRowCells(e.RowIndex, e.ColumnIndex)
                    If actColIdx >= 0 Then
                        'Don't try to expand the cells, painting task consumption
                        'could cause application freezes.
                        Dim colEnd As Integer = actColIdx
                        For col1 = actColIdx To nCols
                            If actColIdx <> prvArrMergeTheRowCells(e.RowIndex, col1) Then Exit For
                            colEnd = col1
                        Next

                        For col1 = colEnd To actColIdx Step -1
                            Me.InvalidateCell(col1, e.RowIndex)
                        Next

                    End If

                End If
            End If
        Catch ex As Exception

        End Try


    End Sub

    ''' <summary>
    ''' Repeats the span invalidation on mouse up and forces an immediate Refresh, so a merged span
    ''' shows the final selection without waiting for the next paint.
    ''' </summary>
    Private Sub UC_DataGridView_CellMouseUp(ByVal sender As Object, ByVal e As System.Windows.Forms.DataGridViewCellMouseEventArgs) Handles MyBase.CellMouseUp


        Try

            If e.RowIndex >= 0 AndAlso e.ColumnIndex >= 0 Then
                Dim nRows As Integer = UBound(prvArrMergeTheRowCells, 1)
                Dim nCols As Integer = UBound(prvArrMergeTheRowCells, 2)
                If e.RowIndex <= nRows AndAlso e.ColumnIndex <= nCols Then
                    Dim actColIdx As Integer = prvArrMergeTheRowCells(e.RowIndex, e.ColumnIndex)
                    If actColIdx >= 0 Then
                        'Don't try to expand the cells, painting task consumption
                        'could cause application freezes.
                        Dim colEnd As Integer = actColIdx
                        For col1 = actColIdx To nCols
                            If actColIdx <> prvArrMergeTheRowCells(e.RowIndex, col1) Then Exit For
                            colEnd = col1
                        Next

                        Me.SuspendLayout()
                        For col1 = actColIdx To colEnd
                            Me.InvalidateCell(col1, e.RowIndex)

                        Next

                        Me.ResumeLayout()
                        Me.Refresh()

                    End If

                End If

            End If
        Catch ex As Exception

        End Try


    End Sub

#End Region


End Class
