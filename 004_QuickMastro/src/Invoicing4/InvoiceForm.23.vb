' Loads, shows and deletes invoices on an invoice form with three modes: view-only, delete and
' insert, tracked by the IsViewOnly, IsInsertMode and IsDeleteMode flags. SoloVisualizza and
' SetModCancella each set those flags, copy InvoiceNumber into the number box and call
' LoadInvoiceData. Each then clears _suppressValidation, which LoadInvoiceData sets, before
' calling ValidateNumber and RecalculateTotals. LoadInvoiceData reads each table through the same
' cursor calls: a BatchRunner open, then sx_Go or sx_Seek, sx_GetString reads and sx_Close.
' OnOkClick saves, then in delete mode asks for the next number and re-enters delete mode, so one
' open form can delete several invoices.
Imports QuickMastro
Imports Apollo.ApolloAPI
Imports Data
Imports AmountTools
Imports Formatting
Imports SessionState
Imports Resources2


Namespace Invoicing4
Partial Friend Class InvoiceForm
	Inherits System.Windows.Forms.Form
	''' <summary>
	''' Set True only by SetModCancella and False by SoloVisualizza; OnOkClick reads it after
	''' ConfirmAndSave to choose between closing and asking for another number.
	''' </summary>
	Dim IsDeleteMode As Boolean
    ''' <summary>
    ''' Must be set before SoloVisualizza or SetModCancella runs; LoadInvoiceData may replace a zero
    ''' value with the last stored number, and OnOkClick overwrites it with the number typed in the
    ''' prompt.
    ''' </summary>
    Public InvoiceNumber As String
	
	''' <summary>
	''' Puts the form into read-only mode: loads the invoice, recalculates totals, then disables or
	''' hides every editing frame and button.
	''' </summary>
	Sub SoloVisualizza()
		IsViewOnly = True
		IsInsertMode = False
		IsDeleteMode = False
		Me.Text = StringTable.GetString2(96962)
		Me._txtNumFT.Text = InvoiceNumber
		Call LoadInvoiceData()
		' LoadInvoiceData leaves validation suppressed, so it must be cleared here or
		' ValidateNumber would not check the loaded number.
		_suppressValidation = False
		Call ValidateNumber()
		Call RecalculateTotals(True)
		_attachmentPath = ""
		' The attachment button is shown only when AttachmentFile holds non-blank text.
		If Trim(AttachmentFile) = "" Then
			Me.cmdShowAllegato.Visible = False
		Else
			Me.cmdShowAllegato.Visible = True
		End If
		Call AppHelpers.SetControlsEnabled(frameTotFattura, False)
		Dim I As Integer
		' Blanks every status-bar item except the first; a failure on one item is swallowed so the
		' loop still reaches the rest.
		If Me.StatusBar1.Items.Count > 1 Then
            For I = 1 To Me.StatusBar1.Items.Count - 1
                Try
                    Me.StatusBar1.Items.Item(I).Text = ""
                Catch ex As Exception
                End Try
            Next
		End If
		Me.cmdCancella.Visible = False
		Me.FrameMulti.Visible = False
		Me.cmdInsFattura.Visible = False
		Me.cmdAllegaIns.Visible = False
		_attachmentRemoved = False
		IsAttachmentPending = False
		Me.flexFatture.ReadOnly = False
		Me.frameClifornitore.Enabled = False
		Me.cmdOK.Visible = False
		Me.cmdEraseAllegato.Visible = False
		Me.FrameNumData.Enabled = False
		Me.frameBtnTools.Visible = False
		Me.flexFatture.ReadOnly = True
		Me.cmdArrotonda.Visible = False
		Me.FramePagamento.Enabled = False
		Me.FramePG.Enabled = False
		Me.frameBancaCliente.Enabled = False
		Me.FrameDestinatario.Enabled = False
		Me.FrameScadenze.Enabled = False
		chkScadModPg.Visible = False
		chkMultiConListini.Visible = False
		FrameAnnota.Enabled = False
		FrameParametri.Enabled = False
	End Sub
''' <summary>
''' Switches to delete mode and returns False only when the loaded number fails ValidateNumber; in
''' that case the flags and captions are already changed but totals are not recalculated.
''' </summary>
Function SetModCancella() As Boolean
	
	SetModCancella = True
     Me.ssTAB_FT_HEADER.SelectTab(0)
     Me.ssTAB_FT_CORPO.SelectTab(0)
	Me.Text = StringTable.GetString2(97016) & ModeIndex.ToString
	Me.cmdCancella.Visible = True
	Me.FrameMulti.Visible = False
	Me.cmdInsFattura.Visible = False
	IsViewOnly = False
	IsInsertMode = False
	IsDeleteMode = True
	_attachmentRemoved = False
	IsAttachmentPending = False
	Me.chkCalcoloPeso.Checked = False
	' Uses the eighth status-bar item (index 7), so the status bar needs at least eight items or
	' this line throws.
	StatusBar1.Items.Item(8 - 1).Text = StringTable.GetString2(97100)
	StatusBar1.Items.Item(8 - 1).AutoSize = True
	If ClientName = StringTable.GetString2(97136) Then
		Me.Text = StringTable.GetString2(97146)
	End If
	If ClientName = StringTable.GetString2(97196) Then
		Me.Text = StringTable.GetString2(96962)
	End If
	Me._txtNumFT.Text = InvoiceNumber
	Call InitializeGrid()
	Call LoadInvoiceData()
	_suppressValidation = False
	' A False result tells OnOkClick to close the form instead of waiting for a deletion.
	If Not ValidateNumber() Then
		SetModCancella = False
		Exit Function
	End If
	Call RecalculateTotals(True)
    Call ValidateAndCollectRows(0)
    _attachmentPath = ""
	If Trim(AttachmentFile) = "" Then
		Me.cmdEraseAllegato.Visible = False
		Me.cmdShowAllegato.Visible = False
	Else
         Me.cmdEraseAllegato.Visible = True
		Me.cmdShowAllegato.Visible = True
	End If
	
End Function
''' <summary>
''' Fills the form from the register row numbered ModeIndex, the payment table and the bank table,
''' opening and closing each table in turn so only one cursor is in use at a time.
''' </summary>
Sub LoadInvoiceData()
	Dim I As Integer
	Dim registerNumber As Integer
    Dim accountLabel, ibanCode, bankName As String
    Dim accountNumber, branchCode, bankCode As String
	Dim withholdingRate As Decimal
	Dim vatRate As Decimal
	Dim contribRate As Decimal
	Dim rivalsaRate As Decimal
    Dim vatText As String
	
	Call AppHelpers.SetControlsEnabled(frameTotFattura, False)
	cmbListino.Items.Clear()
	cmbListino.Text = ""
    cmbListino.Items.Add("")
	' The price-list combo gets a blank entry plus "0" to "9", eleven items in all; index 0
	' selects the blank.
	For I = 0 To 9
        cmbListino.Items.Add(I.ToString)
	Next I
	cmbListino.SelectedIndex = 0
	Call LoadGridRows()
	frameAllegati.Visible = False
	If AppState.BatchNote = StringTable.GetString2(30576) Then
		Me.QuantityLabel.Text = StringTable.GetString2(93750)
	Else
		Me.QuantityLabel.Text = StringTable.GetString2(93780)
	End If
    Call BatchRunner.OpenReportExtraColumnAGTable("", True)
    registerNumber = ModeIndex
    ' The register settings row is read by record number, so ModeIndex doubles as the row to
    ' visit.
    Call sx_Go(CInt(Val(registerNumber)))
	If sx_GetString(StringTable.GetString2(77356)) = StringTable.GetString2(16796) Then
		IsPriceListEnabled = True
	Else
		IsPriceListEnabled = False
	End If
	If sx_GetString(StringTable.GetString2(47106)) = StringTable.GetString2(16796) Then
		Me.chkRicercaEan.Checked = True
	Else
		Me.chkRicercaEan.Checked = False
	End If
	Call sx_Close()
	' Stays set when this method returns; callers clear it themselves after loading.
	_suppressValidation = True
	Me.lblNumReg.Text = ModeIndex.ToString
	ClientCodePrefix = ""
	Call InitializeGrid()
	Call ResizeToScreen()
	Call ResetForm()
	Call BatchRunner.OpenReportAmountColumnTable("", True)
	Call sx_Go(1)
	DefaultPaymentCode = sx_GetString(StringTable.GetString2(93816))
	Call sx_Close()
	' With no invoice number, the table chosen by ModeIndex (1 to 4) is read at its last record to
	' get a number.
	If Val(InvoiceNumber) = 0 Then
        Select Case ModeIndex
            Case 1
                Call BatchRunner.OpenReportExtraColumnADTable(StringTable.GetString2(70), True)
            Case 2
                Call BatchRunner.AcquireOrderLock(StringTable.GetString2(70))
            Case 3
                Call BatchRunner.OpenReportExtraColumnAPTable(StringTable.GetString2(70), True)
            Case 4
                Call BatchRunner.RunScanSequence(StringTable.GetString2(70), True)
        End Select
        Call sx_GoBottom()
        Dim lastNumber As String = Trim(sx_GetString(StringTable.GetString2(29616)))
        Call sx_Close()
        InvoiceNumber = Val(lastNumber).ToString(StringTable.GetString2(894))
        Me._txtNumFT.Text = InvoiceNumber
        ' If the last stored number is still zero (for example a blank field, since Val("") is 0),
        ' the method stops here and skips the settings, payment and bank-account loading below.
        If Val(InvoiceNumber) = 0 Then Exit Sub
	End If
    Call BatchRunner.OpenReportExtraColumnAGTable("", True)
	Call sx_Go(ModeIndex)
	IsReverseCharge = False
	If sx_GetString(StringTable.GetString2(77336)) = StringTable.GetString2(106) Then
		IsReverseCharge = True
	End If
	If sx_GetString(StringTable.GetString2(77380)) = StringTable.GetString2(16796) Then
        chkRivIVA.Checked = True
	Else
        chkRivIVA.Checked = False
    End If
	If sx_GetString(StringTable.GetString2(77402)) = StringTable.GetString2(16796) Then
		chkRivContrib.Checked = True
	Else
		chkRivContrib.Checked = False
	End If
	If sx_GetString(StringTable.GetString2(77426)) = StringTable.GetString2(16796) Then
		chkRivRit.Checked = True
	Else
		chkRivRit.Checked = False
	End If
	If sx_GetString(StringTable.GetString2(77450)) = StringTable.GetString2(16796) Then
		chkContrIVA.Checked = True
	Else
		chkContrIVA.Checked = False
	End If
	If sx_GetString(StringTable.GetString2(77474)) = StringTable.GetString2(16796) Then
		chkContriRit.Checked = True
	Else
		chkContriRit.Checked = False
	End If
	If sx_GetString(StringTable.GetString2(77498)) = StringTable.GetString2(16796) Then
		chkTrattContrib.Checked = True
	Else
		chkTrattContrib.Checked = False
	End If
	' Rates are stored as doubles and converted to Decimal, then shown with two decimals by
	' FormatDecimal.
	rivalsaRate = CDec(sx_GetDouble(StringTable.GetString2(77522)))
	contribRate = CDec(sx_GetDouble(StringTable.GetString2(77546)))
	withholdingRate = CDec(sx_GetDouble(StringTable.GetString2(77546)))
    vatText = sx_GetString(StringTable.GetString2(60770)).Trim
    vatRate = CDec(Val(vatText))
	Me.txtAliqRivalsa.Text = AmountFormatter.FormatDecimal(rivalsaRate, 2)
	Me.txtAliqContrib.Text = AmountFormatter.FormatDecimal(contribRate, 2)
	withholdingRate = CDec(sx_GetDouble(StringTable.GetString2(77570)))
	Me.txtAliqRitAcc.Text = AmountFormatter.FormatDecimal(withholdingRate, 2)
	Me.lblRitAcc.Text = StringTable.GetString2(672) & txtAliqRitAcc.Text & StringTable.GetString2(93468)
	Me.txtAliqIVA.Text = vatText
	Me.mskDeskContoExtra.Text = sx_GetString(StringTable.GetString2(91086))
	Me.txtDataDoc.Text = sx_GetString(StringTable.GetString2(29676))
	Me.txtNOTE1.Text = sx_GetString(StringTable.GetString2(29694)).Trim
	Me.txtNOTE2.Text = sx_GetString(StringTable.GetString2(91306)).Trim
	Me.txtNOTE3.Text = sx_GetString(StringTable.GetString2(91320)).Trim
	Me.txtCodFiscale.Text = sx_GetString(StringTable.GetString2(29946)).Trim
	Me.txtPIVA.Text = sx_GetString(StringTable.GetString2(29970)).Trim
	ExemptionCode = sx_GetString(StringTable.GetString2(77656))
	Me.txtEsenzRivalsa.Text = sx_GetString(StringTable.GetString2(77594)).Trim
	ContributionNote = sx_GetString(StringTable.GetString2(77766)).Trim
	Call sx_Close()
	Me.lblContributi.Text = StringTable.GetString2(672) & txtAliqContrib.Text & StringTable.GetString2(93468)
	Me.lblRitAcc.Text = StringTable.GetString2(672) & txtAliqRitAcc.Text & StringTable.GetString2(93468)
	Me.lblRivalsa.Text = StringTable.GetString2(672) & txtAliqRivalsa.Text & StringTable.GetString2(93468)
	Me.txtCodPagamento.Text = DefaultPaymentCode
	If Trim(Me.txtCodPagamento.Text) <> "" Then
        Call BatchRunner.OpenReportTertiaryTable("", True)
		' A nonzero sx_Seek result means the payment code was found; otherwise the description is
		' blanked rather than left from a previous invoice.
		If sx_Seek(Trim(Me.txtCodPagamento.Text)) <> 0 Then
            Me.txtDeskCodPagamento.Text = sx_GetString(StringTable.GetString2(44606)).Trim
		Else
            Me.txtDeskCodPagamento.Text = ""
		End If
		Call sx_Close()
    End If
	
	Me.CeeCodeBox.Text = StringTable.GetString2(360)
	AppState.TabulationSetting = CStr(2)
	Me._txtNumFT.Text = InvoiceNumber
	' The document date read from the record is replaced by AppState.LastRunStamp, so the day
	' counts below are measured from this value.
	Me.txtDataDoc.Text = AppState.LastRunStamp
	Me.optFattura.Checked = True
	Me.optNota.Checked = False
	Me.chkScade0.Checked = True
	' Each label shows the whole days from document date to due date, e.g. a due date thirty days
	' after the document date gives 30; CDate throws if either box does not hold a valid date.
	Me.lblGiorni0.Text = StringTable.GetString2(480) & DateDiff(DateInterval.Day, CDate(Me.txtDataDoc.Text), CDate(Me.txtScade0.Text), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1).ToString & StringTable.GetString2(93854)
	Me.lblGiorni1.Text = StringTable.GetString2(480) & DateDiff(DateInterval.Day, CDate(Me.txtDataDoc.Text), CDate(Me.txtScade1.Text), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1).ToString & StringTable.GetString2(93854)
	Me.lblGiorni2.Text = StringTable.GetString2(480) & DateDiff(DateInterval.Day, CDate(Me.txtDataDoc.Text), CDate(Me.txtScade2.Text), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1).ToString & StringTable.GetString2(93854)
	Me.lblGiorni3.Text = StringTable.GetString2(480) & DateDiff(DateInterval.Day, CDate(Me.txtDataDoc.Text), CDate(Me.txtScade3.Text), FirstDayOfWeek.Sunday, FirstWeekOfYear.Jan1).ToString & StringTable.GetString2(93854)
	Me.cmbContoBancarioPG.Items.Clear()
    Call BatchRunner.RunUnorderedBatch(StringTable.GetString2(70), True)
    ' Visits bank records 1 to 10; past the end of the table a blank record is appended, so the
    ' table always ends up with at least ten rows and the combo always gets exactly ten entries.
    For I = 0 To 9 Step 1
       Call sx_Go(I + 1)
       If sx_Eof() <> 0 Then sx_AppendBlank()
       bankCode = sx_GetString(StringTable.GetString2(9270)).Trim
       branchCode = sx_GetString(StringTable.GetString2(9280)).Trim
       accountNumber = sx_GetString(StringTable.GetString2(93864)).Trim
       bankName = CodeValues.DataHelper.DecodeField(sx_GetString(StringTable.GetString2(9258)).Trim)
        ibanCode = sx_GetString(StringTable.GetString2(85588)).Trim
        accountLabel = sx_GetString(StringTable.GetString2(93878)).Trim
        ' Each entry is the formatted slot number, then the decoded bank name and the account
        ' label, joined by separators from the string table.
        cmbContoBancarioPG.Items.Add((I + 1).ToString(StringTable.GetString2(498)) & StringTable.GetString2(93900) & bankName & StringTable.GetString2(93922) & accountLabel)
        Next I
        Call sx_Close()
		Me.cmbContoBancarioPG.SelectedIndex = 0
	Me.btnModCliente.Visible = True
	
End Sub
''' <summary>
''' Runs the save first, then either closes the form or, in delete mode, loops back to load the next
''' invoice to delete.
''' </summary>
Private Sub OnOkClick(ByVal eventSender As Object, ByVal eventArgs As EventArgs) Handles cmdCancella.Click
    Call ConfirmAndSave()
	If Not IsDeleteMode Then
		' The form closes as cancelled with ExitCode 27.
		ExitCode = 27
		IsCancelled = True
		Me.Close()
		Exit Sub
	End If
	Dim fnum As New frm_FT_AskNumSingle
	fnum.pubNUMREGISTRO = ModeIndex
	fnum.pubTipoDOC = StringTable.GetString2(54286)
	fnum.ShowDialog()
	' A result of 2 from the number prompt ends the deletion loop and closes the form.
	If fnum.pubResult = 2 Then
		ExitCode = 27
		IsCancelled = True
		Me.Close()
		Exit Sub
	End If
	InvoiceNumber = fnum.txtNumOp.Text
	' Reloads the form in delete mode for the number just typed; if that number fails validation
	' the form closes instead.
	If Not SetModCancella() Then
		ExitCode = 27
		IsCancelled = True
		Me.Close()
		Exit Sub
	End If
	Me._txtNumFT.Focus()
	
End Sub
End Class
End Namespace
