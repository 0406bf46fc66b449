' Builds a statement grid for one account and, when the period must be split, writes the
' recomputed totals back to the stored records. BuildStatementGrid reads a stored date from record
' 1 and compares it with the requested range. If no split is needed, it runs FillStatementRows
' once. Otherwise it runs FillStatementRows twice, once up to the stored date and once from the
' day after it. It then carries the first pass's totals into the second, calls
' TaxCalculator2.ComputeInvoiceTotals, reads and writes per-period records, and appends summary
' rows to the grid.
Imports Apollo.ApolloAPI
Imports AmountTools
Imports Billing.Tax
Imports Calculations
Imports Data
Imports QuickMastro
Imports Resources2
Imports SessionState

Namespace ApolloGridReports
Partial Module AllocationReport
    ''' <summary>
    ''' DTot1..DTot8 are ByRef running totals that FillStatementRows fills. On the split path they
    ''' are reset, refilled and finally hold the second pass plus ComputeInvoiceTotals results.
    ''' partita starts as the record number used for the lookups and is later replaced by a month
    ''' taken from data. Rows are appended to Grd in order, so callers see the grid exactly as built
    ''' here.
    ''' </summary>
    Public Sub BuildStatementGrid(ByRef Grd As UC_FLEXGRID.UC_DataGridView, partita As String, ByRef DTot1 As Decimal, ByRef DTot2 As Decimal, ByRef DTot3 As Decimal, ByRef DTot4 As Decimal, ByRef DTot5 As Decimal, ByRef DTot6 As Decimal, ByRef DTot7 As Decimal, ByRef DTot8 As Decimal, ByVal Rateo As Boolean, daela As String, data As String, Mode As Integer)
        Dim feeText As String
        Dim sumText As String
        Dim sxIva As Decimal
        Dim Data_To_Print As String
        Dim mDes_ext As String
        Dim debitText As String
        Dim labelText As String
        Dim creditText As String
        Dim vatText4 As String
        Dim mDDoc As String
        Dim ivaText As String
        Dim mDNdoc As String
        Dim mDdsc As String
        Dim mkcK As String
        Dim rateText As String
        Dim amountText2 As String
        Dim amountText1 As String
        Dim balanceText As String
        Dim Filtro As String = ""
        ' Record 1 of the table opened here holds the stored date read below; it must be closed
        ' before FillStatementRows opens its own tables.
        BatchRunner.RunUnorderedBatch("", True)
        sx_Go(1)
        Dim totalText As String
        Dim mCliFor As String
        Dim mLrd As String
        Dim formattedAmount As String
        Dim Tipo As String
        Dim Stampa As String
        Dim blankLine As String
        Dim storedAmount1 As Decimal
        Dim storedAmount2 As Decimal
        Dim vatAmount4 As Decimal
        Dim vatAmount3 As Decimal
        Dim vatAmount2 As Decimal
        Dim vatAmount1 As Decimal
        Dim vatField4 As String
        Dim vatField3 As String
        Dim vatField2 As String
        Dim vatField1 As String
        Dim nextField5 As String
        Dim nextField4 As String
        Dim nextField3 As String
        Dim nextTax As Decimal
        Dim nextField2 As String
        Dim movField5 As String
        Dim movField4 As String
        Dim movField3 As String
        Dim movField2 As String
        Dim movField1 As String
        Dim ratePercent As String
        Dim headerCode As String
        Dim nomeampcm As String
        Dim op46 As Decimal
        Dim mCP As String
        Dim testp As String
        Dim value5 As Decimal
        Dim value4 As Decimal
        Dim value3 As Decimal
        Dim value2 As Decimal
        Dim value1 As Decimal
        Dim rateCount As Decimal
        Dim rateAmount As Decimal
        Dim otherAmount As Decimal
        Dim creditAmount As Decimal
        Dim Protconto0 As Decimal
        Dim progTot3 As Decimal
        Dim progTot2 As Decimal
        Dim sumTot5 As Decimal
        Dim sumTot4 As Decimal
        Dim sumTot3 As Decimal
        Dim sumTot2 As Decimal
        Dim prevTot5 As Decimal
        Dim prevTot4 As Decimal
        Dim prevTot3 As Decimal
        Dim prevTot2 As Decimal
        Dim headerCell As String
        Dim xm As Integer
        Dim tpp As String
        Dim etrf As String
        Dim mrtnc As Integer
        Dim strutturaContoc As String
        Dim IConto As Decimal = CDec(Val(sx_GetString(StringTable.GetString2(425636)).Trim()))
        strutturaContoc = sx_GetString(StringTable.GetString2(425660)).Trim()
        sx_Close()
        ' An empty stored date is replaced by AppState.CurrencySymbol, and the check after the
        ' date tests forces the single-pass path for that value.
        If strutturaContoc = "" Then strutturaContoc = AppState.CurrencySymbol
        Dim Periodicoc As Boolean = False
        mrtnc = 0
        ' Periodicoc ends True when the helper reports 1 for the stored date against data, or the
        ' two strings are equal. If not, it ends True when the helper does not report 1 against
        ' daela and the two strings differ. Only when the second check matches does the range get
        ' split at the stored date.
        DateChecks.IsSecondDateEarlier(strutturaContoc, data, mrtnc)
        If mrtnc = 1 Or strutturaContoc = data Then
            Periodicoc = True
        Else
            mrtnc = 0
            DateChecks.IsSecondDateEarlier(strutturaContoc, daela, mrtnc)
            If mrtnc = 1 Or strutturaContoc = daela Then
                'nessuna operazione
            Else
                Periodicoc = True
            End If
        End If
        If strutturaContoc = AppState.CurrencySymbol Then Periodicoc = True
        Dim ftrf As String
        Dim rtp As Decimal
        Dim rpt As String
        Dim Attivo_Passivo As String
        Dim ImpD As Decimal
        If Periodicoc Then
            ' Single pass: the marker row FillStatementRows appends is kept but its first cell is
            ' overwritten, so the grid carries no split summary.
            FillStatementRows(Grd, partita, DTot1, DTot2, DTot3, DTot4, DTot5, DTot6, DTot7, DTot8, Rateo, daela, data, Mode)
            For xm = 0 To Grd.RowCount - 1
                If Trim(Grd.TextMatrix(xm, 0)) = StringTable.GetString2(1199920) Then
                    Grd.TextMatrix(xm, 0) = StringTable.GetString2(480)
                    Exit For
                End If
            Next
        Else
            ' The original range is kept in etrf/tpp because daela and data are reassigned for
            ' each pass and restored before ComputeInvoiceTotals.
            etrf = daela
            tpp = data
            Grd.AddItem(StringTable.GetString2(480), -1)
            Grd.AddItem(StringTable.GetString2(480), -1)
            Grd.AddItem(StringTable.GetString2(480), -1)
            ' First pass covers daela up to the stored date only.
            data = strutturaContoc
            FillStatementRows(Grd, partita, DTot1, DTot2, DTot3, DTot4, DTot5, DTot6, DTot7, DTot8, Rateo, daela, data, Mode)
            Dim iop As Integer
            Dim x10 As DateFormatter
            ' Truncating at the first marker row drops whatever FillStatementRows added after it,
            ' so the second pass continues directly below the first pass's rows.
            For xm = 0 To Grd.RowCount - 1
                If Trim(Grd.TextMatrix(xm, 0)) = StringTable.GetString2(1199920) Then
                    Grd.RowCount = xm
                    Exit For
                End If
            Next
            Grd.AddItem(StringTable.GetString2(480), -1)
            headerCell = StringTable.GetString2(1199938)
            ' The same header text fills six cells joined by the separator string; StyleGridCells
            ' then left-aligns columns 0 to 5 of row 1.
            Grd.AddItem(headerCell & StringTable.GetString2(11550) & headerCell & StringTable.GetString2(11550) & headerCell & StringTable.GetString2(11550) & headerCell & StringTable.GetString2(11550) & headerCell & StringTable.GetString2(11550) & headerCell, 1)
            AppHelpers.StyleGridCells(Grd, 1, 0, 1, 5, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
            rtp = 0
            ' Record 13 is excluded from this lookup, so rtp stays 0 for it. For other records,
            ' the stored amount is added into DTot3 before that total is saved as prevTot3.
            If Val(partita) <> 13 Then
                BatchRunner.OpenReportCodeColumnTable("", True)
                sx_Go(CInt(Val(partita)))
                rtp = CDec(sx_GetDouble(StringTable.GetString2(787974)))
                sx_Close()
                DTot3 += rtp
            End If
            ' The negated amount is kept as text for the label row built after the write-back,
            ' next to the second pass's value in rpt.
            ftrf = (rtp * (-1)).ToString(StringTable.GetString2(1490))
            ' Totals 2 to 5 of the first pass are saved because all eight are cleared before the
            ' second pass refills them.
            prevTot2 = DTot2
            prevTot3 = DTot3
            prevTot4 = DTot4
            prevTot5 = DTot5
            DTot1 = 0
            DTot2 = 0
            DTot3 = 0
            DTot4 = 0
            DTot5 = 0
            DTot6 = 0
            DTot7 = 0
            DTot8 = 0
            ' Second pass starts the day after the stored date, e.g. a stored date of 31/12 gives
            ' a start of 01/01 of the next year, and ends at the original end date.
            daela = CStr(DateAdd(DateInterval.Day, 1, CDate(strutturaContoc)))
            data = tpp
            FillStatementRows(Grd, partita, DTot1, DTot2, DTot3, DTot4, DTot5, DTot6, DTot7, DTot8, Rateo, daela, data, Mode)
            For xm = 0 To Grd.RowCount - 1
                If Trim(Grd.TextMatrix(xm, 0)) = StringTable.GetString2(1199920) Then
                    Grd.RowCount = xm
                    Exit For
                End If
            Next
            Grd.AddItem(StringTable.GetString2(480), -1)
            rtp = 0
            ' Same lookup as after the first pass; it is repeated because DTot3 was cleared and
            ' must again include the stored amount.
            If Val(partita) <> 13 Then
                BatchRunner.OpenReportCodeColumnTable("", True)
                sx_Go(CInt(Val(partita)))
                rtp = CDec(sx_GetDouble(StringTable.GetString2(787974)))
                sx_Close()
                DTot3 += rtp
            End If
            rpt = (rtp * (-1)).ToString(StringTable.GetString2(1490))
            ' Combined totals are prevTot + second-pass total. For example, prevTot2 100 plus
            ' DTot2 250 gives progTot2 350, which ComputeInvoiceTotals receives and may adjust.
            sumTot2 = prevTot2 + DTot2
            sumTot3 = prevTot3 + DTot3
            sumTot4 = prevTot4 + DTot4
            sumTot5 = prevTot5 + DTot5
            progTot2 = sumTot2
            progTot3 = sumTot3
            storedAmount2 = sumTot4
            storedAmount1 = sumTot5
            ' Every accumulator passed to ComputeInvoiceTotals starts from zero except progTot2
            ' and progTot3, which carry the combined balances.
            Protconto0 = 0
            creditAmount = 0
            DTot8 = 0
            DTot7 = 0
            DTot6 = 0
            DTot1 = 0
            otherAmount = 0
            rateAmount = 0
            rateCount = 0
            value1 = 0
            value2 = 0
            value3 = 0
            value4 = 0
            value5 = 0
            daela = etrf
            data = tpp
            testp = data
            ' partita is replaced by characters 4-5 of the end date, e.g. "15/03/2024" gives "03".
            ' All later sx_Go calls and the checks for 12 use this value.
            partita = Mid(data, 4, 2)
            mCP = ""
            ' The lines after this call read Protconto0, creditAmount, DTot1, DTot6-8, progTot2/3,
            ' rateAmount, rateCount and value1-5 as left by it.
            TaxCalculator2.ComputeInvoiceTotals(partita, Protconto0, creditAmount, DTot8, DTot7, DTot6, DTot1, progTot2, progTot3, otherAmount, rateAmount, rateCount, value1, value2, value3, value4, testp, mCP, value5)
            DTot2 = progTot2
            op46 = 0
            iop = 0
            ' Attivo_Passivo is characters 7-10 of CurrencyCode, and its characters 3-4
            ' (CurrencyCode 9-10) select the file. For example, "ABCDEF1234" gives "1234" and
            ' "34".
            Attivo_Passivo = Mid(AppState.CurrencyCode, 7, 4)
            ' A separate file named from AppState parts is opened when the unit string matches or
            ' the code differs from ClientNote; otherwise the default opener is used. The same
            ' test repeats before each later table access.
            If AppState.UnitOfMeasure = StringTable.GetString2(360) Or Mid(Attivo_Passivo, 3, 2) <> AppState.ClientNote Then
                nomeampcm = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonStopText & Mid(Attivo_Passivo, 3, 2) & StringTable.GetString2(177556)
                ' If the built file does not exist, a critical message is shown and the method
                ' returns. Rows added so far stay in the grid and nothing is written back.
                If Dir(nomeampcm, FileAttribute.Normal) = "" Then
                    MsgBoxOverrides.MsgBox(StringTable.GetString2(331882) & Attivo_Passivo & StringTable.GetString2(1180388), MsgBoxStyle.Critical, StringTable.GetString2(1720))
                    Exit Sub
                End If
                BatchRunner.Setting43 = CShort(BatchRunner.TryOpenUniqueFile(nomeampcm, "", StringTable.GetString2(396)))
                sx_SetOrder(sx_TagArea(StringTable.GetString2(30350)))
            Else
                BatchRunner.ProcessFifthQueue("", True)
            End If
            ' Only the first record of this table is read: headerCode labels the VAT row and
            ' ratePercent drives the fee rows at the end.
            sx_GoTop()
            headerCode = sx_GetString(StringTable.GetString2(389292))
            ratePercent = sx_GetString(StringTable.GetString2(389306))
            sx_Close()
            If AppState.UnitOfMeasure = StringTable.GetString2(360) Or Mid(Attivo_Passivo, 3, 2) <> AppState.ClientNote Then
                nomeampcm = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.FormNoteText & Mid(Attivo_Passivo, 3, 2)
                BatchRunner.LastIndexFourth = CShort(BatchRunner.TryOpenUniqueFile(nomeampcm, "", StringTable.GetString2(396)))
            Else
                BatchRunner.OpenReportCodeColumnTable("", True)
            End If
            ' Fields of the month record are read. For month 12, the next record (13) is read as
            ' well, and op46 feeds the net row shown when DTot8 is negative.
            sx_Go(CInt(Val(partita)))
            movField1 = sx_GetString(StringTable.GetString2(942594))
            movField2 = sx_GetString(StringTable.GetString2(674520))
            movField3 = sx_GetString(StringTable.GetString2(942726))
            movField4 = sx_GetString(StringTable.GetString2(942742))
            movField5 = sx_GetString(StringTable.GetString2(942762))
            If Val(partita) = 12 Then
                op46 = CDec(sx_GetDouble(StringTable.GetString2(753172)))
                sx_Go(13)
                nextField2 = sx_GetString(StringTable.GetString2(674520))
                nextTax = CDec(sx_GetDouble(StringTable.GetString2(753172)))
                nextField3 = sx_GetString(StringTable.GetString2(942726))
                nextField4 = sx_GetString(StringTable.GetString2(942742))
                nextField5 = sx_GetString(StringTable.GetString2(942762))
            End If
            sx_Select(BatchRunner.LastIndexFourth)
            sx_Close()
            Attivo_Passivo = Mid(AppState.CurrencyCode, 7, 4)
            If AppState.UnitOfMeasure = StringTable.GetString2(360) Or Mid(Attivo_Passivo, 3, 2) <> AppState.ClientNote Then
                nomeampcm = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.ButtonGoText & Mid(Attivo_Passivo, 3, 2)
                BatchRunner.FourthCursor = CShort(BatchRunner.TryOpenUniqueFile(nomeampcm, "", StringTable.GetString2(396)))
            Else
                BatchRunner.OpenReportExtraColumnQTable("", True)
            End If
            ' The four amounts read here are printed directly in the summary rows below; the
            ' string fields are not used further.
            sx_Go(CInt(Val(partita)))
            vatField1 = sx_GetString(StringTable.GetString2(1195208))
            vatField2 = sx_GetString(StringTable.GetString2(1195224))
            vatField3 = sx_GetString(StringTable.GetString2(1195240))
            vatField4 = sx_GetString(StringTable.GetString2(1195256))
            vatAmount1 = CDec(sx_GetDouble(StringTable.GetString2(942538)))
            vatAmount2 = CDec(sx_GetDouble(StringTable.GetString2(942552)))
            vatAmount3 = CDec(sx_GetDouble(StringTable.GetString2(942566)))
            vatAmount4 = CDec(sx_GetDouble(StringTable.GetString2(942580)))
            sx_Close()
            Attivo_Passivo = Mid(AppState.CurrencyCode, 7, 4)
            If AppState.UnitOfMeasure = StringTable.GetString2(360) Or Mid(Attivo_Passivo, 3, 2) <> AppState.ClientNote Then
                nomeampcm = AppState.ClientCode & AppState.ClientRegion & AppState.SpacerTwenty & AppState.FormNoteText & Mid(Attivo_Passivo, 3, 2)
                ' This open passes a second argument, unlike the read-only opens above, before
                ' values are put and committed.
                BatchRunner.LastIndexFourth = CShort(BatchRunner.TryOpenUniqueFile(nomeampcm, StringTable.GetString2(70), StringTable.GetString2(396)))
            Else
                BatchRunner.OpenReportCodeColumnTable(StringTable.GetString2(70), True)
            End If
            sx_Go(CInt(Val(partita)))
            ' DTot8 and DTot7 are stored negated while the other totals are stored as computed.
            sx_PutDouble(StringTable.GetString2(787772), CDbl(DTot8 * (-1)))
            sx_PutDouble(StringTable.GetString2(674458), CDbl(DTot7 * (-1)))
            sx_PutDouble(StringTable.GetString2(787790), CDbl(progTot2))
            sx_PutDouble(StringTable.GetString2(787806), CDbl(progTot3))
            sx_PutDouble(StringTable.GetString2(787824), CDbl(storedAmount2))
            sx_PutDouble(StringTable.GetString2(787840), CDbl(storedAmount1))
            sx_PutDouble(StringTable.GetString2(674480), CDbl(DTot6))
            sx_PutDouble(StringTable.GetString2(787856), CDbl(value4))
            sx_PutDouble(StringTable.GetString2(787872), CDbl(value3))
            sx_PutDouble(StringTable.GetString2(787888), CDbl(value1))
            sx_PutDouble(StringTable.GetString2(787908), CDbl(value2))
            sx_PutDouble(StringTable.GetString2(787952), CDbl(value5))
            ' DTot7 is also stored on a following record. With the ReportOption value, month 12
            ' writes to 13 and others to month+3, e.g. 5 to 8; without it, always month+1.
            If AppState.ReportOption = StringTable.GetString2(16802) Then
                If Val(partita) = 12 Then
                    sx_Go(CInt(Val(partita) + 1))
                Else
                    sx_Go(CInt(Val(partita) + 3))
                End If
            Else
                sx_Go(CInt(Val(partita) + 1))
            End If
            sx_PutDouble(StringTable.GetString2(270480), CDbl(DTot7))
            sx_Commit()
            sx_Close()
            ' blankLine is set here and again later but never placed in the grid.
            blankLine = Space(132)
            Stampa = ""
            ' A negative Protconto0 adds a note showing the PageMarginInches threshold. If its
            ' size reaches that threshold it is shown as 0, e.g. threshold 25: -10 stays -10, -30
            ' shows 0, while Tipo still takes the negative label.
            If Protconto0 < 0 Then
                Stampa = StringTable.GetString2(1203648) & AppState.PageMarginInches.ToString(StringTable.GetString2(1490)) & StringTable.GetString2(270582)
                If Math.Abs(Protconto0) >= AppState.PageMarginInches Then Protconto0 = 0
                Tipo = StringTable.GetString2(1195368)
            Else
                Tipo = StringTable.GetString2(1195414)
            End If
            mLrd = Protconto0.ToString(StringTable.GetString2(1490))
            Grd.AddItem(StringTable.GetString2(480), -1)
            ' Each summary row repeats its label in columns 0-2 so StyleGridCells can left-align
            ' that span, with the amount in column 3.
            iop = Grd.AddItem(Tipo & StringTable.GetString2(11550) & Tipo & StringTable.GetString2(11550) & Tipo & StringTable.GetString2(11550) & mLrd & StringTable.GetString2(386766) & Stampa & StringTable.GetString2(11550) & Stampa, -1)
            AppHelpers.StyleGridCells(Grd, iop, 0, iop, 2, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
            Tipo = StringTable.GetString2(1203692)
            mCliFor = vatAmount3.ToString(StringTable.GetString2(1490))
            iop = Grd.AddItem(Tipo & StringTable.GetString2(11550) & Tipo & StringTable.GetString2(11550) & Tipo & StringTable.GetString2(11550) & mCliFor, -1)
            AppHelpers.StyleGridCells(Grd, iop, 0, iop, 2, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
            ' The label embeds both negated stored amounts from the two passes; the amount shown
            ' is the negated combined progTot3.
            Tipo = StringTable.GetString2(1209130) & ftrf & StringTable.GetString2(1209182) & rpt & StringTable.GetString2(270582)
            totalText = (progTot3 * (-1)).ToString(StringTable.GetString2(1490))
            iop = Grd.AddItem(Tipo & StringTable.GetString2(11550) & Tipo & StringTable.GetString2(11550) & Tipo & StringTable.GetString2(11550) & totalText, -1)
            AppHelpers.StyleGridCells(Grd, iop, 0, iop, 2, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
            Tipo = StringTable.GetString2(1203892) & Mid(Filtro, 1, 6) & StringTable.GetString2(1195886)
            ' The balance shown includes rateAmount, e.g. progTot2 350 and rateAmount 20 give 370.
            balanceText = (progTot2 + rateAmount).ToString(StringTable.GetString2(1490))
            iop = Grd.AddItem(Tipo & StringTable.GetString2(11550) & Tipo & StringTable.GetString2(11550) & Tipo & StringTable.GetString2(11550) & balanceText, -1)
            AppHelpers.StyleGridCells(Grd, iop, 0, iop, 2, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
            Tipo = StringTable.GetString2(1204250)
            amountText1 = vatAmount1.ToString(StringTable.GetString2(1490))
            iop = Grd.AddItem(Tipo & StringTable.GetString2(11550) & Tipo & StringTable.GetString2(11550) & Tipo & StringTable.GetString2(11550) & amountText1, -1)
            AppHelpers.StyleGridCells(Grd, iop, 0, iop, 2, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
            Tipo = StringTable.GetString2(1204290)
            amountText2 = vatAmount2.ToString(StringTable.GetString2(1490))
            iop = Grd.AddItem(Tipo & StringTable.GetString2(11550) & Tipo & StringTable.GetString2(11550) & Tipo & StringTable.GetString2(11550) & amountText2, -1)
            AppHelpers.StyleGridCells(Grd, iop, 0, iop, 2, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
            ' The row for rate amounts appears only when ComputeInvoiceTotals reported at least
            ' one.
            If Val(rateCount) > 0 Then
                Tipo = StringTable.GetString2(1196172) & Trim(CStr(rateCount)) & StringTable.GetString2(1458)
                rateText = rateAmount.ToString(StringTable.GetString2(1490))
                iop = Grd.AddItem(Tipo & StringTable.GetString2(11550) & Tipo & StringTable.GetString2(11550) & Tipo & StringTable.GetString2(11550) & rateText, -1)
                AppHelpers.StyleGridCells(Grd, iop, 0, iop, 2, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
            End If
            ' The sign of DTot8 chooses the label; a blank spacer row precedes this row.
            If DTot8 < 0 Then
                Tipo = StringTable.GetString2(1204370)
            Else
                Tipo = StringTable.GetString2(1204414)
            End If
            x10 = New DateFormatter()
            formattedAmount = x10.Format(DTot8, StringTable.GetString2(554766))
            mkcK = formattedAmount
            Grd.AddItem(StringTable.GetString2(480), -1)
            iop = Grd.AddItem(Tipo & StringTable.GetString2(11550) & Tipo & StringTable.GetString2(11550) & Tipo & StringTable.GetString2(11550) & mkcK, -1)
            AppHelpers.StyleGridCells(Grd, iop, 0, iop, 2, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
            If Val(partita) = 12 Then
                Tipo = StringTable.GetString2(1204460)
                mDdsc = op46.ToString(StringTable.GetString2(1490))
                iop = Grd.AddItem(Tipo & StringTable.GetString2(11550) & Tipo & StringTable.GetString2(11550) & Tipo & StringTable.GetString2(11550) & mDdsc, -1)
                AppHelpers.StyleGridCells(Grd, iop, 0, iop, 2, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
            End If
            ' With the ReportOption value and a negative DTot8, a net row shows DTot8 + op46, e.g.
            ' -500 + 200 = -300. op46 is 0 unless the month is 12.
            If AppState.ReportOption = StringTable.GetString2(16802) And DTot8 < 0 Then
                Tipo = StringTable.GetString2(1204538)
                mDNdoc = (DTot8 + op46).ToString(StringTable.GetString2(1490))
                iop = Grd.AddItem(Tipo & StringTable.GetString2(11550) & Tipo & StringTable.GetString2(11550) & Tipo & StringTable.GetString2(11550) & mDNdoc, -1)
                AppHelpers.StyleGridCells(Grd, iop, 0, iop, 2, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
            End If
            blankLine = Space(132)
            ' The VAT row carries DTot6 and the headerCode text only under the ReportOption value
            ' with DTot6 non-zero; otherwise the row is added with the spacer string in every
            ' cell.
            If AppState.ReportOption = StringTable.GetString2(16802) And DTot6 <> 0 Then
                Tipo = StringTable.GetString2(1204606) & headerCode & StringTable.GetString2(1458)
                ivaText = DTot6.ToString(StringTable.GetString2(1490))
            Else
                ivaText = StringTable.GetString2(480)
                Tipo = StringTable.GetString2(480)
            End If
            iop = Grd.AddItem(Tipo & StringTable.GetString2(11550) & Tipo & StringTable.GetString2(11550) & Tipo & StringTable.GetString2(11550) & ivaText, -1)
            AppHelpers.StyleGridCells(Grd, iop, 0, iop, 2, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
            mDDoc = StringTable.GetString2(800484)
            Tipo = StringTable.GetString2(1204642)
            vatText4 = vatAmount4.ToString(StringTable.GetString2(1490))
            iop = Grd.AddItem(Tipo & StringTable.GetString2(11550) & Tipo & StringTable.GetString2(11550) & Tipo & StringTable.GetString2(11550) & vatText4, -1)
            AppHelpers.StyleGridCells(Grd, iop, 0, iop, 2, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
            creditText = creditAmount.ToString(StringTable.GetString2(1490))
            labelText = StringTable.GetString2(673716)
            debitText = ""
            Tipo = ""
            mDes_ext = ""
            Data_To_Print = ""
            ' For DTot1 <= 0 the label depends on DTot6. If its size is below the PageMarginInches
            ' threshold, the label is replaced by the threshold text, e.g. threshold 25 and DTot1
            ' -10.
            If DTot1 <= 0 Then
                If AppState.ReportOption = StringTable.GetString2(16802) And DTot6 <> 0 Then
                    Tipo = StringTable.GetString2(1204698)
                Else
                    Tipo = StringTable.GetString2(1204762)
                End If
                sxIva = CDec(AppState.PageMarginInches)
                If Math.Abs(DTot1) < sxIva Then Tipo = StringTable.GetString2(1209210) & sxIva.ToString(StringTable.GetString2(1490))
                ' The extra text row before the totals row shows movField2 only when it is
                ' non-blank and DTot1 <= 0; otherwise its cells get empty strings.
                If Trim(movField2) <> "" Then
                    mDes_ext = StringTable.GetString2(727654)
                    Data_To_Print = movField2
                End If
            Else
                Tipo = StringTable.GetString2(1196390)
            End If
            debitText = DTot1.ToString(StringTable.GetString2(1490))
            Grd.AddItem(StringTable.GetString2(204810) & mDes_ext & StringTable.GetString2(11550) & mDes_ext & StringTable.GetString2(11550) & Data_To_Print, -1)
            AppHelpers.StyleGridCells(Grd, Grd.RowCount - 1, 4, Grd.RowCount - 1, 5, Nothing, Nothing, DataGridViewContentAlignment.MiddleRight)
            ' This row pairs the DTot1 amount in column 3 with creditAmount at the far end.
            ' Columns 0-3 are left-aligned and 4-5 right-aligned.
            Grd.AddItem(Tipo & StringTable.GetString2(11550) & Tipo & StringTable.GetString2(11550) & Tipo & StringTable.GetString2(11550) & debitText & StringTable.GetString2(11550) & labelText & StringTable.GetString2(11550) & labelText & StringTable.GetString2(11550) & creditText, -1)
            AppHelpers.StyleGridCells(Grd, Grd.RowCount - 1, 0, Grd.RowCount - 1, 3, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
            AppHelpers.StyleGridCells(Grd, Grd.RowCount - 1, 4, Grd.RowCount - 1, 5, Nothing, Nothing, DataGridViewContentAlignment.MiddleRight)
            labelText = ""
            debitText = ""
            Tipo = ""
            ' Extra rows are added only for month 12 and when ratePercent is not -1.
            ' SumAnnualTotals supplies ImpD, which is labelled with ClientNote minus 1.
            If Val(partita) = 12 And Val(ratePercent) <> -1 Then
                ImpD = 0
                TaxCalculator2.SumAnnualTotals(ImpD)
                Tipo = StringTable.GetString2(480)
                labelText = StringTable.GetString2(1204892)
                iop = Grd.AddItem(Tipo & StringTable.GetString2(11550) & Tipo & StringTable.GetString2(11550) & Tipo & StringTable.GetString2(386766) & labelText & StringTable.GetString2(11550) & labelText & StringTable.GetString2(11550) & Trim(ratePercent) & StringTable.GetString2(1458), -1)
                AppHelpers.StyleGridCells(Grd, iop, 0, iop, 2, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
                sumText = ImpD.ToString(StringTable.GetString2(1490))
                Tipo = StringTable.GetString2(480)
                If ImpD <= 0 Then
                    labelText = StringTable.GetString2(1204934) & (Val(AppState.ClientNote) - 1).ToString(StringTable.GetString2(498))
                Else
                    labelText = StringTable.GetString2(1204994) & (Val(AppState.ClientNote) - 1).ToString(StringTable.GetString2(498))
                End If
                iop = Grd.AddItem(Tipo & StringTable.GetString2(11550) & Tipo & StringTable.GetString2(11550) & Tipo & StringTable.GetString2(386766) & labelText & StringTable.GetString2(11550) & labelText & StringTable.GetString2(11550) & sumText, -1)
                AppHelpers.StyleGridCells(Grd, iop, 0, iop, 2, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
                Tipo = StringTable.GetString2(480)
                labelText = StringTable.GetString2(1205056) & Val(AppState.ClientNote).ToString(StringTable.GetString2(498)) & StringTable.GetString2(1202)
                formattedAmount = Space(15)
                ' The amount is 0 when ImpD is zero or positive, otherwise ImpD * ratePercent /
                ' 100, e.g. ImpD -1000 with ratePercent "4" gives -40.
                If ImpD >= 0 Then
                    formattedAmount = (0).ToString(StringTable.GetString2(1490))
                Else
                    formattedAmount = (ImpD * (Val(ratePercent) / 100)).ToString(StringTable.GetString2(1490))
                End If
                feeText = formattedAmount
                iop = Grd.AddItem(Tipo & StringTable.GetString2(11550) & Tipo & StringTable.GetString2(11550) & Tipo & StringTable.GetString2(386766) & labelText & StringTable.GetString2(11550) & labelText & StringTable.GetString2(11550) & feeText, -1)
                AppHelpers.StyleGridCells(Grd, iop, 0, iop, 2, Nothing, Nothing, DataGridViewContentAlignment.MiddleLeft)
            End If
            ' Two spacer rows close the split summary.
            Grd.AddItem(StringTable.GetString2(480), -1)
            Grd.AddItem(StringTable.GetString2(480), -1)
        End If
    End Sub

End Module
End Namespace
