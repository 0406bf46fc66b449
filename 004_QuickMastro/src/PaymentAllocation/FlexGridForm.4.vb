' Sets up the FlexConti grid on this form as an empty 19-column table. It first sizes the form to
' the main screen, then sets fonts, column types, widths, captions, alignments and editing rules.
' Font names, header captions and the date format come from Resources2.StringTable lookups by
' number. Because the grid is cleared and its row count set to 0, any rows present when this runs
' are dropped.
Imports Microsoft.VisualBasic.Compatibility

Namespace PaymentAllocation
Partial Class FlexGridForm
    Inherits System.Windows.Forms.Form

    Private Sub ConfigureFlexGrid()
        SizeToMainScreen()
        With FlexConti
            .Font = VB6.FontChangeSize(.Font, 8)
            .Font = VB6.FontChangeName(.Font, Resources2.StringTable.GetString2(26250))
            .Font = VB6.FontChangeBold(.Font, False)
            .FixedCols = 0
            ' Clear and RowCount = 0 empty the grid before Cols = 19 fixes the column count; every
            ' index used below, 0 through 18, relies on that count.
            .Clear()
            .SetGridStyle = 7
            .ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
            .RowCount = 0
            .Cols = 19
            .IsNewTable = True
            ' This font replaces the one built by the three VB6 calls above; cells, column headers
            ' and row headers then get their own fonts from the style objects.
            .Font = New Font(Resources2.StringTable.GetString2(14926), 8, FontStyle.Bold)
            .DefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(60674), 8, FontStyle.Regular)
            .DefaultCellStyle.ForeColor = Color.Black
            .AlternatingRowsDefaultCellStyle.ForeColor = Color.Black
            .ColumnHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(167270), 8, FontStyle.Bold)
            .RowHeadersDefaultCellStyle.Font = New Font(Resources2.StringTable.GetString2(167270), 8, FontStyle.Bold)
            .ColumnHeadersHeight = 30
            .ColumnHeadersVisible = True
            ' Column 0 holds Boolean values and column 4 holds Date values, so the format set on
            ' column 4 applies to dates.
            .ColDataType(0) = GetType(Boolean)
            .ColDataType(4) = GetType(Date)
            .Columns.Item(4).DefaultCellStyle.Format = Resources2.StringTable.GetString2(1114)
            ' The widths add up to 1605, or 1515 for the columns left visible once column 13 (90)
            ' is hidden.
            .ColWidth(0) = 30
            .ColWidth(1) = 40
            .ColWidth(2) = 50
            .ColWidth(3) = 70
            .ColWidth(4) = 80
            .ColWidth(5) = 300
            .ColWidth(6) = 50
            .ColWidth(7) = 200
            .ColWidth(8) = 35
            .ColWidth(9) = 40
            .ColWidth(10) = 90
            .ColWidth(11) = 90
            .ColWidth(12) = 90
            .ColWidth(13) = 90
            .ColWidth(14) = 90
            .ColWidth(15) = 90
            .ColWidth(16) = 90
            .ColWidth(17) = 40
            .ColWidth(18) = 40
            ' Columns 5 and 7 use the same string number, so they show the same caption, and
            ' column 16 gets no caption here.
            .HeaderTextValue(0, Resources2.StringTable.GetString2(396140))
            .HeaderTextValue(1, Resources2.StringTable.GetString2(762484))
            .HeaderTextValue(2, Resources2.StringTable.GetString2(619760))
            .HeaderTextValue(3, Resources2.StringTable.GetString2(3800))
            .HeaderTextValue(4, Resources2.StringTable.GetString2(388268))
            .HeaderTextValue(5, Resources2.StringTable.GetString2(7384))
            .HeaderTextValue(6, Resources2.StringTable.GetString2(482932))
            .HeaderTextValue(7, Resources2.StringTable.GetString2(7384))
            .HeaderTextValue(8, Resources2.StringTable.GetString2(388802))
            .HeaderTextValue(9, Resources2.StringTable.GetString2(518598))
            .HeaderTextValue(10, Resources2.StringTable.GetString2(762506))
            .HeaderTextValue(11, Resources2.StringTable.GetString2(762536))
            .HeaderTextValue(12, Resources2.StringTable.GetString2(762578))
            .HeaderTextValue(13, Resources2.StringTable.GetString2(762610))
            .HeaderTextValue(14, Resources2.StringTable.GetString2(675100))
            .HeaderTextValue(15, Resources2.StringTable.GetString2(762646))
            .HeaderTextValue(17, Resources2.StringTable.GetString2(762684))
            .HeaderTextValue(18, Resources2.StringTable.GetString2(762708))
            ' Column 13 still gets a width, a caption and an alignment, but it does not show in
            ' the grid.
            .ColHidden(13) = True

            ' Columns 0–4 are centered, 5–7 are left-aligned, 8–9 are centered, 10–15 are
            ' right-aligned, 17 is left-aligned and 18 is centered.
            .set_ColAlignment(0, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(1, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(2, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(3, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(4, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(5, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(6, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(7, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(8, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(9, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(9, DataGridViewContentAlignment.MiddleCenter)
            .set_ColAlignment(10, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(11, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(12, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(13, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(14, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(15, DataGridViewContentAlignment.MiddleRight)
            .set_ColAlignment(17, DataGridViewContentAlignment.MiddleLeft)
            .set_ColAlignment(18, DataGridViewContentAlignment.MiddleCenter)

            ' With EditProgrammatically, cells enter edit mode only when code starts the edit.
            ' MultiSelect = False limits the user to one selected cell or row at a time, while
            ' columns and rows stay resizable.
            .EditMode = DataGridViewEditMode.EditProgrammatically
            .AllowUserToResizeColumns = True
            .AllowUserToResizeRows = True
            .MultiSelect = False
        End With

    End Sub
End Class
End Namespace
