' Fills the invoice form for a new document from stored settings and tables, and handles three
' edits. LoadInvoiceData reads the default payment code, numbering data, option flags and rates
' from records chosen by SearchMode, then the bank account list. Throughout, it keeps _isBusy
' True, so EditActiveControlText and SelectOrAddGridRow, which both check that flag, return at
' once. Each table access opens with a BatchRunner call, positions with sx_Go or sx_Seek, reads,
' and ends with sx_Close before the next table is opened. The other methods map the focused
' control's text through a VatRateForm, place a destination code into the invoice grid, and blank
' a stored number on the customer's records.
Imports Apollo.ApolloAPI
Imports Resources2.StringTable
Imports AmountTools.AppHelpers
Imports Calculation.DecimalFieldFormatter
Imports CodeValues.DataHelper
Imports ApolloFormatting.ByteConverter
Imports SessionState
Imports App.VatDetails

Namespace Invoicing9
Partial Friend Class InvoiceForm
    Inherits Form

    Private Sub LoadInvoiceData()
        Dim AliqContrib As Decimal
        Dim ImportoContrib As String = ""

        Dim intRow As Integer

        ssTAB_FT_HEADER.SelectTab(0)
        ssTAB_FT_CORPO.SelectTab(0)
        SetControlsEnabled(frameTotFattura, False)

        ImportFileName = ""

        cmdShowAllegatoCliente.Visible = False

        ' The price list combo ends up with 11 entries: a blank one, then "0" to "9". Index 0
        ' selects the blank entry.
        cmbListino.Items.Clear()
        cmbListino.Text = ""
        cmbListino.Items.Add("")
        For intRow = 0 To 9
            cmbListino.Items.Add(intRow.ToString)
        Next
        cmbListino.SelectedIndex = 0


        ContribTypeCode = ""
        LoadRowsFromFile()

        ArticleFilter = ""
        SavedInvoiceId = ""

        cmdEraseAllegato.Visible = False
        cmdShowAllegato.Visible = False

        If AppState.BatchNote = GetString2(30576) Then
            QuantityLabel2.Text = GetString2(93750)
        Else
            QuantityLabel2.Text = GetString2(93780)
        End If

        ' This flag stays True for the whole load, so events raised by the control changes below
        ' do not start the guarded edit handlers.
        _isBusy = True

        lblNumReg.Text = SearchMode.ToString
        ContribTypeCode = ""

        ConfigureGrid()
        FitLayout()
        ResetForm()
        Data.BatchRunner.OpenReportAmountColumnTable("", True)

        ' Reads the default payment code from record 1 of this table and closes it before the
        ' settings table is opened.
        sx_Go(1)
        _defaultPaymentCode = sx_GetString(GetString2(93816))
        sx_Close()

        Data.BatchRunner.OpenReportExtraColumnAGTable("", True)

        ' The settings table holds a record per SearchMode value, plus a second block 8 records
        ' further on. For example, SearchMode 1 reads the numbers from record 9 and the flags
        ' below from record 1.
        sx_Go(8 + SearchMode)

        LastInvoiceNumber = sx_GetString(GetString2(77072))
        CurrentRowKey = sx_GetString(GetString2(77052)).Trim

        sx_Go(SearchMode)
        If sx_GetString(GetString2(47106)) = GetString2(16796) Then
            chkRicercaEan.Checked = True
        Else
            chkRicercaEan.Checked = False
        End If

        RecordCount = sx_GetInteger(GetString2(60746))

        If sx_GetString(GetString2(93832)) = GetString2(106) Then
            SelectedAddress = GetString2(106)
        Else
            SelectedAddress = GetString2(360)
        End If

        HasSpecialTax = False
        If sx_GetString(GetString2(77336)) = GetString2(106) Then
            HasSpecialTax = True
        End If

        ' Both boxes are cleared first. Each is then checked only when the ClientName field equals
        ' its own value.
        chkIVAEsigDiff.Checked = False
        chkSplitPayment.Checked = False
        ClientName = sx_GetString(GetString2(77356))
        If ClientName = GetString2(16796) Then
            chkIVAEsigDiff.Checked = True
        End If

        If ClientName = GetString2(106) Then
            chkSplitPayment.Checked = True
        End If

        ' Each option box is checked only when its stored field matches the same value, and is
        ' cleared otherwise.
        If sx_GetString(GetString2(77380)) = GetString2(16796) Then
            chkRivIVA.Checked = True
        Else
            chkRivIVA.Checked = False
        End If

        If sx_GetString(GetString2(77402)) = GetString2(16796) Then
            chkRivContrib.Checked = True
        Else
            chkRivContrib.Checked = False
        End If

        If sx_GetString(GetString2(77426)) = GetString2(16796) Then
            chkRivRit.Checked = True
        Else
            chkRivRit.Checked = False
        End If

        If sx_GetString(GetString2(77450)) = GetString2(16796) Then
            chkContrIVA.Checked = True
        Else
            chkContrIVA.Checked = False
        End If

        If sx_GetString(GetString2(77474)) = GetString2(16796) Then
            chkContriRit.Checked = True
        Else
            chkContriRit.Checked = False
        End If

        If sx_GetString(GetString2(77498)) = GetString2(16796) Then
            chkTrattContrib.Checked = True
        Else
            chkTrattContrib.Checked = False
        End If

        Dim TipoContrib As String = Trim(sx_GetString(GetString2(73486)))
        Dim AliqRivalsa As Decimal

        AliqRivalsa = sx_GetDouble(GetString2(77522))
        AliqContrib = sx_GetDouble(GetString2(77546))


        Dim AliqRitAcc As Decimal
        Dim AliqIVA As Decimal
        Dim AliqIVAStr As String


        AliqRitAcc = sx_GetDouble(GetString2(77546))
        AliqIVAStr = Trim(sx_GetString(GetString2(60770)))
        AliqIVA = Val(AliqIVAStr)

        ' FormatDecimalField writes into the shared ImportoContrib string. Each text box must
        ' therefore take the result before the next call overwrites it.
        FormatDecimalField(AliqRivalsa, ImportoContrib, 6, 2)
        txtAliqRivalsa.Text = ImportoContrib

        FormatDecimalField(AliqContrib, ImportoContrib, 6, 3)
        txtAliqContrib.Text = ImportoContrib

        AliqRitAcc = sx_GetDouble(GetString2(77570))
        FormatDecimalField(AliqRitAcc, ImportoContrib, 6, 2)
        txtAliqRitAcc.Text = ImportoContrib
        lblRitAcc.Text = GetString2(672) & ImportoContrib & GetString2(93468)


        FormatDecimalField(AliqIVA, ImportoContrib, 6, 2)

        txtAliqIVA.Text = AliqIVAStr

        PreviousInvoiceNumber = sx_GetString(GetString2(77656))


        Dim AliqRifRivalsa As Decimal
        Dim AliqRifContrib As Decimal


        txtEsenzRivalsa.Text = sx_GetString(GetString2(77594)).Trim
        ExtraCode = sx_GetString(GetString2(77766)).Trim
        ' The variable AliqRifRivalsa is reused: this first value goes into txtAliqRifRitenuta,
        ' and the later read at 77950 fills txtAliqRifRivalsa.
        AliqRifRivalsa = sx_GetDouble(GetString2(77902))
        FormatDecimalField(AliqRifRivalsa, ImportoContrib, 6, 2)
        txtAliqRifRitenuta.Text = ImportoContrib


        AliqRifContrib = sx_GetDouble(GetString2(77926))
        FormatDecimalField(AliqRifContrib, ImportoContrib, 6, 2)
        txtAliqRifContrib.Text = ImportoContrib


        AliqRifRivalsa = sx_GetDouble(GetString2(77950))
        FormatDecimalField(AliqRifRivalsa, ImportoContrib, 6, 2)
        txtAliqRifRivalsa.Text = ImportoContrib

        sx_Close()

        txtCodPagamento.Text = _defaultPaymentCode
        If TipoContrib = GetString2(106) Then
            optENASARCO.Checked = True
        Else
            optContribIntegrativo.Checked = True
        End If

        ' The payment description is looked up by code only when a code exists. A code that is not
        ' found leaves the description blank.
        If Trim(txtCodPagamento.Text) <> "" Then
            Data.BatchRunner.OpenReportTertiaryTable("", True)
            sx_Seek(Trim(txtCodPagamento.Text))
            If sx_Found() Then
                txtDeskCodPagamento.Text = sx_GetString(GetString2(44606)).Trim
            Else
                txtDeskCodPagamento.Text = ""
            End If
            sx_Close()
        End If

        ' Each label is built as prefix, then the rate text already formatted into its box, then
        ' suffix. The boxes must be filled first.
        lblContributi.Text = GetString2(672) & txtAliqContrib.Text & GetString2(93468)
        lblRitAcc.Text = GetString2(672) & txtAliqRitAcc.Text & GetString2(93468)
        lblRivalsa.Text = GetString2(672) & txtAliqRivalsa.Text & GetString2(93468)

        RecalculateTotals(False)
        ' Sets the flag again after RecalculateTotals, so the remaining steps run with it on,
        ' whatever that call left it as.
        _isBusy = True

        CeeBox2.Text = GetString2(360)
        AppState.DocumentMode = 2

        LoadNextNumber()

        txtDataDoc.Text = AppState.LastRunStamp
        optFattura.Checked = True
        optNota.Checked = False

        chkScade0.Checked = True
        ' Each label shows the days from the document date to one due date. For example, a due
        ' date 30 days after the document date gives 30. CDate throws if either box does not hold
        ' a readable date.
        lblGiorni0.Text = GetString2(480) & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade0.Text)).ToString & GetString2(93854)
        lblGiorni1.Text = GetString2(480) & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade1.Text)).ToString & GetString2(93854)
        lblGiorni2.Text = GetString2(480) & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade2.Text)).ToString & GetString2(93854)
        lblGiorni3.Text = GetString2(480) & DateDiff(DateInterval.Day, CDate(txtDataDoc.Text), CDate(txtScade3.Text)).ToString & GetString2(93854)

        If chkIVAEsigDiff.Checked Then
            txtNOTE1.Text = GetString2(87860)
            txtNOTE2.Text = ""
        End If

        cmbContoBancarioPG.Items.Clear()
        cmbContoBancarioPG.Text = ""

        Data.BatchRunner.RunUnorderedBatch(GetString2(70), True)


        Dim intRecord As Integer


        ' Records 1 to 10 are read. A blank record is appended whenever the position passes end of
        ' file, so the table holds at least 10 records and the combo always gets 10 entries.
        For intRecord = 0 To 9

            Dim nomeBanca As String
            Dim CodiceABIBanca As String
            Dim CodiceCABBanca As String
            Dim CodiceBancaStr As String
            Dim CinBanca As String

            sx_Go(intRecord + 1)
            If sx_Eof() Then
                sx_AppendBlank()
            End If
            nomeBanca = sx_GetString(GetString2(9270)).Trim
            CodiceABIBanca = sx_GetString(GetString2(9280)).Trim
            CodiceCABBanca = sx_GetString(GetString2(93864)).Trim
            CodiceBancaStr = DecodeField(sx_GetString(GetString2(9258)).Trim)
            CinBanca = sx_GetString(GetString2(85588)).Trim

            Dim strIBANBanca As String


            strIBANBanca = sx_GetString(GetString2(93878)).Trim
            ' Each entry is the 1-based record number formatted with the given pattern, followed
            ' by the bank code and the IBAN, joined by fixed separators.
            cmbContoBancarioPG.Items.Add((intRecord + 1).ToString(GetString2(498)) & GetString2(93900) & CodiceBancaStr & GetString2(93922) & strIBANBanca)

        Next
        sx_Close()
        cmbContoBancarioPG.SelectedIndex = 0


        _isBusy = False

    End Sub

    Private Sub EditActiveControlText()
        ' Also blocks re-entry: writing ActiveControl.Text below can raise events that call back
        ' here.
        If _isBusy = True Then Exit Sub
        _isBusy = True

        Dim Valore As Object
        Dim NCol As Object
        Dim ret As Object

        Dim ssGetColumnValue As New VatRateForm
        ret = ActiveControl.Text
        ret = Replace(ret, GetString2(1308), GetString2(480), 1, -1, CompareMethod.Binary)

        ssGetColumnValue.IsClosing = False
        ' SelectedDescription is set to a marker value before PopulateForm. If the marker is still
        ' there afterwards, PopulateForm did not settle the code, and the dialog is shown for a
        ' choice.
        ssGetColumnValue.SelectedCode = Trim(ret)
        ssGetColumnValue.SelectedDescription = GetString2(30560)
        ssGetColumnValue.PopulateForm()
        If ssGetColumnValue.SelectedDescription = GetString2(30560) Then
            ssGetColumnValue.ShowDialog()
        End If

        Valore = ssGetColumnValue.SelectedCode
        NCol = ssGetColumnValue.SelectedDescription

        ' The chosen code replaces the control's text. This is either the value PopulateForm
        ' settled or the one picked in the dialog.
        ActiveControl.Text = Valore

        ssGetColumnValue.Close()
        ssGetColumnValue.Dispose()
        _isBusy = False

        ' The rows are reloaded only after the flag is cleared.
        LoadRowsFromFile()

    End Sub

    Private Sub SelectOrAddGridRow()
        If _isBusy = True Then Exit Sub

        ' The client dialog and the destination list run before the grid step. That step happens
        ' only if LoadCustomerDestinations leaves a non-empty ShippingAddressText.
        OpenClientDialog()
        If IsCancelMode = False Then
            UpdateReminderVisibility()
            ValidatePaymentSelection(Nothing, Nothing)
        End If

        LoadCustomerDestinations()

        If ShippingAddressText = "" Then
            Exit Sub
        End If

        Dim X As String
        Dim Row As Integer
        Dim OK As Boolean
        Dim nrr As Integer


        nrr = -1
        OK = False
        For Row = 0 To flexFatture.RowCount - 1
            ' The cell text is trimmed, padded and cut to exactly 13 characters. For example, "AB"
            ' becomes "AB" followed by 11 spaces, so a match needs ShippingAddressText in that
            ' same 13-character form.
            X = Mid(Trim(flexFatture.TextMatrix(Row, 0)) & Space(13), 1, 13)
            ' The scan stops at the first match or the first blank cell, whichever comes first. A
            ' matching row below a blank row is never reached.
            If ShippingAddressText = X Then
                OK = True
                Exit For
            End If
            If Trim(X) = "" Then
                flexFatture.TextMatrix(Row, 0) = ShippingAddressText
                nrr = Row
                Exit For
            End If
        Next
        ' With no match and no blank row, nrr is still -1 and no row is edited.
        If Not OK And nrr >= 0 Then
            EditInvoiceRow(nrr, False)
        End If

        ' Cleared so that a later call starts with no pending code.
        ShippingAddressText = ""

    End Sub

    Private Sub ClearMatchingInvoiceNumber()

        Dim R As String
        Dim X As String

        X = Trim(InvoiceNumberBox.Text)

        ' With no customer code, nothing is opened and no record changes.
        If txtCliente.Text <> "" Then
            Data.BatchRunner.RunIndexedBatch(GetString2(70), True)
            ' Sets the index order by customer, so the seek lands on the customer's first record
            ' and the walk below visits that customer's records in sequence.
            sx_SetOrder(sx_TagArea(GetString2(61350)))
            If sx_Seek(txtCliente.Text) Then

                ' Records whose field read below is not blank are passed over. The walk ends at
                ' end of file, at the end of the customer's records, or at the first record with
                ' that field blank whose number differs from X.
                Do While sx_GetString(GetString2(29648)).Trim = Trim(txtCliente.Text)

                    If sx_GetString(GetString2(93946)).Trim = "" Then
                        ' Both sides are trimmed, so padding in the stored field does not stop a
                        ' match.
                        R = sx_GetString(GetString2(93306)).Trim
                        If R = X Then
                            ' The matching number is blanked and committed record by record, so
                            ' records already cleared stay cleared if the walk stops later.
                            sx_Replace(GetString2(93306), 1024, ToDefaultBytes(""))
                            sx_Commit()
                        Else
                            Exit Do
                        End If
                    End If

                    sx_Skip(1)
                    If sx_Eof() Then
                        Exit Do
                    End If

                Loop

            End If
            sx_Close()
        End If

    End Sub


End Class
End Namespace
