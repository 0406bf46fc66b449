' Sets up the four invoice-entry grids (FlexFA, FlexRatei, FlexFV and FlexGC) with fixed column
' layouts, fonts, widths, alignments, headers and editing options, and controls which FlexFA cells
' may be edited. InitializeGrids configures each grid in the same order: column count first, then
' per-column types, widths, alignments and headers by index, then row count, edit behaviour and
' sorting. The CellBeginEdit handler relies on that FlexFA layout. Column 0 must hold text before
' the other cells of a row open, and column 4 opens only when column 3 passes
' AmountTools.AppHelpers.IsFormattedCode.
Namespace InvoiceEntry
Partial Class InvoiceEntryForm
	Inherits Form

	''' <summary>
	''' Column-level settings are indexed by position, so each ColumnCount/Cols pair must be set
	''' before its ColDataType, ColWidth, ColAlignment, HeaderTextValue and ColHidden calls. Every
	''' index used afterwards must stay below that count.
	''' </summary>
	Private Sub InitializeGrids()
		' Headers and row headers use BasicFont - 1, so they render at 8 points while cells stay
		' at 9.
		Dim BasicFont As Integer = 9
		Dim SmallFont As Integer = 9

		Dim uc As UC_FLEXGRID.UC_DataGridView = FlexFA
		uc.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
		uc.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
		uc.GridColor = Color.LightGray
		uc.SetGridStyle = 7
		uc.ColumnHeadersDefaultCellStyle.Font = New Font("Tahoma", BasicFont - 1)
		uc.RowHeadersDefaultCellStyle.Font = New Font("Tahoma", BasicFont - 1)
		uc.DefaultCellStyle.Font = New Font("Tahoma", BasicFont)
		' FlexFA gets seven columns, indexed 0 to 6, and every index below must stay in that
		' range.
		uc.ColumnCount = 7
		uc.FixedRows = 1
		uc.Font = New Font("Tahoma", BasicFont, FontStyle.Regular)
		uc.Cols = 7
		uc.Clear()
		' Column 2 holds a Decimal and column 6 a Boolean. Both are among the columns the
		' begin-edit handler reopens once a row has text in column 0.
		uc.ColDataType(6) = GetType(Boolean) ' colonna del checkbox.
		uc.ColDataType(2) = GetType(Decimal)
		' The widths sum to 1045 (70+420+110+70+100+230+45). With column 5 hidden, 815 of them are
		' visible.
		uc.ColWidth(0) = 70
		uc.ColWidth(1) = 420
		uc.ColWidth(2) = 110
		uc.ColWidth(3) = 70
		uc.ColWidth(4) = 100
		uc.ColWidth(5) = 230
		uc.ColWidth(6) = 45
		uc.ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
		uc.ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
		uc.ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
		uc.ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
		uc.ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
		uc.ColAlignment(5) = DataGridViewContentAlignment.MiddleLeft
		uc.ColAlignment(6) = DataGridViewContentAlignment.MiddleCenter
		uc.HeaderTextValue(0, CodiceArticolo)
		uc.HeaderTextValue(1, vbNullString)
		uc.HeaderTextValue(2, vbNullString)
		uc.HeaderTextValue(3, GCDescSconti)
		uc.HeaderTextValue(4, GCPrezzoNetto)
		uc.HeaderTextValue(5, vbNullString)
		uc.HeaderTextValue(6, String.Empty)
		' Column 5 is hidden but is not made read-only here. The begin-edit handler still allows
		' it, and its typed input is capped at 30 characters.
		uc.ColHidden(5) = True
		uc.Clear()
		uc.ClearMergeCells()
		uc.RowCount = 9
		uc.AllowUserToOrderColumns = False ' nn puoi cambiare ordine alle colonne
		uc.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
		uc.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
		uc.ReadOnly = False
		uc.MultiSelect = False
		' Typing in a cell starts editing at once, and each attempt passes through
		' HandleCellBeforeEdit, which can cancel it.
		uc.EditMode = DataGridViewEditMode.EditOnKeystroke
		uc.SelectionMode = DataGridViewSelectionMode.CellSelect
		uc.DefaultCellStyle.WrapMode = DataGridViewTriState.True
		uc.ColumnHeadersHeight = 36
		uc.RowTemplate.Height = 20
		uc.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

		uc.ExtendLastCol = False
		' Every column is set to NotSortable, so clicking a header never reorders rows and row
		' indexes keep matching the order in which rows were filled.
		For i As Integer = 0 To uc.ColumnCount - 1
			uc.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
		Next i
		uc.OnEnterGoNextCol = True
		uc = Nothing

		' The cast needs column 5 to be a DataGridViewTextBoxColumn, or it throws
		' InvalidCastException. MaxInputLength limits only what the user types, not values written
		' from code.
		CType(FlexFA.Columns(5), DataGridViewTextBoxColumn).MaxInputLength = 30

		' *** Sistema griglia FlexRate
		Dim ucR As UC_FLEXGRID.UC_DataGridView = FlexRatei
		ucR.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
		ucR.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
		ucR.GridColor = Color.LightGray
		ucR.SetGridStyle = 7
		ucR.ColumnHeadersDefaultCellStyle.Font = New Font("Tahoma", BasicFont - 1)
		ucR.RowHeadersDefaultCellStyle.Font = New Font("Tahoma", BasicFont - 1)
		ucR.DefaultCellStyle.Font = New Font("Tahoma", BasicFont)
		ucR.ColumnCount = 8
		ucR.FixedRows = 1
		ucR.Visible = False
		ucR.Font = New Font("Tahoma", BasicFont, FontStyle.Regular)
		ucR.RowCount = 9
		ucR.Cols = 8
		ucR.ColumnHeadersDefaultCellStyle.Alignment =
			DataGridViewContentAlignment.MiddleCenter
		ucR.RowHeadersDefaultCellStyle.Alignment =
			DataGridViewContentAlignment.MiddleCenter
		ucR.Clear()
		ucR.ColWidth(0) = 70
		ucR.ColWidth(1) = 300
		ucR.ColWidth(2) = 105
		ucR.ColWidth(3) = 85
		ucR.ColWidth(4) = 85
		ucR.ColWidth(5) = 60
		ucR.ColWidth(6) = 105
		ucR.ColWidth(7) = 55
		' Columns 3 and 4 are typed as DateTime so the CC_DataBreve format string applied just
		' below takes effect on their values.
		ucR.ColDataType(3) = GetType(DateTime) ' sara un date time
		ucR.ColDataType(4) = GetType(DateTime) ' sara un date time
		FlexRatei.Columns(3).DefaultCellStyle.Format = CC_DataBreve
		FlexRatei.Columns(4).DefaultCellStyle.Format = CC_DataBreve
		ucR.ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
		ucR.ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
		ucR.ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
		ucR.ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
		ucR.ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
		ucR.ColAlignment(5) = DataGridViewContentAlignment.MiddleRight
		ucR.ColAlignment(6) = DataGridViewContentAlignment.MiddleRight
		ucR.ColAlignment(7) = DataGridViewContentAlignment.MiddleRight
		ucR.HeaderTextValue(0, CC_Descrizione)
		ucR.HeaderTextValue(1, CodiceArticolo)
		ucR.HeaderTextValue(2, CC_Importo)
		ucR.HeaderTextValue(3, "Data")
		' These headers are split in two with vbCrLf. WrapMode True and a header height of 32
		' leave room for both lines.
		ucR.HeaderTextValue(4, CC_Rata & vbCrLf & CC_Gestita)
		ucR.HeaderTextValue(5, CC_Rata & vbCrLf & CC_Fatturata)
		ucR.HeaderTextValue(6, "Cod. Doc." & vbCrLf & "Gestit.")
		ucR.HeaderTextValue(7, "Aggiorn. ")
		ucR.Clear()
		ucR.ClearMergeCells()
		ucR.RowCount = 9
		ucR.AllowUserToOrderColumns = False ' nn puoi cambiare ordine alle colonne
		ucR.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
		ucR.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
		ucR.ReadOnly = False
		ucR.MultiSelect = False
		ucR.EditMode = DataGridViewEditMode.EditOnKeystroke
		ucR.SelectionMode = DataGridViewSelectionMode.CellSelect
		ucR.DefaultCellStyle.WrapMode = DataGridViewTriState.True
		ucR.ColumnHeadersHeight = 32
		' This For Each loop does the same job as the index loops on the other grids: it makes
		' every column unsortable.
		For Each c As DataGridViewColumn In ucR.Columns
			c.SortMode = DataGridViewColumnSortMode.NotSortable
		Next
		ucR.OnEnterGoNextCol = True
		ucR.Visible = True
		ucR = Nothing

		' *** Sistema griglia Fatture Vendita
		Dim ucV As UC_FLEXGRID.UC_DataGridView = FlexFV
		ucV.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
		ucV.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
		ucV.GridColor = Color.LightGray
		ucV.SetGridStyle = 7
		ucV.ColumnHeadersDefaultCellStyle.Font = New Font("Tahoma", BasicFont - 1)
		ucV.RowHeadersDefaultCellStyle.Font = New Font("Tahoma", BasicFont - 1)
		ucV.DefaultCellStyle.Font = New Font("Tahoma", BasicFont)
		ucV.ColumnCount = 8
		ucV.FixedRows = 1
		ucV.Font = New Font("Tahoma", BasicFont, FontStyle.Regular)
		ucV.Cols = 8
		ucV.Clear()
		ucV.ColDataType(6) = GetType(Boolean) ' colonna del checkbox.
		ucV.ColDataType(2) = GetType(Decimal)
		ucV.ColWidth(0) = 70
		ucV.ColWidth(1) = 420
		ucV.ColWidth(2) = 110
		ucV.ColWidth(3) = 70
		ucV.ColWidth(4) = 100
		ucV.ColWidth(5) = 220
		ucV.ColWidth(6) = 45
		ucV.ColWidth(7) = 50
		ucV.ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
		ucV.ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
		ucV.ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
		ucV.ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
		ucV.ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
		ucV.ColAlignment(5) = DataGridViewContentAlignment.MiddleLeft
		ucV.ColAlignment(6) = DataGridViewContentAlignment.MiddleCenter
		ucV.HeaderTextValue(0, CodiceArticolo)
		ucV.HeaderTextValue(1, vbNullString)
		ucV.HeaderTextValue(2, vbNullString)
		ucV.HeaderTextValue(3, GCDescSconti)
		ucV.HeaderTextValue(4, GCPrezzoNetto)
		ucV.HeaderTextValue(5, vbNullString)
		ucV.HeaderTextValue(6, String.Empty)
		' Column 7 needs its own alignment only if it is shown. While hidden, it keeps the grid's
		' default alignment.
		ucV.HeaderTextValue(7, vbNullString) ' prop
		ucV.ColHidden(5) = True  ' note
		ucV.ColHidden(7) = True  ' prop
		ucV.Clear()
		ucV.ClearMergeCells()
		ucV.RowCount = 9
		ucV.AllowUserToOrderColumns = False ' nn puoi cambiare ordine alle colonne
		ucV.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
		ucV.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
		ucV.ReadOnly = False
		ucV.MultiSelect = False
		ucV.EditMode = DataGridViewEditMode.EditOnKeystroke
		ucV.SelectionMode = DataGridViewSelectionMode.CellSelect
		ucV.DefaultCellStyle.WrapMode = DataGridViewTriState.True
		ucV.ColumnHeadersHeight = 24
		ucV.RowTemplate.Height = 20
		ucV.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

		ucV.ExtendLastCol = False
		For i As Integer = 0 To ucV.ColumnCount - 1
			ucV.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
		Next i
		ucV.OnEnterGoNextCol = True
		ucV = Nothing

		' Gives FlexFV's hidden column 5 the same 30-character typing limit as FlexFA.
		CType(FlexFV.Columns(5), DataGridViewTextBoxColumn).MaxInputLength = 30

		' *** Sistema griglia FlexGC
		Dim ucc As UC_FLEXGRID.UC_DataGridView = FlexGC
		ucc.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
		ucc.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
		ucc.GridColor = Color.LightGray
		ucc.SetGridStyle = 7
		ucc.ColumnHeadersDefaultCellStyle.Font = New Font("Tahoma", BasicFont - 1)
		ucc.RowHeadersDefaultCellStyle.Font = New Font("Tahoma", BasicFont - 1)
		ucc.DefaultCellStyle.Font = New Font("Tahoma", BasicFont)
		ucc.ColumnCount = 5
		ucc.FixedRows = 1
		ucc.Font = New Font("Tahoma", BasicFont, FontStyle.Regular)
		ucc.Cols = 5
		ucc.Clear()
		ucc.ColDataType(2) = GetType(Decimal)
		ucc.ColWidth(0) = 70
		ucc.ColWidth(1) = 420
		ucc.ColWidth(2) = 110
		ucc.ColWidth(3) = 110
		ucc.ColWidth(4) = 200
		ucc.ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
		ucc.ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
		ucc.ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
		ucc.ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
		ucc.ColAlignment(4) = DataGridViewContentAlignment.MiddleLeft
		ucc.HeaderTextValue(0, CodiceArticolo)
		ucc.HeaderTextValue(1, vbNullString)
		ucc.HeaderTextValue(2, vbNullString)
		ucc.HeaderTextValue(3, vbNullString)
		ucc.HeaderTextValue(4, vbNullString)
		ucc.ColHidden(4) = True
		ucc.Clear()
		ucc.ClearMergeCells()
		ucc.RowCount = 3
		ucc.AllowUserToOrderColumns = False ' nn puoi cambiare ordine alle colonne
		ucc.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
		ucc.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
		ucc.ReadOnly = False
		ucc.MultiSelect = False
		ucc.EditMode = DataGridViewEditMode.EditOnKeystroke
		ucc.SelectionMode = DataGridViewSelectionMode.CellSelect
		ucc.DefaultCellStyle.WrapMode = DataGridViewTriState.True
		ucc.ColumnHeadersHeight = 24
		ucc.RowTemplate.Height = 20
		ucc.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter

		ucc.ExtendLastCol = False
		For i As Integer = 0 To ucc.ColumnCount - 1
			ucc.Columns(i).SortMode = DataGridViewColumnSortMode.NotSortable
		Next i
		ucc.OnEnterGoNextCol = True
		ucc = Nothing

		CType(FlexGC.Columns(4), DataGridViewTextBoxColumn).MaxInputLength = 30

	End Sub

	''' <summary>
	''' Every edit starts cancelled, and columns are then reopened by rule. Column 0 is always
	''' editable. Columns 2 to 6 open only when column 0 of the row is non-blank. Column 1 is never
	''' reopened, so it cannot be edited by the user.
	''' </summary>
	Private Sub HandleCellBeforeEdit(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles FlexFA.CellBeginEdit

		e.Cancel = True
		If e.ColumnIndex = 0 Then e.Cancel = False ' prima colonna editabile

		Dim r As Integer = e.RowIndex, c As Integer = e.ColumnIndex
		If IsLoading2 Then
		End If
		' Trim turns a code of spaces into "", so such a row counts as empty. Leaving here keeps
		' every column except 0 cancelled, and NextCurrentCol 0 steers the cursor back to the code
		' column.
		If Trim(FlexFA.TextMatrix(e.RowIndex, 0)) = "" Then
			FlexFA.NextCurrentCol = 0
			Exit Sub
		Else
			If e.ColumnIndex = 2 Then e.Cancel = False ' 2 prezzo
			If e.ColumnIndex = 3 Then e.Cancel = False '3 sconto 1
			If e.ColumnIndex = 4 Then e.Cancel = False '4 sconto 2
			If e.ColumnIndex = 5 Then e.Cancel = False '5 note
			If e.ColumnIndex = 6 Then e.Cancel = False '6 check
			If e.ColumnIndex = 7 Then e.Cancel = False '7 prop
		End If

		' Column 4 also depends on column 3. For example, a row with a code in column 0 but text
		' in column 3 that fails IsFormattedCode has its column 4 edit cancelled again, and the
		' cursor moves on to column 5.
		If e.ColumnIndex = 4 And
			Not AmountTools.AppHelpers.IsFormattedCode(FlexFA.TextMatrix(e.RowIndex, 3)) Then
			e.Cancel = True
			FlexFA.NextCurrentCol = 5
		Else
		End If

	End Sub

End Class
End Namespace
