' Loads a stored invoice into the form. It seeks the invoice number in a table chosen by
' ActionMode, then walks the consecutive records that carry that number. Each record's fixed-width
' line fields are unpacked into _invoiceRows, RowAmounts, RowFlags and the flexFatture grid, and
' its header and total fields go into the form. Later blocks look up the customer's attachment,
' swap coded amounts in grid column 11 for descriptions from another table, and fill the order and
' quote grids through ScheduleHelper. Each block ends with sx_Close. The closing handler sends
' document numbers when the user closes the form.
Imports Apollo

Namespace Invoicing10
    Partial Friend Class InvoiceForm
        Inherits System.Windows.Forms.Form

        Private Sub LoadInvoice2()

            Dim strNumLiv As String
            Dim nLevNum As Integer
            Dim nRecord As Integer = 0
            Dim i As Integer
            Dim j As Integer
            Dim strCapi As String
            Dim strCapitolo As String
            Dim strLocal As String
            Dim strProv As String
            Dim strStatoEst As String
            Dim strSiglaProv As String
            Dim strDescrNazista As String
            Dim strSiglaEstera As String
            Dim strBaseLocal As String
            Dim strDesVettore As String
            Dim strProgPortoResa As String
            Dim strImportoDescr As String
            Dim FTdaImport As String
            ' The caller's warning setting is saved here so it can be restored on both the
            ' not-found and the loaded paths. Meanwhile _suppressWarnings is held True for the
            ' whole load.
            Dim bTmp As Boolean = _suppressWarnings

            _suppressWarnings = True
            ' Starts empty so that, if no record matches, the closing info-message check at the
            ' end sees "" and stays silent.
            strCapitolo = ""

            ' Only modes 1 to 4 open a table here. For any other ActionMode nothing is opened, and
            ' the seek below runs against whatever table is current.
            Select Case Me.ActionMode
                Case 1
                    Data.BatchRunner.OpenReportExtraColumnAETable("", True)
                Case 2
                    Data.BatchRunner.OpenReportExtraColumnAATable("", True)
                Case 3
                    Data.BatchRunner.OpenReportExtraColumnASTable("", True)
                Case 4
                    Data.BatchRunner.OpenReportExtraColumnATTable("", True)
            End Select

            ' A zero result from sx_Seek is treated as not found. The table is closed, and the
            ' warning with focus back on the number box appears only when warnings were not
            ' already suppressed on entry.
            If ApolloAPI.sx_Seek(InvoiceNumberBox.Text) = 0 Then
                ApolloAPI.sx_Close()
                If bTmp = False Then
                    QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(113798) & InvoiceNumberBox.Text, MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                    InvoiceNumberBox.Focus()
                End If
                _suppressWarnings = bTmp
            Else
                ' nLevNum is the first grid row written for the current record. It grows by 15 per
                ' record.
                nLevNum = 0
                Do

                    strNumLiv = Trim(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29616)))
                    ' Stops at the first record whose trimmed number differs from InvoiceNumber,
                    ' or once the offset reaches 1465. With steps of 15, offsets 0 to 1455 pass,
                    ' so at most 98 records are read.
                    If strNumLiv = Me.InvoiceNumber And nLevNum < 1465 Then
                        ' The header fields below are overwritten by every matching record, so the
                        ' last matching record's values are what remain on the form.
                        txtCliente.Text = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29648)).Trim
                        strCapitolo = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(97938)).Trim

                        mskDeskConto.Text = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29926)).Trim
                        mskDeskContoExtra.Text = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(91086)).Trim

                        _txtIndirizzo_0.Text = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(91106)).Trim
                        _txtIndirizzo_1.Text = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(91130)).Trim
                        _txtIndirizzo_2.Text = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(91154)).Trim

                        Me.AttachmentName = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(97532)).Trim
                        strLocal = Trim(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(73486))).Trim
                        strProv = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(113844)).Trim
                        strStatoEst = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(113868)).Trim
                        strSiglaProv = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(113892)).Trim
                        strDescrNazista = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(113916)).Trim
                        strSiglaEstera = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(113940)).Trim
                        strBaseLocal = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(110478)).Trim

                        ' The document type is chosen by an exact match of this field against a
                        ' fixed string. Any other value, including blank, selects optNota.
                        If ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(61138)) = Resources2.StringTable.GetString2(54278) Then
                            optFattura.Checked = True
                            optNota.Checked = False
                        Else
                            optFattura.Checked = False
                            optNota.Checked = True
                        End If

                        txtDataDoc.Text = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29676))
                        txtCodFiscale.Text = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29946)).Trim
                        txtPIVA.Text = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29970)).Trim

                        ' Each record holds 16 line fields, numbered j = 1 to 16. For the first
                        ' record, grid rows 0 to 15 are filled.
                        For i = nLevNum To nLevNum + 15
                            j = 1 + (i - nLevNum)
                            With Me.flexFatture
                                ' Field name is a fixed prefix plus j formatted with a format
                                ' string. The line is a fixed-width text: code 1-13, description
                                ' 14-83, amount 84-99, 100-109, 115-119, flag at 120, 121-136,
                                ' 137-152, 153-159, flag at 160, 161-167.
                                strCapi = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29806) & j.ToString(Resources2.StringTable.GetString2(498)))
                                _invoiceRows(j).Field1 = Trim(Mid(strCapi, 1, 13))
                                _invoiceRows(j).Field2 = Trim(Mid(strCapi, 14, 70))

                                ' A blank code marks an unused line. All its fields are cleared,
                                ' both flags are set to the same marker string, and the amount and
                                ' flag are zeroed.
                                If Trim(_invoiceRows(j).Field1) = "" Then
                                    _invoiceRows(j).Field3 = ""
                                    _invoiceRows(j).Field4 = ""
                                    _invoiceRows(j).Field12 = ""
                                    _invoiceRows(j).Field6 = ""
                                    _invoiceRows(j).Field7 = Resources2.StringTable.GetString2(1580)
                                    _invoiceRows(j).Field8 = ""
                                    _invoiceRows(j).Field10 = ""
                                    _invoiceRows(j).Field9 = ""
                                    _invoiceRows(j).Field11 = Resources2.StringTable.GetString2(1580)
                                    RowAmounts(j) = Nothing
                                    RowFlags(j) = 0
                                Else
                                    ' The amount field name is built with Str(j).Trim, while the
                                    ' flag field name uses the same format string as the line
                                    ' field.
                                    RowAmounts(j) = ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(29994) & Str(j).Trim)
                                    RowFlags(j) = Formatting.AmountFormatter.ParseRoundedInt(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(29026) & j.ToString(Resources2.StringTable.GetString2(498))))
                                    _invoiceRows(j).Field3 = Formatting.AmountFormatter.FormatDecimal(Val(Mid(strCapi, 84, 16)), 2)
                                    ' When the value at 100-109 is nonzero, the 137-152 slice is
                                    ' formatted to 2 decimals. Otherwise the raw slice is kept and
                                    ' only trimmed when written to the grid.
                                    If Val(Mid(strCapi, 100, 10)) <> 0 Then
                                        _invoiceRows(j).Field4 = Trim(Mid(strCapi, 100, 10))
                                        _invoiceRows(j).Field10 = Formatting.AmountFormatter.FormatDecimal(Val(Mid(strCapi, 137, 16)), 2)
                                    Else
                                        _invoiceRows(j).Field4 = Trim(Mid(strCapi, 100, 10))
                                        _invoiceRows(j).Field10 = Mid(strCapi, 137, 16)
                                    End If
                                    _invoiceRows(j).Field12 = Formatting.AmountFormatter.NormalizeDecimalText(
                                        Val(Mid(strCapi, 161, 7))
                                     )
                                    _invoiceRows(j).Field6 = Trim(Mid(strCapi, 115, 5))
                                    If Mid(strCapi, 120, 1) = Resources2.StringTable.GetString2(1580) Then
                                        _invoiceRows(j).Field7 = Resources2.StringTable.GetString2(1580)
                                    Else
                                        _invoiceRows(j).Field7 = Resources2.StringTable.GetString2(16796)
                                    End If

                                    ' Unlike the other amounts, the decimal count here comes from
                                    ' SessionState.AppState.PaymentTermsDays rather than a fixed
                                    ' 2.
                                    _invoiceRows(j).Field8 = Formatting.AmountFormatter.FormatDecimal(Val(Mid(strCapi, 121, 16)), SessionState.AppState.PaymentTermsDays)
                                    _invoiceRows(j).Field9 = Trim(Mid(strCapi, 153, 7))
                                    If Mid(strCapi, 160, 1) = Resources2.StringTable.GetString2(1580) Then
                                        _invoiceRows(j).Field11 = Resources2.StringTable.GetString2(1580)
                                    Else
                                        _invoiceRows(j).Field11 = Resources2.StringTable.GetString2(16796)
                                    End If

                                End If
                                ' Grid column order differs from field order: 0 code, 1
                                ' description, 2 Field12, 3 Field6, 4 Field8, 5 Field3, 6 Field4,
                                ' 7 Field10, 8 Field9, 9 and 10 flags, 11 amount, 13 row flag.
                                .TextMatrix(i, 0) = _invoiceRows(j).Field1
                                .TextMatrix(i, 1) = _invoiceRows(j).Field2

                                .TextMatrix(i, 5) = Trim(_invoiceRows(j).Field3)
                                .TextMatrix(i, 6) = Trim(_invoiceRows(j).Field4)
                                .TextMatrix(i, 7) = Trim(_invoiceRows(j).Field10)

                                .TextMatrix(i, 2) = Trim(_invoiceRows(j).Field12)
                                .TextMatrix(i, 3) = _invoiceRows(j).Field6
                                .TextMatrix(i, 4) = Trim(_invoiceRows(j).Field8)
                                ' The stored flag marker maps to one display string and anything
                                ' else maps to another, so the grid never shows the raw character
                                ' read at 120 or 160.
                                If _invoiceRows(j).Field7 = Resources2.StringTable.GetString2(1580) Then
                                    .TextMatrix(i, 9) = Resources2.StringTable.GetString2(1580)
                                Else
                                    .TextMatrix(i, 9) = Resources2.StringTable.GetString2(8578)
                                End If

                                If _invoiceRows(j).Field11 = Resources2.StringTable.GetString2(1580) Then
                                    .TextMatrix(i, 10) = Resources2.StringTable.GetString2(1580)
                                Else
                                    .TextMatrix(i, 10) = Resources2.StringTable.GetString2(8578)
                                End If

                                .TextMatrix(i, 8) = _invoiceRows(j).Field9
                                ' A zero amount leaves column 11 blank. That blank is later
                                ' skipped by the description lookup, because Val("") is 0.
                                If RowAmounts(j) <> 0 Then
                                    .TextMatrix(i, 11) = Formatting.AmountFormatter.FormatDecimal(RowAmounts(j), 2)
                                Else
                                    .TextMatrix(i, 11) = ""
                                End If
                                ' Column 13 stays blank for empty rows and for rows whose code
                                ' equals a fixed string. Otherwise it gets Str(RowFlags), which
                                ' puts a leading space on non-negative numbers, e.g. Str(3) gives
                                ' " 3".
                                If Trim(.TextMatrix(i, 0)) = Trim(Resources2.StringTable.GetString2(30530)) Or
                                    Trim(.TextMatrix(i, 0)) = "" Then
                                    .TextMatrix(i, 13) = ""
                                Else
                                    .TextMatrix(i, 13) = Str(RowFlags(j))
                                End If

                            End With

                        Next i
                        ' Totals are read from the current record inside the loop, so the last
                        ' matching record supplies them.
                        txtNonImponibile.Text = Formatting.AmountFormatter.FormatDecimal(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(30010)), 2)
                        txtIVA.Text = Formatting.AmountFormatter.FormatDecimal(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(28908)), 2)
                        txtImponibile.Text = Formatting.AmountFormatter.FormatDecimal(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(30032)), 2)

                        txtTotFattura.Text = Formatting.AmountFormatter.FormatDecimal(ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(30056)), 2)
                        Dim dNettoPagare As Decimal
                        dNettoPagare = ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(91574))

                        txtNetto.Text = Formatting.AmountFormatter.FormatDecimal(dNettoPagare, 2)
                        TaxableAmount = ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(94956))
                        RoundingAmount = ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(94980))
                        StampDuty = ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(91488))
                        TotalAmountDue = ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(91664))
                        NetAmountRaw = ApolloAPI.sx_GetDouble(Resources2.StringTable.GetString2(91688))

                        Me.ReferenceText = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(59848))

                        strDesVettore = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(91712))
                        strProgPortoResa = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(91736))
                    Else
                        Exit Do
                    End If
                    ' Advancing past the last record ends the loop. Otherwise the next record is
                    ' tested against the invoice number at the top.
                    ApolloAPI.sx_Skip(1)
                    If ApolloAPI.sx_Eof() <> 0 Then Exit Do
                    nLevNum = nLevNum + 15
                    nRecord = nRecord + 1
                Loop
                ApolloAPI.sx_Close()

                CustomerAttachmentName = ""
                ' Opens the table holding the customer record, seeked by the customer code loaded
                ' above. If the seek fails, the attachment button keeps its earlier visibility.
                Data.BatchRunner.RunOrderedPageBatch("", True)
                If ApolloAPI.sx_Seek(txtCliente.Text) <> 0 Then
                    CustomerAttachmentName = Trim(ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(93970)))
                    If CustomerAttachmentName <> "" Then
                        ' The path is resolved only for a non-blank attachment name. With a blank
                        ' name, CustomerAttachmentPath is left as it was.
                        CustomerAttachmentPath = AmountTools.AppHelpers.LookupFilePath(CustomerAttachmentName)
                        btnAllegatoAnagrafica.Visible = True
                    Else
                        btnAllegatoAnagrafica.Visible = False
                    End If
                End If
                ApolloAPI.sx_Close()

                _attachmentPath = ""
                ' The erase and show buttons follow AttachmentName as read from the invoice record
                ' at the top of the loop.
                If Trim(AttachmentName) = "" Then
                    cmdEraseAllegato.Visible = False
                    cmdShowAllegato.Visible = False
                Else
                    cmdEraseAllegato.Visible = True
                    cmdShowAllegato.Visible = True
                End If

                Data.BatchRunner.OpenReportExtraColumnBHTable("", True)
                ' The lookup below seeks by the key of the tag selected here, so this order must
                ' be set before the seeks.
                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30080)))

                With flexFatture
                    ' Only rows with a non-empty code are processed. Their column 11 holds the
                    ' amount formatted at 161, and rows at or below 500 are left unchanged.
                    For i = 0 To .RowCount - 1
                        Dim nCost As Decimal

                        If Trim(.TextMatrix(i, 0)) <> "" Then
                            strImportoDescr = Trim(.TextMatrix(i, 11))

                            ' Only values above 500 are looked up. The key is built from the value
                            ' minus 500, so 512 gives FormatDecimal(12).
                            If Val(strImportoDescr) > 500 Then
                                nCost = Val(strImportoDescr) - 500
                                strImportoDescr = Formatting.AmountFormatter.FormatDecimal(nCost)

                                Dim strGetCapitoloFromNewMastro As String = ""

                                ' The lookup runs on QuaternaryCursor, which is selected before
                                ' each seek so the seek hits that work area.
                                Apollo.ApolloAPI.sx_Select(Data.BatchRunner.QuaternaryCursor)
                                ' When no match is found, the critical message shows the reduced
                                ' value. Column 11 then gets a fixed replacement text and column
                                ' 12 stays empty.
                                If Apollo.ApolloAPI.sx_Seek(strImportoDescr) = 0 Then
                                    QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(30088) & Str(nCost), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                                    strImportoDescr = Resources2.StringTable.GetString2(30292)

                                Else
                                    strGetCapitoloFromNewMastro = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(30308)).Trim
                                    strImportoDescr = ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(30328)).Trim
                                End If

                                .TextMatrix(i, 11) = strImportoDescr
                                .TextMatrix(i, 12) = strGetCapitoloFromNewMastro
                            End If

                        End If
                    Next
                End With
                ApolloAPI.sx_Close()

                ' The schedule key is the invoice number with a fixed suffix. Both grids are
                ' passed in parentheses, which in VB hands over a copy of the reference, so the
                ' helpers cannot replace the form's grid variables.
                FTdaImport = Me.InvoiceNumber & Resources2.StringTable.GetString2(330)
                Lookup.ScheduleHelper.LoadGridRows(Me.ActionMode, FTdaImport, (flexOrdini))
                Lookup.ScheduleHelper.FillGridRows(Me.ActionMode, FTdaImport, (flexPreventivi))

                ' strCapitolo comes from the last matching record. The info message appears only
                ' when it is non-empty, differs from a fixed string, and SuppressInfoMessage is
                ' False.
                If strCapitolo <> "" And
                    strCapitolo <> Resources2.StringTable.GetString2(94598) Then
                    If SuppressInfoMessage = False Then
                        QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(113964), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                    End If
                End If
                ' Restores the caller's warning setting saved at entry, matching the restore on
                ' the not-found path.
                _suppressWarnings = bTmp
            End If
        End Sub


        ''' <summary>
        ''' Acts only when the user closes the form. In every ClosingMode and IsAborted combination,
        ''' SendDocumentNumbers runs and then _suppressWarnings is set True. Other close reasons do
        ''' nothing here.
        ''' </summary>
        Private Sub HandleFormClosing(
                ByVal sender As Object,
                ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing

            If e.CloseReason = CloseReason.UserClosing Then
                If ClosingMode = -1 AndAlso IsAborted = False Then
                    SendDocumentNumbers()
                    _suppressWarnings = True
                Else
                    SendDocumentNumbers()
                    _suppressWarnings = True
                End If
            Else
            End If

        End Sub

    End Class
End Namespace
