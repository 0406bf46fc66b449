' Handles the confirm click of the digital receipt form. When IsSubmitted is false it only
' confirms and hides the form. Otherwise it checks two activation conditions, throttles repeat
' sends through counters shared on ReturnReceiptSubmission.ReceiptSubmitter, and checks the issuer
' VAT number, send password and amount limit. It then builds a
' QuickMastro.DocCommercialeAdE.RootObject from the form fields and Sale and passes it to
' SubmitDocument. A successful outcome stores the transaction ids, appends a log file, resets the
' throttle and swaps to the copy panel; failures show the returned error codes.
Imports Microsoft.VisualBasic.Compatibility.VB6
Imports Newtonsoft.Json
Imports QuickMastro

Namespace ElectronicReceipts
Partial Friend Class DigitalReceiptForm
	Inherits System.Windows.Forms.Form

#Region "DocumentoCommerciale"

	''' <summary>
	''' IsConfirmed is set to True before the send path and cleared on each later rejection, so
	''' callers reading it after Hide or close see whether the receipt was accepted.
	''' </summary>
	Private Sub SendReceiptClick(sender As System.Object, e As MouseEventArgs) Handles btnOK.ClickButtonArea

		' Both activation checks use the same string table entry and run before anything else, so
		' an unlicensed setup never reaches the throttle counters.
		If ApolloChecks.ApolloValidator.ValidateItemCode(Resources2.StringTable.GetString2(236280)) = False Then
			Dim x As String
			x = Resources2.StringTable.GetString2(236318)
			MsgBox(x, 48, Resources2.StringTable.GetString2(1720))
			Exit Sub
		End If

		If Not Activation.LicenseChecks.IsFieldEditable(Resources2.StringTable.GetString2(236280), False) Then
			Dim x As String
			x = Resources2.StringTable.GetString2(236458) & Activation.LicenseChecks.DetailText & Resources2.StringTable.GetString2(236510)
			MsgBox(x, 48, Resources2.StringTable.GetString2(1720))
			Exit Sub
		End If

		IsConfirmed = True

		If IsSubmitted Then


			Dim FL = Date.Now
			Dim span As TimeSpan = FL.Subtract(ReturnReceiptSubmission.ReceiptSubmitter.StartedAt)

			' The window is measured from StartedAt, which is reset on each returned error and on
			' success. For example, with a count of 3 and the last reset 2 minutes ago the send is
			' refused, and after 5 minutes it is allowed again. And evaluates both operands, which
			' is harmless here.
			If ReturnReceiptSubmission.ReceiptSubmitter.SubmissionCount >= 3 And span.TotalMinutes < 5 Then
				MsgBox(Resources2.StringTable.GetString2(236606), 16, Resources2.StringTable.GetString2(1720))
				Exit Sub
			End If
			' txtTentativi caps the total attempts; with "5" in it a count of 6 is refused. Val of
			' an empty box is 0, so any count above 0 is then refused.
			If ReturnReceiptSubmission.ReceiptSubmitter.SubmissionCount > Val(Me.txtTentativi.Text) Then
				MsgBox(Resources2.StringTable.GetString2(236798), 16, Resources2.StringTable.GetString2(1720))
				Exit Sub
			End If
			' The counter is raised before the VAT, password and amount checks, so a send rejected
			' by any of them still uses up an attempt.
			ReturnReceiptSubmission.ReceiptSubmitter.SubmissionCount += 1

			' Only surrounding spaces are ignored; any other difference between the two VAT fields
			' stops the send.
			If Me.txtPIVA_Emi.Text.Trim <> Me.txtPIVA_EMI_SCODIG.Text.Trim Then
				MsgBox(Resources2.StringTable.GetString2(236870) & Me.txtPIVA_Emi.Text & Resources2.StringTable.GetString2(2238) & Me.txtPIVA_EMI_SCODIG.Text, 48, Resources2.StringTable.GetString2(1720))
				IsConfirmed = False
				Exit Sub
			End If

			If Not _expectedPassword = Me.txtPSW_INVIO_SCODIG.Text.Trim Then
				MsgBox(Resources2.StringTable.GetString2(236954), 48, Resources2.StringTable.GetString2(1720))
				Me.txtPSW_INVIO_SCODIG.Text = ""
				Me.txtPSW_INVIO_SCODIG.Focus()
				IsConfirmed = False
				Exit Sub
			End If

			' Each amount strips every occurrence of one table string and replaces another with it
			' before Val, which stops at the first character it cannot read and accepts only a
			' period as the decimal point.
			Dim Tot = Val(Me.txtTotale.Text.Replace(Resources2.StringTable.GetString2(584), "").Replace(Resources2.StringTable.GetString2(17202), Resources2.StringTable.GetString2(584)))
			Dim totMax = Val(Me.txtImportoMax.Text.Replace(Resources2.StringTable.GetString2(584), "").Replace(Resources2.StringTable.GetString2(17202), Resources2.StringTable.GetString2(584)))
			' A total equal to the maximum passes; only a larger total is refused.
			If totMax < Tot Then
				MsgBox(Resources2.StringTable.GetString2(237018), 48, Resources2.StringTable.GetString2(1720))
				IsConfirmed = False
				Exit Sub
			End If

			' DD is typed As Object, so every member assignment below is late bound and a misspelt
			' property name fails only at run time.
			Dim DD As Object = New QuickMastro.DocCommercialeAdE.RootObject

			DD.datiTrasmissione = New QuickMastro.DocCommercialeAdE.DatiTrasmissione

			DD.datiTrasmissione.formato = Resources2.StringTable.GetString2(237120)

			DD.flagIdentificativiModificati = False

			DD.cedentePrestatore = New QuickMastro.DocCommercialeAdE.CedentePrestatore
			DD.cedentePrestatore.identificativiFiscali = New QuickMastro.DocCommercialeAdE.IdentificativiFiscali
			DD.cedentePrestatore.identificativiFiscali.codicePaese = Me.txtCodicePaese_Emi.Text
			DD.cedentePrestatore.identificativiFiscali.partitaIva = Me.txtPIVA_Emi.Text
			DD.cedentePrestatore.identificativiFiscali.codiceFiscale = Me.txtCodFisc_Emi.Text

			DD.cedentePrestatore.altriDatiIdentificativi = New QuickMastro.DocCommercialeAdE.AltriDatiIdentificativi
			DD.cedentePrestatore.altriDatiIdentificativi.denominazione = Me.txtDenominazione_Emi.Text
			DD.cedentePrestatore.altriDatiIdentificativi.indirizzo = Me.txtIndirizzo_Emi.Text
			DD.cedentePrestatore.altriDatiIdentificativi.numeroCivico = Me.txtNumCivico_Emi.Text
			DD.cedentePrestatore.altriDatiIdentificativi.cap = Me.txtCAP_Emi.Text
			DD.cedentePrestatore.altriDatiIdentificativi.comune = Me.txtComune_Emi.Text
			DD.cedentePrestatore.altriDatiIdentificativi.provincia = Me.txtProv_Emi.Text
			DD.cedentePrestatore.altriDatiIdentificativi.nazione = Me.txtNazione_Emi.Text
			DD.cedentePrestatore.altriDatiIdentificativi.modificati = False
			DD.cedentePrestatore.altriDatiIdentificativi.defAliquotaIVA = ""
			DD.cedentePrestatore.altriDatiIdentificativi.nuovoUtente = False

			' dataOra reads DateAndTime.Now separately for day, month and year, joined by a table
			' separator. Every amount is rounded to 8 places and formatted with the invariant
			' culture, so the decimal point does not follow the machine's locale.
			DD.documentoCommerciale = New QuickMastro.DocCommercialeAdE.DocumentoCommerciale With {
				.flagDocCommPerRegalo = False,
				.progressivoCollegato = "",
				.dataOra = DateAndTime.Now.Day.ToString(Resources2.StringTable.GetString2(498)) & Resources2.StringTable.GetString2(666) & DateAndTime.Now.Month.ToString(Resources2.StringTable.GetString2(498)) & Resources2.StringTable.GetString2(666) & DateAndTime.Now.Year.ToString(Resources2.StringTable.GetString2(486)),
				.importoTotaleIva = Math.Round(Sale.VatAmount, 8).ToString(Resources2.StringTable.GetString2(237178), Globalization.CultureInfo.InvariantCulture),
				.scontoTotale = Math.Round(Sale.scontoTotale, 8).ToString(Resources2.StringTable.GetString2(237178), Globalization.CultureInfo.InvariantCulture),
				.totaleImponibile = Math.Round(Sale.TaxableAmount, 8).ToString(Resources2.StringTable.GetString2(237178), Globalization.CultureInfo.InvariantCulture),
				.scontoTotaleLordo = Math.Round(Sale.scontoTotaleLordo, 8).ToString(Resources2.StringTable.GetString2(237178), Globalization.CultureInfo.InvariantCulture),
				.ammontareComplessivo = Math.Round(Sale.TotalAmount, 8).ToString(Resources2.StringTable.GetString2(237178), Globalization.CultureInfo.InvariantCulture),
				.importoDetraibileDeducibile = Math.Round(Sale.importoDetraibileDeducibile, 8).ToString(Resources2.StringTable.GetString2(237178), Globalization.CultureInfo.InvariantCulture),
				.scontoAbbuono = Math.Round(Sale.scontoAbbuono, 8).ToString(Resources2.StringTable.GetString2(237178), Globalization.CultureInfo.InvariantCulture),
				.totaleNonRiscosso = 0.ToString(Resources2.StringTable.GetString2(237178), Globalization.CultureInfo.InvariantCulture)
			}

			DD.documentoCommerciale.elementoContabile = New List(Of QuickMastro.DocCommercialeAdE.ElementiContabili)()
			For Each S As InvoiceModels.InvoiceLine In Sale.Lines

				' Unit price is the line's taxable amount over its quantity; for example, 30 over
				' 4 gives 7.5, rounded to 8 places.
				Dim pu = Math.Round(S.TaxableAmount / S.Quantity, 8)

				Dim Elemento = New QuickMastro.DocCommercialeAdE.ElementiContabili
				Elemento.idElementoContabile = ""
				Elemento.resiPregressi = 0
				Elemento.reso = 0
				Elemento.quantita = S.Quantity
				Elemento.descrizioneProdotto = S.Description
				Elemento.prezzoLordo = Math.Round(S.PriceWithTax, 8).ToString(Resources2.StringTable.GetString2(237178), Globalization.CultureInfo.InvariantCulture)
				Elemento.prezzoUnitario = Math.Round(pu, 8).ToString(Resources2.StringTable.GetString2(237178), Globalization.CultureInfo.InvariantCulture)
				Elemento.scontoUnitario = Math.Round(S.DiscountAmount, 8).ToString(Resources2.StringTable.GetString2(237178), Globalization.CultureInfo.InvariantCulture)
				Elemento.scontoLordo = Math.Round(S.DiscountPercent, 8).ToString(Resources2.StringTable.GetString2(237178), Globalization.CultureInfo.InvariantCulture)
				Elemento.aliquotaIVA = S.VatCode
				Elemento.importoIVA = Math.Round(S.TaxAmount, 8).ToString(Resources2.StringTable.GetString2(237178), Globalization.CultureInfo.InvariantCulture)
				Elemento.imponibile = Math.Round(S.TaxableAmount, 8).ToString(Resources2.StringTable.GetString2(237178), Globalization.CultureInfo.InvariantCulture)
				Elemento.imponibileNetto = Math.Round(S.NetAmount, 8).ToString(Resources2.StringTable.GetString2(237178), Globalization.CultureInfo.InvariantCulture)
				Elemento.totale = Math.Round(S.LineTotal, 8).ToString(Resources2.StringTable.GetString2(237178), Globalization.CultureInfo.InvariantCulture)
				' Each line gets the same omaggio value from the string table, whatever the sale
				' line holds.
				Elemento.omaggio = Resources2.StringTable.GetString2(360)
				DD.documentoCommerciale.elementoContabile.Add(Elemento)
			Next


			Dim jsonSettings = New JsonSerializerSettings
			jsonSettings.NullValueHandling = NullValueHandling.Ignore
			jsonSettings.Formatting = Newtonsoft.Json.Formatting.Indented

			Dim Vendita As QuickMastro.DocCommercialeAdE.Vendita

			' Three payment entries are always added, one each for cash, electronic and other
			' amounts, even when an amount is zero.
			DD.documentoCommerciale.vendita = New List(Of QuickMastro.DocCommercialeAdE.Vendita)()
			Vendita = New QuickMastro.DocCommercialeAdE.Vendita
			Vendita.tipo = Resources2.StringTable.GetString2(237258)
			Vendita.importo = CDec(Sale.CashAmount)
			DD.documentoCommerciale.vendita.Add(Vendita)

			Vendita = New QuickMastro.DocCommercialeAdE.Vendita
			Vendita.tipo = Resources2.StringTable.GetString2(237266)
			Vendita.importo = CDec(Sale.ElectronicAmount)
			DD.documentoCommerciale.vendita.Add(Vendita)

			Vendita = New QuickMastro.DocCommercialeAdE.Vendita
			Vendita.tipo = Resources2.StringTable.GetString2(237274)
			Vendita.importo = Sale.pagatoAltro
			DD.documentoCommerciale.vendita.Add(Vendita)

			Dim TelefonoCliente As String = Me.txtPIVA_EMI_SCODIG.Text
			' The value passed as the last argument of SubmitDocument comes from the VAT field. A
			' table suffix is appended unless _lastError contains a given table string.
			If _lastError.Contains(Resources2.StringTable.GetString2(65388)) Then
				TelefonoCliente = Me.txtPIVA_EMI_SCODIG.Text
			Else
				TelefonoCliente = Me.txtPIVA_EMI_SCODIG.Text & Resources2.StringTable.GetString2(237282)
			End If

			Dim erM As String = ""

			' The outcomes are kept on the form in _outcomes, so they stay readable after this
			' handler returns.
			Me._outcomes = ReturnReceiptSubmission.ReceiptSubmitter.SubmitDocument(DD, txtLOGIN_SCODIG.Text, txtPASSWORD_SCODIG.Text, txtPIN_SCODIG.Text, TelefonoCliente)
			' The first successful outcome ends the handler through Exit Sub, so later outcomes in
			' the list are not processed.
			For Each Esito In Me._outcomes
				If Esito.esito = False Then
					For Each ErrItem In Esito.errori
						' Error code 403 is joined to its description with a separator different
						' from the one other codes use. erM is never cleared, so each message box
						' also repeats the earlier errors.
						If Val(ErrItem.codice) = 403 Then
							erM = erM & ErrItem.codice & Resources2.StringTable.GetString2(237294) & ErrItem.descrizione & Resources2.StringTable.GetString2(2238)
						Else
							erM = erM & ErrItem.codice & Resources2.StringTable.GetString2(480) & ErrItem.descrizione & Resources2.StringTable.GetString2(2238)
						End If
						' Resetting StartedAt on each error restarts the five-minute throttle
						' window from now.
						ReturnReceiptSubmission.ReceiptSubmitter.StartedAt = Date.Now
						IsConfirmed = False
						MsgBox(erM, 48, Resources2.StringTable.GetString2(1720))
					Next

				Else
					Me.txtNumScontrinoDig.Text = Resources2.StringTable.GetString2(237338) & Esito.idtrx & Resources2.StringTable.GetString2(237412) & Esito.progressivo

					' The file name joins the approver name, the formatted current time and a
					' suffix with no directory, so File.Exists and the write resolve it against
					' the process's current directory.
					Dim fileName As String = SessionState.AppState.ApproverName & Support.Format(DateAndTime.Now, Resources2.StringTable.GetString2(1390)) & Resources2.StringTable.GetString2(237450)
					Dim log As String = ""
					Dim IdTrx = Esito.idtrx
					Dim Prog = Esito.progressivo

					LastTransactionId = Esito.idtrx
					LastProgressiveNumber = Esito.progressivo

					' Mid over the label, issuer name and 30 spaces always yields exactly 30
					' characters, padding short names and cutting long ones so the columns line
					' up.
					log = log & Support.Format(DateAndTime.Now, Resources2.StringTable.GetString2(1594)) & Resources2.StringTable.GetString2(11550) & IdTrx & Resources2.StringTable.GetString2(11550) & Prog & Resources2.StringTable.GetString2(11550) & Mid(Resources2.StringTable.GetString2(237482) & _issuerName & Space(30), 1, 30) & Resources2.StringTable.GetString2(13780)
					log = log & Space(8) & Resources2.StringTable.GetString2(237530) & Tot.ToString(Resources2.StringTable.GetString2(1490)) & Resources2.StringTable.GetString2(13780)
					log = log & Space(8) & Resources2.StringTable.GetString2(237580) & PaidAmount.ToString(Resources2.StringTable.GetString2(1490)) & Resources2.StringTable.GetString2(13780)
					log = log & Space(8) & Resources2.StringTable.GetString2(237610) & DiscountAmount2.ToString(Resources2.StringTable.GetString2(1490)) & Resources2.StringTable.GetString2(13780)
					log = log & Space(8) & Resources2.StringTable.GetString2(237664) & TaxAmount2.ToString(Resources2.StringTable.GetString2(1490)) & Resources2.StringTable.GetString2(13780)
					log = log & Space(8) & Resources2.StringTable.GetString2(237724) & DiscountAmount.ToString(Resources2.StringTable.GetString2(1490)) & Resources2.StringTable.GetString2(13780)

					log = log & Space(8) & Resources2.StringTable.GetString2(237762)
					' Each entry in Recipients goes on its own indented line under the recipients
					' heading.
					For Each S In Recipients
						log = log & Space(8) & Resources2.StringTable.GetString2(11550) & S & Resources2.StringTable.GetString2(13780)
					Next

					' Existing file text is read and placed before the new entry, then all of it
					' is passed to LOG_WRITEALL, so entries build up in send order. A write
					' failure is only shown and does not undo the successful send.
					Try
						If System.IO.File.Exists(fileName) = True Then
							log = System.IO.File.ReadAllText(fileName) & log
						End If
						DataFileTools.FileHelper.LOG_WRITEALL(fileName, log)
					Catch ex As Exception
						MsgBox(ex.Message, 48, Resources2.StringTable.GetString2(1720))
					End Try

					_loginName = Esito.idtrx
					_receiptFilter = Esito.progressivo

					' Hiding both buttons leaves the accepted receipt no way to be sent again from
					' this form.
					Me.btnOK.Visible = False
					Me.btnAnnulla.Visible = False
					' Success clears the attempt count and restarts the window, so the next
					' receipt starts fresh.
					ReturnReceiptSubmission.ReceiptSubmitter.SubmissionCount = 0
					ReturnReceiptSubmission.ReceiptSubmitter.StartedAt = DateAndTime.Now

					IsConfirmed = True
					' The copy group box is moved to the receipt panel's position before that
					' panel is hidden, so it takes the same place on the form.
					Me.GroupBoxCopia.Top = Me.gbScontrinoDigitale.Top
					Me.gbScontrinoDigitale.Visible = False
					Me.GroupBoxCopia.Visible = True
					Me.txtEmailCliente.Focus()
					Exit Sub

				End If
			Next

		Else
			' When IsSubmitted is false no document is built or sent; the form only confirms and
			' hides.
			IsConfirmed = True
			Me.Hide()

		End If

	End Sub


#End Region


End Class
End Namespace
