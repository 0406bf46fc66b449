' Sets up the invoice-entry form from stored settings, proposes the next invoice number, looks up
' VAT codes through a picker dialog, places a pending code into the invoice grid and strips an
' invoice number off a customer's movement records. Data comes through the sx_ routines, which act
' on whichever table was last opened, so each table is opened, read and closed before the next one
' is opened. The shared SkipDateValidation flag is set while controls are filled in code and
' cleared afterwards; the other procedures here exit at once while it is set, which keeps them
' from re-entering during loading or a lookup.
Imports Apollo.ApolloAPI
Imports AmountTools
Imports Calculation
Imports App.VatDetails
Imports SessionState
Imports CodeValues
Imports ApolloFormatting
Imports Resources2

Namespace InvoiceEntry4
Partial Class InvoiceForm
    Inherits System.Windows.Forms.Form


#Region "INIT"
    ''' <summary>
    ''' Fills every control before the user can edit. SkipDateValidation stays set until the last
    ''' step, so change handlers that call back into this class do nothing until loading ends.
    ''' </summary>
    Private Sub LoadInvoiceData()

        Dim sStr, sID_PAGAMENTO, sCodContoPG, sDeskBanca, sIBAN, ccc As String
        Dim cc As String
        Dim i As Integer

        ssTAB_FT_HEADER.SelectTab(0)
        ssTAB_FT_CORPO.SelectTab(0)
        AppHelpers.SetControlsEnabled(frameTotFattura, False)
        _searchText = ""
        cmdShowAllegatoCliente.Visible = False

        cmbListino.Items.Clear()
        cmbListino.Text = ""
        ' The price list combo holds a blank entry at index 0 and then "0" to "9", so index 0
        ' means no price list.
        cmbListino.Items.Add("")
        For i = 0 To 9
            cmbListino.Items.Add(i.ToString)
        Next
        cmbListino.SelectedIndex = 0

        _customerCodePrefix = ""
        LoadVatRecords()
        _agentCode = ""
        _attachmentPath = ""
        cmdEraseAllegato.Visible = False
        cmdShowAllegato.Visible = False

        If AppState.BatchNote = StringTable.GetString2(30576) Then
            QuantityLabel.Text = StringTable.GetString2(93750)
        Else
            QuantityLabel.Text = StringTable.GetString2(93780)
        End If

        SkipDateValidation = True
        lblNumReg.Text = OperationMode.ToString


        _customerCodePrefix = ""
        ConfigureGrid()

        ResizeToScreen()
        ResetForm()

        ' Only record 1 of this table is read, for the default payment code. That code is shown
        ' later, once the settings table has been closed.
        Data.BatchRunner.OpenReportAmountColumnTable("", True)
        sx_Go(1)
        _paymentCode = sx_GetString(StringTable.GetString2(93816))
        sx_Close()

        Data.BatchRunner.OpenReportExtraColumnAGTable("", True)
        ' The settings record is picked by OperationMode, so each operation mode keeps its own
        ' defaults.
        sx_Go(OperationMode)

        If sx_GetString(StringTable.GetString2(47106)) = StringTable.GetString2(16796) Then
            chkRicercaEan.Checked = True
        Else
            chkRicercaEan.Checked = False
        End If

        Dim NumVal As Integer
        NumVal = sx_GetInteger(StringTable.GetString2(60746))
        _companyCode = sx_GetString(StringTable.GetString2(77974)).Trim
        InvoiceKind = NumVal
        _lastInvoiceNumber = sx_GetString(StringTable.GetString2(77616))

        If sx_GetString(StringTable.GetString2(93832)) = StringTable.GetString2(106) Then
            _currencyCode = StringTable.GetString2(106)
        Else
            _currencyCode = StringTable.GetString2(360)
        End If

        _isAlternate = False

        If sx_GetString(StringTable.GetString2(77336)) = StringTable.GetString2(106) Then _isAlternate = True
        chkIVAEsigDiff.Checked = False
        chkSplitPayment.Checked = False

        _invoiceType = sx_GetString(StringTable.GetString2(77356))
        ' The two invoice-type tests compare against different values, so at most one of deferred
        ' VAT or split payment ends up checked, and for any other value neither is.
        If _invoiceType = StringTable.GetString2(16796) Then
            chkIVAEsigDiff.Checked = True
        End If

        If _invoiceType = StringTable.GetString2(106) Then
            chkSplitPayment.Checked = True
        End If

        If sx_GetString(StringTable.GetString2(77380)) = StringTable.GetString2(16796) Then chkRivIVA.Checked = True Else chkRivIVA.Checked = False
        If sx_GetString(StringTable.GetString2(77402)) = StringTable.GetString2(16796) Then chkRivContrib.Checked = True Else chkRivContrib.Checked = False
        If sx_GetString(StringTable.GetString2(77426)) = StringTable.GetString2(16796) Then chkRivRit.Checked = True Else chkRivRit.Checked = False
        If sx_GetString(StringTable.GetString2(77450)) = StringTable.GetString2(16796) Then chkContrIVA.Checked = True Else chkContrIVA.Checked = False
        If sx_GetString(StringTable.GetString2(77474)) = StringTable.GetString2(16796) Then chkContriRit.Checked = True Else chkContriRit.Checked = False
        If sx_GetString(StringTable.GetString2(77498)) = StringTable.GetString2(16796) Then chkTrattContrib.Checked = True Else chkTrattContrib.Checked = False

        Dim ws As String
        Dim wd1 As Decimal
        Dim wd2 As Decimal
        Dim wd3 As Decimal
        Dim s5 As String
        Dim wd5 As Decimal


        ws = Trim(sx_GetString(StringTable.GetString2(73486)))
        wd1 = sx_GetDouble(StringTable.GetString2(77522))
        wd2 = sx_GetDouble(StringTable.GetString2(77546))
        wd3 = sx_GetDouble(StringTable.GetString2(77546))

        s5 = Trim(sx_GetString(StringTable.GetString2(60770)))
        wd5 = Val(s5)
        sStr = ""
        DecimalFieldFormatter.FormatDecimalField(wd1, sStr, 6, 2)
        txtAliqRivalsa.Text = sStr

        DecimalFieldFormatter.FormatDecimalField(wd2, sStr, 6, 3)
        txtAliqContrib.Text = sStr

        ' wd3 is read again here from its own field before being formatted, so the earlier read
        ' has no effect on the withholding rate shown.
        wd3 = sx_GetDouble(StringTable.GetString2(77570))
        DecimalFieldFormatter.FormatDecimalField(wd3, sStr, 6, 2)
        txtAliqRitAcc.Text = sStr
        lblRitAcc.Text = StringTable.GetString2(672) & sStr & StringTable.GetString2(93468)

        DecimalFieldFormatter.FormatDecimalField(wd5, sStr, 6, 2)
        txtAliqIVA.Text = s5

        _defaultSource = sx_GetString(StringTable.GetString2(77656))
        txtEsenzRivalsa.Text = sx_GetString(StringTable.GetString2(77594)).Trim
        _documentStatus = sx_GetString(StringTable.GetString2(77766)).Trim

        Dim wd6 As Decimal
        wd6 = sx_GetDouble(StringTable.GetString2(77902))
        DecimalFieldFormatter.FormatDecimalField(wd6, sStr, 6, 2)
        txtAliqRifRitenuta.Text = sStr


        Dim wd7, wd8 As Decimal

        wd7 = sx_GetDouble(StringTable.GetString2(77926))
        DecimalFieldFormatter.FormatDecimalField(wd7, sStr, 6, 2)
        txtAliqRifContrib.Text = sStr


        wd8 = sx_GetDouble(StringTable.GetString2(77950))
        DecimalFieldFormatter.FormatDecimalField(wd8, sStr, 6, 2)
        txtAliqRifRivalsa.Text = sStr
        sx_Close()

        txtCodPagamento.Text = _paymentCode


        ' Exactly one of the two contribution options is checked: ENASARCO for one stored value,
        ' the supplementary contribution for any other.
        If ws = StringTable.GetString2(106) Then optENASARCO.Checked = True Else optContribIntegrativo.Checked = True
        Data.BatchRunner.OpenReportTertiaryTable("", True)
        sx_Seek(Trim(txtCodPagamento.Text))
        ' If the payment code is not found, the description is cleared rather than keeping an
        ' older value.
        If sx_Found() <> 0 Then txtDeskCodPagamento.Text = sx_GetString(StringTable.GetString2(44606)).Trim Else txtDeskCodPagamento.Text = ""
        sx_Close()
        lblContributi.Text = StringTable.GetString2(672) & txtAliqContrib.Text & StringTable.GetString2(93468)
        lblRitAcc.Text = StringTable.GetString2(672) & txtAliqRitAcc.Text & StringTable.GetString2(93468)
        lblRivalsa.Text = StringTable.GetString2(672) & txtAliqRivalsa.Text & StringTable.GetString2(93468)

        ' Totals are recomputed only after every rate box and label has been filled, because they
        ' are derived from them.
        RecalculateInvoiceTotals(False)

        SkipDateValidation = True

        CeeCodeBox.Text = StringTable.GetString2(360)

        AppState.DA1oaEdIxga = 2
        ' The document table is chosen by OperationMode (1 to 4). No branch covers any other
        ' value, so no table is opened here for it.
        Select Case OperationMode
            Case 1
                Data.BatchRunner.OpenReportExtraColumnAETable("", True)
            Case 2
                Data.BatchRunner.OpenReportExtraColumnAATable("", True)
            Case 3
                Data.BatchRunner.OpenReportExtraColumnASTable("", True)
            Case 4
                Data.BatchRunner.OpenReportExtraColumnATTable("", True)
        End Select

        _recordCount = sx_RecCount()
        sx_GoBottom()
        _hasDueDates = False

        ' For an empty table, the number comes from the last invoice number in the settings; a
        ' blank or zero value is replaced by a fixed default. Otherwise, after GoBottom, the last
        ' record's number plus one is used: a stored "41" gives 42, in the configured format.
        If _recordCount = 0 Then
            sStr = _lastInvoiceNumber
            If Trim(sStr) = StringTable.GetString2(30576) Or Val(sStr) = 0 Then sStr = StringTable.GetString2(16796)
            sStr = Val(sStr).ToString(StringTable.GetString2(894))
            _hasDueDates = True
        Else
            sStr = Val(sx_GetString(StringTable.GetString2(29616)))
            sStr = (CDbl(sStr) + 1).ToString(StringTable.GetString2(894))
        End If
        sx_Close()
        InvoiceNumberTextBox.Text = sStr

        txtDataDoc.Text = AppState.LastRunStamp

        optFattura.Checked = True
        optNota.Checked = False

        chkScade0.Checked = True
        ' Each label shows the days from the document date to one due date. A due date 30 days
        ' after the document date gives 30. CDate throws if either box does not hold a valid date.
        lblGiorni0.Text = StringTable.GetString2(480) & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade0.Text)).ToString & StringTable.GetString2(93854)
        lblGiorni1.Text = StringTable.GetString2(480) & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade1.Text)).ToString & StringTable.GetString2(93854)
        lblGiorni2.Text = StringTable.GetString2(480) & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade2.Text)).ToString & StringTable.GetString2(93854)
        lblGiorni3.Text = StringTable.GetString2(480) & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade3.Text)).ToString & StringTable.GetString2(93854)

        If chkIVAEsigDiff.Checked = True Then
            txtNOTE1.Text = StringTable.GetString2(87860)
            txtNOTE2.Text = StringTable.GetString2(30576)
        End If

        cmbContoBancarioPG.Items.Clear()
        cmbContoBancarioPG.Text = ""

        Data.BatchRunner.RunUnorderedBatch(StringTable.GetString2(70), True)
        ' Records 1 to 10 are visited in turn, and a blank record is appended when one is past the
        ' end. The table therefore always holds at least ten bank rows, and the combo always gets
        ' exactly ten entries.
        For i = 0 To 9
            sx_Go(i + 1)
            If sx_Eof() <> 0 Then sx_AppendBlank()

            sCodContoPG = sx_GetString(StringTable.GetString2(9270)).Trim
            sID_PAGAMENTO = sx_GetString(StringTable.GetString2(9280)).Trim
            sIBAN = sx_GetString(StringTable.GetString2(93864)).Trim
            sDeskBanca = DataHelper.DecodeField(sx_GetString(StringTable.GetString2(9258)).Trim)
            cc = sx_GetString(StringTable.GetString2(85588)).Trim
            ccc = sx_GetString(StringTable.GetString2(93878)).Trim

            ' Each entry starts with its 1-based position, followed by the decoded bank
            ' description and the account field. Other code can read a position back from the
            ' selection.
            cmbContoBancarioPG.Items.Add((i + 1).ToString(StringTable.GetString2(498)) & StringTable.GetString2(93900) & sDeskBanca & StringTable.GetString2(93922) & ccc)

        Next
        sx_Close()

        cmbContoBancarioPG.SelectedIndex = 0

        ' Clearing the flag here re-enables the handlers that were muted during loading.
        SkipDateValidation = False

    End Sub
