' Sets up the grids of the tax report form and handles its sizing, buttons and Escape key.
' InitializeFlexGrids configures six grids: FlexFiscale and FlexImposte get column widths derived
' from their current Width, and four editable two-column grids get a text column and a Decimal
' column, with 10 or 4 rows. ResizeToMainScreen sizes the form to the main screen and then
' overwrites the cell fonts of FlexFiscale and FlexImposte by form width. If it runs after
' InitializeFlexGrids, its fonts replace the ones set there. The OK button saves, shows a message
' and then reloads the report, in that order.
Imports Resources2

Namespace TaxReports
Partial Class TaxReportForm
    Inherits System.Windows.Forms.Form

	Public Sub InitializeFlexGrids()

		' Base point size for grid cells; headers and row headers use one point less, so 8 against
		' 9.
		Dim FntSz As Integer = 9

		With FlexFiscale
			' Automatic sizing is switched off so the fixed widths and 24-pixel heights below stay
			' as set.
			.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
			.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
			.ColumnHeadersHeight = 24
			.RowTemplate.Height = 24

			.EditMode = DataGridViewEditMode.EditProgrammatically
			.Cols = 6

			.ColumnHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), FntSz - 1)
			.RowHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), FntSz - 1)
			.DefaultCellStyle.Font = New Font(StringTable.GetString2(26250), FntSz)
			' Widths come from the grid's Width at call time. For Width 900: c1 = 900/2+200 = 650,
			' capped to 600, and c2 = (900-200)/2/5-20 = 50. For Width 1500, c2 = 110, which the
			' cap keeps.
			Dim c1 As Integer = CInt(.Width / 2 + 200)
			If c1 > 600 Then c1 = 600
			Dim c2 As Integer = CInt((.Width - 200) / 2 / 5 - 20)
			' Column 4 always gets a fixed 100 pixels, unlike columns 1, 2, 3 and 5, which share
			' c2.
			Dim c4 As Integer = CInt(100)
			If c2 > 110 Then c2 = 110

			.ColWidth(0) = c1
			.ColWidth(1) = c2
			.ColWidth(2) = c2
			.ColWidth(3) = c2
			.ColWidth(4) = c4
			.ColWidth(5) = c2

			.ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
			.ColAlignment(1) = DataGridViewContentAlignment.MiddleRight
			.ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
			.ColAlignment(3) = DataGridViewContentAlignment.MiddleRight
			.ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
			.ColAlignment(5) = DataGridViewContentAlignment.MiddleRight

		End With

		Dim Colw1, Colw2 As Integer
		' Colw1 is a third of the grid width, capped at 350, and Colw2 is a sixth, capped at 130.
		' For Width 900 this gives 300 and 150, capped to 130.
		Colw1 = CInt(FlexImposte.Width / 3)
		Colw2 = CInt(FlexImposte.Width / 3 / 2)
		If Colw1 > 350 Then Colw1 = 350
		If Colw2 > 130 Then Colw2 = 130
		With FlexImposte
			.IsNewTable = True
			.RowCount = 1
			.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
			.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None

			' Columns 0 and 2 are left-aligned at Colw1, and columns 1 and 3 are right-aligned at
			' Colw2, giving two label-and-value pairs per row.
			.Cols = 4
			.ColWidth(0) = Colw1
			.ColWidth(1) = Colw2
			.ColWidth(2) = Colw1
			.ColWidth(3) = Colw2

			.ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
			.ColAlignment(1) = DataGridViewContentAlignment.MiddleRight
			.ColAlignment(2) = DataGridViewContentAlignment.MiddleLeft
			.ColAlignment(3) = DataGridViewContentAlignment.MiddleRight

			.ColumnHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), FntSz - 1)
			.RowHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), FntSz - 1)
			.DefaultCellStyle.Font = New Font(StringTable.GetString2(26250), FntSz)
		End With

		' Shared width of the text column in all four editable grids below.
		Dim fVar As Integer = 280

		With flexVariazExtraIRES
			.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
			.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
			.SetGridStyle = 7
			.ColumnHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), FntSz - 1)
			.RowHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), FntSz - 1)

			.DefaultCellStyle.Font = New Font(StringTable.GetString2(26250), FntSz)
			'riapplico il default .Col al font
			.ColumnCount = 2

			.FixedRows = 0
			' The grid is hidden while it is rebuilt and shown again at the end of the With block.
			.Visible = False

			.Font = New Font(StringTable.GetString2(26250), FntSz, FontStyle.Regular)

			.RowCount = 10
			.Cols = 2
			' Column 1 is typed as Decimal, and column 0 stays a text column limited to 50
			' characters after the block.
			.ColDataType(1) = GetType(Decimal)
			.ColWidth(0) = fVar
			.ColWidth(1) = 90
			.ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
			.ColAlignment(1) = DataGridViewContentAlignment.MiddleRight
			.HeaderTextValue(0, StringTable.GetString2(303928))
			.HeaderTextValue(1, StringTable.GetString2(28878))
			.Clear()
			.ClearMergeCells(-1)
			' RowCount is assigned again after Clear and ClearMergeCells, so the grid ends with
			' the 10 rows set here.
			.RowCount = 10
			.AllowUserToOrderColumns = False
			.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
			.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
			.ReadOnly = False
			.MultiSelect = False

			' Unlike FlexFiscale, which is edited only programmatically, this grid takes user
			' input as soon as a key is typed in a single selected cell.
			.EditMode = DataGridViewEditMode.EditOnKeystroke
			.SelectionMode = DataGridViewSelectionMode.CellSelect
			.DefaultCellStyle.WrapMode = DataGridViewTriState.True

			.ColumnHeadersHeight = 32
			.RowTemplate.Height = 24

			.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
			.ExtendLastCol = False
			Dim Col As DataGridViewColumn
			' Each column is made not sortable, so clicking a header cannot reorder rows against
			' the order the code filled them in.
			For Each Col In .Columns
				Col.SortMode = DataGridViewColumnSortMode.NotSortable
			Next
			.Visible = True
		End With
		' The cast raises InvalidCastException if column 0 is not a DataGridViewTextBoxColumn.
		CType(flexVariazExtraIRES.Columns(0), DataGridViewTextBoxColumn).MaxInputLength = 50

		' Same setup as flexVariazExtraIRES, with only the first header text changed.
		With flexVariazioniIRAP
			.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
			.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
			Dim FntSzSm As Integer = 9
			.SetGridStyle = 7
			.ColumnHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), FntSzSm - 1)
			.RowHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), FntSzSm - 1)

			.DefaultCellStyle.Font = New Font(StringTable.GetString2(26250), FntSzSm)
			'riapplico il default .Col al font
			.ColumnCount = 2

			.FixedRows = 0
			.Visible = False

			.Font = New Font(StringTable.GetString2(26250), FntSzSm, FontStyle.Regular)

			.RowCount = 10
			.Cols = 2
			.ColDataType(1) = GetType(Decimal)
			.ColWidth(0) = fVar
			.ColWidth(1) = 90
			.ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
			.ColAlignment(1) = DataGridViewContentAlignment.MiddleRight
			.HeaderTextValue(0, StringTable.GetString2(304022))
			.HeaderTextValue(1, StringTable.GetString2(28878))
			.Clear()
			.ClearMergeCells(-1)
			.RowCount = 10
			.AllowUserToOrderColumns = False
			.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
			.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
			.ReadOnly = False
			.MultiSelect = False
			.EditMode = DataGridViewEditMode.EditOnKeystroke
			.SelectionMode = DataGridViewSelectionMode.CellSelect
			.DefaultCellStyle.WrapMode = DataGridViewTriState.True
			.ColumnHeadersHeight = 32
			.RowTemplate.Height = 24

			.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
			.ExtendLastCol = False
			Dim Col As DataGridViewColumn
			For Each Col In .Columns
				Col.SortMode = DataGridViewColumnSortMode.NotSortable
			Next
			.Visible = True

		End With
		CType(flexVariazioniIRAP.Columns(0), DataGridViewTextBoxColumn).MaxInputLength = 50


		'14/09/2013_______________________-
		'Griglia rettifiche IRES ____________
		With flexRettificheIRES
			.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
			.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
			Dim FntSzSm As Integer = 9
			.SetGridStyle = 7

			.ColumnHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), FntSzSm - 1)
			.RowHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), FntSzSm - 1)

			.DefaultCellStyle.Font = New Font(StringTable.GetString2(26250), FntSzSm)
			'riapplico il default .Col al font
			.ColumnCount = 2

			.FixedRows = 0
			.Visible = False

			.Font = New Font(StringTable.GetString2(26250), FntSzSm, FontStyle.Regular)

			' This grid and flexRettificheIRAP hold 4 rows instead of 10.
			.RowCount = 4
			.Cols = 2

			.ColDataType(1) = GetType(Decimal)
			.ColWidth(0) = fVar
			.ColWidth(1) = 90
			.ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
			.ColAlignment(1) = DataGridViewContentAlignment.MiddleRight

			.HeaderTextValue(0, StringTable.GetString2(303654))
			.HeaderTextValue(1, StringTable.GetString2(28878))

			.Clear()
			.ClearMergeCells(-1)
			.RowCount = 4
			.AllowUserToOrderColumns = False
			.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
			.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
			.ReadOnly = False
			.MultiSelect = False
			.EditMode = DataGridViewEditMode.EditOnKeystroke
			.SelectionMode = DataGridViewSelectionMode.CellSelect
			.DefaultCellStyle.WrapMode = DataGridViewTriState.True

			.ColumnHeadersHeight = 32
			.RowTemplate.Height = 24

			.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
			.ExtendLastCol = False
			Dim Col As DataGridViewColumn
			For Each Col In .Columns
				Col.SortMode = DataGridViewColumnSortMode.NotSortable
			Next
			.Visible = True

		End With
		CType(flexRettificheIRES.Columns(0), DataGridViewTextBoxColumn).MaxInputLength = 50

		'14/09/2013_______________________-
		'Griglia rettifiche IRAP ____________
		With flexRettificheIRAP
			.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
			.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
			' Base size 8 here, so this grid's headers use 7 points while the other editable grids
			' use 8.
			Dim FntSzSm As Integer = 8
			.SetGridStyle = 7

			.ColumnHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), FntSzSm - 1)
			.RowHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), FntSzSm - 1)

			.DefaultCellStyle.Font = New Font(StringTable.GetString2(26250), FntSzSm)
			'riapplico il default .Col al font
			.ColumnCount = 2

			.FixedRows = 0
			.Visible = False

			.Font = New Font(StringTable.GetString2(26250), FntSzSm, FontStyle.Regular)

			.RowCount = 4
			.Cols = 2
			.ColDataType(1) = GetType(Decimal)
			.ColWidth(0) = fVar
			.ColWidth(1) = 90
			.ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
			.ColAlignment(1) = DataGridViewContentAlignment.MiddleRight

			' Uses the same header string as flexRettificheIRES.
			.HeaderTextValue(0, StringTable.GetString2(303654))
			.HeaderTextValue(1, StringTable.GetString2(28878))

			.Clear()
			.ClearMergeCells(-1)
			.RowCount = 4
			.AllowUserToOrderColumns = False
			.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
			.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
			.ReadOnly = False
			.MultiSelect = False
			.EditMode = DataGridViewEditMode.EditOnKeystroke
			.SelectionMode = DataGridViewSelectionMode.CellSelect
			.DefaultCellStyle.WrapMode = DataGridViewTriState.True

			.ColumnHeadersHeight = 32
			.RowTemplate.Height = 24

			.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
			.ExtendLastCol = False
			For Each Col As DataGridViewColumn In .Columns
				Col.SortMode = DataGridViewColumnSortMode.NotSortable
			Next
			.Visible = True

		End With
		CType(flexRettificheIRAP.Columns(0), DataGridViewTextBoxColumn).MaxInputLength = 50

	End Sub

	Public Sub ResizeToMainScreen()

		' The form takes the main screen's full width, capped at 1600, and its height less 60. For
		' a 1920x1080 screen this gives 1600 by 1020.
		Me.Height = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Height - 60
		Me.Width = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Width
		If Me.Width > 1600 Then Me.Width = 1600
		Dim tastiFunzione As Rectangle = ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)

		' Forms wider than 1200 get larger cell fonts: 11 instead of 9 for FlexFiscale, and 12
		' instead of 10 for FlexImposte. This replaces the size-9 fonts set in
		' InitializeFlexGrids.
		If Me.Width > 1200 Then
			FlexFiscale.DefaultCellStyle.Font = New Font(StringTable.GetString2(26250), 11)
		Else
			FlexFiscale.DefaultCellStyle.Font = New Font(StringTable.GetString2(26250), 9)
		End If

		If Me.Width > 1200 Then
			FlexImposte.DefaultCellStyle.Font = New Font(StringTable.GetString2(26250), 12)
		Else
			FlexImposte.DefaultCellStyle.Font = New Font(StringTable.GetString2(26250), 10)
		End If

	End Sub

	Private Sub OnExitClick(ByVal Sender As Object, ByVal e As EventArgs) Handles cmdExit.Click
		Me.Close()
	End Sub

	Private Sub OnInfoButtonClick(ByVal Sender As Object, ByVal e As EventArgs) Handles cmdOK.Click
		' Saving comes first, so LoadReport runs only after SaveIresData returns and the message
		' call completes.
		Call SaveIresData()
		Call QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(76800), MsgBoxStyle.Information, StringTable.GetString2(1720))
		Call LoadReport()
	End Sub

	Private Sub OnEscapeKeyPress(ByVal Sender As Object, ByVal e As KeyPressEventArgs)

		' Asc gives the character code. Escape arrives as code 27, which equals Keys.Escape, so
		' the comparison closes the form on that key.
		Dim intKeyAscii As Short = Asc(e.KeyChar)

		If intKeyAscii = System.Windows.Forms.Keys.Escape Then Me.Close()
		' KeyChar is rebuilt from the same code, so it is left unchanged. The key is marked
		' handled only for code 0.
		e.KeyChar = Chr(intKeyAscii)
		If intKeyAscii = 0 Then e.Handled = True
	End Sub

End Class
End Namespace
