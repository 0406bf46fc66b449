' Saves the invoice typed into the form to Apollo tables, and resets the header fields or clears
' the grid. SaveInvoice checks the payment split, the date and that the grid holds at least one
' coded line. It then copies the non-blank grid rows into the form's 1-based _invoiceRows,
' _rowAmounts and LineVatCodes arrays and writes one TesFai2 record for each block of 15 lines
' under the invoice number. Next it reopens TesFai2 through
' BatchRunner.OpenReportExtraColumnAFTable and adds each line's column 2 amount to a total field
' on the record keyed by that line's code. Its ByRef argument reports the outcome: 99 after a
' failed check or a cancelled prompt, and 1 after the whole save finishes.
Imports Apollo
Imports ApolloFormatting
Imports Data
Imports Formatting
Imports QuickMastro
Imports SessionState

Namespace Invoicing3
Partial Friend Class InvoiceEntryForm
    Inherits System.Windows.Forms.Form

    Private Sub SaveInvoice(ByRef a As Integer)
        Call RecalculateTotals(False)
        Dim iItem As Integer
        Dim cText As String
        Dim lTotaleFatturaAttuale As Decimal
        Dim lTotaleVeneAttuale As Decimal
        Dim i As Integer, j As Integer
        Dim K As Integer
        Dim CodiceMast As String

        'Controllo che il totale sia verificato
        If CDec(Val(AmountFormatter.NormalizeDecimalText(txtTotFattura.Text))) <> CDec(Val(AmountFormatter.NormalizeDecimalText(txtContanti.Text))) + CDec(Val(AmountFormatter.NormalizeDecimalText(txtElettronico.Text))) Then
            MsgBox(StringTable.GetString2(233076), MsgBoxStyle.Critical, StringTable.GetString2(1720))
            a = 99
            Exit Sub
        End If

        ' DocumentNumber stays empty on every exit before the duplicate check passes, because it
        ' is only set again once the number is known to be unused.
        DocumentNumber = ""

        If IsDate(txtDataDoc.Text) = False Then
            MsgBox(StringTable.GetString2(29392), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
            txtDataDoc.Focus()
            a = 99
            Exit Sub
        End If

        Dim cFt As String
        cFt = ""
        iItem = 0
        j = 0

        ' Grid rows whose column 0 is blank are skipped, so iItem counts only coded lines and
        ' packs them from index 1 with no gaps. Grid row 0 becomes item 1.
        With flexFatture
            Do
                If Trim(.TextMatrix(j, 0)) <> "" Then
                    iItem = iItem + 1
                    _invoiceRows(iItem).Field5 = Space(5)
                    _invoiceRows(iItem).Field1 = .TextMatrix(j, 0)
                    _invoiceRows(iItem).Field2 = .TextMatrix(j, 1)
                    _invoiceRows(iItem).Field12 = AmountFormatter.NormalizeDecimalText(.TextMatrix(j, 2))
                    _invoiceRows(iItem).Field6 = .TextMatrix(j, 3)
                    _invoiceRows(iItem).Field3 = AmountFormatter.RoundToDecimals(.TextMatrix(j, 5), 2)
                    _invoiceRows(iItem).Field4 = .TextMatrix(j, 6)

                    cText = Trim(.TextMatrix(j, 11))
                    If Mid(cText, 1, 1) = StringTable.GetString2(106) Then
                        ' A column 11 value starting with StringTable.GetString2(106) stores 500 plus the column
                        ' 12 amount, so "20" in column 12 gives 520.
                        _rowAmounts(iItem) = 500 + Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(j, 12)))
                    Else
                        _rowAmounts(iItem) = Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(j, 11)))
                    End If
                    LineVatCodes(iItem) = Val(.TextMatrix(j, 13))

                    ' Column 7 is normalised as a decimal only when column 6 is a non-zero number;
                    ' otherwise its trimmed text is kept as it is.
                    If Val(_invoiceRows(iItem).Field4) <> 0 Then
                        _invoiceRows(iItem).Field10 = AmountFormatter.NormalizeDecimalText(.TextMatrix(j, 7))
                    Else
                        _invoiceRows(iItem).Field10 = Trim(.TextMatrix(j, 7))
                    End If

                    ' Columns 9 and 10 become one of two flag strings. The packed line later keeps
                    ' only the first character of each flag.
                    If Val(.TextMatrix(j, 9)) = 0 Then
                        _invoiceRows(iItem).Field7 = StringTable.GetString2(1580)
                    Else
                        _invoiceRows(iItem).Field7 = StringTable.GetString2(16796)
                    End If
                    ' Column 4 is rounded to the number of places held in
                    ' AppState.PaymentTermsDays, not to a fixed 2 like column 5.
                    _invoiceRows(iItem).Field8 = AmountFormatter.RoundToDecimals(.TextMatrix(j, 4), AppState.PaymentTermsDays)

                    If Val(.TextMatrix(j, 10)) = 0 Then
                        _invoiceRows(iItem).Field11 = StringTable.GetString2(1580)
                    Else
                        _invoiceRows(iItem).Field11 = StringTable.GetString2(16796)
                    End If
                End If
                j = j + 1
                If j > .RowCount - 1 Then Exit Do
            Loop
        End With

        'Controllo che ci sia almeno un dato
        If iItem = 0 Then
            MsgBox(StringTable.GetString2(59302), MsgBoxStyle.Critical, StringTable.GetString2(1720))
            a = 99
            Exit Sub
        End If

        i = 1
        j = 1
        BatchRunner.OpenReportNameColumnTable("TesFai2", True)

        Dim Sotto As Int32
        Dim cBL As String
        Dim cDataFiltro As String
        Dim cFiltro As String
        Dim lLastDoc As Int32
        Dim cRigaBL As String
        Dim NOrd As Integer
        Dim NRec As Integer
        Dim cDt As String
        Dim d1 As Date
        Dim d2 As Date
        Dim cImporto As String

        ' The filter uses characters 1–2, 4–5 and 7–10 of cBL. With ClientNote "ABCDEFG", cBL is
        ' "B  ABCDEFG" and the pieces are "B ", "AB" and "DEFG", joined by
        ' StringTable.GetString2(684) and wrapped in StringTable.GetString2(1978).
        cBL = "B  " & AppState.ClientNote
        cDataFiltro = StringTable.GetString2(1978) & Mid(cBL, 1, 2) & StringTable.GetString2(684) & Mid(cBL, 4, 2) & StringTable.GetString2(684) & Mid(cBL, 7, 4) & StringTable.GetString2(1978)
        cFiltro = StringTable.GetString2(54522) & cDataFiltro & StringTable.GetString2(54702)
        ApolloAPI.sx_SetFilter(cFiltro)
        NOrd = ApolloAPI.sx_Query(cFiltro)
        NRec = ApolloAPI.sx_QueryRecCount

        ' The last record in the filtered query supplies the date to compare against. An empty
        ' result skips the date check.
        ApolloAPI.sx_GoBottom()
        If ApolloAPI.sx_Eof Then
            cFt = Val(InvoiceNumberBox.Text).ToString("000000")
        Else
            cDt = ApolloAPI.sx_GetString("data_doc")

            If Trim(cDt) <> "" Then
                d1 = CType(cDt, Date)
                d2 = CType(txtDataDoc.Text, Date)
                ' DateDiff(d2, d1) is positive when the stored date is later than the entered one.
                ' For example, a stored 10/03 against an entered 05/03 gives 5, and the user must
                ' confirm or cancel.
                If DateDiff(DateInterval.Day, d2, d1) > 0 Then
                    If MsgBox(StringTable.GetString2(60858), MsgBoxStyle.OkCancel + MsgBoxStyle.Critical + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, StringTable.GetString2(1720)) = MsgBoxResult.Cancel Then
                        a = 99
                        ' Cancelling closes the table before returning, so the next open starts
                        ' clean.
                        ApolloAPI.sx_Close()
                        Exit Sub
                    End If
                End If

            End If
            lLastDoc = CInt(Val(ApolloAPI.sx_GetString("NUM_REC_PP")))
            cFt = (lLastDoc + 1).ToString("000000")

        End If
        ' The number that is stored and checked for duplicates is the text of InvoiceNumberBox.
        cFt = InvoiceNumberBox.Text
        Dim lRecord As Int32
        If iItem > 0 Then
            ' A non-zero seek result means a record with this invoice number already exists, so
            ' nothing is appended.
            lRecord = ApolloAPI.sx_Seek(cFt)
            If lRecord <> 0 Then
                MsgBox(StringTable.GetString2(94516) & cFt, MsgBoxStyle.Critical, StringTable.GetString2(1720))
                ApolloAPI.sx_CloseAll()
                a = StringTable.GetString2(61058)
                Exit Sub
            Else
                DocumentNumber = cFt
                ' Example with 32 lines: j is 1, 16 and 31, giving three records with RIF_ORD
                ' built from i = 1, 2 and 3. The loop ends when j reaches 46. Each record repeats
                ' the header and the totals.
                Do
                    ApolloAPI.sx_AppendBlank()
                    ApolloAPI.sx_Replace("NUM_REC_PP", 1024, ByteConverter.ToDefaultBytes(cFt))
                    ApolloAPI.sx_Replace("RIF_ORD", 1024, ByteConverter.ToDefaultBytes(AmountFormatter.FormatPaddedValue(i, 2)))
                    ApolloAPI.sx_Replace("campo1", 1024, ByteConverter.ToDefaultBytes(txtnote.Text.TrimEnd))

                    cImporto = Val(AmountFormatter.NormalizeDecimalText(TotalQuantityBox.Text)).ToString
                    ApolloAPI.sx_Replace("simbolo_val", 1024, ByteConverter.ToDefaultBytes(cImporto))
                    ApolloAPI.sx_Replace("con", 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(94856)))
                    ApolloAPI.sx_Replace("data_doc", 1024, ByteConverter.ToDefaultBytes(txtDataDoc.Text))

                    ' Each appended record holds the header values plus the lines from j to j + 14
                    ' that exist, as the start moves by 15; slot 16 stays blank. Sotto numbers them
                    ' from 1 within the record and gives the field suffix.
                    For K = j To j + 14
                        If K <= iItem Then
                            Sotto = 1 + (K - j)
                            ' Each line is packed into fixed widths 13, 70, 16, 10, 5, 5, 1, 16,
                            ' 16, 7, 1 and 7, which is 167 characters. The 164 spaces added below
                            ' bring the stored value to 331 characters.
                            cRigaBL = Mid(_invoiceRows(K).Field1 & Space(13), 1, 13) & Mid(_invoiceRows(K).Field2 & Space(70), 1, 70) & Mid(_invoiceRows(K).Field3 & Space(16), 1, 16) & Mid(_invoiceRows(K).Field4 & Space(10), 1, 10) & Mid(_invoiceRows(K).Field5 & Space(5), 1, 5) & Mid(_invoiceRows(K).Field6 & Space(5), 1, 5) & Mid(_invoiceRows(K).Field7 & Space(1), 1, 1) & Mid(_invoiceRows(K).Field8 & Space(16), 1, 16) & Mid(_invoiceRows(K).Field10 & Space(16), 1, 16) & Mid(_invoiceRows(K).Field9 & Space(7), 1, 7) & Mid(_invoiceRows(K).Field11 & Space(1), 1, 1) & Mid(_invoiceRows(K).Field12 & Space(7), 1, 7)
                            ApolloAPI.sx_Replace("da_pr_a_pr" & Sotto.ToString("00"), 1024, ByteConverter.ToDefaultBytes(cRigaBL & Space(164)))
                            ' This suffix is not zero-padded ("1".."15"), unlike da_pr_a_pr and
                            ' aliquota, which use "01".."15".
                            ApolloAPI.sx_PutDouble("imp_pr_serv" & Sotto.ToString(), _rowAmounts(K))
                            ApolloAPI.sx_Replace("aliquota" & Sotto.ToString("00"), 1024, ByteConverter.ToDefaultBytes(AmountFormatter.IntToText(LineVatCodes(K))))
                        End If
                    Next

                    ApolloAPI.sx_PutDouble("sconto", Val(AmountFormatter.NormalizeDecimalText(txtTotSconto.Text)))
                    ApolloAPI.sx_PutDouble("coeff1", DiscountAmount)
                    ApolloAPI.sx_PutDouble("simbolo_val1", Val(AmountFormatter.NormalizeDecimalText(txtNonImponibile.Text)))
                    ApolloAPI.sx_PutDouble("IVA", Val(AmountFormatter.NormalizeDecimalText(txtIVA.Text)))
                    ApolloAPI.sx_PutDouble("totdoc", Val(AmountFormatter.NormalizeDecimalText(txtImponibile.Text)))
                    ApolloAPI.sx_PutDouble("pagato", Val(AmountFormatter.NormalizeDecimalText(txtTotFattura.Text)))
                    ' pippo always holds the line count of the whole invoice, not the count in
                    ' this record.
                    ApolloAPI.sx_PutInteger("pippo", iItem)
                    ApolloAPI.sx_Replace("DES_TESSE", 1024, ByteConverter.ToDefaultBytes(StringTable.GetString2(480)))

                    ApolloAPI.sx_PutDouble("CAMPO2", CDbl(Val(AmountFormatter.NormalizeDecimalText(txtContanti.Text))))
                    ApolloAPI.sx_PutDouble("cod_tra", CDbl(Val(AmountFormatter.NormalizeDecimalText(txtElettronico.Text))))
                    ' Each record is committed on its own. A later failure does not undo the
                    ' records already written.
                    ApolloAPI.sx_Commit()
                    j = j + 15
                    i = i + 1
                    If j > iItem Then
                        Exit Do
                    End If
                Loop

            End If

        End If


        ' All areas are closed so that the second open of TesFai2 below starts from a fresh state.
        ApolloAPI.sx_CloseAll()
        With flexFatture
            BatchRunner.OpenReportExtraColumnAFTable("TesFai2", True)
            Dim cCodice As String
            Dim iImporto As Decimal
            ' This pass reads the grid again rather than _invoiceRows, so it covers every grid
            ' row, including row 0.
            For i = 0 To .RowCount - 1
                ' The code is padded to 13 characters, the same width as the code slot in the
                ' packed line, before it is used as the seek key.
                cCodice = Mid(Trim(.TextMatrix(i, 0)) & Space(13), 1, 13)
                iImporto = 0
                ' Blank codes and the two codes from StringTable.GetString2(31160) and StringTable.GetString2(30530) add
                ' nothing to any customer total.
                If Trim(cCodice) <> "" And Trim(cCodice) <> Trim(StringTable.GetString2(31160)) And Trim(cCodice) <> Trim(StringTable.GetString2(30530)) Then
                    iImporto = Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(i, 2)))

                    ' The area is selected again on every row because sx_Seek, sx_GetDouble and
                    ' sx_PutDouble act on the current area.
                    ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)

                    lRecord = ApolloAPI.sx_Seek(cCodice)

                    If lRecord <> 0 Then
                        ' The field name is a prefix chosen by optFattura followed by
                        ' _documentType. For example, with _documentType 3 the field is
                        ' StringTable.GetString2(61256) & "3". The amount is added to the value
                        ' already stored there.
                        If optFattura.Checked Then
                            CodiceMast = StringTable.GetString2(61256) & Trim(_documentType.ToString)
                            lTotaleFatturaAttuale = ApolloAPI.sx_GetDouble(CodiceMast)
                            ApolloAPI.sx_PutDouble(CodiceMast, CDbl(lTotaleFatturaAttuale + iImporto))
                        Else
                            CodiceMast = StringTable.GetString2(61206) & Trim(_documentType.ToString)
                            lTotaleVeneAttuale = ApolloAPI.sx_GetDouble(CodiceMast)
                            ApolloAPI.sx_PutDouble(CodiceMast, CDbl(lTotaleVeneAttuale + iImporto))
                        End If
                        ApolloAPI.sx_Commit()

                    Else
                        ' An unknown code only shows a message. The loop goes on, and the invoice
                        ' records already committed stay in place.
                        MsgBox(StringTable.GetString2(61274) & cCodice, MsgBoxStyle.Information, StringTable.GetString2(53912))
                    End If


                End If
            Next
        End With

        ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAFArea)
        ApolloAPI.sx_Close()
        ' The value 1 tells the caller that the invoice records and the code totals were all
        ' written.
        a = 1
        ' The saved document date is kept in AppState.LastRunStamp after a successful save.
        AppState.LastRunStamp = txtDataDoc.Text
        txtDataDoc.Focus()

    End Sub
    ''' <summary>
    ''' Restores the header to a new-document state: invoice type selected, today's date, and
    ''' default text in the total boxes. The grid rows are not touched.
    ''' </summary>
    Private Sub ResetFields()
        LastReference = ""
        optFattura.Checked = True

        ' The date is built as dd/MM/yyyy with zero padding, for example 05/03/2024, whatever the
        ' current culture's date pattern is.
        txtDataDoc.Text = Today.Day().ToString("00") & "/" & Today.Month().ToString("00") & "/" & Today.Year().ToString("0000")

        txtNonImponibile.Text = StringTable.GetString2(1580)
        txtIVA.Text = StringTable.GetString2(1580)
        txtImponibile.Text = StringTable.GetString2(1580)
        txtTotFattura.Text = StringTable.GetString2(1580)
        txtContanti.Text = StringTable.GetString2(1580)
        ' The electronic payment box is cleared, while every other total box gets
        ' StringTable.GetString2(1580).
        txtElettronico.Text = ""
        txtTotSconto.Text = StringTable.GetString2(1580)


    End Sub
    ''' <summary>
    ''' Clears every grid row after a Yes/No prompt whose default button is No.
    ''' </summary>
    Private Sub ConfirmClearGrid(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdAzzera.Click
        If MsgBox(StringTable.GetString2(28640), MsgBoxStyle.YesNo + MsgBoxStyle.Question + MsgBoxStyle.DefaultButton2, "") = MsgBoxResult.Yes Then
            With flexFatture
                ' Setting RowCount to 0 drops all rows and their contents, and setting it to 600
                ' then adds 600 empty rows.
                .RowCount = 0
                .RowCount = 600

            End With

        End If
    End Sub
End Class
End Namespace
