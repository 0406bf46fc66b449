' Fills the invoice form when it opens, reading settings from several tables opened through
' Data.BatchRunner and copying them into the form's controls. Each table read follows one pattern:
' a BatchRunner call opens the table, sx_Go, sx_GoBottom or sx_Seek picks a record, sx_GetString
' or sx_GetDouble reads fields, and sx_Close ends the read. Most flags compare a field with the
' same StringTable entry and set a checkbox or a boolean field. The order matters: the invoice
' number is worked out before the percentages are loaded, and the method exits early when no
' number can be found.
Imports Apollo.ApolloAPI
Imports Resources2

Namespace InvoiceEntry4
Partial Friend Class InvoiceForm
	Inherits System.Windows.Forms.Form

    Public Sub LoadInvoiceData2()


        With Me.frameTotFattura
            ' The totals frame starts disabled, so the user cannot edit it directly.
            AmountTools.AppHelpers.SetControlsEnabled(frameTotFattura, False)
        End With

        ' The list gets a blank entry followed by the digits 0 to 9, eleven items in all, and
        ' index 0 selects the blank entry.
        With cmbListino
            .Items.Clear()
            .Text = ""
            .Items.Add("")
            For i As Int32 = 0 To 9
                .Items.Add(i.ToString)
            Next
            .SelectedIndex = 0

        End With
        ' The VAT records are loaded before any of the table reads below.
        LoadVatRecords()
        Me.frameAllegati.Visible = False
        ' The quantity caption depends on the session's batch note. Any value other than the one
        ' StringTable entry gets the second caption.
        If SessionState.AppState.BatchNote = StringTable.GetString2(30576) Then
            QuantityLabel.Text = StringTable.GetString2(93750)
        Else
            QuantityLabel.Text = StringTable.GetString2(93780)
        End If

        Data.BatchRunner.OpenReportExtraColumnAGTable("", True)

        Dim xI As Integer = OperationMode

        ' The record is chosen by OperationMode, so each mode reads its own settings row from the
        ' table opened just above.
        sx_Go(Val(xI))
        If sx_GetString(StringTable.GetString2(77356)) = StringTable.GetString2(16796) Then
            _isSaved = True
        Else
            _isSaved = False
        End If
        If sx_GetString(StringTable.GetString2(47106)) = StringTable.GetString2(16796) Then
            chkRicercaEan.Checked = True
        Else
            chkRicercaEan.Checked = False
        End If
        sx_Close()





        ' This flag is set before ConfigureGrid, ResizeToScreen and ResetForm run.
        SkipDateValidation = True
        'carico etichetta n rif
        lblNumReg.Text = OperationMode.ToString


        _customerCodePrefix = ""

        ConfigureGrid()
        ResizeToScreen()
        ResetForm()


        Data.BatchRunner.OpenReportAmountColumnTable("", True)


        Dim lNum As String


        ' The payment code is always read from the first record, whatever the mode, and is kept in
        ' _paymentCode until it is copied to the text box further down.
        sx_Go(1)
        _paymentCode = sx_GetString(StringTable.GetString2(93816))
        sx_Close()


        ' A zero or non-numeric InvoiceNumber means no number is set yet. The Select only opens a
        ' table for modes 1 to 4, and the value comes from the last record's field.
        If Val(InvoiceNumber) = 0 Then
            Select Case OperationMode
                Case 1
                    Data.BatchRunner.OpenReportExtraColumnAETable(StringTable.GetString2(70), True)
                Case 2
                    Data.BatchRunner.SoloLett1(StringTable.GetString2(70), True)
                Case 3
                    Data.BatchRunner.OpenReportExtraColumnASTable(StringTable.GetString2(70), True)
                Case 4
                    Data.BatchRunner.OpenReportExtraColumnATTable(StringTable.GetString2(70), True)
            End Select

            sx_GoBottom()

            lNum = Trim(sx_GetString(StringTable.GetString2(29616)))
            sx_Close()


            ' Val turns the trimmed field into a number, and ToString then applies the format
            ' string from StringTable. An empty field gives 0, which makes the check below exit.
            InvoiceNumber = Val(lNum).ToString(StringTable.GetString2(894))

            InvoiceNumberTextBox.Text = InvoiceNumber
            ' If no number can be found, the method stops here and the form keeps only the setup
            ' done so far.
            If Val(InvoiceNumber) = 0 Then
                Exit Sub
            End If
        End If


        'carichiamo la percentuale della ritenuta d'acconto
        Data.BatchRunner.OpenReportExtraColumnAGTable("", True)
        ' This is the same mode-indexed record read earlier, reopened to load the flags and
        ' percentages that follow.
        sx_Go(OperationMode)

        _isAlternate = False
        If sx_GetString(StringTable.GetString2(77336)) = StringTable.GetString2(106) Then
            _isAlternate = True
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
        ' These values are read as doubles and held as Decimal. Each one is shown with two
        ' decimals through AmountFormatter.
        Dim aliquotaRivalsa, aliquotaContributi, aliquotaRitAcc, ivaPerc As Decimal
        Dim ivaPerc_Vendita As String
        aliquotaRivalsa = sx_GetDouble(StringTable.GetString2(77522))
        aliquotaContributi = sx_GetDouble(StringTable.GetString2(77546))
        aliquotaRitAcc = sx_GetDouble(StringTable.GetString2(77546))
        ivaPerc_Vendita = sx_GetString(StringTable.GetString2(60770)).Trim
        ' ivaPerc is the numeric value of the text field, but the text box is given the raw
        ' trimmed string.
        ivaPerc = Val(ivaPerc_Vendita)


        txtAliqRivalsa.Text = Formatting.AmountFormatter.FormatDecimal(aliquotaRivalsa, 2)
        txtAliqContrib.Text = Formatting.AmountFormatter.FormatDecimal(aliquotaContributi, 2)
        aliquotaRitAcc = sx_GetDouble(StringTable.GetString2(77570))
        txtAliqRitAcc.Text = Formatting.AmountFormatter.FormatDecimal(aliquotaRitAcc, 2)


        lblRitAcc.Text = StringTable.GetString2(672) & txtAliqRitAcc.Text & StringTable.GetString2(93468)
        txtAliqIVA.Text = ivaPerc_Vendita
        mskDeskContoExtra.Text = sx_GetString(StringTable.GetString2(91086))

        txtDataDoc.Text = sx_GetString(StringTable.GetString2(29676))

        txtNOTE1.Text = sx_GetString(StringTable.GetString2(29694)).Trim
        txtNOTE2.Text = sx_GetString(StringTable.GetString2(91306)).Trim

        txtNOTE3.Text = sx_GetString(StringTable.GetString2(91320)).Trim


        txtCodFiscale.Text = sx_GetString(StringTable.GetString2(29946)).Trim
        txtPIVA.Text = sx_GetString(StringTable.GetString2(29970)).Trim
        _defaultSource = sx_GetString(StringTable.GetString2(77656))
        txtEsenzRivalsa.Text = sx_GetString(StringTable.GetString2(77594)).Trim

        _documentStatus = sx_GetString(StringTable.GetString2(77766)).Trim

        sx_Close()

        lblContributi.Text = StringTable.GetString2(672) & txtAliqContrib.Text & StringTable.GetString2(93468)
        lblRitAcc.Text = StringTable.GetString2(672) & txtAliqRitAcc.Text & StringTable.GetString2(93468)
        lblRivalsa.Text = StringTable.GetString2(672) & txtAliqRivalsa.Text & StringTable.GetString2(93468)

        txtCodPagamento.Text = _paymentCode
        Data.BatchRunner.OpenReportTertiaryTable("", True)

        ' A nonzero result from sx_Seek is treated as found. When the code is not found, the
        ' description box is cleared so no stale text is left.
        If sx_Seek(Trim(txtCodPagamento.Text)) <> 0 Then
            txtDeskCodPagamento.Text = sx_GetString(StringTable.GetString2(44606)).Trim
        Else
            txtDeskCodPagamento.Text = ""
        End If

        sx_Close()
        CeeCodeBox.Text = StringTable.GetString2(360)


        SessionState.AppState.DocumentMode = 2

        InvoiceNumberTextBox.Text = InvoiceNumber
        ' The document date taken from LastRunStamp replaces the value read from the table
        ' earlier, and the day counts below use this new value.
        txtDataDoc.Text = SessionState.AppState.LastRunStamp
        optFattura.Checked = True
        optNota.Checked = False
        chkScade0.Checked = True
        ' Each label shows the days from the document date to a due date. For example, a document
        ' date of 1 March and a due date of 31 March give 30. CDate raises an exception if either
        ' text box does not hold a valid date, which stops the rest of the load.
        lblGiorni0.Text = StringTable.GetString2(480) & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade0.Text)).ToString & StringTable.GetString2(93854)
        lblGiorni1.Text = StringTable.GetString2(480) & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade1.Text)).ToString & StringTable.GetString2(93854)
        lblGiorni2.Text = StringTable.GetString2(480) & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade2.Text)).ToString & StringTable.GetString2(93854)
        lblGiorni3.Text = StringTable.GetString2(480) & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade3.Text)).ToString & StringTable.GetString2(93854)

        'ELENCO BANCHE ACCREDITO
        With cmbContoBancarioPG
            .Items.Clear()
            Data.BatchRunner.RunUnorderedBatch(StringTable.GetString2(70), True)
            ' Records 1 to 10 are visited in turn. A record past the end is added as a blank, so
            ' the list always ends up with exactly ten entries, numbered from 1.
            For i As Int32 = 0 To 9
                sx_Go(i + 1)
                If sx_Eof Then
                    sx_AppendBlank()
                End If

                Dim descrCCPG As String = sx_GetString(StringTable.GetString2(9270)).Trim
                Dim BancaCCPG As String = sx_GetString(StringTable.GetString2(9280)).Trim
                Dim AbiCCPG As String = sx_GetString(StringTable.GetString2(93864)).Trim
                ' The value of this field goes through DecodeField before it is shown. The other
                ' fields are only trimmed, and only this value and the IBAN appear in the list
                ' text.
                Dim cinCCPG As String = CodeValues.DataHelper.DecodeField(sx_GetString(StringTable.GetString2(9258)).Trim)
                Dim numCCPG As String = sx_GetString(StringTable.GetString2(85588)).Trim
                Dim IbanCCPG As String = sx_GetString(StringTable.GetString2(93878)).Trim


                .Items.Add(((i + 1).ToString(StringTable.GetString2(498))) & StringTable.GetString2(93900) & cinCCPG & StringTable.GetString2(93922) & IbanCCPG)
            Next

            sx_Close()
            ' The first account is selected by default. This works because the loop always adds
            ' items.
            .SelectedIndex = 0
        End With


        btnModCliente.Visible = True


    End Sub
End Class
End Namespace
