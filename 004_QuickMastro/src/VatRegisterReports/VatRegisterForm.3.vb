' Groups, looks up, exports and sorts the rows of the VAT register grid gridRegIVA.
' AddGroupSubtotals sorts the grid, sums the amount columns of each run of rows sharing a register
' id, and places a bold subtotal row after each run and a grand-total row at the end; with the
' detail box unchecked, data rows are hidden. The article and customer boxes validate by writing
' the typed code into shared AppState fields, possibly showing a search dialog, and reading the
' chosen code and description back from AppState. Export writes the grid to an .xls file, and the
' grid handlers allow editing only in the first column and sort column 1 as dates.
Imports UC_FLEXGRID.UC_DataGridView
Imports UC_FLEXGRID.GlobalVariables
Imports UC_FLEXGRID.GlobalMethods
Imports QuickMastro.Fatture_Ditta
Imports System.Data.OleDb
Imports QuickMastro.QMVariables
Imports QuickMastro.QMMethods
Imports System.ComponentModel
Imports SessionState
Imports Formatting
Imports CsvSupport
Imports AmountTools
Imports ArticleLookup
Imports AccountLookup

Namespace VatRegisterReports
Partial Friend Class VatRegisterForm
	Inherits System.Windows.Forms.Form
	' Amount cells are read by swapping the decimal comma for the point Val reads; sums are written back as #,##0.00.
	Private Const ImpVirgola As String = ",", ImpPunto As String = ".", ImpFmt As String = "#,##0.00"

	Public Structure RegisterRow
		Dim Key As String
		Dim Amount As Double
		Dim [Date] As Date
		Dim Total As Double
	End Structure

	''' <summary>
	''' Returns the value AddItems gave for the first subtotal placed inside the grid, or -1 when
	''' the grid is empty or the first run reaches the last row. Grouping compares column 11 only,
	''' so the sort on column 12 must bring rows with the same register id together, or one id
	''' yields several subtotals.
	''' </summary>
	Private Function AddGroupSubtotals() As Long
		Dim Voci As New List(Of String)
		Dim Dettaglio As Boolean
		Dim C0 As Long
		Dim C1 As Long
		Dim Rit As Integer
		Dim SubTotImp As Double
		Dim SubTotIVA As Double
		Dim Totale As Double
		Dim Riga As Integer

		Dettaglio = chkMostraDettaglio.Checked
		SubTotImp = 0
		SubTotIVA = 0
		Totale = 0

		With gridRegIVA
			.Sort(.Columns(12), System.ComponentModel.ListSortDirection.Ascending)
			C0 = 0
			C1 = 0

			' Rit stays -1 until a subtotal is placed before the end of the grid.
			Rit = -1
			Do While True
				Voci.Clear()
				If (C1 > .RowCount - 1) Then
					Exit Do
				End If
				' The register id and grouping id come from the run's first row and are copied
				' into its subtotal line.
				Dim RegId As String = .TextMatrix(C1, 11) 'RegId
				Dim IdRaggr As String = .TextMatrix(C1, 12) 'ID di raggr
				C0 = C1
				Dim CodIVA As String = .TextMatrix(C0, 1) 'CodIVA
				Dim imponib As Double
				Dim impIVA As Double
				Dim imponibDetr As Double
				Dim impIVADetr As Double
				Dim Testo As String
				Testo = .TextMatrix(C0, 6)
				' The first row's amounts seed the sums here, which is why the inner loop skips
				' adding when C0 equals C1.
				imponib = Val(AmountFormatter.RemoveDecimalSeparator(Testo).Replace(ImpVirgola, ImpPunto)) 'Imponibile
				Testo = .TextMatrix(C0, 13)
				impIVA = Val(AmountFormatter.RemoveDecimalSeparator(Testo).Replace(ImpVirgola, ImpPunto)) 'Imposta
				Testo = .TextMatrix(C0, 14)
				imponibDetr = Val(AmountFormatter.RemoveDecimalSeparator(Testo).Replace(ImpVirgola, ImpPunto)) 'ImponibileDetr
				Testo = .TextMatrix(C0, 15)
				impIVADetr = Val(AmountFormatter.RemoveDecimalSeparator(Testo).Replace(ImpVirgola, ImpPunto)) 'impostaDetr

				' Example: rows 0 to 2 have id A and row 3 has id B; the loop sums rows 0 to 2,
				' stops with C0 = 3, and the subtotal is placed at index 3.
				Do While True
					If C0 > .RowCount - 1 Then
						Exit Do
					End If
					' The row is hidden before its id is compared, so in summary mode the first
					' row of the next run is hidden too; only subtotal and total rows stay
					' visible.
					If Not (Dettaglio) Then .RowHidden(C0) = True
					If .TextMatrix(C0, 11) = RegId Then 'RegId
						If C0 <> C1 Then
							Testo = .TextMatrix(C0, 6)
							imponib = imponib + Val(AmountFormatter.RemoveDecimalSeparator(Testo).Replace(ImpVirgola, ImpPunto))
							Testo = .TextMatrix(C0, 13)
							impIVA = impIVA + Val(AmountFormatter.RemoveDecimalSeparator(Testo).Replace(ImpVirgola, ImpPunto))
							Testo = .TextMatrix(C0, 14)
							imponibDetr = imponibDetr + Val(AmountFormatter.RemoveDecimalSeparator(Testo).Replace(ImpVirgola, ImpPunto))
							Testo = .TextMatrix(C0, 15)
							impIVADetr = impIVADetr + Val(AmountFormatter.RemoveDecimalSeparator(Testo).Replace(ImpVirgola, ImpPunto))
							C0 = C0 + 1
						Else
							C0 = C0 + 1
						End If
					Else
						Exit Do
					End If
				Loop
				' Tab-separated fields: an empty first field, the taxable sum, four empty fields,
				' register id, grouping id, then the VAT, deductible taxable and deductible VAT
				' sums.
				Voci.Add(vbTab & imponib.ToString(ImpFmt) & vbTab & vbTab & vbTab & vbTab & vbTab & RegId &
					 vbTab & IdRaggr & vbTab & impIVA.ToString(ImpFmt) & vbTab &
					 imponibDetr.ToString(ImpFmt) & vbTab & impIVADetr.ToString(ImpFmt))
				' SubTotIVA collects the deductible taxable sums, SubTotImp the VAT sums and
				' Totale the deductible VAT sums; the plain taxable sum is not carried into the
				' final line.
				SubTotIVA = SubTotIVA + imponibDetr
				SubTotImp = SubTotImp + impIVA
				Totale = Totale + impIVADetr
				' While rows remain, the subtotal goes at index C0, in front of the next id; after
				' the last run it is appended and the walk ends.
				If Not (C0 > .RowCount - 1) Then
					Riga = .AddItems(Voci, C0)
					.Rows(C0).DefaultCellStyle.Font = New System.Drawing.Font(
						 "Courier New",
						 8.0!, System.Drawing.FontStyle.Bold)
				Else
					Riga = .AddItems(Voci, -1)
					.Rows(.RowCount - 1).DefaultCellStyle.Font = New System.Drawing.Font(
						 "Courier New",
						 8.0!, System.Drawing.FontStyle.Bold)
					.RowHidden(.RowCount - 1) = False
					Exit Do
				End If

				If Rit < 0 Then
					Rit = Riga
				End If
				.RowHidden(C0) = False

				' Stepping one past C0 skips the subtotal now at C0, so the next run starts at its
				' first data row (index 4 in the example).
				C0 = C0 + 1
				C1 = C0
			Loop
			Voci.Clear()
			' The grand-total line puts the VAT, deductible taxable and deductible VAT totals in
			' the three fields after an empty one.
			Voci.Add(vbTab & SubTotImp.ToString(ImpFmt) & vbTab &
				 SubTotIVA.ToString(ImpFmt) & vbTab & Totale.ToString(ImpFmt))
			.AddItems(Voci, -1)
			.RowHidden(.RowCount - 1) = False
			.Rows(.RowCount - 1).DefaultCellStyle.Font = New System.Drawing.Font(
				 "Courier New", 8.0!,
				 System.Drawing.FontStyle.Bold)

		End With

		AddGroupSubtotals = Rit
	End Function

	''' <summary>
	''' The _isLoading flag keeps a second lookup, from F2 or from validation, from starting while
	''' one is in progress.
	''' </summary>
	Private Sub OpenArticleLookup()

		Dim cProg As Integer
		Dim CodArt As String
		Dim cFDesk As Boolean
		Dim cICodArt As String

		cFDesk = True
		If Not (_isLoading) Then
			_isLoading = True

			cICodArt = UCase(CStr(txtCodArticolo.Text))
			Dim FrmSelDesk As New ArticleSearchForm
			With FrmSelDesk
				' The code is padded to 13 characters for RefreshTitle, and the description is set
				' to a resource sentinel; the dialog opens only if that sentinel is still there
				' afterwards.
				AppState.CurrentCode = Mid(Trim(cICodArt) & Space(13), 1, 13)
				AppState.CurrentDescription = Resources2.StringTable.GetString2(30560)
				AppState.SearchIsDescription = False
				.RefreshTitle()
				If AppState.CurrentDescription = Resources2.StringTable.GetString2(30560) Then
					AppState.CurrentCode = cICodArt
					.ShowDialog()
				End If
				CodArt = Trim(AppState.CurrentCode)
				cProg = AppState.LastKeyCode

				' A last key code of 27, the Escape code, clears both the code and the
				' description.
				If cProg = 27 Then
					txtCodArticolo.Text = ""
					txtDeskArticolo.Text = ""
				Else
					txtCodArticolo.Text = CodArt
					txtDeskArticolo.Text = Trim(AppState.CurrentDescription)
				End If
			End With
			FrmSelDesk.Dispose()

			_isLoading = False
		End If
	End Sub

	''' <summary>
	''' Cancel is written back unchanged, so this handler never keeps focus in the box; an empty box
	''' only clears the account description.
	''' </summary>
	Private Sub ValidateCustomer(ByVal eventSender As System.Object,
	                             ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtCliente.Validating
		Dim Cancel As Boolean = eventArgs.Cancel
		If Trim(txtCliente.Text) <> "" Then
			SearchCustomer()
		Else
			mskDeskConto.Text = ""
		End If
		eventArgs.Cancel = Cancel
	End Sub

	Private Sub SearchCustomer()
		Dim RifEsatto As String
		Dim Cli As String
		Dim RifParziale As String
		Dim s2 As String

		RifParziale = txtCliente.Text
		' Apostrophes in the typed reference are replaced by Chr(132) before it is stored in
		' AppState.CurrentCode.
		RifParziale = Replace(RifParziale, "'", Chr(132))

		Dim FrmSearch As New AccountLookupForm
		AppState.CurrentCode = RifParziale
		AppState.CurrentDescription = Resources2.StringTable.GetString2(30560)
		AppState.SearchIsDescription = False
		' The eight search filters are cleared so values left by an earlier lookup do not narrow
		' this search.
		AppState.SearchFilter1 = ""
		AppState.SearchFilter2 = ""
		AppState.SearchFilter3 = ""
		AppState.SearchFilter4 = ""
		AppState.SearchFilter5 = ""
		AppState.SearchFilter6 = ""
		AppState.SearchFilter7 = ""
		AppState.SearchFilter8 = ""
		FrmSearch.ActionCode = Resources2.StringTable.GetString2(61580)
		' The dialog opens only when LookupItemCode returns an empty string and the description
		' still holds the sentinel.
		If FrmSearch.LookupItemCode(Resources2.StringTable.GetString2(1580)) = "" Then
			If AppState.CurrentDescription = Resources2.StringTable.GetString2(30560) Then
				FrmSearch.ShowDialog(Me)
			End If
		End If
		FrmSearch.Dispose()
		' Whatever AppState holds after the lookup is written back, with the description cut to
		' its first 30 characters.
		txtCliente.Text = AppState.CurrentCode
		Cli = Mid(AppState.CurrentDescription, 1, 30)
		s2 = AppState.CurrentReference
		RifParziale = RifEsatto & Space(100)
		mskDeskConto.Text = Cli
	End Sub

	Private Sub ValidateArticle(ByVal eventSender As System.Object,
	                            ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtCodArticolo.Validating
		Dim Cancel As Boolean = eventArgs.Cancel
		If Trim(txtCodArticolo.Text) <> "" Then
			OpenArticleLookup()
		Else
			txtDeskArticolo.Text = ""
		End If
		eventArgs.Cancel = Cancel
	End Sub

	Private Sub ExportGrid(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdXLS.Click
		Dim saveFD As New SaveFileDialog
		Dim Ris As Windows.Forms.DialogResult
		Dim NomeFile As String

		' The default name is the location name, an underscore, then PeriodText characters 1-2,
		' 4-5 and 7-10, skipping characters 3 and 6.
		saveFD.FileName = AppState.LocationName & "_" & Mid(PeriodText, 1, 2) & Mid(PeriodText, 4, 2) & Mid(PeriodText, 7, 4)
		saveFD.Filter = "*.xls|*.xls"
		Ris = saveFD.ShowDialog()

		If Ris = Windows.Forms.DialogResult.OK And saveFD.FileName.Trim <> "" Then
			If UCase(Trim(saveFD.FileName)) = "" Then
				Exit Sub
			End If
			NomeFile = saveFD.FileName

			' ExportGridToFile shows its own message and returns False when no file is written.
			If ExcelExport.ExportGridToFile(NomeFile, gridRegIVA, False, Nothing, Nothing, Nothing, Nothing, Nothing, Nothing, True, 0, "", False, -1, 0) = False Then Exit Sub

			If QuickMastro.MsgBoxOverrides.MsgBox("Vuoi visualizzare il file?", MsgBoxStyle.YesNo Or MsgBoxStyle.Question Or MsgBoxStyle.DefaultButton2, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
				AppHelpers.OpenFileExternally(saveFD.FileName, "")
			End If

		End If

	End Sub

	''' <summary>
	''' Escape closes the form and F2 opens the article lookup from any control; Up, Backspace or
	''' Shift on a control whose TabIndex is zero or less sets that TabIndex to 17.
	''' </summary>
	Private Sub HandleKeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		Dim KeyCode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		If KeyCode = System.Windows.Forms.Keys.Escape Then
			KeyCode = 0
			Me.Close()
		End If
		If KeyCode = System.Windows.Forms.Keys.F2 Then
			OpenArticleLookup()
			KeyCode = 0
		Else
			If KeyCode = System.Windows.Forms.Keys.Up Or KeyCode = System.Windows.Forms.Keys.Back Or KeyCode = System.Windows.Forms.Keys.ShiftKey Then
				If Not (Me.ActiveControl.TabIndex > 0) Then
					Me.ActiveControl.TabIndex = 17
					KeyCode = 0
				End If
			Else

			End If
		End If
	End Sub

	Private Sub CancelNonSelectorCellClick(ByVal eventSender As System.Object,
	                                       ByVal eventArgs As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles gridRegIVA.CellBeginEdit
		' Only cells in column 0 of data rows can be edited; header cells, whose row index is -1,
		' and every other column are refused.
		If (eventArgs.ColumnIndex <> 0) Or (eventArgs.RowIndex < 0) Then
			eventArgs.Cancel = True
		End If
	End Sub

	Private Sub CompareDateCells(ByVal eventSender As System.Object,
	                             ByVal eventArgs As System.Windows.Forms.DataGridViewSortCompareEventArgs) Handles gridRegIVA.SortCompare
		' Column 1 is compared as parsed dates; when either value is Nothing or fails
		' DateTime.Parse, Handled stays False and the grid's default comparison applies.
		If ((eventArgs.Column.Index = 1) And Not (eventArgs.CellValue1 Is Nothing) And Not (eventArgs.CellValue2 Is Nothing)) Then
			Try
				eventArgs.SortResult = System.DateTime.Compare(DateTime.Parse(eventArgs.CellValue1.ToString()),
				                                               DateTime.Parse(eventArgs.CellValue2.ToString()))
				eventArgs.Handled = True
			Catch ex As Exception
				eventArgs.Handled = False
			End Try
		Else
			eventArgs.Handled = False
		End If
	End Sub

End Class
End Namespace
