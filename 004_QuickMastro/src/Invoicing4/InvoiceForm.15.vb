' Writes the invoice on the form into the document table picked by ModeIndex, either once for the
' current customer or once per pending customer code in _lineCodes. ExportInvoice checks the form,
' optionally refreshes grid prices from price lists, and copies the flexFatture grid into the
' shared _invoiceRows, _amounts and _quantities arrays from index 1. It then checks the
' installments against the net total, picks the next document number and appends one record for
' every 15 lines. Afterwards it updates article running totals, the customer record and the linked
' quote and order grids. The outcome goes back through the ByRef argument: 99 for a check failure
' or cancel, the value of string 61058 for a duplicate number, 1 on success. Each sx_ call acts on
' the work area last opened or selected, so each block opens or selects its table before seeking
' and closes it afterwards.
Imports QuickMastro
Imports Apollo.ApolloAPI
Imports Data
Imports AmountTools
Imports Formatting
Imports ReportPrinting2
Imports SessionState
Imports CodeValues
Imports ApolloFormatting
Imports Resources2

Namespace Invoicing4
    Partial Friend Class InvoiceForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Callers read the ByRef argument to learn the outcome. It is set to 1 only after every
        ''' loop iteration has finished; any early Exit Sub leaves it at 99 or the duplicate code.
        ''' </summary>
        Private Sub ExportInvoice(ByRef a As Integer)

            ' Totals are refreshed before any check, so the net, tax and total boxes read later
            ' match the current grid contents.
            RecalculateTotals(False)

            Dim lcInfo As String

            'Controlli Vari
            If Trim(txtCliente.Text) = "" And Trim(_lineCodes(0)) = "" Then
                ' Reached only when both the customer box and the first pending code are blank;
                ' either one being filled lets the export go on.
                MsgBoxOverrides.MsgBox(StringTable.GetString2(29288), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                a = 99
                Exit Sub
            End If

            If Not IsDate(txtDataDoc.Text) Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(29392), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                txtDataDoc.Focus()
                a = 99
                Exit Sub
            End If

            ' All four due-date boxes must hold valid dates, even those whose chkScade box is
            ' unchecked and whose installment is never written.
            If Not IsDate(txtScade0.Text) Or Not IsDate(txtScade1.Text) Or Not IsDate(txtScade2.Text) Or Not IsDate(txtScade3.Text) Then
                MsgBoxOverrides.MsgBox(StringTable.GetString2(94378), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                txtDataDoc.Focus()
                a = 99
                Exit Sub
            End If

            ' lAconta counts the nonblank entries of _lineCodes, but only while _isPending is set;
            ' otherwise it stays 0.
            Dim lAconta = 0
            Dim xx As Integer
            Dim cont As Integer
            Dim lboAppo As String
            If _isPending Then
                For xx = 0 To UBound(_lineCodes)
                    If Trim(_lineCodes(xx)) <> "" Then
                        lAconta = lAconta + 1
                    End If
                Next
            End If

            ' xx = 0 means a batch over pending customer codes, and xx = 1 means one invoice for
            ' the customer already on the form. lAconta becomes the last loop index, so _lineCodes
            ' = {"C1","C2",""} gives a count of 2 and iterations 0 and 1, while no pending codes
            ' gives a single iteration 0.
            xx = 1
            If lAconta > 0 Then
                xx = 0
                lAconta -= 1
            Else
                lAconta = 0
            End If
            lboAppo = ""

            Dim vtabNetti(4) As Decimal
            Dim vtabDestina(4) As String

            For lFtDaFare As Integer = 0 To lAconta

                Dim lFtElabor As Integer = 0
                Dim XX1 As Integer = 0

                If xx = 0 Then
                    ' In batch mode the loop index is used directly as the position in _lineCodes.
                    txtCliente.Text = Trim(_lineCodes(lFtDaFare))
                    ' _suppressValidation is held True only while LoadCustomerData refills the
                    ' form for the next customer, then reset.
                    _suppressValidation = True
                    LoadCustomerData()
                    _suppressValidation = False
                End If

                With flexFatture

                    ' Price refresh happens only in batch mode. Each grid row's price in column 4
                    ' is replaced from the customer's price list, or from the article table if the
                    ' list has no entry.
                    If xx = 0 And chkMultiConListini.Checked Then
                        BatchRunner.OpenReportExtraColumnAFTable("", True)
                        BatchRunner.RunPrimaryIndexedBatch("", True)
                        For xxx As Integer = 0 To .RowCount - 1
                            ' Article codes are padded or cut to 13 characters so they match the
                            ' fixed-width seek keys.
                            lboAppo = Mid(Trim(.TextMatrix(xxx, 0)) + Space(13), 1, 13)
                            Dim lcCliX = Mid(Trim(txtCliente.Text) + Space(7), 1, 7)
                            ' Blank rows and rows whose code equals string 31160 or 30530 are left
                            ' untouched.
                            If Trim(lboAppo) <> "" And Trim(lboAppo) <> Trim(StringTable.GetString2(31160)) And Trim(lboAppo) <> Trim(StringTable.GetString2(30530)) Then

                                'Apro il listino cliente per articolo=lboAppo
                                sx_Select(BatchRunner.Counter64)
                                Dim lcLstIdxCli As String
                                ' The price-list key starts with "CLI" plus ClientCodePrefix when
                                ' that prefix is set. Otherwise it starts with the customer code
                                ' padded to 7 characters, so customer "C12" with article "A1"
                                ' seeks "C12    " followed by "A1" padded to 13.
                                If ClientCodePrefix <> "" Then
                                    lcLstIdxCli = "CLI" + ClientCodePrefix
                                Else
                                    lcLstIdxCli = lcCliX
                                End If
                                Dim lcPrezzo As Decimal
                                If sx_Seek(lcLstIdxCli + lboAppo) Then
                                    lcPrezzo = sx_GetDouble("PRLST1")
                                Else
                                    ' Fallback: the article's own PRL1 price. If the article is
                                    ' missing too, the user is told and the price becomes 0.
                                    sx_Select(BatchRunner.ReportExtraColumnAFArea)
                                    If sx_Seek(lboAppo) Then
                                        lcPrezzo = sx_GetDouble("PRL1")
                                    Else
                                        MsgBoxOverrides.MsgBox(StringTable.GetString2(61274) + lboAppo, MsgBoxStyle.Information, StringTable.GetString2(53912))
                                        lcPrezzo = 0
                                    End If
                                End If

                                ' Column 4 is the price that becomes Field8 further down.
                                .TextMatrix(xxx, 4) = lcPrezzo

                            End If
                        Next
                        ' Both tables are closed before totals are recalculated, so the totals
                        ' reflect the new prices.
                        sx_Select(BatchRunner.Counter64)
                        sx_Close()
                        sx_Select(BatchRunner.ReportExtraColumnAFArea)
                        sx_Close()

                        RecalculateTotals(False)

                    End If

                    ' Copies every grid row with a nonblank code into _invoiceRows. XX1 is
                    ' incremented before use, so rows are stored from index 1 and XX1 ends as the
                    ' row count. Blank rows are skipped but still advance lFtElabor.
                    Do
                        Dim lcCod As String = Trim(.TextMatrix(lFtElabor, 0))
                        If Trim(lcCod) <> "" Then
                            XX1 = XX1 + 1
                            ' Field5 is always five spaces, and Field9 is not set here.
                            _invoiceRows(XX1).Field5 = Space(5)
                            _invoiceRows(XX1).Field1 = .TextMatrix(lFtElabor, 0)
                            _invoiceRows(XX1).Field2 = .TextMatrix(lFtElabor, 1)
                            _invoiceRows(XX1).Field12 = AmountFormatter.NormalizeDecimalText((.TextMatrix(lFtElabor, 2)))
                            _invoiceRows(XX1).Field6 = .TextMatrix(lFtElabor, 3)
                            ' Column 5 is rounded to 2 decimals for Field3.
                            _invoiceRows(XX1).Field3 = AmountFormatter.RoundToDecimals(.TextMatrix(lFtElabor, 5), 2)
                            _invoiceRows(XX1).Field4 = .TextMatrix(lFtElabor, 6)
                            Dim lcTipoET = Trim(.TextMatrix(lFtElabor, 11))

                            ' A type code starting with "#" stores 500 plus the value in column
                            ' 12; for example, column 12 = "4" gives 504. Any other code stores
                            ' the numeric value of column 11 itself.
                            If Mid(lcTipoET, 1, 1) = "#" Then
                                _amounts(XX1) = 500# + Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(lFtElabor, 12))) '500+percep.
                            Else
                                _amounts(XX1) = Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(lFtElabor, 11)))
                            End If

                            ' CShort raises an OverflowException if column 13 exceeds the Short
                            ' range.
                            _quantities(XX1) = CShort(Val(.TextMatrix(lFtElabor, 13)))
                            ' Column 7 is normalised as a number only when Field4 is numerically
                            ' nonzero; otherwise it is kept as trimmed text.
                            If Val(_invoiceRows(XX1).Field4) <> 0 Then
                                _invoiceRows(XX1).Field10 = AmountFormatter.NormalizeDecimalText(.TextMatrix(lFtElabor, 7))
                            Else
                                _invoiceRows(XX1).Field10 = Trim(.TextMatrix(lFtElabor, 7))
                            End If
                            ' Columns 9 and 10 become single-character flags: "F" when their value
                            ' is 0, "S" otherwise.
                            If Val(.TextMatrix(lFtElabor, 9)) = 0 Then
                                _invoiceRows(XX1).Field7 = "F"
                            Else
                                _invoiceRows(XX1).Field7 = "S"
                            End If
                            ' Field8 is the column 4 price rounded to AppState.PaymentTermsDays
                            ' decimals.
                            _invoiceRows(XX1).Field8 = AmountFormatter.RoundToDecimals(.TextMatrix(lFtElabor, 4), AppState.PaymentTermsDays)
                            If Val(.TextMatrix(lFtElabor, 10)) = 0 Then
                                _invoiceRows(XX1).Field11 = "F"
                            Else
                                _invoiceRows(XX1).Field11 = "S"
                            End If
                        End If
                        lFtElabor = lFtElabor + 1
                        If lFtElabor > .RowCount - 1 Then Exit Do
                    Loop

                End With

                ' With no usable rows the export stops. In a batch, invoices committed in earlier
                ' iterations stay written.
                If XX1 = 0 Then
                    MsgBoxOverrides.MsgBox("NON CI SONO IVA CONSISTENTI", MsgBoxStyle.Critical, StringTable.GetString2(1720))
                    a = 99
                    Exit Sub
                End If

                ' lCapital is the sum of the amounts of the checked installments only.
                Dim lCapital As Decimal = 0
                Dim CostoTemp As Decimal
                If chkScade0.Checked Then
                    CostoTemp = Val(AmountFormatter.NormalizeDecimalText(txtRataScad0.Text))
                    lCapital += CostoTemp
                End If

                If chkScade1.Checked Then
                    CostoTemp = Val(AmountFormatter.NormalizeDecimalText(txtRataScad1.Text))
                    lCapital += CostoTemp
                End If

                If chkScade2.Checked Then
                    CostoTemp = Val(AmountFormatter.NormalizeDecimalText(txtRataScad2.Text))
                    lCapital += CostoTemp
                End If

                If chkScade3.Checked Then
                    CostoTemp = Val(AmountFormatter.NormalizeDecimalText(txtRataScad3.Text))
                    lCapital += CostoTemp
                End If

                Dim lcTotNP As Decimal = Val(AmountFormatter.NormalizeDecimalText(txtNetto.Text))

                Dim llX As String = Math.Round(lCapital - lcTotNP, 2).ToString(StringTable.GetString2(1490))
                ' The check is skipped when no installment is checked (lCapital = 0). Otherwise a
                ' gap over 0.05 is rejected: installments 500 + 499.94 against a net of 1000 give
                ' -0.06 and stop the export, while 499.96 gives -0.04 and passes. llX is that
                ' rounded gap, shown in the message.
                If lCapital <> 0 And Convert.ToDouble(Math.Round(lCapital, 2)) <> Math.Round(Val(AmountFormatter.NormalizeDecimalText(txtNetto.Text)), 2) And Math.Abs(Math.Round(lCapital - lcTotNP, 2)) > 0.05D Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(91918) + llX + StringTable.GetString2(92044), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                    a = 99
                    Exit Sub
                End If

                Dim vst_TESTOIN As String
                ' An attachment key is drawn only when the attachment path names an existing file.
                ' It is stored in notefatt and later passed to SaveDocument.
                If Trim(_attachmentPath) <> "" AndAlso System.IO.File.Exists(_attachmentPath) Then
                    vst_TESTOIN = AppHelpers.NextProgressiveNumber()
                Else
                    vst_TESTOIN = ""
                End If

                Dim lRiga As Integer = 1
                Dim lNumRiga As Integer = 1
                ' ModeIndex 1 to 4 each open a different document table. The sx_ calls below then
                ' act on that table.
                Select Case ModeIndex
                    Case 1
                        BatchRunner.OpenReportExtraColumnADTable(StringTable.GetString2(70), True)
                    Case 2
                        BatchRunner.AcquireOrderLock(StringTable.GetString2(70))
                    Case 3
                        BatchRunner.OpenReportExtraColumnAPTable(StringTable.GetString2(70), True)
                    Case 4
                        BatchRunner.RunScanSequence(StringTable.GetString2(70), True)
                End Select

                ' The last record of the table supplies both the latest document date and the last
                ' number used.
                sx_GoBottom()
                Dim lFtOK As String
                If sx_Eof() Then
                    ' On an empty table the number typed in _txtNumFT is used, formatted with
                    ' string 894.
                    lFtOK = Val(_txtNumFT.Text).ToString(StringTable.GetString2(894))
                Else
                    Dim lcAppo2 As String = sx_GetString("DATADOC")

                    If Trim(lcAppo2) <> "" Then
                        ' The implicit conversions to Date raise an exception if the stored or
                        ' typed text cannot be read as a date.
                        Dim lcData1 As Date = lcAppo2

                        Dim lcData2 As Date = txtDataDoc.Text
                        ' The prompt appears when the last stored date is later than the new one.
                        ' For example, a last date of the 10th and a new date of the 8th gives +2;
                        ' Cancel aborts with 99.
                        If DateDiff(DateInterval.Day, lcData2, lcData1) > 0 Then
                            If (MsgBoxOverrides.MsgBox(StringTable.GetString2(60858), MsgBoxStyle.OkCancel + MsgBoxStyle.Critical + MsgBoxStyle.DefaultButton2 + MsgBoxStyle.Question, StringTable.GetString2(1720)) = MsgBoxResult.Cancel) Then
                                a = 99
                                sx_Close()
                                Exit Sub
                            End If
                        End If
                    End If

                    ' When _isDirty is False the number is the last NumFt plus 1. Otherwise the
                    ' typed number is kept.
                    If _isDirty = False Then
                        Dim lUltimoNum As Integer
                        lUltimoNum = CInt(Val(sx_GetString("NumFt")))
                        lFtOK = (lUltimoNum + 1).ToString(StringTable.GetString2(894))
                    Else
                        lFtOK = Val(_txtNumFT.Text).ToString(StringTable.GetString2(894))
                    End If
                End If

                ' _hasUnsavedChanges decides the direction: without it the computed number is
                ' shown in _txtNumFT, and with it the box's text overrides the computed number.
                If Not _hasUnsavedChanges Then
                    _txtNumFT.Text = lFtOK
                Else
                    lFtOK = _txtNumFT.Text
                End If

                If XX1 > 0 Then
                    ' A number that already exists in the table aborts the export, closes every
                    ' area and returns the integer value of string 61058 instead of 99.
                    If sx_Seek(lFtOK) Then
                        MsgBoxOverrides.MsgBox(StringTable.GetString2(94516) + lFtOK, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                        sx_CloseAll()
                        a = CInt(StringTable.GetString2(61058))
                        Exit Sub
                    End If

                    ' Each pass appends one record holding up to 15 lines with a full copy of the
                    ' header. For example, 32 rows give records for rows 1-15, 16-30 and 31-32,
                    ' with ROWFT 1, 2 and 3.
                    Do
                        sx_AppendBlank()
                        sx_Replace("F_Tip", 1024, ByteConverter.ToDefaultBytes("FT"))
                        sx_Replace("NumFt", 1024, ByteConverter.ToDefaultBytes(lFtOK))
                        sx_Replace("ROWFT", 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatPaddedValue(CStr(lNumRiga), 2)))
                        sx_Replace("CLIFT", 1024, ByteConverter.ToDefaultBytes(UCase(txtCliente.Text)))
                        sx_Replace("notefatt", 1024, ByteConverter.ToDefaultBytes(vst_TESTOIN))
                        ' Deferred VAT takes precedence over split payment ("S" over "#"). With
                        ' neither checked the value is "F".
                        If chkIVAEsigDiff.CheckState = CheckState.Checked Then
                            sx_Replace("TRATv", 1024, ByteConverter.ToDefaultBytes("S"))
                        Else
                            If chkSplitPayment.CheckState = CheckState.Checked Then
                                sx_Replace("TRATv", 1024, ByteConverter.ToDefaultBytes("#"))
                            Else
                                sx_Replace("TRATv", 1024, ByteConverter.ToDefaultBytes("F"))
                            End If
                        End If

                        sx_Replace("UniScad", 1024, ByteConverter.ToDefaultBytes(mskDeskConto.Text))
                        sx_Replace("UniScadExtra", 1024, ByteConverter.ToDefaultBytes(mskDeskContoExtra.Text))
                        sx_Replace("iNDIR", 1024, ByteConverter.ToDefaultBytes(_txtIndirizzo_0.Text))
                        sx_Replace("iNDIR1", 1024, ByteConverter.ToDefaultBytes(_txtIndirizzo_1.Text))
                        sx_Replace("iNDIR2", 1024, ByteConverter.ToDefaultBytes(_txtIndirizzo_2.Text))
                        Dim lcAppoCee As String = Trim(UCase(CeeCodeBox.Text))
                        ' A blank country code is stored as ITALIA.
                        If lcAppoCee = "" Then
                            lcAppoCee = "ITALIA"
                        End If
                        sx_Replace("CEE", 1024, ByteConverter.ToDefaultBytes(lcAppoCee))
                        sx_Replace("desti", 1024, ByteConverter.ToDefaultBytes(txtDestina0.Text))
                        sx_Replace("desti1", 1024, ByteConverter.ToDefaultBytes(txtDestina1.Text))
                        sx_Replace("iNDIRDESTI", 1024, ByteConverter.ToDefaultBytes(txtIndirizzoDesti0.Text))
                        sx_Replace("iNDIRDESTI1", 1024, ByteConverter.ToDefaultBytes(txtIndirizzoDesti1.Text))
                        sx_Replace("iNDIRDESTI2", 1024, ByteConverter.ToDefaultBytes(txtIndirizzoDesti2.Text))
                        sx_Replace("NUMAGGID", 1024, ByteConverter.ToDefaultBytes(txtID_Desti.Text))

                        sx_Replace("DataSped", 1024, ByteConverter.ToDefaultBytes(txtDataSped.Text))

                        sx_Replace("Vettori0", 1024, ByteConverter.ToDefaultBytes(cmbVettore.Text))
                        sx_Replace("CODPAG", 1024, ByteConverter.ToDefaultBytes(cmbPagamento.Text))
                        sx_Replace("PAG_DES", 1024, ByteConverter.ToDefaultBytes(txtCodPagamento.Text))

                        sx_Replace("campoA1", 1024, ByteConverter.ToDefaultBytes(Space(8)))
                        sx_Replace("campoA2", 1024, ByteConverter.ToDefaultBytes(Space(8)))
                        sx_Replace("campoA3", 1024, ByteConverter.ToDefaultBytes(Space(8)))
                        sx_Replace("campoA4", 1024, ByteConverter.ToDefaultBytes(Space(8)))
                        sx_PutDouble("campoN1", 0)
                        sx_PutDouble("campoN2", 0)
                        sx_PutDouble("campoN3", 0)
                        sx_PutDouble("campoN4", 0)
                        Dim lcLQtaC = Val(AmountFormatter.NormalizeDecimalText(TotalQuantityBox.Text)).ToString
                        sx_Replace("Qta1", 1024, ByteConverter.ToDefaultBytes(lcLQtaC))
                        sx_PutDouble("USERID", Val(txtChange_Val.Text))

                        ' Only checked installments are written, packed into consecutive slots
                        ' from 1. For example, if only chkScade1 and chkScade3 are checked, they
                        ' land in campoNScade1/campoScade1 and campoNScade2/campoScade2.
                        Dim i1 As Integer = 1
                        For x As Integer = 0 To 3
                            Dim lcCampoS = "campoScade" + i1.ToString
                            Dim lcCampoN = "campoNScade" + i1.ToString

                            If x = 0 Then
                                If chkScade0.Checked Then
                                    sx_Replace(lcCampoN, 1024, ByteConverter.ToDefaultBytes(txtScade0.Text))
                                    sx_PutDouble(lcCampoS, Val(AmountFormatter.NormalizeDecimalText(txtRataScad0.Text)))
                                    i1 = i1 + 1
                                End If
                            End If

                            If x = 1 Then
                                If chkScade1.Checked Then
                                    sx_Replace(lcCampoN, 1024, ByteConverter.ToDefaultBytes(txtScade1.Text))
                                    sx_PutDouble(lcCampoS, Val(AmountFormatter.NormalizeDecimalText(txtRataScad1.Text)))
                                    i1 = i1 + 1
                                End If

                            End If

                            If x = 2 Then
                                If chkScade2.Checked Then
                                    sx_Replace(lcCampoN, 1024, ByteConverter.ToDefaultBytes(txtScade2.Text))
                                    sx_PutDouble(lcCampoS, Val(AmountFormatter.NormalizeDecimalText(txtRataScad2.Text)))
                                    i1 = i1 + 1
                                End If
                            End If

                            If x = 3 Then
                                If chkScade3.Checked Then
                                    sx_Replace(lcCampoN, 1024, ByteConverter.ToDefaultBytes(txtScade3.Text))
                                    sx_PutDouble(lcCampoS, Val(AmountFormatter.NormalizeDecimalText(txtRataScad3.Text)))
                                    i1 = i1 + 1
                                End If
                            End If

                        Next

                        If optFattura.Checked = True Then
                            sx_Replace("TIPODOC", 1024, ByteConverter.ToDefaultBytes("FATT.ACCOMPAGNATORIA"))
                        Else
                            sx_Replace("TIPODOC", 1024, ByteConverter.ToDefaultBytes("NOT.ACCOMPAGNATORIA"))
                        End If
                        sx_Replace("DATADOC", 1024, ByteConverter.ToDefaultBytes(txtDataDoc.Text))
                        sx_Replace("NOTE1", 1024, ByteConverter.ToDefaultBytes(txtNOTE1.Text))
                        sx_Replace("NOTE2", 1024, ByteConverter.ToDefaultBytes(txtNOTE2.Text))
                        sx_Replace("NOTE3", 1024, ByteConverter.ToDefaultBytes(txtNOTE3.Text))
                        sx_Replace("CASTR", 1024, ByteConverter.ToDefaultBytes(cmbCausaliTrasporto.Text))
                        sx_Replace("ASPETTO1", 1024, ByteConverter.ToDefaultBytes(cmbAspettoBeni.Text))

                        sx_Replace("mdtr", 1024, ByteConverter.ToDefaultBytes(txtModalitaTrasporto.Text))
                        sx_Replace("TRSP_PESO", 1024, ByteConverter.ToDefaultBytes(txtPesoNetto.Text))
                        sx_Replace("TRSP_PESO_LORDO", 1024, ByteConverter.ToDefaultBytes(txtPesoLordo.Text))
                        sx_Replace("TRSP_FIRMA", 1024, ByteConverter.ToDefaultBytes(txtFirmaDestinatario.Text))
                        sx_Replace("AVARIA9", 1024, ByteConverter.ToDefaultBytes(txtOraSpediz.Text))

                        ' n1 is the 1-based slot within the current record; rows past XX1 leave
                        ' their slots unwritten.
                        For icx As Integer = lRiga To lRiga + 14
                            If icx <= XX1 Then
                                Dim n1 As Integer = 1 + (icx - lRiga)
                                ' Each line is a fixed-width string of 167 characters in the order
                                ' Field1, 2, 3, 4, 5, 6, 7, 8, 10, 9, 11, 12, with widths 13, 70,
                                ' 16, 10, 5, 5, 1, 16, 16, 7, 1 and 7.
                                Dim lRigaTesto As String = Mid(_invoiceRows(icx).Field1 + Space(13), 1, 13)
                                lRigaTesto += Mid(_invoiceRows(icx).Field2 + Space(70), 1, 70)
                                lRigaTesto += Mid(_invoiceRows(icx).Field3 + Space(16), 1, 16)
                                lRigaTesto += Mid(_invoiceRows(icx).Field4 + Space(10), 1, 10)
                                lRigaTesto += Mid(_invoiceRows(icx).Field5 + Space(5), 1, 5)
                                lRigaTesto += Mid(_invoiceRows(icx).Field6 + Space(5), 1, 5)
                                lRigaTesto += Mid(_invoiceRows(icx).Field7 + Space(1), 1, 1)
                                lRigaTesto += Mid(_invoiceRows(icx).Field8 + Space(16), 1, 16)
                                lRigaTesto += Mid(_invoiceRows(icx).Field10 + Space(16), 1, 16)
                                lRigaTesto += Mid(_invoiceRows(icx).Field9 + Space(7), 1, 7)
                                lRigaTesto += Mid(_invoiceRows(icx).Field11 + Space(1), 1, 1)
                                lRigaTesto += Mid(_invoiceRows(icx).Field12 + Space(7), 1, 7)
                                ' The text, padded with 140 further spaces, goes to ORDPRENOT
                                ' followed by n1 formatted with string 498. The amount goes to
                                ' ORDPRENOTWP followed by plain n1.
                                sx_Replace("ORDPRENOT" + n1.ToString(StringTable.GetString2(498)), 1024, ByteConverter.ToDefaultBytes(lRigaTesto + Space(140)))
                                sx_PutDouble("ORDPRENOTWP" + n1.ToString, Convert.ToDouble(_amounts(icx)))

                                sx_Replace("ORDPRENOTTOTQ" + n1.ToString(StringTable.GetString2(498)), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.IntToText(_quantities(icx))))
                            End If
                        Next

                        ' The bank account number is the numeric value of the first two characters
                        ' of the combo text, so "3 - ..." gives 3. Text without a leading number
                        ' gives 0, which becomes 1.
                        cont = CInt(Val(Mid(UCase(cmbContoBancarioPG.Text + Space(1)), 1, 2)))
                        If cont = 0 Then
                            cont = 1
                        End If
                        sx_Replace("CODPAGBANC", 1024, ByteConverter.ToDefaultBytes(cont.ToString.Trim))

                        sx_PutDouble("campoSc", Val(AmountFormatter.NormalizeDecimalText(txtTotSconto.Text))) 'SCONTO
                        sx_PutDouble("campoPA", _weightFactor)
                        sx_PutDouble("campoEI", Val(AmountFormatter.NormalizeDecimalText(txtNonImponibile.Text))) 'ESENTE
                        sx_PutDouble("campoIV", Val(AmountFormatter.NormalizeDecimalText(txtIVA.Text))) 'IVA
                        sx_PutDouble("campoIP", Val(AmountFormatter.NormalizeDecimalText(txtImponibile.Text))) 'IMPON.
                        sx_PutDouble("campoTF", Val(AmountFormatter.NormalizeDecimalText(txtTotFattura.Text))) 'TOT.FT

                        sx_PutDouble("campoRit", Val(AmountFormatter.NormalizeDecimalText(txtRitenuta.Text))) 'RITENUTA
                        sx_PutDouble("campoC04", Val(AmountFormatter.NormalizeDecimalText(txtContributi.Text))) 'CONTRIBUTI
                        sx_PutDouble("campoRiv", Val(AmountFormatter.NormalizeDecimalText(txtRivalsa.Text))) 'RIVALSA
                        sx_PutDouble("campoNet", Val(AmountFormatter.NormalizeDecimalText(txtNetto.Text))) 'TOT. NETTO

                        sx_Replace("diRitAcc", 1024, ByteConverter.ToDefaultBytes(AmountFormatter.NormalizeDecimalText(txtAliqRitAcc.Text)))
                        sx_Replace("diRiv", 1024, ByteConverter.ToDefaultBytes(AmountFormatter.NormalizeDecimalText(txtAliqRivalsa.Text)))
                        sx_Replace("diContrib", 1024, ByteConverter.ToDefaultBytes(AmountFormatter.NormalizeDecimalText(txtAliqContrib.Text)))

                        sx_Replace("DDOC", 1024, ByteConverter.ToDefaultBytes(txtDataDoc.Text))

                        sx_Replace("PIVAcli", 1024, ByteConverter.ToDefaultBytes(txtPIVA.Text))
                        sx_Replace("CODFISCLI", 1024, ByteConverter.ToDefaultBytes(txtCodFiscale.Text))

                        sx_PutDouble("iNetto", Convert.ToDouble(_vatAmount))
                        sx_PutDouble("iVDectab", Convert.ToDouble(_totalAmount))
                        sx_PutDouble("iVDectabPER", Convert.ToDouble(_taxableAmount))

                        sx_PutInteger("NRORIG", XX1)

                        sx_Replace("NOTE8bvr", 1024, ByteConverter.ToDefaultBytes("NO"))
                        sx_PutDouble("BOVRI1", Convert.ToDouble(_discountAmount))
                        sx_PutDouble("BOVRI2", Convert.ToDouble(_contributionAmount))
                        sx_PutDouble("BOVRI3", Convert.ToDouble(_withholdingAmount))

                        sx_Replace("DfcpAliq", 1024, ByteConverter.ToDefaultBytes(txtAliqIVA.Text))

                        ' Both flag strings start as "YNYNA". The checkboxes overwrite positions 1
                        ' to 3 of llOv and positions 1 and 2 of llRt with "S".
                        Dim llOv As String = ("YNYNA")
                        Dim llRt As String = ("YNYNA")
                        If chkRivRit.Checked Then Mid(llOv, 1, 1) = "S"
                        If chkRivIVA.Checked Then Mid(llOv, 2, 1) = "S"
                        If chkRivContrib.Checked Then Mid(llOv, 3, 1) = "S"
                        If chkContriRit.Checked Then Mid(llRt, 1, 1) = "S"
                        If chkContrIVA.Checked Then Mid(llRt, 2, 1) = "S"

                        Dim lTrCnt = "F"
                        If chkTrattContrib.Checked Then lTrCnt = "S"

                        sx_Replace("ctRit", 1024, ByteConverter.ToDefaultBytes(llRt))
                        sx_Replace("ctIVA", 1024, ByteConverter.ToDefaultBytes(llOv))
                        sx_Replace("ctCNT", 1024, ByteConverter.ToDefaultBytes(lTrCnt))

                        sx_PutDouble("ctAliqRifContrib", Val(AmountFormatter.NormalizeDecimalText(txtAliqRifContrib.Text)))
                        sx_PutDouble("ctAliqRifRivalsa", Val(AmountFormatter.NormalizeDecimalText(txtAliqRifRivalsa.Text)))
                        sx_PutDouble("ctAliqRifRitenuta", Val(AmountFormatter.NormalizeDecimalText(txtAliqRifRitenuta.Text)))

                        ' Each record is committed on its own, before the next 15-row block is
                        ' appended.
                        sx_Commit()

                        lRiga = lRiga + 15
                        lNumRiga = lNumRiga + 1
                        If lRiga > XX1 Then Exit Do
                    Loop
                End If

                ' All areas are closed before record number cont of the table opened by
                ' RunUnorderedBatch is read.
                sx_CloseAll()
                cont = CInt(Val(Mid(UCase(cmbContoBancarioPG.Text + Space(1)), 1, 2)))
                If cont = 0 Then
                    cont = 1
                End If
                BatchRunner.RunUnorderedBatch("", True)
                sx_Go(cont)
                Dim VFT_ANAGRA_RAGso1 As String = (sx_GetString("Ragso1").Trim)
                Dim VFT_ANAGRA_RAGso2 As String = (sx_GetString("Ragso2").Trim)
                Dim VFT_ANAGRA_CAP As String = (sx_GetString("CAP").Trim)
                Dim VFT_ANAGRA_COMUNE As String = DataHelper.DecodeField(sx_GetString("comune").Trim)
                Dim VFT_ANAGRA_PVA As String = (sx_GetString("PIVA").Trim)
                sx_Close()

                ' ApplyBalanceUpdates runs only when _hasWithholding is set, and
                ' ReverseDocumentQuantities only when _hasSurcharge is set.
                If _hasWithholding Then
                    ApplyBalanceUpdates()
                End If

                If _hasSurcharge Then
                    ReverseDocumentQuantities()
                End If

                ' Each valid grid row adds its column 2 value to a per-article total. The field
                ' name is "INC" or "IND" plus ModeIndex, so an invoice with ModeIndex 2 adds to
                ' INC2. In a batch this runs once per invoice.
                With flexFatture
                    BatchRunner.OpenReportExtraColumnAFTable(StringTable.GetString2(70), True)
                    For xxx As Integer = 0 To .RowCount - 1
                        lboAppo = Mid(Trim(.TextMatrix(xxx, 0)) + Space(13), 1, 13)
                        Dim lPrezzo As Decimal = 0
                        If Trim(lboAppo) <> "" And Trim(lboAppo) <> Trim(StringTable.GetString2(31160)) And Trim(lboAppo) <> Trim(StringTable.GetString2(30530)) Then
                            lPrezzo = Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(xxx, 2)))

                            sx_Select(BatchRunner.ReportExtraColumnAFArea)
                            If sx_Seek(lboAppo) Then
                                Dim lcNoteCarico As String

                                If optFattura.Checked Then
                                    lcNoteCarico = "INC" + Trim(ModeIndex.ToString)
                                    Dim CloINC As Decimal = sx_GetDouble(lcNoteCarico)
                                    sx_PutDouble(lcNoteCarico, CloINC + lPrezzo)
                                Else
                                    lcNoteCarico = "IND" + Trim(ModeIndex.ToString)
                                    Dim CloIND As Decimal = sx_GetDouble(lcNoteCarico)
                                    sx_PutDouble(lcNoteCarico, CloIND + lPrezzo)
                                End If
                                sx_Commit()

                            Else
                                ' A missing article is reported and the loop goes on with the next
                                ' row.
                                MsgBoxOverrides.MsgBox(StringTable.GetString2(61274) + lboAppo, MsgBoxStyle.Information, StringTable.GetString2(53912))
                            End If
                        End If
                    Next
                End With
                sx_Select(BatchRunner.ReportExtraColumnAFArea)
                sx_Close()

                ' SaveDocument runs whenever the path is nonblank. vst_TESTOIN is empty if the
                ' file did not exist at write time.
                If Trim(_attachmentPath) <> "" Then
                    AppHelpers.SaveDocument(_attachmentPath, vst_TESTOIN)
                End If

                MarkCustomerInvoices()

                ' The customer record is touched only when _agentCode differs from _bankName. Its
                ' field named by string 94010 receives _agentCode followed by 50 spaces.
                If _agentCode <> _bankName Then
                    Dim lcCliX As String = Trim(txtCliente.Text)

                    BatchRunner.RunOrderedPageBatch(StringTable.GetString2(70), True)
                    If (sx_Seek(lcCliX)) Then
                        Dim lcNOTE As String
                        lcNOTE = _agentCode + Space(50)
                        sx_Replace(StringTable.GetString2(94010), 1024, ByteConverter.ToDefaultBytes(lcNOTE))
                        sx_Commit()
                    End If
                    sx_Close()

                End If

                ' Links the quote and order grids to the number actually written, lFtOK.
                txtFT_RicavaNumeroFattura(lFtOK)

                ' The preview is offered only when _forceSave is set and the user answers Yes. It
                ' reopens the same number and document type just written.
                If _forceSave Then
                    If MsgBoxOverrides.MsgBox(StringTable.GetString2(95024) + lcInfo, MsgBoxStyle.YesNo + MsgBoxStyle.Question, StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                        Dim oPrinttxt As New PrintPreviewForm
                        oPrinttxt.Category = ModeIndex
                        oPrinttxt.BaseAddress = Val(_txtNumFT.Text).ToString(StringTable.GetString2(894))
                        oPrinttxt.DocumentType = If(optFattura.Checked, "FATT.ACCOMPAGNATORIA", "NOT.ACCOMPAGNATORIA")
                        oPrinttxt.ShowDialog()
                        oPrinttxt.Dispose()
                    End If
                End If

            Next

            ' Success is reported only after every customer in the batch has been processed.
            a = 1

            ' The date of the last exported document is kept in AppState.LastRunStamp.
            AppState.LastRunStamp = (txtDataDoc.Text)
            txtDataDoc.Focus()

        End Sub

        ''' <summary>
        ''' Links the quotes and orders grids to the invoice just written, keyed on its number plus
        ''' string 330, as ExportInvoices does after writing a document.
        ''' </summary>
        Private Sub txtFT_RicavaNumeroFattura(ByVal invoiceNumber As String)
            ' All four helper calls receive the same key, so both grids are tied to one document.
            Dim docKey As String = invoiceNumber & StringTable.GetString2(330)
            Lookup.ScheduleHelper.UpdateRecordsByKey(ModeIndex, docKey)
            Lookup.ScheduleHelper.SaveGridItems(ModeIndex, docKey, (flexPreventivi))
            Lookup.ScheduleHelper.UpdateRecordsByCode(ModeIndex, docKey)
            Lookup.ScheduleHelper.SaveGridRecords(ModeIndex, docKey, (flexOrdini))
        End Sub
    End Class
End Namespace
