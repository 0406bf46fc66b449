Imports Apollo.ApolloAPI
Imports Resources2

Namespace Invoicing10
Partial Friend Class InvoiceForm
	Inherits System.Windows.Forms.Form
	Dim _customerAttachmentPath As String
	Private Sub RecalculateRowAmounts()
		Dim PrezzoFormattato As Object = Nothing
		Dim Prezzo As Object
		Dim TagGiusto As Object
		Dim CurCol As Short
		Dim Prezzo_NET As Object
		Dim TmpVard As Object
		With flexFatture
			If .CurrentCell Is Nothing Then Exit Sub
			'INDICA LA RIGA SU CUI CI SI TROVA E SALVA LA COLONNA
			Dim CurRow As Integer
			CurRow = .CurrentCell.RowIndex
			'- SALVO LA COL
			CurCol = .Col
			'-SPOSTO LA COL
			.Col = .Col + 1
			Prezzo = flexFatture.get_TextMatrix(CurRow, 6)
			' Column 6 holds the VAT rate as a percentage, so 22 becomes 0.22. A zero rate, or
			' text Val cannot read, leaves the price untouched.
			TagGiusto = Val(Prezzo) / 100
			If TagGiusto > 0 Then
				'- PRELEVO IL VALORE
				Prezzo = Trim(flexFatture.get_TextMatrix(.Row, 4))
				'- ELIMINO LE EVENTUALI LIRE
				Prezzo = Replace(Prezzo, StringTable.GetString2(17202), "")
				'- CONVERTO IL PREZZO IN NUMERO
				Prezzo_NET = Val(Prezzo)
				'-CALCOLO
				TmpVard = Math.Round(Prezzo_NET / (1 + TagGiusto), 2)
				'- RICONVERTO IN TESTO PER FARLO VEDERE
				Call Calculation.DecimalFieldFormatter.FormatDecimalField(TmpVard, PrezzoFormattato, 15, 2)
				' With this setting at 3 or 4, the price is rounded and formatted again at that
				' many decimals, replacing the 2-decimal result.
				If SessionState.AppState.PaymentTermsDays = 3 Then
					TmpVard = Math.Round(Prezzo_NET / (1 + TagGiusto), 3)
					Call Calculation.DecimalFieldFormatter.FormatDecimalField(TmpVard, PrezzoFormattato, 15, 3)
				End If
				If SessionState.AppState.PaymentTermsDays = 4 Then
					TmpVard = Math.Round(Prezzo_NET / (1 + TagGiusto), 4)
					Call Calculation.DecimalFieldFormatter.FormatDecimalField(TmpVard, PrezzoFormattato, 15, 4)
				End If
				'- METTO IL PREZZO PULITO IN CELLA
				.set_TextMatrix(CurRow, 4, PrezzoFormattato)
			End If
		End With
		' Totals are recalculated even when the rate is zero. Only a missing current cell skips
		' them.
		Call RecalculateTotals(False)
	End Sub
	Private Sub ConfigureInvoiceGrid()
		Dim nColWidth As Integer
		With flexFatture
			Dim nFontSize As Integer = 9
			.SetGridStyle = 7
			.ColumnHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), nFontSize - 1)
			.RowHeadersDefaultCellStyle.Font = New Font(StringTable.GetString2(26250), nFontSize - 1)
			.DefaultCellStyle.Font = New Font(StringTable.GetString2(26250), nFontSize)

			.ColumnCount = 14
			.FixedRows = 1
			.Font = New Font(StringTable.GetString2(26250), nFontSize, FontStyle.Regular)

			.Clear()
			.ClearMergeCells()
			.RowCount = 0
			.FixedRows = 1
			.FixedCols = 0
			' The grid gets a fixed 1480 rows up front, and the article scan walks all of them
			' looking for a free row.
			.RowCount = 1480
			.set_ColDataType(9, GetType(Boolean))
			.set_ColDataType(10, GetType(Boolean))
			'- IMPOSTO INTESTAZIONI DI COLONNA
			.HeaderTextValue(0, StringTable.GetString2(31266))
			.HeaderTextValue(1, StringTable.GetString2(28800))
			.HeaderTextValue(2, StringTable.GetString2(28826))
			.HeaderTextValue(3, StringTable.GetString2(28838))
			.HeaderTextValue(4, StringTable.GetString2(31378))
			.HeaderTextValue(5, StringTable.GetString2(28878))
			.HeaderTextValue(6, StringTable.GetString2(28896))
			.HeaderTextValue(7, StringTable.GetString2(28908))
			.HeaderTextValue(8, StringTable.GetString2(28926))
			.HeaderTextValue(9, StringTable.GetString2(28952))
			.HeaderTextValue(10, StringTable.GetString2(28964))
			.HeaderTextValue(11, StringTable.GetString2(29994))
			.HeaderTextValue(12, StringTable.GetString2(28976))
			.HeaderTextValue(13, StringTable.GetString2(29026))
			' Protegge i campi da overflow di memoria.
			CType(CType(.Columns.Item(1), System.Windows.Forms.DataGridViewTextBoxColumn), System.Windows.Forms.DataGridViewTextBoxColumn).MaxInputLength = 700
			CType(CType(.Columns.Item(3), System.Windows.Forms.DataGridViewTextBoxColumn), System.Windows.Forms.DataGridViewTextBoxColumn).MaxInputLength = 2

			.set_ColAlignment(0, System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft)
			.set_ColAlignment(1, System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft)
			.set_ColAlignment(2, System.Windows.Forms.DataGridViewContentAlignment.MiddleRight)
			.set_ColAlignment(3, System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft)
			.set_ColAlignment(4, System.Windows.Forms.DataGridViewContentAlignment.MiddleRight)
			.set_ColAlignment(5, System.Windows.Forms.DataGridViewContentAlignment.MiddleRight)
			.set_ColAlignment(6, System.Windows.Forms.DataGridViewContentAlignment.MiddleRight)
			.set_ColAlignment(7, System.Windows.Forms.DataGridViewContentAlignment.MiddleRight)
			.set_ColAlignment(8, System.Windows.Forms.DataGridViewContentAlignment.MiddleRight)
			.set_ColAlignment(9, System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter)
			.set_ColAlignment(10, System.Windows.Forms.DataGridViewContentAlignment.MiddleCenter)
			.set_ColAlignment(11, System.Windows.Forms.DataGridViewContentAlignment.MiddleRight)
			.set_ColAlignment(12, System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft)
			.set_ColAlignment(13, System.Windows.Forms.DataGridViewContentAlignment.MiddleRight)
			'non permetti cambio ordine colonne
			.AllowUserToOrderColumns = False
			' Prima di inizializzare le larghezze di colonna, disabilita le
			' regolazioni automatiche.
			.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
			.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
			' Consenti la modifica della griglia dall'utente.
			.ReadOnly = False
			.MultiSelect = False
			' La modifica prende l'avvio con la pressione di un tasto qualsiasi
			' in casella.

			.EditMode = DataGridViewEditMode.EditOnKeystroke
			' La selezione riguarda l'intera cella.
			.SelectionMode = DataGridViewSelectionMode.CellSelect
			' Consenti il ritorno a capo del testo se la lunghezza dello stesso
			' supera la larghezza delle celle.
			.DefaultCellStyle.WrapMode = DataGridViewTriState.True
			.ColumnHeadersHeight = 32
			.RowTemplate.Height = 24
			'centra intestazione colonne
			'- CENTRA L'INTESTAZIONE DELLE COLONNE
			.ColumnHeadersDefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleCenter
			' IMPEDISCO LA RIORGANIZZAZIONE MANUALE DELLE COLONNE E CALCOLO LE
			' LARGHEZZE
			'- IMPEDISCI LA RIORGANIZZAZIONE MANUALE DELLE COLONNE E
			'- CALCOLO LE LARGHEZZE
			.OnEnterGoNextCol = True
			.ExtendLastCol = False
			Dim tmpColonna As DataGridViewColumn
			For Each tmpColonna In .Columns
				'Impedisci la riorganizzazione manuale delle colonne.
				tmpColonna.SortMode = DataGridViewColumnSortMode.NotSortable
			Next
			nColWidth = .Width
			' Width is capped at 1200 before the proportional columns are derived. At 1200, column
			' 1 gets CInt(1200/7 + 370) = 541 and column 4 gets 121.
			If nColWidth > 1200 Then
				nColWidth = 1200
			End If
			.set_ColWidth(0, 120)   'col0=cod art
			.set_ColWidth(1, CInt((nColWidth / 7) + 370))   'col1=desc art
			.set_ColWidth(2, 70)  'col parziale
			.set_ColWidth(3, 50)   'sc_1
			.set_ColWidth(4, CInt(nColWidth / 7 - 50))   'sc_2
			.set_ColWidth(5, CInt(nColWidth / 7 - 30))  'prezzo
			.set_ColWidth(6, 60)  'tasso i.v.a
			.set_ColWidth(7, CInt(nColWidth / 7 - 40))   'qta
			.set_ColWidth(8, 70)   'importo
			.set_ColWidth(9, 40)   'lotto
			.set_ColWidth(10, 40) 'matric
			.set_ColWidth(11, 85)   'var listino
			.set_ColWidth(13, 60)    'xApriDocc
			.set_ColHidden(3, True)
			.set_ColHidden(8, True)
			.set_ColHidden(9, True)
			.set_ColHidden(10, True)
			.set_ColHidden(11, True)
			.set_ColHidden(12, True)
			.set_ColHidden(13, True)
			.AutoSizeColumnsMode = DataGridViewAutoSizeColumnsMode.None
			.AutoSizeRowsMode = DataGridViewAutoSizeRowsMode.None
			.set_ColHidden(2, True)
			If SessionState.AppState.RecentFiles((ActionMode)) = 4 Or SessionState.AppState.RecentFiles((ActionMode)) = 0 Then
				.set_ColHidden(3, True)
				.set_ColHidden(4, True)
				.set_ColHidden(7, True)
				' Column 1 absorbs the widths of hidden columns 2, 3, 4, 7 and 11, so those widths
				' must already be set above. The sum is converted to Short.
				.set_ColWidth(1, CType(.get_ColWidth(1) + .get_ColWidth(2) + .get_ColWidth(3) + .get_ColWidth(4) + .get_ColWidth(7) + .get_ColWidth(11), Short))
			End If
		End With

		'- svuoto il flextemp
		FlexTemp.RowCount = 0
	End Sub
	Private Sub LoadInvoiceData()
		Dim strSQL As String
		Dim TmpStr As String
		TmpStr = ""
		Call ssTAB_FT_HEADER.SelectTab(0)
		Call ssTAB_FT_CORPO.SelectTab(0)
		Call AmountTools.AppHelpers.SetControlsEnabled(frameTotFattura, False)
		'DISABILITO APERTURA ALLEGATO
		_customerAttachmentPath = ""
		cmdShowAllegatoCliente.Visible = False
		'SVUOTA COMBO CODICE LISTNO
		cmbListino.Items.Clear()
		cmbListino.Text = ""
		cmbListino.Items.Add("")
		Dim i As Integer
		For i = 0 To 9
			cmbListino.Items.Add(i.ToString)
		Next
		' Index 0 is the blank entry, so no price list is preselected.
		cmbListino.SelectedIndex = 0
		_clientCodePrefix = ""
		Call LoadVatRecords()
		_attachmentPath = ""
		_lastSearchCode = ""
		cmdEraseAllegato.Visible = False
		cmdShowAllegato.Visible = False
		' While this flag is True, EditActiveControlText and SelectArticleRow return at once. It
		' stays set through the whole load and is cleared only at the end.
		_suppressWarnings = True
		'stato documento apertura
		lblNumReg.Text = ActionMode.ToString()
		'azzera flag pagamento ft
		_clientCodePrefix = ""
		'carica configurazione griglia
		Call ConfigureInvoiceGrid()
		'ridefinisci pagamenti standard per visualizzazione su DataGrid
		Call FitToScreen()
		'visualizza tipo documento nel titolo
		Call ResetForm()
		'sbianca Dati Cliente
		Call Data.BatchRunner.OpenReportAmountColumnTable("", True)
		'read default data from table directly in case props change
		'prendi dati default
		sx_Go(1)
		_priceList = sx_GetString(StringTable.GetString2(93816))
		sx_Close()
		'sbianca dati pagamento
		Call Data.BatchRunner.OpenReportExtraColumnAGTable("", True)
		'go to action pack
		sx_Go(ActionMode)
		If sx_GetString(StringTable.GetString2(47106)) = StringTable.GetString2(16796) Then
			chkRicercaEan.Checked = True
		Else
			chkRicercaEan.Checked = False
		End If
		Dim intLicence As Integer
		intLicence = sx_GetInteger(StringTable.GetString2(60746))
		_customerCode = sx_GetString(StringTable.GetString2(77974)).Trim()
		InvoiceKind = CType(intLicence, Short)
		_documentNumber = sx_GetString(StringTable.GetString2(77616))
		If sx_GetString(StringTable.GetString2(93832)) = StringTable.GetString2(106) Then
			_customerEmail = StringTable.GetString2(106)
		Else
			_customerEmail = StringTable.GetString2(360)
		End If
		'ENTE IN CASSA
		_hasAlternateLookup = False
		If sx_GetString(StringTable.GetString2(77336)) = StringTable.GetString2(106) Then
			_hasAlternateLookup = True
		End If
		'PER LAVORAZIONE SINGOLA COLLEGATI SENZA ANGEL


		_billingAddress = sx_GetString(StringTable.GetString2(77356))
		Dim TmpNome As String
		Dim TmpData As Decimal
		Dim TmpTotale As Decimal
		Dim TmpTotaleLire As String
		Dim TmpTotaleEuro As Decimal
		Dim NumTotFt As Decimal
		TmpNome = Trim(sx_GetString(StringTable.GetString2(73486)))
		TmpData = sx_GetDouble(StringTable.GetString2(77522))
		TmpTotale = sx_GetDouble(StringTable.GetString2(77546))
		TmpTotaleEuro = sx_GetDouble(StringTable.GetString2(77546))
		TmpTotaleLire = Trim(sx_GetString(StringTable.GetString2(60770)))
		NumTotFt = Val(TmpTotaleLire)
		_bankAccount = sx_GetString(StringTable.GetString2(77656))
		_customerRef = sx_GetString(StringTable.GetString2(77766)).Trim()
		Call sx_Close()
		Call RecalculateTotals(False)
		_suppressWarnings = True
		SessionState.AppState.LoadPhase = 2
		'TOLTO I CASI AL DI FUORI DELLE ANAGRAFICHE.
		Select Case ActionMode
			'quando sarà aperta dal punto giusto questa condizione sarà superflua.
			Case 1 : Data.BatchRunner.OpenReportExtraColumnAETable("", True)
			Case 2 : Data.BatchRunner.OpenReportExtraColumnAATable("", True)
			Case 3 : Data.BatchRunner.OpenReportExtraColumnASTable("", True)
			Case 4 : Data.BatchRunner.OpenReportExtraColumnATTable("", True)
		End Select
		'- CALCOLA IL NUMERO SUCCESSIVO QUI DURANTE IL CARICAMENTO ALTRIMENTI VA A VUOTO COL COMBO SELEZIONATO
		RecordCount = sx_RecCount()
		' The proposed number comes from the record at the bottom of the current order, so that
		' order must put the highest number last.
		sx_GoBottom()
		_isNewInvoice = False
		' An empty table means this is the first invoice. Numbering starts from the configured
		' document number, and _isNewInvoice is set.
		If RecordCount = 0 Then
			'è il primo codice quindi metto la ditta
			strSQL = _documentNumber
			' A blank or zero starting number falls back to the fixed default text before
			' conversion.
			If Trim(strSQL) = "" Or Val(strSQL) = 0 Then
				strSQL = StringTable.GetString2(16796)
			End If
			'la converto in numero
			strSQL = Val(strSQL).ToString(StringTable.GetString2(894))
			_isNewInvoice = True
		Else
			'incremento codice
			strSQL = Val(sx_GetString(StringTable.GetString2(29616)))
			' strSQL holds the last number as text, and adding 1 yields a number before
			' formatting; for example, "41" becomes 42.
			strSQL = (strSQL + 1).ToString(StringTable.GetString2(894))
		End If
		Call sx_Close()
		With InvoiceNumberBox
			.Text = strSQL
		End With
		txtDataDoc.Text = SessionState.AppState.LastRunStamp
		optFattura.Checked = True
		optNota.Checked = False
		_suppressWarnings = False
	End Sub
	Private Sub EditActiveControlText()
		If _suppressWarnings Then Exit Sub
		' Set before the lookup so that assigning the selected code to the active control cannot
		' re-enter this method through the guard above.
		_suppressWarnings = True
		Dim DB2 As Object
		Dim OUTDB As Object
		With New App.VatDetails.VatRateForm
			DB2 = Me.ActiveControl.Text
			'elimino i EAN, solo 3 passaggi.
			DB2 = Replace(DB2, StringTable.GetString2(1308), StringTable.GetString2(480))
			.IsClosing = False
			.SelectedCode = Trim(DB2)
			.SelectedDescription = StringTable.GetString2(30560)
			.PopulateForm()
			' If the description still holds the preset value after PopulateForm, no match was
			' filled in, so the dialog lets the user choose.
			If .SelectedDescription = StringTable.GetString2(30560) Then
				.ShowDialog()
			End If
			DB2 = .SelectedCode
			OUTDB = .SelectedDescription
			Me.ActiveControl.Text = CType(DB2, String)
			Call .Close()
			Call .Dispose()
		End With
		_suppressWarnings = False
		Call LoadVatRecords()
	End Sub
	Private Sub SelectArticleRow()
		'leggi testata fattura
		If _suppressWarnings Then Exit Sub
		Call SelectCustomerFromSearch()
		'-
		'SE PER CASO SI E' GIA' PASSATO NEL CASO TOP_OUT NON C'è BISOGNO DI EFFETTUARLO NUOVAMENTE.
		If _attachmentLockedByPdf = True Then
		Else
			Call UpdateReminderVisibility()
		End If
		'-verifica quali righe sono piene e aggiungi
		'-codice articolo alla fine
		'
		'OTTIMIZZAZIONE VELOCITA' TOLGO LE EOF IF CHE SONO STUPIDE.
		'SE SIAMO NELLA SITUAZIONE 2 GIA' ESEGUITA NON FA VEDERE TUTTO BIANCO
		'- quindi se l'art non è vuoto......
		Dim i As Integer, TmpVd As String, Trovato As Boolean, Indice As Integer
		If _contactRole = "" Then
		Else
			'- CERCO QUESTO PRODOTTO NELLA GRIGLIA PER TASTO PIù
			Indice = 0 'preimposto un indice caricando la riga 0
			Trovato = False
			' The scan stops at the first matching row or the first empty row, so a matching code
			' below an empty row is not found and the article goes into the empty row instead.
			For i = 0 To flexFatture.RowCount - 1
				' Each code is trimmed, padded with spaces and cut to 13 characters before
				' comparison, so _contactRole must already be in that padded 13-character form:
				' "ABC" only matches "ABC" followed by ten spaces.
				TmpVd = Mid(Trim(flexFatture.get_TextMatrix(i, 0)) & Space(13), 1, 13)
				'- SE L'ho TROVATO GIA' IN GRIGLIA LO IGNORO.......
				If _contactRole = TmpVd Then
					Trovato = True
					Exit For
					'- SE NON L'HO TROVATO MI RICORDO LA PRIMA CELLA LIBERA .....ESCLUDO LE RIGHE PIENE
				Else
					If Trim(TmpVd) = "" Then
						'- CARICO IL CODICE ARTICOLO IN GRIGLIA
						Call flexFatture.set_TextMatrix(i, 0, _contactRole)
						Indice = i
						Exit For
					End If
				End If
			Next i
			If Trovato Then
				'- NON AGGIUNGO NULLA IN GRIGLIA
			Else
				Call LoadInvoiceRows(CShort(Indice), False)
			End If
			' Cleared after use so the next call does not add the same article again.
			_contactRole = ""
		End If
	End Sub
	Private Sub ReplaceMatchingRecords()
		Dim TmpNumDoc As String
		Dim NumDelClienteInMovements As String
		TmpNumDoc = Trim(InvoiceNumberBox.Text)
		' This returns before any table is opened, so no sx_Close is needed on this path.
		If txtCliente.Text = "" Then Exit Sub
		'
		'-scandisci la TMP_FT_TESTATA in base a cod clienti e numdoc.
		'- se riscontri almeno un doc dello stesso utente con lo stesso numero documento setta la variabile booleana x lo stampaggio.
		Call Data.BatchRunner.ProcessMovementsBatch(StringTable.GetString2(70), True)
		Call sx_SetOrder(sx_TagArea(StringTable.GetString2(61350)))
		' sx_Seek returns nonzero when the customer is found. If it is not found, no record is
		' changed.
		If sx_Seek(txtCliente.Text) <> 0 Then
			' Records whose first field read is not blank are skipped. Among the rest, each one
			' whose number equals the invoice number is blanked and committed on its own, and the
			' first one with a different number ends the walk, as do the next customer's first
			' record and end of file.
			While sx_GetString(StringTable.GetString2(29648)).Trim() = Trim(txtCliente.Text)
				If sx_GetString(StringTable.GetString2(93946)).Trim() = "" Then
					NumDelClienteInMovements = sx_GetString(StringTable.GetString2(93306)).Trim()
					' An empty invoice number matches records whose number is already blank, and
					' those are rewritten blank.
					If NumDelClienteInMovements = TmpNumDoc Then
						Call sx_Replace(StringTable.GetString2(93306), CType(1024, Short), ApolloFormatting.ByteConverter.ToDefaultBytes(""))
						Call sx_Commit()
					Else
						Exit While
					End If
				End If
				Call sx_Skip(1)
				If sx_Eof() <> 0 Then Exit While
			End While
		End If
		Call sx_Close()
	End Sub
End Class
End Namespace
