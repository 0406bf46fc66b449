' Checks the invoice form and writes it to the database through the Apollo API, then updates
' related tables. The single method first checks grid rows, the customer field, the dates and that
' the checked installments add up to the net total, and stops with a message and resultCode 99 on
' the first failure. It then copies non-blank grid rows into _invoiceRows, _amounts and
' _quantities, deletes any stored record with the same document number and appends one header
' record per page of 15 lines, with ModeIndex choosing the table and work area. Afterwards it
' reads a zone record, adds quantities to item records, calls the three-argument ExportInvoices
' overload, saves the attachment, may update the customer's agent field and refreshes quote and
' order records before setting resultCode to 1.
Namespace Invoicing4
    Partial Class InvoiceForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' resultCode is written only on the exit paths (99 after a failed check, 1 at the end), so
        ''' if an exception escapes the caller still sees whatever value it passed in.
        ''' </summary>
        Private Sub ExportInvoices(ByRef resultCode As Integer)

            Dim rowIndex As Integer
            Dim rowCode, rateText, rowRef As String
            Dim rowPos, lineCount As Integer
            Dim refText As String
            ' These are Decimal, so the sum and the difference below are rounded as Decimal
            ' values, although each amount first comes from Val as a Double.
            Dim installmentSum, installment, netTotal As Decimal
            Dim installmentIndex As Integer
            Dim difference As String
            Dim pageStart, pageNumber As Integer
            Dim attachmentCode, invoiceNumber, ceeCode As String
            Dim slot As Integer
            Dim amountField, dateField, totalQtyText As String
            Dim lineIndex, slotNumber, zoneIndex As Integer
            Dim lineText As String
            Dim rivalsaFlags, contribFlags, contribTreatment As String
            Dim zoneValue1, zoneValue2, zoneValue3, zoneValue4, zoneValue5 As String
            Dim itemIndex As Integer
            Dim itemCode As String
            Dim quantity As Object
            Dim invoicedField, deliveredField As String
            Dim currentQty As Double
            Dim currentQtyObj As Object
            Dim customerCode, agentText, docKey As String
            Dim orderCount, orderType As Integer
            Dim lastOrderRef, lastOrderPeriod, orderRef, orderDate As String

            ' Stays True for the whole run; every Exit Sub below sets it back to False first, and
            ' any new exit path must do the same because nothing else here restores it.
            _suppressValidation = True
            For rowIndex = 0 To flexFatture.RowCount - 1
                rowCode = Trim(flexFatture.TextMatrix(rowIndex, 0))
                ' Only rows whose trimmed code equals string-table entry 31160 are checked; for
                ' them the rounded column 5 value must be non-zero unless column 11 reads exactly
                ' 100.
                If rowCode = Trim(Resources2.StringTable.GetString2(31160)) Then
                    rateText = Formatting.AmountFormatter.RoundToDecimals(flexFatture.TextMatrix(rowIndex, 5), 2)
                    ' rateText is a String, so the value goes through Val and back to text; blank
                    ' text becomes "0" and the comparison with 0 below then matches.
                    rateText = Val(rateText)
                    ' rowRef keeps column 11 as numeric text, so a row with a zero rate passes
                    ' only when that number is 100.
                    rowRef = Val(flexFatture.TextMatrix(rowIndex, 11))
                    If rateText = 0 And rowRef <> 100 Then
                        QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(97206) & rowCode, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                        resultCode = 99
                        _suppressValidation = False
                        Exit Sub
                    End If
                End If
            Next rowIndex

            ' Runs before any total text box is read, so txtNetto and the other totals used below
            ' hold the recalculated figures.
            RecalculateTotals(False)

            ' The checks run in this order, so the first one that fails decides the message the
            ' user sees.
            If Trim(txtCliente.Text) = "" Then
                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(29288), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                resultCode = 99
                _suppressValidation = False
                Exit Sub
            End If
            If Not IsDate(txtDataDoc.Text) Then
                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(29392), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                txtDataDoc.Focus()
                resultCode = 99
                _suppressValidation = False
                Exit Sub
            End If
            ' All four due dates must parse as dates, whether or not their installment boxes are
            ' checked.
            If Not IsDate(txtScade0.Text) Or Not IsDate(txtScade1.Text) Or Not IsDate(txtScade2.Text) Or Not IsDate(txtScade3.Text) Then
                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(94378), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                txtDataDoc.Focus()
                resultCode = 99
                _suppressValidation = False
                Exit Sub
            End If

            ' lineCount is the index of the last filled slot; the arrays are written from 1, so
            ' slot 0 is never used by this method.
            lineCount = 0
            rowPos = 0

            With flexFatture

                ' The body runs once before the test. Because the test is rowPos < RowCount,
                ' the last grid row is copied too. Rows with a blank code are skipped and not
                ' counted, so the arrays stay packed from index 1.
                Do
                    rowCode = Trim(.TextMatrix(rowPos, 0))
                    If Trim(rowCode) <> "" Then
                        lineCount = lineCount + 1
                        ' Field5 is always five blanks, which fills exactly its five-character
                        ' slot in the line text built for each page.
                        _invoiceRows(lineCount).Field5 = Space(5)
                        _invoiceRows(lineCount).Field1 = .TextMatrix(rowPos, 0)
                        _invoiceRows(lineCount).Field2 = .TextMatrix(rowPos, 1)
                        ' Field12 is the column 2 value after decimal normalization, the same
                        ' column that later feeds the item quantity update.
                        _invoiceRows(lineCount).Field12 = Formatting.AmountFormatter.NormalizeDecimalText((.TextMatrix(rowPos, 2)))
                        _invoiceRows(lineCount).Field6 = .TextMatrix(rowPos, 3)
                        ' Field3 is column 5 rounded to 2 decimals, the same rounding used in the
                        ' zero-rate check above.
                        _invoiceRows(lineCount).Field3 = Formatting.AmountFormatter.RoundToDecimals(.TextMatrix(rowPos, 5), 2)
                        _invoiceRows(lineCount).Field4 = .TextMatrix(rowPos, 6)
                        refText = Trim(.TextMatrix(rowPos, 11))
                        ' Appending a space keeps Mid from returning an empty string when column
                        ' 11 is blank; if the first character matches entry 106, the amount is 500
                        ' plus column 12, so a column 12 of 22 stores 522.
                        If UCase(Mid(refText & Space(1), 1, 1)) = Resources2.StringTable.GetString2(106) Then
                            _amounts(lineCount) = 500 + Val(.TextMatrix(rowPos, 12))
                        Else
                            ' Otherwise column 11 itself is normalized and read as the line's
                            ' numeric amount.
                            _amounts(lineCount) = Val(Formatting.AmountFormatter.NormalizeDecimalText(.TextMatrix(rowPos, 11)))
                        End If
                        ' Column 13 gives the line quantity, later written through IntToText into
                        ' the per-slot quantity field.
                        _quantities(lineCount) = Val(.TextMatrix(rowPos, 13))
                        ' When column 6 reads as zero, column 7 is kept as trimmed text; when it
                        ' holds a number, column 7 is normalized as a decimal instead.
                        If Val(_invoiceRows(lineCount).Field4) = 0 Then
                            _invoiceRows(lineCount).Field10 = Trim(.TextMatrix(rowPos, 7))
                        Else
                            _invoiceRows(lineCount).Field10 = Formatting.AmountFormatter.NormalizeDecimalText(.TextMatrix(rowPos, 7))
                        End If
                        ' Column 4 is rounded to the number of decimals held in
                        ' SessionState.AppState.PaymentTermsDays rather than a fixed count.
                        _invoiceRows(lineCount).Field8 = Formatting.AmountFormatter.RoundToDecimals(.TextMatrix(rowPos, 4), SessionState.AppState.PaymentTermsDays)
                        ' Columns 9 and 10 become one-character flags: a zero value gives entry
                        ' 1580, any other value gives entry 16796.
                        If Val(.TextMatrix(rowPos, 9)) = 0 Then
                            _invoiceRows(lineCount).Field7 = Resources2.StringTable.GetString2(1580)
                        Else
                            _invoiceRows(lineCount).Field7 = Resources2.StringTable.GetString2(16796)
                        End If
                        If Val(.TextMatrix(rowPos, 10)) = 0 Then
                            _invoiceRows(lineCount).Field11 = Resources2.StringTable.GetString2(1580)
                        Else
                            _invoiceRows(lineCount).Field11 = Resources2.StringTable.GetString2(16796)
                        End If
                    End If
                    rowPos = rowPos + 1
                Loop While rowPos < .RowCount
            End With
            ' Every grid row had a blank code, so there is nothing to save.
            If lineCount = 0 Then
                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(59302), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                resultCode = 99
                _suppressValidation = False
                Exit Sub
            End If


            '____________________ CHECK TOT SCAD = TOT FATT _______________________
            installmentSum = 0
            ' Only installments whose box is checked add to the sum; unchecked ones count as 0
            ' even when their amount box holds a figure.
            For installmentIndex = 0 To 3
                installment = 0
                If installmentIndex = 0 And chkScade0.Checked Then installment = Val(Formatting.AmountFormatter.NormalizeDecimalText(txtRataScad0.Text))
                If installmentIndex = 1 And chkScade1.Checked Then installment = Val(Formatting.AmountFormatter.NormalizeDecimalText(txtRataScad1.Text))
                If installmentIndex = 2 And chkScade2.Checked Then installment = Val(Formatting.AmountFormatter.NormalizeDecimalText(txtRataScad2.Text))
                If installmentIndex = 3 And chkScade3.Checked Then installment = Val(Formatting.AmountFormatter.NormalizeDecimalText(txtRataScad3.Text))
                installmentSum = installmentSum + installment
            Next installmentIndex
            ' txtNetto was refreshed by RecalculateTotals above, so the comparison uses current
            ' figures.
            netTotal = Val(Formatting.AmountFormatter.NormalizeDecimalText(txtNetto.Text))

            difference = Math.Round(installmentSum - netTotal, 2).ToString

            ' The check is skipped when no installment amount is present (sum 0), and it fails
            ' only if the rounded figures differ and the difference is over 0.05; for example
            ' installments of 60.00 and 40.03 against a net of 100.00 give a difference of 0.03
            ' and pass.
            If installmentSum <> 0 And Math.Round(installmentSum, 2) <> Math.Round(Val(Formatting.AmountFormatter.NormalizeDecimalText(txtNetto.Text)), 2) And Math.Abs(Val(difference)) > 0.05 Then
                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(91918) & difference & Resources2.StringTable.GetString2(92044), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                resultCode = 99
                _suppressValidation = False
                Exit Sub
            End If
            '____________________ CHECK TOT SCAD = TOT FATT _______________________

            DeductInvoiceAmounts()
            ' pageStart is the first line index of the current page record and pageNumber its
            ' sequence number; both advance together at the end of each page.
            pageStart = 1
            pageNumber = 1
            ' A new progressive number is drawn only when no attachment code is set yet and
            ' _attachmentPath names an existing file; in every other case the current
            ' AttachmentFile value is kept.
            If Trim(AttachmentFile) = "" Then
                If _attachmentPath <> "" Then
                    If System.IO.File.Exists(_attachmentPath) Then
                        attachmentCode = AmountTools.AppHelpers.NextProgressiveNumber()
                    Else
                        attachmentCode = AttachmentFile
                    End If
                Else
                    attachmentCode = AttachmentFile
                End If
            Else
                attachmentCode = AttachmentFile
            End If
            ' ModeIndex 1 to 4 chooses which table is opened; the Select inside the page loop must
            ' pick the matching work area for the same mode, so both lists have to change
            ' together.
            Select Case ModeIndex
                Case 1
                    Data.BatchRunner.OpenReportExtraColumnADTable(Resources2.StringTable.GetString2(70), True)
                Case 2
                    Data.BatchRunner.AcquireOrderLock(Resources2.StringTable.GetString2(70))
                Case 3
                    Data.BatchRunner.OpenReportExtraColumnAPTable(Resources2.StringTable.GetString2(70), True)
                Case 4
                    Data.BatchRunner.RunScanSequence(Resources2.StringTable.GetString2(70), True)
            End Select

            '_________________________________________________________ MIRO SE ESISTE IL N° FT DA AGGIORNARE
            '_________________________________________________________ SE GIA' ESISTE LO CANCELLO
            Do While Apollo.ApolloAPI.sx_Seek(_txtNumFT.Text)
                ' Each pass removes one record with this document number and packs the table; the
                ' loop ends once the seek no longer finds the number.
                Apollo.ApolloAPI.sx_Delete()
                Apollo.ApolloAPI.sx_Pack()
            Loop
            Apollo.ApolloAPI.sx_Pack()
            '________________________ AGGIORNO IL NUOVO DOC
            invoiceNumber = _txtNumFT.Text
            ' After the empty-grid check above lineCount is at least 1 here, so at least one page
            ' record is appended.
            If lineCount > 0 Then
                ' A record still found under the number stops the save with a message and closes
                ' every open area before leaving.
                If Apollo.ApolloAPI.sx_Seek(invoiceNumber) Then
                    QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(97452) & invoiceNumber, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                    Apollo.ApolloAPI.sx_CloseAll()
                    resultCode = 99
                    _suppressValidation = False
                    Exit Sub
                End If
                ' One record per page: with 32 lines pageStart runs 1, 16, 31 and pageNumber 1, 2,
                ' 3; after the third page pageStart is 46, which exceeds 32 and ends the loop.
                Do
                    ' The work area is selected again on each pass so the append always lands in
                    ' the table opened for this mode.
                    Select Case ModeIndex
                        Case 1
                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnADArea)
                        Case 2
                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.Setting68)
                        Case 3
                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAEArea)
                        Case 4
                            Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ScanCursor)
                    End Select
                    Apollo.ApolloAPI.sx_AppendBlank()
                    ' Every header field is written again on each page record, so only the page
                    ' number and the line slots differ between records of one document.
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(29592), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(94598)))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(29616), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(invoiceNumber))
                    ' The page number is formatted through FormatPaddedValue with width 2 before
                    ' storing.
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(29632), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Formatting.AmountFormatter.FormatPaddedValue(CStr(pageNumber), 2)))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(29648), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCliente.Text))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(29926), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(mskDeskConto.Text))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(91086), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(mskDeskContoExtra.Text))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(91106), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_txtIndirizzo_0.Text))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(91130), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_txtIndirizzo_1.Text))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(91154), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_txtIndirizzo_2.Text))
                    ' A blank path together with _attachmentRemoved stores an empty attachment
                    ' code; otherwise the code chosen above is stored.
                    If Trim(_attachmentPath) = "" And _attachmentRemoved = True Then
                        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(97532), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(""))
                    Else
                        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(97532), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(attachmentCode))
                    End If
                    ' The deferred-VAT box takes precedence: when it is checked entry 16796 is
                    ' stored even if split payment is also checked, split payment alone stores
                    ' entry 106, and neither stores entry 1580.
                    If chkIVAEsigDiff.CheckState = CheckState.Checked Then
                        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77356), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(16796)))
                    ElseIf chkSplitPayment.CheckState = CheckState.Checked Then
                        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77356), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(106)))
                    Else
                        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77356), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(1580)))
                    End If
                    ceeCode = Trim(UCase(CeeCodeBox.Text))
                    ' A blank CEE code is replaced by entry 360 so the field is never stored
                    ' empty.
                    If ceeCode = "" Then ceeCode = Resources2.StringTable.GetString2(360)
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(94630), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(ceeCode))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(91178), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtDestina0.Text))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(91198), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtDestina1.Text))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(91218), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtIndirizzoDesti0.Text))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(91240), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtIndirizzoDesti1.Text))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(91262), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtIndirizzoDesti2.Text))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(91284), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtID_Desti.Text))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(94650), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtDataSped.Text))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(85936), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(cmbVettore.Text))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(90406), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(cmbPagamento.Text))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(90428), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodPagamento.Text))
                    Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(94734), Val(Formatting.AmountFormatter.NormalizeDecimalText(txtRataScad0.Text)))
                    Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(94756), Val(Formatting.AmountFormatter.NormalizeDecimalText(txtRataScad1.Text)))
                    Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(94778), Val(Formatting.AmountFormatter.NormalizeDecimalText(txtRataScad2.Text)))
                    Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(94800), Val(Formatting.AmountFormatter.NormalizeDecimalText(txtRataScad3.Text)))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(94670), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Space(8)))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(94686), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Space(8)))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(94702), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Space(8)))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(94718), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Space(8)))
                    Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(94734), 0)
                    Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(94756), 0)
                    Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(94778), 0)
                    Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(94800), 0)
                    ' Checked installments are packed into consecutive numbered fields; if only
                    ' boxes 0 and 2 are checked, field 1 gets installment 0 and field 2 gets
                    ' installment 2, and nothing is written to fields 3 and 4.
                    slot = 1
                    For installmentIndex = 0 To 3
                        ' Both field names are built from slot at the top of the pass, before any
                        ' increment, so each checked installment uses the current free slot.
                        amountField = Resources2.StringTable.GetString2(91760) & slot.ToString
                        dateField = Resources2.StringTable.GetString2(94842) & slot.ToString
                        If installmentIndex = 0 And chkScade0.Checked Then
                            Apollo.ApolloAPI.sx_Replace(dateField, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtScade0.Text))
                            Apollo.ApolloAPI.sx_PutDouble(amountField, Val(Formatting.AmountFormatter.NormalizeDecimalText(txtRataScad0.Text)))
                            slot = slot + 1
                        End If
                        If installmentIndex = 1 And chkScade1.Checked Then
                            Apollo.ApolloAPI.sx_Replace(dateField, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtScade1.Text))
                            Apollo.ApolloAPI.sx_PutDouble(amountField, Val(Formatting.AmountFormatter.NormalizeDecimalText(txtRataScad1.Text)))
                            slot = slot + 1
                        End If
                        If installmentIndex = 2 And chkScade2.Checked Then
                            Apollo.ApolloAPI.sx_Replace(dateField, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtScade2.Text))
                            Apollo.ApolloAPI.sx_PutDouble(amountField, Val(Formatting.AmountFormatter.NormalizeDecimalText(txtRataScad2.Text)))
                            slot = slot + 1
                        End If
                        If installmentIndex = 3 And chkScade3.Checked Then
                            Apollo.ApolloAPI.sx_Replace(dateField, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtScade3.Text))
                            Apollo.ApolloAPI.sx_PutDouble(amountField, Val(Formatting.AmountFormatter.NormalizeDecimalText(txtRataScad3.Text)))
                            slot = slot + 1
                        End If
                    Next installmentIndex
                    ' The document type field stores entry 54286 when optFattura is selected and
                    ' entry 94856 otherwise.
                    If optFattura.Checked Then
                        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(61138), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(54286)))
                    Else
                        Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(61138), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(94856)))
                    End If

                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(29676), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtDataDoc.Text))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(90406), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(cmbPagamento.Text))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(29694), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtNOTE1.Text))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(91306), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtNOTE2.Text))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(91320), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtNOTE3.Text))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(90448), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(cmbCausaliTrasporto.Text))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(90464), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(cmbAspettoBeni.Text))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(90482), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtModalitaTrasporto.Text))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(45670), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtPesoNetto.Text))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(45692), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtPesoLordo.Text))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(94864), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtFirmaDestinatario.Text))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(94888), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtOraSpediz.Text))
                    ' Going through Val means non-numeric text in the total quantity box is stored
                    ' as "0".
                    totalQtyText = Val(Formatting.AmountFormatter.NormalizeDecimalText(TotalQuantityBox.Text)).ToString
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(94822), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(totalQtyText))
                    Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(56436), Val(txtChange_Val.Text))
                    ' Each page holds line slots 1 to 16 and covers lines pageStart to pageStart +
                    ' 14, as the start moves by 15; slot 16 and slots past lineCount are not written.
                    For lineIndex = pageStart To pageStart + 14
                        If lineIndex <= lineCount Then
                            slotNumber = 1 + (lineIndex - pageStart)
                            ' Each line is packed into a fixed-width record of 167 characters;
                            ' every part is padded with spaces and then cut to its width, so
                            ' longer values are truncated.
                            lineText = Mid(_invoiceRows(lineIndex).Field1 & Space(13), 1, 13) &
                                Mid(_invoiceRows(lineIndex).Field2 & Space(70), 1, 70) &
                                Mid(_invoiceRows(lineIndex).Field3 & Space(16), 1, 16) &
                                Mid(_invoiceRows(lineIndex).Field4 & Space(10), 1, 10) &
                                Mid(_invoiceRows(lineIndex).Field5 & Space(5), 1, 5) &
                                Mid(_invoiceRows(lineIndex).Field6 & Space(5), 1, 5) &
                                Mid(_invoiceRows(lineIndex).Field7 & Space(1), 1, 1) &
                                Mid(_invoiceRows(lineIndex).Field8 & Space(16), 1, 16) &
                                Mid(_invoiceRows(lineIndex).Field10 & Space(16), 1, 16) &
                                Mid(_invoiceRows(lineIndex).Field9 & Space(7), 1, 7) &
                                Mid(_invoiceRows(lineIndex).Field11 & Space(1), 1, 1) &
                                Mid(_invoiceRows(lineIndex).Field12 & Space(7), 1, 7)

                            ' The line text and quantity field names take the slot number
                            ' formatted with the format string in entry 498, while the amount
                            ' field uses the plain number.
                            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(29806) & slotNumber.ToString(Resources2.StringTable.GetString2(498)), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(lineText))
                            Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(29994) & slotNumber.ToString, _amounts(lineIndex))
                            Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(29026) & slotNumber.ToString(Resources2.StringTable.GetString2(498)), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Formatting.AmountFormatter.IntToText(_quantities(lineIndex))))
                        End If
                    Next lineIndex
                    ' The first two characters of the bank account choice give the zone number, so
                    ' text starting with "03" gives 3; blank or non-numeric text gives 0, which is
                    ' replaced by 1.
                    zoneIndex = Val(Mid(UCase(cmbContoBancarioPG.Text & Space(1)), 1, 2))
                    If zoneIndex = 0 Then zoneIndex = 1
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(91334), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(zoneIndex.ToString.Trim))
                    Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(94910), Val(Formatting.AmountFormatter.NormalizeDecimalText(txtTotSconto.Text)))
                    Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(94932), _weightFactor)
                    Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(30010), Val(Formatting.AmountFormatter.NormalizeDecimalText(txtNonImponibile.Text)))
                    Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(28908), Val(Formatting.AmountFormatter.NormalizeDecimalText(txtIVA.Text)))
                    Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(30032), Val(Formatting.AmountFormatter.NormalizeDecimalText(txtImponibile.Text)))
                    Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(30056), Val(Formatting.AmountFormatter.NormalizeDecimalText(txtTotFattura.Text)))
                    ''____________________________________ IMPORTI
                    Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(91512), Val(Formatting.AmountFormatter.NormalizeDecimalText(txtRitenuta.Text)))
                    Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(91532), Val(Formatting.AmountFormatter.NormalizeDecimalText(txtContributi.Text)))
                    Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(91556), Val(Formatting.AmountFormatter.NormalizeDecimalText(txtRivalsa.Text)))
                    Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(91574), Val(Formatting.AmountFormatter.NormalizeDecimalText(txtNetto.Text)))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(91588), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtAliqRitAcc.Text))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(91606), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtAliqRivalsa.Text))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(91624), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtAliqContrib.Text))

                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(91072), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtDataDoc.Text))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(29970), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtPIVA.Text))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(29946), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodFiscale.Text))
                    ' These six totals come from form fields set elsewhere in the class rather
                    ' than from the text boxes read above.
                    Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(91488), _vatAmount)
                    Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(91664), _totalAmount)
                    Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(91688), _taxableAmount)
                    Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(94956), _discountAmount)
                    Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(94980), _contributionAmount)
                    Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(95004), _withholdingAmount)
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(91646), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtAliqIVA.Text))
                    ' CShort throws an OverflowException if lineCount ever exceeds 32767.
                    Apollo.ApolloAPI.sx_PutInteger(Resources2.StringTable.GetString2(29818), CShort(lineCount))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(59848), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_lastPaymentCode))
                    ''___________________________________________________________Assoggettamento Rivalsa
                    rivalsaFlags = Resources2.StringTable.GetString2(36966)
                    contribFlags = Resources2.StringTable.GetString2(36966)
                    ' Both flag strings start from entry 36966 and have single positions
                    ' overwritten with entry 16796: positions 1 to 3 for rivalsa and positions 1
                    ' and 2 for contributions.
                    If chkRivRit.Checked = True Then Mid(rivalsaFlags, 1, 1) = Resources2.StringTable.GetString2(16796)
                    If chkRivIVA.Checked = True Then Mid(rivalsaFlags, 2, 1) = Resources2.StringTable.GetString2(16796)
                    If chkRivContrib.Checked = True Then Mid(rivalsaFlags, 3, 1) = Resources2.StringTable.GetString2(16796)
                    If chkContriRit.Checked = True Then Mid(contribFlags, 1, 1) = Resources2.StringTable.GetString2(16796)
                    If chkContrIVA.Checked = True Then Mid(contribFlags, 2, 1) = Resources2.StringTable.GetString2(16796)

                    ' The contribution treatment flag defaults to entry 1580 and becomes entry
                    ' 16796 only when its box is checked.
                    contribTreatment = Resources2.StringTable.GetString2(1580)

                    If chkTrattContrib.Checked = True Then contribTreatment = Resources2.StringTable.GetString2(16796)
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(91712), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(contribFlags))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(91736), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(rivalsaFlags))
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(77498), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(contribTreatment))
                    Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(77926), Val(Formatting.AmountFormatter.NormalizeDecimalText(txtAliqRifContrib.Text)))
                    Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(77950), Val(Formatting.AmountFormatter.NormalizeDecimalText(txtAliqRifRivalsa.Text)))
                    Apollo.ApolloAPI.sx_PutDouble(Resources2.StringTable.GetString2(77902), Val(Formatting.AmountFormatter.NormalizeDecimalText(txtAliqRifRitenuta.Text)))
                    ' Each page record is committed on its own before the next one is appended.
                    Apollo.ApolloAPI.sx_Commit()

                    ' Steps of 15 match the line range of one page, so no line is written twice or
                    ' skipped.
                    pageStart = pageStart + 15
                    pageNumber = pageNumber + 1


                    If pageStart > lineCount Then
                        Exit Do
                    End If

                Loop
            End If

            ' Closes the area that holds the document records before the zone table is opened.
            Apollo.ApolloAPI.sx_Close()


            '-----------------------------------------------------------GUARDO IL DESCRITTORE E MI ASSEGNO LA ZONA
            zoneIndex = Val(Mid(UCase(cmbContoBancarioPG.Text & Space(1)), 1, 2))
            If zoneIndex = 0 Then zoneIndex = 1

            Data.BatchRunner.RunUnorderedBatch("", True)

            ' The zone number is used directly as a record number in the table opened by
            ' RunUnorderedBatch; its five fields are read trimmed, and the fourth goes through
            ' DecodeField.
            Apollo.ApolloAPI.sx_Go(zoneIndex)
            zoneValue1 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(9270)).Trim
            zoneValue2 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(9280)).Trim
            zoneValue3 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(93864)).Trim
            zoneValue4 = CodeValues.DataHelper.DecodeField(Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(9258)).Trim)
            zoneValue5 = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(85588)).Trim

            ' Closed before the optional updates below, which may open their own tables.
            Apollo.ApolloAPI.sx_Close()

            ' These updates run only when the withholding or surcharge flags are set, and only
            ' after the document records are saved.
            If _hasWithholding Then ApplyBalanceUpdates()
            If _hasSurcharge Then ReverseDocumentQuantities()

            With flexFatture
                ' Opens the item table once for the whole grid loop; the work area is selected
                ' again before each seek.
                Data.BatchRunner.OpenReportExtraColumnAFTable(Resources2.StringTable.GetString2(70), True)
                For itemIndex = 0 To .RowCount - 1
                    ' The code is padded or cut to 13 characters, the same width the code has in
                    ' the line text.
                    itemCode = Mid(Trim(.TextMatrix(itemIndex, 0)) & Space(13), 1, 13)
                    quantity = 0
                    ' Blank rows and rows coded with entries 31160 or 30530 do not change item
                    ' quantities.
                    If Trim(itemCode) <> "" And Trim(itemCode) <> Trim(Resources2.StringTable.GetString2(31160)) And Trim(itemCode) <> Trim(Resources2.StringTable.GetString2(30530)) Then
                        quantity = Val(Formatting.AmountFormatter.NormalizeDecimalText(.TextMatrix(itemIndex, 2)))
                        Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
                        If Apollo.ApolloAPI.sx_Seek(itemCode) Then
                            ' optFattura picks which per-mode field is increased: entry 61256 or
                            ' 61206 followed by the ModeIndex digits, so mode 2 uses the name
                            ' ending in "2".
                            If optFattura.Checked Then
                                invoicedField = Resources2.StringTable.GetString2(61256) & Trim(ModeIndex.ToString)
                                currentQty = Apollo.ApolloAPI.sx_GetDouble(invoicedField)
                                ' The grid quantity is added to the stored value and rounded to 2
                                ' decimals; a stored 10.5 plus 2.25 becomes 12.75.
                                Apollo.ApolloAPI.sx_PutDouble(invoicedField, Math.Round(currentQty + quantity, 2))
                            Else
                                deliveredField = Resources2.StringTable.GetString2(61206) & Trim(ModeIndex.ToString)
                                currentQtyObj = Apollo.ApolloAPI.sx_GetDouble(deliveredField)
                                Apollo.ApolloAPI.sx_PutDouble(deliveredField, Math.Round(currentQtyObj + quantity, 2))
                            End If
                            ' Each item change is committed right away, so items already updated
                            ' keep their new quantity even if a later row is missing.
                            Apollo.ApolloAPI.sx_Commit()
                        Else
                            ' A missing item only produces an information message; the loop
                            ' continues with the next row.
                            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(61274) & itemCode, MsgBoxStyle.Information, Resources2.StringTable.GetString2(53912))
                        End If
                    End If
                Next

                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
                Apollo.ApolloAPI.sx_Close()
            End With
            ' Calls the three-argument overload with the saved number, the client note and
            ' ModeIndex formatted with the format string in entry 1580.
            ExportInvoices(invoiceNumber, SessionState.AppState.ClientNote, ModeIndex.ToString(Resources2.StringTable.GetString2(1580)))

            ' And binds tighter than Or here, so the document is saved when a code exists and
            ' either the path is non-blank or the attachment was removed with a blank path.
            If Trim(attachmentCode) <> "" Then
                If Trim(_attachmentPath) = "" And _attachmentRemoved = True Or Trim(_attachmentPath) <> "" Then
                    AmountTools.AppHelpers.SaveDocument(_attachmentPath, attachmentCode)
                End If
            End If


            ' The customer record is touched only when _agentCode differs from _bankName; the
            ' agent text is padded with 50 spaces before storing.
            If _agentCode <> _bankName Then
                '_____________________________________ AGGIORNO IL FILE DEL CLIENTE
                customerCode = Trim(txtCliente.Text)
                Data.BatchRunner.RunOrderedPageBatch(Resources2.StringTable.GetString2(70), True)
                ' An unknown customer code is passed over quietly, and the table is closed either
                ' way.
                If Apollo.ApolloAPI.sx_Seek(customerCode) Then
                    agentText = _agentCode & Space(50)
                    Apollo.ApolloAPI.sx_Replace(Resources2.StringTable.GetString2(94010), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(agentText))
                    Apollo.ApolloAPI.sx_Commit()
                End If
                Apollo.ApolloAPI.sx_Close()
            End If


            ' The same key, the document number followed by entry 330, is passed to all four
            ' ScheduleHelper calls.
            docKey = invoiceNumber & Resources2.StringTable.GetString2(330)
            Lookup.ScheduleHelper.UpdateRecordsByKey(ModeIndex, docKey)
            ' The parentheses pass each grid as an expression, so even a ByRef parameter cannot
            ' replace the form's own grid variable.
            Lookup.ScheduleHelper.SaveGridItems(ModeIndex, docKey, (flexPreventivi))      '________________AGGIORNA FILE PREVENTIVI
            Lookup.ScheduleHelper.UpdateRecordsByCode(ModeIndex, docKey)
            Lookup.ScheduleHelper.SaveGridRecords(ModeIndex, docKey, (flexOrdini))      '______________________ AGGIORNA FILE ORDINI

            orderCount = 0
            lastOrderRef = ""
            lastOrderPeriod = ""

            ' Counts order rows of the type matching entry 8578 that have a non-blank reference,
            ' keeping the last reference found and characters 9 and 10 of its date column.
            For rowIndex = 0 To flexOrdini.RowCount - 1
                ' orderType is an Integer, so column 0 is read as a number; blank or non-numeric text gives 0.
                orderType = Val(Trim(flexOrdini.TextMatrix(rowIndex, 0)))
                orderRef = Trim(flexOrdini.TextMatrix(rowIndex, 1))
                orderDate = flexOrdini.TextMatrix(rowIndex, 2)
                If orderType = Resources2.StringTable.GetString2(8578) And orderRef <> "" Then
                    orderCount = orderCount + 1
                    lastOrderRef = orderRef
                    lastOrderPeriod = Mid(orderDate, 9, 2)
                End If
            Next rowIndex
            ' Reached only when every check passed and every record was written; resultCode 1
            ' reports that success to the caller.
            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(29838), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
            resultCode = 1
            _suppressValidation = False
        End Sub

    End Class
End Namespace
