' Recomputes the invoice totals from the rows of the flexFatture grid and shows them in four
' textboxes. When the matching control is active, the edited cell is first normalized by its
' column: column 6 goes through a VAT rate picker, and columns 2, 4 and 5 are reformatted as
' decimals. Each non-empty row then gets a line total from its price (column 4), multiplier
' (column 2) and discount (column 11 or 12). Its VAT rate comes either from column 6 directly or
' from a table seek, and the line is added to either the taxable or the non-taxable sum. tabCodici
' must be filled before the method runs, and the seek reopens and closes the Apollo area for each
' row that needs it.
Namespace QuickMastro
Partial Public Class frm_FT_Add_OrdiniRicorrenti
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Read as a two-dimensional table: index 1 of the first dimension holds codes matched against
    ''' column 6, and index 2 holds a flag. It must be sized to at least (2, 100) before the totals
    ''' loop runs, or the indexing throws.
    ''' </summary>
    Private tabCodici(,) As String
    ''' <summary>
    ''' The four totals boxes are overwritten at the end of every recalculation, so any text typed
    ''' into them does not survive the next call.
    ''' </summary>
    Public WithEvents txtTotFattura As mrTextbox.mrTextbox
    Public WithEvents txtIVA As mrTextbox.mrTextbox
    Public WithEvents txtNonImponibile As mrTextbox.mrTextbox
    Public WithEvents txtImponibile As mrTextbox.mrTextbox


    ''' <summary>
    ''' Nothing runs while IsInitializing is set. Every accumulator is reset before the row loop, so
    ''' each call recomputes the totals from scratch.
    ''' </summary>
    Private Sub RecalculateInvoiceTotals()
        Dim TMP As String
        Dim strCalcolo As String
        Dim cod As String
        Dim DESC As String
        Dim dblImponibileScont As Double
        Dim Imponibile As Decimal
        Dim NONImponibile As Decimal
        Dim Iva As Decimal
        Dim STREURO As String
        Dim StrPrezzo2 As String
        Dim TOTSPESETRASP As Decimal
        Dim CSPES1 As Decimal
        Dim ImportoTotFatt As Decimal
        Dim strCalcolo2 As String

        If Not IsInitializing Then

            cod = ""
            With flexFatture

                DESC = ""

                Dim PercSconto As Decimal
                Dim ImpNONSplit As Decimal
                Dim IMP1 As Decimal
                Dim ivaCod As String
                Dim ivaAliq As String
                Dim ivaDesc As String
                Dim PREZZOSCONT As Decimal
                Dim PREZZOSCONT1 As Decimal
                Dim TOTSCONTI1 As Decimal
                Dim ValMerce As Decimal
                Dim TOTIMPCPA1 As Decimal
                Dim Totalefattura As Decimal

                ' Per-cell reformatting happens only when the active control's name equals the
                ' stored name. Otherwise the method goes straight to the totals loop.
                If Me.ActiveControl.Name = Resources2.StringTable.GetString2(30504) Then
                    ' .Col and .Row are only the fallback; when a CurrentCell exists, its indices
                    ' decide which column's rules apply.
                    Dim X, Y As Integer
                    X = .Col
                    Y = .Row
                    If .CurrentCell IsNot Nothing Then
                        X = .CurrentCell.ColumnIndex
                        Y = .CurrentCell.RowIndex
                    End If
                    If X = 0 Then
                        ' Row 0 is excluded, so selecting column 0 on the first row never triggers
                        ' SelectAndFillRow.
                        If Y > 0 And Not IsInitializing Then SelectAndFillRow(Y, False)
                    End If
                    ' Rows whose column 0 holds the marker string skip all cell editing. The
                    ' totals loop later treats them separately.
                    If Trim(flexFatture.TextMatrix(Y, 0)) <> Trim(Resources2.StringTable.GetString2(30530)) Then

                        If X = 6 Then

                            Dim TMP4 As String
                            Dim FORMXML As App.VatDetails.VatRateForm

                            TMP4 = .TextMatrix(Y, X)

                            TMP4 = Replace(TMP4, Resources2.StringTable.GetString2(1308), Resources2.StringTable.GetString2(480))


                            ' The description is preset to a sentinel before PopulateForm. If
                            ' PopulateForm leaves it unchanged, the dialog is shown. Otherwise the
                            ' looked-up code and description are taken without any user input.
                            FORMXML = New App.VatDetails.VatRateForm
                            FORMXML.SelectedCode = Trim(TMP4)
                            FORMXML.SelectedDescription = Resources2.StringTable.GetString2(30560)
                            FORMXML.PopulateForm()
                            If FORMXML.SelectedDescription = Resources2.StringTable.GetString2(30560) Then FORMXML.ShowDialog()

                            cod = FORMXML.SelectedCode
                            DESC = FORMXML.SelectedDescription

                            ' The chosen code goes into column 6 and its description into column
                            ' 7, next to it.
                            flexFatture.TextMatrix(Y, X) = cod
                            .TextMatrix(Y, X + 1) = DESC


                            ' The nested call recomputes everything with the new code already in
                            ' the cell. This call then continues into the same totals loop
                            ' afterwards.
                            RecalculateInvoiceTotals()

                        End If


                        If X = 4 Then

                            ' Column 4 is rounded to SessionState.AppState.PaymentTermsDays
                            ' decimals. The same precision is used when the price is rewritten in
                            ' the loop below.
                            TMP = Formatting.AmountFormatter.RoundToDecimals(flexFatture.TextMatrix(Y, X), CShort(SessionState.AppState.PaymentTermsDays))
                            ' Val stops at the first character it cannot parse and accepts only a
                            ' period as the decimal point. The text is therefore converted after
                            ' normalizing or rounding.
                            TMP = CStr(Val(TMP))

                            Calculation.DecimalFieldFormatter.FormatDecimalField(TMP, strCalcolo, 15, CShort(SessionState.AppState.PaymentTermsDays))
                            flexFatture.TextMatrix(Y, X) = strCalcolo

                        End If

                        If X = 5 Then

                            TMP = Formatting.AmountFormatter.NormalizeDecimalText(flexFatture.TextMatrix(Y, X))
                            TMP = CStr(Val(TMP))

                            ' Column 5 is always shown with 2 decimals in a 15-character field.
                            ' The loop below rewrites it anyway with the computed line total.
                            Calculation.DecimalFieldFormatter.FormatDecimalField(TMP, strCalcolo, 15, 2)
                            flexFatture.TextMatrix(Y, X) = strCalcolo

                        End If

                        If X = 2 Then
                            TMP = Formatting.AmountFormatter.NormalizeDecimalText(flexFatture.TextMatrix(Y, X))
                            strCalcolo = Formatting.AmountFormatter.FormatDecimal(CDec(Val(TMP)), 2)

                            flexFatture.TextMatrix(Y, X) = strCalcolo

                        End If

                    End If

                End If

                dblImponibileScont = 0
                Imponibile = 0
                NONImponibile = 0
                Iva = 0
                STREURO = Resources2.StringTable.GetString2(480)
                StrPrezzo2 = Resources2.StringTable.GetString2(480)
                TOTSPESETRASP = 0
                CSPES1 = 0
                ImportoTotFatt = 0
                PercSconto = 0
                ImpNONSplit = 0
                IMP1 = 0
                ivaCod = ""
                ivaAliq = ""
                ivaDesc = ""

                ' Rows with an empty column 0 contribute nothing. Only the marker check further
                ' down can still touch them.
                For row As Integer = 0 To .RowCount - 1

                    If Len(Trim(.TextMatrix(row, 0))) > 0 Then

                        ' Column 4 acts as the unit price and column 2 as the multiplier. With
                        ' price 10 and column 2 equal to 3, the line total before any discount is
                        ' 30.
                        Dim PREZZOperqty As Decimal = CDec(Val(Formatting.AmountFormatter.RoundToDecimals(.TextMatrix(row, 4), CShort(SessionState.AppState.PaymentTermsDays))))
                        Dim ImpUnitario As Decimal
                        Dim STRUNMIS As String
                        Dim DDT As String
                        Dim Valore_UM_Primaria As Decimal
                        Dim UMFATT As String
                        Dim P1 As Integer
                        Dim P2 As Integer

                        ImpUnitario = CDec(Val(Formatting.AmountFormatter.NormalizeDecimalText((.TextMatrix(row, 2)))))
                        STRUNMIS = .TextMatrix(row, 3)
                        ' cod first takes the numeric value of the column 6 text, so a plain code
                        ' such as 22 is used directly as a percentage rate. The lookup branch
                        ' below may replace it.
                        cod = CStr(Val(Formatting.AmountFormatter.NormalizeDecimalText(.TextMatrix(row, 6))))
                        DDT = Trim(.TextMatrix(row, 6))
                        Valore_UM_Primaria = CDec(Val(Formatting.AmountFormatter.NormalizeDecimalText(.TextMatrix(row, 13))))

                        If Trim(flexFatture.TextMatrix(row, 0)) <> Trim(Resources2.StringTable.GetString2(30530)) Then

                            ' dblImponibileScont sums the column 2 amounts, scaled by column 13
                            ' when BatchNote matches. Rows whose column 13 equals the excluded
                            ' string are left out of this sum.
                            If Trim(.TextMatrix(row, 13)) <> Resources2.StringTable.GetString2(30566) Then
                                If SessionState.AppState.BatchNote = Resources2.StringTable.GetString2(30576) Then
                                    dblImponibileScont = dblImponibileScont + CDbl(ImpUnitario * Valore_UM_Primaria)
                                Else
                                    dblImponibileScont = dblImponibileScont + CDbl(ImpUnitario)
                                End If
                            End If

                        Else

                            ' For marker rows, column 2 is overwritten and the multiplier is
                            ' zeroed, so their line total becomes 0 whatever price they carry.
                            .TextMatrix(row, 2) = Resources2.StringTable.GetString2(1580)
                            ImpUnitario = 0

                        End If

                        PercSconto = 0
                        UMFATT = UCase(Trim(.TextMatrix(row, 11)))

                        ' When column 11 starts with the given character, the discount percentage
                        ' is read from column 12. Otherwise column 11 itself is parsed as the
                        ' percentage.
                        If Mid(UMFATT, 1, 1) = Resources2.StringTable.GetString2(106) Then
                            PercSconto = CDec(Val(.TextMatrix(row, 12)))
                        Else
                            PercSconto = CDec(Val(Formatting.AmountFormatter.NormalizeDecimalText(.TextMatrix(row, 11))))
                        End If

                        Dim lngBlocco As Long
                        ' Codes in column 6 that start with the given prefix are not rates
                        ' themselves. They are resolved by seeking DDT in the reopened table, and
                        ' the seek reads code, rate and description.
                        If Mid(DDT, 1, 1) = Resources2.StringTable.GetString2(46) Then

                            Global.Data.BatchRunner.OpenReportDateColumnTable("", True)
                            Apollo.ApolloAPI.sx_SetOrder(Apollo.ApolloAPI.sx_TagArea(Resources2.StringTable.GetString2(30080)))
                            ivaCod = ""
                            ivaAliq = ""
                            ivaDesc = ""
                            If Apollo.ApolloAPI.sx_Seek(DDT) <> 0 Then
                                ivaCod = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(30584)).Trim()
                                ivaAliq = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(30608)).Trim()
                                ivaDesc = Apollo.ApolloAPI.sx_GetString(Resources2.StringTable.GetString2(30632)).Trim()
                            Else
                                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(30654) & DDT & Resources2.StringTable.GetString2(30744), MsgBoxStyle.Exclamation, Resources2.StringTable.GetString2(1720))
                                ' A failed seek shows a message and sets a fallback code. ivaAliq
                                ' stays empty, so the later Val yields 0 and the line counts as
                                ' non-taxable.
                                ivaCod = Resources2.StringTable.GetString2(30804)
                            End If
                            ' The area is closed after every lookup, so each flagged row reopens
                            ' it through OpenReportDateColumnTable and sx_SetOrder.
                            Apollo.ApolloAPI.sx_Close()

                            lngBlocco = 0
                            ' Each register number from 1 to 4 is tied to one session flag. When
                            ' the flag for the current pubNUMREGISTRO is off, the looked-up rate
                            ' is refused, cod becomes 0 and columns 6 and 7 are cleared.
                            If Not SessionState.AppState.IsMultiSelect And pubNUMREGISTRO = 1 Then lngBlocco = 1
                            If Not SessionState.AppState.IsSearchEnabled And pubNUMREGISTRO = 2 Then lngBlocco = 1
                            If Not SessionState.AppState.AllowDelete And pubNUMREGISTRO = 3 Then lngBlocco = 1
                            If Not SessionState.AppState.AllowCreate And pubNUMREGISTRO = 4 Then lngBlocco = 1

                            If lngBlocco = 1 Then
                                MsgBoxOverrides.MsgBox(Resources2.StringTable.GetString2(30818), MsgBoxStyle.Information, Resources2.StringTable.GetString2(1720))
                                cod = CStr(0)
                                DESC = ""
                                flexFatture.TextMatrix(row, 6) = ""
                                flexFatture.TextMatrix(row, 7) = ""
                            Else
                                cod = CStr(Val(ivaAliq))
                            End If

                        End If

                        ' The column 13 factor is applied here for the line total as well, not
                        ' just for dblImponibileScont.
                        If SessionState.AppState.BatchNote = Resources2.StringTable.GetString2(30576) Then ImpUnitario = ImpUnitario * Valore_UM_Primaria

                        If PercSconto <> 0 Then

                            ' The discount is taken per unit and rounded to 6 decimals before it
                            ' is multiplied. For example, price 10 with 20% gives a discount of 2
                            ' and a net price of 8, and with a multiplier of 3 the line total is
                            ' 24. IMP1 collects the discount amounts and ImpNONSplit the
                            ' undiscounted totals.
                            PREZZOSCONT = Math.Round(PREZZOperqty * PercSconto / 100, 6)
                            PREZZOSCONT1 = PREZZOperqty - PREZZOSCONT


                            TOTSCONTI1 = CDbl(Format(PREZZOSCONT1 * ImpUnitario, Resources2.StringTable.GetString2(31134)))
                            IMP1 = IMP1 + CDbl(Format(PREZZOSCONT * ImpUnitario, Resources2.StringTable.GetString2(31134)))
                            ImpNONSplit = ImpNONSplit + CDbl(Format(PREZZOperqty * ImpUnitario, Resources2.StringTable.GetString2(31134)))
                        Else
                            TOTSCONTI1 = CDbl(Format(PREZZOperqty * ImpUnitario, Resources2.StringTable.GetString2(31134)))
                        End If


                        ' Only slots 1 to 100 are scanned, and the scan stops at the first match.
                        ' A match is either equal text or, when DDT is numeric and non-zero, an
                        ' equal numeric value, so 05 matches 5.
                        For RIG1 As Integer = 1 To 100
                            Dim Trovato As Boolean = False
                            If Val(DDT) <> 0 Then
                                If Val(DDT) = Val(tabCodici(1, RIG1)) Then Trovato = True
                            End If
                            If tabCodici(1, RIG1) = DDT Or Trovato Then

                                If tabCodici(2, RIG1) = Resources2.StringTable.GetString2(106) Then ImportoTotFatt = ImportoTotFatt + TOTSCONTI1
                                Exit For
                            End If
                        Next


                        ' A rate above zero makes the line taxable. A zero or negative rate,
                        ' including one set by a failed lookup or a blocked register, sends it to
                        ' NONImponibile.
                        If CDbl(cod) > 0 Then

                            Imponibile = Imponibile + TOTSCONTI1
                            Dim DBSCMERCE As Decimal
                            ' Rate times amount is truncated, not rounded, to one decimal before
                            ' dividing by 100. For rate 22 on 24.37, the product 536.14 becomes
                            ' 536.1 and then 5.361, before the format string and RoundAmount are
                            ' applied.
                            DBSCMERCE = CDec(Fix(CDbl(cod) * CDbl(TOTSCONTI1) * 10))
                            DBSCMERCE = DBSCMERCE / 10
                            Dim DBSCMERCE1 As Decimal
                            DBSCMERCE1 = CDbl(Format(DBSCMERCE / 100, Resources2.StringTable.GetString2(31146)))
                            ValMerce = AmountTools.AppHelpers.RoundAmount(DBSCMERCE1)
                            Iva = Iva + ValMerce

                            Calculation.DecimalFieldFormatter.FormatDecimalField(ValMerce, strCalcolo2, 15, 2)

                            ' Column 6 is rewritten only for plain codes; prefixed lookup codes
                            ' stay as typed. Column 7 always receives the line's VAT amount.
                            If Mid(DDT, 1, 1) <> Resources2.StringTable.GetString2(46) Then .TextMatrix(row, 6) = DDT
                            .TextMatrix(row, 7) = strCalcolo2

                        Else
                            NONImponibile = NONImponibile + TOTSCONTI1
                        End If

                        ' Non-zero flags in columns 9 and 10 add the line total to TOTSPESETRASP
                        ' and CSPES1 respectively.
                        P1 = CInt(Val(flexFatture.TextMatrix(row, 9)))
                        If P1 <> 0 Then TOTSPESETRASP = TOTSPESETRASP + TOTSCONTI1

                        P2 = CInt(Val(flexFatture.TextMatrix(row, 10)))
                        If P2 <> 0 Then CSPES1 = CSPES1 + TOTSCONTI1

                        Calculation.DecimalFieldFormatter.FormatDecimalField(PREZZOperqty, StrPrezzo2, 15, CShort(SessionState.AppState.PaymentTermsDays))
                        .TextMatrix(row, 4) = StrPrezzo2

                        Calculation.DecimalFieldFormatter.FormatDecimalField(TOTSCONTI1, STREURO, 15, 2)
                        .TextMatrix(row, 5) = STREURO

                    End If

                    ' Rows marked with either string in column 0 get columns 14 to 18 reset,
                    ' whether or not the row had content.
                    If Trim(flexFatture.TextMatrix(row, 0)) = Trim(Resources2.StringTable.GetString2(30530)) Or Trim(flexFatture.TextMatrix(row, 0)) = Trim(Resources2.StringTable.GetString2(31160)) Then

                        flexFatture.TextMatrix(row, 14) = Resources2.StringTable.GetString2(480)
                        flexFatture.TextMatrix(row, 15) = Resources2.StringTable.GetString2(480)
                        flexFatture.TextMatrix(row, 16) = Resources2.StringTable.GetString2(480)
                        flexFatture.TextMatrix(row, 17) = Resources2.StringTable.GetString2(480)
                        flexFatture.TextMatrix(row, 18) = Resources2.StringTable.GetString2(480)

                    End If

                Next

                TOTIMPCPA1 = 0
                ' Each partial sum is rounded to 2 decimals before adding. Math.Round rounds
                ' halves to even here, so 0.125 becomes 0.12. The total can therefore differ
                ' slightly from rounding the unrounded sum.
                Totalefattura = CDbl(Format(Math.Round(Imponibile, 2) + Math.Round(NONImponibile, 2) + Math.Round(Iva, 2), Resources2.StringTable.GetString2(31134)))

                ' Each box shows its amount with 2 decimals. The total box shows the sum of the
                ' rounded parts rather than a separately computed grand total.
                txtImponibile.Text = Formatting.AmountFormatter.FormatDecimal(CDbl(Format(Imponibile, Resources2.StringTable.GetString2(31134))), 2)
                txtNonImponibile.Text = Formatting.AmountFormatter.FormatDecimal(CDbl(Format(NONImponibile, Resources2.StringTable.GetString2(31134))), 2)
                txtIVA.Text = Formatting.AmountFormatter.FormatDecimal(CDbl(Format(Iva, Resources2.StringTable.GetString2(31134))), 2)
                txtTotFattura.Text = Formatting.AmountFormatter.FormatDecimal(CDbl(Format(Totalefattura, Resources2.StringTable.GetString2(31134))), 2)
            End With


        End If
    End Sub

End Class
End Namespace
