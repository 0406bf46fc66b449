' Opens a payment or reversal registration in a form and prepares its accounts and rate grid.
' OpenPaymentRecord is the entry point: it sets the prefix and document type, calls
' ResetAndLoadRecords to read the master and account records and clear the form, reads the note
' record for the registration, and then fills the form from a balance report. ResetAndLoadRecords
' fills AccountCode, AccountDescription, ContraAccount, CashAccountCode, SecondRowDescription and
' SecondRowTag, which InsertDefaultRows later writes into FlexConti, so the reset must run before
' that button is used. The other handlers pick a new progressive, open an account entry form, and
' limit which FlexRatei cells can be edited.
Imports Apollo.ApolloAPI

Namespace AccountEntry
Partial Friend Class DeferredVatForm
	Inherits System.Windows.Forms.Form

	''' <summary>
	''' Filled by ResetAndLoadRecords, then used as the lookup key for the cash description and as
	''' column 0 of the second row that InsertDefaultRows writes.
	''' </summary>
	Private CashAccountCode As String ' COLONNA dare DELLA CASSA

	''' <summary>
	''' ResetAndLoadRecords sets this to False and OpenPaymentRecord sets it to True right after the
	''' reset, so it is True only once OpenPaymentRecord has run.
	''' </summary>
	Public IsNewRegistration As Boolean '-> True se nuova registrazione o nuova registrazione copiata

    Private Sub ProgressButtonClick(sender As System.Object, e As System.EventArgs) Handles cmdAddRecord.Click
        ' CASE CAUSALE
        If Val(mskProgress.Text) = 0 Then Return

        Dim newProgress As String
        Dim progressDialog As New NumOpEmptyForms.ProgressDialog

        progressDialog.txtNumOp.Text = mskProgress.Text
        progressDialog.ShowDialog()

        newProgress = progressDialog.NumOp

        ' A result that Val reads as zero leaves mskProgress, CompanyCode and IsDeferred
        ' unchanged.
        If Val(newProgress) <> 0 Then
            ' The text passes through Val before it is formatted, so trailing non-digits are
            ' dropped, for example "12abc" becomes 12.
            mskProgress.Text = Val(newProgress).ToString(SessionState.AppState.ProgressFormat)
            ' ResetAndLoadRecords clears CompanyCode to "" and IsDeferred to False, so these two
            ' hold only what was chosen since the last reset.
            CompanyCode = mskProgress.Text
            IsDeferred = True
        End If
    End Sub

    Private Sub OpenSearchDialog(sender As System.Object, e As System.EventArgs) Handles cmdNewCliente.Click
        ' Opens a new modal entry form with the group and mastro preset; nothing is read back from
        ' it afterwards.
        Dim entryForm As New Invoicing2.AccountEntryForm
        entryForm.ResetForm()
        entryForm.IsLookupRunning = False

        entryForm.mskGruppo.Text = Resources2.StringTable.GetString2(46092)
        entryForm.mskMastro.Text = Resources2.StringTable.GetString2(118928)
        ' Called only after both codes are set, so the selection can use the two preset values.
        entryForm.SelectMatchingMastro()
        entryForm.ShowDialog()

    End Sub

    Private Sub FlexCellValidating(sender As System.Object, e As System.Windows.Forms.DataGridViewCellCancelEventArgs) Handles FlexRatei.CellBeginEdit
        ' Edits start only in columns above 0 while the grid is visible; columns 3 and 4 are also
        ' the ones that ResetAndLoadRecords fills with the registration date and the currency
        ' symbol.
        If FlexRatei.Visible And e.ColumnIndex > 0 Then

            Dim rowKey As String = FlexRatei.TextMatrix(e.RowIndex, 0).Trim

            Select Case e.ColumnIndex
                ' A space is appended to the key, so an empty key is compared as " " and is
                ' refused like any key that does not match the two allowed first characters.
                Case 3, 4
                    ' solo per alcuni mastri e' possibile modificare
                    If Mid(rowKey & Space(1), 1, 1) = Resources2.StringTable.GetString2(46092) Or Mid(rowKey & Space(1), 1, 1) = Resources2.StringTable.GetString2(44972) Then

                    Else

                        QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(320544), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                        e.Cancel = True
                    End If
                Case Else

                    ' Every other column above 0 is locked without a message.
                    e.Cancel = True
            End Select

        End If

    End Sub

    Private Sub InsertDefaultRows(sender As System.Object, e As System.EventArgs) Handles cmdBancarie.Click
        ' NUOVO CONTO
        Dim amount As Decimal = Val(OperationCode)
        With FlexConti
            ' cerco il primo rigo vuoto
            For rowIndex As Integer = 0 To .RowCount - 1
                Dim rowKey As String = .TextMatrix(rowIndex, 0).Trim
                If rowKey = "" Then
                    ' Aggiungo sospeso
                    .TextMatrix(rowIndex, 0) = AccountCode '---> CONTO sospeso
                    .TextMatrix(rowIndex, 1) = AccountDescription '---> DESCRIZIONE CONTO
                    ' The same amount goes into column 2 here and into column 3 of the cash row
                    ' below, so an OperationCode of "150.00" shows 150 formatted to 2 decimals in
                    ' both places.
                    .TextMatrix(rowIndex, 2) = Formatting.AmountFormatter.FormatDecimal(amount, 2) '---> SALDO PROVVISORIO
                    .TextMatrix(rowIndex, 3) = Resources2.StringTable.GetString2(480) '---> DARE
                    .TextMatrix(rowIndex, 4) = Resources2.StringTable.GetString2(480) '---> AVERE
                    ' _rowDescriptions uses the grid row index, so each tag stays paired with the
                    ' row it describes.
                    _rowDescriptions(rowIndex) = ContraAccount
                    ' seconda riga di CASSA
                    If rowIndex < .RowCount - 1 Then
                        .TextMatrix(rowIndex + 1, 0) = CashAccountCode '---> CONTO CASSA
                        .TextMatrix(rowIndex + 1, 1) = SecondRowDescription '---> descrizione
                        .TextMatrix(rowIndex + 1, 2) = Resources2.StringTable.GetString2(480) '---> dare
                        .TextMatrix(rowIndex + 1, 3) = Formatting.AmountFormatter.FormatDecimal(amount, 2) '---> avere
                        .TextMatrix(rowIndex + 1, 4) = Resources2.StringTable.GetString2(480)
                        _rowDescriptions(rowIndex + 1) = SecondRowTag ' conto sospeso
                        Exit For
                    End If
                End If
            Next

        End With
        ' The button is hidden even when no empty row was found.
        cmdBancarie.Visible = False
    End Sub


	Private Sub ResetAndLoadRecords()
		Dim recordIndex As Integer
		Dim lookupDescription As String
		Dim lookupCode As String

		' leggo mastro clienti fornitori
		If Data.BatchRunner.OpenReportAmountColumnTable("", True) Then

			sx_Go(1)
			CompanyName = sx_GetString(Resources2.StringTable.GetString2(320646)) ' descr.mastro

			' cod. contropartita
			AccountCode = sx_GetString(Resources2.StringTable.GetString2(320666))
			' The amount is stored as 2-decimal text, and InsertDefaultRows parses that text with
			' Val.
			OperationCode = Formatting.AmountFormatter.FormatDecimal(Val(sx_GetString(Resources2.StringTable.GetString2(320690))), 2)
			Beneficiary = sx_GetString(Resources2.StringTable.GetString2(320712)).Trim '----> data registraz
			ContractNumber = sx_GetString(Resources2.StringTable.GetString2(320724)).Trim '----> data riferimento

			CostCenter = sx_GetString(Resources2.StringTable.GetString2(93816)).Trim ' SALDO PROVVISORIO
			Period = sx_GetString(Resources2.StringTable.GetString2(233776)).Trim
			PaymentCode = sx_GetString(Resources2.StringTable.GetString2(318292)).Trim ' colonna AVERE
			CashAccountCode = sx_GetString(Resources2.StringTable.GetString2(318292)).Trim ' colonna DARE
			Category = sx_GetString(Resources2.StringTable.GetString2(233752)).Trim ' descrizione sottoconto
			Description = sx_GetString(Resources2.StringTable.GetString2(320736)).Trim ' DATA scadenza conto

			' The first table is closed before the second one is opened.
			sx_Close()

		End If
		' LEGGO IL CONTO SOSPESO DAL NUOVO RECORD DI CASSA
		If Data.BatchRunner.OpenReportTertiaryTable("", True) Then

			' Each lookup puts the code into lookupDescription, clears lookupCode, passes the same
			' recordIndex, and then reads both back as the description and the tag; only this
			' first call passes False as its last argument.
			lookupDescription = AccountCode
			lookupCode = ""
			CodeUtils.RecordLookup.LoadRecordBatch(AccountCode, lookupDescription, Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), recordIndex, lookupCode, False)
			AccountDescription = lookupDescription
			ContraAccount = lookupCode
			' COMPILO SOSPESO  MA NON AVENDO VOCE RISCONTRO----------
			lookupDescription = CostCenter
			lookupCode = ""
			CodeUtils.RecordLookup.LoadRecordBatch(CostCenter, lookupDescription, Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), recordIndex, lookupCode, True)
			FirstSummary = lookupDescription
			FirstSummaryTag = lookupCode
			' COMPILO RISCONTRO (VOCE NUOVO)
			lookupDescription = Period
			lookupCode = ""
			CodeUtils.RecordLookup.LoadRecordBatch(Period, lookupDescription, Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), recordIndex, lookupCode, True)
			SecondSummary = lookupDescription
			ReceiptNumber = lookupCode
			' COMPILO CASSA
			lookupDescription = CashAccountCode
			lookupCode = ""
			CodeUtils.RecordLookup.LoadRecordBatch(CashAccountCode, lookupDescription, Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), Resources2.StringTable.GetString2(36966), recordIndex, lookupCode, True)
			SecondRowDescription = lookupDescription
			SecondRowTag = lookupCode

			sx_Close()
		End If

		txtTotIncPg.Visible = False

		txtTotIncPg.Text = ""
		lblTotIncPg.Text = ""

        txtTotIncPg.MaxNumber = Convert.ToInt64(SessionState.AppState.Increment)
        txtTotIncPg.MinNumber = Convert.ToInt64(SessionState.AppState.MinimumValue)
        IsDeferred = False

        CustomerAddress = "" ' Nessuno allegato
		AttachmentPath2 = ""
		cmdEraseAllegato.Visible = False
		cmdShowAllegato.Visible = False
		IsBankTransfer = False
		IsNewRegistration = False
		CompanyCode = "" ' VALORE ORIGINALE PROGRESSIVO STORNATO

		' DATE ORIGINALI DELLO STORNATO
		DefaultDocumentCode = SessionState.AppState.LastRunStamp
		DefaultRegistrationCode = SessionState.AppState.LastRunStamp

		ActiveVatCode = ""
		AccountNumber = ""
		_keyPrefixes(0) = ""
		CreditAmount = Nothing
		CollectedAmount = Nothing

		chkRisconti.Checked = False

		'------- scorro  flex rateizzazione
		With FlexRatei
            ' Every row gets the current mskDataReg text; when called from OpenPaymentRecord, this
            ' runs before mskDataReg is set to the new document date.
            For rowIndex As Integer = 0 To .RowCount - 1 '---> SCORRO RIGHE
                .TextMatrix(rowIndex, 3) = mskDataReg.Text '  DATA CONTABILE = DATA REGISTR.
                .TextMatrix(rowIndex, 4) = SessionState.AppState.CurrencySymbol

            Next
        End With

		frameRatei.Visible = False

		' Runs after the rows are filled and the frame is hidden, so the refresh sees the reset
		' values.
		Call RefreshRateGrid()
		TabControl1.SelectedIndex = 0

	End Sub

	Public Sub OpenPaymentRecord(itemId As Integer, progressive As String, series As String, keyDate As String, documentDate As String, registerType As String, amount As Decimal)
		' Only slot 0 of ItemIds is set.
		ItemIds(0) = itemId

		' Only an exact match with the reversal string picks the reversal prefix; any other
		' register type is treated as normal.
		If registerType = Resources2.StringTable.GetString2(282214) Then
			' STORNO
			AccountCodePrefix = Resources2.StringTable.GetString2(282214)
			DisplayDocumentType = Resources2.StringTable.GetString2(282214)
		Else
			' NORMALE
			AccountCodePrefix = Resources2.StringTable.GetString2(282200) 'mastro
			DisplayDocumentType = Resources2.StringTable.GetString2(282200)
		End If
		' The reset sets IsNewRegistration to False, so the True assignment has to come after this
		' call.
		Call ResetAndLoadRecords()
        IsNewRegistration = True

        ' APRO TABELLA NOTE
        Call Data.BatchRunner.ScanBetaTags("", True)
        ' The key is series, progressive and keyDate joined and followed by five spaces. When the
        ' seek returns 0, the four values cleared by the reset stay as they are.
        If sx_Seek(series & progressive & keyDate & Space(5)) <> 0 Then
            Dim noteText As String = sx_GetString(Resources2.StringTable.GetString2(135150))
            ' The note text is read at fixed positions: characters 1 to 7 are the link number and
            ' characters 8 to 16 are the encoded amount.
            AccountNumber = Mid(noteText, 1, 7) 'num.legame ori
            CollectedAmount = Val(Formatting.AmountFormatter.DecodeAmountText(Mid(noteText, 8, 9))) ' importo stornato
            ActiveVatCode = sx_GetString(Resources2.StringTable.GetString2(135182)) ' data storn
            _keyPrefixes(0) = sx_GetString(Resources2.StringTable.GetString2(135200)) ' rif primanota originale
            noteText = sx_GetString(Resources2.StringTable.GetString2(134958)) ' IMPORTO RETTIFICA
            ' The adjustment amount is taken from positions 8 to 16 of its own field, the same
            ' layout as the reversed amount.
            CreditAmount = Val(Formatting.AmountFormatter.DecodeAmountText(Mid(noteText, 8, 9)))

        End If
        sx_Close()

        mskDataDoc.Text = documentDate
		' The dates are set after ResetAndLoadRecords, so they do not reach the FlexRatei rows
		' filled during the reset.
		mskDataReg.Text = documentDate ' salvo in variabile la data originale per il controllo AL SALVATAGGIO (cmdOK)
		SessionState.AppState.LastRunStamp = documentDate ' data registraz per il totale cash prec.

		' PAGAMENTI ----------------
		Dim balanceReport As New BalanceReports3.BalanceReportForm
		balanceReport.cmdIncassoPG.Visible = False
		balanceReport.cmdIncPgScadute.Visible = False
		' Five spaces of padding make sure the 3-, 4- and 5-character Mid comparisons below have
		' enough text even when the prefix is short.
		DisplayDocumentType = Trim(AccountCodePrefix) & Space(5) ' mastro
		If Mid(DisplayDocumentType, 1, 4) = Resources2.StringTable.GetString2(279902) Or Mid(DisplayDocumentType, 1, 5) = Resources2.StringTable.GetString2(282200) Then
            balanceReport.ModuleCode = Resources2.StringTable.GetString2(318876)
        End If
		' This check runs after the first one, so when both match, this module code is the one
		' kept.
		If Mid(DisplayDocumentType, 1, 3) = Resources2.StringTable.GetString2(317530) Or Mid(DisplayDocumentType, 1, 5) = Resources2.StringTable.GetString2(282214) Then balanceReport.ModuleCode = Resources2.StringTable.GetString2(79058)
		balanceReport.ShowZeroBalance = False
		Call balanceReport.LoadRegistryItems()
		balanceReport.OptDataReg.Checked = True

        ' ActiveVatCode comes from the note record, or stays "" when no note was found.
        Call balanceReport.LoadRegister("", True, False, ActiveVatCode, True)
        ' The form is filled from the loaded report first, and only then are the totals
        ' recalculated from it.
        Call LoadFromRecord(balanceReport, amount) ' carica tutto
        Call RecalculateTotals() ' carico flex rateizzazione.
    End Sub

End Class
End Namespace
