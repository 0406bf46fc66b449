' Imports invoice lines into the flexFatture grid and merges duplicate grid lines. ImportInvoices2
' shows the import dialog for the current customer and invoice number. It then seeks matching
' records through the sx_ calls, splits each record's sixteen fixed-width line fields into
' _invoiceRows, and writes the lines that have a code into empty grid rows. MergeRows, bound to
' cmdRiordina, folds rows with equal code, description, column 6 and rounded price into one by
' adding their column 2 values, then removes blank rows. Both end with RecalculateTotals(False),
' so totals follow the edited grid.
Imports Accounting
Imports Apollo.ApolloAPI
Imports Calculation
Imports Data
Imports Formatting
Imports SessionState

Namespace Invoicing10
Partial Class InvoiceForm
    Inherits System.Windows.Forms.Form

    Private Sub ImportInvoices2()
        Dim importDialog As AccountImport5.ImportForm
        Dim z, i, xRec As Integer, k As String, c As String, d As String, r As Integer
        Dim xVar As String, x As Integer, xCk As String

        ' The dialog is modal. The grid and key values are read only after ShowDialog returns.
        importDialog = New AccountImport5.ImportForm
        importDialog.ImportaDati(txtCliente.Text, InvoiceNumberBox.Text)
        importDialog.FrameImport.Visible = True
        importDialog.ShowDialog()
        importDialog.Close()
        importDialog.Dispose()

        d = txtCliente.Text

        c = InvoiceNumberBox.Text

        BatchRunner.OpenTable(CliTabFT, True)
        sx_SetOrder(sx_TagArea(CliTabFTI))
        ' The seek key is the invoice number followed by the customer code. A zero result skips
        ' the import, but tables are still closed and totals recalculated below.
        xRec = sx_Seek(InvoiceNumberBox.Text & d)

        If xRec Then
            r = 1
            z = 0

            ' Imported lines go to the rows with a blank column 0 from the first one on; filled rows
            ' are skipped, so if no row is blank, writing goes to the last row.
            With flexFatture
                For i = 0 To .RowCount - 1
                    If Trim(.TextMatrix(i, 0)) = "" Then
                        z = i
                        Exit For
                    End If
                Next
            End With

            ' Each pass reads one record. The loop stops at the first record whose document number
            ' or customer differs, at end of file, or once r reaches 1465. Because r starts at 1
            ' and grows by 15, 1456 is the last value that passes, so at most 98 records are read.
            Do While True
                sx_Select(BatchRunner.ReportExtraColumnACArea)
                xCk = sx_GetString(CliNrDoc_PF).Trim
                k = sx_GetString(CliCodCU_F).Trim
                If xCk = c And d = k And r < 1465 Then
                    ' x always runs 1 to 16, so _invoiceRows(1) to _invoiceRows(16) are
                    ' overwritten for every record, reading fields ClFtImers01 to ClFtImers16.
                    For xx As Integer = r To r + 15
                        x = 1 + xx - r

                        With flexFatture
                            xVar = sx_GetString("ClFtImers" & x.ToString("00"))

                            ' Layout by position: 1-13 code, 14-83 description, 84-99 amount,
                            ' 100-109 column 6, 115-119 column 3, 120 flag, 121-136 price, 137-152
                            ' column 7, 153-159 Field9 (never written to the grid), 160 flag,
                            ' 161-167 column 2.
                            _invoiceRows(x).Field1 = Trim(Mid(xVar, 1, 13))
                            _invoiceRows(x).Field2 = Trim(Mid(xVar, 14, 70))

                            ' A blank code marks an empty slot. Its fields are cleared, nothing
                            ' reaches the grid and z does not advance.
                            If Trim(_invoiceRows(x).Field1) = "" Then
                                _invoiceRows(x).Field3 = ""
                                _invoiceRows(x).Field4 = ""
                                _invoiceRows(x).Field12 = ""
                                _invoiceRows(x).Field6 = ""
                                _invoiceRows(x).Field7 = "N"
                                _invoiceRows(x).Field8 = ""
                                _invoiceRows(x).Field10 = ""
                                _invoiceRows(x).Field9 = ""
                                _invoiceRows(x).Field11 = "N"
                            Else
                                _invoiceRows(x).Field3 = AmountFormatter.FormatDecimal(Val(Mid(xVar, 84, 16)), 2)
                                ' When the column 6 text is zero or non-numeric, column 7 keeps
                                ' the raw 16 characters untrimmed. Otherwise it is formatted to 2
                                ' decimals, so "5" at 100 with "12.5" at 137 yields 12.5 shown
                                ' with two decimals.
                                If Val(Mid(xVar, 100, 10)) <> 0 Then
                                    _invoiceRows(x).Field4 = Trim(Mid(xVar, 100, 10))
                                    _invoiceRows(x).Field10 = AmountFormatter.FormatDecimal(Val(Mid(xVar, 137, 16)), 2)
                                Else
                                    _invoiceRows(x).Field4 = Trim(Mid(xVar, 100, 10))
                                    _invoiceRows(x).Field10 = Mid(xVar, 137, 16)
                                End If
                                _invoiceRows(x).Field12 = AmountFormatter.FormatDecimal(Val(Mid(xVar, 161, 7)), 2)
                                _invoiceRows(x).Field6 = Trim(Mid(xVar, 115, 5))
                                ' Any character other than "N", including a blank, becomes "S";
                                ' the same holds for position 160.
                                If Mid(xVar, 120, 1) = "N" Then
                                    _invoiceRows(x).Field7 = "N"
                                Else
                                    _invoiceRows(x).Field7 = "S"
                                End If
                                ' The price uses AppState.PaymentTermsDays decimals, while the
                                ' other amounts use 2.
                                _invoiceRows(x).Field8 = AmountFormatter.FormatDecimal(Val(Mid(xVar, 121, 16)), AppState.PaymentTermsDays)
                                _invoiceRows(x).Field9 = Trim(Mid(xVar, 153, 7))
                                If Mid(xVar, 160, 1) = "N" Then
                                    _invoiceRows(x).Field11 = "N"
                                Else
                                    _invoiceRows(x).Field11 = "S"
                                End If
                                ' Skips rows filled since the first scan. It stops at the last
                                ' row, so once the grid is full every further line overwrites that
                                ' row.
                                Do While z < .RowCount - 1 AndAlso Trim(.TextMatrix(z, 0)) <> ""
                                    z += 1
                                Loop
                                .TextMatrix(z, 0) = _invoiceRows(x).Field1
                                .TextMatrix(z, 1) = _invoiceRows(x).Field2
                                .TextMatrix(z, 5) = _invoiceRows(x).Field3
                                .TextMatrix(z, 6) = _invoiceRows(x).Field4
                                .TextMatrix(z, 7) = _invoiceRows(x).Field10
                                .TextMatrix(z, 2) = _invoiceRows(x).Field12
                                .TextMatrix(z, 3) = _invoiceRows(x).Field6
                                .TextMatrix(z, 4) = _invoiceRows(x).Field8
                                If _invoiceRows(x).Field7 = "N" Then
                                    .TextMatrix(z, 9) = "N"
                                Else
                                    .TextMatrix(z, 9) = "S"
                                End If
                                If _invoiceRows(x).Field11 = "N" Then
                                    .TextMatrix(z, 10) = "N"
                                Else
                                    .TextMatrix(z, 10) = "S"
                                End If
                                z = z + 1
                            End If
                        End With
                    Next
                Else
                    Exit Do
                End If
                sx_Skip(1)
                If sx_Eof() Then Exit Do
                r = r + 15
            Loop
        End If

        ' Closes every open area, including the table opened above.
        sx_CloseAll()

        RecalculateTotals(False)
    End Sub

    Public Sub MergeRows(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cmdRiordina.Click
        Dim i, k, rr, rif As Integer
        Dim xFt, d, xDesc, xSConto, xRiga, xImporto, xScTmp, xPrTmp, dmTmp As String, xPrezzo, xTot As Decimal

        ' Merging needs at least two rows.
        If flexFatture.RowCount - 1 > 0 Then
            rif = 0

            ' The For bound is fixed at entry. As rows are removed, later i values can exceed the
            ' last index, and the inner loop condition then skips them.
            For i = 0 To flexFatture.RowCount - 1
                k = 0
                rr = i
                Do While rr <= flexFatture.RowCount - 1
                    If Trim(flexFatture.TextMatrix(rr, 0)) <> "" Then
                        With flexFatture
                            ' For each i, the first non-blank row at or after i becomes the
                            ' reference rif. Later rows must match its trimmed code, exact
                            ' description, exact column 6 and price rounded to PaymentTermsDays
                            ' decimals.
                            If k = 0 Then
                                xFt = Trim(.TextMatrix(rr, 0))
                                xDesc = .TextMatrix(rr, 1)
                                xSConto = .TextMatrix(rr, 6)
                                xPrezzo = Val(AmountFormatter.RoundToDecimals(.TextMatrix(rr, 4), AppState.PaymentTermsDays))
                                rif = rr
                                k = 1
                            Else
                                If xPrezzo = Val(AmountFormatter.RoundToDecimals(.TextMatrix(rr, 4), AppState.PaymentTermsDays)) And
                                xFt = Trim(.TextMatrix(rr, 0)) And
                                xDesc = .TextMatrix(rr, 1) And
                                xSConto = .TextMatrix(rr, 6) Then
                                    xRiga = AmountFormatter.NormalizeDecimalText(.TextMatrix(rr, 2))
                                    xImporto = AmountFormatter.RoundToDecimals(.TextMatrix(rr, 5), 2)
                                    xScTmp = .TextMatrix(rr, 6)
                                    xPrTmp = AmountFormatter.NormalizeDecimalText(.TextMatrix(rr, 7))
                                    xPrezzo = Val(AmountFormatter.RoundToDecimals(.TextMatrix(rr, 4), AppState.PaymentTermsDays))

                                    d = AmountFormatter.NormalizeDecimalText(.TextMatrix(rif, 2))
                                    ' Only column 2 is added. Two matching rows with 2 and 3 leave
                                    ' 5 in the reference row, formatted to width 15 with
                                    ' AppState.ColumnWeights(ActionMode) decimals and trimmed.
                                    xTot = Val(d) + Val(xRiga)
                                    DecimalFieldFormatter.FormatDecimalField(xTot, dmTmp, 15, AppState.ColumnWeights(ActionMode))
                                    .TextMatrix(rif, 2) = Trim(dmTmp)
                                    .RemoveItem(rr)
                                    ' Stepping back makes the row that moved up into position rr
                                    ' the next one compared.
                                    rr = rr - 1
                                End If
                            End If
                        End With
                    End If
                    rr = rr + 1
                Loop
            Next

            i = 0
            ' The last row is never tested or removed. rif ends at the last non-blank row kept
            ' before it, or keeps its earlier value if none is found.
            Do While i < flexFatture.RowCount - 1
                If Trim(flexFatture.TextMatrix(i, 0)) = "" Then
                    flexFatture.RemoveItem(i)
                Else
                    rif = i
                    i = i + 1
                End If
            Loop

            RecalculateTotals(False)

            ' After removals the grid is set back to 1480 rows, and the cursor goes to column 0 of
            ' row rif.
            flexFatture.RowCount = 1480
            flexFatture.Row = rif
            flexFatture.Col = 0
            Me.Refresh()
            flexFatture.Focus()
        End If
    End Sub
End Class
End Namespace
