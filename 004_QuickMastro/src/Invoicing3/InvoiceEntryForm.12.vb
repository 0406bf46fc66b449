' Two grid and button handlers of the invoice entry form. The first runs after a description cell
' changes and spreads multi-line or over-long text across copies of that row. The second runs on
' OK: it validates, turns each grid row with a code into a fixed-width text line and an
' InvoiceLine, and shows the receipt dialog with the form's totals. On confirmation it writes the
' returned transaction data into the document's records and posts the invoice through
' Contabilizza. The handlers share form state, above all _isRowUpdating, DocumentNumber and
' _lookupTable.
Imports Apollo.ApolloAPI

Namespace Invoicing3
    Partial Friend Class InvoiceEntryForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Splits only edits of column 1 on rows whose code in column 0 starts with "D" or "S". The
        ''' first piece stays in the edited row, and each further piece goes into a new copy of the
        ''' row inserted just below. For example, "A", "B" and "C" typed on row 3 leave "A" on row
        ''' 3, "B" on row 4 and "C" on row 5.
        ''' </summary>
        Private Sub SplitMultiLineCell(ByVal sender As System.Object, ByVal e As System.Windows.Forms.DataGridViewCellEventArgs) Handles flexFatture.CellValueChanged
            Dim Codice As String
            Dim ArrVet() As String
            Dim Aliquota As Object


            If Me.Visible = False Then Exit Sub

            ' The flag stops the grid writes made below from starting another split while one is
            ' in progress.
            If _isRowUpdating = True Then Exit Sub

            _isRowUpdating = True

            Codice = Me.flexFatture.TextMatrix(e.RowIndex, 0)

            If e.ColumnIndex = 1 And (Codice.StartsWith("D".Trim) Or Codice.StartsWith("S".Trim)) Then

                Aliquota = Me.flexFatture.TextMatrix(e.RowIndex, 1).TrimEnd()
                ' Trailing blanks are trimmed first, so a final line break does not produce an
                ' empty extra row.
                ArrVet = Aliquota.Replace(vbLf, "").Split(vbCrLf)

                ' A single line longer than 70 characters has no breaks, so WrapText cuts it
                ' at a width of 70.
                If ArrVet.Length <= 1 And Aliquota.Length > 70 Then
                    ArrVet = Formatting.AmountFormatter.WrapText(CStr(Aliquota), 70).ToArray()
                End If

                If ArrVet.Length > 1 Then
                    Dim Prima As Boolean = True
                    Dim KRiga As Integer = e.RowIndex + 1

                    For Each Elemento As String In ArrVet
                        Try
                            If Prima = True Then
                                Prima = False
                                ' Commits the edit in progress before the cell is overwritten with
                                ' the first piece.
                                Me.flexFatture.EndEdit()
                                Me.flexFatture.Update()
                                Me.flexFatture.TextMatrix(e.RowIndex, 1) = Elemento
                            Else
                                ' creo riga
                                Dim myRow As System.Windows.Forms.DataGridViewRow = CType(Me.flexFatture.Rows(e.RowIndex).Clone, System.Windows.Forms.DataGridViewRow)

                                ' KRiga moves down by one for each piece, so the pieces keep their
                                ' order under the original row, and every column is copied from
                                ' the edited row.
                                Me.flexFatture.Rows.InsertCopy(e.RowIndex, KRiga)
                                For Y As Integer = 0 To Me.flexFatture.ColumCount - 1
                                    Me.flexFatture.TextMatrix(KRiga, Y) = Me.flexFatture.TextMatrix(e.RowIndex, Y)
                                Next

                                Me.flexFatture.TextMatrix(KRiga, 1) = Elemento
                                KRiga += 1
                            End If

                        Catch ex As Exception
                            ' A failing piece is only written to the console; the remaining pieces
                            ' are still placed.
                            Console.WriteLine(ex.Message)
                        End Try
                    Next

                    Me.flexFatture.Update()
                    Me.flexFatture.Refresh()
                End If
            End If

            ' Cleared on every path that passed the guards, including edits that needed no split.
            _isRowUpdating = False
        End Sub

        Private Sub SaveInvoice(ByVal eventSender As System.Object, ByVal eventArgs As System.EventArgs) Handles cmdOK.Click
            If _closeWithoutPrompt Then Exit Sub

            _hasChanged = True
            ' With a busy form or an existing document, ResolveExitCode must return 0 to go on;
            ' otherwise ValidateRowAmounts must return 0.
            If Me._isBusy = True Or DocumentNumber <> "" Then
                If ResolveExitCode() <> 0 Then Exit Sub

                ' An empty document number alongside a previous reference stops the save until the
                ' user confirms again.
                If DocumentNumber = "" And LastReference <> "" Then
                    QuickMastro.MsgBoxOverrides.MsgBox("Attenzione Hai modificato la data documento." + vbCrLf + "Riconferma tutto per rigenerare il QrCode", MsgBoxStyle.Information, Activation.LicenseChecks.AppName)
                    Exit Sub
                End If
            Else
                If Not ValidateRowAmounts() = 0 Then Exit Sub
            End If

            Dim vCfg As New InvoiceDataTypes.InvoiceData
            Dim tRows As New List(Of String)

            Dim Articolo As String = ""
            Dim MaxBase As Decimal = 0

            Dim iLoop As Integer

            For iLoop = 0 To Me.flexFatture.Rows.Count - 1

                With Me.flexFatture

                    Dim Codice As String = .TextMatrix(iLoop, 0).TrimEnd()

                    ' Rows without a code are left out of both the text lines and the InvoiceLine
                    ' list.
                    If (Codice = "") Then
                        Continue For
                    End If


                    ' salva righe nella griglia di Fattura
                    Dim Descriz As String = .TextMatrix(iLoop, 1).TrimEnd()
                    Dim Note As String = .TextMatrix(iLoop, 2).TrimEnd()
                    Dim IVA As String = Formatting.AmountFormatter.NormalizeDecimalText(Note)
                    Dim sQta As Decimal = Val(Formatting.AmountFormatter.NormalizeDecimalText(.TextMatrix(iLoop, 5).TrimEnd()))

                    ' Rate, "|" and description are cut or padded to exactly 40 characters, then
                    ' "|" and the column 5 value padded to 11. Example: rate "22", description
                    ' "Pane" and 5.5 give "    22|Pane", blanks up to 40 characters, then "|
                    ' 05.50".
                    tRows.Add(Mid(IVA.Trim.PadLeft(6) & "|" & Descriz & Space(40), 1, 40) & "|" & sQta.ToString("00.00").PadLeft(11))

                    ' salva aliquote in Righe per i Totali
                    Dim mQta As Decimal = Val(IVA)
                    Dim mPrezzo As Decimal = Val(Formatting.AmountFormatter.NormalizeDecimalText(.TextMatrix(iLoop, 4).TrimEnd()))
                    Dim mTot As Decimal = Val(Formatting.AmountFormatter.NormalizeDecimalText(.TextMatrix(iLoop, 5).TrimEnd()))
                    Dim mImporto As Decimal = Val(Formatting.AmountFormatter.NormalizeDecimalText(.TextMatrix(iLoop, 7).TrimEnd()))
                    ' A zero rate in column 2 gives a zero value here.
                    Dim UnitPrice As Decimal = If(mQta <> 0, System.Decimal.Round(mImporto / mQta, 8), 0D)
                    ' Example: column 7 = 22 and rate = 2 give 11, and with column 4 = 100 the
                    ' result is 111.00.
                    Dim LineAmount As Decimal = System.Decimal.Round(mPrezzo + UnitPrice, 2)

                    Dim CodArticolo As String = .TextMatrix(iLoop, 6).TrimEnd()
                    Dim Articolo2 As String = CodArticolo

                    If CodArticolo <> "" Then
                        ' Keeps the code of the row with the largest column 7 value seen so far,
                        ' and a tie goes to the later row. Because MaxBase starts at 0, rows with
                        ' a negative value are never chosen.
                        If mImporto >= MaxBase Then
                            MaxBase = mImporto
                            Articolo = CodArticolo
                        End If

                        ' Scans the table's second dimension for the first entry whose column 1
                        ' matches the code; with no match, Articolo2 stays equal to the code.
                        Dim lRow1 As Integer = UBound(Me._lookupTable, 2)
                        For ij As Integer = 0 To lRow1
                            If Not Me._lookupTable(1, ij) Is Nothing Then
                                If Me._lookupTable(1, ij).TrimEnd = CodArticolo Then
                                    ' A code that passes IsFormattedCode on its first character
                                    ' and is numerically positive is reduced to its plain number,
                                    ' so "007" becomes "7". Otherwise the first two characters of
                                    ' table column 6 are used.
                                    If AmountTools.AppHelpers.IsFormattedCode(Mid(CodArticolo.Trim & Space(1), 1, 1)) And Val(CodArticolo) > 0 Then
                                        Articolo2 = Trim(Str(Val(CodArticolo)))
                                    Else
                                        Articolo2 = Mid(Me._lookupTable(6, ij).Trim & Space(2), 1, 2).Trim()
                                    End If
                                    Exit For
                                End If
                            End If
                        Next

                    End If
                    ' MainArticle takes Articolo as it stands at this row, so earlier lines can
                    ' carry a different main article than later ones.
                    vCfg.Lines.Add(New InvoiceModels.InvoiceLine With {.Description = Descriz _
                                                      , .Quantity = mQta _
                                                      , .UnitPrice = System.Decimal.Round(mPrezzo, 8) _
                                                      , .PriceWithTax = LineAmount _
                                                      , .LineTotal = System.Decimal.Round(mTot + mImporto, 2) _
                                                      , .NetAmount = mTot _
                                                      , .TaxableAmount = mTot _
                                                      , .TaxAmount = mImporto _
                                                      , .DiscountAmount = 0 _
                                                      , .DiscountPercent = 0 _
                                                      , .VatCode = Articolo2 _
                                                      , .MainArticle = Articolo})
                End With

            Next

            ' Header totals come from the form's text boxes and are not summed from the lines.
            vCfg.TotalAmount = Val(Formatting.AmountFormatter.NormalizeDecimalText(txtTotFattura.Text))
            vCfg.VatAmount = Val(Formatting.AmountFormatter.NormalizeDecimalText(txtIVA.Text))
            vCfg.TaxableAmount = Val(Formatting.AmountFormatter.NormalizeDecimalText(txtImponibile.Text))
            vCfg.CashAmount = Val(Formatting.AmountFormatter.NormalizeDecimalText(txtContanti.Text))
            vCfg.ElectronicAmount = Val(Formatting.AmountFormatter.NormalizeDecimalText(txtElettronico.Text))

            Dim f As New ElectronicReceipts.DigitalReceiptForm
            f._issuerName = InvoiceNumberBox.Text.Trim
            f.Recipients = tRows
            f.DiscountAmount = 0
            f.MaxAmount = Val(Formatting.AmountFormatter.NormalizeDecimalText(txtTotFattura.Text))
            f.PaidAmount = Val(Formatting.AmountFormatter.NormalizeDecimalText(txtTotSconto.Text))
            f.TaxAmount = Val(Formatting.AmountFormatter.NormalizeDecimalText(txtIVA.Text))
            ' The cash and electronic totals travel in DiscountAmount2 and TaxAmount2, and are
            ' read back from them after the dialog.
            f.DiscountAmount2 = Val(Formatting.AmountFormatter.NormalizeDecimalText(txtContanti.Text))
            f.TaxAmount2 = Val(Formatting.AmountFormatter.NormalizeDecimalText(txtElettronico.Text))
            f.Text = "Contabilizzazione Fattura"
            ' Centres the dialog over this form.
            f.Top = Me.Top + Me.Height / 2 - f.Height / 2
            f.Left = Me.Left + Me.Width / 2 - f.Width / 2
            f.SubmitReceipt()
            f.Sale = vCfg
            f.ShowDialog()

            ' Nothing is written, and the form is not reset, unless the dialog is confirmed,
            ' DocumentNumber is set and the table opens.
            If f.IsConfirmed Then
                If DocumentNumber <> "" AndAlso Global.Data.BatchRunner.OpenReportNameColumnTable(StringTable.GetString2(70), True) Then
                    If sx_Seek(DocumentNumber) Then
                        Dim cKey As String
                        ' Walks the consecutive records after the seek and stamps the transaction
                        ' id and progressive number on each one whose NUM_REC_PP equals the
                        ' document number, stopping at the first different key.
                        Do
                            cKey = sx_GetString("NUM_REC_PP").Trim
                            If cKey = DocumentNumber.Trim Then
                                sx_Replace(Formatting.ReceiptFields.TransactionId, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(f.LastTransactionId))
                                sx_Replace(Formatting.ReceiptFields.ProgressiveNumber, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(f.LastProgressiveNumber))
                            Else
                                Exit Do
                            End If
                            sx_Skip(1)
                        Loop
                    End If
                    ' Str formats the amounts with a period as the decimal separator and a leading
                    ' space for non-negative values.
                    Dim sTotFatt As String = Str(f.MaxAmount)
                    Dim sTotCassa As String = Str(f.DiscountAmount2)
                    Dim sTotElett As String = Str(f.TaxAmount2)
                    Dim sIVA As String = Str(f.TaxAmount)

                    ' The document reference is written back on the primary cursor only when
                    ' posting succeeds.
                    If Contabilizza(txtDataDoc.Text, f.LastTransactionId, f.LastProgressiveNumber, txtnote.Text.TrimEnd(), sTotFatt, sTotCassa, sTotElett, sIVA, Articolo) Then
                        sx_Select(Global.Data.BatchRunner.PrimaryCursor)
                        If sx_Seek(DocumentNumber) Then
                            sx_Replace(ReceiptReferenceField, 1024, ApolloFormatting.ByteConverter.ToDefaultBytes(DocumentNumber))
                        End If
                    End If

                    ' Cursors are closed and the form is cleared for a new document even when
                    ' posting failed.
                    sx_CloseAll()

                    DocumentNumber = ""
                    ResetFields()
                    ConfigureGrid()
                End If
            End If


            ' The dialog is disposed on every path that reaches this point, confirmed or not.
            f.Dispose()
            f = Nothing

        End Sub
    End Class
End Namespace
