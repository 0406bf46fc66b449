' Deducts invoiced quantities from lot stock records, loads a customer's goods recipients into a
' picker, copies the chosen recipient into the delivery fields, and adds or removes a rounding row
' in the invoice grid. LoadRecipients fills _rateTable from row 1 and puts a placeholder at combo
' index 0, so OnRecipientChanged can use SelectedIndex directly as the table row.
' FinalizeInvoiceRows works as a toggle, and both of its outcomes that change the grid end with
' RecalculateInvoiceTotals.
Imports Apollo
Imports Data
Imports Formatting
Imports Lookup
Imports QuickMastro
Imports Resources2

Namespace InvoiceEntry4
Partial Friend Class InvoiceForm
	Inherits System.Windows.Forms.Form
	
	' AGGIORNAMENTO MOVIMENTAZIONE LOTTI
	' si scarica la merce dai lotti dell'articolo SENZA SPUNTARE
	' questa scelta serve perche l'utente potrebbe non spuntare la merce.
	' La procedura sa qual'e' il Lotto/Scadenza freschi per ogni singolo articolo, poteva warnare e fare un elenco di spuntatura in piu...
	' Direi assurdo quindi la scelta piu' logica e' accollarsi l'obbligo della ricerca dei lotti/scadenze freschi.
	Private Sub UpdateAmountsFromFile()
		Dim currentKey
		Dim blockStart
		Dim firstKey
		Dim warningShown As Boolean
		'---
		Dim slot
		Dim otherAmount, freshAmount, quantity As Decimal
		Dim slotNumber
		Dim tableHandle As Short
		Dim otherField, freshField
		Dim slotRecord, slotCode, itemCode
		Dim lotKind As String
		Dim itemIndex
		
		warningShown = False
		
		Call BatchRunner.OpenReportExtraColumnAFTable(StringTable.GetString2(70), True)
		' A value of -1 means the lot table could not be resolved for OperationMode, and nothing
		' is deducted.
		tableHandle = ScheduleHelper.ResolveActionCode(StringTable.GetString2(50548), OperationMode, StringTable.GetString2(390))
		
		If tableHandle = -1 Then
			MsgBoxOverrides.MsgBox(StringTable.GetString2(96376), MsgBoxStyle.Critical, StringTable.GetString2(2244))
		Else
			' Only the first 300 entries are scanned. Entries whose marker is not ClientNote are
			' not deducted, and warningShown limits the message about them to once per run.
			For itemIndex = 1 To 300
				itemCode = Val(_codeValues(itemIndex)).ToString(StringTable.GetString2(894))
				If (itemCode <> "") And (_codeMarkers(itemIndex) <> SessionState.AppState.ClientNote) And warningShown = False Then
					MsgBoxOverrides.MsgBox(StringTable.GetString2(96464), MsgBoxStyle.Information, StringTable.GetString2(1720))
					warningShown = True
				End If
				
				If (itemCode <> "") And (_codeMarkers(itemIndex) = SessionState.AppState.ClientNote) Then
					Call ApolloAPI.sx_Select(tableHandle)
					' A zero from sx_Seek is treated as not found, and the message is suppressed
					' when SkipDateValidation is set.
					If ApolloAPI.sx_Seek(itemCode) = 0 Then
						If SkipDateValidation = False Then MsgBoxOverrides.MsgBox(StringTable.GetString2(95302) + itemCode + StringTable.GetString2(45662), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
						' A missing item is skipped, and the items after it are still
						' deducted.
						GoTo SKIP_LOTTO
					End If
					' The first record's key marks the item's block, and the loop reads
					' consecutive records while the key stays the same.
					firstKey = ApolloAPI.sx_GetString(StringTable.GetString2(29616))
					blockStart = 1
PROX_SCAD:
					currentKey = ApolloAPI.sx_GetString(StringTable.GetString2(29616))
					' blockStart grows by 15 per record (1, 16, 31…), so at most 98 records are
					' read: the 98th starts at 1456 and the next would be 1471.
					If (currentKey = firstKey) And (blockStart < 1465) Then
						lotKind = ApolloAPI.sx_GetString(StringTable.GetString2(61138)) ' fresco lotto/scadenza
						' Each record has 16 slot fields. slotNumber always runs 1 to 16, so
						' blockStart only counts records and never shifts which fields are read.
						For slot = blockStart To blockStart + 15
							' The seek below switches to the BatchRunner.ReportExtraColumnAFArea area,
							' so the lot table must be selected again before each slot is read.
							Call ApolloAPI.sx_Select(tableHandle)
							slotNumber = 1 + (slot - blockStart)
							slotRecord = ApolloAPI.sx_GetString(StringTable.GetString2(29806) & Val(slotNumber).ToString(StringTable.GetString2(498)))
							' Padding keeps the 13-character code intact when the field is
							' shorter, and the quantity sits at characters 161 to 167.
							slotCode = Mid$(slotRecord + Space(13), 1, 13)
							If (Trim(slotCode) <> "") And (Trim(slotCode) <> Trim(StringTable.GetString2(31160))) And (Trim(slotCode) <> Trim(StringTable.GetString2(30530))) Then
								quantity = Val(Mid$(slotRecord, 161, 7))
								Call ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
								If ApolloAPI.sx_Seek(slotCode) <> 0 Then
									' lotKind picks the fresh column or the other column, both
									' suffixed with OperationMode. For example, 40 on hand minus
									' 12 invoiced leaves 28.
									If lotKind = StringTable.GetString2(50548) Then
										freshField = StringTable.GetString2(96678) & Trim(Str(OperationMode))
										freshAmount = ApolloAPI.sx_GetDouble(freshField)
										Call ApolloAPI.sx_PutDouble(freshField, freshAmount - quantity)
									Else
										otherField = StringTable.GetString2(96696) & Trim(Str(OperationMode))
										otherAmount = ApolloAPI.sx_GetDouble(otherField)
										Call ApolloAPI.sx_PutDouble(otherField, otherAmount - quantity)
									End If
									' Each deduction is committed on its own, so slots already
									' processed stay deducted whatever happens to later slots.
									Call ApolloAPI.sx_Commit()
								End If
							End If
						Next
					Else
						GoTo SKIP_LOTTO
					End If
					' The lot table is reselected because the inner loop left the stock area
					' selected. End of file finishes the item.
					Call ApolloAPI.sx_Select(tableHandle)
					ApolloAPI.sx_Skip(1)
					If ApolloAPI.sx_Eof() <> 0 Then GoTo SKIP_LOTTO
					blockStart = blockStart + 15
					GoTo PROX_SCAD
				End If
SKIP_LOTTO:
			Next
			
			Call ApolloAPI.sx_CloseAll()
		End If
	End Sub
	
	Private Sub LoadRecipients()
		Dim aCliente As String
		Dim rowClient As String
		Dim rowIndex As Integer
		Dim colIndex As Integer
		
		Me.txtID_Desti.Text = ""
		cmbSelDestinatario.Items.Clear()
		cmbSelDestinatario.Enabled = False
		
		' Clearing all 150 rows stops recipients of a previous customer from surviving, though
		' only columns 1 to 7 are refilled.
		For rowIndex = 1 To 150
			For colIndex = 1 To 10
				_rateTable(rowIndex, colIndex) = ""
			Next
		Next
		aCliente = Me.txtCliente.Text.Trim()
		
		' preleva destinatari merce del cliente
		Call BatchRunner.RunOrderedItemBatch("", True)
		' Rows start at 1 so that, after the placeholder goes in at combo index 0, combo index n
		' matches _rateTable row n.
		rowIndex = 1
		' An unknown customer jumps straight to closing the table, leaving the combo empty and
		' disabled.
		If ApolloAPI.sx_Seek(aCliente) = 0 Then GoTo fine
		Do
			' Reading stops at another customer or end of file, and row 120 is never filled, so at
			' most 119 recipients load.
			If rowIndex >= 120 Then Exit Do
			If ApolloAPI.sx_Eof() <> 0 Then Exit Do
			rowClient = ApolloAPI.sx_GetString(StringTable.GetString2(94358)).Trim()
			If rowClient <> aCliente Then Exit Do
			_rateTable(rowIndex, 1) = ApolloAPI.sx_GetString(StringTable.GetString2(96712)).Trim() ' ID destinazione
			_rateTable(rowIndex, 2) = ApolloAPI.sx_GetString(StringTable.GetString2(91178)).Trim() ' Ragione soc. destinazione
			_rateTable(rowIndex, 3) = ApolloAPI.sx_GetString(StringTable.GetString2(91198)).Trim() ' Ragione soc. destinazione
			_rateTable(rowIndex, 4) = ApolloAPI.sx_GetString(StringTable.GetString2(94042)).Trim() ' Indirizzo destinazione
			_rateTable(rowIndex, 5) = ApolloAPI.sx_GetString(StringTable.GetString2(94084)).Trim() ' Indirizzo destinazione
			_rateTable(rowIndex, 6) = ApolloAPI.sx_GetString(StringTable.GetString2(94108)).Trim() ' c.a.p. destinazione
			_rateTable(rowIndex, 7) = ApolloAPI.sx_GetString(StringTable.GetString2(94064)).Trim() ' Localita' destinazione
			' The ID is padded or cut to exactly 15 characters so the names line up.
			Me.cmbSelDestinatario.Items.Add(Mid$(_rateTable(rowIndex, 1) & Space(15), 1, 15) & StringTable.GetString2(480) & _rateTable(rowIndex, 2))
			rowIndex = rowIndex + 1
			Call ApolloAPI.sx_Skip(1)
		Loop
fine:
		Call ApolloAPI.sx_Close()
		
		If cmbSelDestinatario.Items.Count > 0 Then
			' Enabled becomes true only after SelectedIndex = 0, so the SelectedIndexChanged
			' raised here finds the combo disabled and fills no field.
			cmbSelDestinatario.Items.Insert(0, StringTable.GetString2(96732))
			cmbSelDestinatario.SelectedIndex = 0
			cmbSelDestinatario.Enabled = True
		Else
			cmbSelDestinatario.Enabled = False
		End If
	End Sub
	
	Private Sub OnRecipientChanged(ByVal sender As Object, ByVal e As EventArgs) Handles cmbSelDestinatario.SelectedIndexChanged
		Dim aTipoDocumento As String
		Dim rowIndex As Integer
		
		' While the combo is disabled, aTipoDocumento stays Nothing, which compares equal to an
		' empty string, so the test below fails.
		If Me.cmbSelDestinatario.Enabled = True Then
			aTipoDocumento = Trim(Me.cmbSelDestinatario.Text)
			Me.txtID_Desti.Text = ""
			Me.txtDestina0.Text = ""
			Me.txtDestina1.Text = ""
			Me.txtIndirizzoDesti0.Text = ""
			Me.txtIndirizzoDesti1.Text = ""
			Me.txtIndirizzoDesti2.Text = ""
		End If
		If aTipoDocumento <> StringTable.GetString2(96732) And aTipoDocumento <> "" Then
			rowIndex = Me.cmbSelDestinatario.SelectedIndex
			Me.txtID_Desti.Text = _rateTable(rowIndex, 1)
			Me.txtDestina0.Text = _rateTable(rowIndex, 2)
			Me.txtDestina1.Text = _rateTable(rowIndex, 3)
			Me.txtIndirizzoDesti0.Text = _rateTable(rowIndex, 4)
			Me.txtIndirizzoDesti1.Text = _rateTable(rowIndex, 5)
			' The postal code and locality are joined with the same separator used in the combo
			' text.
			Me.txtIndirizzoDesti2.Text = Trim(_rateTable(rowIndex, 6)) & StringTable.GetString2(480) & _rateTable(rowIndex, 7)
		End If
	End Sub
	
	Private Sub FinalizeInvoiceRows()
		Dim lastSource As String
		Dim netAmount As Decimal
		Dim roundedNet As Decimal
		Dim roundingDiff As Decimal
		Dim rowIndex As Integer
		Dim freeRow As Short
		Dim rowFlag As Decimal
		Dim bestValue As Decimal
		Dim rowValue As Decimal
		
		With flexFatture
			' An existing rounding row, found by its markers in columns 0 and 1, is removed
			' instead, so a second call undoes the first.
			For rowIndex = 0 To .RowCount - 1
				If Trim(.TextMatrix(rowIndex, 0)) = Trim(StringTable.GetString2(31160)) And Trim(.TextMatrix(rowIndex, 1)) = Trim(StringTable.GetString2(96780)) Then
					.RemoveItem(rowIndex)
					Call RecalculateInvoiceTotals(False)
					Exit Sub
				End If
			Next
			
			' The row brings the net total to a whole number. A net of 123.45 gives -0.45 and a
			' net of 123.60 gives 0.40. Decimal halves round to even, so 122.50 gives -0.50.
			netAmount = Val(AmountFormatter.NormalizeDecimalText(Me.txtNetto.Text))
			roundedNet = System.Math.Round(netAmount, 0)
			roundingDiff = System.Math.Round(roundedNet - netAmount, 2)
			
			freeRow = -1
			rowValue = 0
			' Starting at -1 lets a row worth 0 be chosen.
			bestValue = -1
			lastSource = StringTable.GetString2(44570)
			' Rows are read only up to the first blank column 0, which becomes the target row.
			' Among earlier rows with column 9 at 0, the largest column 5 amount supplies the
			' source code.
			For rowIndex = 0 To .RowCount - 1
				If Trim(.TextMatrix(rowIndex, 0)) = "" Then
					freeRow = rowIndex
					Exit For
				End If
				rowValue = Val(AmountFormatter.RoundToDecimals(.TextMatrix(rowIndex, 5), 2))
				rowFlag = Val(.TextMatrix(rowIndex, 9))
				If rowValue > bestValue And rowFlag = 0 Then
					bestValue = rowValue
					lastSource = .TextMatrix(rowIndex, 8)
				End If
			Next
			If Trim(lastSource) = "" Then lastSource = _defaultSource
			' When there is no blank row, the method returns without adding a row or recalculating
			' totals.
			If freeRow = -1 Then Exit Sub
			
			.TextMatrix(freeRow, 0) = StringTable.GetString2(31160)
			.TextMatrix(freeRow, 1) = StringTable.GetString2(96780)
			.TextMatrix(freeRow, 2) = StringTable.GetString2(16796)
			.TextMatrix(freeRow, 3) = ""
			.TextMatrix(freeRow, 13) = StringTable.GetString2(16796)
			' Column 5 gets the difference too, and it is also the column the source search
			' compares.
			.TextMatrix(freeRow, 4) = AmountFormatter.NormalizeDecimalText(roundingDiff)
			.TextMatrix(freeRow, 5) = AmountFormatter.NormalizeDecimalText(roundingDiff)
			.TextMatrix(freeRow, 6) = StringTable.GetString2(96822)
			.TextMatrix(freeRow, 8) = lastSource
		End With
		Call RecalculateInvoiceTotals(False)
	End Sub
	
End Class
End Namespace
