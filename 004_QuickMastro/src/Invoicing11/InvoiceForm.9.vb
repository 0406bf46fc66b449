' Fills the invoice form from the customer code in txtCliente. LoadClientData reads values with
' sx_GetString after a successful sx_Seek and writes them into the header, address, destination,
' note and VAT controls. When the form is editable and chkScadModPg is checked, it also rebuilds
' up to four due dates and percentages from the document date. It then derives a second code from
' Listn and shows a note built from it. Finally it resolves the payment code through two further
' Data.BatchRunner sources, closing each with sx_Close, and selects the price-list item that
' matches CurrencyIso.
Imports Apollo.ApolloAPI

Namespace Invoicing11
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    Private Sub LoadClientData()


        Dim cod As String
        Dim appo As String
        Dim descodpag2 As String
        Dim barca As String
        Dim dataDoc As String
        Dim idx As Integer
        Dim Scade As String
        Dim ii As Integer
        Dim z As String
        Dim Asterischi As Integer
        Dim TESTOSCA As String
        Dim Agent As String
        Dim NOTAAGE As String
        Dim codage As String
        Dim Listn As String
        Dim Nazione As String

        ' A blank customer code leaves every control untouched, including the attachment button.
        If Trim(txtCliente.Text) = "" Then Exit Sub
        ' Hidden first; it is shown again at the end only when PreviousDocumentNumber is
        ' non-empty.
        cmdShowAllegatoCliente.Visible = False

        '***TROVO LA DESCRIZIONE DEL CLIENTE O FORNITORE SCELTO
        Data.BatchRunner.RunOrderedPageBatch("", True)

        ' Everything down to the matching End If runs only when sx_Seek returns True; otherwise
        ' only the payment and price-list steps after sx_Close run.
        If sx_Seek(txtCliente.Text) Then
            btnModCliente.Visible = True

            PreviousDocumentNumber = Trim(sx_GetString(Resources2.StringTable.GetString2(93970)))
            '***LEGGE SE CLIENTE HA LISTINO PERSONALIZZATO
            CurrencyIso = sx_GetString(Resources2.StringTable.GetString2(31530)).Trim


            Dim sconto As String = sx_GetString(Resources2.StringTable.GetString2(31566))
            DocumentNumber = sx_GetString(Resources2.StringTable.GetString2(93992))

            mskDeskConto.Text = sx_GetString(Resources2.StringTable.GetString2(31548))
            mskDeskContoExtra.Text = sx_GetString(Resources2.StringTable.GetString2(31556))

            ' The two values are joined with no separator, and only the first is trimmed, so
            ' trailing spaces of the second remain.
            txtPIVA.Text = sx_GetString(Resources2.StringTable.GetString2(31582)).Trim + sx_GetString(Resources2.StringTable.GetString2(31592))
            txtCodFiscale.Text = sx_GetString(Resources2.StringTable.GetString2(31600))

            '***INDIRIZZO COMPLETO 
            Listn = sx_GetString(Resources2.StringTable.GetString2(94010))
            ' Each address line joins two trimmed values with string-table entry 480 between them.
            _txtIndirizzo_0.Text = sx_GetString(Resources2.StringTable.GetString2(31608)).Trim & Resources2.StringTable.GetString2(480) & sx_GetString(Resources2.StringTable.GetString2(94020)).Trim
            _txtIndirizzo_1.Text = sx_GetString(Resources2.StringTable.GetString2(31616)).Trim
            _txtIndirizzo_1.Text = _txtIndirizzo_1.Text & Resources2.StringTable.GetString2(480) & sx_GetString(Resources2.StringTable.GetString2(31624)).Trim
            _txtIndirizzo_2.Text = sx_GetString(Resources2.StringTable.GetString2(31632)).Trim
            ' The third line is wrapped in entries 672 and 678 only when it is non-blank, so an
            ' empty value leaves the line empty instead of showing the wrappers alone.
            If Trim(_txtIndirizzo_2.Text) <> "" Then _txtIndirizzo_2.Text = Resources2.StringTable.GetString2(672) & sx_GetString(Resources2.StringTable.GetString2(31632)).Trim & Resources2.StringTable.GetString2(678)

            '***INDIRIZZO END

            '***INDIRIZZO COMPLETO DESTINAZIONE DIVERSA
            txtDestina0.Text = sx_GetString(Resources2.StringTable.GetString2(91178)).Trim
            txtDestina1.Text = sx_GetString(Resources2.StringTable.GetString2(91198)).Trim
            txtIndirizzoDesti0.Text = sx_GetString(Resources2.StringTable.GetString2(94042)).Trim
            txtIndirizzoDesti1.Text = sx_GetString(Resources2.StringTable.GetString2(94064)).Trim
            txtIndirizzoDesti1.Text = txtIndirizzoDesti1.Text & Resources2.StringTable.GetString2(480) & sx_GetString(Resources2.StringTable.GetString2(94084)).Trim
            ' The third destination line is always cleared; the country is appended to the second
            ' line instead.
            txtIndirizzoDesti2.Text = ""

            Nazione = UCase(sx_GetString(Resources2.StringTable.GetString2(94108)).Trim)
            ' The country is added only when both the second destination line and the country are
            ' non-blank; And evaluates both sides.
            If Trim(txtIndirizzoDesti1.Text) <> "" And Nazione <> "" Then txtIndirizzoDesti1.Text = txtIndirizzoDesti1.Text & Resources2.StringTable.GetString2(94130) & Nazione & Resources2.StringTable.GetString2(678)
            '***INDIRIZZO COMPLETO DESTINAZIONE DIVERSA END

            If IsReadOnly = True Then
                ' In read-only mode, existing notes are kept and only blank ones are filled; in
                ' edit mode, both notes are overwritten.
                If txtNOTE1.Text.Trim = "" Then
                    txtNOTE1.Text = sx_GetString(Resources2.StringTable.GetString2(94138)).Trim
                End If
                If txtNOTE2.Text.Trim = "" Then
                    txtNOTE2.Text = sx_GetString(Resources2.StringTable.GetString2(94156)).Trim
                End If
            Else
                txtNOTE1.Text = sx_GetString(Resources2.StringTable.GetString2(94138)).Trim
                txtNOTE2.Text = sx_GetString(Resources2.StringTable.GetString2(94156)).Trim
            End If

            appo = sx_GetString(Resources2.StringTable.GetString2(94174))
            cod = sx_GetString(Resources2.StringTable.GetString2(94182))

            CarrierDescription = sx_GetString(Resources2.StringTable.GetString2(94250)).Trim
            AgentDescription = sx_GetString(Resources2.StringTable.GetString2(94270)).Trim

            barca = sx_GetString(Resources2.StringTable.GetString2(94280)).Trim
            ' A non-blank value becomes the default VAT code and enables and ticks
            ' chkIVAPredefinita; a blank value disables and unticks it.
            If barca <> "" Then
                txtCodIVAPredf.Text = barca
                chkIVAPredefinita.Enabled = True
                chkIVAPredefinita.CheckState = System.Windows.Forms.CheckState.Checked
            Else
                chkIVAPredefinita.Enabled = False
                chkIVAPredefinita.CheckState = System.Windows.Forms.CheckState.Unchecked
            End If

            ' CDate parses dataDoc below, so txtDataDoc must hold a date that the current culture
            ' can read.
            dataDoc = txtDataDoc.Text

            If IsReadOnly = False Then
                ' The payment and schedule fields are rebuilt only when the form is editable and
                ' chkScadModPg is checked; otherwise the existing installments stay.
                If chkScadModPg.Checked = True Then
                    txtCodPagamento.Text = ""
                    cmbPagamento.Text = Trim(sx_GetString(Resources2.StringTable.GetString2(94300)))
                    cmbVettore.Text = Trim(sx_GetString(Resources2.StringTable.GetString2(85936)))
                    ' SelectPaymentMethod runs only if _referenceCode is set and the record gave
                    ' no payment description.
                    If _referenceCode <> "" And Trim(cmbPagamento.Text) = "" Then SelectPaymentMethod()
                    Dim ATA1 As Decimal = Val(Formatting.AmountFormatter.NormalizeDecimalText(txtRataScad0.Text))
                    Dim APA1 As Decimal = Val(Formatting.AmountFormatter.NormalizeDecimalText(txtRataScad0.Text))
                    Dim ATP1 As Decimal = Val(Formatting.AmountFormatter.NormalizeDecimalText(txtRataScad0.Text))
                    Dim ATS1 As Decimal = Val(Formatting.AmountFormatter.NormalizeDecimalText(txtRataScad0.Text))


                    ' Pass ii reads the field named by entry 94318 followed by the digit ii and
                    ' writes to the control set with index ii - 1, so pass 1 fills txtScade0 and
                    ' pass 4 fills txtScade3.
                    For ii = 1 To 4
                        z = Resources2.StringTable.GetString2(94318) & Trim(ii.ToString) ''scadenze teoriche
                        Scade = Trim(sx_GetString(z))

                        TESTOSCA = Scade
                        ' InStr is 1-based and returns 0 when the marker from entry 94330 is
                        ' absent, which selects the plain day-offset branch.
                        Asterischi = InStr(1, Scade, Resources2.StringTable.GetString2(94330))

                        If Asterischi = 0 Then
                            ' Val reads the leading number, so "30" adds thirty days; a blank
                            ' value gives 0, which yields the document date itself.
                            Dim DataApp As Date = DateAdd(DateInterval.Day, Val(Scade), CDate(dataDoc))

                            ' Day, month and year are formatted with entries 498 and 486 and
                            ' joined with entry 666; CDate parses this text again for the day
                            ' count.
                            appo = DataApp.Day.ToString(Resources2.StringTable.GetString2(498)) & Resources2.StringTable.GetString2(666) & DataApp.Month.ToString(Resources2.StringTable.GetString2(498)) & Resources2.StringTable.GetString2(666) & DataApp.Year.ToString(Resources2.StringTable.GetString2(486))
                        Else
                            ' If the marker is at position 3, Mid keeps the first two characters
                            ' as the day count for CodeValues.DataHelper.AddDaysToDate; CShort
                            ' limits that count to the Short range.
                            TESTOSCA = Mid(Scade, 1, Asterischi - 1)
                            appo = CodeValues.DataHelper.AddDaysToDate(dataDoc, CShort(Val(TESTOSCA)))
                        End If


                        ''DATA/GG

                        If ii - 1 = 0 Then
                            txtScade0.Text = appo
                            ' The label places the DateDiff, in days, from the document date to
                            ' the date just written between entries 480 and 93854.
                            lblGiorni0.Text = Resources2.StringTable.GetString2(480) & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade0.Text)).ToString & Resources2.StringTable.GetString2(93854)

                            z = Resources2.StringTable.GetString2(94338) & Trim(ii.ToString) ''percentuali 
                            TESTOSCA = sx_GetString(z).Trim
                            txtAliqRata0.Text = TESTOSCA
                            ' The row is ticked when this pass's percentage is positive or when
                            ' the amount read from txtRataScad0 is positive.
                            If Val(Formatting.AmountFormatter.NormalizeDecimalText(txtAliqRata0.Text)) > 0 Or ATA1 > 0 Then chkScade0.Checked = True Else chkScade0.Checked = False
                        End If

                        If ii - 1 = 1 Then
                            txtScade1.Text = appo
                            lblGiorni1.Text = Resources2.StringTable.GetString2(480) & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade1.Text)).ToString & Resources2.StringTable.GetString2(93854)

                            z = Resources2.StringTable.GetString2(94338) & Trim(ii.ToString) ''percentuali 
                            TESTOSCA = sx_GetString(z).Trim
                            txtAliqRata1.Text = TESTOSCA
                            If Val(Formatting.AmountFormatter.NormalizeDecimalText(txtAliqRata1.Text)) > 0 Or APA1 > 0 Then chkScade1.Checked = True Else chkScade1.Checked = False
                        End If

                        If ii - 1 = 2 Then
                            txtScade2.Text = appo
                            lblGiorni2.Text = Resources2.StringTable.GetString2(480) & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade2.Text)).ToString & Resources2.StringTable.GetString2(93854)

                            z = Resources2.StringTable.GetString2(94338) & Trim(ii.ToString) ''percentuali 
                            TESTOSCA = sx_GetString(z).Trim
                            txtAliqRata2.Text = TESTOSCA
                            If Val(Formatting.AmountFormatter.NormalizeDecimalText(txtAliqRata2.Text)) > 0 Or ATP1 > 0 Then chkScade2.Checked = True Else chkScade2.Checked = False
                        End If

                        If ii - 1 = 3 Then
                            txtScade3.Text = appo
                            lblGiorni3.Text = Resources2.StringTable.GetString2(480) & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade3.Text)).ToString & Resources2.StringTable.GetString2(93854)

                            z = Resources2.StringTable.GetString2(94338) & Trim(ii.ToString) ''percentuali 
                            TESTOSCA = sx_GetString(z).Trim
                            txtAliqRata3.Text = TESTOSCA
                            If Val(Formatting.AmountFormatter.NormalizeDecimalText(txtAliqRata3.Text)) > 0 Or ATS1 > 0 Then chkScade3.Checked = True Else chkScade3.Checked = False
                        End If

                    Next ii

                    ' After the loop, the first installment is ticked whatever its percentage was.
                    chkScade0.Checked = True
                    ' A zero or blank first percentage is replaced by entry 92164, and the other
                    ' three are cleared.
                    If Val(txtAliqRata0.Text) = 0 Then
                        txtAliqRata0.Text = Resources2.StringTable.GetString2(92164)
                        txtAliqRata1.Text = ""
                        txtAliqRata2.Text = ""
                        txtAliqRata3.Text = ""
                    End If

                    ' CheckInstallmentRates runs after all four rows are filled, so it sees the
                    ' final percentages.
                    CheckInstallmentRates(0)

                End If
            End If

            ' Note 3 is reset to an empty, editable field; it is locked and filled only when the
            ' code below is non-empty.
            txtNOTE3.CtlEnabled = True
            txtNOTE3.Text = ""
            ' The first seven characters of Listn, trimmed, become both SelectedBankCode and
            ' SelectedCarrierCode; an empty result takes Case "" and changes nothing more.
            SelectedBankCode = Trim(Mid(Listn, 1, 7))
            SelectedCarrierCode = SelectedBankCode

            Select Case SelectedCarrierCode
                Case ""

                Case Else
                    Agent = Resources2.StringTable.GetString2(90112)
                    ' Agent keeps entry 90112 unless sx_Seek succeeds; it is then the key for the
                    ' cursor selected after sx_Close.
                    Data.BatchRunner.RunPrimaryScanWithRetry("", True)
                    If sx_Seek(SelectedCarrierCode) Then Agent = sx_GetString(Resources2.StringTable.GetString2(94358)).Trim

                    sx_Close()

                    codage = ""
                    ' sx_Select makes Data.BatchRunner.FirstPassCursor the source for the
                    ' following sx_Seek and sx_GetString; codage stays empty if Agent is not
                    ' matched.
                    sx_Select(Data.BatchRunner.FirstPassCursor)
                    If sx_Seek(Agent) Then
                        codage = sx_GetString(Resources2.StringTable.GetString2(31548)).Trim
                    End If

                    NOTAAGE = Resources2.StringTable.GetString2(88116) & SelectedCarrierCode

                    txtNOTE3.CtlEnabled = False
                    txtNOTE3.Text = NOTAAGE
                    ' lblAgente shows the same note followed by entry 45662 and codage.
                    lblAgente.Text = NOTAAGE & Resources2.StringTable.GetString2(45662) & codage


            End Select
        End If

        ' Reached on both seek outcomes, so whatever the customer branch left open is closed here.
        sx_Close()


        ' A blank payment code first falls back to _defaultPaymentCode and is then replaced by the
        ' code whose description equals cmbPagamento's text, if one is found.
        If Trim(txtCodPagamento.Text) = "" Then
            txtCodPagamento.Text = _defaultPaymentCode

            ''CERCO DESCRIZIONE
            If Trim(cmbPagamento.Text) <> "" Then
                Data.BatchRunner.OpenReportExtraColumnAMTable("", True)
                If sx_Seek(Resources2.StringTable.GetString2(79058)) Then
                    ' Walks forward from the first row for key 79058 until the end of data, a
                    ' change of the group field, or a description match.
                    Do Until sx_Eof() Or sx_GetString(Resources2.StringTable.GetString2(31266)).Trim <> Resources2.StringTable.GetString2(79058)
                        descodpag2 = sx_GetString(Resources2.StringTable.GetString2(79066)).Trim
                        If Trim(cmbPagamento.Text) = descodpag2 Then
                            txtCodPagamento.Text = sx_GetString(Resources2.StringTable.GetString2(93328)).Trim
                            Exit Do
                        End If
                        sx_Skip(1)
                    Loop
                End If
                sx_Close()

            End If

        End If

        ''TROVO LA DESCRIZIONE DEI PAGAMENTI
        Data.BatchRunner.OpenReportTertiaryTable("", True)

        ' sx_Found reports this sx_Seek's result; an unknown code is reset to _defaultPaymentCode
        ' and its description is blanked.
        sx_Seek(Trim(txtCodPagamento.Text))
        If Not sx_Found() Then
            txtCodPagamento.Text = _defaultPaymentCode
            txtDeskCodPagamento.Text = ""
        Else
            txtDeskCodPagamento.Text = sx_GetString(Resources2.StringTable.GetString2(44606)).Trim
        End If

        sx_Close()

        ' A blank CurrencyIso selects the first item; otherwise the first equal item is selected,
        ' and if none matches, the current selection stays.
        If CurrencyIso = "" Then
            cmbListino.SelectedIndex = 0
        Else
            For idx = 0 To cmbListino.Items.Count - 1
                If cmbListino.Items.Item(idx) = CurrencyIso Then
                    cmbListino.SelectedIndex = idx
                    Exit For
                End If
            Next
        End If

        If PreviousDocumentNumber <> "" Then
            cmdShowAllegatoCliente.Visible = True
        End If
    End Sub

End Class

End Namespace
