' Lists records read through the Apollo sx_ API in a three-column grid of code, description and
' percentage, lets the user add, modify, delete and print them, and hands the chosen row back
' through three public fields. SetupGrid must run first: it styles FlexConti, fills it through
' CaricaGriglia and preselects the row whose code matches _selectedCode. Add and modify share one
' details panel. cmdAdd and cmdModify lock the list and toolbar and set xAggiungi, and SalvaIva
' writes the record and reloads the grid before cmdSave unlocks them. The Exit, Select, Enter,
' Escape and double-click paths call FlexPrevious before Close, so the public fields hold the
' current row.
Imports QuickMastro

Namespace VatRates
Friend Class VatRateForm
	Inherits System.Windows.Forms.Form
	'INTERFACE PROPERTIES ********************************************************************************
	Public _selectedCode As String
	Public _selectedDescription As String
	Public _selectedRate As String
	''' <summary>
	''' True while the details panel is adding a record and False while modifying. SalvaIva uses it
	''' to choose between appending and seek-and-update, and to decide whether to write the rate
	''' field.
	''' </summary>
	Dim xAggiungi As Boolean
	'******************************************************************************************************

	Private Sub cmdDelete_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdDelete.Click
		' CurrentCell is Nothing when no cell is current, and reading its RowIndex below would
		' then fail, so the handler stops with a message.
		If FlexConti.CurrentCell Is Nothing Then
			MsgBox(StringResources.StringTable.GetString(197820), MsgBoxStyle.Critical, StringResources.StringTable.GetString(1720))
			Exit Sub
		End If
		If MsgBox(StringResources.StringTable.GetString(197948), MsgBoxStyle.OkCancel + MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, StringResources.StringTable.GetString(43366)) = MsgBoxResult.Ok Then
			Dim rc1, rc2, rc3, rc4 As Object
			Dim xIva As String
			Dim xCount As Integer
			' Record counts of four tables are added up, with each table opened and closed in
			' turn. The total decides whether a second confirmation is asked.
			Data.BatchRunner.OpenReportExtraColumnAETable(StringResources.StringTable.GetString(70), True)
			rc2 = Apollo.ApolloAPI.sx_RecCount()
			Apollo.ApolloAPI.sx_Close()
			Data.BatchRunner.OpenReportExtraColumnAATable(StringResources.StringTable.GetString(70), True)
			rc1 = Apollo.ApolloAPI.sx_RecCount()
			Apollo.ApolloAPI.sx_Close()
			Data.BatchRunner.OpenReportExtraColumnASTable(StringResources.StringTable.GetString(70), True)
			rc3 = Apollo.ApolloAPI.sx_RecCount()
			Apollo.ApolloAPI.sx_Close()
			Data.BatchRunner.OpenReportExtraColumnATTable(StringResources.StringTable.GetString(70), True)
			rc4 = Apollo.ApolloAPI.sx_RecCount()
			Apollo.ApolloAPI.sx_Close()
			xCount = rc2 + rc1 + rc3 + rc4
			' A total above one, e.g. 1+0+1+0 = 2, requires a Yes to continue. A total of 0 or 1
			' skips this question.
			If xCount > 1 Then
				If MsgBox(StringResources.StringTable.GetString(198006), MsgBoxStyle.YesNo + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2, StringResources.StringTable.GetString(1720)) = MsgBoxResult.No Then
					Exit Sub
				End If
			End If
			Data.BatchRunner.OpenReportExtraColumnBHTable(StringResources.StringTable.GetString(70), True)
			' The column 0 code of the current row is trimmed and upper-cased before the seek. If
			' no record matches, nothing is deleted but the grid is still reloaded.
			xIva = Trim(UCase(FlexConti.TextMatrix(FlexConti.CurrentCell.RowIndex, 0)))
			If Apollo.ApolloAPI.sx_Seek(xIva) Then
				Apollo.ApolloAPI.sx_Delete()
				Apollo.ApolloAPI.sx_Pack()
			End If
			Apollo.ApolloAPI.sx_Close()
			CaricaGriglia()
		End If
	End Sub

	Private Sub cmdCancel_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdCancel.Click
		'**********************************************************************************************************
		VatGroup.Enabled = True
		frmDetails.Visible = False
		cmdAdd.Enabled = True
		cmdModify.Enabled = True
		cmdExit.Enabled = True
		cmdSel.Enabled = True
		cmdDelete.Enabled = True
		'**********************************************************************************************************
	End Sub

	Private Sub cmdSave_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSave.Click
		Dim xRet As Boolean
		xRet = SalvaIva
		' Unlocking happens only when SalvaIva succeeds. After a failed check the panel stays open
		' for correction.
		If xRet = True Then
			'**********************************************************************************************************
			VatGroup.Enabled = True
			frmDetails.Visible = False
			cmdAdd.Enabled = True
			cmdModify.Enabled = True
			cmdExit.Enabled = True
			cmdSel.Enabled = True
			cmdDelete.Enabled = True
			'**********************************************************************************************************
		End If
	End Sub

	Private Sub cmdAdd_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdAdd.Click
		'**********************************************************************************************************
		VatGroup.Enabled = False
		frmDetails.Visible = True
		' Code and rate boxes are enabled for a new record. cmdModify disables the same two, so on
		' an existing record only the description can change.
		txtaliquota.CtlEnabled = True
		cmdAdd.Enabled = False
		cmdModify.Enabled = False
		cmdExit.Enabled = False
		cmdSel.Enabled = False
		cmdDelete.Enabled = False
		txtAliqReale.CtlEnabled = True
		txtaliquota.Text = ""
		txtDescrizione.Text = ""
		txtAliqReale.Text = ""
		xAggiungi = True
		txtaliquota.Focus()
		'**********************************************************************************************************
	End Sub

	Private Sub CmdUscire_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdExit.Click
		' FlexPrevious copies the current row into the public fields before closing. If that
		' fails, the fields keep their earlier values.
		Call FlexPrevious()
		Close()
	End Sub


	Private Sub cmdModify_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdModify.Click
		'********************************************************************
		Dim Descrizione As String
		Dim rc As Integer
		Dim rc1, rc2, rc3, rc4 As Integer
		'********************************************************************
		If FlexConti.Row < 1 Then
			MsgBox(StringResources.StringTable.GetString(198166), MsgBoxStyle.Critical, StringResources.StringTable.GetString(1720))
			Exit Sub
		End If
		'********************************************************************
		FlexConti.Col = 0
		Descrizione = FlexConti.Text
		' Appending a space makes Mid return one character even for an empty cell. Only codes
		' whose first character equals this string go through the four-table count check.
		If Mid(Trim(Descrizione) & Space(1), 1, 1) = StringResources.StringTable.GetString(46) Then
			Data.BatchRunner.OpenReportExtraColumnAETable(StringResources.StringTable.GetString(70), True)
			rc1 = Apollo.ApolloAPI.sx_RecCount()
			Apollo.ApolloAPI.sx_Close()
			Data.BatchRunner.OpenReportExtraColumnAATable(StringResources.StringTable.GetString(70), True)
			rc2 = Apollo.ApolloAPI.sx_RecCount()
			Apollo.ApolloAPI.sx_Close()
			Data.BatchRunner.OpenReportExtraColumnASTable(StringResources.StringTable.GetString(70), True)
			rc3 = Apollo.ApolloAPI.sx_RecCount()
			Apollo.ApolloAPI.sx_Close()
			Data.BatchRunner.OpenReportExtraColumnATTable(StringResources.StringTable.GetString(70), True)
			rc4 = Apollo.ApolloAPI.sx_RecCount()
			Apollo.ApolloAPI.sx_Close()
			rc = rc1 + rc2 + rc3 + rc4
			' Unlike cmdDelete, a total above one blocks the edit outright, with no option to
			' continue.
			If rc > 1 Then
				MsgBox(StringResources.StringTable.GetString(198294), MsgBoxStyle.Critical, StringResources.StringTable.GetString(1720))
				Exit Sub
			End If
		End If
		'*****************************************************************************************
		VatGroup.Enabled = False
		frmDetails.Visible = True
		cmdExit.Enabled = False
		cmdSel.Enabled = False
		cmdAdd.Enabled = False
		cmdModify.Enabled = False
		cmdDelete.Enabled = False
		' Code and rate stay read-only here, because SalvaIva seeks by the code and writes the
		' rate only when adding.
		txtaliquota.CtlEnabled = False
		txtAliqReale.CtlEnabled = False

		xAggiungi = False
		With FlexConti
			' The row is copied into both the public fields and the edit boxes, so the fields
			' reflect this row even if the edit is then cancelled.
			rc = .CurrentCell.RowIndex
			_selectedCode = .TextMatrix(rc, 0)
			txtaliquota.Text = .TextMatrix(rc, 0)
			_selectedDescription = .TextMatrix(rc, 1)
			txtDescrizione.Text = .TextMatrix(rc, 1)
			_selectedRate = .TextMatrix(rc, 2)
			txtAliqReale.Text = .TextMatrix(rc, 2)
		End With
		txtDescrizione.Focus()
		'*****************************************************************************************
	End Sub

	Private Sub CmdSelect_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdSel.Click
		Call FlexPrevious()
		Close()
	End Sub


	Private Sub cmdStampa_Click(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdStampa.Click
		' Prints FlexConti with the form caption as title and a footer built from session text
		' around a fixed string.
		Call CsvSupport.ExcelExport.PrintGridWithoutBackground(FlexConti, True, Nothing, Me.Text, Nothing, Nothing, SessionState.AppState.PaddedSpacer & StringResources.StringTable.GetString(104234) & SessionState.AppState.ImportNote, Nothing, True)
	End Sub


	Private Sub FlexPrevious()
		' Errors are swallowed. If CurrentCell is Nothing, reading RowIndex raises, control jumps
		' to the empty handler, and the three fields stay unchanged.
		On Error GoTo FlexPrevious_Error

		With FlexConti
			Dim rc As Integer
			rc = .CurrentCell.RowIndex
			_selectedCode = .TextMatrix(rc, 0)
			_selectedDescription = .TextMatrix(rc, 1)
			_selectedRate = .TextMatrix(rc, 2)
		End With
		Exit Sub

FlexPrevious_Error:
	End Sub

	Private Sub Form_KeyDown(ByVal eventSender As System.Object, ByVal eventArgs As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
		Dim Keycode As Short = eventArgs.KeyCode
		Dim Shift As Short = eventArgs.KeyData \ &H10000
		Dim Descr As Object
		'************************************************
		Select Case Keycode
			' Enter returns the row only while the list is active. With the details panel open
			' VatGroup is disabled, and Enter falls through to the search below.
			Case System.Windows.Forms.Keys.Enter : If VatGroup.Enabled = True Then
					Keycode = 0
					Call FlexPrevious()
					Close()
					Exit Sub
				End If
			' Escape returns the current row and closes even while the details panel is open,
			' without saving it.
			Case System.Windows.Forms.Keys.Escape : Keycode = 0
				Call FlexPrevious()
				Close()
				Exit Sub
		End Select
		Dim Car As Object
		' Other keys become one character for FindRow. A letter such as A has Val 0 and is
		' searched in column 1, while a digit key such as 5 has Val 5 and is searched in column 0.
		Car = Chr(Keycode)
		If Val(Car) = 0 Then
			Descr = FlexConti.FindRow(Car, -1, 1, False, False)
		Else
			Descr = FlexConti.FindRow(Car, -1, 0, False, False)
		End If
		'************************************************
	End Sub

	Private Sub Form_Activate(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles Me.Activated
		Dim rc As Integer
		Dim xKey2 As String
		' On each activation the grid is sorted ascending through Sort_Manuale and then searched
		' for the trimmed code. When FindRow returns 0 or less, data row 1 is made current
		' instead.
		xKey2 = Trim(_selectedCode)
		With FlexConti
			.ColSel = 0
			.Col = 0
			.RowSel = 0
			.Row = 0
			.Sort_Manuale(New Integer(0) {}, System.ComponentModel.ListSortDirection.Ascending, 0)
			rc = .FindRow(xKey2, -1, 0, False, False)
		End With
		If rc > 0 Then
			FlexConti.Row = rc
			FlexConti.RowSel = rc
			FlexConti.ShowCell(rc, 0)
		Else
			FlexConti.Row = 1
			FlexConti.RowSel = 1
			FlexConti.ShowCell(1, 0)
		End If
		FlexConti.Focus()
		' While the list is active, if the row now current carries the code the form was given, the
		' form closes at once and returns that row.
		If VatGroup.Enabled = True And Trim(FlexConti.Text) = Trim(_selectedCode) And Len(Trim(_selectedCode)) > 0 Then Close()
	End Sub

	Public Sub SetupGrid()
		Dim xKey As String
		'-------------------------------------------
		Dim rc As Integer
		frmDetails.Visible = False
		'******************************************************
		xKey = Trim(_selectedCode)
		_selectedDescription = StringResources.StringTable.GetString(30560)
		With FlexConti
			' Several properties are set twice in this block and the later values win. The grid
			' therefore ends with 32 and 24 heights and CellSelect mode rather than full-row
			' selection.
			.ColumnHeadersHeight = 34
			.RowTemplate.Height = 28
			Dim _FontSize As Integer = 10
			.DefaultCellStyle.Font = New Drawing.Font(StringResources.StringTable.GetString(26250), _FontSize, FontStyle.Regular)
			.ColumnHeadersDefaultCellStyle.Font = New Drawing.Font(StringResources.StringTable.GetString(26250), _FontSize - 1)
			.RowHeadersDefaultCellStyle.Font = New Drawing.Font(StringResources.StringTable.GetString(26250), _FontSize)		'Setto Carattere della head
			.GridColor = System.Drawing.Color.DarkGray
			.SetGridStyle = 3
			.AllowUserToOrderColumns = False
			.ReadOnly = False
			.MultiSelect = False
			.SelectionMode = DataGridViewSelectionMode.FullRowSelect
			.DefaultCellStyle.WrapMode = DataGridViewTriState.True
			.ExtendLastCol = False
			'------------------------------------------------
			.RowHeadersVisible = False
			.ColumnHeadersVisible = True
			.ClearMergeCells(-1)

			.BorderStyle = BorderStyle.FixedSingle
			.AllowUserToAddRows = False
			.AllowUserToDeleteRows = False

			.RowCount = 0
			' Three columns match the order in which CaricaGriglia builds each row: code,
			' description, percentage.
			.ColumnCount = 3
			.FixedRows = 1
			.FixedCols = 0

			.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
			.Clear()
			.set_ColWidth(0, 90)
			.set_ColWidth(1, 300)
			.set_ColWidth(2, 90)
			.HeaderTextValue(0, StringResources.StringTable.GetString(198440))
			.HeaderTextValue(1, StringResources.StringTable.GetString(28800))
			.HeaderTextValue(2, StringResources.StringTable.GetString(198464))
			.set_ColAlignment(0, DataGridViewContentAlignment.MiddleCenter)
			.set_ColAlignment(1, DataGridViewContentAlignment.MiddleLeft)
			.set_ColAlignment(2, DataGridViewContentAlignment.MiddleRight)

			.AllowUserToOrderColumns = False '(solo ordinamento da intestazione non su spostamento) 
			.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None ' (settaggio manuale colonne non automatica)
			.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None 'Settaggio altezza riga non automatica
			.ReadOnly = False
			.MultiSelect = False
			.EditMode = DataGridViewEditMode.EditOnKeystroke
			.SelectionMode = DataGridViewSelectionMode.CellSelect 'Selezione non per riga ma solo cella quella cliccata
			.DefaultCellStyle.WrapMode = DataGridViewTriState.True
			.ColumnHeadersHeight = 32
			.RowTemplate.Height = 24
			.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
			.ExtendLastCol = False
			Dim objColE1 As DataGridViewColumn
			' Columns are made not sortable, so clicking a header does not reorder rows. Ordering
			' comes from the table read and from Sort_Manuale in Form_Activate.
			For Each objColE1 In .Columns
				objColE1.SortMode = DataGridViewColumnSortMode.NotSortable
			Next
		End With
		Call CaricaGriglia()
		'--------------------------------------------------------------------
		rc = 0
		If xKey <> "" Then
			' A numeric code is normalized before the search. For example "05" gives Val 5, Str
			' gives " 5" and Trim gives "5". A code whose Val is 0 is searched as typed.
			If Val(xKey) > 0 Then xKey = Trim(Str(Val(xKey)))
			rc = FlexConti.FindRow(xKey, -1, 0, False, False)
			If rc > 0 Then
				FlexConti.Row = rc
				FlexConti.Col = 0
				' A found row counts only if its column 0 text equals the key exactly. Otherwise
				' rc goes back to 0.
				If Trim(FlexConti.Text) <> xKey Then rc = 0
			End If
		End If
		If rc > 0 Then
			_selectedCode = FlexConti.TextMatrix(rc, 0)
			_selectedDescription = FlexConti.TextMatrix(rc, 1)
			_selectedRate = FlexConti.TextMatrix(rc, 2)
			FlexConti.Row = rc
			FlexConti.RowSel = rc
			FlexConti.ShowCell(rc, 0)
		Else
			' With no exact match all three fields are cleared and row 1 is shown.
			_selectedCode = ""
			_selectedDescription = ""
			_selectedRate = ""
			FlexConti.Row = 1
			FlexConti.RowSel = 1
			FlexConti.ShowCell(1, 0)
		End If
		FlexConti.Visible = True
	End Sub

	Private Sub CaricaGriglia()

		' Rows are removed first, so each call rebuilds the whole list, walking the table from top
		' to end of file.
		FlexConti.RowCount = 0
		Data.BatchRunner.OpenReportExtraColumnBHTable("", True)
		Dim Iva As String
		Dim perc As String
		Dim desc As String
		Dim newRow As String
		Apollo.ApolloAPI.sx_GoTop()
		Do While Not Apollo.ApolloAPI.sx_Eof
			Apollo.ApolloAPI.sx_Select(Data.BatchRunner.QuaternaryCursor)
			Iva = Apollo.ApolloAPI.sx_GetString(StringResources.StringTable.GetString(30328)).Trim
			desc = Apollo.ApolloAPI.sx_GetString(StringResources.StringTable.GetString(198488)).Trim
			' The percentage passes through Val and Str, so stored text such as "22.00" shows as
			' "22".
			perc = Trim(Str(Val(Apollo.ApolloAPI.sx_GetString(StringResources.StringTable.GetString(30308)).Trim)))
			'**************************************************************************************
			newRow = Trim(Iva) & StringResources.StringTable.GetString(11550) & desc & StringResources.StringTable.GetString(11550) & perc
			FlexConti.AddItem(newRow, -1)
			'**************************************************************************************
			Apollo.ApolloAPI.sx_Skip(1)
		Loop
		Apollo.ApolloAPI.sx_Select(Data.BatchRunner.QuaternaryCursor)
		Apollo.ApolloAPI.sx_Close()
	End Sub


	Private Function SalvaIva() As Boolean
		'******************************************************************
		Dim Key As String
		Dim Descrizione As String
		Dim PercSconto As Decimal

		' The code is upper-cased and trimmed in the box itself, so the user sees the form that is
		' checked.
		txtaliquota.Text = UCase(Trim(txtaliquota.Text))
		Key = Mid(txtaliquota.Text & Space(1), 1, 1)
		' Its first character, which is a space for an empty entry, must equal a fixed string.
		' Otherwise nothing is written and False is returned.
		If Key <> StringResources.StringTable.GetString(106) Then
			MsgBox(StringResources.StringTable.GetString(198506), MsgBoxStyle.Critical, StringResources.StringTable.GetString(1720))
			Return False
		End If
		' The stored key is the code cut or padded to six characters. For example "AB" gains four
		' spaces, and an eight-character code loses its last two.
		Key = Mid(Trim(UCase(txtaliquota.Text)) & Space(6), 1, 6)

		PercSconto = Val(Formatting.AmountFormatter.NormalizeDecimalText(Trim(txtAliqReale.Text)))

		' Descrizione holds the rate formatted by FormatDecimal. It is sought as a duplicate and
		' written to a third field only when adding.
		Descrizione = Formatting.AmountFormatter.FormatDecimal(PercSconto)

		'********************************************************************************************************
		Data.BatchRunner.OpenReportExtraColumnBHTable(StringResources.StringTable.GetString(70), True)
		Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringResources.StringTable.GetString(30350)))
		If xAggiungi = True Then
			Dim xNotFound As Boolean
			xNotFound = False
			' A found code rejects the add. The table is closed before the message, so the early
			' exit leaves nothing open.
			If Apollo.ApolloAPI.sx_Seek(Key) Then
				Apollo.ApolloAPI.sx_Close()
				MsgBox(StringResources.StringTable.GetString(198640), vbCritical + vbOKOnly, StringResources.StringTable.GetString(1720))
				xNotFound = True
			End If
			If xNotFound = False Then
				Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringResources.StringTable.GetString(30080)))
				' A found formatted rate also rejects the add, under the second index tag.
				If Apollo.ApolloAPI.sx_Seek(Descrizione) Then
					Apollo.ApolloAPI.sx_Close()
					MsgBox(StringResources.StringTable.GetString(198722), vbCritical + vbOKOnly, StringResources.StringTable.GetString(1720))
					xNotFound = True
				End If
			End If
			If xNotFound = True Then
				SalvaIva = False
				txtaliquota.Focus()
				Exit Function
			End If
			' A blank record is appended only after both seeks fail, and the fields below are
			' written into it.
			Apollo.ApolloAPI.sx_AppendBlank()
		Else
			' In modify mode the record must still exist under its key. If it is gone since the
			' grid was loaded, the save fails.
			If Apollo.ApolloAPI.sx_Seek(Key) = False Then
				MsgBox(StringResources.StringTable.GetString(198872), vbCritical + vbOKOnly, StringResources.StringTable.GetString(1720))
				Apollo.ApolloAPI.sx_Close()
				SalvaIva = False
				txtaliquota.Focus()
				Exit Function
			End If
		End If
		'***********************************************************************************
		Apollo.ApolloAPI.sx_Select(Data.BatchRunner.QuaternaryCursor)
		' Code and upper-cased description are written in both modes, so a modify changes only the
		' description.
		Apollo.ApolloAPI.sx_Replace(StringResources.StringTable.GetString(198934), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Key))
		Apollo.ApolloAPI.sx_Replace(StringResources.StringTable.GetString(198956), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(Trim(txtDescrizione.Text))))
		If xAggiungi = True Then
			Apollo.ApolloAPI.sx_Replace(StringResources.StringTable.GetString(135162), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Descrizione))
		End If
		Apollo.ApolloAPI.sx_Commit()
		Apollo.ApolloAPI.sx_Select(Data.BatchRunner.QuaternaryCursor)
		Apollo.ApolloAPI.sx_Close()
		'***************************************************************************************
		Connections.LicenseVerifier.RunProcess(SessionState.AppState.ButtonScanText, False, False, False)
		'***************************************************************************************
		Call CaricaGriglia()
		'*******************************************************************
		SalvaIva = True
	End Function
	''' <summary>
	''' Combines two percentages, with the second applied to what remains of 100 after the first.
	''' For example, 10 and 5 give 90 × 5 / 100 = 4.5, so the result is 14.5. The result box stays
	''' empty when the first is 100 or the second is 0.
	''' </summary>
	Private Sub calcoloSconto()
		Dim per1, per2, percf As Decimal
		per1 = Math.Round(Val(Formatting.AmountFormatter.NormalizeDecimalText(txtAliq1.Text)), 2)
		per2 = Math.Round(Val(Formatting.AmountFormatter.NormalizeDecimalText(txtAliq2.Text)), 2)
		' Both inputs are written back rounded to two places. Str puts a leading space before
		' non-negative values.
		txtAliq1.Text = Str(per1)
		txtAliq2.Text = Str(per2)
		Dim PERC_RESTO As Decimal
		PERC_RESTO = (100 - per1)
		txtAliqCalcoloFinale.Text = ""
		If PERC_RESTO <> 0 And per2 <> 0 Then
			Dim IMP_SCONT As Decimal
			IMP_SCONT = PERC_RESTO * (per2 / 100)
			percf = Math.Round(per1 + IMP_SCONT, 2)
			txtAliqCalcoloFinale.Text = Formatting.AmountFormatter.FormatDecimalPlaces(percf, 2)
		End If
	End Sub
	Private Sub txtAliq1_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtAliq1.Validating
		' Cancel is read and restored unchanged, so this validation never blocks leaving the box.
		' It only recomputes the combined value.
		Dim Cancel As Boolean = eventArgs.Cancel
		calcoloSconto()
		eventArgs.Cancel = Cancel
	End Sub

	Private Sub txtAliq2_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtAliq2.Validating
		Dim Cancel As Boolean = eventArgs.Cancel
		calcoloSconto()
		eventArgs.Cancel = Cancel
	End Sub

	Private Sub txtAliqReale_Validating(ByVal eventSender As System.Object, ByVal eventArgs As System.ComponentModel.CancelEventArgs) Handles txtAliqReale.Validating
		Dim Canc As Boolean = eventArgs.Cancel
		Dim pp As Decimal
		' The rate is normalized, rounded to two places and written back trimmed, e.g. 22.456
		' becomes 22.46.
		pp = Math.Round(Val(Formatting.AmountFormatter.NormalizeDecimalText(txtAliqReale.Text)), 2)
		txtAliqReale.Text = Trim(Str(pp))
		eventArgs.Cancel = Canc
	End Sub

	Private Sub FlexConti_DoubleClick(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles FlexConti.DoubleClick
		' Double-clicking returns the row the same way the Select button does.
		Call FlexPrevious()
		Close()
	End Sub
End Class
End Namespace
