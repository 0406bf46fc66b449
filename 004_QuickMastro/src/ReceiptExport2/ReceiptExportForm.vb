' Builds a fixed-width text export of invoice records for the clients marked in a grid, then
' writes it to a file chosen on the form. Loading the form caches the VAT codes that start with a
' dot and reads the pre-invoice year and series. ProcessGridSelection then walks the marked grid
' rows and seeks each client in one of four table sets picked by TableIndex. For each client it
' calls BuildExportLines, which turns the client's records into header and detail lines in
' OutputLines, numbered by ReceiptCount. The create-file button appends OutputLines to the file
' through SaveExportFile, so a selection must run before saving.
Imports Accounting
Imports Activation
Imports Data
Imports Formatting
Imports QuickMastro
Imports SessionState
Namespace ReceiptExport2
Friend Class ReceiptExportForm
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Chooses which of four table sets (1 to 4) the selection and build steps open and select.
	''' LoadExportHeader resets it to 1, and any other value skips every Select Case on it.
	''' </summary>
	Public TableIndex As Short
	''' <summary>
	''' Only the value "E" makes ProcessGridSelection and BuildExportLines produce lines; any other
	''' value leaves the output empty.
	''' </summary>
	Public OperationCode As String 'indica se export o prenotazioni
	''' <summary>
	''' Counts the grid rows marked for export; cmdCreaFile_Click refuses to save while it is zero.
	''' </summary>
	Private SelectedCount As Integer 'Record in estrazione
	''' <summary>
	''' Grows once per header line written, so every detail line carries the number of the header
	''' before it.
	''' </summary>
	Dim ReceiptCount As Short = 0 'Numero di fatture inserite nel file
	Dim RowDate As Object
	Dim SelectedClientCode As Object
	Dim BookingId As Object
	Dim ServiceText As String
	Dim PrefatturaYear As Object
	Dim PrefatturaSeries As String
	''' <summary>
	''' Reused for every source record: only slots 1 to 16 are filled, one per riga field.
	''' </summary>
	Dim Lines(5000) As RecordExporter.StringLayoutTwo 'elenco dei record liquidazione
	''' <summary>
	''' Filled from index 1 upward through LineCount. SaveExportFile writes lines until it meets the
	''' first empty entry, so the entries must stay contiguous.
	''' </summary>
	Dim OutputLines(10000) As String
	Dim LineCount As Short
	Dim RoleList As String
	''' <summary>
	''' The three VAT arrays are parallel: slot i in each describes the same code, slots 1 to
	''' VatCount are filled and slot 0 is unused.
	''' </summary>
	Dim VatDescriptions(100) As String 'array descrizioni aliquote iva
	Dim VatRates(100) As String 'array percentuale aliquote iva
	Dim VatCodes(100) As String 'array codice aliquote iva
	Dim VatCount As Short
	Private Sub Form_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
		'apro il file delle aliquote iva
		Dim d As Short
		' Clears slots 1 to 100 so a reload keeps no codes from the previous read.
		For d = 1 To 100
			VatDescriptions(d) = ""
			VatRates(d) = ""
			VatCodes(d) = ""
		Next
		BatchRunner.OpenReportDateColumnTable("", True)
		Dim recordNumber As Short
		recordNumber = 0
		Dim fieldText As String
		VatCount = 0
		' Walks the table by record number rather than by index order, stopping at the first
		' number past the end. Only rows whose codice starts with a dot are kept as VAT codes.
		Do
			recordNumber = recordNumber + 1
			Apollo.ApolloAPI.sx_Go(recordNumber)
			If Apollo.ApolloAPI.sx_Eof() <> 0 Then Exit Do
			fieldText = Apollo.ApolloAPI.sx_GetString("codice")
			If Mid(fieldText, 1, 1) = "." Then
				VatCount = VatCount + 1
				VatCodes(VatCount) = Trim(Apollo.ApolloAPI.sx_GetString("codice"))
				VatDescriptions(VatCount) = Trim(Apollo.ApolloAPI.sx_GetString("testo"))
				VatRates(VatCount) = Trim(Apollo.ApolloAPI.sx_GetString("percentuale"))
			End If
		Loop
		' The table is closed before LoadExportHeader opens its own.
		Apollo.ApolloAPI.sx_Close()
		LoadExportHeader()
	End Sub
	' *************************************************************
	' *************************************************************
	' *************************************************************
	Public Sub LoadExportHeader() 'Valorizzazione nome file
		Dim d As Short
		' Restores the default table set each time the form loads.
		TableIndex = 1
		For d = 1 To UBound(OutputLines)
			OutputLines(d) = ""
		Next
		Dim formatter As DateFormatter
		formatter = New DateFormatter()
		' The default file name carries today's date in the n_db format; cmdNomeFile_Click can
		' replace it.
		txtNomeFile.Text = "\Export_LANNOLIO_" & formatter.Format(Today, "n_db") & ".txt"
		SelectedCount = 0
		BatchRunner.RunUnorderedBatch("", True)
		' Only the first record is read: its pre-invoice year and series later fill the
		' 15-character field of each header line.
		Apollo.ApolloAPI.sx_Go(1)
		Dim code As String
		code = Apollo.ApolloAPI.sx_GetString("Codice").Trim()
		PrefatturaYear = Apollo.ApolloAPI.sx_GetString("anno_prefatture").Trim()
		PrefatturaSeries = Apollo.ApolloAPI.sx_GetString("serie_prefatture").Trim()
		Apollo.ApolloAPI.sx_Close()
	End Sub
	' ***************************************************************
	' ***************************************************************
	' ***************************************************************
	Public Function ProcessGridSelection(ByRef grid As UC_FLEXGRID.UC_DataGridView) As Boolean
		Dim rowIndex As Integer 'indice di riga
		' Starts as False so that any early Exit Function reports failure to the caller.
		ProcessGridSelection = False
		' Resetting the counters and clearing OutputLines means each selection replaces the
		' previous one instead of adding to it.
		SelectedCount = 0
		ReceiptCount = 0
		LineCount = 0
		Array.Clear(OutputLines, 0, OutputLines.Length)
		' This table stays open across the row loop because BuildExportLines seeks item codes in
		' it to get the contract id.
		BatchRunner.OpenReportExtraColumnAFTable("", True)
		' With any other operation code nothing is built, and the function still returns True with
		' a total of zero.
		If OperationCode = "E" Then
			Select Case TableIndex
				Case 1
					BatchRunner.OpenReportExtraColumnAETable("", True)
				Case 2
					BatchRunner.OpenSecondaryTablePathTable("", True)
				Case 3
					BatchRunner.OpenReportExtraColumnASTable("", True)
				Case 4
					BatchRunner.OpenReportExtraColumnATTable("", True)
			End Select
			Dim cellText As String
			With grid
				If .RowCount > 0 Then
					For rowIndex = 0 To .RowCount - 1
						cellText = .TextMatrix(rowIndex, 0)
						' Only rows whose first column equals the Str_No marker are exported;
						' column 1 gives the date and column 4 the client code.
						If cellText = myLabels.Str_No Then
							SelectedCount = SelectedCount + 1
							RowDate = .TextMatrix(rowIndex, 1)
							SelectedClientCode = .TextMatrix(rowIndex, 4) 'codice cliente
							Select Case TableIndex
								Case 1
									Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAEArea)
								Case 2
									Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnARArea)
								Case 3
									Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnASArea)
								Case 4
									Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnATArea)
							End Select
							' The seek also positions the record that BuildExportLines starts
							' reading from. A client that isn't found closes every area and aborts
							' the whole selection, while lines already built for earlier rows stay
							' in OutputLines.
							If Apollo.ApolloAPI.sx_Seek(CStr(SelectedClientCode)) = 0 Then
								Apollo.ApolloAPI.sx_CloseAll()
								MsgBox(myLabels.str_Prenotazione & " " & cellText, MsgBoxStyle.Exclamation, My.Application.Info.Title)
								Exit Function
							End If
							BuildExportLines()
						End If
					Next
				End If
			End With
			' Closes every area, including the item table opened before the loop.
			Call Apollo.ApolloAPI.sx_CloseAll()
		End If
		' Visualizza risultato della selezione
		lblTotRicevute.Text = ReceiptCount.ToString("N0") ' Visualizza il tot
		ProcessGridSelection = True
	End Function
	' ************************************************************************
	' ************************************************************************
	' ************************************************************************
	Public Function BuildExportLines() As Boolean
		Dim headerStatus As Short
		headerStatus = 1
		Dim clientCode, yearCode As String
		clientCode = SelectedClientCode
		' Takes characters 9-10 of the row date as a two-digit year, so "15/03/2024" gives "24".
		yearCode = Mid(RowDate, 9, 2)
		Dim serviceName, bookingCode, invoiceDateText, serviceDate, invoiceNumber, accountCode, contractCode As String
		serviceName = Space(11)
		bookingCode = Space(16)
		invoiceDateText = Space(10)
		serviceDate = Space(10)
		invoiceNumber = Space(7)
		accountCode = Space(2)
		contractCode = Space(5)
		Dim headerKey As String
		' The key joins the client code, the fixed text LANNOLIO and that year, e.g. client 123
		' dated 15/03/2024 gives "123LANNOLIO24".
		headerKey = clientCode & "LANNOLIO" & yearCode
		Select Case TableIndex
			Case 1
				BatchRunner.OpenReportExtraColumnADTable("", True)
			Case 2
				BatchRunner.AcquireOrderLock("")
			Case 3
				BatchRunner.OpenReportExtraColumnAPTable("", True)
			Case 4
				BatchRunner.RunScanSequence("", True)
		End Select
		' Finds the client's header record through the header index. The table opened for it is
		' closed right after, before the main area is selected again.
		Call Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("header"))
		If Apollo.ApolloAPI.sx_Seek(headerKey) <> 0 Then
			contractCode = Apollo.ApolloAPI.sx_GetString("num_camera")
			accountCode = Apollo.ApolloAPI.sx_GetString("Conto_riferimento")
			bookingCode = Apollo.ApolloAPI.sx_GetString("Id_Prenotazione").Trim()
			serviceName = Apollo.ApolloAPI.sx_GetString("servizio").Trim()
			invoiceNumber = Apollo.ApolloAPI.sx_GetString("num_fattura").Trim()
			invoiceDateText = Apollo.ApolloAPI.sx_GetString("data_fattura").Trim()
			serviceDate = Apollo.ApolloAPI.sx_GetString("data_prestazione").Trim()
			' headerStatus becomes -1 when the header's Conto_riferimento differs from the Str_No
			' marker, and grows by one for each record in the loop below.
			If accountCode <> myLabels.Str_No Then
				headerStatus = -1
			End If
		End If
		Call Apollo.ApolloAPI.sx_Close()
		' Reselects the area positioned by the seek in ProcessGridSelection, so the loop starts at
		' the client's first record.
		If OperationCode = "E" Then
			Select Case TableIndex
				Case 1
					Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAEArea)
				Case 2
					Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnARArea)
				Case 3
					Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnASArea)
				Case 4
					Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnATArea)
			End Select
		Else
			Return False
		End If
		Dim lengthText As String
		Dim groupStart As Short
		lengthText = myLabels.Str_No
		groupStart = 1
		Dim isAccountE As Boolean
		Dim siteCode, rowText, recordText, description, upperDescription, itemCode As String
		Dim creationDate, creationDateCopy, creationYear, dateText, quotedYear, filterText As String
		Dim dashPos, tableArea As Short
		Dim writeLine As Boolean
		Dim exemptFlag, vatCode As String
		Dim vatIndex As Short
		Dim nonDeductibleFlag, nonRevenueFlag, zeroFlag, pcsFlag As String
		Dim revenuePrice As Decimal
		Dim revenueQty, competenceDate As String
		Dim contractNumber As Integer
		Dim unitPrice, lineAmount, quantity As Decimal
		Dim queryResult As Integer
		Dim queryCount As Short
		Dim invoiceCompact, contractId, invoiceDate, rowClient, filePath As String
		Dim lineIndex, rowNumber As Integer
		'valorizzo
		Do
			rowClient = Trim(Apollo.ApolloAPI.sx_GetString("num_camera"))
			If rowClient = clientCode And groupStart < 4985 Then
				invoiceDate = Apollo.ApolloAPI.sx_GetString("data_fattura")
				BookingId = Apollo.ApolloAPI.sx_GetString("Id_Prenotazione").Trim()
				ServiceText = Apollo.ApolloAPI.sx_GetString("servizio").Trim()
				' A zero descr_lunghezza is replaced by the Str_No marker.
				lengthText = Str(Apollo.ApolloAPI.sx_GetDouble("descr_lunghezza"))
				If Val(lengthText) = 0 Then lengthText = myLabels.Str_No
				Dim rowInvoiceNumber As String = Apollo.ApolloAPI.sx_GetString("num_fattura").Trim()
				siteCode = Apollo.ApolloAPI.sx_GetString("Ubicazione").Trim()
				' Only the exact value "E" in Conto_riferimento sets isAccountE, which later
				' controls the non-deductible and non-revenue flags of each detail line.
				If Apollo.ApolloAPI.sx_GetString("Conto_riferimento") = "E" Then
					isAccountE = True
				Else
					isAccountE = False
				End If
				' Runs 16 times per record. rowNumber always goes from 1 to 16 whatever groupStart
				' is, so it reads fields riga1 to riga16 and overwrites Lines slots 1 to 16.
				For lineIndex = groupStart To groupStart + 15
					' The area is reselected on every line because the marker branch and the item
					' lookup below switch to other areas.
					Select Case TableIndex
						Case 1
							Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAEArea)
						Case 2
							Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnARArea)
						Case 3
							Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnASArea)
						Case 4
							Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnATArea)
					End Select
					rowNumber = 1 + (lineIndex - groupStart)
					' Each riga field is fixed-width: the item code is in characters 1-13 and the
					' description in 14-83, with quantities, VAT code and amounts at later offsets
					' read below.
					rowText = Apollo.ApolloAPI.sx_GetString("riga" & rowNumber.ToString())
					itemCode = Mid(rowText, 1, 13)
					Lines(rowNumber).Field2 = Trim(Mid(rowText, 14, 70))
					Lines(rowNumber).Field1 = itemCode
					description = Lines(rowNumber).Field2
					upperDescription = UCase(Lines(rowNumber).Field2)
					' A line with the marker item code and the marker inside its description opens
					' a new receipt. It yields a header record built from the contract and date
					' embedded in the description.
					If itemCode = myLabels.Str_No And upperDescription.Contains(myLabels.Str_No) Then
						dashPos = InStr(1, upperDescription, " - ")
						' Without a " - " after the first character, the date is read as if the
						' dash were at 35; contractCode is always characters 30-34.
						If dashPos <= 1 Then dashPos = 35
						contractCode = Mid(Lines(rowNumber).Field2, 30, 5)
						dateText = Mid(Lines(rowNumber).Field2, dashPos + 5, 10)
						' Rearranges a dd/mm/yyyy style text into yymmdd, e.g. "05/11/2023"
						' becomes "231105" and creationYear "23".
						creationDate = Mid(dateText, 9, 2) & Mid(dateText, 4, 2) & Mid(dateText, 1, 2)
						creationYear = Mid(dateText, 9, 2)
						Select Case TableIndex
							Case 1
								' The path of that year's file depends on the table set. If the
								' file doesn't exist, the build stops with a message and keeps the
								' lines already written.
								filePath = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonAllText & creationYear & ""
							Case 2
								filePath = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonChartText & creationYear & ""
							Case 3
								filePath = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonYesterdayText & creationYear & ""
							Case 4
								filePath = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonWeekText & creationYear & ""
						End Select
						'controllo esistenza file
						If IO.File.Exists(filePath) = False Then
							MsgBox("Path " & filePath & " non definito per il campo Flusso Cassa " & creationYear, MsgBoxStyle.Critical, My.Application.Info.Title)
							Exit Function
						End If
						tableArea = BatchRunner.TryOpenUniqueFile(filePath, "", "")
						Call Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("codice"))
						quotedYear = "'" & creationYear & "'"
						filterText = "data_creazione).substring(9,2)=" & quotedYear
						Apollo.ApolloAPI.sx_SetFilter(filterText)
						queryResult = Apollo.ApolloAPI.sx_Query(filterText)
						queryCount = Apollo.ApolloAPI.sx_QueryRecCount()
						' Opens the year's file, filters it on the two-digit year of
						' data_creazione and seeks the contract. A missing contract is reported
						' but still exported, with a blank 15-character site.
						If Apollo.ApolloAPI.sx_Seek(contractCode) = 0 Then
							MsgBox(myLabels.str_Prenotazione & " " & contractCode & " " & creationYear, MsgBoxStyle.Exclamation, My.Application.Info.Title)
							siteCode = Space(15)
						Else
							siteCode = Apollo.ApolloAPI.sx_GetString("Ubicazione")
						End If
						' Closes the year's file; the client area is reselected at the top of the
						' next line or after the line loop.
						Apollo.ApolloAPI.sx_Select(tableArea)
						Apollo.ApolloAPI.sx_Close()
						'Scrivo record
						invoiceCompact = Mid(invoiceDate, 9, 2) & Mid(invoiceDate, 4, 2) & Mid(invoiceDate, 1, 2)
						creationDateCopy = creationDate
						' The header and every following detail line share this receipt number
						' until the next marker line.
						ReceiptCount = ReceiptCount + 1
						' Header layout: marker, 5-digit receipt number, 6-digit client, invoice
						' date, contract, creation date, 15 characters of series (or the year when
						' the series is blank), a space, site, service, site again, and three
						' trailing spaces.
						recordText = myLabels.FileHeaderSplit
						recordText = recordText & PadNumber(ReceiptCount, 5)
						' The client code fills a six-digit zero-padded field.
						recordText = recordText & Mid(Trim(Str(CLng(Val(clientCode)))).PadLeft(6, "0"c), 1, 6)
						recordText = recordText & PadRight(invoiceCompact, 6)
						recordText = recordText & PadRight(myLabels.Str_Contratto & contractCode, 6)
						recordText = recordText & PadRight(creationDate, 6)
						If Trim(PrefatturaSeries) <> "" Then
							recordText = recordText & PadRight(PrefatturaSeries, 15)
						Else
							recordText = recordText & PadRight(CStr(PrefatturaYear), 15)
						End If
						recordText = recordText & Space(1)
						recordText = recordText & PadRight(siteCode & Space(15), 15)
						recordText = recordText & PadRight(ServiceText, 15)
						recordText = recordText & PadRight(siteCode & Space(15), 15)
						recordText = recordText & Space(1)
						recordText = recordText & Space(1)
						recordText = recordText & " "
						'scrivo il record
						LineCount = LineCount + 1
						OutputLines(LineCount) = recordText
					End If
					'riga prestazione, se totale -> non scrivo record
					writeLine = True
					' Blank item codes, the marker item code and the "*  *" invoice-total line
					' produce no detail record.
					If Trim(itemCode) = "" Then writeLine = False
					If itemCode = myLabels.Str_No Then writeLine = False
					If itemCode = "*  *" And Mid(description, 1, Len("Tot Fatt")) = "Tot Fatt" Then writeLine = False
					If writeLine = True Then
						contractId = myLabels.Str_No : Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
						' Item codes are padded to 13 characters to match the key; an unknown item
						' keeps the Str_No marker as its id.
						If Apollo.ApolloAPI.sx_Seek(Mid(itemCode + Space(13), 1, 13)) <> 0 Then contractId = Apollo.ApolloAPI.sx_GetString("Contratto_id").Trim()
						' Quantity is characters 84-99. A non-zero VAT code in 100-109 is kept
						' untrimmed and its companion amount in 137-152 is formatted; otherwise
						' both are kept as text.
						Lines(rowNumber).Field3 = AmountFormatter.FormatDecimal(CDec(Val(Mid(rowText, 84, 16))), 2)
						If Val(Mid(rowText, 100, 10)) <> 0 Then
							Lines(rowNumber).Field4 = Mid(rowText, 100, 10)
							Lines(rowNumber).Field10 = AmountFormatter.FormatDecimal(CDec(Val(Mid(rowText, 137, 16))), 2)
						Else
							Lines(rowNumber).Field4 = Trim(Mid(rowText, 100, 10))
							Lines(rowNumber).Field10 = Mid(rowText, 137, 16)
						End If
						' Unit price comes from characters 161-167, the group from 115-119 and the
						' line amount from 121-136 with PaymentTermsDays decimals.
						Lines(rowNumber).Field12 = AmountFormatter.NormalizeDecimalText(CStr(Val(Mid(rowText, 161, 7))))
						Lines(rowNumber).Field6 = Trim(Mid(rowText, 115, 5))
						Lines(rowNumber).Field8 = AmountFormatter.FormatDecimal(CDec(Val(Mid(rowText, 121, 16))), AppState.PaymentTermsDays)
						Lines(rowNumber).Field9 = Trim(Mid(rowText, 153, 7))
						' These values are rounded before formatting: unit price to
						' PaymentTermsDays decimals, amount and quantity to three.
						unitPrice = CDec(Val(AmountFormatter.RoundToDecimals(Lines(rowNumber).Field12, AppState.PaymentTermsDays))) 'prezzo unitario
						lineAmount = CDec(Math.Round(Val(AmountFormatter.RoundToDecimals(Lines(rowNumber).Field8, 3)), 3)) 'Imponibile riga
						quantity = CDec(Math.Round(Val(AmountFormatter.RoundToDecimals(Lines(rowNumber).Field3, 3)), 3)) 'quantita
						vatCode = Trim(Lines(rowNumber).Field4)
						' A VAT code starting with a dot is replaced by the description cached in
						' Form_Load. The first match wins, and an unknown code is kept as it is.
						If Mid(vatCode, 1, 1) = "." Then
							For vatIndex = 1 To VatCount
								If VatCodes(vatIndex) = vatCode Then
									vatCode = VatDescriptions(vatIndex)
									Exit For
								End If
							Next
						End If
						'Non imponibile
						exemptFlag = " "
						' Reads the first character of Field4 as stored: '*' gives the marker, '#'
						' or '$' give 1, anything else leaves a space.
						If Mid(Lines(rowNumber).Field4, 1, 1) = "*" Then exemptFlag = myLabels.Str_No
						If Mid(Lines(rowNumber).Field4, 1, 1) = "#" Then exemptFlag = "1"
						If Mid(Lines(rowNumber).Field4, 1, 1) = "$" Then exemptFlag = "1"
						'Non deducibile
						nonDeductibleFlag = " "
						nonRevenueFlag = " "
						' Any account other than E sets both the non-deductible and the
						' non-revenue flag.
						If Not isAccountE Then
							nonDeductibleFlag = "1"
							nonRevenueFlag = myLabels.Str_No
						End If
						zeroFlag = myLabels.Str_No
						' A zero amount or quantity empties the flag, which PadRight then writes
						' as a single space.
						If lineAmount = 0 Or quantity = 0 Then zeroFlag = ""
						pcsFlag = " "
						'prezzo unitario revenue
						revenuePrice = 0
						'QTA Revenue
						revenueQty = " "
						'data competenza
						competenceDate = Mid(invoiceDate, 9, 2) & Mid(invoiceDate, 4, 2) & Mid(invoiceDate, 1, 2)
						' The contract id becomes the 4-digit number field through Val and CInt.
						contractNumber = CInt(Val(contractId))
						' After the marker and the receipt number, the detail layout has the item
						' right-aligned in 15, the description in 30 and the group in 2. Numeric
						' fields with implied decimals and the single-character flags follow, each
						' at a fixed width.
						recordText = myLabels.FileDetailSplit
						recordText = recordText & PadNumber(ReceiptCount, 5)
						' PadLeft trims first, so the appended spaces vanish and the item code
						' ends up right-aligned.
						recordText = recordText & PadLeft(Lines(rowNumber).Field1 & Space(15), 15)
						recordText = recordText & PadRight(Lines(rowNumber).Field2 & Space(30), 30) 'descrizione
						recordText = recordText & PadLeft(Lines(rowNumber).Field6 & Space(2), 2) 'Gr
						recordText = recordText & FormatNumberField(CDbl(unitPrice), 7, 2) 'prezzo unitario
						recordText = recordText & FormatNumberField(CDbl(lineAmount), 9, 3) 'importo
						recordText = recordText & FormatNumberField(CDbl(quantity), 9, 3) 'quantita
						recordText = recordText & FormatNumberField(contractNumber, 4, 0)
						recordText = recordText & PadRight(exemptFlag & Space(1), 1) 'Non imponibile
						recordText = recordText & PadLeft(vatCode & Space(2), 2) 'AL
						recordText = recordText & PadRight(nonDeductibleFlag & Space(1), 1) 'Non deducibile
						recordText = recordText & PadRight(zeroFlag & Space(1), 1)
						recordText = recordText & Space(6) 'Gruppo
						recordText = recordText & Space(2) 'valuta
						recordText = recordText & PadRight(pcsFlag & Space(1), 1) 'PCS
						recordText = recordText & Space(1) 'Centra POS
						recordText = recordText & Space(1) 'VSOM
						recordText = recordText & FormatNumberField(CDbl(revenuePrice), 5, 3) 'Prezzo unitario Revenue
						recordText = recordText & PadRight(revenueQty & Space(1), 1) 'quantita Revenue
						recordText = recordText & PadRight(nonRevenueFlag & Space(1), 1) 'Non ricavo in riduzione
						' The line amount is written a second time, in 7 digits with three implied
						' decimals.
						recordText = recordText & FormatNumberField(CDbl(lineAmount), 7, 3)
						recordText = recordText & Space(3) 'tipo riduzione Revenue
						recordText = recordText & PadRight(competenceDate & Space(6), 6) 'data competenza
						recordText = recordText & Space(6) 'Riservato Arrivo
						LineCount = LineCount + 1
						OutputLines(LineCount) = recordText
					End If
				Next
				' Reselects the client area so that Skip moves through the client's records, not
				' the area left selected by the last line.
				Select Case TableIndex
					Case 1
						Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAEArea)
					Case 2
						Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnARArea)
					Case 3
						Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnASArea)
					Case 4
						Apollo.ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnATArea)
				End Select
			Else
				Exit Do
			End If
			' Advances to the next record. groupStart and headerStatus grow per record even though
			' rowNumber restarts at 1.
			Apollo.ApolloAPI.sx_Skip(1)
			If Apollo.ApolloAPI.sx_Eof() <> 0 Then
				Exit Do
			End If
			groupStart = groupStart + 15
			headerStatus = headerStatus + 1
		Loop
	End Function
	' ************************************************************************
	' ************************************************************************
	' ************************************************************************
	Private Function FormatNumberField(ByVal value As Double, ByVal fieldLength As Short, ByVal decimals As Short) As String
		' Builds a zero-padded digit string with implied decimals. The value is formatted with the
		' number_galnoza mask plus the requested decimals, and every separator is stripped.
		' Leading zeros are then added up to fieldLength. If the formatted text is "12.50" with
		' fieldLength 7, the result is "0001250".
		Dim formatted, result As String
		Dim decimalMask As String = ""
		If decimals > 0 Then decimalMask = "." & New String("0"c, decimals)
		Dim padding, digits As String
		Dim padLength As Short
		Dim cleaned As String
		Dim formatter As New DateFormatter()
		formatted = formatter.Format(value, My.number_galnoza & decimalMask)
		cleaned = Replace(formatted, My.numdec, ".", 1, -1, CompareMethod.Binary)
		result = cleaned
		Dim position As Integer
		Dim textLength As Short
		Do
			position = InStr(1, cleaned, My.numdec, CompareMethod.Binary)
			If position = 0 Then Exit Do
			result = Mid(cleaned, 1, position - 1)
			textLength = Len(cleaned)
			result = result & Mid(cleaned, position + 1, textLength - position)
			cleaned = result
		Loop
		Do
			position = InStr(1, cleaned, ".", CompareMethod.Binary)
			If position = 0 Then Exit Do
			result = Mid(cleaned, 1, position - 1)
			textLength = Len(cleaned)
			result = result & Mid(cleaned, position + 1, textLength - position)
			cleaned = result
		Loop
		padding = ""
		' Val drops any leading zeros and Trim removes the sign space from Str. A negative value
		' keeps its minus sign after the padding zeros, e.g. "000-125".
		digits = Trim(Str(Val(result)))
		padLength = fieldLength - Len(digits)
		If padLength > 0 Then padding = New String("0"c, padLength)
		formatted = padding & digits
		' Results longer than fieldLength keep only their leftmost characters.
		cleaned = Mid(formatted & Space(fieldLength), 1, fieldLength)
		Return cleaned
	End Function
	Private Function PadNumber(ByVal value As Short, ByVal fieldLength As Short) As String
		' Zero-pads a Short to fieldLength, e.g. 42 in 5 gives "00042"; wider numbers are cut to
		' their leftmost digits.
		Dim digits As String
		Dim padding As String = ""
		digits = Trim(Str(value))
		Dim padLength As Short
		padLength = fieldLength - Len(digits)
		If padLength > 0 Then padding = New String("0"c, padLength)
		PadNumber = Mid(padding & digits & Space(fieldLength), 1, fieldLength)
	End Function
	Private Function PadRight(ByVal text As String, ByVal fieldLength As Short) As String
		' Left-aligns and space-fills to exactly fieldLength, cutting longer text.
		PadRight = Mid(text & Space(fieldLength), 1, fieldLength)
	End Function
	Private Function PadLeft(ByVal text As String, ByVal fieldLength As Short) As String
		' Right-aligns the trimmed text, e.g. "AB" in 4 gives "  AB". When it doesn't fit, the
		' first fieldLength characters of the untrimmed text are kept instead.
		Dim trimmed, result As String
		trimmed = Trim(text)
		Dim padLength As Short
		padLength = fieldLength - Len(trimmed)
		If padLength <= 0 Then
			result = Mid(text, 1, fieldLength)
		Else
			result = Space(padLength) & trimmed
		End If
		PadLeft = result
	End Function
	Public Function SaveExportFile() As String
		' On success the function returns nothing, which the caller's comparison treats as an
		' empty string. On any error it shows the message and returns the error number and
		' description.
		On Error GoTo ErrorHandler
		Dim fileNumber As Integer
		fileNumber = FreeFile()
		Dim fileName As String
		fileName = txtNomeFile.Text
		' Append mode adds to an existing file; cmdCreaFile_Click deletes an existing file first
		' when the user agrees.
		FileOpen(fileNumber, fileName, OpenMode.Append)
		Dim lineIndex As Short
		' Writes lines from index 1 and stops at the first empty entry, so index 0 and anything
		' after a gap are skipped.
		For lineIndex = 1 To UBound(OutputLines) - 1
			If OutputLines(lineIndex) = "" Then Exit For
			Dim lineText As String
			lineText = OutputLines(lineIndex)
			PrintLine(fileNumber, lineText)
		Next lineIndex
		FileClose(fileNumber)
		Exit Function