#End Region
#Region "TOTALI"
    ''' <summary>
    ''' Resolves the code typed in the active control. If PopulateForm cannot match the code, the
    ''' dialog is shown so the user can pick one. The chosen code is then written back to that same
    ''' control.
    ''' </summary>
    Private Sub LookupVatCode()
        ' Also stops this from re-entering while the control text is rewritten below.
        If SkipDateValidation = True Then Exit Sub

        SkipDateValidation = True

        Dim Testo As String
        Dim Conto As String
        Dim ob As Object

        Dim oExec As New VatRateForm
        Testo = ActiveControl.Text
        Testo = Replace(Testo, StringTable.GetString2(1308), StringTable.GetString2(480))
        oExec.IsClosing = False
        oExec.SelectedCode = Trim(Testo)
        ' The description is preset to a marker value. If it is unchanged after PopulateForm, no
        ' match was found, and this decides whether the dialog opens.
        oExec.SelectedDescription = StringTable.GetString2(30560)
        oExec.PopulateForm()
        If oExec.SelectedDescription = StringTable.GetString2(30560) Then oExec.ShowDialog()
        Conto = oExec.SelectedCode
        ob = oExec.SelectedDescription
        ActiveControl.Text = Conto
        oExec.Close()
        ' The flag must be cleared before LoadVatRecords runs, or the handlers it triggers would be
        ' skipped.
        SkipDateValidation = False
        LoadVatRecords()
    End Sub
#End Region
#Region "DETTAGLI"

    ''' <summary>
    ''' Refreshes customer-related state. If _attachmentName holds a code, it is then placed into
    ''' the invoice grid and the code is cleared.
    ''' </summary>
    Private Sub SyncGridArticle()
        Dim s As String
        Dim rg As Integer
        Dim rigaSenzaCodice As Integer
        Dim Trovato As Boolean

        If SkipDateValidation = True Then Exit Sub

        SelectCustomer()

        ' Reminder visibility and payment checks run only when CanRepeatLast is False.
        If CanRepeatLast = False Then
            UpdateReminderVisibility()
            ValidatePaymentSelection(Nothing, Nothing)
        End If

        LoadRecipients()

        If _attachmentName = "" Then Exit Sub


        Trovato = False
        For rg = 0 To flexFatture.RowCount - 1
            ' Cell text is trimmed and then padded or cut to exactly 13 characters. A cell holding
            ' "AB12" becomes "AB12" followed by nine spaces, so it matches only a 13-character
            ' _attachmentName.
            s = Mid(Trim(flexFatture.TextMatrix(rg, 0)) & Space(13), 1, 13)
            ' The scan stops at the first matching row or the first empty row, whichever comes
            ' first. The code is written into the empty row.
            If _attachmentName = s Then
                Trovato = True
                Exit For
            End If
            If (Trim(s) = "") Then
                flexFatture.TextMatrix(rg, 0) = _attachmentName
                rigaSenzaCodice = rg
                Exit For
            End If
        Next
        ' If no match or empty row turns up, rigaSenzaCodice keeps its default of 0, so row 0 is
        ' the row opened for editing.
        If Not Trovato Then
            EditInvoiceRow(rigaSenzaCodice, False)
        End If
        ' Clearing the code makes later calls return before the grid scan until a new code is set.
        _attachmentName = ""

    End Sub
#End Region
#Region "NUOVA FATTURA"
    ''' <summary>
    ''' Detaches the current invoice number from the customer's movement records by blanking the
    ''' stored number. Nothing happens when no customer is entered.
    ''' </summary>
    Private Sub ReplaceInvoiceNumber()
        Dim Cliente As String
        Dim idFT As String
        Dim idFILE As String
        idFT = Trim(InvoiceNumberTextBox.Text)
        Cliente = txtCliente.Text
        If Cliente <> "" Then

            Data.BatchRunner.ProcessMovementsBatch(StringTable.GetString2(70), True)

            ' The index tag must be active before Seek, so that the customer's records come back
            ' in one contiguous run that the loop can walk.
            sx_SetOrder(sx_TagArea(StringTable.GetString2(61350)))
            If sx_Seek(Cliente) <> 0 Then

                Do While sx_GetString(StringTable.GetString2(29648)).Trim = Trim(Cliente)
                    ' Only records whose checked field is blank are examined. Records where it is
                    ' filled are skipped without ending the walk.
                    If sx_GetString(StringTable.GetString2(93946)).Trim = "" Then
                        idFILE = sx_GetString(StringTable.GetString2(93306)).Trim
                        If idFILE = idFT Then
                            ' The number field is overwritten with an empty value and committed
                            ' record by record, so records already cleared stay cleared if the
                            ' walk stops early.
                            sx_Replace(StringTable.GetString2(93306), 1024, ByteConverter.ToDefaultBytes(""))
                            sx_Commit()
                        Else
                            ' Walking stops at the first such record holding a different number,
                            ' at the next customer's first record, or at end of file.
                            Exit Do
                        End If
                    End If

                    sx_Skip(1)
                    If sx_Eof() <> 0 Then
                        Exit Do
                    End If
                Loop
            End If

            sx_Close()

        End If

    End Sub
#End Region

End Class
End Namespace
