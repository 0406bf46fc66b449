' Reads four CSV exports listed in EndpointTable into three grids when OptPRESTASHOP is checked.
' Products go to flexProdotti, customer records and their note lines to flexOrdini, and
' per-customer contact details to flexClienti. Each file is loaded in turn into the scratch grid
' flexTmp and joined to what earlier steps built, so the step order matters: product rows and
' BaseOffset must exist before notes mark them, and the FirstDataColumn block in flexOrdini must
' be filled before the last step reads it back. Problems are collected as text in Testo instead of
' stopping the run, and any runtime error goes to one handler that closes the sx_ tables and shows
' the message.
Imports System.ComponentModel
Imports Apollo.ApolloAPI
Imports QuickMastro
Imports CsvSupport
Imports Formatting
Imports Connections
Imports Data
Imports SessionState
Imports Resources2.StringTable

Namespace OrderImport
Partial Friend Class ImportForm
	Inherits Form
	
	''' <summary>
	''' Returns True only when OptPRESTASHOP is checked and Testo is still empty at the end. With
	''' the option unchecked, the grids are still reset, no file is read, and the result is False.
	''' </summary>
	Private Function RunOrderImport() As Boolean
		
		Dim wProvincia As String
		Dim wCitta As String
		' From here on, any runtime error, such as a cell read past the end of a short file, jumps
		' to Errore_Gestito instead of reaching the caller.
		On Error GoTo Errore_Gestito
		
		Dim Testo As String = ""
		Dim XPosizione As Integer
		Dim d As String
		Dim Sql As String
		Dim wSMS As String
		Dim wEMail As String
		Dim wFax As String
		Dim wConsegna As String
		Dim wNazione As String
		Dim wCittaDiversa As String
		Dim wSitoWeb As String
		Dim wPEC As String
		Dim wScontoGen As String
		Dim wListino As String
		Dim wCodicePag As String
		Dim wAgente As String
		Dim wData As String
		Dim xData As String
		Dim Tabella As String
		Dim xDescrizione As String
		Dim xCodice As String
		Dim xCodice2 As String
		Dim xCodiceArticolo As String
		Dim xReturn As String
		Dim k As Integer
		Dim NumCodRows As Integer
		Dim NumCol As Integer
		Dim KArt As Integer
		Dim i As Integer
		Dim KOrdine As Integer
		Dim xAliasIVA As String
		Dim xDataInserimento As String
		Dim xOraInserimento As String
		Dim xIndirizzo As String
		Dim xLocalita As String
		Dim xProvincia As String
		Dim xCAP As String
		Dim xCodFisc As String
		Dim xPartitaIVA As String
		Dim xDataIns As String
		Dim xCategoria As String
		Dim xScContoGen As String
		Dim xPec As String
		Dim xPiano As String
		Dim imp As Double
		
		Dim xContoRic As String
		Dim xTotImporto As String
		Dim xTotIVA As String
		Dim xTotRis As String
		Dim xNomeTableMain As String
		Dim xCodiceRic As String
		Dim wPagato As String
		Dim w_Nome As String
		Dim wAnagrafica As String
		Dim wTelefono As String
		Dim wSmsTmp As String
		Dim wCodRic As String
		Dim wComune As String
		Dim wTel As String
		Dim wCellulare As String
		Dim wCoCF As String
		Dim xCodiceProd As String
		Dim xNumNote As String
		Dim XRiga As String
		Dim xLotto As String
		Dim xMail As String
		Dim xNoteLibere As String
		Dim xDoc As String
		Dim xDataNota As String
		Dim xTipoDoc As String
		Dim wScorta As String
		Dim xNumRig As String
		Dim xCod As String
		Dim X As Integer
		Dim xRow As Integer
		Dim w1 As Integer
		Dim xRowCount_TMP As Integer
		Dim NewCliente As Boolean
		
		Dim kCol As Integer
		' Each grid is emptied and restyled the same way on every run, so rows from an earlier
		' import never mix with this one; only the column count differs, 23 for flexProdotti
		' against 22.
		flexClienti.RowCount = 0
		flexClienti.Cols = 22
		flexClienti.FixedRows = 0
		flexClienti.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
		flexClienti.AllowUserToResizeColumns = True
		' kCol is the base font size: cells use 9 points and headers use 8 (kCol - 1).
		kCol = 9
		flexClienti.SetGridStyle = 3
		flexClienti.ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font(GetString2(26250), kCol - 1)
		flexClienti.RowHeadersDefaultCellStyle.Font = New System.Drawing.Font(GetString2(26250), kCol - 1)
		flexClienti.DefaultCellStyle.Font = New System.Drawing.Font(GetString2(26250), kCol)
		
		flexClienti.FixedRows = 0
		flexClienti.FixedCols = 0
		flexClienti.Font = New System.Drawing.Font(GetString2(26250), kCol, FontStyle.Regular)
		flexClienti.Clear()
		flexClienti.ClearMergeCells(-1)
		flexClienti.ReadOnly = False
		flexClienti.MultiSelect = False
		flexClienti.EditMode = DataGridViewEditMode.EditOnKeystroke
		flexClienti.SelectionMode = DataGridViewSelectionMode.FullRowSelect
		
		flexClienti.DefaultCellStyle.WrapMode = DataGridViewTriState.True
		flexClienti.ColumnHeadersHeight = 32
		flexClienti.RowTemplate.Height = 28
		flexClienti.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
		flexClienti.ExtendLastCol = False
		
		' Header-click sorting is switched off, so row order changes only through the
		' Set_SortOrder calls below.
		For Each column As DataGridViewColumn In flexClienti.Columns
			column.SortMode = DataGridViewColumnSortMode.NotSortable
		Next
		
		flexOrdini.RowCount = 0
		flexOrdini.Cols = 22
		flexOrdini.FixedRows = 0
		flexOrdini.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
		flexOrdini.AllowUserToResizeColumns = True
		kCol = 9
		flexOrdini.SetGridStyle = 3
		flexOrdini.ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font(GetString2(26250), kCol - 1)
		flexOrdini.RowHeadersDefaultCellStyle.Font = New System.Drawing.Font(GetString2(26250), kCol - 1)
		flexOrdini.DefaultCellStyle.Font = New System.Drawing.Font(GetString2(26250), kCol)
		
		flexOrdini.FixedRows = 0
		flexOrdini.FixedCols = 0
		flexOrdini.Font = New System.Drawing.Font(GetString2(26250), kCol, FontStyle.Regular)
		flexOrdini.Clear()
		flexOrdini.ClearMergeCells(-1)
		flexOrdini.ReadOnly = False
		flexOrdini.MultiSelect = False
		flexOrdini.EditMode = DataGridViewEditMode.EditOnKeystroke
		flexOrdini.SelectionMode = DataGridViewSelectionMode.FullRowSelect
		
		flexOrdini.DefaultCellStyle.WrapMode = DataGridViewTriState.True
		flexOrdini.ColumnHeadersHeight = 32
		flexOrdini.RowTemplate.Height = 28
		flexOrdini.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
		flexOrdini.ExtendLastCol = False
		
		For Each column As DataGridViewColumn In flexOrdini.Columns
			column.SortMode = DataGridViewColumnSortMode.NotSortable
		Next
		
		flexProdotti.RowCount = 0
		flexProdotti.Cols = 23
		flexProdotti.FixedRows = 0
		flexProdotti.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.DisplayedCells
		flexProdotti.AllowUserToResizeColumns = True
		kCol = 9
		flexProdotti.SetGridStyle = 3
		flexProdotti.ColumnHeadersDefaultCellStyle.Font = New System.Drawing.Font(GetString2(26250), kCol - 1)
		flexProdotti.RowHeadersDefaultCellStyle.Font = New System.Drawing.Font(GetString2(26250), kCol - 1)
		flexProdotti.DefaultCellStyle.Font = New System.Drawing.Font(GetString2(26250), kCol)
		
		flexProdotti.FixedRows = 0
		flexProdotti.FixedCols = 0
		flexProdotti.Font = New System.Drawing.Font(GetString2(26250), kCol, FontStyle.Regular)
		flexProdotti.Clear()
		flexProdotti.ClearMergeCells(-1)
		flexProdotti.ReadOnly = False
		flexProdotti.MultiSelect = False
		flexProdotti.EditMode = DataGridViewEditMode.EditOnKeystroke
		flexProdotti.SelectionMode = DataGridViewSelectionMode.FullRowSelect
		
		flexProdotti.DefaultCellStyle.WrapMode = DataGridViewTriState.True
		flexProdotti.ColumnHeadersHeight = 32
		flexProdotti.RowTemplate.Height = 28
		flexProdotti.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
		flexProdotti.ExtendLastCol = False
		
		For Each column As DataGridViewColumn In flexProdotti.Columns
			column.SortMode = DataGridViewColumnSortMode.NotSortable
		Next
		
		If OptPRESTASHOP.Checked = True Then
			
			' Each missing file adds its own line to Testo; if any line is added, no file is
			' loaded and the method goes straight to the Testo report.
			For i = 1 To 4
				If System.IO.File.Exists(EndpointTable(i, 0)) = False Then
					Testo = Testo & GetString2(568640) & EndpointTable(i, 0) & GetString2(2238)
				End If
			Next i
			
			If Testo = "" Then
				
				'flexTmp = Tabella Temporanea
				'!*************** Lingua
				Tabella = EndpointTable(3, 0)
				' File 3 is read twice: here to create one flexProdotti row per product, and again
				' later for the descriptions.
				ExcelExport.LoadFileIntoGrid(Tabella, flexTmp, True, _csvSeparator)
				XPosizione = flexTmp.Cols
				
				If flexTmp.Cols < 13 Then 'Anagrafica + Lingua
					Testo = Testo & GetString2(568694) & EndpointTable(3, 0) & GetString2(2238)
				End If
				
				With flexTmp
					If .Cols < 13 Then .Cols = 13
					If .RowCount < 1 Then
						Testo = Testo & GetString2(568756) & EndpointTable(3, 0) & GetString2(2238)
					Else
						' Row 0 is dropped as the header, because the loop below starts at row 0.
						.RemoveItem(0)
					End If
				End With
				
				'flexProdotti (LINGUA)
				flexProdotti.RowCount = 0
				' Builds one line per product, joined by the GetString2(11550) separator for
				' AddItem. Column 0 appears twice, once as read and once upper-cased. The first
				' two upper-cased characters of column 12 appear twice as well; for example,
				' "it-IT" gives "IT".
				For i = 0 To flexTmp.RowCount - 1
					' Anagrafica + Lingua
					Sql = Trim(flexTmp.TextMatrix(i, 0))
					Sql = Sql & GetString2(11550) & Trim(UCase(flexTmp.TextMatrix(i, 0)))
					Sql = Sql & GetString2(11550) & Trim(flexTmp.TextMatrix(i, 5))
					Sql = Sql & GetString2(11550) & Trim(flexTmp.TextMatrix(i, 6))
					Sql = Sql & GetString2(11550) & Trim(flexTmp.TextMatrix(i, 4))
					Sql = Sql & GetString2(11550) & Trim(flexTmp.TextMatrix(i, 11))
					Sql = Sql & GetString2(11550) & Mid(Trim(UCase(flexTmp.TextMatrix(i, 12))), 1, 2)
					Sql = Sql & GetString2(11550) & Trim(flexTmp.TextMatrix(i, 7))
					Sql = Sql & GetString2(11550) & Mid(Trim(UCase(flexTmp.TextMatrix(i, 12))), 1, 2)
					flexProdotti.AddItem(Sql, -1)
				Next i
				'flexProdotti (LINGUA)
				flexProdotti.Cols = flexProdotti.Cols + 1
				'Memorizza la colonna di partenza della Lingua...
				BaseOffset = flexProdotti.Cols - 1
				
				'!*************** Anagrafica
				Tabella = EndpointTable(1, 0)
				' At this point BaseOffset is the index of the column just added to flexProdotti.
				' Later steps write a marker there and put descriptions in the columns to its
				' right.
				ExcelExport.LoadFileIntoGrid(Tabella, flexTmp, True, _csvSeparator)
				' Too few columns or no rows are only reported; the loop below still runs on what
				' was loaded.
				If flexTmp.Cols < 27 Then
					Testo = Testo & GetString2(568694) & EndpointTable(1, 1) & GetString2(2238)
				End If
				If flexTmp.RowCount < 1 Then
					Testo = Testo & GetString2(568808) & EndpointTable(1, 1) & GetString2(2238)
				End If
				flexTmp.FixedRows = 1
				
				'Elementi standard già caricati
				FirstDataColumn = flexOrdini.Cols - 1
				'MemCol di partenza delle colonne aggiuntive
				flexOrdini.Cols = FirstDataColumn + 8
				
				'Anagrafica
				For i = 1 To flexTmp.RowCount - 1
					' The loop starts at 1, skipping the header row.
					xCodice = UCase(Trim(flexTmp.TextMatrix(i, 0)))
					xDescrizione = UCase(Trim(flexTmp.TextMatrix(i, 2)))
					xIndirizzo = UCase(Trim(flexTmp.TextMatrix(i, 3)))
					xLocalita = UCase(Trim(flexTmp.TextMatrix(i, 4)))
					wCitta = xLocalita
					xProvincia = UCase(Trim(flexTmp.TextMatrix(i, 5)))
					xCAP = Trim(flexTmp.TextMatrix(i, 6))
					xCodFisc = Trim(flexTmp.TextMatrix(i, 7))
					xPartitaIVA = Trim(flexTmp.TextMatrix(i, 8))
					xDataIns = Trim(flexTmp.TextMatrix(i, 10))
					xCategoria = Trim(flexTmp.TextMatrix(i, 11))
					' Val reads a leading number with a dot decimal and ignores any text after it,
					' so "12.50" minus "2.50" gives 10, stored as two decimals. A value written
					' "12,50" counts as 12.
					imp = Val(xDataIns) - Val(xCategoria)
					xTotImporto = AmountFormatter.FormatDecimalPlaces(imp, 2)
					xCodiceRic = Trim(flexTmp.TextMatrix(i, 15))
					xContoRic = Trim(flexTmp.TextMatrix(i, 16))
					imp = Val(xCodiceRic) - Val(xContoRic)
					xTotIVA = AmountFormatter.FormatDecimalPlaces(imp, 2)
					xTotRis = ""
					' Despite the variable names, this is column 6 minus column 7 of the file, and
					' it goes to column 8 of the order row.
					imp = Val(xCAP) - Val(xCodFisc)
					xScContoGen = AmountFormatter.FormatDecimalPlaces(imp, 2)
					xDataInserimento = Trim(flexTmp.TextMatrix(i, 1))
					xOraInserimento = Trim(flexTmp.TextMatrix(i, 1))
					w_Nome = Trim(UCase(Trim(flexTmp.TextMatrix(i, 23))) & GetString2(480) & UCase(Trim(flexTmp.TextMatrix(i, 24))))
					xPiano = UCase(Trim(flexTmp.TextMatrix(i, 25)))
					xNomeTableMain = UCase(Trim(flexTmp.TextMatrix(i, 26)))
					wAnagrafica = UCase(Trim(flexTmp.TextMatrix(i, 22)))
					wAnagrafica = wAnagrafica & GetString2(480) & UCase(Trim(flexTmp.TextMatrix(i, 20)))
					wAnagrafica = wAnagrafica & GetString2(480) & UCase(Trim(flexTmp.TextMatrix(i, 21)))
					wAnagrafica = Trim(wAnagrafica)
					wTelefono = UCase(Trim(flexTmp.TextMatrix(i, 31)))
					
					wSmsTmp = ""
					wComune = ""
					
					' Takes the date and time only when characters 7 to 10 read as a year from
					' 2011 to 2049. For example, "15/03/2021 10:30:00" gives wSmsTmp "15/03/2021"
					' and wComune "10:30"; any other value leaves both empty.
					If Val(Mid(xDataInserimento, 7, 4)) > 2010 And Val(Mid(xDataInserimento, 7, 4)) < 2050 Then
						wSmsTmp = xDataInserimento.Substring(0, 10)
						wComune = Mid(xDataInserimento, 12, 5)
					End If
					
					' Rows with an empty code are skipped. The GetString2(313896) value in column
					' 0 marks this as a customer row, which is how the last step tells these rows
					' apart from note rows.
					If xCodice <> "" Then
						flexOrdini.AddItem(GetString2(313896) & GetString2(11550) & xCodice & GetString2(11550) & xDescrizione & GetString2(11550) & wSmsTmp & GetString2(11550) & xIndirizzo & GetString2(11550) & wCitta & GetString2(11550) & xPartitaIVA & GetString2(11550) & xCategoria & GetString2(11550) & xScContoGen & GetString2(11550) & xProvincia, -1)
						'AZZERA Campo CodAgente
						flexOrdini.TextMatrix(flexOrdini.RowCount - 1, FirstDataColumn) = xTotRis
						' Fills the extra block that starts at FirstDataColumn. Offsets 1 to 5 are
						' read back in the last step when flexClienti is filled.
						flexOrdini.TextMatrix(flexOrdini.RowCount - 1, FirstDataColumn + 1) = w_Nome
						flexOrdini.TextMatrix(flexOrdini.RowCount - 1, FirstDataColumn + 2) = xNomeTableMain
						flexOrdini.TextMatrix(flexOrdini.RowCount - 1, FirstDataColumn + 3) = xPiano
						flexOrdini.TextMatrix(flexOrdini.RowCount - 1, FirstDataColumn + 4) = wTelefono
						flexOrdini.TextMatrix(flexOrdini.RowCount - 1, FirstDataColumn + 5) = wAnagrafica
						
						flexOrdini.TextMatrix(flexOrdini.RowCount - 1, FirstDataColumn + 6) = xCategoria
						flexOrdini.TextMatrix(flexOrdini.RowCount - 1, FirstDataColumn + 7) = xTotImporto
					End If
				Next i
				' flexOrdini
				flexOrdini.Cols = flexOrdini.Cols + 1
				
				'!*************** N.NOTE
				Tabella = EndpointTable(2, 0)
				' The notes file must have at least 8 columns; its rows are attached to the
				' customer rows already in flexOrdini.
				ExcelExport.LoadFileIntoGrid(Tabella, flexTmp, True, _csvSeparator)
				If flexTmp.Cols < 8 Then
					Testo = Testo & GetString2(568694) & EndpointTable(2, 1) & GetString2(2238)
				End If
				If flexTmp.RowCount < 1 Then
					Testo = Testo & GetString2(568808) & EndpointTable(2, 1) & GetString2(2238)
				End If
				flexTmp.FixedRows = 1
				
				'************************ NOTE
				xRowCount_TMP = flexTmp.RowCount - 1
				' The For bound is fixed when the loop starts, so note rows appended inside it are
				' never scanned for notes themselves.
				With flexOrdini
					For i = 0 To .RowCount - 1
						xCodice = UCase(Trim(.TextMatrix(i, 1)))
						' From the matched row, the Do loop takes that row and each following row
						' while column 0 still holds the same code. Only notes that sit together
						' in the file are therefore picked up.
						k = flexTmp.FindRow(xCodice, -1, 0, False, False)
						If k >= 0 And k <= xRowCount_TMP Then
							X = 0
							Do While True
								xRow = k + X
								xCodice2 = UCase(Trim(flexTmp.TextMatrix(xRow, 0)))
								If xCodice2 = xCodice Then
									xCodiceProd = Trim(flexTmp.TextMatrix(xRow, 3))
									xNumNote = Trim(flexTmp.TextMatrix(xRow, 4))
									xData = Trim(flexTmp.TextMatrix(xRow, 6))
									XRiga = ""
									xLotto = ""
									xMail = ""
									xNoteLibere = ""
									xDoc = Trim(flexTmp.TextMatrix(xRow, 3))
									xDataNota = Trim(flexTmp.TextMatrix(xRow, 9))
									wCodRic = Trim(flexTmp.TextMatrix(xRow, 7))
									xTipoDoc = Trim(flexTmp.TextMatrix(xRow, 6))
									wScorta = ""
									xNumRig = Trim(flexTmp.TextMatrix(xRow, 8))
									xCodiceArticolo = UCase(Trim(flexTmp.TextMatrix(xRow, 2)))
									xNoteLibere = ""
									' A line number that reads as zero and starts with the
									' GetString2(1580) character is stored as empty.
									If Val(xNumRig) = 0 And Mid(xNumRig, 1, 1) = GetString2(1580) Then
										xNumRig = ""
									End If
									' A note row gets GetString2(480) in column 0 instead of the
									' customer marker, and copies columns 1 to 9 from its customer
									' row. Sharing column 1 keeps it next to that customer after
									' the sort below.
									flexOrdini.AddItem(GetString2(480), -1)
									NumCodRows = flexOrdini.RowCount - 1
									For NumCol = 1 To 9
										flexOrdini.TextMatrix(NumCodRows, NumCol) = flexOrdini.TextMatrix(i, NumCol)
									Next NumCol
									flexOrdini.TextMatrix(NumCodRows, 10) = xCodiceProd
									flexOrdini.TextMatrix(NumCodRows, 11) = xDoc
									flexOrdini.TextMatrix(NumCodRows, 12) = xLotto
									'CodArt
									flexOrdini.TextMatrix(NumCodRows, 13) = xCodiceArticolo
									flexOrdini.TextMatrix(NumCodRows, 14) = xNumNote
									flexOrdini.TextMatrix(NumCodRows, 15) = xData
									flexOrdini.TextMatrix(NumCodRows, 16) = xNumRig
									flexOrdini.TextMatrix(NumCodRows, 17) = XRiga
									flexOrdini.TextMatrix(NumCodRows, 18) = wCodRic
									
									flexOrdini.TextMatrix(NumCodRows, 19) = xDataNota
									'wScorta...
									flexOrdini.TextMatrix(NumCodRows, 20) = wScorta
									flexOrdini.TextMatrix(NumCodRows, 21) = xNoteLibere
									
									' The product is matched on the note's column 3. It is flagged
									' in the BaseOffset column and receives the same note fields
									' plus the txtCodRicavoDefault text. A product named by
									' several notes keeps the values of the last one processed.
									KArt = flexProdotti.FindRow(xCodiceProd, -1, 0, False, False)
									If KArt >= 0 Then
										flexProdotti.TextMatrix(KArt, BaseOffset) = GetString2(30576)
										flexProdotti.TextMatrix(KArt, 10) = xCodiceProd
										flexProdotti.TextMatrix(KArt, 11) = xDoc
										flexProdotti.TextMatrix(KArt, 12) = xLotto
										'CodArt
										flexProdotti.TextMatrix(KArt, 13) = xCodiceArticolo
										flexProdotti.TextMatrix(KArt, 14) = xNumNote
										flexProdotti.TextMatrix(KArt, 15) = xData
										flexProdotti.TextMatrix(KArt, 16) = xNumRig
										flexProdotti.TextMatrix(KArt, 17) = XRiga
										flexProdotti.TextMatrix(KArt, 18) = wCodRic
										
										flexProdotti.TextMatrix(KArt, 19) = xDataNota
										
										'wScorta...
										flexProdotti.TextMatrix(KArt, 20) = wScorta
										flexProdotti.TextMatrix(KArt, 21) = xNoteLibere
										flexProdotti.TextMatrix(KArt, 22) = txtCodRicavoDefault.Text
									End If
									X = X + 1
								Else
									Exit Do
								End If
								' Also stops at the last row of flexTmp, so xRow never runs past
								' the table.
								If k + X > xRowCount_TMP Then Exit Do
							Loop
						End If
					Next i
				End With
				flexOrdini.Col = 1
				flexOrdini.ColSel = 1
				' Orders rows by code: flexOrdini on column 1, which groups each customer with its
				' note rows, and flexProdotti on column 0.
				flexOrdini.Set_SortOrder(False, 1, ListSortDirection.Ascending)
				flexProdotti.Col = 0
				flexProdotti.ColSel = 0
				flexProdotti.Set_SortOrder(False, 0, ListSortDirection.Ascending)
				
				'!*************** ARTICOLI
				Tabella = EndpointTable(3, 0)
				' This second read of file 3 keeps its first row. Sorting on column 0 puts all
				' rows with one code next to each other, which the forward walk below depends on.
				ExcelExport.LoadFileIntoGrid(Tabella, flexTmp, True, _csvSeparator)
				If flexTmp.Cols < 13 Then
					Testo = Testo & GetString2(568694) & EndpointTable(3, 1) & GetString2(2238)
				End If
				If flexTmp.RowCount < 1 Then
					Testo = Testo & GetString2(568756) & EndpointTable(3, 1) & GetString2(2238)
				End If
				flexTmp.Col = 0
				flexTmp.ColSel = 0
				flexTmp.Set_SortOrder(False, 0, ListSortDirection.Ascending)
				
				' Adds 30 columns to the right of BaseOffset to hold each product's descriptions.
				flexProdotti.Cols = flexProdotti.Cols + 30
				With flexOrdini
					For i = 0 To .RowCount - 1
						' Column 11 is filled only on note rows (xDoc), so customer rows have
						' nothing there and are skipped.
						xCodice = Trim(.TextMatrix(i, 11))
						If xCodice <> "" Then
							k = flexTmp.FindRow(xCodice, -1, 0, False, False)
							If k >= 0 Then
								KOrdine = flexProdotti.FindRow(xCodice, -1, 0, False, False)
								If KOrdine >= 0 Then
									KArt = BaseOffset
									w1 = 0
									Do While True
										xRow = k + w1
										If xRow > flexTmp.RowCount - 1 Then
											Exit Do
										End If
										xCod = UCase(Trim(flexTmp.TextMatrix(xRow, 0)))
										' OptDeskSintetica chooses column 3 of the file as the
										' description instead of column 2.
										If OptDeskSintetica.Checked = False Then
											xDescrizione = Trim(flexTmp.TextMatrix(xRow, 2))
										Else
											xDescrizione = Trim(flexTmp.TextMatrix(xRow, 3))
										End If
										' Regex.Replace deletes every match of the
										' GetString2(568884) pattern from the description.
										xReturn = System.Text.RegularExpressions.Regex.Replace(xDescrizione, GetString2(568884), "")
										xDescrizione = xReturn
										'
										If xCod = xCodice Then
											' KArt starts at BaseOffset and is increased before
											' each write, so descriptions fill BaseOffset + 1, + 2
											' and so on. The walk stops on a different code, at
											' the end of the table, or once w1 passes 30.
											KArt = KArt + 1
											w1 = w1 + 1
											flexProdotti.TextMatrix(KOrdine, KArt) = xDescrizione
											If w1 > 30 Then Exit Do
										Else
											Exit Do
										End If
									Loop
								End If
							End If
						End If
					Next i
				End With
				
				LicenseVerifier.RunProcess("")
				BatchRunner.RunOrderedPageBatch("", True)
				
				'!*************** DdT
				Tabella = EndpointTable(4, 0)
				' Last file: per-customer contact data. It needs at least 21 columns.
				ExcelExport.LoadFileIntoGrid(Tabella, flexTmp, True, _csvSeparator)
				If flexTmp.Cols < 21 Then
					Testo = Testo & GetString2(568694) & EndpointTable(4, 1) & GetString2(2238)
				End If
				If flexTmp.RowCount < 1 Then
					Testo = Testo & GetString2(568898) & EndpointTable(4, 1) & GetString2(2238)
				End If
				
				' xRowCount_TMP is reused here as a running row index for the all-customers mode.
				xRowCount_TMP = 0
				With flexOrdini
					For i = 0 To .RowCount - 1
						xCodice = UCase(Trim(.TextMatrix(i, 0)))
						If chkAllClienti.CheckState = CheckState.Checked Then
							xCodice = GetString2(313896)
							i = 0
						End If
						' In normal mode, only customer rows are used. Column 2 of the order row
						' is looked up in column 0 of the file.
						If xCodice = GetString2(313896) Then
							xCodice2 = UCase(Trim(.TextMatrix(i, 2)))
							If chkAllClienti.CheckState = CheckState.Checked Then
								xRowCount_TMP = xRowCount_TMP + 1
								If xRowCount_TMP >= flexTmp.RowCount Then Exit For
								XPosizione = xRowCount_TMP
							Else
								XPosizione = flexTmp.FindRow(xCodice2, -1, 0, False, False)
							End If
							' Skips codes not found in the file and the code equal to
							' GetString2(568962).
							If XPosizione >= 0 And xCodice2 <> GetString2(568962) Then
								xCodice2 = UCase(Trim(flexTmp.TextMatrix(XPosizione, 0)))
								wScontoGen = Trim(flexTmp.TextMatrix(XPosizione, 4))
								xPec = UCase(Trim(flexTmp.TextMatrix(XPosizione, 1)))
								wSitoWeb = ""
								wPEC = UCase(Trim(flexTmp.TextMatrix(XPosizione, 2)))
								wSMS = UCase(Trim(flexTmp.TextMatrix(XPosizione, 7)))
								wCellulare = Mid(Trim(flexTmp.TextMatrix(XPosizione, 6)) & Space(10), 1, 10)
								wFax = Trim(flexTmp.TextMatrix(XPosizione, 8))
								wEMail = UCase(Trim(flexTmp.TextMatrix(XPosizione, 9)))
								wConsegna = Trim(Trim(flexTmp.TextMatrix(XPosizione, 18)) & GetString2(480) & Trim(flexTmp.TextMatrix(XPosizione, 19)))
								wCittaDiversa = UCase(Trim(flexTmp.TextMatrix(XPosizione, 14)))
								wPagato = UCase(Trim(flexTmp.TextMatrix(XPosizione, 15)))
								wCodicePag = UCase(Trim(flexTmp.TextMatrix(XPosizione, 16)))
								wAgente = UCase(Trim(flexTmp.TextMatrix(XPosizione, 17)))
								wNazione = UCase(Trim(flexTmp.TextMatrix(XPosizione, 20)))
								wData = ""
								wListino = GetString2(88)
								' Uses the GetString2(88) price-list value, or GetString2(330)
								' when column 4 equals GetString2(16802).
								If wScontoGen = GetString2(16802) Then wListino = GetString2(330)
								' Uses whichever of columns 2 and 1 is filled. When both are
								' filled, they are joined with GetString2(16234).
								If wPEC = "" Then
									wTel = xPec
								Else
									If xPec = "" Then
										wTel = wPEC
									Else
										wTel = wPEC & GetString2(16234) & xPec
									End If
								End If
								' Turns a year-first value into day-first order. For example,
								' "2023-07-15" becomes "15", the separator, "07", the separator,
								' "2023". Years outside 1901 to 2049 leave wData empty.
								If Val(Mid(wCellulare, 1, 4)) > 1900 And Val(Mid(wCellulare, 1, 4)) < 2050 Then wData = Mid(wCellulare, 9, 2) & GetString2(666) & Mid(wCellulare, 6, 2) & GetString2(666) & Mid(wCellulare, 1, 4)
								' Only entries with a phone value reach flexClienti. An existing
								' row with the same code is reused, so a repeated code overwrites
								' the earlier values.
								If wTel <> "" Then
									XPosizione = flexClienti.FindRow(xCodice2, -1, 0, False, False)
									If XPosizione < 0 Then
										flexClienti.AddItem("", -1)
										XPosizione = flexClienti.RowCount - 1
									End If
									flexClienti.TextMatrix(XPosizione, 0) = xCodice2
									flexClienti.TextMatrix(XPosizione, 1) = ""
									flexClienti.TextMatrix(XPosizione, 2) = wTel
									flexClienti.TextMatrix(XPosizione, 3) = wListino
									flexClienti.TextMatrix(XPosizione, 4) = wSMS
									flexClienti.TextMatrix(XPosizione, 5) = wData
									wCoCF = Trim(.TextMatrix(i, 3))
									' Columns 3 and 9 come from the order row, not from the file.
									wProvincia = Trim(.TextMatrix(i, 9))
									xAliasIVA = ""
									flexClienti.TextMatrix(XPosizione, 6) = wCittaDiversa & GetString2(480) & wPagato
									flexClienti.TextMatrix(XPosizione, 7) = wCodicePag
									flexClienti.TextMatrix(XPosizione, 8) = wAgente
									flexClienti.TextMatrix(XPosizione, 9) = wConsegna
									flexClienti.TextMatrix(XPosizione, 10) = xAliasIVA
									flexClienti.TextMatrix(XPosizione, 11) = wFax
									flexClienti.TextMatrix(XPosizione, 12) = wEMail
									flexClienti.TextMatrix(XPosizione, 13) = wProvincia
									flexClienti.TextMatrix(XPosizione, 14) = wNazione
									' Reads back the block stored at FirstDataColumn during the
									' second step.
									w_Nome = flexOrdini.TextMatrix(i, FirstDataColumn + 1)
									xNomeTableMain = flexOrdini.TextMatrix(i, FirstDataColumn + 2)
									xPiano = flexOrdini.TextMatrix(i, FirstDataColumn + 3)
									wTelefono = flexOrdini.TextMatrix(i, FirstDataColumn + 4)
									wAnagrafica = flexOrdini.TextMatrix(i, FirstDataColumn + 5)
									flexClienti.TextMatrix(XPosizione, 15) = w_Nome
									flexClienti.TextMatrix(XPosizione, 16) = xNomeTableMain
									flexClienti.TextMatrix(XPosizione, 17) = xPiano
									flexClienti.TextMatrix(XPosizione, 18) = wTelefono
									flexClienti.TextMatrix(XPosizione, 19) = wAnagrafica
									
									' Up to three sx_Seek lookups run in sequence: by email, then
									' by phone, then by fax. Each later lookup runs only while no
									' earlier one has returned a nonzero result.
									NewCliente = False
									' Only an email exactly 16 characters long is looked up. Any
									' other length empties wEMail, but column 12 of flexClienti
									' was already written and keeps the original value.
									If Len(wEMail) = 16 Then
										d = GetString2(16796) & wEMail
										sx_SetOrder(sx_TagArea(GetString2(46454)))
										NewCliente = sx_Seek(d) <> 0
									Else
										wEMail = ""
									End If
									If NewCliente = False Then
										d = GetString2(16796) & wTel
										sx_SetOrder(sx_TagArea(GetString2(92264)))
										NewCliente = sx_Seek(d) <> 0
									End If
									' A fax of 11 or 13 characters is padded with spaces to 18
									' before the lookup.
									If NewCliente = False And (Len(wFax) = 11 Or Len(wFax) = 13) Then
										d = Mid(wFax & Space(18), 1, 18)
										sx_SetOrder(sx_TagArea(GetString2(61350)))
										NewCliente = sx_Seek(d) <> 0
									End If
								End If
							End If
						End If
					Next i
				End With
				
				' Closes the sx_ tables once, after all the lookups.
				sx_CloseAll()
				
				LicenseVerifier.RunProcess(AppState.WebsiteUrl, False, False, False)
			End If
			' Also reached when files were missing, in which case Testo holds only those lines.
			' All collected messages go to frmCheckup as one row.
			If Testo <> "" Then
				My.Forms.frmCheckup.AddGridRow(Testo, "", False)
				RunOrderImport = False
				Exit Function
			End If
			RunOrderImport = True
			Exit Function
		End If
		RunOrderImport = False
		Exit Function
		
Errore_Gestito: 
		' The sx_ tables are closed here too, so an error during the lookups does not leave them
		' open.
		Call sx_CloseAll()
		' The message shows the error text followed by whatever Testo had collected so far.
		MsgBoxOverrides.MsgBox(Err.Description & GetString2(1866) & Testo, MsgBoxStyle.Critical, GetString2(1720))
		
		RunOrderImport = False
		Exit Function
		
	End Function
End Class
End Namespace
