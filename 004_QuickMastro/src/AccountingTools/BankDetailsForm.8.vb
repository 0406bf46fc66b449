' Saves the company settings entered on this form. SaveCompanyRecord first checks a few field
' combinations. It then opens several tables in turn through Data.BatchRunner and writes the
' controls' values into them with the Apollo sx_ calls. Each table is opened, positioned with
' sx_Go or sx_GoTop, filled with sx_Replace or sx_PutDouble, and closed before the next one is
' opened, so each write goes to the table opened most recently. Many values are also copied into
' SessionState.AppState, and later steps of the same method read some of them back, such as the
' VAT period code and the company-type digit. At the end an information message is shown and, in
' one case, a CompanyCoinsurersForm dialog is opened while this form is hidden.
Namespace AccountingTools
Partial Friend Class BankDetailsForm
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' The save stops with a critical message if the company type is blank, if the travel-agency
	''' and withholding options are both checked, or if the name is empty. It also stops if the user
	''' cancels the confirmation that follows. All of these checks run before the first BatchRunner
	''' table is opened. Once past them there is no further exit, and the tables are written in the
	''' order shown. Text values go through ApolloFormatting.ByteConverter.ToDefaultBytes, and
	''' yes/no fields store one of two string-table entries rather than a Boolean.
	''' </summary>
	<System.Runtime.CompilerServices.MethodImpl(System.Runtime.CompilerServices.MethodImplOptions.NoInlining)>
	Private Sub SaveCompanyRecord()
		Dim cdvont As String
		Dim Index As String
		Dim codicerit As String
		Dim stmp, sval2, sval3, sval4, sval23, sStmp, mPrip As String
		Dim mPrip2 As Integer
		Dim stmp2 As String
		' The selected company-type item is padded with ten spaces so that Mid can take characters
		' 2 to 5 even from a short item. If the item text is one character, for example "1", the
		' slice is all spaces, Trim returns an empty string and the save is refused. A selection
		' must exist, because SelectedIndex is used directly as the Items index.
		Dim stmp1 As String = Mid(comboTipoAzd.Items(comboTipoAzd.SelectedIndex).ToString & Space(10), 2, 4)
		If Trim(stmp1) = "" Then
			QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(454630), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
			Exit Sub
		End If
		' When any of the three margin-regime boxes is checked, a CompanyCoinsurersForm is created
		' and kept hidden just to run EnsureSettingRows, then closed. This happens before the
		' checks that follow, so it still runs if one of them refuses the save.
		If chkRegMargAnalit.CheckState = System.Windows.Forms.CheckState.Checked Or chkRegMargForf.CheckState = System.Windows.Forms.CheckState.Checked Or chkRegMargGlob.CheckState = System.Windows.Forms.CheckState.Checked Then
			Dim ObjAziendaGestContab_Frm As New MessageLists.CompanyCoinsurersForm
			ObjAziendaGestContab_Frm.Visible = False
			ObjAziendaGestContab_Frm.EnsureSettingRows()
			ObjAziendaGestContab_Frm.Close()
		End If
		' The travel-agency regime and the subject-to-withholding option cannot be saved together.
		' Further down each of them is written to its own field and AppState flag.
		If chkRegAgenzieViaggio.CheckState = System.Windows.Forms.CheckState.Checked And chkSoggARitAcc.CheckState = System.Windows.Forms.CheckState.Checked Then
			QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(454700), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
			Exit Sub
		End If
		If Len(Trim(txtDenominazione.Text)) = 0 Or stmp2 = Space(8) Then
			QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(454952), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
			Exit Sub
		End If
		' stmp1 is reused here. It now holds only the first character of the company-type item,
		' which is compared with a fixed string-table entry.
		stmp1 = Mid(comboTipoAzd.Items(comboTipoAzd.SelectedIndex).ToString, 1, 1)
		' Confirmation is asked when the second name field is empty, the fiscal code has exactly
		' 16 characters and the company type does not start with that entry. DefaultButton2 makes
		' Cancel the default, so pressing Enter aborts the save. Refresh repaints the form before
		' the modal box appears.
		If Len(Trim(txtNomeDenominazione.Text)) = 0 And Len(Trim(txtCodFiscale.Text)) = 16 And stmp1 <> Resources2.StringTable.GetString2(45954) Then
			Refresh()
			If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(455048), MsgBoxStyle.OkCancel Or MsgBoxStyle.Critical Or MsgBoxStyle.DefaultButton2, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then Exit Sub
		End If
		' First table. Record 1 receives the two numeric limits and the date-block texts. Records
		' 2 to 5 then each receive one desk-register text in the same field.
		Data.BatchRunner.OpenReportAmountColumnTable(Resources2.StringTable.GetString2(70), True)
		Apollo.ApolloAPI.sx_Go(1)
		' Val reads only leading numeric text, so "12abc" gives 12 and non-numeric text gives 0.
		' Str then formats the double with a leading space for non-negative values, so Str(12) is
		' " 12", and that text is what gets stored.
		SessionState.AppState.DefaultDiscount = Val(txtImportoBollo.Text)
		SessionState.AppState.ExchangeRate = Val(txtLimiteBollo.Text)
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(453218), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Str(SessionState.AppState.DefaultDiscount)))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(453232), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Str(SessionState.AppState.ExchangeRate)))
		' The date-block texts are stored exactly as typed, with no trimming or case change, one
		' field per text box in the FV and FA groups of four.
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(129682), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtDataBlockCO.Text))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(129660), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtDataBlockLibGio.Text))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(453254), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_txtDataBlockFV_0.Text))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(453276), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_txtDataBlockFV_1.Text))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(453298), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_txtDataBlockFV_2.Text))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(453320), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_txtDataBlockFV_3.Text))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(453342), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_txtDataBlockFA_0.Text))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(453364), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_txtDataBlockFA_1.Text))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(453386), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_txtDataBlockFA_2.Text))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(453408), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_txtDataBlockFA_3.Text))
		' Each sx_Go moves to a record number. The same field is written on records 2, 3, 4 and 5
		' from txtDeskReg1 to txtDeskReg4, in that order.
		Apollo.ApolloAPI.sx_Go(2)
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(264696), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtDeskReg1.Text))
		Apollo.ApolloAPI.sx_Go(3)
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(264696), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtDeskReg2.Text))
		Apollo.ApolloAPI.sx_Go(4)
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(264696), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtDeskReg3.Text))
		Apollo.ApolloAPI.sx_Go(5)
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(264696), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtDeskReg4.Text))
		Apollo.ApolloAPI.sx_Commit()
		Apollo.ApolloAPI.sx_Close()
		' Second table. Only its top record is written, with the two VAT rate texts, and it is
		' closed without a separate sx_Commit call.
		Data.BatchRunner.ProcessFifthQueue(Resources2.StringTable.GetString2(70), True)
		Apollo.ApolloAPI.sx_GoTop()
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(389292), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtAliqIntIVA.Text))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(389306), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtAliqAccontoIVA.Text))
		Apollo.ApolloAPI.sx_Close()
		' This block runs only while the new-withholding checkbox is enabled. The field's previous
		' value is read into _currentCode before it is overwritten. The final block compares that
		' old value with entry 106, the value written here for the checked state, so the coinsurer
		' dialog can open only when the stored value was not that entry before this save. When the
		' checkbox is disabled, _currentCode and IsInventoryTracked keep the values they already
		' had.
		If chkNewRitenute.Enabled Then
			Data.BatchRunner.RunUnorderedBatch(Resources2.StringTable.GetString2(70), True)
			Apollo.ApolloAPI.sx_Go(1)
			_currentCode = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(425406)).Trim
			If chkNewRitenute.CheckState = System.Windows.Forms.CheckState.Checked Then
				Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(425406), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(106)))
				SessionState.AppState.IsInventoryTracked = True
			Else
				Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(425406), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(480)))
				SessionState.AppState.IsInventoryTracked = False
			End If
			Apollo.ApolloAPI.sx_Close()
			' RunProcess is called after the table is closed, with the report notes text held in
			' AppState.
			Connections.LicenseVerifier.RunProcess(SessionState.AppState.ReportNotesText, False, False, False)
		End If
		' The uppercased fiscal code and VAT number are copied to AppState before the main company
		' table is opened again.
		SessionState.AppState.ImportNote = UCase(txtCodFiscale.Text)
		SessionState.AppState.ImportPath = UCase(txtPIVA.Text)
		Data.BatchRunner.RunUnorderedBatch(Resources2.StringTable.GetString2(70), True)
		Apollo.ApolloAPI.sx_Go(1)
		' Main company table, record 1: identity, address, registration and contact fields. All
		' are uppercased except txtREA and txtRegImprese. txtSigla is also trimmed.
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(79034), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(UCase(txtSigla.Text))))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(79050), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtDenominazione.Text)))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(104080), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtCodFiscale.Text)))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(104088), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtPIVA.Text)))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(174250), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtSTATO.Text)))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(104096), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtIndirizzo.Text)))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(94020), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtNumCivico.Text)))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(104104), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtCitta.Text)))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(174268), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtProvincia.Text)))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(104112), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtCAP.Text)))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(174328), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtCCIAANum.Text)))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(251374), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtREA.Text))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(251402), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtRegImprese.Text))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(132338), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtEmailPEC.Text)))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(415272), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtCodiceCIAA.Text)))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(415292), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtIscrizAlboCoop.Text)))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(415312), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtFormaGiuridica.Text)))
		' Three yes/no values start at entry 360 and switch to entry 106 when their checkbox is
		' checked. They are written in the order Index (chkCapSocIntVers), cdvont
		' (chkCoordEsterno), codicerit (chkAppartGruppo).
		cdvont = Resources2.StringTable.GetString2(360)
		If chkCoordEsterno.CheckState = System.Windows.Forms.CheckState.Checked Then cdvont = Resources2.StringTable.GetString2(106)
		codicerit = Resources2.StringTable.GetString2(360)
		If chkAppartGruppo.CheckState = System.Windows.Forms.CheckState.Checked Then codicerit = Resources2.StringTable.GetString2(106)
		Index = Resources2.StringTable.GetString2(360)
		If chkCapSocIntVers.CheckState = System.Windows.Forms.CheckState.Checked Then Index = Resources2.StringTable.GetString2(106)
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(415390), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(Index)))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(415412), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(cdvont)))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(415432), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(codicerit)))
		' The group, activity, location and legal-representative texts below are all stored
		' uppercased, each in its own field of record 1.
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(415330), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtDenomSocDirezione.Text)))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(415350), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtDenomSocCapoGruppo.Text)))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(415368), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtISOCapoGruppo.Text)))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(425342), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtProrata.Text)))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(314540), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtCodAttivita.Text)))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(251538), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtDescriAttivita.Text)))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(425978), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtUbicazione.Text)))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(314550), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtRappNome.Text)))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(314560), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtRappCognome.Text)))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(352148), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtRappCodFisc.Text)))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(450984), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtRappCittaNascita.Text)))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(450994), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtRappIndirizzo.Text)))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(451016), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtRappProvNascita.Text)))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(451040), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtRappDataNascita.Text)))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(425988), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtUnitaLocale.Text)))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(426006), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtUbiCitta.Text)))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(426026), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtUbiCap.Text)))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(450966), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtUbiProv.Text)))
		' The first option button stores entry 88. Anything else, including neither button being
		' checked, stores entry 330.
		If _OptionSesso_0.Checked Then
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(415258), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(88)))
		Else
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(415258), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(330)))
		End If
		' stmp1 and sval4 take the first character of the company-type and VAT-period items, with
		' the same selection requirement as above. sval4 is later stored in AppState.VatPeriodCode
		' and decides which VAT credit record is written.
		stmp1 = Mid(comboTipoAzd.Items(comboTipoAzd.SelectedIndex).ToString, 1, 1)
		sval4 = Mid(comboPeriodoIVA.Items(comboPeriodoIVA.SelectedIndex).ToString, 1, 1)
		' txtCodiceCarica is read with Val and reformatted with a format string from the string
		' table, so non-numeric input is stored as the formatted form of 0.
		stmp = Val(txtCodiceCarica.Text).ToString(Resources2.StringTable.GetString2(1580))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(352158), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(stmp))
		' CacheMinutes holds the numeric value of the company-type first character. For example,
		' an item starting with "4" gives 4, which the final block tests before filling the
		' coinsurer grid. A non-digit first character gives 0.
		SessionState.AppState.CacheMinutes = CInt(Val(stmp1))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(314570), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sval4))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(251364), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(stmp1))
		' Six heading lines and two legal-representative lines come from control arrays, indexes 0
		' to 5 and 0 to 1, stored as typed.
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(308544), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtIntestazione(0).Text))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(308554), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtIntestazione(1).Text))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(308564), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtIntestazione(2).Text))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(308574), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtIntestazione(3).Text))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(308584), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtIntestazione(4).Text))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(308594), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtIntestazione(5).Text))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(308520), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtRappLegale(0).Text))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(308532), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtRappLegale(1).Text))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(453462), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtAliqIndetra.Text))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(453474), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtIVADiff.Text))
		' These three values are trimmed and passed through EncodeWithMapper before storage. Code
		' that reads these fields gets the encoded form, not the text typed here.
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(453518), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(CodeValues.DataHelper.EncodeWithMapper(Trim(txtPswArchivi.Text))))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(453534), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(CodeValues.DataHelper.EncodeWithMapper(Trim(txtCodUtente.Text))))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(453558), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(CodeValues.DataHelper.EncodeWithMapper(Trim(txtCodLicenza.Text))))
		' Four purchase progressives, four sales progressives and the first receipts progressive
		' are stored as doubles. Val gives 0 for empty or non-numeric boxes.
		Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(453582), Val(txtProgAcqIVA(0).Text))
		Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(453602), Val(txtProgAcqIVA(1).Text))
		Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(453622), Val(txtProgAcqIVA(2).Text))
		Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(453642), Val(txtProgAcqIVA(3).Text))
		Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(453662), Val(txtProgVenIVA(0).Text))
		Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(453682), Val(txtProgVenIVA(1).Text))
		Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(453702), Val(txtProgVenIVA(2).Text))
		Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(453722), Val(txtProgVenIVA(3).Text))
		Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(233818), Val(txtProgIncassiIVA(0).Text))
		' Here the yes/no fields use the 106/360 pair, as the three group flags above do.
		If chk_SocioUnico.CheckState = System.Windows.Forms.CheckState.Checked Then
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(251450), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(106)))
		Else
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(251450), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(360)))
		End If
		If chk_InLiquidaz.CheckState = System.Windows.Forms.CheckState.Checked Then
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(251470), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(106)))
		Else
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(251470), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(360)))
		End If
		' stmp1 is reused again, now as the chkAutotrasportatori flag value. The company-type
		' character it held has already been written and copied to CacheMinutes.
		stmp1 = Resources2.StringTable.GetString2(360)
		If chkAutotrasportatori.Checked Then
			stmp1 = Resources2.StringTable.GetString2(106)
			SessionState.AppState.IsArchiveEnabled = True
		Else
			SessionState.AppState.IsArchiveEnabled = False
		End If
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(453494), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(stmp1))
		' The minimum VAT debt goes both to a double field and to AppState.PageMarginInches, from
		' the same Val result.
		Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(453742), Val(txtDebitoIVAMinimo.Text))
		SessionState.AppState.PageMarginInches = Val(txtDebitoIVAMinimo.Text)
		' The plafond value is entry 480 when neither box is checked, 330 for the fixed box and 88
		' for the mobile box. If both are checked, mobile wins because its test runs last.
		sStmp = Resources2.StringTable.GetString2(480)
		If chkPlafondFisso.Checked Then sStmp = Resources2.StringTable.GetString2(330)
		If chkPlafondMobile.Checked Then sStmp = Resources2.StringTable.GetString2(88)
		SessionState.AppState.ReportFormatText = sStmp
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(385382), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sStmp))
		' The chkIVAdiCassa flag is stored in AppState.ReportOwnerText as well as in the field.
		If chkIVAdiCassa.CheckState = System.Windows.Forms.CheckState.Checked Then
			mPrip = Resources2.StringTable.GetString2(106)
		Else
			mPrip = Resources2.StringTable.GetString2(360)
		End If
		SessionState.AppState.ReportOwnerText = mPrip
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(425704), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(mPrip))
		' From here each regime checkbox writes entry 16796 when checked and 1580 otherwise. Most
		' of them also set a matching AppState Boolean, so the session matches the flags just
		' saved.
		If chkSemplificata.Checked Then
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(425544), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(16796)))
		Else
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(425544), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1580)))
		End If
		If chkVentilazione.Checked Then
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(425566), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(16796)))
			SessionState.AppState.IsAutoSave = True
		Else
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(425566), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1580)))
			SessionState.AppState.IsAutoSave = False
		End If
		If FarmersRegimeCheck1.Checked Then
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(425590), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(16796)))
			SessionState.AppState.IsMultiSelect = True
		Else
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(425590), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1580)))
			SessionState.AppState.IsMultiSelect = False
		End If
		If FarmersRegimeCheck2.Checked Then
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(453810), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(16796)))
			SessionState.AppState.IsSearchEnabled = True
		Else
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(453810), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1580)))
			SessionState.AppState.IsSearchEnabled = False
		End If
		If FarmersRegimeCheckBox3.Checked Then
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(453832), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(16796)))
			SessionState.AppState.AllowDelete = True
		Else
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(453832), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1580)))
			SessionState.AppState.AllowDelete = False
		End If
		If FarmersRegimeCheckBox4.Checked Then
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(453854), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(16796)))
			SessionState.AppState.AllowCreate = True
		Else
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(453854), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1580)))
			SessionState.AppState.AllowCreate = False
		End If
		If chkRegMargForf.Checked Then
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(425788), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(16796)))
			SessionState.AppState.IsReportLocked = True
		Else
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(425788), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1580)))
			SessionState.AppState.IsReportLocked = False
		End If
		If chkRegMargGlob.Checked Then
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(425808), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(16796)))
			SessionState.AppState.IsConnected = True
		Else
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(425808), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1580)))
			SessionState.AppState.IsConnected = False
		End If
		' This field id is written again on record 2 from chkRegForfetarioAge. The two checkboxes
		' therefore share the field on different records.
		If chkRegMargAnalit.Checked Then
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(425828), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(16796)))
			SessionState.AppState.IsSynced = True
		Else
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(425828), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1580)))
			SessionState.AppState.IsSynced = False
		End If
		If chkRegAgenzieViaggio.Checked Then
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(425612), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(16796)))
			SessionState.AppState.IsSecureMode = True
		Else
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(425612), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1580)))
			SessionState.AppState.IsSecureMode = False
		End If
		' The travel-agency rate and date, then phone and fax, are stored as typed.
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(425636), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtAliqRegViaggi.Text))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(425660), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtDataAgViaggi1.Text))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(154096), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtTelefono.Text))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(426042), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtFax.Text))
		' The chkScadenzario flag is mirrored to AppState.IsPaged.
		If chkScadenzario.Checked Then
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(298678), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(16796)))
			SessionState.AppState.IsPaged = True
		Else
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(298678), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1580)))
			SessionState.AppState.IsPaged = False
		End If
		' The year start and end texts are stored as typed and also copied to
		' AppState.CurrencyCode and CurrencySymbol further down.
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(425362), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtInizioAnno.Text))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(425384), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtFineAnno.Text))
		' chkAnnoSolare's field is read before it is overwritten. sval23 therefore holds the value
		' stored by the previous save, and that older value is what AppState.UnitOfMeasure
		' receives.
		sval23 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(425242)).Trim
		If chkAnnoSolare.Checked Then
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(425242), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(106)))
		Else
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(425242), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(360)))
		End If
		If chkSoggARitAcc.Checked Then
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(425502), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(106)))
			SessionState.AppState.IsVisibleTotals = True
		Else
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(425502), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(360)))
			SessionState.AppState.IsVisibleTotals = False
		End If
		' For the FV and FA withholding codes, each value is stored both in a field and in
		' AppState. The FV rate is also converted with Val for AppState.RoundingFactor.
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(425424), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtAliqRitAccFV.Text))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(415454), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodRitAccFV.Text))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(415476), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodAltreRitFV.Text))
		SessionState.AppState.BackupPath = txtCodRitAccFV.Text
		SessionState.AppState.LogPath = txtCodAltreRitFV.Text
		SessionState.AppState.RoundingFactor = Val(txtAliqRitAccFV.Text)
		SessionState.AppState.TempPath = txtCodRitAccFA.Text
		SessionState.AppState.SignatureText = txtCodAltreRitFA.Text
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(453876), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodRitAccFA.Text))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(453898), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodAltreRitFA.Text))
		' When unchecked, this flag writes an empty value instead of the 360 entry used by the
		' other yes/no fields. The same checkbox also drives the loop over the last table.
		If chkIVAEsigDiff.Checked Then
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(425684), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(106)))
		Else
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(425684), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))
		End If
		If CheckAnagraficaComune.CheckState = System.Windows.Forms.CheckState.Checked Then
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(426134), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(106)))
			SessionState.AppState.IsReportPrinted = True
		Else
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(426134), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(360)))
			SessionState.AppState.IsReportPrinted = False
		End If
		' Only the first four characters of each combo's text are kept, so a text such as "ABCD
		' rest" stores "ABCD".
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(251492), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Mid(cmb_RegimeFiscale.Text, 1, 4)))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(251516), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Mid(cmb_TipoCassaPrev.Text, 1, 4)))
		SessionState.AppState.CurrencyCode = txtInizioAnno.Text
		SessionState.AppState.CurrencySymbol = txtFineAnno.Text
		SessionState.AppState.UnitOfMeasure = sval23
		' CInt(Val(...)) turns the deferred-VAT text into an integer, so "2.6" gives 3. CInt
		' rounds .5 to the even neighbour, so "2.5" gives 2.
		SessionState.AppState.RoundingMode = CInt(Val(txtIVADiff.Text))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(104120), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtScrittureRagione.Text)))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(104130), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtScrittureCodFiscale.Text)))
		Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(104140), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtScrittureIndirizzo.Text)))
		' Record 1 is committed before the cursor moves to record 2 of the same table.
		Apollo.ApolloAPI.sx_Commit()
		' If record 2 does not exist, a blank record is appended and the cursor is sent back to
		' record 2. The Eof test below skips the block if the cursor still lands past the end.
		Apollo.ApolloAPI.sx_Go(2)
		If Apollo.ApolloAPI.sx_Eof() Then
			Apollo.ApolloAPI.sx_AppendBlank()
			Apollo.ApolloAPI.sx_Go(2)
		End If
		If Apollo.ApolloAPI.sx_Eof() = False Then '************ Carica campi per soggetti INTRASTAT
			' Record 2 reuses record 1's field ids for other data. Its name field gets
			' txtNomeDenominazione, its address field txtNazione, its activity-description field
			' txtCapitaleSociale, and the field that holds the company-type character on record 1
			' holds the chkControlliAbbCEE flag here. Readers must select the right record.
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(132338), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(UCase(txtCodDestiSDI.Text))))
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(104120), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtScrittureNome.Text)))
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(352158), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtScrittureCodCarica.Text)))
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(79050), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtNomeDenominazione.Text)))
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(104096), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtNazione.Text)))
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(251538), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtCapitaleSociale.Text)))
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(425636), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtAliqRegViaggi2.Text))
			sval2 = Resources2.StringTable.GetString2(360)
			If chkControlliAbbCEE.Checked Then sval2 = Resources2.StringTable.GetString2(106)
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(251364), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sval2))
			sval3 = ""
			' sval3 is empty unless chkIVAFORFETTARIA is checked.
			If chkIVAFORFETTARIA.Checked Then sval3 = Resources2.StringTable.GetString2(30576)
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(426156), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(sval3))
			If chkRegForfetarioAge.Checked Then
				Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(425828), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(16796)))
			Else
				Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(425828), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1580)))
			End If
			Apollo.ApolloAPI.sx_Commit()
		End If
		' Bank rows: control-array index i goes to record i + 1, for ten rows. Records 1 and 2,
		' which already hold company data, therefore also carry the first two bank rows. A missing
		' record is appended before its fields are written. The ABI text is written to two fields,
		' and the IBAN is uppercased and passed through EncodeField rather than trimmed.
		For mPrip2 = 0 To 9
			Apollo.ApolloAPI.sx_Go(mPrip2 + 1)
			If Apollo.ApolloAPI.sx_Eof() Then Apollo.ApolloAPI.sx_AppendBlank()
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(9270), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(txtABI(mPrip2).Text)))
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(9280), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(txtCAB(mPrip2).Text)))
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(93864), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(txtNumCC(mPrip2).Text)))
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(9258), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(CodeValues.DataHelper.EncodeField(UCase(txtIBAN(mPrip2).Text))))
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(93878), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Trim(txtABI(mPrip2).Text)))
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(85588), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(Trim(txtIstitutoFinanziario(mPrip2).Text))))
		Next
		' The same flag field on records 1 to 4 takes the four OssRegime checkboxes in order. Each
		' one is also mirrored to an AppState display setting.
		Apollo.ApolloAPI.sx_Go(1)
		If OssRegimeCheck1.Checked Then
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(453430), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(106)))
			SessionState.AppState.IsLandscape = True
		Else
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(453430), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(360)))
			SessionState.AppState.IsLandscape = False
		End If
		Apollo.ApolloAPI.sx_Go(2)
		If OssRegimeCheck2.Checked Then
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(453430), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(106)))
			SessionState.AppState.ShowPageNumbers = True
		Else
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(453430), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(360)))
			SessionState.AppState.ShowPageNumbers = False
		End If
		Apollo.ApolloAPI.sx_Go(3)
		If OssRegimeCheck3.Checked Then
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(453430), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(106)))
			SessionState.AppState.ShowLogo = True
		Else
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(453430), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(360)))
			SessionState.AppState.ShowLogo = False
		End If
		Apollo.ApolloAPI.sx_Go(4)
		If OssRegimeCheckBox4.Checked Then
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(453430), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(106)))
			SessionState.AppState.ShowDateStamp = True
		Else
			Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(453430), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(360)))
			SessionState.AppState.ShowDateStamp = False
		End If
		' CloseAll closes the open tables before the VAT credits table is opened.
		Apollo.ApolloAPI.sx_CloseAll()
		' ComputeExpiryDates runs only after VatPeriodCode and the other AppState values above
		' have been set.
		SessionState.AppState.SpacerThirty = txtDenominazione.Text
		SessionState.AppState.VatPeriodCode = sval4
		Activation2.ActivationHelper.ComputeExpiryDates()
		' Opening VAT credits table: both credit fields are first zeroed, then written, on the
		' record chosen by the VAT period.
		Data.BatchRunner.OpenReportCodeColumnTable(Resources2.StringTable.GetString2(70), True)
		' The credits go to record 1 when the VAT period code equals entry 16796, and to record 3
		' otherwise.
		If sval4 = Resources2.StringTable.GetString2(16796) Then
			Apollo.ApolloAPI.sx_Go(1 + 0)
		Else
			Apollo.ApolloAPI.sx_Go(1 + 2)
		End If
		Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(270480), CDbl(Resources2.StringTable.GetString2(1580)))
		Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(270498), CDbl(Resources2.StringTable.GetString2(1580)))
		' VatPeriodCode was just set from sval4, so this selects the same record as the test
		' above.
		If SessionState.AppState.VatPeriodCode = Resources2.StringTable.GetString2(16796) Then
			Apollo.ApolloAPI.sx_Go(1 + 0)
		Else
			Apollo.ApolloAPI.sx_Go(1 + 2)
		End If
		' The amount text is normalised, read with Val and rounded to two decimals, so a
		' normalised "123.456" is stored as 123.46. Math.Round here rounds halves to even.
		Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(270480), Math.Round(Val(Formatting.AmountFormatter.NormalizeDecimalText(txtCreditoIVAPrec.Text)), 2))
		Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(270498), Math.Round(Val(Formatting.AmountFormatter.NormalizeDecimalText(txtCreditoDiCosto.Text)), 2))
		Apollo.ApolloAPI.sx_Commit()
		Apollo.ApolloAPI.sx_Close()
		' Last table. Each record from record 1 onward until Eof gets the same flag: 16796 when
		' chkIVAEsigDiff is checked, 1580 otherwise. sx_Skip(1) advances the cursor so the loop
		' ends.
		Data.BatchRunner.OpenReportExtraColumnAGTable(Resources2.StringTable.GetString2(70), True)
		Apollo.ApolloAPI.sx_Go(1)
		Do Until Apollo.ApolloAPI.sx_Eof()
			If chkIVAEsigDiff.Checked Then
				Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77356), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(16796)))
			Else
				Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77356), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1580)))
			End If
			Apollo.ApolloAPI.sx_Skip(1)
		Loop
		Apollo.ApolloAPI.sx_Close()
		' The success message appears only after every table has been closed.
		QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(76800), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
		' _currentCode is the value stored before this save. This block therefore runs only when
		' IsInventoryTracked is true and that earlier value was not entry 106.
		If _currentCode <> Resources2.StringTable.GetString2(106) And SessionState.AppState.IsInventoryTracked Then '***- AGGIUNTA GESTIONE COASSUNTORI
			' This form is hidden while the dialog may be shown and made visible again afterwards,
			' whether or not the dialog actually opened.
			Visible = False
			Dim ObjAziendaCoassuntori_Frm As New MessageLists.CompanyCoinsurersForm
			' CacheMinutes is 4 when the company-type item starts with "4". Only then is the grid
			' filled by LoadCheckupGrid before its row count is checked.
			If SessionState.AppState.CacheMinutes = 4 Then
				With ObjAziendaCoassuntori_Frm
					ClinicLedger.LedgerOperations.LoadCheckupGrid(.FlexGrid)
				End With
			End If
			' With no grid rows the dialog is skipped. The form is disposed in either case.
			If ObjAziendaCoassuntori_Frm.FlexGrid.RowCount > 0 Then ObjAziendaCoassuntori_Frm.ShowDialog()
			ObjAziendaCoassuntori_Frm.Dispose()
			Visible = True
		End If
	End Sub

End Class
End Namespace
