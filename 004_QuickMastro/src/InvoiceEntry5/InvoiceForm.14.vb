' Saves the invoice shown on the form: it checks the supplier and the date, collects the non-blank
' grid rows, writes them to the document's records in pages, then adds each line's quantity to a
' per-article counter. The grid rows are copied into the shared arrays _invoiceRows, _amounts and
' _lineStatuses from index 1, and the page loop then reads those arrays rather than the grid. The
' document table is opened, ordered and searched before any page is written, and the save stops
' with 99 if the document's key is not found. The article pass reads the grid again directly, so
' it does not depend on the arrays. pnSTA is the caller's only result: it is set to 99 at every
' refusal and to 1 only after both tables are written.
Imports Apollo.ApolloAPI

Namespace InvoiceEntry5
    Partial Friend Class InvoiceForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Saves the on-screen document and sets pnSTA to 1 on success or 99 when a check fails or
        ''' the document record is not found. It first copies the non-blank grid rows into
        ''' _invoiceRows, _amounts and _lineStatuses starting at index 1. It then writes one record
        ''' per page of up to fifteen lines, adds each line's quantity to its article counter, and
        ''' offers a print preview.
        ''' </summary>
        Private Sub SaveInvoice(ByRef pnSTA As Integer)
            Dim fieldName As String
            Dim articleCode As String
            Dim rowIdx As Integer
            Dim paymentDescription As String
            Dim lineText As String
            Dim lineNo As Integer
            Dim k As Integer
            Dim ceeValue As String
            Dim docYear As String
            Dim pageNo As Integer
            Dim firstRow As Integer
            Dim typeText As String
            Dim code As String
            Dim row As Integer
            Dim rowCount As Integer
            Dim docNumber As String
            Dim quantity As Object
            Dim balance As Double

            ' Runs before any check, so it takes effect even when the save is then refused.
            RecalculateTotals(False)
            ' A blank supplier refuses the save before any table is opened.
            If Trim(txtFornitore.Text) = "" Then
                QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(99956), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                pnSTA = 99
            ElseIf Not IsDate(txtDataDoc.Text) Then
                Dim dlg As New Dialogs.MessageDialog
                dlg.lblTesto.Text = Resources2.StringTable.GetString2(29392)
                ' Focus is set before the modal dialog opens, so the cursor is back in the date
                ' box when the dialog closes.
                txtDataDoc.Focus()
                dlg.ShowDialog()
                pnSTA = 99
            Else
                docNumber = ""
                ' rowCount counts only the kept rows, and the arrays are filled from index 1
                ' rather than 0.
                rowCount = 0
                row = 0
                With flexFatture
                    ' This is a post-test loop, so row 0 is read even when the grid has one row or
                    ' none. It stops at the grid's last row, RowCount - 1.
                    Do
                        ' Only column 0 decides whether a row is kept, so a row with a blank code
                        ' is dropped even if its other columns hold values.
                        code = Trim(.TextMatrix(row, 0))
                        If Trim(code) <> "" Then
                            rowCount = rowCount + 1
                            _invoiceRows(rowCount).Field5 = Space(5)
                            _invoiceRows(rowCount).Field1 = .TextMatrix(row, 0)
                            _invoiceRows(rowCount).Field2 = .TextMatrix(row, 1)
                            ' Field12 holds the column 2 text, the same column the article pass
                            ' below adds to the counters as a quantity.
                            _invoiceRows(rowCount).Field12 = Formatting.AmountFormatter.NormalizeDecimalText((.TextMatrix(row, 2)))
                            _invoiceRows(rowCount).Field6 = .TextMatrix(row, 3)
                            _invoiceRows(rowCount).Field3 = Formatting.AmountFormatter.NormalizeDecimalText(.TextMatrix(row, 5))
                            _invoiceRows(rowCount).Field4 = .TextMatrix(row, 6)
                            typeText = Trim(.TextMatrix(row, 11))
                            ' If column 11 starts with the string-table character, the amount is
                            ' 500 plus the value of column 12, so a column 12 of "4" gives 504.
                            ' Otherwise it is the value of column 11.
                            If Mid(typeText, 1, 1) = Resources2.StringTable.GetString2(106) Then
                                _amounts(rowCount) = 500 + Val(Formatting.AmountFormatter.NormalizeDecimalText(.TextMatrix(row, 12)))
                            Else
                                _amounts(rowCount) = Val(Formatting.AmountFormatter.NormalizeDecimalText(.TextMatrix(row, 11)))
                            End If
                            ' Val gives 0 for non-numeric text, but a value outside the Short
                            ' range makes CShort throw.
                            _lineStatuses(rowCount) = CShort(Val(.TextMatrix(row, 13)))
                            ' When column 6 is non-zero, column 7 is normalized as a decimal;
                            ' otherwise it is only trimmed and kept as text.
                            If Val(_invoiceRows(rowCount).Field4) <> 0 Then
                                _invoiceRows(rowCount).Field10 = Formatting.AmountFormatter.NormalizeDecimalText(.TextMatrix(row, 7))
                            Else
                                _invoiceRows(rowCount).Field10 = Trim(.TextMatrix(row, 7))
                            End If
                            ' Columns 9 and 10 become one of two string-table values, and the line
                            ' text keeps only the first character of each.
                            If Val(.TextMatrix(row, 9)) = 0 Then
                                _invoiceRows(rowCount).Field7 = Resources2.StringTable.GetString2(1580)
                            Else
                                _invoiceRows(rowCount).Field7 = Resources2.StringTable.GetString2(16796)
                            End If
                            _invoiceRows(rowCount).Field8 = Formatting.AmountFormatter.FormatDecimal(.TextMatrix(row, 4), SessionState.AppState.PaymentTermsDays)
                            _invoiceRows(rowCount).Field9 = .TextMatrix(row, 8)
                            If Val(.TextMatrix(row, 10)) = 0 Then
                                _invoiceRows(rowCount).Field11 = Resources2.StringTable.GetString2(1580)
                            Else
                                _invoiceRows(rowCount).Field11 = Resources2.StringTable.GetString2(16796)
                            End If
                        End If
                        row = row + 1
                    Loop While row < .RowCount
                End With
                ' With no kept rows, the save is refused before any table is opened.
                If rowCount = 0 Then
                    QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(222064), MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                    pnSTA = 99
                Else
                    ' Runs before the document key is checked, so it has already run if the seek
                    ' below fails and the save stops with 99.
                    AdjustRelatedBalances()
                    firstRow = 1
                    pageNo = 1
                    docNumber = InvoiceNumberBox.Text
                    Data.BatchRunner.OpenReportExtraColumnALTable(Resources2.StringTable.GetString2(70), True)
                    ' The seek below uses this tag's order, so the key must be built in the same
                    ' layout as the tag.
                    sx_SetOrder(sx_TagArea(Resources2.StringTable.GetString2(30350)))
                    If rowCount > 0 Then
                        docYear = Mid(txtDataDoc.Text, 7, 4)
                        ' The key is the formatted registration number, the four-digit year and
                        ' the invoice number. A seek result of 0 counts as not found, and all
                        ' areas are closed before the exit.
                        If sx_Seek(RegistrationNumber.ToString(Resources2.StringTable.GetString2(1580)) & docYear & docNumber) = 0 Then
                            QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(222256) & docNumber, MsgBoxStyle.Critical, Resources2.StringTable.GetString2(1720))
                            sx_CloseAll()
                            pnSTA = 99
                            Exit Sub
                        End If
                        ' True while the current record holds this document's key.
                        Dim onDocument = Function() Trim(sx_GetString(Resources2.StringTable.GetString2(59744))) & Mid(sx_GetString(Resources2.StringTable.GetString2(29676)), 7, 4) & Trim(sx_GetString(Resources2.StringTable.GetString2(29616))) = RegistrationNumber.ToString(Resources2.StringTable.GetString2(1580)) & docYear & Trim(docNumber)
                        ' Each pass writes one page: the first on the record the seek found, and
                        ' later pages as the existing comment below describes.
                        Do
                            ' The primary area is selected again on each pass, so the record calls
                            ' that follow act on the document table.
                            sx_Select(Data.BatchRunner.PrimaryCursor)
                            ' A later page is written on the document's next record, or on a new
                            ' record when the document has no more.
                            If pageNo > 1 Then
                                sx_Skip(1)
                                If Not onDocument() Then sx_AppendBlank()
                            End If
                            sx_Replace(Resources2.StringTable.GetString2(29592), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(94598)))
                            sx_Replace(Resources2.StringTable.GetString2(59744), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(RegistrationNumber.ToString(Resources2.StringTable.GetString2(1580))))
                            sx_Replace(Resources2.StringTable.GetString2(29616), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(docNumber))
                            ' The page number is padded to two characters, so page 1 is stored in
                            ' a two-character form.
                            sx_Replace(Resources2.StringTable.GetString2(29632), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Formatting.AmountFormatter.FormatPaddedValue(CStr(pageNo), 2)))
                            sx_Replace(Resources2.StringTable.GetString2(59760), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(UCase(txtFornitore.Text)))
                            sx_Replace(Resources2.StringTable.GetString2(29926), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(mskDeskConto.Text))
                            sx_Replace(Resources2.StringTable.GetString2(91086), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(mskDeskContoExtra.Text))
                            sx_Replace(Resources2.StringTable.GetString2(91106), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_txtIndirizzo_0.Text))
                            sx_Replace(Resources2.StringTable.GetString2(91130), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_txtIndirizzo_1.Text))
                            sx_Replace(Resources2.StringTable.GetString2(91154), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_txtIndirizzo_2.Text))
                            ceeValue = Trim(UCase(CeeCode.Text))
                            ' A blank code is replaced by a fixed string-table value, so this
                            ' field is never written empty.
                            If ceeValue = "" Then ceeValue = Resources2.StringTable.GetString2(360)
                            sx_Replace(Resources2.StringTable.GetString2(94630), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(ceeValue))
                            sx_Replace(Resources2.StringTable.GetString2(91178), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_txtDestina_0.Text))
                            sx_Replace(Resources2.StringTable.GetString2(91198), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_txtDestina_1.Text))
                            sx_Replace(Resources2.StringTable.GetString2(91218), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_txtIndirizzoDesti_0.Text))
                            sx_Replace(Resources2.StringTable.GetString2(91240), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_txtIndirizzoDesti_1.Text))
                            sx_Replace(Resources2.StringTable.GetString2(91262), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(_txtIndirizzoDesti_2.Text))
                            sx_Replace(Resources2.StringTable.GetString2(94650), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtDataSped.Text))
                            ' Unlike the totals, this text is not passed through
                            ' NormalizeDecimalText. Val reads it with a period as the decimal
                            ' separator and stops at the first character it cannot read.
                            sx_PutDouble(Resources2.StringTable.GetString2(56436), Val(txtChange_Val.Text))
                            sx_Replace(Resources2.StringTable.GetString2(61138), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(55262)))
                            sx_Replace(Resources2.StringTable.GetString2(29676), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtDataDoc.Text))
                            sx_Replace(Resources2.StringTable.GetString2(29694), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtNOTE1.Text))
                            sx_Replace(Resources2.StringTable.GetString2(91306), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtNOTE2.Text))
                            sx_Replace(Resources2.StringTable.GetString2(91320), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtNOTE3.Text))
                            sx_Replace(Resources2.StringTable.GetString2(100064), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtConsegnaRichiesta.Text))
                            sx_Replace(Resources2.StringTable.GetString2(100086), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtConsegnaPrevista.Text))
                            sx_Replace(Resources2.StringTable.GetString2(100106), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtRiferimento.Text))
                            ' Each record holds sixteen line slots, of which a page fills fifteen,
                            ' as the next page starts fifteen lines on. Slots past rowCount are
                            ' blanked, so a line taken off the document is not read back.
                            For k = firstRow To firstRow + 14
                                If Not (k > rowCount) Then
                                    lineNo = 1 + (k - firstRow)
                                    ' The fixed widths 13+70+16+10+5+5+1+16+16+7+1+7 add up to 167
                                    ' characters. Each field is padded or cut to its width, and
                                    ' Field10 comes before Field9.
                                    lineText = Mid(_invoiceRows(k).Field1 & Space(13), 1, 13) &
                                        Mid(_invoiceRows(k).Field2 & Space(70), 1, 70) &
                                        Mid(_invoiceRows(k).Field3 & Space(16), 1, 16) &
                                        Mid(_invoiceRows(k).Field4 & Space(10), 1, 10) &
                                        Mid(_invoiceRows(k).Field5 & Space(5), 1, 5) &
                                        Mid(_invoiceRows(k).Field6 & Space(5), 1, 5) &
                                        Mid(_invoiceRows(k).Field7 & Space(1), 1, 1) &
                                        Mid(_invoiceRows(k).Field8 & Space(16), 1, 16) &
                                        Mid(_invoiceRows(k).Field10 & Space(16), 1, 16) &
                                        Mid(_invoiceRows(k).Field9 & Space(7), 1, 7) &
                                        Mid(_invoiceRows(k).Field11 & Space(1), 1, 1) &
                                        Mid(_invoiceRows(k).Field12 & Space(7), 1, 7)
                                    ' Adding 164 spaces makes the written value 331 characters,
                                    ' the same width the blank branch writes.
                                    sx_Replace(Resources2.StringTable.GetString2(29806) & lineNo.ToString(Resources2.StringTable.GetString2(498)), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(lineText & Space(164)))
                                    ' The amount field's name uses the plain line number, while
                                    ' the text and status fields use the formatted number.
                                    sx_PutDouble(Resources2.StringTable.GetString2(29994) & CStr(lineNo), _amounts(k))
                                    sx_Replace(Resources2.StringTable.GetString2(29026) & lineNo.ToString(Resources2.StringTable.GetString2(498)), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Formatting.AmountFormatter.IntToText(_lineStatuses(k))))
                                Else
                                    ' A slot past the last line gets 331 spaces, the same width as
                                    ' a filled slot.
                                    sx_Replace(Resources2.StringTable.GetString2(29806) & (1 + (k - firstRow)).ToString(Resources2.StringTable.GetString2(498)), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Space(167 + 164)))
                                End If
                            Next
                            ' The totals, dates, tax codes and payment fields are written
                            ' identically on every page record of the document.
                            sx_PutDouble(Resources2.StringTable.GetString2(94910), Val(Formatting.AmountFormatter.NormalizeDecimalText(txtTotSconto.Text)))
                            sx_PutDouble(Resources2.StringTable.GetString2(94932), LastTaxableTotal)
                            sx_PutDouble(Resources2.StringTable.GetString2(30010), Val(Formatting.AmountFormatter.NormalizeDecimalText(txtNonImponibile.Text)))
                            sx_PutDouble(Resources2.StringTable.GetString2(28908), Val(Formatting.AmountFormatter.NormalizeDecimalText(txtIVA.Text)))
                            sx_PutDouble(Resources2.StringTable.GetString2(30032), Val(Formatting.AmountFormatter.NormalizeDecimalText(txtImponibile.Text)))
                            sx_PutDouble(Resources2.StringTable.GetString2(30056), Val(Formatting.AmountFormatter.NormalizeDecimalText(txtTotFattura.Text)))
                            sx_Replace(Resources2.StringTable.GetString2(91072), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtDataDoc.Text))
                            sx_Replace(Resources2.StringTable.GetString2(29970), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtPIVA.Text))
                            sx_Replace(Resources2.StringTable.GetString2(29946), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(txtCodFiscale.Text))
                            ' Every page stores the document's full line count, not the number of
                            ' lines on that page.
                            sx_PutDouble(Resources2.StringTable.GetString2(29818), rowCount)
                            sx_Replace(Resources2.StringTable.GetString2(59848), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(Resources2.StringTable.GetString2(480)))
                            paymentDescription = ""
                            ' With nothing selected, SelectedIndex is negative and the description
                            ' stays empty. Otherwise _descriptions must hold an entry at the
                            ' selected index.
                            If Not (cmbPagamento.SelectedIndex < 0) Then paymentDescription = _descriptions(cmbPagamento.SelectedIndex)
                            sx_Replace(Resources2.StringTable.GetString2(90406), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(cmbPagamento.Text))
                            sx_Replace(Resources2.StringTable.GetString2(90428), 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(paymentDescription))
                            ' Each page is committed before the cursor moves on, so a failure on a
                            ' later page leaves the earlier pages saved.
                            sx_Commit()
                            ' With 32 lines, pages start at rows 1, 16 and 31, and after the third
                            ' page firstRow is 46, which ends the loop.
                            firstRow = firstRow + 15
                            pageNo = pageNo + 1
                        Loop Until firstRow > rowCount
                        ' Records of pages the document no longer fills are deleted.
                        sx_Skip(1)
                        Do While onDocument()
                            sx_Delete()
                            sx_Skip(1)
                        Loop
                    End If
                    ' All areas are closed before the article table is opened for the counter
                    ' pass.
                    sx_CloseAll()
                    With flexFatture
                        Data.BatchRunner.OpenReportExtraColumnAFTable(Resources2.StringTable.GetString2(70), True)
                        ' This pass reads every grid row, including blank ones, straight from the
                        ' grid.
                        For rowIdx = 0 To .RowCount - 1
                            ' The code is padded to 13 characters, the same width it has in the
                            ' line text, before it is used as the seek key.
                            articleCode = Mid(Trim(.TextMatrix(rowIdx, 0)) & Space(13), 1, 13)
                            quantity = 0
                            ' Rows with a blank code, or with either of the two string-table
                            ' codes, change no counter.
                            If Trim(articleCode) <> "" And Trim(articleCode) <> Trim(Resources2.StringTable.GetString2(31160)) And Trim(articleCode) <> Trim(Resources2.StringTable.GetString2(30530)) Then
                                quantity = Val(Formatting.AmountFormatter.NormalizeDecimalText(.TextMatrix(rowIdx, 2)))
                                sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
                                ' An article that is not found only shows a message; the loop goes
                                ' on and the save still ends with 1.
                                If sx_Seek(articleCode) <> 0 Then
                                    ' The counter field's name is a prefix followed by the
                                    ' registration number as an integer, so registration 3 gives
                                    ' the prefix followed by "3".
                                    fieldName = Resources2.StringTable.GetString2(222044) & Trim(CStr(CInt(RegistrationNumber)))
                                    balance = sx_GetDouble(fieldName)
                                    ' The quantity is added to the stored value rather than
                                    ' replacing it, so each successful save adds the grid
                                    ' quantities again.
                                    sx_PutDouble(fieldName, CDbl(balance + quantity))
                                    sx_Commit()
                                Else
                                    QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(61274) & articleCode, MsgBoxStyle.Information, Resources2.StringTable.GetString2(53912))
                                End If
                            End If
                        Next
                        ' Only the article area is closed here; the document table was already
                        ' closed before this pass.
                        sx_Select(Data.BatchRunner.ReportExtraColumnAFArea)
                        sx_Close()
                    End With
                    ' The preview is optional, and pnSTA becomes 1 whichever answer is given.
                    If QuickMastro.MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(222186), MsgBoxStyle.YesNo Or MsgBoxStyle.Question, Resources2.StringTable.GetString2(1720)) = MsgBoxResult.Yes Then
                        Dim preview As New ReportPrinting2.PrintPreviewForm
                        preview.Category = RegistrationNumber
                        ' The preview address is the numeric value of the invoice number,
                        ' formatted with a string-table format.
                        preview.BaseAddress = Val(InvoiceNumberBox.Text).ToString(Resources2.StringTable.GetString2(894))
                        preview.DocumentType = Resources2.StringTable.GetString2(55262)
                        preview.ShowDialog()
                    End If
                    pnSTA = 1
                    ' Focus returns to the date box after a successful save, as it does when the
                    ' date check fails.
                    txtDataDoc.Focus()
                End If
            End If
        End Sub

    End Class
End Namespace
