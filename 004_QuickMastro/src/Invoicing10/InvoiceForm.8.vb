' Recalculates an invoice grid and its totals, and sets up the form's size and status bar.
' RecalculateTotals first reformats the cell just edited, which for a VAT-code cell can open a
' rate-picker dialog. It then walks every grid row to work out each row's amount, tax and
' discount, and writes them back into the grid. A second and third pass group the rows by VAT code
' into 100 fixed slots and recompute the tax per code. That per-code tax replaces the row-by-row
' sum before the totals reach the text boxes. FitToScreen sizes the form from the main screen, and
' UpdateStatusBar fills the status-bar panels according to the control that has focus.
Imports App.VatDetails
Imports AmountTools
Imports Calculation
Imports ControlTheming
Imports Data
Imports Formatting
Imports Resources2
Imports SessionState

Namespace Invoicing10
    Partial Friend Class InvoiceForm
        Inherits Form

        ''' <summary>
        ''' Grid columns used: 0 code, 2 quantity, 4 unit price, 5 row amount, 6 VAT code, 7 row
        ''' tax, 9 and 10 flags, 11 and 12 discount, 13 multiplier. Every run rebuilds all totals
        ''' from the grid, so it can be called after any edit without keeping state between calls.
        ''' </summary>
        Private Sub RecalculateTotals(Optional ByVal bForceDoEvents As Boolean = False)
            Dim TotNetto, TotDocumento, TotImpostaRigheOmaggio, TotSconto, TotImponibRigheOmaggio, TotColonnaListino, ImponibileAliq, TotIvaAliquote, ImportoRiga As Decimal
            Dim K, FlagRiga10, FlagRiga9 As Integer
            Dim StrAliquota As String
            Dim Imposta, ImpostaTemp, ValoreFiscale As Decimal
            Dim FlagTrov As Boolean
            Dim IndiceAliq As Integer
            Dim ImponibileRiga, PrzNettoRiga As Decimal
            Dim CodIvaFatt, StrTempImp, StrTempFatt, StrTempListino As String
            Dim PercSconto As Decimal
            Dim StrScontoRiga, CodIvaRiga, StrColonna3 As String
            Dim Quantita, PrezzoUnit As Decimal
            Dim CodiceArt As String
            Dim NumRiga As Integer
            Dim TotVal22, TotVal99, TotImpAliqSpeciali, TotImpSc, TotImpOmSc As Decimal
            Dim StrImportoRiga, StrPrezzoRiga As String
            Dim TotIva, TotNonImponib, TotImponib, TotScontiRiga, TotLordo As Decimal
            Dim DescrAliquota, CodAliquota, RiferimentoBS As String
            Dim Riga, Colonna As Integer

            Dim StateAlertTabs As String = ""
            If StateAlertTabs <> "" Then
                StateAlertTabs = StringTable.GetString2(93424) & StateAlertTabs & StringTable.GetString2(93458)
                LabelAlertIvaDiffSplit.Text = StateAlertTabs
                LabelAlertIvaDiffSplit.Visible = True
            Else
                LabelAlertIvaDiffSplit.Visible = False
            End If

            ' Indexed by grid row number, so it covers rows 0 to 1480. It records the rate taken
            ' from the lookup table for each row whose VAT code starts with the special character.
            Dim PercBolloRiga(1480) As Decimal
            Dim StrImposta As String
            Dim ScontoUnit As Decimal
            Dim RowAppoggioIva(1480, 2) As String
            Dim TastoAutorizz As Integer
            ' Four parallel arrays form the per-code summary. Only slots 1 to 100 are used, and
            ' slot K of each array describes the same VAT code.
            Dim CodiciAliq(100) As String
            Dim PercBolloAliq(100) As Decimal
            Dim ImponibAliq(100) As Decimal
            Dim ImpostaAliq(100) As Decimal
            Dim TotQuantita, Moltiplicatore As Decimal
            Dim StrImporto, StrMigliaio As String

            ' Or evaluates both sides, so a forced call runs even while warnings are suppressed or
            ' no control has focus.
            If (Not _suppressWarnings AndAlso Not (Me.ActiveControl Is Nothing)) Or bForceDoEvents Then
                With flexFatture
                    Dim AliqRiga As Decimal
                    Dim StrQta As String
                    ' OrElse keeps a forced call from reading ActiveControl.Name, which could have
                    ' no control behind it.
                    If bForceDoEvents OrElse Me.ActiveControl.Name = StringTable.GetString2(30504) Then
                        Colonna = .CurrentCell.ColumnIndex
                        Riga = .CurrentCell.RowIndex
                        ' Rows whose code matches entry 30530 skip the VAT-code and amount
                        ' reformatting below. The quantity rounding for column 2 still applies to
                        ' them.
                        If Trim(flexFatture.TextMatrix(Riga, 0)) <> Trim(StringTable.GetString2(30530)) Then
                            ' Preloads the picker with the typed code and a marker description.
                            ' The dialog is shown only if PopulateForm leaves that marker in
                            ' place. The chosen code and description then go to columns 6 and 7,
                            ' and LoadVatRecords runs afterwards.
                            If Colonna = 6 Then
                                RiferimentoBS = flexFatture.TextMatrix(Riga, Colonna)
                                RiferimentoBS = Replace(RiferimentoBS, StringTable.GetString2(1308), StringTable.GetString2(480))
                                Dim frmAliquote As New VatRateForm
                                frmAliquote.SelectedCode = Trim(RiferimentoBS)
                                frmAliquote.SelectedDescription = StringTable.GetString2(30560)
                                frmAliquote.PopulateForm()
                                If frmAliquote.SelectedDescription = StringTable.GetString2(30560) Then frmAliquote.ShowDialog()
                                CodAliquota = Trim(frmAliquote.SelectedCode)
                                DescrAliquota = frmAliquote.SelectedDescription
                                flexFatture.TextMatrix(Riga, Colonna) = CodAliquota
                                .TextMatrix(Riga, Colonna + 1) = DescrAliquota
                                frmAliquote.Close()
                                frmAliquote.Dispose()
                                LoadVatRecords()
                            End If
                            ' Price is rounded to AppState.PaymentTermsDays decimals, stripped to
                            ' a plain number by Val, then re-rendered 15 wide with the same
                            ' decimals.
                            If Colonna = 4 Then
                                StrImporto = AmountFormatter.RoundToDecimals(flexFatture.TextMatrix(Riga, 4), AppState.PaymentTermsDays)
                                StrImporto = Val(StrImporto)
                                DecimalFieldFormatter.FormatDecimalField(StrImporto, StrMigliaio, 15, AppState.PaymentTermsDays)
                                flexFatture.TextMatrix(Riga, 4) = StrMigliaio
                            End If
                            If Colonna = 5 Then
                                StrImporto = AmountFormatter.RoundToDecimals(flexFatture.TextMatrix(Riga, 5), 2)
                                StrImporto = Val(StrImporto)
                                DecimalFieldFormatter.FormatDecimalField(StrImporto, StrMigliaio, 15, 2)
                                flexFatture.TextMatrix(Riga, 5) = StrMigliaio
                            End If
                        End If
                        If Colonna = 2 Then
                            ' Quantity decimals depend on the current ActionMode through
                            ' AppState.ColumnWeights.
                            StrImporto = AmountFormatter.RoundToDecimals(flexFatture.TextMatrix(Riga, Colonna), AppState.ColumnWeights(ActionMode))
                            flexFatture.TextMatrix(Riga, Colonna) = StrImporto
                        End If
                    End If

                    ' Accumulators are reset because every call recomputes them from the whole
                    ' grid.
                    TotQuantita = 0
                    Moltiplicatore = 0
                    TotLordo = 0
                    TotScontiRiga = 0
                    TotImponib = 0
                    TotNonImponib = 0
                    TotIva = 0
                    StrImportoRiga = StringTable.GetString2(480)
                    StrPrezzoRiga = StringTable.GetString2(480)
                    TotImpOmSc = 0
                    TotImpSc = 0
                    TotImpAliqSpeciali = 0
                    ScontoUnit = 0
                    TotVal99 = 0
                    TotVal22 = 0

                    ' Rows with a blank column 0 are skipped entirely and contribute to no total.
                    For NumRiga = 0 To .RowCount - 1 '------------------------------LOOP DELLE RIGHE------------------------------
                        ' Reset first, so rows without a table lookup leave 0 for the second pass.
                        PercBolloRiga(NumRiga) = 0
                        CodiceArt = .TextMatrix(NumRiga, 0)

                        If Len(Trim(CodiceArt)) > 0 Then
                            PrezzoUnit = Val(AmountFormatter.RoundToDecimals(.TextMatrix(NumRiga, 4), AppState.PaymentTermsDays))
                            StrQta = .TextMatrix(NumRiga, 2)
                            Quantita = Val(AmountFormatter.NormalizeDecimalText(StrQta))
                            StrColonna3 = .TextMatrix(NumRiga, 3)
                            AliqRiga = Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(NumRiga, 6)))
                            CodIvaRiga = Trim(.TextMatrix(NumRiga, 6))
                            StrScontoRiga = UCase(Trim(.TextMatrix(NumRiga, 11)))
                            ' If column 11 starts with the entry-106 character, the percentage
                            ' comes from column 12; otherwise column 11 itself is read as the
                            ' percentage. Text that Val cannot read gives 0, meaning no discount.
                            If Mid(StrScontoRiga, 1, 1) = StringTable.GetString2(106) Then
                                PercSconto = Val(.TextMatrix(NumRiga, 12))
                            Else
                                PercSconto = Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(NumRiga, 11)))
                            End If
                            ' A zero quantity clears the multiplier. For rows coded as entry
                            ' 31160, a negative multiplier is replaced with fixed text.
                            If Quantita = 0 Then
                                .TextMatrix(NumRiga, 13) = ""
                            Else
                                If Trim(.TextMatrix(NumRiga, 0)) = Trim(StringTable.GetString2(31160)) Then
                                    If Val(.TextMatrix(NumRiga, 13)) < 0 Then
                                        .TextMatrix(NumRiga, 13) = StringTable.GetString2(16796)
                                    End If
                                End If
                            End If
                            Moltiplicatore = Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(NumRiga, 13)))
                            If Trim(.TextMatrix(NumRiga, 13)) = StringTable.GetString2(30566) Then
                                Moltiplicatore = 1
                            End If
                            If Trim(.TextMatrix(NumRiga, 13)) <> StringTable.GetString2(30566) Then
                                ' In this mode TotQuantita adds quantity times multiplier;
                                ' otherwise it adds the raw quantity.
                                If AppState.BatchNote = StringTable.GetString2(30576) Then
                                    TotQuantita = TotQuantita + (Quantita * Moltiplicatore)
                                Else
                                    TotQuantita = TotQuantita + Quantita
                                End If
                            End If

                            ' Codes starting with the special character get their rate from a
                            ' table opened through the Apollo API. The table is ordered by tag and
                            ' sought by code, and the rate is read from the second field. If the
                            ' code is missing, a message is shown and StrTempFatt stays empty, so
                            ' Val gives a rate of 0 and the row falls into the non-taxable total.
                            If Mid(CodIvaRiga, 1, 1) = StringTable.GetString2(46) Then
                                BatchRunner.OpenReportDateColumnTable("", True)

                                Call Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
                                StrTempListino = ""
                                StrTempFatt = ""
                                StrTempImp = ""

                                If Apollo.ApolloAPI.sx_Seek(CodIvaRiga) <> 0 Then
                                    StrTempListino = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(30584)).Trim
                                    StrTempFatt = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(30608)).Trim
                                    StrTempImp = Apollo.ApolloAPI.sx_GetString(StringTable.GetString2(30632)).Trim
                                Else
                                    QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(30654) & CodIvaRiga & StringTable.GetString2(30744), MsgBoxStyle.Exclamation, StringTable.GetString2(1720))
                                    StrTempListino = StringTable.GetString2(30804)
                                End If

                                ' The table is closed on both the found and not-found paths before
                                ' the permission check.
                                Call Apollo.ApolloAPI.sx_Close()

                                ' Blocks the rate when the permission flag for the current
                                ' ActionMode (1 to 4) is false. It then clears the rate and resets
                                ' columns 6 and 7. Other ActionMode values never block.
                                TastoAutorizz = 0

                                If Not AppState.IsMultiSelect And ActionMode = 1 Then TastoAutorizz = 1
                                If Not AppState.IsSearchEnabled And ActionMode = 2 Then TastoAutorizz = 1
                                If Not AppState.AllowDelete And ActionMode = 3 Then TastoAutorizz = 1
                                If Not AppState.AllowCreate And ActionMode = 4 Then TastoAutorizz = 1

                                If TastoAutorizz = 1 Then
                                    QuickMastro.MsgBoxOverrides.MsgBox(StringTable.GetString2(30818), MsgBoxStyle.Information, StringTable.GetString2(1720))
                                    AliqRiga = 0
                                    DescrAliquota = ""
                                    flexFatture.TextMatrix(NumRiga, 6) = StringTable.GetString2(480)
                                    flexFatture.TextMatrix(NumRiga, 7) = StringTable.GetString2(480)
                                Else
                                    AliqRiga = Val(StrTempFatt)
                                End If
                                ' The second pass copies this rate into the per-code slot.
                                PercBolloRiga(NumRiga) = AliqRiga
                            End If

                            ' The multiplier is applied to Quantita only after TotQuantita has
                            ' been updated, so the row amount uses the multiplied quantity.
                            If AppState.BatchNote = StringTable.GetString2(30576) Then Quantita = Quantita * Moltiplicatore

                            ' Example: price 10.00 and discount 15 give ScontoUnit 1.5 and a net
                            ' price of 8.5. With quantity 3, the row amount is 25.50,
                            ' TotScontiRiga gains 4.50 and TotLordo gains 30.00. TotLordo only
                            ' grows for discounted rows.
                            If Not PercSconto = 0 Then
                                ScontoUnit = Math.Round((PrezzoUnit * PercSconto) / 100, 6)
                                PrzNettoRiga = PrezzoUnit - ScontoUnit
                                ImponibileRiga = Math.Round(PrzNettoRiga * Quantita, 2)

                                TotScontiRiga = TotScontiRiga + Math.Round(ScontoUnit * Quantita, 2)
                                TotLordo = TotLordo + Math.Round(PrezzoUnit * Quantita, 2)
                            Else
                                ImponibileRiga = Math.Round(PrezzoUnit * Quantita, 2)
                            End If

                            ' Scans _cellTexts entries 1 to 100 for the row's code, matching the
                            ' text exactly or, when the code is non-zero, by numeric value. Only
                            ' the first match counts: if its column 2 equals entry 106, the row
                            ' amount joins TotImpAliqSpeciali. No match adds nothing.
                            IndiceAliq = 1

                            Do
                                FlagTrov = False
                                If Not Val(CodIvaRiga) = 0 Then
                                    If Val(CodIvaRiga) = Val(_cellTexts(1, IndiceAliq)) Then FlagTrov = True
                                End If
                                If _cellTexts(1, IndiceAliq) = CodIvaRiga Or FlagTrov Then
                                    If _cellTexts(2, IndiceAliq) = StringTable.GetString2(106) Then TotImpAliqSpeciali = TotImpAliqSpeciali + ImponibileRiga
                                    Exit Do
                                End If
                                IndiceAliq = IndiceAliq + 1
                            Loop Until IndiceAliq > 100
                            ' Tax is rate times amount, truncated to tenths by Fix, divided by
                            ' 100, rounded to 3 decimals, then passed to RoundAmount. Example:
                            ' rate 22 on 10.33 gives 2272.6, which Fix makes 2272, then 227.2,
                            ' then 2.272 before RoundAmount.
                            If AliqRiga > 0 Then
                                .CellAlign(NumRiga, 7, NumRiga, 7) = DataGridViewContentAlignment.MiddleRight
                                TotImponib = TotImponib + ImponibileRiga
                                ValoreFiscale = Fix(AliqRiga * ImponibileRiga * 10)
                                ValoreFiscale = ValoreFiscale / 10
                                ImpostaTemp = Math.Round(ValoreFiscale / 100, 3)
                                Imposta = AppHelpers.RoundAmount(ImpostaTemp)
                                TotIva = TotIva + Imposta

                                DecimalFieldFormatter.FormatDecimalField(AliqRiga, StrAliquota, 6, 2)

                                DecimalFieldFormatter.FormatDecimalField(Imposta, StrImposta, 15, 2)

                                ' Codes starting with the special character keep their typed text
                                ' in column 6; other codes are written back trimmed.
                                If Not Mid(CodIvaRiga, 1, 1) = StringTable.GetString2(46) Then
                                    .TextMatrix(NumRiga, 6) = CodIvaRiga
                                End If
                                .TextMatrix(NumRiga, 7) = StrImposta
                            Else
                                ' A zero or negative rate sends the amount to the non-taxable
                                ' total. Column 7 is only realigned here, not cleared.
                                .CellAlign(NumRiga, 7, NumRiga, 7) = DataGridViewContentAlignment.MiddleLeft
                                TotNonImponib = TotNonImponib + ImponibileRiga
                            End If

                            ' Any non-zero number in column 9 or 10 adds the row amount to the
                            ' matching subtotal.
                            FlagRiga9 = Val(flexFatture.TextMatrix(NumRiga, 9))
                            If Not FlagRiga9 = 0 Then TotImpOmSc = TotImpOmSc + ImponibileRiga

                            FlagRiga10 = Val(flexFatture.TextMatrix(NumRiga, 10))
                            If Not FlagRiga10 = 0 Then TotImpSc = TotImpSc + ImponibileRiga

                            ' Blanking happens after the row has already been totalled. This
                            ' call's totals therefore still include the old quantity and price,
                            ' and only later calls see the cleared cells.
                            If CodiceArt.StartsWith(StringTable.GetString2(30530).Trim) Then
                                .TextMatrix(NumRiga, 2) = ""
                                .TextMatrix(NumRiga, 4) = StringTable.GetString2(480)
                                .TextMatrix(NumRiga, 5) = StringTable.GetString2(480)
                                .TextMatrix(NumRiga, 6) = StringTable.GetString2(480)
                                .TextMatrix(NumRiga, 13) = ""
                            Else
                                ' Column 5 is rewritten here, and the second pass reads the row
                                ' amount back from it.
                                DecimalFieldFormatter.FormatDecimalField(PrezzoUnit, StrPrezzoRiga, 15, AppState.PaymentTermsDays)
                                .TextMatrix(NumRiga, 4) = StrPrezzoRiga

                                DecimalFieldFormatter.FormatDecimalField(ImponibileRiga, StrImportoRiga, 15, 2)
                                .TextMatrix(NumRiga, 5) = StrImportoRiga
                            End If
                        End If
                    Next

                    ' Clears all 100 summary slots before regrouping.
                    K = 1
                    Do
                        CodiciAliq(K) = ""

                        PercBolloAliq(K) = 0
                        ImponibAliq(K) = 0
                        ImpostaAliq(K) = 0
                        K = K + 1
                    Loop Until K > 100

                    ' Groups rows by the exact text of column 6, using the first slot with the
                    ' same text or else the first empty one. Unlike the first pass, "22" and
                    ' "22.00" fall into separate slots. Rows with an empty column 6 are ignored,
                    ' and codes beyond 100 distinct values are not summed.
                    For NumRiga = 0 To .RowCount - 1
                        If Not Len(Trim(.TextMatrix(NumRiga, 0))) = 0 Then
                            StrAliquota = .TextMatrix(NumRiga, 6)
                            ImportoRiga = Val(AmountFormatter.RoundToDecimals(.TextMatrix(NumRiga, 5), 2))
                            K = 1

                            Do
                                If StrAliquota <> "" And (StrAliquota = CodiciAliq(K) Or CodiciAliq(K) = "") Then
                                    CodiciAliq(K) = StrAliquota
                                    ' For special-character codes, the slot takes its rate from
                                    ' the last row grouped into it.
                                    If Mid(StrAliquota, 1, 1) = StringTable.GetString2(46) Then PercBolloAliq(K) = PercBolloRiga(NumRiga)

                                    ImponibAliq(K) = ImponibAliq(K) + ImportoRiga
                                    Exit Do
                                End If
                                K = K + 1
                            Loop Until K > 100
                        End If
                    Next

                    ' Slots fill from 1 without gaps, so the first empty slot ends the scan.
                    TotIvaAliquote = 0
                    K = 1

                    Do
                        If CodiciAliq(K) = "" Then Exit Do

                        ' A code with a positive numeric value uses that value as the percentage,
                        ' with the same truncating formula as the rows. A special-character code
                        ' uses its stored rate, rounded to 2 decimals. Any other code adds no tax.
                        If Val(CodiciAliq(K)) > 0 Or Mid(CodiciAliq(K), 1, 1) = StringTable.GetString2(46) Then
                            ImponibileAliq = Math.Round(ImponibAliq(K), 2)
                            If Mid(CodiciAliq(K), 1, 1) = StringTable.GetString2(46) Then
                                ImpostaAliq(K) = Math.Round(ImponibileAliq * (PercBolloAliq(K) / 100), 2)
                            Else
                                ValoreFiscale = Fix(Val(CodiciAliq(K)) * ImponibileAliq * 10)
                                ValoreFiscale = ValoreFiscale / 10
                                ImpostaTemp = Math.Round(ValoreFiscale / 100, 3)
                                ImpostaAliq(K) = AppHelpers.RoundAmount(ImpostaTemp)
                            End If
                            TotIvaAliquote = TotIvaAliquote + ImpostaAliq(K)
                        End If
                        K = K + 1
                    Loop Until K > 100

                    ' The per-code tax replaces the row-by-row sum, so the VAT shown can differ
                    ' from the sum of the column 7 values.
                    TotIva = TotIvaAliquote
                End With

                ' TotSconto stays 0 through the rest of this method, so TotNetto equals
                ' TotDocumento. The form-level fields StampDuty, TotalAmountDue, NetAmountRaw and
                ' _discountAmount are zeroed on every run.
                TotColonnaListino = 0
                TotImponibRigheOmaggio = 0
                TotSconto = 0
                TotImpostaRigheOmaggio = 0
                StampDuty = 0
                TotalAmountDue = 0
                NetAmountRaw = 0
                _discountAmount = 0

                ' Each component is rounded to 2 decimals before adding, so the document total is
                ' the sum of the figures shown.
                TotDocumento = Math.Round(TotImponib, 2) + Math.Round(TotNonImponib, 2) + Math.Round(TotIva, 2)
                TotNetto = TotDocumento - Math.Round(TotSconto, 2)

                txtImponibile.Text = AmountFormatter.FormatDecimal(Math.Round(TotImponib, 2), 2)
                txtNonImponibile.Text = AmountFormatter.FormatDecimal(Math.Round(TotNonImponib, 2), 2)
                txtIVA.Text = AmountFormatter.FormatDecimal(Math.Round(TotIva, 2), 2)
                txtTotFattura.Text = AmountFormatter.FormatDecimal(Math.Round(TotDocumento, 2), 2)
                txtNetto.Text = AmountFormatter.FormatDecimal(Math.Round(TotNetto, 2), 2)
                ' The discount box shows the summed line discounts, not TotSconto.
                txtTotSconto.Text = AmountFormatter.FormatDecimal(Math.Round(TotScontiRiga, 2), 2)

                ' Stores the gross amount of the discounted rows only, converted to Double.
                _exchangeRate = Convert.ToDouble(TotLordo)
            End If
        End Sub

        ''' <summary>
        ''' Height is the main screen's bounds height minus 60. Width matches the screen but is
        ''' capped at 1500. The form is then positioned through PositionForm at 0,0.
        ''' </summary>
        Public Sub FitToScreen()
            Me.Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 60

            Me.Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width
            Select Case Me.Width
                Case Is > 1500
                    Me.Width = 1500
            End Select
            Dim RettForm As Rectangle
            RettForm = AppUtilities.PositionForm(Me, 0, 0, True)
        End Sub

        ''' <summary>
        ''' The F11 item width is set before the early exit, so it applies even when info messages
        ''' are suppressed.
        ''' </summary>
        Private Sub UpdateStatusBar()
            ToolStripF11Sconto.Width = 120

            If SuppressInfoMessage Then Exit Sub

            ' Panels 1 and 4 get the same text whichever control has focus.
            StatusBar1.Items(1).Text = StringTable.GetString2(86594)

            StatusBar1.Items(4).Text = StringTable.GetString2(93478)

            ' Panels 3, 5, 6, 7, 8 and 12 carry text only while the control named by entry 26644
            ' has focus, and are emptied otherwise.
            Dim NomeControllo As String = Me.ActiveControl.Name
            Select Case NomeControllo
                Case StringTable.GetString2(26644)
                    StatusBar1.Items(8).Text = StringTable.GetString2(93512)
                    StatusBar1.Items(3).Text = StringTable.GetString2(93564)
                    StatusBar1.Items(12).Text = StringTable.GetString2(62862)
                Case Else
                    StatusBar1.Items(8).Text = ""
                    StatusBar1.Items(3).Text = ""
                    StatusBar1.Items(12).Text = ""
            End Select

            If NomeControllo = StringTable.GetString2(26644) Then
                StatusBar1.Items(5).Text = StringTable.GetString2(60502)
            Else
                StatusBar1.Items(5).Text = ""
            End If

            If NomeControllo = StringTable.GetString2(26644) Then
                StatusBar1.Items(6).Text = StringTable.GetString2(60586)
            Else
                StatusBar1.Items(6).Text = ""
            End If

            If NomeControllo = StringTable.GetString2(26644) Then
                StatusBar1.Items(7).Text = StringTable.GetString2(93612)
            Else
                StatusBar1.Items(7).Text = ""
            End If

            ' Panel 2 is written only when that control has focus and column 11 is both visible
            ' and current. Nothing here clears it.
            If NomeControllo = StringTable.GetString2(26644) And Not flexFatture.ColHidden(11) And flexFatture.Col = 11 Then
                StatusBar1.Items(2).Text = StringTable.GetString2(93648)
            End If

            ' Panels 9 and 10 are set the same way whichever control has focus.
            StatusBar1.Items(9).Text = StringTable.GetString2(93704)
            StatusBar1.Items(10).Text = StringTable.GetString2(109704)
        End Sub

    End Class
End Namespace