ErrorHandler: MsgBox(My.Application.Info.Title & " " & Err.Description, MsgBoxStyle.Information, My.Application.Info.Title)
		SaveExportFile = Err.Number & " " & Err.Description
	End Function
	Private Sub PrepareSaveDialog()
	End Sub
	' ************************************************************************
	' ************************************************************************
	' ************************************************************************
	Private Sub cmdCreaFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdCreaFile.Click
		' Saving needs edit rights and a prior selection that marked at least one row.
		If LicenseChecks.IsFieldEditable(My.Application.Info.Title, False) = False Then Exit Sub 'controllo se può modificare
		If SelectedCount = 0 Then
			MsgBox(myLabels.Str_NotSel & vbNewLine & "Per generare il file è necessario prima effettuare una ricerca", MsgBoxStyle.Information, My.Application.Info.Title)
			Exit Sub
		End If
		PrepareSaveDialog()
		Dim filePath As String
		filePath = txtNomeFile.Text
		'controllo presenza file
		If IO.File.Exists(filePath) = True Then
			' Answering No cancels. Answering Yes deletes the file, so the append starts from an
			' empty file.
			Dim risposta As Microsoft.VisualBasic.MsgBoxResult
			risposta = MsgBox("Il file " & filePath & " esiste già." & vbCrLf & "Sovrascrivo?", MsgBoxStyle.Question _
				+ MsgBoxStyle.YesNo, My.Application.Info.Title)
			If risposta = MsgBoxResult.No Then
				MsgBox("Comando annullato", MsgBoxStyle.Information, My.Application.Info.Title)
				Exit Sub
			Else
				Kill(filePath)
			End If
		End If
		' A non-empty result means SaveExportFile has already shown the error.
		If SaveExportFile() <> "" Then Exit Sub
		MsgBox("Esportazione effettuata", MsgBoxStyle.Information, My.Application.Info.Title)
	End Sub

	Private Sub cmdExit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdExit.Click
		Close()
	End Sub

	Private Sub cmdNomeFile_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdNomeFile.Click
		Dim dialog As New SaveFileDialog()
		dialog.Filter = myLabels.RicercaFile
		dialog.FileName = txtNomeFile.Text
		' Errors from the dialog are ignored; Cancel keeps the current name.
		On Error Resume Next
		If dialog.ShowDialog() = DialogResult.Cancel Then Exit Sub
		txtNomeFile.Text = dialog.FileName
	End Sub
End Class
End Namespace
