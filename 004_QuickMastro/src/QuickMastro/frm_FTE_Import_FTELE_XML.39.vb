' Sets up the column layout of four grids on the form: the main list DGWLista, DGW_ABB_ALIQIVA,
' gridAliqCosti and gridModPag. For each grid it sets header text from Resources2.StringTable,
' column widths, alignment, visibility and edit mode. ConfigureImportGrid inserts four extra
' columns ahead of the data columns and stores their indices in the private fields, so data
' columns are addressed as BaseColumn + n. The public pubIsAcquisti flag, read during that call,
' chooses which of those columns show and how wide some are. CreateGrigliaCOSTI lays out the two
' remaining grids only when called without a data string, and fills the first column of gridModPag
' with 23 fixed labels.
Namespace QuickMastro
Partial Public Class frm_FTE_Import_FTELE_XML
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' ConfigureImportGrid reads this flag once to pick widths and hidden columns, and nothing in
    ''' this file reapplies the layout, so it must be set before that call.
    ''' </summary>
    Public pubIsAcquisti As Boolean
    ''' <summary>
    ''' Index of the second inserted button column, set to 3 to match its Insert position.
    ''' </summary>
    Private _buttonColumnIndex As Integer
    ''' <summary>
    ''' Index of the first inserted button column, set to 2 to match its Insert position.
    ''' </summary>
    Private _columnIndexE As Integer
    ''' <summary>
    ''' Ends at 4, the index of the last inserted column, so data column n sits at index 4 + n; for
    ''' example BaseColumn + 3 is index 7.
    ''' </summary>
    Private BaseColumn As Integer
    ''' <summary>
    ''' Index 1, the inserted text column, which is hidden or shown according to pubIsAcquisti.
    ''' </summary>
    Private SkipColumnIndex As Integer
    ''' <summary>
    ''' Set to 4, the index of the inserted image column, the last of the four columns placed before
    ''' the data columns.
    ''' </summary>
    Private DetailColumnLimit As Integer

    ''' <summary>
    ''' Builds DGWLista as the checkbox column 0, four inserted columns at 1 to 4, then 26 data
    ''' columns, and records the inserted positions in the fields so the layout and the indices stay
    ''' in step.
    ''' </summary>
    Private Sub ConfigureImportGrid(Optional ByVal pStrData As String = "")

        Dim c As UC_FLEXGRID.UC_DataGridView
        c = DGWLista

        c.SetGridStyle = UC_FLEXGRID.UC_DataGridView.GridStyle.STData
        DGWLista.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        c.RowCount = 0
        c.Cols = 1

        Dim intCols As Integer
        intCols = 27

        c.Cols = intCols
        c.Clear()
        c.IsNewTable = True


        ' Headers are bold and cells regular, both in the font family read from the same string
        ' table entry.
        c.Font = New Font(Resources2.StringTable.GetString2(14926), 8, FontStyle.Bold)
        DGWLista.DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(14926), 8, FontStyle.Regular)
        DGWLista.DefaultCellStyle.ForeColor = Color.Black
        DGWLista.AlternatingRowsDefaultCellStyle.ForeColor = Color.Black

        BaseColumn = 0 'riservato colonna di spunta sempre vista

        ' The text column goes to index 1, right after the checkbox column. It takes the same
        ' format string (1114) as the DateTime column at BaseColumn + 3, so both display values
        ' the same way.
        Dim column As New DataGridViewTextBoxColumn
        column.Width = 70
        column.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        column.HeaderText = Resources2.StringTable.GetString2(1003230)
        column.DefaultCellStyle.Format = Resources2.StringTable.GetString2(1114)
        ' Insert shifts every existing column from index 1 onward one place right, which is why
        ' the data headers below are offset by BaseColumn rather than fixed.
        DGWLista.Columns.Insert(1, column)

        SkipColumnIndex = 1
        ' BaseColumn is raised after each insert so it always equals the index of the last
        ' inserted column.
        BaseColumn += 1

        Dim dgvbc As New DataGridViewButtonColumn
        dgvbc.Width = 60
        dgvbc.HeaderText = Resources2.StringTable.GetString2(365456)
        dgvbc.Text = Resources2.StringTable.GetString2(42018)
        dgvbc.Name = Resources2.StringTable.GetString2(842452)
        ' With this set, every button in the column shows the column's Text instead of the cell
        ' value.
        dgvbc.UseColumnTextForButtonValue = True
        DGWLista.Columns.Insert(2, dgvbc)

        ' Must equal the Insert index above; if the insert order changes, this and the other
        ' stored indices must change with it.
        _columnIndexE = 2

        BaseColumn += 1

        Dim dgvbcImport As New DataGridViewButtonColumn
        dgvbcImport.Width = 60
        dgvbcImport.HeaderText = Resources2.StringTable.GetString2(906456)
        dgvbcImport.Text = Resources2.StringTable.GetString2(1003262)
        dgvbcImport.Name = Resources2.StringTable.GetString2(800198)
        dgvbcImport.UseColumnTextForButtonValue = True
        DGWLista.Columns.Insert(3, dgvbcImport)

        _buttonColumnIndex = 3

        BaseColumn += 1

        Dim dgvic As New DataGridViewImageColumn
        ' The image is the column default, shown in each cell whose value has not been set.
        dgvic.Image = pictureClip.Image
        dgvic.Width = 40
        dgvic.HeaderText = Resources2.StringTable.GetString2(1003282)
        dgvic.Name = Resources2.StringTable.GetString2(1003282)
        DGWLista.Columns.Insert(4, dgvic)

        DetailColumnLimit = 4


        BaseColumn += 1

        Dim total_colonne As Integer = c.ColumCount

        ' Column 0 is the checkbox column. The data headers run from BaseColumn + 1 to BaseColumn
        ' + 26, indices 5 to 30. That is 31 columns: column 0, the four inserted columns and 26
        ' data columns.
        c.HeaderTextValue(0, Resources2.StringTable.GetString2(396140))
        c.HeaderTextValue(BaseColumn + 1, Resources2.StringTable.GetString2(179682))
        c.HeaderTextValue(BaseColumn + 2, Resources2.StringTable.GetString2(1003298))
        c.HeaderTextValue(BaseColumn + 3, Resources2.StringTable.GetString2(388268))
        c.HeaderTextValue(BaseColumn + 4, Resources2.StringTable.GetString2(1003310))
        c.HeaderTextValue(BaseColumn + 5, Resources2.StringTable.GetString2(388802))
        c.HeaderTextValue(BaseColumn + 6, Resources2.StringTable.GetString2(1003334))
        c.HeaderTextValue(BaseColumn + 7, Resources2.StringTable.GetString2(347832))
        c.HeaderTextValue(BaseColumn + 8, Resources2.StringTable.GetString2(412958))
        c.HeaderTextValue(BaseColumn + 9, Resources2.StringTable.GetString2(1003374))
        c.HeaderTextValue(BaseColumn + 10, Resources2.StringTable.GetString2(461796))
        c.HeaderTextValue(BaseColumn + 11, Resources2.StringTable.GetString2(853842))
        c.HeaderTextValue(BaseColumn + 12, Resources2.StringTable.GetString2(414476))
        c.HeaderTextValue(BaseColumn + 13, Resources2.StringTable.GetString2(1003394))
        c.HeaderTextValue(BaseColumn + 14, Resources2.StringTable.GetString2(227144))
        c.HeaderTextValue(BaseColumn + 15, Resources2.StringTable.GetString2(1003408))
        c.HeaderTextValue(BaseColumn + 16, Resources2.StringTable.GetString2(14722))
        c.HeaderTextValue(BaseColumn + 17, Resources2.StringTable.GetString2(1003424))
        c.HeaderTextValue(BaseColumn + 18, Resources2.StringTable.GetString2(113442))
        c.HeaderTextValue(BaseColumn + 19, Resources2.StringTable.GetString2(678770))
        c.HeaderTextValue(BaseColumn + 20, Resources2.StringTable.GetString2(1003452))
        c.HeaderTextValue(BaseColumn + 21, Resources2.StringTable.GetString2(1003468))
        c.HeaderTextValue(BaseColumn + 22, Resources2.StringTable.GetString2(1003494))
        c.HeaderTextValue(BaseColumn + 23, Resources2.StringTable.GetString2(1003550))
        c.HeaderTextValue(BaseColumn + 24, Resources2.StringTable.GetString2(1003588))
        c.HeaderTextValue(BaseColumn + 25, Resources2.StringTable.GetString2(921698))
        c.HeaderTextValue(BaseColumn + 26, Resources2.StringTable.GetString2(1003606))

        DGWLista.ColumnHeadersVisible = True

        ' Column 0 holds Booleans for the check marks. Index 7 holds DateTime so that its cells
        ' take the date format applied below.
        c.set_ColDataType(0, GetType(System.Boolean))
        DGWLista.Columns(BaseColumn + 3).ValueType = GetType(System.DateTime)


        ' BaseColumn + 14, + 16 and + 17 get no width because they are always hidden further down.
        c.set_ColWidth(0, 35)
        c.set_ColWidth(BaseColumn + 1, 35)
        c.set_ColWidth(BaseColumn + 2, 40)
        c.set_ColWidth(BaseColumn + 3, 70)
        c.set_ColWidth(BaseColumn + 4, 100)
        c.set_ColWidth(BaseColumn + 5, 45)
        c.set_ColWidth(BaseColumn + 6, 240)
        c.set_ColWidth(BaseColumn + 7, 115)
        c.set_ColWidth(BaseColumn + 8, 90)
        c.set_ColWidth(BaseColumn + 9, 120)
        c.set_ColWidth(BaseColumn + 10, 120)
        c.set_ColWidth(BaseColumn + 11, 40)
        c.set_ColWidth(BaseColumn + 12, 90)
        c.set_ColWidth(BaseColumn + 13, 45)
        c.set_ColWidth(BaseColumn + 15, 110)
        c.set_ColWidth(BaseColumn + 18, 70)
        c.set_ColWidth(BaseColumn + 19, 75)
        c.set_ColWidth(BaseColumn + 20, 80)
        c.set_ColWidth(BaseColumn + 21, 120)
        c.set_ColWidth(BaseColumn + 22, 115)
        c.set_ColWidth(BaseColumn + 23, 90)
        c.set_ColWidth(BaseColumn + 24, 50)
        c.set_ColWidth(BaseColumn + 25, 50)
        c.set_ColWidth(BaseColumn + 26, 50)

        ' The format reuses string 1114, the same one as the inserted text column at index 1.
        DGWLista.Columns(BaseColumn + 3).DefaultCellStyle.Format = Resources2.StringTable.GetString2(1114)

        'SE NO VIENE UTILIZZATO LO XML TESTATA TRADIZIONALE E NE TOGLIE LE COLONNE
        If Not pubIsAcquisti Then
            ' This branch runs after the base widths, so it overrides them. For example BaseColumn
            ' + 6 goes from 240 to 150, + 21 from 120 to 200, and + 22 from 115 to 120.
            c.set_ColWidth(BaseColumn + 6, 150)
            c.set_ColWidth(BaseColumn + 21, 200)
            c.set_ColWidth(BaseColumn + 22, 120)
            c.set_ColHidden(SkipColumnIndex, True)
        Else
            ' In this mode index 22 (BaseColumn + 18) is hidden and the text column at index 1 is
            ' shown. In the other mode the reverse holds.
            c.set_ColHidden(BaseColumn + 18, True)
            c.set_ColHidden(SkipColumnIndex, False)
        End If

        ' BaseColumn + 18 gets no alignment of its own, so when it is visible (pubIsAcquisti
        ' False) it keeps the grid's default cell alignment.
        c.set_ColAlignment(0, DataGridViewContentAlignment.MiddleCenter)
        c.set_ColAlignment(BaseColumn + 1, DataGridViewContentAlignment.MiddleCenter)
        c.set_ColAlignment(BaseColumn + 2, DataGridViewContentAlignment.MiddleCenter)
        c.set_ColAlignment(BaseColumn + 3, DataGridViewContentAlignment.MiddleCenter)
        c.set_ColAlignment(BaseColumn + 4, DataGridViewContentAlignment.MiddleCenter)
        c.set_ColAlignment(BaseColumn + 5, DataGridViewContentAlignment.MiddleLeft)
        c.set_ColAlignment(BaseColumn + 6, DataGridViewContentAlignment.MiddleLeft)
        c.set_ColAlignment(BaseColumn + 7, DataGridViewContentAlignment.MiddleLeft)
        c.set_ColAlignment(BaseColumn + 8, DataGridViewContentAlignment.MiddleLeft)
        c.set_ColAlignment(BaseColumn + 9, DataGridViewContentAlignment.MiddleCenter)
        c.set_ColAlignment(BaseColumn + 10, DataGridViewContentAlignment.MiddleCenter)
        c.set_ColAlignment(BaseColumn + 11, DataGridViewContentAlignment.MiddleCenter)
        c.set_ColAlignment(BaseColumn + 12, DataGridViewContentAlignment.MiddleRight)
        c.set_ColAlignment(BaseColumn + 13, DataGridViewContentAlignment.MiddleCenter)
        c.set_ColAlignment(BaseColumn + 15, DataGridViewContentAlignment.MiddleLeft)
        c.set_ColAlignment(BaseColumn + 19, DataGridViewContentAlignment.MiddleLeft)
        c.set_ColAlignment(BaseColumn + 21, DataGridViewContentAlignment.MiddleLeft)
        c.set_ColAlignment(BaseColumn + 22, DataGridViewContentAlignment.MiddleLeft)
        c.set_ColAlignment(BaseColumn + 23, DataGridViewContentAlignment.MiddleLeft)
        c.set_ColAlignment(BaseColumn + 24, DataGridViewContentAlignment.MiddleCenter)
        c.set_ColAlignment(BaseColumn + 25, DataGridViewContentAlignment.MiddleCenter)

        ' These columns are hidden in both modes: indices 5, 6, 18, 20, 21, 24 and 30.
        c.set_ColHidden(BaseColumn + 1, True)
        c.set_ColHidden(BaseColumn + 2, True)

        c.set_ColHidden(BaseColumn + 14, True)
        c.set_ColHidden(BaseColumn + 16, True)
        c.set_ColHidden(BaseColumn + 17, True)

        c.set_ColHidden(BaseColumn + 20, True)
        c.set_ColHidden(BaseColumn + 26, True)

        ' Cells enter edit mode only when code begins an edit, so typing or double-clicking does
        ' not change the list.
        DGWLista.EditMode = DataGridViewEditMode.EditProgrammatically
        DGWLista.AllowUserToResizeColumns = True
        DGWLista.AllowUserToResizeRows = True
        DGWLista.MultiSelect = False

        ' This only clears the local reference; the grid keeps its configuration.
        c = Nothing

    End Sub


    ''' <summary>
    ''' Lays out DGW_ABB_ALIQIVA as four plain columns with no inserted ones, so its indices are
    ''' used directly.
    ''' </summary>
    Private Sub ConfigureAbbAliquivaGrid()

        Dim c As UC_FLEXGRID.UC_DataGridView

        c = DGW_ABB_ALIQIVA

        c.SetGridStyle = UC_FLEXGRID.UC_DataGridView.GridStyle.STData
        DGW_ABB_ALIQIVA.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
        c.RowCount = 0
        c.Cols = 4

        c.IsNewTable = True
        c.Font = New Font(Resources2.StringTable.GetString2(14926), 8, FontStyle.Bold)
        DGW_ABB_ALIQIVA.DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(14926), 8, FontStyle.Regular)
        DGW_ABB_ALIQIVA.DefaultCellStyle.ForeColor = Color.Black
        DGW_ABB_ALIQIVA.AlternatingRowsDefaultCellStyle.ForeColor = Color.Black

        c.HeaderTextValue(0, Resources2.StringTable.GetString2(2710))

        ' Columns 1 and 3 share string 7384, the same header entry used for columns 2, 4, 6 and 8
        ' of gridAliqCosti and column 2 of gridModPag.
        c.HeaderTextValue(1, Resources2.StringTable.GetString2(7384))
        c.HeaderTextValue(2, Resources2.StringTable.GetString2(230186))
        c.HeaderTextValue(3, Resources2.StringTable.GetString2(7384))

        DGW_ABB_ALIQIVA.ColumnHeadersVisible = True

        c.set_ColWidth(0, 60)
        c.set_ColWidth(1, 250)
        c.set_ColWidth(2, 65)
        c.set_ColWidth(3, 320)


        c.set_ColAlignment(0, DataGridViewContentAlignment.MiddleCenter)
        c.set_ColAlignment(1, DataGridViewContentAlignment.MiddleLeft)
        c.set_ColAlignment(2, DataGridViewContentAlignment.MiddleCenter)
        c.set_ColAlignment(3, DataGridViewContentAlignment.MiddleLeft)

        ' Unlike DGWLista, a cell enters edit mode as soon as it becomes current, so users type
        ' straight into this grid.
        DGW_ABB_ALIQIVA.EditMode = DataGridViewEditMode.EditOnEnter


        c = Nothing

    End Sub

    ''' <summary>
    ''' Does all its work only when pStrData is empty, which is the default; a call with any
    ''' non-empty value leaves both grids and the tab text unchanged.
    ''' </summary>
    Private Sub CreateGrigliaCOSTI(Optional ByVal pStrData As String = "")

        If pStrData = "" Then

            ' TabPages(1) needs the tab control to have at least two pages, otherwise the indexer
            ' throws ArgumentOutOfRangeException.
            tabControlMain.TabPages(1).Text = Resources2.StringTable.GetString2(1003632)

            With gridAliqCosti
                .SetGridStyle = UC_FLEXGRID.UC_DataGridView.GridStyle.STData
                gridAliqCosti.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .RowCount = 0
                ' The nine columns are column 0 followed by four pairs, each a narrow 60-wide
                ' column and a 180-wide column headed with string 7384, at indices 1-2, 3-4, 5-6
                ' and 7-8.
                .Cols = 9
                .IsNewTable = True
                ' Unlike the other grids, this one uses a different font family entry and a
                ' regular header style instead of bold.
                gridAliqCosti.Font = New Font(Resources2.StringTable.GetString2(26250), 8, FontStyle.Regular)
                gridAliqCosti.DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(26250), 8, FontStyle.Regular)
                .HeaderTextValue(0, Resources2.StringTable.GetString2(46672))
                .HeaderTextValue(1, Resources2.StringTable.GetString2(1003718))
                .HeaderTextValue(2, Resources2.StringTable.GetString2(7384))
                .HeaderTextValue(3, Resources2.StringTable.GetString2(1003748))
                .HeaderTextValue(4, Resources2.StringTable.GetString2(7384))
                .HeaderTextValue(5, Resources2.StringTable.GetString2(1003778))
                .HeaderTextValue(6, Resources2.StringTable.GetString2(7384))
                .HeaderTextValue(7, Resources2.StringTable.GetString2(1003808))
                .HeaderTextValue(8, Resources2.StringTable.GetString2(7384))
                gridAliqCosti.ColumnHeadersVisible = True

                .set_ColWidth(0, 50)
                .set_ColWidth(1, 60)
                .set_ColWidth(2, 180)
                .set_ColWidth(3, 60)
                .set_ColWidth(4, 180)
                .set_ColWidth(5, 60)
                .set_ColWidth(6, 180)
                .set_ColWidth(7, 60)
                .set_ColWidth(8, 180)

                .set_ColAlignment(0, System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter)
                .set_ColAlignment(1, System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft)
                .set_ColAlignment(2, System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft)
                .set_ColAlignment(3, System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft)
                .set_ColAlignment(4, System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft)
                .set_ColAlignment(5, System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft)
                .set_ColAlignment(6, System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft)
                .set_ColAlignment(7, System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft)
                .set_ColAlignment(8, System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft)
                gridAliqCosti.EditMode = DataGridViewEditMode.EditOnEnter
                ' RowCount is reset to 0 after the layout, so the grid starts with no rows.
                .RowCount = 0
            End With

            With gridModPag
                .SetGridStyle = UC_FLEXGRID.UC_DataGridView.GridStyle.STData
                gridModPag.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
                .RowCount = 0
                .Cols = 3
                .IsNewTable = True
                ' Size 7 is used for both headers and cells, one point smaller than the other
                ' grids.
                gridModPag.Font = New Font(Resources2.StringTable.GetString2(14926), 7, FontStyle.Regular)

                gridModPag.DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(14926), 7, FontStyle.Regular)

                .HeaderTextValue(0, Resources2.StringTable.GetString2(1003838))
                .HeaderTextValue(1, Resources2.StringTable.GetString2(315988))
                .HeaderTextValue(2, Resources2.StringTable.GetString2(7384))

                gridModPag.ColumnHeadersVisible = True

                .set_ColWidth(0, 230)
                .set_ColWidth(1, 65)
                .set_ColWidth(2, 250)

                .set_ColAlignment(0, System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft)
                .set_ColAlignment(1, System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft)
                .set_ColAlignment(2, System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft)

                gridModPag.EditMode = DataGridViewEditMode.EditOnEnter

                ' The 23 rows must exist before set_TextMatrix writes rows 0 to 22. Only column 0
                ' gets a label; columns 1 and 2 start empty and can be typed into under
                ' EditOnEnter.
                .RowCount = 23
                .set_TextMatrix(0, 0, Resources2.StringTable.GetString2(1003868))
                .set_TextMatrix(1, 0, Resources2.StringTable.GetString2(1003898))
                .set_TextMatrix(2, 0, Resources2.StringTable.GetString2(1003926))
                .set_TextMatrix(3, 0, Resources2.StringTable.GetString2(1003974))
                .set_TextMatrix(4, 0, Resources2.StringTable.GetString2(1004038))
                .set_TextMatrix(5, 0, Resources2.StringTable.GetString2(1004068))
                .set_TextMatrix(6, 0, Resources2.StringTable.GetString2(1004114))
                .set_TextMatrix(7, 0, Resources2.StringTable.GetString2(1004166))
                .set_TextMatrix(8, 0, Resources2.StringTable.GetString2(1004216))
                .set_TextMatrix(9, 0, Resources2.StringTable.GetString2(1004236))
                .set_TextMatrix(10, 0, Resources2.StringTable.GetString2(1004270))
                .set_TextMatrix(11, 0, Resources2.StringTable.GetString2(1004304))
                .set_TextMatrix(12, 0, Resources2.StringTable.GetString2(1004326))
                .set_TextMatrix(13, 0, Resources2.StringTable.GetString2(1004346))
                .set_TextMatrix(14, 0, Resources2.StringTable.GetString2(1004392))
                .set_TextMatrix(15, 0, Resources2.StringTable.GetString2(1004492))
                .set_TextMatrix(16, 0, Resources2.StringTable.GetString2(1004552))
                .set_TextMatrix(17, 0, Resources2.StringTable.GetString2(1004610))
                .set_TextMatrix(18, 0, Resources2.StringTable.GetString2(1004676))
                .set_TextMatrix(19, 0, Resources2.StringTable.GetString2(1004724))
                .set_TextMatrix(20, 0, Resources2.StringTable.GetString2(1004782))
                .set_TextMatrix(21, 0, Resources2.StringTable.GetString2(1004838))
                .set_TextMatrix(22, 0, Resources2.StringTable.GetString2(1004918))

                ' Fixed column order and no auto-sizing keep the widths set above and keep each
                ' row's label in column 0.
                gridModPag.AllowUserToOrderColumns = False
                gridModPag.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
                gridModPag.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
                ' IsNewTable is set back to False only here, after the rows are filled; the other
                ' grids configured in this file leave it True.
                gridModPag.IsNewTable = False

            End With
        End If


    End Sub

End Class
End Namespace
