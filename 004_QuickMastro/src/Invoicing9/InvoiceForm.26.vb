' Loads one stored invoice into the form: a keyed record table is opened, positioned on the number
' typed in InvoiceNumberBox, and its header fields, four payment installments, fixed-width item
' lines, totals and flag strings are copied into controls, the flexFatture grid and the
' _invoiceRows, AmountList and PackageCounts arrays. Further lookups in other tables then fill in
' the payment description, replace coded values in grid column 11, and resolve an agent named
' inside the third note. Each table is opened, read and closed before the next one is used,
' because every sx_ call works on whichever table is currently open. The _isBusy flag is saved on
' entry and restored on both exit paths.
Imports Apollo.ApolloAPI
Imports UC_FLEXGRID.UC_DataGridView
Imports Resources2.StringTable
Imports Formatting.AmountFormatter

Imports System.Drawing.Printing
Imports System.Data.OleDb


Namespace Invoicing9
Partial Friend Class InvoiceForm
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Expects SearchMode to be 1 to 4; each value opens a different table for the seek below, and
	''' no branch opens one for any other value.
	''' </summary>
	Private Sub LoadInvoice()
		chkNoScadAliq.Checked = False
		Dim NoteText As String
		Dim cFilter As String
		Dim CombancaUT As Decimal
		Dim cWhat, cDescrivo As String
		Dim FlxFat As UC_FLEXGRID.UC_DataGridView
		Dim cRigaFinale As String
		Dim nAddElem As Integer
		Dim cElemVet, cElemVet1, cValoreE As String
		Dim nTotRata As Decimal
		Dim cValuta As String
		Dim cCliente As String
		Dim cdDato As String
		Dim k, i As Integer
		Dim cValore0 As String
		Dim FlxOrd As UC_FLEXGRID.UC_DataGridView
		Dim cBusta, cLOOKCLI As String
		Dim cRAGSKFAC As String
		Dim iTtransf As Integer
		Dim ImponRifContrib, ImponRifRiva, ImponRifRitaAcc As Decimal
		Dim cGgConnagCodice, cGgNome, cGgLogoCatName As String

		Dim cFlagContrib As String
		Dim cDirectAliq As Decimal


		Dim wasBusy As Boolean

		' wasBusy keeps the caller's state so that nested calls leave _isBusy unchanged; it also
		' keeps the not-found message from appearing while another operation is already running.
		wasBusy = _isBusy
		_isBusy = True
		cLOOKCLI = ""

		Select Case SearchMode
			Case 1
				Data.BatchRunner.RunTertiaryScanWithRetry("", True)
			Case 2
				Data.BatchRunner.RunQuaternaryScanWithRetry("", True)
			Case 3
				Data.BatchRunner.RunQuinaryScanWithRetry("", True)
			Case 4
				Data.BatchRunner.RunSenaryScanWithRetry("", True)
		End Select
		Dim cSiglaNUM As String
		Dim cSiglaNUMATT As String
		Dim ATTnumFatt As Object
		' When characters 7 to 10 of the two app-state strings match, a filter is applied to the
		' table and the resulting record count is kept in ATTnumFatt; only the filter string
		' assigned last, built from those four characters, reaches sx_SetFilter.
		If Mid(SessionState.AppState.CurrencySymbol, 7, 4) = Mid(SessionState.AppState.CurrencyCode, 7, 4) Then
			cSiglaNUM = GetString2(54502) & SessionState.AppState.ClientNote
			cSiglaNUMATT = GetString2(1978) & Mid(cSiglaNUM, 1, 2) & GetString2(684) & Mid(cSiglaNUM, 4, 2) & GetString2(684) & Mid(cSiglaNUM, 7, 4) & GetString2(1978)
			cFilter = GetString2(54522) & cSiglaNUMATT & GetString2(54702)
			cWhat = Mid(SessionState.AppState.CurrencyCode, 7, 4)
			cFilter = GetString2(55278) & cWhat & GetString2(1978)

			sx_SetFilter(cFilter)
			ATTnumFatt = sx_QueryRecCount()
		End If


		' A zero result from sx_Seek means no matching record: the table is closed,
		' FormattedNumber is cleared and the busy state is restored before returning, so nothing
		' else on the form gets reloaded.
		If sx_Seek(InvoiceNumberBox.Text) = 0 Then
			sx_Close()

			FormattedNumber = ""
			If (Not (wasBusy)) Then
				QuickMastro.MsgBoxOverrides.MsgBox(GetString2(97816) & InvoiceNumberBox.Text & GetString2(97910) & SearchMode.ToString, MsgBoxStyle.Critical, GetString2(1720))
				Call InvoiceNumberBox.Focus()
			End If
			_isBusy = wasBusy

			Exit Sub
		Else
			Dim nRow As Integer
			nRow = 0
			Dim cRagS As String


			' Reads consecutive records whose key field equals FormattedNumber, each supplying 16
			' item lines; nRow advances by 15 per record and the nRow < 1465 test allows at most
			' 98 records (nRow 0, 15, … 1455).
			Do
				cRagS = Trim(sx_GetString(GetString2(29616)))

				If (cRagS = FormattedNumber And nRow < 1465) Then


					txtChange_Val.Text = Str(sx_GetDouble(GetString2(56436)))
					' A zero or non-numeric stored value is shown as a fixed table string rather
					' than 0.
					If Val(txtChange_Val.Text) = 0 Then txtChange_Val.Text = GetString2(16796)
					txtCliente.Text = sx_GetString(GetString2(29648)).Trim()
					cLOOKCLI = sx_GetString(GetString2(97938)).Trim()

					mskDeskConto.Text = sx_GetString(GetString2(29926)).Trim()

					mskDeskContoExtra.Text = sx_GetString(GetString2(91086)).Trim()
					_txtIndirizzo_0.Text = sx_GetString(GetString2(91106)).Trim()
					_txtIndirizzo_1.Text = sx_GetString(GetString2(91130)).Trim()
					_txtIndirizzo_2.Text = sx_GetString(GetString2(91154)).Trim()

					AttachmentName = sx_GetString(GetString2(97532)).Trim()
					cRAGSKFAC = Trim(sx_GetString(GetString2(73486))).Trim()

					CeeBox2.Text = sx_GetString(GetString2(94630)).Trim()

					txtDestina0.Text = sx_GetString(GetString2(91178)).Trim()
					txtDestina1.Text = sx_GetString(GetString2(91198)).Trim()
					txtIndirizzoDesti0.Text = sx_GetString(GetString2(91218)).Trim()
					txtIndirizzoDesti1.Text = sx_GetString(GetString2(91240)).Trim()
					txtIndirizzoDesti2.Text = sx_GetString(GetString2(91262)).Trim()
					cmbPagamento.Text = sx_GetString(GetString2(90406)).Trim()

					txtCodPagamento.Text = sx_GetString(GetString2(90428)).Trim()
					cmbVettore.Text = sx_GetString(GetString2(85936)).Trim()
					txtDataSped.Text = sx_GetString(GetString2(94650)).Trim()
					' Exactly one of the two option buttons is checked, depending on whether this
					' field equals table string 106.
					If cRAGSKFAC = GetString2(106) Then
						optENASARCO.Checked = True
					Else
						optContribIntegrativo.Checked = True
					End If
					' The four installment slots are read from field names built from a prefix
					' plus 1 to 4; an empty date clears the slot's check box and shows the current
					' date with a default amount, otherwise the stored date and amount (two
					' decimals) are shown.
					For nAddElem = 0 To 3
						cElemVet = GetString2(91072) & (nAddElem + 1).ToString 'LEGGI SCADENZE e /o RATE
						cElemVet1 = GetString2(91760) & (nAddElem + 1).ToString 'LEGGI VALORI DELLE 4 RATE
						cValoreE = sx_GetString(cElemVet).Trim()
						nTotRata = sx_GetDouble(cElemVet1)
						If cValoreE = "" Then
							If nAddElem = 0 Then
								chkScade0.Checked = False
								txtScade0.Text = SessionState.AppState.CurrentDateTimeText
								txtRataScad0.Text = GetString2(31134)
							End If
							If nAddElem = 1 Then
								chkScade1.Checked = False
								txtScade1.Text = SessionState.AppState.CurrentDateTimeText
								txtRataScad1.Text = GetString2(31134)
							End If
							If nAddElem = 2 Then
								chkScade2.Checked = False
								txtScade2.Text = SessionState.AppState.CurrentDateTimeText
								txtRataScad2.Text = GetString2(31134)
							End If
							If nAddElem = 3 Then
								chkScade3.Checked = False
								txtScade3.Text = SessionState.AppState.CurrentDateTimeText
								txtRataScad3.Text = GetString2(31134)
							End If
						Else
							If nAddElem = 0 Then
								chkScade0.Checked = True
								txtScade0.Text = cValoreE
								txtRataScad0.Text = FormatDecimal(nTotRata, 2)
							End If
							If nAddElem = 1 Then
								chkScade1.Checked = True
								txtScade1.Text = cValoreE
								txtRataScad1.Text = FormatDecimal(nTotRata, 2)
							End If
							If nAddElem = 2 Then
								chkScade2.Checked = True
								txtScade2.Text = cValoreE
								txtRataScad2.Text = FormatDecimal(nTotRata, 2)
							End If
							If nAddElem = 3 Then
								chkScade3.Checked = True
								txtScade3.Text = cValoreE
								txtRataScad3.Text = FormatDecimal(nTotRata, 2)
							End If
						End If
					Next 'prendo le 4 rate
					' The document type field decides between the invoice and the note option; any
					' value other than the expected one counts as a note.
					If sx_GetString(GetString2(61138)) = GetString2(50566) Then
						optFattura.Checked = True
						optNota.Checked = False
					Else
						optFattura.Checked = False
						optNota.Checked = True
					End If

					txtDataDoc.Text = sx_GetString(GetString2(29676))
					cmbPagamento.Text = sx_GetString(GetString2(90406))


					txtNOTE1.Text = sx_GetString(GetString2(29694)).Trim()
					txtNOTE2.Text = sx_GetString(GetString2(91306)).Trim()
					txtNOTE3.Text = sx_GetString(GetString2(91320)).Trim()

					txtCodFiscale.Text = sx_GetString(GetString2(29946)).Trim()
					txtPIVA.Text = sx_GetString(GetString2(29970)).Trim()


					txtConsegnaRichiesta.Text = sx_GetString(GetString2(100064)).Trim()
					txtConsegnaPrevista.Text = sx_GetString(GetString2(100086)).Trim()
					txtRiferimento.Text = sx_GetString(GetString2(100106)).Trim()


					TotalQuantityBox2.Text = sx_GetString(GetString2(94822)).Trim()
					'  ************ qua riempio il FLEX
					For k = nRow To nRow + 15
						' i runs 1 to 16 for every record while k is the grid row; for the second
						' record nRow is 15, so k runs 15 to 30.
						i = 1 + (k - nRow)
						FlxFat = flexFatture
						' Each item line is one fixed-width string named by a prefix plus i
						' formatted with table string 498; positions are 1-13 code, 14-83
						' description, 84-99 price, 100-109, 115-119, flag at 120, 121-136,
						' 137-152, 153-159, flag at 160, and 161-167.
						cRigaFinale = sx_GetString(GetString2(29806) & i.ToString(GetString2(498)))
						_invoiceRows(i).Field1 = Trim(Mid(cRigaFinale, 1, 13))
						_invoiceRows(i).Field2 = Trim(Mid(cRigaFinale, 14, 70))

						' An empty code marks an unused line: text fields are blanked, both flags
						' take table string 1580, and amount and package count become zero so
						' later columns show blank.
						If Trim(_invoiceRows(i).Field1) = "" Then
							_invoiceRows(i).Field3 = ""
							_invoiceRows(i).Field4 = ""
							_invoiceRows(i).Field12 = ""


							_invoiceRows(i).Field6 = ""
							_invoiceRows(i).Field7 = GetString2(1580)
							_invoiceRows(i).Field8 = ""
							_invoiceRows(i).Field10 = ""
							_invoiceRows(i).Field9 = ""
							_invoiceRows(i).Field11 = GetString2(1580)
							AmountList(i) = 0
							PackageCounts(i) = 0

						Else
							AmountList(i) = sx_GetDouble(GetString2(29994) & Str(i).Trim())
							PackageCounts(i) = ParseRoundedInt(sx_GetString(GetString2(29026) & i.ToString(GetString2(498))))
							_invoiceRows(i).Field3 = FormatDecimal(Val(Mid(cRigaFinale, 84, 16)), 2)

							' When the numeric field at 100 is non-zero, the value at 137 is
							' formatted to two decimals; otherwise it is copied raw, padding
							' included.
							If Val(Mid(cRigaFinale, 100, 10)) <> 0 Then
								_invoiceRows(i).Field4 = Trim(Mid(cRigaFinale, 100, 10))
								_invoiceRows(i).Field10 = FormatDecimal(Val(Mid(cRigaFinale, 137, 16)), 2)
							Else
								_invoiceRows(i).Field4 = Trim(Mid(cRigaFinale, 100, 10))
								_invoiceRows(i).Field10 = Mid(cRigaFinale, 137, 16)
							End If




							_invoiceRows(i).Field12 = NormalizeDecimalText(Val(Mid(cRigaFinale, 161, 7)))
							_invoiceRows(i).Field6 = Trim(Mid(cRigaFinale, 115, 5))
							If Mid(cRigaFinale, 120, 1) = GetString2(1580) Then
								_invoiceRows(i).Field7 = GetString2(1580)
							Else
								_invoiceRows(i).Field7 = GetString2(16796)
							End If
							' This value uses the number of decimals held in PaymentTermsDays
							' instead of a fixed two.
							_invoiceRows(i).Field8 = FormatDecimal(Val(Mid(cRigaFinale, 121, 16)), SessionState.AppState.PaymentTermsDays)
							_invoiceRows(i).Field9 = Trim(Mid(cRigaFinale, 153, 7))
							If Mid(cRigaFinale, 160, 1) = GetString2(1580) Then
								_invoiceRows(i).Field11 = GetString2(1580)
							Else
								_invoiceRows(i).Field11 = GetString2(16796)
							End If
						End If

						' The stored field order differs from the grid's column order, so each
						' field is placed into its own column index.
						FlxFat.TextMatrix(k, 0) = _invoiceRows(i).Field1

						FlxFat.TextMatrix(k, 1) = _invoiceRows(i).Field2
						' PREZZO
						FlxFat.TextMatrix(k, 5) = Trim(_invoiceRows(i).Field3)

						FlxFat.TextMatrix(k, 6) = Trim(_invoiceRows(i).Field4)
						FlxFat.TextMatrix(k, 7) = Trim(_invoiceRows(i).Field10)
						FlxFat.TextMatrix(k, 2) = Trim(_invoiceRows(i).Field12)

						FlxFat.TextMatrix(k, 3) = _invoiceRows(i).Field6
						' PREZZO NETTO

						FlxFat.TextMatrix(k, 4) = Trim(_invoiceRows(i).Field8)
						' CONTENITORE IVA
						If _invoiceRows(i).Field7 = GetString2(1580) Then
							FlxFat.TextMatrix(k, 9) = GetString2(1580)
						Else
							FlxFat.TextMatrix(k, 9) = GetString2(8578)
						End If

						If _invoiceRows(i).Field11 = GetString2(1580) Then
							FlxFat.TextMatrix(k, 10) = GetString2(1580)
						Else


							' ENASARCO

							FlxFat.TextMatrix(k, 10) = GetString2(8578)
						End If
						FlxFat.TextMatrix(k, 8) = _invoiceRows(i).Field9

						If AmountList(i) <> 0 Then
							FlxFat.TextMatrix(k, 11) = FormatDecimal(AmountList(i), 2)
						Else
							FlxFat.TextMatrix(k, 11) = ""
						End If

						' Column 13 stays blank for lines with no code or whose code equals table
						' string 30530; all other lines show the package count.
						If Trim(FlxFat.TextMatrix(k, 0)) = Trim(GetString2(30530)) Or Trim(FlxFat.TextMatrix(k, 0)) = "" Then
							FlxFat.TextMatrix(k, 13) = ""
						Else
							FlxFat.TextMatrix(k, 13) = Str(PackageCounts(i))
						End If

						FlxFat = Nothing
					Next 'Carico le prime 15 righe del corpo fattura

					txtNonImponibile.Text = FormatDecimal(sx_GetDouble(GetString2(30010)), 2)
					txtIVA.Text = FormatDecimal(sx_GetDouble(GetString2(28908)), 2)
					txtImponibile.Text = FormatDecimal(sx_GetDouble(GetString2(30032)), 2)
					txtTotFattura.Text = FormatDecimal(sx_GetDouble(GetString2(30056)), 2)

					txtRitenuta.Text = FormatDecimal(sx_GetDouble(GetString2(91512)), 2)
					txtContributi.Text = FormatDecimal(sx_GetDouble(GetString2(91532)), 2)
					txtRivalsa.Text = FormatDecimal(sx_GetDouble(GetString2(91556)), 2)


					' CombancaUT keeps the net amount after the loop, because the installment
					' percentages at the end divide by it.
					CombancaUT = sx_GetDouble(GetString2(91574))
					txtNetto.Text = FormatDecimal(CombancaUT, 2)


					txtAliqRitAcc.Text = sx_GetString(GetString2(91588)).Trim()
					txtAliqRivalsa.Text = sx_GetString(GetString2(91606)).Trim()
					txtAliqContrib.Text = sx_GetString(GetString2(91624)).Trim()
					txtAliqIVA.Text = sx_GetString(GetString2(91646)).Trim()


					'leggo Banca oE LA TRASFORMO IN INDICE
					iTtransf = Val(sx_GetString(GetString2(91334)).Trim())

					If iTtransf = 0 Then iTtransf = 1
					'Ho trovato l'indice della banca corrispondente ai dati letti dal disco
					If cmbContoBancarioPG.Items.Count > iTtransf - 1 Then cmbContoBancarioPG.SelectedIndex = iTtransf - 1


					NetTotal = sx_GetDouble(GetString2(94956))
					DiscountTotal = sx_GetDouble(GetString2(94980))

					WithholdingTotal = sx_GetDouble(GetString2(91488))


					TaxableTotal = sx_GetDouble(GetString2(91664))
					IvaTotal = sx_GetDouble(GetString2(91688))

					txtImponibileRivalsa.Text = FormatDecimal(WithholdingTotal, 2)
					ClientNote = sx_GetString(GetString2(59848))
					cFlagContrib = sx_GetString(GetString2(91712))

					cdDato = sx_GetString(GetString2(91736))

					' cdDato and cFlagContrib hold one digit per flag; a character equal to 1
					' checks the box, anything else clears it, e.g. cdDato "101" checks chkRivRit
					' and chkRivContrib and clears chkRivIVA.
					If Val(Mid(cdDato, 1, 1)) = 1 Then chkRivRit.Checked = True Else chkRivRit.Checked = False

					If Val(Mid(cdDato, 2, 1)) = 1 Then chkRivIVA.Checked = True Else chkRivIVA.Checked = False

					If Val(Mid(cdDato, 3, 1)) = 1 Then chkRivContrib.Checked = True Else chkRivContrib.Checked = False

					If Val(Mid(cFlagContrib, 1, 1)) = 1 Then chkContriRit.Checked = True Else chkContriRit.Checked = False

					If Val(Mid(cFlagContrib, 2, 1)) = 1 Then chkContrIVA.Checked = True Else chkContrIVA.Checked = False

					' The same field feeds both this box and chkSplitPayment below, each checked
					' only when the field equals its own table string.
					If sx_GetString(GetString2(77356)) = GetString2(16796) Then chkIVAEsigDiff.Checked = True Else chkIVAEsigDiff.Checked = False



					If sx_GetString(GetString2(77356)) = GetString2(106) Then chkSplitPayment.Checked = True Else chkSplitPayment.Checked = False


					If sx_GetString(GetString2(77498)) = GetString2(16796) Then chkTrattContrib.Checked = True Else chkTrattContrib.Checked = False

					ImponRifContrib = sx_GetDouble(GetString2(77926))


					' FormatDecimalField writes its text into cValore0, which is then copied to
					' the box; the same variable is reused for the next two values.
					Calculation.DecimalFieldFormatter.FormatDecimalField(ImponRifContrib, cValore0, 6, 2)
					txtAliqRifContrib.Text = cValore0

					ImponRifRiva = sx_GetDouble(GetString2(77950))

					Calculation.DecimalFieldFormatter.FormatDecimalField(ImponRifRiva, cValore0, 6, 2)
					txtAliqRifRivalsa.Text = cValore0

					ImponRifRitaAcc = sx_GetDouble(GetString2(77902))
					Calculation.DecimalFieldFormatter.FormatDecimalField(ImponRifRitaAcc, cValore0, 6, 2)
					txtAliqRifRitenuta.Text = cValore0
				Else
					Exit Do
				End If
				' Moves to the next record; a non-zero sx_Eof ends the loop, as does the first
				' record whose key no longer matches.
				sx_Skip(1)
				If sx_Eof() <> 0 Then
					Exit Do
				End If
				nRow = nRow + 15
			Loop

			' The table is closed here whichever way the loop ended.
			sx_Close()


		End If
		' SCRIVO IL PAGAMENTO CHE CI SIA DA qualche parte
		If Trim(txtCodPagamento.Text) <> "" Then
			Data.BatchRunner.OpenReportTertiaryTable("", True)
			If (sx_Seek(Trim(txtCodPagamento.Text)) <> 0) Then
				txtDeskCodPagamento.Text = sx_GetString(GetString2(44606)).Trim()
			Else
				txtDeskCodPagamento.Text = ""
			End If
			sx_Close()
		End If
		ArticleFilter = ""

		' The attachment buttons appear only when the record named an attachment.
		If Trim(AttachmentName) = "" Then
			cmdEraseAllegato.Visible = False
			cmdShowAllegato.Visible = False

		Else
			cmdEraseAllegato.Visible = True
			cmdShowAllegato.Visible = True

		End If

		Data.BatchRunner.OpenReportExtraColumnBHTable("", True)

		' Sets the order of the newly opened table to the tag named by table string 30080 before
		' the grid scan below.
		sx_SetOrder(sx_TagArea(GetString2(30080)))
		FlxFat = flexFatture
		Dim Rwc As Integer
		For Rwc = 0 To FlxFat.RowCount - 1
			If Trim(FlxFat.TextMatrix(Rwc, 0)) <> "" Then
				cValuta = Trim(FlxFat.TextMatrix(Rwc, 11))

				'in cValuta hanno inserito il conto per sbaglio
				If Val(cValuta) > 500 Then
					cDirectAliq = Val(cValuta) - 500
					cBusta = Formatting.AmountFormatter.FormatDecimal(cDirectAliq)
					sx_Select(Data.BatchRunner.QuaternaryCursor)
					If sx_Seek(cBusta) = 0 Then
						QuickMastro.MsgBoxOverrides.MsgBox(GetString2(30088) & Str(cDirectAliq), MsgBoxStyle.Critical, GetString2(1720))

						'conto sconosciuti
						cValuta = GetString2(30292)
						cCliente = ""
					Else
						cCliente = sx_GetString(GetString2(30308)).Trim()
						cValuta = sx_GetString(GetString2(30328)).Trim()

					End If

					FlxFat.TextMatrix(Rwc, 11) = cValuta
					FlxFat.TextMatrix(Rwc, 12) = cCliente
				End If
			End If
		Next Rwc
		FlxFat = Nothing


		sx_Close()
		NoteText = Trim(txtNOTE3.Text)
		txtNOTE3.CtlEnabled = True
		' The note is padded with spaces so Mid never runs short; when its first 13 characters
		' equal the marker, the box is locked and the 7 characters starting at position 13 become
		' the key for a two-step lookup, first a code and then a name.
		If Mid(NoteText & Space(40), 1, 13) = GetString2(97962) Then
			txtNOTE3.CtlEnabled = False
			SplitMode = Mid(NoteText & Space(50), 13, 7)
			ExchangeRateText = SplitMode
			cGgConnagCodice = ""
			Data.BatchRunner.RunPrimaryScanWithRetry("", True)
			If (sx_Seek(SplitMode) <> 0) Then
				cGgConnagCodice = sx_GetString(GetString2(94358)).Trim()
			End If
			sx_Close()
			If (cGgConnagCodice <> "") Then


				Data.BatchRunner.RunOrderedPageBatch("", True)
				If (sx_Seek(cGgConnagCodice) <> 0) Then
					cGgNome = sx_GetString(GetString2(31548)).Trim()
					cGgLogoCatName = GetString2(88116) & ExchangeRateText
					txtNOTE3.CtlEnabled = False
					txtNOTE3.Text = cGgLogoCatName
					' The label shows the marker text plus the key, a separator and at most 30
					' characters of the name.
					lblAgente.Text = cGgLogoCatName & GetString2(45662) & Mid(cGgNome, 1, 30)
				End If
				sx_Close()
			End If
		End If


		Dim nRata0, nRata1, nRata2, nRata3 As Decimal

		' Each non-zero installment is shown as a percentage of the net total, e.g. 250 against
		' 1000 gives 25.00; CombancaUT must be non-zero whenever an installment is, since Decimal
		' division by zero throws.
		nRata0 = Val(RoundToDecimals(txtRataScad0.Text, 2))
		nRata1 = Val(RoundToDecimals(txtRataScad1.Text, 2))
		nRata2 = Val(RoundToDecimals(txtRataScad2.Text, 2))
		nRata3 = Val(RoundToDecimals(txtRataScad3.Text, 2))

		If nRata0 <> 0 Then txtAliqRata0.Text = FormatDecimal((nRata0 / CombancaUT) * 100, 2)
		If nRata1 <> 0 Then txtAliqRata1.Text = FormatDecimal((nRata1 / CombancaUT) * 100, 2)
		If nRata2 <> 0 Then txtAliqRata2.Text = FormatDecimal((nRata2 / CombancaUT) * 100, 2)
		If nRata3 <> 0 Then txtAliqRata3.Text = FormatDecimal((nRata3 / CombancaUT) * 100, 2)

		' After the invoice itself, the customer destinations are loaded, and then the order and
		' quote grids are filled by SearchMode with FormattedNumber plus a fixed suffix as the
		' key.
		LoadCustomerDestinations()

		cDescrivo = FormattedNumber & GetString2(330)
		FlxOrd = flexOrdini
		Lookup.ScheduleHelper.LoadGridRows(SearchMode, cDescrivo, FlxOrd)
		FlxOrd = flexPreventivi
		Lookup.ScheduleHelper.FillGridRows(SearchMode, cDescrivo, FlxOrd)

		' Restores the busy state that was in effect on entry.
		_isBusy = wasBusy

	End Sub
End Class
End Namespace
