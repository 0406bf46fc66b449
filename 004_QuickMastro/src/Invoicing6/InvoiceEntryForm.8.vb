' Saves the form as three linked postings: a main entry from grid FlexFA, a customs entry from
' FlexFA_DOGANA and a shipping entry from FlexFA_SPEDIZ. SaveRegistration first checks required
' fields and dates, and checks that each grid's column totals match its total box. It then copies
' grid rows 0 to 8 into the record arrays rrASS, rrASSDOG and rrASSSPED at indices 1 to 9. It
' takes three successive operation numbers from the last record of the table opened by OpenTables
' and three consecutive protocol numbers from the Setting144 table, and writes one record to each
' table per entry. Every operation-table line with a non-blank account also goes into arConti,
' which drives the balance update after the second commit.
Imports Accounting
Imports Apollo
Imports ApolloFormatting
Imports DataFileTools
Imports Formatting
Imports QuickMastro
Imports Resources2
Imports SessionState

Namespace Invoicing6
Partial Friend Class InvoiceEntryForm
	Inherits System.Windows.Forms.Form
	
	''' <summary>
	''' Validates and posts the form. bSalvato is the result: it is set False before any check and
	''' True only on the last line, so every early Exit Sub, including a cancelled imbalance popup,
	''' reports failure to the caller.
	''' </summary>
	Private Sub SaveRegistration(ByRef bSalvato As Boolean)
		
        ' These three trimmed texts are later padded to 7 characters and written as the account
        ' codes of the closing line of the main, customs and shipping entries.
        _postalCode = CType(Me.txtCodIVAACQ, TextBox).Text.Trim
		_country = CType(Me.txtCodIVAACQ2, TextBox).Text.Trim
		_taxCode = CType(Me.txtCodIVAACQ3, TextBox).Text.Trim
		bSalvato = False
		' Written, padded with two spaces, into the first operation record. It is also compared
		' with the same table entry before the report row is written.
		Dim sCodIvaTabella As String = StringTable.GetString2(396)
		Dim sAttachmentId As String
		Dim sCodice, NumCarString, sBarra, sConto, sImporto, sDareAvere, sDescrizione, sFlag, sGruppo, sDescrizioneRiga, sCodIva As String
		Dim sDataRegFmt, sDataDocFmt, sNumOperazione, sNumTemp As String
		Dim sDescrizioneSpedizione, sDescrizioneDogana, tb, wb, sAnnoIva As String
		Dim k, z, intR As Integer
		Dim intTasto As Integer
		Dim intEsito As Integer
		Dim dImportoConto As Decimal
		Dim dImportoTemp As Decimal
		Dim arConti As New List(Of classConti)
		' Declared with upper bound 9. The loops below fill and read only indices 1 to 9, with
		' grid row r stored at index r+1, so index 0 stays empty.
		Dim codiva(9) As String
		Dim codivaEURO(9) As String
		Dim codivaEUROSPED(9) As String
        Dim rrASS(9) As RecordExporter.FixedCharLayoutOne
        Dim rrASSDOG(9) As RecordExporter.FixedCharLayoutOne
		Dim rrASSSPED(9) As RecordExporter.FixedCharLayoutOne
		' Holds the raw column 5 text of each FlexFA row. It is written untrimmed as a separate
		' per-line field in the first operation record, next to the 14-character cut.
		Dim descrizione(9)
		' Gives the document date of the third (shipping) entry in both of its records. The main
		' and customs entries use _documentDate instead.
		_website = txtDataDocSped.Text
		' Runs on the three record arrays before any grid text is copied into their parts.
		ApplyFormatMasks(rrASS, rrASSDOG, rrASSSPED)
		RefreshInstallments()
		_currentKey = ""
		Dim flagtrovato As Short
		' Invoice number, bolla number, shipping account and customs account must all be
		' non-blank. Only the first missing one is reported, and nothing is written.
		If mskNumFT.Text = "" Then
			QuickMastro.MsgBoxOverrides.MsgBox((StringTable.GetString2(491270)), MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, StringTable.GetString2(1720))
			Exit Sub
		ElseIf Trim(txtNumBolla.Text) = "" Then 
            QuickMastro.MsgBoxOverrides.MsgBox((StringTable.GetString2(496916)), MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, StringTable.GetString2(1720))
            Exit Sub
        ElseIf Trim(txtCodSpedizioniere.Text) = "" Then 
		    QuickMastro.MsgBoxOverrides.MsgBox((StringTable.GetString2(496996)), MsgBoxStyle.Information + MsgBoxStyle.OKOnly, StringTable.GetString2(1720))
            Exit Sub
        ElseIf Trim(txtCodDogana.Text) = "" Then 
		    QuickMastro.MsgBoxOverrides.MsgBox((StringTable.GetString2(497118)), MsgBoxStyle.Information + MsgBoxStyle.OKOnly, StringTable.GetString2(1720))
		    Exit Sub
		End If
		
        ' Val reads text only up to the first character it cannot parse, so the box is passed
        ' through NormalizeDecimalText first. The Double that Val returns is converted to Decimal
        ' on assignment.
        Dim dim_importoF As Decimal = Val(NormalizeDecimalText((txtTotDogana.Text)))
        Dim dim_importoSped As Decimal
        Dim dim_importoS As Decimal
        Dim dim_importoS_BENI As Decimal
        Dim dim_importoS_IVA As Decimal
        Dim dim_importoS_SPESE As Decimal
        Dim dim_importoS_IVA_totale_spedizione As Decimal
        Dim SommaDareDittaB As Decimal
        Dim sommaAvereDittaB As Decimal
        Dim dim_importoD_T As Decimal
        Dim dim_importoS_T As Decimal
        Dim sUltimoNum, sNumOp1, sNumOp2, sNumOp3 As String
        Dim vConto As classConti
        Dim sRiferimento, sUltimoProt, sProt1, sProt2, sProt3, sMeseIva As String
        dim_importoD_T = 0.0!
        dim_importoS_T = 0.0!
		' Adds column 2 and column 4 of every customs grid row. Blank cells count as zero because
		' Val of empty text is 0.
		For z = 0 To FlexFA_DOGANA.RowCount - 1
            dim_importoD_T += Val(NormalizeDecimalText(FlexFA_DOGANA.get_TextMatrix(z, 2)))
            dim_importoS_T += Val(NormalizeDecimalText(FlexFA_DOGANA.get_TextMatrix(z, 4)))
		Next 
		Dim myClassVB As New DateFormatter
		' The comparison rounds both sides to 2 decimals. For example, a customs total of 122.00
		' against column 4 rows totalling 100.00 and column 2 rows totalling 22.00 passes. A total
		' of 121.99 shows the formatted total and stops.
		If Math.Round(dim_importoF, 2) <> Math.Round(dim_importoS_T + dim_importoD_T, 2) Then
			QuickMastro.MsgBoxOverrides.MsgBox((StringTable.GetString2(497302) & myClassVB.Format(dim_importoF, StringTable.GetString2(31134)) & StringTable.GetString2(497358)), MsgBoxStyle.Information + MsgBoxStyle.OKOnly, StringTable.GetString2(1720))
			Exit Sub
		End If
		
        ' The customs total, the shipping total and the invoice total must each be nonzero after
        ' rounding to 2 decimals. The invoice total must also not be negative.
        dim_importoS = Math.Round(Val(NormalizeDecimalText((txtTotDogana.Text))), 2)
		If dim_importoS = 0 Then
			QuickMastro.MsgBoxOverrides.MsgBox((StringTable.GetString2(497584)), MsgBoxStyle.Information + MsgBoxStyle.OKOnly, StringTable.GetString2(1720))
			Exit Sub
		End If
		dim_importoS = Math.Round(Val(NormalizeDecimalText((txtTotaleSpedizione.Text))), 2)
		If dim_importoS = 0 Then
			QuickMastro.MsgBoxOverrides.MsgBox((StringTable.GetString2(497714)), MsgBoxStyle.Information + MsgBoxStyle.OKOnly, StringTable.GetString2(1720))
			Exit Sub
		End If
		
		dim_importoS = Math.Round(Val(NormalizeDecimalText((txtTotFattura.Text))), 2)
		If dim_importoS = 0 Then
			QuickMastro.MsgBoxOverrides.MsgBox((StringTable.GetString2(497714)), MsgBoxStyle.Information + MsgBoxStyle.OKOnly, StringTable.GetString2(1720))
			Exit Sub
		ElseIf dim_importoS < 0 Then 
		    QuickMastro.MsgBoxOverrides.MsgBox((StringTable.GetString2(491488)), MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, StringTable.GetString2(1720))
		    Exit Sub
		End If
		
		' Any FlexFA row that has an account in column 0 needs column 3 filled. Str(k) reports the
		' zero-based row index with a leading space, so the first row appears as " 0".
		For k = 0 To (FlexFA.RowCount - 1)
			Dim dim_sottoconto As String = FlexFA.get_TextMatrix(k, 0).Trim
			Dim dim_importo As String = FlexFA.get_TextMatrix(k, 3).Trim
			If dim_sottoconto <> "" And dim_importo = "" Then
				QuickMastro.MsgBoxOverrides.MsgBox((StringTable.GetString2(491766) & Str(k) & StringTable.GetString2(491818)), MsgBoxStyle.OKOnly + MsgBoxStyle.Critical, StringTable.GetString2(1720))
				Exit Sub
			End If
		Next 
		' The three date boxes are rewritten in one pattern before use. Later code slices them by
		' position: characters 1-2, 4-5 and 7-10 are kept, and characters 4-5 and 7-10 are read as
		' month and year numbers.
		mskDataDoc.Text = myClassVB.Format(mskDataDoc.Text, StringTable.GetString2(1114))
		mskDataReg.Text = myClassVB.Format(mskDataReg.Text, StringTable.GetString2(1114))
		txtDataIVA.Text = myClassVB.Format(txtDataIVA.Text, StringTable.GetString2(1114))

        ' The year comes from characters 7 to 10 of the VAT date, unless frameElenchi is shown, in
        ' which case it comes from txtAnnoFatRif. The seven-space padding keeps Mid from running
        ' short: an empty VAT date gives a single space.
        If Not frameElenchi.Visible Then
            sAnnoIva = Mid(txtDataIVA.Text & Space(7), 7, 4)
        Else
            sAnnoIva = txtAnnoFatRif.Text
        End If

		' Both dates are checked before the dialog opens. When both are invalid, the document-date
		' message replaces the registration one and focus ends on mskDataDoc, so only one message
		' is shown.
		If (Not IsDate(mskDataReg.Text) Or Not IsDate(mskDataDoc.Text)) Then
			Dim dlgMessaggio As New Dialogs.MessageDialog
			With dlgMessaggio
				If Not IsDate(mskDataReg.Text) Then
					.lblTesto.Text = (StringTable.GetString2(491850))
					mskDataReg.Focus()
				End If
				If Not IsDate(mskDataDoc.Text) Then
					.lblTesto.Text = (StringTable.GetString2(491976))
					mskDataDoc.Focus()
				End If
				.ShowDialog()
			End With
			Exit Sub
		End If

		' Kept in fields because every record written below takes its dates from these two values,
		' or from _website and txtDataIVA.
		_documentDate = mskDataDoc.Text
		_registrationDate = mskDataReg.Text
		'*** GESTIONE DEL DOPPIONE ***
		Call Calculations.DateChecks.CheckAgainstConfiguredDates(_registrationDate, flagtrovato)
		If flagtrovato = 3 And AllowOverwrite = False And SkipValidation2 = False Then
			QuickMastro.MsgBoxOverrides.MsgBox((StringTable.GetString2(492098)), MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, StringTable.GetString2(1720))
			Exit Sub
		End If
		
		'*** GESTIONE DEL DOPPIONE ***
		Call Calculations.DateChecks.IsSecondDateEarlier(_documentDate, _registrationDate, flagtrovato)
		If flagtrovato = 1 Then
			QuickMastro.MsgBoxOverrides.MsgBox((StringTable.GetString2(324182)), MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, StringTable.GetString2(1720))
			Exit Sub
		End If
		
		' Sub di controllo Conto Principale
		If Trim(txtCodConto.Text) = "" Or Len(Trim(txtCodConto.Text)) < 7 Then
			QuickMastro.MsgBoxOverrides.MsgBox((StringTable.GetString2(492538)), MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, StringTable.GetString2(1720))
			Exit Sub
		End If
		
		' Only the first FlexFA row is required to carry a full account. Later rows may be blank
		' and are then skipped when balances are collected.
		sCodice = FlexFA.get_TextMatrix(0, 0).Trim
		If (sCodice = "" Or Len(sCodice) < 7) Then
			QuickMastro.MsgBoxOverrides.MsgBox((StringTable.GetString2(492628)), MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, StringTable.GetString2(1720))
			Exit Sub
		End If
		
		' Repeats the date comparison between the registration date and the VAT date text, with
		' its own message.
		wb = mskDataReg.Text
		tb = txtDataIVA.Text
		Call Calculations.DateChecks.IsSecondDateEarlier(wb, tb, flagtrovato)
		If flagtrovato = 1 Then
			QuickMastro.MsgBoxOverrides.MsgBox((StringTable.GetString2(497830)), MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, StringTable.GetString2(1720))
			Exit Sub
		End If
		' Becomes the description of the first operation record and of the first Setting144
		' record. Cut to 14 characters, it is also the description of the closing line in all
		' three entries.
		sBarra = mskDeskOp.Text
		sDescrizioneDogana = txtDeskFT_Dogana.Text
		' Trasferisco dalle FlexFA sulla matrice
		' per andarci a lavorare più tranquillamente...
		For intR = 0 To 8
			' Part1 is the account from column 0. Part2 is column 2, normalized. Part3 is column
			' 3, which is also kept in codiva as the VAT code. Part7 is column 5. Part6 is not
			' assigned in these loops, although later lines write it.
			rrASS(intR + 1).Part1 = CType(FlexFA.get_TextMatrix(intR, 0), Char())
			rrASS(intR + 1).Part2 = CType(NormalizeDecimalText(FlexFA.get_TextMatrix(intR, 2)), Char())
			rrASS(intR + 1).Part3 = CType(FlexFA.get_TextMatrix(intR, 3), Char())
			codiva(intR + 1) = FlexFA.get_TextMatrix(intR, 3)
			
			' Part4 is cleaned through NormalizeDecimalText only when the VAT code is nonzero. Otherwise the
			' grid text is kept as is.
			If Val(codiva(intR + 1)) = 0 Then
				rrASS(intR + 1).Part4 = CType(FlexFA.get_TextMatrix(intR, 4), Char())
			Else
				NumCarString = NormalizeDecimalText((FlexFA.get_TextMatrix(intR, 4)))
                rrASS(intR + 1).Part4 = CType(NumCarString, Char())
			End If
			
			' Part5 is one of two table strings, chosen by whether column 6 contains entry 8578.
			If FlexFA.get_TextMatrix(intR, 6).Contains(StringTable.GetString2(8578)) Then
				rrASS(intR + 1).Part5 = CType(StringTable.GetString2(106), Char())
			Else
				rrASS(intR + 1).Part5 = CType(StringTable.GetString2(360), Char())
			End If
			rrASS(intR + 1).Part7 = CType(FlexFA.get_TextMatrix(intR, 5), Char())
			descrizione(intR + 1) = FlexFA.get_TextMatrix(intR, 5)
		Next 
		' Same mapping for the customs grid, except that Part7 is trimmed. The VAT codes go into
		' codivaEURO.
		For intR = 0 To 8
			rrASSDOG(intR + 1).Part1 = CType(FlexFA_DOGANA.get_TextMatrix(intR, 0), Char())
			rrASSDOG(intR + 1).Part2 = CType(NormalizeDecimalText(FlexFA_DOGANA.get_TextMatrix(intR, 2)), Char())
			rrASSDOG(intR + 1).Part3 = CType(FlexFA_DOGANA.get_TextMatrix(intR, 3), Char())
			codivaEURO(intR + 1) = FlexFA_DOGANA.get_TextMatrix(intR, 3)
			
			If Val(codivaEURO(intR + 1)) = 0 Then
				rrASSDOG(intR + 1).Part4 = CType(FlexFA_DOGANA.get_TextMatrix(intR, 4), Char())
			Else
				rrASSDOG(intR + 1).Part4 = CType(NormalizeDecimalText((FlexFA_DOGANA.get_TextMatrix(intR, 4))), Char())
			End If
			
			If FlexFA_DOGANA.get_TextMatrix(intR, 6).Contains(StringTable.GetString2(8578)) Then
				rrASSDOG(intR + 1).Part5 = CType(StringTable.GetString2(106), Char())
			Else
				rrASSDOG(intR + 1).Part5 = CType(StringTable.GetString2(360), Char())
			End If
            rrASSDOG(intR + 1).Part7 = CType(Trim(FlexFA_DOGANA.get_TextMatrix(intR, 5)), Char())
        Next
        ' Same mapping for the shipping grid, with the VAT codes in codivaEUROSPED.
        For intR = 0 To 8
            rrASSSPED(intR + 1).Part1 = CType(FlexFA_SPEDIZ.get_TextMatrix(intR, 0), Char())
            rrASSSPED(intR + 1).Part2 = CType(NormalizeDecimalText(FlexFA_SPEDIZ.get_TextMatrix(intR, 2)), Char())
            rrASSSPED(intR + 1).Part3 = CType((FlexFA_SPEDIZ.get_TextMatrix(intR, 3)), Char())
            codivaEUROSPED(intR + 1) = FlexFA_SPEDIZ.get_TextMatrix(intR, 3)

            If Val(codivaEUROSPED(intR + 1)) = 0 Then
                rrASSSPED(intR + 1).Part4 = CType(FlexFA_SPEDIZ.get_TextMatrix(intR, 4), Char())
            Else
                rrASSSPED(intR + 1).Part4 = CType(NormalizeDecimalText((FlexFA_SPEDIZ.get_TextMatrix(intR, 4))), Char())
            End If

            If FlexFA_SPEDIZ.get_TextMatrix(intR, 6).Contains(StringTable.GetString2(8578)) Then
                rrASSSPED(intR + 1).Part5 = CType(StringTable.GetString2(106), Char())
            Else
                rrASSSPED(intR + 1).Part5 = CType(StringTable.GetString2(360), Char())
            End If

            rrASSSPED(intR + 1).Part7 = CType(Trim(FlexFA_SPEDIZ.get_TextMatrix(intR, 5)), Char())
        Next
        SommaDareDittaB = 0
		sommaAvereDittaB = 0
		
		' For each of the 9 main lines, Part2 must not exceed AppState.Increment. Part4 is added
		' to SommaDareDittaB only when the line's Part3 is nonzero. Every Part2 is added to
		' sommaAvereDittaB. Unset parts turn into empty text and count as zero.
		For z = 1 To 9
			If Math.Round(Val(New String(rrASS(z).Part2)), 2) > AppState.Increment Then
				QuickMastro.MsgBoxOverrides.MsgBox((StringTable.GetString2(134112) & AppState.Increment), MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, StringTable.GetString2(1720))
				Exit Sub
			End If
			If Val(New String(rrASS(z).Part3)) <> 0 Then
				dImportoTemp = Math.Round(Val(New String(rrASS(z).Part4)), 2)
				SommaDareDittaB = Math.Round(SommaDareDittaB + dImportoTemp, 2)
			End If
			sommaAvereDittaB = sommaAvereDittaB + Math.Round(Val(New String(rrASS(z).Part2)), 2)
		Next
        ' The invoice total is read again and must lie between zero and AppState.Increment before
        ' the balance check.
        dim_importoS = Math.Round(Val(NormalizeDecimalText((txtTotFattura.Text))), 2)
        If dim_importoS < 0 Then
            QuickMastro.MsgBoxOverrides.MsgBox((StringTable.GetString2(491488)), MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, StringTable.GetString2(1720))
            Exit Sub
        ElseIf dim_importoS > AppState.Increment Then
            QuickMastro.MsgBoxOverrides.MsgBox((StringTable.GetString2(134112) & AppState.Increment), MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, StringTable.GetString2(1720))
            Exit Sub
        End If
        ' The two sums must equal the invoice total. For example, a total of 122.00 with a Part4
        ' sum of 22.00 and a Part2 sum of 99.00 shows a difference of 1.00. Close code 118 lets
        ' the save go on despite the difference. Close code 27 offers to close all tables and the
        ' form, and any other answer just stops.
        If Math.Round(SommaDareDittaB + sommaAvereDittaB, 2) <> Math.Round(dim_importoS, 2) Then
            Dim Sbilancio As Decimal = Math.Round(dim_importoS - (SommaDareDittaB + sommaAvereDittaB), 2)
            Dim sMessaggio As String = StringTable.GetString2(497956) & Sbilancio
            Dim frmAvviso As New MessageDialogs.MessagePopupForm
            frmAvviso.lblTesto.Text = StringTable.GetString2(324728) & sMessaggio & StringTable.GetString2(498038)
            frmAvviso.ShowDialog()
            intTasto = frmAvviso.CloseCode
            frmAvviso.Close()
            If intTasto = 27 Then
                If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(60628), MsgBoxStyle.YesNo, StringTable.GetString2(324822)) = MsgBoxResult.Yes Then
                    ApolloAPI.sx_CloseAll()
                    Me.Visible = False
                    Close()
                    Exit Sub
                End If
            End If
            If intTasto <> 118 Then Exit Sub
        End If
        ' Same rule for the customs grid: Part4 of lines with a nonzero VAT code plus all Part2
        ' values must equal the customs total box.
        dim_importoS_BENI = 0
        dim_importoS_IVA = 0
        For z = 1 To 9
            If Math.Round(Val(New String(rrASSDOG(z).Part2)), 2) > AppState.Increment Then
                QuickMastro.MsgBoxOverrides.MsgBox((StringTable.GetString2(134112) & AppState.Increment), MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, StringTable.GetString2(1720))
                Exit Sub
            End If
            If Val(New String(rrASSDOG(z).Part3)) <> 0 Then
                dImportoTemp = Math.Round(Val(New String(rrASSDOG(z).Part4)), 2)
                dim_importoS_BENI = Math.Round(dim_importoS_BENI + dImportoTemp, 2)
            End If
            dim_importoS_IVA = dim_importoS_IVA + Math.Round(Val(New String(rrASSDOG(z).Part2)), 2)
        Next
        dim_importoF = Math.Round(Val(NormalizeDecimalText((txtTotDogana.Text))), 2)
        If dim_importoF > AppState.Increment Then
            QuickMastro.MsgBoxOverrides.MsgBox((StringTable.GetString2(134112) & AppState.Increment), MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, StringTable.GetString2(1720))
            Exit Sub
        End If
        If Math.Round(dim_importoS_BENI + dim_importoS_IVA, 2) <> Math.Round(dim_importoF, 2) Then
            Dim Sbilancio As Decimal = Math.Round(dim_importoF - (dim_importoS_BENI + dim_importoS_IVA), 2)
            Dim sMessaggio As String = StringTable.GetString2(497956) & Sbilancio
            Dim frmAvviso As New MessageDialogs.MessagePopupForm
            frmAvviso.lblTesto.Text = StringTable.GetString2(324728) & sMessaggio & StringTable.GetString2(498038)
            frmAvviso.ShowDialog()
            intTasto = frmAvviso.CloseCode
            frmAvviso.Close()
            If intTasto = 27 Then
                If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(60628), MsgBoxStyle.YesNo, StringTable.GetString2(324822)) = MsgBoxResult.Yes Then
                    ApolloAPI.sx_CloseAll()
                    Me.Visible = False
                    Close()
                    Exit Sub
                End If
            End If
            If intTasto <> 118 Then Exit Sub
        End If
        ' Same rule for the shipping grid against txtTotaleSpedizione. dim_importoSped is then
        ' used as the header amount of both shipping records.
        dim_importoS_SPESE = 0
        dim_importoS_IVA_totale_spedizione = 0
        For z = 1 To 9
            If Math.Round(Val(New String(rrASSSPED(z).Part2)), 2) > AppState.Increment Then
                QuickMastro.MsgBoxOverrides.MsgBox((StringTable.GetString2(134112) & AppState.Increment), MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, StringTable.GetString2(1720))
                Exit Sub
            End If
            If Val(New String(rrASSSPED(z).Part3)) <> 0 Then
                dImportoTemp = Math.Round(Val(New String(rrASSSPED(z).Part4)), 2)
                dim_importoS_SPESE = Math.Round(dim_importoS_SPESE + dImportoTemp, 2)
            End If
            dim_importoS_IVA_totale_spedizione = dim_importoS_IVA_totale_spedizione + Math.Round(Val(New String(rrASSSPED(z).Part2)), 2)
        Next
        dim_importoSped = Math.Round(Val(NormalizeDecimalText((txtTotaleSpedizione.Text))), 2)
        If dim_importoSped > AppState.Increment Then
            QuickMastro.MsgBoxOverrides.MsgBox((StringTable.GetString2(134112) & AppState.Increment), MsgBoxStyle.Exclamation + MsgBoxStyle.OKOnly, StringTable.GetString2(1720))
            Exit Sub
        End If
        If Math.Round(dim_importoS_SPESE + dim_importoS_IVA_totale_spedizione, 2) <> Math.Round(dim_importoSped, 2) Then
            Dim Sbilancio As Decimal = Math.Round(dim_importoSped - (dim_importoS_SPESE + dim_importoS_IVA_totale_spedizione), 2)
            Dim sMessaggio As String = StringTable.GetString2(497956) & Sbilancio
            Dim frmAvviso As New MessageDialogs.MessagePopupForm
            frmAvviso.lblTesto.Text = StringTable.GetString2(324728) & sMessaggio & StringTable.GetString2(498038)
            frmAvviso.ShowDialog()
            intTasto = frmAvviso.CloseCode
            frmAvviso.Close()
            If intTasto = 27 Then
                If QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(60628), MsgBoxStyle.YesNo, StringTable.GetString2(324822)) = MsgBoxResult.Yes Then
                    ApolloAPI.sx_CloseAll()
                    Me.Visible = False
                    Close()
                    Exit Sub
                End If
            End If
            If intTasto <> 118 Then Exit Sub
        End If

        ' An attachment number is taken only when the path is non-blank and the file exists.
        ' Without one, sAttachmentId stays unassigned, and the Trim test before SaveDocument skips
        ' the save.
        If System.IO.File.Exists(_attachmentPath) AndAlso Trim(_attachmentPath) <> "" Then sAttachmentId = AmountTools.AppHelpers.NextProgressiveNumber()
        ' Recorded before the tables are opened, so it stays set even if a later step ends the
        ' save.
        AppState.LastRunStamp = mskDataReg.Text
        ' Failing to open the tables closes every table and the form without saving.
        If Not Data.BatchRunner.OpenTables(StringTable.GetString2(70), True) Then
            ApolloAPI.sx_CloseAll()
            Me.Visible = False
            Close()
            Exit Sub
        End If
        ' The last record's operation number is the base. Three numbers are then produced in turn
        ' by IncrementWithLimits. Any of them equal to entry 30804 closes everything, so either
        ' all three numbers are available or nothing is written.
        ApolloAPI.sx_GoBottom()
        sUltimoNum = ApolloAPI.sx_GetString(StringTable.GetString2(134854))
        sNumTemp = AmountFormatter.NormalizeTextSafe(sUltimoNum)
        sNumTemp = AmountFormatter.IncrementWithLimits(sNumTemp)
        If sNumTemp = StringTable.GetString2(30804) Then
            ApolloAPI.sx_CloseAll()
            Me.Visible = False
            Close()
            Exit Sub
        End If
        sNumOp1 = sNumTemp
        sNumOp2 = AmountFormatter.IncrementWithLimits(sNumOp1)
        If sNumOp2 = StringTable.GetString2(30804) Then
            ApolloAPI.sx_CloseAll()
            Me.Visible = False
            Close()
            Exit Sub
        End If
        sNumOp3 = AmountFormatter.IncrementWithLimits(sNumOp2)
        If sNumOp3 = StringTable.GetString2(30804) Then
            ApolloAPI.sx_CloseAll()
            Me.Visible = False
            Close()
            Exit Sub
        End If
        sNumOperazione = AmountFormatter.FormatNumberText(sNumOp1)
        ' Appends the first operation record to the table left current by OpenTables. The
        ' following Replace calls fill its fields.
        ApolloAPI.sx_AppendBlank()
        ' Dates are compressed by keeping characters 1-2, 4-5 and 7-10, which gives an 8-character
        ' value without separators.
        sDataDocFmt = Mid(_documentDate, 1, 2) & Mid(_documentDate, 4, 2) & Mid(_documentDate, 7, 4)
        sDataRegFmt = Mid(_registrationDate, 1, 2) & Mid(_registrationDate, 4, 2) & Mid(_registrationDate, 7, 4)
        ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(sNumOp1)))
        ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(sDataDocFmt))
        ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(sDataRegFmt))
        ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(sBarra))
        ' Combines table entry 59224 with the fourth character of DocumentType. The five-space
        ' padding turns a short type into a space, which Trim then removes.
        ApolloAPI.sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(Trim(StringTable.GetString2(59224) & Mid(DocumentType & Space(5), 4, 1))))
        ApolloAPI.sx_Replace(StringTable.GetString2(134916), 1024, ByteConverter.ToDefaultBytes(sCodIvaTabella & Space(2)))
        ApolloAPI.sx_Replace(StringTable.GetString2(320102), 1024, ByteConverter.ToDefaultBytes(""))
        If Trim(_attachmentPath) = "" And IsNew Then
            ApolloAPI.sx_Replace(StringTable.GetString2(94606), 1024, ByteConverter.ToDefaultBytes(""))
        Else
            ApolloAPI.sx_Replace(StringTable.GetString2(94606), 1024, ByteConverter.ToDefaultBytes(sAttachmentId))
        End If
        ' Header line: a 7-character account, a 9-character amount and a 1-character side, 17
        ' characters in all. The amount is the sum of Part4 and Part2 that the balance check
        ' compared with the invoice total.
        sConto = Mid(txtCodConto.Text & Space(7), 1, 7)
        dImportoConto = Math.Round(SommaDareDittaB + sommaAvereDittaB, 2)
        sImporto = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(dImportoConto, 9)) & Space(9), 1, 9)
        sDareAvere = Mid(ContoCode & Space(1), 1, 1)
        ApolloAPI.sx_Replace(StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(sConto & sImporto & sDareAvere))
        vConto = New classConti
        With vConto
            .sCodice = sConto
            .sDareAvere = sDareAvere
            .dImporto = dImportoConto
            ' Blank accounts are left out of arConti. The test trims the value, so a 7-space
            ' padded code counts as blank.
            If .sCodice.Trim <> "" Then arConti.Add(vConto)
        End With
        ' Writes nine 32-character lines (7+9+1+14+1) into fields named entry 113250 plus the
        ' digit 1 to 9. Trim(Str(z)) drops the leading space Str adds. The full description goes
        ' into the matching 134940 field.
        For z = 1 To 9
            sConto = Mid(New String(rrASS(z).Part1) & Space(7), 1, 7)
            sImporto = Mid(Trim(AmountFormatter.FormatAmountText(New String(rrASS(z).Part2), 9)) & Space(9), 1, 9)
            sDareAvere = Mid(New String(rrASS(z).Part6) & Space(1), 1, 1)
            sDescrizione = Mid(New String(rrASS(z).Part7) & Space(14), 1, 14)
            sFlag = Mid(New String(rrASS(z).Part5) & Space(1), 1, 1)
            ApolloAPI.sx_Replace(StringTable.GetString2(113250) & Trim(Str(z)), 1024, ByteConverter.ToDefaultBytes(sConto & sImporto & sDareAvere & sDescrizione & sFlag))
            ApolloAPI.sx_Replace(StringTable.GetString2(134940) & Trim(Str(z)), 1024, ByteConverter.ToDefaultBytes(CStr(descrizione(z))))
            vConto = New classConti
            With vConto
                .sCodice = sConto
                .sDareAvere = sDareAvere
                .dImporto = Val(New String(rrASS(z).Part2))
                If .sCodice.Trim <> "" Then arConti.Add(vConto)
            End With
        Next
        ' Closing line of the main entry: the _postalCode account for the Part4 total only, with
        ' the first character of _currency as its side.
        sConto = Mid(_postalCode & Space(7), 1, 7)
        sImporto = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(SommaDareDittaB, 9)) & Space(9), 1, 9)
        sDareAvere = Mid(_currency & Space(1), 1, 1)
        sDescrizione = Mid(sBarra & Space(14), 1, 14)
        sFlag = StringTable.GetString2(360)
        ApolloAPI.sx_Replace(StringTable.GetString2(489920), 1024, ByteConverter.ToDefaultBytes(sConto & sImporto & sDareAvere & sDescrizione & sFlag))
        ApolloAPI.sx_PutDouble(StringTable.GetString2(490636), _currentRowIndex)
        ' The reference field written to all three operation records is empty, because
        ' sRiferimento is cleared before it is written.
        sRiferimento = AmountFormatter.FormatNumberText(sNumOp1) & StringTable.GetString2(1474) & AmountFormatter.FormatNumberText(sNumOp2) & StringTable.GetString2(1474) & AmountFormatter.FormatNumberText(sNumOp3) & StringTable.GetString2(1474) & DocumentType
        sRiferimento = ""
        ApolloAPI.sx_Replace(StringTable.GetString2(135248), 1024, ByteConverter.ToDefaultBytes(sRiferimento))
        vConto = New classConti
        With vConto
            .sCodice = sConto
            .sDareAvere = sDareAvere
            .dImporto = SommaDareDittaB
            If .sCodice.Trim <> "" Then arConti.Add(vConto)
        End With
        intEsito = 0
        ' A result of 3 ends the save with all tables closed and bSalvato still False.
        ModeRouting.ModeRouter.ApplyMode(ProgressiveNumber, intEsito, StringTable.GetString2(70))
        If intEsito = 3 Then
            ApolloAPI.sx_CloseAll()
            Exit Sub
        End If
        sUltimoProt = ""
        ' When Setting144 is empty, the last protocol is read as one less than a counter field
        ' chosen by ProgressiveNumber 17 to 20. Any other value leaves it blank, which counts as
        ' zero. Otherwise the last record's protocol field is used.
        ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
        ApolloAPI.sx_GoBottom()
        If ApolloAPI.sx_Eof() <> 0 Then
            Data.BatchRunner.RunUnorderedBatch("", True)
            ApolloAPI.sx_Go(1)
            Select Case ProgressiveNumber
                Case 17
                    sUltimoProt = Trim(Str(ApolloAPI.sx_GetInteger(StringTable.GetString2(453582)) - 1))
                Case 18
                    sUltimoProt = Trim(Str(ApolloAPI.sx_GetInteger(StringTable.GetString2(453602)) - 1))
                Case 19
                    sUltimoProt = Trim(Str(ApolloAPI.sx_GetInteger(StringTable.GetString2(453622)) - 1))
                Case 20
                    sUltimoProt = Trim(Str(ApolloAPI.sx_GetInteger(StringTable.GetString2(453642)) - 1))
            End Select
            ApolloAPI.sx_Close()
            ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
        Else
            Dim sCampoProt As String = ApolloAPI.sx_GetString(StringTable.GetString2(135010))
            sUltimoProt = AmountFormatter.NormalizeText(sCampoProt)
        End If
        ' Str keeps a leading space on positive values. A last protocol of 57 gives " 58", " 59"
        ' and " 60". A blank one gives " 1", " 2" and " 3", which FormatNumber then receives.
        sProt1 = Str(Val(sUltimoProt) + 1)
        sProt2 = Str(Val(sUltimoProt) + 2)
        sProt3 = Str(Val(sUltimoProt) + 3)
        sMeseIva = ""
        ' When the VAT year is later than the registration year, 12 is added to the VAT month. For
        ' example, month 01 in the following year becomes 13, formatted with entry 498. Otherwise
        ' the two characters are copied as they are.
        If Val(Mid(txtDataIVA.Text, 7, 4)) > Val(Mid(mskDataReg.Text, 7, 4)) Then
            sMeseIva = (Val(Mid(txtDataIVA.Text, 4, 2)) + 12).ToString(StringTable.GetString2(498))
        Else
            sMeseIva = Mid(txtDataIVA.Text, 4, 2)
        End If
        ' First Setting144 record: protocol 1, operation number 1 and the invoice number from
        ' mskNumFT. The VAT date is stored in the field the operation record uses for the
        ' registration date.
        ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
        ApolloAPI.sx_AppendBlank()
        sDataDocFmt = Mid(_documentDate, 1, 2) & Mid(_documentDate, 4, 2) & Mid(_documentDate, 7, 4)
        sDataRegFmt = Mid(txtDataIVA.Text, 1, 2) & Mid(txtDataIVA.Text, 4, 2) & Mid(txtDataIVA.Text, 7, 4)
        ApolloAPI.sx_Replace(StringTable.GetString2(135010), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumber(sProt1)))
        ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(sNumOp1)))
        ApolloAPI.sx_Replace(StringTable.GetString2(135022), 1024, ByteConverter.ToDefaultBytes(mskNumFT.Text))
        ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(sDataDocFmt))
        ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(sDataRegFmt))
        ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(sBarra))
        ApolloAPI.sx_Replace(StringTable.GetString2(135036), 1024, ByteConverter.ToDefaultBytes(sMeseIva))
        ApolloAPI.sx_Replace(StringTable.GetString2(135108), 1024, ByteConverter.ToDefaultBytes(sAnnoIva))
        sConto = Mid(txtCodConto.Text & Space(7), 1, 7)
        dImportoConto = Math.Round(SommaDareDittaB + sommaAvereDittaB, 2)
        sImporto = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(dImportoConto, 9)) & Space(9), 1, 9)
        sDareAvere = Mid(ContoCode & Space(1), 1, 1)
        ApolloAPI.sx_Replace(StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(sConto & sImporto & sDareAvere))
        ' Register lines are 44 characters: account 7, amount 9, VAT code 3, column 4 value 9,
        ' flag 1, Part6 1 and description 14. When both the VAT code and the value are zero, the
        ' raw text is kept instead of the formatted amount.
        For z = 1 To 9
            sConto = Mid(New String(rrASS(z).Part1) & Space(7), 1, 7)
            sImporto = Mid(Trim(AmountFormatter.FormatAmountText(New String(rrASS(z).Part2), 9)) & Space(9), 1, 9)
            sDareAvere = Mid(Trim(New String(rrASS(z).Part3)) & Space(3), 1, 3)
            If Val(codiva(z)) = 0 And Val(New String(rrASS(z).Part4)) = 0 Then
                sDescrizione = Mid(Trim(New String(rrASS(z).Part4)) & Space(9), 1, 9)
            Else
                sDescrizione = Mid(Trim(AmountFormatter.FormatAmountText(New String(rrASS(z).Part4), 9)) & Space(9), 1, 9)
            End If
            sFlag = Mid(New String(rrASS(z).Part5) & Space(1), 1, 1)
            sGruppo = Mid(New String(rrASS(z).Part6) & Space(1), 1, 1)
            sDescrizioneRiga = Mid(New String(rrASS(z).Part7) & Space(14), 1, 14)
            sCodIva = Mid(Trim(codiva(z)) & Space(6), 1, 6)
            ApolloAPI.sx_Replace(StringTable.GetString2(113250) & Trim(Str(z)), 1024, ByteConverter.ToDefaultBytes(sConto & sImporto & sDareAvere & sDescrizione & sFlag & sGruppo & sDescrizioneRiga))
            ' The VAT code is also written on its own, cut to 6 characters, in the per-line field
            ' named entry 30308 plus the digit.
            ApolloAPI.sx_Replace(StringTable.GetString2(30308) & Trim(Str(z)), 1024, ByteConverter.ToDefaultBytes(sCodIva))
        Next
        ' Each Setting144 record carries entry 64 when the deferred-VAT box is checked and entry
        ' 480 otherwise.
        If chkIVADifferita.Checked Then
            ApolloAPI.sx_Replace(StringTable.GetString2(135128), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(64)))
        Else
            ApolloAPI.sx_Replace(StringTable.GetString2(135128), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
        End If
        ' The first commit covers the main entry's two records. Selecting LastIndexThird last
        ' makes it the current table for the next append.
        ApolloAPI.sx_Commit()
        ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
        ApolloAPI.sx_Select(Data.BatchRunner.LastIndexThird)
        ' The Mid statement never changes the string's length. A customs description of "AB" with
        ' operation text "XYZ1" becomes "XY", and longer descriptions keep everything after the
        ' third character.
        If Len(sDescrizioneDogana) > 0 Then Mid(sDescrizioneDogana, 1, 3) = Mid(mskDeskOp.Text, 1, 3)
        ApolloAPI.sx_AppendBlank()
        sDataDocFmt = Mid(_documentDate, 1, 2) & Mid(_documentDate, 4, 2) & Mid(_documentDate, 7, 4)
        sDataRegFmt = Mid(_registrationDate, 1, 2) & Mid(_registrationDate, 4, 2) & Mid(_registrationDate, 7, 4)
        ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(sNumOp2)))
        ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(sDataDocFmt))
        ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(sDataRegFmt))
        ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(sDescrizioneDogana))
        ApolloAPI.sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(Trim(StringTable.GetString2(59224) & Mid(DocumentType & Space(5), 4, 1))))
        ' The customs and shipping records write entry 360 here, where the main entry writes
        ' sCodIvaTabella.
        ApolloAPI.sx_Replace(StringTable.GetString2(134916), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(360)))
        ' The customs header posts the customs total to txtCodDogana, with the same ContoCode side
        ' as the main header.
        sConto = Mid(txtCodDogana.Text & Space(7), 1, 7)
        sImporto = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(dim_importoF, 9)) & Space(9), 1, 9)
        sDareAvere = Mid(ContoCode & Space(1), 1, 1)
        ApolloAPI.sx_Replace(StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(sConto & sImporto & sDareAvere))
        vConto = New classConti
        With vConto
            .sCodice = sConto
            .sDareAvere = sDareAvere
            .dImporto = dim_importoF
            If .sCodice.Trim <> "" Then arConti.Add(vConto)
        End With
        For z = 1 To 9
            sConto = Mid(New String(rrASSDOG(z).Part1) & Space(7), 1, 7)
            sImporto = Mid(Trim(AmountFormatter.FormatAmountText(New String(rrASSDOG(z).Part2), 9)) & Space(9), 1, 9)
            sDareAvere = Mid(New String(rrASSDOG(z).Part6) & Space(1), 1, 1)
            sDescrizione = Mid(New String(rrASSDOG(z).Part7) & Space(14), 1, 14)
            sFlag = Mid(New String(rrASSDOG(z).Part5) & Space(1), 1, 1)
            ApolloAPI.sx_Replace(StringTable.GetString2(113250) & Trim(Str(z)), 1024, ByteConverter.ToDefaultBytes(sConto & sImporto & sDareAvere & sDescrizione & sFlag))
            ApolloAPI.sx_Replace(StringTable.GetString2(134940) & Trim(Str(z)), 1024, ByteConverter.ToDefaultBytes(New String(rrASSDOG(z).Part7)))
            vConto = New classConti
            With vConto
                .sCodice = sConto
                .sDareAvere = sDareAvere
                .dImporto = Val(New String(rrASSDOG(z).Part2))
                If .sCodice.Trim <> "" Then arConti.Add(vConto)
            End With
        Next
        ' Closing line of the customs entry: the _country account, with the Part4 total of the
        ' customs lines.
        sConto = Mid(_country & Space(7), 1, 7)
        sImporto = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(dim_importoS_BENI, 9)) & Space(9), 1, 9)
        sDareAvere = _bankName
        sDescrizione = Mid(sBarra & Space(14), 1, 14)
        sFlag = StringTable.GetString2(360)
        ApolloAPI.sx_Replace(StringTable.GetString2(489920), 1024, ByteConverter.ToDefaultBytes(sConto & sImporto & sDareAvere & sDescrizione & sFlag))
        ApolloAPI.sx_PutDouble(StringTable.GetString2(490636), _currentRowIndex)
        ApolloAPI.sx_Replace(StringTable.GetString2(135248), 1024, ByteConverter.ToDefaultBytes(sRiferimento))
        vConto = New classConti
        With vConto
            .sCodice = sConto
            .sDareAvere = sDareAvere
            .dImporto = dim_importoS_BENI
            If .sCodice.Trim <> "" Then arConti.Add(vConto)
        End With
        ' Second Setting144 record: protocol 2, operation number 2 and txtNumBolla as the document
        ' number. The dates follow the same rule as the first register record.
        ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
        ApolloAPI.sx_AppendBlank()
        sDataDocFmt = Mid(_documentDate, 1, 2) & Mid(_documentDate, 4, 2) & Mid(_documentDate, 7, 4)
        sDataRegFmt = Mid(txtDataIVA.Text, 1, 2) & Mid(txtDataIVA.Text, 4, 2) & Mid(txtDataIVA.Text, 7, 4)
        ApolloAPI.sx_Replace(StringTable.GetString2(135010), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumber(sProt2)))
        ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(sNumOp2)))
        ApolloAPI.sx_Replace(StringTable.GetString2(135022), 1024, ByteConverter.ToDefaultBytes(txtNumBolla.Text))
        ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(sDataDocFmt))
        ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(sDataRegFmt))
        ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(sDescrizioneDogana))
        ApolloAPI.sx_Replace(StringTable.GetString2(135036), 1024, ByteConverter.ToDefaultBytes(sMeseIva))
        ApolloAPI.sx_Replace(StringTable.GetString2(135108), 1024, ByteConverter.ToDefaultBytes(sAnnoIva))
        sConto = Mid(txtCodDogana.Text & Space(7), 1, 7)
        sImporto = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(dim_importoF, 9)) & Space(9), 1, 9)
        sDareAvere = Mid(ContoCode & Space(1), 1, 1)
        ApolloAPI.sx_Replace(StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(sConto & sImporto & sDareAvere))
        For z = 1 To 9
            sConto = Mid(New String(rrASSDOG(z).Part1) & Space(7), 1, 7)
            sImporto = Mid(Trim(AmountFormatter.FormatAmountText(New String(rrASSDOG(z).Part2), 9)) & Space(9), 1, 9)
            sDareAvere = Mid(Trim(New String(rrASSDOG(z).Part3)) & Space(3), 1, 3)
            If Val(codivaEURO(z)) = 0 And Val(New String(rrASSDOG(z).Part4)) = 0 Then
                sDescrizione = Mid(Trim(New String(rrASSDOG(z).Part4)) & Space(9), 1, 9)
            Else
                sDescrizione = Mid(Trim(AmountFormatter.FormatAmountText(New String(rrASSDOG(z).Part4), 9)) & Space(9), 1, 9)
            End If
            sFlag = Mid(New String(rrASSDOG(z).Part5) & Space(1), 1, 1)
            sGruppo = Mid(New String(rrASSDOG(z).Part6) & Space(1), 1, 1)
            sDescrizioneRiga = Mid(New String(rrASSDOG(z).Part7) & Space(14), 1, 14)
            sCodIva = Mid(Trim(codivaEURO(z)) & Space(6), 1, 6)
            ApolloAPI.sx_Replace(StringTable.GetString2(113250) & Trim(Str(z)), 1024, ByteConverter.ToDefaultBytes(sConto & sImporto & sDareAvere & sDescrizione & sFlag & sGruppo & sDescrizioneRiga))
            ApolloAPI.sx_Replace(StringTable.GetString2(30308) & Trim(Str(z)), 1024, ByteConverter.ToDefaultBytes(sCodIva))
        Next
        If chkIVADifferita.Checked Then
            ApolloAPI.sx_Replace(StringTable.GetString2(135128), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(64)))
        Else
            ApolloAPI.sx_Replace(StringTable.GetString2(135128), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
        End If
        ' Third operation record, for shipping, with operation number 3. Its document date comes
        ' from _website, and its description from txtDescrizioneSpedizione, not from the operation
        ' text.
        ApolloAPI.sx_Select(Data.BatchRunner.LastIndexThird)
        sDescrizioneSpedizione = txtDescrizioneSpedizione.Text
        ApolloAPI.sx_AppendBlank()
        sDataDocFmt = Mid(_website, 1, 2) & Mid(_website, 4, 2) & Mid(_website, 7, 4)
        sDataRegFmt = Mid(_registrationDate, 1, 2) & Mid(_registrationDate, 4, 2) & Mid(_registrationDate, 7, 4)
        ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(sNumOp3)))
        ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(sDataDocFmt))
        ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(sDataRegFmt))
        ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(sDescrizioneSpedizione))
        ApolloAPI.sx_Replace(StringTable.GetString2(134900), 1024, ByteConverter.ToDefaultBytes(Trim(StringTable.GetString2(59224) & Mid(DocumentType & Space(5), 4, 1))))
        ApolloAPI.sx_Replace(StringTable.GetString2(134916), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(360)))
        sConto = Mid(txtCodSpedizioniere.Text & Space(7), 1, 7)
        sImporto = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(dim_importoSped, 9)) & Space(9), 1, 9)
        sDareAvere = Mid(ContoCode & Space(1), 1, 1)
        ApolloAPI.sx_Replace(StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(sConto & sImporto & sDareAvere))
        vConto = New classConti
        With vConto
            .sCodice = sConto
            .sDareAvere = sDareAvere
            .dImporto = dim_importoSped
            If .sCodice.Trim <> "" Then arConti.Add(vConto)
        End With
        For z = 1 To 9
            sConto = Mid(New String(rrASSSPED(z).Part1) & Space(7), 1, 7)
            sImporto = Mid(Trim(AmountFormatter.FormatAmountText(New String(rrASSSPED(z).Part2), 9)) & Space(9), 1, 9)
            sDareAvere = Mid(New String(rrASSSPED(z).Part6) & Space(1), 1, 1)
            sDescrizione = Mid(New String(rrASSSPED(z).Part7) & Space(14), 1, 14)
            sFlag = Mid(New String(rrASSSPED(z).Part5) & Space(1), 1, 1)
            ApolloAPI.sx_Replace(StringTable.GetString2(113250) & Trim(Str(z)), 1024, ByteConverter.ToDefaultBytes(sConto & sImporto & sDareAvere & sDescrizione & sFlag))
            ApolloAPI.sx_Replace(StringTable.GetString2(134940) & Trim(Str(z)), 1024, ByteConverter.ToDefaultBytes(New String(rrASSSPED(z).Part7)))
            vConto = New classConti
            With vConto
                .sCodice = sConto
                .sDareAvere = sDareAvere
                .dImporto = Val(New String(rrASSSPED(z).Part2))
                If .sCodice.Trim <> "" Then arConti.Add(vConto)
            End With
        Next
        ' Closing line of the shipping entry: the _taxCode account, with the Part4 total of the
        ' shipping lines and _docTypeFlagC as its side.
        sConto = Mid(_taxCode & Space(7), 1, 7)
        sImporto = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(dim_importoS_SPESE, 9)) & Space(9), 1, 9)
        sDareAvere = _docTypeFlagC
        sDescrizione = Mid(sBarra & Space(14), 1, 14)
        sFlag = StringTable.GetString2(360)
        ApolloAPI.sx_Replace(StringTable.GetString2(489920), 1024, ByteConverter.ToDefaultBytes(sConto & sImporto & sDareAvere & sDescrizione & sFlag))
        ApolloAPI.sx_PutDouble(StringTable.GetString2(490636), _currentRowIndex)
        ApolloAPI.sx_Replace(StringTable.GetString2(135248), 1024, ByteConverter.ToDefaultBytes(sRiferimento))
        vConto = New classConti
        With vConto
            .sCodice = sConto
            .sDareAvere = sDareAvere
            .dImporto = dim_importoS_SPESE
            If .sCodice.Trim <> "" Then arConti.Add(vConto)
        End With
        ' Third Setting144 record: protocol 3 and txtNumDocSped as the document number. Its header
        ' side comes from _deskFlagB instead of ContoCode.
        ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
        ApolloAPI.sx_AppendBlank()
        sDataDocFmt = Mid(_website, 1, 2) & Mid(_website, 4, 2) & Mid(_website, 7, 4)
        sDataRegFmt = Mid(txtDataIVA.Text, 1, 2) & Mid(txtDataIVA.Text, 4, 2) & Mid(txtDataIVA.Text, 7, 4)
        ApolloAPI.sx_Replace(StringTable.GetString2(135010), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumber(sProt3)))
        ApolloAPI.sx_Replace(StringTable.GetString2(134854), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatNumberText(sNumOp3)))
        ApolloAPI.sx_Replace(StringTable.GetString2(135022), 1024, ByteConverter.ToDefaultBytes(txtNumDocSped.Text))
        ApolloAPI.sx_Replace(StringTable.GetString2(134866), 1024, ByteConverter.ToDefaultBytes(sDataDocFmt))
        ApolloAPI.sx_Replace(StringTable.GetString2(134882), 1024, ByteConverter.ToDefaultBytes(sDataRegFmt))
        ApolloAPI.sx_Replace(StringTable.GetString2(132866), 1024, ByteConverter.ToDefaultBytes(sDescrizioneSpedizione))
        ApolloAPI.sx_Replace(StringTable.GetString2(135036), 1024, ByteConverter.ToDefaultBytes(sMeseIva))
        ApolloAPI.sx_Replace(StringTable.GetString2(135108), 1024, ByteConverter.ToDefaultBytes(sAnnoIva))
        sConto = Mid(txtCodSpedizioniere.Text & Space(7), 1, 7)
        sImporto = Mid(Trim(AmountFormatter.FormatCheckAmountDecimal(dim_importoSped, 9)) & Space(9), 1, 9)
        sDareAvere = Mid(_deskFlagB & Space(1), 1, 1)
        ApolloAPI.sx_Replace(StringTable.GetString2(318612), 1024, ByteConverter.ToDefaultBytes(sConto & sImporto & sDareAvere))
        For z = 1 To 9
            sConto = Mid(New String(rrASSSPED(z).Part1) & Space(7), 1, 7)
            sImporto = Mid(Trim(AmountFormatter.FormatAmountText(New String(rrASSSPED(z).Part2), 9)) & Space(9), 1, 9)
            sDareAvere = Mid(Trim(New String(rrASSSPED(z).Part3)) & Space(3), 1, 3)
            If Val(codivaEUROSPED(z)) = 0 And Val(New String(rrASSSPED(z).Part4)) = 0 Then
                sDescrizione = Mid(Trim(New String(rrASSSPED(z).Part4)) & Space(9), 1, 9)
            Else
                sDescrizione = Mid(Trim(AmountFormatter.FormatAmountText(New String(rrASSSPED(z).Part4), 9)) & Space(9), 1, 9)
            End If
            sFlag = Mid(New String(rrASSSPED(z).Part5) & Space(1), 1, 1)
            sGruppo = Mid(New String(rrASSSPED(z).Part6) & Space(1), 1, 1)
            sDescrizioneRiga = Mid(New String(rrASSSPED(z).Part7) & Space(14), 1, 14)
            sCodIva = Mid(Trim(codivaEUROSPED(z)) & Space(6), 1, 6)
            ApolloAPI.sx_Replace(StringTable.GetString2(113250) & Trim(Str(z)), 1024, ByteConverter.ToDefaultBytes(sConto & sImporto & sDareAvere & sDescrizione & sFlag & sGruppo & sDescrizioneRiga))
            ApolloAPI.sx_Replace(StringTable.GetString2(30308) & Trim(Str(z)), 1024, ByteConverter.ToDefaultBytes(sCodIva))
        Next
        If chkIVADifferita.Checked Then
            ApolloAPI.sx_Replace(StringTable.GetString2(135128), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(64)))
        Else
            ApolloAPI.sx_Replace(StringTable.GetString2(135128), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))
        End If
        ' The second commit covers the customs and shipping records. Setting144 is then closed
        ' before balances are updated.
        ApolloAPI.sx_Commit()
        ApolloAPI.sx_Select(Data.BatchRunner.Setting144)
        ApolloAPI.sx_Close()
        ' arConti holds at most 33 lines: a header, nine lines and a closing line for each of the
        ' three operation records. Register lines are not included.
        DatabaseAccess.LedgerDatabase.UpdateAccountBalances(arConti, False)
        ' Accrual records are saved only when chkRatei is checked. They are keyed by the first
        ' operation number and use the main grid's lines.
        If chkRatei.Checked Then SaveInvoiceRecords(AmountFormatter.FormatNumberText(sNumOp1), rrASS)
        If Trim(sAttachmentId) <> "" Then AmountTools.AppHelpers.SaveDocument(_attachmentPath, sAttachmentId)
        Dim arDescrizioni(3) As String
        Dim arImporti(3) As Decimal
        ' Builds at most four report rows, but only the first has a description, and only
        ' non-empty descriptions are written. The address is appended only when its trimmed length
        ' exceeds 5.
        If sCodIvaTabella = StringTable.GetString2(396) Then
            Dim sIndirizzo As String = ""
            If Trim(CombinedAddress) <> "" And Len(Trim(CombinedAddress)) > 5 Then sIndirizzo = StringTable.GetString2(498102) & CombinedAddress
            arDescrizioni(0) = mskDeskOp.Text & StringTable.GetString2(480) & sIndirizzo
            arDescrizioni(1) = ""
            arDescrizioni(2) = ""
            arDescrizioni(3) = ""
            arImporti(0) = Val(NormalizeDecimalText(txtTotFattura.Text))
            arImporti(1) = 0
            arImporti(2) = 0
            arImporti(3) = 0
            Dim sDataScadenza As String = mskDataReg.Text
            Dim sTipoPagamento As String = StringTable.GetString2(28506)
            ' The payment type defaults to entry 28506 and is replaced when txtTypeDoc matches one
            ' of three table entries.
            If Trim(txtTypeDoc.Text) = StringTable.GetString2(495536) Then sTipoPagamento = StringTable.GetString2(498116)
            If Trim(txtTypeDoc.Text) = StringTable.GetString2(495548) Then sTipoPagamento = StringTable.GetString2(498124)
            If Trim(txtTypeDoc.Text) = StringTable.GetString2(495560) Then sTipoPagamento = StringTable.GetString2(498132)
            Dim intRiga As Integer = 1
            ' Row numbers continue from the last record's entry 258990 field plus 1, or start at
            ' 1.
            If Data.BatchRunner.OpenReportExtraColumnMTable(StringTable.GetString2(70), True) Then
                ApolloAPI.sx_GoBottom()
                If Not ApolloAPI.sx_Eof() Then
                    Dim sUltimaRiga As String = ApolloAPI.sx_GetString(StringTable.GetString2(258990))
                    intRiga = CInt(Val(sUltimaRiga) + 1)
                End If
                For intI As Integer = 0 To UBound(arDescrizioni)
                    Dim sDescr As String = arDescrizioni(intI)
                    If sDescr <> "" Then
                        Dim dImporto As Decimal = arImporti(intI)
                        Dim dImponibile As Decimal = 0
                        Dim dIva As Decimal = 0
                        ApolloAPI.sx_AppendBlank()
                        ApolloAPI.sx_Replace(StringTable.GetString2(258972), 1024, ByteConverter.ToDefaultBytes(sDataScadenza))
                        ' Each written row takes the next number, formatted with entry 486, and
                        ' advances intRiga.
                        ApolloAPI.sx_Replace(StringTable.GetString2(258990), 1024, ByteConverter.ToDefaultBytes(intRiga.ToString(StringTable.GetString2(486))))
                        ApolloAPI.sx_Replace(StringTable.GetString2(29664), 1024, ByteConverter.ToDefaultBytes(sTipoPagamento))
                        ApolloAPI.sx_Replace(StringTable.GetString2(79066), 1024, ByteConverter.ToDefaultBytes(sDescr))
                        ApolloAPI.sx_Replace(StringTable.GetString2(489936), 1024, ByteConverter.ToDefaultBytes(sNumOperazione))
                        ApolloAPI.sx_Replace(StringTable.GetString2(240000), 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(259258)))
                        ' The amount is the invoice total, and the VAT and taxable fields are
                        ' written as zero.
                        ApolloAPI.sx_PutDouble(StringTable.GetString2(259002), CDbl(dImporto))
                        ApolloAPI.sx_PutDouble(StringTable.GetString2(259020), CDbl(dIva))
                        ApolloAPI.sx_PutDouble(StringTable.GetString2(259030), CDbl(dImponibile))
                        ApolloAPI.sx_PutDouble(StringTable.GetString2(259046), CDbl(dIva))
                        intRiga = intRiga + 1
                    End If
                Next
                ApolloAPI.sx_Select(Data.BatchRunner.SecondCursor4)
                ApolloAPI.sx_Close()
            End If
        End If
        ' All tables are closed before any follow-up dialog opens. IsClosing marks the form as
        ' finished.
        ApolloAPI.sx_CloseAll()
        IsClosing = True
        ' A confirmation dialog is shown first. Then ProxyPort 1 opens a new
        ' Invoicing.InvoiceEntryForm with accounting off, and ProxyPort 2 opens one with
        ' accounting on and CompanyCode set. Both get the first operation number, dates, accounts
        ' and invoice total.
        If AppState.IsPaged Then
            Dim frmConferma As New PostingDialogs.PostingConfirmDialog
            frmConferma.ShowDialog()
            If AppState.ProxyPort = 1 Then
                Dim frmFattura As New Invoicing.InvoiceEntryForm
                With frmFattura
                    .txtDatReg.Text = _registrationDate
                    .CompanyTypeCode = DocumentType
                    .txtNumOp.Text = sNumOp1
                    .CustomerCode = mskNumFT.Text
                    .ClientCode = txtCodConto.Text
                    .InvoiceDate = _documentDate
                    .TotalAmount = dim_importoS
                    .OperationDescription = sBarra
                    .AccountingEnabled = False
                    .ForceTotalCalculation = False
                    ' The follow-up form's status message depends on whether ContoCode equals
                    ' table entry 64.
                    If ContoCode = StringTable.GetString2(64) Then
                        .StatusMessage = StringTable.GetString2(110500)
                    Else
                        .StatusMessage = StringTable.GetString2(54278)
                    End If
                    .RefreshDueDates(sNumOp1)
                    .ShowDialog()
                End With
            End If
            If AppState.ProxyPort = 2 Then
                Dim frmFattura As New Invoicing.InvoiceEntryForm
                With frmFattura
                    .CompanyTypeCode = DocumentType
                    .txtNumOp.Text = sNumOp1
                    .CustomerCode = mskNumFT.Text
                    .ClientCode = txtCodConto.Text
                    .InvoiceDate = _documentDate
                    .TotalAmount = dim_importoS
                    .OperationDescription = sBarra
                    .CompanyCode = _docStatus
                    .AccountingEnabled = True
                    .txtDatReg.Text = _registrationDate
                    .ForceTotalCalculation = False
                    If ContoCode = StringTable.GetString2(64) Then
                        .StatusMessage = StringTable.GetString2(110500)
                    Else
                        .StatusMessage = StringTable.GetString2(54278)
                    End If
                    .RefreshDueDates(sNumOp1)
                    .ShowDialog()
                End With
            End If
        End If
        ' Exports one archive entry per operation number, in order, to a file named from
        ' AppState.ArchiveKey.
        If AppState.IsReadOnly Then
            Dim sNomeArchivio As Object = FileHelper.BuildStampedName(AppState.ArchiveKey)
            Dim arDocumenti As New List(Of FileHelper.RecordEntry)
            Dim voce As New FileHelper.RecordEntry
            voce.Title = sNumOp1
            voce.Detail = StringTable.GetString2(46)
            voce.Note = AppState.ArchiveDocumentType
            arDocumenti.Add(voce)
            voce = New FileHelper.RecordEntry
            voce.Title = sNumOp2
            voce.Detail = StringTable.GetString2(46)
            voce.Note = AppState.ArchiveDocumentType
            arDocumenti.Add(voce)
            voce = New FileHelper.RecordEntry
            voce.Title = sNumOp3
            voce.Detail = StringTable.GetString2(46)
            voce.Note = AppState.ArchiveDocumentType
            arDocumenti.Add(voce)
            FileHelper.ExportRecords(CStr(sNomeArchivio), arDocumenti)
        End If
        ' Reached only after every write and follow-up step has run.
        bSalvato = True

    End Sub
End Class
End Namespace
