' RecalculateTotals rebuilds every computed figure of the invoice grid flexFatture and its footer
' from the cell text each time it runs. When the focused grid cell was just edited, it first
' applies that edit: a VAT lookup popup for column 6, or reformatting for columns 2, 4 and 5. It
' then runs one fixed sequence of steps. First it fills the PriceRows cache from a table for rows
' whose code has no cached prices. Next comes one pass over the rows that writes amounts and
' per-row VAT back into columns 4–7. A second pass groups the written amounts by VAT code to get
' the final VAT total. Rivalsa, contributi and ritenuta are then applied, and the result goes into
' the total boxes, the instalment fields and the form-level fields WithholdingTotal, TaxableTotal,
' IvaTotal, ContributionsTotal, NetTotal, DiscountTotal and RoundingFactor, before
' RecalculateInstallments(0) runs.
Imports Apollo
Imports AmountTools
Imports App.VatDetails
Imports Calculation
Imports Data
Imports Formatting
Imports Resources2
Imports SessionState

Namespace Invoicing9
    Partial Friend Class InvoiceForm
        Inherits System.Windows.Forms.Form

        ''' <summary>
        ''' Forza makes the recalculation run even when _isBusy is set or nothing has focus, and
        ''' makes it treat the current cell as edited whatever control is focused.
        ''' </summary>
        Private Sub RecalculateTotals(Optional Forza As Boolean = False)
            Dim Netto As Decimal
            Dim TotFattura As Decimal
            Dim BaseCalc As Decimal
            Dim RitAcc As Decimal
            Dim Rivalsa As Decimal
            Dim Contributi As Decimal
            Dim ImpAliq As Decimal
            Dim TotIvaCodici As Decimal
            Dim ImpRiga As Decimal
            Dim idx As Integer
            Dim colContrib As Integer
            Dim colRitenuta As Integer
            Dim CodIva As String
            Dim IvaRiga As Decimal
            Dim IvaArrot As Decimal
            Dim IvaTrunc As Decimal
            Dim Trovato As Boolean
            Dim k As Integer
            Dim ImportoRiga As Decimal
            Dim PrezzoScontato As Decimal
            Dim NaturaConto As String
            Dim AliqConto As String
            Dim TipoConto As String
            Dim Prezzo2Riga As Decimal
            Dim Prezzo1Riga As Decimal
            Dim PercSconto As Decimal
            Dim CodSconto As String
            Dim CodIvaRiga As String
            Dim Colonna3 As String
            Dim Quantita As Decimal
            Dim Prezzo As Decimal
            Dim CodiceRiga As String
            Dim CodiceLetto As String
            Dim RigaIndex As Integer
            Dim codice As String
            Dim cy As Integer
            Dim FirstArrIndex As Integer
            Dim Prezzo2Tot As Decimal
            Dim Prezzo1Tot As Decimal
            Dim ImponibileRivalsa As Decimal
            Dim ImponibileContrib As Decimal
            Dim ImponibileRitenuta As Decimal
            Dim PrezzoStr As String
            Dim ImportoStr As String
            Dim TotIva As Decimal
            Dim TotNonImponibile As Decimal
            Dim TotImponibile As Decimal
            Dim TotSconto As Decimal
            Dim TotLordo As Decimal
            Dim NomeConto As String
            Dim CodiceConto As String
            Dim CodiceRicerca As String
            Dim Riga As Integer
            Dim Colonne As Integer
            ' ecf collects alert text from the deferred-VAT and split-payment checkboxes; the
            ' label is wrapped and shown only if at least one of them added text, otherwise it is
            ' hidden.
            Dim ecf As String = ""

            If chkIVAEsigDiff.Checked Then ecf += StringTable.GetString2(93356)
            If chkSplitPayment.Checked Then ecf += StringTable.GetString2(93390)

            If ecf <> "" Then
                ecf = StringTable.GetString2(93424) & ecf & StringTable.GetString2(93458)
                LabelAlertIvaDiffSplit.Text = ecf
                LabelAlertIvaDiffSplit.Visible = True
            Else
                LabelAlertIvaDiffSplit.Visible = False
            End If

            ' The row count is capped so every row index fits the arrays sized 1480.
            If flexFatture.RowCount > 1480 Then
                flexFatture.RowCount = 1480
            End If

            ' Val returns 0 for blank or non-numeric text, so an empty withholding rate hides
            ' column 9 just as a typed zero does; column 10 follows the contribution rate the same
            ' way.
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

            ' VB array bounds are inclusive, so these arrays take indices 0 to 1480 and 0 to 100;
            ' the VAT buckets below use only indices 1 to 100, and ArrIvaNoIva uses only its
            ' second-dimension slots 1 and 2.
            Dim AliqRighe(1480) As Decimal
            Dim IvaStr As String
            Dim ScontoRiga As Decimal
            Dim ArrIvaNoIva(1480, 2) As String
            Dim NonConsentito As Integer
            Dim CodiciIva(100) As String
            Dim AliqCodici(100) As Decimal
            Dim ImpCodici(100) As Decimal
            Dim IvaCodici(100) As Decimal
            Dim AliqIVA As Decimal
            Dim ImpRivContr As Decimal
            Dim IvaRivContr As Decimal
            Dim ImpAliqBase As Decimal
            Dim IvaAliqBase As Decimal
            Dim TotQuantita As Decimal
            Dim FattoreQta As Decimal
            Dim AppoStr As String
            Dim AppoFmt As String
            Dim AliqRigaCorr As Decimal

            ' Or evaluates both sides, but OrElse on the next test skips reading
            ' ActiveControl.Name when Forza is True, so a forced call with no focused control
            ' still reaches the recalculation.
            If (Not _isBusy AndAlso Me.ActiveControl IsNot Nothing) Or Forza Then

                With flexFatture
                    If Forza OrElse Me.ActiveControl.Name = StringTable.GetString2(30504) Then
                        Colonne = .CurrentCell.ColumnIndex
                        Riga = .CurrentCell.RowIndex

                        ' Edits to columns 4, 5 and 6 are applied only on rows whose column 0
                        ' differs from the marker code; the quantity rounding for column 2 further
                        ' down applies to every row.
                        If Trim(flexFatture.TextMatrix(Riga, 0)) <> Trim(StringTable.GetString2(30530)) Then

                            ' The VAT code cell is cleaned and handed to VatRateForm; if
                            ' PopulateForm leaves SelectedDescription at the marker it was primed
                            ' with, no match was found and the dialog is shown so the user can
                            ' pick one, then code and description go into columns 6 and 7.
                            If Colonne = 6 Then
                                CodiceRicerca = flexFatture.TextMatrix(Riga, Colonne)
                                CodiceRicerca = Replace(CodiceRicerca, StringTable.GetString2(1308), StringTable.GetString2(480))

                                Dim myobj As New VatRateForm
                                myobj.SelectedCode = Trim(CodiceRicerca)
                                myobj.SelectedDescription = StringTable.GetString2(30560)
                                myobj.PopulateForm()
                                If myobj.SelectedDescription = StringTable.GetString2(30560) Then
                                    myobj.ShowDialog()
                                End If
                                'get return value from popup
                                CodiceConto = Trim(myobj.SelectedCode)
                                NomeConto = myobj.SelectedDescription
                                'set return values into matrix
                                flexFatture.TextMatrix(Riga, Colonne) = CodiceConto
                                .TextMatrix(Riga, Colonne + 1) = NomeConto
                                myobj.Close()
                                myobj.Dispose()

                                ' LoadRowsFromFile runs only after the chosen code and description
                                ' are already in the grid.
                                LoadRowsFromFile()
                            End If
                            ' A price edit is rounded to AppState.PaymentTermsDays decimals,
                            ' reduced to a plain number by Val, and reformatted to width 15; the
                            ' row pass below parses prices with the same decimal count.
                            If Colonne = 4 Then
                                AppoStr = AmountFormatter.RoundToDecimals(flexFatture.TextMatrix(Riga, 4), AppState.PaymentTermsDays)
                                AppoStr = Val(AppoStr)
                                DecimalFieldFormatter.FormatDecimalField(AppoStr, AppoFmt, 15, AppState.PaymentTermsDays)
                                flexFatture.TextMatrix(Riga, 4) = AppoFmt
                            End If
                            ' An amount edit in column 5 is normalised the same way but always to
                            ' two decimals.
                            If Colonne = 5 Then
                                AppoStr = AmountFormatter.RoundToDecimals(flexFatture.TextMatrix(Riga, 5), 2)
                                AppoStr = Val(AppoStr)
                                DecimalFieldFormatter.FormatDecimalField(AppoStr, AppoFmt, 15, 2)
                                flexFatture.TextMatrix(Riga, 5) = AppoFmt
                            End If
                        End If

                        ' Quantity is rounded to the decimals configured for the current
                        ' SearchMode and written back without width formatting.
                        If Colonne = 2 Then
                            AppoStr = AmountFormatter.RoundToDecimals(flexFatture.TextMatrix(Riga, Colonne), AppState.ColumnWeights(SearchMode))
                            flexFatture.TextMatrix(Riga, Colonne) = AppoStr
                        End If

                    End If

                    ' Every accumulator is reset on each call, so the totals always come from the
                    ' grid alone and never from the previous run.
                    TotQuantita = 0
                    FattoreQta = 0
                    TotLordo = 0
                    TotSconto = 0
                    TotImponibile = 0
                    TotNonImponibile = 0
                    TotIva = 0
                    ImportoStr = StringTable.GetString2(480)
                    PrezzoStr = StringTable.GetString2(480)
                    ImponibileRitenuta = 0
                    ImponibileContrib = 0
                    ImponibileRivalsa = 0
                    ScontoRiga = 0
                    Prezzo1Tot = 0
                    Prezzo2Tot = 0

                    ' PriceRows(cy, 1) remembers which code the cached prices of row cy belong to;
                    ' a mismatch means the row's code is new or changed, so the code and its row
                    ' index (as Str text, e.g. " 5", which Val reads back as 5) are queued for
                    ' lookup.
                    FirstArrIndex = 0
                    'righe il cui codice non ha ancora i prezzi associati
                    For cy = 0 To .RowCount - 1
                        codice = .TextMatrix(cy, 0)
                        If Trim(codice) <> "" And Trim(codice) <> Trim(StringTable.GetString2(30530)) Then
                            If PriceRows(cy, 1) <> codice Then
                                ArrIvaNoIva(FirstArrIndex, 1) = codice
                                ArrIvaNoIva(FirstArrIndex, 2) = Str(cy)
                                FirstArrIndex += 1
                            End If
                        End If
                    Next

                    ' The price table is opened once for all queued rows and closed after the
                    ' loop; a code the seek does not find keeps its old cache entry and is queued
                    ' again on the next call.
                    If FirstArrIndex > 0 Then
                        BatchRunner.OpenReportExtraColumnAFTable("", True)

                        For cy = 0 To FirstArrIndex - 1
                            If ApolloAPI.sx_Seek(ArrIvaNoIva(cy, 1)) <> 0 Then
                                RigaIndex = CInt(Val(ArrIvaNoIva(cy, 2)))
                                CodiceLetto = ApolloAPI.sx_GetString(StringTable.GetString2(31266))
                                Prezzo1Tot = ApolloAPI.sx_GetDouble(StringTable.GetString2(45670))
                                Prezzo2Tot = ApolloAPI.sx_GetDouble(StringTable.GetString2(45692))
                                ' The cache stores the code as read from the record, and the row
                                ' pass compares it with the grid text by exact string equality, so
                                ' prices apply only when the two texts match.
                                PriceRows(RigaIndex, 1) = CodiceLetto
                                PriceRows(RigaIndex, 2) = AmountFormatter.NormalizeDecimalText(Prezzo1Tot)
                                PriceRows(RigaIndex, 3) = AmountFormatter.NormalizeDecimalText(Prezzo2Tot)
                            End If
                        Next
                        ApolloAPI.sx_Close()
                    End If

                    ' These two variables held the last looked-up prices; they are cleared here
                    ' because the row pass reuses them as invoice-wide sums.
                    Prezzo1Tot = 0
                    Prezzo2Tot = 0

                    'tutte le righe della fattura
                    For cy = 0 To .RowCount - 1
                        ' AliqRighe(cy) keeps a rate only for rows whose VAT code starts with the
                        ' prefix string; the grouping pass reads it for those codes.
                        AliqRighe(cy) = 0
                        CodiceRiga = .TextMatrix(cy, 0)
                        If Len(Trim(CodiceRiga)) > 0 Then
                            Prezzo = Val(AmountFormatter.RoundToDecimals(.TextMatrix(cy, 4), AppState.PaymentTermsDays))
                            Quantita = Val(AmountFormatter.NormalizeDecimalText((.TextMatrix(cy, 2))))
                            Colonna3 = .TextMatrix(cy, 3)
                            ' For codes without the prefix the text of column 6 is itself the
                            ' rate, so a code such as 22 gives a rate of 22; prefixed codes get
                            ' their rate from the table lookup below.
                            AliqRigaCorr = Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(cy, 6)))
                            CodIvaRiga = Trim(.TextMatrix(cy, 6))

                            ' A discount code starting with the given character means the
                            ' percentage is in column 12; otherwise column 11 is read directly as
                            ' the percentage.
                            CodSconto = UCase(Trim(.TextMatrix(cy, 11)))
                            If Mid(CodSconto, 1, 1) = StringTable.GetString2(106) Then
                                PercSconto = Val(.TextMatrix(cy, 12))
                            Else
                                PercSconto = Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(cy, 11)))
                            End If

                            ' Column 13 is cleared when the quantity is zero; for rows with one
                            ' specific code, a negative value there is replaced by a fixed string.
                            If Quantita = 0 Then
                                .TextMatrix(cy, 13) = ""
                            Else
                                If Trim(.TextMatrix(cy, 0)) = Trim(StringTable.GetString2(31160)) Then
                                    If Val(.TextMatrix(cy, 13)) < 0 Then
                                        .TextMatrix(cy, 13) = StringTable.GetString2(16796)
                                    End If
                                End If
                            End If

                            ' A column 13 value equal to the marker string forces a factor of 1,
                            ' and rows whose trimmed column 13 equals it are left out of
                            ' TotQuantita. For example, quantity 3 with factor 2 adds 6 when
                            ' AppState.BatchNote matches the mode string and 3 otherwise.
                            FattoreQta = Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(cy, 13)))
                            If .TextMatrix(cy, 13) = StringTable.GetString2(30566) Then
                                FattoreQta = 1
                            End If
                            If Trim(.TextMatrix(cy, 13)) <> StringTable.GetString2(30566) Then
                                If AppState.BatchNote = StringTable.GetString2(30576) Then
                                    TotQuantita = TotQuantita + (Quantita * FattoreQta)
                                Else
                                    TotQuantita = TotQuantita + Quantita
                                End If
                            End If

                            ' Cached unit prices are multiplied by the quantity before the factor
                            ' is applied further down, so these sums never include the factor.
                            Prezzo1Riga = 0
                            Prezzo2Riga = 0
                            If PriceRows(cy, 1) = CodiceRiga Then
                                Prezzo1Riga = Val(PriceRows(cy, 2)) * Quantita
                                Prezzo2Riga = Val(PriceRows(cy, 3)) * Quantita
                            End If
                            Prezzo1Tot = Prezzo1Tot + Prezzo1Riga
                            Prezzo2Tot = Prezzo2Tot + Prezzo2Riga

                            ' Prefixed VAT codes are looked up in a second table by its tag order,
                            ' which is opened and closed once per such row; a missing code raises
                            ' a message and leaves AliqConto empty, so its rate becomes 0.
                            If Mid(CodIvaRiga, 1, 1) = StringTable.GetString2(46) Then
                                BatchRunner.OpenReportDateColumnTable("", True)
                                ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
                                TipoConto = ""
                                AliqConto = ""
                                NaturaConto = ""
                                If ApolloAPI.sx_Seek(CodIvaRiga) <> 0 Then
                                    TipoConto = ApolloAPI.sx_GetString(StringTable.GetString2(30584)).Trim()
                                    AliqConto = ApolloAPI.sx_GetString(StringTable.GetString2(30608)).Trim()
                                    NaturaConto = ApolloAPI.sx_GetString(StringTable.GetString2(30632)).Trim()
                                Else
                                    QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(30654) & CodIvaRiga & StringTable.GetString2(30744), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                                    TipoConto = StringTable.GetString2(30804)
                                End If
                                ApolloAPI.sx_Close()

                                ' Each SearchMode from 1 to 4 is tied to one AppState permission;
                                ' when that permission is off, a message is shown, the rate is
                                ' zeroed and the code and VAT cells are overwritten, so the row is
                                ' treated as non-taxable.
                                NonConsentito = 0
                                If Not AppState.IsMultiSelect And SearchMode = 1 Then NonConsentito = 1
                                If Not AppState.IsSearchEnabled And SearchMode = 2 Then NonConsentito = 1
                                If Not AppState.AllowDelete And SearchMode = 3 Then NonConsentito = 1
                                If Not AppState.AllowCreate And SearchMode = 4 Then NonConsentito = 1

                                If NonConsentito = 1 Then
                                    QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(30818), MsgBoxStyle.Information, StringTable.GetString2(1720))
                                    AliqRigaCorr = 0
                                    NomeConto = ""
                                    flexFatture.TextMatrix(cy, 6) = StringTable.GetString2(480)
                                    flexFatture.TextMatrix(cy, 7) = StringTable.GetString2(480)
                                Else
                                    AliqRigaCorr = Val(AliqConto)
                                End If
                                AliqRighe(cy) = AliqRigaCorr
                            End If

                            ' The factor is applied to the quantity only now, after the quantity
                            ' total and price sums, so it affects the line amount alone.
                            If AppState.BatchNote = StringTable.GetString2(30576) Then
                                Quantita = Quantita * FattoreQta
                            End If

                            ' The unit discount is kept to six decimals and the line amount to
                            ' two. For example, price 10 at 15% with quantity 3 gives 1.5 off, 8.5
                            ' net and 25.50, adds 4.50 to TotSconto and 30.00 to TotLordo; rows
                            ' without a discount add nothing to TotLordo.
                            If PercSconto <> 0 Then
                                ScontoRiga = Math.Round(Prezzo * PercSconto / 100, 6)
                                PrezzoScontato = Prezzo - ScontoRiga
                                ImportoRiga = Math.Round(PrezzoScontato * Quantita, 2)
                                TotSconto = TotSconto + Math.Round(ScontoRiga * Quantita, 2)
                                TotLordo = TotLordo + Math.Round(Prezzo * Quantita, 2)
                            Else
                                ImportoRiga = Math.Round(Prezzo * Quantita, 2)
                            End If

                            ' MatrixValues is searched for the row's VAT code, matching either the
                            ' exact text or an equal non-zero numeric value (so 22 and 22.00
                            ' match); only the first match is used, and its flag decides whether
                            ' the amount joins the rivalsa base.
                            For k = 1 To 100
                                Trovato = False
                                If Not Val(CodIvaRiga) = 0 Then
                                    If Val(CodIvaRiga) = Val(MatrixValues(1, k)) Then Trovato = True
                                End If
                                If MatrixValues(1, k) = CodIvaRiga Or Trovato Then
                                    If MatrixValues(2, k) = StringTable.GetString2(106) Then
                                        ImponibileRivalsa = ImponibileRivalsa + ImportoRiga
                                    End If
                                    Exit For
                                End If
                            Next

                            ' Row VAT is rate × amount truncated to tenths, then divided by 100
                            ' and rounded to three decimals before AppHelpers.RoundAmount. For
                            ' example, 22 × 10.37 gives 2281.4, truncated to 2281 tenths, so 228.1
                            ' and then 2.281 are passed on.
                            If AliqRigaCorr > 0 Then
                                .CellAlign(cy, 7, cy, 7) = DataGridViewContentAlignment.MiddleRight
                                TotImponibile = TotImponibile + ImportoRiga
                                IvaTrunc = Fix(AliqRigaCorr * ImportoRiga * 10)
                                IvaTrunc = IvaTrunc / 10
                                IvaArrot = Math.Round(IvaTrunc / 100, 3)
                                IvaRiga = AppHelpers.RoundAmount(IvaArrot)
                                TotIva = TotIva + IvaRiga
                                DecimalFieldFormatter.FormatDecimalField(AliqRigaCorr, CodIva, 6, 2)
                                DecimalFieldFormatter.FormatDecimalField(IvaRiga, IvaStr, 15, 2)
                                ' Only unprefixed codes are rewritten, trimmed, into column 6;
                                ' prefixed codes are left as entered.
                                If Mid(CodIvaRiga, 1, 1) <> StringTable.GetString2(46) Then
                                    .TextMatrix(cy, 6) = CodIvaRiga
                                End If
                                .TextMatrix(cy, 7) = IvaStr
                            Else
                                ' A rate of zero or below counts the row as non-taxable and leaves
                                ' whatever column 7 already holds.
                                .CellAlign(cy, 7, cy, 7) = DataGridViewContentAlignment.MiddleLeft
                                TotNonImponibile = TotNonImponibile + ImportoRiga
                            End If

                            ' CInt rounds the Val result, so a flag of 0.4 in column 9 or 10
                            ' counts as off and 0.6 as on.
                            colRitenuta = CInt(Val(flexFatture.TextMatrix(cy, 9)))
                            If colRitenuta <> 0 Then ImponibileRitenuta = ImponibileRitenuta + ImportoRiga
                            colContrib = CInt(Val(flexFatture.TextMatrix(cy, 10)))
                            If colContrib <> 0 Then ImponibileContrib = ImponibileContrib + ImportoRiga

                            ' Rows whose code starts with the marker keep their amounts in the
                            ' totals above, but their price and amount cells are replaced by a
                            ' fixed string instead of the formatted numbers.
                            If CodiceRiga.StartsWith(StringTable.GetString2(30530)) Then
                                .TextMatrix(cy, 4) = StringTable.GetString2(480)
                                .TextMatrix(cy, 5) = StringTable.GetString2(480)
                            Else
                                DecimalFieldFormatter.FormatDecimalField(Prezzo, PrezzoStr, 15, AppState.PaymentTermsDays)
                                .TextMatrix(cy, 4) = PrezzoStr
                                DecimalFieldFormatter.FormatDecimalField(ImportoRiga, ImportoStr, 15, 2)
                                .TextMatrix(cy, 5) = ImportoStr
                            End If
                        End If
                    Next

                    ' The VAT buckets are cleared on every call because they are rebuilt from the
                    ' grid just written.
                    For idx = 1 To 100
                        CodiciIva(idx) = ""
                        AliqCodici(idx) = 0
                        ImpCodici(idx) = 0
                        IvaCodici(idx) = 0
                    Next

                    'imponibile raggruppato per codice IVA
                    For cy = 0 To .RowCount - 1
                        ' Each row goes into the first bucket that already holds its column 6
                        ' text, or else into the first empty one, so buckets fill from index 1
                        ' with no gaps. Codes are compared as text, so 22 and 22.00 get separate
                        ' buckets, and once all 100 buckets hold other codes, further codes are
                        ' not grouped.
                        If Len(Trim(.TextMatrix(cy, 0))) > 0 Then
                            CodIva = .TextMatrix(cy, 6)
                            ImpRiga = Val(AmountFormatter.RoundToDecimals(.TextMatrix(cy, 5), 2))
                            For idx = 1 To 100
                                If CodIva <> "" And (CodIva = CodiciIva(idx) Or CodiciIva(idx) = "") Then
                                    CodiciIva(idx) = CodIva
                                    If Mid(CodIva, 1, 1) = StringTable.GetString2(46) Then
                                        AliqCodici(idx) = AliqRighe(cy)
                                    End If
                                    ImpCodici(idx) = ImpCodici(idx) + ImpRiga
                                    Exit For
                                End If
                            Next
                        End If
                    Next

                    ' Because buckets are contiguous, the first empty one ends the scan;
                    ' unprefixed codes whose numeric value is not positive add no VAT.
                    TotIvaCodici = 0
                    For idx = 1 To 100
                        If CodiciIva(idx) = "" Then
                            Exit For
                        End If
                        If Val(CodiciIva(idx)) > 0 Or Mid(CodiciIva(idx), 1, 1) = StringTable.GetString2(46) Then
                            ImpAliq = Math.Round(ImpCodici(idx), 2)
                            ' Prefixed codes use plain two-decimal rounding of amount × rate /
                            ' 100, while numeric codes use the same truncation chain as the row
                            ' VAT. For example, 22 on 100.05 gives 22011 tenths, so 22.011 is
                            ' passed to AppHelpers.RoundAmount.
                            If Mid(CodiciIva(idx), 1, 1) = StringTable.GetString2(46) Then
                                IvaCodici(idx) = Math.Round(ImpAliq * (AliqCodici(idx) / 100), 2)
                            Else
                                IvaTrunc = Fix(Val(CodiciIva(idx)) * ImpAliq * 10)
                                IvaTrunc = IvaTrunc / 10
                                IvaArrot = Math.Round(IvaTrunc / 100, 3)
                                IvaCodici(idx) = AppHelpers.RoundAmount(IvaArrot)
                            End If
                            TotIvaCodici = TotIvaCodici + IvaCodici(idx)
                        End If
                    Next
                    ' The grouped figure replaces the sum of the row VAT values, so the column 7
                    ' values can differ from the total by rounding.
                    TotIva = TotIvaCodici
                End With

                ' These form-level fields receive intermediate bases: WithholdingTotal the rivalsa
                ' base, TaxableTotal the contributi base and IvaTotal the ritenuta base.
                Contributi = 0
                Rivalsa = 0
                RitAcc = 0
                BaseCalc = 0
                WithholdingTotal = 0
                TaxableTotal = 0
                IvaTotal = 0
                ContributionsTotal = 0

                'rivalsa
                If Val(txtAliqRivalsa.Text) > 0 Then
                    ' The rivalsa base is ImponibileRivalsa scaled by its reference percentage and
                    ' rounded to four decimals. For example, 1000 at 100% with a 4% rate gives
                    ' 1000 and a rivalsa of 40.00.
                    WithholdingTotal = Math.Round(ImponibileRivalsa * (Val(txtAliqRifRivalsa.Text) / 100), 4)
                    Rivalsa = Math.Round(Val(txtAliqRivalsa.Text) * WithholdingTotal / 100, 2)
                End If

                'contributi
                If Val(txtAliqContrib.Text) > 0 Then
                    ' The contributi base can include the rivalsa, so the rivalsa must already be
                    ' computed here.
                    BaseCalc = ImponibileContrib
                    If chkRivContrib.Checked Then BaseCalc = BaseCalc + Rivalsa
                    TaxableTotal = Math.Round(BaseCalc * (Val(txtAliqRifContrib.Text) / 100), 4)
                    Contributi = Math.Round(Val(txtAliqContrib.Text) * TaxableTotal / 100, 2)
                End If

                'ritenuta d'acconto
                If Val(txtAliqRitAcc.Text) > 0 Then
                    ' BaseCalc is reused, so ContributionsTotal below receives the ritenuta base
                    ' when that rate is set, otherwise the contributi base, or 0. The ritenuta is
                    ' kept to four decimals and rounded to two only when shown and subtracted.
                    BaseCalc = ImponibileRitenuta
                    If chkRivRit.Checked Then BaseCalc = BaseCalc + Rivalsa
                    If chkContriRit.Checked Then BaseCalc = BaseCalc + Contributi
                    IvaTotal = Math.Round(BaseCalc * (Val(txtAliqRifRitenuta.Text) / 100), 4)
                    RitAcc = Math.Round(Val(txtAliqRitAcc.Text) * IvaTotal / 100, 4)
                End If

                If Val(txtAliqIVA.Text) > 0 Then
                    ' With an invoice VAT rate set, contributi and rivalsa each become taxable,
                    ' with their own VAT stored in NetTotal or DiscountTotal, or else non-taxable,
                    ' depending on their checkbox.
                    If chkContrIVA.Checked Then
                        IvaTrunc = Fix(Val(txtAliqIVA.Text) * Contributi * 10)
                        IvaTrunc = IvaTrunc / 10
                        NetTotal = Math.Round(IvaTrunc / 100, 3)
                        NetTotal = Math.Round(NetTotal, 2)
                        TotImponibile = TotImponibile + Contributi
                    Else
                        NetTotal = 0
                        TotNonImponibile = TotNonImponibile + Contributi
                    End If

                    If chkRivIVA.Checked Then
                        IvaTrunc = Fix(Val(txtAliqIVA.Text) * Rivalsa * 10)
                        IvaTrunc = IvaTrunc / 10
                        DiscountTotal = Math.Round(IvaTrunc / 100, 3)
                        DiscountTotal = Math.Round(DiscountTotal, 2)
                        TotImponibile = TotImponibile + Rivalsa
                    Else
                        DiscountTotal = 0
                        TotNonImponibile = TotNonImponibile + Rivalsa
                    End If

                    ' And binds tighter than Or, so this reads as (contributi taxable and
                    ' non-zero) or (rivalsa taxable and non-zero).
                    If chkContrIVA.Checked And Contributi <> 0 Or chkRivIVA.Checked And Rivalsa <> 0 Then
                        AliqIVA = Val(txtAliqIVA.Text)
                        ImpAliqBase = 0
                        IvaAliqBase = 0
                        ' The bucket whose numeric code equals the invoice rate supplies the base;
                        ' if none matches, the base and its VAT stay 0 and only the rivalsa and
                        ' contributi are taxed.
                        For idx = 1 To 100
                            If CodiciIva(idx) = "" Then
                                Exit For
                            End If
                            If Val(CodiciIva(idx)) > 0 And Val(CodiciIva(idx)) = AliqIVA Then
                                ImpAliqBase = Math.Round(ImpCodici(idx), 2)
                                IvaAliqBase = IvaCodici(idx)
                                Exit For
                            End If
                        Next

                        'ricalcola l'IVA dell'aliquota base includendo rivalsa e contributi
                        TotIva = Math.Round(TotIva - IvaAliqBase, 2)
                        ImpRivContr = ImpAliqBase
                        If chkRivIVA.CheckState = CheckState.Checked Then ImpRivContr = ImpRivContr + Rivalsa
                        If chkContrIVA.CheckState = CheckState.Checked Then ImpRivContr = ImpRivContr + Contributi
                        IvaTrunc = Fix(AliqIVA * ImpRivContr * 10)
                        IvaTrunc = IvaTrunc / 10
                        IvaArrot = Math.Round(IvaTrunc / 100, 3)
                        IvaRivContr = AppHelpers.RoundAmount(IvaArrot)
                        TotIva = TotIva + IvaRivContr
                    End If
                    ContributionsTotal = BaseCalc
                Else
                    ' With no invoice VAT rate, the rivalsa is always non-taxable, and contributi
                    ' count only when chkTrattContrib is unchecked.
                    TotNonImponibile = TotNonImponibile + Rivalsa
                    If chkTrattContrib.CheckState = CheckState.Unchecked Then TotNonImponibile = TotNonImponibile + Contributi
                End If

                ' Each part is rounded to two decimals before summing. For example, 1040 + 0 +
                ' 228.80 gives 1268.80, and a ritenuta of 208 leaves a net of 1060.80, less
                ' contributi when chkTrattContrib is checked.
                TotFattura = Math.Round(TotImponibile, 2) + Math.Round(TotNonImponibile, 2) + Math.Round(TotIva, 2)
                Netto = TotFattura - Math.Round(RitAcc, 2)
                If chkTrattContrib.Checked Then Netto = Netto - Math.Round(Contributi, 2)

                ' Every displayed figure is rounded to two decimals before formatting;
                ' txtImponibileRivalsa shows WithholdingTotal, the rivalsa base.
                txtImponibile.Text = AmountFormatter.FormatDecimal(Math.Round(TotImponibile, 2), 2)
                txtNonImponibile.Text = AmountFormatter.FormatDecimal(Math.Round(TotNonImponibile, 2), 2)
                txtImponibileRivalsa.Text = AmountFormatter.FormatDecimal(Math.Round(WithholdingTotal, 2), 2)
                txtIVA.Text = AmountFormatter.FormatDecimal(Math.Round(TotIva, 2), 2)
                txtTotFattura.Text = AmountFormatter.FormatDecimal(Math.Round(TotFattura, 2), 2)
                txtNetto.Text = AmountFormatter.FormatDecimal(Math.Round(Netto, 2), 2)
                txtRivalsa.Text = AmountFormatter.FormatDecimal(Math.Round(Rivalsa, 2), 2)
                txtContributi.Text = AmountFormatter.FormatDecimal(Math.Round(Contributi, 2), 2)
                txtRitenuta.Text = AmountFormatter.FormatDecimal(Math.Round(RitAcc, 2), 2)
                txtTotSconto.Text = AmountFormatter.FormatDecimal(Math.Round(TotSconto, 2), 2)

                ' RoundingFactor receives the gross of the discounted rows only.
                RoundingFactor = TotLordo

                ' The quantity total is shown for every RecentFiles mode except 0, 3 and 4, and is
                ' not hidden again here; its text is refreshed only when chkColli is unchecked, so
                ' a typed value survives otherwise.
                If Not AppState.RecentFiles(SearchMode) = 0 And Not AppState.RecentFiles(SearchMode) = 3 And Not AppState.RecentFiles(SearchMode) = 4 Then
                    TotalQuantityBox2.Visible = True
                    QuantityLabel2.Visible = True
                    If Not chkColli.Checked Then
                        TotalQuantityBox2.Text = AmountFormatter.FormatDecimal(Math.Round(TotQuantita, 2), 2)
                    End If
                End If

                lblContributi.Text = StringTable.GetString2(672) & txtAliqContrib.Text & StringTable.GetString2(93468)
                lblRitAcc.Text = StringTable.GetString2(672) & txtAliqRitAcc.Text & StringTable.GetString2(93468)
                lblRivalsa.Text = StringTable.GetString2(672) & txtAliqRivalsa.Text & StringTable.GetString2(93468)

                'scadenze
                If Not chkNoScadAliq.Checked Then
                    Dim PercRata0 As Decimal = Val(AmountFormatter.RoundToDecimals(txtAliqRata0.Text, 2))
                    Dim PercRata1 As Decimal = Val(AmountFormatter.RoundToDecimals(txtAliqRata1.Text, 2))
                    Dim PercRata2 As Decimal = Val(AmountFormatter.RoundToDecimals(txtAliqRata2.Text, 2))
                    Dim PercRata3 As Decimal = Val(AmountFormatter.RoundToDecimals(txtAliqRata3.Text, 2))

                    If PercRata0 <> 0 Then
                        txtRataScad0.Text = AmountFormatter.FormatDecimal(Math.Round(Netto * PercRata0 / 100, 2), 2)
                    Else
                        If Not Val(txtRataScad0.Text) = 0 And Netto <> 0 Then
                            txtAliqRata0.Text = AmountFormatter.FormatDecimal(Val(txtRataScad0.Text) / Netto * 100, 2)
                        End If
                    End If

                    If PercRata1 <> 0 Then
                        txtRataScad1.Text = AmountFormatter.FormatDecimal(Math.Round(Netto * PercRata1 / 100, 2), 2)
                    Else
                        If Not Val(txtRataScad1.Text) = 0 And Netto <> 0 Then
                            txtAliqRata1.Text = AmountFormatter.FormatDecimal(Val(txtRataScad1.Text) / Netto * 100, 2)
                        End If
                    End If

                    If PercRata2 <> 0 Then
                        txtRataScad2.Text = AmountFormatter.FormatDecimal(Math.Round(Netto * PercRata2 / 100, 2), 2)
                    Else
                        If Not Val(txtRataScad2.Text) = 0 And Netto <> 0 Then
                            txtAliqRata2.Text = AmountFormatter.FormatDecimal(Val(txtRataScad2.Text) / Netto * 100, 2)
                        End If
                    End If

                    If PercRata3 <> 0 Then
                        txtRataScad3.Text = AmountFormatter.FormatDecimal(Math.Round(Netto * PercRata3 / 100, 2), 2)
                    Else
                        If Not Val(txtRataScad3.Text) = 0 And Netto <> 0 Then
                            txtAliqRata3.Text = AmountFormatter.FormatDecimal(Val(txtRataScad3.Text) / Netto * 100, 2)
                        End If
                    End If
                End If

                ' RecalculateInstallments runs last and only inside the guard at the top, after
                ' the net total and the instalment fields have been written.
                RecalculateInstallments(0)
            End If
        End Sub

    End Class
End Namespace
