' Fills the invoice form from a customer record found by the code typed in txtCliente. The
' customer table is opened through BatchRunner and sought, and its fields are copied into the
' address, destination, bank, note and VAT controls. For a new document with chkScadModPg checked,
' up to four due dates and rates are also built. An agent lookup, a payment-code check and a
' price-list choice follow. Each table is opened through BatchRunner, read with the sx_ calls and
' closed with sx_Close before the next is opened, because the sx_ calls work on whichever table is
' currently open. _isExistingDocument decides whether notes are overwritten and whether the
' schedule is rebuilt.
Imports Apollo.ApolloAPI
Imports Data
Imports CodeValues
Imports Formatting
Imports Resources2

Namespace Invoicing4
Partial Friend Class InvoiceForm
    Inherits Form

    ''' <summary>
    ''' When True, the notes are filled only if they are empty and the payment schedule is left
    ''' untouched. It is set outside this method.
    ''' </summary>
    Dim _isExistingDocument As Boolean

    Private Sub LoadCustomerData()

        ' A blank or whitespace-only customer code returns at once and leaves every control as it
        ' was, including the attachment button.
        If Trim(txtCliente.Text) = "" Then
            Exit Sub
        End If

        ' The button is hidden first so that it shows again only at the end, when DocumentKey is
        ' non-empty. If the seek fails, DocumentKey keeps whatever value it already had.
        cmdShowAllegatoCliente.Visible = False
        BatchRunner.RunOrderedPageBatch("", True)

        ' All customer fields load only when the seek finds the code; otherwise control goes
        ' straight to the payment-code resolution, which uses the current box contents.
        If sx_Seek(txtCliente.Text) Then
            btnModCliente.Visible = True

            '   carica l'identificativo art/cl
            DocumentKey = Trim(sx_GetString(StringTable.GetString2(93970)))
            ClientCodePrefix = sx_GetString(StringTable.GetString2(31530)).Trim()

            Dim Cod_Paga As String = sx_GetString(StringTable.GetString2(31566))
            _clientTaxCode = sx_GetString(StringTable.GetString2(93992))

            mskDeskConto.Text = sx_GetString(StringTable.GetString2(31548))
            mskDeskContoExtra.Text = sx_GetString(StringTable.GetString2(31556))

            ' The VAT box joins two fields, and only the first one is trimmed, so blanks inside
            ' the second field stay.
            txtPIVA.Text = sx_GetString(StringTable.GetString2(31582)).Trim() & sx_GetString(StringTable.GetString2(31592))
            txtCodFiscale.Text = sx_GetString(StringTable.GetString2(31600))

            ' Held until after the schedule block, where its first seven characters become the
            ' agent code.
            Dim Str As String = sx_GetString(StringTable.GetString2(94010))
            ' The address lines are joined with the same separator entry that also prefixes the
            ' day labels further down.
            _txtIndirizzo_0.Text = sx_GetString(StringTable.GetString2(31608)).Trim & StringTable.GetString2(480) & sx_GetString(StringTable.GetString2(94020)).Trim
            _txtIndirizzo_1.Text = sx_GetString(StringTable.GetString2(31616)).Trim
            _txtIndirizzo_1.Text = _txtIndirizzo_1.Text & StringTable.GetString2(480) & sx_GetString(StringTable.GetString2(31624)).Trim
            _txtIndirizzo_2.Text = sx_GetString(StringTable.GetString2(31632)).Trim
            ' The delimiters are added only around a non-empty value, so a blank field stays blank
            ' instead of showing bare delimiters.
            If Trim(_txtIndirizzo_2.Text) <> "" Then
                _txtIndirizzo_2.Text = StringTable.GetString2(672) & sx_GetString(StringTable.GetString2(31632)).Trim & StringTable.GetString2(678)
            End If
            txtDestina0.Text = sx_GetString(StringTable.GetString2(91178)).Trim
            txtDestina1.Text = sx_GetString(StringTable.GetString2(91198)).Trim
            txtIndirizzoDesti0.Text = sx_GetString(StringTable.GetString2(94042)).Trim
            txtIndirizzoDesti1.Text = sx_GetString(StringTable.GetString2(94064)).Trim
            txtIndirizzoDesti1.Text = txtIndirizzoDesti1.Text & StringTable.GetString2(480) & sx_GetString(StringTable.GetString2(94084)).Trim
            txtIndirizzoDesti2.Text = ""

            Dim Prov As String = UCase(sx_GetString(StringTable.GetString2(94108)).Trim)
            ' The province is appended in parentheses only when the line and the province are both
            ' non-empty; because of UCase, "mi" becomes " (MI)".
            If Trim(txtIndirizzoDesti1.Text) <> "" And Prov <> "" Then
                txtIndirizzoDesti1.Text = txtIndirizzoDesti1.Text & " (" & Prov & ")"
            End If

            ' An existing document keeps notes the user has already typed; a new one always takes
            ' the customer's notes.
            If _isExistingDocument Then
                '2023-07-03 - #4998566 - aggiunto per non sovrascrittura note
                If txtNOTE1.Text.Trim = "" Then
                    txtNOTE1.Text = sx_GetString(StringTable.GetString2(94138)).Trim
                End If
                If txtNOTE2.Text.Trim = "" Then
                    txtNOTE2.Text = sx_GetString(StringTable.GetString2(94156)).Trim
                End If

            Else
                txtNOTE1.Text = sx_GetString(StringTable.GetString2(94138)).Trim
                txtNOTE2.Text = sx_GetString(StringTable.GetString2(94156)).Trim
            End If


            Dim IBAN As String = sx_GetString(StringTable.GetString2(94174))
            Dim EBAN As String = sx_GetString(StringTable.GetString2(94182))

            ' Only the IBAN box goes through DataHelper.DecodeField; the other bank fields are
            ' copied raw.
            txtIBAN.Text = DataHelper.DecodeField(sx_GetString(StringTable.GetString2(9258)))
            txtEBAN.Text = sx_GetString(StringTable.GetString2(85588))

            txtIntestaCC.Text = sx_GetString(StringTable.GetString2(94190)).Trim
            AccountNumberBox.Text = sx_GetString(StringTable.GetString2(94212)).Trim
            txtCIN.Text = sx_GetString(StringTable.GetString2(85458))
            txtABI.Text = sx_GetString(StringTable.GetString2(9270))
            txtCAB.Text = sx_GetString(StringTable.GetString2(9280))

            Dim SpliPaymentCli As String = sx_GetString(StringTable.GetString2(94230)).Trim
            ' Only an exact "S" after trimming checks the box and sets _documentType; any other
            ' value unchecks the box but leaves _documentType as it was.
            If SpliPaymentCli = "S" Then
                chkSplitPayment.CheckState = CheckState.Checked
                _documentType = "S"
            Else
                chkSplitPayment.CheckState = CheckState.Unchecked
            End If

            _documentNote = sx_GetString(StringTable.GetString2(94250)).Trim
            _lastCustomerName = sx_GetString(StringTable.GetString2(94270)).Trim

            'impostazione check box iva predefinita con sua caricamento
            Dim CodIvaPreDefa As String = sx_GetString(StringTable.GetString2(94280)).Trim
            ' The default-VAT checkbox can be changed only when the customer has a default code;
            ' otherwise it is locked unchecked.
            If CodIvaPreDefa <> "" Then
                txtCodIVAPredf.Text = CodIvaPreDefa
                chkIVAPredefinita.Enabled = True
                chkIVAPredefinita.CheckState = CheckState.Checked
            Else
                chkIVAPredefinita.Enabled = False
                chkIVAPredefinita.CheckState = CheckState.Unchecked
            End If


            ' CDate parses this text in the schedule block, so the document date box must hold a
            ' valid date whenever a schedule is built.
            Dim DatRif As String = txtDataDoc.Text
            ' The schedule is rebuilt only for a new document and only when chkScadModPg is
            ' checked.
            If _isExistingDocument = False Then
                'caricamento tabella scadenze
                If chkScadModPg.Checked Then

                    Dim AliqRata As String
                    Dim Scade As String
                    Dim Rata As String
                    Dim Stringa As String
                    Dim StrAliq As String
                    Dim StrPerc As String
                    Dim Pos As Integer

                    ' The code is cleared here so that the block after sx_Close resolves it from
                    ' the payment name now placed in cmbPagamento.
                    txtCodPagamento.Text = ""
                    cmbPagamento.Text = Trim(sx_GetString(StringTable.GetString2(94300)))
                    cmbVettore.Text = Trim(sx_GetString(StringTable.GetString2(85936)))

                    If ContributionNote <> "" And Trim(cmbPagamento.Text) = "" Then
                        FindPaymentCode()
                    End If


                    'leggere importi di tutte le aliquote
                    'leggere delle prime 4 aliquote la percentuale e caricarle nella griglia
                    Dim NumVal As Decimal = Val(AmountFormatter.NormalizeDecimalText(txtRataScad0.Text))
                    Dim NumVal1 As Decimal = Val(AmountFormatter.NormalizeDecimalText(txtRataScad0.Text))
                    Dim NumVal2 As Decimal = Val(AmountFormatter.NormalizeDecimalText(txtRataScad0.Text))
                    Dim NumVal3 As Decimal = Val(AmountFormatter.NormalizeDecimalText(txtRataScad0.Text))


                    ' Each key is the base name plus the index 1 to 4. A value without "%" is a
                    ' day count added to the document date and formatted as dd/MM/yyyy, so "60"
                    ' gives the date 60 days later. With "%", the text before the sign goes to
                    ' DataHelper.AddDaysToDate, so "30%" passes 30. An empty value gives Val 0,
                    ' that is, the document date itself.
                    For ia = 1 To 4
                        StrAliq = StringTable.GetString2(94318) & Trim(ia.ToString)
                        Stringa = Trim(sx_GetString(StrAliq))
                        Rata = Stringa
                        Pos = InStr(1, Stringa, "%")
                        'controllo se è percentuale
                        If Pos = 0 Then
                            Dim DataScad As Date = DateAdd(DateInterval.Day, Val(Stringa), CDate(DatRif))
                            Scade = DataScad.Day.ToString("00") & "/" & DataScad.Month.ToString("00") & "/" & DataScad.Year.ToString("0000")

                        Else
                            Rata = Mid(Stringa, 1, Pos - 1)
                            Scade = DataHelper.AddDaysToDate(DatRif, Val(Rata))
                        End If
                        Select Case ia
                            Case 1
                                txtScade0.Text = Scade
                                ' The label shows the whole days from the document date to this
                                ' due date, between the separator prefix and a suffix entry; a
                                ' "60" term gives 60.
                                lblGiorni0.Text = StringTable.GetString2(480) & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade0.Text)).ToString & StringTable.GetString2(93854)
                                StrPerc = StringTable.GetString2(94338) & Trim(ia.ToString)
                                AliqRata = sx_GetString(StrPerc).Trim()
                                txtAliqRata0.Text = AliqRata
                                ' The installment is checked when its rate, read from a second key
                                ' built the same way, is positive or when the first amount box
                                ' holds a positive number.
                                If Val(AmountFormatter.NormalizeDecimalText(txtAliqRata0.Text)) > 0 Or NumVal > 0 Then
                                    chkScade0.Checked = True
                                Else
                                    chkScade0.Checked = False
                                End If

                            Case 2
                                txtScade1.Text = Scade
                                lblGiorni1.Text = StringTable.GetString2(480) & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade1.Text)).ToString & StringTable.GetString2(93854)
                                StrPerc = StringTable.GetString2(94338) & Trim(ia.ToString)
                                AliqRata = sx_GetString(StrPerc).Trim()
                                txtAliqRata1.Text = AliqRata
                                If Val(AmountFormatter.NormalizeDecimalText(txtAliqRata1.Text)) > 0 Or NumVal1 > 0 Then
                                    chkScade1.Checked = True
                                Else
                                    chkScade1.Checked = False
                                End If
                            Case 3
                                txtScade2.Text = Scade
                                lblGiorni2.Text = StringTable.GetString2(480) & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade2.Text)).ToString & StringTable.GetString2(93854)
                                StrPerc = StringTable.GetString2(94338) & Trim(ia.ToString)
                                AliqRata = sx_GetString(StrPerc).Trim()
                                txtAliqRata2.Text = AliqRata
                                If Val(AmountFormatter.NormalizeDecimalText(txtAliqRata2.Text)) > 0 Or NumVal2 > 0 Then
                                    chkScade2.Checked = True
                                Else
                                    chkScade2.Checked = False
                                End If
                            Case 4
                                txtScade3.Text = Scade
                                lblGiorni3.Text = StringTable.GetString2(480) & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade3.Text)).ToString & StringTable.GetString2(93854)
                                StrPerc = StringTable.GetString2(94338) & Trim(ia.ToString)
                                AliqRata = sx_GetString(StrPerc).Trim()
                                txtAliqRata3.Text = AliqRata
                                If Val(AmountFormatter.NormalizeDecimalText(txtAliqRata3.Text)) > 0 Or NumVal3 > 0 Then
                                    chkScade3.Checked = True
                                Else
                                    chkScade3.Checked = False
                                End If
                        End Select
                    Next

                    ' The first installment is always checked. If its rate reads as zero (empty or
                    ' "0"), it takes the whole amount as "100.00%" and the other three rates are
                    ' cleared.
                    chkScade0.Checked = True
                    If Val(txtAliqRata0.Text) = 0 Then
                        txtAliqRata0.Text = "100.00%"
                        txtAliqRata1.Text = ""
                        txtAliqRata2.Text = ""
                        txtAliqRata3.Text = ""
                    End If

                    ' Runs only after the rates are final, so it sees the 100% fallback whenever
                    ' that was applied.
                    RecalculateInstallments(0)
                End If
            End If

            ' Every load resets the third note to empty and editable; it is locked with agent text
            ' only when an agent code exists.
            txtNOTE3.CtlEnabled = True
            txtNOTE3.Text = ""

            ' The bank name and the agent code both take the first seven characters of the value
            ' read earlier.
            _bankName = Trim(Mid(Str, 1, 7))
            _agentCode = _bankName
            If _agentCode <> "" Then
                Dim CodAge2 As String = StringTable.GetString2(90112)

                ' A two-step lookup. The agent code is sought in one table to get CodAge2, which
                ' keeps its default entry if the code is not found. That table is closed,
                ' FirstPassCursor is selected, and CodAge2 is sought there for the description,
                ' which stays empty on a miss.
                BatchRunner.RunPrimaryScanWithRetry("", True)
                If sx_Seek(_agentCode) Then
                    CodAge2 = sx_GetString(StringTable.GetString2(94358)).Trim()
                End If
                sx_Close()

                Dim Desk_Age As String = ""
                '2023-06-15 - aggiglio ricerca descrizione datasource agenti
                sx_Select(BatchRunner.FirstPassCursor)
                If sx_Seek(CodAge2) Then
                    Desk_Age = sx_GetString(StringTable.GetString2(31548)).Trim()
                End If

                Dim S1 As String = StringTable.GetString2(88116) & _agentCode

                txtNOTE3.CtlEnabled = False
                txtNOTE3.Text = S1
                ' The label repeats the locked note text, then a separator and the agent
                ' description.
                lblAgente.Text = S1 & StringTable.GetString2(45662) & Desk_Age
            End If

        End If

        ' This also runs after a failed customer seek, closing the customer table in either case.
        sx_Close()
        ' With no code, the default goes in first. If a payment name is present, the rows of the
        ' group sought below are scanned and a row whose value matches the combo text replaces the
        ' code.
        If Trim(txtCodPagamento.Text) = "" Then
            txtCodPagamento.Text = DefaultPaymentCode
            If Trim(cmbPagamento.Text) <> "" Then

                BatchRunner.OpenReportExtraColumnAMTable("", True)
                If sx_Seek(StringTable.GetString2(79058)) Then
                    Do
                        ' The scan stops at end of table or when the group column changes, so it
                        ' relies on the group's rows following one another after the seek.
                        If sx_Eof() Or sx_GetString(StringTable.GetString2(31266)).Trim() <> StringTable.GetString2(79058) Then
                            Exit Do
                        End If
                        Dim Value1 As String = sx_GetString(StringTable.GetString2(79066)).Trim

                        If Trim(cmbPagamento.Text) = Value1 Then
                            txtCodPagamento.Text = sx_GetString(StringTable.GetString2(93328)).Trim
                            Exit Do
                        End If
                        sx_Skip(1)
                    Loop
                End If
                sx_Close()
            End If
        End If

        ' Final check: a code not found in this table falls back to the default with an empty
        ' description; a found code fills the description.
        BatchRunner.OpenReportTertiaryTable("", True)
        sx_Seek(Trim(txtCodPagamento.Text))
        If Not sx_Found() Then
            txtCodPagamento.Text = DefaultPaymentCode
            txtDeskCodPagamento.Text = ""
        Else
            txtDeskCodPagamento.Text = sx_GetString(StringTable.GetString2(44606)).Trim()
        End If
        sx_Close()

        'ricerca codice listno e descrizione
        If ClientCodePrefix = "" Then
            cmbListino.SelectedIndex = 0
        Else
            For ia As Integer = 0 To cmbListino.Items.Count - 1
                If cmbListino.Items(ia) = ClientCodePrefix Then
                    cmbListino.SelectedIndex = ia
                    Exit For
                End If
            Next
        End If

        'se il cliente presenta un allegato B allora è visibile il pull up per la stampa
        If DocumentKey <> "" Then cmdShowAllegatoCliente.Visible = True


    End Sub
End Class
End Namespace
