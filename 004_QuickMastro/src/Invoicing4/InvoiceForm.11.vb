' Prepares and runs the invoice entry form. InitializeForm resets the form and fills it from
' several tables opened through Data.BatchRunner and read through Apollo.ApolloAPI: default
' payment code, per-mode settings and rates, the next document number and a list of bank accounts.
' The _suppressValidation flag is held on during that setup and during the VAT-code lookup, so
' EditActiveControlText and AssignGridRow exit early while controls are filled by code.
' AssignGridRow loads customer data and places _clientTaxCode into the first free row of
' flexFatture. ClearLedgerInvoiceNumber blanks this invoice's number in the customer's ledger
' entries.
Namespace Invoicing4
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' When True, AssignGridRow skips ShowReminderIfEligible and OnPaymentValidating but still
    ''' loads customer data and recipients.
    ''' </summary>
    Private _skipReminder As Boolean

    ''' <summary>
    ''' Order matters: the flag set partway through stays on until the last line, so handlers that
    ''' filling controls may fire do not run validation mid-setup. Each table opened here is closed
    ''' before the next one is opened, and every field read happens between the open and its
    ''' sx_Close.
    ''' </summary>
    Private Sub InitializeForm()
        Dim TmpRiv As String = ""

        ssTAB_FT_HEADER.SelectTab(0)
        ssTAB_FT_CORPO.SelectTab(0)


        AmountTools.AppHelpers.SetControlsEnabled(frameTotFattura, False)
        DocumentKey = ""

        cmdShowAllegatoCliente.Visible = False
        cmbListino.Items.Clear()
        cmbListino.Text = ""
        cmbListino.Items.Add("")
        ' The price-list combo always ends up with 11 entries: a blank at index 0, then "0" to
        ' "9". Index 0 is selected, so no list is chosen by default.
        For I = 0 To 9
            cmbListino.Items.Add(I.ToString)
        Next
        cmbListino.SelectedIndex = 0

        ClientCodePrefix = ""
        LoadGridRows()

        _attachmentPath = ""
        _draftDate = ""

        cmdEraseAllegato.Visible = False
        cmdShowAllegato.Visible = False

        ' The quantity caption depends only on whether the session's BatchNote equals string-table
        ' entry 30576.
        If SessionState.AppState.BatchNote = Resources2.StringTable.GetString2(30576) Then
            QuantityLabel.Text = Resources2.StringTable.GetString2(93750)
        Else
            QuantityLabel.Text = Resources2.StringTable.GetString2(93780)
        End If

        ' Set before ResetForm and the settings reads below, whose control changes could otherwise
        ' trigger the guarded handlers.
        _suppressValidation = True

        lblNumReg.Text = ModeIndex.ToString

        ClientCodePrefix = ""
        InitializeGrid()

        ResizeToScreen()

        ResetForm()

        ' The default payment code is taken from the first record of this table. It is written
        ' into txtCodPagamento only after the settings table is done.
        Call Data.BatchRunner.OpenReportAmountColumnTable("", True)
        Apollo.ApolloAPI.sx_Go(1)
        DefaultPaymentCode = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(93816))
        Apollo.ApolloAPI.sx_Close()

        Call Data.BatchRunner.OpenReportExtraColumnAGTable("", True)
        ' Settings come from the record whose position equals ModeIndex, so each mode has its own
        ' row of flags and rates.
        Apollo.ApolloAPI.sx_Go(ModeIndex)
        If Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(47106)) = Resources2.StringTable.GetString2(16796) Then chkRicercaEan.Checked = True Else chkRicercaEan.Checked = False

        Dim TipoFattura As Integer = Apollo.ApolloAPI.sx_GetInteger(Resources2.StringTable.GetString2(60746))

        _defaultVatCode = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77052)).Trim

        RecordLimit = CInt(TipoFattura)
        _currentArticleCode = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77072))

        ' _lastInvoiceNumber always gets one of two string-table values: entry 106 when the field
        ' matches it, otherwise entry 360.
        If Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(93832)) = Resources2.StringTable.GetString2(106) Then _lastInvoiceNumber = Resources2.StringTable.GetString2(106) Else _lastInvoiceNumber = Resources2.StringTable.GetString2(360)

        IsReverseCharge = False
        If Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77336)) = Resources2.StringTable.GetString2(106) Then IsReverseCharge = True

        ' Both boxes are cleared first. A _documentType value that matches neither entry leaves
        ' both unchecked.
        chkIVAEsigDiff.Checked = False
        chkSplitPayment.Checked = False
        _documentType = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77356))
        If _documentType = Resources2.StringTable.GetString2(16796) Then chkIVAEsigDiff.Checked = True
        If _documentType = Resources2.StringTable.GetString2(106) Then chkSplitPayment.Checked = True

        If Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77380)) = Resources2.StringTable.GetString2(16796) Then chkRivIVA.Checked = True Else chkRivIVA.Checked = False
        If Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77402)) = Resources2.StringTable.GetString2(16796) Then chkRivContrib.Checked = True Else chkRivContrib.Checked = False
        If Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77426)) = Resources2.StringTable.GetString2(16796) Then chkRivRit.Checked = True Else chkRivRit.Checked = False
        If Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77450)) = Resources2.StringTable.GetString2(16796) Then chkContrIVA.Checked = True Else chkContrIVA.Checked = False
        If Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77474)) = Resources2.StringTable.GetString2(16796) Then chkContriRit.Checked = True Else chkContriRit.Checked = False
        If Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77498)) = Resources2.StringTable.GetString2(16796) Then chkTrattContrib.Checked = True Else chkTrattContrib.Checked = False

        Dim TipoContrib As String = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(73486)))
        Dim TmpAliqIVA As String
        Dim TmpAliqRivalsa As Decimal
        Dim RivIVA As Decimal = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(77522))
        Dim RivCnt As Decimal = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(77546))
        Dim RitAcc As Decimal = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(77546))

        TmpAliqIVA = Trim(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(60770)))
        ' Val reads only the leading numeric part of the text, so a non-numeric rate becomes 0
        ' here.
        TmpAliqRivalsa = CDec(Val(TmpAliqIVA))

        ' TmpRiv is shared by every FormatDecimalField call below. Each control is filled from it
        ' right after its call, before the next call reuses it. All calls use width 6; the
        ' contribution rate uses 3 decimals and the others use 2.
        Calculation.DecimalFieldFormatter.FormatDecimalField(RivIVA, TmpRiv, 6, 2)
        txtAliqRivalsa.Text = TmpRiv

        Calculation.DecimalFieldFormatter.FormatDecimalField(RivCnt, TmpRiv, 6, 3)
        txtAliqContrib.Text = TmpRiv

        RitAcc = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(77570))
        Calculation.DecimalFieldFormatter.FormatDecimalField(RitAcc, TmpRiv, 6, 2)
        txtAliqRitAcc.Text = TmpRiv
        lblRitAcc.Text = Resources2.StringTable.GetString2(672) & TmpRiv & Resources2.StringTable.GetString2(93468)

        Calculation.DecimalFieldFormatter.FormatDecimalField(TmpAliqRivalsa, TmpRiv, 6, 2)
        txtAliqIVA.Text = TmpAliqIVA

        ExemptionCode = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77656))
        txtEsenzRivalsa.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77594)).Trim

        ContributionNote = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(77766)).Trim

        Dim TmpAliqRifRit As Decimal = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(77902))
        Calculation.DecimalFieldFormatter.FormatDecimalField(TmpAliqRifRit, TmpRiv, 6, 2)
        txtAliqRifRitenuta.Text = TmpRiv

        Dim TmpAliqRifCnt As Decimal = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(77926))
        Calculation.DecimalFieldFormatter.FormatDecimalField(TmpAliqRifCnt, TmpRiv, 6, 2)
        txtAliqRifContrib.Text = TmpRiv

        Dim TmpAliqRifRiv As Decimal = Apollo.ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(77950))
        Calculation.DecimalFieldFormatter.FormatDecimalField(TmpAliqRifRiv, TmpRiv, 6, 2)
        txtAliqRifRivalsa.Text = TmpRiv

        Apollo.ApolloAPI.sx_Close()


        ' The payment code read from the first table is applied only now, after the settings table
        ' is closed.
        txtCodPagamento.Text = DefaultPaymentCode

        ' Exactly one of the two contribution options ends up checked: optENASARCO when
        ' TipoContrib equals entry 106, otherwise optContribIntegrativo.
        If TipoContrib = Resources2.StringTable.GetString2(106) Then optENASARCO.Checked = True Else optContribIntegrativo.Checked = True


        ' The description is looked up only for a non-blank code. A code with no matching record
        ' clears the description instead of keeping an old one.
        If Trim(txtCodPagamento.Text) <> "" Then
            Data.BatchRunner.OpenReportTertiaryTable("", True)
            Apollo.ApolloAPI.sx_Seek(Trim(txtCodPagamento.Text).ToString)
            If Apollo.ApolloAPI.sx_Found <> 0 Then
                txtDeskCodPagamento.Text = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(44606)).Trim
            Else
                txtDeskCodPagamento.Text = ""
            End If
            Apollo.ApolloAPI.sx_Close()
        End If


        lblContributi.Text = Resources2.StringTable.GetString2(672) & txtAliqContrib.Text & Resources2.StringTable.GetString2(93468)
        lblRitAcc.Text = Resources2.StringTable.GetString2(672) & CStr(txtAliqRitAcc.Text) & Resources2.StringTable.GetString2(93468)
        lblRivalsa.Text = Resources2.StringTable.GetString2(672) & txtAliqRivalsa.Text & Resources2.StringTable.GetString2(93468)

        ' Totals are computed once the rates and flags above are in place.
        RecalculateTotals(False)

        ' Set again after RecalculateTotals, so the flag is on for the rest of setup whatever that
        ' call left it as.
        _suppressValidation = True

        '---- Cee Cod Articolo Cliente  ---------------------------
        CeeCodeBox.Text = Resources2.StringTable.GetString2(360)


        SessionState.AppState.ActiveSection = CStr(2)

        ' ModeIndex 1 to 4 picks the document table whose record count and last record give the
        ' next number.
        Select Case ModeIndex
            Case 1
                Data.BatchRunner.OpenReportExtraColumnADTable("", True)
            Case 2
                Data.BatchRunner.AcquireOrderLock("")
            Case 3
                Data.BatchRunner.OpenReportExtraColumnAPTable("", True)
            Case 4
                Data.BatchRunner.RunScanSequence("", True)
        End Select

        ' The count decides the numbering path, and moving to the bottom makes the following read
        ' return the last document's number.
        LineCount = Apollo.ApolloAPI.sx_RecCount
        Apollo.ApolloAPI.sx_GoBottom()
        _askSerialPending = False

        Dim NumFattura As String

        ' The first document takes the configured starting number. A blank or zero setting falls
        ' back to entry 16796 and marks _askSerialPending. Later documents use the last number
        ' plus one, for example "12" gives 13, formatted with entry 894.
        If LineCount = 0 Then
            NumFattura = _currentArticleCode
            If Trim(NumFattura) = "" Or Val(NumFattura) = 0 Then
                NumFattura = Resources2.StringTable.GetString2(16796)
            End If

            NumFattura = Val(NumFattura).ToString(Resources2.StringTable.GetString2(894))
            _askSerialPending = True

        Else
            NumFattura = CStr(Val(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29616))))
            NumFattura = (CDbl(NumFattura) + 1).ToString(Resources2.StringTable.GetString2(894))

        End If

        Apollo.ApolloAPI.sx_Close()

        _txtNumFT.Text = NumFattura
        ' The document date must parse with CDate, as must each txtScade text, or the day-count
        ' labels below raise an exception.
        txtDataDoc.Text = SessionState.AppState.LastRunStamp

        optFattura.Checked = True
        optNota.Checked = False
        chkScade0.Checked = True

        ' Each label shows the days from the document date to one due date. A due date 30 days
        ' after the document date gives 30, and an earlier due date gives a negative count.
        lblGiorni0.Text = Resources2.StringTable.GetString2(480) & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade0.Text)).ToString() & Resources2.StringTable.GetString2(93854)
        lblGiorni1.Text = Resources2.StringTable.GetString2(480) & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade1.Text)).ToString() & Resources2.StringTable.GetString2(93854)
        lblGiorni2.Text = Resources2.StringTable.GetString2(480) & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade2.Text)).ToString() & Resources2.StringTable.GetString2(93854)
        lblGiorni3.Text = Resources2.StringTable.GetString2(480) & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade3.Text)).ToString() & Resources2.StringTable.GetString2(93854)

        ' With deferred VAT on, the first note line gets the fixed text from entry 87860 and the
        ' second line is cleared.
        If chkIVAEsigDiff.Checked = True Then
            txtNOTE1.Text = Resources2.StringTable.GetString2(87860)
            txtNOTE2.Text = ""
        End If

        cmbContoBancarioPG.Items.Clear()
        cmbContoBancarioPG.Text = ""
        Data.BatchRunner.RunUnorderedBatch(Resources2.StringTable.GetString2(70), True)
        ' Reads records 1 to 10. A blank record is appended wherever the table runs out, so the
        ' combo always gets 10 entries, each numbered with format 498 and showing the decoded CAB
        ' and the IBAN.
        For I = 0 To 9
            Apollo.ApolloAPI.sx_Go(I + 1)
            If Apollo.ApolloAPI.sx_Eof <> 0 Then
                Apollo.ApolloAPI.sx_AppendBlank()
            End If
            Dim CCVT As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(9270)).Trim
            Dim CCVxs As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(9280)).Trim
            Dim ABI As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(93864)).Trim
            Dim CAB As String = CodeValues.DataHelper.DecodeField(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(9258)).Trim)
            Dim cc As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(85588)).Trim
            Dim iban As String = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(93878)).Trim
            cmbContoBancarioPG.Items.Add((I + 1).ToString(Resources2.StringTable.GetString2(498)) & Resources2.StringTable.GetString2(93900) & CAB & Resources2.StringTable.GetString2(93922) & iban)
        Next
        Apollo.ApolloAPI.sx_Close()

        ' The first bank account is the default.
        cmbContoBancarioPG.SelectedIndex = 0

        ' Validation is re-enabled only after every control has its initial value.
        _suppressValidation = False

    End Sub

    ''' <summary>
    ''' Lets the user choose a VAT code for the focused control through VatRateForm and writes the
    ''' chosen code back into that control. The flag is set before the control text is changed, so
    ''' any handler that re-enters this method during the change exits at once.
    ''' </summary>
    Private Sub EditActiveControlText()

        If _suppressValidation = True Then Exit Sub

        _suppressValidation = True

        Dim vatForm As App.VatDetails.VatRateForm
        Dim valutatrim As Object
        Dim v1, v2 As Object
        vatForm = New App.VatDetails.VatRateForm
        valutatrim = Me.ActiveControl.Text

        ' Occurrences of entry 1308 in the typed text are replaced with entry 480 before the text
        ' is used as the search code.
        valutatrim = Replace(valutatrim, Resources2.StringTable.GetString2(1308), Resources2.StringTable.GetString2(480))

        vatForm.IsClosing = False
        vatForm.SelectedCode = Trim(valutatrim)
        ' Entry 30560 is preset as a marker. If PopulateForm leaves the description unchanged, the
        ' code was not resolved and the dialog is shown for the user to pick one.
        vatForm.SelectedDescription = Resources2.StringTable.GetString2(30560)
        vatForm.PopulateForm()

        If vatForm.SelectedDescription = Resources2.StringTable.GetString2(30560) Then vatForm.ShowDialog()

        v1 = vatForm.SelectedCode
        v2 = vatForm.SelectedDescription
        Me.ActiveControl.Text = v1

        vatForm.Close()
        vatForm.Dispose()
        ' Cleared before LoadGridRows, so handlers triggered while reloading rows run normally.
        _suppressValidation = False

        LoadGridRows()

    End Sub

    ''' <summary>
    ''' Runs only when validation is enabled. Customer data and recipients are always reloaded. The
    ''' reminder and payment checks run unless _skipReminder is set, and the payment handler is
    ''' called directly with no sender or arguments.
    ''' </summary>
    Private Sub AssignGridRow()

        If _suppressValidation = True Then Exit Sub

        LoadCustomerData2()
        If _skipReminder = False Then
            ShowReminderIfEligible()
            OnPaymentValidating(Nothing, Nothing)
        End If

        LoadRecipients()

        ' A pending tax code is placed in the grid at most once, and _clientTaxCode is cleared
        ' afterwards so a later call does nothing until it is set again.
        If _clientTaxCode <> "" Then

            Dim Corrente As String
            Dim XRow, Posizione As Integer
            Dim TrovatoUguale As Boolean

            Posizione = -1 : TrovatoUguale = False
            For XRow = 0 To (flexFatture.RowCount - 1)
                ' Each cell is padded or cut to 13 characters before comparing, for example "ABC"
                ' becomes "ABC" followed by 10 spaces. A match therefore needs _clientTaxCode in
                ' that same 13-character form.
                Corrente = Mid(Trim(flexFatture.get_TextMatrix(XRow, 0)) & Space(13), 1, 13)
                If _clientTaxCode = Corrente Then
                    TrovatoUguale = True
                    Exit For
                ElseIf Trim(Corrente) = "" Then
                    ' The first empty row takes the code and the scan stops. Rows after an empty
                    ' row are never checked for a duplicate.
                    flexFatture.set_TextMatrix(XRow, 0, _clientTaxCode)
                    Posizione = XRow
                    Exit For
                End If
            Next
            ' Invoice lines are loaded only for a newly filled row. A duplicate code, or a grid
            ' with no empty row, leaves the grid unchanged.
            If TrovatoUguale = False And Posizione >= 0 Then
                LoadInvoiceLines(CShort(Posizione), False)
            End If
            _clientTaxCode = ""
        End If

    End Sub

    ''' <summary>
    ''' Removes this invoice's number from the customer's ledger entries so they can be assigned
    ''' again. Nothing is done when no customer is entered.
    ''' </summary>
    Private Sub ClearLedgerInvoiceNumber()

        Dim CF, CF_prec As String

        CF = Trim(_txtNumFT.Text)

        If txtCliente.Text = "" Then Exit Sub

        Data.BatchRunner.OpenLedgerArchive(Resources2.StringTable.GetString2(70), True)
        Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(61350)))
        ' The walk starts at the customer's first ledger entry. Entries whose field 93946 is not
        ' blank are skipped. The walk stops at the first blank-field entry whose number differs
        ' from this invoice, at the next customer's first entry, or at end of file.
        If Apollo.ApolloAPI.sx_Seek(CStr(txtCliente.Text)) <> 0 Then
            Do While Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29648)).Trim = Trim(txtCliente.Text)
                If Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(93946)).Trim = "" Then
                    CF_prec = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(93306)).Trim
                    If CF_prec = CF Then
                        ' Each matching entry gets an empty value, written through the 1024-width
                        ' replace and committed on its own before moving to the next record.
                        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(93306), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))
                        Apollo.ApolloAPI.sx_Commit()
                    Else
                        Exit Do
                    End If
                End If
                Apollo.ApolloAPI.sx_Skip(1)
                If Apollo.ApolloAPI.sx_Eof <> 0 Then Exit Do
            Loop
        End If
        Apollo.ApolloAPI.sx_Close()


    End Sub

End Class
End Namespace
