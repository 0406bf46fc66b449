' Splits installment amounts by day count and posts the results into tables that the sx_ work-area
' calls reach through BatchRunner. Each record in the table opened by OpenReportExtraColumnXTable
' holds nine numbered slots (code, amount, start date, due date, paid, accrued, residual, sign,
' link), and every routine walks them with field names built as a base name plus the slot digit.
' ComputeInstallmentShares does the arithmetic; CountEligibleRecords, ApplyBatchUpdates and
' ReconcileRecords call it per slot, and the last two also append paired movement rows in the
' LastIndexThird area. ReconcileRecords calls PurgeExpiredRecords first, and FinalizeBatch removes
' the rows ApplyBatchUpdates tagged. The sx_ calls act on whichever area was selected last, so the
' sx_Select before each read, write or skip keeps it on the intended table.
Imports Apollo.ApolloAPI
Imports QuickMastro
Imports Data
Imports AmountTools.AppHelpers
Imports SessionState
Imports Formatting
Imports ApolloFormatting
Imports CodeUtils
Imports Activation
Imports ProgressDialogs
Imports Resources2

Namespace ReportProcessing
Module RecordProcessor
	''' <summary>
	''' Raw record buffer of 15001 bytes (indices 0 to 15000). ReconcileRecords uses it to copy a
	''' whole archive record into the work table with sx_GetRecord and sx_PutRecord, so a record
	''' must fit in it.
	''' </summary>
	Dim RecordBuffer(15000) As Byte
	''' <summary>
	''' Trimmed key of the record being processed. Its first two characters are compared with
	''' characters 9 and 10 of AppState.CurrencyCode; that string is sliced elsewhere as dd/mm/yyyy,
	''' so those are the year's last two digits.
	''' </summary>
	Dim CurrentKey As Object
	''' <summary>
	''' Running count of appended movement rows. Only ApplyBatchUpdates resets it to zero, and
	''' ReconcileRecords keeps adding to it while returning its own separate count.
	''' </summary>
	Dim Qnt As Integer

	''' <summary>
	''' Counts slots, over every record, whose start date is not after their due date, whose code is
	''' not empty and whose residual is nonzero, and for which ComputeInstallmentShares yields a
	''' positive accrued share. The window handed over starts at the later of the
	''' AppState.CurrencyCode date and the slot start, and ends at the AppState.CurrencySymbol date.
	''' </summary>
	Public Function CountEligibleRecords() As Integer
		Dim risultato As Integer = 0
		Dim w_percentuale As Decimal
		Dim w_giorni As Integer
		Dim w_quota_chiusura, w_quota_saldo As Decimal
		Dim appo As Decimal
		Dim qq As Decimal
		Dim dd, dataCalcolo As DateTime
		Dim diffGiorni As Integer
		Dim dataFine, dataInizio As DateTime
		Dim distanza As Long
		Dim dataRif, dataDoc, scadenza, decorrenza As String
		Dim dtScadenza, dtRif, dtDoc, dtDecorrenza As DateTime
		Dim segno, residuo, maturato, pagato, importo, codice As String
		Dim campoSegno, campoResiduo, campoMaturato, campoPagato, campoScadenza, campoDecorrenza, campoImporto, campoCodice As String
		Dim idx As Integer
		Dim contatore As Integer = 0

		' Opening the table leaves its area selected, so sx_GoTop positions that table.
		BatchRunner.OpenReportExtraColumnXTable(StringTable.GetString2(70), True)
		sx_GoTop()

		Do
			' Reselected before the end test so that the test and the skip at the bottom of the
			' loop act on this table.
			sx_Select(BatchRunner.ReportExtraColumnXArea)
			If sx_Eof() <> 0 Then Exit Do

			' The slot digit is appended with Trim(Str(idx)) because Str gives positive numbers a
			' leading space: Str(3) is " 3", and trimming makes the field name end in "3".
			For idx = 1 To 9
				campoCodice = StringTable.GetString2(93328) & Trim(Str(idx))
				campoImporto = StringTable.GetString2(322758) & Trim(Str(idx))
				campoDecorrenza = StringTable.GetString2(322452) & Trim(Str(idx))
				campoScadenza = StringTable.GetString2(322466) & Trim(Str(idx))
				campoPagato = StringTable.GetString2(322780) & Trim(Str(idx))
				campoMaturato = StringTable.GetString2(322802) & Trim(Str(idx))
				campoResiduo = StringTable.GetString2(322822) & Trim(Str(idx))
				campoSegno = StringTable.GetString2(322742) & Trim(Str(idx))

				codice = sx_GetString(campoCodice).Trim
				importo = sx_GetString(campoImporto)
				pagato = sx_GetString(campoPagato)
				maturato = sx_GetString(campoMaturato)
				residuo = sx_GetString(campoResiduo)
				segno = sx_GetString(campoSegno)
				decorrenza = sx_GetString(campoDecorrenza)
				dataDoc = sx_GetString(StringTable.GetString2(1291108))
				dataRif = sx_GetString(StringTable.GetString2(1302162))
				scadenza = sx_GetString(campoScadenza).Trim

				dtDecorrenza = ParseDate(decorrenza, False)
				dtScadenza = ParseDate(scadenza, False)
				' A slot whose start or due date is not later than the cutoff literal gets a
				' distance of -999, which the next test rejects.
				If dtDecorrenza > #1/1/2000# And dtScadenza > #1/1/2000# Then
					dtDoc = ParseDate(dataDoc, False)
					dtRif = ParseDate(dataRif, False)
					distanza = DateDiff(DateInterval.Day, dtDecorrenza, dtScadenza)
				Else
					distanza = -999
				End If

				' Val of an empty or non-numeric residual is 0, so such slots are skipped too.
				If distanza >= 0 And codice <> "" And Val(residuo) <> 0 Then

					dataInizio = ParseDate(decorrenza, False)
					dataFine = ParseDate(scadenza, False)
					' Picks the later of the AppState.CurrencyCode date and the slot start as the
					' start of the calculation. A slot starting 10 days before that date gives -10
					' and so uses the AppState date.
					diffGiorni = DateDiff(DateInterval.Day, ParseDate(AppState.CurrencyCode, False), dataInizio)

					If diffGiorni < 0 Then
						dataCalcolo = ParseDate(AppState.CurrencyCode, False)
					Else
						dataCalcolo = dataInizio
					End If

					dd = ParseDate(AppState.CurrencySymbol, False)

					qq = Val(importo)
					appo = Val(appo)
					w_quota_saldo = 0
					w_quota_chiusura = 0
					w_giorni = 0
					w_percentuale = 0

					' Arguments are positional: w_quota_saldo receives the residual share and
					' w_quota_chiusura the accrued share. The DateTime values are converted to the
					' String ByRef parameters for the call.
					ComputeInstallmentShares(dataInizio, dataFine, dataCalcolo, dd, qq, w_quota_saldo, w_quota_chiusura, w_giorni, w_percentuale)

					' Each slot with a positive accrued share adds one, so one record can count up
					' to nine times.
					If w_quota_chiusura > 0 And appo = 0 Then
						contatore = contatore + 1
					End If
				End If

			Next idx

			sx_Select(BatchRunner.ReportExtraColumnXArea)
			sx_Skip(1)
		Loop

		' Closes every open area, not only the table opened here.
		sx_CloseAll()
		risultato = contatore

		Return risultato

	End Function

	''' <summary>
	''' Clamps the calculation window inizioCalcolo..fineCalcolo to the window bounded by the
	''' AppState.CurrencyCode and AppState.CurrencySymbol dates and to the period
	''' dataInizio..dataFine, then divides days. Accrued fraction is window days over period days,
	''' both counted inclusively; residual fraction is days from window end to period end over
	''' period days. Example: a 31-day period whose first 10 days form the window gives 10/31 and
	''' 21/31, so 310.00 splits into 100.00 accrued and 210.00 residual. All four dates are ByRef
	''' and can be rewritten for the caller. giorniMaturati is only assigned on the accruing path,
	''' so callers pass it in as 0.
	''' </summary>
	Public Sub ComputeInstallmentShares(ByRef dataInizio As String, ByRef dataFine As String, ByRef inizioCalcolo As String, ByRef fineCalcolo As String, importo As Decimal, ByRef quotaResidua As Decimal, ByRef quotaMaturata As Decimal, ByRef giorniMaturati As Integer, ByRef percMaturata As Decimal)
		' A calculation start earlier than the AppState.CurrencyCode date is moved up to it.
		If DateDiff(DateInterval.Day, ParseDate(inizioCalcolo, False), ParseDate(AppState.CurrencyCode, False)) > 0 Then inizioCalcolo = AppState.CurrencyCode
		' A calculation start later than both the period start and the AppState.CurrencyCode date
		' is pulled back to that AppState date.
		If DateDiff(DateInterval.Day, ParseDate(inizioCalcolo, False), ParseDate(dataInizio, False)) < 0 And DateDiff(DateInterval.Day, ParseDate(inizioCalcolo, False), ParseDate(AppState.CurrencyCode, False)) < 0 Then inizioCalcolo = AppState.CurrencyCode
		' A calculation end earlier than the AppState.CurrencyCode date is raised to it.
		If DateDiff(DateInterval.Day, ParseDate(fineCalcolo, False), ParseDate(AppState.CurrencyCode, False)) > 0 Then fineCalcolo = AppState.CurrencyCode
		' Start and end are then capped at the AppState.CurrencySymbol date.
		If DateDiff(DateInterval.Day, ParseDate(inizioCalcolo, False), ParseDate(AppState.CurrencySymbol, False)) < 0 Then inizioCalcolo = AppState.CurrencySymbol
		If DateDiff(DateInterval.Day, ParseDate(fineCalcolo, False), ParseDate(AppState.CurrencySymbol, False)) < 0 Then fineCalcolo = AppState.CurrencySymbol
		' A period whose end precedes its start is replaced by the whole AppState window.
		If DateDiff(DateInterval.Day, ParseDate(dataInizio, False), ParseDate(dataFine, False)) < 0 Then
			dataInizio = AppState.CurrencyCode
			dataFine = AppState.CurrencySymbol
		End If
		' Likewise a reversed calculation window falls back to the AppState window.
		If DateDiff(DateInterval.Day, ParseDate(inizioCalcolo, False), ParseDate(fineCalcolo, False)) < 0 Then
			inizioCalcolo = AppState.CurrencyCode
			fineCalcolo = AppState.CurrencySymbol
		End If
		' When the period had started by the AppState.CurrencyCode date and the window still
		' reaches that date, the window starts exactly there.
		If DateDiff(DateInterval.Day, ParseDate(dataInizio, False), ParseDate(AppState.CurrencyCode, False)) >= 0 And DateDiff(DateInterval.Day, ParseDate(fineCalcolo, False), ParseDate(AppState.CurrencyCode, False)) <= 0 Then inizioCalcolo = AppState.CurrencyCode
		' A window end past the period end is cut back to the period end.
		If DateDiff(DateInterval.Day, ParseDate(fineCalcolo, False), ParseDate(dataFine, False)) < 0 Then fineCalcolo = dataFine
		' When the period runs at least to the AppState.CurrencySymbol date and the window starts
		' on or after the period start, the window ends at that AppState date.
		If DateDiff(DateInterval.Day, ParseDate(dataFine, False), ParseDate(AppState.CurrencySymbol, False)) <= 0 And DateDiff(DateInterval.Day, ParseDate(inizioCalcolo, False), ParseDate(dataInizio, False)) <= 0 Then fineCalcolo = AppState.CurrencySymbol
		' A period lying wholly inside the AppState window but starting before the calculation
		' start becomes the window itself, so the whole period counts as accrued.
		If DateDiff(DateInterval.Day, ParseDate(inizioCalcolo, False), ParseDate(dataInizio, False)) < 0 And DateDiff(DateInterval.Day, ParseDate(dataInizio, False), ParseDate(AppState.CurrencyCode, False)) <= 0 And DateDiff(DateInterval.Day, ParseDate(dataFine, False), ParseDate(AppState.CurrencySymbol, False)) >= 0 Then
			inizioCalcolo = dataInizio
			fineCalcolo = dataFine
		End If
		' A window that starts before the period, where the period start falls inside the AppState
		' window, is moved up to the period start.
		If DateDiff(DateInterval.Day, ParseDate(inizioCalcolo, False), ParseDate(dataInizio, False)) > 0 And DateDiff(DateInterval.Day, ParseDate(dataInizio, False), ParseDate(AppState.CurrencyCode, False)) <= 0 And DateDiff(DateInterval.Day, ParseDate(dataInizio, False), ParseDate(AppState.CurrencySymbol, False)) >= 0 Then inizioCalcolo = dataInizio

		Dim giorniTotali, giorniResidui As Integer
		Dim fattoreResiduo, fattoreMaturato As Decimal

		' Window ends before the period begins: nothing is accrued and the whole amount stays
		' residual.
		If DateDiff(DateInterval.Day, ParseDate(fineCalcolo, False), ParseDate(dataInizio, False)) > 0 Then
			fattoreMaturato = 0
			fattoreResiduo = 1
			giorniResidui = DateDiff(DateInterval.Day, ParseDate(dataInizio, False), ParseDate(dataFine, False))
		Else
			' The +1 makes both counts inclusive of their end days, so a window from a day to
			' itself counts 1.
			giorniMaturati = DateDiff(DateInterval.Day, ParseDate(inizioCalcolo, False), ParseDate(fineCalcolo, False)) + 1
			giorniTotali = DateDiff(DateInterval.Day, ParseDate(dataInizio, False), ParseDate(dataFine, False)) + 1
			If giorniTotali < 0 Then giorniTotali = 1
			If giorniTotali < 0 Then giorniTotali = 1
			' A period that ended before the AppState.CurrencyCode date is treated as fully
			' accrued.
			If DateDiff(DateInterval.Day, ParseDate(dataFine, False), ParseDate(AppState.CurrencyCode, False)) > 0 Then
				fattoreMaturato = 1
				fattoreResiduo = 0
				giorniResidui = 0
			Else
				' Residual days exclude the window end day, so a window ending on the period end
				' leaves 0 residual days.
				giorniResidui = DateDiff(DateInterval.Day, ParseDate(fineCalcolo, False), ParseDate(dataFine, False))
				If giorniTotali <> 0 Then
					If giorniResidui < 0 Then giorniResidui = 0
					' Caps accrued days at the period length so the fraction never exceeds 1.
					If giorniMaturati > giorniTotali Then giorniMaturati = giorniTotali
					fattoreMaturato = giorniMaturati / giorniTotali
					fattoreResiduo = giorniResidui / giorniTotali
				Else
					fattoreMaturato = 1
					fattoreResiduo = 0
				End If
			End If
		End If

		' Each share is rounded separately with Math.Round's default to-even rule, so accrued plus
		' residual can differ from importo by a cent; ReconcileRecords corrects that difference in
		' one case.
		quotaMaturata = Math.Round(importo * fattoreMaturato, 2)
		quotaResidua = Math.Round(importo * fattoreResiduo, 2)
		percMaturata = Math.Round(100 * fattoreMaturato, 2)
		If giorniMaturati < 0 Then giorniMaturati = 0
	End Sub

	''' <summary>
	''' Returns an empty string at once if the LicenseChecks test fails. Otherwise a first pass
	''' rewrites accrued and residual for each dated slot and sets two flags. Only if a flag is set,
	''' a second pass finds or creates an account record for each qualifying slot, appends one
	''' movement row, and stores the account code in the slot's link field. The result is Qnt
	''' formatted with the pattern "0000000 ".
	''' </summary>
	Public Function ApplyBatchUpdates(Periodo As String, ByVal ultima_data As String) As String
		Dim codiceConto, contoBanca2, contoBanca1, contoCliente2, contoCliente1, fmtScadenza, fmtDecorrenza As String
		Dim RISULTATO As String = ""

		If Not LicenseChecks.IsFieldEditable(StringTable.GetString2(297566), True) Then Return RISULTATO

		Dim parte5, parte4, parte3, parte2, parte1, dataTesto, dataDocTesto, tipoMovimento, ultimoNumero, progressivo, statoConto, descrEsistente As String
		Dim nuovoConto As Integer
		Dim conto2, conto1, mastro, descrConto, descrizione, descrTrovata, codiceTrovato, chiaveRicerca As String
		Dim valMaturato As Decimal
		Dim campoRif, rifTestata As String
		Dim trovatoBanca, trovatoCliente As Integer
		Dim mastroBanca, mastroCliente As String
		Dim valResiduo As Decimal
		Dim testoMaturato As String
		Dim percMaturata As Decimal
		Dim giorniMaturati As Integer
		Dim quotaMaturata, quotaResidua, valPagato, valImporto As Decimal
		Dim fineCalcolo, inizioCalcolo As String
		Dim diffInizio As Decimal
		Dim finePeriodo, inizioPeriodo As String
		Dim giorniPeriodo As Integer
		Dim fmtRif, fmtDoc As String
		Dim scadenza, dataRif, dataDoc, decorrenza As Object
		Dim segno, residuo, maturato, pagato, importo, codice, riferimento As String
		Dim campoCollegamento, campoSegno, campoResiduo, campoMaturato, campoPagato, campoScadenza, campoDecorrenza, campoImporto, campoCodice As String
		Dim idx As Integer
		Dim chiaveRiga As String

		' Every return after this point closes the form before leaving.
		Dim pb1 As New ProgressForm
		pb1.labeltop.Text = "Creazione del piano di ammortamento sulle partite della banca"
		pb1.Text = "Apollo Provider"

		pb1.ProgressBar.Value = 10
		' Shows the percentage of Maximum, truncated; with a Maximum of 100 the label reads " 10%"
		' because Str adds a leading space.
		pb1.labelfondo.Text = Str(Int(pb1.ProgressBar.Value / pb1.ProgressBar.Maximum * 100)) + "%"
		pb1.Show()
		pb1.Refresh()

		' Qnt is reset here, so the returned count covers this run plus anything ReconcileRecords
		' adds to it before the next reset.
		Qnt = 0
		Dim pagBanca As Integer = 0
		Dim chiusoTotale As Int16 = 0

		Dim ct1 As New DateFormatter

		BatchRunner.OpenReportExtraColumnXTable(StringTable.GetString2(70), True)
		sx_GoTop()

		Do
			sx_Select(BatchRunner.ReportExtraColumnXArea)
			If sx_Eof() <> 0 Then Exit Do

			' Read once per record and compared against the year digits of AppState.CurrencyCode
			' for every slot below.
			chiaveRiga = sx_GetString(StringTable.GetString2(320102)).Trim
			For idx = 1 To 9
				campoCodice = StringTable.GetString2(93328) & Trim(Str(idx))
				campoImporto = StringTable.GetString2(322758) & Trim(Str(idx))
				campoDecorrenza = StringTable.GetString2(322452) & Trim(Str(idx))
				campoScadenza = StringTable.GetString2(322466) & Trim(Str(idx))
				campoPagato = StringTable.GetString2(322780) & Trim(Str(idx))
				campoMaturato = StringTable.GetString2(322802) & Trim(Str(idx))
				campoResiduo = StringTable.GetString2(322822) & Trim(Str(idx))
				campoSegno = StringTable.GetString2(322742) & Trim(Str(idx))
				campoCollegamento = StringTable.GetString2(1302266) & Trim(Str(idx))

				riferimento = sx_GetString(campoCollegamento).Trim
				codice = sx_GetString(campoCodice).Trim
				importo = sx_GetString(campoImporto)
				pagato = sx_GetString(campoPagato)
				maturato = sx_GetString(campoMaturato)
				residuo = sx_GetString(campoResiduo)
				segno = sx_GetString(campoSegno)
				decorrenza = sx_GetString(campoDecorrenza)
				dataDoc = sx_GetString(StringTable.GetString2(1291108))
				dataRif = sx_GetString(StringTable.GetString2(1302162))
				scadenza = sx_GetString(campoScadenza).Trim

				' Dates are normalised to YYYYMMDD text before parsing; a slot missing either date
				' gets -999 and is skipped.
				If decorrenza <> "" And scadenza <> "" Then
					fmtDecorrenza = ct1.Format(decorrenza, "YYYYMMDD")
					fmtScadenza = ct1.Format(scadenza, "YYYYMMDD")
					fmtDoc = ct1.Format(dataDoc, "YYYYMMDD")
					fmtRif = ct1.Format(dataRif, "YYYYMMDD")
					giorniPeriodo = DateDiff(DateInterval.Day, ParseDate(fmtDecorrenza, False), ParseDate(fmtScadenza, False))
				Else
					giorniPeriodo = -999
				End If

				If giorniPeriodo >= 0 And codice <> "" Then
					' The period dates become DateTime strings so they can go to the ByRef String
					' parameters of ComputeInstallmentShares.
					inizioPeriodo = CStr(ParseDate(fmtDecorrenza, False))
					finePeriodo = CStr(ParseDate(fmtScadenza, False))
					' Calculation starts at the later of the AppState.CurrencyCode date and the
					' period start, and ends at the AppState.CurrencySymbol date.
					diffInizio = DateDiff(DateInterval.Day, ParseDate(AppState.CurrencyCode, False), ParseDate(inizioPeriodo, False))
					If diffInizio < 0 Then
						inizioCalcolo = CStr(ParseDate(AppState.CurrencyCode, False))
					Else
						inizioCalcolo = CStr(ParseDate(inizioPeriodo, False))
					End If
					fineCalcolo = CStr(ParseDate(AppState.CurrencySymbol, False))
					valImporto = Val(importo)
					valPagato = Val(pagato)
					quotaResidua = 0
					quotaMaturata = 0
					giorniMaturati = 0
					percMaturata = 0
					ComputeInstallmentShares(inizioPeriodo, finePeriodo, inizioCalcolo, fineCalcolo, valImporto, quotaResidua, quotaMaturata, giorniMaturati, percMaturata)
					testoMaturato = AmountFormatter.FormatDecimalPlaces(quotaMaturata, 2)
					valResiduo = quotaResidua
					residuo = AmountFormatter.FormatDecimalPlaces(valResiduo, 2)
					sx_Select(BatchRunner.ReportExtraColumnXArea)
					' The recomputed accrued and residual amounts overwrite the slot's stored
					' values as two-decimal text.
					sx_Replace(campoMaturato, 1024, ByteConverter.ToDefaultBytes(testoMaturato))
					sx_Replace(campoResiduo, 1024, ByteConverter.ToDefaultBytes(residuo))
					' For records whose key starts with the current year digits, a paid amount is
					' cleared in the table and zeroed locally, so the flag tests below treat the
					' slot as unpaid.
					If valPagato <> 0 And Mid(chiaveRiga, 1, 2) = Mid(AppState.CurrencyCode, 9, 2) Then
						valPagato = 0
						sx_Replace(campoPagato, 1024, ByteConverter.ToDefaultBytes(""))
					End If
					sx_Commit()
					' And binds tighter than Or, so this reads (accrued > 0 And unpaid) Or
					' residual > 0.
					If quotaMaturata > 0 And valPagato = 0 Or valResiduo > 0 Then pagBanca = 1
					' Flags a slot that is unlinked, unpaid, has nothing accrued and still has its
					' full amount residual.
					If riferimento = "" And valPagato = 0 And quotaMaturata = 0 And valResiduo = valImporto Then chiusoTotale = 1
				End If
			Next
			sx_Select(BatchRunner.ReportExtraColumnXArea)
			sx_Skip(1)
		Loop
		sx_CloseAll()

		' Indices 0 to 9 exist; only 1 to 9 are filled, one per slot.
		Dim rifRighe(9) As String
		If pagBanca = 1 Or chiusoTotale = 1 Then

			BatchRunner.OpenReportAmountColumnTable(StringTable.GetString2(70), True)
			sx_Go(1)
			' The two three-character master codes come from the first record of that table.
			mastroCliente = sx_GetString(StringTable.GetString2(375088)).Trim
			mastroBanca = sx_GetString(StringTable.GetString2(375110)).Trim
			sx_Close()

			' The exit needs both codes to have a length other than 3; if either has length 3 the
			' run goes on and the lookups below decide.
			If Len(mastroCliente) <> 3 And Len(mastroBanca) <> 3 Then
				pb1.Close()
				MsgBox("Manca il codice Mastro pagamenti Banca e Clienti, Vado in uscita...", MsgBoxStyle.Information, StringTable.GetString2(1720))
				sx_CloseAll()
				Return RISULTATO
			End If

			trovatoCliente = 0
			trovatoBanca = 0

			' Both master codes must be found in this table, each yielding two linked account
			' codes; if either is missing the run stops.
			BatchRunner.OpenReportOutputTextTable("", True)

			If sx_Seek(mastroCliente) <> 0 Then
				contoCliente1 = sx_GetString(StringTable.GetString2(131688)).Trim
				contoCliente2 = sx_GetString(StringTable.GetString2(131700)).Trim
				trovatoCliente = 1
			End If

			If sx_Seek(mastroBanca) <> 0 Then
				contoBanca1 = sx_GetString(StringTable.GetString2(131688)).Trim
				contoBanca2 = sx_GetString(StringTable.GetString2(131700)).Trim
				trovatoBanca = 1
			End If

			sx_Close()
			If trovatoCliente = 0 Or trovatoBanca = 0 Then
				pb1.Close()
				MsgBox("Il codice Mastro non è presente in tabella... Vado in uscita", MsgBoxStyle.Information, StringTable.GetString2(1720))
				sx_CloseAll()
				Return RISULTATO
			End If
			' Tables are reopened in this order. The work areas LastIndexThird, ReportTertiaryTableArea
			' and ReportExtraColumnXArea used below come from these calls.
			BatchRunner.OpenReportOutputTextTable("", True)
			BatchRunner.OpenReportTertiaryTable(StringTable.GetString2(70), True)
			BatchRunner.OpenReportQuantityColumnTable(StringTable.GetString2(70), True)
			BatchRunner.OpenReportExtraColumnXTable(StringTable.GetString2(70), True)
			sx_GoTop()
			Do
				sx_Select(BatchRunner.ReportExtraColumnXArea)
				If sx_Eof() <> 0 Then Exit Do

				' CurrentKey both finds the header below and gates each slot through its year
				' prefix.
				CurrentKey = sx_GetString(StringTable.GetString2(320102)).Trim
				rifTestata = ""
				For idx = 1 To 9
					rifRighe(idx) = ""
				Next
				' Header lookup by record key; when it is not found, the header and per-slot
				' references stay empty and are written as such.
				sx_Select(BatchRunner.LastIndexThird)
				sx_SetOrder(sx_TagArea(StringTable.GetString2(534804)))
				If sx_Seek(CStr(CurrentKey)) <> 0 Then
					rifTestata = sx_GetString(StringTable.GetString2(132866))
					For idx = 1 To 9
						campoRif = StringTable.GetString2(134940) & Trim(Str(idx))
						rifRighe(idx) = sx_GetString(campoRif)
					Next
				End If

				For idx = 1 To 9
					sx_Select(BatchRunner.ReportExtraColumnXArea)
					campoCodice = StringTable.GetString2(93328) & Trim(Str(idx))
					campoImporto = StringTable.GetString2(322758) & Trim(Str(idx))
					campoDecorrenza = StringTable.GetString2(322452) & Trim(Str(idx))
					campoScadenza = StringTable.GetString2(322466) & Trim(Str(idx))
					campoPagato = StringTable.GetString2(322780) & Trim(Str(idx))
					campoMaturato = StringTable.GetString2(322802) & Trim(Str(idx))
					campoResiduo = StringTable.GetString2(322822) & Trim(Str(idx))
					campoSegno = StringTable.GetString2(322742) & Trim(Str(idx))
					campoCollegamento = StringTable.GetString2(1302266) & Trim(Str(idx))
					' Here riferimento is taken from the slot's code field; it serves as the
					' lookup key for the description and as the account of the second movement
					' line.
					riferimento = sx_GetString(campoCodice).Trim
					importo = sx_GetString(campoImporto)
					pagato = sx_GetString(campoPagato)
					maturato = sx_GetString(campoMaturato)
					residuo = sx_GetString(campoResiduo)
					segno = sx_GetString(campoSegno)
					decorrenza = sx_GetString(campoDecorrenza)
					dataDoc = sx_GetString(StringTable.GetString2(1291108))
					scadenza = sx_GetString(campoScadenza).Trim
					valResiduo = Val(residuo)
					valMaturato = Val(maturato)
					valPagato = Val(pagato)

					' A slot is posted only when the record key has the current year prefix, the
					' slot is unpaid, has an accrued or residual amount, has a due date and has a
					' code.
					If Mid(CStr(CurrentKey), 1, 2) = Mid(AppState.CurrencyCode, 9, 2) And valPagato = 0 And (valMaturato <> 0 Or valResiduo <> 0) And scadenza <> "" And riferimento <> "" Then
						chiaveRicerca = riferimento
						codiceTrovato = riferimento
						descrTrovata = ""
						RecordLookup.FindRecord(chiaveRicerca, codiceTrovato, descrTrovata, False)
						descrizione = Trim(descrTrovata)
						' The sign value selects the customer or the bank master code, its two
						' linked accounts and the description prefix.
						If segno = StringTable.GetString2(64) Then
							descrConto = StringTable.GetString2(1303138) & descrizione
							mastro = mastroCliente
							conto1 = contoCliente1
							conto2 = contoCliente2
						Else
							descrConto = StringTable.GetString2(1303166) & descrizione
							mastro = mastroBanca
							conto1 = contoBanca1
							conto2 = contoBanca2
						End If
						nuovoConto = 1
						sx_Select(BatchRunner.ReportTertiaryTableArea)
						sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))
						' Seeks on the first 45 characters of the description. A record matches
						' when its account code starts with the chosen master and descrConto
						' starts with its stored description; the scan continues only over records
						' whose description equals descrConto in full.
						If sx_Seek(Mid(descrConto, 1, 45)) <> 0 Then
							Do
								codiceConto = sx_GetString(StringTable.GetString2(649000)).Trim
								descrEsistente = sx_GetString(StringTable.GetString2(46662)).Trim
								If Mid(codiceConto, 1, 3) = mastro And Mid(descrConto, 1, Len(descrEsistente)) = descrEsistente Then
									nuovoConto = 0
									Exit Do
								End If
								If descrEsistente.Trim <> descrConto.Trim Then
									Exit Do
								End If
								sx_Skip(1)
							Loop Until sx_Eof() <> 0
						End If
						If nuovoConto = 1 Then
							If mastro <> "" And Len(mastro) = 3 Then
								' A new account code is the master plus a string-table suffix.
								' Characters 4 to 7 act as a counter that is incremented until the
								' code is free, in which case a blank record is appended and
								' coded, or its record holds the string-table value in the tested
								' field, in which case that record is reused and overwritten
								' below.
								codiceConto = mastro & StringTable.GetString2(131712)
								sx_Select(BatchRunner.ReportTertiaryTableArea)
								sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
								Do
									If Not sx_Seek(codiceConto) Then
										sx_AppendBlank()
										sx_Replace(StringTable.GetString2(127532), 1024, ByteConverter.ToDefaultBytes(codiceConto))
										Exit Do
									End If
									statoConto = sx_GetString(StringTable.GetString2(44606)).Trim
									If statoConto = StringTable.GetString2(127722) Then
										Exit Do
									End If
									' A -1 from IncrementNumber aborts the run; rows already
									' committed stay in the tables.
									progressivo = AmountFormatter.IncrementNumber(Mid(codiceConto, 4, 4), False)
									If Val(progressivo) = -1 Then
										sx_CloseAll()
										pb1.Close()
										Return RISULTATO
									End If
									codiceConto = mastro & progressivo
								Loop
							Else
								pb1.Close()
								sx_CloseAll()
								' A master code that is empty or not three characters long cannot
								' build an account code, so the run stops with a message.
								MsgBox(StringTable.GetString2(131724) & mastro & StringTable.GetString2(131766), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
								Return RISULTATO
							End If
						End If
						sx_Select(BatchRunner.ReportTertiaryTableArea)
						' A new or reused account record gets the description, zeroed numeric
						' fields and the two accounts linked to its master.
						If nuovoConto = 1 Then
							sx_Replace(StringTable.GetString2(44606), 1024, ByteConverter.ToDefaultBytes(descrConto))
							sx_PutDouble(StringTable.GetString2(127554), 0)
							sx_PutDouble(StringTable.GetString2(127564), 0)
							sx_PutDouble(StringTable.GetString2(127574), 0)
							sx_PutDouble(StringTable.GetString2(127584), 0)
							sx_Replace(StringTable.GetString2(127542), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(46)))
							sx_PutDouble(StringTable.GetString2(127594), 0)
							sx_PutDouble(StringTable.GetString2(127614), 0)
							sx_Replace(StringTable.GetString2(131136), 1024, ByteConverter.ToDefaultBytes(conto1))
							sx_Replace(StringTable.GetString2(131148), 1024, ByteConverter.ToDefaultBytes(conto2))
							sx_PutDouble(StringTable.GetString2(132046), 0)
							sx_Replace(StringTable.GetString2(132070), 1024, ByteConverter.ToDefaultBytes(""))
							sx_Commit()
						End If
						sx_Select(BatchRunner.LastIndexThird)
						sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
						' The next movement number is the last one in that order plus one;
						' IncrementWithLimits returning the string-table sentinel aborts the run.
						sx_GoBottom()
						ultimoNumero = sx_GetString(StringTable.GetString2(134854))
						ultimoNumero = AmountFormatter.NormalizeTextSafe(ultimoNumero)
						ultimoNumero = AmountFormatter.IncrementWithLimits(ultimoNumero)
						If ultimoNumero = StringTable.GetString2(30804) Then
							pb1.Close()
							sx_CloseAll()
							Return RISULTATO
						End If
						sx_Select(BatchRunner.LastIndexThird)
						sx_AppendBlank()
						If segno = StringTable.GetString2(64) Then
							tipoMovimento = StringTable.GetString2(1303196)
						Else
							tipoMovimento = StringTable.GetString2(1303288)
						End If
						dataDocTesto = CStr(dataDoc)
						' ultima_data is sliced as dd/mm/yyyy into ddmmyyyy text.
						dataTesto = Mid(ultima_data, 1, 2) & Mid(ultima_data, 4, 2) & Mid(ultima_data, 7, 4)
						sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(ultimoNumero)))
						sx_Replace(StringTable.GetString2(318028), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(360)))
						sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(dataDocTesto))
						sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(dataTesto))
						sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(tipoMovimento))
						sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(297744)))
						sx_Replace(StringTable.GetString2(134916), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(360)))
						sx_PutInteger(StringTable.GetString2(134974), 0)
						' First movement line: the first 7 characters of the account code, the
						' residual amount left-aligned and padded or cut to 9 characters, the
						' slot's sign, 14 spaces and a constant.
						parte1 = Mid(codiceConto, 1, 7)
						parte2 = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(valResiduo, 9)) & Space(9), 1, 9)
						parte3 = segno
						parte4 = Space(14)
						parte5 = StringTable.GetString2(360)
						sx_Replace(StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(parte1 & parte2 & parte3 & parte4 & parte5))
						sx_Replace(StringTable.GetString2(135248), 1024, ByteConverter.ToDefaultBytes(rifTestata))
						' Second line: the slot code with the same amount and the opposite sign
						' value, so the two lines carry opposite signs.
						parte1 = Mid(riferimento, 1, 7)
						parte2 = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(valResiduo, 9)) & Space(9), 1, 9)
						If segno = StringTable.GetString2(64) Then
							parte3 = StringTable.GetString2(46)
						Else
							parte3 = StringTable.GetString2(64)
						End If
						parte4 = Space(14)
						parte5 = StringTable.GetString2(360)
						sx_Replace(StringTable.GetString2(492996), 1024, ByteConverter.ToDefaultBytes(parte1 & parte2 & parte3 & parte4 & parte5))
						' The header's reference for this slot number goes on the row.
						sx_Replace(StringTable.GetString2(135280), 1024, ByteConverter.ToDefaultBytes(rifRighe(idx)))
						sx_Commit()
						Qnt = Qnt + 1
						sx_Select(BatchRunner.ReportExtraColumnXArea)
						' The account code is stored in the slot's link field; ReconcileRecords
						' only posts slots whose link is filled.
						sx_Replace(campoCollegamento, 1024, ByteConverter.ToDefaultBytes(codiceConto))
						sx_Commit()
					End If
				Next
				sx_Select(BatchRunner.ReportExtraColumnXArea)
				sx_Skip(1)
			Loop

			sx_CloseAll()
		End If

		pb1.Close()
		RISULTATO = ct1.Format(Qnt, "0000000 ")
		Return RISULTATO
	End Function

	''' <summary>
	''' Reads the two master codes and checks both exist, as ApplyBatchUpdates does, then calls
	''' PurgeExpiredRecords. It copies each archive record for Periodo that has a coded slot due on
	''' or after the AppState.CurrencyCode date into the work table, folding accrued into paid on
	''' live slots and blanking the others. A second pass recomputes shares for records whose key
	''' lacks the current year prefix, and a third appends one movement pair per accrued, linked
	''' slot. Returns the number of rows the third pass appended, or 0 on any early exit.
	''' </summary>
	Public Function ReconcileRecords(ByVal Periodo As String, ByRef riferimento As Object) As Integer
		Dim risultato As Integer
		Dim fmtDecorrenza As String, fmtScadenza As String
		Dim parte5, parte4, parte3, parte2, parte1, dataTesto, dataDocTesto, dataOggi, tipoMovimento, ultimoNumero As String
		Dim importoMaturato As Decimal
		Dim codiceRiga, campoCollegamento As String
		Dim differenza, totaleQuote, valPagato, valResiduo As Decimal
		Dim testoMaturato As String
		Dim percMaturata As Decimal
		Dim giorniMaturati As Integer
		Dim quotaMaturata, quotaResidua, valImporto As Decimal
		Dim fineCalcolo, inizioCalcolo, finePeriodo, inizioPeriodo, fmtRif, fmtDoc, dataRif, dataDoc, segno, testoTotale As String
		Dim totale As Decimal
		Dim campoScadenza2, campoDecorrenza2, residuo, maturato, pagato, collegamento, campoSegno, campoResiduo, campoMaturato, campoPagato As String
		Dim giorni As Integer
		Dim scadenza, decorrenza, campoData, importo, campoImporto, codice, campoCodice As String
		Dim idx, contaRighe As Integer
		Dim fileIndice, fileArchivio, contoBanca2, contoBanca1, contoCliente2, contoCliente1 As String
		Dim trovatoBanca, trovatoCliente As Integer
		Dim mastroBanca, mastroCliente As String
		Dim ct1 As New DateFormatter

		' Closes everything so each table below is reopened into a known work area.
		sx_CloseAll()
		BatchRunner.OpenReportAmountColumnTable("", True)
		sx_Go(1)
		mastroCliente = sx_GetString(StringTable.GetString2(375088)).Trim
		mastroBanca = sx_GetString(StringTable.GetString2(375110)).Trim
		sx_Close()

		If Len(mastroCliente) <> 3 And Len(mastroBanca) <> 3 Then
			MsgBox("Manca il codice Mastro pagamenti Banca e Clienti, Vado in uscita...", MsgBoxStyle.Information, StringTable.GetString2(1720))
			sx_CloseAll()
			Return risultato
		End If

		trovatoCliente = 0
		trovatoBanca = 0
		BatchRunner.OpenReportOutputTextTable("", True)
		If sx_Seek(mastroCliente) <> 0 Then
			contoCliente1 = sx_GetString(StringTable.GetString2(131688)).Trim
			contoCliente2 = sx_GetString(StringTable.GetString2(131700)).Trim
			trovatoCliente = 1
		End If
		If sx_Seek(mastroBanca) <> 0 Then
			contoBanca1 = sx_GetString(StringTable.GetString2(131688)).Trim
			contoBanca2 = sx_GetString(StringTable.GetString2(131700)).Trim
			trovatoBanca = 1
		End If
		sx_Close()

		If trovatoCliente = 0 Or trovatoBanca = 0 Then
			MsgBox("Il codice Mastro non è presente in tabella... Vado in uscita", MsgBoxStyle.Information, StringTable.GetString2(1720))
			sx_CloseAll()
			Return risultato
		End If

		risultato = 0
		' Purging runs before the copy, so expired work rows and movement rows from an earlier
		' reconciliation are gone before new ones are added.
		PurgeExpiredRecords()
		' The archive and index file names share the prefix built from AppState parts and Periodo
		' and differ only in their string-table suffix; both files must exist.
		fileArchivio = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonStartText & Periodo & StringTable.GetString2(90252)
		fileIndice = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonStartText & Periodo & StringTable.GetString2(177568)

		If Dir(fileArchivio, FileAttribute.Normal) = "" Then
			MsgBox(StringTable.GetString2(1174098) & fileArchivio & StringTable.GetString2(1174140), MsgBoxStyle.Information, StringTable.GetString2(1720))
			Return risultato
		End If
		If Dir(fileIndice, FileAttribute.Normal) = "" Then
			MsgBox(StringTable.GetString2(1174192) & fileIndice & StringTable.GetString2(1292502) & Periodo, MsgBoxStyle.Information, StringTable.GetString2(1720))
			Return risultato
		End If

		' Retries the open until it succeeds and shows a message after each failure; choosing
		' Cancel in that message ends the reconciliation with nothing copied.
		Do
			' Setting139 receives the archive's work area; 0 means the open failed.
			BatchRunner.Setting139 = sx_Use(fileArchivio, StringTable.GetString2(1292732), 0, 3)
			If BatchRunner.Setting139 <> 0 Then Exit Do
			If MsgBox(StringTable.GetString2(265868) & fileArchivio, MsgBoxStyle.RetryCancel Or MsgBoxStyle.Critical, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then Return risultato
		Loop
		sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))

		' Opening the work table selects it, so the archive is reselected before sx_GoTop.
		BatchRunner.OpenReportExtraColumnXTable(StringTable.GetString2(70), True)
		sx_Select(BatchRunner.Setting139)
		sx_GoTop()

		Do
			sx_Select(BatchRunner.Setting139)
			If sx_Eof() <> 0 Then Exit Do

			' contaRighe becomes 1 if any coded slot is due on or after the AppState.CurrencyCode
			' date, that is a non-negative day difference.
			contaRighe = 0
			For idx = 1 To 9
				campoCodice = StringTable.GetString2(93328) & Trim(Str(idx))
				codice = sx_GetString(campoCodice).Trim
				campoImporto = StringTable.GetString2(322758) & Trim(Str(idx))
				importo = sx_GetString(campoImporto)
				campoData = StringTable.GetString2(322452) & Trim(Str(idx))
				decorrenza = sx_GetString(campoData)
				campoData = StringTable.GetString2(322466) & Trim(Str(idx))
				scadenza = sx_GetString(campoData).Trim
				If scadenza <> "" Then
					fmtScadenza = ct1.Format(scadenza, "YYYYMMDD")
					giorni = DateDiff(DateInterval.Day, ParseDate(AppState.CurrencyCode, False), ParseDate(fmtScadenza, False))
				Else
					giorni = -999
				End If
				If giorni >= 0 And codice <> "" Then contaRighe = 1
			Next

			If contaRighe = 1 Then
				sx_Select(BatchRunner.Setting139)
				' The archive record is copied byte for byte through RecordBuffer into a newly
				' appended work-table record.
				sx_GetRecord(RecordBuffer)
				sx_Select(BatchRunner.ReportExtraColumnXArea)
				sx_AppendBlank()
				sx_PutRecord(RecordBuffer)
				sx_Commit()

				' From here on, reads and writes act on the appended copy in ReportExtraColumnXArea, not on
				' the archive.
				For idx = 1 To 9
					campoCodice = StringTable.GetString2(93328) & Trim(Str(idx))
					codice = sx_GetString(campoCodice).Trim
					campoPagato = StringTable.GetString2(322780) & Trim(Str(idx))
					campoMaturato = StringTable.GetString2(322802) & Trim(Str(idx))
					campoResiduo = StringTable.GetString2(322822) & Trim(Str(idx))
					campoSegno = StringTable.GetString2(322742) & Trim(Str(idx))
					campoImporto = StringTable.GetString2(322758) & Trim(Str(idx))
					collegamento = sx_GetString(campoCodice).Trim
					importo = sx_GetString(campoImporto)
					pagato = sx_GetString(campoPagato)
					maturato = sx_GetString(campoMaturato)
					residuo = sx_GetString(campoResiduo)
					campoDecorrenza2 = StringTable.GetString2(322452) & Trim(Str(idx))
					decorrenza = sx_GetString(campoDecorrenza2)
					campoScadenza2 = StringTable.GetString2(322466) & Trim(Str(idx))
					scadenza = sx_GetString(campoScadenza2).Trim

					If scadenza <> "" Then
						fmtDecorrenza = ct1.Format(decorrenza, "YYYYMMDD")
						fmtScadenza = ct1.Format(scadenza, "YYYYMMDD")
						giorni = DateDiff(DateInterval.Day, ParseDate(fmtDecorrenza, False), ParseDate(fmtScadenza, False))
					Else
						giorni = -999
					End If

					' On a live slot with positive residual, accrued is folded into paid: paid
					' 50.00 and accrued 20.00 become paid 70.00 and an empty accrued.
					If giorni >= 0 And scadenza <> "" And codice <> "" And Val(residuo) > 0 Then
						totale = Val(pagato) + Val(maturato)
						testoTotale = AmountFormatter.FormatDecimalPlaces(totale, 2)
						sx_Replace(campoPagato, 1024, ByteConverter.ToDefaultBytes(testoTotale))
						sx_Replace(campoMaturato, 1024, ByteConverter.ToDefaultBytes(""))
						sx_Commit()
					Else
						' Every other slot is blanked field by field; its residual and link fields
						' keep the copied values.
						sx_Select(BatchRunner.ReportExtraColumnXArea)
						campoPagato = StringTable.GetString2(322780) & Trim(Str(idx))
						campoMaturato = StringTable.GetString2(322802) & Trim(Str(idx))
						campoSegno = StringTable.GetString2(322742) & Trim(Str(idx))
						sx_Replace(campoCodice, 1024, ByteConverter.ToDefaultBytes(""))
						sx_Replace(campoImporto, 1024, ByteConverter.ToDefaultBytes(""))
						sx_Replace(campoScadenza2, 1024, ByteConverter.ToDefaultBytes(""))
						sx_Replace(campoDecorrenza2, 1024, ByteConverter.ToDefaultBytes(""))
						sx_Replace(campoPagato, 1024, ByteConverter.ToDefaultBytes(""))
						sx_Replace(campoMaturato, 1024, ByteConverter.ToDefaultBytes(""))
						sx_Replace(campoSegno, 1024, ByteConverter.ToDefaultBytes(""))
						sx_Commit()
					End If
				Next
				sx_Commit()
			End If

			sx_Select(BatchRunner.Setting139)
			sx_Skip(1)
		Loop

		sx_CloseAll()

		' Second pass over the whole work table, including records copied above.
		BatchRunner.OpenReportExtraColumnXTable(StringTable.GetString2(70), True)
		sx_GoTop()

		Do
			sx_Select(BatchRunner.ReportExtraColumnXArea)
			If sx_Eof() <> 0 Then Exit Do

			CurrentKey = sx_GetString(StringTable.GetString2(320102)).Trim
			' Only records whose key does not start with the current year digits are recomputed
			' here.
			If Mid(CStr(CurrentKey), 1, 2) <> Mid(AppState.CurrencyCode, 9, 2) Then
				For idx = 1 To 9
					campoCodice = StringTable.GetString2(93328) & Trim(Str(idx))
					campoImporto = StringTable.GetString2(322758) & Trim(Str(idx))
					campoDecorrenza2 = StringTable.GetString2(322452) & Trim(Str(idx))
					campoScadenza2 = StringTable.GetString2(322466) & Trim(Str(idx))
					campoPagato = StringTable.GetString2(322780) & Trim(Str(idx))
					campoMaturato = StringTable.GetString2(322802) & Trim(Str(idx))
					campoResiduo = StringTable.GetString2(322822) & Trim(Str(idx))
					campoSegno = StringTable.GetString2(322742) & Trim(Str(idx))
					codice = sx_GetString(campoCodice).Trim
					importo = sx_GetString(campoImporto)
					pagato = sx_GetString(campoPagato)
					maturato = sx_GetString(campoMaturato)
					residuo = sx_GetString(campoResiduo)
					segno = sx_GetString(campoSegno)
					decorrenza = sx_GetString(campoDecorrenza2)
					dataDoc = sx_GetString(StringTable.GetString2(1291108))
					dataRif = sx_GetString(StringTable.GetString2(29676))
					scadenza = sx_GetString(campoScadenza2).Trim

					If decorrenza <> "" And scadenza <> "" Then
						fmtDecorrenza = ct1.Format(decorrenza, "YYYYMMDD")
						fmtScadenza = ct1.Format(scadenza, "YYYYMMDD")
						fmtDoc = ct1.Format(dataDoc, "YYYYMMDD")
						fmtRif = ct1.Format(dataRif, "YYYYMMDD")
						giorni = DateDiff(DateInterval.Day, ParseDate(fmtDecorrenza, False), ParseDate(fmtScadenza, False))
					Else
						giorni = -999
					End If

					If giorni >= 0 And codice <> "" Then
						inizioPeriodo = CStr(ParseDate(fmtDecorrenza, False))
						finePeriodo = CStr(ParseDate(fmtScadenza, False))
						' The calculation window here is always the AppState.CurrencyCode to
						' AppState.CurrencySymbol range.
						inizioCalcolo = CStr(ParseDate(AppState.CurrencyCode, False))
						fineCalcolo = CStr(ParseDate(AppState.CurrencySymbol, False))
						valImporto = Val(importo)
						quotaResidua = 0
						quotaMaturata = 0
						giorniMaturati = 0
						percMaturata = 0
						ComputeInstallmentShares(inizioPeriodo, finePeriodo, inizioCalcolo, fineCalcolo, valImporto, quotaResidua, quotaMaturata, giorniMaturati, percMaturata)
						testoMaturato = AmountFormatter.FormatDecimalPlaces(quotaMaturata, 2)
						valResiduo = quotaResidua
						residuo = AmountFormatter.FormatDecimalPlaces(valResiduo, 2)
						valPagato = Val(pagato)
						valImporto = Val(importo)
						' When shares plus paid do not add up to the amount and the residual share
						' is 0, the gap goes into accrued: amount 100.00, paid 30.00 and accrued
						' 100.00 give a difference of -30.00 and an accrued amount of 70.00.
						totaleQuote = quotaResidua + quotaMaturata + valPagato
						If totaleQuote <> valImporto Then
							differenza = Math.Round(valImporto - totaleQuote, 2)
							If valResiduo = 0 Then
								quotaMaturata = quotaMaturata + differenza
								testoMaturato = AmountFormatter.FormatDecimalPlaces(quotaMaturata, 2)
							End If
						End If
						sx_Select(BatchRunner.ReportExtraColumnXArea)
						sx_Replace(campoMaturato, 1024, ByteConverter.ToDefaultBytes(testoMaturato))
						sx_Replace(campoResiduo, 1024, ByteConverter.ToDefaultBytes(residuo))
						sx_Commit()
					End If
				Next
			End If

			sx_Select(BatchRunner.ReportExtraColumnXArea)
			sx_Skip(1)
		Loop

		sx_CloseAll()

		Dim nuoveRighe As Integer = 0
		' risultato stays 0 until the end, so every early return below yields 0 even after rows
		' were appended.
		risultato = nuoveRighe
		' Each of the three tables must open; a failure closes everything and returns 0.
		If Not BatchRunner.OpenReportTertiaryTable(StringTable.GetString2(70), True) Then
			sx_CloseAll()
			Return risultato
		End If
		If Not BatchRunner.OpenReportQuantityColumnTable(StringTable.GetString2(70), True) Then
			sx_CloseAll()
			Return risultato
		End If
		If Not BatchRunner.OpenReportExtraColumnXTable(StringTable.GetString2(70), True) Then
			sx_CloseAll()
			Return risultato
		End If

		sx_Select(BatchRunner.ReportExtraColumnXArea)
		sx_GoTop()
		Do
			sx_Select(BatchRunner.ReportExtraColumnXArea)
			If sx_Eof() <> 0 Then Exit Do

			CurrentKey = sx_GetString(StringTable.GetString2(320102)).Trim
			If Mid(CStr(CurrentKey), 1, 2) <> Mid(AppState.CurrencyCode, 9, 2) Then
				For idx = 1 To 9
					sx_Select(BatchRunner.ReportExtraColumnXArea)
					campoCodice = StringTable.GetString2(93328) & Trim(Str(idx))
					campoImporto = StringTable.GetString2(322758) & Trim(Str(idx))
					campoDecorrenza2 = StringTable.GetString2(322452) & Trim(Str(idx))
					campoScadenza2 = StringTable.GetString2(322466) & Trim(Str(idx))
					campoPagato = StringTable.GetString2(322780) & Trim(Str(idx))
					campoMaturato = StringTable.GetString2(322802) & Trim(Str(idx))
					campoResiduo = StringTable.GetString2(322822) & Trim(Str(idx))
					campoSegno = StringTable.GetString2(322742) & Trim(Str(idx))
					campoCollegamento = StringTable.GetString2(1302266) & Trim(Str(idx))
					codiceRiga = sx_GetString(campoCodice).Trim
					collegamento = sx_GetString(campoCollegamento).Trim
					importo = sx_GetString(campoImporto)
					pagato = sx_GetString(campoPagato)
					maturato = sx_GetString(campoMaturato)
					residuo = sx_GetString(campoResiduo)
					segno = sx_GetString(campoSegno)
					decorrenza = sx_GetString(campoDecorrenza2)
					dataDoc = sx_GetString(StringTable.GetString2(1291108))
					scadenza = sx_GetString(campoScadenza2).Trim
					valPagato = Val(pagato)
					importoMaturato = Val(maturato)
					valResiduo = Val(residuo)
					valImporto = Val(importo)

					' An accrued slot without a link cannot be posted; a warning with the document
					' date turned from ddmmyyyy to dd/mm/yyyy is shown and the loop goes on.
					If collegamento = "" And importoMaturato <> 0 And scadenza <> "" Then
						fmtDoc = Mid(dataDoc, 1, 2) & "/" & Mid(dataDoc, 3, 2) & "/" & Mid(dataDoc, 5, 4)
						MsgBox(StringTable.GetString2(1303382) & fmtDoc & " " & Trim(importo) & StringTable.GetString2(1303506), MsgBoxStyle.Critical, StringTable.GetString2(1720))
					End If

					' A slot is posted only if its link is found in the account table; an unknown
					' link stops the whole run.
					If importoMaturato <> 0 And scadenza <> "" And collegamento <> "" Then
						sx_Select(BatchRunner.ReportTertiaryTableArea)
						sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
						sx_GoTop()
						If sx_Seek(collegamento) = 0 Then
							MsgBox(StringTable.GetString2(1213166) & collegamento & StringTable.GetString2(1292190), MsgBoxStyle.Information, StringTable.GetString2(1720))
							sx_CloseAll()
							Return risultato
						End If
						sx_Select(BatchRunner.LastIndexThird)
						sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
						sx_GoBottom()
						ultimoNumero = sx_GetString(StringTable.GetString2(134854))
						ultimoNumero = AmountFormatter.NormalizeTextSafe(ultimoNumero)
						ultimoNumero = AmountFormatter.IncrementWithLimits(ultimoNumero)
						If ultimoNumero = StringTable.GetString2(30804) Then
							sx_CloseAll()
							Return risultato
						End If
						sx_Select(BatchRunner.LastIndexThird)
						sx_AppendBlank()
						nuoveRighe = nuoveRighe + 1
						If segno = StringTable.GetString2(64) Then
							tipoMovimento = StringTable.GetString2(1303646)
						Else
							tipoMovimento = StringTable.GetString2(1303744)
						End If
						' Both date fields get the AppState.CurrencyCode date sliced from
						' dd/mm/yyyy into ddmmyyyy.
						dataOggi = AppState.CurrencyCode
						dataDocTesto = Mid(dataOggi, 1, 2) & Mid(dataOggi, 4, 2) & Mid(dataOggi, 7, 4)
						dataTesto = Mid(dataOggi, 1, 2) & Mid(dataOggi, 4, 2) & Mid(dataOggi, 7, 4)
						sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(ultimoNumero)))
						sx_Replace(StringTable.GetString2(318028), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(360)))
						sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(dataDocTesto))
						sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(dataTesto))
						sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(tipoMovimento))
						' Rows carry this type value, which PurgeExpiredRecords deletes, so a
						' later reconciliation removes them before posting again.
						sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(1303844)))
						sx_Replace(StringTable.GetString2(134916), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(360)))
						sx_PutInteger(StringTable.GetString2(134974), 0)
						' The pair posts the accrued amount: the slot code with its sign, then the
						' link account with the opposite sign.
						parte1 = Mid(codiceRiga, 1, 7)
						parte2 = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(importoMaturato, 9)) & Space(9), 1, 9)
						parte3 = segno
						parte4 = Space(14)
						parte5 = StringTable.GetString2(360)
						sx_Replace(StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(parte1 & parte2 & parte3 & parte4 & parte5))
						sx_Replace(StringTable.GetString2(135248), 1024, ByteConverter.ToDefaultBytes(""))
						parte1 = Mid(collegamento, 1, 7)
						parte2 = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(importoMaturato, 9)) & Space(9), 1, 9)
						If segno = StringTable.GetString2(64) Then
							parte3 = StringTable.GetString2(46)
						Else
							parte3 = StringTable.GetString2(64)
						End If
						parte4 = Space(14)
						parte5 = StringTable.GetString2(360)
						sx_Replace(StringTable.GetString2(492996), 1024, ByteConverter.ToDefaultBytes(parte1 & parte2 & parte3 & parte4 & parte5))
						sx_Replace(StringTable.GetString2(135280), 1024, ByteConverter.ToDefaultBytes(""))
						sx_Commit()
						' Qnt also grows here, though the function returns nuoveRighe.
						Qnt = Qnt + 1
					End If
				Next
			End If

			sx_Select(BatchRunner.ReportExtraColumnXArea)
			sx_Skip(1)
		Loop

		sx_CloseAll()
		risultato = nuoveRighe
		Return risultato

	End Function

	''' <summary>
	''' Two cleanups: the work table loses rows whose date field is before the AppState.CurrencyCode
	''' date, and the table opened by OpenReportQuantityColumnTable loses rows carrying the type
	''' value ReconcileRecords writes. Each table is packed after marking and then closed; a table
	''' that fails to open is left alone.
	''' </summary>
	Public Sub PurgeExpiredRecords()
		Dim tipoRiga As String

		If BatchRunner.OpenReportExtraColumnXTable(StringTable.GetString2(70), True) Then
			sx_GoTop()
			Do While sx_Eof() = 0
				Dim dataRiga As String = sx_GetString(StringTable.GetString2(258972)).Trim
				If Not dataRiga.Contains("/") And dataRiga.Length >= 8 Then
					' A date stored as ddmmyyyy gets slashes inserted. Shorter values are left
					' as they are.
					dataRiga = dataRiga.Substring(0, 2) & "/" & dataRiga.Substring(2, 2) & "/" & dataRiga.Substring(4, 4)
				End If
				' A negative difference means the row's date is earlier than the
				' AppState.CurrencyCode date.
				Dim la_diff As Integer = DateDiff(DateInterval.Day, ParseDate(AppState.CurrencyCode, False), ParseDate(dataRiga, False))
				If la_diff < 0 Then
					sx_Delete()
				End If
				sx_Skip(1)
			Loop
			' sx_Delete only marks rows; sx_Pack removes the marked rows from the table.
			sx_Pack()
			sx_Close()
		End If
		If BatchRunner.OpenReportQuantityColumnTable(StringTable.GetString2(70), True) Then
			sx_GoTop()
			' Each row is read, deleted and skipped in LastIndexThird, reselected before every
			' call.
			Do While Not sx_Eof()
				sx_Select(BatchRunner.LastIndexThird)
				tipoRiga = sx_GetString(StringTable.GetString2(134900))
				If tipoRiga = StringTable.GetString2(1303844) Then
					sx_Select(BatchRunner.LastIndexThird)
					sx_Delete()
				End If
				sx_Select(BatchRunner.LastIndexThird)
				sx_Skip(1)
			Loop
			sx_Pack()
			sx_Close()
		End If
	End Sub

	''' <summary>
	''' Deletes every row of the quantity-column table with the type value ApplyBatchUpdates writes,
	''' counting them, then subtracts that count from an integer total in the first record of the
	''' table opened by RunUnorderedBatch and stamps AppState.CurrentDateTimeText beside it. The
	''' progress form moves from 1 to 10 to 50 percent and closes at the end.
	''' </summary>
	Public Sub FinalizeBatch()
		' Any runtime error jumps to Errori, which shows the error and resumes at the next
		' statement.
		On Error GoTo Errori
		Dim totaleRighe As Integer
		Dim tipoRiga As String
		Dim righeCancellate As Integer

		Dim pb1 As New ProgressForm
		pb1.labeltop.Text = "Selezione Movimenti immessi con l'impostazione del Piano di Ammortamento"
		pb1.Text = "Informazioni Successive"
		pb1.ProgressBar.Value = 1
		pb1.labelfondo.Text = Str(Int(pb1.ProgressBar.Value / pb1.ProgressBar.Maximum * 100)) + "%"
		pb1.Show()
		pb1.Refresh()

		pb1.ProgressBar.Value = 10
		pb1.labelfondo.Text = Str(Int(pb1.ProgressBar.Value / pb1.ProgressBar.Maximum * 100)) + "%"
		pb1.Show()
		pb1.Refresh()

		BatchRunner.OpenReportQuantityColumnTable(StringTable.GetString2(70), True)
		sx_GoTop()
		righeCancellate = 0
		Do While Not sx_Eof()
			sx_Select(BatchRunner.LastIndexThird)

			tipoRiga = sx_GetString(StringTable.GetString2(134900))
			' righeCancellate counts exactly the rows deleted here, which is the amount subtracted
			' from the stored total.
			If tipoRiga = StringTable.GetString2(297744) Then
				sx_Select(BatchRunner.LastIndexThird)
				sx_Delete()
				righeCancellate = righeCancellate + 1
			End If
			sx_Select(BatchRunner.LastIndexThird)
			sx_Skip(1)
		Loop
		sx_Pack()
		sx_Close()
		pb1.ProgressBar.Value = 50
		pb1.labelfondo.Text = Str(Int(pb1.ProgressBar.Value / pb1.ProgressBar.Maximum * 100)) + "%"
		pb1.Show()
		pb1.Refresh()
		BatchRunner.RunUnorderedBatch(StringTable.GetString2(70), True)
		sx_Go(1)
		' The total is read from the first record; if it does not include the deleted rows, the
		' result can drop below their true count.
		totaleRighe = sx_GetInteger(StringTable.GetString2(134990))
		totaleRighe = totaleRighe - righeCancellate

		sx_PutInteger(StringTable.GetString2(134990), totaleRighe)
		sx_Replace(StringTable.GetString2(135000), 1024, ByteConverter.ToDefaultBytes(AppState.CurrentDateTimeText))

		sx_Close()
		pb1.Close()

		Exit Sub
Errori:
		' Resume Next continues after the failing statement, so the remaining steps still run
		' after the message.
		MsgBox(Err.Description & " " & Err.Number)
		Resume Next
	End Sub

End Module
End Namespace
