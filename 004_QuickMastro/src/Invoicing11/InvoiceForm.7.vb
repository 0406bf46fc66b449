' Recalculates an invoice grid and its summary fields after an edit. First it tidies the cell just
' edited, which may open VatRateForm for a code typed in column 6. It then refreshes cached
' per-row data in RateTable through the sx_ table calls and computes each row's amount and VAT.
' Next it groups row amounts by the column 6 text to get the VAT total. Finally it writes the
' totals, quantity and instalment figures into the form's text boxes and calls
' CheckInstallmentRates.
Option Explicit On
Imports System.Math
Imports Apollo.ApolloAPI
Imports QuickMastro
Imports Resources2
Imports Formatting
Imports Calculation
Imports SessionState
Imports Data
Imports AmountTools
Imports App.VatDetails

Namespace Invoicing11
Partial Friend Class InvoiceForm
    Inherits System.Windows.Forms.Form


#Region "Calcola_Fattura"
    ''' <summary>
    ''' Reads and rewrites grid cells in flexFatture, RateTable and the form's total fields.
    ''' varSaltaMouseMove forces the run even when warnings are suppressed or no control has focus,
    ''' and always treats the current cell as just edited.
    ''' </summary>
    Private Sub RecalculateTotals(Optional ByVal varSaltaMouseMove As Boolean = False)
        Dim varNetto As Decimal, varTotaliFattura As Decimal, varTotRitenuta As Decimal, varRitenuta As Decimal
        Dim varRivalsa As Decimal, varContributi As Decimal, varImponibile As Decimal, varTotaleIvaRiga As Decimal
        Dim varValoreIVA As Decimal
        Dim varI2 As Integer, varFlagCol10 As Integer, varFlagCol9 As Integer
        Dim varCodIva As String
        Dim varIVAFATTURA As Decimal, varPerIva As Decimal, varImportoRiga As Decimal
        Dim varImportoRigaIva As Decimal, varPrezzoNetto As Decimal
        Dim varProvvRiga1 As Decimal, varProvvRiga As Decimal, varPerRivalsa As Decimal
        Dim varCodLib As String, varNOMEConto As String
        Dim varQuantita As Decimal, varPrezzo As Decimal
        Dim varCaseXML As String
        Dim varArticolo As String
        Dim varI As Integer, varNRow As Integer
        Dim varProvv1 As Decimal, varProvv As Decimal
        Dim varTotSpeseIncassoIVA As Decimal, varTotalScontoIVA As Decimal, varTotSpeseIncasso As Decimal
        Dim varFormatMask As String, varMaskImp As String
        Dim varTotRateIva As Decimal, varTotImporto As Decimal, varTotImponibile As Decimal
        Dim varTotImponibileRivalsa As Decimal, varTotNonImponibile As Decimal
        Dim varGenereMerce As String, varCodArt As String
        Dim varNColonnaCorrente As Int32, varNRigaCorrente As Int32
        Dim varTotIVAFATTURA As String = ""

        If varTotIVAFATTURA <> "" Then
            varTotIVAFATTURA = StringTable.GetString2(93424) & varTotIVAFATTURA & StringTable.GetString2(93458)
            LabelAlertIvaDiffSplit.Text = varTotIVAFATTURA
            LabelAlertIvaDiffSplit.Visible = True
        Else
            LabelAlertIvaDiffSplit.Visible = False
        End If

        ' The per-row arrays declared below have an upper bound of 1480, so the row count is
        ' capped to keep every row index inside them.
        If flexFatture.RowCount > 1480 Then flexFatture.RowCount = 1480

        ' Columns 9 and 10 stay hidden but still hold per-row flags that the main loop reads to
        ' build the collection-fee and discount sums.
        flexFatture.ColHidden(9) = True
        flexFatture.ColHidden(10) = True

        Dim varArrayRiga(1480) As Decimal
        Dim varVediString As String
        Dim varImportoRivalsa As Decimal
        Dim varArrayRowIVA(1480, 2) As String
        Dim varCodiceIVA(100) As String, varImpRowCol(100) As Decimal
        Dim varTotaleIVA(100) As Decimal, varImpostaRowCol(100) As Decimal
        Dim varTotQuantita As Decimal, varCoeffMoltiplicaz As Decimal
        Dim varAppoggio As String, varMask As String
        Dim varAliquotaIVA As Decimal


        ' OrElse on the next line checks varSaltaMouseMove first, so ActiveControl is not
        ' dereferenced when the caller forces the run and no control has focus.
        If ((_suppressWarnings = False) AndAlso (Not Me.ActiveControl Is Nothing)) Or varSaltaMouseMove Then
            With Me.flexFatture

                If varSaltaMouseMove OrElse (Me.ActiveControl.Name = StringTable.GetString2(30504)) Then
                    varNColonnaCorrente = .CurrentCell.ColumnIndex
                    varNRigaCorrente = .CurrentCell.RowIndex
                    ' Rows whose column 0 matches this marker skip the code lookup and price
                    ' formatting, but the column 2 rounding below still applies to them.
                    If Trim(flexFatture.TextMatrix(varNRigaCorrente, 0)) <> Trim(StringTable.GetString2(30530)) Then

                        ' The typed code is cleaned and given to VatRateForm with a marker
                        ' description. If PopulateForm leaves the marker in place, no match was
                        ' filled in, so the dialog is shown for the user to choose. The chosen
                        ' code and description then go into columns 6 and 7 before the rows are
                        ' reloaded.
                        If (varNColonnaCorrente = 6) Then
                            Dim varCodArt1 As String
                            varCodArt1 = flexFatture.TextMatrix(varNRigaCorrente, varNColonnaCorrente)
                            varCodArt1 = Replace(varCodArt1, StringTable.GetString2(1308), StringTable.GetString2(480))
                            Dim FrmArt As New VatRateForm
                            FrmArt.SelectedCode = Trim(varCodArt1)
                            FrmArt.SelectedDescription = StringTable.GetString2(30560)
                            FrmArt.PopulateForm()
                            If FrmArt.SelectedDescription = StringTable.GetString2(30560) Then FrmArt.ShowDialog()
                            varCodArt = Trim(FrmArt.SelectedCode)
                            varGenereMerce = FrmArt.SelectedDescription
                            flexFatture.TextMatrix(varNRigaCorrente, varNColonnaCorrente) = varCodArt
                            .TextMatrix(varNRigaCorrente, varNColonnaCorrente + 1) = varGenereMerce
                            FrmArt.Close()
                            FrmArt.Dispose()
                            LoadRowsFromApollo()
                        End If

                        If varNColonnaCorrente = 4 Then
                            ' Column 4 is rounded to AppState.PaymentTermsDays decimals, then
                            ' reformatted with width 15. The same decimals are used when the price
                            ' is read and rewritten in the main loop.
                            varAppoggio = AmountFormatter.RoundToDecimals(flexFatture.TextMatrix(varNRigaCorrente, 4), AppState.PaymentTermsDays)
                            varAppoggio = Val(varAppoggio)
                            DecimalFieldFormatter.FormatDecimalField(varAppoggio, varMask, 15, AppState.PaymentTermsDays)
                            flexFatture.TextMatrix(varNRigaCorrente, 4) = varMask
                        End If
                        If varNColonnaCorrente = 5 Then
                            ' Column 5 always uses two decimals, matching the line amount written
                            ' by the main loop.
                            varAppoggio = AmountFormatter.RoundToDecimals(flexFatture.TextMatrix(varNRigaCorrente, 5), 2)
                            varAppoggio = Val(varAppoggio)
                            DecimalFieldFormatter.FormatDecimalField(varAppoggio, varMask, 15, 2)
                            flexFatture.TextMatrix(varNRigaCorrente, 5) = varMask
                        End If
                    End If

                    If varNColonnaCorrente = 2 Then
                        ' Quantity decimals come from AppState.ColumnWeights for the current
                        ' ActionKind.
                        varAppoggio = AmountFormatter.RoundToDecimals(flexFatture.TextMatrix(varNRigaCorrente, varNColonnaCorrente), AppState.ColumnWeights(ActionKind))
                        flexFatture.TextMatrix(varNRigaCorrente, varNColonnaCorrente) = varAppoggio
                    End If
                End If

                ' Every total is reset on each call, so the result depends only on what the grid
                ' holds now.
                varTotQuantita = 0 : varCoeffMoltiplicaz = 0 : varTotNonImponibile = 0
                varTotImponibileRivalsa = 0 : varTotImponibile = 0 : varTotImporto = 0
                varTotRateIva = 0
                varMaskImp = StringTable.GetString2(480)
                varFormatMask = StringTable.GetString2(480)
                varTotSpeseIncasso = 0 : varTotalScontoIVA = 0 : varTotSpeseIncassoIVA = 0
                varImportoRivalsa = 0 : varProvv = 0 : varProvv1 = 0
                varNRow = 0

                ' Queues rows whose cached RateTable(row, 1) no longer matches the column 0 text.
                ' Each entry keeps the text and the row index. Str adds a leading space, and Val
                ' removes it again when the index is read back.
                For varI = 0 To .RowCount - 1
                    varArticolo = .TextMatrix(varI, 0)
                    If Trim(varArticolo) <> "" And Trim(varArticolo) <> Trim(StringTable.GetString2(30530)) Then
                        If RateTable(varI, 1) <> varArticolo Then
                            varArrayRowIVA(varNRow, 1) = varArticolo
                            varArrayRowIVA(varNRow, 2) = Str(varI)
                            varNRow = varNRow + 1
                        End If
                    End If
                Next

                ' The table is opened only when at least one row needs refreshing. Rows not found
                ' by sx_Seek keep their old RateTable values and are queued again on the next
                ' call.
                If varNRow > 0 Then
                    BatchRunner.OpenReportExtraColumnAFTable("", True)
                    Dim varNum As Integer
                    Dim varDataScad As String
                    For varI = 0 To varNRow - 1
                        If sx_Seek(varArrayRowIVA(varI, 1)) <> 0 Then
                            varNum = CInt(Val(varArrayRowIVA(varI, 2)))
                            varDataScad = sx_GetString(StringTable.GetString2(31266))
                            varProvv = sx_GetDouble(StringTable.GetString2(45670))
                            varProvv1 = sx_GetDouble(StringTable.GetString2(45692))
                            RateTable(varNum, 1) = varDataScad
                            RateTable(varNum, 2) = AmountFormatter.NormalizeDecimalText(varProvv)
                            RateTable(varNum, 3) = AmountFormatter.NormalizeDecimalText(varProvv1)
                        End If
                    Next
                    sx_Close()
                End If

                ' varProvv and varProvv1 served as scratch fields during the lookup, so they are
                ' cleared before being used as running sums.
                varProvv = 0
                varProvv1 = 0

                For varI = 0 To .RowCount - 1
                    varArrayRiga(varI) = 0
                    varCaseXML = .TextMatrix(varI, 0)
                    If Len(Trim(varCaseXML)) > 0 Then
                        ' Price comes from column 4, quantity from column 2 and the rate from
                        ' column 6. The raw column 6 text is also kept, because it may be a code
                        ' rather than a number.
                        varPrezzo = Val(AmountFormatter.RoundToDecimals(.TextMatrix(varI, 4), AppState.PaymentTermsDays))
                        varAppoggio = .TextMatrix(varI, 2)
                        varQuantita = Val(AmountFormatter.NormalizeDecimalText(varAppoggio))

                        varAliquotaIVA = Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(varI, 6)))
                        varNOMEConto = Trim(.TextMatrix(varI, 6))

                        varCodLib = UCase(Trim(.TextMatrix(varI, 11)))
                        ' If the column 11 text starts with this marker, the percentage is read
                        ' from column 12. Otherwise column 11 itself is parsed as the percentage.
                        If Mid(varCodLib, 1, 1) = StringTable.GetString2(106) Then
                            varPerRivalsa = Val(.TextMatrix(varI, 12))
                        Else
                            varPerRivalsa = Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(varI, 11)))
                        End If

                        ' A zero quantity clears the column 13 multiplier. Rows whose column 0
                        ' matches this marker have a negative multiplier replaced.
                        If varQuantita = 0 Then
                            .TextMatrix(varI, 13) = ""
                        Else
                            If Trim(.TextMatrix(varI, 0)) = Trim(StringTable.GetString2(31160)) Then
                                If Val(.TextMatrix(varI, 13)) < 0 Then
                                    .TextMatrix(varI, 13) = StringTable.GetString2(16796)
                                End If
                            End If
                        End If

                        varCoeffMoltiplicaz = Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(varI, 13)))
                        ' The exact marker text forces a multiplier of 1. The next check uses the
                        ' trimmed text and leaves such rows out of the quantity total.
                        If .TextMatrix(varI, 13) = StringTable.GetString2(30566) Then varCoeffMoltiplicaz = 1
                        If Trim(.TextMatrix(varI, 13)) <> StringTable.GetString2(30566) Then
                            ' Under this BatchNote setting the total is weighted, so quantity 3
                            ' with multiplier 2 adds 6 instead of 3.
                            If AppState.BatchNote = StringTable.GetString2(30576) Then
                                varTotQuantita = varTotQuantita + (varQuantita * varCoeffMoltiplicaz)
                            Else
                                varTotQuantita = varTotQuantita + varQuantita
                            End If
                        End If

                        varProvvRiga = 0
                        varProvvRiga1 = 0

                        ' Cached RateTable values count only when column 1 still equals column 0
                        ' of the row, and they scale by quantity: 1.5 with quantity 4 gives 6.
                        If RateTable(varI, 1) = varCaseXML Then
                            varProvvRiga = Val(RateTable(varI, 2)) * varQuantita
                            varProvvRiga1 = Val(RateTable(varI, 3)) * varQuantita
                        End If

                        varProvv = varProvv + varProvvRiga
                        varProvv1 = varProvv1 + varProvvRiga1

                        ' A column 6 text starting with this marker is a code, not a rate. Its
                        ' rate is looked up by key, and a missing key shows a message. Each
                        ' ActionKind from 1 to 4 checks its own AppState flag. If the flag blocks
                        ' it, the rate becomes zero and columns 6 and 7 are reset. The row's rate
                        ' is stored in varArrayRiga for the grouping pass.
                        If Mid(varNOMEConto, 1, 1) = StringTable.GetString2(46) Then
                            Dim varGiorniScad As String = ""
                            Dim varModPagRata As String = ""
                            Dim varNomeCodPAgs As String = ""
                            BatchRunner.OpenReportDateColumnTable("", True)
                            sx_SetOrder(sx_TagArea(StringTable.GetString2(30080)))
                            varGiorniScad = ""
                            varModPagRata = ""
                            varNomeCodPAgs = ""
                            If sx_Seek(varNOMEConto) <> 0 Then
                                varGiorniScad = sx_GetString(StringTable.GetString2(30584)).Trim
                                varModPagRata = sx_GetString(StringTable.GetString2(30608)).Trim
                                varNomeCodPAgs = sx_GetString(StringTable.GetString2(30632)).Trim
                            Else
                                MsgBox(StringTable.GetString2(30654) & varNOMEConto & StringTable.GetString2(30744), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                                varGiorniScad = StringTable.GetString2(30804)
                            End If

                            sx_Close()
                            Dim varSiContinua As Integer = 0
                            If AppState.IsMultiSelect = False And ActionKind = 1 Then varSiContinua = 1
                            If AppState.IsSearchEnabled = False And ActionKind = 2 Then varSiContinua = 1
                            If AppState.AllowDelete = False And ActionKind = 3 Then varSiContinua = 1
                            If AppState.AllowCreate = False And ActionKind = 4 Then varSiContinua = 1
                            If varSiContinua = 1 Then
                                MsgBox(StringTable.GetString2(30818), MsgBoxStyle.Information, StringTable.GetString2(1720))
                                varAliquotaIVA = 0
                                varGenereMerce = ""
                                flexFatture.TextMatrix(varI, 6) = StringTable.GetString2(480)
                                flexFatture.TextMatrix(varI, 7) = StringTable.GetString2(480)
                            Else
                                varAliquotaIVA = Val(varModPagRata)
                            End If
                            varArrayRiga(varI) = varAliquotaIVA
                        End If

                        ' The quantity is multiplied only after the quantity total was taken, so
                        ' under this setting the line amount uses the weighted quantity.
                        If AppState.BatchNote = StringTable.GetString2(30576) Then varQuantita = varQuantita * varCoeffMoltiplicaz
                        ' The per-unit share is price × percentage / 100, rounded to 6 places, and
                        ' is taken off the price. For example, price 100, 4% and quantity 2 give a
                        ' share of 4, a net line of 192, 8 added to the share total and 200 added
                        ' to the gross total.
                        If varPerRivalsa <> 0 Then
                            varImportoRivalsa = Round((varPrezzo * varPerRivalsa) / 100, 6)
                            varPrezzoNetto = varPrezzo - varImportoRivalsa
                            ' Math.Round on Decimal rounds half to even by default, so 2.345
                            ' becomes 2.34 and 2.355 becomes 2.36.
                            varImportoRigaIva = Round(varPrezzoNetto * varQuantita, 2)
                            varTotImponibileRivalsa = varTotImponibileRivalsa + Round(varImportoRivalsa * varQuantita, 2)
                            varTotNonImponibile = varTotNonImponibile + Round(varPrezzo * varQuantita, 2)
                        Else
                            varImportoRigaIva = Round(varPrezzo * varQuantita, 2)
                        End If

                        ' A positive rate sends the line to the taxable total with right-aligned
                        ' VAT. Zero or a negative rate sends it to the non-taxable total shown in
                        ' txtNonImponibile.
                        If varAliquotaIVA > 0 Then
                            .CellAlign(varI, 7, varI, 7) = DataGridViewContentAlignment.MiddleRight
                            varTotImponibile = varTotImponibile + varImportoRigaIva
                            ' The rate times the amount is truncated to one decimal before
                            ' dividing by 100. For example, 22 × 123.45 = 2715.9, then 27.159,
                            ' which is passed to RoundAmount.
                            varImportoRiga = Fix(varAliquotaIVA * varImportoRigaIva * 10)
                            varImportoRiga = varImportoRiga / 10
                            varPerIva = Round(varImportoRiga / 100, 3)
                            varIVAFATTURA = AppHelpers.RoundAmount(varPerIva)
                            varTotRateIva = varTotRateIva + varIVAFATTURA

                            DecimalFieldFormatter.FormatDecimalField(varAliquotaIVA, varCodIva, 6, 2)

                            DecimalFieldFormatter.FormatDecimalField(varIVAFATTURA, varVediString, 15, 2)

                            ' For numeric rates, column 6 gets its trimmed text back. Code entries
                            ' keep their code so the grouping pass can recognise them. Column 7
                            ' shows this row's own VAT.
                            If Mid(varNOMEConto, 1, 1) <> StringTable.GetString2(46) Then .TextMatrix(varI, 6) = varNOMEConto
                            .TextMatrix(varI, 7) = varVediString

                        Else
                            .CellAlign(varI, 7, varI, 7) = DataGridViewContentAlignment.MiddleLeft
                            varTotImporto = varTotImporto + varImportoRigaIva
                        End If

                        ' A nonzero flag in hidden column 9 or 10 adds the line amount to the
                        ' collection-fee or discount sum.
                        varFlagCol9 = CInt(Val(flexFatture.TextMatrix(varI, 9)))
                        If varFlagCol9 <> 0 Then varTotSpeseIncasso = varTotSpeseIncasso + varImportoRigaIva
                        varFlagCol10 = CInt(Val(flexFatture.TextMatrix(varI, 10)))
                        If varFlagCol10 <> 0 Then varTotalScontoIVA = varTotalScontoIVA + varImportoRigaIva

                        ' Rows starting with the marker get columns 4 and 5 blanked. Other rows
                        ' get the formatted price and line amount, and the grouping pass reads
                        ' that column 5 amount back.
                        If varCaseXML.StartsWith(StringTable.GetString2(30530)) Then
                            .TextMatrix(varI, 4) = StringTable.GetString2(480)
                            .TextMatrix(varI, 5) = StringTable.GetString2(480)
                        Else
                            DecimalFieldFormatter.FormatDecimalField(varPrezzo, varFormatMask, 15, AppState.PaymentTermsDays)
                            .TextMatrix(varI, 4) = varFormatMask

                            DecimalFieldFormatter.FormatDecimalField(varImportoRigaIva, varMaskImp, 15, 2)
                            .TextMatrix(varI, 5) = varMaskImp
                        End If
                    End If
                Next

                ' Slots run from 1 to 100, and index 0 is not used.
                For varI2 = 1 To 100
                    varCodiceIVA(varI2) = ""
                    varImpRowCol(varI2) = 0
                    varTotaleIVA(varI2) = 0
                    varImpostaRowCol(varI2) = 0
                Next

                ' Rows are grouped by exact column 6 text. Each row goes to the first slot holding
                ' the same text, or else the first empty one. A 101st distinct text finds no slot,
                ' so its amount is not added. For code entries, the slot keeps the rate of the
                ' last row with that code.
                For varI = 0 To .RowCount - 1
                    If Len(Trim(.TextMatrix(varI, 0))) > 0 Then
                        varCodIva = .TextMatrix(varI, 6)
                        varValoreIVA = Val(AmountFormatter.RoundToDecimals(.TextMatrix(varI, 5), 2))
                        For varI2 = 1 To 100
                            If varCodIva <> "" And (varCodIva = varCodiceIVA(varI2) Or varCodiceIVA(varI2) = "") Then
                                varCodiceIVA(varI2) = varCodIva
                                If Mid(varCodIva, 1, 1) = StringTable.GetString2(46) Then varImpRowCol(varI2) = varArrayRiga(varI)
                                varTotaleIVA(varI2) = varTotaleIVA(varI2) + varValoreIVA
                                Exit For
                            End If
                        Next
                    End If
                Next

                ' Slots fill in order, so the first empty slot ends the list. Only positive
                ' numeric rates and marker-prefixed codes produce VAT.
                varTotaleIvaRiga = 0
                For varI2 = 1 To 100
                    If varCodiceIVA(varI2) = "" Then
                        Exit For
                    End If
                    If Val(varCodiceIVA(varI2)) > 0 Or Mid(varCodiceIVA(varI2), 1, 1) = StringTable.GetString2(46) Then
                        varImponibile = Round(varTotaleIVA(varI2), 2)
                        If Mid(varCodiceIVA(varI2), 1, 1) = StringTable.GetString2(46) Then
                            ' Code groups use plain rounding to 2 places. Numeric groups repeat
                            ' the per-row truncation and RoundAmount path, but on the grouped
                            ' taxable amount.
                            varImpostaRowCol(varI2) = Round(varImponibile * (varImpRowCol(varI2) / 100), 2)
                        Else
                            varImportoRiga = Fix(Val(varCodiceIVA(varI2)) * varImponibile * 10)
                            varImportoRiga = varImportoRiga / 10
                            varPerIva = Round(varImportoRiga / 100, 3)
                            varImpostaRowCol(varI2) = AppHelpers.RoundAmount(varPerIva)
                        End If
                        varTotaleIvaRiga = varTotaleIvaRiga + varImpostaRowCol(varI2)
                    End If
                Next
                ' The shown VAT is the grouped figure, replacing the per-row sum. For example, two
                ' 22% rows of 10.00 each are taxed as one 20.00 base, so the column 7 values need
                ' not add up to txtIVA.
                varTotRateIva = varTotaleIvaRiga

            End With

            varContributi = 0
            varRivalsa = 0
            varRitenuta = 0
            varTotRitenuta = 0
            TotalWithholding = 0
            TotalTaxable = 0
            TotalVat = 0
            TotalDiscount = 0

            ' Each part is rounded to 2 places before adding. The net figure subtracts
            ' varRitenuta, also rounded to 2 places.
            varTotaliFattura = Round(varTotImponibile, 2) + Round(varTotImporto, 2) + Round(varTotRateIva, 2)
            varNetto = varTotaliFattura - Round(varRitenuta, 2)

            txtImponibile.Text = AmountFormatter.FormatDecimal(Round(varTotImponibile, 2), 2)
            txtNonImponibile.Text = AmountFormatter.FormatDecimal(Round(varTotImporto, 2), 2)
            txtImponibileRivalsa.Text = AmountFormatter.FormatDecimal(Round(TotalWithholding, 2), 2)
            txtIVA.Text = AmountFormatter.FormatDecimal(Round(varTotRateIva, 2), 2)
            txtTotFattura.Text = AmountFormatter.FormatDecimal(Round(varTotaliFattura, 2), 2)
            txtNetto.Text = AmountFormatter.FormatDecimal(Round(varNetto, 2), 2)
            txtRivalsa.Text = AmountFormatter.FormatDecimal(Round(varRivalsa, 2), 2)
            txtContributi.Text = AmountFormatter.FormatDecimal(Round(varContributi, 2), 2)
            txtRitenuta.Text = AmountFormatter.FormatDecimal(Round(varRitenuta, 2), 2)
            ' txtTotSconto shows the total of the percentage shares taken off prices in the main
            ' loop.
            txtTotSconto.Text = AmountFormatter.FormatDecimal(Round(varTotImponibileRivalsa, 2), 2)

            ' ExchangeRate receives the gross (price × quantity) total of rows that had a
            ' percentage.
            ExchangeRate = varTotNonImponibile

            ' The quantity total is shown unless the RecentFiles value for this ActionKind is 0, 3
            ' or 4. When chkColli is checked, the user's own figure is left as it is.
            If AppState.RecentFiles(ActionKind) <> 0 And AppState.RecentFiles(ActionKind) <> 3 And AppState.RecentFiles(ActionKind) <> 4 Then
                TotalQuantityTextBox.Visible = True
                QuantityLabel2.Visible = True
                If chkColli.Checked = False Then TotalQuantityTextBox.Text = AmountFormatter.FormatDecimal(Round(varTotQuantita, 2), 2)
            End If

            ' Each of the four instalments works one of two ways. A nonzero percentage sets the
            ' amount from the net: 30% of 1000 gives 300.00. A zero percentage with an amount set
            ' derives the percentage: 250 of 1000 gives 25.00. The varNetto <> 0 test avoids
            ' dividing by zero.
            If chkNoScadAliq.Checked = False Then
                Dim varAliqZ1 As Decimal, varAliqZ2 As Decimal, varAliqZ3 As Decimal
                Dim varAliqZ4 As Decimal
                varAliqZ1 = Val(AmountFormatter.RoundToDecimals(txtAliqRata0.Text, 2))
                varAliqZ2 = Val(AmountFormatter.RoundToDecimals(txtAliqRata1.Text, 2))

                varAliqZ3 = Val(AmountFormatter.RoundToDecimals(txtAliqRata2.Text, 2))
                varAliqZ4 = Val(AmountFormatter.RoundToDecimals(txtAliqRata3.Text, 2))

                If varAliqZ1 <> 0 Then
                    txtRataScad0.Text = AmountFormatter.FormatDecimal(Round((varNetto * varAliqZ1) / 100, 2), 2)
                Else
                    If Val(txtRataScad0.Text) <> 0 And varNetto <> 0 Then txtAliqRata0.Text = AmountFormatter.FormatDecimal(Val(txtRataScad0.Text) / varNetto * 100, 2)
                End If
                If varAliqZ2 <> 0 Then
                    txtRataScad1.Text = AmountFormatter.FormatDecimal(Round((varNetto * varAliqZ2) / 100, 2), 2)

                Else
                    If Val(txtRataScad1.Text) <> 0 And varNetto <> 0 Then txtAliqRata1.Text = AmountFormatter.FormatDecimal(Val(txtRataScad1.Text) / varNetto * 100, 2)
                End If
                If varAliqZ3 <> 0 Then
                    txtRataScad2.Text = AmountFormatter.FormatDecimal(Round((varNetto * varAliqZ3) / 100, 2), 2)

                Else
                    If Val(txtRataScad2.Text) <> 0 And varNetto <> 0 Then txtAliqRata2.Text = AmountFormatter.FormatDecimal(Val(txtRataScad2.Text) / varNetto * 100, 2)
                End If
                If varAliqZ4 <> 0 Then
                    txtRataScad3.Text = AmountFormatter.FormatDecimal(Round((varNetto * varAliqZ4) / 100, 2), 2)

                Else
                    If Val(txtRataScad3.Text) <> 0 And varNetto <> 0 Then txtAliqRata3.Text = AmountFormatter.FormatDecimal(Val(txtRataScad3.Text) / varNetto * 100, 2)
                End If
            End If

            ' Runs after all instalment fields are updated, so it sees the new amounts and
            ' percentages.
            CheckInstallmentRates(0)

        End If
    End Sub

#End Region

End Class
End Namespace
