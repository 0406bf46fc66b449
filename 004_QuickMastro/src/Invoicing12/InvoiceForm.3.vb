' Sets up five editable grids on the invoice form (FlexFA, FlexFA2, FlexRatei, FlexFV and FlexGC)
' by running each through the same sequence. That sequence is: shared style helpers, column count
' and font, column data types, widths, alignments and headers, hidden columns, a final Clear, row
' count, editing behaviour, non-sortable columns, and Enter moving to the next column. The grids
' share no state apart from the two size values and the MainForm font and flags. Because the
' helpers run first, any property assigned after them on a grid replaces whatever the helpers set.
Imports System.Drawing.Printing
Imports UC_FLEXGRID.UC_DataGridView
Imports GemBox.Email

Namespace Invoicing12
Partial Friend Class InvoiceForm
	Inherits Form

	Private Sub InitializeGrids()

		' The value 9 is passed to the style helpers and is also the row count of every grid
		' except FlexGC, which gets 4 rows.
		Dim SizeGrid As Integer = 9
		' This is the font size in points for every grid, used both by the style helpers and for
		' the Font built from MainForm.FontWeb.
		Dim SizeStrGrid As Single = 8

		ApplyDataGridViewStyle(FlexFA, SizeStrGrid, SizeGrid)
		ApplyDataGridViewStyleFlex(FlexFA, True)
		FlexFA.ColumnHeadersHeight = 28

		' ColumnCount and Cols are both set to 8 so the column-indexed calls below (indexes 0 to
		' 7) all address existing columns.
		FlexFA.ColumnCount = 8
		FlexFA.FixedRows = 1

		FlexFA.Font = New Font(MainForm.FontWeb, SizeStrGrid)
		FlexFA.Cols = 8
		FlexFA.Clear()

		' Columns 6 and 7 (Irpef, Rivalsa) hold Boolean values and column 2 (Importo) holds
		' Decimal amounts; the other columns keep their default type.
		FlexFA.ColDataType(6) = GetType(Boolean)
		FlexFA.ColDataType(7) = GetType(Boolean)
		FlexFA.ColDataType(2) = GetType(Decimal)

		FlexFA.ColWidth(0) = 35 * 2
		' 200 * 2.1 evaluates to 420, the same description width that FlexFV uses directly.
		FlexFA.ColWidth(1) = 200 * 2.1
		FlexFA.ColWidth(2) = 110
		FlexFA.ColWidth(3) = 70
		FlexFA.ColWidth(4) = 100
		FlexFA.ColWidth(5) = 230
		FlexFA.ColWidth(6) = 45
		FlexFA.ColWidth(7) = 50

		FlexFA.ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
		FlexFA.ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
		FlexFA.ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
		FlexFA.ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
		FlexFA.ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
		FlexFA.ColAlignment(5) = DataGridViewContentAlignment.MiddleLeft
		FlexFA.ColAlignment(6) = DataGridViewContentAlignment.MiddleCenter
		FlexFA.ColAlignment(7) = DataGridViewContentAlignment.MiddleCenter

		' Headers are passed through UCase, so they show in capitals, for example "COD." and
		' "DESCRIZIONE".
		FlexFA.HeaderTextValue(0, UCase("Cod.")) ' Codice
		FlexFA.HeaderTextValue(1, UCase("Descrizione"))
		FlexFA.HeaderTextValue(2, UCase("Importo"))
		FlexFA.HeaderTextValue(3, UCase("Irpeg"))
		FlexFA.HeaderTextValue(4, UCase("Iva"))
		FlexFA.HeaderTextValue(5, UCase("Emessa il"))
		FlexFA.HeaderTextValue(6, UCase("Irpef"))
		FlexFA.HeaderTextValue(7, UCase("Rivalsa"))

		' Column 5 (Emessa il) is hidden from the user but still receives a width, an alignment
		' and a 30-character input limit.
		FlexFA.ColHidden(5) = True

		' This is the last Clear before RowCount is assigned, so the row count set next comes
		' after any clearing.
		FlexFA.Clear()
		FlexFA.ClearMergeCells()

		FlexFA.RowCount = SizeGrid

		FlexFA.AllowUserToOrderColumns = False
		FlexFA.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
		FlexFA.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

		FlexFA.ReadOnly = False
		FlexFA.MultiSelect = False
		FlexFA.EditMode = DataGridViewEditMode.EditOnKeystroke
		FlexFA.SelectionMode = DataGridViewSelectionMode.CellSelect

		' The header height is assigned a second time here, after all the other setup, so the
		' final value is 28.
		FlexFA.ColumnHeadersHeight = 28
		FlexFA.RowTemplate.Height = 20
		FlexFA.DefaultCellStyle.WrapMode = DataGridViewTriState.True
		FlexFA.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
		FlexFA.ExtendLastCol = False

		' Every column is made non-sortable, so a header click cannot reorder rows.
		For i As Integer = 0 To FlexFA.ColumnCount - 1

			FlexFA.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable

		Next

		' Pressing Enter moves to the next column instead of the next row, which suits row-by-row
		' entry.
		FlexFA.OnEnterGoNextCol = True
		' DirectCast throws InvalidCastException if column 5 is not a text box column; when it is,
		' typed input is capped at 30 characters.
		DirectCast(FlexFA.Columns.Item(5), DataGridViewTextBoxColumn).MaxInputLength = 30


		' FlexFA2 repeats the FlexFA setup with seven columns: it has no Rivalsa column, and
		' column 5 is left visible here.
		ApplyDataGridViewStyle(FlexFA2, SizeStrGrid, SizeGrid)
		ApplyDataGridViewStyleFlex(FlexFA2, True)

		FlexFA2.ColumnCount = 7
		FlexFA2.FixedRows = 1

		FlexFA2.Font = New Font(MainForm.FontWeb, SizeStrGrid)
		FlexFA2.Cols = 7
		FlexFA2.Clear()

		FlexFA2.ColDataType(6) = GetType(Boolean)
		FlexFA2.ColDataType(2) = GetType(Decimal)

		FlexFA2.ColWidth(0) = 35 * 2
		' 200 * 1.5 evaluates to 300, a narrower description column than FlexFA's 420.
		FlexFA2.ColWidth(1) = 200 * 1.5
		FlexFA2.ColWidth(2) = 110
		FlexFA2.ColWidth(3) = 60
		FlexFA2.ColWidth(4) = 100
		FlexFA2.ColWidth(5) = 175
		FlexFA2.ColWidth(6) = 45


		FlexFA2.ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
		FlexFA2.ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
		FlexFA2.ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
		FlexFA2.ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
		FlexFA2.ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
		FlexFA2.ColAlignment(5) = DataGridViewContentAlignment.MiddleLeft
		FlexFA2.ColAlignment(6) = DataGridViewContentAlignment.MiddleCenter

		FlexFA2.HeaderTextValue(0, UCase("Cod.")) ' Codice
		FlexFA2.HeaderTextValue(1, UCase("Descrizione"))
		FlexFA2.HeaderTextValue(2, UCase("Importo"))
		FlexFA2.HeaderTextValue(3, UCase("Irpeg"))
		FlexFA2.HeaderTextValue(4, UCase("Iva"))
		FlexFA2.HeaderTextValue(5, UCase("Emessa il"))
		FlexFA2.HeaderTextValue(6, UCase("Irpef"))

		FlexFA2.Clear()
		FlexFA2.ClearMergeCells()

		FlexFA2.RowCount = SizeGrid

		FlexFA2.AllowUserToOrderColumns = False
		FlexFA2.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
		FlexFA2.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

		FlexFA2.ReadOnly = False
		FlexFA2.MultiSelect = False
		FlexFA2.EditMode = DataGridViewEditMode.EditOnKeystroke
		FlexFA2.SelectionMode = DataGridViewSelectionMode.CellSelect

		FlexFA2.ColumnHeadersHeight = 28
		FlexFA2.RowTemplate.Height = 20
		FlexFA2.DefaultCellStyle.WrapMode = DataGridViewTriState.True
		FlexFA2.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
		FlexFA2.ExtendLastCol = False

		For i As Integer = 0 To FlexFA2.ColumnCount - 1

			FlexFA2.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable

		Next

		FlexFA2.OnEnterGoNextCol = True
		' As in FlexFA, column 5 must be a text box column for this cast to succeed.
		DirectCast(FlexFA2.Columns.Item(5), DataGridViewTextBoxColumn).MaxInputLength = 30


		' Inside this With block most members are still named in full; only the lines starting
		' with a dot use the With target.
		With FlexRatei
			ApplyDataGridViewStyle(FlexRatei, SizeStrGrid, SizeGrid)
			ApplyDataGridViewStyleFlex(FlexRatei, True)

			FlexRatei.ColumnCount = 8
			FlexRatei.FixedRows = 1
			' The grid stays hidden while it is being rebuilt and is shown again at the end of the
			' block.
			FlexRatei.Visible = False
			FlexRatei.Font = New Font(MainForm.FontWeb, SizeStrGrid)
			' RowCount is set here and again after the final Clear further down.
			FlexRatei.RowCount = SizeGrid
			FlexRatei.Cols = 8
			.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
			' Only FlexRatei centres its row header cells.
			.RowHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

			FlexRatei.Clear()

			FlexRatei.ColWidth(0) = 70
			FlexRatei.ColWidth(1) = 300
			FlexRatei.ColWidth(2) = 105
			FlexRatei.ColWidth(3) = 85
			FlexRatei.ColWidth(4) = 85
			FlexRatei.ColWidth(5) = 60
			FlexRatei.ColWidth(6) = 105
			FlexRatei.ColWidth(7) = 55

			' Columns 3 and 4 (Competenza Dal and Competenza Al) are typed as Date and shown as
			' day/month/year, for example 05/03/2024. Column 0 (Data) keeps its default type.
			FlexRatei.ColDataType(3) = GetType(Date)
			FlexRatei.ColDataType(4) = GetType(Date)

			.Columns(3).DefaultCellStyle.Format = "dd/MM/yyyy"
			.Columns(4).DefaultCellStyle.Format = "dd/MM/yyyy"


			FlexRatei.ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
			FlexRatei.ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
			FlexRatei.ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
			FlexRatei.ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
			FlexRatei.ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
			FlexRatei.ColAlignment(5) = DataGridViewContentAlignment.MiddleRight
			FlexRatei.ColAlignment(6) = DataGridViewContentAlignment.MiddleRight
			FlexRatei.ColAlignment(7) = DataGridViewContentAlignment.MiddleRight

			FlexRatei.HeaderTextValue(0, UCase("Data"))
			FlexRatei.HeaderTextValue(1, UCase("Descrizione"))
			FlexRatei.HeaderTextValue(2, UCase("Importo"))
			FlexRatei.HeaderTextValue(3, UCase("Competenza Dal"))
			FlexRatei.HeaderTextValue(4, UCase("Competenza Al"))
			FlexRatei.HeaderTextValue(5, UCase("N.°"))
			FlexRatei.HeaderTextValue(6, UCase("Mandato"))
			FlexRatei.HeaderTextValue(7, UCase("Pianif."))

			FlexRatei.Clear()
			FlexRatei.ClearMergeCells()

			' This is the second RowCount assignment, made after the final Clear, so the grid ends
			' with SizeGrid rows.
			FlexRatei.RowCount = SizeGrid

			FlexRatei.AllowUserToOrderColumns = False
			FlexRatei.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
			FlexRatei.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

			FlexRatei.ReadOnly = False
			FlexRatei.MultiSelect = False
			FlexRatei.EditMode = DataGridViewEditMode.EditOnKeystroke
			FlexRatei.SelectionMode = DataGridViewSelectionMode.CellSelect

			' FlexRatei uses a taller header than the other grids (32 instead of 28 or 24) and
			' sets no RowTemplate height.
			FlexRatei.ColumnHeadersHeight = 32
			FlexRatei.DefaultCellStyle.WrapMode = DataGridViewTriState.True  ' Me wrap il testo

			' The For Each loop over Columns has the same effect as the indexed loops used for the
			' other grids.
			For Each C As DataGridViewColumn In FlexRatei.Columns
				C.SortMode = DataGridViewColumnSortMode.NotSortable
			Next


			FlexRatei.OnEnterGoNextCol = True
			' The grid is made visible again only after every setting above has been applied.
			FlexRatei.Visible = True


		End With

		' FlexFV has eight columns; column 7 (Peso) replaces FlexFA's Rivalsa, and only column 6
		' (Irpef) is typed Boolean.
		With FlexFV
			ApplyDataGridViewStyle(FlexFV, SizeStrGrid, SizeGrid)
			ApplyDataGridViewStyleFlex(FlexFV, True)

			FlexFV.ColumnCount = 8
			FlexFV.FixedRows = 1

			FlexFV.Font = New Font(MainForm.FontWeb, SizeStrGrid)
			FlexFV.Cols = 8
			FlexFV.Clear()

			FlexFV.ColDataType(6) = GetType(Boolean)
			FlexFV.ColDataType(2) = GetType(Decimal)

			FlexFV.ColWidth(0) = 70
			FlexFV.ColWidth(1) = 420
			FlexFV.ColWidth(2) = 110
			FlexFV.ColWidth(3) = 70
			FlexFV.ColWidth(4) = 100
			FlexFV.ColWidth(5) = 220
			FlexFV.ColWidth(6) = 45
			FlexFV.ColWidth(7) = 50

			FlexFV.ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
			FlexFV.ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
			FlexFV.ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
			FlexFV.ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
			FlexFV.ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
			FlexFV.ColAlignment(5) = DataGridViewContentAlignment.MiddleLeft
			FlexFV.ColAlignment(6) = DataGridViewContentAlignment.MiddleCenter

			FlexFV.HeaderTextValue(0, UCase("Cod.")) ' Codice
			FlexFV.HeaderTextValue(1, UCase("Descrizione"))
			FlexFV.HeaderTextValue(2, UCase("Importo"))
			FlexFV.HeaderTextValue(3, UCase("Irpeg"))
			FlexFV.HeaderTextValue(4, UCase("Iva"))
			FlexFV.HeaderTextValue(5, UCase("Emessa il"))
			FlexFV.HeaderTextValue(6, UCase("Irpef"))
			FlexFV.HeaderTextValue(7, UCase("Peso"))

			' Column 5 is always hidden, while column 7 is hidden only when MainForm.HideGrid is
			' True.
			FlexFV.ColHidden(5) = True
			FlexFV.ColHidden(7) = MainForm.HideGrid
			FlexFV.Clear()
			FlexFV.ClearMergeCells()

			FlexFV.RowCount = SizeGrid

			FlexFV.AllowUserToOrderColumns = False
			FlexFV.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
			FlexFV.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

			FlexFV.ReadOnly = False
			FlexFV.MultiSelect = False
			FlexFV.EditMode = DataGridViewEditMode.EditOnKeystroke
			FlexFV.SelectionMode = DataGridViewSelectionMode.CellSelect

			FlexFV.ColumnHeadersHeight = 24
			FlexFV.RowTemplate.Height = 20
			FlexFV.DefaultCellStyle.WrapMode = DataGridViewTriState.True

			FlexFV.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

			FlexFV.ExtendLastCol = False
			For i As Integer = 0 To FlexFV.ColumnCount - 1

				FlexFV.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable

			Next

			FlexFV.OnEnterGoNextCol = True
			DirectCast(FlexFV.Columns.Item(5), DataGridViewTextBoxColumn).MaxInputLength = 30
		End With

		' FlexGC is sized and captioned for five columns only: code, description, amount, costs
		' and a hidden Commessa column.
		With FlexGC

			ApplyDataGridViewStyle(FlexGC, SizeStrGrid, SizeGrid)
			ApplyDataGridViewStyleFlex(FlexGC, True)

			' ColumnCount is assigned 9 here and Cols is assigned 5 afterwards; only indexes 0 to
			' 4 receive widths, alignments and headers.
			FlexGC.ColumnCount = 9
			FlexGC.FixedRows = 1

			FlexGC.Font = New Font(MainForm.FontWeb, SizeStrGrid)
			FlexGC.Cols = 5
			FlexGC.Clear()

			FlexGC.ColDataType(2) = GetType(Decimal)
			FlexGC.ColWidth(0) = 70
			FlexGC.ColWidth(1) = 420
			FlexGC.ColWidth(2) = 110
			FlexGC.ColWidth(3) = 110
			FlexGC.ColWidth(4) = 200

			FlexGC.ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
			FlexGC.ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
			FlexGC.ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
			FlexGC.ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
			FlexGC.ColAlignment(4) = DataGridViewContentAlignment.MiddleLeft

			FlexGC.HeaderTextValue(0, UCase("Cod.")) ' Codice
			FlexGC.HeaderTextValue(1, UCase("Descrizione"))
			FlexGC.HeaderTextValue(2, UCase("Importo"))
			FlexGC.HeaderTextValue(3, UCase("Costi"))
			FlexGC.HeaderTextValue(4, UCase("Commessa"))

			FlexGC.ColHidden(4) = True
			FlexGC.Clear()
			FlexGC.ClearMergeCells()

			' FlexGC gets a fixed 4 rows instead of SizeGrid.
			FlexGC.RowCount = 4

			FlexGC.AllowUserToOrderColumns = False
			FlexGC.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
			FlexGC.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

			FlexGC.ReadOnly = False
			FlexGC.MultiSelect = False
			FlexGC.EditMode = DataGridViewEditMode.EditOnKeystroke
			FlexGC.SelectionMode = DataGridViewSelectionMode.CellSelect

			FlexGC.ColumnHeadersHeight = 24
			FlexGC.RowTemplate.Height = 20
			FlexGC.DefaultCellStyle.WrapMode = DataGridViewTriState.True  ' Me wrap il testo
			FlexGC.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
			FlexGC.ExtendLastCol = False
			' The loop runs up to whatever ColumnCount is after the Cols assignment above, so
			' every column present at this point becomes non-sortable.
			For i As Integer = 0 To FlexGC.ColumnCount - 1

				FlexGC.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable

			Next


			FlexGC.OnEnterGoNextCol = True
			' In FlexGC the 30-character limit applies to column 4 (Commessa), and the cast
			' requires that column to be a text box column.
			DirectCast(FlexGC.Columns.Item(4), DataGridViewTextBoxColumn).MaxInputLength = 30


		End With



	End Sub

End Class
End Namespace
