' Saves the invoice shown on the form in a series of steps. It checks the grid and header fields
' and copies the non-blank grid rows into `_invoiceRows`. It then deletes and rewrites the
' invoice's records in the table chosen by `OperationMode`, with 15 rows per record. After that it
' rebuilds the matching records in the table opened by `OpenReportExtraColumnBITable` and adds
' each row's column 2 value to its article record. Finally it calls the schedule, balance and
' declaration helpers. The `sx_` calls act on whichever work area was last opened or selected, so
' the order of the open, select, seek, replace and commit calls decides which table each field
' lands in.
Imports Apollo.ApolloAPI
Imports QuickMastro
Imports Resources2.StringTable
Imports Formatting
Imports ApolloFormatting
Imports Data
Imports SessionState
Imports CodeValues
Imports AmountTools
Imports Lookup
Imports ControlTheming

Namespace InvoiceEntry4
Partial Friend Class InvoiceForm
	Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' `result` is 99 after any failed check and 1 after a complete save. `SkipDateValidation` is
    ''' set to True for the whole save, and each return shown here sets it back to False.
    ''' </summary>
    Private Sub SaveInvoice(ByRef result As Integer)

        ' Every early exit below repeats the reset of this flag, so any new exit path must also
        ' set it back to False.
        SkipDateValidation = True

        ' Runs before any other check. A grid row whose trimmed code equals `GetString2(31160)`
        ' must have a nonzero price in column 5 after rounding to 2 decimals, unless its column 11
        ' value is exactly 100. For example, a price of 0.004 rounds to 0 and is rejected with a
        ' discount of 50, but accepted with 100.
        For z = 0 To flexFatture.RowCount - 1
            Dim rowCode As String = Trim(flexFatture.TextMatrix(z, 0))
            If rowCode = Trim(CStr(GetString2(31160))) Then

                Dim priceText As String = AmountFormatter.RoundToDecimals(CStr(flexFatture.TextMatrix(z, 5)), 2)
                priceText = Val(priceText)
                Dim discountText As String = Val(flexFatture.TextMatrix(z, 11))
                If priceText = 0 And discountText <> 100 Then
                    MsgBoxOverrides.MsgBox(GetString2(97206) & rowCode, vbCritical, GetString2(1720))
                    result = 99
                    SkipDateValidation = False
                    Exit Sub
                End If

            End If
        Next z
        ' Runs before the totals text boxes (`txtNetto` and the others) are read by the
        ' installment check and written into the records.
        RecalculateInvoiceTotals(False)
        If Trim(txtCliente.Text) = "" Then
            MsgBoxOverrides.MsgBox(GetString2(29288), vbCritical, GetString2(1720))
            result = 99
            SkipDateValidation = False
            Exit Sub
        End If
        If IsDate(txtDataDoc.Text) = False Then
            MsgBoxOverrides.MsgBox(GetString2(29392), vbExclamation + vbOKOnly, GetString2(1720))
            txtDataDoc.Focus()
            result = 99
            SkipDateValidation = False
            Exit Sub
        End If
        ' All four due-date boxes must hold a parseable date even when their checkbox is cleared.
        ' Focus goes to the document date box, not to the failing due date.
        If IsDate(txtScade0.Text) = False Or IsDate(txtScade1.Text) = False Or IsDate(txtScade2.Text) = False Or IsDate(txtScade3.Text) = False Then
            MsgBoxOverrides.MsgBox(GetString2(94378), vbExclamation + vbOKOnly, GetString2(1720))
            txtDataDoc.Focus()
            result = 99
            SkipDateValidation = False
            Exit Sub
        End If

        ' When deferred VAT is checked, `LoadInvoiceRows` runs before the grid is copied below.
        If Me.chkIVAEsigDiff.Checked Then
            LoadInvoiceRows()
        End If


        ' Earlier records for this customer, invoice number, mode and `AppState.ClientNote` are
        ' removed only when a client code is set or a declaration of intent number is typed.
        If _clientCode <> "" Or txtDichiarazioneIntento.Text.Trim <> "" Then
            AppUtilities.RemoveMatchingRecords(txtCliente.Text, InvoiceNumberTextBox.Text, OperationMode, AppState.ClientNote, "")
        End If

        ' Sums the column 5 price (Field3) of each row whose VAT class has the nature
        ' `GetString2(110200)`. `ValidateInvoice` receives the sum.
        Dim IVAImponSplit As Decimal = 0


        Dim k As Integer
        Dim RowIndex As Integer

        Dim ccn As String

        ' `_rowIndex` becomes the count of copied rows. The paging loop uses it as its upper
        ' bound, and it is stored as a field in every page record.
        _rowIndex = 0

        k = 0
        RowIndex = 0


        ' Copies non-blank grid rows into _invoiceRows from index 1 with no gaps, and _rowIndex
        ' ends as their count. Row 0 is read before any bound test. The loop exits once RowIndex
        ' reaches RowCount, so the grid's last row is copied too.
        While True

            ccn = Trim(flexFatture.TextMatrix(RowIndex, 0))


            If Trim(ccn) <> "" Then
                _rowIndex = _rowIndex + 1
                ' Field5 is always five spaces, so that slot of the fixed-width row line is blank.
                _invoiceRows(_rowIndex).Field5 = Space(5)
                _invoiceRows(_rowIndex).Field1 = flexFatture.TextMatrix(RowIndex, 0)
                _invoiceRows(_rowIndex).Field2 = flexFatture.TextMatrix(RowIndex, 1)
                _invoiceRows(_rowIndex).Field12 = AmountFormatter.NormalizeDecimalText(flexFatture.TextMatrix(RowIndex, 2))
                _invoiceRows(_rowIndex).Field6 = flexFatture.TextMatrix(RowIndex, 3)
                ' Field3 holds the column 5 price rounded to 2 decimals, kept as text.
                _invoiceRows(_rowIndex).Field3 = AmountFormatter.RoundToDecimals(CStr(flexFatture.TextMatrix(RowIndex, 5)), 2)
                _invoiceRows(_rowIndex).Field4 = CStr(flexFatture.TextMatrix(RowIndex, 6))
                ' `FindIndex` returns -1 when no VAT class has the column 6 code, and such rows
                ' add nothing to the split total.
                Dim PosizioneIVA As Integer = _vatClasses.FindIndex(Function(x) x.sCodIVA = _invoiceRows(_rowIndex).Field4)
                If PosizioneIVA >= 0 Then
                    If _vatClasses(PosizioneIVA).sNatura = GetString2(110200) Then 'NATURA = SPLIT
                        IVAImponSplit += Val(_invoiceRows(_rowIndex).Field3)
                    End If
                End If
                ' `Space(1)` is appended so that an empty code still gives a one-character string
                ' to compare. A code starting with `GetString2(106)` stores 500 plus the column 12
                ' value, so 3 becomes 503. Any other code stores the numeric value of column 11,
                ' so 10 stays 10.
                Dim discountCode As String = Trim(flexFatture.TextMatrix(RowIndex, 11))
                If UCase(Mid(discountCode & Space(1), 1, 1)) = GetString2(106) Then
                    _rowAmounts(_rowIndex) = 500 + Val(CStr(flexFatture.TextMatrix(RowIndex, 12)))
                Else
                    _rowAmounts(_rowIndex) = Val(AmountFormatter.NormalizeDecimalText(flexFatture.TextMatrix(RowIndex, 11)))
                End If

                _rowPackageCounts(_rowIndex) = Val(CStr(flexFatture.TextMatrix(RowIndex, 13)))
                ' With a nonzero numeric VAT code in Field4, column 7 is normalised as a decimal.
                ' With a code whose `Val` is 0, such as one starting with a letter, the trimmed
                ' text is kept unchanged.
                If Val(_invoiceRows(_rowIndex).Field4) <> 0 Then
                    _invoiceRows(_rowIndex).Field10 = AmountFormatter.NormalizeDecimalText(CStr(flexFatture.TextMatrix(RowIndex, 7)))
                Else
                    _invoiceRows(_rowIndex).Field10 = Trim(CStr(flexFatture.TextMatrix(RowIndex, 7)))

                End If

                ' Column 4 is rounded to the number of decimals held in
                ' `AppState.PaymentTermsDays`.
                _invoiceRows(_rowIndex).Field8 = AmountFormatter.RoundToDecimals(CStr(flexFatture.TextMatrix(RowIndex, 4)), AppState.PaymentTermsDays)

                ' Rows whose code starts with the trimmed `GetString2(30530)` keep their code,
                ' description and flags, but all five numeric fields are blanked. This overrides
                ' the values set just above.
                If ccn.StartsWith(GetString2(30530).Trim) Then
                    _invoiceRows(_rowIndex).Field12 = ""
                    _invoiceRows(_rowIndex).Field8 = ""
                    _invoiceRows(_rowIndex).Field3 = ""
                    _invoiceRows(_rowIndex).Field10 = ""
                    _invoiceRows(_rowIndex).Field4 = ""
                End If

                ' Field7 and Field11 each hold one of two strings, chosen by whether column 9 or
                ' column 10 is numerically zero. Each takes a single character in the row line.
                If Val(CStr(flexFatture.TextMatrix(RowIndex, 9))) = 0 Then
                    _invoiceRows(_rowIndex).Field7 = GetString2(1580)
                Else
                    _invoiceRows(_rowIndex).Field7 = GetString2(16796)

                End If

                _invoiceRows(_rowIndex).Field9 = CStr(flexFatture.TextMatrix(RowIndex, 8))
                If Val(CStr(flexFatture.TextMatrix(RowIndex, 10))) = 0 Then
                    _invoiceRows(_rowIndex).Field11 = GetString2(1580)
                Else
                    _invoiceRows(_rowIndex).Field11 = GetString2(16796)
                End If

            End If

            RowIndex += 1
            If RowIndex < flexFatture.RowCount = False Then Exit While

        End While


        ' Only reached with no copied rows, so the paging code further down always has at least
        ' one row.
        If _rowIndex = 0 Then
            MsgBoxOverrides.MsgBox(GetString2(108698), vbCritical, GetString2(1720))
            result = 99
            SkipDateValidation = False
            Exit Sub
        End If

        ' Adds the amounts of the checked installments only, over exactly four passes (k = 0 to
        ' 3). With no installment checked, `Totale_Scadenza` stays 0.
        k = 0
        Dim Totale_Scadenza As Decimal
        Do While k <= 3
            Dim TotT As Decimal = 0

            If k = 0 And chkScade0.Checked = True Then TotT = Val(AmountFormatter.NormalizeDecimalText(txtRataScad0.Text))
            If k = 1 And chkScade1.Checked = True Then TotT = Val(AmountFormatter.NormalizeDecimalText(txtRataScad1.Text))
            If k = 2 And chkScade2.Checked = True Then TotT = Val(AmountFormatter.NormalizeDecimalText(txtRataScad2.Text))
            If k = 3 And chkScade3.Checked = True Then TotT = Val(AmountFormatter.NormalizeDecimalText(txtRataScad3.Text))

            Totale_Scadenza += TotT

            k += 1
            If k > 3 Then Exit Do

        Loop


        ' The `txtContributi` amount goes to exactly one of the two withholdings, and the other is
        ' zero. `ImponibilePagInizio` is therefore always `txtNetto` minus `txtContributi`,
        ' whichever option is selected.
        Dim RitenutaAcconto As Decimal = Val(AmountFormatter.NormalizeDecimalText(txtContributi.Text))
        Dim RitenutaENASARCO As Decimal = 0
        If optENASARCO.Checked = True Then
            RitenutaENASARCO = RitenutaAcconto
            RitenutaAcconto = 0
        End If

        Dim ImponibilePagInizio As Decimal = (Val(AmountFormatter.NormalizeDecimalText(txtNetto.Text)) - RitenutaAcconto - RitenutaENASARCO)

        Dim ImponibilePag As String = Math.Round(Totale_Scadenza - ImponibilePagInizio, 2).ToString

        ' The check is skipped when no installment is checked, or when the installments equal the
        ' net total after rounding. Otherwise they must equal net minus contributions within 0.05.
        ' With net 1000 and contributions 40, installments of 960 pass, 1000 pass, and 950 are
        ' rejected with a difference of -10 in the message.
        If Totale_Scadenza <> 0 And Math.Round(Totale_Scadenza, 2) <> Math.Round(Val(AmountFormatter.NormalizeDecimalText(txtNetto.Text)), 2) Then
            If Math.Abs(Math.Round(Totale_Scadenza - ImponibilePagInizio, 2)) > 0.05D Then
                MsgBoxOverrides.MsgBox(GetString2(91918) & ImponibilePag & GetString2(92044), vbCritical, GetString2(1720))
                result = 99
                SkipDateValidation = False
                Exit Sub
            End If
        End If

        Dim DataFCDT As String
        Dim DAPG As String


        ' `DAPG` holds `GetString2(360)`, or `GetString2(106)` when a declaration of intent is
        ' checked or typed. In that second case `ValidateInvoice` must succeed, and on failure all
        ' open areas are closed before returning.
        DAPG = GetString2(360)
        If chkDichiarazioneIntento.Checked = True Or txtDichiarazioneIntento.Text.Trim <> "" Then
            DAPG = GetString2(106)

            If ValidateInvoice(IVAImponSplit) = False Then
                sx_CloseAll()
                result = 99
                SkipDateValidation = False
                Exit Sub
            End If

        End If


        DataFCDT = Trim(txtDataDichiarazione.Text)
        Dim DIDT As String = Trim(txtDichiarazioneIntento.Text)


        ' Keeps characters 1 to 2, 4 to 5 and 7 to 10 and drops the separators at positions 3 and
        ' 6, giving an 8-character compact date.
        If DataFCDT <> "" Then
            DataFCDT = Mid(DataFCDT, 1, 2) & Mid(DataFCDT, 4, 2) & Mid(DataFCDT, 7, 4)
        End If



        ' Runs only after every check has passed and before any record is written.
        DeductInvoiceAmounts()

        ' `RigaPrezzo` is the first grid row written into the current record, and `RigaArticolo`
        ' is the record's page number.
        Dim RigaPrezzo As Integer = 1
        Dim RigaArticolo As Integer = 1

        Dim Cnfg As String

        ' With no attachment file and an agent code set, a new progressive number is taken only if
        ' a file exists at the `_agentCode` path. In all other cases `Cnfg` is `_attachmentFile`.
        ' `Cnfg` decides the attachment field written below and whether `SaveDocument` runs at the
        ' end.
        If Trim(_attachmentFile) = "" And _agentCode <> "" Then
            If IO.File.Exists(_agentCode) Then
                Cnfg = AppHelpers.NextProgressiveNumber()
            Else
                Cnfg = _attachmentFile
            End If
        Else
            Cnfg = _attachmentFile

        End If


        Dim enasarcoFlag As String = GetString2(360)
        If optENASARCO.Checked = True Then enasarcoFlag = GetString2(106)


        ' Modes 1 to 4 each open their own table. Any other mode opens nothing here, and the later
        ' `sx_` calls then act on whatever area is current.
        Select Case OperationMode
            Case 1
                BatchRunner.OpenReportExtraColumnAETable(GetString2(70), True)
            Case 2
                BatchRunner.OpenReportExtraColumnAATable(GetString2(70), True)
            Case 3
                BatchRunner.OpenReportExtraColumnASTable(GetString2(70), True)
            Case 4
                BatchRunner.OpenReportExtraColumnATTable(GetString2(70), True)
        End Select

        'Cancello tutto per quella fattura
        While True
            ' Seeks the invoice number repeatedly and deletes and packs each match. This removes
            ' every page record saved earlier for this invoice before the new pages are appended.
            If sx_Seek(InvoiceNumberTextBox.Text) <> 0 Then
                sx_Delete()
                sx_Pack()
            Else
                Exit While
            End If
        End While

        sx_Pack()

        Dim invoiceNumber As String = InvoiceNumberTextBox.Text

        If _rowIndex > 0 Then
            ' A match that remains after the delete loop stops the save with all areas closed.
            ' This happens before any new record is appended.
            If sx_Seek(invoiceNumber) <> 0 Then
                MsgBoxOverrides.MsgBox(GetString2(112234) & invoiceNumber, vbCritical, GetString2(1720))
                sx_CloseAll()
                result = 99
                SkipDateValidation = False
                Exit Sub
            End If


            ' Each pass appends one record holding the full header plus rows RigaPrezzo to
            ' RigaPrezzo+14 in slots 1 to 15. RigaPrezzo then advances by 15, and RigaArticolo
            ' numbers the records 01, 02 and so on. The loop ends once RigaPrezzo passes
            ' _rowIndex.
            While True
                ' The area is selected again on each pass because the previous pass ended with a
                ' commit on the same area, and `sx_AppendBlank` adds to whichever area is current.
                Select Case OperationMode
                    Case 1
                        sx_Select(BatchRunner.ReportExtraColumnAEArea)
                    Case 2
                        sx_Select(BatchRunner.ReportExtraColumnARArea)
                    Case 3
                        sx_Select(BatchRunner.ReportExtraColumnASArea)
                    Case 4
                        sx_Select(BatchRunner.ReportExtraColumnATArea)
                End Select
                sx_AppendBlank()
                ' Every text field is written with a length of 1024 from the bytes of the given
                ' string. Each page record repeats the full header, so any page can be read on its
                ' own.
                sx_Replace(GetString2(29592), 1024, ByteConverter.ToDefaultBytes(GetString2(94598)))
                sx_Replace(GetString2(29616), 1024, ByteConverter.ToDefaultBytes(invoiceNumber))
                sx_Replace(GetString2(29632), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatPaddedValue(RigaArticolo, 2)))

                sx_Replace(GetString2(29648), 1024, ByteConverter.ToDefaultBytes(txtCliente.Text))
                sx_Replace(GetString2(29926), 1024, ByteConverter.ToDefaultBytes(mskDeskConto.Text))
                sx_Replace(GetString2(91086), 1024, ByteConverter.ToDefaultBytes(mskDeskContoExtra.Text))
                sx_Replace(GetString2(91106), 1024, ByteConverter.ToDefaultBytes(_txtIndirizzo_0.Text))
                sx_Replace(GetString2(91130), 1024, ByteConverter.ToDefaultBytes(_txtIndirizzo_1.Text))
                sx_Replace(GetString2(91154), 1024, ByteConverter.ToDefaultBytes(_txtIndirizzo_2.Text))

                ' The attachment field is left empty when there is no agent code but an attachment
                ' is linked. Otherwise it receives `Cnfg`.
                If Trim(_agentCode) = "" And _isAttachmentLinked = True Then
                    sx_Replace(GetString2(97532), 1024, ByteConverter.ToDefaultBytes(""))
                Else
                    sx_Replace(GetString2(97532), 1024, ByteConverter.ToDefaultBytes(Cnfg))
                End If

                sx_Replace(GetString2(110414), 1024, ByteConverter.ToDefaultBytes(DAPG))
                sx_Replace(GetString2(110438), 1024, ByteConverter.ToDefaultBytes(DataFCDT))
                sx_Replace(GetString2(110460), 1024, ByteConverter.ToDefaultBytes(DIDT))
                sx_Replace(GetString2(73486), 1024, ByteConverter.ToDefaultBytes(enasarcoFlag)) 'ENASARCO/ Perc Cassa
                ' The three cases are exclusive. Deferred VAT gives `GetString2(16796)`, split
                ' payment without deferred VAT gives `GetString2(106)`, and neither gives
                ' `GetString2(1580)`.
                If chkIVAEsigDiff.CheckState = CheckState.Checked Then
                    sx_Replace(GetString2(77356), 1024, ByteConverter.ToDefaultBytes(GetString2(16796))) 'SCORPORAIVA
                Else


                    If chkSplitPayment.CheckState = CheckState.Checked Then
                        sx_Replace(GetString2(77356), 1024, ByteConverter.ToDefaultBytes(GetString2(106))) 'SCORPORAIVA
                    Else
                        sx_Replace(GetString2(77356), 1024, ByteConverter.ToDefaultBytes(GetString2(1580))) 'SCORPORAIVA
                    End If
                End If
                ' The exporter code is stored trimmed and upper-cased, and an empty box is
                ' replaced with `GetString2(360)`.
                Dim cee As String = Trim(UCase(CeeCodeBox.Text))
                If cee = "" Then
                    cee = GetString2(360)
                End If
                sx_Replace(GetString2(94630), 1024, ByteConverter.ToDefaultBytes(cee))  'CODICE ESPORTATORE (CEE DICHIARAZIONE INTENTO)

                sx_Replace(GetString2(91178), 1024, ByteConverter.ToDefaultBytes(txtDestina0.Text))
                sx_Replace(GetString2(91198), 1024, ByteConverter.ToDefaultBytes(txtDestina1.Text))
                sx_Replace(GetString2(91218), 1024, ByteConverter.ToDefaultBytes(txtIndirizzoDesti0.Text))
                sx_Replace(GetString2(91240), 1024, ByteConverter.ToDefaultBytes(txtIndirizzoDesti1.Text))
                sx_Replace(GetString2(91262), 1024, ByteConverter.ToDefaultBytes(txtIndirizzoDesti2.Text))
                sx_Replace(GetString2(91284), 1024, ByteConverter.ToDefaultBytes(txtID_Desti.Text))
                sx_Replace(GetString2(94650), 1024, ByteConverter.ToDefaultBytes(txtDataSped.Text))
                sx_Replace(GetString2(85936), 1024, ByteConverter.ToDefaultBytes(cmbVettore.Text))
                sx_Replace(GetString2(90406), 1024, ByteConverter.ToDefaultBytes(cmbPagamento.Text))
                sx_Replace(GetString2(90428), 1024, ByteConverter.ToDefaultBytes(txtCodPagamento.Text))

                ' These four amounts are set to 0 a few steps later before the commit, so only the
                ' zero reaches the record from these writes. The four date fields are likewise set
                ' to eight spaces.
                sx_PutDouble(GetString2(94734), Val(AmountFormatter.NormalizeDecimalText(txtRataScad0.Text)))
                sx_PutDouble(GetString2(94756), Val(AmountFormatter.NormalizeDecimalText(txtRataScad1.Text)))
                sx_PutDouble(GetString2(94778), Val(AmountFormatter.NormalizeDecimalText(txtRataScad2.Text)))
                sx_PutDouble(GetString2(94800), Val(AmountFormatter.NormalizeDecimalText(txtRataScad3.Text)))

                sx_Replace(GetString2(94670), 1024, ByteConverter.ToDefaultBytes(Space(8)))
                sx_Replace(GetString2(94686), 1024, ByteConverter.ToDefaultBytes(Space(8)))
                sx_Replace(GetString2(94702), 1024, ByteConverter.ToDefaultBytes(Space(8)))
                sx_Replace(GetString2(94718), 1024, ByteConverter.ToDefaultBytes(Space(8)))

                sx_PutDouble(GetString2(94734), 0)
                sx_PutDouble(GetString2(94756), 0)
                sx_PutDouble(GetString2(94778), 0)
                sx_PutDouble(GetString2(94800), 0)

                ' `installmentNo` advances only for checked installments, so checked ones fill
                ' consecutive numbered fields. With only boxes 0 and 2 checked, box 0 goes to
                ' number 1 and box 2 to number 2.
                Dim installmentNo As Integer = 1
                k = 0
                Dim c As String
                Dim ccm As String
                Do While k <= 3

                    c = GetString2(91760) & installmentNo.ToString
                    ccm = GetString2(94842) & installmentNo.ToString
                    'totale scadenza


                    If k = 0 And chkScade0.Checked = True Then
                        sx_Replace(ccm, 1024, ByteConverter.ToDefaultBytes(txtScade0.Text))
                        sx_PutDouble(c, Val(AmountFormatter.NormalizeDecimalText(txtRataScad0.Text)))
                        installmentNo += 1
                    End If
                    If k = 1 And chkScade1.Checked = True Then
                        sx_Replace(ccm, 1024, ByteConverter.ToDefaultBytes(txtScade1.Text))
                        sx_PutDouble(c, Val(AmountFormatter.NormalizeDecimalText(txtRataScad1.Text)))
                        installmentNo += 1
                    End If
                    If k = 2 And chkScade2.Checked = True Then
                        sx_Replace(ccm, 1024, ByteConverter.ToDefaultBytes(txtScade2.Text))
                        sx_PutDouble(c, Val(AmountFormatter.NormalizeDecimalText(txtRataScad2.Text)))
                        installmentNo += 1
                    End If
                    If k = 3 And chkScade3.Checked = True Then
                        sx_Replace(ccm, 1024, ByteConverter.ToDefaultBytes(txtScade3.Text))
                        sx_PutDouble(c, Val(AmountFormatter.NormalizeDecimalText(txtRataScad3.Text)))
                        installmentNo += 1
                    End If

                    k += 1
                    If k > 3 Then Exit Do

                Loop
                ' The document type field holds `GetString2(54278)` for an invoice and
                ' `GetString2(110500)` for the other option.
                If optFattura.Checked Then
                    sx_Replace(GetString2(61138), 1024, ByteConverter.ToDefaultBytes(GetString2(54278)))
                Else
                    sx_Replace(GetString2(61138), 1024, ByteConverter.ToDefaultBytes(GetString2(110500))) 'Nota RSD
                End If
                sx_Replace(GetString2(29676), 1024, ByteConverter.ToDefaultBytes(txtDataDoc.Text))
                ' Writes the same payment text as the earlier write to this field.
                sx_Replace(GetString2(90406), 1024, ByteConverter.ToDefaultBytes(cmbPagamento.Text))
                sx_Replace(GetString2(29694), 1024, ByteConverter.ToDefaultBytes(txtNOTE1.Text))

                sx_Replace(GetString2(91306), 1024, ByteConverter.ToDefaultBytes(txtNOTE2.Text))

                sx_Replace(GetString2(91320), 1024, ByteConverter.ToDefaultBytes(txtNOTE3.Text))
                sx_Replace(GetString2(90448), 1024, ByteConverter.ToDefaultBytes(cmbCausaliTrasporto.Text))
                sx_Replace(GetString2(90464), 1024, ByteConverter.ToDefaultBytes(cmbAspettoBeni.Text))
                sx_Replace(GetString2(90482), 1024, ByteConverter.ToDefaultBytes(txtModalitaTrasporto.Text))
                sx_Replace(GetString2(45670), 1024, ByteConverter.ToDefaultBytes(txtPesoNetto.Text))
                sx_Replace(GetString2(45692), 1024, ByteConverter.ToDefaultBytes(txtPesoLordo.Text))
                sx_Replace(GetString2(94864), 1024, ByteConverter.ToDefaultBytes(txtFirmaDestinatario.Text))
                sx_Replace(GetString2(94888), 1024, ByteConverter.ToDefaultBytes(txtOraSpediz.Text))
                ' The total quantity is stored as the text of its numeric value, so an empty box
                ' is stored as "0".
                Dim TotQTA As String = Val(AmountFormatter.NormalizeDecimalText(txtTotQta.Text)).ToString

                sx_Replace(GetString2(94822), 1024, ByteConverter.ToDefaultBytes(TotQTA))

                sx_PutDouble(GetString2(56436), Val(txtChange_Val.Text)) ' PERCENTUALE

                Dim ir As Integer
                Dim jr As Integer

                ir = RigaPrezzo

                ' Each record has 15 row slots. On the last page, slots past `_rowIndex` are
                ' skipped and keep the values given by `sx_AppendBlank`.
                For jr = ir To ir + 14
                    If jr <= _rowIndex Then


                        'Faccio le varie sostituzioni con un ciclo
                        Dim ry As Integer
                        ' `ry` is the slot number from 1 to 15. On the second page `RigaPrezzo` is
                        ' 16, so grid row 16 goes to slot 1 and row 23 to slot 8.
                        ry = 1 + (jr - RigaPrezzo)

                        ' Builds a 167-character fixed-width line. Each field is padded with
                        ' spaces and cut to its width (13, 70, 16, 10, 5, 5, 1, 16, 16, 7, 1, 7),
                        ' so an 80-character description keeps its first 70. Field10 comes before
                        ' Field9 in the line.
                        Dim rowLine As String = Mid(_invoiceRows(jr).Field1 & Space(13), 1, 13) & _
                        Mid(_invoiceRows(jr).Field2 & Space(70), 1, 70) & _
                        Mid(_invoiceRows(jr).Field3 & Space(16), 1, 16) & _
                        Mid(_invoiceRows(jr).Field4 & Space(10), 1, 10) & _
                        Mid((_invoiceRows(jr).Field5) & Space(5), 1, 5) & _
                        Mid(_invoiceRows(jr).Field6 & Space(5), 1, 5) & _
                        Mid(_invoiceRows(jr).Field7 & Space(1), 1, 1) & _
                        Mid(_invoiceRows(jr).Field8 & Space(16), 1, 16) & _
                         Mid(_invoiceRows(jr).Field10 & Space(16), 1, 16) & _
                        Mid(_invoiceRows(jr).Field9 & Space(7), 1, 7) & _
                        Mid(_invoiceRows(jr).Field11 & Space(1), 1, 1) & _
                        Mid(_invoiceRows(jr).Field12 & Space(7), 1, 7)

                        ' The row line and package count field names use `ry` formatted with
                        ' `GetString2(498)`, while the amount field name uses plain `ry`. Field
                        ' names for the same slot therefore differ in their numeric suffix.
                        sx_Replace(GetString2(29806) & ry.ToString(GetString2(498)), 1024, ByteConverter.ToDefaultBytes(rowLine))


                        sx_PutDouble(GetString2(29994) & ry.ToString, _rowAmounts(jr))
                        sx_Replace(GetString2(29026) & ry.ToString(GetString2(498)), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.IntToText(_rowPackageCounts(jr)))) 'facoltativo
                    End If

                Next


                ' The bank number is the numeric value of the first two characters of the bank
                ' combo. "03 ..." gives 3, and text that does not start with a digit gives 0,
                ' which becomes 1.
                Dim ll As Integer = Val(Mid(UCase(cmbContoBancarioPG.Text & Space(1)), 1, 2))

                If ll = 0 Then ll = 1

                sx_Replace(GetString2(91334), 1024, ByteConverter.ToDefaultBytes(ll.ToString.Trim))


                sx_PutDouble(GetString2(94910), Val(AmountFormatter.NormalizeDecimalText(txtTotSconto.Text))) 'lo sconto finale
                sx_PutDouble(GetString2(94932), _exchangeRate) 'Tot netto
                sx_PutDouble(GetString2(30010), Val(AmountFormatter.NormalizeDecimalText(txtNonImponibile.Text)))
                sx_PutDouble(GetString2(28908), (Val(AmountFormatter.NormalizeDecimalText(txtIVA.Text))))
                sx_PutDouble(GetString2(30032), Val(AmountFormatter.NormalizeDecimalText(txtImponibile.Text)))
                sx_PutDouble(GetString2(30056), Val(AmountFormatter.NormalizeDecimalText(txtTotFattura.Text)))

                sx_PutDouble(GetString2(91512), Val(AmountFormatter.NormalizeDecimalText(txtRitenuta.Text)))
                sx_PutDouble(GetString2(91532), Val(AmountFormatter.NormalizeDecimalText(txtContributi.Text)))
                sx_PutDouble(GetString2(91556), (Val(AmountFormatter.NormalizeDecimalText(txtRivalsa.Text))))
                sx_PutDouble(GetString2(91574), Val(AmountFormatter.NormalizeDecimalText(txtNetto.Text)))


                'QUESTI DUE VANNO MESSI NELL'ARCHIVIO FATTURE X POTER LE FARE STAMPARE
                'APPOSITAMENTE DI TUTTO IL PERIODO SCELTO
                sx_Replace(GetString2(91588), 1024, ByteConverter.ToDefaultBytes(txtAliqRitAcc.Text.Trim))
                sx_Replace(GetString2(91606), 1024, ByteConverter.ToDefaultBytes(txtAliqRivalsa.Text.Trim))
                sx_Replace(GetString2(91624), 1024, ByteConverter.ToDefaultBytes(txtAliqContrib.Text.Trim))
                'PER AVERE SEMPRE NATIVO LA DATA DOCUMENTO X IL PERIODO
                sx_Replace(GetString2(91072), 1024, ByteConverter.ToDefaultBytes(txtDataDoc.Text))
                'PARTITA IVA PER AVERLA SEMPRE IN "XGENERALE"
                sx_Replace(GetString2(29970), 1024, ByteConverter.ToDefaultBytes(txtPIVA.Text))
                'COD. FISCALE PER AVERLA SEMPRE IN XGENERALE
                sx_Replace(GetString2(29946), 1024, ByteConverter.ToDefaultBytes(txtCodFiscale.Text))
                sx_PutDouble(GetString2(91488), (_totalWithholding))
                sx_PutDouble(GetString2(91664), (_totalTaxable))
                sx_PutDouble(GetString2(91688), (_totalVat))
                sx_PutDouble(GetString2(94956), (_grandTotal))
                sx_PutDouble(GetString2(94980), (_totalReimbursement))
                sx_PutDouble(GetString2(95004), (_totalContributions))
                'serve per poter raggruppare per aliquota
                sx_Replace(GetString2(91646), 1024, ByteConverter.ToDefaultBytes(txtAliqIVA.Text))
                ' Stores the invoice's total row count, not the number of rows on this page, so
                ' every page record holds the same value.
                sx_PutInteger(GetString2(29818), _rowIndex) 'imdice x poterci poi fare un ciclo x stampe a documento 
                sx_Replace(GetString2(59848), 1024, ByteConverter.ToDefaultBytes(_vatCodeDefault))

                Dim Rit As String
                Dim Ric As String


                ' `Rit` and `Ric` start as the same string. The `Mid` statement overwrites single
                ' characters in place without changing the length, so each checked box sets its
                ' own position (1 to 3 in `Rit`, 1 to 2 in `Ric`) to `GetString2(16796)`.
                Rit = GetString2(36966)
                Ric = GetString2(36966)
                If chkRivRit.Checked = True Then Mid(Rit, 1, 1) = GetString2(16796)
                If chkRivIVA.Checked = True Then Mid(Rit, 2, 1) = GetString2(16796)
                If chkRivContrib.Checked = True Then Mid(Rit, 3, 1) = GetString2(16796)
                If chkContriRit.Checked = True Then Mid(Ric, 1, 1) = GetString2(16796)
                If chkContrIVA.Checked = True Then Mid(Ric, 2, 1) = GetString2(16796)


                Dim cvi1 As String = GetString2(1580)
                If chkTrattContrib.Checked = True Then cvi1 = GetString2(16796)


                sx_Replace(GetString2(91712), 1024, ByteConverter.ToDefaultBytes(Ric))
                sx_Replace(GetString2(91736), 1024, ByteConverter.ToDefaultBytes(Rit))

                sx_Replace(GetString2(77498), 1024, ByteConverter.ToDefaultBytes(cvi1))
                sx_PutDouble(GetString2(77926), (Val(AmountFormatter.NormalizeDecimalText(txtAliqRifContrib.Text))))
                sx_PutDouble(GetString2(77950), (Val(AmountFormatter.NormalizeDecimalText(txtAliqRifRivalsa.Text))))
                sx_PutDouble(GetString2(77902), (Val(AmountFormatter.NormalizeDecimalText(txtAliqRifRitenuta.Text))))

                ' Commits one page record. The loop stops once `RigaPrezzo` passes `_rowIndex`.
                ' With 31 rows, pages start at rows 1, 16 and 31, giving three records. With 30
                ' rows, pages start at 1 and 16, giving two.
                sx_Commit()

                RigaPrezzo += 15
                RigaArticolo += 1

                If RigaPrezzo > _rowIndex Then Exit While
            End While

        End If

        sx_Close()

        SaveBankDetails()

        Dim hadProvisional As Boolean = False

        ' The key is the mode formatted with `GetString2(1580)`, followed by `AppState.ClientNote`
        ' and the trimmed invoice number. The tag set just below makes `sx_Seek` match on it.
        Dim documentKey As String = OperationMode.ToString(GetString2(1580)) & AppState.ClientNote & Trim(InvoiceNumberTextBox.Text)

        BatchRunner.OpenReportExtraColumnBITable(GetString2(70), True)

        sx_SetOrder(sx_TagArea(GetString2(30080)))

        ' Deletes every existing record for this document. If any deleted record had a non-blank
        ' `GetString2(110800)` field, `hadProvisional` is set, and a message about it appears at
        ' the end. New records written below leave that field empty.
        While True
            If sx_Seek(documentKey) <> 0 Then
                Dim ciao1 As String = sx_GetString(GetString2(110800)).Trim
                If ciao1 <> "" Then
                    hadProvisional = True
                End If
                sx_Delete()
                sx_Pack()
            Else
                Exit While
            End If
        End While

        sx_CloseAll()

        ' Computes the same bank number as in the page loop, by the same rule.
        Dim ll1 As Integer = Val(Mid(UCase(cmbContoBancarioPG.Text & Space(1)), 1, 2))
        If ll1 = 0 Then ll1 = 1


        ' `sx_Go` moves by record number, so the bank fields are read from the record at position
        ' `ll1` in the area left current by `RunUnorderedBatch`.
        BatchRunner.RunUnorderedBatch("", True)
        sx_Go(ll1)


        Dim IndB As String = sx_GetString(GetString2(9270)).Trim
        Dim bankName As String = sx_GetString(GetString2(9280)).Trim
        Dim CodAb As String = sx_GetString(GetString2(93864)).Trim
        Dim Paes As String = DataHelper.DecodeField(sx_GetString(GetString2(9258)).Trim)
        Dim bankExtra As String = sx_GetString(GetString2(85588)).Trim

        sx_Close()

        'INSERISCO I DATI DELLA DITTA

        Dim q As String
        ' The installment records below are written only when the upper-cased payment text
        ' contains `GetString2(110508)`.
        q = UCase(cmbPagamento.Text)

        Dim decArr() As Decimal
        Dim VetScad() As String

        ' Each array has five slots (0 to 4), and only slots 0 to 3 are filled and read.
        decArr = New Decimal(4) {}
        VetScad = New String(4) {}

        If q.Contains(GetString2(110508)) Then
            Dim DITTARiba As String
            Dim IndirizzoDITTARiba As String
            Dim ABIRiba2 As String

            DITTARiba = ""
            IndirizzoDITTARiba = ""
            ABIRiba2 = ""

            ' The customer's fields stay empty strings when no record matches the customer code.
            BatchRunner.RunOrderedPageBatch("", True)
            If sx_Seek(txtCliente.Text) <> 0 Then
                IndirizzoDITTARiba = sx_GetString(GetString2(9270)).Trim
                DITTARiba = sx_GetString(GetString2(9280)).Trim
                ABIRiba2 = sx_GetString(GetString2(94212)).Trim
            End If
            sx_Close()

            BatchRunner.OpenReportExtraColumnBITable(GetString2(70), True)

            Dim Tot_rt1 As Integer
            Tot_rt1 = 1

            ' For anything other than an invoice, installment amounts are stored negated, so 250
            ' is stored as -250.
            If optFattura.Checked = False Then Tot_rt1 = -1

            Dim vceH(4) As Boolean
            vceH(0) = chkScade0.Checked
            VetScad(0) = txtScade0.Text.ToString
            decArr(0) = Val(AmountFormatter.NormalizeDecimalText(txtRataScad0.Text))

            vceH(1) = chkScade1.Checked
            VetScad(1) = txtScade1.Text.ToString
            decArr(1) = Val(AmountFormatter.NormalizeDecimalText(txtRataScad1.Text))
            vceH(2) = chkScade2.Checked
            VetScad(2) = txtScade2.Text.ToString
            decArr(2) = Val(AmountFormatter.NormalizeDecimalText(txtRataScad2.Text))
            vceH(3) = chkScade3.Checked
            VetScad(3) = txtScade3.Text.ToString
            decArr(3) = Val(AmountFormatter.NormalizeDecimalText(txtRataScad3.Text))
            Dim gai As Integer
            For gai = 0 To 3
                If vceH(gai) = True Then

                    sx_Select(BatchRunner.ReportExtraColumnBIArea)
                    Dim sqy As String
                    ' Queries this mode's records and reads the progressive number and note from
                    ' the last one. A query with no matches, or a last note below the numeric
                    ' `AppState.ClientNote`, restarts the count at 1. Otherwise a last value of 7
                    ' gives 8, formatted with `GetString2(103462)`.
                    sqy = GetString2(110546) & OperationMode.ToString(GetString2(1580)) & GetString2(1978)

                    Dim indFirstVV As Integer
                    Dim indNumeroRegVV As Integer
                    indFirstVV = sx_Query(sqy)
                    indNumeroRegVV = sx_QueryRecCount()
                    Dim indTEMP As Integer
                    If indNumeroRegVV > 0 Then
                        sx_GoBottom()
                        indTEMP = Val(sx_GetString(GetString2(36998)))
                        Dim lastNote As Integer = Val(sx_GetString(GetString2(110576)))
                        If lastNote < Val(AppState.ClientNote) Then
                            indTEMP = 0
                        End If
                    Else
                        indTEMP = 0
                    End If
                    Dim progressive As String = (indTEMP + 1).ToString(GetString2(103462))
                    Dim Numinv1VV As String = AppState.ClientNote
                    ' The due date and document date are compacted by the same character positions
                    ' as the declaration date.
                    Dim dueDate As String = Mid(VetScad(gai), 1, 2) & Mid(VetScad(gai), 4, 2) & Mid(VetScad(gai), 7, 4)
                    Dim ca As String = txtDataDoc.Text
                    Dim DatainFT As String = Mid(ca, 1, 2) & Mid(ca, 4, 2) & Mid(ca, 7, 4)
                    sx_AppendBlank()
                    sx_Replace(GetString2(36998), 1024, ByteConverter.ToDefaultBytes(progressive))
                    ' Stores the box index from 0 to 3, not the consecutive number used in the
                    ' page records.
                    sx_Replace(GetString2(110596), 1024, ByteConverter.ToDefaultBytes(gai))
                    sx_Replace(GetString2(110576), 1024, ByteConverter.ToDefaultBytes(Numinv1VV))
                    sx_Replace(GetString2(110620), 1024, ByteConverter.ToDefaultBytes(DatainFT))
                    sx_Replace(GetString2(66524), 1024, ByteConverter.ToDefaultBytes(dueDate))
                    sx_Replace(GetString2(110632), 1024, ByteConverter.ToDefaultBytes(UCase(txtCliente.Text)))
                    sx_Replace(GetString2(110656), 1024, ByteConverter.ToDefaultBytes(invoiceNumber))
                    sx_Replace(GetString2(110680), 1024, ByteConverter.ToDefaultBytes(CType(OperationMode, String)))
                    sx_PutDouble(GetString2(110704), decArr(gai) * Tot_rt1)
                    sx_Replace(GetString2(9270), 1024, ByteConverter.ToDefaultBytes(IndirizzoDITTARiba))
                    sx_Replace(GetString2(9280), 1024, ByteConverter.ToDefaultBytes(DITTARiba))
                    sx_Replace(GetString2(110720), 1024, ByteConverter.ToDefaultBytes(ABIRiba2))
                    sx_Replace(GetString2(110742), 1024, ByteConverter.ToDefaultBytes(IndB))
                    sx_Replace(GetString2(110762), 1024, ByteConverter.ToDefaultBytes(bankName))
                    sx_Replace(GetString2(110782), 1024, ByteConverter.ToDefaultBytes(CodAb))
                    sx_Replace(GetString2(110800), 1024, ByteConverter.ToDefaultBytes(""))
                    sx_Commit()
                End If
            Next

            sx_CloseAll()

        End If

        ' Runs after the bank and installment records and before the article totals are updated.
        If _isDirtyGrid = True Then
            UpdateAmountsFromFile()
        End If
        If _isInstallmentsSet = True Then
            ExecuteBatch()
        End If


        With flexFatture
            BatchRunner.OpenReportExtraColumnAFTable(GetString2(70), True)

            ' For each grid row with a code other than the two special codes, the column 2 value
            ' is added to the article's field for this mode. Invoices use the `GetString2(61256)`
            ' prefix and the other option uses `GetString2(61206)`. The sum is rounded to 2
            ' decimals, so 10.5 plus 2 gives 12.5.
            For j8 = 0 To .RowCount - 1

                ' The code is padded to 13 characters, the same width as in the row line, before
                ' it is used as the seek key.
                Dim articleCode As String = Mid(Trim(.TextMatrix(j8, 0)) & Space(13), 1, 13)
                Dim del As Decimal = 0
                If Trim(articleCode) <> "" And Trim(articleCode) <> Trim(CStr(GetString2(31160))) And Trim(articleCode) <> Trim(CStr(GetString2(30530))) Then

                    del = Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(j8, 2)))

                    sx_Select(BatchRunner.ReportExtraColumnAFArea)
                    If sx_Seek(articleCode) <> 0 Then
                        If optFattura.Checked Then

                            Dim fieldName As String = GetString2(61256) & Trim(OperationMode.ToString())
                            Dim currentValue As Decimal

                            currentValue = sx_GetDouble(fieldName)

                            sx_PutDouble(fieldName, Math.Round(CDec(currentValue) + CDec(del), 2))

                        Else

                            Dim returnFieldName As String = GetString2(61206) & Trim(OperationMode.ToString())
                            Dim currentReturnValue As Decimal
                            currentReturnValue = sx_GetDouble(returnFieldName)
                            sx_PutDouble(returnFieldName, Math.Round(CDec(currentReturnValue) + CDec(del), 2))
                        End If


                        sx_Commit()
                    Else
                        ' A code with no article record shows an information message, and the
                        ' remaining rows are still processed.
                        MsgBoxOverrides.MsgBox(GetString2(61274) & articleCode, vbInformation, GetString2(53912))
                    End If

                End If
            Next
            sx_Select(BatchRunner.ReportExtraColumnAFArea) : sx_Close()

        End With


        UpdateInvoiceBalances(invoiceNumber, AppState.ClientNote, OperationMode.ToString(GetString2(1580)))


        ' `SaveDocument` runs only when `Cnfg` is non-blank, and either an agent code is set or no
        ' agent code is set but an attachment is linked.
        If Trim(Cnfg) <> "" Then
            If (Trim(_agentCode) = "" And _isAttachmentLinked = True) Or Trim(_agentCode) <> "" Then
                AppHelpers.SaveDocument(_agentCode, Cnfg)
            End If
        End If


        ' When `_intentValidity` differs from `_formatMask`, it is written to the customer's
        ' record, padded with 50 spaces, before the write.
        If _intentValidity <> _formatMask Then

            Dim Clipar As String
            Dim s7 As String
            Clipar = Trim(txtCliente.Text)
            BatchRunner.RunOrderedPageBatch(GetString2(70), True)
            If sx_Seek(Clipar) <> 0 Then
                s7 = _intentValidity & Space(50)
                sx_Replace(GetString2(94010), 1024, ByteConverter.ToDefaultBytes(s7))
                sx_Commit()
            End If
            sx_Close()

        End If

        If txtDichiarazioneIntento.Text.Trim <> "" And CustomerCode2 <> "" Then
            TrySaveDeclaration()
        End If

        ' The same key (invoice number plus `GetString2(330)`) is passed to each of the four
        ' schedule helper calls that follow.
        Dim s3x As String = invoiceNumber & GetString2(330)

        ScheduleHelper.UpdateRecordsByKey(OperationMode, s3x)

        'PASSO ANCHE TIPO E ID PREVENTIVO PER POTERE IMPEDIRE ALTERAZIONE DOPO 


        ScheduleHelper.SaveGridItems(OperationMode, s3x, flexPreventivi)
        ScheduleHelper.UpdateRecordsByCode(OperationMode, s3x)
        ScheduleHelper.SaveGridRecords(OperationMode, s3x, flexOrdini)


        ' CODICE PER POTER AGGIORNARE NUMERO DDT NELL'ORDINE SE FATTO L'ORDINE PER IL MEDESIMO NUMERO DDT

        Dim Ordini As Integer = 0
        Dim IdOrdini As String = ""
        Dim IdOrdini2 As String = ""
        Dim tOrdini As Integer
        Dim rOrdini As String
        Dim sOrdini As String

        ' Counts the order rows whose column 0 value equals the number in `GetString2(8578)` and
        ' whose column 1 is non-blank. It keeps the last such row's id and characters 9 to 10 of
        ' its column 2.
        For z4 = 0 To flexOrdini.RowCount - 1
            tOrdini = Val(Trim(flexOrdini.TextMatrix(z4, 0)))
            rOrdini = Trim(flexOrdini.TextMatrix(z4, 1))
            sOrdini = flexOrdini.TextMatrix(z4, 2)
            If tOrdini = GetString2(8578) And rOrdini <> "" Then
                'ORDINI
                Ordini = Ordini + 1
                IdOrdini = rOrdini
                'Vado a prendere il NumDDT
                IdOrdini2 = Mid(sOrdini, 9, 2)
            End If

        Next z4

        ' The message about a provisional document appears before the final confirmation message.
        If hadProvisional Then
            'SE DOCUMENTO RIMASTO DELLO STESSO TIPO COME DOCUMENTO PROVVISORIO NON CONTABILIZZATO
            MsgBoxOverrides.MsgBox(GetString2(112310), vbInformation, GetString2(1720))
        End If


        MsgBoxOverrides.MsgBox(GetString2(112576), vbInformation, GetString2(1720))

        ' Set only after every step above has run.
        result = 1
        SkipDateValidation = False
    End Sub
End Class
End Namespace
