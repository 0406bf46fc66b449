' Sets up the columns, fonts, colours, widths and button columns of gridGenitori, gridFigli and
' gridLista, passes gridAbbonamenti to a shared module routine for its own layout, and then calls
' LoadData. The font family and every header text come from numeric keys looked up through
' GetString2 in the imported string table. The indices of the added button columns are kept in
' form fields, so their positions can be compared later. These indices depend on the order in
' which columns are added or inserted here. LoadData runs last, after every grid has its final
' layout, so rows are filled into the finished column structure.
Imports Resources2.StringTable


Namespace QuickMastro
Partial Public Class frm_ETS_Tesserati
    Inherits System.Windows.Forms.Form

    Public WithEvents gridLista As UC_FLEXGRID.UC_DataGridView
    Public WithEvents gridAbbonamenti As UC_FLEXGRID.UC_DataGridView

    ''' <summary>
    ''' Position in gridLista of the first button column inserted by SetGriglia, which puts it at
    ''' the front, so the value is 0.
    ''' </summary>
    Private _hiddenColumnIndex As Integer
    ''' <summary>
    ''' Position in gridLista of the second inserted button column (DGVBtnPrint), which ends up at 1
    ''' just after the first.
    ''' </summary>
    Private _listSecondButtonColumn As Integer
    ''' <summary>
    ''' In the shown code this field and the next get a value only through the
    ''' rll_ETS_SetGrigliaAbbonamenti call, which receives both.
    ''' </summary>
    Private _deleteColumnIndex As Integer
    Private _expiryColumnIndex As Integer

    ''' <summary>
    ''' Builds all grid layouts in a fixed order and then loads data. Calling it again rebuilds each
    ''' grid from scratch, because every With block starts with Clear and IsNewTable.
    ''' </summary>
    Public Sub SetGriglia()

        ' gridGenitori has four data columns, with column 0 hidden, followed by two appended
        ' button columns. Its row count ends at 2, not 0 like the other grids.
        With gridGenitori
            .Clear()
            .RowCount = 1
            .FixedRows = 1
            .FixedCols = 0
            .BackColorFixed = System.Drawing.ColorTranslator.FromOle(RGB(190, 190, 190))
            .MultiSelect = False
            .SetGridStyle = 6
            ' Clear runs a second time after the fixed-row and style settings, so RowCount and
            ' ColumnCount below are set on an emptied grid.
            .Clear()
            .RowCount = 2
            .ColumnCount = 4
            .IsNewTable = True
            .Font = New Font(GetString2(14926), 8, FontStyle.Bold)
            .DefaultCellStyle.Font = New Font(GetString2(14926), 8, FontStyle.Regular)
            .ColumnHeadersVisible = True
            .ColumnHeadersDefaultCellStyle.Font = New Font(GetString2(14926), 8, FontStyle.Regular)
            .DefaultCellStyle.SelectionBackColor = Color.FromArgb(209, 234, 208)
            .DefaultCellStyle.SelectionForeColor = Color.Black
            .ColumnHeadersDefaultCellStyle.BackColor = Color.White
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.FromArgb(100, 107, 115)
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(236, 244, 252)
            .HeaderTextValue(0, GetString2(800128))
            .HeaderTextValue(1, GetString2(460622))
            .HeaderTextValue(2, GetString2(460640))
            .HeaderTextValue(3, GetString2(460652))

            .ColumnHeadersHeight = 20

            .ColWidth(0) = 70
            .ColWidth(1) = 160
            .ColWidth(2) = 160
            .ColWidth(3) = 110

            .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleLeft

            ' Column 0 still holds data but is not visible; its header uses the same key as column
            ' 0 of gridFigli and column 2 of gridLista.
            .ColHidden(0) = True

            Dim DGVBtn_Del As New DataGridViewButtonColumn
            DGVBtn_Del.Width = 35
            DGVBtn_Del.HeaderText = ""
            DGVBtn_Del.Text = GetString2(59918)
            DGVBtn_Del.Name = GetString2(800198)
            DGVBtn_Del.UseColumnTextForButtonValue = True
            ' Columns.Add returns the new column's position. If ColumnCount has left four columns,
            ' this returns 4 and the next Add returns 5.
            _filterIndex = .Columns.Add(DGVBtn_Del)

            Dim DGVBtn_Open As New DataGridViewButtonColumn
            DGVBtn_Open.Width = 35
            DGVBtn_Open.HeaderText = ""
            DGVBtn_Open.Text = GetString2(845162)
            DGVBtn_Open.Name = GetString2(800198)
            DGVBtn_Open.UseColumnTextForButtonValue = True
            ' This second button column comes after the delete button, so its index is one higher
            ' than _filterIndex.
            _parentLookupColumn = .Columns.Add(DGVBtn_Open)

            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .MultiSelect = False
            .AutoSize = False


        End With

        ' gridFigli repeats the gridGenitori setup with six data columns, hides columns 0 and 5,
        ' appends a single delete button, and starts with zero rows.
        With gridFigli
            .Clear()
            .RowCount = 1
            .FixedRows = 1
            .FixedCols = 0
            .BackColorFixed = System.Drawing.ColorTranslator.FromOle(RGB(190, 190, 190))
            .MultiSelect = False
            .SetGridStyle = 6
            .Clear()
            .RowCount = 0
            .ColumnCount = 6
            .IsNewTable = True
            .Font = New Font(GetString2(14926), 8, FontStyle.Bold)
            .DefaultCellStyle.Font = New Font(GetString2(14926), 8, FontStyle.Regular)
            .ColumnHeadersVisible = True
            .ColumnHeadersDefaultCellStyle.Font = New Font(GetString2(14926), 8, FontStyle.Regular)
            .DefaultCellStyle.SelectionBackColor = Color.FromArgb(209, 234, 208)
            .DefaultCellStyle.SelectionForeColor = Color.Black
            .ColumnHeadersDefaultCellStyle.BackColor = Color.White
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.FromArgb(100, 107, 115)
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(236, 244, 252)
            .HeaderTextValue(0, GetString2(800128))
            .HeaderTextValue(1, GetString2(460622))
            .HeaderTextValue(2, GetString2(460640))
            .HeaderTextValue(3, GetString2(460652))
            .HeaderTextValue(4, GetString2(845172))
            .HeaderTextValue(5, GetString2(830488))

            .ColumnHeadersHeight = 20

            .ColWidth(0) = 70
            .ColWidth(1) = 160
            .ColWidth(2) = 160
            .ColWidth(3) = 110
            .ColWidth(4) = 40
            .ColWidth(5) = 90

            .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleLeft

            .ColHidden(0) = True
            ' Column 5 has a header and width but stays hidden, so its values live in the grid
            ' without being shown.
            .ColHidden(5) = True

            Dim DGVBtn_Del As New DataGridViewButtonColumn
            DGVBtn_Del.Width = 35
            DGVBtn_Del.HeaderText = ""
            DGVBtn_Del.Text = GetString2(59918)
            DGVBtn_Del.Name = GetString2(800198)
            DGVBtn_Del.UseColumnTextForButtonValue = True
            ' With six data columns, this Add returns 6, which becomes the delete button's index
            ' for this grid.
            _childDeleteColumn = .Columns.Add(DGVBtn_Del)

            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .MultiSelect = False
            .AutoSize = False


        End With


        ' gridLista gets nineteen data columns, and then two button columns are inserted at the
        ' front rather than appended. This shifts every data column two places to the right.
        With gridLista
            .Clear()
            .RowCount = 1
            .FixedRows = 1
            .FixedCols = 0
            .BackColorFixed = System.Drawing.ColorTranslator.FromOle(RGB(190, 190, 190))
            .MultiSelect = False
            .SetGridStyle = 6
            .RowCount = 0
            .Clear()
            .ColumnCount = 19
            .IsNewTable = True
            .Font = New Font(GetString2(14926), 8, FontStyle.Bold)
            .DefaultCellStyle.Font = New Font(GetString2(14926), 8, FontStyle.Regular)
            .ColumnHeadersVisible = True
            .ColumnHeadersDefaultCellStyle.Font = New Font(GetString2(14926), 8, FontStyle.Regular)
            .DefaultCellStyle.SelectionBackColor = Color.FromArgb(209, 234, 208)
            .DefaultCellStyle.SelectionForeColor = Color.Black
            .ColumnHeadersDefaultCellStyle.BackColor = Color.White
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.FromArgb(100, 107, 115)
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(236, 244, 252)
            .HeaderTextValue(0, GetString2(47096))
            .HeaderTextValue(1, GetString2(800112))
            .HeaderTextValue(2, GetString2(800128))
            .HeaderTextValue(3, GetString2(772694))
            .HeaderTextValue(4, GetString2(460622))
            .HeaderTextValue(5, GetString2(460640))
            .HeaderTextValue(6, GetString2(460652))
            .HeaderTextValue(7, GetString2(834570))
            .HeaderTextValue(8, GetString2(834604))
            .HeaderTextValue(9, GetString2(132142))
            .HeaderTextValue(10, GetString2(132118))
            .HeaderTextValue(11, GetString2(257778))
            .HeaderTextValue(12, GetString2(460734))
            .HeaderTextValue(13, GetString2(580324))
            .HeaderTextValue(14, GetString2(268192))
            .HeaderTextValue(15, GetString2(845236))
            .HeaderTextValue(16, GetString2(845246))
            .HeaderTextValue(17, GetString2(847414))
            .HeaderTextValue(18, GetString2(847426))

            ' This header is taller (32) than the 20 used by the other two grids, which leaves
            ' room for longer header text.
            .ColumnHeadersHeight = 32

            ' Column 0 is typed Boolean before the inserts below, so after they run this column
            ' sits at position 2.
            .ColDataType(0) = GetType(Boolean)
            .ColWidth(0) = 26
            .ColWidth(1) = 75
            .ColWidth(2) = 70
            .ColWidth(3) = 90
            .ColWidth(4) = 200
            .ColWidth(5) = 200
            .ColWidth(6) = 120
            .ColWidth(7) = 80
            .ColWidth(8) = 90
            .ColWidth(9) = 110
            .ColWidth(10) = 200
            .ColWidth(11) = 80
            .ColWidth(12) = 120
            .ColWidth(13) = 70
            .ColWidth(14) = 70
            .ColWidth(15) = 80
            .ColWidth(16) = 80
            .ColWidth(17) = 50
            .ColWidth(18) = 80

            .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(7) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(8) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(11) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(17) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(18) = DataGridViewContentAlignment.MiddleCenter

            ' These hidden indices refer to positions before the two Insert calls. After the
            ' inserts, the hidden columns are at 2, 4, 11 and 12 through 16.
            .ColHidden(0) = True
            .ColHidden(2) = True
            .ColHidden(9) = True
            .ColHidden(10) = True
            .ColHidden(11) = True
            .ColHidden(12) = True
            .ColHidden(13) = True
            .ColHidden(14) = True

            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .MultiSelect = False
            .AutoSize = False

            Dim DGVBtn As New DataGridViewButtonColumn
            DGVBtn.Width = 60
            ' Insert at 0 pushes all nineteen existing columns one place right. The button's
            ' properties are set after insertion, which works because DGVBtn is still the same
            ' object that sits in the grid.
            .Columns.Insert(0, DGVBtn)
            DGVBtn.HeaderText = ""
            DGVBtn.Text = GetString2(42018)
            DGVBtn.Name = GetString2(800198)
            DGVBtn.UseColumnTextForButtonValue = True
            ' The value is fixed at 0 because Insert was given position 0, not a value returned by
            ' the grid.
            _hiddenColumnIndex = 0

            Dim DGVBtnPrint As New DataGridViewButtonColumn
            DGVBtnPrint.Width = 60
            ' Inserting at 1 puts this button after DGVBtn and shifts the data columns once more,
            ' for a total offset of two.
            .Columns.Insert(1, DGVBtnPrint)
            DGVBtnPrint.HeaderText = ""
            DGVBtnPrint.Text = GetString2(4272)
            DGVBtnPrint.Name = GetString2(832168)
            DGVBtnPrint.UseColumnTextForButtonValue = True
            _listSecondButtonColumn = 1

            ' The value 2 matches the number of button columns inserted ahead of the data columns
            ' in gridLista.
            _childCount = 2


        End With

        ' The subscriptions grid layout is handled by a module routine. Nothing else in this
        ' method assigns the two index fields passed to it.
        Call Mod_VARIE_ETS.rll_ETS_SetGrigliaAbbonamenti(gridAbbonamenti, _deleteColumnIndex, _expiryColumnIndex)

        ' This comes last so the data is loaded into grids whose columns, hidden flags and button
        ' positions are already final.
        Call Me.LoadData()
    End Sub
End Class
End Namespace
