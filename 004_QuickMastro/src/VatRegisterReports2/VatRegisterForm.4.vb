' Two methods reset and lay out two flex grids in the same way: gridTmp in BuildCheckupGrid and
' gridFatturato in BuildBillingGrid. Each applies grid style 7 and sets fonts, clears content and
' merged cells, and drops all rows. It then addresses 20 columns (indexes 0 to 19) for header
' text, width, alignment and visibility. It finishes by locking the grid to full-row selection,
' unsortable columns and edits started only from code. BuildCheckupGrid also reads
' chkTuttiRegistri, blanks the shared _columnTitles array and empties frmCheckup.FlexGrid, so
' calling it affects more than gridTmp.
Imports UC_FLEXGRID
Imports Newtonsoft
Imports System.Management
Imports VatRegisterReports2.vbShortcut
Imports Microsoft.Web.WebView2
Imports Microsoft.Web.WebView2.Core

Namespace VatRegisterReports2
Partial Friend Class VatRegisterForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Order matters here: the grid is cleared and emptied before headers, widths and hidden flags
    ''' are applied, so repeated calls rebuild the same layout instead of stacking on old content.
    ''' </summary>
    Private Sub BuildCheckupGrid()
        ' Declared as Object, so the loop below must convert it with CInt before using it as an
        ' array index.
        Dim i As Object

        With gridTmp
            ' Body cells use this size, while column and row headers use FontSize - 1, which is 8
            ' points.
            Dim FontSize As Integer = 9

            .SetGridStyle = 7


            ' The string fetched from the resource table is passed as the font family name to the
            ' Font constructor, and all four fonts in this block share it.
            .ColumnHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), FontSize - 1)
            .RowHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), FontSize - 1)

            .DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), FontSize)

            ' Header and width settings below use indexes up to 19, which is 20 columns, matching
            ' the Cols value set after clearing rather than this 11.
            .ColumnCount = 11

            .FixedRows = 1

            .Font = New Font(Resources2.StringTable.GetString2(26250), FontSize, FontStyle.Regular)
            ' Removing the previous content and merged regions means nothing from an earlier build
            ' survives into the new layout.
            .Clear()
            .ClearMergeCells()

            .RowCount = 0

            .FixedRows = 1
            .FixedCols = 0
            .Cols = 20
        End With

        With gridTmp
            ' Columns 1, 9, 13, 14 and 15 get empty header text; most of them are hidden further
            ' down.
            .HeaderTextValue(0, Resources2.StringTable.GetString2(48626))
            .HeaderTextValue(1, "")

            .HeaderTextValue(2, Resources2.StringTable.GetString2(116110))
            .HeaderTextValue(3, Resources2.StringTable.GetString2(44858))
            .HeaderTextValue(4, Resources2.StringTable.GetString2(116144))
            .HeaderTextValue(5, Resources2.StringTable.GetString2(116166))
            .HeaderTextValue(6, Resources2.StringTable.GetString2(116178))
            .HeaderTextValue(7, Resources2.StringTable.GetString2(116192))
            .HeaderTextValue(8, Resources2.StringTable.GetString2(116206))
            .HeaderTextValue(9, "")


            .HeaderTextValue(10, Resources2.StringTable.GetString2(116234))
            .HeaderTextValue(11, Resources2.StringTable.GetString2(116264))
            .HeaderTextValue(12, Resources2.StringTable.GetString2(116292))
            .HeaderTextValue(13, "")
            .HeaderTextValue(14, "")
            .HeaderTextValue(15, "")

            .HeaderTextValue(16, Resources2.StringTable.GetString2(116324))
            .HeaderTextValue(17, Resources2.StringTable.GetString2(116344))
            .HeaderTextValue(18, Resources2.StringTable.GetString2(116378))
            .HeaderTextValue(19, Resources2.StringTable.GetString2(116400))

            ' Column 0 is typed Boolean, but it is hidden a few lines later, so it never shows in
            ' this grid.
            .ColWidth(0) = 60
            .ColDataType(0) = GetType(Boolean)

            .ColWidth(1) = 100
            .ColWidth(2) = 150
            .ColWidth(3) = 400
            .ColWidth(4) = 70
            .ColWidth(5) = 125
            .ColWidth(6) = 95
            .ColWidth(7) = 60
            .ColWidth(8) = 80
            .ColWidth(9) = 120
            .ColWidth(10) = 130
            .ColWidth(11) = 140
            .ColWidth(12) = 140
            .ColWidth(13) = 100
            .ColWidth(14) = 120
            .ColWidth(15) = 140
            .ColWidth(16) = 75
            .ColWidth(17) = 120
            .ColWidth(18) = 90
            .ColWidth(19) = 140

            .ExtendLastCol = False

            .ColHidden(0) = True

            ' Codes in columns 4, 7, 8, 13 and 18 are centered, text in 5 and 6 is left aligned,
            ' and 9 to 12, 14 to 17 and 19 are right aligned; columns 0 to 3 keep the default
            ' alignment.
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(6) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(7) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(8) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(9) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(10) = DataGridViewContentAlignment.MiddleRight

            .ColAlignment(11) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(12) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(13) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(14) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(15) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(16) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(17) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(18) = DataGridViewContentAlignment.MiddleCenter

            .ColAlignment(19) = DataGridViewContentAlignment.MiddleRight


            .Row = 0


            ' With column 0 hidden above, the visible columns are 1, 2, 3, 5, 6, 10, 11, 12, 17
            ' and 19.
            .ColHidden(4) = True
            .ColHidden(7) = True
            .ColHidden(8) = True
            .ColHidden(9) = True
            .ColHidden(13) = True
            .ColHidden(14) = True
            .ColHidden(15) = True
            .ColHidden(16) = True
            .ColHidden(18) = True

            ' Column 16 is hidden just above and shown again only if chkTuttiRegistri is ticked;
            ' the box state is read once, at build time.
            If (chkTuttiRegistri.Checked) Then .ColHidden(16) = False

            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            ' The grid is not read-only, yet with EditMode set to EditProgrammatically below, a
            ' cell only enters edit mode when code calls BeginEdit; clicks and keystrokes cannot
            ' start an edit.
            .ReadOnly = False
            .MultiSelect = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True

            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 24


            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .ExtendLastCol = False

            .EditMode = DataGridViewEditMode.EditProgrammatically
            ' Turning off sorting on every column keeps rows in the order the filling code adds
            ' them.
            For Each c As DataGridViewColumn In .Columns
                c.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

        End With


        ' Starts at 1, so element 0 of _columnTitles is left as it is; if the array has no
        ' elements, UBound is -1 and the loop body never runs.
        For i = 1 To UBound(_columnTitles)
            _columnTitles(CInt(i)) = ""

        Next

        ' The row count of the grid on frmCheckup is reset together with gridTmp, so both start
        ' empty.
        frmCheckup.FlexGrid.RowCount = 0
    End Sub


    ''' <summary>
    ''' Follows the same pattern as BuildCheckupGrid but targets gridFatturato, with its own
    ''' headers, narrower widths and a different set of hidden columns; no checkbox or shared array
    ''' is involved.
    ''' </summary>
    Private Sub BuildBillingGrid()

        With gridFatturato
            .Clear()
            ' This first block sets one row, but the styling block below clears again and sets
            ' RowCount to 0, so the grid still ends up empty.
            .RowCount = 1
            .FixedRows = 1


            .FixedCols = 0
        End With
        With gridFatturato
            Dim FontSize As Integer = 9

            .SetGridStyle = 7

            .ColumnHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), FontSize - 1)
            .RowHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), FontSize - 1)

            .DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), FontSize)

            ' As in the other grid, indexes 0 to 19 are used below, which fits the Cols value of
            ' 20 set after clearing.
            .ColumnCount = 18

            .FixedRows = 1

            .Font = New Font(Resources2.StringTable.GetString2(26250), FontSize, FontStyle.Regular)
            .Clear()
            .ClearMergeCells()

            .RowCount = 0

            .FixedRows = 1
            .FixedCols = 0
            .Cols = 20

            ' Headers 0, 2, 3, 11 and 12 use different strings from the other grid, and header 4
            ' is empty here. Headers 5 to 8, 10 and 16 to 19 reuse the same strings.
            .HeaderTextValue(0, Resources2.StringTable.GetString2(116428))
            .HeaderTextValue(1, "")

            .HeaderTextValue(2, Resources2.StringTable.GetString2(116448))
            .HeaderTextValue(3, Resources2.StringTable.GetString2(116480))
            .HeaderTextValue(4, "")
            .HeaderTextValue(5, Resources2.StringTable.GetString2(116166))
            .HeaderTextValue(6, Resources2.StringTable.GetString2(116178))
            .HeaderTextValue(7, Resources2.StringTable.GetString2(116192))
            .HeaderTextValue(8, Resources2.StringTable.GetString2(116206))
            .HeaderTextValue(9, "")


            .HeaderTextValue(10, Resources2.StringTable.GetString2(116234))
            .HeaderTextValue(11, Resources2.StringTable.GetString2(116522))
            .HeaderTextValue(12, Resources2.StringTable.GetString2(116536))
            .HeaderTextValue(13, "")
            .HeaderTextValue(14, "")
            .HeaderTextValue(15, "")

            .HeaderTextValue(16, Resources2.StringTable.GetString2(116324))
            .HeaderTextValue(17, Resources2.StringTable.GetString2(116344))
            .HeaderTextValue(18, Resources2.StringTable.GetString2(116378))
            .HeaderTextValue(19, Resources2.StringTable.GetString2(116400))

            ' Widths mostly match the other grid but are narrower in columns 0, 2, 3, 7, 9 to 12,
            ' 14, 15, 17 and 19, for example 380 against 400 for column 3.
            .ColWidth(0) = 50
            .ColDataType(0) = GetType(Boolean)

            .ColWidth(1) = 100
            .ColWidth(2) = 80
            .ColWidth(3) = 380
            .ColWidth(4) = 70
            .ColWidth(5) = 125
            .ColWidth(6) = 95
            .ColWidth(7) = 50
            .ColWidth(8) = 80
            .ColWidth(9) = 100
            .ColWidth(10) = 110
            .ColWidth(11) = 120
            .ColWidth(12) = 120
            .ColWidth(13) = 100
            .ColWidth(14) = 110
            .ColWidth(15) = 120

            .ColWidth(16) = 75
            .ColWidth(17) = 110
            .ColWidth(18) = 90
            .ColWidth(19) = 100
            .ExtendLastCol = False

            .ColHidden(0) = True


            ' Alignment per column is the same as in BuildCheckupGrid.
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(6) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(7) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(8) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(9) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(10) = DataGridViewContentAlignment.MiddleRight

            .ColAlignment(11) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(12) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(13) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(14) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(15) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(16) = DataGridViewContentAlignment.MiddleRight

            .ColAlignment(17) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(18) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(19) = DataGridViewContentAlignment.MiddleRight

            ' Unlike the other grid, which sets Row to 0, this one sets Row to 1.
            .Row = 1

            ' Compared with the other grid, column 1 is hidden here and column 7 stays visible.
            ' Column 16 is always hidden, whatever chkTuttiRegistri shows.
            .ColHidden(0) = True
            .ColHidden(1) = True
            .ColHidden(4) = True
            .ColHidden(8) = True
            .ColHidden(9) = True
            .ColHidden(13) = True
            .ColHidden(14) = True
            .ColHidden(15) = True
            .ColHidden(16) = True

            .ColHidden(18) = True

            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            .ReadOnly = False
            .MultiSelect = False
            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True

            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 24


            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .ExtendLastCol = False

            ' As in the other grid, the grid is left editable but only code can start an edit, and
            ' no column can be sorted by the user.
            .EditMode = DataGridViewEditMode.EditProgrammatically
            For Each c As DataGridViewColumn In .Columns
                c.SortMode = DataGridViewColumnSortMode.NotSortable
            Next

        End With
    End Sub


End Class

End Namespace
