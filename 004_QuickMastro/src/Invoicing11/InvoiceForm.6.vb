' Handles the rows of an invoice form: it stamps the invoice number onto matching lot records,
' loads stored reminder rows into the flexFatture grid, saves payment methods and carriers to a
' lookup table, and merges duplicate grid rows. All table access goes through the sx_ cursor
' calls: a BatchRunner call opens a table, then the code sets an order, seeks, reads or replaces
' fields, skips and closes. CustomerTextValidated checks the customer and then calls
' LoadInvoiceRows. LoadInvoiceRows and MergeInvoiceRows both end with RecalculateTotals(False), so
' totals follow the grid. SavePaymentMethod and SaveCarrier share one table and tell their records
' apart by a category key.
Imports Apollo.ApolloAPI
Imports Resources2
Imports Data
Imports Formatting
Imports SessionState
Imports Calculation
Imports ApolloFormatting

Namespace Invoicing11
Partial Friend Class InvoiceForm
	Inherits System.Windows.Forms.Form
	
	
	''' <summary>
	''' Takes each distinct lot in ItemLots whose note equals AppState.ClientNote and seeks it in
	''' the table chosen by ActionKind. It writes the invoice number plus a suffix into every
	''' consecutive record carrying that lot's document number, and counts the lots found.
	''' </summary>
	Private Sub ProcessInvoiceNumbers() ' inserisce commenti
		Dim numDoc As String
		Dim ind As Integer
		Dim lotto As String
		Dim lx As Integer
		Dim trovati As Integer
		Dim primaRiga As Short
		
		' trovati counts lots found in the table; primaRiga keeps the index of the first one.
		trovati = 0 : primaRiga = 0
		
		'elimina righe duplicate
		For lx = 1 To UBound(ItemLots)
			
			lotto = ItemLots(lx)
			
			For ind = 1 To UBound(ItemLots)
				
				If lotto = ItemLots(ind) And lx <> ind Then
					ItemLots(ind) = ""
				End If
				
			Next ind
			
		Next lx
		
		For lx = 1 To UBound(ItemLots)
			
			' Blank entries, including those just cleared, skip the lookup.
			If Trim(ItemLots(lx)) <> "" Then
				
				' ActionKind 1 to 4 picks which table is opened; any other value opens none.
				Select Case ActionKind
					Case 1
						BatchRunner.RunTertiaryScanWithRetry(StringTable.GetString2(70), True)
					Case 2
						BatchRunner.RunQuaternaryScanWithRetry(StringTable.GetString2(70), True)
					Case 3
						BatchRunner.RunQuinaryScanWithRetry(StringTable.GetString2(70), True)
					Case 4
						BatchRunner.RunSenaryScanWithRetry(StringTable.GetString2(70), True)
				End Select
				
				' Only lots whose note equals the client note are written; the empty Then branch
				' skips the rest.
				If ItemNotes(lx) <> AppState.ClientNote Then
				Else
					
					sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
					' Val turns the lot text into a number before formatting, so " 0012" and "12"
					' seek the same key.
					If sx_Seek(Val(ItemLots(lx)).ToString(StringTable.GetString2(894))) Then
						
						trovati = trovati + 1
						If primaRiga = 0 Then primaRiga = CShort(lx)
						
						' The seek stops on the first matching record; the loop walks forward
						' while the document number still equals the key, ending at a different
						' number or at end of file.
						Do
							numDoc = sx_GetString(StringTable.GetString2(29616)).Trim
							
							If numDoc <> Val(ItemLots(lx)).ToString(StringTable.GetString2(894)) Then Exit Do
							
							' Each record is replaced and committed before the cursor moves to the
							' next.
							sx_Replace(StringTable.GetString2(29592), 1024, ByteConverter.ToDefaultBytes(Trim(InvoiceNumberTextBox.Text) & StringTable.GetString2(330)))
							sx_Commit()
							sx_Skip(1)
							
							If sx_Eof Then Exit Do
							
						Loop
						
					Else
						Call QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(92802) & ItemLots(lx) & StringTable.GetString2(666) & ItemNotes(lx), MsgBoxStyle.Information, StringTable.GetString2(1720))
					End If
					
				End If
				
			End If
			
			' Runs for every lot index, including blank or skipped ones.
			sx_Close()
			
		Next lx
		
		' This summary message appears only when more than one lot was found.
		If trovati > 1 Then Call QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(92864), MsgBoxStyle.Information, StringTable.GetString2(1720))
		
	End Sub
	
	Private Sub OnFormLoad()
	End Sub
	
	''' <summary>
	''' A blank customer code stops with a message; otherwise rows are loaded and focus moves to the
	''' grid.
	''' </summary>
	Private Sub CustomerTextValidated(sender As Object, e As EventArgs) Handles cmdPromemoria.Click
		
		If Trim(txtCliente.Text) = "" Then
			Call QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(93238), MsgBoxStyle.Information, StringTable.GetString2(1720))
			Exit Sub
		End If
		
		LoadInvoiceRows()
		
		flexFatture.Focus()
		
	End Sub
	
	''' <summary>
	''' Runs the import dialog for this customer and invoice number, then copies the matching
	''' reminder records of the table into Items and into empty grid rows.
	''' </summary>
	Private Sub LoadInvoiceRows() 'legge promemoria e carica in flexFatture
		Dim i As Integer
		Dim r As Integer
		Dim row As Integer
		Dim ncodcliTmp As String
		Dim NumeroFatture As String
		Dim RIGAMSG As String
		Dim lx As Integer
		Dim lu As Integer
		Dim NumeroFattureTrovata As String
		Dim ncodcli As String
		
		' ShowDialog is modal, so the import finishes before the table below is opened.
		Dim xUscita As New AccountImport5.ImportForm
		
		xUscita.ImportaDati(txtCliente.Text, InvoiceNumberTextBox.Text)
		xUscita.FrameImport.Visible = True
		xUscita.ShowDialog()
		xUscita.Close()
		xUscita.Dispose()
		
		ncodcli = txtCliente.Text
		NumeroFatture = InvoiceNumberTextBox.Text
		
		Call BatchRunner.OpenReportExtraColumnACTable(StringTable.GetString2(70), True)
		
		sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))
		' The key is the invoice number followed by the customer code, so the seek lands on the
		' first record for that pair.
		If sx_Seek(InvoiceNumberTextBox.Text & ncodcli) Then
			
			r = 1
			row = 0
			
			With flexFatture
				' Filled rows are skipped while loading, so if no empty row is found, loading goes to
				' the last row of the grid.
				For i = 0 To .RowCount - 1
					If Trim(.get_TextMatrix(i, 0)) = "" Then
						row = i ' otteniamo riga vuota da cui iniziare
						Exit For
					End If
				Next i
			End With
			
			' Each record holds 16 numbered message fields. Loading stops when a record no longer
			' matches the invoice and customer, at end of file, or once r reaches 1465.
			Do
				sx_Select(BatchRunner.ReportExtraColumnACArea)
				' verifiche per caricare solo certi recordfatture
				
				NumeroFattureTrovata = sx_GetString(StringTable.GetString2(93306)).Trim
				ncodcliTmp = sx_GetString(StringTable.GetString2(29648)).Trim
				
				If NumeroFattureTrovata = NumeroFatture And ncodcli = ncodcliTmp And r < 1465 Then
					
					For lx = r To r + 15 'getsx verso flex
						
						' lu runs 1 to 16 in every record; it is both the field-name suffix and
						' the Items index.
						lu = 1 + lx - r
						
						With flexFatture
							
							' RIGAMSG is fixed-width: code 1-13, description 14-83, amount 84-99,
							' field 100-109, field 115-119, flag 120, price 121-136, amount
							' 137-152, field 153-159, flag 160, amount 161-167.
							RIGAMSG = sx_GetString(StringTable.GetString2(29806) & lu.ToString(StringTable.GetString2(498)))
							
							Items(lu).Field1 = Trim(Mid(RIGAMSG, 1, 13))
							Items(lu).Field2 = Trim(Mid(RIGAMSG, 14, 70))
							
							' A blank code gives a blank item with both flags set to string 1580,
							' and nothing is written to the grid for it.
							If Trim(Items(lu).Field1) = "" Then
								Items(lu).Field3 = ""
								Items(lu).Field4 = ""
								Items(lu).Field12 = ""
								Items(lu).Field6 = ""
								Items(lu).Field7 = StringTable.GetString2(1580)
								Items(lu).Field8 = ""
								Items(lu).Field10 = ""
								Items(lu).Field9 = ""
								Items(lu).Field11 = StringTable.GetString2(1580)
							Else
								
								Items(lu).Field3 = AmountFormatter.FormatDecimal(Val(Mid(RIGAMSG, 84, 16)), 2)
								
								' When the field at 100 is zero or not numeric, the value at 137
								' is kept as raw text instead of being formatted to two decimals.
								If Val(Mid(RIGAMSG, 100, 10)) <> 0 Then
									Items(lu).Field4 = Trim(Mid(RIGAMSG, 100, 10))
									Items(lu).Field10 = AmountFormatter.FormatDecimal(Val(Mid(RIGAMSG, 137, 16)), 2)
								Else
									Items(lu).Field4 = Trim(Mid(RIGAMSG, 100, 10))
									Items(lu).Field10 = Mid(RIGAMSG, 137, 16)
								End If
								
								Items(lu).Field12 = AmountFormatter.FormatDecimal(Val(Mid(RIGAMSG, 161, 7)), 2)
								Items(lu).Field6 = Trim(Mid(RIGAMSG, 115, 5))
								
								If Mid(RIGAMSG, 120, 1) = StringTable.GetString2(1580) Then
									Items(lu).Field7 = StringTable.GetString2(1580)
								Else
									Items(lu).Field7 = StringTable.GetString2(16796)
								End If
								
								' The price takes AppState.PaymentTermsDays as its decimal count;
								' MergeInvoiceRows rounds column 4 to the same count.
								Items(lu).Field8 = AmountFormatter.FormatDecimal(Val(Mid(RIGAMSG, 121, 16)), AppState.PaymentTermsDays)
								Items(lu).Field9 = Trim(Mid(RIGAMSG, 153, 7))
								
								If Mid(RIGAMSG, 160, 1) = StringTable.GetString2(1580) Then
									Items(lu).Field11 = StringTable.GetString2(1580)
								Else
									Items(lu).Field11 = StringTable.GetString2(16796)
								End If
								
								' carica valori di Items in flexfatture
								Do While row < .RowCount - 1 AndAlso Trim(.get_TextMatrix(row, 0)) <> ""
									row += 1
								Loop
								.set_TextMatrix(row, 0, Items(lu).Field1)
								.set_TextMatrix(row, 1, Items(lu).Field2)
								.set_TextMatrix(row, 5, Items(lu).Field3)
								.set_TextMatrix(row, 6, Items(lu).Field4)
								.set_TextMatrix(row, 7, Items(lu).Field10)
								.set_TextMatrix(row, 2, Items(lu).Field12)
								.set_TextMatrix(row, 3, Items(lu).Field6)
								.set_TextMatrix(row, 4, Items(lu).Field8)
								
								' For both flags, the grid shows string 8578 wherever the item
								' holds 16796.
								If Items(lu).Field7 = StringTable.GetString2(1580) Then
									.set_TextMatrix(row, 9, StringTable.GetString2(1580))
								Else
									.set_TextMatrix(row, 9, StringTable.GetString2(8578))
								End If
								
								If Items(lu).Field11 = StringTable.GetString2(1580) Then
									.set_TextMatrix(row, 10, StringTable.GetString2(1580))
								Else
									.set_TextMatrix(row, 10, StringTable.GetString2(8578))
								End If
								row = row + 1
								
							End If
							
						End With
						
					Next lx
					
				Else
					Exit Do
				End If
				
				sx_Skip(1)
				
				If sx_Eof Then Exit Do
				
				r = r + 15
				
			Loop
			
		End If
		
		' Every table is closed before totals are recalculated from the grid.
		sx_CloseAll()
		
		Call RecalculateTotals(False)
		
	End Sub
	
	''' <summary>
	''' Stores the payment text under category key 79058 together with its code. The text is matched
	''' uppercased and cut or padded to 50 characters.
	''' </summary>
	Private Sub SavePaymentMethod(sender As Object, e As EventArgs) Handles cmdRegModPag.Click
		
		' Padding with 50 spaces keeps Mid in range for short text; blank text exits.
		If Trim(Mid(cmbPagamento.Text & Space(50), 1, 50)) = "" Then Exit Sub
		
		Call BatchRunner.OpenReportExtraColumnAMTable(StringTable.GetString2(70), True)
		
		' If the category has no records yet, the first one is appended in the Else below.
		If sx_Seek(StringTable.GetString2(79058)) Then
			
			Dim nuovaPag As String
			
			' For an existing entry, key, description and code are overwritten in place. The combo
			' list is then reloaded and the typed text put back, because the reload can replace
			' it.
			If sx_Seek(StringTable.GetString2(79058) & UCase(Mid(cmbPagamento.Text & Space(50), 1, 50))) Then 'già in archivio
				sx_Replace(StringTable.GetString2(31266), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(79058)))
				sx_Replace(StringTable.GetString2(79066), 1024, ByteConverter.ToDefaultBytes(UCase(Trim(cmbPagamento.Text))))
				sx_Replace(StringTable.GetString2(93328), 1024, ByteConverter.ToDefaultBytes(Trim(txtCodPagamento.Text)))
				sx_Close()
				'carica in cmbPagamento
				Dim pag As String
				pag = cmbPagamento.Text
				LoadPaymentMethods()
				cmbPagamento.Text = pag
				Exit Sub
			End If
			
			' Walks the category's records. End of file or another category appends a new record
			' and adds the uppercased text to the combo; an equal description closes without
			' writing.
			Do
				If sx_Eof Or sx_GetString(StringTable.GetString2(31266)).Trim <> StringTable.GetString2(79058) Then
					sx_AppendBlank()
					sx_Replace(StringTable.GetString2(31266), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(79058)))
					sx_Replace(StringTable.GetString2(79066), 1024, ByteConverter.ToDefaultBytes(UCase(Trim(cmbPagamento.Text))))
					sx_Replace(StringTable.GetString2(93328), 1024, ByteConverter.ToDefaultBytes(Trim(txtCodPagamento.Text)))
					sx_Close()
					nuovaPag = UCase(cmbPagamento.Text)
					cmbPagamento.Items.Add(nuovaPag)
					Exit Do
				Else
					If sx_GetString(StringTable.GetString2(79066)).Trim <> UCase(Trim(cmbPagamento.Text)) Then
						sx_Skip(1)
					Else
						sx_Close()
						Exit Do
					End If
				End If
			Loop
			
		Else
			' The category has no records yet, so its first one is appended.
			sx_AppendBlank()
			sx_Replace(StringTable.GetString2(31266), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(79058)))
			sx_Replace(StringTable.GetString2(79066), 1024, ByteConverter.ToDefaultBytes(UCase(Trim(cmbPagamento.Text))))
			sx_Replace(StringTable.GetString2(93328), 1024, ByteConverter.ToDefaultBytes(Trim(txtCodPagamento.Text)))
			sx_Close()
			cmbPagamento.Items.Add(UCase(cmbPagamento.Text))
		End If
		
	End Sub
	
	
	
	''' <summary>
	''' Saves a carrier in the same table under category 93348. The combo text is trimmed and
	''' uppercased first, so stored and compared values match; an existing description only closes
	''' the table.
	''' </summary>
	Private Sub SaveCarrier(sender As Object, e As EventArgs) Handles cmdRegVettore.Click
		
		Dim vet As String
		Dim flag As Boolean
		
		cmbVettore.Text = UCase(Trim(cmbVettore.Text))
		If cmbVettore.Text = "" Then Exit Sub
		
		flag = False
		
		Call BatchRunner.OpenReportExtraColumnAMTable(StringTable.GetString2(70), True)
		
		If sx_Seek(StringTable.GetString2(93348)) Then
			flag = True
		End If
		
		Do
			' flag stays False when the category has no records, so the first pass appends.
			If Not flag Or sx_Eof Or sx_GetString(StringTable.GetString2(31266)).Trim <> StringTable.GetString2(93348) Then 'aggiunge
				sx_AppendBlank()
				sx_Replace(StringTable.GetString2(31266), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(93348)))
				sx_Replace(StringTable.GetString2(79066), 1024, ByteConverter.ToDefaultBytes(Trim(cmbVettore.Text)))
				sx_Close()
				'carica in cmbVettore
				vet = cmbVettore.Text
				
				cmbVettore.Items.Add(vet)
				
				Exit Do
			End If
			
			If sx_GetString(StringTable.GetString2(79066)).Trim = Trim(cmbVettore.Text) Then
				sx_Close()
				Exit Do
			End If
			
			sx_Skip(1)
		Loop
		
	End Sub
	
	''' <summary>
	''' Merges grid rows that share column 0, column 1, column 6 and the column 4 price rounded to
	''' PaymentTermsDays decimals. A later duplicate's column 2 is added to the first such row and
	''' the duplicate is removed. For example, A qty 2 price 5, B, A qty 3 price 5 becomes A qty 5,
	''' B.
	''' </summary>
	Public Sub MergeInvoiceRows(sender As Object, e As EventArgs) Handles cmdRiordina.Click
		
		Dim RIG As Integer
		Dim r As Integer
		Dim rr As Integer
		Dim alq As Integer
		Dim picciol As Decimal
		Dim Codice As String
		Dim Dizione As String
		Dim descr5 As String
		Dim Codice2 As String
		Dim ggconsegna As String
		Dim primoCodice As String
		Dim mdes As String
		Dim sstr As String
		Dim sstrResult As Decimal
		Dim sstrRound As String
		
		If (flexFatture.RowCount - 1) > 0 Then
			
			RIG = 0
			
			For r = 0 To flexFatture.RowCount - 1
				
				alq = 0
				rr = r
				
				Do While rr <= flexFatture.RowCount - 1
					
					If Trim(flexFatture.get_TextMatrix(rr, 0)) <> "" Then 'individua riga prodotto non vuota da confrontare
						
						With flexFatture
							
							' alq = 0 makes the first non-empty row from r the reference row, and
							' RIG remembers it.
							If alq = 0 Then 'imposta elemento per confrontare con i successivi
								
								Codice = Trim(.get_TextMatrix(rr, 0))
								Dizione = .get_TextMatrix(rr, 1)
								mdes = .get_TextMatrix(rr, 6) 'Primo_Codice
								picciol = Val(AmountFormatter.RoundToDecimals(.get_TextMatrix(rr, 4), AppState.PaymentTermsDays)) 'prezzoapplicato
								RIG = rr 'marker riga da mantenere
								alq = 1
								
							Else
								
								If picciol = Val(AmountFormatter.RoundToDecimals(.get_TextMatrix(rr, 4), AppState.PaymentTermsDays)) And Codice = Trim(.get_TextMatrix(rr, 0)) And Dizione = .get_TextMatrix(rr, 1) And mdes = .get_TextMatrix(rr, 6) Then 'confronta prezzo applicato e codice è uguale
									
									descr5 = AmountFormatter.NormalizeDecimalText(.get_TextMatrix(rr, 2))
									ggconsegna = AmountFormatter.RoundToDecimals(.get_TextMatrix(rr, 5), 2)
									primoCodice = .get_TextMatrix(rr, 6) 'Primo_Codice
									
									Codice2 = AmountFormatter.NormalizeDecimalText(.get_TextMatrix(rr, 7)) ' Secondo_Codice
									
									picciol = Val(AmountFormatter.RoundToDecimals(.get_TextMatrix(rr, 4), AppState.PaymentTermsDays)) 'prezzoapplicato
									
									sstr = AmountFormatter.NormalizeDecimalText(.get_TextMatrix(RIG, 2))
									'cancella riga duplicata se stesso codice e prezzo
									
									sstrResult = Val(sstr) + Val(descr5)
									' The sum is written with width 15 and decimals from
									' AppState.ColumnWeights(ActionKind).
									Call DecimalFieldFormatter.FormatDecimalField(sstrResult, sstrRound, 15, AppState.ColumnWeights(ActionKind))
									
									.set_TextMatrix(RIG, 2, Trim(sstrRound))
									
									.RemoveItem(rr) ' cancella riga doppia
									' After RemoveItem the next row shifts into rr, so rr steps
									' back before the increment below.
									rr = rr - 1 ' riorganizza il loop all'elimazione di riga
									
								End If
								
							End If
							
						End With
						
					End If
					
					rr = rr + 1
					
				Loop
				
			Next r
			
			'cancella righe vuote
			r = 0
			' The last row is never checked, so at least one row remains; RIG ends on the last
			' non-empty row seen and gets the cursor.
			Do While r < flexFatture.RowCount - 1
				
				If Trim(flexFatture.get_TextMatrix(r, 0)) = "" Then
					flexFatture.RemoveItem(r)
				Else
					RIG = r
					r = r + 1
				End If
				
			Loop
			
			Call RecalculateTotals(False)
			
			' The grid is set back to 1480 rows after removals, so empty rows are again available
			' for loading.
			flexFatture.RowCount = 1480
			flexFatture.Row = RIG
			flexFatture.Col = 0
			
			Me.Refresh()
			
			flexFatture.Focus()
			
		End If
		
	End Sub
	
End Class
End Namespace
