' Fills the payment-status grid on the receipts report form. LoadReport lays out a 23-column grid
' and builds a query on FATELBTES from the form's optional filters. It then walks the result set
' through the Apollo work-area API and keeps only rows whose expected date falls between the two
' date boxes. For each kept row it looks up a client record and a payment-type record in two other
' work areas, so the result area must be reselected before every read and skip. At the end it
' closes all areas and appends a shaded totals row holding the row count and the summed amount.
Imports VB6 = Microsoft.VisualBasic.Compatibility.VB6

Namespace App.Receipts
Partial Friend Class ReportForm
	Inherits System.Windows.Forms.Form
	
	Public Sub LoadReport()
		
		' The two date boxes are copied into form-level fields first, and the per-row range check
		' compares against these saved copies rather than the text boxes.
		SavedData1 = txtData1.Text
		EndDate = txtData2.Text
		
		' The grid stays hidden while it is rebuilt and filled, and it is shown again on both exit
		' paths, including the early return when the query finds nothing.
		flexGriglia.Visible = False
		Me.Text = "Situazione pagamenti del " & CurrentIndex
		
		Dim iReturn As Integer
		Dim lReturn As Integer
		Dim lRowCount As Integer
		Dim sMsg As String
		Dim sDocumento As String
		Dim sDATA As String
		Dim sRagioneSoc As String
		Dim sCodCommessa As String
		Dim sCodPagamento As String
		Dim sRifFatturaTMP As String
		Dim lReturnTMP As Integer
		Dim sCodiceTMP As String
		Dim sDescrizioneTMP As String
		Dim sCodLavoro As String
		
		Dim sCodCliente As String
		Dim sDataEmissione As String
		Dim sDataPrevista As String
		Dim sEmissione As String
		Dim sPrevista As String
		
		Dim sCodValuta As String
		Dim sRifCliente As String
		
		Dim sImporto As String
		Dim ImportoTMP As Decimal
		Dim ImportoTmpTotale As Decimal
		Dim ImportoTotale As Decimal
		Dim sNumDoc As String
		Dim sDenominazione As String
		Dim sProvincia As String
		Dim sComune As String
		
		Dim sIndirizzo As String
		Dim sCap As String
		Dim sPartitaIva As String
		Dim sCodiceFiscale As String
		Dim sTipoPagamento As String
		Dim sChiavePagamento As String
		Dim sPagamentoValido As String
		Dim sCoordBancarie As String
		Dim sDataPagamento As String
		Dim sInfoCliente As String
		Dim sCodDestinazione As String
		Dim sAbbrev As String
		Dim sDesCliente As String
		Dim sNumFattura As String
		Dim sRifFatturaGruppo As String
		Dim sFatturaRiferimento As String
		Dim sPrefissoRicerca As String
		Dim sEstensione As String
		Dim sValutaAnagrafica As String
		Dim sRifAnagrafica As String
		Dim Codice As String
		Dim Descrizione As String
		Dim iCount As Integer
		
		With flexGriglia
			
			.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
			.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
			
			'** Dimensione Carattere Normale
			Dim iSize As Integer
			iSize = 9
			
			.SetGridStyle = 7
			
			.ColumnHeadersDefaultCellStyle.Font = New Font("Arial Narrow", iSize - 2)
			.RowHeadersDefaultCellStyle.Font = New Font("Arial Narrow", iSize - 2)
			.DefaultCellStyle.Font = New Font("Arial Narrow", iSize)
			
			.ColumnCount = 5
			.FixedRows = 1
			.Visible = False
			
			.Font = New Font("Arial Narrow", iSize, FontStyle.Regular)
			.RowCount = 0
			
			.Cols = 5
			
			' The column count is cut to 5 and the grid is cleared before it is widened to 23, so
			' rows and headers from an earlier load are dropped before the new headers are
			' written.
			.Clear()
			.RowCount = 0
			.FixedRows = 1
			.FixedCols = 0
			.BackColorFixed = System.Drawing.ColorTranslator.FromOle(RGB(190, 190, 190))
			
			.Font = VB6.FontChangeSize(.Font, 8)
			
			' Column 0 is the selection checkbox, 1 to 16 are visible data and 17 to 22 are
			' hidden. The tab-separated string given to AddItem must keep exactly this count and
			' order.
			.Cols = 23
			
			.HeaderTextValue(0, "Sel.")
			.HeaderTextValue(1, "Emiss.")
			.HeaderTextValue(2, "Fattura")
			.HeaderTextValue(3, "R.Sociale")
			.HeaderTextValue(4, "Lav.")
			.HeaderTextValue(5, "Prev.")
			.HeaderTextValue(6, "Valore")
			.HeaderTextValue(7, "Val.")
			.HeaderTextValue(8, "Cod.Cli.")
			.HeaderTextValue(9, "Denominazione")
			.HeaderTextValue(10, "Anagrafica")
			.HeaderTextValue(11, "Pagam.")
			.HeaderTextValue(12, "Bancaria")
			.HeaderTextValue(13, "Pagat.")
			.HeaderTextValue(14, "Imp.")
			.HeaderTextValue(15, "Val.")
			.HeaderTextValue(16, "Rif. Documento")
			.HeaderTextValue(17, "Pr")
			.HeaderTextValue(18, "Co")
			.HeaderTextValue(19, "An")
			.HeaderTextValue(20, "Dc")
			.HeaderTextValue(21, "Rb")
			.HeaderTextValue(22, "Ac")
			
			' Column 0 is Boolean, so the leading "0" in each added row shows as an unchecked box.
			.ColDataType(0) = GetType(Boolean)
			.ColWidth(0) = 45
			.ColWidth(1) = 90
			.ColWidth(2) = 70
			.ColWidth(3) = 320
			.ColWidth(4) = 60
			.ColWidth(5) = 110
			.ColWidth(6) = 110
			.ColWidth(7) = 60
			.ColWidth(8) = 60
			.ColWidth(9) = 110
			.ColWidth(10) = 90
			.ColWidth(11) = 60
			.ColWidth(12) = 60
			.ColWidth(13) = 120
			.ColWidth(14) = 50
			.ColWidth(15) = 80
			.ColWidth(16) = 170
			.ColHidden(17) = True
			.ColHidden(18) = True
			.ColHidden(19) = True
			.ColHidden(20) = True
			.ColHidden(21) = True
			.ColHidden(22) = True
			
			.ColDataType(1) = GetType(Date)
			.ColDataType(5) = GetType(Date)
			.ColAlignment(6) = DataGridViewContentAlignment.MiddleRight
			
			.AllowUserToOrderColumns = False
			.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
			.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
			.ReadOnly = False
			.MultiSelect = False
			.EditMode = DataGridViewEditMode.EditOnKeystroke
			.SelectionMode = DataGridViewSelectionMode.CellSelect
			.DefaultCellStyle.WrapMode = DataGridViewTriState.True
			.AllowUserToOrderColumns = False
			.ColumnHeadersHeight = 32
			.RowTemplate.Height = 26
			.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
			
			Dim column As DataGridViewColumn
			' Sorting is turned off on every column, so the user cannot reorder the rows by
			' clicking a header.
			For Each column In .Columns
				column.SortMode = DataGridViewColumnSortMode.NotSortable
			Next column
			
			.ExtendLastCol = False
			.Row = 0
			
		End With
		
		Call Data.BatchRunner.OpenReportLabelTextTable("", True)
		Call Data.BatchRunner.RunOrderedPageBatch("", True)
		Call Data.BatchRunner.OpenReportExtraColumnBITable("", True)
		' The query below runs in this work area, and the row loop reads its results from here.
		Call Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnBIArea)
		' The base query is restricted to the current index value, and the format string used for
		' that value comes from the resource table.
		sMsg = "Select top 0 * From FATELBTES Where cd_cfbtesin='" & Me.CurrentIndex.ToString(Resources2.StringTable.GetString2(1580)) & "'"
		'**Richieste filtri aggiuntivi
		Dim sFiltroPagamentoEseguito As String = ""
		Dim sFiltroCliente As String = ""
		Dim sFiltroImporti As String = ""
		If chkPending.Checked = True Then
			' With the pending box ticked, rows whose cbtesflg is 'S' or whose cfanag is blank are
			' left out.
			sFiltroPagamentoEseguito = " and cbtesflg<>'S' and cfanag<>' '"
		End If
		Dim sCODCLIFor As String
		sCODCLIFor = Trim(txtCodCliente.Text)
		If sCODCLIFor <> "" Then
			' Single quotes in the typed code are doubled so the value stays one SQL string
			' literal. For example, O'B becomes 'O''B'.
			sFiltroCliente = " and cbtescf='" & Replace(sCODCLIFor, "'", "''") & "'"
		End If
		
		' Val reads a leading number and gives 0 for empty or non-numeric text, so two blank boxes
		' add no amount filter. Str writes the bound with a leading space, so inputs 10 and 500
		' give "between  10 and  500".
		Dim dImportoMin As Decimal = Val(txtImporto1.Text)
		Dim dImportoMax As Decimal = Val(txtImporto2.Text)
		' The filter is added when either box is nonzero, and a blank box still supplies 0 as its
		' bound. For example, a blank minimum and a maximum of 500 give "between 0 and 500".
		If dImportoMin <> 0 Or dImportoMax <> 0 Then
			sFiltroImporti = " and cbtesimp between " & Str(dImportoMin) & " and " & Str(dImportoMax)
		End If
		
		sMsg = sMsg & sFiltroPagamentoEseguito & sFiltroCliente & sFiltroImporti
		
		lReturn = Apollo.ApolloAPI.sx_Query(sMsg)
		lRowCount = Apollo.ApolloAPI.sx_QueryRecCount()
		
		' With no rows, the grid is shown with headers only and no totals row.
		If lRowCount = 0 Then
			Call Apollo.ApolloAPI.sx_CloseAll()
			flexGriglia.Visible = True
			Exit Sub
		End If
		
		Dim sOLDcodcli As String
		' A sentinel that a real payment key would not normally match, so the first missing
		' payment key raises the warning.
		sOLDcodcli = "@#@#"
		Do 
			' The area is reselected on each pass because the client and payment seeks below
			' change the current work area.
			Call Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnBIArea)
			If Apollo.ApolloAPI.sx_Eof() <> 0 Then
				Exit Do
			End If
			
			sDocumento = Apollo.ApolloAPI.sx_GetString("cbtesnum").Trim
			sNumFattura = Apollo.ApolloAPI.sx_GetString("cbtesdoc").Trim
			sRagioneSoc = Apollo.ApolloAPI.sx_GetString("cbtescgr").Trim
			sDataEmissione = Apollo.ApolloAPI.sx_GetString("cbtesdat").Trim
			sDataPrevista = Apollo.ApolloAPI.sx_GetString("cbtesvdf").Trim
			sCodCliente = Apollo.ApolloAPI.sx_GetString("cbtescmm").Trim
			sCodLavoro = Apollo.ApolloAPI.sx_GetString("cbtesspl").Trim
			sCodCommessa = Apollo.ApolloAPI.sx_GetString("cbtesdpa").Trim
			ImportoTMP = Apollo.ApolloAPI.sx_GetDouble("cbtesimp")
			sCodValuta = Apollo.ApolloAPI.sx_GetString("cbtesfpr").Trim
			sRifCliente = Apollo.ApolloAPI.sx_GetString("cbtescor").Trim
			sDesCliente = Apollo.ApolloAPI.sx_GetString("cbtesval").Trim
			sCodPagamento = Apollo.ApolloAPI.sx_GetString("cbtesdte").Trim
			sCoordBancarie = Apollo.ApolloAPI.sx_GetString("cbtesdtp").Trim
			sDataPagamento = Apollo.ApolloAPI.sx_GetString("cbtescf").Trim
			sRifFatturaGruppo = Apollo.ApolloAPI.sx_GetString("cbtesvpa").Trim
			
			iReturn = 0
			' Date fields are cut 2-2-4 and joined with slashes before ParseDate compares them.
			' For example, ABCDEFGH becomes AB/CD/EFGH.
			sDATA = Mid(sDataPrevista, 1, 2) & "/" & Mid(sDataPrevista, 3, 2) & "/" & Mid(sDataPrevista, 5, 4)
			' Date filtering happens here, not in SQL. A row is kept only when its expected date
			' lies between the two saved dates, with both ends included.
			If AmountTools.AppHelpers.ParseDate(sDATA, False) >= AmountTools.AppHelpers.ParseDate(SavedData1, False) And AmountTools.AppHelpers.ParseDate(sDATA, False) <= AmountTools.AppHelpers.ParseDate(EndDate, False) Then iReturn = 1
			If iReturn = 1 Then
				
				'**(Non vengono scartati quelli senza evento)
				sRifFatturaTMP = ""
				sCodiceTMP = ""
				sDescrizioneTMP = ""
				sDenominazione = ""
				Call Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ThirdCursor2)
				' A zero return from sx_Seek means the client code was not found. A message is
				' shown and the row is still added.
				lReturnTMP = Apollo.ApolloAPI.sx_Seek(Trim(sCodCliente))
				If lReturnTMP = 0 Then
					QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(202428) & sCodCliente, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
				Else
					sDenominazione = Apollo.ApolloAPI.sx_GetString("tspTabCaption")
					sDescrizioneTMP = Apollo.ApolloAPI.sx_GetString("tspdestab")
					sRifFatturaTMP = Apollo.ApolloAPI.sx_GetString("tspDesEstesa")
					sCodiceTMP = Apollo.ApolloAPI.sx_GetString("tspTab_Id").Trim
					sProvincia = Trim(Apollo.ApolloAPI.sx_GetString("tspdestab"))
					sComune = Trim(Apollo.ApolloAPI.sx_GetString("cfacom"))
					sIndirizzo = Trim(Apollo.ApolloAPI.sx_GetString("cfaind"))
					sCap = Trim(Apollo.ApolloAPI.sx_GetString("cfacap"))
					sPartitaIva = Trim(Apollo.ApolloAPI.sx_GetString("cfapiv"))
					sCodiceFiscale = Apollo.ApolloAPI.sx_GetString("cfacdf").Trim
					sInfoCliente = Trim(sIndirizzo & " - " & sCap)
					Codice = CodeValues.DataHelper.DecodeField(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(9258)))
					Descrizione = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(85588))
					sCodDestinazione = Apollo.ApolloAPI.sx_GetString("cfaest").Trim
					sAbbrev = Apollo.ApolloAPI.sx_GetString("ntfan3ab").Trim
					sEstensione = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(85458))
					sValutaAnagrafica = Apollo.ApolloAPI.sx_GetString("cbtesfpr")
					sRifAnagrafica = Apollo.ApolloAPI.sx_GetString("cbtescor")
				End If
				
				Dim sDataRiferimento As String
				sDataRiferimento = Mid(sDataEmissione, 1, 2) & "/" & Mid(sDataEmissione, 3, 2) & "/" & Mid(sDataEmissione, 5, 4)
				
				Dim sRicercaLvr As String
				' Builds the text for a hidden column from the work code, a resource separator,
				' the emission date and the client name.
				sRicercaLvr = sPrefissoRicerca & "-/-" & sCodLavoro & Resources2.StringTable.GetString2(59834) & sDataRiferimento & " - " & sDenominazione
				
				'**Pagamento - Tipo
				sTipoPagamento = ""
				' The payment lookup key is the payment code joined to the bank coordinates. An
				' all-blank key skips the lookup and leaves the payment type empty.
				sChiavePagamento = sCodPagamento & sCoordBancarie
				If Trim(sChiavePagamento) <> "" Then
					Call Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting142)
					lReturnTMP = Apollo.ApolloAPI.sx_Seek(sChiavePagamento)
					If lReturnTMP = 0 Then
						' The warning is not repeated while the same missing key recurs.
						' sOLDcodcli keeps the last key warned about, so a different missing key
						' warns again.
						If sOLDcodcli <> sChiavePagamento Then
							QuickMastro.MsgBoxOverrides.MsgBox("Trovato un tipo Pagamento Diverso:" & vbCrLf & vbCrLf & "Sara adottato il primo:" & vbCrLf & vbCrLf & "Valido -> " & Trim(sPagamentoValido) & vbCrLf & vbCrLf & "Non Valido ->" & sCodPagamento & vbCrLf & sCoordBancarie, MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
							sOLDcodcli = sChiavePagamento
						End If
					Else
						sTipoPagamento = Apollo.ApolloAPI.sx_GetString("tspTabCaption").Trim
					End If
				End If
				
				sEmissione = Mid(sDataEmissione, 1, 2) & "/" & Mid(sDataEmissione, 3, 2) & "/" & Mid(sDataEmissione, 5, 4)
				sPrevista = Mid(sDataPrevista, 1, 2) & "/" & Mid(sDataPrevista, 3, 2) & "/" & Mid(sDataPrevista, 5, 4)
				
				sFatturaRiferimento = ""
				If sRifFatturaGruppo <> "" Then
					' Uses the same 2-2-4 slicing, applied only when the group reference is not
					' empty.
					sFatturaRiferimento = Mid(sRifFatturaGruppo, 1, 2) & "/" & Mid(sRifFatturaGruppo, 3, 2) & "/" & Mid(sRifFatturaGruppo, 5, 4)
				End If
				
				' Formats the amount to width 15 with 2 decimals into sImporto. This text becomes
				' column 6, which the totals pass parses back.
				Calculation.DecimalFieldFormatter.FormatDecimalField(ImportoTMP, sImporto, 15, 2)
				' The order of fields here, not the header captions, decides what lands in each
				' column. sImporto is the seventh field, so it goes in column 6.
				flexGriglia.AddItem("0" & vbTab & sEmissione & vbTab & sCodCliente & vbTab & sDenominazione & vbTab & sCodLavoro & vbTab & sPrevista & vbTab & sImporto & vbTab & sCodValuta & vbTab & sRifCliente & vbTab & sDesCliente & vbTab & sFatturaRiferimento & vbTab & sCodPagamento & vbTab & sCoordBancarie & vbTab & sDataPagamento & vbTab & sRagioneSoc & vbTab & sDocumento & vbTab & sRifFatturaTMP & vbTab & sComune & vbTab & sPartitaIva & vbTab & sInfoCliente & vbTab & sTipoPagamento & vbTab & sRicercaLvr & vbTab & sDocumento, -1)
				
			End If
			
			Call Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnBIArea)
			' Moves to the next row. Reaching Eof here ends the loop, alongside the Eof check at
			' the top.
			Call Apollo.ApolloAPI.sx_Skip(1)
			If Apollo.ApolloAPI.sx_Eof() <> 0 Then
				Exit Do
			End If
		Loop 
		
		' Closes every work area, including the client and payment lookup areas opened above.
		Call Apollo.ApolloAPI.sx_CloseAll()
		
		With flexGriglia
			
			ImportoTmpTotale = 0
			
			' The total is summed from the displayed column 6 text, which passes through
			' NormalizeDecimalText before Val parses it.
			For iCount = 0 To .RowCount - 1
				ImportoTmpTotale = ImportoTmpTotale + Val(Formatting.AmountFormatter.NormalizeDecimalText(.TextMatrix(iCount, 6)))
			Next iCount
			
			' The count and total are taken before the totals row is appended, so they cover only
			' data rows.
			lRowCount = .RowCount
			Calculation.DecimalFieldFormatter.FormatDecimalField(lRowCount, sNumDoc, 6, 0)
			
			' The totals row is split on tabs like a data row. The count text goes in column 0,
			' column 1 stays empty and the formatted total lands in column 2.
			sMsg = "TOTALI --> " & sNumDoc & vbTab
			
			ImportoTotale = ImportoTmpTotale
			Calculation.DecimalFieldFormatter.FormatDecimalField(ImportoTotale, sNumDoc, 15, 2)
			sImporto = sNumDoc
			
			sMsg = sMsg & vbTab & sImporto
			.AddItem(sMsg, -1)
			
			' The row just appended, the totals row, is shaded light gray across every column.
			.CellBack(.RowCount - 1, 0, .RowCount - 1, .Cols - 1) = Color.LightGray
			
			.Row = 0
			
		End With
		
		' The grid is shown and enabled only after all rows and the totals row are in place.
		flexGriglia.Visible = True
		flexGriglia.Enabled = True
		
	End Sub
	
End Class
End Namespace
