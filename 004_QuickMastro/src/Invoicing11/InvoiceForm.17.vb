' Prepares the invoice form for a new document by reading settings and defaults through the Apollo
' API and filling the form's controls. It selects a settings record by ActionKind, sets up the
' grid and resets the form, then reads the default payment code. If no document number is set, it
' derives one from the last record of a table chosen by ActionKind. It then fills the header
' fields, the payment description, the due-day labels and the bank account list. Each table is
' opened, positioned, read and closed before the next one is opened, so every sx_ read applies to
' the table opened last.
Namespace Invoicing11
Partial Friend Class InvoiceForm
	Inherits System.Windows.Forms.Form
	
	Private _optionFlag As Boolean
	
	Public Sub InitializeInvoice()
		
		Dim netAmount As Decimal
		Dim stampAmount As Decimal
		Dim taxableAmount As Decimal
		Dim rateText As String
		
		' The totals frame stays disabled while the form is being filled.
		AmountTools.AppHelpers.SetControlsEnabled(frameTotFattura, False)
		cmbListino.Items.Clear()
		cmbListino.Text = ""
		' The blank entry comes first, so index 0 at the end of this setup means no list is
		' chosen; the loop then adds "0" to "9", giving 11 items in all.
		cmbListino.Items.Add("")
		Dim listIndex As Integer
		For listIndex = 0 To 9
			cmbListino.Items.Add(listIndex.ToString)
		Next 
		cmbListino.SelectedIndex = 0
		LoadRowsFromApollo()
		
		frameAllegati.Visible = False
		If SessionState.AppState.BatchNote = Resources2.StringTable.GetString2(30576) Then
			QuantityLabel2.Text = Resources2.StringTable.GetString2(93750)
		Else
			QuantityLabel2.Text = Resources2.StringTable.GetString2(93780)
		End If
		
		Data.BatchRunner.OpenReportExtraColumnAGTable("", True)
		' ActionKind is used as a record number in this settings table; the same record is read
		' again further down.
		Apollo.ApolloAPI.sx_Go(CInt(Val(CStr(ActionKind))))
		
		If Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77356)) = Resources2.StringTable.GetString2(16796) Then
			_optionFlag = True
		Else
			_optionFlag = False
		End If
		If Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(47106)) = Resources2.StringTable.GetString2(16796) Then
			chkRicercaEan.Checked = True
		Else
			chkRicercaEan.Checked = False
		End If
		Apollo.ApolloAPI.sx_Close()
		
		' This is set before the early exit below, so it stays set even when setup stops without a
		' document number.
		_suppressWarnings = True
		
		lblNumReg.Text = CStr(ActionKind)
		CurrencyIso = ""
		
		ConfigureInvoiceGrid()
		
		ResizeToMainScreen()
		
		ResetForm()
		
		Data.BatchRunner.OpenReportAmountColumnTable("", True)
		Apollo.ApolloAPI.sx_Go(CInt(1))
		_defaultPaymentCode = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(93816)) ' cod pag default
		Apollo.ApolloAPI.sx_Close()
		
		' A document number of zero (or text that Val reads as zero) means none is set yet, so one
		' is taken from the bottom record of the table that matches ActionKind.
		If Val(DocumentType2) = 0 Then
			Select Case ActionKind
				Case 1
					Data.BatchRunner.RunOrderFive(Resources2.StringTable.GetString2(70), True)
				Case 2
					Data.BatchRunner.OpenReportExtraColumnBBTable(Resources2.StringTable.GetString2(70), True)
				Case 3
					Data.BatchRunner.OpenReportExtraColumnBFTable(Resources2.StringTable.GetString2(70), True)
				Case 4
					Data.BatchRunner.OpenReportExtraColumnBGTable(Resources2.StringTable.GetString2(70), True)
			End Select
			Apollo.ApolloAPI.sx_GoBottom()
			Dim lastNumber As String
			lastNumber = LTrim(RTrim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29616))))
			Apollo.ApolloAPI.sx_Close()
			
			' Val drops any non-numeric tail, so trimmed text such as "42" becomes 42 before it is
			' formatted.
			DocumentType2 = Val(lastNumber).ToString(Resources2.StringTable.GetString2(894))
			InvoiceNumberTextBox.Text = DocumentType2
			' If the table gives zero, the rest of the setup is skipped and the header, payment
			' and bank fields are left as ResetForm set them.
			If Val(DocumentType2) = 0 Then
				Exit Sub
			End If
		End If
		
		Data.BatchRunner.OpenReportExtraColumnAGTable("", True)
		Apollo.ApolloAPI.sx_Go(CInt(ActionKind))
		
		IsTaxExempt = False
		' The tax-exempt flag is set only on an exact match with the stored string, and it is
		' false otherwise.
		If Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77336)) = Resources2.StringTable.GetString2(106) Then
			IsTaxExempt = True
		End If
		stampAmount = CDec(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(77522))) 'importo Un.Bollo
		taxableAmount = CDec(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(77546))) 'imponibile
		netAmount = CDec(Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(77546))) 'netto
		
		rateText = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(60770)).Trim
		Dim rateValue As Decimal
		rateValue = CDec(Val(rateText))
		
		mskDeskContoExtra.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(91086))
		txtDataDoc.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29676))
		txtNOTE1.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29694)).Trim
		txtNOTE2.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(91306)).Trim
		txtNOTE3.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(91320)).Trim
		txtCodFiscale.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29946)).Trim
		txtPIVA.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29970)).Trim
		BankDescription = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77656))
		_referenceCode = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77766)).Trim
		Apollo.ApolloAPI.sx_Close()
		' The default payment code read earlier is shown here, and its description is looked up
		' only when the code is not blank.
		txtCodPagamento.Text = _defaultPaymentCode
		If Trim(txtCodPagamento.Text) <> "" Then
			Data.BatchRunner.OpenReportTertiaryTable("", True)
			If Apollo.ApolloAPI.sx_Seek(Trim(txtCodPagamento.Text)) Then
				txtDeskCodPagamento.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(44606)).Trim
			Else
				' When the seek fails the description is cleared, so it never shows text left over
				' from an earlier code.
				txtDeskCodPagamento.Text = ""
			End If
			Apollo.ApolloAPI.sx_Close()
		End If
		
		CeeCode.Text = Resources2.StringTable.GetString2(360)
		
		SessionState.AppState.InvoiceMode = 2
		InvoiceNumberTextBox.Text = DocumentType2
		' This replaces the date just read from the settings record, and it must parse as a date
		' because the day-count labels below use CDate on it.
		txtDataDoc.Text = SessionState.AppState.LastRunStamp
		optFattura.Checked = True
		optNota.Checked = False
		chkScade0.Checked = True
		' Each label shows the number of days from the document date to its due date, for example
		' 30 when the due date is one month after the document date; any due-date text that CDate
		' cannot parse raises an error here.
		lblGiorni0.Text = Resources2.StringTable.GetString2(480) & CStr(DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade0.Text))) & Resources2.StringTable.GetString2(93854)
		
		lblGiorni1.Text = Resources2.StringTable.GetString2(480) & CStr(DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade1.Text))) & Resources2.StringTable.GetString2(93854)
		lblGiorni2.Text = Resources2.StringTable.GetString2(480) & CStr(DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade2.Text))) & Resources2.StringTable.GetString2(93854)
		lblGiorni3.Text = Resources2.StringTable.GetString2(480) & CStr(DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade3.Text))) & Resources2.StringTable.GetString2(93854)
		
		cmbContoBancarioPG.Items.Clear()
		Data.BatchRunner.RunUnorderedBatch(Resources2.StringTable.GetString2(70), True)
		Dim bankIndex As Integer
		For bankIndex = 0 To 9
			' Records 1 to 10 are visited, and a blank record is appended wherever one is missing,
			' so the combo always gets ten entries.
			Apollo.ApolloAPI.sx_Go(bankIndex + 1)
			If Apollo.ApolloAPI.sx_Eof() <> 0 Then Apollo.ApolloAPI.sx_AppendBlank()
			Dim abiCode As String
			abiCode = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(9270)).Trim
			Dim cabCode As String
			cabCode = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(9280)).Trim
			Dim accountNumber As String
			accountNumber = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(93864)).Trim
			Dim bankName As String
			bankName = CodeValues.DataHelper.DecodeField(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(9258)).Trim)
			Dim ibanCode As String
			ibanCode = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(85588)).Trim
			Dim accountLabel As String
			accountLabel = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(93878)).Trim
			' Each entry is the formatted position followed by the bank name and the account
			' label, each joined with a fixed separator string.
			cmbContoBancarioPG.Items.Add((bankIndex + 1).ToString(Resources2.StringTable.GetString2(498)) & Resources2.StringTable.GetString2(93900) & bankName & Resources2.StringTable.GetString2(93922) & accountLabel)
		Next 
		Apollo.ApolloAPI.sx_Close()
		' The first account is preselected, and it always exists because of the loop above.
		cmbContoBancarioPG.SelectedIndex = 0
		
		btnModCliente.Visible = True
	End Sub
End Class
End Namespace
