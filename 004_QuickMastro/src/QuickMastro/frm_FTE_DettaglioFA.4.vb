' Lets the user assign ledger accounts and VAT data to the summary rows of one electronic invoice
' body, shown in the DGW_CONTI grid, and keeps the grid in step with the caller form's invoice
' model. The invoice being edited is chosen by the shared pubCallerForm, pubiIdxFT and
' pubiIdxBody. Grid row N is written to entry N of either the ordinary (FTE_ORD) or the simplified
' (FTE_SEMP) body, so grid rows and model entries must stay aligned. Cell clicks drive the
' editing: column 0 opens the account lookup, and columns 4 and 5 recompute rate, tax and total
' and refresh a digest in the caller's list grid. Confirming runs a totals check before closing,
' and ValidateEntries counts distinct codes against a limit of nine.
Namespace QuickMastro
Partial Public Class frm_FTE_DettaglioFA
	Inherits Form

	''' <summary>
	''' Counts the entries a posting would need from the distinct codes in column 5 and their rates
	''' in column 6. Returns False only when the count exceeds nine and the user picks Retry.
	''' </summary>
	Private Function ValidateEntries() As Boolean

		Dim numCausali As Integer = 0
		Dim numAliquote As Integer = 0

		With DGW_CONTI
			For X = 0 To .RowCount - 1
				Dim CodConto As String = .TextMatrix(X, 5).Trim
				Dim AliquotaIVA As String = .TextMatrix(X, 6).Trim
				' Rows with an empty column 5 are left out of both the count and the duplicate
				' search.
				If CodConto = "" Then Continue For

				Dim trovato As Boolean = False
				' Scans the earlier rows down to row 0, skipping the row itself, so only the first
				' occurrence of a code counts, and its rate alone decides the extra entry.
				For K = X To 0 Step -1
					Dim sCod As String = .TextMatrix(K, 5).Trim
					Dim sAliq As String = .TextMatrix(K, 6).Trim
					If K = X Then Continue For
					If CodConto = sCod Then
						trovato = True
						Exit For
					End If
				Next

				If trovato = False Then

					numCausali = numCausali + 1

					' Val gives 0 for an empty or non-numeric rate, so such a row adds a single
					' entry.
					Dim fAliq = Val(AliquotaIVA)
					If fAliq > 0 Then
						numCausali = numCausali + 1
						numAliquote = numAliquote + 1
					End If

				End If

			Next

			' One more entry is added once if any rate is present. Example: four distinct codes,
			' each with a rate, give 4 + 4 + 1 = 9, which passes; five give 11, which fails.
			If numAliquote > 0 Then numCausali = numCausali + 1

		End With


		If numCausali > 9 Then

			Dim risposta = MsgBox("IL NUMERO DI CODICI DI RICAVO (CONTI) NON PUO' ESSERE MAGGIORE DI NOVE" & vbCrLf & "PER QUESTA FATTURA NON E' POSSIBILE EFFETTUARE IL CREA LANCIO" & vbCrLf & "PER POTER PROCEDERE EFFETTUARE UN RIEPILOGO DEI CODICI DI RICAVO" & vbCrLf & "(ES: PARAGGREGATO AL LIVELLO 1+8 CODICI = 9 CAUSALI )" & vbCrLf & vbCrLf & "PARTE ENTRO PER RIPETERE LA CREAZIONE DEL LANCIO?", MsgBoxStyle.RetryCancel + MsgBoxStyle.Critical, "NUMERO MASSIMO DI CAUSALI SUPERATO")
			' Cancel falls through to Return True, so only Retry blocks.
			If risposta = vbRetry Then
				Return False
			End If

		End If

		Return True

	End Function

	''' <summary>
	''' Opens the account lookup for row idxRow and writes the chosen code and description to
	''' columns 0 and 1. It also writes the code to the matching summary entry and to the supplier
	''' header of the invoice model.
	''' </summary>
	Private Sub SelectAccountForRow(ByVal idxRow As Integer)

		Dim frmConto As New AccountLookup.AccountLookupForm
		Dim sCodice As String = ""

		' The lookup form takes its filters and starting code from SessionState.AppState and
		' returns its result there, so every field is cleared before this search's filters are
		' set.
		SessionState.AppState.CurrentDescription = ""
		SessionState.AppState.FocusOnCode = False
		SessionState.AppState.AccountTypeFilter = ""
		SessionState.AppState.ClassFilter = ""
		SessionState.AppState.ListMode = ""
		SessionState.AppState.F1Option = ""
		SessionState.AppState.F2Option = ""
		SessionState.AppState.F3Option = ""
		SessionState.AppState.F4Option = ""
		SessionState.AppState.F9Option = ""
		SessionState.AppState.CurrentCode = DGW_CONTI.TextMatrix(idxRow, 0)
		SessionState.AppState.AccountTypeFilter = "A"
		SessionState.AppState.ClassFilter = "F"
		SessionState.AppState.ListMode = "TOTCAU"
		SessionState.AppState.PreviousMessage = ""
		SessionState.AppState.InvoiceDate = ""
		' The dialog opens only when the direct lookup returns an empty string and leaves no
		' description; otherwise whatever AppState holds is used as is.
		If frmConto.LookupItemCode("") = "" Then If SessionState.AppState.CurrentDescription = "" Then frmConto.ShowDialog(Me)
		frmConto.Close()
		frmConto.Dispose()

		' Any code that is not exactly seven characters, including an empty one, becomes "000.000"
		' with no description.
		If SessionState.AppState.CurrentCode.Length <> 7 Then
			SessionState.AppState.CurrentCode = "000.000"
			SessionState.AppState.CurrentDescription = ""
		End If
		SessionState.AppState.CurrentDescription = SessionState.AppState.CurrentDescription.TrimEnd

		' For codes starting with "A", column 6 takes CurrentVatRate, but only when column 5 holds
		' a number above zero.
		If Mid(SessionState.AppState.CurrentCode, 1, 1) = "A" Then
			Dim sCodConto = DGW_CONTI.TextMatrix(idxRow, 5)
			Dim sAliquotaIVA = DGW_CONTI.TextMatrix(idxRow, 6).Trim
			If Val(sCodConto) > 0 Then
				DGW_CONTI.TextMatrix(idxRow, 6) = SessionState.AppState.CurrentVatRate
			End If
		End If

		DGW_CONTI.TextMatrix(idxRow, 0) = SessionState.AppState.CurrentCode
		DGW_CONTI.TextMatrix(idxRow, 1) = SessionState.AppState.CurrentDescription
		' The code is also stored as the header's linked account, so the last row picked here sets
		' it for the whole invoice.
		If pubCallerForm.listaFATTURE(pubiIdxFT).IsFatturaOrdinaria = True Then
			Dim oBody = pubCallerForm.listaFATTURE(pubiIdxFT).FTE_ORD.FatturaElettronicaBody(pubiIdxBody)
			oBody.DatiBeniServizi.DatiRiepilogo(idxRow).xxxCodConto = SessionState.AppState.CurrentCode
			pubCallerForm.listaFATTURE(pubiIdxFT).FTE_ORD.FatturaElettronicaHeader.CedentePrestatore.DatiAnagrafici.xxxContoAbbinato = SessionState.AppState.CurrentCode
		End If

		If pubCallerForm.listaFATTURE(pubiIdxFT).IsFatturaSemplificata = True Then
			Dim oBody = pubCallerForm.listaFATTURE(pubiIdxFT).FTE_SEMP.FatturaElettronicaBody(pubiIdxBody)
			oBody.DatiBeniServizi(idxRow).xxxCodConto = SessionState.AppState.CurrentCode
			pubCallerForm.listaFATTURE(pubiIdxFT).FTE_SEMP.FatturaElettronicaHeader.CedentePrestatore.xxxContoAbbinato = SessionState.AppState.CurrentCode
		End If

		' CurrentCode is seven characters by now, so the fallback "000.000" yields "0" and shows
		' the notice. The code has already been stored either way.
		Dim sTipoAcconto As String = (SessionState.AppState.CurrentCode & Space(7)).Substring(0, 1)
		If sTipoAcconto <> "A" Then
			MsgBox("IL CONTO SELEZIONATO NON E' UNO ANTICIPO!", MsgBoxStyle.Information, "NUMERO MASSIMO DI CAUSALI SUPERATO")
		End If

	End Sub

	''' <summary>
	''' Dispatches clicks by column: 0 picks an account, 9 uppercases its text, 7 recomputes the row
	''' total from the tax, and 4 or 5 recompute rate and tax and rebuild the caller's digest.
	''' </summary>
	Private Sub HandleGridCellClick(ByVal sender As Object, ByVal e As DataGridViewCellEventArgs) Handles DGW_CONTI.CellClick

		Dim idxCol As Integer = e.ColumnIndex
		Dim idxRow As Integer = e.RowIndex

		If idxCol = 0 Then
			SelectAccountForRow(idxRow)
			' Sends an Enter keystroke to the focused control once the lookup has closed.
			SendKeys.Send("{ENTER}")
			Exit Sub
		End If

		If idxCol = 9 Then
			Dim tipo_spesa As String = DGW_CONTI.TextMatrix(e.RowIndex, 9).Trim.ToUpper
			DGW_CONTI.TextMatrix(e.RowIndex, 9) = tipo_spesa
		End If

		' The tax in column 7 counts only when column 5 passes IsFormattedCode. Otherwise column 8
		' shows just the taxable amount from column 4, and the model's Imposta becomes an empty
		' string.
		If idxCol = 7 Then
			Dim NMBR As String = DGW_CONTI.TextMatrix(idxRow, 5)
			Dim Natura As String = ""
			If AmountTools.AppHelpers.IsFormattedCode(NMBR) = True Then
				Natura = DGW_CONTI.TextMatrix(e.RowIndex, 7).Trim
			End If
			Dim xx As String = DGW_CONTI.TextMatrix(e.RowIndex, 4).Trim
			DGW_CONTI.TextMatrix(idxRow, 8) = Formatting.AmountFormatter.FormatDecimal(Val(xx) + Val(Natura), 2)
			If pubCallerForm.listaFATTURE(pubiIdxFT).IsFatturaOrdinaria = True Then
				Dim frx = pubCallerForm.listaFATTURE(pubiIdxFT).FTE_ORD.FatturaElettronicaBody(pubiIdxBody)
				frx.DatiBeniServizi.DatiRiepilogo(idxRow).Imposta = Natura
			End If
			If pubCallerForm.listaFATTURE(pubiIdxFT).IsFatturaSemplificata = True Then
				Dim frx = pubCallerForm.listaFATTURE(pubiIdxFT).FTE_SEMP.FatturaElettronicaBody(pubiIdxBody)
				frx.DatiBeniServizi(idxRow).Imposta = Natura
			End If
		End If

		If idxCol = 5 Or idxCol = 4 Then

			Dim sAliquotaIVA As String = ""
			Dim sEsigibilita As String = ""
			Dim sCausale As String = ""

			If idxCol = 5 Then
				' The rate form is filled while hidden, using the code from column 5, and is shown
				' only if that code is not found. An exit request resets column 5 to "000" and
				' leaves the rest of the row untouched.
				Using newFrm As New App.VatDetails.VatRateForm
				With newFrm
					.Hide()
					.IsClosing = False
					.SkipMatchedItems = False
					.SelectedCode = DGW_CONTI.TextMatrix(e.RowIndex, 5).Trim.ToUpper
					.PopulateForm()
					If .CodeFound = False Then
						.ShowDialog(Me)
						If .ExitRequested = True Then
							DGW_CONTI.TextMatrix(e.RowIndex, 5) = "000"
							Exit Sub
						End If
					End If
					sAliquotaIVA = .SelectedCode
					sEsigibilita = .SelectedDescription
					sCausale = .SelectedNatureCode
				End With
				End Using
			Else
				' A click on column 4 keeps the current rate from column 5 and uses column 7's
				' text as the fallback description.
				sEsigibilita = DGW_CONTI.TextMatrix(idxRow, 7)
				sAliquotaIVA = DGW_CONTI.TextMatrix(e.RowIndex, 5)
			End If
			If sCausale = "" Then sCausale = "000"

			Dim sNatura As String = DGW_CONTI.TextMatrix(e.RowIndex, 3).Trim.ToUpper
			DGW_CONTI.TextMatrix(e.RowIndex, 5) = sAliquotaIVA
			DGW_CONTI.TextMatrix(e.RowIndex, 2) = sCausale

			Dim xx As String = DGW_CONTI.TextMatrix(e.RowIndex, 7).Trim
			Dim yy As String = DGW_CONTI.TextMatrix(e.RowIndex, 4).Trim
			Dim iPrezzo As Double = Val(yy)

			' These writes carry the tax read before the recalculation; the block below replaces
			' it only when the rate passes IsFormattedCode.
			If pubCallerForm.listaFATTURE(pubiIdxFT).IsFatturaOrdinaria = True Then
				With pubCallerForm.listaFATTURE(pubiIdxFT).FTE_ORD.FatturaElettronicaBody(pubiIdxBody)
					.DatiBeniServizi.DatiRiepilogo(idxRow).AliquotaIVA = sAliquotaIVA
					.DatiBeniServizi.DatiRiepilogo(idxRow).ImponibileImporto = yy
					.DatiBeniServizi.DatiRiepilogo(idxRow).Imposta = xx
				End With
			End If

			If pubCallerForm.listaFATTURE(pubiIdxFT).IsFatturaSemplificata = True Then
				With pubCallerForm.listaFATTURE(pubiIdxFT).FTE_SEMP.FatturaElettronicaBody(pubiIdxBody)
					.DatiBeniServizi(idxRow).Aliquota = sAliquotaIVA
					.DatiBeniServizi(idxRow).Importo = yy
					.DatiBeniServizi(idxRow).Imposta = xx
				End With
			End If

			' Without a valid rate, the tax stays 0 and xx stays "000.00", which is the value the
			' unlocked-cells block below stores.
			Dim dIVA As Double = 0
			xx = "000.00"

			If AmountTools.AppHelpers.IsFormattedCode(sAliquotaIVA) = True Then

				' The tax is truncated to tenths, divided by 100 and rounded through RoundAmount.
				' Example: rate 22 on 100 gives 22000, then 2200.0, then 22.000.
				Dim nPrz = Fix(Val(sAliquotaIVA) * iPrezzo * 10)
				nPrz = nPrz / 10

				Dim npr2 = Math.Round(nPrz / 100, 3)

				dIVA = AmountTools.AppHelpers.RoundAmount(npr2)
				xx = Str(dIVA).Trim
				DGW_CONTI.TextMatrix(e.RowIndex, 7) = xx

				If pubCallerForm.listaFATTURE(pubiIdxFT).IsFatturaSemplificata = True Then
					pubCallerForm.listaFATTURE(pubiIdxFT).FTE_SEMP.FatturaElettronicaBody(pubiIdxBody).DatiBeniServizi(idxRow).Imposta = xx
					pubCallerForm.listaFATTURE(pubiIdxFT).FTE_SEMP.FatturaElettronicaBody(pubiIdxBody).DatiBeniServizi(idxRow).Aliquota = sAliquotaIVA
				Else
					pubCallerForm.listaFATTURE(pubiIdxFT).FTE_ORD.FatturaElettronicaBody(pubiIdxBody).DatiBeniServizi.DatiRiepilogo(idxRow).Imposta = xx
					pubCallerForm.listaFATTURE(pubiIdxFT).FTE_ORD.FatturaElettronicaBody(pubiIdxBody).DatiBeniServizi.DatiRiepilogo(idxRow).AliquotaIVA = sAliquotaIVA
				End If
				DGW_CONTI.CellBack(e.RowIndex, 6, e.RowIndex, 6) = _highlightColor
			Else
				' Column 7 receives the rate form's description, or its own text after a column 4
				' click, and column 6 is cleared and unhighlighted.
				DGW_CONTI.TextMatrix(idxRow, 7) = sEsigibilita
				DGW_CONTI.TextMatrix(idxRow, 6) = ""
				DGW_CONTI.CellBack(idxRow, 6, idxRow, 6) = Color.White
			End If

			' Column 8 is taxable amount plus computed tax, e.g. 100 + 22 gives "122.00".
			DGW_CONTI.TextMatrix(idxRow, 8) = Formatting.AmountFormatter.FormatDecimal(iPrezzo + dIVA, 2)

			Dim dNatura As String
			' With cells unlocked, a column 3 value other than NI, N2, N6 or empty becomes NI and
			' is written to column 7. For ordinary invoices, column 9 is forced to P unless it is
			' P or N6. The entry then stores the rate form's nature code as Natura and the column
			' 3 value as EsigibilitaIVA.
			If chkSbloccaCelle.Checked Then
				If sNatura <> "NI" And sNatura <> "N2" And sNatura <> "N6" And sNatura <> "" Then
					sNatura = "NI"
					DGW_CONTI.TextMatrix(idxRow, 7) = sNatura
				End If
				If pubCallerForm.listaFATTURE(pubiIdxFT).IsFatturaOrdinaria = True Then
					dNatura = DGW_CONTI.TextMatrix(idxRow, 9).Trim.ToUpper
					If dNatura <> "P" AndAlso dNatura <> "N6" Then dNatura = "P"
					DGW_CONTI.TextMatrix(idxRow, 9) = dNatura

					pubCallerForm.listaFATTURE(pubiIdxFT).FTE_ORD.FatturaElettronicaBody(pubiIdxBody).DatiBeniServizi.DatiRiepilogo(idxRow).Natura = sCausale
					pubCallerForm.listaFATTURE(pubiIdxFT).FTE_ORD.FatturaElettronicaBody(pubiIdxBody).DatiBeniServizi.DatiRiepilogo(idxRow).EsigibilitaIVA = sNatura
					pubCallerForm.listaFATTURE(pubiIdxFT).FTE_ORD.FatturaElettronicaBody(pubiIdxBody).DatiBeniServizi.DatiRiepilogo(idxRow).ImponibileImporto = yy
					pubCallerForm.listaFATTURE(pubiIdxFT).FTE_ORD.FatturaElettronicaBody(pubiIdxBody).DatiBeniServizi.DatiRiepilogo(idxRow).Imposta = xx
					pubCallerForm.listaFATTURE(pubiIdxFT).FTE_ORD.FatturaElettronicaBody(pubiIdxBody).DatiBeniServizi.DatiRiepilogo(idxRow).xxxVentilazione = dNatura

					DGW_CONTI.TextMatrix(idxRow, 8) = Formatting.AmountFormatter.FormatDecimal(iPrezzo + dIVA, 2)
				End If
			End If

			' Builds two digests over rows that have a code in column 5, each value prefixed with
			' "000". Example: a row passing IsFormattedCode with "22" in column 5 and "10" in
			' column 6 appends "00022" and "00010". A row that fails appends only "000" plus its
			' column 2 code.
			Dim concatCausali As String = ""
			Dim concatAliquote As String = ""
			Dim suBisMacroC As Integer = 0
			With DGW_CONTI
				For suBisMacroC = 0 To .RowCount - 1
					Dim sCodConto = .TextMatrix(suBisMacroC, 5).Trim
					Dim sCaus = .TextMatrix(suBisMacroC, 2).Trim
					Dim sAliqIVA = .TextMatrix(suBisMacroC, 6).Trim
					If sCodConto.Trim = "" Then Continue For
					If AmountTools.AppHelpers.IsFormattedCode(sCodConto) = False Then
						concatCausali = concatCausali & "000" & sCaus
						Continue For
					End If
					concatCausali = concatCausali & "000" & sCodConto
					concatAliquote = concatAliquote & "000" & sAliqIVA
				Next
			End With
			' A negative pubRowGrigliaCaller means there is no caller row to update.
			If pubRowGrigliaCaller >= 0 Then
				With pubCallerForm.DGWLista
					.TextMatrix(pubRowGrigliaCaller, pubColAggLeft + 9) = concatCausali
					.TextMatrix(pubRowGrigliaCaller, pubColAggLeft + 10) = concatAliquote
				End With
			End If
		End If


	End Sub

	''' <summary>
	''' Checks ordinary invoices only. It compares taxable plus tax over rows whose column 0 account
	''' has seven characters, plus the document rounding, with the document total plus the summary
	''' roundings. Every path returns True, so a mismatch or an exception only shows a message.
	''' </summary>
	Private Function VerifyRoundingTotals() As Boolean

		If pubCallerForm.listaFATTURE(pubiIdxFT).IsFatturaOrdinaria = True Then

			Try

				Dim Arrotondameno As Decimal = Val(pubCallerForm.listaFATTURE(pubiIdxFT).FTE_ORD.FatturaElettronicaBody(pubiIdxBody).DatiGenerali.DatiGeneraliDocumento.Arrotondamento)
				Dim SommaArrotondamenti As Decimal = 0
				For Each obj In pubCallerForm.listaFATTURE(pubiIdxFT).FTE_ORD.FatturaElettronicaBody(pubiIdxBody).DatiBeniServizi.DatiRiepilogo
					SommaArrotondamenti += Val(obj.Arrotondamento)
				Next

				Dim SommaImponibileImpos As Decimal = 0
				With DGW_CONTI
					For X = 0 To .RowCount - 1
						Dim sCodConto = .TextMatrix(X, 0).Trim
						If sCodConto.Length = 7 Then
							Dim impon = .TextMatrix(X, 4).Trim
							Dim impos = .TextMatrix(X, 7).Trim

							Dim iMPN = Val(impon)
							Dim iMPS = Val(impos)
							' Rounding to two decimals after each row keeps the running sum in
							' cents.
							SommaImponibileImpos = Math.Round(SommaImponibileImpos + iMPN + iMPS, 2)
						End If
					Next
				End With
				SommaImponibileImpos += Arrotondameno

				Dim GHED As String = pubCallerForm.listaFATTURE(pubiIdxFT).FTE_ORD.FatturaElettronicaBody(pubiIdxBody).DatiGenerali.DatiGeneraliDocumento.ImportoTotaleDocumento
				Dim impTOT As Decimal = Val(GHED)
				impTOT += SommaArrotondamenti
				' Example: rows of 100 + 22 and 50 + 11 give 183.00, and a document rounding of
				' 0.01 makes 183.01. That matches a document total of 183.00 plus summary
				' roundings of 0.01.
				If SommaImponibileImpos <> impTOT Then
					MsgBox("Differenze su TOTALI:" & vbCrLf & impTOT.ToString("N2") & vbCrLf & SommaImponibileImpos.ToString("N2") & vbCrLf & (impTOT - SommaImponibileImpos).ToString("N2"), MsgBoxStyle.Information, "Verifica Totali")
					Return True
				End If

			Catch ex As Exception
				MsgBox(ex.Message, MsgBoxStyle.Critical, "NUMERO MASSIMO DI CAUSALI SUPERATO")
			End Try

		End If

		Return True

	End Function

	Private Sub HandleConfirmClick(ByVal sender As Object, ByVal e As System.EventArgs)
		' VerifyRoundingTotals returns True on every path, so the form closes even after a
		' warning.
		If VerifyRoundingTotals() = True Then Me.Close()
	End Sub

	''' <summary>
	''' Escape and F10 both close the form without running the totals check.
	''' </summary>
	Private Sub HandleFormKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
		If e.KeyCode = Keys.Escape Then Me.Close()
		If e.KeyCode = Keys.F10 Then Me.Close()
	End Sub

End Class
End Namespace
