' Recomputes an invoice's totals from its line grid and writes them into the form's summary,
' weight and installment boxes. The method first normalizes the cell just edited, then refreshes a
' per-row cache of description and weights through the Apollo API. It walks the rows to build line
' amounts, discounts, VAT, quantity and weight totals, and regroups VAT per code. Form-level rates
' for rivalsa, contribution, withholding and VAT on those extras then adjust the taxable,
' non-taxable, VAT and net totals. The net amount is spread over four installments before
' RecalculateInstallmentAmounts(0) runs; _gridCache and _vatRateTable are read and five form
' fields are rewritten along the way.
Imports App.VatDetails
Imports AmountTools
Imports Calculation
Imports Data
Imports Formatting
Imports QuickMastro.MsgBoxOverrides
Imports Resources2
Imports SessionState

Namespace InvoiceEntry4
    Partial Friend Class InvoiceForm
        Inherits Form

        ''' <summary>
        ''' The body runs only when forceRecalc is True, or when SkipDateValidation is False and
        ''' some control has focus. Otherwise nothing is recomputed.
        ''' </summary>
        Private Sub RecalculateInvoiceTotals(Optional forceRecalc As Boolean = False)
            'calcola il totale della fattura
            Dim NettoFattura As Decimal
            Dim Tot As Decimal
            Dim iAppImpLR As Decimal
            Dim ImpRitenuta As Decimal
            Dim ImponibileRivalsa As Decimal
            Dim ImpContributo As Decimal
            Dim ImponibileAliquota As Decimal
            Dim TotIva As Decimal
            Dim ImportoRiga As Decimal
            Dim k As Integer
            Dim FlagContributo As Integer
            Dim FlagRitenuta As Integer
            Dim _Tag As String
            Dim IvaRiga As Decimal
            Dim IvaArrotondata As Decimal
            Dim tmp As Decimal
            Dim bIntegrato As Boolean
            Dim i1 As Integer
            Dim ImponibileRiga As Decimal
            Dim PrezzoNetto As Decimal
            Dim tmpPeso As Decimal
            Dim tmpPesoLordo As Decimal
            Dim ScontoSuRigaPerc As Decimal
            Dim TipoSconto As String
            Dim ivaCode As String
            Dim lotto As String
            Dim Quantita As Decimal
            Dim PrezzoUnitario As Decimal
            Dim SingRow As String
            Dim descr As String
            Dim nn As Integer
            Dim CodRiga As String
            Dim n As Integer
            Dim IndexArray As Integer
            Dim TotPesoNetto As Decimal
            Dim TotPesoLordo As Decimal
            Dim ImponibileContributo As Decimal
            Dim BaseContributo As Decimal
            Dim ImponibileRitAcc As Decimal
            Dim PrezzoFmt As String
            Dim ImponibileFmt As String
            Dim ImpIVAFattura As Decimal
            Dim ImpTotNonImponibile As Decimal
            Dim ImpTotImponibile As Decimal
            Dim ImpSconto As Decimal
            Dim TotOrdineValoreLordo As Decimal
            Dim sDescrIva As String
            Dim sCodice As String
            Dim sXcollead As String
            Dim Arow As Integer
            Dim Acol As Integer
            Dim AliqIVA, ImpDatoBaseImponibile, Euro95 As Decimal

            ' Both flags can be set at once, and then the texts are joined. Checking deferred VAT
            ' and split payment gives "-IVA esigibile successivamente-Split Payment" inside the
            ' warning.
            Dim _ScontoIva As String = "" ''ANOMALIA SCONTO IVA
            If chkIVAEsigDiff.Checked Then _ScontoIva += "-IVA esigibile successivamente" ''ANOMALIA SCONTO IVA
            If chkSplitPayment.Checked Then _ScontoIva += "-Split Payment" ''ANOMALIA SCONTO IVA
            If _ScontoIva <> "" Then ''ANOMALIA SCONTO IVA
                _ScontoIva = "Attenzione Verificare se " + _ScontoIva + " è corretto!"
                LabelAlertIvaDiffSplit.Text = _ScontoIva
                LabelAlertIvaDiffSplit.Visible = True
            Else
                LabelAlertIvaDiffSplit.Visible = False
            End If

            ' Val returns 0 for blank or non-numeric text, so an empty rate field hides the
            ' withholding flag column 9, just as a zero rate does. Column 10 follows the
            ' contribution rate in the same way.
            If Val(txtAliqRitAcc.Text) = 0 Then
                flexFatture.ColHidden(9) = True
            Else
                flexFatture.ColHidden(9) = False
            End If
            If Val(txtAliqContrib.Text) = 0 Then
                flexFatture.ColHidden(10) = True
            Else
                flexFatture.ColHidden(10) = False
            End If

            ' Plist is indexed by grid row (0 to 1480). It keeps the rate looked up for rows whose
            ' VAT code starts with the character of string entry 46, so the per-code pass can read
            ' that rate back.
            Dim Plist(1480) As Decimal
            Dim Pflps As String
            Dim ScontoUnitario As Decimal

            ' AppArray queues rows that need a lookup. Column 1 holds the row code and column 2
            ' holds the grid row number as text from Str, which adds a leading space that Val
            ' ignores.
            Dim AppArray(1480, 2) As String
            ' These four parallel arrays are used from slot 1 to 100, and slot 0 is never touched.
            ' They hold the VAT code, the looked-up rate for special codes, the summed taxable
            ' amount and the VAT computed for that code.
            Dim IVA2P(100) As String
            Dim IVA2V(100) As Decimal
            Dim IVA2Imponibile(100) As Decimal
            Dim IVA2TOTImp(100) As Decimal
            Dim PercIVA As Decimal
            Dim Rag2 As Decimal
            Dim IvaRicalcolata As Decimal
            Dim ImponibileAliqIva As Decimal
            Dim IvaAliqIva As Decimal
            Dim TotOrdineValoreNetto As Decimal
            Dim SconUnit As Decimal
            Dim sValore As String
            Dim NAppvar1 As String
            Dim sQuantita As String

            If (Not SkipDateValidation AndAlso Me.ActiveControl IsNot Nothing) Or forceRecalc Then
                Dim ImpContributoEnasarco As Double
                Dim g1 As UC_FLEXGRID.UC_DataGridView = Me.flexFatture
                Dim w As VatRateForm

                ' OrElse matters here: when forceRecalc is True, ActiveControl is not read, so a
                ' Nothing focus cannot fail. Normalizing the current cell only happens when the
                ' focused control's name matches string entry 30504, or when the call is forced.
                If forceRecalc OrElse ActiveControl.Name = StringTable.GetString2(30504) Then
                    Acol = g1.CurrentCell.ColumnIndex
                    Arow = g1.CurrentCell.RowIndex
                    ' Rows whose code equals entry 30530 are treated as comment rows, as the later
                    ' Italian comment says. Their VAT, price and amount cells are not normalized.
                    If Trim(flexFatture.TextMatrix(Arow, 0)) <> Trim(StringTable.GetString2(30530)) Then

                        ' After the substitution in the code text, PopulateForm tries to resolve
                        ' the code. The dialog opens only if the description is still the
                        ' placeholder entry 30560, meaning the code was not resolved. The chosen
                        ' code goes to column 6 and its description to column 7.
                        If Acol = 6 Then
                            sXcollead = flexFatture.TextMatrix(Arow, Acol)
                            sXcollead = Replace(sXcollead, StringTable.GetString2(1308), StringTable.GetString2(480))
                            w = New VatRateForm With {
                                .SelectedCode = Trim(sXcollead),
                                .SelectedDescription = StringTable.GetString2(30560)
                            }
                            w.PopulateForm()
                            If w.SelectedDescription = StringTable.GetString2(30560) Then
                                w.ShowDialog()
                            End If
                            sCodice = Trim(w.SelectedCode)
                            sDescrIva = w.SelectedDescription
                            flexFatture.TextMatrix(Arow, Acol) = sCodice
                            g1.TextMatrix(Arow, Acol + 1) = sDescrIva
                            w.Close()
                            LoadVatRecords()
                        End If

                        If Acol = 4 Then
                            ' The price in column 4 is rounded to AppState.PaymentTermsDays
                            ' decimals. It is then passed through Val to strip formatting and
                            ' rewritten at width 15 with the same decimals. Column 5 gets the same
                            ' treatment with a fixed 2 decimals.
                            sValore = AmountFormatter.RoundToDecimals(flexFatture.TextMatrix(Arow, 4), AppState.PaymentTermsDays)
                            sValore = CStr(Val(sValore))
                            DecimalFieldFormatter.FormatDecimalField(sValore, NAppvar1, 15, AppState.PaymentTermsDays)
                            flexFatture.TextMatrix(Arow, 4) = NAppvar1
                        End If

                        If Acol = 5 Then
                            sValore = AmountFormatter.RoundToDecimals(flexFatture.TextMatrix(Arow, 5), 2)
                            sValore = CStr(Val(sValore))
                            DecimalFieldFormatter.FormatDecimalField(sValore, NAppvar1, 15, 2)
                            flexFatture.TextMatrix(Arow, 5) = NAppvar1
                        End If

                    End If
                    ' This quantity rounding sits outside the comment-row check, so column 2 is
                    ' rounded on every row. The number of decimals comes from
                    ' AppState.ColumnWeights(OperationMode).
                    If Acol = 2 Then
                        sValore = AmountFormatter.RoundToDecimals(flexFatture.TextMatrix(Arow, Acol), AppState.ColumnWeights(OperationMode))
                        flexFatture.TextMatrix(Arow, Acol) = sValore
                    End If
                End If

                ' All accumulators start from zero on each call. The totals are rebuilt entirely
                ' from the grid and never carried over between calls.
                TotOrdineValoreNetto = 0
                SconUnit = 0
                TotOrdineValoreLordo = 0
                ImpSconto = 0
                ImpTotImponibile = 0
                ImpTotNonImponibile = 0
                ImpIVAFattura = 0
                ImponibileFmt = StringTable.GetString2(480)
                PrezzoFmt = StringTable.GetString2(480)
                ImponibileRitAcc = 0
                BaseContributo = 0
                ImponibileContributo = 0
                ScontoUnitario = 0
                TotPesoNetto = 0
                TotPesoLordo = 0

                'conto il numero delle righe di AppArray che contengono valori diversi
                IndexArray = 0
                ' First pass: queue every non-blank, non-comment row whose cached column 1 differs
                ' from the row code. Rows that already match are not looked up again.
                For n = 0 To g1.RowCount - 1
                    CodRiga = g1.TextMatrix(n, 0)
                    'scarto le righe vuote e quelle con i commenti...
                    If Trim(CodRiga) <> "" And Trim(CodRiga) <> Trim(StringTable.GetString2(30530)) Then
                        'riempio l'array..se la descr è uguale non lo carico...
                        If _gridCache(n, 1) <> CodRiga Then
                            AppArray(IndexArray, 1) = CodRiga
                            AppArray(IndexArray, 2) = Str(n)
                            IndexArray = IndexArray + 1
                        End If
                    End If
                Next

                If IndexArray > 0 Then
                    ' The lookup table is opened once for the whole batch and closed after the
                    ' loop. Codes that are not found leave their cache row unchanged.
                    BatchRunner.OpenReportExtraColumnAFTable("", True)
                    For n = 0 To IndexArray - 1

                        If Apollo.ApolloAPI.sx_Seek(AppArray(n, 1)) Then

                            ' This recovers the grid row that the queued code came from, so the
                            ' description and weights land in the right _gridCache row.
                            nn = Val(AppArray(n, 2))

                            descr = Apollo.ApolloAPI.sx_GetString("Descrizione")
                            ' TotPesoNetto and TotPesoLordo serve only as temporaries here and are
                            ' reset to zero right after the loop. The cache stores them as
                            ' normalized text, in columns 2 and 3.
                            TotPesoNetto = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(45670))
                            TotPesoLordo = Apollo.ApolloAPI.sx_GetDouble(StringTable.GetString2(45692))

                            _gridCache(nn, 1) = descr
                            _gridCache(nn, 2) = AmountFormatter.NormalizeDecimalText(TotPesoNetto)
                            _gridCache(nn, 3) = AmountFormatter.NormalizeDecimalText(TotPesoLordo)

                        End If

                    Next

                    Apollo.ApolloAPI.sx_Close()
                End If

                TotPesoNetto = 0 : TotPesoLordo = 0

                For n = 0 To g1.RowCount - 1

                    ' Plist is cleared for every row, blank or not. Rows without a special code
                    ' therefore contribute a zero rate in the per-code pass.
                    Plist(n) = 0
                    SingRow = g1.TextMatrix(n, 0)

                    'scarto le righe vuote...
                    If Len(Trim(SingRow)) > 0 Then

                        PrezzoUnitario = CDec(Val(AmountFormatter.RoundToDecimals(g1.TextMatrix(n, 4), AppState.PaymentTermsDays)))

                        sQuantita = g1.TextMatrix(n, 2)
                        Quantita = CDec(Val(AmountFormatter.NormalizeDecimalText(sQuantita)))
                        lotto = g1.TextMatrix(n, 3)

                        AliqIVA = CDec(Val(AmountFormatter.NormalizeDecimalText(g1.TextMatrix(n, 6))))
                        ivaCode = Trim(g1.TextMatrix(n, 6))

                        ' If the discount type in column 11 starts with entry 106, the percentage
                        ' is read from column 12. Otherwise column 11 itself is parsed as the
                        ' percentage.
                        TipoSconto = UCase(Trim(g1.TextMatrix(n, 11)))
                        If Mid(TipoSconto, 1, 1) = StringTable.GetString2(106) Then
                            ScontoSuRigaPerc = CDec(Val(g1.TextMatrix(n, 12)))
                        Else
                            ScontoSuRigaPerc = CDec(Val(AmountFormatter.NormalizeDecimalText(g1.TextMatrix(n, 11))))
                        End If

                        ' A zero quantity blanks column 13. For rows coded as entry 31160, a
                        ' negative column 13 value is replaced with entry 16796.
                        If Quantita = 0 Then
                            g1.TextMatrix(n, 13) = ""
                        Else
                            If Trim(g1.TextMatrix(n, 0)) = Trim(StringTable.GetString2(31160)) Then
                                If Val(g1.TextMatrix(n, 13)) < 0 Then g1.TextMatrix(n, 13) = StringTable.GetString2(16796)
                            End If
                        End If

                        SconUnit = CDec(Val(AmountFormatter.NormalizeDecimalText(g1.TextMatrix(n, 13))))

                        If g1.TextMatrix(n, 13) = StringTable.GetString2(30566) Then
                            SconUnit = 1
                        End If

                        If Trim(g1.TextMatrix(n, 13)) <> StringTable.GetString2(30566) Then
                            ' When AppState.BatchNote equals entry 30576, the quantity total sums
                            ' quantity times SconUnit. Otherwise it sums the plain quantity. Rows
                            ' whose column 13 is entry 30566 are left out of this total.
                            If AppState.BatchNote = StringTable.GetString2(30576) Then
                                TotOrdineValoreNetto = TotOrdineValoreNetto + (Quantita * SconUnit)
                            Else
                                TotOrdineValoreNetto = TotOrdineValoreNetto + Quantita
                            End If
                        End If

                        tmpPeso = 0
                        tmpPesoLordo = 0

                        If _gridCache(n, 1) = SingRow Then
                            tmpPeso = Val(_gridCache(n, 2)) * Quantita
                            tmpPesoLordo = Val(_gridCache(n, 3)) * Quantita
                        End If

                        TotPesoNetto = TotPesoNetto + tmpPeso
                        TotPesoLordo = TotPesoLordo + tmpPesoLordo

                        If Mid(ivaCode, 1, 1) = StringTable.GetString2(46) Then

                            BatchRunner.OpenReportDateColumnTable("", True)

                            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea("ArtDeposito"))

                            Dim sImpostaultx As String = ""
                            Dim aliqimpostaultx As String = ""
                            Dim sCodImposta As String = ""

                            If Apollo.ApolloAPI.sx_Seek(ivaCode) Then
                                sImpostaultx = Apollo.ApolloAPI.sx_GetString("Imposta").Trim()
                                aliqimpostaultx = Apollo.ApolloAPI.sx_GetString("AliqIVA").Trim()
                                sCodImposta = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(30632)).Trim()
                            Else
                                MsgBox("Attenzione l'articolo: " & ivaCode & " non è stato trovato in archivio, verificare nei prodotti in trattamento depositi.", MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                                sImpostaultx = StringTable.GetString2(30804)
                            End If

                            Apollo.ApolloAPI.sx_Close()

                            ' In OperationMode 1 to 4, the matching AppState flag being False
                            ' blocks VAT for these codes. The rate becomes 0 and columns 6 and 7
                            ' are overwritten, showing one message per affected row. ivaCode still
                            ' holds the old code for the rest of this row.
                            Dim EsclIva As Integer = 0

                            If AppState.IsMultiSelect = False And OperationMode = 1 Then
                                EsclIva = 1
                            End If
                            If AppState.IsSearchEnabled = False And OperationMode = 2 Then
                                EsclIva = 1
                            End If
                            If AppState.AllowDelete = False And OperationMode = 3 Then
                                EsclIva = 1
                            End If
                            If AppState.AllowCreate = False And OperationMode = 4 Then
                                EsclIva = 1
                            End If

                            If EsclIva = 1 Then
                                MsgBox("Attento non è applicabile anche l'IVA per i trattamenti depositi in questo tipo documento, verificare il prodotto nei depositi.", MsgBoxStyle.Information, StringTable.GetString2(1720))
                                AliqIVA = 0
                                sDescrIva = ""
                                flexFatture.TextMatrix(n, 6) = StringTable.GetString2(480)
                                flexFatture.TextMatrix(n, 7) = StringTable.GetString2(480)
                            Else
                                AliqIVA = CDec(Val(aliqimpostaultx))
                            End If

                            Plist(n) = AliqIVA

                        End If

                        ' Only the amount calculation uses the scaled quantity. The weight and
                        ' quantity totals above were already built from the unscaled value.
                        If AppState.BatchNote = StringTable.GetString2(30576) Then Quantita = Quantita * SconUnit

                        ' The unit discount is rounded to 6 places, and the line amount and
                        ' discount to 2. Price 10.00 with 15% and quantity 3 gives a discount of
                        ' 1.50, a net price of 8.50, a line of 25.50, a discount total of 4.50 and
                        ' a gross of 30.00. Gross only grows on discounted rows.
                        If ScontoSuRigaPerc <> 0 Then
                            ScontoUnitario = Math.Round(PrezzoUnitario * ScontoSuRigaPerc / 100, 6)
                            PrezzoNetto = PrezzoUnitario - ScontoUnitario
                            ImponibileRiga = Math.Round(PrezzoNetto * Quantita, 2)
                            ImpSconto = ImpSconto + Math.Round(ScontoUnitario * Quantita, 2)
                            TotOrdineValoreLordo = TotOrdineValoreLordo + Math.Round(PrezzoUnitario * Quantita, 2)
                        Else
                            ImponibileRiga = Math.Round(PrezzoUnitario * Quantita, 2)
                        End If

                        ' This scans _vatRateTable columns 1 to 100 for the row's code. A match
                        ' can be textual, or numeric when the code has a non-zero value. The first
                        ' match ends the scan, and if its column 2 equals entry 106 the line
                        ' amount joins ImponibileContributo, the rivalsa base.
                        i1 = 1

                        Do
                            bIntegrato = False
                            If Val(ivaCode) <> 0 Then
                                If Val(ivaCode) = Val(_vatRateTable(1, i1)) Then bIntegrato = True
                            End If
                            If _vatRateTable(1, i1) = ivaCode Or bIntegrato Then
                                If _vatRateTable(2, i1) = StringTable.GetString2(106) Then ImponibileContributo = ImponibileContributo + ImponibileRiga
                                Exit Do
                            End If
                            i1 = i1 + 1
                        Loop Until i1 > 100

                        ' AliqIVA is Val of the column 6 code, or the looked-up rate for special
                        ' codes. A code with no numeric value therefore lands in the non-taxable
                        ' total.
                        If AliqIVA > 0 Then
                            g1.CellAlign(n, 7, n, 7) = DataGridViewContentAlignment.MiddleRight
                            ImpTotImponibile = ImpTotImponibile + ImponibileRiga
                            tmp = Fix(AliqIVA * ImponibileRiga * 10)
                            tmp = tmp / 10
                            IvaArrotondata = Math.Round(tmp / 100, 3)
                            IvaRiga = AppHelpers.RoundAmount(IvaArrotondata)
                            ImpIVAFattura = ImpIVAFattura + IvaRiga
                            DecimalFieldFormatter.FormatDecimalField(AliqIVA, _Tag, 6, 2)
                            DecimalFieldFormatter.FormatDecimalField(IvaRiga, Pflps, 15, 2)
                            If Mid(ivaCode, 1, 1) <> StringTable.GetString2(46) Then g1.TextMatrix(n, 6) = ivaCode
                            g1.TextMatrix(n, 7) = Pflps
                        Else
                            g1.CellAlign(n, 7, n, 7) = DataGridViewContentAlignment.MiddleLeft
                            ImpTotNonImponibile = ImpTotNonImponibile + ImponibileRiga
                        End If

                        ' Non-zero flags in columns 9 and 10 add the line amount to the
                        ' withholding base and to the contribution base.
                        FlagRitenuta = Val(flexFatture.TextMatrix(n, 9))
                        If FlagRitenuta <> 0 Then ImponibileRitAcc = ImponibileRitAcc + ImponibileRiga
                        FlagContributo = Val(flexFatture.TextMatrix(n, 10))
                        If FlagContributo <> 0 Then BaseContributo = BaseContributo + ImponibileRiga

                        ' Comment rows have their numeric cells blanked. Every other row gets its
                        ' price and line amount rewritten formatted, and column 5 is what the
                        ' per-code pass reads back.
                        If SingRow.StartsWith(StringTable.GetString2(30530).Trim()) Then
                            g1.TextMatrix(n, 2) = ""
                            g1.TextMatrix(n, 4) = StringTable.GetString2(480)
                            g1.TextMatrix(n, 5) = StringTable.GetString2(480)
                            g1.TextMatrix(n, 6) = StringTable.GetString2(480)
                            g1.TextMatrix(n, 13) = ""
                        Else
                            DecimalFieldFormatter.FormatDecimalField(PrezzoUnitario, PrezzoFmt, 15, AppState.PaymentTermsDays)
                            g1.TextMatrix(n, 4) = PrezzoFmt
                            DecimalFieldFormatter.FormatDecimalField(ImponibileRiga, ImponibileFmt, 15, 2)
                            g1.TextMatrix(n, 5) = ImponibileFmt
                        End If

                    End If

                Next n

                ' The slots are cleared before regrouping, because the arrays are local but filled
                ' by key search.
                For k = 1 To 100
                    IVA2P(k) = ""
                    IVA2V(k) = 0
                    IVA2Imponibile(k) = 0
                    IVA2TOTImp(k) = 0
                Next

                'tot per aliquota
                For n = 0 To g1.RowCount - 1
                    'scarto le righe vuote...
                    If Len(Trim(g1.TextMatrix(n, 0))) > 0 Then

                        _Tag = g1.TextMatrix(n, 6)
                        ImportoRiga = CDec(Val(AmountFormatter.RoundToDecimals(g1.TextMatrix(n, 5), 2)))
                        k = 1

                        Do
                            If _Tag <> "" And (_Tag = IVA2P(k) Or IVA2P(k) = "") Then
                                IVA2P(k) = _Tag
                                If Mid(_Tag, 1, 1) = StringTable.GetString2(46) Then
                                    IVA2V(k) = Plist(n)
                                End If
                                IVA2Imponibile(k) = IVA2Imponibile(k) + ImportoRiga
                                Exit Do
                            End If
                            k = k + 1
                        Loop Until k > 100

                    End If
                Next

                TotIva = 0

                ' The first empty slot ends the list. Positive numeric codes use the same
                ' truncate-then-round VAT as the rows: rows of 10.00 and 5.00 at 22 give a base of
                ' 15.00 and VAT of 3.30. Special codes use plain rounding of base times rate.
                ' Other codes add no VAT.
                For k = 1 To 100

                    If IVA2P(k) = "" Then Exit For

                    If Val(IVA2P(k)) > 0 Or Mid(IVA2P(k), 1, 1) = StringTable.GetString2(46) Then

                        ImponibileAliquota = Math.Round(IVA2Imponibile(k), 2)

                        If Mid(IVA2P(k), 1, 1) = StringTable.GetString2(46) Then
                            IVA2TOTImp(k) = Math.Round(ImponibileAliquota * (IVA2V(k) / 100), 2)
                        Else
                            tmp = Fix(Val(IVA2P(k)) * ImponibileAliquota * 10)
                            tmp = tmp / 10
                            IvaArrotondata = Math.Round(tmp / 100, 3)
                            IVA2TOTImp(k) = AppHelpers.RoundAmount(IvaArrotondata)
                        End If

                        TotIva = TotIva + IVA2TOTImp(k)

                    End If

                Next

                ' The invoice VAT is the per-code sum, so rounding happens once per rate rather
                ' than once per row.
                ImpIVAFattura = TotIva

                g1 = Nothing

                ImpContributo = 0
                ImponibileRivalsa = 0
                ImpRitenuta = 0
                iAppImpLR = 0
                ' These form fields are rewritten on every run. _totalWithholding takes the
                ' rivalsa base, _totalTaxable the contribution base and _totalVat the withholding
                ' base, as computed below.
                _totalWithholding = 0
                _totalTaxable = 0
                _totalVat = 0
                ImpDatoBaseImponibile = 0

                'Imponibile Rivalsa
                If Val(Me.txtAliqRivalsa.Text) > 0 Then
                    ' The rivalsa base is ImponibileContributo times the reference percentage, to
                    ' 4 places, and rivalsa is the rate on that base, to 2. A base of 1000 with
                    ' reference 100 and rate 4 gives 40.00.
                    _totalWithholding = Math.Round(ImponibileContributo * (Val(Me.txtAliqRifRivalsa.Text) / 100), 4)
                    ImponibileRivalsa = Math.Round(Val(Me.txtAliqRivalsa.Text) * _totalWithholding / 100, 2)
                End If

                'contributo integrativo
                ImpContributoEnasarco = 0
                ImpContributo = 0
                ' Both branches compute the same contribution, optionally including rivalsa in the
                ' base. With ENASARCO the result goes to ImpContributoEnasarco, which is later
                ' subtracted from the net and never added to the totals. Otherwise it is
                ' ImpContributo: 1040 at reference 100 and rate 4 gives 41.60.
                If optENASARCO.Checked Then
                    If Val(Me.txtAliqContrib.Text) > 0 Then
                        iAppImpLR = BaseContributo
                        If chkRivContrib.Checked Then iAppImpLR = iAppImpLR + ImponibileRivalsa
                        _totalTaxable = Math.Round(iAppImpLR * (Val(Me.txtAliqRifContrib.Text) / 100), 4)
                        ImpContributoEnasarco = Math.Round(Val(Me.txtAliqContrib.Text) * _totalTaxable / 100, 2)
                    End If
                Else
                    If Val(Me.txtAliqContrib.Text) > 0 Then
                        iAppImpLR = BaseContributo
                        If chkRivContrib.Checked Then iAppImpLR = iAppImpLR + ImponibileRivalsa
                        _totalTaxable = Math.Round(iAppImpLR * (Val(Me.txtAliqRifContrib.Text) / 100), 4)
                        ImpContributo = Math.Round(Val(Me.txtAliqContrib.Text) * _totalTaxable / 100, 2)
                    End If
                End If

                If Val(Me.txtAliqRitAcc.Text) > 0 Then
                    ' The withholding base can add rivalsa and ImpContributo, and the latter is 0
                    ' under ENASARCO. The amount keeps 4 places until display. A base of 1000 at
                    ' reference 100 and rate 20 gives 200.
                    iAppImpLR = ImponibileRitAcc
                    If chkRivRit.Checked Then iAppImpLR = iAppImpLR + ImponibileRivalsa
                    If chkContriRit.Checked Then iAppImpLR = iAppImpLR + ImpContributo
                    _totalVat = Math.Round(iAppImpLR * (Val(Me.txtAliqRifRitenuta.Text) / 100), 4)
                    ImpRitenuta = Math.Round(Val(Me.txtAliqRitAcc.Text) * _totalVat / 100, 4)
                End If

                If Val(Me.txtAliqIVA.Text) > 0 Then

                    ' Contribution and rivalsa become taxable or non-taxable according to their
                    ' checkboxes. _grandTotal and _totalReimbursement record their VAT at the form
                    ' rate, computed with the same truncate-then-round rule.
                    If chkContrIVA.Checked Then
                        tmp = Fix(Val(Me.txtAliqIVA.Text) * ImpContributo * 10)
                        tmp = tmp / 10
                        _grandTotal = Math.Round(tmp / 100, 3)
                        _grandTotal = Math.Round(_grandTotal, 2)
                        ImpTotImponibile = ImpTotImponibile + ImpContributo
                    Else
                        _grandTotal = 0
                        ImpTotNonImponibile = ImpTotNonImponibile + ImpContributo
                    End If

                    If chkRivIVA.Checked Then
                        tmp = Fix(Val(Me.txtAliqIVA.Text) * ImponibileRivalsa * 10)
                        tmp = tmp / 10
                        _totalReimbursement = Math.Round(tmp / 100, 3)
                        _totalReimbursement = Math.Round(_totalReimbursement, 2)
                        ImpTotImponibile = ImpTotImponibile + ImponibileRivalsa
                    Else
                        _totalReimbursement = 0
                        ImpTotNonImponibile = ImpTotNonImponibile + ImponibileRivalsa
                    End If

                    ' In VB, And binds tighter than Or, so this reads as (contribution VAT on and
                    ' contribution non-zero) Or (rivalsa VAT on and rivalsa non-zero).
                    If chkContrIVA.Checked And ImpContributo <> 0 Or chkRivIVA.Checked And ImponibileRivalsa <> 0 Then
                        PercIVA = Val(Me.txtAliqIVA.Text)
                        ImponibileAliqIva = 0
                        IvaAliqIva = 0
                        ' The slot whose numeric code equals the form's VAT rate has its VAT
                        ' removed. VAT is then recomputed on that slot's base plus the taxed
                        ' extras. A slot base of 1000 at 22 (VAT 220) plus rivalsa of 40 gives
                        ' 1040 and 228.80. With no matching slot, only the extras are taxed.
                        For k = 1 To 100
                            If IVA2P(k) = "" Then Exit For
                            If Val(IVA2P(k)) > 0 And Val(IVA2P(k)) = PercIVA Then
                                ImponibileAliqIva = Math.Round(IVA2Imponibile(k), 2)
                                IvaAliqIva = IVA2TOTImp(k)
                                Exit For
                            End If
                        Next
                        ImpIVAFattura = Math.Round(ImpIVAFattura - IvaAliqIva, 2)
                        Rag2 = ImponibileAliqIva

                        If chkRivIVA.Checked Then
                            Rag2 = Rag2 + ImponibileRivalsa
                        End If

                        If chkContrIVA.Checked Then
                            Rag2 = Rag2 + ImpContributo
                        End If

                        tmp = Fix(PercIVA * Rag2 * 10)
                        tmp = tmp / 10
                        IvaArrotondata = Math.Round(tmp / 100, 3)
                        IvaRicalcolata = AppHelpers.RoundAmount(IvaArrotondata)
                        ImpIVAFattura = ImpIVAFattura + IvaRicalcolata
                    End If
                    ' The value kept here is whatever iAppImpLR last held: the withholding base if
                    ' one was computed, else the contribution base, else 0.
                    ImpDatoBaseImponibile = iAppImpLR
                Else
                    ' With no form VAT rate, rivalsa is always non-taxable. The contribution is
                    ' added to the non-taxable total unless chkTrattContrib is checked.
                    ImpTotNonImponibile = ImpTotNonImponibile + ImponibileRivalsa
                    If chkTrattContrib.Checked = False Then
                        ImpTotNonImponibile = ImpTotNonImponibile + ImpContributo
                    End If
                End If

                ' The total is the sum of the rounded parts. Continuing the example, 1040.00 + 0 +
                ' 228.80 gives 1268.80, and a withholding of 200 leaves a net of 1068.80.
                Tot = Math.Round(ImpTotImponibile, 2) + Math.Round(ImpTotNonImponibile, 2) + Math.Round(ImpIVAFattura, 2)

                NettoFattura = Tot - Math.Round(ImpRitenuta, 2) - Math.Round(ImpContributoEnasarco, 2)

                Me.txtImponibile.Text = AmountFormatter.FormatDecimal(Math.Round(ImpTotImponibile, 2), 2)
                Me.txtNonImponibile.Text = AmountFormatter.FormatDecimal(Math.Round(ImpTotNonImponibile, 2), 2)
                ' The rivalsa box shows the rivalsa base held in _totalWithholding. The rivalsa
                ' amount itself goes to txtRivalsa.
                Me.txtImponibileRivalsa.Text = AmountFormatter.FormatDecimal(Math.Round(_totalWithholding, 2), 2)
                Me.txtIVA.Text = AmountFormatter.FormatDecimal(Math.Round(ImpIVAFattura, 2), 2)
                Me.txtTotFattura.Text = AmountFormatter.FormatDecimal(Math.Round(Tot, 2), 2)
                Me.txtNetto.Text = AmountFormatter.FormatDecimal(Math.Round(NettoFattura, 2), 2)
                Me.txtRivalsa.Text = AmountFormatter.FormatDecimal(Math.Round(ImponibileRivalsa, 2), 2)

                ' Only one of the two contribution amounts can be non-zero, and the option button
                ' decides which one is shown.
                If optENASARCO.Checked Then
                    Me.txtContributi.Text = AmountFormatter.FormatDecimal(CDec(Math.Round(ImpContributoEnasarco, 2)), 2)
                Else
                    Me.txtContributi.Text = AmountFormatter.FormatDecimal(Math.Round(ImpContributo, 2), 2)
                End If
                Me.txtRitenuta.Text = AmountFormatter.FormatDecimal(Math.Round(ImpRitenuta, 2), 2)
                Me.txtTotSconto.Text = AmountFormatter.FormatDecimal(Math.Round(ImpSconto, 2), 2)

                Euro95 = TotOrdineValoreLordo
                ' The quantity total is shown unless AppState.RecentFiles for the current mode is
                ' 0, 3 or 4. Its text is refreshed only when chkColli is unchecked.
                If CDbl(AppState.RecentFiles(OperationMode)) <> 0 And CDbl(AppState.RecentFiles(OperationMode)) <> 3 And CDbl(AppState.RecentFiles(OperationMode)) <> 4 Then

                    txtTotQta.Visible = True
                    QuantityLabel.Visible = True

                    If chkColli.Checked = False Then
                        Me.txtTotQta.Text = AmountFormatter.FormatDecimal(Math.Round(TotOrdineValoreNetto, 2), 2)
                    End If
                End If

                ' Each label is entry 672 followed by the raw rate text and a percent sign.
                Me.lblContributi.Text = StringTable.GetString2(672) + Me.txtAliqContrib.Text + "%"
                Me.lblRitAcc.Text = StringTable.GetString2(672) + Me.txtAliqRitAcc.Text + "%"
                Me.lblRivalsa.Text = StringTable.GetString2(672) + Me.txtAliqRivalsa.Text + "%"

                ' For each of the four installments, a non-zero percentage sets the amount from
                ' the net, so 30% of 1068.80 gives 320.64. A zero percentage with a typed amount
                ' derives the percentage instead, so 534.40 gives 50.00. The check on NettoFattura
                ' avoids dividing by zero.
                If chkNoScadAliq.Checked = False Then
                    Dim E1 As Decimal = CDec(Val(AmountFormatter.RoundToDecimals(txtAliqRata0.Text, 2)))
                    Dim E2 As Decimal = CDec(Val(AmountFormatter.RoundToDecimals(txtAliqRata1.Text, 2)))
                    Dim e3 As Decimal = CDec(Val(AmountFormatter.RoundToDecimals(txtAliqRata2.Text, 2)))
                    Dim E4 As Decimal = CDec(Val(AmountFormatter.RoundToDecimals(txtAliqRata3.Text, 2)))

                    If E1 <> 0 Then
                        txtRataScad0.Text = AmountFormatter.FormatDecimal(Math.Round(NettoFattura * E1 / 100, 2), 2)
                    Else
                        If Val(txtRataScad0.Text) <> 0 AndAlso NettoFattura <> 0 Then
                            txtAliqRata0.Text = AmountFormatter.FormatDecimal(CDec(Val(txtRataScad0.Text) / NettoFattura * 100), 2)
                        End If
                    End If

                    If E2 <> 0 Then
                        txtRataScad1.Text = AmountFormatter.FormatDecimal(Math.Round(NettoFattura * E2 / 100, 2), 2)
                    Else
                        If Val(txtRataScad1.Text) <> 0 AndAlso NettoFattura <> 0 Then
                            txtAliqRata1.Text = AmountFormatter.FormatDecimal(CDec(Val(txtRataScad1.Text) / NettoFattura * 100), 2)
                        End If
                    End If

                    If e3 <> 0 Then
                        txtRataScad2.Text = AmountFormatter.FormatDecimal(Math.Round(NettoFattura * e3 / 100, 2), 2)
                    Else
                        If Val(txtRataScad2.Text) <> 0 AndAlso NettoFattura <> 0 Then
                            txtAliqRata2.Text = AmountFormatter.FormatDecimal(CDec(Val(txtRataScad2.Text) / NettoFattura * 100), 2)
                        End If
                    End If

                    If E4 <> 0 Then
                        txtRataScad3.Text = AmountFormatter.FormatDecimal(Math.Round(NettoFattura * E4 / 100, 2), 2)
                    Else
                        If Val(txtRataScad3.Text) <> 0 AndAlso NettoFattura <> 0 Then
                            txtAliqRata3.Text = AmountFormatter.FormatDecimal(CDec(Val(txtRataScad3.Text) / NettoFattura * 100), 2)
                        End If
                    End If
                End If

                ' Weight totals are written only when weight calculation is checked, yet they are
                ' accumulated on every run.
                If chkCalcoloPeso.Checked = True Then
                    txtPesoNetto.Text = AmountFormatter.FormatDecimal(TotPesoNetto, 2)
                    txtPesoLordo.Text = AmountFormatter.FormatDecimal(TotPesoLordo, 2)
                End If
                ' This runs after the installment fields above are updated, so it sees the new
                ' amounts and percentages.
                RecalculateInstallmentAmounts(0)

            End If

        End Sub

    End Class
End Namespace
