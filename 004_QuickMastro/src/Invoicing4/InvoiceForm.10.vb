' Sizes and lays out the invoice form and its row grid, and keeps the status bar and row amounts
' in step with editing. InitializeGrid fixes the 14-column layout that the other methods address
' by index: column 4 holds the price, column 6 a percentage rate, and column 11 a column whose
' visibility gates one status hint. RecalculateRowAmount rewrites column 4 of the current row from
' columns 4 and 6 and then hands off to RecalculateTotals. UpdateStatusBar reads the active
' control's name and the grid's current column to pick which hints to show.
Imports Calculation
Imports ControlTheming
Imports Resources2
Imports SessionState

Namespace Invoicing4
Partial Friend Class InvoiceForm
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Height is the main screen's height less 60, and width is capped at 1500; on a 1920 by 1080
	''' screen the form becomes 1500 by 1020 before AppUtilities.PositionForm places it.
	''' </summary>
	Sub ResizeToScreen() ' DimensionaFinestra
		Me.Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 60
		Me.Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width
		Select Case Me.Width
			Case Is > 1500 : Me.Width = 1500
		End Select
		Dim rcForm As Rectangle
		rcForm = AppUtilities.PositionForm(Me, 0, 0, True)
	End Sub
	Private Sub UpdateStatusBar()
		Dim sControllo As String
		' View-only forms keep whatever status text they already show.
		If IsViewOnly = True Then Exit Sub

		StatusBar1.Items(1).Text = StringTable.GetString2(86594)
		StatusBar1.Items(4).Text = StringTable.GetString2(93478)
		sControllo = Me.ActiveControl.Name
		' Items 3, 8 and 11 (and 5 to 7 below) carry hints only while the active control's name
		' equals string table entry 26644; for any other control they are blanked.
		Select Case sControllo
			Case StringTable.GetString2(26644)
				StatusBar1.Items(8).Text = StringTable.GetString2(93512)
				StatusBar1.Items(3).Text = StringTable.GetString2(93564)
				StatusBar1.Items(11).Text = StringTable.GetString2(62862)
			Case Else
				StatusBar1.Items(8).Text = ""
				StatusBar1.Items(3).Text = ""
				StatusBar1.Items(11).Text = ""
		End Select
		If sControllo = StringTable.GetString2(26644) Then
			StatusBar1.Items(5).Text = StringTable.GetString2(60502)
		Else
			StatusBar1.Items(5).Text = ""
		End If
		If sControllo = StringTable.GetString2(26644) Then
			StatusBar1.Items(6).Text = StringTable.GetString2(60586)
		Else
			StatusBar1.Items(6).Text = ""
		End If
		If sControllo = StringTable.GetString2(26644) Then
			StatusBar1.Items(7).Text = StringTable.GetString2(93612)
		Else
			StatusBar1.Items(7).Text = ""
		End If
		' Item 2 is written only when that control is active and column 11 is visible and current;
		' otherwise it keeps its earlier text. In the modes where InitializeGrid hides column 11,
		' this branch is skipped while the column stays hidden.
		If sControllo = StringTable.GetString2(26644) And Not (flexFatture.ColHidden(11)) And (flexFatture.Col = 11) Then
			StatusBar1.Items(2).Text = StringTable.GetString2(93648)
		End If
		StatusBar1.Items(9).Text = StringTable.GetString2(93704)
	End Sub
	Private Sub RecalculateRowAmount()
		Dim sPrezzoLordoConIva As String, nPrezzoLordoConIva As Decimal, nPrezzoUnitarioNetto As Decimal
		Dim sPrezzoUnitarioNetto As String, nIva As Decimal
		Dim nRowFatture As Integer
		Dim sIva As String
		Dim nColCorrente As Short
		With flexFatture
			' Without a current cell there is no row to recalculate, so the totals are also left
			' untouched.
			If .CurrentCell Is Nothing Then Exit Sub
			nRowFatture = .CurrentCell.RowIndex
			nColCorrente = .Col
			' The current column moves one step right before the amount is rewritten.
			.Col += 1
			sIva = flexFatture.TextMatrix(nRowFatture, 6)
			' Column 6 holds a percentage. Val reads only leading numeric text, so a blank or
			' non-numeric rate gives 0 and the row is left unchanged.
			nIva = Val(sIva) / 100
			If nIva > 0 Then
				sPrezzoLordoConIva = Trim(flexFatture.TextMatrix(.Row, 4))
				' Entry 17202 is stripped from the price text before Val parses it.
				sPrezzoLordoConIva = Replace(sPrezzoLordoConIva, StringTable.GetString2(17202), "")
				nPrezzoLordoConIva = Val(sPrezzoLordoConIva)
				' Example: a price of 122 with a rate of 22 gives 122 / 1.22 = 100.00, which
				' replaces the price in column 4.
				nPrezzoUnitarioNetto = System.Math.Round(nPrezzoLordoConIva / (1 + nIva), 2)
				DecimalFieldFormatter.FormatDecimalField(nPrezzoUnitarioNetto, sPrezzoUnitarioNetto, 15, 2)
				' A PaymentTermsDays value of 3 or 4 raises the rounding and formatting to three
				' or four decimals; any other value keeps two.
				If AppState.PaymentTermsDays = 3 Then
					nPrezzoUnitarioNetto = System.Math.Round(nPrezzoLordoConIva / (1 + nIva), 3)
					DecimalFieldFormatter.FormatDecimalField(nPrezzoUnitarioNetto, sPrezzoUnitarioNetto, 15, 3)
				End If
				If AppState.PaymentTermsDays = 4 Then
					nPrezzoUnitarioNetto = System.Math.Round(nPrezzoLordoConIva / (1 + nIva), 4)
					DecimalFieldFormatter.FormatDecimalField(nPrezzoUnitarioNetto, sPrezzoUnitarioNetto, 15, 4)
				End If
				.TextMatrix(nRowFatture, 4) = sPrezzoUnitarioNetto
			End If

		End With
		' Totals are recalculated even when the rate was zero and nothing changed.
		Call RecalculateTotals(False)
	End Sub
	Private Sub InitializeGrid() 'Preparazione FlexGrid FLEXFATTURE...
		Dim nFontSize As Integer
		With flexFatture
			.SetGridStyle = 7
			nFontSize = 9
			.ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font(StringTable.GetString2(26250), nFontSize - 1)
			.RowHeadersDefaultCellStyle.Font = New System.Drawing.Font(StringTable.GetString2(26250), nFontSize - 1)
			.DefaultCellStyle.Font = New System.Drawing.Font(StringTable.GetString2(26250), nFontSize)
			.ColumnCount = 14
			.FixedRows = 1
			.Font = New System.Drawing.Font(StringTable.GetString2(26250), nFontSize, System.Drawing.FontStyle.Regular)
			' Clear wipes the contents; RowCount 0 and then 1480 rebuild an empty grid of fixed
			' size, and FixedRows is set again after the reset so one header row remains.
			.Clear()
			.ClearMergeCells(-1)
			.RowCount = 0
			.FixedRows = 1
			.FixedCols = 0
			.RowCount = 1480 'MAX_FLEXGRID_VIEW_RIGHE

			' Columns 9 and 10 hold booleans, shown centred as check cells.
			.ColDataType(9) = GetType(Boolean)
			.ColDataType(10) = GetType(Boolean)
			'
			.HeaderTextValue(0, StringTable.GetString2(31266))
			.HeaderTextValue(1, StringTable.GetString2(28800)) 'Nome
			.HeaderTextValue(2, StringTable.GetString2(28826)) 'SaldoQtà
			.HeaderTextValue(3, StringTable.GetString2(28838)) 'UM
			.HeaderTextValue(4, StringTable.GetString2(31378))
			.HeaderTextValue(5, StringTable.GetString2(28878)) 'Sconto
			.HeaderTextValue(6, StringTable.GetString2(28896)) 'Iva
			.HeaderTextValue(7, StringTable.GetString2(28908)) 'Prz.Netto
			.HeaderTextValue(8, StringTable.GetString2(28926)) 'NrDec
			.HeaderTextValue(9, StringTable.GetString2(28952)) 'Omaggio
			.HeaderTextValue(10, StringTable.GetString2(28964)) 'Provv.
			.HeaderTextValue(11, StringTable.GetString2(29994)) 'Mat.Linea
			.HeaderTextValue(12, StringTable.GetString2(28976)) 'MagCollegato
			.HeaderTextValue(13, StringTable.GetString2(29026)) 'ValoreLordo

			CType(.Columns(1), DataGridViewTextBoxColumn).MaxInputLength = 700

			CType(.Columns(3), DataGridViewTextBoxColumn).MaxInputLength = 2

			.ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft : .ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft : .ColAlignment(2) = DataGridViewContentAlignment.MiddleRight : .ColAlignment(3) = DataGridViewContentAlignment.MiddleLeft : .ColAlignment(4) = DataGridViewContentAlignment.MiddleRight : .ColAlignment(5) = DataGridViewContentAlignment.MiddleRight : .ColAlignment(6) = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight : .ColAlignment(7) = DataGridViewContentAlignment.MiddleRight : .ColAlignment(8) = System.Windows.Forms.DataGridViewContentAlignment.MiddleRight : .ColAlignment(9) = DataGridViewContentAlignment.MiddleCenter : .ColAlignment(10) = DataGridViewContentAlignment.MiddleCenter : .ColAlignment(11) = DataGridViewContentAlignment.MiddleRight : .ColAlignment(12) = DataGridViewContentAlignment.MiddleLeft : .ColAlignment(13) = DataGridViewContentAlignment.MiddleRight
			'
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
			.OnEnterGoNextCol = True
			.ExtendLastCol = False
			Dim oColumn As DataGridViewColumn
			For Each oColumn In .Columns
				oColumn.SortMode = DataGridViewColumnSortMode.NotSortable
			Next
			' Widths of columns 1, 4, 5 and 7 scale with the grid width, capped at 1200. At 1200
			' or more, column 1 gets about 571, columns 4 and 7 about 121, and column 5 about 111.
			Dim nWidth As Integer
			nWidth = .Width
			Select Case nWidth
				Case Is > 1200 : nWidth = 1200
			End Select
			.ColWidth(0) = 120 'codArt
			.ColWidth(1) = nWidth / 7 + 400
			.ColWidth(2) = 70

			.ColWidth(3) = 50 'UM
			.ColWidth(4) = (nWidth / 7) - 50
			.ColWidth(5) = nWidth / 7 - 60
			.ColWidth(6) = 60 'iva
			.ColWidth(7) = (nWidth / 7) - 50
			.ColWidth(8) = 70
			.ColWidth(9) = 40
			.ColWidth(10) = 40
			.ColWidth(11) = 85
			.ColWidth(13) = 60
			.ColHidden(8) = True 'NrDec
			.ColHidden(12) = True 'MAGAZZINO COLLEGATO

			.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
			.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
			' In modes 4 and 0, six columns are hidden and their widths are folded into column 1
			' so the visible row width stays the same. With the widths above, column 1 grows to
			' 571 + 70 + 50 + 121 + 121 + 85 = 1018.
			If AppState.RecentFiles(ModeIndex) = 4 Or AppState.RecentFiles(ModeIndex) = 0 Then
				.ColHidden(2) = True 'Saldo
				.ColHidden(3) = True 'UM
				.ColHidden(4) = True 'PREZZO
				.ColHidden(7) = True 'Prz. Netto
				.ColHidden(11) = True 'MATERIALE LINEA
				.ColHidden(13) = True 'Valore Lordo
				.ColWidth(1) = CType(.get_ColWidth(1) + .get_ColWidth(2) + .get_ColWidth(3) + .get_ColWidth(4) + .get_ColWidth(7) + .get_ColWidth(11), Short)
			End If
		End With
		' FlexTemp is emptied so it starts with no rows.
		FlexTemp.RowCount = 0
	End Sub
End Class
End Namespace
