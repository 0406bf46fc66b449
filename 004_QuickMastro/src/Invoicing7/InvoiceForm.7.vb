' Recalculates an invoice grid's row amounts, VAT and totals, and shows them in the form's summary
' text boxes. RecalculateTotals first reformats the cell being edited, then refreshes the per-code
' cache in _cellMatrix from a lookup table for rows whose cached code is stale. A row pass then
' computes each line's discounted amount and VAT and writes them back to the grid. A second pass
' groups amounts by rate text to get the invoice VAT total. The cache refresh must run before the
' row pass, because the row pass reads _cellMatrix.
Imports QuickMastro.MsgBoxOverrides
Imports Apollo.ApolloAPI
Imports Resources2
Imports Formatting
Imports Calculation
Imports AmountTools
Imports SessionState

Namespace Invoicing7
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Passing forceCalc runs the recalculation even while _isBusy is set or no control has focus,
    ''' and skips the active-control name check before the current-cell edits.
    ''' </summary>
    Private Sub RecalculateTotals(Optional forceCalc As Boolean = False)
        Dim totNettoPagare As Decimal, SinTot As Decimal, totCassa As Decimal, tRitenuta As Decimal, totRivalsa As Decimal, totContributi As Decimal
        Dim impBis As Decimal, totNettoScont As Decimal, ImpBis1 As Decimal
        Dim xRow As Integer, flagCol10 As Integer, flagCol9 As Integer
        Dim aliqTxt As String
        Dim Iva As Decimal, ImpIvato As Decimal, ImpOut As Decimal
        Dim trovato As Boolean
        Dim k As Integer
        Dim importo As Decimal, Inetto As Decimal
        Dim addS As Decimal, addK As Decimal, Esen As Decimal
        Dim ImportoImponibilePerCalcoloIVA As String, AliqueV As String, testoCol3 As String
        Dim qta As Decimal, prezzo As Decimal
        Dim Stringa1 As String, codLetto As String
        Dim Gpos As Integer
        Dim ixCod As String
        Dim r As Integer, nIVa As Integer
        Dim mPar3 As Decimal, mPar2 As Decimal, totEsente As Decimal, impCol10 As Decimal, impCol9 As Decimal
        Dim prezzoTxt As String, importoTxt As String
        Dim TotIva As Decimal, totNonImponibile As Decimal, totImponibile As Decimal, totSconto As Decimal, totLordo As Decimal
        Dim descAliq As String, codAliq As String, codIvaCella As String
        Dim lRow As Integer, lCol As Integer
        Stringa1 = ""
        ' Capping the row count at 1480 keeps every row index inside NettoCol and mPosIvati, whose
        ' upper bound is 1480.
        If flexFatture.RowCount > 1480 Then flexFatture.RowCount = 1480
        ' NettoCol holds, per grid row, the rate read from the lookup table for rate codes that
        ' start with the special prefix; it is zero for all other rows, and the grouping pass
        ' reads it back later.
        Dim NettoCol() As Decimal = New Decimal(1480) {}
        Dim ivaTxt As String
        Dim Irag_aliq As Decimal
        ' mPosIvati lists rows whose cache entry needs refreshing: column 1 holds the row's code
        ' and column 2 the row index as text; row 0 and column 0 are filled from index 0 up, and
        ' nIVa counts the entries.
        Dim mPosIvati(1480, 2) As String
        Dim a_imponibile As Integer
        ' These four arrays form up to 100 rate groups, using slots 1 to 100; slot 0 is never
        ' used.
        Dim mPosBis() As String = New String(100) {}
        Dim mImponBisScont() As Decimal = New Decimal(100) {}
        Dim mImponBis() As Decimal = New Decimal(100) {}
        Dim mImpostaBis() As Decimal = New Decimal(100) {}
        Dim totQtaOrd As Decimal, PezzoSvilup As Decimal
        Dim valore As String, valoreFmt As String
        Dim Aliq As Decimal
        ' Or, not OrElse, is used here, so both sides are evaluated; forceCalc alone is enough to
        ' enter the recalculation.
        If (Not _isBusy AndAlso Not ActiveControl Is Nothing) Or forceCalc Then
            With flexFatture
                ' OrElse matters here: when forceCalc is true, ActiveControl.Name is never read,
                ' so a Nothing ActiveControl does not fail.
                If forceCalc OrElse ActiveControl.Name = StringTable.GetString2(30504) Then
                    lCol = .CurrentCell.ColumnIndex
                    lRow = .CurrentCell.RowIndex
                    ' Rows whose code column holds the marker text get no rate or price
                    ' reformatting; the quantity rounding below still applies to them.
                    If Trim(flexFatture.TextMatrix(lRow, 0)) <> Trim(StringTable.GetString2(30530)) Then
                        If lCol = 6 Then
                            codIvaCella = flexFatture.TextMatrix(lRow, lCol)
                            codIvaCella = Replace(codIvaCella, StringTable.GetString2(1308), StringTable.GetString2(480))
                            ' Column 6 holds the VAT code. The form is preloaded with the code and
                            ' a sentinel description. The dialog opens only if PopulateForm leaves
                            ' that sentinel in place, which means the code was not resolved. The
                            ' chosen code goes back to column 6 and its description to column 7.
                            Dim frmAliquota As New App.VatDetails.VatRateForm
                            frmAliquota.SelectedCode = Trim(codIvaCella)
                            frmAliquota.SelectedDescription = StringTable.GetString2(30560)
                            frmAliquota.PopulateForm()
                            If frmAliquota.SelectedDescription = StringTable.GetString2(30560) Then frmAliquota.ShowDialog()
                            codAliq = Trim(frmAliquota.SelectedCode)
                            descAliq = frmAliquota.SelectedDescription
                            flexFatture.TextMatrix(lRow, lCol) = codAliq
                            .TextMatrix(lRow, lCol + 1) = descAliq
                            frmAliquota.Close()
                            frmAliquota.Dispose()
                            ' LoadRows runs after the new code is written, so the grid reloads
                            ' with the chosen rate before the totals are computed.
                            LoadRows()
                        End If
                        ' Column 4 is the unit price, rounded and padded to width 15 using
                        ' AppState.PaymentTermsDays as its decimal count; the row pass below uses
                        ' the same count.
                        If lCol = 4 Then
                            valore = AmountFormatter.RoundToDecimals(flexFatture.TextMatrix(lRow, 4), AppState.PaymentTermsDays)
                            valore = Val(valore)
                            DecimalFieldFormatter.FormatDecimalField(valore, valoreFmt, 15, AppState.PaymentTermsDays)
                            flexFatture.TextMatrix(lRow, 4) = valoreFmt
                        End If
                        ' Column 5 is the line amount, kept at 2 decimals.
                        If lCol = 5 Then
                            valore = AmountFormatter.RoundToDecimals(flexFatture.TextMatrix(lRow, 5), 2)
                            valore = Val(valore)
                            DecimalFieldFormatter.FormatDecimalField(valore, valoreFmt, 15, 2)
                            flexFatture.TextMatrix(lRow, 5) = valoreFmt
                        End If
                    End If
                    ' The quantity column is rounded to the decimal count configured for the
                    ' current branch in AppState.ColumnWeights.
                    If lCol = 2 Then
                        valore = AmountFormatter.RoundToDecimals(flexFatture.TextMatrix(lRow, lCol), AppState.ColumnWeights(BranchId))
                        flexFatture.TextMatrix(lRow, lCol) = valore
                    End If
                End If
                ' Every accumulator is reset on each call; the totals come only from the grid's
                ' current contents.
                totQtaOrd = 0
                PezzoSvilup = 0
                totLordo = 0
                totSconto = 0
                totImponibile = 0
                totNonImponibile = 0
                TotIva = 0
                importoTxt = StringTable.GetString2(480)
                prezzoTxt = StringTable.GetString2(480)
                impCol9 = 0
                impCol10 = 0
                totEsente = 0
                Irag_aliq = 0
                mPar2 = 0
                mPar3 = 0
                nIVa = 0
                For r = 0 To .RowCount - 1
                    ixCod = .TextMatrix(r, 0)
                    If Trim(ixCod) <> "" And Trim(ixCod) <> Trim(StringTable.GetString2(30530)) Then
                        ' A row is queued for lookup only when the code cached in _cellMatrix(r,
                        ' 1) differs from its current code, so unchanged rows skip the table seek.
                        If _cellMatrix(r, 1) <> ixCod Then
                            mPosIvati(nIVa, 1) = ixCod
                            ' Str puts a leading space before non-negative numbers; Val ignores it
                            ' when the index is read back.
                            mPosIvati(nIVa, 2) = Str(r)
                            nIVa = nIVa + 1
                        End If
                    End If
                Next
                Dim nivato As Integer
                ' The lookup table opens once for all queued codes and closes after the loop.
                ' Codes that are not found keep their old cache entry, and the row pass then
                ' ignores it because the codes still differ.
                If nIVa > 0 Then
                    Data.BatchRunner.OpenReportExtraColumnAFTable("", True)
                    nivato = nIVa - 1
                    For r = 0 To nivato
                        If sx_Seek(mPosIvati(r, 1)) <> 0 Then
                            Gpos = Val(mPosIvati(r, 2))
                            codLetto = sx_GetString(StringTable.GetString2(31266))
                            mPar2 = sx_GetDouble(StringTable.GetString2(45670))
                            mPar3 = sx_GetDouble(StringTable.GetString2(45692))
                            _cellMatrix(Gpos, 1) = codLetto
                            _cellMatrix(Gpos, 2) = AmountFormatter.NormalizeDecimalText(mPar2)
                            _cellMatrix(Gpos, 3) = AmountFormatter.NormalizeDecimalText(mPar3)
                        End If
                    Next
                    sx_Close()
                End If
                ' mPar2 and mPar3 are reused here as running totals of the two cached per-unit
                ' values times quantity.
                mPar2 = 0
                mPar3 = 0
                ' Rows with a blank code are skipped entirely and keep NettoCol at zero.
                For r = 0 To .RowCount - 1
                    NettoCol(r) = 0
                    Stringa1 = .TextMatrix(r, 0)
                    If Len(Trim(Stringa1)) > 0 Then
                        prezzo = Val(AmountFormatter.RoundToDecimals(.TextMatrix(r, 4), AppState.PaymentTermsDays))
                        qta = Val(AmountFormatter.NormalizeDecimalText((.TextMatrix(r, 2))))
                        testoCol3 = .TextMatrix(r, 3)
                        Aliq = Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(r, 6)))
                        AliqueV = Trim(.TextMatrix(r, 6))
                        ImportoImponibilePerCalcoloIVA = UCase(Trim(.TextMatrix(r, 11)))
                        ' When column 11 starts with the marker character, the discount percentage
                        ' comes from column 12; otherwise column 11 itself is the percentage.
                        If Mid(ImportoImponibilePerCalcoloIVA, 1, 1) = StringTable.GetString2(106) Then
                            Esen = Val(.TextMatrix(r, 12))
                        Else
                            Esen = Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(r, 11)))
                        End If
                        ' A zero quantity clears column 13. For the special code only, a negative
                        ' value in column 13 is replaced with a fixed text.
                        If qta = 0 Then
                            .TextMatrix(r, 13) = ""
                        Else
                            If Trim(.TextMatrix(r, 0)) = Trim(StringTable.GetString2(31160)) Then
                                If Val(.TextMatrix(r, 13)) < 0 Then
                                    .TextMatrix(r, 13) = StringTable.GetString2(16796)
                                End If
                            End If
                        End If
                        ' PezzoSvilup is the per-row multiplier from column 13. A marker value
                        ' forces it to 1 and also keeps the row out of totQtaOrd.
                        PezzoSvilup = Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(r, 13)))
                        If .TextMatrix(r, 13) = StringTable.GetString2(30566) Then PezzoSvilup = 1
                        ' When AppState.BatchNote matches the configured text, the quantity total
                        ' counts quantity times multiplier; otherwise it counts quantity alone.
                        If Trim(.TextMatrix(r, 13)) <> StringTable.GetString2(30566) Then
                            If AppState.BatchNote = StringTable.GetString2(30576) Then
                                totQtaOrd = totQtaOrd + qta * PezzoSvilup
                            Else
                                totQtaOrd = totQtaOrd + qta
                            End If
                        End If
                        addK = 0
                        addS = 0
                        ' Cached values are applied only when the cache row still matches this
                        ' row's code, so stale entries from missed lookups contribute nothing.
                        If _cellMatrix(r, 1) = Stringa1 Then
                            addK = Val(_cellMatrix(r, 2)) * qta
                            addS = Val(_cellMatrix(r, 3)) * qta
                        End If
                        mPar2 = mPar2 + addK
                        mPar3 = mPar3 + addS
                        ' Rate codes that start with the special prefix are resolved from a rate
                        ' table instead of being read as a plain percentage. The table's rate
                        ' field becomes Aliq, unless the branch setting below makes the line
                        ' non-taxable.
                        If Mid(AliqueV, 1, 1) = StringTable.GetString2(46) Then
                            Data.BatchRunner.OpenReportDateColumnTable("", True)
                            sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))
                            Dim des_aliq As String = ""
                            Dim sta_aliq As String = ""
                            Dim cod_inter As String = ""
                            If sx_Seek(AliqueV) Then
                                des_aliq = sx_GetString(StringTable.GetString2(30584)).Trim
                                sta_aliq = sx_GetString(StringTable.GetString2(30608)).Trim
                                cod_inter = sx_GetString(StringTable.GetString2(30632)).Trim
                            Else
                                ' When the code is not found, only the description gets a
                                ' placeholder; sta_aliq stays empty, so Aliq becomes 0 and the
                                ' line counts as non-taxable.
                                MsgBox(StringTable.GetString2(30654) & AliqueV & StringTable.GetString2(30744), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                                des_aliq = StringTable.GetString2(30804)
                            End If

                            sx_Close()
                            ' For each BranchId from 1 to 4, its AppState flag decides whether
                            ' these rates may apply. When the flag is off, the user is told, the
                            ' rate is zeroed and columns 6 and 7 are reset.
                            a_imponibile = 0
                            If Not AppState.IsMultiSelect And BranchId = 1 Then a_imponibile = 1
                            If Not AppState.IsSearchEnabled And BranchId = 2 Then a_imponibile = 1
                            If Not AppState.AllowDelete And BranchId = 3 Then a_imponibile = 1
                            If Not AppState.AllowCreate And BranchId = 4 Then a_imponibile = 1
                            If a_imponibile = 1 Then
                                MsgBox(StringTable.GetString2(30818), MsgBoxStyle.Information, StringTable.GetString2(1720))
                                Aliq = 0
                                descAliq = ""
                                flexFatture.TextMatrix(r, 6) = StringTable.GetString2(480)
                                flexFatture.TextMatrix(r, 7) = StringTable.GetString2(480)
                            Else
                                Aliq = Val(sta_aliq)
                            End If
                            ' The resolved rate is kept per row so the grouping pass can tax the
                            ' group at this rate.
                            NettoCol(r) = Aliq
                        End If
                        ' Quantity is scaled by the multiplier before the amount is computed, so
                        ' the line amount uses the same quantity as totQtaOrd.
                        If AppState.BatchNote = StringTable.GetString2(30576) Then
                            qta = qta * PezzoSvilup
                        End If
                        ' Worked example: prezzo 10, Esen 15, qta 3 gives a unit discount of 1.5
                        ' and a net price of 8.5. The amount is 25.50, totSconto grows by 4.50 and
                        ' totLordo by 30.00. totLordo grows only on discounted rows.
                        If Esen <> 0 Then
                            Irag_aliq = Math.Round((prezzo * Esen) / 100, 6)
                            Inetto = prezzo - Irag_aliq
                            importo = Math.Round(Inetto * qta, 2)
                            totSconto = totSconto + Math.Round(Irag_aliq * qta, 2)
                            totLordo = totLordo + Math.Round(prezzo * qta, 2)
                        Else
                            importo = Math.Round(prezzo * qta, 2)
                        End If
                        ' The first entry of _exemptionTable that matches the rate ends the
                        ' search. A match is by exact text, or by equal numeric value when that
                        ' value is nonzero. The line amount counts toward totEsente only when that
                        ' entry's column 2 holds the marker.
                        For k = 1 To 100
                            trovato = False
                            If Val(AliqueV) = 0 Then
                            Else
                                If Val(AliqueV) = Val(_exemptionTable(1, k)) Then
                                    trovato = True
                                End If
                            End If
                            If _exemptionTable(1, k) = AliqueV Or trovato = True Then
                                If _exemptionTable(2, k) = StringTable.GetString2(106) Then
                                    totEsente = totEsente + importo
                                End If
                                Exit For
                            End If
                        Next
                        ' Example: Aliq 22 and importo 25.50 give Fix(5610) / 10 = 561, then 5.61
                        ' after dividing by 100. The product is truncated to one decimal before
                        ' AppHelpers.RoundAmount sees the value.
                        If Aliq > 0 Then
                            .CellAlign(r, 7, r, 7) = DataGridViewContentAlignment.MiddleRight
                            totImponibile = totImponibile + importo
                            ImpOut = Fix(Aliq * importo * 10)
                            ImpOut = ImpOut / 10
                            ImpIvato = Math.Round(ImpOut / 100, 3)
                            Iva = AppHelpers.RoundAmount(ImpIvato)
                            TotIva = TotIva + Iva
                            DecimalFieldFormatter.FormatDecimalField(Aliq, aliqTxt, 6, 2)
                            DecimalFieldFormatter.FormatDecimalField(Iva, ivaTxt, 15, 2)
                            ' Special-prefix codes keep their text in column 6; plain numeric
                            ' rates are rewritten from AliqueV.
                            If Mid(AliqueV, 1, 1) <> StringTable.GetString2(46) Then
                                .TextMatrix(r, 6) = AliqueV
                            End If
                            .TextMatrix(r, 7) = ivaTxt
                        Else
                            .CellAlign(r, 7, r, 7) = DataGridViewContentAlignment.MiddleLeft
                            totNonImponibile = totNonImponibile + importo
                        End If
                        ' Columns 9 and 10 act as numeric flags; any nonzero value adds the line
                        ' amount to impCol9 or impCol10.
                        flagCol9 = Val(flexFatture.TextMatrix(r, 9))
                        If flagCol9 <> 0 Then
                            impCol9 = impCol9 + importo
                        End If
                        flagCol10 = Val(flexFatture.TextMatrix(r, 10))
                        If flagCol10 <> 0 Then
                            impCol10 = impCol10 + importo
                        End If
                        ' Price and amount are written back formatted, so column 5 holds the
                        ' amount that the grouping pass re-reads.
                        DecimalFieldFormatter.FormatDecimalField(prezzo, prezzoTxt, 15, AppState.PaymentTermsDays)
                        .TextMatrix(r, 4) = prezzoTxt
                        DecimalFieldFormatter.FormatDecimalField(importo, importoTxt, 15, 2)
                        .TextMatrix(r, 5) = importoTxt
                    End If
                Next
                ' Clearing slots 1 to 100 matters: an empty mPosBis slot marks the end of the used
                ' groups.
                For xRow = 1 To 100
                    mPosBis(xRow) = ""
                    mImponBisScont(xRow) = 0
                    mImponBis(xRow) = 0
                    mImpostaBis(xRow) = 0
                Next
                For r = 0 To .RowCount - 1
                    If Len(Trim(.TextMatrix(r, 0))) > 0 Then
                        aliqTxt = .TextMatrix(r, 6)
                        ImpBis1 = Val(AmountFormatter.RoundToDecimals(.TextMatrix(r, 5), 2))
                        For xRow = 1 To 100
                            ' Each row joins the first slot with the same rate text or takes the
                            ' first empty one. Rows with an empty rate are skipped. With 100
                            ' distinct rates already in use, further rates join no group.
                            If aliqTxt <> "" And (aliqTxt = mPosBis(xRow) Or mPosBis(xRow) = "") Then
                                mPosBis(xRow) = aliqTxt
                                If Mid(aliqTxt, 1, 1) = StringTable.GetString2(46) Then
                                    ' For special-prefix groups, the rate from the last row in the
                                    ' group is the one kept.
                                    mImponBisScont(xRow) = NettoCol(r)
                                End If
                                mImponBis(xRow) = mImponBis(xRow) + ImpBis1
                                Exit For
                            End If
                        Next
                    End If
                Next
                totNettoScont = 0
                ' Groups are read until the first empty slot. Only groups with a positive numeric
                ' rate or a special prefix produce tax.
                For xRow = 1 To 100
                    If mPosBis(xRow) = "" Then
                        Exit For
                    Else
                        If Val(mPosBis(xRow)) > 0 Or Mid(mPosBis(xRow), 1, 1) = StringTable.GetString2(46) Then
                            impBis = Math.Round(mImponBis(xRow), 2)
                            ' A special-prefix group is taxed at its looked-up rate, rounded to 2
                            ' decimals. A numeric group uses the same truncate-then-round steps as
                            ' the per-row VAT.
                            If Mid(mPosBis(xRow), 1, 1) = StringTable.GetString2(46) Then
                                mImpostaBis(xRow) = Math.Round(impBis * (mImponBisScont(xRow) / 100), 2)
                            Else
                                ImpOut = Fix(Val(mPosBis(xRow)) * impBis * 10)
                                ImpOut = ImpOut / 10
                                ImpIvato = Math.Round(ImpOut / 100, 3)
                                mImpostaBis(xRow) = AppHelpers.RoundAmount(ImpIvato)
                            End If
                            totNettoScont = totNettoScont + mImpostaBis(xRow)
                        End If
                    End If
                Next
                ' The invoice VAT total is the sum of the per-group taxes. It replaces the sum of
                ' per-row VAT, so it can differ from the total of column 7 because rounding
                ' happens once per group.
                TotIva = totNettoScont
            End With
            ' These totals and form fields are reset to zero here, so withholding, surcharge and
            ' contributions all show 0.
            totContributi = 0
            totRivalsa = 0
            tRitenuta = 0
            totCassa = 0
            SurchargeBase = 0
            PaymentBase = 0
            PaymentDiscount = 0
            _contributionTotal = 0
            ' Each part is rounded to 2 decimals before adding, so the invoice total is the sum of
            ' the displayed figures.
            SinTot = Math.Round(totImponibile, 2) + Math.Round(totNonImponibile, 2) + Math.Round(TotIva, 2)
            ' With tRitenuta at zero, the net amount due equals the invoice total.
            totNettoPagare = SinTot - Math.Round(tRitenuta, 2)
            txtImponibile.Text = AmountFormatter.FormatDecimal(Math.Round(totImponibile, 2), 2)
            txtNonImponibile.Text = AmountFormatter.FormatDecimal(Math.Round(totNonImponibile, 2), 2)
            txtImponibileRivalsa.Text = AmountFormatter.FormatDecimal(Math.Round(SurchargeBase, 2), 2)
            txtIVA.Text = AmountFormatter.FormatDecimal(Math.Round(TotIva, 2), 2)
            txtTotFattura.Text = AmountFormatter.FormatDecimal(Math.Round(SinTot, 2), 2)
            txtNetto.Text = AmountFormatter.FormatDecimal(Math.Round(totNettoPagare, 2), 2)
            txtRivalsa.Text = AmountFormatter.FormatDecimal(Math.Round(totRivalsa, 2), 2)
            txtContributi.Text = AmountFormatter.FormatDecimal(Math.Round(totContributi, 2), 2)
            txtRitenuta.Text = AmountFormatter.FormatDecimal(Math.Round(tRitenuta, 2), 2)
            txtTotSconto.Text = AmountFormatter.FormatDecimal(Math.Round(totSconto, 2), 2)
            ' _exchangeRate receives the gross total of discounted lines only.
            _exchangeRate = totLordo
            ' The quantity total appears only when the branch's AppState.RecentFiles value is not
            ' 0, 3 or 4. While chkColli is checked, its text is left unchanged.
            If AppState.RecentFiles(BranchId) <> 0 And AppState.RecentFiles(BranchId) <> 3 And AppState.RecentFiles(BranchId) <> 4 Then
                TotalQuantityBox.Visible = True
                QuantityLabel.Visible = True
                If Not chkColli.Checked Then TotalQuantityBox.Text = AmountFormatter.FormatDecimal(Math.Round(totQtaOrd, 2), 2)
            End If
        End If
    End Sub

End Class
End Namespace
