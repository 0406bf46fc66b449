' Reads rows from two grids and writes them into tables through the sx_ cursor calls, with a
' progress bar and status labels updated along the way. ImportArticles first drops blank rows from
' flexArticoli and sorts the grid. It then appends one record per row, numbering each run of
' adjacent rows that share a code with a counter that starts again at 1. ImportOrders first loads
' a lookup of family descriptions and codes, then drops blank rows from flexOrdini and sorts it.
' For each row it checks the year and the order number, and hands new orders to ImportOrderRow
' through shared fields.
Imports Apollo.ApolloAPI
Imports Data
Imports QuickMastro

Namespace AccountImport4
Partial Friend Class ImportForm
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Set to "" at the start of every ImportOrders run, before any row is handled.
	''' </summary>
	Private _previousHeader As String
	''' <summary>
	''' Set to 1 at the start of every ImportOrders run, before any row is handled.
	''' </summary>
	Private _triggerState As Integer
	
	''' <summary>
	''' Returns True only after every row is processed and the table is closed; each early exit (no
	''' rows, fewer than 11 columns) leaves the default False.
	''' </summary>
	Private Function ImportArticles() As Boolean
		Dim bErr As Object
		Dim cod_prod As String
		Dim ta As String
		Dim sCodArt As String
		Dim sPrefisso As String
		Dim nPrefisso As Integer
		Dim sTempCod As String
		Dim codclifor As String
		Dim um As String
		
		Dim peso_netto As Decimal
		Dim barre As String
		Dim categoria As String
		Dim nequiv As Decimal
		Dim caratt1 As String
		
		Dim sEAN As String
		
		Dim cod_forn As String
		
		Dim sprezzo As String
		
		Dim am_progressbar, progress2, multiplo2 As Integer
		
		Dim amminentri, nriga, am_ultimariga, am_colonne As Integer
		With flexArticoli
			amminentri = 0
			' After each removal the scan starts again at row 0, so no row that shifts up into the
			' removed slot is skipped.
			Do While amminentri <= .RowCount - 1
				If Trim(.TextMatrix(amminentri, 0)) = "" Then
					.RemoveItem(amminentri)
					amminentri = 0
				Else
					amminentri = amminentri + 1
				End If
			Loop
			
			If (.RowCount - 1) < 0 Then
				MsgBoxOverrides.MsgBox("Il percorso immesso " & Chr(13) & Chr(10) & txtPercorsoArticoli.Text & Chr(13) & Chr(10) & "non contiene alcun articolo.", MsgBoxStyle.Information, "Attenzione !!")
				Exit Function
			End If
			
			
			' Exits unless the grid has at least 11 columns (0–10), so the column 10 read below
			' always runs.
			If (.Cols - 1) < 10 Then
				MsgBoxOverrides.MsgBox("Il percorso immesso " & Chr(13) & Chr(10) & txtPercorsoArticoli.Text & Chr(13) & Chr(10) & "contiene un numero di colonne inferiore allo standard richiesto.", MsgBoxStyle.Critical, "Attenzione !!")
				Exit Function
			End If
			
			am_ultimariga = .RowCount - 1
			
			am_colonne = .Cols - 1
			
			.Sort_Manuale(New Integer() {1}, System.ComponentModel.ListSortDirection.Ascending, 0)
			
			BatchRunner.OpenReportExtraColumnAFTable(Resources2.StringTable.GetString2(70), True)
			
			nriga = 0
			am_progressbar = 0
			
			progress2 = 0
			multiplo2 = -1
			
			Do While nriga <= am_ultimariga
				
				am_progressbar = am_progressbar + 1
				
				' Percent is the rows started over the total; with 200 rows (am_ultimariga 199)
				' and am_progressbar 50, Int(50/200*100) gives 25. The value is held between 1 and
				' 100, and the screen is redrawn only when it changes.
				If (am_progressbar > 1 Or Not (multiplo2 = progress2)) Then
					progress2 = CInt(Int(am_progressbar / (am_ultimariga + 1) * 100))
					If progress2 = 0 Then
						progress2 = 1
					ElseIf progress2 > 100 Then
						progress2 = 100
					End If
					If progress2 <> multiplo2 Then
						ProgressBar.Maximum = 100
						ProgressBar.Value = progress2
						labeltop.Text = "Lettura Articoli da file in corso ..."
						labelfondo.Text = Str(Int((ProgressBar.Value / ProgressBar.Maximum) * 100)) & "%"
						multiplo2 = progress2
						Me.Refresh()
					End If
				End If
				
				cod_prod = UCase(NormalizeField(.TextMatrix(nriga, 0)))
				
				codclifor = NormalizeField(.TextMatrix(nriga, 2))
				
				nequiv = CDec(Val(Trim(.TextMatrix(nriga, 3))))
				
				um = Trim(.TextMatrix(nriga, 4))
				
				
				barre = NormalizeField(.TextMatrix(nriga, 5))
				
				categoria = Trim(.TextMatrix(nriga, 6))
				
				peso_netto = CDec(Val(Trim(.TextMatrix(nriga, 7))))
				
				sEAN = NormalizeField(.TextMatrix(nriga, 8))
				cod_forn = NormalizeField(.TextMatrix(nriga, 9))
				
				caratt1 = ""
				If .Cols > 10 Then sprezzo = Trim(.TextMatrix(nriga, 10))
				If .Cols > 11 Then caratt1 = Trim(.TextMatrix(nriga, 11))
				
				' A price whose numeric value is 0, or one that is not a number, is stored as an
				' empty string.
				If Val(sprezzo) = 0 Then sprezzo = ""
				
				bErr = True
				' bErr starts True and means the row may be imported; an empty code turns it off.
				If cod_prod = "" Then bErr = False
				If categoria = "" Then categoria = "DG"
				' Runs after the "DG" default, so a row with no EAN always gets "DN" whatever its
				' category column says.
				If sEAN = "" Then categoria = "DN"
				
				If CBool(bErr) Then
					
					sx_Select(BatchRunner.ReportExtraColumnAFArea)
					
					' The key is the code padded with spaces or cut to exactly 13 characters, so
					' "AB12" is looked up as "AB12" followed by 9 spaces.
					If sx_Seek(Mid(cod_prod & Space(13), 1, 13)) <> 0 Then
						
						If chkAggiornaArticoli.CheckState = CheckState.Checked Then
							
							' With updating on, removes each record from the found one onward
							' while .f1_cod_ute matches the code, stopping at the first that
							' differs or at end of file; sx_Pack then runs once after the loop.
							Do
								
								ta = sx_GetString(".f1_cod_ute").Trim
								sCodArt = sx_GetString(".f1_codice")
								
								If ta = cod_prod Then
									sx_Delete()
									sx_Commit()
								Else
									Exit Do
								End If
								
								sx_Skip(1)
							Loop Until sx_Eof() <> 0
							
							sx_Pack()
							
						Else
							
							' With updating off, an article already in the table is left alone and
							' this row is skipped.
							bErr = False
							
						End If
					End If
				End If
				
				If CBool(bErr) Then
					nPrefisso = 1
					sPrefisso = cod_prod
					
					' Writes one record for each adjacent row with the same code, so the group
					' must be contiguous. On exit nriga points at the first row with a different
					' code, and the outer loop handles that row next without advancing.
					Do
						cod_prod = UCase(Trim(.TextMatrix(nriga, 0)))
						
						codclifor = Trim(.TextMatrix(nriga, 2))
						
						If cod_prod = sPrefisso Then
							' The per-code counter is formatted to nine digits, so the first row
							' of a group gets "000000001" and the third gets "000000003".
							sTempCod = nPrefisso.ToString("d9")
							sx_Select(BatchRunner.ReportExtraColumnAFArea)
							sx_AppendBlank()
							sx_Replace(".f1_cod_ute", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(cod_prod)))
							sx_Replace(".f1_codice", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sTempCod))
							sx_Replace(".f1_cod_cli", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(codclifor))
							
							
							sx_PutDouble(".f1_peso", CDbl(nequiv))
							
							sx_Replace(".f1_um", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(um)))
							
							sx_Replace(".f1_categoria", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(categoria))
							
							sx_Replace(".f1_bar_fornitore", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(barre))
							
							sx_Replace(Resources2.StringTable.GetString2(31530), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sprezzo))
							
							sx_Replace(".f1_ean", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sEAN))
							sx_Replace(".f1_cod_forn", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(cod_forn))
							sx_Replace(".f1_des_agg_1", 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(caratt1))
							
							sx_Commit()
							nPrefisso = nPrefisso + 1
						Else
							Exit Do
						End If
						
						nriga = nriga + 1
						
						If nriga > am_ultimariga Then
							Exit Do
						End If
						
					Loop
				Else
					
					' A skipped row advances by exactly one row, unlike the insert loop, which
					' consumes the whole group.
					nriga = nriga + 1
					
				End If
				If nriga > am_ultimariga Then
					Exit Do
				End If
				
			Loop
			
		End With
		
		' Reselects the article area so that sx_Close acts on it.
		sx_Select(BatchRunner.ReportExtraColumnAFArea)
		
		
		sx_Close()
		
		ImportArticles = True
	End Function
	''' <summary>
	''' Orders are imported only when the year check passes and the order number is not already in
	''' the table. The first failing year or failed ImportOrderRow stops the whole run and
	''' suppresses the summary message.
	''' </summary>
	Private Sub ImportOrders()
		Dim lastStr As String
		Dim progress2 As Integer
		Dim multiplo2 As Integer
		Dim am_progressbar As Integer
		Dim am_ultimariga As Integer
		Dim nrigheXordine As Integer
		
		Dim bErr As Boolean
		Dim IDKEY As String
		Dim v1 As String
		
		Dim s2, s28 As String
		
		_savedList1 = New List(Of String)
		_keyList = New List(Of String)
		
		BatchRunner.OpenReportExtraColumnAMTable("", True)
		
		' Reads the records keyed ".f1_cod_fam1" in order. Each description is uppercased with
		' spaces and dots removed ("Fam. A" becomes "FAMA") and added to _keyList, and its code
		' goes to _savedList1 at the same index.
		If sx_Seek(".f1_cod_fam1") <> 0 Then
			Do
				If sx_Eof() Or sx_GetString(".f1_cod_ute").Trim <> ".f1_cod_fam1" Then
					Exit Do
				End If
				
				v1 = Trim(sx_GetString(".f1_des_fam1")).ToUpper
				v1 = v1.Replace(" ", "")
				v1 = v1.Replace(".", "")
				_keyList.Add(v1)
				_savedList1.Add(sx_GetString(".f1_cod_fam1").Trim)
				sx_Skip(1)
			Loop
		End If
		sx_Close()
		
		bErr = False
		
		nrigheXordine = 0
		
		labeltop.Text = "Lettura Ordini da file XML in corso ..."
		
		Me.Text = "Importazione "
		
		ProgressBar.Value = 1
		labelfondo.Text = Str(Int((ProgressBar.Value / ProgressBar.Maximum) * 100)) & "%"
		
		
		Me.Refresh()
		
		With flexOrdini
			
			
			Dim amminentri As Integer
			
			amminentri = 0
			Do While amminentri <= .RowCount - 1
				
				If Trim(.TextMatrix(amminentri, 0)) = "" Then
					.RemoveItem(amminentri)
					amminentri = 0
				Else
					amminentri = amminentri + 1
				End If
			Loop
			
			If (.RowCount - 1) < 0 Then
				MsgBoxOverrides.MsgBox("Il percorso immesso " & Chr(13) & Chr(10) & txtPercorsoOrdini.Text & Chr(13) & Chr(10) & "non contiene alcun articolo.", MsgBoxStyle.Information, "Attenzione !!")
				Exit Sub
			End If
			
			.Sort_Manuale(New Integer() {1, 2}, System.ComponentModel.ListSortDirection.Ascending, 0)
			
			
			
			Dim righeTotali, eq_col As Integer
			righeTotali = .RowCount - 1
			eq_col = .Cols - 1
			
			frameBarradistato.Visible = True
			
			am_progressbar = 1
			
			am_ultimariga = .RowCount - 1
			
			progress2 = 0
			multiplo2 = 0
			
			_previousHeader = ""
			
			_triggerState = 1
			
			' The register number comes from the text of the selected combo item through Val, and
			' it picks which of the four tables is opened here and selected per row; any other
			' value opens none of them.
			_decimalPlacesIndex = CInt(Val(cmbRegistro.Items.Item(cmbRegistro.SelectedIndex).ToString()))
			
			Select Case _decimalPlacesIndex
				Case 1
					
					BatchRunner.RunOrderFive(Resources2.StringTable.GetString2(70), True)
					
					
				Case 2
					
					BatchRunner.OpenReportExtraColumnBBTable(Resources2.StringTable.GetString2(70), True)
					
				Case 3
					
					BatchRunner.OpenReportExtraColumnBFTable(Resources2.StringTable.GetString2(70), True)
				Case 4
					
					BatchRunner.OpenReportExtraColumnBGTable(Resources2.StringTable.GetString2(70), True)
					
			End Select
			
			Dim amm As Integer
			Dim irgh As Integer
			For amm = 0 To .RowCount - 1
				
				_currentBlockCount = 0
				
				' Clears entries 1 to 300 of every slot array before each row, so values from the
				' previous order never carry over; index 0 is not touched.
				For irgh = 1 To 300
					
					_discounts(irgh) = ""
					
					_articleCodes(irgh) = ""
					
					_quantitySlots(irgh) = ""
					
					_lineTotals(irgh) = ""
					
					_codeSlots(irgh) = ""
					
					_noteSlots(irgh) = ""
					
					_priceSlots(irgh) = ""
					
					_articleNames(irgh) = ""
					
					_categorySlots(irgh) = ""
					
					_extraSlots(irgh) = ""
					
					_barcodeSlots(irgh) = ""
					
				Next irgh
				
				If am_progressbar > 1 Or Not (multiplo2 = progress2) Then
					progress2 = CInt(Int(am_progressbar / (am_ultimariga + 1) * 100))
					If progress2 = 0 Then
						progress2 = 1
					ElseIf progress2 > 100 Then
						progress2 = 100
					End If
					
					
					
					
					' Redraws only once progress has moved more than 5 points past the last shown
					' value, which limits refreshes on large files.
					If progress2 > multiplo2 + 5 Then
						ProgressBar.Maximum = 100
						ProgressBar.Value = progress2
						labeltop.Text = "Importazione Ordini da file Access in corso ..."
						labelfondo.Text = Str(Int((ProgressBar.Value / ProgressBar.Maximum) * 100)) & "%"
						multiplo2 = progress2
						Me.Refresh()
					End If
					
					
				End If
				
				
				IDKEY = UCase(Trim(.TextMatrix(amm, 1)))
				
				
				
				_currentSourceName = "!"
				
				' The order key is the numeric value of column 1 in six digits, so "42" becomes
				' "000042" and a non-numeric key becomes "000000".
				lastStr = Val(IDKEY).ToString("000000")
				
				' Takes characters 9–10 of column 4, padded so short text still yields two
				' characters; for "17/05/2023" that is "23". The row passes only if this number
				' equals the number in characters 9–10 of either session value.
				s2 = Mid(.TextMatrix(amm, 4) & Space(10), 9, 2)
				
				If (Val(s2) <> Val(Mid(SessionState.AppState.CurrencySymbol, 9, 2))) And (Val(s2) <> Val(Mid(SessionState.AppState.CurrencyCode, 9, 2))) Then
					MsgBoxOverrides.MsgBox("Anno =" & s2 & " Non compreso tra " & Mid(SessionState.AppState.CurrencyCode, 9, 2) & " e " & _currentSourceName & "" & IDKEY & " Non sarà importato.", MsgBoxStyle.Exclamation, "")
					bErr = True
					Exit For
				End If
				
				Select Case _decimalPlacesIndex
					Case 1
						sx_Select(BatchRunner.ScanCursorFive)
					Case 2
						sx_Select(BatchRunner.ReportExtraColumnBBArea)
					Case 3
						sx_Select(BatchRunner.ReportExtraColumnBFArea)
					Case 4
						sx_Select(BatchRunner.ReportExtraColumnBGArea)
				End Select
				sx_SetOrder(sx_TagArea(".forder"))
				' An order number already found under the ".forder" order never reaches
				' ImportOrderRow, so it is not imported by this loop.
				If sx_Seek(lastStr) <> 0 Then
					If Not chkIgnoraMsgEsistenti.Checked Then
						If (MsgBoxOverrides.MsgBox("Esiste già un Ordine identificato con " & lastStr & " " & _currentSourceName & "" & lastStr & " Non sarà importato." & Chr(13) & Chr(10) & "Forzo l'inserimento dell'ordine mantenendo lo stesso Numero con Serie ORD999 ?", MsgBoxStyle.Question + MsgBoxStyle.YesNo, "Attenzione !!") = MsgBoxResult.Cancel) Then
							sx_CloseAll()
							Exit Sub
						End If
					End If
				Else
					
					
					' The six-digit number is stored in the shared field before ImportOrderRow is
					' called for this row.
					_pendingOrderNumber = lastStr
					
					If Not ImportOrderRow(amm) Then
						bErr = True
						Exit For
					End If
					
					nrigheXordine = nrigheXordine + 1
					
				End If
				
				am_progressbar = am_progressbar + 1
				
			Next amm
			
		End With
		
		
		' All areas are closed once for the whole run, and the form is hidden while RunProcess
		' executes.
		sx_CloseAll()
		
		s28 = SessionState.AppState.CurrencySymbol
		
		Me.Visible = False
		Connections.LicenseVerifier.RunProcess("", False, False, False)
		Me.Visible = True
		
		' After an error the status frame stays visible and no summary is shown.
		If bErr = True Then Exit Sub
		frameBarradistato.Visible = False
		
		' The summary adds the _failureCount figure only when it is not zero.
		If _failureCount = 0 Then
			MsgBoxOverrides.MsgBox("I.R. Trasferiti Ordini : " & Str(nrigheXordine) & "." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "Ordini Importati con Successo.", MsgBoxStyle.Information, "Attenzione !!")
		Else
			MsgBoxOverrides.MsgBox("I.R. Trasferiti Ordini : " & Str(nrigheXordine) & "." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "Ordini Importati con Successo." & Chr(13) & Chr(10) & Chr(13) & Chr(10) & "Ordini Duplicati con Serie " & _failureCount & ".", MsgBoxStyle.Information, "Attenzione !!")
		End If
		
		
		
	End Sub
	
	
End Class
End Namespace
