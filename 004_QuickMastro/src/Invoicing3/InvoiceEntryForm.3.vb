' Recalculates the invoice grid `flexFatture` and the form's total boxes, sizes the form and sets
' status-bar hints. `RecalculateTotals` first tidies the edited cell; on column 6 it opens
' `VatRateForm` to pick a code and description. It then makes two passes over the rows. The first
' pass computes each line amount, discount and per-line VAT, and writes them back into the grid.
' The second pass reads those amounts back, groups them by VAT code and recomputes the VAT per
' group. `ComputeNetFromGross` writes a net price into column 4 and then calls
' `RecalculateTotals`, so the totals follow every price conversion.
Imports AmountTools
Imports App.VatDetails
Imports Calculation
Imports ControlTheming
Imports Formatting
Imports Resources2
Imports SessionState

Namespace Invoicing3
Partial Friend Class InvoiceEntryForm
    Inherits Form

    ''' <summary>
    ''' With `force` False the method only works when `_dataLoaded` is False and a control has
    ''' focus. With `force` True the method also skips the check on the active control's name and
    ''' always tidies the current cell before totalling.
    ''' </summary>
    Private Sub RecalculateTotals(Optional force As Boolean = False)
        Dim invoiceTotal, adjustment, groupTaxable, vatSum, rowAmount As Decimal
        Dim k, col10Flag, col9Flag As Integer
        Dim vatText As String
        Dim vatAmount, vatRounded, vatTenths, lineTotal, netPrice, discountPct As Decimal
        Dim discountText, vatCodeText, unitText As String
        Dim quantity, unitPrice As Decimal
        Dim codeText As String
        Dim row, rowCounter As Integer
        Dim spareTotal1, spareTotal2, addTotal, col10Total, col9Total As Decimal
        Dim priceText, amountText As String
        Dim totalVat, totalExempt, totalTaxable, totalDiscount, totalGross As Decimal
        Dim selDescription, selCode, cellText As String
        Dim curRow, curCol As Integer
        Dim note As String = ""
        ' The grid is capped at 1480 rows so every row index fits the arrays below, which are
        ' sized 1480 and so cover indexes 0 to 1480.
        If flexFatture.RowCount > 1480 Then flexFatture.RowCount = 1480
        flexFatture.ColHidden(9) = True
        flexFatture.ColHidden(10) = True
        Dim rowVatRates(1480) As Decimal
        Dim vatAmountText As String
        Dim discountValue As Decimal
        Dim vatGrid(1480, 2) As String
        Dim vatCodes(100) As String
        Dim vatRates(100) As Decimal
        Dim vatBases(100) As Decimal
        Dim vatTotals(100) As Decimal
        Dim totalQuantity, lineFlag As Decimal
        Dim numText, formattedText As String

        If (Not _dataLoaded AndAlso Me.ActiveControl IsNot Nothing) Or force Then
            With flexFatture
                Dim vatForm As VatRateForm
                If force OrElse Me.ActiveControl.Name = StringTable.GetString2(30504) Then
                    curCol = .CurrentCell.ColumnIndex
                    curRow = .CurrentCell.RowIndex
                    ' Rows whose column 0 equals this string-table text skip the tidying of
                    ' columns 4, 5 and 6, but column 2 is still rounded.
                    If Trim(flexFatture.TextMatrix(curRow, 0)) <> Trim(StringTable.GetString2(30530)) Then
                        ' For a column 6 edit, the cell text is prefilled into `VatRateForm`. The
                        ' dialog opens only if `PopulateForm` leaves the description at the preset
                        ' value, that is, when no match was filled in. The chosen code goes to
                        ' column 6 and its description to column 7.
                        If curCol = 6 Then
                            cellText = flexFatture.TextMatrix(curRow, curCol)
                            cellText = Replace(cellText, StringTable.GetString2(1308), StringTable.GetString2(480), 1, -1, CompareMethod.Binary)
                            vatForm = New VatRateForm()
                            vatForm.SelectedCode = Trim(cellText)
                            vatForm.SelectedDescription = StringTable.GetString2(30560)
                            vatForm.PopulateForm()
                            If vatForm.SelectedDescription = StringTable.GetString2(30560) Then vatForm.ShowDialog()
                            selCode = Trim(vatForm.SelectedCode)
                            selDescription = vatForm.SelectedDescription
                            flexFatture.TextMatrix(curRow, curCol) = selCode
                            .TextMatrix(curRow, curCol + 1) = selDescription
                            vatForm.Close()
                            vatForm.Dispose()
                            LoadInvoiceRows()
                        End If
                        If curCol = 4 Then
                            ' A unit price is rounded to `AppState.PaymentTermsDays` decimals,
                            ' passed through `Val` and reformatted at width 15. Column 5 below is
                            ' handled the same way with a fixed 2 decimals.
                            numText = AmountFormatter.RoundToDecimals(flexFatture.TextMatrix(curRow, 4), CShort(AppState.PaymentTermsDays))
                            numText = CStr(Val(numText))
                            DecimalFieldFormatter.FormatDecimalField(numText, formattedText, 15, CShort(AppState.PaymentTermsDays))
                            flexFatture.TextMatrix(curRow, 4) = formattedText
                        End If
                        If curCol = 5 Then
                            numText = AmountFormatter.RoundToDecimals(flexFatture.TextMatrix(curRow, 5), 2)
                            numText = CStr(Val(numText))
                            DecimalFieldFormatter.FormatDecimalField(numText, formattedText, 15, 2)
                            flexFatture.TextMatrix(curRow, 5) = formattedText
                        End If
                    End If
                    If curCol = 2 Then
                        ' Column 2 is rounded to the number of decimals held in
                        ' `AppState.ColumnWeights` for the current `_documentType`.
                        numText = AmountFormatter.RoundToDecimals(flexFatture.TextMatrix(curRow, curCol), CShort(AppState.ColumnWeights(_documentType)))
                        flexFatture.TextMatrix(curRow, curCol) = numText
                    End If
                End If
                totalQuantity = 0
                lineFlag = 0
                totalGross = 0
                totalDiscount = 0
                totalTaxable = 0
                totalExempt = 0
                totalVat = 0
                amountText = StringTable.GetString2(480)
                priceText = StringTable.GetString2(480)
                col9Total = 0
                col10Total = 0
                addTotal = 0
                discountValue = 0
                spareTotal2 = 0
                spareTotal1 = 0
                rowCounter = 0
                spareTotal2 = 0
                spareTotal1 = 0
                Dim lineVatRate As Decimal
                Dim qtyText As String
                ' First pass: only rows with text in column 0 count. Each counted row's line
                ' amount and VAT are written back to columns 4, 5 and 7, and the second pass reads
                ' column 5.
                For row = 0 To .RowCount - 1
                    rowVatRates(row) = 0
                    codeText = .TextMatrix(row, 0)
                    If Len(Trim(codeText)) > 0 Then
                        unitPrice = CDec(Val(AmountFormatter.RoundToDecimals(.TextMatrix(row, 4), CShort(AppState.PaymentTermsDays))))
                        qtyText = .TextMatrix(row, 2)
                        quantity = CDec(Val(AmountFormatter.NormalizeDecimalText(qtyText)))
                        unitText = .TextMatrix(row, 3)
                        lineVatRate = CDec(Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(row, 6))))
                        vatCodeText = Trim(.TextMatrix(row, 6))
                        discountText = UCase(Trim(.TextMatrix(row, 11)))
                        ' When column 11 starts with this string-table text, the discount
                        ' percentage is read from column 12 instead of column 11.
                        If Mid(discountText, 1, 1) = StringTable.GetString2(106) Then
                            discountPct = CDec(Val(.TextMatrix(row, 12)))
                        Else
                            discountPct = CDec(Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(row, 11))))
                        End If
                        ' A zero quantity clears column 13. For rows with one particular code, a
                        ' negative value in column 13 is replaced by a fixed string-table text.
                        If quantity = 0 Then
                            .TextMatrix(row, 13) = ""
                        Else
                            If Trim(.TextMatrix(row, 0)) = Trim(StringTable.GetString2(31160)) Then
                                If Val(.TextMatrix(row, 13)) < 0 Then .TextMatrix(row, 13) = StringTable.GetString2(16796)
                            End If
                        End If
                        lineFlag = CDec(Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(row, 13))))
                        If .TextMatrix(row, 13) = StringTable.GetString2(30566) Then lineFlag = 1
                        ' The quantity is added to `totalQuantity` only when column 13 does not
                        ' hold the text that also sets `lineFlag` to 1.
                        If Trim(.TextMatrix(row, 13)) <> StringTable.GetString2(30566) Then totalQuantity = totalQuantity + quantity
                        ' Example: a price of 12.50, a 10 percent discount and a quantity of 3
                        ' give a `discountValue` of 1.25 and a `netPrice` of 11.25. That makes
                        ' `lineTotal` 33.75, and 3.75 is added to `totalDiscount` and 37.50 to
                        ' `totalGross`. `totalGross` grows only on discounted lines.
                        If discountPct <> 0 Then
                            discountValue = Math.Round(unitPrice * discountPct / 100, 6)
                            netPrice = unitPrice - discountValue
                            lineTotal = Math.Round(netPrice * quantity, 2)
                            totalDiscount = totalDiscount + Math.Round(discountValue * quantity, 2)
                            totalGross = totalGross + Math.Round(unitPrice * quantity, 2)
                        Else
                            lineTotal = Math.Round(unitPrice * quantity, 2)
                        End If
                        ' A positive rate makes the line taxable. Here the VAT is truncated to
                        ' tenths of a cent before rounding. For example, a rate of 22 on 10.05
                        ' gives 2211, then 221.1, then 2.211, which is passed to
                        ' `AppHelpers.RoundAmount`. Lines with a zero or negative rate go to
                        ' `totalExempt`, with column 7 aligned left.
                        If lineVatRate > 0 Then
                            .CellAlign(row, 7, row, 7) = DataGridViewContentAlignment.MiddleRight
                            totalTaxable = totalTaxable + lineTotal
                            vatTenths = Fix(lineVatRate * lineTotal * 10)
                            vatTenths = vatTenths / 10
                            vatRounded = Math.Round(vatTenths / 100, 3)
                            vatAmount = AppHelpers.RoundAmount(vatRounded)
                            totalVat = totalVat + vatAmount
                            DecimalFieldFormatter.FormatDecimalField(lineVatRate, vatText, 6, 2)
                            DecimalFieldFormatter.FormatDecimalField(vatAmount, vatAmountText, 15, 2)
                            ' A code that begins with the marker text keeps its cell unchanged.
                            ' Any other code is written back trimmed.
                            If Mid(vatCodeText, 1, 1) <> StringTable.GetString2(46) Then .TextMatrix(row, 6) = vatCodeText
                            .TextMatrix(row, 7) = vatAmountText
                        Else
                            .CellAlign(row, 7, row, 7) = DataGridViewContentAlignment.MiddleLeft
                            totalExempt = totalExempt + lineTotal
                        End If
                        ' A non-zero value in hidden column 9 or 10 adds the line amount to
                        ' `col9Total` or `col10Total`.
                        col9Flag = CInt(Val(flexFatture.TextMatrix(row, 9)))
                        If col9Flag <> 0 Then col9Total = col9Total + lineTotal
                        col10Flag = CInt(Val(flexFatture.TextMatrix(row, 10)))
                        If col10Flag <> 0 Then col10Total = col10Total + lineTotal
                        DecimalFieldFormatter.FormatDecimalField(unitPrice, priceText, 15, CShort(AppState.PaymentTermsDays))
                        .TextMatrix(row, 4) = priceText
                        DecimalFieldFormatter.FormatDecimalField(lineTotal, amountText, 15, 2)
                        .TextMatrix(row, 5) = amountText
                    End If
                Next
                ' Slots 1 to 100 are cleared and slot 0 is never used. Each distinct VAT code text
                ' takes the first free slot, so filled slots stay contiguous.
                For k = 1 To 100
                    vatCodes(k) = ""
                    vatRates(k) = 0
                    vatBases(k) = 0
                    vatTotals(k) = 0
                Next
                For row = 0 To .RowCount - 1
                    If Len(Trim(.TextMatrix(row, 0))) > 0 Then
                        vatText = .TextMatrix(row, 6)
                        ' This reads back the line amount the first pass just formatted into
                        ' column 5.
                        rowAmount = CDec(Val(AmountFormatter.RoundToDecimals(.TextMatrix(row, 5), 2)))
                        For k = 1 To 100
                            ' Codes are matched by exact, untrimmed text. A row whose code finds
                            ' no match and no free slot among the 100 is left out of every group.
                            If vatText <> "" And (vatText = vatCodes(k) Or vatCodes(k) = "") Then
                                vatCodes(k) = vatText
                                If Mid(vatText, 1, 1) = StringTable.GetString2(46) Then vatRates(k) = rowVatRates(row)
                                vatBases(k) = vatBases(k) + rowAmount
                                Exit For
                            End If
                        Next
                    End If
                Next
                vatSum = 0
                ' The scan stops at the first empty slot, because the slots are filled without
                ' gaps.
                For k = 1 To 100
                    If vatCodes(k) = "" Then
                        Exit For
                    End If
                    ' A group is taxed when its code parses to a positive number or starts with
                    ' the marker text. Marker groups use the rate stored in `vatRates`, while
                    ' numeric codes use the same truncate-then-round steps as the per-line VAT.
                    If Val(vatCodes(k)) > 0 Or Mid(vatCodes(k), 1, 1) = StringTable.GetString2(46) Then
                        groupTaxable = Math.Round(vatBases(k), 2)
                        If Mid(vatCodes(k), 1, 1) = StringTable.GetString2(46) Then
                            vatTotals(k) = Math.Round(groupTaxable * (vatRates(k) / 100), 2)
                        Else
                            vatTenths = CDec(Fix(Val(vatCodes(k)) * CDbl(groupTaxable) * 10))
                            vatTenths = vatTenths / 10
                            vatRounded = Math.Round(vatTenths / 100, 3)
                            vatTotals(k) = AppHelpers.RoundAmount(vatRounded)
                        End If
                        vatSum = vatSum + vatTotals(k)
                    End If
                Next
                ' The header VAT is the sum of the per-group amounts, not of the per-line values
                ' shown in column 7, so the two can differ by rounding.
                totalVat = vatSum
            End With
            adjustment = 0
            ' The invoice total adds the three components after rounding each one, and
            ' `adjustment` stays zero.
            invoiceTotal = Math.Round(totalTaxable, 2) + Math.Round(totalExempt, 2) + Math.Round(totalVat, 2)
            txtImponibile.Text = AmountFormatter.FormatDecimal(Math.Round(totalTaxable, 2), 2)
            txtNonImponibile.Text = AmountFormatter.FormatDecimal(Math.Round(totalExempt, 2), 2)
            txtIVA.Text = AmountFormatter.FormatDecimal(Math.Round(totalVat, 2), 2)
            txtTotFattura.Text = AmountFormatter.FormatDecimal(Math.Round(invoiceTotal, 2), 2)
            txtTotSconto.Text = AmountFormatter.FormatDecimal(Math.Round(totalDiscount, 2), 2)
            ' `DiscountAmount` receives the gross amount summed only over lines that carry a
            ' discount.
            DiscountAmount = CDbl(totalGross)
            TotalQuantityBox.Visible = True
            QuantityLabel.Visible = True
            ' The whole invoice total goes to the cash box or to the electronic box, depending on
            ' `_cashPaymentChecked`, and the other box is cleared.
            If _cashPaymentChecked Then
                txtContanti.Text = txtTotFattura.Text
                txtElettronico.Text = ""
            Else
                txtContanti.Text = ""
                txtElettronico.Text = txtTotFattura.Text
            End If
        End If
    End Sub

    ''' <summary>
    ''' The form height is 60 less than the main screen's height, and its width is the screen width
    ''' capped at 1500. The rectangle returned by `PositionForm` is kept in `objRect`, which this
    ''' method does not read.
    ''' </summary>
    Public Sub SizeAndCenterForm()
        Dim objRect As Rectangle
        Me.Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 60 ' riduce l'altezza della finestra
        Me.Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width
        If Me.Width > 1500 Then
            Me.Width = 1500
        End If
        objRect = AppUtilities.PositionForm(Me, 0, 0, True) ' @ Sposta al centro form
    End Sub

    ''' <summary>
    ''' Hints are shown only while the grid named `flexFatture` has focus, and otherwise items 3, 5,
    ''' 6, 7, 8 and 11 are cleared. Item 2 is written only when column 11 is visible and current; in
    ''' other cases its text stays as it was.
    ''' </summary>
    Private Sub UpdateStatusBar()

        ' When `_closeWithoutPrompt` is set, the method returns before reading `ActiveControl`.
        If _closeWithoutPrompt Then Exit Sub

        Dim s As String
        s = ActiveControl.Name

        'MESSAGGI STATUSBAR FORM CORRENTE
        If s = "flexFatture" Then
            StatusBar1.Items(8).Text = "Invio: Ricerca Articolo"
            StatusBar1.Items(3).Text = "Suppr: Cancella riga"
            StatusBar1.Items(11).Text = "F8: Fine Scansione Righe"
        Else
            StatusBar1.Items(8).Text = ""
            StatusBar1.Items(3).Text = ""
            StatusBar1.Items(11).Text = ""
        End If
        If s = "flexFatture" Then
            StatusBar1.Items(5).Text = "TAB: Muove tra colonne matrice"
        Else
            StatusBar1.Items(5).Text = ""
        End If
        If s = "flexFatture" Then
            StatusBar1.Items(6).Text = "CTRL+Sup: Cancella riga"
        Else
            StatusBar1.Items(6).Text = ""
        End If

        If s = "flexFatture" Then
            StatusBar1.Items(7).Text = "Move: RIGHE"
        Else
            StatusBar1.Items(7).Text = ""
        End If

        If s = "flexFatture" And flexFatture.ColHidden(11) = False Then
            If flexFatture.Col = 11 Then
                StatusBar1.Items(2).Text = "F5-Combo N. Colli"
            End If
        End If

    End Sub


    ''' <summary>
    ''' Turns a VAT-inclusive price in column 4 into a net price, using the rate in column 6. For
    ''' example, 12.20 at rate 22 becomes 12.20 / 1.22 = 10.00.
    ''' </summary>
    Private Sub ComputeNetFromGross()


        Dim N As Integer
        If flexFatture.CurrentCell Is Nothing Then Exit Sub
        N = flexFatture.CurrentCell.RowIndex

        Dim C As Short = CShort(flexFatture.Col)

        ' The current column moves one step right before the conversion.
        flexFatture.Col += 1

        Dim cFSC As String
        cFSC = flexFatture.TextMatrix(N, 6)
        Dim N2 As Decimal
        N2 = Val(cFSC) / 100

        ' A zero or unreadable rate leaves column 4 untouched, but the totals are still
        ' recalculated.
        If N2 > 0 Then

            cFSC = Trim(flexFatture.TextMatrix(flexFatture.Row, 4))
            ' This string-table text is removed from the price before `Val`, so `Val` can read the
            ' number.
            cFSC = Replace(cFSC, StringTable.GetString2(17202), "", 1, -1, CompareMethod.Binary)
            Dim n_C As Decimal
            n_C = Val(cFSC)

            Dim n_P As Decimal = Math.Round(n_C / (1 + N2), 2)
            Dim S As String
            DecimalFieldFormatter.FormatDecimalField(n_P, S, 15, 2)

            ' The result uses 2 decimals by default, or 3 or 4 when `AppState.PaymentTermsDays` is
            ' 3 or 4, matching the decimals `RecalculateTotals` uses for column 4.
            If AppState.PaymentTermsDays = 3 Then
                n_P = Math.Round(n_C / (1 + N2), 3)
                DecimalFieldFormatter.FormatDecimalField(n_P, S, 15, 3)
            End If
            If AppState.PaymentTermsDays = 4 Then
                n_P = Math.Round(n_C / (1 + N2), 4)
                DecimalFieldFormatter.FormatDecimalField(n_P, S, 15, 4)
            End If

            flexFatture.TextMatrix(N, 4) = S
        End If

        ' Called without `force`, so the totals refresh only when `_dataLoaded` is False and a
        ' control has focus.
        Call RecalculateTotals()

    End Sub

End Class
End Namespace
