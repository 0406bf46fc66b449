' Fills the invoice form from the customer record whose code is in txtCliente, whenever that
' record can be found. It fills the address, tax, destination, note, carrier, VAT and price-list
' controls. Unless the form is in cancel mode, it can also rebuild up to four payment due dates
' from the document date. Each lookup follows one pattern: a Data.BatchRunner call, then sx_Seek,
' reads through sx_GetString keyed by Resources2.StringTable.GetString2 constants, and then
' sx_Close. After the customer block, the payment code is resolved and checked against another
' table, and the price list and attachment button are set from values read earlier.
Imports System.Net.Mail
Imports mrTextbox.mrTextbox
Imports System.Math
Imports GemBox.Email
Imports GemBox.Email.Smtp
Imports Newtonsoft.Json.Linq
Imports Apollo.ApolloAPI

Namespace Invoicing9
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    Private Sub LoadCustomerData()

        Dim TXTTemp, Indirizzo, IvaPredefinita,
        MastroAgente, Agente, KeyGroup, Anagrafica As String
        Dim CondScadenze, TipoDocPredef, CausalePredef, ActionPrevSel As String
        Dim RecPointer As Integer

        ' A blank customer code leaves every control untouched, including the attachment button.
        If Trim(txtCliente.Text) = "" Then Exit Sub

        ' The button is hidden before the lookup, so it reappears only when this load sets a
        ' non-empty ImportFileName at the end.
        cmdShowAllegatoCliente.Visible = False

        Data.BatchRunner.RunOrderedPageBatch("", True)
        ' Every customer field below is read only when this seek returns True; otherwise control
        ' falls through to the payment-code checks.
        If sx_Seek(txtCliente.Text) Then '##################################### solo se cliente esistente

            btnModCliente.Visible = True

            ImportFileName = Trim(sx_GetString(Resources2.StringTable.GetString2(93970))) '########################## legame con allegato cliente
            ContribTypeCode = sx_GetString(Resources2.StringTable.GetString2(31530)).Trim '#################### listino assegnato a cliente

            CondScadenze = sx_GetString(Resources2.StringTable.GetString2(31566))
            ShippingAddressText = sx_GetString(Resources2.StringTable.GetString2(93992))
            mskDeskConto.Text = sx_GetString(Resources2.StringTable.GetString2(31548))
            mskDeskContoExtra.Text = sx_GetString(Resources2.StringTable.GetString2(31556))

            ' The VAT number text joins two separate fields, and only the first is trimmed.
            txtPIVA.Text = sx_GetString(Resources2.StringTable.GetString2(31582)).Trim & sx_GetString(Resources2.StringTable.GetString2(31592))
            txtCodFiscale.Text = sx_GetString(Resources2.StringTable.GetString2(31600)) '######################## Codice fiscale
            Indirizzo = sx_GetString(Resources2.StringTable.GetString2(94010))

            _txtIndirizzo_0.Text = sx_GetString(Resources2.StringTable.GetString2(31608)).Trim & " " & sx_GetString(Resources2.StringTable.GetString2(94020)).Trim
            _txtIndirizzo_1.Text = sx_GetString(Resources2.StringTable.GetString2(31616)).Trim
            _txtIndirizzo_1.Text = _txtIndirizzo_1.Text & " " & sx_GetString(Resources2.StringTable.GetString2(31624)).Trim
            _txtIndirizzo_2.Text = sx_GetString(Resources2.StringTable.GetString2(31632)).Trim
            ' The parentheses are added only when the re-read field is non-blank, so an empty
            ' value leaves the line empty rather than "()".
            If Trim(_txtIndirizzo_2.Text) <> "" Then _
                _txtIndirizzo_2.Text = " (" & sx_GetString(Resources2.StringTable.GetString2(31632)).Trim & ")"

            txtDestina0.Text = sx_GetString(Resources2.StringTable.GetString2(91178)).Trim
            txtDestina1.Text = sx_GetString(Resources2.StringTable.GetString2(91198)).Trim
            txtIndirizzoDesti0.Text = sx_GetString(Resources2.StringTable.GetString2(94042)).Trim '####### Indirizzo destinazione
            txtIndirizzoDesti1.Text = sx_GetString(Resources2.StringTable.GetString2(94064)).Trim
            txtIndirizzoDesti1.Text = txtIndirizzoDesti1.Text & " " & sx_GetString(Resources2.StringTable.GetString2(94084)).Trim
            txtIndirizzoDesti2.Text = ""
            TXTTemp = UCase(sx_GetString(Resources2.StringTable.GetString2(94108)).Trim)
            ' The upper-cased extra value is appended only when both it and the second destination
            ' line have text.
            If Trim(txtIndirizzoDesti1.Text) <> "" And TXTTemp <> "" Then
                txtIndirizzoDesti1.Text = txtIndirizzoDesti1.Text & Resources2.StringTable.GetString2(94130) & TXTTemp & ")"
            End If

            ' In cancel mode, notes the user already typed are kept and only empty ones are
            ' filled; otherwise both notes are overwritten from the record.
            If IsCancelMode Then
                If txtNOTE1.Text.Trim = "" Then txtNOTE1.Text = sx_GetString(Resources2.StringTable.GetString2(94138)).Trim
                If txtNOTE2.Text.Trim = "" Then txtNOTE2.Text = sx_GetString(Resources2.StringTable.GetString2(94156)).Trim
            Else
                txtNOTE1.Text = sx_GetString(Resources2.StringTable.GetString2(94138)).Trim
                txtNOTE2.Text = sx_GetString(Resources2.StringTable.GetString2(94156)).Trim
            End If

            TipoDocPredef = sx_GetString(Resources2.StringTable.GetString2(94174))
            CausalePredef = sx_GetString(Resources2.StringTable.GetString2(94182))

            ActionPrevSel = sx_GetString(Resources2.StringTable.GetString2(94230)).Trim

            ' Only the exact value "C" checks split payment and sets ClientName; any other value
            ' unchecks the box and leaves ClientName as it was.
            If ActionPrevSel = "C" Then
                chkSplitPayment.CheckState = CheckState.Checked
                ClientName = "C"
            Else
                chkSplitPayment.CheckState = CheckState.Unchecked
            End If

            DefaultCarrierCode = sx_GetString(Resources2.StringTable.GetString2(94250)).Trim
            DocumentType = sx_GetString(Resources2.StringTable.GetString2(94270)).Trim

            IvaPredefinita = sx_GetString(Resources2.StringTable.GetString2(94280)).Trim '######## valore codice aliquota IVA predefinita
            ' The default-VAT checkbox is enabled and checked only when the record carries a code;
            ' with no code it is disabled, so it cannot be checked by hand.
            If IvaPredefinita <> "" Then '############################################# aliq IVA predefinita
                txtCodIVAPredf.Text = IvaPredefinita
                chkIVAPredefinita.Enabled = True
                chkIVAPredefinita.CheckState = CheckState.Checked
            Else
                chkIVAPredefinita.Enabled = False
                chkIVAPredefinita.CheckState = CheckState.Unchecked
            End If

            ' Every due date is counted from this text. CDate throws when it is not a valid date.
            TXTTemp = txtDataDoc.Text '################## data che comanda il calcolo delle scadenze

            ' The schedule is rebuilt only outside cancel mode and when chkScadModPg is checked,
            ' so existing due dates otherwise stay as they are.
            If Not IsCancelMode Then
                If chkScadModPg.Checked Then
                    txtCodPagamento.Text = ""
                    cmbPagamento.Text = Trim(sx_GetString(Resources2.StringTable.GetString2(94300)))
                    cmbVettore.Text = Trim(sx_GetString(Resources2.StringTable.GetString2(85936)))

                    ' A term is picked through SelectPaymentTerm only when ExtraCode is set and
                    ' the record gave no payment description.
                    If ExtraCode <> "" And Trim(cmbPagamento.Text) = "" Then SelectPaymentTerm()

                    Dim TotXscad0 As Decimal = CDec(Val(Formatting.AmountFormatter.NormalizeDecimalText(txtRataScad0.Text)))
                    Dim TotXscad1 As Decimal = CDec(Val(Formatting.AmountFormatter.NormalizeDecimalText(txtRataScad0.Text)))
                    Dim TotXscad2 As Decimal = CDec(Val(Formatting.AmountFormatter.NormalizeDecimalText(txtRataScad0.Text)))
                    Dim TotXscad3 As Decimal = CDec(Val(Formatting.AmountFormatter.NormalizeDecimalText(txtRataScad0.Text)))

                    ' Pass n (1 to 4) reads the field named by the constant prefix plus n and
                    ' fills slot n-1, so pass 1 fills txtScade0.
                    For RecPointer = 1 To 4

                        Dim TXTTemp2 As String
                        Dim TXTWork As String
                        Dim TXTTemp3 As String
                        Dim TXTTemp4 As String

                        TXTTemp2 = Resources2.StringTable.GetString2(94318) & Trim(RecPointer.ToString)
                        TXTWork = Trim(sx_GetString(TXTTemp2))
                        TXTTemp3 = TXTWork

                        Dim CCount2 As Integer = InStr(1, TXTWork, " / ")

                        ' A plain number of days, such as "30", is added to the document date and
                        ' formatted as dd/MM/yyyy. A value such as "60 / x" has " / " at position
                        ' 3, so Mid keeps "60" and AddDaysToDate adds 60 days.
                        If CCount2 = 0 Then
                            Dim datax2 As Date = DateAdd(DateInterval.Day, Val(TXTWork), CDate(TXTTemp))
                            TXTTemp2 = datax2.Day.ToString("00") & "/" & datax2.Month.ToString("00") & "/" & datax2.Year.ToString("0000")
                        Else
                            TXTTemp3 = Mid(TXTWork, 1, CCount2 - 1)
                            TXTTemp2 = CodeValues.DataHelper.AddDaysToDate(TXTTemp, CType(Val(TXTTemp3), Short))
                        End If

                        If RecPointer - 1 = 0 Then
                            txtScade0.Text = TXTTemp2
                            ' The label shows the gap from the document date, for example " 30 gg"
                            ' for a 30-day term. It re-parses both texts, so the formatted due
                            ' date must parse back as a date.
                            lblGiorni0.Text = " " & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade0.Text)).ToString & " gg"

                            TXTTemp4 = Resources2.StringTable.GetString2(94338) & Trim(RecPointer.ToString)
                            TXTWork = sx_GetString(TXTTemp4).Trim
                            txtAliqRata0.Text = TXTWork

                            ' A slot is ticked when its share read from the record is above zero
                            ' or its TotXscad total is above zero.
                            If Val(Formatting.AmountFormatter.NormalizeDecimalText(txtAliqRata0.Text)) > 0 Or TotXscad0 > 0 Then
                                chkScade0.Checked = True
                            Else
                                chkScade0.Checked = False
                            End If
                        End If
                        If RecPointer - 1 = 1 Then
                            txtScade1.Text = TXTTemp2
                            lblGiorni1.Text = " " & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade1.Text)).ToString & " gg"

                            TXTTemp4 = Resources2.StringTable.GetString2(94338) & Trim(RecPointer.ToString)
                            TXTWork = sx_GetString(TXTTemp4).Trim
                            txtAliqRata1.Text = TXTWork

                            If Val(Formatting.AmountFormatter.NormalizeDecimalText(txtAliqRata1.Text)) > 0 Or TotXscad1 > 0 Then
                                chkScade1.Checked = True
                            Else
                                chkScade1.Checked = False
                            End If
                        End If
                        If RecPointer - 1 = 2 Then
                            txtScade2.Text = TXTTemp2
                            lblGiorni2.Text = " " & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade2.Text)).ToString & " gg"

                            TXTTemp4 = Resources2.StringTable.GetString2(94338) & Trim(RecPointer.ToString)
                            TXTWork = sx_GetString(TXTTemp4).Trim
                            txtAliqRata2.Text = TXTWork

                            If Val(Formatting.AmountFormatter.NormalizeDecimalText(txtAliqRata2.Text)) > 0 Or TotXscad2 > 0 Then
                                chkScade2.Checked = True
                            Else
                                chkScade2.Checked = False
                            End If
                        End If
                        If RecPointer - 1 = 3 Then
                            txtScade3.Text = TXTTemp2
                            lblGiorni3.Text = " " & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade3.Text)).ToString & " gg"

                            TXTTemp4 = Resources2.StringTable.GetString2(94338) & Trim(RecPointer.ToString)
                            TXTWork = sx_GetString(TXTTemp4).Trim
                            txtAliqRata3.Text = TXTWork

                            If Val(Formatting.AmountFormatter.NormalizeDecimalText(txtAliqRata3.Text)) > 0 Or TotXscad3 > 0 Then
                                chkScade3.Checked = True
                            Else
                                chkScade3.Checked = False
                            End If
                        End If
                    Next

                    ' The first installment is always ticked afterwards, whatever the loop
                    ' decided.
                    chkScade0.Checked = True
                    ' With no share on the first installment, it takes "100,00" and the other
                    ' three shares are cleared, so one installment carries the whole amount.
                    ' RecalculateInstallments(0) then works from these shares.
                    If Val(txtAliqRata0.Text) = 0 Then '################ se aliquota rata zero assegna la val imposto
                        txtAliqRata0.Text = "100,00"
                        txtAliqRata1.Text = ""
                        txtAliqRata2.Text = ""
                        txtAliqRata3.Text = ""
                    End If

                    Call RecalculateInstallments(0)
                End If
            End If

            ' The third note is unlocked and cleared for every found customer, and is locked again
            ' below only when an agent key exists.
            txtNOTE3.CtlEnabled = True
            txtNOTE3.Text = ""

            ' The agent key is the first seven characters of the address field, trimmed. For
            ' example, "AB12   rest" gives "AB12".
            SplitMode = Trim(Mid(Indirizzo, 1, 7))
            ExchangeRateText = SplitMode
            If ExchangeRateText <> "" Then
                ' The agent account starts from a fixed constant and is replaced only when the
                ' second seek finds the key.
                MastroAgente = Resources2.StringTable.GetString2(90112) '########################################## valorizza il mastro agente
                Data.BatchRunner.RunPrimaryScanWithRetry("", True)
                If sx_Seek(ExchangeRateText) Then
                    MastroAgente = sx_GetString(Resources2.StringTable.GetString2(94358)).Trim
                End If
                sx_Close()

                Agente = ""
                ' The agent name stays empty when the account is not found, so lblAgente then ends
                ' with the separator and nothing after it.
                sx_Select(Data.BatchRunner.FirstPassCursor)
                If sx_Seek(MastroAgente) Then
                    Agente = sx_GetString(Resources2.StringTable.GetString2(31548)).Trim
                End If
                KeyGroup = Resources2.StringTable.GetString2(88116) & ExchangeRateText
                txtNOTE3.CtlEnabled = False
                txtNOTE3.Text = KeyGroup
                lblAgente.Text = KeyGroup + Resources2.StringTable.GetString2(45662) + Agente
            End If
        End If
        ' This closes the lookup opened before the customer seek, whether or not the customer was
        ' found.
        sx_Close()

        ' A blank payment code first takes _defaultPaymentCode. A description, when present, is
        ' then matched against the rows that share the constant key, in order.
        If Trim(txtCodPagamento.Text) = "" Then
            txtCodPagamento.Text = _defaultPaymentCode
            If (Trim(cmbPagamento.Text) <> "") Then
                Data.BatchRunner.OpenReportExtraColumnAMTable("", True)
                If sx_Seek(Resources2.StringTable.GetString2(79058)) Then
                    ' The scan stops at end of data, when the key column changes, or at the first
                    ' row whose description equals the combo text. With no match, the default code
                    ' stays.
                    Do Until sx_Eof() Or sx_GetString(Resources2.StringTable.GetString2(31266)).Trim <> Resources2.StringTable.GetString2(79058)
                        Anagrafica = sx_GetString(Resources2.StringTable.GetString2(79066)).Trim
                        If Trim(cmbPagamento.Text) = Anagrafica Then
                            txtCodPagamento.Text = sx_GetString(Resources2.StringTable.GetString2(93328)).Trim
                            Exit Do
                        End If
                        sx_Skip(1)
                    Loop
                End If
                sx_Close()
            End If
        End If

        Data.BatchRunner.OpenReportTertiaryTable("", True)
        ' Whatever code was chosen above is checked here. An unknown code falls back to the
        ' default and clears the description box, and a known one shows its stored description.
        sx_Seek(Trim(txtCodPagamento.Text)) '###################################### verifica validita codice cod pagam
        If Not sx_Found() Then
            txtCodPagamento.Text = _defaultPaymentCode
            txtDeskCodPagamento.Text = ""
        Else
            txtDeskCodPagamento.Text = sx_GetString(Resources2.StringTable.GetString2(44606)).Trim
        End If
        sx_Close()

        ' An empty price list selects the first entry. Otherwise the first item equal to the code
        ' is selected, and with no equal item the previous selection stays.
        If ContribTypeCode = "" Then
            cmbListino.SelectedIndex = 0
        Else
            For i = 0 To cmbListino.Items.Count - 1
                If cmbListino.Items(i) = ContribTypeCode Then
                    cmbListino.SelectedIndex = i
                    Exit For
                End If
            Next i
        End If

        If ImportFileName <> "" Then cmdShowAllegatoCliente.Visible = True


    End Sub

End Class
End Namespace
