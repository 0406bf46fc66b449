' Sets up and drives an invoice entry form. It sizes the window, lays out the line grid, reads
' per-register settings and the next document number from Apollo tables, and keeps status bar
' hints in step with the focused control. LoadInvoice runs the start-up sequence and calls
' LoadNextInvoiceNumber last, which relies on _defaultDocNumber being filled earlier in that same
' method. The shared _isBusy flag makes EditActiveCellText and SelectPendingRow return at once
' while loading or a lookup is in progress. Each table read opens a table, positions and reads it,
' then closes it with sx_Close.
Imports Apollo

Namespace Invoicing7
Partial Class InvoiceForm
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Filled by LoadInvoice from the TIPO_PAG field. LoadNextInvoiceNumber uses it as the starting
	''' number when no earlier document matches its query.
	''' </summary>
	Private _defaultDocNumber As String
	''' <summary>
	''' Set from the Integer PEDICE value in LoadInvoice; a value outside the Short range makes that
	''' assignment throw an OverflowException.
	''' </summary>
	Private _footerLines As Short
	
	''' <summary>
	''' The height is the main screen height minus 60 and the width is capped at 1500. For example,
	''' a 1920x1080 screen gives a 1500 by 1020 form, which PositionForm then places.
	''' </summary>
	Public Sub ResizeToScreen()
		Me.Height = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Height - 60
		Me.Width = SessionState.AppState.MainMenuForm.pubMainScreen.Bounds.Width
		If Me.Width > 1500 Then
			Me.Width = 1500
		End If
		Dim formBounds As Rectangle
		formBounds = ControlTheming.AppUtilities.PositionForm(Me, 0, 0, True)
	End Sub
	
	Private Sub UpdateStatusBar()
		
		If _isCancelOnly Then Exit Sub
		
		StatusBar1.Items(1).Text = "F2-Cerca articolo"
		StatusBar1.Items(4).Text = "F3-Articoli particolari"
		' ActiveControl must not be Nothing here, or reading .Name throws.
		Select Case Me.ActiveControl.Name
			
			Case flexFatture.Name
				StatusBar1.Items(8).Text = "+  Nuova riga"
				StatusBar1.Items(3).Text = "Ctrl+DEL  Canc.riga"
				StatusBar1.Items(11).Text = "F3: mostra righe diverse (servizi-altro)"
				
			Case Else
				StatusBar1.Items(8).Text = ""
				StatusBar1.Items(3).Text = ""
				StatusBar1.Items(11).Text = ""
		End Select
		
		If Me.ActiveControl.Name = flexFatture.Name Then
			StatusBar1.Items(5).Text = "F4-Aggiungi Bolle"
		Else
			StatusBar1.Items(5).Text = ""
		End If
		
		If Me.ActiveControl.Name = flexFatture.Name Then
			StatusBar1.Items(6).Text = "F5-Doppia Riga"
		Else
			StatusBar1.Items(6).Text = ""
		End If
		
		If Me.ActiveControl.Name = flexFatture.Name Then
			StatusBar1.Items(7).Text = "F6-Scollega bolla"
		Else
			StatusBar1.Items(7).Text = ""
		End If
		
		If Me.ActiveControl.Name = flexFatture.Name And Not flexFatture.ColHidden(11) And flexFatture.Col = 11 Then
			StatusBar1.Items(2).Text = "INVIO Avanza Quantita"
		End If
		StatusBar1.Items(8).Text = "Ctrl+INS: Stampa Documento"
		
	End Sub
	
	''' <summary>
	''' Treats the percentage in column 6 as a margin and strips it from the price in column 4,
	''' writing the net value back to column 4. For example, a price of 122 with 22 gives 122 / 1.22
	''' = 100.00. Totals are recalculated whether or not the price changed.
	''' </summary>
	Private Sub RecalculateNetPrice()
		
		Dim xCurrRow As Integer
		
		Dim Costo As String
		Dim xCosto, xMarg, xPrezzo As Decimal
		Dim xSconto As String
		Dim x_Col As Int16
		
		With flexFatture
			If .CurrentCell Is Nothing Then Exit Sub
			xCurrRow = .CurrentCell.RowIndex
			x_Col = .Col
			' Moves the current column one to the right before reading. Column 6 is read from
			' xCurrRow, which was captured before this move.
			.Col += 1
			
			xSconto = flexFatture.TextMatrix(xCurrRow, 6)
			xMarg = Val(xSconto) / 100
			
			' A zero, empty or non-numeric percentage gives 0 through Val, so the price is left
			' untouched.
			If xMarg > 0 Then
				
				xSconto = Trim(flexFatture.TextMatrix(.Row, 4))
				' The rightmost dot or comma is kept as the decimal point and any other is dropped,
				' so "1.234,56" and "1234.56" both give 1234.56.
				xSconto = Formatting.AmountFormatter.NormalizeDecimalText(xSconto)
				
				xPrezzo = Val(xSconto)
				' Two decimals by default; the checks below redo the division at 3 or 4 decimals
				' when PaymentTermsDays is 3 or 4.
				xCosto = Math.Round(xPrezzo / (1 + xMarg), 2)
				
				Calculation.DecimalFieldFormatter.FormatDecimalField(xCosto, Costo, 15, 2)
				
				If SessionState.AppState.PaymentTermsDays = 3 Then
					xCosto = Math.Round(xPrezzo / (1 + xMarg), 3)
					Calculation.DecimalFieldFormatter.FormatDecimalField(xCosto, Costo, 15, 3)
				End If
				If SessionState.AppState.PaymentTermsDays = 4 Then
					xCosto = Math.Round(xPrezzo / (1 + xMarg), 4)
					Calculation.DecimalFieldFormatter.FormatDecimalField(xCosto, Costo, 15, 4)
				End If
				
				.TextMatrix(xCurrRow, 4) = Costo
				
			End If
		End With
		
		Call RecalculateTotals(False)
		
	End Sub
	
	''' <summary>
	''' Rebuilds the grid from empty with 14 columns, one fixed header row and 1480 rows. Columns 9
	''' and 10 hold Booleans. Columns 8, 9, 10 and 12 are always hidden.
	''' </summary>
	Private Sub ConfigureGrid()
		
		Dim xPixWidth, xFormat As Integer
		
		With flexFatture
			xFormat = 9
			.SetGridStyle = 7
			.ColumnHeadersDefaultCellStyle.Font = New Font("tahoma", CSng(xFormat - 1))
			.RowHeadersDefaultCellStyle.Font = New Font("tahoma", CSng(xFormat - 1))
			.DefaultCellStyle.Font = New Font("tahoma", CSng(xFormat))
			
			.ColumnCount = 14
			.FixedRows = 1
			.Font = New Font("tahoma", CSng(xFormat), FontStyle.Regular)
			
			.Clear()
			.ClearMergeCells(-1)
			' Dropping to 0 rows before setting 1480 discards any existing rows, so the grid
			' starts with fresh empty ones.
			.RowCount = 0
			.FixedRows = 1
			.FixedCols = 0
			.RowCount = 1480
			.ColDataType(9) = GetType(Boolean)
			.ColDataType(10) = GetType(Boolean)
			.HeaderTextValue(0, "Codice")
			.HeaderTextValue(1, "Descrizione")
			.HeaderTextValue(2, "Qta")
			.HeaderTextValue(3, "UM")
			.HeaderTextValue(4, "Prezzo")
			.HeaderTextValue(5, "Importo")
			.HeaderTextValue(6, "%sconto")
			.HeaderTextValue(7, "Importo")
			.HeaderTextValue(8, "Totale")
			.HeaderTextValue(9, "Je")
			.HeaderTextValue(10, "Re")
			.HeaderTextValue(11, "Altro")
			.HeaderTextValue(12, "Lotto")
			.HeaderTextValue(13, "%IVA")
			
			' Limits the description to 700 characters and the unit of measure to 2.
			CType(flexFatture.Columns(1),
			 System.Windows.Forms.DataGridViewTextBoxColumn).MaxInputLength = 700
			
			CType(flexFatture.Columns(3),
			 System.Windows.Forms.DataGridViewTextBoxColumn).MaxInputLength = 2
			
			.ColAlignment(0) = DataGridViewContentAlignment.MiddleLeft
			.ColAlignment(1) = DataGridViewContentAlignment.MiddleLeft
			.ColAlignment(2) = DataGridViewContentAlignment.MiddleRight
			.ColAlignment(3) = DataGridViewContentAlignment.MiddleLeft
			.ColAlignment(4) = DataGridViewContentAlignment.MiddleRight
			.ColAlignment(5) = DataGridViewContentAlignment.MiddleRight
			.ColAlignment(6) = DataGridViewContentAlignment.MiddleRight
			.ColAlignment(7) = DataGridViewContentAlignment.MiddleRight
			.ColAlignment(8) = DataGridViewContentAlignment.MiddleRight
			
			.ColAlignment(9) = DataGridViewContentAlignment.MiddleCenter
			.ColAlignment(10) = DataGridViewContentAlignment.MiddleCenter
			.ColAlignment(11) = DataGridViewContentAlignment.MiddleRight
			.ColAlignment(12) = DataGridViewContentAlignment.MiddleLeft
			.ColAlignment(13) = DataGridViewContentAlignment.MiddleRight
			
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
			
			Dim column As DataGridViewColumn
			For Each column In .Columns
				column.SortMode = DataGridViewColumnSortMode.NotSortable
			Next
			
			.ColHidden(8) = True
			.ColHidden(12) = True
			.ColHidden(9) = True
			.ColHidden(10) = True
			
			.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
			.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
			
			' Widths scale with the grid width, capped at 1200. For example, a 1400-pixel grid
			' gives 1200 / 7 ≈ 171.4, so column 1 is about 571 and column 4 about 121.
			xPixWidth = .Width
			If xPixWidth > 1200 Then xPixWidth = 1200
			
			.ColWidth(0) = 120
			.ColWidth(1) = xPixWidth / 7 + 400
			.ColWidth(2) = 70
			.ColWidth(3) = 50
			.ColWidth(4) = xPixWidth / 7 - 50
			.ColWidth(5) = xPixWidth / 7 - 60
			.ColWidth(6) = 60
			.ColWidth(7) = xPixWidth / 7 - 50
			.ColWidth(8) = 70
			.ColWidth(9) = 40
			.ColWidth(10) = 40
			.ColWidth(11) = 85
			.ColWidth(13) = 60
			
			' When RecentFiles(BranchId) is 4 or 0, the quantity, unit, price, 7, 11 and VAT
			' columns are hidden. The widths of columns 2, 3, 4, 7 and 11 are added to the
			' description column.
			If SessionState.AppState.RecentFiles(BranchId) = 4 Or SessionState.AppState.RecentFiles(BranchId) = 0 Then
				.ColHidden(2) = True 'qta
				.ColHidden(3) = True 'unità di misura
				.ColHidden(4) = True 'prezzo
				.ColHidden(7) = True
				.ColHidden(11) = True
				.ColHidden(13) = True 'iva
				.ColWidth(1) = .get_ColWidth(1) + .get_ColWidth(2) + .get_ColWidth(3) + .get_ColWidth(4) + .get_ColWidth(7) + .get_ColWidth(11)
			End If
			
		End With
		FlexTemp.RowCount = 0
	End Sub
	
	''' <summary>
	''' Builds a query from a date taken from characters 1-2, 4-5 and 7-10 of GGOrd, placed between
	''' # marks, plus the register number. If either count is zero, it uses the default number, for
	''' example "42" becomes "000042". Otherwise it adds one to N_DOC of the last record, so
	''' "000157" becomes "000158". Non-numeric text gives 0 through Val.
	''' </summary>
	Private Sub LoadNextInvoiceNumber()
		
		Dim GGOrd As String
		Dim SQLord As String
		Dim SQLdate As String
		
		Call Data.BatchRunner.OpenTabSerieLockFileTable("", True)
		
		GGOrd = Resources2.StringTable.GetString2(54502) & SessionState.AppState.ClientNote
		
		SQLdate = "#" & Mid(GGOrd, 1, 2) & " " & Mid(GGOrd, 4, 2) & " " & Mid(GGOrd, 7, 4) & "#"
		
		SQLord = Resources2.StringTable.GetString2(54522) & SQLdate & Resources2.StringTable.GetString2(55328) & Format(BranchId, Resources2.StringTable.GetString2(1580)) & Resources2.StringTable.GetString2(55372)
		ApolloAPI.sx_SetFilter(SQLord)
		
		Dim Rs_Documenti As Object = ApolloAPI.sx_Query(SQLord)
		Dim reccountRS As Object = ApolloAPI.sx_QueryRecCount()
		
		Dim NUMERO_DOCUMENTO_ As String = ""
		If ApolloAPI.sx_RecCount() = 0 Or reccountRS = 0 Then
			NUMERO_DOCUMENTO_ = _defaultDocNumber
			If Trim(NUMERO_DOCUMENTO_) = "" Then NUMERO_DOCUMENTO_ = Resources2.StringTable.GetString2(16796)
			NUMERO_DOCUMENTO_ = Format(Val(NUMERO_DOCUMENTO_), "000000")
			
		Else
			ApolloAPI.sx_GoBottom()
			NUMERO_DOCUMENTO_ = (Val(ApolloAPI.sx_GetString("ALFA->N_DOC")) + 1).ToString("000000")
		End If
		
		ApolloAPI.sx_Close()
		InvoiceNumberTextBox.Text = NUMERO_DOCUMENTO_
		
	End Sub
	
	''' <summary>
	''' Order matters here. Rows are loaded, the grid is configured and the form reset before
	''' settings are read, and the number is fetched last. _isBusy stays True until the end, so the
	''' guarded handlers ignore events raised meanwhile.
	''' </summary>
	Private Sub LoadInvoice()
		Dim cmdt1 As String = ""
		Dim pedice As Integer
		
		ssTAB_FT_HEADER.SelectTab(0)
		ssTAB_FT_CORPO.SelectTab(0)
		AmountTools.AppHelpers.SetControlsEnabled(frameTotFattura, False)
		LoadRows()
		
		If SessionState.AppState.BatchNote = "NC" Then
			QuantityLabel.Text = "Qta + / -"
		Else
			QuantityLabel.Text = "Qta RESO"
		End If
		
		_isBusy = True
		lblNumReg.Text = CStr(BranchId)
		
		ConfigureGrid()
		
		ResetForm()
		
		Call Data.BatchRunner.OpenReportAmountColumnTable("", True)
		
		' Record 1 of this table supplies _companyName.
		ApolloAPI.sx_Go(1)
		_companyName = ApolloAPI.sx_GetString("ALFA->SERIE")
		ApolloAPI.sx_Close()
		Call Data.BatchRunner.OpenReportExtraColumnAGTable("", True)
		' Record 8 + BranchId supplies the filter text, the default document number and the
		' _isDirty flag. The table stays open for the read of record BranchId below.
		ApolloAPI.sx_Go(8 + BranchId)
		_filterText = ApolloAPI.sx_GetString("ALFA->NOME_DOC").Trim
		_defaultDocNumber = ApolloAPI.sx_GetString("ALFA->TIPO_PAG")
		If (ApolloAPI.sx_GetString("ALFA->EmailCont") = Resources2.StringTable.GetString2(16796)) Then
			_isDirty = True
		Else
			_isDirty = False
		End If
		
		ApolloAPI.sx_Go(BranchId)
		pedice = ApolloAPI.sx_GetInteger("ALFA->PEDICE")
		_footerLines = pedice
		If (ApolloAPI.sx_GetString("ALFA->SOGGFIFO") = Resources2.StringTable.GetString2(16796)) Then
			chkRicercaEan.Checked = True
		Else
			chkRicercaEan.Checked = False
		End If
		ApolloAPI.sx_Close()
		
		RecalculateTotals(False)
		
		_isBusy = True
		
		SessionState.AppState.DocumentType = 2
		LoadNextInvoiceNumber()
		txtDataDoc.Text = SessionState.AppState.LastRunStamp
		
		optFattura.Checked = True
		_isBusy = False
		
	End Sub
	
	''' <summary>
	''' Opens the VAT rate lookup seeded with the active control's text, with single quotes doubled
	''' for SQL. The dialog is shown only if SelectedDescription still holds "ANAGR" after
	''' PopulateForm. The chosen code is written back to the control, and _isBusy is cleared before
	''' LoadRows runs.
	''' </summary>
	Private Sub EditActiveCellText()
		
		If _isBusy Then Exit Sub
		_isBusy = True
		
		Dim RettStringa As String
		Dim xRSMask, SQLSco As String
		Dim F2SOC As New App.VatDetails.VatRateForm
		
		SQLSco = Me.ActiveControl.Text
		SQLSco = Replace(SQLSco, "'", "''")
		F2SOC.IsClosing = False
		F2SOC.SelectedCode = Trim(SQLSco)
		F2SOC.SelectedDescription = "ANAGR"
		F2SOC.PopulateForm()
		If F2SOC.SelectedDescription = "ANAGR" Then F2SOC.ShowDialog()
		xRSMask = F2SOC.SelectedCode
		RettStringa = F2SOC.SelectedDescription
		Me.ActiveControl.Text = xRSMask
		F2SOC.Close()
		F2SOC.Dispose()
		_isBusy = False
		Call LoadRows()
	End Sub
	
	''' <summary>
	''' After client, reminder and destination updates, places _pendingRowKey in the grid. Rows are
	''' scanned in order and the scan stops at the first row whose 13-character code equals the key,
	''' or at the first empty code. In the empty case the key is written there and the row is
	''' filled. The key is cleared in every case, and nothing is added if neither kind of row is
	''' found.
	''' </summary>
	Private Sub SelectPendingRow()
		
		If _isBusy Then Exit Sub
		
		SelectClient()
		If Not _cancelMode Then UpdateReminderButton()
		LoadDestinations()
		
		If _pendingRowKey <> "" Then
			Dim rowKey As String
			Dim rowIndex As Integer
			Dim found As Boolean
			Dim emptyRow As Integer = -1
			found = False
			For rowIndex = 0 To flexFatture.RowCount - 1
				' Pads or truncates column 0 to 13 characters. For example, "A12" becomes "A12"
				' plus 10 spaces, so the key must be in the same padded form to match.
				rowKey = Mid(Trim(flexFatture.TextMatrix(rowIndex, 0)) & Space(13), 1, 13)
				If _pendingRowKey = rowKey Then
					found = True
					Exit For
				End If
				If Trim(rowKey) = "" Then
					flexFatture.TextMatrix(rowIndex, 0) = _pendingRowKey
					emptyRow = rowIndex
					Exit For
				End If
			Next
			If Not found And emptyRow >= 0 Then FillInvoiceRows(emptyRow, False)
			_pendingRowKey = ""
		End If
	End Sub
	
	''' <summary>
	''' The button is hidden first and shown only when the customer code in txtCliente is found
	''' through tag "A" and both SMS_CUSTOM and Msg are blank.
	''' </summary>
	Private Sub UpdateReminderButton()
		
		cmdPromemoria.Visible = False
		Dim SQLstring As String
		
		SQLstring = Trim(InvoiceNumberTextBox.Text)
		Call Data.BatchRunner.RunReminderBatch("", True)
		ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("A"))
		If ApolloAPI.sx_Seek(Trim(txtCliente.Text)) Then
			If ApolloAPI.sx_GetString("ALFA->SMS_CUSTOM").Trim = "" And ApolloAPI.sx_GetString("ALFA->Msg").Trim = "" Then
				cmdPromemoria.Visible = True
			End If
		End If
		ApolloAPI.sx_Close()
	End Sub

End Class
End Namespace
