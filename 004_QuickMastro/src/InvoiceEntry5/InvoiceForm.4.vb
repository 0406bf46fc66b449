' Keeps the invoice grid and its summary boxes in step. RecalculateTotals first tidies or resolves
' the cell just edited. It then walks every non-empty grid row to work out the line's discounted
' taxable amount and its VAT, and writes the formatted price, amount and VAT back into the row.
' Finally it fills the taxable, non-taxable, VAT, discount, quantity and invoice-total boxes and
' sets LastTaxableTotal. ResizeToMainScreen fits the form to the main menu's screen, and
' UpdateStatusBar sets the status-bar hints for whichever control has focus.
Imports Apollo
Imports App.VatDetails
Imports AmountTools
Imports Calculation
Imports ControlTheming
Imports Data
Imports Formatting
Imports QuickMastro
Imports Resources2
Imports SessionState

Namespace InvoiceEntry5
Partial Class InvoiceForm
    Inherits System.Windows.Forms.Form


    'SUBROUTINE AGGIORNA RIEPILOGO E CALCOLA IVA
    Private Sub RecalculateTotals(Optional ByVal bForceCalc As Boolean = False)
        Dim dblQta As Decimal
        Dim vAlIvA As Decimal
        Dim dblTotFattura As Decimal 'totale fattura
        Dim dblNonImponibile As Decimal
        Dim dblimponibile As Decimal 'imponl;bile
        ' Amounts are rounded by passing them to this formatter's Format with a string-table
        ' format string and parsing the text back with CDbl.
        Dim myRound As New DateFormatter
        Dim nonSconta As Decimal
        Dim foo As Object


        Dim dblResidoDaScontare As Decimal
        Dim dblImportoDaScontare As Decimal
        Dim dblImportoDaScontareVirgola As Decimal

        Dim sCatIVA As String

        Dim sAr As String
        Dim sCatSC As String
        Dim sCatScIva As String

        Dim sProvv As String

        ' Caps the grid's row count: 1001 rows become 999, while exactly 1000 rows are left alone.
        If flexFatture.RowCount > 1000 Then
            flexFatture.RowCount = 999
        End If

        Dim cIva As String
        Dim dIva As Decimal
        Dim sCheckSM As String

        Dim sTxt As String
        Dim sVal As String
        Dim clsdec As VatRateForm
        ' Nothing is recalculated while the form is loading or has no focused control, unless the
        ' caller forces it. The inner AndAlso chain stops before reading Name when ActiveControl
        ' is Nothing.
        If (Not _isLoading AndAlso Not Me.ActiveControl Is Nothing _
                                 AndAlso Not Me.ActiveControl.Name Is Nothing) Or bForceCalc = True Then
            Dim dblTotalTableVAT As Decimal
            Dim dblTotDisCC As Decimal
            Dim dblTotalTableWithDiscount As Decimal
            Dim dblTotalTableWithoutDiscount As Decimal
            Dim dblTotalTableWithoutVATDiscount As Decimal
            With flexFatture

                ' Cell tidying happens only when forced or when the focused control's name matches
                ' the string-table entry. C and r are the grid's current column and row and are
                ' reused by the checks below.
                If bForceCalc = True OrElse Me.ActiveControl.Name = StringTable.GetString2(30504) Then
                    Dim C As Integer
                    Dim r As Integer
                    C = .Col
                    r = .Row
                    ' Leaving column 0 on a data row (row above 0) reloads that row through
                    ' LoadInvoiceRows before any formatting.
                    If C = 0 Then
                        If r > 0 And Not _isLoading Then
                            LoadInvoiceRows(r, False)
                        End If
                    End If

                    ' Rows whose first cell equals the string-table marker are not tidied here.
                    ' The totals loop below zeroes their quantity instead.
                    If Not Trim(flexFatture.TextMatrix(r, 0)) = Trim(StringTable.GetString2(30530)) Then
                        ' For column 6, the code is passed to VatRateForm with its description
                        ' preset to a marker text. If PopulateForm leaves that marker unchanged,
                        ' the dialog is shown so the user can pick. The chosen code goes to column
                        ' 6 and its description to column 7, and then the form is closed and
                        ' disposed.
                        If C = 6 Then
                            sTxt = flexFatture.TextMatrix(r, C)
                            sTxt = Replace(sTxt, StringTable.GetString2(1308), StringTable.GetString2(480))
                            clsdec = New VatRateForm
                            clsdec.SelectedCode = Trim(sTxt)
                            clsdec.SelectedDescription = StringTable.GetString2(30560)
                            clsdec.PopulateForm()
                            If clsdec.SelectedDescription = StringTable.GetString2(30560) Then
                                clsdec.ShowDialog()
                            End If
                            sTxt = clsdec.SelectedCode
                            sProvv = clsdec.SelectedDescription
                            flexFatture.TextMatrix(r, C) = sTxt
                            .TextMatrix(r, C + 1) = sProvv
                            clsdec.Close()
                            clsdec.Dispose()
                            LoadAddressTable()

                        End If
                        ' The price column is rounded to AppState.PaymentTermsDays decimals and
                        ' rewritten 15 wide. The same decimal count is used for prices in the
                        ' totals loop.
                        If C = 4 Then
                            vAlIvA = Val(AmountFormatter.RoundToDecimals(flexFatture.TextMatrix(r, C), AppState.PaymentTermsDays))
                            Call DecimalFieldFormatter.FormatDecimalField(vAlIvA, sVal, 15, AppState.PaymentTermsDays)
                            flexFatture.TextMatrix(r, C) = sVal
                        End If
                        ' The amount column is normalised and rewritten with two decimals, 15
                        ' wide.
                        If C = 5 Then
                            vAlIvA = Val(AmountFormatter.NormalizeDecimalText(flexFatture.TextMatrix(r, C)))
                            Call DecimalFieldFormatter.FormatDecimalField(vAlIvA, sVal, 15, 2)
                            flexFatture.TextMatrix(r, C) = sVal
                        End If
                        ' The quantity column is normalised and rewritten with two decimals.
                        If C = 2 Then
                            vAlIvA = Val(AmountFormatter.NormalizeDecimalText(flexFatture.TextMatrix(r, C)))
                            sVal = AmountFormatter.FormatDecimal(vAlIvA, 2)
                            flexFatture.TextMatrix(r, C) = sVal
                        End If
                    End If
                End If

                Dim sQta As Object
                Dim dSC3 As Decimal
                Dim i As Integer
                Dim sTmp As String
                Dim sPrezzo As String
                Dim sImporto As String

                Dim provsc As Decimal
                Dim sWrkIVA As String
                Dim sWrkPercIVA As String

                Dim provscSC1 As Decimal

                'IMPONIBILE

                dblTotalTableWithoutVATDiscount = 0
                ' Every accumulator restarts at zero, so the totals always come from the grid
                ' alone and never from an earlier call.
                dblTotalTableWithoutDiscount = 0
                dblTotalTableWithDiscount = 0
                dblNonImponibile = 0
                dblTotalTableVAT = 0
                sImporto = StringTable.GetString2(480)
                sPrezzo = StringTable.GetString2(480)
                foo = 0
                nonSconta = 0
                dblImportoDaScontareVirgola = 0
                dblTotDisCC = 0
                dblImportoDaScontare = 0

                ' Each row with a non-blank first cell is priced. Columns used: 2 quantity, 4 unit
                ' price, 6 VAT code, 7 VAT amount, 11 or 12 discount percent, 13 quantity
                ' multiplier.
                For i = 0 To .RowCount - 1
                    If Len(Trim(.TextMatrix(i, 0))) > 0 Then
                        vAlIvA = Val(AmountFormatter.RoundToDecimals(.TextMatrix(i, 4), AppState.PaymentTermsDays))
                        sTmp = .TextMatrix(i, 2)
                        dblQta = Val(AmountFormatter.NormalizeDecimalText(sTmp))
                        sQta = .TextMatrix(i, 3)
                        ' cIva holds the numeric rate parsed from the VAT code cell. A code
                        ' starting with the lookup prefix replaces it below.
                        cIva = Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(i, 6)))
                        sCatIVA = Trim(.TextMatrix(i, 6))
                        dIva = Val(.TextMatrix(i, 13))
                        sCheckSM = UCase(Trim(.TextMatrix(i, 11)))

                        ' When column 11 starts with the string-table letter, the discount percent
                        ' is read from column 12. Otherwise column 11 itself is parsed as the
                        ' percent.
                        If Mid(sCheckSM, 1, 1) = StringTable.GetString2(106) Then
                            dSC3 = Val(.TextMatrix(i, 12))
                        Else
                            dSC3 = Val(AmountFormatter.NormalizeDecimalText(.TextMatrix(i, 11)))
                        End If

                        ' Ordinary rows add to the quantity total unless column 13 holds the
                        ' marker. In the BatchNote mode the quantity is scaled by column 13, so
                        ' quantity 3 with multiplier 2 adds 6. Marker rows get column 2
                        ' overwritten and quantity zero, so they add nothing to any amount.
                        If Not Trim(flexFatture.TextMatrix(i, 0)) = Trim(StringTable.GetString2(30530)) Then
                            If Not Trim(.TextMatrix(i, 13)) = StringTable.GetString2(30566) Then
                                If AppState.BatchNote = StringTable.GetString2(30576) Then
                                    dblTotalTableWithoutVATDiscount = dblTotalTableWithoutVATDiscount + (dblQta * dIva)
                                Else
                                    dblTotalTableWithoutVATDiscount = dblTotalTableWithoutVATDiscount + dblQta
                                End If
                            End If
                        Else
                            .TextMatrix(i, 2) = StringTable.GetString2(1580)
                            dblQta = 0
                        End If

                        ' Codes starting with the prefix character are looked up in a table
                        ' through Apollo: open it, order by the tag, seek the code and read three
                        ' fields. A miss shows a warning and sets sCatSC to a fixed string table
                        ' value. The table is closed before going on.
                        If Mid(sCatIVA, 1, 1) = StringTable.GetString2(46) Then
                            BatchRunner.OpenReportDateColumnTable("", True)
                            ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea(StringTable.GetString2(30080)))
                            sCatSC = ""
                            sCatScIva = ""
                            sCheckSM = ""
                            If ApolloAPI.sx_Seek(sCatIVA) Then
                                sCatSC = ApolloAPI.sx_GetString(StringTable.GetString2(30584)).Trim()
                                sCatScIva = ApolloAPI.sx_GetString(StringTable.GetString2(30608)).Trim()
                                sCheckSM = ApolloAPI.sx_GetString(StringTable.GetString2(30632)).Trim
                            Else
                                MsgBoxOverrides.MsgBox(StringTable.GetString2(30654) + sCatIVA + StringTable.GetString2(30744),
                                         vbExclamation, StringTable.GetString2(1720))
                                sCatSC = StringTable.GetString2(30804)
                            End If
                            ApolloAPI.sx_Close()

                            ' pSm is set when RegistrationNumber 1 to 4 meets its matching
                            ' disabled AppState flag. Such a row loses its rate (0) and has
                            ' columns 6 and 7 cleared, so it falls into the non-taxable total.
                            ' Otherwise the rate comes from the looked-up field.
                            Dim pSm As Integer
                            pSm = 0
                            If (Not AppState.IsMultiSelect) And RegistrationNumber = 1 Then
                                pSm = 1
                            End If
                            If (Not AppState.IsSearchEnabled) And RegistrationNumber = 2 Then
                                pSm = 1
                            End If
                            If (Not AppState.AllowDelete) And RegistrationNumber = 3 Then
                                pSm = 1
                            End If
                            If (Not AppState.AllowCreate) And RegistrationNumber = 4 Then
                                pSm = 1
                            End If
                            If pSm = 1 Then
                                MsgBoxOverrides.MsgBox(StringTable.GetString2(30818), vbInformation, StringTable.GetString2(1720))
                                cIva = 0
                                sProvv = ""
                                flexFatture.TextMatrix(i, 6) = ""
                                flexFatture.TextMatrix(i, 7) = ""
                            Else
                                cIva = Val(sCatScIva)
                            End If

                        End If

                        ' The same column 13 multiplier also scales the quantity used for the
                        ' amount.
                        If AppState.BatchNote = StringTable.GetString2(30576) Then
                            dblQta = dblQta * dIva
                        End If

                        ' With a discount, price 100, 10% and quantity 2 give discount 10, net 90,
                        ' taxable 180, discount total +20 and undiscounted total +200. Only
                        ' discounted rows add to dblTotalTableWithoutDiscount.
                        If Not dSC3 = 0 Then
                            dblImportoDaScontare = Math.Round((vAlIvA * dSC3) / 100, 6)
                            dblResidoDaScontare = vAlIvA - dblImportoDaScontare

                            dblimponibile = CDbl(myRound.Format(dblResidoDaScontare * dblQta, StringTable.GetString2(31134)))
                            dblTotDisCC = dblTotDisCC + CDbl(myRound.Format(dblImportoDaScontare * dblQta, StringTable.GetString2(31134)))
                            dblTotalTableWithoutDiscount = dblTotalTableWithoutDiscount + CDbl(myRound.Format(vAlIvA * dblQta, StringTable.GetString2(31134)))
                        Else
                            dblimponibile = CDbl(myRound.Format(vAlIvA * dblQta, StringTable.GetString2(31134)))
                        End If
                        ' A positive rate makes the row taxable. The VAT is rate times taxable,
                        ' cut toward zero at one decimal by Fix of ten times the value, then
                        ' divided by 100 and rounded. For example, rate 22 on 180 gives 3960, then
                        ' 39.6.
                        If CDbl(cIva) > 0 Then
                            dblTotalTableWithDiscount = dblTotalTableWithDiscount + dblimponibile
                            provscSC1 = Fix(CDbl(cIva) * dblimponibile * 10)
                            provscSC1 = provscSC1 / 10
                            provsc = CDbl(myRound.Format(provscSC1 / 100, StringTable.GetString2(31146)))

                            sWrkIVA = AppHelpers.RoundAmount(provsc)
                            ' sWrkIVA is a String here and is converted implicitly back to Decimal
                            ' for the sum.
                            dblTotalTableVAT = dblTotalTableVAT + sWrkIVA
                            Call DecimalFieldFormatter.FormatDecimalField(sWrkIVA, sWrkPercIVA, 15, 2)

                            ' Looked-up codes keep the column 6 text set by the lookup branch.
                            ' Other codes are rewritten trimmed. Column 7 then receives the
                            ' formatted VAT amount.
                            If Not Mid(sCatIVA, 1, 1) = StringTable.GetString2(46) Then
                                .TextMatrix(i, 6) = sCatIVA
                            End If
                            .TextMatrix(i, 7) = sWrkPercIVA
                        Else
                            ' A rate of zero or below, including a cleared code, counts the whole
                            ' line as non-taxable.
                            dblNonImponibile = dblNonImponibile + dblimponibile
                        End If
                        ' The price is written back with PaymentTermsDays decimals and the line
                        ' amount with two, so a rerun reads the same values.
                        Call DecimalFieldFormatter.FormatDecimalField(vAlIvA, sPrezzo, 15, AppState.PaymentTermsDays)
                        .TextMatrix(i, 4) = sPrezzo
                        Call DecimalFieldFormatter.FormatDecimalField(dblimponibile, sImporto, 15, 2)
                        .TextMatrix(i, 5) = sImporto
                    End If
                Next
            End With

            dblTotFattura = 0

            TotalQuantityBox.Visible = True
            QuantityLabel.Visible = True
            TotalQuantityBox.Text = AmountFormatter.FormatDecimal(CDbl(myRound.Format(dblTotalTableWithoutVATDiscount, StringTable.GetString2(31134))), 2)

            Dim curTotalFat As Decimal
            ' Each component is rounded to two decimals before summing. For example, 180 + 0 +
            ' 39.6 gives an invoice total of 219.6.
            curTotalFat = CDbl(myRound.Format(Math.Round(dblTotalTableWithDiscount, 2) +
                                                   Math.Round(dblNonImponibile, 2) + Math.Round(dblTotalTableVAT, 2), StringTable.GetString2(31134)))

            txtImponibile.Text = AmountFormatter.FormatDecimal(CDbl(myRound.Format(dblTotalTableWithDiscount, StringTable.GetString2(31134))), 2)
            txtNonImponibile.Text = AmountFormatter.FormatDecimal(CDbl(myRound.Format(dblNonImponibile, StringTable.GetString2(31134))), 2)
            txtIVA.Text = AmountFormatter.FormatDecimal(CDbl(myRound.Format(dblTotalTableVAT, StringTable.GetString2(31134))), 2)
            txtTotFattura.Text = AmountFormatter.FormatDecimal(CDbl(myRound.Format(curTotalFat, StringTable.GetString2(31134))), 2)
            txtTotSconto.Text = AmountFormatter.FormatDecimal(CDbl(myRound.Format(dblTotDisCC, StringTable.GetString2(31134))), 2)

            ' LastTaxableTotal gets the gross of discounted rows only, not the taxable total shown
            ' in txtImponibile.
            LastTaxableTotal = CDbl(dblTotalTableWithoutDiscount)

        End If
    End Sub

    ''' <summary>
    ''' The height is the main screen's height less 60. The width follows the screen but is capped
    ''' at 1500, so a 1920-wide screen gives 1500. The form is then placed with
    ''' AppUtilities.PositionForm.
    ''' </summary>
    Public Sub ResizeToMainScreen()
        With Me
            .Height = AppState.MainMenuForm.pubMainScreen.Bounds.Height - 60
            .Width = AppState.MainMenuForm.pubMainScreen.Bounds.Width
            Select Case .Width
                Case Is > 1500
                    .Width = 1500
            End Select
            Dim ret As Drawing.Rectangle = AppUtilities.PositionForm(Me, 0, 0, True)
        End With
    End Sub

    ''' <summary>
    ''' Items 2 and 4 are reset on every call. Items 3, 5, 6 and 8 get their hints only when the
    ''' grid's string-table name is the focused control, and are cleared otherwise.
    ''' ActiveControl.Name is read without a Nothing check, so a control must have focus when this
    ''' runs.
    ''' </summary>
    Private Sub UpdateStatusBar()
        'STATUS BAR
        StatusBar1.Items(2).Text = StringTable.GetString2(86594)
        StatusBar1.Items(4).Text = StringTable.GetString2(58548)


        Select Case Me.ActiveControl.Name
            Case StringTable.GetString2(26644)
                StatusBar1.Items(8).Text = StringTable.GetString2(221132)
                StatusBar1.Items(3).Text = StringTable.GetString2(221184)
            Case Else
                StatusBar1.Items(8).Text = ""
                StatusBar1.Items(3).Text = ""
        End Select
        'STATUS BAR E COMANDO PER AGGIUNGERE PANEL
        Select Case Me.ActiveControl.Name
            Case StringTable.GetString2(26644)
                StatusBar1.Items(5).Text = StringTable.GetString2(60502)
            Case Else
                StatusBar1.Items(5).Text = ""
        End Select

        'STATUS BAR E COMANDO PER RIMUOVERE RIGA
        Select Case Me.ActiveControl.Name
            Case StringTable.GetString2(26644)
                StatusBar1.Items(6).Text = StringTable.GetString2(60586)
            Case Else
                StatusBar1.Items(6).Text = ""
        End Select

        'DISPLAY CODICE RICERCA IN PRESENZA DI CODICE A BARRE
        If (Me.ActiveControl.Name = StringTable.GetString2(26644) _
                    And flexFatture.ColHidden(11) = False _
                    And flexFatture.Col = 11) Then
            ' When the grid has focus, column 11 is visible and current, item 2's earlier text is
            ' replaced with the search-code hint.
            StatusBar1.Items(2).Text = StringTable.GetString2(93648)
        End If
    End Sub

End Class
End Namespace
