' Loads the ETS configuration screen. LoadTabelle reads one record source twice. The first pass
' builds the option list for a combo column. The second pass sorts each record into one or more of
' nine grids, based on markers found in its Prov field. Between the two passes it lays out every
' data grid, appends a delete-image column and stores that column's index in a form field for each
' grid. Afterwards it pads and numbers the grids, reads the mail-server settings through
' RunUnorderedBatch, loads five email templates, and fills dgModelloRic from a semicolon-separated
' file when that file exists. The combo list has to be complete before gridListaAbbonamenti is set
' up, because column 7 takes the list at setup time.
Imports Apollo.ApolloAPI

Namespace QuickMastro
Partial Class frm_ETS_Configura
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' The steps run in a fixed order: build the combo list, lay out the grids, fill them, pad and
    ''' number them, read the mail settings, load the templates, then set up the return-model grid.
    ''' Rows are added and later numbered by column position, so each filling step depends on the
    ''' column layout made before it.
    ''' </summary>
    Public Sub LoadTabelle()
        ' Holds the text given to column 7 of gridListaAbbonamenti as its combo list. It starts
        ' with resource string 480 and gains one entry per qualifying record. It is searched again
        ' in the second pass to preselect each subscription's entry.
        Dim qModAbbonamento As String

        qModAbbonamento = Resources2.StringTable.GetString2(480)
        ' The sx_ calls below read records only when RunQuaternaryTagSync returns True. On False
        ' the loop is skipped and the combo list keeps only its starting text.
        If Data.BatchRunner.RunQuaternaryTagSync("", True) Then
            sx_CloseIndexes()
            Dim XX As Integer = 1

            ' The loop ends as soon as sx_Eof returns any nonzero value. If the source is already
            ' at its end, no entries are added and the combo list keeps its starting text.
            Do Until sx_Eof() <> 0
                Dim DESCRIZ = sx_GetString(Resources2.StringTable.GetString2(31266))
                Dim Prov = sx_GetString(Resources2.StringTable.GetString2(240000))
                ' TrimEnd removes trailing padding from VirtualeRif, so padding never enters the
                ' combo text between entries.
                Dim VirtualeRif = sx_GetString(Resources2.StringTable.GetString2(31282)).TrimEnd()

                ' Only records whose Prov contains the marker string 800084 add an entry. The
                ' second pass uses the same test to put rows into gridModPagamento, so the combo
                ' offers the same records that gridModPagamento lists.
                If Prov.Contains(Resources2.StringTable.GetString2(800084)) Then
                    With gridModPagamento
                        ' Each entry is the separator from 31402, then DESCRIZ, then the string
                        ' 45662, then VirtualeRif. With two qualifying records the text is: start
                        ' text, separator, D1, middle, V1, separator, D2, middle, V2. The
                        ' separator at the head of each entry is what the lookup in the second
                        ' pass searches for.
                        qModAbbonamento &= Resources2.StringTable.GetString2(31402) & DESCRIZ & Resources2.StringTable.GetString2(45662) & VirtualeRif
                        XX += 1
                    End With
                End If

                ' sx_Skip sits outside the If, so records that fail the marker test still advance
                ' the cursor. If it were inside, the first non-matching record would repeat
                ' forever.
                sx_Skip(1)
            Loop

            ' The source is closed before grid setup. The second pass opens it again with the same
            ' RunQuaternaryTagSync call.
            sx_Close()
        End If

        ' Subscription grid with eight data columns. It is the only grid whose column 7 is a combo
        ' filled from qModAbbonamento and whose columns 4 and 5 carry a date format.
        With gridListaAbbonamenti
            .Clear()
            .RowCount = 1
            .FixedRows = 1
            .FixedCols = 0
            .BackColorFixed = ColorTranslator.FromOle(RGB(190, 190, 190))
            .MultiSelect = False
            .SetGridStyle = 6

            ' The grid is first given one fixed row, then its row count is dropped to 0, so it
            ' starts with no data rows. Rows arrive only through AddItem in the second pass and
            ' the 50 padding rows. Every data grid below follows this same sequence.
            .RowCount = 0
            .ColumnCount = 8 ' 0 -> Check per stampa, 1 -> Coder ETS, 2 -> descrizione abbonamento, 

            ' 3 -> Quota, 4 -> Data Inizio, 5 -> Data Fine,6 -> Codice Comunicativo, 7 -> Modalità Pagamento

            .IsNewTable = True
            ' Each grid uses the font family named by resource 14926 at 8 points. The grid-level
            ' font is bold, while cells and column headers use the regular style set just after.
            .Font = New Font(Resources2.StringTable.GetString2(14926), 8, FontStyle.Bold)
            .DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(14926), 8, FontStyle.Regular)
            .ColumnHeadersVisible = True
            .ColumnHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(14926), 8, FontStyle.Regular)
            .DefaultCellStyle.SelectionBackColor = Color.FromArgb(209, 234, 208)
            .DefaultCellStyle.SelectionForeColor = Color.Black
            .ColumnHeadersDefaultCellStyle.BackColor = Color.White
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.FromArgb(100, 107, 115)
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(236, 244, 252)
            ' Header keys reuse the field keys read in the record loops. Column 1 uses 31266, as
            ' Descr does, and column 3 uses 28878, as quota does. This keeps each header paired
            ' with the field placed under it.
            .HeaderTextValue(0, Resources2.StringTable.GetString2(47096))
            .HeaderTextValue(1, Resources2.StringTable.GetString2(31266))
            .HeaderTextValue(2, Resources2.StringTable.GetString2(28800))
            .HeaderTextValue(3, Resources2.StringTable.GetString2(28878))
            .HeaderTextValue(4, Resources2.StringTable.GetString2(820220))
            .HeaderTextValue(5, Resources2.StringTable.GetString2(820248))
            .HeaderTextValue(6, Resources2.StringTable.GetString2(820272))
            .HeaderTextValue(7, Resources2.StringTable.GetString2(820288))
            .ColumnHeadersHeight = 32

            ' Column 0 holds a Boolean, shown as a check cell. Column 7 is typed as ComboBox so
            ' that it works with the list assigned through ColComboList.
            .ColDataType(0) = GetType(Boolean)
            .ColDataType(7) = GetType(ComboBox)

            .ColWidth(0) = 26
            .ColWidth(1) = 70
            .ColWidth(2) = 180
            .ColWidth(3) = 85
            .ColWidth(4) = 55
            .ColWidth(5) = 55
            .ColWidth(6) = 50
            .ColWidth(7) = 185

            ' qModAbbonamento is complete at this point, because the first reading loop has
            ' already finished. This is why that loop runs before the grid setup.
            .ColComboList(7) = qModAbbonamento

            ' Both date columns share one format string from resource 820308.
            .Columns(4).DefaultCellStyle.Format = Resources2.StringTable.GetString2(820308) 'DATA INIZIO

            .Columns(5).DefaultCellStyle.Format = Resources2.StringTable.GetString2(820308) 'DATA FINE

            .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleRight

            ' Columns 0 and 1 are hidden but still hold data. Column 1 receives the row number
            ' after loading, and the numbering loop reads it back.
            .ColHidden(0) = True
            .ColHidden(1) = True

            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            ' EditOnEnter starts editing as soon as a cell is entered, so the combo in column 7
            ' opens for editing without an extra click.
            .EditMode = DataGridViewEditMode.EditOnEnter
            .MultiSelect = False
            .AutoSize = False

            ' The delete-image column is added after ColumnCount is set, so it always becomes the
            ' last column. It takes its picture from the PB_Delete control.
            Dim ColImageDel As New DataGridViewImageColumn
            ColImageDel.Image = PB_Delete.Image
            ColImageDel.Width = 40

            ColImageDel.HeaderText = ""
            ColImageDel.Name = Resources2.StringTable.GetString2(820322)

            .Columns.Add(ColImageDel)

            ' Gets the index of the delete column just added. The grid has 8 columns (indexes 0 to
            ' 7), the image column makes the count 9, and 9 - 1 gives 8.
            _pendingCount = .ColumnCount - 1
        End With

        ' Payment-method grid with six data columns. Each row is built from Descr, VirtualeRif,
        ' amount, ModPag and taxid, and these land in columns 1 to 5 in that order.
        With gridModPagamento
            .Clear()
            .RowCount = 1
            .FixedRows = 1
            .FixedCols = 0
            .BackColorFixed = ColorTranslator.FromOle(RGB(190, 190, 190))
            .MultiSelect = False
            .SetGridStyle = 6

            .RowCount = 0
            .ColumnCount = 6

            .IsNewTable = True
            .Font = New Font(Resources2.StringTable.GetString2(14926), 8, FontStyle.Bold)
            .DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(14926), 8, FontStyle.Regular)
            .ColumnHeadersVisible = True
            .ColumnHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(14926), 8, FontStyle.Regular)
            .DefaultCellStyle.SelectionBackColor = Color.FromArgb(209, 234, 208)
            .DefaultCellStyle.SelectionForeColor = Color.Black
            .ColumnHeadersDefaultCellStyle.BackColor = Color.White
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.FromArgb(100, 107, 115)
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(236, 244, 252)
            .HeaderTextValue(0, Resources2.StringTable.GetString2(47096))
            .HeaderTextValue(1, Resources2.StringTable.GetString2(31266))
            .HeaderTextValue(2, Resources2.StringTable.GetString2(28800))
            .HeaderTextValue(3, Resources2.StringTable.GetString2(28878))
            .HeaderTextValue(4, Resources2.StringTable.GetString2(820272))
            .HeaderTextValue(5, Resources2.StringTable.GetString2(800256))
            .ColumnHeadersHeight = 32

            .ColDataType(0) = GetType(Boolean)

            .ColWidth(0) = 26
            .ColWidth(1) = 70
            .ColWidth(2) = 200
            .ColWidth(3) = 90
            .ColWidth(4) = 60
            .ColWidth(5) = 70

            ' Columns 3 (amount) and 5 (taxid) stay in the grid for later reads but are not shown.
            ' Together with columns 0 and 1 hidden below, only columns 2 and 4 and the delete
            ' column are visible.
            .ColHidden(3) = True
            .ColHidden(5) = True

            .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleRight

            .ColHidden(0) = True
            .ColHidden(1) = True

            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditOnEnter
            .MultiSelect = False
            .AutoSize = False

            Dim ColImageDel As New DataGridViewImageColumn
            ColImageDel.Image = PB_Delete.Image
            ColImageDel.Width = 40

            ColImageDel.HeaderText = ""
            ColImageDel.Name = Resources2.StringTable.GetString2(820322)

            .Columns.Add(ColImageDel)

            ' Six data columns (indexes 0 to 5) put the delete column at index 6.
            _paymentPropagateColumn = .ColumnCount - 1
        End With

        ' gridProfessioni, gridIstruttori, gridSponsor, gridAltri and gridCariche share one
        ' three-column layout: a check cell, a hidden number and a description column. Their rows
        ' carry only Descr and VirtualeRif.
        With gridProfessioni
            .Clear()
            .RowCount = 1
            .FixedRows = 1
            .FixedCols = 0
            .BackColorFixed = ColorTranslator.FromOle(RGB(190, 190, 190))
            .MultiSelect = False
            .SetGridStyle = 6

            .RowCount = 0
            .ColumnCount = 3

            .IsNewTable = True
            .Font = New Font(Resources2.StringTable.GetString2(14926), 8, FontStyle.Bold)
            .DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(14926), 8, FontStyle.Regular)
            .ColumnHeadersVisible = True
            .ColumnHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(14926), 8, FontStyle.Regular)
            .DefaultCellStyle.SelectionBackColor = Color.FromArgb(209, 234, 208)
            .DefaultCellStyle.SelectionForeColor = Color.Black
            .ColumnHeadersDefaultCellStyle.BackColor = Color.White
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.FromArgb(100, 107, 115)
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(236, 244, 252)
            .HeaderTextValue(0, Resources2.StringTable.GetString2(47096))
            .HeaderTextValue(1, Resources2.StringTable.GetString2(31266))
            .HeaderTextValue(2, Resources2.StringTable.GetString2(28800))
            .ColumnHeadersHeight = 32

            .ColDataType(0) = GetType(Boolean)

            .ColWidth(0) = 26
            .ColWidth(1) = 70
            .ColWidth(2) = 200

            .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleLeft

            .ColHidden(0) = True
            .ColHidden(1) = True

            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditOnEnter
            .MultiSelect = False
            .AutoSize = False

            Dim ColImageDel As New DataGridViewImageColumn
            ColImageDel.Image = PB_Delete.Image
            ColImageDel.Width = 40

            ColImageDel.HeaderText = ""
            ColImageDel.Name = Resources2.StringTable.GetString2(820322)

            .Columns.Add(ColImageDel)

            ' Three data columns put the delete column at index 3, and that index is stored in
            ' _maxRows.
            _maxRows = .ColumnCount - 1
        End With

        With gridIstruttori
            .Clear()
            .RowCount = 1
            .FixedRows = 1
            .FixedCols = 0
            .BackColorFixed = ColorTranslator.FromOle(RGB(190, 190, 190))
            .MultiSelect = False
            .SetGridStyle = 6

            .RowCount = 0
            .ColumnCount = 3

            .IsNewTable = True
            .Font = New Font(Resources2.StringTable.GetString2(14926), 8, FontStyle.Bold)
            .DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(14926), 8, FontStyle.Regular)
            .ColumnHeadersVisible = True
            .ColumnHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(14926), 8, FontStyle.Regular)
            .DefaultCellStyle.SelectionBackColor = Color.FromArgb(209, 234, 208)
            .DefaultCellStyle.SelectionForeColor = Color.Black
            .ColumnHeadersDefaultCellStyle.BackColor = Color.White
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.FromArgb(100, 107, 115)
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(236, 244, 252)
            .HeaderTextValue(0, Resources2.StringTable.GetString2(47096))
            .HeaderTextValue(1, Resources2.StringTable.GetString2(31266))
            .HeaderTextValue(2, Resources2.StringTable.GetString2(28800))
            .ColumnHeadersHeight = 32

            .ColDataType(0) = GetType(Boolean)

            .ColWidth(0) = 26
            .ColWidth(1) = 70
            .ColWidth(2) = 200

            .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleLeft

            .ColHidden(0) = True
            .ColHidden(1) = True

            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditOnEnter
            .MultiSelect = False
            .AutoSize = False

            Dim ColImageDel As New DataGridViewImageColumn
            ColImageDel.Image = PB_Delete.Image
            ColImageDel.Width = 40

            ColImageDel.HeaderText = ""
            ColImageDel.Name = Resources2.StringTable.GetString2(820322)

            .Columns.Add(ColImageDel)

            ' As with the other three-column grids, the delete column sits at index 3 and its
            ' index is stored in _instructorPropagateColumn.
            _instructorPropagateColumn = .ColumnCount - 1
        End With

        With gridSponsor
            .Clear()
            .RowCount = 1
            .FixedRows = 1
            .FixedCols = 0
            .BackColorFixed = ColorTranslator.FromOle(RGB(190, 190, 190))
            .MultiSelect = False
            .SetGridStyle = 6

            .RowCount = 0
            .ColumnCount = 3

            .IsNewTable = True
            .Font = New Font(Resources2.StringTable.GetString2(14926), 8, FontStyle.Bold)
            .DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(14926), 8, FontStyle.Regular)
            .ColumnHeadersVisible = True
            .ColumnHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(14926), 8, FontStyle.Regular)
            .DefaultCellStyle.SelectionBackColor = Color.FromArgb(209, 234, 208)
            .DefaultCellStyle.SelectionForeColor = Color.Black
            .ColumnHeadersDefaultCellStyle.BackColor = Color.White
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.FromArgb(100, 107, 115)
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(236, 244, 252)
            .HeaderTextValue(0, Resources2.StringTable.GetString2(47096))
            .HeaderTextValue(1, Resources2.StringTable.GetString2(31266))
            .HeaderTextValue(2, Resources2.StringTable.GetString2(28800))
            .ColumnHeadersHeight = 32

            .ColDataType(0) = GetType(Boolean)

            .ColWidth(0) = 26
            .ColWidth(1) = 70
            .ColWidth(2) = 200

            .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleLeft

            .ColHidden(0) = True
            .ColHidden(1) = True

            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditOnEnter
            .MultiSelect = False
            .AutoSize = False

            Dim ColImageDel As New DataGridViewImageColumn
            ColImageDel.Image = PB_Delete.Image
            ColImageDel.Width = 40

            ColImageDel.HeaderText = ""
            ColImageDel.Name = Resources2.StringTable.GetString2(820322)

            .Columns.Add(ColImageDel)

            ' The delete column index for gridSponsor, which is 3, is kept in _pageSize.
            _pageSize = .ColumnCount - 1
        End With

        With gridAltri
            .Clear()
            .RowCount = 1
            .FixedRows = 1
            .FixedCols = 0
            .BackColorFixed = ColorTranslator.FromOle(RGB(190, 190, 190))
            .MultiSelect = False
            .SetGridStyle = 6

            .RowCount = 0
            .ColumnCount = 3

            .IsNewTable = True
            .Font = New Font(Resources2.StringTable.GetString2(14926), 8, FontStyle.Bold)
            .DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(14926), 8, FontStyle.Regular)
            .ColumnHeadersVisible = True
            .ColumnHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(14926), 8, FontStyle.Regular)
            .DefaultCellStyle.SelectionBackColor = Color.FromArgb(209, 234, 208)
            .DefaultCellStyle.SelectionForeColor = Color.Black
            .ColumnHeadersDefaultCellStyle.BackColor = Color.White
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.FromArgb(100, 107, 115)
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(236, 244, 252)
            .HeaderTextValue(0, Resources2.StringTable.GetString2(47096))
            .HeaderTextValue(1, Resources2.StringTable.GetString2(31266))
            .HeaderTextValue(2, Resources2.StringTable.GetString2(28800))
            .ColumnHeadersHeight = 32

            .ColDataType(0) = GetType(Boolean)

            .ColWidth(0) = 26
            .ColWidth(1) = 70
            .ColWidth(2) = 200

            .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleLeft

            .ColHidden(0) = True
            .ColHidden(1) = True

            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditOnEnter
            .MultiSelect = False
            .AutoSize = False

            Dim ColImageDel As New DataGridViewImageColumn
            ColImageDel.Image = PB_Delete.Image
            ColImageDel.Width = 40

            ColImageDel.HeaderText = ""
            ColImageDel.Name = Resources2.StringTable.GetString2(820322)

            .Columns.Add(ColImageDel)

            ' The delete column index for gridAltri is 3.
            _otherPropagateColumn = .ColumnCount - 1
        End With

        With gridCariche
            .Clear()
            .RowCount = 1
            .FixedRows = 1
            .FixedCols = 0
            .BackColorFixed = ColorTranslator.FromOle(RGB(190, 190, 190))
            .MultiSelect = False
            .SetGridStyle = 6

            .RowCount = 0
            .ColumnCount = 3

            .IsNewTable = True
            .Font = New Font(Resources2.StringTable.GetString2(14926), 8, FontStyle.Bold)
            .DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(14926), 8, FontStyle.Regular)
            .ColumnHeadersVisible = True
            .ColumnHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(14926), 8, FontStyle.Regular)
            .DefaultCellStyle.SelectionBackColor = Color.FromArgb(209, 234, 208)
            .DefaultCellStyle.SelectionForeColor = Color.Black
            .ColumnHeadersDefaultCellStyle.BackColor = Color.White
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.FromArgb(100, 107, 115)
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(236, 244, 252)
            .HeaderTextValue(0, Resources2.StringTable.GetString2(47096))
            .HeaderTextValue(1, Resources2.StringTable.GetString2(31266))
            .HeaderTextValue(2, Resources2.StringTable.GetString2(28800))
            .ColumnHeadersHeight = 32

            .ColDataType(0) = GetType(Boolean)

            .ColWidth(0) = 26
            .ColWidth(1) = 70
            .ColWidth(2) = 200

            .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleLeft

            .ColHidden(0) = True
            .ColHidden(1) = True

            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditOnEnter
            .MultiSelect = False
            .AutoSize = False

            Dim ColImageDel As New DataGridViewImageColumn
            ColImageDel.Image = PB_Delete.Image
            ColImageDel.Width = 40

            ColImageDel.HeaderText = ""
            ColImageDel.Name = Resources2.StringTable.GetString2(820322)

            .Columns.Add(ColImageDel)

            ' The delete column index for gridCariche is 3.
            _chargePropagateColumn = .ColumnCount - 1
        End With

        ' Template body grid. It has no fixed rows, no visible headers, a single column and no
        ' delete column. The selection colours are set to white and black, so a selected cell
        ' looks the same as the others.
        With gridEmail_1
            .Clear()
            .RowCount = 0
            .FixedRows = 0
            .FixedCols = 0
            .BackColorFixed = ColorTranslator.FromOle(RGB(190, 190, 190))
            .SetGridStyle = 6

            .RowCount = 0
            .ColumnCount = 1

            .IsNewTable = True
            .Font = New Font(Resources2.StringTable.GetString2(14926), 8, FontStyle.Bold)
            .DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(14926), 8, FontStyle.Regular)
            .ColumnHeadersVisible = False
            .ColumnHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(14926), 8, FontStyle.Regular)
            .DefaultCellStyle.SelectionBackColor = Color.White
            .DefaultCellStyle.SelectionForeColor = Color.Black
            .ColumnHeadersDefaultCellStyle.BackColor = Color.White
            .AlternatingRowsDefaultCellStyle.BackColor = Color.White
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.FromArgb(100, 107, 115)
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .ColumnHeadersHeight = 32

            ' The fixed width of 1000 together with ExtendLastCol lets the only column fill the
            ' grid's width.
            .ColWidth(0) = 1000
            .ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft

            .SelectionMode = DataGridViewSelectionMode.CellSelect
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditOnEnter
            .MultiSelect = False
            .AutoSize = False
            .ExtendLastCol = True
        End With

        ' gridEmail_2 to gridEmail_5 get no setup of their own here. Each is passed gridEmail_1
        ' through Clone only after gridEmail_1's settings are finished, so any layout change for
        ' the template grids belongs in the gridEmail_1 block above.
        gridEmail_2.Clone(gridEmail_1)
        gridEmail_3.Clone(gridEmail_1)
        gridEmail_4.Clone(gridEmail_1)
        gridEmail_5.Clone(gridEmail_1)


        ' Member grid with five data columns. Columns 3 and 4 are right-aligned and receive the
        ' formatted amount and ModPag.
        With gridSoci
            .Clear()
            .RowCount = 1
            .FixedRows = 1
            .FixedCols = 0
            .BackColorFixed = ColorTranslator.FromOle(RGB(190, 190, 190))
            .MultiSelect = False
            .SetGridStyle = 6

            .RowCount = 0
            .ColumnCount = 5
            .IsNewTable = True
            .Font = New Font(Resources2.StringTable.GetString2(14926), 8, FontStyle.Bold)
            .DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(14926), 8, FontStyle.Regular)
            .ColumnHeadersVisible = True
            .ColumnHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(14926), 8, FontStyle.Regular)
            .DefaultCellStyle.SelectionBackColor = Color.FromArgb(209, 234, 208)
            .DefaultCellStyle.SelectionForeColor = Color.Black
            .ColumnHeadersDefaultCellStyle.BackColor = Color.White
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.FromArgb(100, 107, 115)
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(236, 244, 252)
            .HeaderTextValue(0, Resources2.StringTable.GetString2(47096))
            .HeaderTextValue(1, Resources2.StringTable.GetString2(31266))
            .HeaderTextValue(2, Resources2.StringTable.GetString2(28800))
            .HeaderTextValue(3, Resources2.StringTable.GetString2(820332))
            .HeaderTextValue(4, Resources2.StringTable.GetString2(820362))
            .ColumnHeadersHeight = 32

            .ColDataType(0) = GetType(Boolean)

            .ColWidth(0) = 26
            .ColWidth(1) = 70
            .ColWidth(2) = 200
            .ColWidth(3) = 80
            .ColWidth(4) = 80

            .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleRight

            .ColHidden(0) = True
            .ColHidden(1) = True

            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditOnEnter
            .MultiSelect = False
            .AutoSize = False

            Dim ColImageDel As New DataGridViewImageColumn
            ColImageDel.Image = PB_Delete.Image
            ColImageDel.Width = 40

            ColImageDel.HeaderText = ""
            ColImageDel.Name = Resources2.StringTable.GetString2(820322)

            .Columns.Add(ColImageDel)

            ' Five data columns (indexes 0 to 4) put the delete column at index 5.
            _memberPropagateColumn = .ColumnCount - 1
        End With

        ' gridTesserati repeats the gridSoci layout exactly. It is filled by the same row pattern
        ' under a different Prov marker.
        With gridTesserati
            .Clear()
            .RowCount = 1
            .FixedRows = 1
            .FixedCols = 0
            .BackColorFixed = ColorTranslator.FromOle(RGB(190, 190, 190))
            .MultiSelect = False
            .SetGridStyle = 6

            .RowCount = 0
            .ColumnCount = 5
            .IsNewTable = True
            .Font = New Font(Resources2.StringTable.GetString2(14926), 8, FontStyle.Bold)
            .DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(14926), 8, FontStyle.Regular)
            .ColumnHeadersVisible = True
            .ColumnHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(14926), 8, FontStyle.Regular)
            .DefaultCellStyle.SelectionBackColor = Color.FromArgb(209, 234, 208)
            .DefaultCellStyle.SelectionForeColor = Color.Black
            .ColumnHeadersDefaultCellStyle.BackColor = Color.White
            .ColumnHeadersDefaultCellStyle.ForeColor = Color.FromArgb(100, 107, 115)
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .AlternatingRowsDefaultCellStyle.BackColor = Color.FromArgb(236, 244, 252)
            .HeaderTextValue(0, Resources2.StringTable.GetString2(47096))
            .HeaderTextValue(1, Resources2.StringTable.GetString2(31266))
            .HeaderTextValue(2, Resources2.StringTable.GetString2(28800))
            .HeaderTextValue(3, Resources2.StringTable.GetString2(820332))
            .HeaderTextValue(4, Resources2.StringTable.GetString2(820362))
            .ColumnHeadersHeight = 32

            .ColDataType(0) = GetType(Boolean)

            .ColWidth(0) = 26
            .ColWidth(1) = 70
            .ColWidth(2) = 200
            .ColWidth(3) = 80
            .ColWidth(4) = 80

            .ColAlignment(0) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(2) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleRight

            .ColHidden(0) = True
            .ColHidden(1) = True

            .SelectionMode = DataGridViewSelectionMode.FullRowSelect
            .AllowUserToAddRows = False
            .AllowUserToDeleteRows = False
            .EditMode = DataGridViewEditMode.EditOnEnter
            .MultiSelect = False
            .AutoSize = False

            Dim ColImageDel As New DataGridViewImageColumn
            ColImageDel.Image = PB_Delete.Image
            ColImageDel.Width = 40

            ColImageDel.HeaderText = ""
            ColImageDel.Name = Resources2.StringTable.GetString2(820322)

            .Columns.Add(ColImageDel)

            ' As in gridSoci, the delete column sits at index 5.
            _cardholderPropagateColumn = .ColumnCount - 1
        End With

        ' Second pass over the same records. This time each record is placed into the grids whose
        ' marker its Prov contains.
        If Data.BatchRunner.RunQuaternaryTagSync("", True) Then
            ' These variables are declared once outside the loop and overwritten for every record,
            ' so no value carries over from one record to the next.
            Dim Descr, Prov, VirtualeRif As String
            Dim taxid As String
            Dim quota As Double
            Dim ModPag As String

            sx_CloseIndexes()
            Do Until sx_Eof() <> 0

                Descr = sx_GetString(Resources2.StringTable.GetString2(31266))
                Prov = sx_GetString(Resources2.StringTable.GetString2(240000))
                VirtualeRif = sx_GetString(Resources2.StringTable.GetString2(31282)).TrimEnd
                ' Val reads the leading numeric characters and always treats a period as the
                ' decimal point. For example, "12.50" gives 12.5, and text that does not start
                ' with a number gives 0.
                quota = Val(sx_GetString(Resources2.StringTable.GetString2(28878)))
                ModPag = sx_GetString(Resources2.StringTable.GetString2(800060))
                ' taxid is trimmed on both sides because it is later glued to the separator and
                ' searched for inside qModAbbonamento. A padded value would never match.
                taxid = sx_GetString(Resources2.StringTable.GetString2(800256)).Trim
                Dim DataInizio As String = sx_GetString(Resources2.StringTable.GetString2(800272))
                Dim DataFine As String = sx_GetString(Resources2.StringTable.GetString2(800290))
                ' Subscription records, chosen by marker 254296. Carica becomes the preselected
                ' combo text for column 7.
                If Prov.Contains(Resources2.StringTable.GetString2(254296)) Then
                    Dim Carica As String = ""
                    ' The search is skipped when taxid is empty or the combo text holds only
                    ' whitespace. In that case Carica stays empty and column 7 is added blank.
                    If taxid <> "" AndAlso qModAbbonamento.Trim <> "" Then
                        ' InStr is 1-based and returns 0 when the separator followed by taxid does
                        ' not occur, which leaves Carica empty.
                        Dim Pos As Integer = InStr(qModAbbonamento, Resources2.StringTable.GetString2(31402) & taxid)
                        If Pos > 0 Then
                            ' Searches for the next separator, starting one character past the
                            ' match. A result of 0 means the matched entry is the last one in the
                            ' list.
                            Dim PosEnd As Integer = InStr(Pos + 1, qModAbbonamento, Resources2.StringTable.GetString2(31402))
                            ' A PosEnd of 0 is always smaller than a positive Pos, so the last
                            ' entry takes everything from the match to the end of the text.
                            If PosEnd < Pos Then
                                ' Substring is 0-based while Pos is 1-based, so the slice starts
                                ' one character after the first character of the match. If the
                                ' separator is one character long, the slice starts exactly at
                                ' taxid.
                                Carica = qModAbbonamento.Substring(Pos)
                            Else
                                ' Worked example: with Pos = 5 and PosEnd = 12, Substring(5, 6)
                                ' takes 0-based indexes 5 to 10, which are 1-based positions 6 to
                                ' 11. The slice stops right before the next separator at position
                                ' 12.
                                Carica = qModAbbonamento.Substring(Pos, PosEnd - Pos - 1)
                            End If
                        End If
                    End If

                    With gridListaAbbonamenti
                        ' The amount is shown with two decimal places here and for
                        ' gridModPagamento. gridSoci and gridTesserati format it through
                        ' FormatAmountText instead.
                        Dim Qstr As String = Formatting.AmountFormatter.FormatDecimalPlaces(quota, 2)

                        ' The values come after the leading piece from 48970, each joined by the
                        ' separator from 11550, in this order: Descr, VirtualeRif, amount,
                        ' DataInizio, DataFine, ModPag, Carica. This order must follow columns 1
                        ' to 7 of the layout, so Carica ends up in the combo column.
                        .AddItem(Resources2.StringTable.GetString2(48970) & Descr & Resources2.StringTable.GetString2(11550) & VirtualeRif & Resources2.StringTable.GetString2(11550) & Qstr & Resources2.StringTable.GetString2(11550) & DataInizio & Resources2.StringTable.GetString2(11550) & DataFine & Resources2.StringTable.GetString2(11550) & ModPag & Resources2.StringTable.GetString2(11550) & Carica, -1)
                    End With
                End If

                ' Every marker test is a separate If rather than ElseIf. A record whose Prov
                ' contains several markers is therefore added to each matching grid.
                If Prov.Contains(Resources2.StringTable.GetString2(800084)) Then
                    With gridModPagamento
                        Dim Qstr As String = Formatting.AmountFormatter.FormatDecimalPlaces(quota, 2)

                        ' taxid is the last value, so it lands in the hidden column 5 that was set
                        ' up earlier.
                        .AddItem(Resources2.StringTable.GetString2(48970) & Descr & Resources2.StringTable.GetString2(11550) & VirtualeRif & Resources2.StringTable.GetString2(11550) & Qstr & Resources2.StringTable.GetString2(11550) & ModPag & Resources2.StringTable.GetString2(11550) & taxid, -1)
                    End With
                End If

                ' For the three-column grids the row ends with a trailing separator after
                ' VirtualeRif, and nothing follows it.
                If Prov.Contains(Resources2.StringTable.GetString2(562218)) Then
                    With gridProfessioni
                        .AddItem(Resources2.StringTable.GetString2(48970) & Descr & Resources2.StringTable.GetString2(11550) & VirtualeRif & Resources2.StringTable.GetString2(11550), -1)
                    End With
                End If

                If Prov.Contains(Resources2.StringTable.GetString2(820404)) Then
                    With gridIstruttori
                        .AddItem(Resources2.StringTable.GetString2(48970) & Descr & Resources2.StringTable.GetString2(11550) & VirtualeRif & Resources2.StringTable.GetString2(11550), -1)
                    End With
                End If

                If Prov.Contains(Resources2.StringTable.GetString2(820414)) Then
                    With gridSponsor
                        .AddItem(Resources2.StringTable.GetString2(48970) & Descr & Resources2.StringTable.GetString2(11550) & VirtualeRif & Resources2.StringTable.GetString2(11550), -1)
                    End With
                End If

                If Prov.Contains(Resources2.StringTable.GetString2(800074)) Then
                    With gridAltri
                        .AddItem(Resources2.StringTable.GetString2(48970) & Descr & Resources2.StringTable.GetString2(11550) & VirtualeRif & Resources2.StringTable.GetString2(11550), -1)
                    End With
                End If

                If Prov.Contains(Resources2.StringTable.GetString2(807406)) Then
                    With gridCariche
                        .AddItem(Resources2.StringTable.GetString2(48970) & Descr & Resources2.StringTable.GetString2(11550) & VirtualeRif & Resources2.StringTable.GetString2(11550), -1)
                    End With
                End If

                If Prov.Contains(Resources2.StringTable.GetString2(562208)) Then
                    With gridSoci
                        ' Str always uses a period for decimals and adds a leading space to
                        ' non-negative numbers. For example, 12.5 becomes " 12.5" before
                        ' FormatAmountText receives it.
                        .AddItem(Resources2.StringTable.GetString2(48970) & Descr & Resources2.StringTable.GetString2(11550) & VirtualeRif & Resources2.StringTable.GetString2(11550) & Formatting.AmountFormatter.FormatAmountText(Str(quota)) & Resources2.StringTable.GetString2(11550) & ModPag, -1)
                    End With
                End If

                If Prov.Contains(Resources2.StringTable.GetString2(820424)) Then
                    With gridTesserati
                        .AddItem(Resources2.StringTable.GetString2(48970) & Descr & Resources2.StringTable.GetString2(11550) & VirtualeRif & Resources2.StringTable.GetString2(11550) & Formatting.AmountFormatter.FormatAmountText(Str(quota)) & Resources2.StringTable.GetString2(11550) & ModPag, -1)
                    End With
                End If

                ' As in the first pass, the cursor advances for every record, whichever grids it
                ' matched.
                sx_Skip(1)
            Loop

            ' The source is closed before padding and numbering, which work only on grid contents.
            sx_Close()

            ' Fifty blank rows are appended to each data grid after its loaded rows. The numbering
            ' loops below also cover these rows.
            gridListaAbbonamenti.RowCount += 50
            gridModPagamento.RowCount += 50
            gridProfessioni.RowCount += 50
            gridIstruttori.RowCount += 50
            gridSoci.RowCount += 50
            gridSponsor.RowCount += 50
            gridAltri.RowCount += 50
            gridCariche.RowCount += 50
            gridTesserati.RowCount += 50

            With gridModPagamento
                ' mette il numero d'ordine sulla griglia modalita' pagamento
                For idx As Integer = 0 To .RowCount - 1
                    ' Numbers every row, including the padding, as idx + 1 using the format string
                    ' from 36966. Three loaded records give the numbers 1 to 53.
                    .TextMatrix(idx, 1) = (idx + 1).ToString(Resources2.StringTable.GetString2(36966))
                Next idx
            End With

            With gridListaAbbonamenti
                ' mette il numero d'ordine sulla griglia abbonamenti standard, ma non quelli spontanei
                For idx As Integer = 0 To .RowCount - 1
                    ' The current column-1 text is read and trimmed before the check, so leading
                    ' spaces do not stop a row from being recognised by its prefix.
                    Dim XX As String = .TextMatrix(idx, 1).Trim
                    ' Rows whose column 1 starts with the string from 210540 keep their text. All
                    ' other rows, including the padding rows, get the row number.
                    If Not XX.StartsWith(Resources2.StringTable.GetString2(210540)) Then
                        .TextMatrix(idx, 1) = (idx + 1).ToString(Resources2.StringTable.GetString2(36966))
                    End If
                Next idx
            End With

            ' METTE IL NUMERO D'ORDINE in tutte le griglie

            With gridProfessioni
                ' Here column 1 is overwritten without any check, unlike in gridListaAbbonamenti.
                ' The same applies to every grid numbered below.
                For idx As Integer = 0 To .RowCount - 1
                    .TextMatrix(idx, 1) = (idx + 1).ToString(Resources2.StringTable.GetString2(36966))
                Next idx
            End With

            With gridIstruttori
                For idx As Integer = 0 To .RowCount - 1
                    .TextMatrix(idx, 1) = (idx + 1).ToString(Resources2.StringTable.GetString2(36966))
                Next idx
            End With

            With gridSoci
                For idx As Integer = 0 To .RowCount - 1
                    .TextMatrix(idx, 1) = (idx + 1).ToString(Resources2.StringTable.GetString2(36966))
                Next idx
            End With

            With gridSponsor
                For idx As Integer = 0 To .RowCount - 1
                    .TextMatrix(idx, 1) = (idx + 1).ToString(Resources2.StringTable.GetString2(36966))
                Next idx
            End With

            With gridAltri
                For idx As Integer = 0 To .RowCount - 1
                    .TextMatrix(idx, 1) = (idx + 1).ToString(Resources2.StringTable.GetString2(36966))
                Next idx
            End With

            With gridCariche
                For idx As Integer = 0 To .RowCount - 1
                    .TextMatrix(idx, 1) = (idx + 1).ToString(Resources2.StringTable.GetString2(36966))
                Next idx
            End With

            With gridTesserati
                For idx As Integer = 0 To .RowCount - 1
                    .TextMatrix(idx, 1) = (idx + 1).ToString(Resources2.StringTable.GetString2(36966))
                Next idx
            End With

        End If

        ' Mail settings come from two records: the first holds sender, server, login and password,
        ' and the second holds port, security and receipt settings. Everything is read only when
        ' RunUnorderedBatch returns True. Otherwise the text boxes and check boxes keep their
        ' current values.
        If Data.BatchRunner.RunUnorderedBatch("", True) Then
            txtEmailMittente.Text = sx_GetString(Resources2.StringTable.GetString2(127638)).Trim

            txtSMTPSVR.Text = sx_GetString(Resources2.StringTable.GetString2(426052)).Trim
            txtLoginEmail.Text = sx_GetString(Resources2.StringTable.GetString2(426090)).Trim
            Dim XX As String = sx_GetString(Resources2.StringTable.GetString2(426070))
            ' The stored password goes through DecodeFiscalCode with False before it is displayed.
            ' The raw stored value never reaches the text box.
            txtPassWordEmail.Text = Trim(CodeValues.DataHelper.DecodeFiscalCode(XX, False))

            ' sx_Go(2) moves to the second record. The same field keys 426052, 426070 and 426090
            ' are then read again, but here they fill the port, the security flag and the receipt
            ' flag, so each key's meaning depends on which record is current.
            sx_Go(2)
            ' Unlike the other fields, the port is copied without Trim, so any padding stays in
            ' the text box.
            txtPortaSMTP.Text = sx_GetString(Resources2.StringTable.GetString2(426052))

            Dim Sec As String = sx_GetString(Resources2.StringTable.GetString2(426070)).Trim
            ' The box is checked only when the trimmed value exactly equals the string from
            ' 450814. Any other value, including an empty one, leaves it unchecked.
            If Sec = Resources2.StringTable.GetString2(450814) Then
                chkSmtpSSL.Checked = True
            Else
                chkSmtpSSL.Checked = False
            End If

            Dim Ric As String = sx_GetString(Resources2.StringTable.GetString2(426090)).Trim
            ' The receipt flag follows the same rule, compared against the string from 450824.
            If Ric = Resources2.StringTable.GetString2(450824) Then
                chkRicevuta.Checked = True
            Else
                chkRicevuta.Checked = False
            End If

            ' sx_Close is reached only inside the If, matching the case where the source was
            ' opened.
            sx_Close()
        End If

        ' Template slots 1 to 5 are each loaded into their own grid and subject box. Grids 2 to 5
        ' must already have been cloned from gridEmail_1, which is why these calls come after the
        ' Clone calls.
        rll_ReadModelloEmail_ETS(1, gridEmail_1, txtOggEmail_1, Nothing)
        rll_ReadModelloEmail_ETS(2, gridEmail_2, txtOggEmail_2, Nothing)
        rll_ReadModelloEmail_ETS(3, gridEmail_3, txtOggEmail_3, Nothing)
        rll_ReadModelloEmail_ETS(4, gridEmail_4, txtOggEmail_4, Nothing)
        rll_ReadModelloEmail_ETS(5, gridEmail_5, txtOggEmail_5, Nothing)

        Dim aFName As String
        ' Trim removes surrounding spaces from SpacerTwenty joined with the name from resource
        ' 794238. The path prefix and SearchHint are then added around the trimmed name.
        aFName = SessionState.AppState.PathSeparatorPrefix & Trim(SessionState.AppState.SpacerTwenty & Resources2.StringTable.GetString2(794238)) & SessionState.AppState.SearchHint
        ' SetGrigliaRic(True) runs in both branches, so dgModelloRic is prepared even when the
        ' file is missing. The file is loaded only when it exists.
        If System.IO.File.Exists(aFName) Then
            SetGrigliaRic(True)
            ' The file is read with a semicolon as the field delimiter.
            CsvSupport.ExcelExport.LoadFileIntoGrid(aFName, dgModelloRic, True, ";"c)
            For idx As Integer = 0 To dgModelloRic.RowCount - 1
                ' The comparison trims column 5. A cell that matches only after trimming is
                ' written back as the exact string from 8578, which removes its padding. Cells
                ' that do not match stay as they were loaded.
                Dim Rit As Boolean = IIf(Trim(dgModelloRic.TextMatrix(idx, 5)) = Resources2.StringTable.GetString2(8578), True, False)
                If Rit Then dgModelloRic.TextMatrix(idx, 5) = Resources2.StringTable.GetString2(8578)
            Next idx
        Else
            SetGrigliaRic(True)
        End If

    End Sub

End Class
End Namespace
