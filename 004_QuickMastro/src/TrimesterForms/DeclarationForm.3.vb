' Fills and totals the quarterly (gridTRIM1–5) and monthly (gridVP1–12) grids of this form from
' two Apollo work areas. Each grid is addressed by fixed TextMatrix cells that hold two-decimal
' text. FillGridRows writes one grid per period index and then calls RecalculateTotals2 on it.
' UpdateTotals reads those same cells back from the monthly grids, adds them, and writes the sums
' into a quarterly grid. GetNextNumber opens the print-number file and returns the next five-digit
' number.
Imports Apollo
Imports Data
Imports Formatting
Imports SessionState

Namespace TrimesterForms
Partial Friend Class DeclarationForm
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Adds four cells, (0,3), (1,5), (2,3) and (3,5), from up to three monthly grids chosen by
    ''' _codeFormatA. It writes the sums into the matching cells of the quarterly grid chosen by
    ''' _codeFormatB, then lets RecalculateTotals2 redo that grid's dependent rows.
    ''' </summary>
    Private Sub UpdateTotals()
        Dim drHeader As UC_FLEXGRID.UC_DataGridView

        ' Each check overwrites the previous one, so the last "S" among positions 1–5 picks the
        ' target grid. If there is no "S", drHeader stays Nothing and the method exits without
        ' touching any grid.
        If Mid$(_codeFormatB, 1, 1) = "S" Then drHeader = gridTRIM1
        If Mid$(_codeFormatB, 2, 1) = "S" Then drHeader = gridTRIM2
        If Mid$(_codeFormatB, 3, 1) = "S" Then drHeader = gridTRIM3
        If Mid$(_codeFormatB, 4, 1) = "S" Then drHeader = gridTRIM4
        If Mid$(_codeFormatB, 5, 1) = "S" Then
            drHeader = gridTRIM5
        End If
        If drHeader Is Nothing Then Exit Sub

        Dim dr1 As UC_FLEXGRID.UC_DataGridView
        Dim dr2 As UC_FLEXGRID.UC_DataGridView
        Dim dr3 As UC_FLEXGRID.UC_DataGridView
        Dim T1M, T2M, T3M, T4M As Decimal
        T1M = 0 : T2M = 0 : T3M = 0 : T4M = 0
        Dim T1 = False : Dim T2 = False : Dim T3 = False
        ' Positions map onto three slots by position modulo 3, and a later "S" replaces an earlier
        ' one in the same slot. For example, "SSSS" gives dr1=gridVP4, dr2=gridVP2 and
        ' dr3=gridVP3, so gridVP1 is not summed.
        If Mid$(_codeFormatA, 1, 1) = "S" Then dr1 = gridVP1 : T1 = True
        If Mid$(_codeFormatA, 2, 1) = "S" Then dr2 = gridVP2 : T2 = True
        If Mid$(_codeFormatA, 3, 1) = "S" Then dr3 = gridVP3 : T3 = True
        If Mid$(_codeFormatA, 4, 1) = "S" Then dr1 = gridVP4 : T1 = True
        If Mid$(_codeFormatA, 5, 1) = "S" Then dr2 = gridVP5 : T2 = True
        If Mid$(_codeFormatA, 6, 1) = "S" Then dr3 = gridVP6 : T3 = True
        If Mid$(_codeFormatA, 7, 1) = "S" Then dr1 = gridVP7 : T1 = True
        If Mid$(_codeFormatA, 8, 1) = "S" Then dr2 = gridVP8 : T2 = True
        If Mid$(_codeFormatA, 9, 1) = "S" Then dr3 = gridVP9 : T3 = True
        If Mid$(_codeFormatA, 10, 1) = "S" Then dr1 = gridVP10 : T1 = True
        If Mid$(_codeFormatA, 11, 1) = "S" Then dr2 = gridVP11 : T2 = True
        If Mid$(_codeFormatA, 12, 1) = "S" Then dr3 = gridVP12 : T3 = True

        ' Group separators are stripped before Val parses each cell. A blank cell parses as 0, so
        ' an empty month adds nothing to the sum.
        If T1 Then
            T1M = T1M + Val(AmountFormatter.RemoveGroupSeparator((dr1.TextMatrix(0, 3))))
            T2M = T2M + Val(AmountFormatter.RemoveGroupSeparator((dr1.TextMatrix(1, 5))))
            T3M = T3M + Val(AmountFormatter.RemoveGroupSeparator((dr1.TextMatrix(2, 3))))
            T4M = T4M + Val(AmountFormatter.RemoveGroupSeparator((dr1.TextMatrix(3, 5))))
        End If

        If T2 Then
            T1M = T1M + Val(AmountFormatter.RemoveGroupSeparator((dr2.TextMatrix(0, 3))))
            T2M = T2M + Val(AmountFormatter.RemoveGroupSeparator((dr2.TextMatrix(1, 5))))
            T3M = T3M + Val(AmountFormatter.RemoveGroupSeparator((dr2.TextMatrix(2, 3))))
            T4M = T4M + Val(AmountFormatter.RemoveGroupSeparator((dr2.TextMatrix(3, 5))))
        End If

        If T3 Then
            T1M = T1M + Val(AmountFormatter.RemoveGroupSeparator((dr3.TextMatrix(0, 3))))
            T2M = T2M + Val(AmountFormatter.RemoveGroupSeparator((dr3.TextMatrix(1, 5))))
            T3M = T3M + Val(AmountFormatter.RemoveGroupSeparator((dr3.TextMatrix(2, 3))))
            T4M = T4M + Val(AmountFormatter.RemoveGroupSeparator((dr3.TextMatrix(3, 5))))
        End If

        ' The sums are written back into the same four cell positions they were read from.
        With drHeader
            .TextMatrix(0, 3) = AmountFormatter.FormatDecimal(T1M, 2)
            .TextMatrix(1, 5) = AmountFormatter.FormatDecimal(T2M, 2)
            .TextMatrix(2, 3) = AmountFormatter.FormatDecimal(T3M, 2)
            .TextMatrix(3, 5) = AmountFormatter.FormatDecimal(T4M, 2)
        End With

        Call RecalculateTotals2(drHeader)
    End Sub

    ''' <summary>
    ''' Loops the period index from iniM to finM. For each index it loads figures from two Apollo
    ''' work areas, formats them to two decimals, and writes them into one grid chosen by TipoCont:
    ''' "C" picks the quarterly grids and "S" picks the monthly grids. Each filled grid is then
    ''' passed to RecalculateTotals2.
    ''' </summary>
    Private Function FillGridRows(ByVal iniM As Integer, ByVal finM As Integer, ByVal TipoCont As String) As String
        Dim drHeader As UC_FLEXGRID.UC_DataGridView
        Dim IvaCassaConT As String
        Dim nMese As Integer

        For iniA As Integer = iniM To finM

            Dim dr As String
            Dim dr2 As String
            Dim dr1 As String
            Dim dr1p As String

            Dim iniCred As String
            Dim finCred As String
            Dim iniCredP As String

            ' These strings are reset on every pass, so when the first record read hits Eof, the
            ' matching cells are written as blanks.
            dr = "" : dr2 = "" : dr1 = "" : dr1p = ""
            iniCred = "" : finCred = "" : iniCredP = ""

            ApolloAPI.sx_Select(BatchRunner.ReportExtraColumnAAArea)
            ' Records in this area are offset by one from the period index, so index 1 reads
            ' record 2.
            ApolloAPI.sx_Go(iniA + 1)
            If ApolloAPI.sx_Eof() = 0 Then
                Dim [TRY] As Decimal
                Dim TRM As Decimal
                Dim T1M As Decimal
                Dim T2M As Decimal
                Dim TFinM As Decimal
                Dim TFin As Decimal
                Dim UltConT As Decimal
                Dim IncP As Decimal
                Dim TargetC As Decimal
                Dim DebC As Decimal
                Dim CredC As Decimal
                Dim CredCP As Decimal
                Dim DebCP As Decimal
                Dim ImpExtra As Decimal
                Dim SaldoC As Decimal

                [TRY] = ApolloAPI.sx_GetDouble("Impteresercom")
                TRM = ApolloAPI.sx_GetDouble("Impterzomni2")
                T1M = ApolloAPI.sx_GetDouble("Impterzomed1")
                T2M = ApolloAPI.sx_GetDouble("Impterzomed2")
                TFinM = ApolloAPI.sx_GetDouble("Impterzomfin")
                TFin = ApolloAPI.sx_GetDouble("Impteresercpre")
                UltConT = ApolloAPI.sx_GetDouble("Impfinevidmcc")
                IncP = ApolloAPI.sx_GetDouble("Impincpre")
                TargetC = ApolloAPI.sx_GetDouble("Impiva")
                DebC = ApolloAPI.sx_GetDouble("Impdebiva")
                CredC = ApolloAPI.sx_GetDouble("Impcreiva")
                CredCP = ApolloAPI.sx_GetDouble("Imptargetiva")
                DebCP = ApolloAPI.sx_GetDouble("Impdebivanoev")
                ImpExtra = ApolloAPI.sx_GetDouble("")

                ' The balance goes to exactly one of two cells in row 4. For example, 100 − 150 =
                ' −50 leaves column 3 blank and writes "50.00" (in the formatter's style) to
                ' column 5, while a zero balance goes to column 3.
                SaldoC = CredC - CredCP

                If SaldoC >= 0 Then
                    iniCred = AmountFormatter.FormatDecimal(SaldoC, 2)
                    finCred = ""
                Else
                    iniCred = ""
                    finCred = AmountFormatter.FormatDecimal(SaldoC * -1, 2)
                End If

                dr = AmountFormatter.FormatDecimal([TRY], 2)
                dr1 = AmountFormatter.FormatDecimal(TFin, 2)
                dr2 = AmountFormatter.FormatDecimal(CredC, 2)
                dr1p = AmountFormatter.FormatDecimal(CredCP, 2)
            End If

            ' For quarters, nMese is the quarter's last month, so quarter 2 reads record 6 from
            ' the second area below.
            If TipoCont = "C" Then
                Select Case iniA
                    Case 1 : drHeader = gridTRIM1
                    Case 2 : drHeader = gridTRIM2
                    Case 3 : drHeader = gridTRIM3
                    Case 4 : drHeader = gridTRIM4
                End Select

                nMese = iniA * 3
            End If

            ' For monthly grids, nMese is the month index itself.
            If TipoCont = "S" Then
                Select Case iniA
                    Case 1 : drHeader = gridVP1
                    Case 2 : drHeader = gridVP2
                    Case 3 : drHeader = gridVP3
                    Case 4 : drHeader = gridVP4
                    Case 5 : drHeader = gridVP5
                    Case 6 : drHeader = gridVP6
                    Case 7 : drHeader = gridVP7
                    Case 8 : drHeader = gridVP8
                    Case 9 : drHeader = gridVP9
                    Case 10 : drHeader = gridVP10
                    Case 11 : drHeader = gridVP11
                    Case 12 : drHeader = gridVP12
                End Select

                nMese = iniA
            End If

            Dim nDebC As Decimal
            Dim DebCarichiTrim As Decimal
            Dim CredCarichiTrim As Decimal
            Dim VersPrec As Decimal
            Dim CarichiTrimPrec As Decimal
            Dim DebitoRatImpNetto As Decimal
            Dim VersCorr As Decimal
            Dim codTributo As String = ""

            ' This second area is read at nMese whatever the outcome of the first read.
            ' ImpTargetCarichiMese is read twice, into nDebC and into DebitoRatImpNetto.
            ApolloAPI.sx_Select(BatchRunner.LastIndexFourth)
            ApolloAPI.sx_Go(nMese)
            codTributo = ApolloAPI.sx_GetString("CodTributo")
            CarichiTrimPrec = ApolloAPI.sx_GetDouble("Impultiincsosp")
            CredCarichiTrim = ApolloAPI.sx_GetDouble("ImpcreditoCarichiMese")
            nDebC = ApolloAPI.sx_GetDouble("ImpTargetCarichiMese")
            VersPrec = ApolloAPI.sx_GetDouble("ImpdebvecchRat")
            DebCarichiTrim = ApolloAPI.sx_GetDouble("ImpDebCompensare")
            DebitoRatImpNetto = ApolloAPI.sx_GetDouble("ImpTargetCarichiMese")
            VersCorr = ApolloAPI.sx_GetDouble("")

            ' A negative carry-over is never shown in its own column. Its absolute value goes to
            ' iniCredP only when it is below AppState.PageMarginInches, and the carry is then
            ' treated as zero in later cells.
            If CarichiTrimPrec < 0 Then 'Lo trasformo perchè la colonna prevede solo valori positivi
                If Math.Abs(CarichiTrimPrec) < AppState.PageMarginInches Then iniCredP = AmountFormatter.FormatDecimal(Math.Abs(CarichiTrimPrec), 2)
                CarichiTrimPrec = 0
            End If

            Dim EPPMieVersImpCPrec As String
            Dim EPPMieVersImp As String

            EPPMieVersImpCPrec = AmountFormatter.FormatDecimal(DebitoRatImpNetto, 2)
            EPPMieVersImp = AmountFormatter.FormatDecimal(VersCorr, 2)

            Dim EPPMieVersImpNeg As String
            EPPMieVersImpNeg = AmountFormatter.FormatDecimal(DebCarichiTrim * -1, 2)

            Dim finCredTotP As String
            finCredTotP = AmountFormatter.FormatDecimal(CarichiTrimPrec, 2)

            Dim finCredTot As String
            finCredTot = AmountFormatter.FormatDecimal(CredCarichiTrim, 2)

            Dim EPPMieVersImpCarichiTrim As String
            EPPMieVersImpCarichiTrim = AmountFormatter.FormatDecimal(VersPrec, 2)

            ' For these period indexes, cell (5,3) is left with whatever it already held. In the
            ' alternate layout the indexes are 1, 4 and 5; otherwise they are 1 and 12.
            Dim SkipCredP As Boolean = False
            If _isAlternateLayout = True Then
                If iniA = 1 Or iniA = 4 Or iniA = 5 Then SkipCredP = True
            Else
                If iniA = 1 Or iniA = 12 Then SkipCredP = True
            End If

            With drHeader
                .TextMatrix(0, 3) = dr
                .TextMatrix(1, 5) = dr1
                .TextMatrix(2, 3) = dr2
                .TextMatrix(3, 5) = dr1p
                .TextMatrix(4, 3) = iniCred
                .TextMatrix(4, 5) = finCred
                If Not SkipCredP Then .TextMatrix(5, 3) = iniCredP

                .TextMatrix(7, 5) = finCredTot
                .TextMatrix(8, 5) = EPPMieVersImp
                .TextMatrix(9, 5) = EPPMieVersImpCPrec

                ' Quarterly grids show the negated DebCarichiTrim in (10,3). Quarter 4 instead
                ' blanks (10,3), puts VersPrec in (11,5), and appends two highlighted rows.
                ' Because those rows are added on every call for quarter 4, the grid's RowCount
                ' grows each time.
                If TipoCont = "C" Then
                    .TextMatrix(10, 3) = EPPMieVersImpNeg
                    If iniA = 4 Then .TextMatrix(11, 5) = EPPMieVersImpCarichiTrim
                    If iniA = 4 Then
                        .TextMatrix(10, 3) = ""
                        .AddItem(vbNullString, -1)
                        .AddItem(vbNullString, -1)

                        .CellFont(.RowCount - 2, 2, .RowCount - 1, 2, 7) = FontStyle.Regular
                        .CellBack(.RowCount - 2, 0, .RowCount - 1, .ColumnCount - 1) = _highlightColor
                    End If
                    .TextMatrix(10, 5) = "E. SPORTIVO"
                    ' The label cell takes its back colour from gridTRIM5's row header style, so
                    ' it matches that grid's headers.
                    .CellBack(10, 5, 10, 5) = CType(gridTRIM5, DataGridView).RowHeadersDefaultCellStyle.BackColor
                    .CellAlign(10, 5, 10, 5) = DataGridViewContentAlignment.MiddleCenter
                Else
                    ' Among monthly grids, only month 12 gets the tax code and VersPrec in row 11.
                    If iniA = 12 Then
                        .TextMatrix(11, 3) = codTributo
                        .TextMatrix(11, 5) = EPPMieVersImpCarichiTrim
                    End If
                End If

                ' Index 1 replaces the (7,5) value written above with carry-over plus
                ' CredCarichiTrim and leaves (6,5) untouched. Every other index puts the
                ' carry-over alone in (6,5).
                If iniA = 1 Then
                    finCredTotP = AmountFormatter.FormatDecimal(CarichiTrimPrec + CredCarichiTrim, 2)
                    .TextMatrix(7, 5) = finCredTotP
                Else
                    finCredTotP = AmountFormatter.FormatDecimal(CarichiTrimPrec, 2)
                    .TextMatrix(6, 5) = finCredTotP
                End If
            End With

            ' Totals are recalculated after each grid is filled, so a range of indexes updates
            ' every grid in the range.
            Call RecalculateTotals2(drHeader)

        Next

        FillGridRows = IvaCassaConT
    End Function

    ''' <summary>
    ''' Opens the print-number file for AppState.CustomerCode, orders it by the "Numero" tag, and
    ''' returns the last NumeroStampa plus one, formatted to five digits.
    ''' </summary>
    Private Function GetNextNumber(ByVal NUMERO_STAMPA__Var As String) As String
        Dim nMax As Integer
        nMax = BatchRunner.TryOpenUniqueFile(AppState.CustomerCode, "", "|")

        ApolloAPI.sx_SetOrder(ApolloAPI.sx_TagArea("Numero"))
        ' When the file has no records, the argument passed in is returned unchanged.
        If ApolloAPI.sx_Count() > 0 Then
            ApolloAPI.sx_GoBottom()
            ' The bottom record in "Numero" order supplies the base value. For example, "00041"
            ' gives Val 41, then 42, then "00042".
            NUMERO_STAMPA__Var = (Val(ApolloAPI.sx_GetString("NumeroStampa")) + 1).ToString("00000")
        End If
        ' The work area is closed on both paths before the result is returned.
        ApolloAPI.sx_Close()

        GetNextNumber = NUMERO_STAMPA__Var
    End Function
End Class
End Namespace
