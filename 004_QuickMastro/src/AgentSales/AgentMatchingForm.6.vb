' Sets up three grids on the form, FlexAgenti, FlexVendite and FlexReport, each with its own
' method. Every method follows the same order: fonts and style, column count, data types, header
' captions taken from g-prefixed values, widths, alignments, editing behaviour and then per-column
' sorting. Column indexes are positional, so code that fills or reads these grids must use the
' same numbering as set here. Only ConfigureSalesGrid traps errors, and ConfigureReportGrid is the
' only one whose cells users cannot edit.
Imports System.Drawing.Printing
Imports System.Linq.Expressions
Imports System.Windows.Forms.VisualStyles.VisualStyleElement
Imports GemBox.Spreadsheet
Imports Newtonsoft.Json
Imports Newtonsoft.Json.Linq
Imports QuickMastro
Imports SessionState
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6


Namespace AgentSales
Partial Friend Class AgentMatchingForm
    Inherits Form

    ''' <summary>
    ''' Builds a 12-column FlexAgenti grid. Columns 0 and 7 are typed Boolean and column 6 Double,
    ''' so their cells hold values of those types rather than text. Header and row-header fonts are
    ''' 8 points (FGDim - 1) and the default cell style uses 9 points.
    ''' </summary>
    Public Sub ConfigureAgendaGrid()
        With FlexAgenti
            Dim FGDim As Integer = 9

            .SetGridStyle() = 7
            .ColumnHeadersDefaultCellStyle.Font = New Font("Microsoft Sans Serif", FGDim - 1)
            .RowHeadersDefaultCellStyle.Font = New Font("Microsoft Sans Serif", FGDim - 1)
            .DefaultCellStyle.Font = New Font("Microsoft Sans Serif", FGDim)
            .ColumnCount = 12
            .FixedRows = 1
            .RowCount = 0
            .Cols = 12
            .Font = New Font("Microsoft Sans Serif", FGDim, FontStyle.Regular)
            .Clear()
            .ClearMergeCells(-1)
            .ColDataType(0) = GetType(Boolean)
            .ColDataType(6) = GetType(Double)
            .ColDataType(7) = GetType(Boolean)
            ' This runs after the 9-point control font set above, so the control-level font ends
            ' at 8 points. DefaultCellStyle keeps its own separate 9-point Font object.
            .Font = (VB6.FontChangeSize((.Font), 8))
            .HeaderTextValue(0, gC1)
            .HeaderTextValue(1, gCodice)
            .HeaderTextValue(2, gDenominazione)
            .HeaderTextValue(3, gIndirizzo)
            .HeaderTextValue(4, gCAP)
            .HeaderTextValue(5, "")
            .HeaderTextValue(6, gPercV)
            .HeaderTextValue(7, gPrimario)
            .HeaderTextValue(8, gCitta)
            .HeaderTextValue(9, gProv)
            .HeaderTextValue(10, gTelefono)
            .HeaderTextValue(11, gEMail)

            .ColWidth(0) = 40
            .ColWidth(1) = 80
            .ColWidth(2) = 300
            .ColWidth(3) = 60
            .ColWidth(4) = 80
            .ColWidth(5) = 300
            .ColWidth(6) = 80
            .ColWidth(7) = 70
            .ColWidth(8) = 90
            .ColWidth(9) = 270
            .ColWidth(10) = 100
            .ColWidth(11) = 300

            .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(6) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(7) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(8) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(9) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(10) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(11) = DataGridViewContentAlignment.MiddleLeft

            ' After this block the visible columns are 0, 1, 2, 4, 6, 10 and 11. Columns 10 and 11
            ' are set visible explicitly, so whatever state they had before is overwritten.
            .ColHidden(3) = True
            .ColHidden(5) = True
            .ColHidden(5) = True
            .ColHidden(7) = True
            .ColHidden(8) = True
            .ColHidden(9) = True
            .ColHidden(10) = False
            .ColHidden(11) = False

            ' With column reordering and auto-sizing turned off, the fixed ColWidth values and
            ' column positions above stay as set. Users can edit a single cell by typing into it.
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True

            ' Both values are multiples of 8: the header is 32 pixels high and each new row is 24.
            .ColumnHeadersHeight = 4 * 8
            .RowTemplate.Height = 3 * 8
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ExtendLastCol = False

            ' Setting NotSortable on each column means a header click does not re-sort rows, so
            ' row order stays as the loading code wrote it.
            For Each Dgc As DataGridViewColumn In .Columns
                Dgc.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        End With
    End Sub

    ''' <summary>
    ''' Builds a 17-column FlexVendite grid with 7-point headers and 8-point cells. Columns 7, 8, 11
    ''' and 13 are typed Double and column 16 Boolean, and column 3 is hidden.
    ''' </summary>
    Public Sub ConfigureSalesGrid()
        ' With this handler, a statement that throws is skipped and the next one runs, so the grid
        ' can end up only partly configured without the caller being told.
        On Error GoTo Errore
        With FlexVendite
            Dim FGDim As Integer = 8
            .SetGridStyle() = 7
            .ColumnHeadersDefaultCellStyle.Font = New Font("Microsoft Sans Serif", FGDim - 1)
            .RowHeadersDefaultCellStyle.Font = New Font("Microsoft Sans Serif", FGDim - 1)
            .DefaultCellStyle.Font = New Font("Microsoft Sans Serif", FGDim)
            .ColumnCount = 17
            .FixedRows = 1

            .ColDataType(7) = GetType(Double)
            .ColDataType(8) = GetType(Double)
            .ColDataType(11) = GetType(Double)
            .ColDataType(13) = GetType(Double)
            .ColDataType(16) = GetType(Boolean)

            .ColHidden(3) = True

            .HeaderTextValue(0, gRiga)
            .HeaderTextValue(1, gProg)
            .HeaderTextValue(2, gCodice)
            .HeaderTextValue(3, gDescrizione)
            .HeaderTextValue(4, gUM)
            .HeaderTextValue(5, gBarcode)
            .HeaderTextValue(6, gPromo)
            .HeaderTextValue(7, gQta)
            .HeaderTextValue(8, gPrezzo)
            .HeaderTextValue(9, gLotto)
            .HeaderTextValue(10, gPartitaMagazzino)
            .HeaderTextValue(11, gScadenza)
            .HeaderTextValue(12, gSconto)
            .HeaderTextValue(13, gPrezzoFinale)
            .HeaderTextValue(14, gTotaleRiga)
            .HeaderTextValue(15, gAliquota)
            .HeaderTextValue(16, gStorno)

            .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(6) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(7) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(8) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(9) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(10) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(11) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(12) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(13) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(14) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(15) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(16) = DataGridViewContentAlignment.MiddleCenter

            .ColWidth(0) = 75
            .ColWidth(1) = 45
            .ColWidth(2) = 60
            .ColWidth(3) = 80
            .ColWidth(4) = 280
            .ColWidth(5) = 130
            .ColWidth(6) = 90
            .ColWidth(7) = 90
            .ColWidth(8) = 90
            .ColWidth(9) = 80
            .ColWidth(10) = 240
            .ColWidth(11) = 70
            .ColWidth(12) = 90
            .ColWidth(13) = 90
            .ColWidth(14) = 90
            .ColWidth(15) = 50
            .ColWidth(16) = 70
            ' Unlike ConfigureAgendaGrid, Clear runs here only after the types, headers and widths
            ' are set. RowCount and Cols are never set in this method.
            .Clear()
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True


            .ColumnHeadersHeight = 4 * 8
            .RowTemplate.Height = 3 * 8

            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ExtendLastCol = False

            For Each Dgc As DataGridViewColumn In .Columns
                Dgc.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        End With
        ' Exit Sub keeps the normal path from falling into the handler label.
        Exit Sub
Errore:
        ' Resume Next continues at the statement after the one that failed.
        Resume Next
    End Sub

    ''' <summary>
    ''' Builds a 26-column FlexReport grid. Column 0 gets the gMese caption and column 1
    ''' gPartitaMagazzino. Columns 2 to 25 form twelve Double-typed pairs, each with a formatted
    ''' caption.
    ''' </summary>
    Public Sub ConfigureReportGrid()
        ' i is declared Object, so the loop counter and the ColWidth and ColAlignment indexes go
        ' through late binding rather than integer arithmetic.
        Dim i As Object
        With FlexReport
            Dim FGDim As Integer = 8
            .SetGridStyle() = 7
            .ColumnHeadersDefaultCellStyle.Font = New Font("Microsoft Sans Serif", FGDim - 1)
            .RowHeadersDefaultCellStyle.Font = New Font("Microsoft Sans Serif", FGDim - 1)
            .DefaultCellStyle.Font = New Font("Microsoft Sans Serif", FGDim)
            .ColumnCount = 26
            .FixedRows = 1
            .RowCount = 0
            .Cols = 26
            ' These heights are set again after Clear, with the same values.
            .ColumnHeadersHeight = 4 * 8
            .RowTemplate.Height = 3 * 8

            .Clear()
            .FixedRows = 1
            .ColWidth(0) = 100
            .ColWidth(1) = 230

            ' Each of columns 2 to 25 is 90 wide and right-aligned. Later alignment settings touch
            ' only columns 0 and 1, so the pairs stay right-aligned.
            For i = 2 To 25
                .ColWidth(i) = 90
                .ColAlignment(i) = DataGridViewContentAlignment.MiddleRight
            Next

            ' Mya formats every pair caption below, using gNumeroC as its second argument.
            Dim Mya As New DateFormatter
            .HeaderTextValue(0, gMese)
            .HeaderTextValue(1, gPartitaMagazzino)
            ' Step 2 visits 2, 4 and so on up to 24, and each pass fills columns i and i + 1.
            ' Twelve passes therefore cover all 24 data columns.
            For i = 2 To 25 Step 2
                ' Both columns of a pair get the same formatted heading and differ only by the
                ' gCol1 or gCol2 suffix. Int(i / 2) gives the month number: i = 2 gives 1 and i =
                ' 24 gives 12. The Substring after ToString() takes that number's text from
                ' position gLbound onward.
                .HeaderTextValue(i, UCase(Mya.Format(gNumerale & Int(i / 2).ToString().Substring(CInt(gLbound)) & gSeparatore & AppState.ClientNote, gNumeroC)) & gCol1)
                .HeaderTextValue(i + 1, UCase(Mya.Format(gNumerale & Int(i / 2).ToString().Substring(CInt(gLbound)) & gSeparatore & AppState.ClientNote, gNumeroC)) & gCol2)
                .ColDataType(i) = GetType(Double)
                .ColDataType(i + 1) = GetType(Double)
            Next
            .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft

            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            ' Unlike the other two grids, cells here change only through code, even though
            ' ReadOnly is False. A user keystroke does not start an edit.
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .SelectionMode = DataGridViewSelectionMode.CellSelect

            .DefaultCellStyle.WrapMode = DataGridViewTriState.True

            ' These repeat values already set at the start of the method: a 32-pixel header and
            ' 24-pixel rows.
            .ColumnHeadersHeight = 4 * 8
            .RowTemplate.Height = 3 * 8
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ExtendLastCol = False

            ' As in the other grids, disabling sorting keeps the month rows in the order the code
            ' writes them.
            For Each Dgc As DataGridViewColumn In .Columns
                Dgc.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
        End With
    End Sub

End Class
End Namespace
