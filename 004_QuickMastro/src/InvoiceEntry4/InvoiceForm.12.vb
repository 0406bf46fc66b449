' Fills the invoice form from the customer code in txtCliente. After a successful sx_Seek it
' copies name, tax, address, destination, note, bank, split-payment and default VAT values into
' controls and private fields. For a fresh entry with chkScadModPg checked, it also rebuilds up to
' four due dates with their rates and then calls RecalculateInstallmentAmounts. It then sets the
' agent line in txtNOTE3, resolves the payment code and its description, and selects the price
' list. The table work runs in sequence, with an sx_Close after each block of seeks and before the
' next table is opened.
Imports Apollo.ApolloAPI
Imports Data
Imports AmountTools
Imports Formatting
Imports CodeValues
Imports Resources2

Namespace InvoiceEntry4
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

	''' <summary>
	''' Returns at once for a blank customer code. Otherwise it first hides cmdShowAllegatoCliente,
	''' so the button shows again only if _searchText is non-blank at the end.
	''' </summary>
	Private Sub LoadCustomer()
		Dim Nome As String
		Dim RagSociale As String
		Dim Prov As String
		Dim i As Integer
		Dim wTemp As String
		Dim CheckString As String
		Dim Giorni As String
		Dim Pos As Integer
		Dim DataDoc As String
		Dim DataDest As String
		Dim CampoRata As String
		Dim Index As Integer
        Dim Condizione As String
        Dim StrAlfa As String
        Dim IbanCliente As String
        Dim BloccoCC As String
        Dim PercCond As String
        Dim Stringa As String
        Dim CampoAliquota As String
        Dim Aliquota As String


        If Trim(txtCliente.Text) = vbNullString Then Exit Sub
        cmdShowAllegatoCliente.Visible = False
        ' When sx_Seek fails, every copy inside this branch is skipped. The closing sx_Close and
        ' the payment and price-list steps still run.
        BatchRunner.RunOrderedPageBatch("", True)
        If sx_Seek(txtCliente.Text) Then
            'permette di modificare il cliente direttamente dal programma
            btnModCliente.Visible = True
            ' _searchText and _selectedNote read the same field, so both are blank or both are
            ' set. _searchText drives cmdShowAllegatoCliente, while _selectedNote drives
            ' btnAllegatoAnagrafica and _exportPath.
            _searchText = Trim(sx_GetString(StringTable.GetString2(93970)))
            _customerCodePrefix = sx_GetString(StringTable.GetString2(31530)).Trim()

            Nome = sx_GetString(StringTable.GetString2(31566))
            _attachmentName = sx_GetString(StringTable.GetString2(93992))

            mskDeskConto.Text = sx_GetString(StringTable.GetString2(31548))
            mskDeskContoExtra.Text = sx_GetString(StringTable.GetString2(31556))

            ' The VAT number joins two fields, trimming only the first.
            txtPIVA.Text = sx_GetString(StringTable.GetString2(31582)).Trim() + sx_GetString(StringTable.GetString2(31592))
            txtCodFiscale.Text = sx_GetString(StringTable.GetString2(31600))

            ' StrAlfa is kept untrimmed here because only its first seven characters are used
            ' later as the agent code.
            StrAlfa = sx_GetString(StringTable.GetString2(94010))

            _txtIndirizzo_0.Text = sx_GetString(StringTable.GetString2(31608)).Trim() + StringTable.GetString2(480) + sx_GetString(StringTable.GetString2(94020)).Trim()
            _txtIndirizzo_1.Text = sx_GetString(StringTable.GetString2(31616)).Trim()

            _txtIndirizzo_1.Text = _txtIndirizzo_1.Text + StringTable.GetString2(480) + sx_GetString(StringTable.GetString2(31624)).Trim()
            _txtIndirizzo_2.Text = sx_GetString(StringTable.GetString2(31632)).Trim()

            ' The separators are added around the third address line only when it is non-blank, so
            ' an empty value stays empty instead of showing bare separators.
            If Trim(_txtIndirizzo_2.Text) <> vbNullString Then
                _txtIndirizzo_2.Text = StringTable.GetString2(672) + sx_GetString(StringTable.GetString2(31632)).Trim() + StringTable.GetString2(678)
            End If


            _selectedNote = Trim(sx_GetString(StringTable.GetString2(93970)))
            If _selectedNote <> vbNullString Then
                btnAllegatoAnagrafica.Visible = True
            Else
                btnAllegatoAnagrafica.Visible = False
            End If

            txtDestina0.Text = sx_GetString(StringTable.GetString2(91178)).Trim()
            txtDestina1.Text = sx_GetString(StringTable.GetString2(91198)).Trim()
            txtIndirizzoDesti0.Text = sx_GetString(StringTable.GetString2(94042)).Trim()
            txtIndirizzoDesti1.Text = sx_GetString(StringTable.GetString2(94064)).Trim()
            txtIndirizzoDesti1.Text = txtIndirizzoDesti1.Text + StringTable.GetString2(480) + sx_GetString(StringTable.GetString2(94084)).Trim()
            ' The third destination line is set to a single space, not cleared.
            txtIndirizzoDesti2.Text = " "
            Prov = UCase(sx_GetString(StringTable.GetString2(94108)).Trim())
            ' The upper-cased province suffix is appended only when both the destination line and
            ' the province are non-blank.
            If Trim(txtIndirizzoDesti1.Text) <> vbNullString And Prov <> vbNullString Then
                txtIndirizzoDesti1.Text = txtIndirizzoDesti1.Text + StringTable.GetString2(94130) + Prov + StringTable.GetString2(678)
            End If

            ' With CanRepeatLast set, notes already typed are kept and only blank ones are filled
            ' from the record. Otherwise both notes are overwritten.
            If CanRepeatLast Then
                If txtNOTE1.Text.Trim() = vbNullString Then txtNOTE1.Text = sx_GetString(StringTable.GetString2(94138)).Trim()
                If txtNOTE2.Text.Trim() = vbNullString Then txtNOTE2.Text = sx_GetString(StringTable.GetString2(94156)).Trim()
            Else
                txtNOTE1.Text = sx_GetString(StringTable.GetString2(94138)).Trim()
                txtNOTE2.Text = sx_GetString(StringTable.GetString2(94156)).Trim()
            End If

            IbanCliente = sx_GetString(StringTable.GetString2(94174))
            BloccoCC = sx_GetString(StringTable.GetString2(94182))

            'decripto
            txtIBAN.Text = DataHelper.DecodeField(sx_GetString(StringTable.GetString2(9258)))
            txtIntestaCC.Text = sx_GetString(StringTable.GetString2(94190)).Trim()
            AccountNumberText.Text = sx_GetString(StringTable.GetString2(94212)).Trim()
            txtCIN.Text = sx_GetString(StringTable.GetString2(85458))
            txtABI.Text = sx_GetString(StringTable.GetString2(9270))
            txtCAB.Text = sx_GetString(StringTable.GetString2(9280))


            ' These fields copy the bank controls filled just above, after decoding and trimming,
            ' so they must stay after those assignments.
            _customerAddress = txtIntestaCC.Text
            _customerCity = txtCIN.Text
            _customerProvince = txtIBAN.Text
            _customerZip = txtABI.Text
            _customerCountry = txtCAB.Text
            _customerEmail = AccountNumberText.Text

            Condizione = sx_GetString(StringTable.GetString2(94230)).Trim()
            ' When the condition equals the marker string, split payment is checked and
            ' _invoiceType takes that string. Otherwise only the box is cleared, and _invoiceType
            ' keeps whatever value it had.
            If Condizione = StringTable.GetString2(106) Then
                chkSplitPayment.CheckState = CheckState.Checked
                _invoiceType = StringTable.GetString2(106)
            Else
                chkSplitPayment.CheckState = CheckState.Unchecked
            End If

            _lastDeliveryNumber = sx_GetString(StringTable.GetString2(94250)).Trim()
            _lastCustomerCode = sx_GetString(StringTable.GetString2(94270)).Trim()

            PercCond = sx_GetString(StringTable.GetString2(94280)).Trim()
            ' A non-blank default VAT code enables and ticks chkIVAPredefinita. A blank one
            ' disables and unticks it, so the box can't be ticked without a code.
            If PercCond <> vbNullString Then
                txtCodIVAPredf.Text = PercCond
                chkIVAPredefinita.Enabled = True
                chkIVAPredefinita.CheckState = CheckState.Checked
            Else
                chkIVAPredefinita.Enabled = False
                chkIVAPredefinita.CheckState = CheckState.Unchecked
            End If

            DataDoc = txtDataDoc.Text
            ' The schedule is rebuilt only when CanRepeatLast is false and chkScadModPg is
            ' checked. In every other case the existing due dates, rates and checkboxes stay as
            ' they are.
            If Not CanRepeatLast Then
                If chkScadModPg.Checked Then
                    ' Clearing the payment code here makes the block after the lookup fall back to
                    ' _paymentCode and then search the payment table by the name set in
                    ' cmbPagamento.
                    txtCodPagamento.Text = ""
                    cmbPagamento.Text = Trim(sx_GetString(StringTable.GetString2(94300)))
                    'Rimettiamo il vettore predefinito dall'anagrafico clienti e non quello impostato al primo avvio dell'azienda
                    cmbVettore.Text = Trim(sx_GetString(StringTable.GetString2(85936)))
                    RagSociale = Trim(sx_GetString(StringTable.GetString2(31566)))
                    ' SelectPaymentByName runs only when _documentStatus is non-blank and the
                    ' customer record gives no payment name.
                    If _documentStatus <> vbNullString And Trim(cmbPagamento.Text) = vbNullString Then
                        SelectPaymentByName()
                    End If

                    ' All four amounts are decoded from txtRataScad0 before the dates change. They
                    ' are used only in the above-zero tests that set the slot checkboxes.
                    Dim RataImporto As Decimal = CDec(Val(AmountFormatter.DecodeAmountText(txtRataScad0.Text)))
                    Dim RataImporto1 As Decimal = CDec(Val(AmountFormatter.DecodeAmountText(txtRataScad0.Text)))
                    Dim RataImporto2 As Decimal = CDec(Val(AmountFormatter.DecodeAmountText(txtRataScad0.Text)))
                    Dim RataImporto3 As Decimal = CDec(Val(AmountFormatter.DecodeAmountText(txtRataScad0.Text)))

                    ' Each pass reads the field named by the prefix plus Index (1 to 4) and fills
                    ' the controls of slot Index - 1.
                    For Index = 1 To 4
                        CampoRata = StringTable.GetString2(94318) + Trim(Index.ToString)
                        wTemp = Trim(sx_GetString(CampoRata))

                        Giorni = wTemp
                        ' The days value may end in a separator string. With no separator, the
                        ' whole value is a day count added to DataDoc. With a separator, only the
                        ' text before it is used, and the date comes from
                        ' DataHelper.AddDaysToDate.
                        Pos = InStr(1, wTemp, StringTable.GetString2(94330))

                        If Pos = 0 Then
                            ' Val of a blank field is 0, so the due date equals the document date.
                            ' For example, 30 gives the date 30 days after DataDoc. CDate needs
                            ' DataDoc to parse as a date.
                            Dim ScadenzaCliente As Date = DateAdd(DateInterval.Day, Val(wTemp), CDate(DataDoc))
                            DataDest = ScadenzaCliente.Day.ToString(StringTable.GetString2(498)) + StringTable.GetString2(666) + ScadenzaCliente.Month.ToString(StringTable.GetString2(498)) + StringTable.GetString2(666) + ScadenzaCliente.Year.ToString(StringTable.GetString2(486))
                        Else
                            Giorni = Mid(wTemp, 1, Pos - 1)
                            DataDest = DataHelper.AddDaysToDate(DataDoc, CShort(Val(Giorni)))
                        End If

                        ' For each slot, the label shows the DateDiff in days between the document
                        ' date and the new due date. The slot's checkbox is ticked when its
                        ' decoded rate or its amount is above zero. Slots 1 to 3 below repeat this
                        ' with their own controls.
                        If Index - 1 = 0 Then
                            txtScade0.Text = DataDest
                            lblGiorni0.Text = StringTable.GetString2(480) + DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade0.Text)).ToString + StringTable.GetString2(93854)
                            CampoAliquota = StringTable.GetString2(94338) + Trim(Index.ToString)
                            Aliquota = sx_GetString(CampoAliquota).Trim()
                            txtAliqRata0.Text = Aliquota
                            If Val(AmountFormatter.DecodeAmountText(txtAliqRata0.Text)) > 0.0# Or RataImporto > 0 Then
                                chkScade0.Checked = True
                            Else
                                chkScade0.Checked = False
                            End If
                        End If

                        If Index - 1 = 1 Then
                            txtScade1.Text = DataDest
                            lblGiorni1.Text = StringTable.GetString2(480) + DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade1.Text)).ToString + StringTable.GetString2(93854)
                            CampoAliquota = StringTable.GetString2(94338) + Trim(Index.ToString)
                            Aliquota = sx_GetString(CampoAliquota).Trim()
                            txtAliqRata1.Text = Aliquota
                            If Val(AmountFormatter.DecodeAmountText(txtAliqRata1.Text)) > 0.0# Or RataImporto1 > 0 Then
                                chkScade1.Checked = True
                            Else
                                chkScade1.Checked = False
                            End If
                        End If

                        If Index - 1 = 2 Then
                            txtScade2.Text = DataDest
                            lblGiorni2.Text = StringTable.GetString2(480) + DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade2.Text)).ToString + StringTable.GetString2(93854)
                            CampoAliquota = StringTable.GetString2(94338) + Trim(Index.ToString)
                            Aliquota = sx_GetString(CampoAliquota).Trim()
                            txtAliqRata2.Text = Aliquota
                            If Val(AmountFormatter.DecodeAmountText(txtAliqRata2.Text)) > 0.0# Or RataImporto2 > 0 Then
                                chkScade2.Checked = True
                            Else
                                chkScade2.Checked = False
                            End If
                        End If

                        If Index - 1 = 3 Then
                            txtScade3.Text = DataDest
                            lblGiorni3.Text = StringTable.GetString2(480) + DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade3.Text)).ToString + StringTable.GetString2(93854)
                            CampoAliquota = StringTable.GetString2(94338) + Trim(Index.ToString)
                            Aliquota = sx_GetString(CampoAliquota).Trim()
                            txtAliqRata3.Text = Aliquota
                            If Val(AmountFormatter.DecodeAmountText(txtAliqRata3.Text)) > 0.0# Or RataImporto3 > 0 Then
                                chkScade3.Checked = True
                            Else
                                chkScade3.Checked = False
                            End If
                        End If
                    Next Index
                    ' After the loop, slot 0 is ticked whatever its rate. If its rate evaluates to
                    ' zero, it gets a fixed string-table value and the other three rates are
                    ' cleared.
                    chkScade0.Checked = True
                    If Val(txtAliqRata0.Text) = 0 Then
                        txtAliqRata0.Text = StringTable.GetString2(92164)
                        txtAliqRata1.Text = ""
                        txtAliqRata2.Text = ""
                        txtAliqRata3.Text = ""
                    End If
                    ' Amounts are recalculated only after the rates are final, so they follow the
                    ' values set above.
                    RecalculateInstallmentAmounts(0)
                End If

            End If


            ' txtNOTE3 is re-enabled and cleared for every found customer, so no earlier agent
            ' line remains. It is locked again only when an agent code is present.
            txtNOTE3.CtlEnabled = True
            txtNOTE3.Text = ""
            ' Mid takes up to seven characters, and a shorter StrAlfa is taken whole. A blank
            ' result skips the agent lookup.
            _formatMask = Trim(Mid(StrAlfa, 1, 7))

            _intentValidity = _formatMask
            If _intentValidity <> vbNullString Then

                Dim Codice0 As String
                Dim Descr As String


                ' Codice0 starts from a fixed string, so the second seek still has a key when the
                ' first finds nothing.
                Codice0 = StringTable.GetString2(90112)

                BatchRunner.RunPrimaryScanWithRetry("", True)
                If sx_Seek(_intentValidity) Then Codice0 = sx_GetString(StringTable.GetString2(94358)).Trim()


                ' The first table is closed before sx_Select switches to
                ' BatchRunner.FirstPassCursor, where Codice0 is sought. If Codice0 is not found,
                ' Descr stays empty and lblAgente ends with the separator.
                sx_Close()

                Descr = ""
                'Legge il nome dell'agente tramite codice

                sx_Select(BatchRunner.FirstPassCursor)
                If sx_Seek(Codice0) Then
                    Descr = sx_GetString(StringTable.GetString2(31548)).Trim()
                End If


                ' txtNOTE3 gets the prefix and code only, while lblAgente also appends the
                ' description.
                Stringa = StringTable.GetString2(88116) + _intentValidity

                'Stampa il nome dell'agente sulla nota finale
                txtNOTE3.CtlEnabled = False

                txtNOTE3.Text = Stringa
                lblAgente.Text = Stringa + StringTable.GetString2(45662) + Descr
            End If

        End If

        ' This close runs whether or not the customer was found.
        sx_Close()

        ' _selectedNote is assigned only in the found branch. When the lookup fails, an earlier
        ' customer's value is used here to set _exportPath.
        If _selectedNote <> vbNullString Then
            If Trim(_selectedNote) <> vbNullString Then
                _exportPath = AppHelpers.LookupFilePath(_selectedNote)
            End If
        End If

        ' A blank code falls back to _paymentCode. If a payment name is shown, records are scanned
        ' from the fixed group key while the group field still equals it. The first record whose
        ' name equals cmbPagamento replaces the fallback with its code.
        If Trim(txtCodPagamento.Text) = vbNullString Then
            txtCodPagamento.Text = _paymentCode

            If Trim(cmbPagamento.Text) <> vbNullString Then
                BatchRunner.OpenReportExtraColumnAMTable("", True)

                If sx_Seek(StringTable.GetString2(79058)) Then

                    Do Until sx_Eof() Or sx_GetString(StringTable.GetString2(31266)).Trim() <> StringTable.GetString2(79058)
                        CheckString = sx_GetString(StringTable.GetString2(79066)).Trim()
                        If Trim(cmbPagamento.Text) = CheckString Then
                            txtCodPagamento.Text = sx_GetString(StringTable.GetString2(93328)).Trim()
                            Exit Do
                        Else
                            sx_Skip(1)
                        End If

                    Loop

                End If
                sx_Close()

            End If

        End If

        ' The resulting code is checked against the payment table. If sx_Found is false, the code
        ' reverts to _paymentCode and the description is cleared. Otherwise the description is
        ' read from the found record.
        BatchRunner.OpenReportTertiaryTable("", True)
        Call sx_Seek(Trim(txtCodPagamento.Text))

        'se non trova nessun pagamento perche in origine elimino tutti i pagamenti dall'archivio causale di pagamenti e quindi il codice del pagamento mi punta ad un file che non esiste piu
        If Not sx_Found() Then
            txtCodPagamento.Text = _paymentCode
            txtDeskCodPagamento.Text = vbNullString

        Else

            txtDeskCodPagamento.Text = sx_GetString(StringTable.GetString2(44606)).Trim()
        End If

        sx_Close()


        ' A blank price-list value selects the first item. Otherwise items are compared in order
        ' and the first equal one is chosen. If no item matches, SelectedIndex keeps its previous
        ' value.
        If _customerCodePrefix = vbNullString Then
            cmbListino.SelectedIndex = 0
        Else
            For i = 0 To cmbListino.Items.Count - 1
                If cmbListino.Items(i) = _customerCodePrefix Then
                    cmbListino.SelectedIndex = i
                    Exit For
                End If
            Next i
        End If

        ' Like _selectedNote, _searchText keeps any earlier value when the customer lookup fails,
        ' and the button follows that value.
        If _searchText <> vbNullString Then cmdShowAllegatoCliente.Visible = True

    End Sub
End Class
End Namespace
