' Lays out the gridRegIVA grid on this form. It empties the grid, sets fonts, then defines 19
' columns with headers from StringTable, data types, widths, alignments and visibility, and
' finally fixes editing and sizing behaviour. ConfigureVatGrid leaves only the fixed header row
' and no data rows, so calling it after the grid is filled discards the rows.
Imports Resources2

Namespace VatRegisterForms
Partial Friend Class VatRegisterForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Resets the grid's columns, styles and behaviour in one pass; any rows already present are
    ''' removed.
    ''' </summary>
    Private Sub ConfigureVatGrid()
        ' Empties the grid and keeps one fixed header row before any style or column changes are
        ' applied.
        With gridRegIVA 'DATAGRIND GRID
            .Clear()
            .RowCount = 0
            .FixedRows = 1
            .FixedCols = 0
        End With

        With gridRegIVA
            ' Header cells use fontSize - 1, so 7, while body cells use 8; all three fonts take
            ' their family name from the same StringTable entry.
            Dim fontSize As Integer = 8
            .SetGridStyle = 6

            .ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font(StringTable.GetString2(26250), fontSize - 1)
            .RowHeadersDefaultCellStyle.Font = New System.Drawing.Font(StringTable.GetString2(26250), fontSize - 1)
            .DefaultCellStyle.Font = New System.Drawing.Font(StringTable.GetString2(26250), fontSize)

            ' Gives column indexes 0 to 18, the range every per-column setting below relies on.
            .ColumnCount = 19
            .FixedRows = 1
            .Font = New System.Drawing.Font(StringTable.GetString2(26250), fontSize, System.Drawing.FontStyle.Regular)

            ' Clears again once the column count is set, leaving zero data rows, one fixed row and
            ' no fixed columns.
            .Clear()
            .ClearMergeCells(-1)
            .RowCount = 0
            .FixedRows = 1
            .FixedCols = 0
            .RowCount = 0

            ' Each header label is looked up in StringTable by number, so the visible text is
            ' changed there and not here.
            .HeaderTextValue(0, StringTable.GetString2(48626))
            .HeaderTextValue(1, StringTable.GetString2(122626))
            .HeaderTextValue(2, StringTable.GetString2(116378))
            .HeaderTextValue(3, StringTable.GetString2(116144))
            .HeaderTextValue(4, StringTable.GetString2(218824))
            .HeaderTextValue(5, StringTable.GetString2(116480))
            .HeaderTextValue(6, StringTable.GetString2(218852))
            .HeaderTextValue(7, StringTable.GetString2(44858))
            .HeaderTextValue(8, StringTable.GetString2(28850))
            .HeaderTextValue(9, StringTable.GetString2(122692))
            .HeaderTextValue(10, StringTable.GetString2(30032))
            .HeaderTextValue(11, StringTable.GetString2(28908))
            .HeaderTextValue(12, StringTable.GetString2(218874))
            .HeaderTextValue(13, StringTable.GetString2(218904))
            .HeaderTextValue(14, StringTable.GetString2(218942))
            .HeaderTextValue(15, StringTable.GetString2(218968))
            .HeaderTextValue(16, StringTable.GetString2(29764))
            .HeaderTextValue(17, StringTable.GetString2(218990))
            .HeaderTextValue(18, StringTable.GetString2(219022))

            ' Only columns 0 and 17 get an explicit type, Boolean; the other columns have no type
            ' set here.
            .ColDataType(0) = GetType(Boolean)
            .ColDataType(17) = GetType(Boolean)

            ' Column 12 gets no width here because it is hidden below.
            .ColWidth(0) = 40
            .ColWidth(1) = 65
            .ColWidth(2) = 45
            .ColWidth(3) = 65
            .ColWidth(4) = 60
            .ColWidth(5) = 170
            .ColWidth(6) = 80
            .ColWidth(7) = 330
            .ColWidth(8) = 90
            .ColWidth(9) = 60
            .ColWidth(10) = 90
            .ColWidth(11) = 90
            .ColWidth(13) = 65
            .ColWidth(14) = 65
            .ColWidth(15) = 65
            .ColWidth(16) = 100
            .ColWidth(17) = 60
            .ColWidth(18) = 65

            .ExtendLastCol = False

            ' Columns 4 to 7 and 16 align left, columns 8 to 15 align right, and columns 17 and 18
            ' are centred.
            .ColAlignment(4) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(5) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(6) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(7) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(8) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(9) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(10) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(11) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(12) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(13) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(14) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(15) = DataGridViewContentAlignment.MiddleRight
            .ColAlignment(16) = DataGridViewContentAlignment.MiddleLeft
            .ColAlignment(17) = DataGridViewContentAlignment.MiddleCenter
            .ColAlignment(18) = DataGridViewContentAlignment.MiddleCenter

            .ColHidden(12) = True
            .AllowUserToOrderColumns = False
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
            ' The grid is editable one cell at a time, and typing a key starts editing the
            ' selected cell.
            .ReadOnly = False
            .MultiSelect = False
            .EditMode = DataGridViewEditMode.EditOnKeystroke
            .SelectionMode = DataGridViewSelectionMode.CellSelect
            ' With row auto-sizing off, wrapped text stays within the 24-pixel row template
            ' height.
            .DefaultCellStyle.WrapMode = DataGridViewTriState.True
            .ColumnHeadersHeight = 32
            .RowTemplate.Height = 24

            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

            .OnEnterGoNextCol = True  ' va alla colonna successiva se premo enter
            .ExtendLastCol = False

            ' Makes every column not sortable, so clicking a header never reorders rows.
            For Each CL As DataGridViewColumn In .Columns
                CL.SortMode = DataGridViewColumnSortMode.NotSortable
            Next
            ' Column 8 keeps the width and alignment set above, so they take effect if it is shown
            ' again.
            .ColHidden(8) = True
            .ColHidden(12) = True
            .AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
            .AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
        End With
    End Sub
End Class
End Namespace
